''' <summary>
''' Helpers for Form1. Log appends a timestamped line to the log box and scrolls it to the end.
''' GetEinheit returns the text between the first "[" and "]" of the standard label, so "Spannung
''' [V]" gives "V". It returns an empty string whenever extraction throws, for example when there
''' are no brackets.
''' </summary>
Module UICom

    Public Sub Log(ByVal Text As String)
        Dim Datum As String

        Datum = Date.Now
        Form1.tb_Log.Text &= Datum & ": " & Text & vbNewLine
        'Scrollbar automatisch nach unten schieben
        Form1.tb_Log.Select(Form1.tb_Log.Text.Length, 0)
        Form1.tb_Log.ScrollToCaret()
    End Sub

    Public Function GetEinheit()
        Dim str As String = ""
        Try
            Dim klammerAuf As Byte = InStr(Form1.lbl_Standard.Text, "[")
            Dim klammerzu As Byte = InStr(Form1.lbl_Standard.Text, "]")

            str = Mid(Form1.lbl_Standard.Text, klammerAuf + 1, klammerzu - klammerAuf - 1)
        Catch ex As Exception
            str = ""
        End Try

        Return str
    End Function

End Module
