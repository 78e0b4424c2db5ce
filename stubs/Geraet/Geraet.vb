' Stand-in for the insulation monitoring device on the serial line (no device is here). It answers
' the frames that iso1685-Set sends, for one of the six models the program knows, and holds what
' the program writes. Measured values, fault codes and the parameter lock come from the command
' line and may be changed while it runs by Name=Wert lines on standard input.
' Aufruf: mono Geraet.exe <Port> [Modell=...] [Adresse=2] [Firmware=1.00] [Re=<Ω>] [Ze=<kΩ>]
'         [Ce=<nF>] [U1=<V>] [U2=<V>] [U3=<V>] [T1=<°C>] [T2=<°C>] [Fehler=<Code>]
'         [Anschluss=<Code>] [Sperre=0|1] [Stumm=0|1] [Tage=<clock ahead of this machine's>]
Imports System.IO.Ports

''' <summary>
''' Main fills Werte with defaults and lets every argument after the port override them. Only then
''' does it build the factory thresholds, relays and fault memory, so they match the chosen model;
''' DEFLT rebuilds them the same way. A background thread applies standard input lines while the
''' main loop reads frames up to CR at 9600 baud, 7E1, and both take Riegel, so a change never lands
''' halfway through an answer. Beantworten gives no reply when the checksum or address does not
''' match, when Stumm is nonzero, when the command is unknown or when any step throws; otherwise the
''' payload from Antwort goes back with a three-digit address, the checksum and CR LF. TRSH and
''' TRSHE write the channel last chosen by TRSH?, which is channel 1 before any query. The clock is
''' kept as an offset from this machine's and is moved by TIME, DATE and YEAR.
''' </summary>
Module Geraet
    ReadOnly Werte As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    ' Kanal -> {Einheit, Wert}, wie TRSH? sie meldet
    ReadOnly Schwellen As New Dictionary(Of Integer, String())
    ReadOnly Relais As New Dictionary(Of Integer, String)
    Dim Fehlerspeicher As String
    Dim GewaehlterKanal As Integer = 1
    Dim Versatz As TimeSpan
    ReadOnly Riegel As New Object

    Sub Main(ByVal args As String())
        For Each Standard As String In {"Modell=isoPV 1685- 4", "Adresse=2", "Firmware=1.00", "Re=100000", "Ze=500", "Ce=12000",
                                        "U1=600", "U2=300", "U3=300", "T1=25", "T2=26", "Fehler=0", "Anschluss=0", "Sperre=0", "Stumm=0", "Tage=0"}
            Setzen(Standard)
        Next
        For i As Integer = 1 To args.Length - 1
            Setzen(args(i))
        Next
        Werkseinstellung()
        Versatz = TimeSpan.FromDays(Wert("Tage"))

        Dim Eingabe As New Threading.Thread(Sub()
                                                Dim Zeile As String = Console.ReadLine()
                                                Do While Zeile IsNot Nothing
                                                    SyncLock Riegel
                                                        Setzen(Zeile)
                                                    End SyncLock
                                                    Zeile = Console.ReadLine()
                                                Loop
                                            End Sub)
        Eingabe.IsBackground = True
        Eingabe.Start()

        Dim Port As New SerialPort(args(0), 9600, Parity.Even, 7, StopBits.One)
        Port.Open()
        Console.WriteLine("Geraet " & Werte("Modell") & ", Adresse " & Werte("Adresse") & ", an " & args(0))
        Do
            Dim Rahmen As String = Port.ReadTo(vbCr)
            Dim Antwort As String
            SyncLock Riegel
                Antwort = Beantworten(Rahmen)
            End SyncLock
            If Antwort IsNot Nothing Then Port.Write(Antwort)
        Loop
    End Sub

    Sub Setzen(ByVal Zeile As String)
        Dim Pos As Integer = Zeile.IndexOf("=")
        If Pos > 0 Then Werte(Zeile.Substring(0, Pos).Trim()) = Zeile.Substring(Pos + 1).Trim()
    End Sub

    Function Wert(ByVal Name As String) As Double
        Return Val(Werte(Name))
    End Function

    Function FR5() As Boolean
        Return Werte("Modell") = "iso 1685FR- 5"
    End Function

    Sub Werkseinstellung()
        Schwellen.Clear()
        If FR5() Then
            For Each Eintrag As String In {"1 kOhm 25", "2 nF 1", "3 kOhm 180", "4 - 4", "5 Ohm 0", "6 Ohm 0", "7 Ohm 0",
                                          "8 V 125", "9 % 15", "10 - 1", "11 - 1", "12 - 6"}
                Dim Teile As String() = Eintrag.Split(" "c)
                Schwellen(CInt(Teile(0))) = {Teile(1), Teile(2)}
            Next
        Else
            Dim PV As Boolean = Werte("Modell").StartsWith("isoPV")
            Schwellen(1) = {"kOhm", If(PV, "10", "40")}
            Schwellen(2) = {"kOhm", If(PV, "1", "10")}
            Schwellen(9) = {"Profil", "1"}
        End If
        For r As Integer = 1 To 3
            Relais(r) = "nc"
        Next
        Fehlerspeicher = "on"
    End Sub

    ''' <summary>Die Schwelle eines Kanals in Ω (Kanäle 1 und 2 der - 4 Geräte) oder in ihrer eigenen Einheit.</summary>
    Function Schwelle(ByVal Kanal As Integer) As Double
        If Not Schwellen.ContainsKey(Kanal) Then Return 0
        Dim s As String() = Schwellen(Kanal)
        Return Val(s(1)) * If(s(0) = "kOhm" And Not FR5(), 1000, 1)
    End Function

    Function Meldung(ByVal Code As Double) As String
        If Code = 0 Then Return "no 0" Else Return "yes " & Code
    End Function

    Function Beantworten(ByVal Rahmen As String) As String
        Try
            Rahmen = Rahmen.Substring(Rahmen.IndexOf(":;"))
            Dim Ende As Integer = Rahmen.LastIndexOf("&")
            Dim Inhalt As String = Rahmen.Substring(0, Ende + 1)
            If Pruefsumme(Inhalt) <> Rahmen.Substring(Ende + 1) Then Return Nothing
            Dim Trenner As Integer = Inhalt.IndexOf(":", 2)
            If CInt(Inhalt.Substring(2, Trenner - 2)) <> Wert("Adresse") Or Wert("Stumm") <> 0 Then Return Nothing
            Dim Befehl As String = Inhalt.Substring(Trenner + 1, Inhalt.Length - Trenner - 2)
            Dim Leer As Integer = Befehl.IndexOf(" ")
            Dim Wort As String = If(Leer < 0, Befehl, Befehl.Substring(0, Leer))
            Dim Zahl As String = If(Leer < 0, "", Befehl.Substring(Leer + 1))
            Dim Nutzdaten As String = Antwort(Wort, Zahl)
            If Nutzdaten Is Nothing Then Return Nothing
            Dim Kopf As String = String.Format(":;{0:000}:", CInt(Wert("Adresse")))
            Return Kopf & Nutzdaten & "&" & Pruefsumme(Kopf & Nutzdaten & "&") & vbCr & vbLf
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Function Antwort(ByVal Wort As String, ByVal Zahl As String) As String
        Dim Modell As String = Werte("Modell")
        Dim Gesperrt As Boolean = Wert("Sperre") <> 0
        Dim Uhr As Date = Date.Now + Versatz
        Select Case Wort
            Case "IDNM?" : Return Modell.Substring(0, Modell.LastIndexOf("- "))
            Case "IDNV?" : Return Modell.Substring(Modell.LastIndexOf("- "))
            Case "IDNF?" : Return Werte("Firmware")
            Case "ALM?" : Return Alarm(CInt(Zahl))
            Case "VAL?" : Return Messwert(CInt(Zahl))
            Case "BTR?"
                If Wert("Ze") < Schwelle(1) Then Return "Ze " & Werte("Ze")
                If Alarm(8) <> "no 0" Then Return "Une " & Werte("U1")
                Return "no 0"
            Case "TRSH?"
                GewaehlterKanal = CInt(Zahl)
                If Schwellen.ContainsKey(GewaehlterKanal) Then Return String.Join(" ", Schwellen(GewaehlterKanal))
                Return "- 0"
            Case "TRSH", "TRSHE"
                If Gesperrt Then Return "no " & Zahl
                Dim Einheit As String = "Ohm"
                If Wort = "TRSH" And Schwellen.ContainsKey(GewaehlterKanal) Then Einheit = Schwellen(GewaehlterKanal)(0)
                If Wort = "TRSH" And Einheit = "Ohm" Then Einheit = "kOhm"
                Schwellen(GewaehlterKanal) = {Einheit, CInt(Zahl).ToString()}
                Return "ok " & Zahl
            Case "REL?" : Return Relais(CInt(Zahl)) & " " & Zahl
            Case "RELNO", "RELNC", "RELOT", "RELCT"
                If Gesperrt Then Return "no " & Zahl
                Relais(CInt(Zahl)) = If(Wort.EndsWith("T"), If(Wort = "RELOT", "noot", "ncot"), Wort.Substring(3).ToLower())
                Return "ok " & Zahl
            Case "MEM?" : Return Fehlerspeicher & " " & Zahl
            Case "MEMRY"
                If Gesperrt Then Return "no " & Zahl
                Fehlerspeicher = If(Zahl = "1", "on", "off")
                Return "ok " & Zahl
            Case "TIME" : Versatz = New Date(Uhr.Year, Uhr.Month, Uhr.Day, CInt(Zahl) \ 100, CInt(Zahl) Mod 100, 0) - Date.Now
            Case "YEAR" : Versatz = New Date(CInt(Zahl), Uhr.Month, Uhr.Day, Uhr.Hour, Uhr.Minute, 0) - Date.Now
            Case "DATE" : Versatz = New Date(Uhr.Year, CInt(Zahl) Mod 100, CInt(Zahl) \ 100, Uhr.Hour, Uhr.Minute, 0) - Date.Now
            Case "TIME?" : Return "TIME " & (Uhr.Hour * 100 + Uhr.Minute)
            Case "DATE?" : Return "DATE " & (Uhr.Day * 100 + Uhr.Month)
            Case "YEAR?" : Return "YEAR " & Uhr.Year
            Case "DEFLT" : Werkseinstellung()
            Case "TESTI", "LCDCH"
            Case Else : Return Nothing
        End Select
        Return "ok 0"
    End Function

    Function Alarm(ByVal Kanal As Integer) As String
        If FR5() Then
            Select Case Kanal
                Case 1 : Return Meldung(If(Wert("Ze") < Schwelle(1) Or Alarm(8) <> "no 0", 1, 0))
                Case 7 : Return Meldung(Wert("Fehler"))
                Case 8 : Return Meldung(If(Schwelle(8) > 0 And Wert("U1") >= Schwelle(8), 1, 0))
            End Select
        Else
            Select Case Kanal
                Case 1, 2 : Return Meldung(If(Wert("Re") < Schwelle(Kanal), 1, 0))
                Case 5 : Return Meldung(Wert("Anschluss"))
                Case 7 : Return Meldung(Wert("Fehler"))
            End Select
        End If
        Return "no 0"
    End Function

    Function Messwert(ByVal Kanal As Integer) As String
        Dim Re As Double = Wert("Re")
        Select Case Kanal
            Case 1
                If FR5() Then Return "Ze/kO " & Werte("Ze")
                If Re < 200 Then Return "Re<O 200"
                If Re < 10000 Then Return "Re/O " & Re
                If Re >= 50000000 Then Return "Re 50000"
                Return "Re/kO " & Math.Round(Re / 1000)
            Case 2 : Return "Ce/nF " & Werte("Ce")
            Case 3 : Return "Re/kO " & Math.Round(Re / 1000)
            Case 4 : Return "Ce/nF " & Werte("Ce")
            Case 5, 6, 7
                If FR5() Then Return "Ce/nF " & Schwellen(2)(1)
                Return "U/dV " & Math.Round(Wert("U" & (Kanal - 4)) * 10)
            Case 8 : Return "U/V " & Werte("U1")
            Case 10, 11 : Return "T/C " & Werte("T" & (Kanal - 9))
        End Select
        Return Nothing
    End Function

    ''' <summary>256 minus the sum of the character codes, modulo 256, written as 1 to 3 characters.</summary>
    Function Pruefsumme(ByVal Text As String) As String
        Dim Summe As Integer = 0
        For Each Zeichen As Char In Text
            Summe += AscW(Zeichen)
        Next
        Dim c As Integer = (256 - Summe Mod 256) Mod 256
        Select Case c
            Case Is < 56 : Return "dZ" & Chr(c + 66)
            Case Is < 65 : Return "zz" & Chr(c + 12)
            Case Is < 122 : Return Chr(c)
            Case Is < 179 : Return "9" & Chr(c - 57)
            Case Is < 237 : Return "r" & Chr(c - 114)
            Case Else : Return "VV" & Chr(c - 172)
        End Select
    End Function
End Module
