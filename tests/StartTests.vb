Imports iso1685_Set_v2

''' <summary>Start screen, main window, closing.</summary>
Public Class StartTests
    Inherits Fenstertest

    ''' <summary>
    ''' All clicks run in one Ui call, in order. The texts are captured in English, then in German,
    ''' and English is chosen again before Button1 accepts, so the main window opens in English.
    ''' </summary>
    <Fact>
    Public Sub Startbildschirm_EnglischAkzeptiert_OeffnetHauptfensterAufEnglisch()
        Dim Texte = Ui(Function()
                           ' Clearing the default Form1 lets the accept click build a new window
                           ' with the language StartUp passes, instead of reusing a window left by
                           ' an earlier test.
                           iso1685_Set_v2.My.MyProject.Forms.Form1 = Nothing
                           Dim s As StartUp = iso1685_Set_v2.My.MyProject.Forms.StartUp
                           s.Show()
                           s.btnEnglisch.PerformClick()
                           Dim Englisch As String() = {s.TextBox1.Text, s.Button1.Text, s.Button2.Text}
                           s.btnDeutsch.PerformClick()
                           Dim Deutsch As String() = {s.TextBox1.Text, s.Button1.Text, s.Button2.Text}
                           s.btnEnglisch.PerformClick()
                           s.Button1.PerformClick()
                           Return {Englisch, Deutsch}
                       End Function)
        ' Only the start of the long notice text is compared.
        Assert.StartsWith("Lormeren provides", Texte(0)(0))
        Assert.Equal({"ACCEPT", "CANCEL"}, Texte(0).Skip(1))
        Assert.StartsWith("Lormeren stellt", Texte(1)(0))
        Assert.Equal({"AKZEPTIEREN", "ABBRECHEN"}, Texte(1).Skip(1))

        ' The default instance read after accepting is the window that StartUp opened.
        Dim f As Form1 = Ui(Function() iso1685_Set_v2.My.MyProject.Forms.Form1)
        Assert.True(Ui(Function() f.Visible))
        Assert.Equal(Form1.Sprache.Englisch, CType(f.AppSprache, Form1.Sprache))
        Assert.Equal("Connect", Ui(Function() f.btn_Verbinden.Text))
        Assert.Equal("Bus communication", Ui(Function() f.GroupBox6.Text))
    End Sub

    ''' <summary>
    ''' Button2 alone, with no language chosen, must dispose the start screen.
    ''' </summary>
    <Fact>
    Public Sub Startbildschirm_Abbrechen_SchliesstIhn()
        ' StartUp is the program's main form, so closing it ends the program.
        Dim s As StartUp = Ui(Function()
                                  Dim Start As StartUp = iso1685_Set_v2.My.MyProject.Forms.StartUp
                                  Start.Show()
                                  Start.Button2.PerformClick()
                                  Return Start
                              End Function)
        Assert.True(Ui(Function() s.IsDisposed))
    End Sub

    ''' <summary>
    ''' A fresh window is disconnected: only the connection controls are enabled, and the port list
    ''' matches the system's serial ports.
    ''' </summary>
    <Fact>
    Public Sub Hauptfenster_OeffnetGetrennt_MitPortliste()
        Dim f As Form1 = NeuesHauptfenster(0)
        Assert.Equal("Verbinden", Ui(Function() f.btn_Verbinden.Text))
        Assert.True(Ui(Function() f.btn_Verbinden.Enabled And f.cb_COMPort.Enabled And f.cb_Adresse.Enabled))
        Assert.False(Ui(Function() f.btn_Trennen.Enabled))
        Assert.False(Ui(Function() f.GroupBox2.Enabled Or f.GroupBox3.Enabled Or f.GroupBox4.Enabled Or f.GroupBox5.Enabled Or f.GroupBox6.Enabled Or f.GroupBox7.Enabled))
        Assert.Equal(IO.Ports.SerialPort.GetPortNames(), Ui(Function() f.cb_COMPort.Items.Cast(Of String)().ToArray()))
        ' The hint begins with a line break, which is part of the expected text.
        Assert.Equal(vbNewLine & "Bitte Kanal auswählen", Ui(Function() f.lbl_Schrittgroesse.Text))
    End Sub
End Class
