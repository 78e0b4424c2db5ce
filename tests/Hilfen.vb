Imports System.Diagnostics
Imports System.IO
Imports System.Threading
Imports iso1685_Set_v2

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one UI thread with a message loop, as the program itself does, so
''' that the default form instances (Form1, StartUp) of every test are those of that thread.
''' </summary>
Public Module Oberflaeche
    Private Bote As Control

    Public Sub Ui(ByVal Aktion As Action)
        Starten()
        Bote.Invoke(Aktion)
    End Sub

    Public Function Ui(Of T)(ByVal Abfrage As Func(Of T)) As T
        Starten()
        Return CType(Bote.Invoke(Abfrage), T)
    End Function

    Private Sub Starten()
        If Bote IsNot Nothing Then Return
        Globalization.CultureInfo.DefaultThreadCurrentCulture = Globalization.CultureInfo.InvariantCulture
        Dim Bereit As New ManualResetEvent(False)
        Dim Faden As New Thread(Sub()
                                    Bote = New Control()
                                    Dim h As IntPtr = Bote.Handle
                                    Bereit.Set()
                                    Application.Run()
                                End Sub)
        Faden.IsBackground = True
        Faden.SetApartmentState(ApartmentState.STA)
        Faden.Start()
        Bereit.WaitOne()
    End Sub

    ''' <summary>Polls the condition on the UI thread until it holds or the seconds have passed.</summary>
    Public Function Warten(ByVal Bedingung As Func(Of Boolean), Optional ByVal Sekunden As Integer = 20) As Boolean
        Dim Ende As Date = Date.Now.AddSeconds(Sekunden)
        Do Until Date.Now > Ende
            If Ui(Bedingung) Then Return True
            Thread.Sleep(100)
        Loop
        Return False
    End Function

    ''' <summary>A fresh main window in the given language (0 Deutsch, 1 Englisch), shown as StartUp shows it.</summary>
    Public Function NeuesHauptfenster(ByVal Sprache As Byte) As Form1
        Return Ui(Function()
                      iso1685_Set_v2.My.MyProject.Forms.Form1 = Nothing
                      Dim f As Form1 = iso1685_Set_v2.My.MyProject.Forms.Form1
                      f.AppSprache = Sprache
                      f.Show()
                      Return f
                  End Function)
    End Function

    ''' <summary>A fresh main window in the given language, connected to the stand-in.</summary>
    Public Function VerbundenesFenster(ByVal g As Geraet, ByVal Sprache As Byte) As Form1
        Dim f As Form1 = NeuesHauptfenster(Sprache)
        Verbinden(f, g)
        Return f
    End Function

    ''' <summary>Connects the window to the stand-in the way a user does: address, port, Verbinden.</summary>
    Public Sub Verbinden(ByVal f As Form1, ByVal g As Geraet)
        Ui(Sub()
               f.cb_Adresse.Value = g.Adresse
               f.cb_COMPort.Text = g.Port
               f.btn_Verbinden.PerformClick()
           End Sub)
    End Sub

    Public Function AktuellerWert(ByVal f As Form1) As String
        Return Ui(Function() f.lbl_Aktueller_Wert.Text)
    End Function

    ''' <summary>Enters a value (and the unit or mode in cbPV_R_param where index >= 0) and presses Button15.</summary>
    Public Sub Schreiben(ByVal f As Form1, ByVal Auswahl As Integer, ByVal Neu As String)
        Ui(Sub()
               If Auswahl >= 0 Then f.cbPV_R_param.SelectedIndex = Auswahl
               f.tb_neuerWert.Text = Neu
               f.Button15.PerformClick()
           End Sub)
    End Sub

    ''' <summary>
    ''' Runs the action on the UI thread without waiting for it, as a click does, closes the dialog that
    ''' it opens (a message box or the save dialog) and gives the dialog's caption, or Nothing where none
    ''' opened. An exception of the action fails the test.
    ''' </summary>
    Public Function DialogSchliessen(ByVal f As Form1, ByVal Aktion As Action) As String
        Dim Fertig As New ManualResetEvent(False)
        Dim Fehler As Exception = Nothing
        Dim Titel As String = Nothing
        f.BeginInvoke(New Action(Sub()
                                     Try
                                         Aktion()
                                     Catch ex As Exception
                                         Fehler = ex
                                     Finally
                                         Fertig.Set()
                                     End Try
                                 End Sub))
        Do Until Fertig.WaitOne(100)
            Ui(Sub()
                   For Each d As Form In Application.OpenForms
                       If Not TypeOf d Is Form1 And Not TypeOf d Is StartUp Then Titel = d.Text : d.Close() : Exit For
                   Next
               End Sub)
        Loop
        If Fehler IsNot Nothing Then Throw Fehler
        Return Titel
    End Function

    ''' <summary>Sets the monitoring fields on the UI thread and runs the window's display update, as the monitoring loop does.</summary>
    Public Sub Anzeigen(ByVal f As Form1, ByVal Felder As Action)
        Ui(Sub()
               Felder()
               GetType(Form1).GetMethod("UpdateGUI", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
           End Sub)
    End Sub
End Module

''' <summary>Closes the main window after each test, also after a failed one, so that its monitoring thread ends.</summary>
Public MustInherit Class Fenstertest
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        If Ui(Function() iso1685_Set_v2.My.MyProject.Forms.Form1.Verbunden) Then
            Ui(Sub() iso1685_Set_v2.My.MyProject.Forms.Form1.btn_Trennen.PerformClick())
            Thread.Sleep(1000)
        End If
        Ui(Sub() iso1685_Set_v2.My.MyProject.Forms.Form1.Close())
    End Sub
End Class

''' <summary>Starts the device stand-in (stubs/Geraet) on a fresh socat pseudo-terminal pair.</summary>
Public Class Geraet
    Implements IDisposable

    Public ReadOnly Port As String
    Public ReadOnly Adresse As Integer
    Private ReadOnly Socat As Process
    Private Stellvertreter As Process

    Public Sub New(ByVal Modell As String, ParamArray Werte As String())
        Dim Name As String = Path.Combine(Path.GetTempPath(), "iso1685-test-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Port = Name & "-programm"
        Adresse = 2
        For Each w As String In Werte
            If w.StartsWith("Adresse=") Then Adresse = CInt(w.Substring(8))
        Next
        Socat = Process.Start(New ProcessStartInfo("socat", String.Format("pty,raw,echo=0,link={0} pty,raw,echo=0,link={1}-geraet", Port, Name)) With {.UseShellExecute = False})
        Dim Ende As Date = Date.Now.AddSeconds(10)
        Do Until (File.Exists(Port) And File.Exists(Name & "-geraet")) Or Date.Now > Ende
            Thread.Sleep(50)
        Loop
        Dim Start As New ProcessStartInfo("mono", String.Format("""{0}"" {1}-geraet ""Modell={2}"" {3}", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Geraet.exe"), Name, Modell, String.Join(" ", Werte)))
        Start.UseShellExecute = False
        Start.RedirectStandardInput = True
        Start.RedirectStandardOutput = True
        Stellvertreter = Process.Start(Start)
        Stellvertreter.StandardOutput.ReadLine()
    End Sub

    ''' <summary>Changes a value of the stand-in while it runs, as a Name=Wert line on its standard input.</summary>
    Public Sub Setzen(ByVal Zeile As String)
        Stellvertreter.StandardInput.WriteLine(Zeile)
        Stellvertreter.StandardInput.Flush()
        Thread.Sleep(100)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In {Stellvertreter, Socat}
            Try
                p.Kill()
                p.WaitForExit(5000)
            Catch
            End Try
        Next
    End Sub
End Class
