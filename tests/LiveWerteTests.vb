Imports iso1685_Set_v2

''' <summary>Live values and alarms (UeberwachungDoWork, UpdateGUI), and the display rules they rest on.</summary>
Public Class LiveWerteTests
    Inherits Fenstertest

    ''' <summary>
    ''' Each value set on the Geraet turns up in its own box: U1 in channel 8, U2 in channel 3, U3
    ''' in channel 2, Ce in channel 6, T1 and T2 in channels 10 and 11, and the fault state in
    ''' channel 7.
    ''' </summary>
    <Fact>
    Public Sub Vier_WerteUndAlarm_UndZurueckAufGruen()
        Using g As New Geraet("isoPV 1685- 4", "Re=100000", "U1=600", "U2=310", "U3=290", "Ce=12345", "T1=31", "T2=32")
            Dim f As Form1 = VerbundenesFenster(g, 0)
            ' Waiting on both the first resistance and the status line makes sure a monitoring
            ' cycle has reached UpdateGUI before the other boxes are read.
            Assert.True(Warten(Function() f.tb_Messwert_Kanal1.Text = "100 kΩ" And f.ToolStripStatusLabel1.Text = "Status: kein Fehler im Netz."))
            ' Ce 12345 has five digits, so it is taken as nF and shown as 12.345 µF, with the
            ' invariant culture's decimal point.
            Assert.Equal({"600 V", "310 V", "290 V", "12.345 µF", "31 °C", "32 °C", "kein Fehler"},
                         Ui(Function() {f.tb_Messwert_Kanal8.Text, f.tb_Messwert_Kanal3.Text, f.tb_Messwert_Kanal2.Text, f.tb_Messwert_Kanal6.Text,
                                        f.tb_Messwert_Kanal10.Text, f.tb_Messwert_Kanal11.Text, f.tb_Messwert_Kanal7.Text}))

            ' Below Ran1 (10 kΩ on this model) the device reports alarm 1.
            g.Setzen("Re=5000")
            ' 5000 Ω stays in Ω rather than becoming 5 kΩ. The condition holds both fields, so the
            ' color below is read after the cycle that set them.
            Assert.True(Warten(Function() f.ToolStripStatusLabel1.Text = "Status: ALARM aktiv!" And f.tb_Messwert_Kanal1.Text = "5000 Ω"))
            ' The red background marks the value that caused the alarm.
            Assert.Equal(Color.OrangeRed, Ui(Function() f.tb_Messwert_Kanal1.BackColor))

            g.Setzen("Re=100000")
            ' The green color is part of the wait, so the test covers that the box is reset, not
            ' only the status line.
            Assert.True(Warten(Function() f.ToolStripStatusLabel1.Text = "Status: kein Fehler im Netz." And f.tb_Messwert_Kanal1.BackColor = Color.LawnGreen))
        End Using
    End Sub

    ''' <summary>
    ''' The status line names which method tripped and the value that caused it.
    ''' </summary>
    <Fact>
    Public Sub FR5_WerteUndAusloesung()
        Using g As New Geraet("iso 1685FR- 5", "Ze=20", "Re=1000000", "Ce=150", "U1=100", "T1=21", "T2=22", "Fehler=30")
            Dim f As Form1 = VerbundenesFenster(g, 0)
            ' Ze 20 kΩ is below channel 1's 25 kΩ: the active method trips.
            Assert.True(Warten(Function() f.ToolStripStatusLabel1.Text = "Status: Ausgelöst über aktives Verfahren. Auslösewert = 20 kΩ"))
            ' These boxes are read in one call after the trip appeared: 20 kΩ Ze, 150 nF Ce, Re
            ' shown as "ungültig", 1 nF in channel 6, "E/KE" in channel 7, then the voltage and
            ' both temperatures.
            Assert.Equal({"20 kΩ", "150 nF", "ungültig", "1 nF", "E/KE", "100 V", "21 °C", "22 °C"},
                         Ui(Function() {f.tb_Messwert_Kanal1.Text, f.tb_Messwert_Kanal2.Text, f.tb_Messwert_Kanal3.Text, f.tb_Messwert_Kanal6.Text,
                                        f.tb_Messwert_Kanal7.Text, f.tb_Messwert_Kanal8.Text, f.tb_Messwert_Kanal10.Text, f.tb_Messwert_Kanal11.Text}))

            ' U above channel 8's 125 V: the passive method trips.
            g.Setzen("Ze=500")
            ' Ze goes to 500 kΩ first, above 25 kΩ. That leaves the 200 V voltage, above 125 V, as
            ' the only cause of the next trip.
            g.Setzen("U1=200")
            Assert.True(Warten(Function() f.ToolStripStatusLabel1.Text = "Status: Ausgelöst über passives Verfahren. Auslösewert = 200 V"))
            ' Channel 8's box turns red because its limit was crossed.
            Assert.Equal(Color.OrangeRed, Ui(Function() f.tb_Messwert_Kanal8.BackColor))
        End Using
    End Sub

    ''' <summary>
    ''' Stumm=1 keeps the device from answering. The window must then show the English message and a
    ''' dash in each checked box, and recover once replies resume.
    ''' </summary>
    <Fact>
    Public Sub GeraetAntwortetNicht_StatusUndStriche()
        Using g As New Geraet("isoHY 1685- 4")
            Dim f As Form1 = VerbundenesFenster(g, 1)
            Assert.True(Warten(Function() f.tb_Messwert_Kanal1.Text = "100 kΩ"))
            g.Setzen("Stumm=1")
            ' Both conditions are waited on together, so the check sees the whole not-answering
            ' display rather than one field that lags behind.
            Assert.True(Warten(Function() f.ToolStripStatusLabel1.Text = "Device is not answering" And f.tb_Messwert_Kanal1.Text = "-"))
            Assert.Equal({"-", "-", "-"}, Ui(Function() {f.tb_Messwert_Kanal8.Text, f.tb_Messwert_Kanal6.Text, f.tb_Messwert_Kanal10.Text}))
            g.Setzen("Stumm=0")
            ' Recovery shows that the monitoring loop kept polling through the timeouts.
            Assert.True(Warten(Function() f.tb_Messwert_Kanal1.Text = "100 kΩ"))
        End Using
    End Sub

    ''' <summary>
    ''' No device here: the window is not connected, GeraeteVollname picks the display rules, and
    ''' Anzeigen feeds replies straight to UpdateGUI.
    ''' </summary>
    <Fact>
    Public Sub Vier_ReSpannungUndCe_JederFormat()
        Dim f As Form1 = NeuesHauptfenster(0)
        f.GeraeteVollname = "isoPV 1685- 4"
        ' The unit word decides the format: /O gives plain Ω, /kO gives kΩ, a bare 50000 gives ">
        ' 50 MΩ", and <O gives a lower bound, "< 200 Ω".
        Dim Re As New Dictionary(Of String, String) From {
            {":;002:Re/O 5000&x", "5000 Ω"}, {":;002:Re/kO 120&x", "120 kΩ"}, {":;002:Re 50000&x", "> 50 MΩ"}, {":;002:Re<O 200&x", "< 200 Ω"}}
        ' For voltage, 12345 mV becomes 12.3 V with one decimal and 2305 dV becomes 230.5 V. A
        ' bare 2305 is read like dV and also gives 230.5 V.
        Dim U As New Dictionary(Of String, String) From {
            {":;002:U/mV 12345&x", "12.3 V"}, {":;002:U/V 230&x", "230 V"}, {":;002:U/dV 2305&x", "230.5 V"}, {":;002:U 2305&x", "230.5 V"}}
        For Each Fall In Re
            ' Voltage and Ce stay fixed here, so only the resistance reply changes between cases.
            Anzeigen(f, Sub() Setzen4(f, Fall.Key, ":;002:U/V 1&x", "12345", "0", "0"))
            Assert.Equal(Fall.Value, Ui(Function() f.tb_Messwert_Kanal1.Text))
        Next
        For Each Fall In U
            ' Ce "800" has three digits; the assertion after the loop checks that it is shown
            ' unchanged with µF.
            Anzeigen(f, Sub() Setzen4(f, ":;002:Re/kO 1&x", Fall.Key, "800", "0", "0"))
            Assert.Equal(Fall.Value, Ui(Function() f.tb_Messwert_Kanal8.Text))
        Next
        ' Ce: five digits are nF shown in µF, anything else as it came.
        Assert.Equal("800 µF", Ui(Function() f.tb_Messwert_Kanal6.Text))
    End Sub

    <Fact>
    Public Sub Vier_Fehlerfeld_EinerDerAndereUndBeide()
        Dim f As Form1 = NeuesHauptfenster(0)
        f.GeraeteVollname = "iso 1685DP- 4"
        ' {device fault ALM? 7, E/KE fault ALM? 5} -> box text, status line
        Dim Faelle As String()() = {
            New String() {"3", "0", "3", "Status: Gerätefehler"},
            New String() {"0", "1", "1", "Status: Anschlussfehler E/KE"},
            New String() {"3", "1", "3", "Status: Gerätefehler"},
            New String() {"0", "0", "kein Fehler", "Status: kein Fehler im Netz."}}
        For Each Fall As String() In Faelle
            ' Re of 100 kΩ and no resistance alarm leave the two fault fields as the only source
            ' of the status line.
            Anzeigen(f, Sub() Setzen4(f, ":;002:Re/kO 100&x", ":;002:U/V 1&x", "1", Fall(0), Fall(1)))
            ' The third case shows that the device fault wins: with both faults set, the box and
            ' the status line report the device fault.
            Assert.Equal({Fall(2), Fall(3)}, Ui(Function() {f.tb_Messwert_Kanal7.Text, f.ToolStripStatusLabel1.Text}))
            ' Only the no-fault text gives a green box.
            Assert.Equal(If(Fall(2) = "kein Fehler", Color.LawnGreen, Color.OrangeRed), Ui(Function() f.tb_Messwert_Kanal7.BackColor))
        Next
    End Sub

    ''' <summary>
    ''' Fills the fields the monitoring loop would fill from a device, so UpdateGUI can be driven
    ''' without one. verbindungUnterbrochen is cleared and both resistance alarms are set to "no 0"
    ''' on every call.
    ''' </summary>
    Private Shared Sub Setzen4(ByVal f As Form1, ByVal Re As String, ByVal U As String, ByVal Ce As String, ByVal Geraetefehler As String, ByVal Anschlussfehler As String)
        f.verbindungUnterbrochen = False
        f.alarmKanal1 = "no 0" : f.alarmKanal2 = "no 0"
        f.messwertKanal1 = Re
        ' The same voltage reply goes into three fields, so channel 8 shows it whichever of them
        ' feeds that box.
        f.messwertKanal5 = U : f.messwertKanal6 = U : f.messwertKanal7 = U
        f.messwertKanal4 = Ce
        f.alarmKanal7 = Geraetefehler : f.alarmKanal5 = Anschlussfehler
        ' The temperatures are fixed at 20 for every case.
        f.messwertKanal10 = "20" : f.messwertKanal11 = "20"
    End Sub
End Class
