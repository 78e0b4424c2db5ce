Imports iso1685_Set_v2

''' <summary>Date/time, factory settings, self-test, history, bus log, homepage logo.</summary>
Public Class FunktionenTests
    Inherits Fenstertest

    ''' <summary>
    ''' Each call reads the log box afresh through Ui, so two calls in one test can see different
    ''' text if more was logged in between.
    ''' </summary>
    Private Shared Function Log(ByVal f As Form1) As String
        Return Ui(Function() f.tb_Log.Text)
    End Function

    <Fact>
    Public Sub Uhrzeit_SendetPcZeitUndLiestSieZurueck()
        ' The stand-in's clock runs 400 days ahead; sending the PC time sets it right.
        Using g As New Geraet("isoPV 1685RTU- 4", "Tage=400")
            ' The second argument sets the language the assertions expect: tests passing 0 check
            ' German log texts, and those passing 1 check English ones.
            Dim f As Form1 = VerbundenesFenster(g, 0)
            Ui(Sub() f.btn_Uhrzeit.PerformClick())
            Dim Jetzt As Date = Date.Now
            Assert.Contains("Datum/Uhrzeit >>>>>>>>>>>>>>>>> " & Jetzt.ToString("dd.MM.yyyy"), Log(f))
            ' The $ anchors the pattern at the end of the log, so the time must be the last thing
            ' written after the date line.
            Assert.Matches(" \d\d:\d\d" & vbCrLf & "$", Log(f))
        End Using
    End Sub

    <Fact>
    Public Sub Uhrzeit_NurLesenBeiIsoPVUndIsoHY()
        For Each Modell As String In {"isoPV 1685- 4", "isoHY 1685- 4"}
            Using g As New Geraet(Modell, "Tage=400")
                Dim f As Form1 = VerbundenesFenster(g, 1)
                Assert.Equal("Read date/time from device", Ui(Function() f.btn_Uhrzeit.Text))
                Ui(Sub() f.btn_Uhrzeit.PerformClick())
                Assert.Contains("Date/Time >>>>>>>>>>>>>>>>>>>>> " & Date.Now.AddDays(400).ToString("dd.MM.yyyy"), Log(f))
                Dispose()
            End Using
        Next
    End Sub

    <Fact>
    Public Sub Werkseinstellung_SetztWerteZurueck()
        Using g As New Geraet("isoHY 1685- 4")
            Dim f As Form1 = VerbundenesFenster(g, 0)
            Ui(Sub() f.btn_Kanal1.PerformClick())
            ' Channel 1 was opened just before, so this writes 200 as its threshold.
            Schreiben(f, 1, "200")
            Assert.Equal("Aktueller Wert: 200 kOhm", AktuellerWert(f))
            Ui(Sub() f.btn_Werkseinstellung.PerformClick())
            ' After the factory reset the current-value text is blank until a channel is selected
            ' again.
            Assert.Equal("Aktueller Wert: ", AktuellerWert(f))
            Assert.Contains("Werkseinstellungen wurden geladen.", Log(f))
            Ui(Sub() f.btn_Kanal1.PerformClick())
            Assert.Equal("Aktueller Wert: 40 kOhm", AktuellerWert(f))
        End Using
    End Sub

    <Fact>
    Public Sub Selbsttest_SendetTESTI()
        Using g As New Geraet("iso 1685DP- 4")
            Dim f As Form1 = VerbundenesFenster(g, 1)
            Ui(Sub() f.btn_Selbsttest.PerformClick())
            Assert.Contains(":;002:TESTI&", Log(f))
            Assert.Contains("Selftest" & vbNewLine & "Please wait about 70 seconds...", Log(f))
        End Using
    End Sub

    <Fact>
    Public Sub Historie_SendetLCDCH()
        Using g As New Geraet("isoHV 1685D- 4")
            Dim f As Form1 = VerbundenesFenster(g, 0)
            Ui(Sub() f.btn_HistorieLoeschen.PerformClick())
            Assert.Contains(":;002:LCDCH&", Log(f))
            Assert.Contains("Historienspeicher gelöscht.", Log(f))
        End Using
    End Sub

    <Fact>
    Public Sub Buslog_ZeigtRahmenUndAntworten()
        Using g As New Geraet("isoPV 1685- 4")
            Dim f As Form1 = VerbundenesFenster(g, 0)
            Ui(Sub() f.btn_Kanal5.PerformClick())
            ' The frame with its checksum, then the device's answer.
            Assert.Matches(": :;002:REL\? 2&[^\r]+" & vbCr & vbCrLf & ".*: :;002:nc 2&[^\r]+", Log(f))
            ' Cancelling the save dialog writes no file.
            Assert.NotNull(DialogSchliessen(f, Sub() f.btn_Log_speichern.PerformClick()))
            ' FileName still holds whatever the cancelled dialog had, and that path must not exist
            ' on disk.
            Assert.False(IO.File.Exists(Ui(Function() f.SaveFileDialog1.FileName)))
        End Using
    End Sub

    <Fact>
    Public Sub Logo_HandcursorBeimUeberfahren()
        Dim f As Form1 = NeuesHauptfenster(0)
        ' OnMouseEnter and OnMouseLeave are protected members of Control, so reflection raises
        ' them on PictureBox2 without moving the real mouse.
        Dim Ereignis = Sub(Name As String) Ui(Sub() GetType(Control).GetMethod(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.PictureBox2, {EventArgs.Empty}))
        Ereignis("OnMouseEnter")
        ' The cursor is checked on the form itself, not on the picture box.
        Assert.Equal(Cursors.Hand, Ui(Function() f.Cursor))
        Ereignis("OnMouseLeave")
        Assert.Equal(Cursors.Arrow, Ui(Function() f.Cursor))
    End Sub
End Class
