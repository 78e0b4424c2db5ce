' Drives a serial device through a framed ASCII command protocol and keeps the port, the device
' address and a send switch as module-wide state. Verbinden opens the port, waits in Validierung
' until the line stays quiet, then reads the identification strings. Every command goes through
' Senden, which builds the frame, adds the checksum from ChecksummeBerechnen, writes it and reads
' one reply line. The filter functions cut fields out of a reply by the positions of "&" and the
' first space.
Imports System
Imports System.IO.Ports
Imports System.Threading

Module BMS
    Private MyComPort As New System.IO.Ports.SerialPort()
    Private Adresse As Byte = Form1.Adresse
    ''' <summary>
    ''' When True, Senden still builds the frame but returns "" without writing. Verbinden sets it
    ''' back to False on every connect.
    ''' </summary>
    Public stopSenden As Boolean
    Public devName As String
    Public devVersion As String
    Public devSWVersion As String

    Public Function Verbinden(ByVal COMPort As String)

        ' The address is read again on every connect, so an address changed on the form reaches
        ' the frames that Senden builds.
        Adresse = Form1.Adresse

        stopSenden = False
        MyComPort.BaudRate = 9600
        MyComPort.DataBits = 7
        MyComPort.StopBits = IO.Ports.StopBits.One
        MyComPort.Parity = Parity.Even
        MyComPort.PortName = COMPort
        ' An unanswered command times out after 200 ms. Senden swallows that timeout and returns
        ' "".
        MyComPort.ReadTimeout = 200

        Try
            MyComPort.Open()
            MyComPort.DiscardInBuffer()
            System.Threading.Thread.Sleep(150)
            If Validierung() = True Then
                MyComPort.DiscardInBuffer()
                Verbinden = True
                ' Each identification reply is cut down to the text between its seventh character
                ' and the first "&".
                devName = ReturnAntwortFilter(Name())
                devVersion = ReturnAntwortFilter(Version())
                devSWVersion = ReturnAntwortFilter(SWVersion())
            Else
                Verbinden = False
                MyComPort.Close()
                MsgBox("Es konnte keine Verbindung hergestellt werden." + vbNewLine + "No connection established.")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkCancel, "Fehler")
            If MyComPort.IsOpen Then MyComPort.Close()
            Verbinden = False
        End Try
    End Function

    Public Sub DatumUhrzeit()
        Dim Monat As String
        Dim Tag As String
        Dim TagMonat As Integer
        Dim Jahr As Integer
        Dim Uhrz As String
        Dim Minute As String
        Dim UhrzMinute As String

        ' The month is padded to two digits and the day is not, so 5 March becomes "5" + "03" =
        ' 503 and 15 November becomes 1511.
        Monat = DateTime.Now.Month
        If Monat.Length = 1 Then Monat = "0" & Monat
        Tag = DateTime.Now.Day

        TagMonat = Tag + Monat
        Jahr = DateTime.Now.Year

        Uhrz = TimeOfDay.Hour.ToString
        If Uhrz.Length = 1 Then Uhrz = "0" & Uhrz
        Minute = TimeOfDay.Minute

        UhrzMinute = Uhrz & Minute
        ' The hour is always two digits, so a length of 3 means a one-digit minute, as in
        ' "09"+"5", which is rebuilt as "0905".
        If UhrzMinute.Length = 3 Then UhrzMinute = Uhrz & "0" & TimeOfDay.Minute

        Senden("TIME", UhrzMinute, False)
        Senden("YEAR", Jahr, False)
        Senden("DATE", TagMonat, False)

    End Sub

    ''' <summary>
    ''' The three identification queries send without logging and return the raw reply.
    ''' </summary>
    Public Function Version()
        Version = Senden("IDNV?", "", False)
    End Function

    Public Function Name()
        Name = Senden("IDNM?", "", False)
    End Function

    Public Function SWVersion()
        SWVersion = Senden("IDNF?", "", False)
    End Function

    Public Function Trennen()
        If MyComPort.IsOpen Then MyComPort.Close()
        Form1.Verbunden = False
        Return True
    End Function

    Public Function Validierung()

        Dim BestanderGeprueft As Boolean = False
        Dim LoopZählerValidierung As Byte
        Dim VersionsString As String

        ' Only empty polls advance the counter, and it is never reset, so the loop ends after two
        ' polls in total that find nothing waiting. Each pass that does find input sends a burst
        ' of queries and discards the buffer.
        Do While BestanderGeprueft = False
            System.Threading.Thread.Sleep(100)
            ' ReadExisting is asked only when something waits: under Mono it waits for the timeout and throws.
            VersionsString = If(MyComPort.BytesToRead > 0, MyComPort.ReadExisting, "")

            If VersionsString.Length > 0 Then
                Dim LoopZählerVerbindung As Integer = 0

                ' Sends IDNM? three times, because the counter is tested after each increment (1,
                ' 2, 3). Senden reads each reply.
                Do
                    Senden("IDNM?", "", False)
                    LoopZählerVerbindung = LoopZählerVerbindung + 1
                Loop While LoopZählerVerbindung <= 2

                VersionsString = ""
                MyComPort.DiscardInBuffer()

            Else
                LoopZählerValidierung = LoopZählerValidierung + 1
                If LoopZählerValidierung = 2 Then BestanderGeprueft = True
            End If

        Loop
        Return BestanderGeprueft
    End Function

    Public Function Senden(ByVal Befehl As String, Optional ByVal Value As String = "", Optional ShowLog As Boolean = True)

        Dim Return_Daten As String = ""
        Dim Prüfsumme As String
        Dim CR As Char = Chr(13)
        Dim SendeDaten As String
        Dim Zeichen As Char
        Dim DecValue As Integer
        Dim ModuloValue As Integer
        Dim Header As String

        ' Pads the address to three digits: address 5 gives ":;005" and address 12 gives ":;012".
        If Adresse > 9 Then Header = ":;0" Else Header = ":;00"

        Select Case Value
            Case ""
                ' The checksum covers everything up to and including "&". A CR follows the
                ' checksum.
                Prüfsumme = ChecksummeBerechnen(String.Format("{0}{1}:{2}&", Header, Adresse, Befehl))
                SendeDaten = String.Format("{0}{1}:{2}&{3}{4}", Header, Adresse, Befehl, Prüfsumme, CR)
            Case Else
                Prüfsumme = ChecksummeBerechnen(String.Format("{0}{1}:{2} {3}&", Header, Adresse, Befehl, Value))
                SendeDaten = String.Format("{0}{1}:{2} {3}&{4}{5}", Header, Adresse, Befehl, Value, Prüfsumme, CR)
        End Select

        Debug.Write(SendeDaten)

        ' The frame is built before this test, so it still shows in the debug output while sending
        ' is switched off.
        If stopSenden = True Then Return Return_Daten
        Try
            MyComPort.Write(SendeDaten)
            If ShowLog Then Log(SendeDaten)
            ' Waits 50 ms before blocking on ReadLine for the reply.
            System.Threading.Thread.Sleep(50)
            Return_Daten = MyComPort.ReadLine()
            Debug.Print("DEBUG: device returned: " & Return_Daten)
            If ShowLog Then Log(Return_Daten) 'Zeige Log

            If ShowLog Then Form1.lbl_Aktueller_Wert.Text = "Aktueller Wert: " & ReturnDataFilter(Return_Daten)

        Catch ex As System.TimeoutException
        Catch ex As InvalidOperationException
            MsgBox("COM-Port konnte nicht geöffnet werden", MsgBoxStyle.OkOnly, "Fehler")
        Catch ex As OverflowException
        End Try

        For Each Zeichen In Return_Daten
            DecValue = DecValue + Asc(Zeichen)
        Next

        ' "/" divides as floating point and the Integer assignment rounds. A reply whose character
        ' codes sum to less than 2432 gives a one-digit quotient and is returned; for example, 30
        ' characters averaging 80 sum to 2400, which gives 9. Longer replies give "-/-".
        ModuloValue = DecValue / 256
        If ModuloValue.ToString.Length = 1 Then
            Return Return_Daten
        Else
            Return "-/-"
        End If
    End Function

    ''' <summary>
    ''' For ":;001:ABC&amp;" the "&amp;" sits at position 10, so the function takes 10-6-1 = 3
    ''' characters from position 7, giving "ABC". If there is no "&amp;", the length fails, the
    ''' exception is swallowed and Nothing is returned.
    ''' </summary>
    Public Function ReturnAntwortFilter(ByVal ReturnData As String)
        Dim FilteredString As String
        Dim StartPosition As Byte = 6
        Dim EndPosition As Byte
        ReturnData = Trim(ReturnData)
        EndPosition = InStr(ReturnData, "&")
        Try
            FilteredString = Mid(ReturnData, StartPosition + 1, EndPosition - StartPosition - 1)
            Return FilteredString
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Takes the text from position 7 up to the first space and does not trim first. For
    ''' ":;001:12.5 V&amp;" that gives "12.5".
    ''' </summary>
    Public Function ReturnEinheitFilter(ByVal ReturnData As String)
        Dim FilteredString As String
        Dim StartPosition As Byte = 6
        Dim EndPosition As Byte
        EndPosition = InStr(ReturnData, " ")
        Try
            FilteredString = Mid(ReturnData, StartPosition + 1, EndPosition - StartPosition - 1)
            Return FilteredString
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Takes the text between the first space and the first "&amp;". For ":;001:VOLT 12.5&amp;"
    ''' that gives "12.5". If Mid fails, "" is returned.
    ''' </summary>
    Public Function ReturnDataFilter(ByVal ReturnData As String)
        Dim FilteredString As String = ""
        Dim StartPosition As Byte
        Dim EndPosition As Byte
        StartPosition = InStr(ReturnData, " ")
        EndPosition = InStr(ReturnData, "&")
        Try
            FilteredString = Mid(ReturnData, StartPosition + 1, EndPosition - StartPosition - 1)
        Catch ex As Exception
        End Try
        If FilteredString Is Nothing Then
            Return 0
        Else
            Return FilteredString
        End If
    End Function

    Public Function DiscardInBuffer()
        MyComPort.DiscardInBuffer()
        Return True
    End Function

    ''' <summary>
    ''' Starts at 256 and subtracts each character code, adding 256 whenever the total drops below
    ''' zero, so the result is 256 minus the code sum, modulo 256. For ":;001:IDNM?&amp;" the codes
    ''' sum to 717, which gives 51. Since 51 is below 56, the checksum is "dZ" &amp; Chr(117) =
    ''' "dZu".
    ''' </summary>
    Public Function ChecksummeBerechnen(ByVal Command As String)
        Dim Checksumme As Integer
        Dim IndexVar As Integer
        Dim CurrentByte As Integer
        Dim Datenlänge As Integer
        Dim Prüfsumme As String

        Prüfsumme = ""
        Checksumme = 256
        Datenlänge = Len(Command)

        For IndexVar = 1 To Datenlänge
            CurrentByte = Asc(Mid(Command, IndexVar, 1))
            Checksumme = Checksumme - CurrentByte
            If Checksumme < 0 Then Checksumme = 256 + Checksumme
        Next

        ' Each band of checksum values is shifted into a printable character, with one or two
        ' prefix characters that mark the band. For example, 70 stays "F" and 200 becomes "r" &
        ' Chr(86).
        If Checksumme < 56 Then
            Prüfsumme = "dZ" & Chr(Checksumme + 66)
        ElseIf Checksumme > 55 And Checksumme < 65 Then
            Prüfsumme = "zz" & Chr(Checksumme + 12)
        ElseIf Checksumme > 64 And Checksumme < 122 Then
            Prüfsumme = Chr(Checksumme)
        ElseIf Checksumme > 121 And Checksumme < 179 Then
            Prüfsumme = "9" & Chr(Checksumme - 57)
        ElseIf Checksumme > 178 And Checksumme < 237 Then
            Prüfsumme = "r" & Chr(Checksumme - 114)
        ElseIf Checksumme > 236 And Checksumme < 257 Then
            Prüfsumme = "VV" & Chr(Checksumme - 172)
        End If
        Return Prüfsumme
    End Function

End Module
