' Drives the main parameter window of a serial device tool. The Verbunden property switches the
' controls between a disconnected and a connected layout. On connect it relabels the buttons and
' measurement labels for the device name reported by BMS, then starts a background monitoring
' thread. Each channel button calls KanalAbfrage, which stops the monitor and waits for it to end,
' queries the device through BMS for that channel's current setting, shows it and restarts the
' monitor. The monitor is coordinated through the shared fields monitoring, thrdAbort and thrd,
' and every text comes in German or English according to AppSprache.
Imports System.IO.Ports
Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Setting this does more than store the flag. False enables only the connection controls
    ''' (connect button, address and port lists). True locks those, enables the working group boxes
    ''' and the disconnect button, labels the window and controls for the device and starts the
    ''' monitor thread. Assigning True again reruns all of it, including another thread start and
    ''' another title suffix.
    ''' </summary>
    Public Property Verbunden() As Boolean
        Get
            Return _Verbunden
        End Get
        Set(ByVal value As Boolean)
            _Verbunden = value
            ' Writes the new state to debug output only and has no effect on the UI.
            Debug.WriteLine(Verbunden)
            Select Case (Verbunden)
                Case (False)
                    GroupBox2.Enabled = False
                    GroupBox3.Enabled = False
                    GroupBox4.Enabled = False
                    GroupBox5.Enabled = False
                    GroupBox6.Enabled = False
                    GroupBox7.Enabled = False
                    btn_Verbinden.Enabled = True
                    btn_Trennen.Enabled = False
                    cb_Adresse.Enabled = True
                    cb_COMPort.Enabled = True
                Case (True)
                    ' Parametriergruppnebox aktivieren
                    GroupBox2.Enabled = True
                    GroupBox3.Enabled = True
                    GroupBox4.Enabled = True
                    GroupBox5.Enabled = True
                    GroupBox6.Enabled = True
                    GroupBox7.Enabled = True
                    btn_Verbinden.Enabled = False
                    btn_Trennen.Enabled = True
                    cb_Adresse.Enabled = False
                    cb_COMPort.Enabled = False

                    ' The suffix is devName with its spaces removed, followed by devVersion and
                    ' devSWVersion. It is appended with +=, so the existing title stays in front.
                    ' A language other than these two leaves the title unchanged.
                    If AppSprache = Sprache.Deutsch Then
                        Text += " - verbunden mit " & Replace(BMS.devName, " ", "") & BMS.devVersion & " " & BMS.devSWVersion
                    ElseIf AppSprache = Sprache.Englisch Then
                        Text += " - connected to " & Replace(BMS.devName, " ", "") & BMS.devVersion & " " & BMS.devSWVersion
                    End If

                    ' Unlike the title, GeraeteVollname keeps the spaces of devName. Every device
                    ' comparison in this form matches against this joined string.
                    GeraeteVollname = BMS.devName & BMS.devVersion
                    FormBeschriften(GeraeteVollname)

                    'Funktionen elektrische Größen aktivieren und beschriften
                    Select Case GeraeteVollname
                        ' Names are compared exactly, including the space before the trailing
                        ' digit. A name matching no case leaves cbPV_R_param, btn_Uhrzeit and the
                        ' self-test and history buttons as they were. In this first case the time
                        ' button is labelled for reading the clock from the device, while the
                        ' second case labels it for sending the PC time to the device. Both enable
                        ' self-test and history deletion.
                        Case "isoPV 1685- 4", "isoHY 1685- 4"
                            cbPV_R_param.Visible = True
                            Try
                                cbPV_R_param.SelectedIndex = 0
                            Catch ex As Exception

                            End Try
                            If AppSprache = Sprache.Deutsch Then
                                btn_Uhrzeit.Text = "Datum/Uhrzeit aus Gerät lesen"
                            ElseIf AppSprache = Sprache.Englisch Then
                                btn_Uhrzeit.Text = "Read date/time from device"
                            End If
                            btn_Selbsttest.Enabled = True
                            btn_HistorieLoeschen.Enabled = True
                            Exit Select
                        Case "isoPV 1685RTU- 4", "isoHV 1685D- 4", "iso 1685DP- 4"
                            cbPV_R_param.Visible = True
                            ' SelectedIndex = 0 throws when the combo box has no items (after the
                            ' profile channel); the exception is swallowed here as in the case above.
                            Try
                                cbPV_R_param.SelectedIndex = 0
                            Catch ex As Exception

                            End Try


                            If AppSprache = Sprache.Deutsch Then
                                btn_Uhrzeit.Text = "PC-Zeit an Gerät senden"
                            ElseIf AppSprache = Sprache.Englisch Then
                                btn_Uhrzeit.Text = "Send date/time to device"
                            End If
                            btn_Selbsttest.Enabled = True
                            btn_HistorieLoeschen.Enabled = True
                            Exit Select
                        ' This case hides the unit combo box, keeps the value text box editable
                        ' and disables self-test and history deletion. Unlike the other cases,
                        ' btn_Uhrzeit gets the German text whatever AppSprache is.
                        Case "iso 1685FR- 5"
                            cbPV_R_param.Visible = False
                            tb_neuerWert.Enabled = True
                            btn_Uhrzeit.Text = "PC-Zeit an Gerät senden"
                            btn_Selbsttest.Enabled = False
                            btn_HistorieLoeschen.Enabled = False
                            Exit Select
                    End Select

                    'Kanäle auslesen
                    Thread_starten()

            End Select

        End Set
    End Property

    ''' <summary>
    ''' Relabels the channel buttons and measurement labels for the given device name and the
    ''' current AppSprache. Four separate If blocks cover two device groups times two languages, and
    ''' a name outside both groups changes no label. It ends unconditionally with
    ''' Kanalbeschreibung(0), resetting the channel description as Form1_Load does.
    ''' </summary>
    Private Sub FormBeschriften(ByVal Geraet As String)
        'Pruft, welches Gerät angeschlossen ist und passt die Beschriftung dementsprechend an
        'isoXX 1685-4 Geräte
        If (Geraet = "isoPV 1685- 4" Or Geraet = "isoPV 1685RTU- 4" Or Geraet = "isoHV 1685D- 4" Or Geraet = "iso 1685DP- 4" Or Geraet = "isoHY 1685- 4") And AppSprache = Sprache.Deutsch Then
            ' Five-name group: buttons 1 and 2 are the two TRSH? values, 3 is the measurement
            ' profile read via device channel 9, 4 to 6 are the relays and 7 is the fault memory.
            ' Buttons 8 to 12 are disabled. These positions match the branches in KanalAbfrage.
            GroupBox2.Text = "Parameter"
            btn_Kanal1.Text = "Ran 1 [CH1]"
            btn_Kanal1.Enabled = True
            btn_Kanal2.Text = "Ran 2 [CH2]"
            btn_Kanal2.Enabled = True
            btn_Kanal3.Text = "Messprofil [CH9]"
            btn_Kanal3.Enabled = True
            ' For the first listed name only, buttons 4 and 5 swap their K1/K2 labels.
            ' KanalAbfrage still sends REL? with the button number minus 3, so button 4 queries
            ' relay index 1 whatever its label says.
            If GeraeteVollname = "isoPV 1685- 4" Then
                btn_Kanal4.Text = "K2 [21/22/24]"
                btn_Kanal4.Enabled = True
                btn_Kanal5.Text = "K1 [11/12/14]"
                btn_Kanal5.Enabled = True
            Else
                btn_Kanal4.Text = "K1 [11/12/14]"
                btn_Kanal4.Enabled = True
                btn_Kanal5.Text = "K2 [21/22/24]"
                btn_Kanal5.Enabled = True
            End If


            btn_Kanal6.Text = "K3 [31/32/34]"
            btn_Kanal6.Enabled = True
            btn_Kanal7.Text = "Fehlerspeicher"
            btn_Kanal7.Enabled = True
            btn_Kanal8.Text = "Kanal 8 [-]"
            btn_Kanal8.Enabled = False
            btn_Kanal9.Text = "Kanal 9 [-]"
            btn_Kanal9.Enabled = False
            btn_Kanal10.Text = "Kanal 10 [-]"
            btn_Kanal10.Enabled = False
            btn_Kanal11.Text = "Kanal 11 [-]"
            btn_Kanal11.Enabled = False
            btn_Kanal12.Text = "Kanal 12 [-]"
            btn_Kanal12.Enabled = False

            'Beschriftung der Messwerte
            Label4.Text = "Re"
            ' The same eight labels are reused with different meanings by the other device group
            ' below.
            Label13.Text = "U L+/L-"
            Label8.Text = "U L+/PE"
            Label6.Text = "U L-/PE"
            Label12.Text = "Gerätefehler"
            Label10.Text = "Ce"
            Label14.Text = "Temperatur L+"
            Label15.Text = "Temperatur L-"
        End If
        ' English block with the same layout and enablement as the German block above; only the
        ' texts differ, so an enablement change has to be made in both.
        If (Geraet = "isoPV 1685- 4" Or Geraet = "isoPV 1685RTU- 4" Or Geraet = "isoHV 1685D- 4" Or Geraet = "iso 1685DP- 4" Or Geraet = "isoHY 1685- 4") And AppSprache = Sprache.Englisch Then
            GroupBox2.Text = "Parameters"
            btn_Kanal1.Text = "Ran 1 [CH1]"
            btn_Kanal1.Enabled = True
            btn_Kanal2.Text = "Ran 2 [CH2]"
            btn_Kanal2.Enabled = True
            btn_Kanal3.Text = "Meas. profile [CH9]"
            btn_Kanal3.Enabled = True
            If GeraeteVollname = "isoPV 1685- 4" Then
                btn_Kanal4.Text = "K2 [21/22/24]"
                btn_Kanal4.Enabled = True
                btn_Kanal5.Text = "K1 [11/12/14]"
                btn_Kanal5.Enabled = True
            Else
                btn_Kanal4.Text = "K1 [11/12/14]"
                btn_Kanal4.Enabled = True
                btn_Kanal5.Text = "K2 [21/22/24]"
                btn_Kanal5.Enabled = True
            End If


            btn_Kanal6.Text = "K3 [31/32/34]"
            btn_Kanal6.Enabled = True
            btn_Kanal7.Text = "Fault memory"
            btn_Kanal7.Enabled = True
            btn_Kanal8.Text = "Channel 8 [-]"
            btn_Kanal8.Enabled = False
            btn_Kanal9.Text = "Channel 9 [-]"
            btn_Kanal9.Enabled = False
            btn_Kanal10.Text = "Channel 10 [-]"
            btn_Kanal10.Enabled = False
            btn_Kanal11.Text = "Channel 11 [-]"
            btn_Kanal11.Enabled = False
            btn_Kanal12.Text = "Channel 12 [-]"
            btn_Kanal12.Enabled = False

            'Beschriftung der Messwerte
            Label4.Text = "Re"
            Label13.Text = "U L+/L-"
            Label8.Text = "U L+/PE"
            Label6.Text = "U L-/PE"
            Label12.Text = "Device error"
            Label10.Text = "Ce"
            Label14.Text = "Temperature L+"
            Label15.Text = "Temperature L-"
        End If

        'isoFR 5 Geräte
        If Geraet = "iso 1685FR- 5" And AppSprache = Sprache.Deutsch Then
            ' Other group: buttons map directly to device channels 1 to 4 and 8 to 12, with 5 to 7
            ' disabled. In KanalAbfrage, positions 1 to 11 fall through to the final check that
            ' sends TRSH? with the button number, and 12 takes the Case 12 path.
            GroupBox2.Text = "Kanalauswahl"
            btn_Kanal1.Text = "Kanal 1 [Zan]"
            btn_Kanal1.Enabled = True
            btn_Kanal2.Text = "Kanal 2 [Ce]"
            btn_Kanal2.Enabled = True
            btn_Kanal3.Text = "Kanal 3 [Re]"
            btn_Kanal3.Enabled = True
            btn_Kanal4.Text = "Kanal 4 [MPT]"
            btn_Kanal4.Enabled = True
            btn_Kanal5.Text = "Kanal 5 [-]"
            btn_Kanal5.Enabled = False
            btn_Kanal6.Text = "Kanal 6 [-]"
            btn_Kanal6.Enabled = False
            btn_Kanal7.Text = "Kanal 7 [-]"
            btn_Kanal7.Enabled = False
            btn_Kanal8.Text = "Kanal 8 [EWL]"
            btn_Kanal8.Enabled = True
            btn_Kanal9.Text = "Kanal 9 [SFL]"
            btn_Kanal9.Enabled = True
            btn_Kanal10.Text = "Kanal 10 [ANZ]"
            btn_Kanal10.Enabled = True
            btn_Kanal11.Text = "Kanal 11 [AER]"
            btn_Kanal11.Enabled = True
            btn_Kanal12.Text = "Kanal 12 [SZL]"
            btn_Kanal12.Enabled = True

            'Beschriftung der Messwerte
            Label4.Text = "Ze"
            Label13.Text = "U N-PE"
            Label8.Text = "Re"
            Label6.Text = "Ce-Anlage"
            Label12.Text = "Gerätefehler"
            Label10.Text = "Ce to Set"
            Label14.Text = "Temperatur N"
            Label15.Text = "Temperatur L"
        End If

        ' English counterpart of the block above, with identical enablement.
        If Geraet = "iso 1685FR- 5" And AppSprache = Sprache.Englisch Then
            GroupBox2.Text = "Select channel"
            btn_Kanal1.Text = "Channel 1 [Zan]"
            btn_Kanal1.Enabled = True
            btn_Kanal2.Text = "Channel 2 [Ce]"
            btn_Kanal2.Enabled = True
            btn_Kanal3.Text = "Channel 3 [Re]"
            btn_Kanal3.Enabled = True
            btn_Kanal4.Text = "Channel 4 [MPT]"
            btn_Kanal4.Enabled = True
            btn_Kanal5.Text = "Channel 5 [-]"
            btn_Kanal5.Enabled = False
            btn_Kanal6.Text = "Channel 6 [-]"
            btn_Kanal6.Enabled = False
            btn_Kanal7.Text = "Channel 7 [-]"
            btn_Kanal7.Enabled = False
            btn_Kanal8.Text = "Channel 8 [EWL]"
            btn_Kanal8.Enabled = True
            btn_Kanal9.Text = "Channel 9 [SFL]"
            btn_Kanal9.Enabled = True
            btn_Kanal10.Text = "Channel 10 [ANZ]"
            btn_Kanal10.Enabled = True
            btn_Kanal11.Text = "Channel 11 [AER]"
            btn_Kanal11.Enabled = True
            btn_Kanal12.Text = "Channel 12 [SZL]"
            btn_Kanal12.Enabled = True

            'Beschriftung der Messwerte
            Label4.Text = "Ze"
            Label13.Text = "U N-PE"
            Label8.Text = "Re"
            Label6.Text = "Ce-system"
            Label12.Text = "Device error"
            Label10.Text = "Ce to Set"
            Label14.Text = "Temperature N"
            Label15.Text = "Temperature L"
        End If

        ' Runs for any device name, so the description panel is reset even when no label block
        ' matched.
        Kanalbeschreibung(0)
    End Sub

    ''' <summary>
    ''' Closes the StartUp form and then clicks Trennen so that the disconnect handler runs. When
    ''' the disconnect button is disabled, PerformClick raises no Click. Any exception is swallowed
    ''' so the form still closes.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            StartUp.Close()
            btn_Trennen.PerformClick()


        Catch
        End Try

    End Sub
    ''' <summary>
    ''' Sets the static texts for the chosen language, then routes through Verbunden = False so only
    ''' the connection controls are usable. It then fills the port list via PortsInitialisieren and
    ''' clears the channel description.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Select Case AppSprache
            Case Sprache.Deutsch
                GroupBox1.Text = "Verbindung"
                Label1.Text = "Adresse"
                Label2.Text = "COM-Port"
                btn_Verbinden.Text = "Verbinden"
                btn_Trennen.Text = "Trennen"
                GroupBox4.Text = "Kanalbeschreibung"
                GroupBox5.Text = "Messwerte"
                GroupBox3.Text = "Parametrierung"
                GroupBox7.Text = "Sonstige Funktionen"
                GroupBox6.Text = "Buskommunikation"
                btn_Log_loeschen.Text = "Log löschen"
                btn_Log_speichern.Text = "Log speichern"
                Label3.Text = "Gewählter Kanal"
                lbl_gewaehlter_Kanal.Text = "Kanal X"
                Label5.Text = "Bezeichnung"
                Label7.Text = "Einstellbereich"
                Label9.Text = "Standard"
                Label11.Text = "Schrittgröße"
                lbl_Aktueller_Wert.Text = "Aktueller Wert: "
                Label16.Text = "Neuer Wert:"
                Button15.Text = "Aktuellen Wert überschreiben"
                ToolTip3.SetToolTip(btn_Werkseinstellung, "Werkseinstellung")
                ToolTip4.SetToolTip(btn_Selbsttest, "Selbsttest Isometer")
                ToolTip5.SetToolTip(btn_HistorieLoeschen, "Historienspeicher löschen")

            Case Sprache.Englisch
                GroupBox1.Text = "Connection"
                Label1.Text = "Address"
                Label2.Text = "COM-Port"
                btn_Verbinden.Text = "Connect"
                btn_Trennen.Text = "Disconnect"
                GroupBox4.Text = "Channel description"
                GroupBox5.Text = "Measurement values"
                GroupBox3.Text = "Parameterization"
                GroupBox7.Text = "Other Functions"
                GroupBox6.Text = "Bus communication"
                btn_Log_loeschen.Text = "Delete log"
                btn_Log_speichern.Text = "Save log"
                Label3.Text = "Active channel"
                lbl_gewaehlter_Kanal.Text = "Kanal X"
                Label5.Text = "Description"
                Label7.Text = "Range"
                Label9.Text = "Standard"
                Label11.Text = "Stepsize"
                lbl_Aktueller_Wert.Text = "Current value: "
                Label16.Text = "New value:"
                Button15.Text = "Set current value"
                ToolTip3.SetToolTip(btn_Werkseinstellung, "Factory settings")
                ToolTip4.SetToolTip(btn_Selbsttest, "Selftest")
                ToolTip5.SetToolTip(btn_HistorieLoeschen, "Delete history logger")
        End Select
        ' Assigning the property rather than the field runs its False branch, which disables the
        ' group boxes before any device is known.
        Verbunden = False
        PortsInitialisieren()
        Kanalbeschreibung(0)

        ToolTip1.SetToolTip(PictureBox1, "Parametriersperre aktiv!")
        ToolTip2.SetToolTip(PictureBox2, "Lormeren Homepage")
        ToolStripStatusLabel1.Text = ""
    End Sub

    ''' <summary>
    ''' Each channel button passes its fixed position from 1 to 12. What that position means depends
    ''' on the device group labelled in FormBeschriften.
    ''' </summary>
    Private Sub btn_Kanal1_Click(sender As Object, e As EventArgs) Handles btn_Kanal1.Click
        KanalAbfrage(1)
    End Sub

    Private Sub btn_Kanal2_Click(sender As Object, e As EventArgs) Handles btn_Kanal2.Click
        KanalAbfrage(2)
    End Sub

    Private Sub btn_Kanal3_Click(sender As Object, e As EventArgs) Handles btn_Kanal3.Click
        KanalAbfrage(3)
    End Sub

    Private Sub btn_Kanal4_Click(sender As Object, e As EventArgs) Handles btn_Kanal4.Click
        KanalAbfrage(4)
    End Sub

    Private Sub btn_Kanal5_Click(sender As Object, e As EventArgs) Handles btn_Kanal5.Click
        KanalAbfrage(5)
    End Sub

    Private Sub btn_Kanal6_Click(sender As Object, e As EventArgs) Handles btn_Kanal6.Click
        KanalAbfrage(6)
    End Sub

    Private Sub btn_Kanal7_Click(sender As Object, e As EventArgs) Handles btn_Kanal7.Click
        KanalAbfrage(7)
    End Sub

    Private Sub btn_Kanal8_Click(sender As Object, e As EventArgs) Handles btn_Kanal8.Click
        KanalAbfrage(8)
    End Sub

    Private Sub btn_Kanal9_Click(sender As Object, e As EventArgs) Handles btn_Kanal9.Click
        KanalAbfrage(9)
    End Sub

    Private Sub btn_Kanal10_Click(sender As Object, e As EventArgs) Handles btn_Kanal10.Click
        KanalAbfrage(10)
    End Sub

    Private Sub btn_Kanal11_Click(sender As Object, e As EventArgs) Handles btn_Kanal11.Click
        KanalAbfrage(11)
    End Sub

    Private Sub btn_Kanal12_Click(sender As Object, e As EventArgs) Handles btn_Kanal12.Click
        ' Position 12 takes its own branch in KanalAbfrage for every device.
        KanalAbfrage(12)
    End Sub

    ''' <summary>
    ''' Shows the device's current value for one channel button and prepares the option combo box,
    ''' Button15 and tb_neuerWert for changing it. The monitor is stopped and waited for before any
    ''' BMS.Senden call here. It is restarted at the end whichever branch ran.
    ''' </summary>
    Sub KanalAbfrage(Kanalnummer As Byte)
        'Sub überfrüft den gewählten Kanal und zeigt die Einstellwerte des angewählten Kanals an
        Dim zaehler As Int32

        'Parametergruppebox aktivieren
        If Not GroupBox3.Enabled Then
            GroupBox3.Enabled = True
        End If

        'Kanalbeschreibung oben aktualisieren 
        Kanalbeschreibung(Kanalnummer)

        ' Thread stoppen und warten bis thread beendet ist
        Thread_stoppen()

        ' Polls thrdAbort every 10 ms. The thread state is checked only when the counter equals
        ' 10, after about 100 ms. If the thread is then sleeping or blocked, it is aborted and
        ' waiting ends. Otherwise the counter passes 10 and the loop keeps waiting for thrdAbort
        ' alone.
        While thrdAbort = False
            System.Threading.Thread.Sleep(10)
            zaehler = zaehler + 1
            If zaehler = 10 Then
                If thrd.ThreadState = System.Threading.ThreadState.WaitSleepJoin Then
                    thrd.Abort()
                    Exit While
                End If
            End If
        End While

        ' Case 12 applies to every device. All other positions go through the group checks below,
        ' and more than one of those checks can write lbl_Aktueller_Wert in turn.
        Select Case Kanalnummer
            Case 12
                ' Shows the filtered TRSH? data with a "-" unit and the German prefix in either
                ' language. The edit controls are left as the previous channel set them.
                lbl_Aktueller_Wert.Text = "Aktueller Wert: " & BMS.ReturnDataFilter(BMS.Senden("TRSH?", Kanalnummer, True)) & " -"
                Exit Select
            Case Else
                ' Positions 1 and 2 of the five-name group: a numeric value with selectable unit Ω
                ' or kΩ. Value and unit come from two separate TRSH? requests. One passes True to
                ' Senden and goes through the data filter; the other passes False and goes through
                ' the unit filter.
                If (GeraeteVollname = "isoPV 1685- 4" Or GeraeteVollname = "isoPV 1685RTU- 4" Or GeraeteVollname = "isoHV 1685D- 4" Or GeraeteVollname = "iso 1685DP- 4" Or GeraeteVollname = "isoHY 1685- 4") And (Kanalnummer = 1 Or Kanalnummer = 2) Then
                    'Sprache der Buchstaben, Erster if Zweig ist deutsche Sprache, else englische Sprache
                    cbPV_R_param.Enabled = True
                    Button15.Enabled = True
                    tb_neuerWert.Enabled = True
                    cbPV_R_param.Items.Clear()
                    Dim Auswahl() As String = {"Ω", "kΩ"}
                    cbPV_R_param.Items.AddRange(Auswahl)
                    cbPV_R_param.SelectedIndex = 0

                    If AppSprache = Sprache.Deutsch Then
                        lbl_Aktueller_Wert.Text = "Aktueller Wert: " & BMS.ReturnDataFilter(BMS.Senden("TRSH?", Kanalnummer, True)) & " " & BMS.ReturnEinheitFilter(BMS.Senden("TRSH?", Kanalnummer, False))
                    ElseIf AppSprache = Sprache.Englisch Then
                        lbl_Aktueller_Wert.Text = "Current value: " & BMS.ReturnDataFilter(BMS.Senden("TRSH?", Kanalnummer, True)) & " " & BMS.ReturnEinheitFilter(BMS.Senden("TRSH?", Kanalnummer, False))
                    End If
                ElseIf (GeraeteVollname = "isoPV 1685- 4" Or GeraeteVollname = "isoPV 1685RTU- 4" Or GeraeteVollname = "isoHV 1685D- 4" Or GeraeteVollname = "iso 1685DP- 4" Or GeraeteVollname = "isoHY 1685- 4") And (Kanalnummer = 4 Or Kanalnummer = 5 Or Kanalnummer = 6) Then
                    ' Position 6 is read-only except on the third listed name, and the fourth
                    ' listed name makes all of 4, 5 and 6 read-only. For example, position 5 on
                    ' the first name stays editable. The value text box is off in every case,
                    ' since only a combo option is chosen.
                    If (Kanalnummer = 6 And GeraeteVollname <> "isoHV 1685D- 4") OrElse GeraeteVollname = "iso 1685DP- 4" Then
                        cbPV_R_param.Enabled = False
                        Button15.Enabled = False
                    Else
                        cbPV_R_param.Enabled = True
                        Button15.Enabled = True
                    End If
                    tb_neuerWert.Enabled = False
                    cbPV_R_param.Items.Clear()
                    Dim Auswahl() As String = {"NO", "NC", "NOOT", "NCOT"}
                    cbPV_R_param.Items.AddRange(Auswahl)
                    cbPV_R_param.SelectedIndex = 0

                    If AppSprache = Sprache.Deutsch Then
                        ' The relay index is the position minus 3, so 4 maps to 1, 5 to 2 and 6 to
                        ' 3. The reply goes through the unit filter and is upper-cased, the same
                        ' case as the NO/NC/NOOT/NCOT items.
                        lbl_Aktueller_Wert.Text = "Aktueller Wert: " & BMS.ReturnEinheitFilter(BMS.Senden("REL?", Kanalnummer - 3, True)).ToString.ToUpper
                    ElseIf AppSprache = Sprache.Englisch Then
                        lbl_Aktueller_Wert.Text = "Current value: " & BMS.ReturnEinheitFilter(BMS.Senden("REL?", Kanalnummer - 3, True)).ToString.ToUpper
                    End If
                ElseIf (GeraeteVollname = "isoPV 1685- 4" Or GeraeteVollname = "isoPV 1685RTU- 4" Or GeraeteVollname = "isoHV 1685D- 4" Or GeraeteVollname = "iso 1685DP- 4" Or GeraeteVollname = "isoHY 1685- 4") And Kanalnummer = 3 Then
                    'Ramm ist gewählt
                    cbPV_R_param.Items.Clear()
                    ' The measurement profile is display-only: the combo box is emptied and all
                    ' edit controls are disabled.
                    cbPV_R_param.Enabled = False
                    Button15.Enabled = False
                    tb_neuerWert.Enabled = False
                    Dim ProfilTyp(1) As String

                    ' Only a name containing "D-" takes this branch. "DP-" does not match, because
                    ' P sits between D and the dash.
                    If InStr(GeraeteVollname, "D-") > 0 Then
                        'isoHV 1685 wird ausgewählt
                        'maximale Anzahl von 7 Profilen  ACHTUNG von 0 starten, also "-1" oben!!!---------------------------------------------------------------
                        ReDim ProfilTyp(6)
                        ' VB array bounds give the highest index, so the ReDim above yields
                        ' indices 0 to 6. Index 0 names the no-profile setting in every branch.
                        ProfilTyp(0) = "none"
                        ProfilTyp(1) = "1. Leistungskreise"
                        ProfilTyp(2) = "2. Hohe Kapazität"
                        ProfilTyp(3) = "3. Umrichter>10Hz"
                        ProfilTyp(4) = "4. Umrichter<10Hz"
                        ProfilTyp(5) = "5. Schnell 2000µF"

                    ElseIf GeraeteVollname = "isoHY 1685- 4" Then
                        'isoHY 1685 wird ausgewählt
                        'maximale Anzahl von 4 Profilen  ACHTUNG von 0 starten, also "-1" oben!!!---------------------------------------------------------------
                        ReDim ProfilTyp(3)
                        ProfilTyp(0) = "none"
                        ProfilTyp(1) = "Elektrolyseur FAST"
                        ProfilTyp(2) = "Elektrolyseur SLOW"

                    Else
                        'isoPV 1685, 1685RTU und 1685DP werden gewählt
                        ReDim ProfilTyp(5)
                        ProfilTyp(0) = "none"
                        ProfilTyp(1) = "1 // 500µF FAST"
                        ProfilTyp(2) = "2 // 500µF SLOW"
                        ProfilTyp(3) = "3 // 2000µF FAST"
                        ProfilTyp(4) = "4 // 2000µF SLOW"

                    End If

                    ' The profile number is read as TRSH? on device channel 9 and used directly as
                    ' the array index. VB converts the string to an integer, so a reply of "2"
                    ' shows entry 2 of the table chosen above.
                    Dim t As String = BMS.ReturnDataFilter(BMS.Senden("TRSH?", 9, True))
                    If AppSprache = Sprache.Deutsch Then

                        lbl_Aktueller_Wert.Text = "Aktueller Wert: " & ProfilTyp(t)
                    ElseIf AppSprache = Sprache.Englisch Then
                        lbl_Aktueller_Wert.Text = "Current value: " & ProfilTyp(t)
                    End If
                End If

                ' This check stands outside the If/ElseIf chain, but none of those branches
                ' matches position 7, so only this one applies. MEM? is sent with 1, the filtered
                ' reply is shown, and the options offered are on and off.
                If (GeraeteVollname = "isoPV 1685- 4" Or GeraeteVollname = "isoPV 1685RTU- 4" Or GeraeteVollname = "isoHV 1685D- 4" Or GeraeteVollname = "iso 1685DP- 4" Or GeraeteVollname = "isoHY 1685- 4") And Kanalnummer = 7 Then
                    cbPV_R_param.Enabled = True
                    Button15.Enabled = True
                    tb_neuerWert.Enabled = False
                    cbPV_R_param.Items.Clear()
                    Dim Auswahl() As String = {"on", "off"}
                    cbPV_R_param.Items.AddRange(Auswahl)
                    cbPV_R_param.SelectedIndex = 0

                    If AppSprache = Sprache.Deutsch Then
                        lbl_Aktueller_Wert.Text = "Aktueller Wert: " & BMS.ReturnEinheitFilter(BMS.Senden("MEM?", 1, True))
                    ElseIf AppSprache = Sprache.Englisch Then
                        lbl_Aktueller_Wert.Text = "Current value: " & BMS.ReturnEinheitFilter(BMS.Senden("MEM?", 1, True))
                    End If
                End If

                ' For the other device group, every position except 12 ends here. It shows TRSH?
                ' with the position number, the unit from UICom.GetEinheit, and the German prefix
                ' whatever AppSprache is.
                If GeraeteVollname = "iso 1685FR- 5" Then
                    lbl_Aktueller_Wert.Text = "Aktueller Wert: " & BMS.ReturnDataFilter(BMS.Senden("TRSH?", Kanalnummer, True)) & " " & UICom.GetEinheit()
                End If
        End Select

        'Thread starten
        Thread_starten()

    End Sub

    ''' <summary>
    ''' Sets monitoring and clears thrdAbort before the new thread starts, so the worker sees the
    ''' running state from its first check. The 50 ms sleep runs on the calling thread. Each call
    ''' replaces thrd with a new Thread object, so thrd refers only to the latest worker.
    ''' </summary>
    Sub Thread_starten()
        'Isometer UCOM überwachen
        monitoring = True
        thrdAbort = False
        System.Threading.Thread.Sleep(50)
        thrd = New System.Threading.Thread(AddressOf UeberwachungDoWork)
        thrd.Priority = Threading.ThreadPriority.Highest
        thrd.Start()
    End Sub

    ''' <summary>
    ''' Only clears the monitoring flag and returns at once, without waiting. KanalAbfrage does the
    ''' waiting by polling thrdAbort, so any other caller that needs the worker gone has to wait the
    ''' same way.
    ''' </summary>
    Sub Thread_stoppen()

        'Isometer UCOM überwachen stoppen
        monitoring = False

    End Sub
End Class
