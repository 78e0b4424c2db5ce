' Fills the form's per-channel description labels, opens and closes the connection through BMS,
' reads the device clock and computes a reactance value, for the device types named in
' GeraeteVollname. Kanalbeschreibung chooses label texts from the device name, the chosen channel
' and AppSprache, and records the channel in aktiverKanal. Connecting takes the bus address from
' cb_Adresse and the port from cb_COMPort, which PortsInitialisieren fills. Disconnecting clears
' monitoring, then sets thrdAbort, then calls BMS.Trennen. btn_Uhrzeit calls Thread_stoppen, waits
' until thrdAbort is set, queries the clock through GetDeviceTime and then calls Thread_starten.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Background thread handle; btn_Uhrzeit aborts it if it is in the WaitSleepJoin state after
    ''' about 100 ms of waiting.
    ''' </summary>
    Dim thrd As Threading.Thread
    ''' <summary>
    ''' Compared against Sprache.Deutsch and Sprache.Englisch to pick label texts, dialogs and log
    ''' lines; any other value leaves several of these without text.
    ''' </summary>
    Public AppSprache As Byte
    ''' <summary>
    ''' Matched exactly, including the space before the trailing digit, against the names in
    ''' Kanalbeschreibung and btn_Uhrzeit; any other value falls into their Case Else or does
    ''' nothing.
    ''' </summary>
    Public GeraeteVollname As String
    ''' <summary>
    ''' Bus address, set from cb_Adresse each time Verbinden is clicked.
    ''' </summary>
    Public Adresse As Byte
    ''' <summary>
    ''' btn_Trennen clears monitoring and later sets thrdAbort, and btn_Uhrzeit waits until
    ''' thrdAbort becomes True before querying the device.
    ''' </summary>
    Public monitoring, thrdAbort As Boolean

    Private _Verbunden As Boolean
    ''' <summary>
    ''' Last channel passed to Kanalbeschreibung, stored even when the device name or channel is not
    ''' recognised.
    ''' </summary>
    Public aktiverKanal As Byte
    ''' <summary>
    ''' Kept as text; XcBerechnen converts it implicitly to a number and divides it by 10^9 before
    ''' using it as the capacitance.
    ''' </summary>
    Public messwertKanal2 As String

#Region "--- Formprozeduren ---"
    ''' <summary>
    ''' For the four-series names the language picks German or English text, and channels 7 to 12
    ''' show only the button caption. iso 1685FR- 5 gets German text for channels 1 to 12. Any other
    ''' device name, or a channel outside 1 to 12, shows a German prompt to choose a channel. On a
    ''' four-series device with AppSprache set to neither language, the labels keep their previous
    ''' text.
    ''' </summary>
    Private Sub Kanalbeschreibung(ByVal Kanal As Byte)
        aktiverKanal = Kanal
        Select Case GeraeteVollname
            Case "isoPV 1685- 4", "isoPV 1685RTU- 4", "isoHV 1685D- 4", "iso 1685DP- 4", "isoHY 1685- 4"
                If AppSprache = Sprache.Deutsch Then
                    Select Case Kanal
                        ' isoPV 1685- 4 and isoPV 1685RTU- 4 show a default of 10 kΩ here, the
                        ' other four-series devices 40 kΩ; channel 2 differs in the same way, 1 kΩ
                        ' against 10 kΩ.
                        Case 1 : lbl_gewaehlter_Kanal.Text = btn_Kanal1.Text : lbl_Bezeichnung.Text = "Isolation Ansprechwert Ran1" & vbNewLine & "(Vorwarnung)" : lbl_Einstellbereich.Text = "200 Ω...1 MΩ" : If (GeraeteVollname = "isoPV 1685- 4" Or GeraeteVollname = "isoPV 1685RTU- 4") Then lbl_Standard.Text = "10 kΩ" Else lbl_Standard.Text = "40 kΩ"
                            ' Separate statement after the single-line If, so the step size is set
                            ' on both default branches.
                            lbl_Schrittgroesse.Text = "1 kΩ"
                        Case 2 : lbl_gewaehlter_Kanal.Text = btn_Kanal2.Text : lbl_Bezeichnung.Text = "Isolation Ansprechwert Ran2" & vbNewLine & "(Alarm)" : lbl_Einstellbereich.Text = "200 Ω...1 MΩ" : If (GeraeteVollname = "isoPV 1685- 4" Or GeraeteVollname = "isoPV 1685RTU- 4") Then lbl_Standard.Text = "1 kΩ" Else lbl_Standard.Text = "10 kΩ"
                            lbl_Schrittgroesse.Text = "1 kΩ"
                        Case 3 : lbl_gewaehlter_Kanal.Text = btn_Kanal3.Text : lbl_Bezeichnung.Text = "Messprofil" : lbl_Einstellbereich.Text = "siehe Handbuch" : lbl_Standard.Text = "-/-" : lbl_Schrittgroesse.Text = "-/-"
                        Case 4 : lbl_gewaehlter_Kanal.Text = btn_Kanal4.Text : lbl_Bezeichnung.Text = "Relais K1 (Vorwarnung)" : lbl_Einstellbereich.Text = "no(oT) / Arbeitsstromverhalten" & vbNewLine & "nc(oT) / Ruhestromverhalten" & vbNewLine & "(oT) = ohne Test" : lbl_Standard.Text = "nc / Ruhestromverhalten" : lbl_Schrittgroesse.Text = "-/-"
                        Case 5 : lbl_gewaehlter_Kanal.Text = btn_Kanal5.Text : lbl_Bezeichnung.Text = "Relais K2 (Alarm)" : lbl_Einstellbereich.Text = "no(oT) / Arbeitsstromverhalten" & vbNewLine & "nc(oT) / Ruhestromverhalten" & vbNewLine & "(oT) = ohne Test" : lbl_Standard.Text = "nc / Ruhestromverhalten" : lbl_Schrittgroesse.Text = "-/-"
                        Case 6 : lbl_gewaehlter_Kanal.Text = btn_Kanal6.Text : lbl_Bezeichnung.Text = "Relais K3 (Gerätefehler)" : lbl_Einstellbereich.Text = "NICHT PARAMETRIERBAR" : lbl_Standard.Text = "nc / Ruhestromverhalten" : lbl_Schrittgroesse.Text = "-/-"
                        Case 7 : lbl_gewaehlter_Kanal.Text = btn_Kanal7.Text : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = ""
                        Case 8 : lbl_gewaehlter_Kanal.Text = btn_Kanal8.Text : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = ""
                        Case 9 : lbl_gewaehlter_Kanal.Text = btn_Kanal9.Text : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = ""
                        Case 10 : lbl_gewaehlter_Kanal.Text = btn_Kanal10.Text : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = ""
                        Case 11 : lbl_gewaehlter_Kanal.Text = btn_Kanal11.Text : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = ""
                        Case 12 : lbl_gewaehlter_Kanal.Text = btn_Kanal12.Text : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = ""
                        Case Else : lbl_gewaehlter_Kanal.Text = "" : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = vbNewLine & "Bitte Kanal auswählen"
                    End Select
                ElseIf AppSprache = Sprache.Englisch Then
                    Select Case Kanal
                        Case 1 : lbl_gewaehlter_Kanal.Text = btn_Kanal1.Text : lbl_Bezeichnung.Text = "Response value Ran1" & vbNewLine & "(Alarm 1)" : lbl_Einstellbereich.Text = "200 Ω...1 MΩ" : If (GeraeteVollname = "isoPV 1685- 4" Or GeraeteVollname = "isoPV 1685RTU- 4") Then lbl_Standard.Text = "10 kΩ" Else lbl_Standard.Text = "40 kΩ"
                            ' The English step size reads 1 Ω/1 kΩ, while the German text for the
                            ' same channel says 1 kΩ.
                            lbl_Schrittgroesse.Text = "1 Ω/1 kΩ"
                        Case 2 : lbl_gewaehlter_Kanal.Text = btn_Kanal2.Text : lbl_Bezeichnung.Text = "Response value Ran2" & vbNewLine & "(Alarm 2)" : lbl_Einstellbereich.Text = "200 Ω...1 MΩ" : If (GeraeteVollname = "isoPV 1685- 4" Or GeraeteVollname = "isoPV 1685RTU- 4") Then lbl_Standard.Text = "1 kΩ" Else lbl_Standard.Text = "10 kΩ"
                            lbl_Schrittgroesse.Text = "1 Ω/1 kΩ"
                        Case 3 : lbl_gewaehlter_Kanal.Text = btn_Kanal3.Text : lbl_Bezeichnung.Text = "Measurement profile" : lbl_Einstellbereich.Text = "See manual chapter" : lbl_Standard.Text = "-/-" : lbl_Schrittgroesse.Text = "-/-"
                        Case 4 : lbl_gewaehlter_Kanal.Text = btn_Kanal4.Text : lbl_Bezeichnung.Text = "Relay K1 (Alarm 1)" : lbl_Einstellbereich.Text = "no(oT) / normally open" & vbNewLine & "nc(oT) / normally closed" & vbNewLine & "(oT) = no switching while selftest" : lbl_Standard.Text = "nc / normally closed" : lbl_Schrittgroesse.Text = "-/-"
                        Case 5 : lbl_gewaehlter_Kanal.Text = btn_Kanal5.Text : lbl_Bezeichnung.Text = "Relay K2 (Alarm 2)" : lbl_Einstellbereich.Text = "no(oT) / normally open" & vbNewLine & "nc(oT) / normally closed" & vbNewLine & "(oT) = no switching while selftest" : lbl_Standard.Text = "nc / normally closed" : lbl_Schrittgroesse.Text = "-/-"
                        Case 6 : lbl_gewaehlter_Kanal.Text = btn_Kanal6.Text : lbl_Bezeichnung.Text = "Relay K3 (Device error)" : lbl_Einstellbereich.Text = "NOT PARAMETERIZABLE" : lbl_Standard.Text = "nc / normally closed" : lbl_Schrittgroesse.Text = "-/-"
                        Case 7 : lbl_gewaehlter_Kanal.Text = btn_Kanal7.Text : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = ""
                        Case 8 : lbl_gewaehlter_Kanal.Text = btn_Kanal8.Text : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = ""
                        Case 9 : lbl_gewaehlter_Kanal.Text = btn_Kanal9.Text : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = ""
                        Case 10 : lbl_gewaehlter_Kanal.Text = btn_Kanal10.Text : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = ""
                        Case 11 : lbl_gewaehlter_Kanal.Text = btn_Kanal11.Text : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = ""
                        Case 12 : lbl_gewaehlter_Kanal.Text = btn_Kanal12.Text : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = ""
                        Case Else : lbl_gewaehlter_Kanal.Text = "" : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = vbNewLine & "Please select a channel"
                    End Select
                End If

            Case "iso 1685FR- 5"
                Select Case Kanal
                    ' Texts for this device are German only, whatever AppSprache holds.
                    Case 1 : lbl_gewaehlter_Kanal.Text = btn_Kanal1.Text : lbl_Bezeichnung.Text = "Ansprechwert der Isolationsmessung (aktives Verfahren)" : lbl_Einstellbereich.Text = "10...1000 [kΩ]" : lbl_Standard.Text = "25 [kΩ]" : lbl_Schrittgroesse.Text = "1 [kΩ]"
                    Case 2 : lbl_gewaehlter_Kanal.Text = btn_Kanal2.Text : lbl_Bezeichnung.Text = "Ce-Wert [nF] (fest gesetzt),(System-Ableitkapazität)" : lbl_Einstellbereich.Text = "1...200 [nF]" : lbl_Standard.Text = "1 [nF]" : lbl_Schrittgroesse.Text = "1 [nF]"
                    Case 3 : lbl_gewaehlter_Kanal.Text = btn_Kanal3.Text : lbl_Bezeichnung.Text = "Re-Wert [kΩ] (fest gesetzt) System-Isolationsfehler (Gut-Zustand)" : lbl_Einstellbereich.Text = "10...500 [kΩ]" : lbl_Standard.Text = "180 [kΩ]" : lbl_Schrittgroesse.Text = "1 [kΩ]"
                    Case 4 : lbl_gewaehlter_Kanal.Text = btn_Kanal4.Text : lbl_Bezeichnung.Text = "|Ze|-Messdaten-Puffergröße" : lbl_Einstellbereich.Text = "1...10" : lbl_Standard.Text = "4" : lbl_Schrittgroesse.Text = "1"
                    Case 5 : lbl_gewaehlter_Kanal.Text = btn_Kanal5.Text : lbl_Bezeichnung.Text = "Nicht implementiert" : lbl_Einstellbereich.Text = "Nicht implementiert" : lbl_Standard.Text = "Nicht implementiert" : lbl_Schrittgroesse.Text = "Nicht implementiert"
                    Case 6 : lbl_gewaehlter_Kanal.Text = btn_Kanal6.Text : lbl_Bezeichnung.Text = "Nicht implementiert" : lbl_Einstellbereich.Text = "Nicht implementiert" : lbl_Standard.Text = "Nicht implementiert" : lbl_Schrittgroesse.Text = "Nicht implementiert"
                    Case 7 : lbl_gewaehlter_Kanal.Text = btn_Kanal7.Text : lbl_Bezeichnung.Text = "Nicht implementiert" : lbl_Einstellbereich.Text = "Nicht implementiert" : lbl_Standard.Text = "Nicht implementiert" : lbl_Schrittgroesse.Text = "Nicht implementiert"
                    Case 8 : lbl_gewaehlter_Kanal.Text = btn_Kanal8.Text : lbl_Bezeichnung.Text = "Ansprechwert der Isolationsmessung (passives Verfahren, Schwellwert Uan [V])" : lbl_Einstellbereich.Text = "0...3000 [V] (0 = deaktiviert)" : lbl_Standard.Text = "125 [V]" : lbl_Schrittgroesse.Text = "1 [V]"
                    Case 9 : lbl_gewaehlter_Kanal.Text = btn_Kanal9.Text : lbl_Bezeichnung.Text = "Ansprechwert Störungserkennung über Fläche [%]" : lbl_Einstellbereich.Text = "0...50 [%] (0 = deaktiviert)" : lbl_Standard.Text = "15 [%]" : lbl_Schrittgroesse.Text = "1 [%]"
                    Case 10 : lbl_gewaehlter_Kanal.Text = btn_Kanal10.Text : lbl_Bezeichnung.Text = "Überwachung Netzankopplung L,N" : lbl_Einstellbereich.Text = "1: ein (Überwachung aktiv)" & vbNewLine & "0: aus (Überwachung inaktiv)" : lbl_Standard.Text = "1" : lbl_Schrittgroesse.Text = "-"
                    Case 11 : lbl_gewaehlter_Kanal.Text = btn_Kanal11.Text : lbl_Bezeichnung.Text = "Überwachung E-KE-Ankopplung" : lbl_Einstellbereich.Text = "1: ein (Überwachung aktiv)" & vbNewLine & "0: aus (Überwachung inaktiv)" : lbl_Standard.Text = "1" : lbl_Schrittgroesse.Text = "-"
                    Case 12 : lbl_gewaehlter_Kanal.Text = btn_Kanal12.Text : lbl_Bezeichnung.Text = "Anzahl Störungen bis Gerätefehler [-]" : lbl_Einstellbereich.Text = "0...10 (0 = deaktiviert)" : lbl_Standard.Text = "6" : lbl_Schrittgroesse.Text = "1"
                    Case Else : lbl_gewaehlter_Kanal.Text = "" : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = vbNewLine & "Bitte Kanal auswählen"
                End Select
            ' Unknown device names clear the labels and show the German prompt regardless of
            ' AppSprache.
            Case Else : lbl_gewaehlter_Kanal.Text = "" : lbl_Bezeichnung.Text = "" : lbl_Einstellbereich.Text = "" : lbl_Standard.Text = "" : lbl_Schrittgroesse.Text = vbNewLine & "Bitte Kanal auswählen"
        End Select


        ' Repaints at once so the new label texts appear before the handler returns.
        Me.Refresh()
    End Sub
#End Region

#Region "--- verschiedene Prozeduren ---"
    Private Sub PortsInitialisieren()
        ' Port names currently known to the system.
        Dim availablePorts As String() = IO.Ports.SerialPort.GetPortNames
        ' Appends without clearing cb_COMPort, so each further call adds the names again.
        For Each i As String In availablePorts
            cb_COMPort.Items.Add(i)
        Next
    End Sub
#End Region

#Region "--- Buttons ---"

    Private Sub btn_Verbinden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Verbinden.Click
        ' Implicit conversion of the combo text to Byte; text that is not a whole number from 0 to
        ' 255 raises an exception before any port is touched.
        Adresse = cb_Adresse.Text
        ' String comparison that is true for any non-empty port text; an empty selection shows the
        ' language-specific message instead.
        If cb_COMPort.Text > "" Then
            ' Verbunden is set only when BMS.Verbinden reports True, so a failed attempt leaves
            ' the previous state.
            If BMS.Verbinden(cb_COMPort.Text) = True Then Verbunden = True
        Else : If AppSprache = Sprache.Deutsch Then MsgBox("Es wurde kein COM-Port gewählt") Else If AppSprache = Sprache.Englisch Then MsgBox("Please choose a COM-Port")
        End If
    End Sub

    Private Sub btn_Trennen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Trennen.Click
        ' Clears monitoring and pauses 50 ms, then sets thrdAbort and pauses 200 ms, giving code
        ' that polls these flags time to react before BMS.Trennen runs.
        monitoring = False
        System.Threading.Thread.Sleep(50)
        thrdAbort = True
        System.Threading.Thread.Sleep(200)
        ' Verbunden and the window title are reset only when BMS.Trennen reports success.
        If BMS.Trennen() = True Then Verbunden = False : Me.Text = "iso1685-Set V2.3"
    End Sub

    Private Sub btn_Log_loeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Log_loeschen.Click
        Dim MsgBoxResult As MsgBoxResult
        If AppSprache = Sprache.Deutsch Then
            MsgBoxResult = MsgBox("Wollen Sie das Buskommunkationsfenster leeren?", vbYesNo, "Frage")
        ElseIf AppSprache = Sprache.Englisch Then
            MsgBoxResult = MsgBox("Do you wand to clear the bus communication log?", vbYesNo, "Question")
        End If
        ' If AppSprache is neither Deutsch nor Englisch, no dialog is shown and the result stays 0, which
        ' matches neither Yes nor No, so the log is kept.
        Select Case MsgBoxResult
            Case MsgBoxResult.Yes
                tb_Log.Text = ""
            Case MsgBoxResult.No

        End Select
    End Sub

    ''' <summary>
    ''' For every listed device but isoPV 1685- 4 and isoHY 1685- 4, BMS.DatumUhrzeit is called
    ''' before the clock is read back. Any other device name does nothing, and the thread is neither
    ''' stopped nor restarted.
    ''' </summary>
    Private Sub btn_Uhrzeit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Uhrzeit.Click
        Select Case GeraeteVollname
            Case "isoPV 1685- 4", "isoHY 1685- 4"
                Thread_stoppen()
                Dim zaehler As Integer
                ' Polls every 10 ms. On the tenth pass, about 100 ms in, the thread is aborted and
                ' the wait ends if it is in WaitSleepJoin. Otherwise the loop keeps waiting for
                ' thrdAbort, because zaehler then grows past 10 and the check does not match
                ' again.
                Do Until thrdAbort = True
                    Threading.Thread.Sleep(10)
                    zaehler = zaehler + 1
                    If zaehler = 10 Then If thrd.ThreadState = Threading.ThreadState.WaitSleepJoin Then thrd.Abort() : Exit Do
                Loop
                GetDeviceTime()
                Thread_starten()
            Case "isoPV 1685RTU- 4", "isoHV 1685D- 4", "iso 1685DP- 4"
                Thread_stoppen()
                Dim zaehler As Integer
                Do Until thrdAbort = True
                    Threading.Thread.Sleep(10)
                    zaehler = zaehler + 1
                    If zaehler = 10 Then If thrd.ThreadState = Threading.ThreadState.WaitSleepJoin Then thrd.Abort() : Exit Do
                Loop
                BMS.DatumUhrzeit()
                GetDeviceTime()
                Thread_starten()
            Case "iso 1685FR- 5"
                Thread_stoppen()
                Dim zaehler As Integer
                Do Until thrdAbort = True
                    Threading.Thread.Sleep(10)
                    zaehler = zaehler + 1
                    If zaehler = 10 Then If thrd.ThreadState = Threading.ThreadState.WaitSleepJoin Then thrd.Abort() : Exit Do
                Loop
                ' Same sequence as the group above, for this device name.
                BMS.DatumUhrzeit()
                GetDeviceTime()
                Thread_starten()
        End Select
    End Sub

    ''' <summary>
    ''' Sends three queries through BMS.Senden, strips each reply with BMS.ReturnDataFilter and
    ''' writes one formatted line to the log. Time and date replies are handled as four digits; a
    ''' three-digit reply gets a leading zero, so a time of 930 becomes 0930 and prints as 09:30.
    ''' </summary>
    Private Sub GetDeviceTime()
        Dim zeit As String = BMS.ReturnDataFilter(BMS.Senden("TIME?", "", False))
        If zeit.Length = 3 Then zeit = "0" & zeit
        Dim datum As String = BMS.ReturnDataFilter(BMS.Senden("DATE?", "", False))
        If datum.Length = 3 Then datum = "0" & datum
        Dim jahr As String = BMS.ReturnDataFilter(BMS.Senden("YEAR?", "", False))
        ' The date reply is split into two 2-digit parts and the year reply is appended unchanged,
        ' so datum 0512 prints as 05.12. followed by the year. Mid past the end of a string
        ' returns what remains, so a shorter reply gives shorter fields rather than an error.
        Dim zeitDatum As String = String.Format("{0}.{1}.{2} {3}:{4}", Mid(datum, 1, 2), Mid(datum, 3, 2), jahr, Mid(zeit, 1, 2), Mid(zeit, 3, 2))
        ' Each language writes its own line; with any other AppSprache nothing is logged.
        If AppSprache = Sprache.Deutsch Then UICom.Log("Datum/Uhrzeit >>>>>>>>>>>>>>>>> " & zeitDatum)
        If AppSprache = Sprache.Englisch Then UICom.Log("Date/Time >>>>>>>>>>>>>>>>>>>>> " & zeitDatum)
    End Sub

#End Region

#Region "Berechnung von kennwerten"
    ''' <summary>
    ''' Computes the capacitive reactance Xc = 1/(2·π·f·C) with f = 25 and C from messwertKanal2
    ''' divided by 10^9, and returns it in kΩ rounded to a whole number. Example: 100 gives C =
    ''' 1e-7, 2·π·25·1e-7 ≈ 1.5708e-5, Xc ≈ 63662 Ω, 63.66 kΩ, result 64. Declared without a return
    ''' type, so callers receive an Object.
    ''' </summary>
    Public Function XcBerechnen()
        Dim f As Integer = 25
        ' Implicit string-to-Double conversion; text that is not a number raises an exception, and
        ' a value of 0 makes Xc positive infinity, which Math.Round returns unchanged.
        Dim LF_resp_c As Double = (messwertKanal2) / 1000000000
        Dim Xc = 1 / (2 * Math.PI * f * (LF_resp_c))
        ' Math.Round rounds halves to even by default, so 62.5 kΩ becomes 62 and 63.5 kΩ becomes
        ' 64.
        Dim Xc_k As Double = Math.Round(Xc / 1000)

        ' (Xc) * 0.73 = Überwachungsschwellwert, welchen es laut Handbuch zu unterschreiten gilt, um auf den Fehlerpegel Alarm "stark erhöhte Ableitkapazität" zu fallen
        Dim InjaTestXc_k As Double = Math.Round(Xc_k * 0.73)
        Return Xc_k

    End Function
#End Region
End Class
