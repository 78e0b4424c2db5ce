Imports iso1685_Set_v2

''' <summary>Channel selection and parameter writes, and the rules they rest on.</summary>
Public Class KanalTests
    Inherits Fenstertest

    ''' <summary>
    ''' Each channel button sends a read to the device and shows the reply in lbl_Aktueller_Wert.
    ''' The final wait checks that the monitoring loop still fills the live box after these reads
    ''' have shared the port with it.
    ''' </summary>
    <Fact>
    Public Sub Kanalwahl_ZeigtBeschreibungUndWertAusDemGeraet()
        Using g As New Geraet("isoPV 1685- 4")
            Dim f As Form1 = VerbundenesFenster(g, 0)
            Ui(Sub() f.btn_Kanal1.PerformClick())
            ' The three labels are read in one Ui call, so they come from the same moment on the
            ' UI thread. They hold channel 1's description, range and default.
            Assert.Equal({"Ran 1 [CH1]", "200 Ω...1 MΩ", "10 kΩ"}, Ui(Function() {f.lbl_gewaehlter_Kanal.Text, f.lbl_Einstellbereich.Text, f.lbl_Standard.Text}))
            Assert.Equal("Aktueller Wert: 10 kOhm", AktuellerWert(f))
            Ui(Sub() f.btn_Kanal3.PerformClick())
            Assert.Equal("Aktueller Wert: 1 // 500µF FAST", AktuellerWert(f))
            Ui(Sub() f.btn_Kanal4.PerformClick())
            Assert.Equal("Aktueller Wert: NC", AktuellerWert(f))
            Ui(Sub() f.btn_Kanal7.PerformClick())
            Assert.Equal("Aktueller Wert: on", AktuellerWert(f))
            ' Warten is needed because the monitoring thread fills the live box, not the clicks
            ' above.
            Assert.True(Warten(Function() f.tb_Messwert_Kanal1.Text = "100 kΩ"))
        End Using
    End Sub

    ''' <summary>
    ''' Each case pairs a model with the English text expected for its channel 3 reply. A new window
    ''' is built and connected for every case.
    ''' </summary>
    <Fact>
    Public Sub Messprofil_ListeJeModell()
        For Each Fall As String() In {New String() {"isoHV 1685D- 4", "1. Leistungskreise"}, New String() {"isoHY 1685- 4", "Elektrolyseur FAST"},
                                      New String() {"iso 1685DP- 4", "1 // 500µF FAST"}, New String() {"isoPV 1685RTU- 4", "1 // 500µF FAST"}}
            Using g As New Geraet(Fall(0))
                Dim f As Form1 = VerbundenesFenster(g, 1)
                ' Every - 4 model gets its English channel buttons.
                Assert.Equal({"Ran 1 [CH1]", "Meas. profile [CH9]"}, Ui(Function() {f.btn_Kanal1.Text, f.btn_Kanal3.Text}))
                Ui(Sub() f.btn_Kanal3.PerformClick())
                ' Two of the models give the same text here, so only the reply is compared, not
                ' the model.
                Assert.Equal("Current value: " & Fall(1), AktuellerWert(f))
                ' Disconnects and closes this case's window while its device still runs, before
                ' End Using kills it. Without this, the next NeuesHauptfenster would replace the
                ' default instance and leave a monitoring thread on a port that no longer answers.
                Dispose()
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Selecting channel 3 before Trennen checks that a channel read does not stop Verbinden from
    ''' working again. After reconnecting, both the flag and the Trennen button must show a
    ''' connection, and live values must resume.
    ''' </summary>
    <Fact>
    Public Sub NeuVerbindenNachMessprofil()
        Using g As New Geraet("isoPV 1685- 4")
            Dim f As Form1 = VerbundenesFenster(g, 0)
            Ui(Sub() f.btn_Kanal3.PerformClick())
            Ui(Sub() f.btn_Trennen.PerformClick())
            Ui(Sub() f.btn_Verbinden.PerformClick())
            Assert.True(Ui(Function() f.Verbunden And f.btn_Trennen.Enabled))
            Assert.True(Warten(Function() f.tb_Messwert_Kanal1.Text = "100 kΩ"))
        End Using
    End Sub

    ''' <summary>
    ''' Re is 100 kΩ, so a 150 kΩ threshold on channel 1 lies above the insulation value, and the
    ''' device's next reply is an alarm.
    ''' </summary>
    <Fact>
    Public Sub Schreiben_SchwelleUeberReGibtAlarm()
        Using g As New Geraet("isoPV 1685- 4", "Re=100000")
            Dim f As Form1 = VerbundenesFenster(g, 0)
            Ui(Sub() f.btn_Kanal1.PerformClick())
            ' Index 1 picks kOhm, as the confirmed text "150 kOhm" shows. Schreiben runs on the UI
            ' thread and waits, so the value can be checked right after.
            Schreiben(f, 1, "150")
            Assert.Equal("Aktueller Wert: 150 kOhm", AktuellerWert(f))
            Assert.True(Warten(Function() f.ToolStripStatusLabel1.Text = "Status: ALARM aktiv!"))
            ' Text that is no number shows the valid range, and monitoring goes on.
            Assert.NotNull(DialogSchliessen(f, Sub() Schreiben(f, 1, "abc")))
            ' Changing Re after the dialog closed shows that monitoring went on: 200000 Ω reads
            ' back as 200 kΩ.
            g.Setzen("Re=200000")
            Assert.True(Warten(Function() f.tb_Messwert_Kanal1.Text = "200 kΩ"))
        End Using
    End Sub

    <Fact>
    Public Sub Schreiben_OhmRelaisUndFehlerspeicher()
        Using g As New Geraet("isoHV 1685D- 4")
            Dim f As Form1 = VerbundenesFenster(g, 1)
            Ui(Sub() f.btn_Kanal2.PerformClick())
            ' Index 0 picks plain Ohm, so 50000 is sent and confirmed as 50000 Ohm without
            ' conversion.
            Schreiben(f, 0, "50000")
            Assert.Equal("Current value: 50000 Ohm", AktuellerWert(f))
            ' Relay K3 (channel 6) can be written on isoHV 1685D- 4: NCOT is index 3.
            Ui(Sub() f.btn_Kanal6.PerformClick())
            ' Relay channels take their setting from the selection alone, so the text box is left
            ' empty.
            Schreiben(f, 3, "")
            Assert.Equal("Current value: NCOT", AktuellerWert(f))
            Ui(Sub() f.btn_Kanal7.PerformClick())
            ' On channel 7, index 1 reads back as "off".
            Schreiben(f, 1, "")
            Assert.Equal("Current value: off", AktuellerWert(f))
        End Using
    End Sub

    <Fact>
    Public Sub FR5_SchreibenMitEinheit_UndParametriersperre()
        Using g As New Geraet("iso 1685FR- 5", "Ce=100")
            Dim f As Form1 = VerbundenesFenster(g, 0)
            ' On this model channel 3 reads 180 kΩ before any write.
            Ui(Sub() f.btn_Kanal3.PerformClick())
            Assert.Equal("Aktueller Wert: 180 kΩ", AktuellerWert(f))
            ' -1 leaves cbPV_R_param as it is; the kΩ unit comes back with the reply, not from the
            ' selection.
            Schreiben(f, -1, "200")
            Assert.Equal("Aktueller Wert: 200 kΩ", AktuellerWert(f))
            ' PictureBox1 stays hidden while the device accepts writes.
            Assert.False(Ui(Function() f.PictureBox1.Visible))
            ' Ce 100 nF gives Xc = 64 kΩ, so Zan below 0.73 * 64 is sent without the hysteresis question.
            Ui(Sub() f.btn_Kanal1.PerformClick())
            ' 0.73 × 64 kΩ is about 46.7 kΩ, so 30 kΩ lies below it.
            Schreiben(f, -1, "30")
            Assert.Equal("Aktueller Wert: 30 kΩ", AktuellerWert(f))

            ' After Sperre=1, channel 8 keeps its 125 V although 300 was entered, and PictureBox1
            ' is shown.
            g.Setzen("Sperre=1")
            Ui(Sub() f.btn_Kanal8.PerformClick())
            Schreiben(f, -1, "300")
            Assert.True(Ui(Function() f.PictureBox1.Visible))
            Assert.Equal("Aktueller Wert: 125 V", AktuellerWert(f))
        End Using
    End Sub
End Class
