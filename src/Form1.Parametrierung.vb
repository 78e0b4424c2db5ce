' Handles the parameter buttons of the main form by sending text commands through Senden and
' showing the value read back in lbl_Aktueller_Wert. Every handler that sends commands first calls
' Thread_stoppen and then waits until thrdAbort is set or thrd has been aborted. Each of them
' calls Thread_starten once its commands are done. Button15 picks its command from the device name
' in GeraeteVollname, the channel in aktiverKanal and the choice in cbPV_R_param, checks the
' entered value and reads the setting back. The label text also serves as state: while it holds
' only the language prefix, no channel value is loaded.
Imports System.Threading
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Deklarationen"

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Its SelectedIndex chooses the command in Button15_Click: a relay mode for channels 4 to 6,
    ''' memory on or off for channel 7, and the threshold kind for channels 1 and 2 (index 0 in ohm,
    ''' index 1 in kOhm).
    ''' </summary>
    Friend WithEvents cbPV_R_param As System.Windows.Forms.ComboBox
#End Region

#Region "Klick Abfeagen"
    ''' <summary>
    ''' Writes the new value for the selected channel, then queries the channel again so that the
    ''' label shows what the device now holds. If GeraeteVollname matches none of the listed names,
    ''' the click does nothing.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Select Case GeraeteVollname
            Case "isoPV 1685- 4", "isoPV 1685RTU- 4", "isoHV 1685D- 4", "iso 1685DP- 4", "isoHY 1685- 4"
                If AppSprache = Sprache.Deutsch Then
                    ' A label of exactly 16 characters holds only the "Aktueller Wert: " prefix
                    ' (15: "Current value: "), so no channel value has been loaded yet.
                    If lbl_Aktueller_Wert.Text.Length = 16 Then
                        MsgBox("Es wurde kein Kanal zum parametrieren ausgewählt!", MsgBoxStyle.OkOnly, "Fehler")
                    ElseIf tb_neuerWert.Text <= "" And tb_neuerWert.Enabled = True Then
                        MsgBox("Es wurde kein neuer Wert eingetragen!", MsgBoxStyle.OkOnly, "Fehler")
                    Else
                        ' U counts 10 ms polls; at the tenth poll, about 100 ms, a thread still in
                        ' WaitSleepJoin is aborted. If the thread is in another state at that
                        ' moment, U goes past 10 and never matches again, so the loop then waits
                        ' for thrdAbort alone.
                        Dim U As Int32
                        Thread.Sleep(50)
                        Thread_stoppen()
                        Thread.Sleep(50)
                        Do Until thrdAbort = True
                            Thread.Sleep(10)
                            U = U + 1
                            If U = 10 Then
                                If thrd.ThreadState = ThreadState.WaitSleepJoin Then
                                    thrd.Abort()
                                    Exit Do
                                End If
                            End If
                        Loop

                        ' Relay channels skip the TRSH? query before writing; every other channel
                        ' is queried once first.
                        If aktiverKanal = 4 Or aktiverKanal = 5 Or aktiverKanal = 6 Then   'Relais
                        Else
                            Senden("TRSH?", aktiverKanal, True)
                            Thread.Sleep(50)
                        End If

                        ' Channels 4, 5 and 6 map to relays 1, 2 and 3 through aktiverKanal - 3,
                        ' so channel 5 with index 2 sends "RELOT 2".
                        If aktiverKanal = 4 Or aktiverKanal = 5 Or aktiverKanal = 6 Then
                            Dim r As String = ""
                            Select Case cbPV_R_param.SelectedIndex
                                Case 0 : r = "RELNO " + CStr(aktiverKanal - 3)
                                Case 1 : r = "RELNC " + CStr(aktiverKanal - 3)
                                Case 2 : r = "RELOT " + CStr(aktiverKanal - 3)
                                Case 3 : r = "RELCT " + CStr(aktiverKanal - 3)
                            End Select
                            Senden(r, "", True)
                        End If

                        If aktiverKanal = 7 Then
                            Dim m As String = ""
                            ' Index 0 turns the memory on with "MEMRY 1" and index 1 turns it off
                            ' with "MEMRY 0"; a MEM? query goes out just before the write.
                            Select Case cbPV_R_param.SelectedIndex
                                Case 0 : m = "MEMRY 1"
                                Case 1 : m = "MEMRY 0"
                            End Select
                            Senden("MEM?", "1", False)
                            Senden(m, "", True)
                        End If

                        ' And binds tighter than Or here, so this reads as (channel 1 and index 0)
                        ' or (channel 2 and index 0). Index 0 writes through TRSHE, index 1
                        ' through TRSH.
                        If aktiverKanal = 1 And cbPV_R_param.SelectedIndex = 0 Or aktiverKanal = 2 And cbPV_R_param.SelectedIndex = 0 Then
                            ' Text that is no number counts as out of range. An out-of-range value
                            ' sends nothing and only shows the valid range.
                            If IsNumeric(tb_neuerWert.Text) AndAlso CDbl(tb_neuerWert.Text) >= 200 AndAlso CDbl(tb_neuerWert.Text) <= 60000 Then
                                Senden("TRSHE", tb_neuerWert.Text, True)
                            Else
                                MsgBox("Gültiger Bereich: 200...60000 Ohm")
                            End If
                        ElseIf aktiverKanal = 1 And cbPV_R_param.SelectedIndex = 1 Or aktiverKanal = 2 And cbPV_R_param.SelectedIndex = 1 Then
                            If IsNumeric(tb_neuerWert.Text) AndAlso CDbl(tb_neuerWert.Text) >= 1 AndAlso CDbl(tb_neuerWert.Text) <= 1000 Then
                                Senden("TRSH", tb_neuerWert.Text, True)
                            Else
                                MsgBox("Gültiger Bereich: 1...1000 kOhm")
                            End If
                        End If

                        ' The read-back follows the channel type: relays show the unit filter of
                        ' REL? in upper case, channel 7 shows the unit filter of MEM?, and the
                        ' rest show data and unit from two separate TRSH? replies.
                        Thread.Sleep(50)
                        If aktiverKanal = 4 Or aktiverKanal = 5 Or aktiverKanal = 6 Then
                            lbl_Aktueller_Wert.Text = "Aktueller Wert: " + ReturnEinheitFilter(Senden("REL?", aktiverKanal - 3, True)).ToString.ToUpper
                        ElseIf aktiverKanal = 7 Then
                            lbl_Aktueller_Wert.Text = "Aktueller Wert: " & ReturnEinheitFilter(Senden("MEM?", 1, True))
                        Else
                            lbl_Aktueller_Wert.Text = "Aktueller Wert: " & ReturnDataFilter(Senden("TRSH?", aktiverKanal, True)) & " " & ReturnEinheitFilter(Senden("TRSH?", aktiverKanal, False))
                            Thread.Sleep(50)
                        End If
                        ' Clearing the box means the next click needs a new entry before it sends
                        ' anything.
                        tb_neuerWert.Text = ""
                        Thread_starten()
                    End If
                ElseIf AppSprache = Sprache.Englisch Then
                    If lbl_Aktueller_Wert.Text.Length = 15 Then
                        MsgBox("Please choose a channel for parameterization!", MsgBoxStyle.OkOnly, "Error")
                    ElseIf tb_neuerWert.Text <= "" And tb_neuerWert.Enabled = True Then
                        MsgBox("Please enter a new value!", MsgBoxStyle.OkOnly, "Error")
                    Else
                        ' Same wait as in the German branch: about 100 ms, then an abort if thrd
                        ' sleeps, otherwise it keeps waiting for thrdAbort.
                        Dim U As Int32
                        Thread.Sleep(50)
                        Thread_stoppen()
                        Thread.Sleep(50)
                        Do Until thrdAbort = True
                            Thread.Sleep(10)
                            U = U + 1
                            If U = 10 Then
                                If thrd.ThreadState = ThreadState.WaitSleepJoin Then
                                    thrd.Abort()
                                    Exit Do
                                End If
                            End If
                        Loop

                        ' Unlike the German branch, this query also runs for relay channels 4 to
                        ' 6.
                        Senden("TRSH?", aktiverKanal, True)
                        Thread.Sleep(50)

                        ' Same relay mapping as above: channel 4 becomes relay 1, so index 3 sends
                        ' "RELCT 1".
                        If aktiverKanal = 4 Or aktiverKanal = 5 Or aktiverKanal = 6 Then
                            Dim r As String = ""
                            Select Case cbPV_R_param.SelectedIndex
                                Case 0 : r = "RELNO " + CStr(aktiverKanal - 3)
                                Case 1 : r = "RELNC " + CStr(aktiverKanal - 3)
                                Case 2 : r = "RELOT " + CStr(aktiverKanal - 3)
                                Case 3 : r = "RELCT " + CStr(aktiverKanal - 3)
                            End Select
                            Senden(r, "", True)
                        End If

                        If aktiverKanal = 7 Then
                            Dim m As String = ""
                            Select Case cbPV_R_param.SelectedIndex
                                Case 0 : m = "MEMRY 1"
                                Case 1 : m = "MEMRY 0"
                            End Select
                            Senden("MEM?", "1", False)
                            Senden(m, "", True)
                        End If

                        ' Same ranges as the German branch: index 0 accepts 200 to 60000 ohm
                        ' through TRSHE, index 1 accepts 1 to 1000 kOhm through TRSH.
                        If aktiverKanal = 1 And cbPV_R_param.SelectedIndex = 0 Or aktiverKanal = 2 And cbPV_R_param.SelectedIndex = 0 Then
                            If IsNumeric(tb_neuerWert.Text) AndAlso CDbl(tb_neuerWert.Text) >= 200 AndAlso CDbl(tb_neuerWert.Text) <= 60000 Then
                                Senden("TRSHE", tb_neuerWert.Text, True)
                            Else
                                MsgBox("Valid range: 200...60000 Ohm")
                            End If
                        ElseIf aktiverKanal = 1 And cbPV_R_param.SelectedIndex = 1 Or aktiverKanal = 2 And cbPV_R_param.SelectedIndex = 1 Then
                            If IsNumeric(tb_neuerWert.Text) AndAlso CDbl(tb_neuerWert.Text) >= 1 AndAlso CDbl(tb_neuerWert.Text) <= 1000 Then
                                Senden("TRSH", tb_neuerWert.Text, True)
                            Else
                                MsgBox("Valid range: 1...1000 kOhm")
                            End If
                        End If

                        Thread.Sleep(50)
                        ' The English read-back mirrors the German one, so the prefix length of 15
                        ' stays the marker for no loaded value.
                        If aktiverKanal = 4 Or aktiverKanal = 5 Or aktiverKanal = 6 Then
                            lbl_Aktueller_Wert.Text = "Current value: " + ReturnEinheitFilter(Senden("REL?", aktiverKanal - 3, True)).ToString.ToUpper
                        ElseIf aktiverKanal = 7 Then
                            lbl_Aktueller_Wert.Text = "Current value: " & ReturnEinheitFilter(Senden("MEM?", 1, True))
                        Else
                            lbl_Aktueller_Wert.Text = "Current value: " & ReturnDataFilter(Senden("TRSH?", aktiverKanal, True)) & " " & ReturnEinheitFilter(Senden("TRSH?", aktiverKanal, False))
                            Thread.Sleep(50)
                        End If
                        tb_neuerWert.Text = ""
                        Thread_starten()
                    End If
                End If
            ' This branch shows only German messages, whatever AppSprache is set to.
            Case "iso 1685FR- 5"
                ' Einheit is the unit appended to the read-back value, since FR-5 replies are shown
                ' through ReturnDataFilter only. Channels without an entry show no unit.
                Dim Einheit As String = ""
                Select Case aktiverKanal
                    Case 1
                        Einheit = "kΩ"
                    Case 3
                        Einheit = "kΩ"
                    Case 2
                        Einheit = "nF"
                    Case 8
                        Einheit = "V"
                    Case 9
                        Einheit = "%"
                    Case 12
                        Einheit = "-"
                    Case Else
                        Einheit = ""
                End Select
                ' Using <= 16 covers both label prefixes, the 16-character German one and the
                ' 15-character English one.
                If lbl_Aktueller_Wert.Text.Length <= 16 Then
                    MsgBox("Es wurde kein Kanal zum parametrieren ausgewählt!", MsgBoxStyle.OkOnly, "Fehler")
                ElseIf tb_neuerWert.Text > "" Then
                    Dim U As Int32
                    Thread.Sleep(50)
                    Thread_stoppen()
                    Thread.Sleep(50)
                    Do Until thrdAbort = True
                        Thread.Sleep(10)
                        U = U + 1
                        If U = 10 Then
                            If thrd.ThreadState = ThreadState.WaitSleepJoin Then
                                thrd.Abort()
                                Exit Do
                            End If
                        End If
                    Loop

                    Senden("TRSH?", aktiverKanal, True)

                    ' Set to True when the user declines the warning; it then stops the write
                    ' below for channel 1.
                    Dim Abgefangen As Boolean = False
                    If aktiverKanal = 1 Then

                        ' Int truncates the entry before the comparison, so with a limit of 365 an
                        ' entry of 365.9 counts as 365 and raises no warning.
                        Dim Info As Double = XcBerechnen()
                        ' Values above 73 % of XcBerechnen(), rounded, trigger the warning. For
                        ' example, with a result of 500 the warning starts above 365 kOhm, and 365 is
                        ' the recommended maximum.
                        If IsNumeric(tb_neuerWert.Text) AndAlso Int(tb_neuerWert.Text) > Math.Round(Info * 0.73) Then
                            Dim Meldung As String = "Der von Ihnen gewählte Ansprechwert Zan (" & tb_neuerWert.Text & " kOhm) liegt im Bereich der Hysterese. Das Gerät wird im Fehlerfall den Alarmzustand nicht eigenständig verlassen können (siehe Handbuch Kapitel 6.1.2)." & vbCrLf & vbCrLf & "Es wird ein Ansprechwert Zan ≤ " & Math.Round(Info * 0.73) & " kOhm empfohlen." & vbCrLf & vbCrLf & "Möchten Sie dennoch den Ansprechwert Zan auf " & tb_neuerWert.Text & " kOhm festlegen?"
                            ' DefaultButton2 makes No the preselected answer. Yes leaves
                            ' Abgefangen False and the value is written; No sets it and blocks the
                            ' write.
                            Select Case MsgBox(Meldung, MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Info - weitere Informationen Handbuch Kapitel 6.1.2")
                                Case MsgBoxResult.Yes
                                Case MsgBoxResult.No : Abgefangen = True
                            End Select
                        End If
                    End If


                    ' And binds tighter than Or, so channel 1 enters only when not declined, while
                    ' channels 2, 3, 4, 8, 9, 10, 11 and 12 always enter. A reply that contains
                    ' "no" shows PictureBox1 and any other reply hides it.
                    If aktiverKanal = 1 And Abgefangen = False Or aktiverKanal = 3 Or aktiverKanal = 8 Or aktiverKanal = 2 Or aktiverKanal = 10 Or aktiverKanal = 11 Or aktiverKanal = 4 Or aktiverKanal = 9 Or aktiverKanal = 12 Then
                        If Senden("TRSH", tb_neuerWert.Text, True) Like "*no*" Then
                            PictureBox1.Visible = True
                        Else
                            PictureBox1.Visible = False
                        End If
                    Else
                        ' Channel 1 lands here only when declined, so nothing is sent for it.
                        ' Other channels, such as 5, 6 and 7, write through TRSHE. The flag is
                        ' reset either way.
                        If Abgefangen = False Then Senden("TRSHE", tb_neuerWert.Text, True)
                        Abgefangen = False
                    End If

                    Thread.Sleep(50)
                    ' The unit comes from the Einheit table above rather than from the device
                    ' reply.
                    lbl_Aktueller_Wert.Text = "Aktueller Wert: " & ReturnDataFilter(Senden("TRSH?", aktiverKanal, True)) & " " & Einheit

                    Thread.Sleep(50)
                    tb_neuerWert.Text = ""
                    Thread_starten()
                Else
                    MsgBox("Es wurde kein neuer Wert eingetragen!", MsgBoxStyle.OkOnly, "Fehler")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Sends DEFLT after the usual thread wait, then cuts the label back to its prefix so that the
    ''' next parameter click first asks for a channel.
    ''' </summary>
    Private Sub btn_Werkseinstellung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Werkseinstellung.Click
        Thread_stoppen()
        Dim U As Int32
        ' Same wait as in Button15_Click: about 100 ms, then an abort if thrd sleeps, otherwise it
        ' waits until thrdAbort is set.
        Do Until thrdAbort = True
            Thread.Sleep(10)
            U = U + 1
            If U = 10 Then
                If thrd.ThreadState = ThreadState.WaitSleepJoin Then
                    thrd.Abort()
                    Exit Do
                End If
            End If
        Loop

        Senden("DEFLT", "", True)
        If AppSprache = Sprache.Deutsch Then
            ' A prefix-only label is exactly the empty state that Button15_Click tests for by its
            ' length.
            lbl_Aktueller_Wert.Text = "Aktueller Wert: "
            UICom.Log(vbNewLine & "Werkseinstellungen wurden geladen.")
        ElseIf AppSprache = Sprache.Englisch Then
            lbl_Aktueller_Wert.Text = "Current value: "
            UICom.Log(vbNewLine & "Factory settings loaded.")
        End If
        Thread_starten()
    End Sub

    ''' <summary>
    ''' Writes the whole log text box to a text file that the user picks; the suggested name ends
    ''' with the current date.
    ''' </summary>
    Private Sub btn_Log_speichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Log_speichern.Click
        SaveFileDialog1.FileName = "iso1685-Set_Log_" & Date.Today
        SaveFileDialog1.Filter = "txt(*.txt)| *.txt"
        If SaveFileDialog1.ShowDialog() = DialogResult.OK And SaveFileDialog1.FileName <> "" Then
            ' OpenMode.Output replaces an existing file of the same name. The file uses number 1,
            ' which FileClose releases again right after writing.
            FileOpen(1, SaveFileDialog1.FileName, OpenMode.Output)
            PrintLine(1, tb_Log.Text)
            FileClose(1)
        End If
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        ' Hands the fixed address string to the shell, which opens it with the handler registered
        ' for it.
        Process.Start("www.devicemaker.example")
    End Sub
    Private Sub PictureBox2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseEnter
        ' The hand cursor marks the picture as clickable; MouseLeave sets it back to the arrow.
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub PictureBox2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Starts the device self-test with TESTI and logs the roughly 70 seconds it takes. The label
    ''' is cut back to its prefix because the shown value is no longer current.
    ''' </summary>
    Private Sub btn_Selbsttest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Selbsttest.Click
        Thread_stoppen()
        Dim U As Int32
        Do Until thrdAbort = True
            Thread.Sleep(10)
            U = U + 1
            If U = 10 Then
                If thrd.ThreadState = ThreadState.WaitSleepJoin Then
                    thrd.Abort()
                    Exit Do
                End If
            End If
        Loop

        ' The handler does not wait for the test to finish; Thread_starten runs right after the
        ' log entry.
        Senden("TESTI", "", True)
        If AppSprache = Sprache.Deutsch Then
            lbl_Aktueller_Wert.Text = "Aktueller Wert: "
            UICom.Log(vbNewLine & "Selbsttest ISOMETER" & vbNewLine & "Bitte 70 Sekunden warten...")
        ElseIf AppSprache = Sprache.Englisch Then
            lbl_Aktueller_Wert.Text = "Current value: "
            UICom.Log(vbNewLine & "Selftest" & vbNewLine & "Please wait about 70 seconds...")
        End If
        Thread_starten()
    End Sub

    ''' <summary>
    ''' Clears the device history with LCDCH after the usual thread wait, logs the result and cuts
    ''' the label back to its prefix.
    ''' </summary>
    Private Sub btn_HistorieLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_HistorieLoeschen.Click
        Thread_stoppen()
        Dim U As Int32
        Do Until thrdAbort = True
            Thread.Sleep(10)
            U = U + 1
            If U = 10 Then
                If thrd.ThreadState = ThreadState.WaitSleepJoin Then
                    thrd.Abort()
                    Exit Do
                End If
            End If
        Loop

        Senden("LCDCH", "", True)
        If AppSprache = Sprache.Deutsch Then
            lbl_Aktueller_Wert.Text = "Aktueller Wert: "
            UICom.Log(vbNewLine & "Historienspeicher gelöscht.")
        ElseIf AppSprache = Sprache.Englisch Then
            lbl_Aktueller_Wert.Text = "Current value: "
            UICom.Log(vbNewLine & "History logger deleted.")
        End If
        Thread_starten()
    End Sub
#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
