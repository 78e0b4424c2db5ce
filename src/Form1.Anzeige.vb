' Writes the latest device readings and alarm codes from shared fields into the form's text boxes
' and status bar, formatted for the device family named in GeraeteVollname. For the first family
' it reads unit markers in the raw strings, scales and rounds the values to volts or ohms, and
' works out one status text and one channel-1 colour from several alarm fields. For the FR-5
' device it mostly appends fixed units and splits a trigger string to build the status text.
' Called off the UI thread, each block hands the whole method to the UI thread with Invoke. The
' warnung flag carries an alarm state across blocks and calls, and interruptSperre is cleared at
' the end of the FR-5 update.
Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Public flag that the shown code only clears, at the end of the FR-5 branch after all its
    ''' fields are written, even when that pass ended early through the exception handler.
    ''' </summary>
    Public interruptSperre As Boolean
    ''' <summary>
    ''' Latching alarm state for the first device family: any active alarm sets it, and only the
    ''' channel-8 block clears it, when alarmKanal7 and alarmKanal5 are "0" and alarmKanal1 and
    ''' alarmKanal2 are "no 0". While it is True, the no-error branches leave the green colour and
    ''' the OK status alone.
    ''' </summary>
    Public warnung As Boolean

    ''' <summary>
    ''' Takes no parameters, so the string passed with each Invoke is dropped by Visual Basic's
    ''' relaxed delegate conversion, and the marshalled call reads all shared fields again. Readings
    ''' are often overwritten in place by their filtered form, so a repeated pass works on already
    ''' filtered strings.
    ''' </summary>
    Private Sub UpdateGUI()
        ' Device names that match no case update nothing and leave interruptSperre unchanged.
        Select Case GeraeteVollname

            Case "isoPV 1685- 4", "isoPV 1685RTU- 4", "isoHV 1685D- 4", "iso 1685DP- 4", "isoHY 1685- 4"
                ' Any exception, for example CDec on text that is not numeric, stops the rest of
                ' this pass without a message. Fields written before it keep their new values.
                Try
                    ' From a worker thread this runs the whole method on the UI thread and then
                    ' returns here. Each later block checks InvokeRequired again, so one call from
                    ' a worker thread repaints the form once per block.
                    If tb_Messwert_Kanal1.InvokeRequired Then
                        tb_Messwert_Kanal1.Invoke(New Action(Of String)(AddressOf UpdateGUI), messwertKanal1)
                    Else
                        '--- Warnstatus bearbeiten ---
                        If AppSprache = Sprache.Deutsch Then
                            ' "no 0" means no alarm. Either channel being active sets the latch,
                            ' and the text shows the channel-1 alarm before the channel-2
                            ' prewarning.
                            If alarmKanal1 <> "no 0" Or alarmKanal2 <> "no 0" Then
                                warnung = True
                                If alarmKanal1 <> "no 0" Then
                                    ToolStripStatusLabel1.Text = "Status: ALARM aktiv!"
                                Else
                                    ToolStripStatusLabel1.Text = "Status: VORWARNUNG aktiv!"
                                End If
                            Else
                                ' With warnung still True from an earlier alarm, this branch
                                ' changes neither colour nor status, so the alarm display stays
                                ' until the latch is cleared in the channel-8 block.
                                If warnung = False Then
                                    warnung = False
                                    tb_Messwert_Kanal1.BackColor = Color.LawnGreen
                                    ToolStripStatusLabel1.Text = "Status: kein Fehler im Netz."
                                End If
                            End If
                        ElseIf AppSprache = Sprache.Englisch Then
                            ' English mirror of the German branch above. A language that is
                            ' neither value skips the status and colour update here.
                            If alarmKanal1 <> "no 0" Or alarmKanal2 <> "no 0" Then
                                warnung = True
                                If alarmKanal1 <> "no 0" Then
                                    ToolStripStatusLabel1.Text = "Status: Alarm 1 active!"
                                Else
                                    ToolStripStatusLabel1.Text = "Status: Alarm 2 active!"
                                End If
                            Else
                                If warnung = False Then
                                    warnung = False
                                    tb_Messwert_Kanal1.BackColor = Color.LawnGreen
                                    ToolStripStatusLabel1.Text = "Status: System OK."
                                End If
                            End If
                        End If
                        ' On a lost connection only the text becomes "-". The colour and status
                        ' chosen above stay as they were.
                        If verbindungUnterbrochen = True Then
                            tb_Messwert_Kanal1.Text = "-"
                        Else
                            '--- Warnstatus bearbeiten ---
                            If alarmKanal1 <> "no 0" Or alarmKanal2 <> "no 0" Then
                                ' The colour follows the current alarm fields; green is restored
                                ' only when the latch is also clear.
                                tb_Messwert_Kanal1.BackColor = Color.OrangeRed
                            Else
                                If warnung = False Then tb_Messwert_Kanal1.BackColor = Color.LawnGreen
                            End If
                            ' InStr returns the 1-based position or 0, and any non-zero value
                            ' counts as True. The markers are tested in this order, so a string
                            ' holding more than one takes the first match. A reading with no known
                            ' marker leaves the previous text.
                            If InStr(messwertKanal1, "Re/O") Then
                                '--- Alle Nullzahlen entfernen ---
                                messwertKanal1 = ReturnDataFilter(messwertKanal1)
                                '--- Den ganzzahligen Wert mit einer Nachkommastelle runden
                                tb_Messwert_Kanal1.Text = Math.Round(CDec(messwertKanal1), 1) & " Ω"
                            ElseIf InStr(messwertKanal1, "Re/kO") Then
                                '--- Alle Nullzahlen entfernen ---
                                messwertKanal1 = ReturnDataFilter(messwertKanal1)
                                ' Kilo-ohm readings are shown as filtered, without rounding.
                                tb_Messwert_Kanal1.Text = messwertKanal1 & " kΩ"
                            ElseIf InStr(messwertKanal1, "50000") Then
                                ' Reached only without an ohm marker. Any reading containing
                                ' "50000" is shown as this fixed text.
                                tb_Messwert_Kanal1.Text = "> 50 MΩ"
                            ElseIf InStr(messwertKanal1, "Re<O") Then
                                '--- Alle Nullzahlen entfernen ---
                                messwertKanal1 = ReturnDataFilter(messwertKanal1)
                                ' The text is fixed, and the filtered value is only stored back
                                ' into messwertKanal1.
                                tb_Messwert_Kanal1.Text = "< 200 Ω"
                            End If
                        End If
                    End If

                    ' The box named Kanal8 shows messwertKanal5.
                    If tb_Messwert_Kanal8.InvokeRequired Then
                        tb_Messwert_Kanal8.Invoke(New Action(Of String)(AddressOf UpdateGUI), messwertKanal5)
                    Else
                        '--- Messwert für Kanal 5 abarbeiten ---
                        If verbindungUnterbrochen = True Then
                            tb_Messwert_Kanal8.Text = "-"
                        Else
                            ' Nothing converts to Color.Empty, which returns the box to its
                            ' default back colour before the value is written.
                            tb_Messwert_Kanal8.BackColor = Nothing
                            ' "mV" is tested before "/V" and "/dV". The Select below uses the
                            ' length of the filtered string, and lengths outside 4 to 6 leave the
                            ' previous text.
                            If InStr(messwertKanal5, "mV") Then
                                '--- Alle Nullzahlen entfernen ---
                                messwertKanal5 = ReturnDataFilter(messwertKanal5)
                                '--- Ergebnis anzeigen ---
                                Select Case messwertKanal5.Length
                                    Case 4
                                        ' The string is divided as a Double, then rounded as a
                                        ' Decimal to one place; for example "12345" gives 12.345
                                        ' and is shown as "12.3 V".
                                        tb_Messwert_Kanal8.Text = Math.Round(CDec(messwertKanal5 / 1000), 1) & " V"
                                    Case 5, 6
                                        tb_Messwert_Kanal8.Text = Math.Round(CDec(messwertKanal5 / 1000), 1) & " V"
                                End Select
                            ElseIf InStr(messwertKanal5, "/V") Then
                                '--- Alle Nullzahlen entfernen ---
                                messwertKanal5 = ReturnDataFilter(messwertKanal5)
                                '--- Ergebnis anzeigen ---
                                tb_Messwert_Kanal8.Text = messwertKanal5 & " V"
                            ElseIf InStr(messwertKanal5, "/dV") Then
                                '--- Alle Nullzahlen entfernen ---
                                messwertKanal5 = ReturnDataFilter(messwertKanal5)
                                '--- Ergebnis anzeigen ---
                                tb_Messwert_Kanal8.Text = Math.Round(CDec(messwertKanal5 / 10), 1) & " V"
                            Else
                                '--- Alle Nullzahlen entfernen ---
                                messwertKanal5 = ReturnDataFilter(messwertKanal5)
                                '--- Ergebnis anzeigen ---
                                Select Case messwertKanal5.Length
                                    ' Without a unit marker the value is read in tenths of a volt:
                                    ' "2305" gives "230.5 V" and "230" gives "23 V". Other lengths
                                    ' leave the previous text.
                                    Case 3 : tb_Messwert_Kanal8.Text = Math.Round(CDec(messwertKanal5 / 10), 1) & " V"
                                    Case 4 : tb_Messwert_Kanal8.Text = Math.Round(CDec(messwertKanal5 / 10), 1) & " V"
                                End Select
                            End If
                        End If
                    End If
                    ' The box named Kanal3 shows messwertKanal6, with the rules used for channel 5
                    ' but without a "/V" branch.
                    If tb_Messwert_Kanal3.InvokeRequired Then
                        tb_Messwert_Kanal3.Invoke(New Action(Of String)(AddressOf UpdateGUI), messwertKanal6)
                    Else
                        '--- Messwert für Kanal 6 abarbeiten ---
                        If verbindungUnterbrochen = True Then
                            tb_Messwert_Kanal3.Text = "-"
                        Else
                            ' Same scaling as channel 5: millivolts divided by 1000, "/dV" and
                            ' unmarked values divided by 10, one decimal place.
                            If InStr(messwertKanal6, "mV") Then
                                '--- Alle Nullzahlen entfernen ---
                                messwertKanal6 = ReturnDataFilter(messwertKanal6)
                                '--- Ergebnis anzeigen ---
                                Select Case messwertKanal6.Length
                                    Case 4
                                        tb_Messwert_Kanal3.Text = Math.Round(CDec(messwertKanal6 / 1000), 1) & " V"
                                    Case 5, 6
                                        tb_Messwert_Kanal3.Text = Math.Round(CDec(messwertKanal6 / 1000), 1) & " V"
                                End Select
                            ElseIf InStr(messwertKanal6, "/dV") Then
                                '--- Alle Nullzahlen entfernen ---
                                messwertKanal6 = ReturnDataFilter(messwertKanal6)
                                '--- Ergebnis anzeigen ---
                                tb_Messwert_Kanal3.Text = Math.Round(CDec(messwertKanal6 / 10), 1) & " V"
                            Else
                                '--- Alle Nullzahlen entfernen ---
                                messwertKanal6 = ReturnDataFilter(messwertKanal6)
                                '--- Ergebnis anzeigen ---
                                Select Case messwertKanal6.Length
                                    Case 3 : tb_Messwert_Kanal3.Text = Math.Round(CDec(messwertKanal6 / 10), 1) & " V"
                                    Case 4 : tb_Messwert_Kanal3.Text = Math.Round(CDec(messwertKanal6 / 10), 1) & " V"
                                End Select
                            End If
                        End If
                    End If

                    ' The box named Kanal2 shows messwertKanal7, scaled like channel 6.
                    If tb_Messwert_Kanal2.InvokeRequired = True Then
                        tb_Messwert_Kanal2.Invoke(New Action(Of String)(AddressOf UpdateGUI), messwertKanal7)
                    Else
                        '--- Messwert für Kanal 7 abarbeiten ---
                        If verbindungUnterbrochen = True Then
                            tb_Messwert_Kanal2.Text = "-"
                        Else
                            If InStr(messwertKanal7, "mV") Then
                                '--- Alle Nullzahlen entfernen ---
                                messwertKanal7 = ReturnDataFilter(messwertKanal7)
                                '--- Ergebnis anzeigen ---
                                Select Case messwertKanal7.Length
                                    Case 4
                                        tb_Messwert_Kanal2.Text = Math.Round(CDec(messwertKanal7 / 1000), 1) & " V"
                                    Case 5, 6
                                        tb_Messwert_Kanal2.Text = Math.Round(CDec(messwertKanal7 / 1000), 1) & " V"
                                End Select
                            ElseIf InStr(messwertKanal7, "/dV") Then
                                '--- Alle Nullzahlen entfernen ---
                                messwertKanal7 = ReturnDataFilter(messwertKanal7)
                                '--- Ergebnis anzeigen ---
                                tb_Messwert_Kanal2.Text = Math.Round(CDec(messwertKanal7 / 10), 1) & " V"
                            Else
                                '--- Alle Nullzahlen entfernen ---
                                messwertKanal7 = ReturnDataFilter(messwertKanal7)
                                '--- Ergebnis anzeigen ---
                                Select Case messwertKanal7.Length
                                    Case 3 : tb_Messwert_Kanal2.Text = Math.Round(CDec(messwertKanal7 / 10), 1) & " V"
                                    Case 4 : tb_Messwert_Kanal2.Text = Math.Round(CDec(messwertKanal7 / 10), 1) & " V"
                                End Select
                            End If
                        End If
                    End If

                    ' This block runs after the channel-1 block, so a device or E/KE fault here
                    ' overwrites the alarm status text set there and also turns the channel-1 box
                    ' red.
                    If tb_Messwert_Kanal7.InvokeRequired Then
                        tb_Messwert_Kanal7.Invoke(New Action(Of String)(AddressOf UpdateGUI), alarmKanal7)
                    Else
                        '--- Messwert für Kanal 8 abarbeiten ---
                        If AppSprache = Sprache.Deutsch Then
                            ' A device fault is shown first, also when the E/KE code is set too;
                            ' only with both codes "0" does the field show the no-error text.
                            If alarmKanal7 <> "0" Then

                                ' The raw code is shown as text, not translated.
                                tb_Messwert_Kanal7.Text = alarmKanal7
                                tb_Messwert_Kanal7.BackColor = Color.OrangeRed

                                warnung = True
                                ToolStripStatusLabel1.Text = "Status: Gerätefehler"
                                ' Marking the channel-1 box as well keeps the fault visible in the
                                ' main reading.
                                tb_Messwert_Kanal1.BackColor = Color.OrangeRed

                            ElseIf alarmKanal7 = "0" And alarmKanal5 <> "0" Then

                                tb_Messwert_Kanal7.Text = alarmKanal5
                                tb_Messwert_Kanal7.BackColor = Color.OrangeRed
                                warnung = True

                                ToolStripStatusLabel1.Text = "Status: Anschlussfehler E/KE"
                                tb_Messwert_Kanal1.BackColor = Color.OrangeRed
                            Else
                                ' This branch first keeps the latch rule of the channel-1 block,
                                ' then clears the latch below only when the channel-1 and
                                ' channel-2 alarms are also inactive.
                                If warnung = False Then
                                    warnung = False
                                    tb_Messwert_Kanal1.BackColor = Color.LawnGreen
                                    ToolStripStatusLabel1.Text = "Status: kein Fehler im Netz."
                                End If
                                tb_Messwert_Kanal7.Text = "kein Fehler"
                                tb_Messwert_Kanal7.BackColor = Color.LawnGreen
                                ' The only place that resets warnung for this device family.
                                If alarmKanal1 = "no 0" And alarmKanal2 = "no 0" Then
                                    warnung = False
                                    tb_Messwert_Kanal1.BackColor = Color.LawnGreen
                                    ToolStripStatusLabel1.Text = "Status: kein Fehler im Netz."
                                End If
                            End If
                        ElseIf AppSprache = Sprache.Englisch Then
                            ' English mirror of the German fault handling, with the same priority
                            ' and latch rules.
                            If alarmKanal7 <> "0" Then

                                tb_Messwert_Kanal7.Text = alarmKanal7
                                tb_Messwert_Kanal7.BackColor = Color.OrangeRed

                                warnung = True
                                ToolStripStatusLabel1.Text = "Status: Device error"
                                tb_Messwert_Kanal1.BackColor = Color.OrangeRed

                            ElseIf alarmKanal7 = "0" And alarmKanal5 <> "0" Then

                                tb_Messwert_Kanal7.Text = alarmKanal5
                                tb_Messwert_Kanal7.BackColor = Color.OrangeRed
                                warnung = True

                                ToolStripStatusLabel1.Text = "Status: Connection error E/KE"
                                tb_Messwert_Kanal1.BackColor = Color.OrangeRed
                            Else
                                If warnung = False Then
                                    warnung = False
                                    tb_Messwert_Kanal1.BackColor = Color.LawnGreen
                                    ToolStripStatusLabel1.Text = "Status: System OK."
                                End If
                                tb_Messwert_Kanal7.Text = "no Error"
                                tb_Messwert_Kanal7.BackColor = Color.LawnGreen
                                If alarmKanal1 = "no 0" And alarmKanal2 = "no 0" Then
                                    warnung = False
                                    tb_Messwert_Kanal1.BackColor = Color.LawnGreen
                                    ToolStripStatusLabel1.Text = "Status: System OK."
                                End If
                            End If
                        End If

                        ' Applied after the colours are set, so on a lost connection the box shows
                        ' "-" but keeps the colour of the last codes.
                        If verbindungUnterbrochen = True Then
                            tb_Messwert_Kanal7.Text = "-"
                        End If
                    End If

                    ' The box named Kanal6 shows messwertKanal4 in µF. The raw string is not
                    ' filtered.
                    If tb_Messwert_Kanal6.InvokeRequired Then
                        tb_Messwert_Kanal6.Invoke(New Action(Of String)(AddressOf UpdateGUI), messwertKanal4)
                    Else
                        '--- Messwert für Kanal 4 abarbeiten ---
                        If verbindungUnterbrochen = True Then
                            tb_Messwert_Kanal6.Text = "-"
                        Else
                            ' A 5-character reading is divided by 1000, so "12000" is shown as "12
                            ' µF". Other lengths are shown unchanged. If messwertKanal4 is
                            ' Nothing, Length throws and the rest of the pass is skipped.
                            Select Case messwertKanal4.Length
                                Case 5
                                    tb_Messwert_Kanal6.Text = messwertKanal4 / 1000 & " µF"
                                Case Else
                                    tb_Messwert_Kanal6.Text = messwertKanal4 & " µF"
                            End Select
                        End If
                    End If

                    If tb_Messwert_Kanal10.InvokeRequired Then
                        tb_Messwert_Kanal10.Invoke(New Action(Of String)(AddressOf UpdateGUI), messwertKanal10)
                    Else
                        '--- Messwert für Kanal 10 abarbeiten ---
                        If verbindungUnterbrochen = True Then
                            tb_Messwert_Kanal10.Text = "-"
                        Else
                            ' Temperatures are shown as received, with no scaling.
                            tb_Messwert_Kanal10.Text = messwertKanal10 & " °C"
                        End If
                    End If

                    If tb_Messwert_Kanal11.InvokeRequired Then
                        tb_Messwert_Kanal11.Invoke(New Action(Of String)(AddressOf UpdateGUI), messwertKanal11)
                    Else
                        '--- Messwert für Kanal 11 abarbeiten ---
                        If verbindungUnterbrochen = True Then
                            tb_Messwert_Kanal11.Text = "-"
                        Else
                            tb_Messwert_Kanal11.Text = messwertKanal11 & " °C"
                        End If
                    End If
                Catch ex As Exception
                End Try

            ' Branch for the FR-5 device. Its status texts are German only, whatever AppSprache
            ' is.
            Case "iso 1685FR- 5"
                Try
                    If tb_Messwert_Kanal1.InvokeRequired Then
                        tb_Messwert_Kanal1.Invoke(New Action(Of String)(AddressOf UpdateGUI), messwertKanal1)
                    Else
                        ' Unlike the first family, this branch does not latch: every pass without
                        ' an alarm resets warnung, the colour and the status at once.
                        If alarmKanal1 <> "no 0" Then
                            tb_Messwert_Kanal1.BackColor = Color.OrangeRed

                            ' messwertKanal12 is split at its first space: for "Ze 120", Pos is 3,
                            ' the method is "Ze" and the value is "120". With no space, Pos is 0
                            ' and Mid throws. A string longer than 255 characters overflows the
                            ' Byte. Either way the handler ends the pass.
                            Dim Pos As Byte = InStr(messwertKanal12, " ")
                            Dim length As Byte = messwertKanal12.Length
                            Dim erkennungsVerfahren As String = Mid(messwertKanal12, 1, Pos - 1)
                            Dim ausloeseWert As String = Mid(messwertKanal12, Pos + 1, length - Pos)

                            warnung = True

                            ' The patterns are checked in this order, so a method text containing
                            ' both "Ze" and "Une" is reported as the active method. If none
                            ' matches, the status bar keeps its previous text.
                            If erkennungsVerfahren Like "*Ze*" Then
                                erkennungsVerfahren = "aktives"
                                ausloeseWert = ausloeseWert & " kΩ"
                                ToolStripStatusLabel1.Text = String.Format("Status: Ausgelöst über {0} Verfahren. Auslösewert = {1}", erkennungsVerfahren, ausloeseWert)
                            ElseIf erkennungsVerfahren Like "*Une*" Then
                                erkennungsVerfahren = "passives"
                                ausloeseWert = ausloeseWert & " V"
                                ToolStripStatusLabel1.Text = String.Format("Status: Ausgelöst über {0} Verfahren. Auslösewert = {1}", erkennungsVerfahren, ausloeseWert)
                            ElseIf erkennungsVerfahren Like "*no*" Then
                                ToolStripStatusLabel1.Text = "Status: Fehler im Netz."
                            End If
                        Else
                            warnung = False
                            tb_Messwert_Kanal1.BackColor = Color.LawnGreen
                            ToolStripStatusLabel1.Text = "Status: kein Fehler im Netz."
                        End If
                        If verbindungUnterbrochen = True Then
                            tb_Messwert_Kanal1.Text = "-"
                        Else
                            ' The reading is shown as received, in kΩ.
                            tb_Messwert_Kanal1.Text = messwertKanal1 & " kΩ"
                        End If
                    End If

                    If tb_Messwert_Kanal2.InvokeRequired Then
                        tb_Messwert_Kanal2.Invoke(New Action(Of String)(AddressOf UpdateGUI), messwertKanal2)
                    Else
                        If verbindungUnterbrochen = True Then
                            tb_Messwert_Kanal2.Text = "-"
                        Else
                            ' Shown as received, in nF.
                            tb_Messwert_Kanal2.Text = messwertKanal2 & " nF"
                        End If
                    End If

                    If tb_Messwert_Kanal3.InvokeRequired Then
                        tb_Messwert_Kanal3.Invoke(New Action(Of String)(AddressOf UpdateGUI), messwertKanal3)
                    Else
                        If verbindungUnterbrochen = True Then
                            ' This field is emptied rather than set to "-" on a lost connection.
                            tb_Messwert_Kanal3.Text = ""
                        Else
                            ' The unit depends on the raw length: 5 characters are shown in Ω, all
                            ' lengths except 4 and 5 in kΩ.
                            Select Case messwertKanal3.Length
                                Case 4
                                    ' Any other 4-character value leaves the previous text.
                                    If messwertKanal3 = "1000" Then
                                        tb_Messwert_Kanal3.Text = "ungültig"
                                    End If
                                Case 5
                                    tb_Messwert_Kanal3.Text = messwertKanal3 & " Ω"
                                Case Else
                                    tb_Messwert_Kanal3.Text = messwertKanal3 & " kΩ"
                            End Select
                        End If
                    End If

                    If tb_Messwert_Kanal6.InvokeRequired Then
                        tb_Messwert_Kanal6.Invoke(New Action(Of String)(AddressOf UpdateGUI), messwertKanal6)
                    Else
                        If verbindungUnterbrochen = True Then
                            tb_Messwert_Kanal6.Text = "-"
                        Else
                            ' Shown as received, in nF.
                            tb_Messwert_Kanal6.Text = messwertKanal6 & " nF"
                        End If
                    End If

                    If tb_Messwert_Kanal7.InvokeRequired Then
                        tb_Messwert_Kanal7.Invoke(New Action(Of String)(AddressOf UpdateGUI), messwertKanal7)
                    Else
                        ' The code is replaced by its label in messwertKanal7 itself, so a
                        ' repeated pass matches no case and keeps the colour already set. Unknown
                        ' codes are shown as received, with the previous colour.
                        Select Case messwertKanal7
                            Case "0"
                                messwertKanal7 = "kein Fehler"
                                tb_Messwert_Kanal7.BackColor = Color.LawnGreen
                            Case "30"
                                messwertKanal7 = "E/KE"
                                tb_Messwert_Kanal7.BackColor = Color.OrangeRed
                            Case "40"
                                messwertKanal7 = "L1/+,L2/-"
                                tb_Messwert_Kanal7.BackColor = Color.OrangeRed
                        End Select

                        If verbindungUnterbrochen = True Then
                            ' Emptied rather than set to "-" on a lost connection.
                            tb_Messwert_Kanal7.Text = ""
                        Else
                            tb_Messwert_Kanal7.Text = messwertKanal7
                        End If
                    End If

                    If tb_Messwert_Kanal8.InvokeRequired Then
                        tb_Messwert_Kanal8.Invoke(New Action(Of String)(AddressOf UpdateGUI), messwertKanal8)
                    Else
                        ' The colour is set before the connection check, so it still shows the
                        ' last alarm state when the text becomes "-".
                        If alarmKanal8 <> "no 0" Then
                            tb_Messwert_Kanal8.BackColor = Color.OrangeRed
                        Else
                            tb_Messwert_Kanal8.BackColor = Color.LawnGreen
                        End If
                        If verbindungUnterbrochen = True Then
                            tb_Messwert_Kanal8.Text = "-"
                        Else
                            ' Shown as received, in volts.
                            tb_Messwert_Kanal8.Text = messwertKanal8 & " V"
                        End If
                    End If

                    If tb_Messwert_Kanal10.InvokeRequired Then
                        tb_Messwert_Kanal10.Invoke(New Action(Of String)(AddressOf UpdateGUI), messwertKanal10)
                    Else
                        '--- Messwert für Kanal 10 abarbeiten ---
                        If verbindungUnterbrochen = True Then
                            tb_Messwert_Kanal10.Text = "-"
                        Else
                            tb_Messwert_Kanal10.Text = messwertKanal10 & " °C"
                        End If
                    End If

                    If tb_Messwert_Kanal11.InvokeRequired Then
                        tb_Messwert_Kanal11.Invoke(New Action(Of String)(AddressOf UpdateGUI), messwertKanal11)
                    Else
                        '--- Messwert für Kanal 11 abarbeiten ---
                        If verbindungUnterbrochen = True Then
                            tb_Messwert_Kanal11.Text = "-"
                        Else
                            tb_Messwert_Kanal11.Text = messwertKanal11 & " °C"
                        End If
                    End If
                Catch ex As Exception
                End Try
                ' Runs after the Try block, so the flag is cleared even when a field update threw.
                ' The first device family never clears it here.
                interruptSperre = False
        End Select
    End Sub
End Class
