Imports iso1685_Set_v2

''' <summary>Connect and disconnect, and the frame and reply rules of BMS that they rest on.</summary>
Public Class VerbindungTests
    Inherits Fenstertest

    ''' <summary>
    ''' Geraet parses Adresse=12 into g.Adresse, so Verbinden enters 12 and the window talks to an
    ''' address other than the default. The title then carries model and firmware, and the channel
    ''' buttons take this model's English names.
    ''' </summary>
    <Fact>
    Public Sub Verbinden_ZeigtGeraetImTitelUndStartetUeberwachung()
        Using g As New Geraet("iso 1685FR- 5", "Firmware=2.05", "Adresse=12")
            Dim f As Form1 = VerbundenesFenster(g, 1)
            Assert.Equal("iso1685-Set V2.3 - connected to iso1685FR- 5 2.05", Ui(Function() f.Text))
            Assert.Equal({"Channel 1 [Zan]", "Ze"}, Ui(Function() {f.btn_Kanal1.Text, f.Label4.Text}))
            ' Channel 5 is not offered on this model.
            Assert.False(Ui(Function() f.btn_Kanal5.Enabled))
            Assert.True(Ui(Function() f.GroupBox5.Enabled And f.btn_Trennen.Enabled And Not f.btn_Verbinden.Enabled))
            ' 500 kΩ is the first live value the device sends here, which shows that monitoring
            ' started with the connection.
            Assert.True(Warten(Function() f.tb_Messwert_Kanal1.Text = "500 kΩ"))
        End Using
    End Sub

    ''' <summary>
    ''' After Trennen the title loses the device part, the controls return to the disconnected
    ''' state, and monitoring stops.
    ''' </summary>
    <Fact>
    Public Sub Trennen_StopptUeberwachungUndSetztTitelZurueck_NeuVerbindenGeht()
        Using g As New Geraet("isoHV 1685D- 4")
            Dim f As Form1 = VerbundenesFenster(g, 0)
            Assert.True(Warten(Function() f.ToolStripStatusLabel1.Text = "Status: kein Fehler im Netz."))
            Ui(Sub() f.btn_Trennen.PerformClick())
            Assert.Equal("iso1685-Set V2.3", Ui(Function() f.Text))
            Assert.True(Ui(Function() f.btn_Verbinden.Enabled And Not f.btn_Trennen.Enabled And Not f.GroupBox2.Enabled))
            ' monitoring is read directly, not through Ui.
            Assert.False(f.monitoring)
            Ui(Sub() f.tb_Messwert_Kanal1.Text = "")
            ' The box was cleared and then left for 1.5 s. If a monitoring cycle still ran, it
            ' would write a value back in.
            Threading.Thread.Sleep(1500)
            Assert.Equal("", Ui(Function() f.tb_Messwert_Kanal1.Text))

            Ui(Sub() f.btn_Verbinden.PerformClick())
            ' Reconnecting in German shows the device and firmware again, and live values resume.
            Assert.Equal("iso1685-Set V2.3 - verbunden mit isoHV1685D- 4 1.00", Ui(Function() f.Text))
            Assert.True(Warten(Function() f.tb_Messwert_Kanal1.Text = "100 kΩ"))
        End Using
    End Sub

    ''' <summary>
    ''' Closing the main window clears Verbunden and monitoring, and it also disposes the start
    ''' screen.
    ''' </summary>
    <Fact>
    Public Sub Schliessen_TrenntVomGeraet()
        Using g As New Geraet("isoPV 1685- 4")
            Dim f As Form1 = VerbundenesFenster(g, 0)
            Assert.True(f.Verbunden)
            ' The start screen, hidden behind the main window, is the program's main form.
            Dim s As StartUp = Ui(Function() iso1685_Set_v2.My.MyProject.Forms.StartUp)
            Ui(Sub() f.Close())
            Assert.False(f.Verbunden)
            Assert.False(f.monitoring)
            Assert.True(Ui(Function() f.IsDisposed And s.IsDisposed))
        End Using
    End Sub

    ''' <summary>
    ''' 128 + 128 = 256, which gives 0 modulo 256. Each other case subtracts one code from 256 to
    ''' land on a range boundary.
    ''' </summary>
    <Fact>
    Public Sub Pruefsumme_JederBereich()
        ' 256 minus the code sum, modulo 256, then one to three characters by range.
        Assert.Equal("dZB", Ui(Function() BMS.ChecksummeBerechnen(Chr(128) & Chr(128))))    ' 0
        ' 256 − 201 = 55, the last value written with the "dZ" prefix.
        Assert.Equal("dZy", Ui(Function() BMS.ChecksummeBerechnen(Chr(201))))               ' 55
        ' 256 − 200 = 56, where the "zz" prefix starts.
        Assert.Equal("zzD", Ui(Function() BMS.ChecksummeBerechnen(Chr(200))))               ' 56
        Assert.Equal("zzL", Ui(Function() BMS.ChecksummeBerechnen(Chr(192))))               ' 64
        ' From 65 up to 121 the checksum is a single character.
        Assert.Equal("A", Ui(Function() BMS.ChecksummeBerechnen(Chr(191))))                 ' 65
        Assert.Equal("y", Ui(Function() BMS.ChecksummeBerechnen(Chr(135))))                 ' 121
        ' 122 starts the two-character range with prefix "9", which runs to 178.
        Assert.Equal("9A", Ui(Function() BMS.ChecksummeBerechnen(Chr(134))))                ' 122
        Assert.Equal("9y", Ui(Function() BMS.ChecksummeBerechnen(Chr(78))))                 ' 178
        ' From 179 to 236 the prefix is "r".
        Assert.Equal("rA", Ui(Function() BMS.ChecksummeBerechnen(Chr(77))))                 ' 179
        Assert.Equal("rz", Ui(Function() BMS.ChecksummeBerechnen(Chr(20))))                 ' 236
        ' The values from 237 to 255 take the "VV" prefix.
        Assert.Equal("VVA", Ui(Function() BMS.ChecksummeBerechnen(Chr(19))))                ' 237
        Assert.Equal("VVS", Ui(Function() BMS.ChecksummeBerechnen(Chr(1))))                 ' 255
        ' A whole frame: ":;002:IDNM?&" sums to 718, 256 - 718 mod 256 = 50.
        Assert.Equal("dZt", Ui(Function() BMS.ChecksummeBerechnen(":;002:IDNM?&")))
    End Sub

    ''' <summary>
    ''' The three filters split one reply: the payload between the address frame and the "&amp;"
    ''' checksum, the unit word before the space, and the value after it.
    ''' </summary>
    <Fact>
    Public Sub Antwortfilter_NehmenNutzdatenWortUndWert()
        Dim Antwort As String = ":;002:Re/kO 120&H" & vbCr
        Assert.Equal("Re/kO 120", Ui(Function() BMS.ReturnAntwortFilter(Antwort)))
        Assert.Equal("Re/kO", Ui(Function() BMS.ReturnEinheitFilter(Antwort)))
        Assert.Equal("120", Ui(Function() BMS.ReturnDataFilter(Antwort)))
        ' An empty reply (a timeout) gives empty text from each filter; the monitoring loop counts
        ' it as unanswered.
        Assert.Equal("", Ui(Function() BMS.ReturnDataFilter("")))
        ' CStr with IsNullOrEmpty accepts either an empty string or Nothing from
        ' ReturnAntwortFilter.
        Assert.True(String.IsNullOrEmpty(Ui(Function() CStr(BMS.ReturnAntwortFilter("")))))
    End Sub
End Class
