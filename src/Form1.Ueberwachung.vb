' Polls a connected device in a loop while the monitoring flag is set, picking a fixed sequence of
' channel queries by the device's full name. Each query goes through Senden with a command and a
' channel number. Most replies then pass through ReturnAntwortFilter or ReturnDataFilter before
' they are stored in public string fields shared with the rest of the form. A round with any empty
' reply sets verbindungUnterbrochen, refreshes the display on the polling thread and marks the
' status label; otherwise the refresh runs on a new low-priority background thread. When the loop
' ends because monitoring was cleared, thrdAbort is set.
Imports iso1685_Set_v2.BMS
Imports iso1685_Set_v2.MODBUS

Imports System.Threading

Imports System.Threading.Thread
Imports System.Threading.ManualResetEvent
Imports System.Threading.ThreadPriority
Imports System.Threading.ThreadState
Imports System.Threading.Timeout
Imports System.Threading.WaitHandle


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the most recently started UpdateGUI thread; it is replaced every complete round and
    ''' earlier threads are neither joined nor tracked.
    ''' </summary>
    Dim thrd2 As Thread

    ''' <summary>
    ''' Latest alarm reply per channel, overwritten every round; an empty string makes the round
    ''' count as unanswered.
    ''' </summary>
    Public alarmKanal1 As String
    Public alarmKanal2 As String
    Public alarmKanal4 As String
    Public alarmKanal5 As String
    Public alarmKanal7 As String
    Public alarmKanal8 As String
    Public alarmKanal10 As String
    Public alarmKanal11 As String

    ''' <summary>
    ''' Latest measurement reply per channel; some are stored straight from Senden without a filter,
    ''' so their format depends on the channel.
    ''' </summary>
    Public messwertKanal1 As String
    Public messwertKanal3 As String
    Public messwertKanal4 As String
    Public messwertKanal5 As String
    Public messwertKanal6 As String
    Public messwertKanal7 As String
    Public messwertKanal8 As String
    Public messwertKanal10 As String
    Public messwertKanal11 As String
    Public messwertKanal12 As String

    ''' <summary>
    ''' True after a round with at least one empty reply, False after a round where every checked
    ''' reply had text; written only by the polling loop.
    ''' </summary>
    Public Property verbindungUnterbrochen As Boolean

    ''' <summary>
    ''' Expects to run off the UI thread: label changes are marshalled with Me.Invoke, and the call
    ''' blocks until monitoring is cleared.
    ''' </summary>
    Public Sub UeberwachungDoWork()
        ' A device name matching neither case skips both loops, so the method returns at once
        ' without setting thrdAbort.
        Select Case Me.GeraeteVollname
            Case "isoPV 1685- 4",
                 "isoPV 1685RTU- 4",
                 "isoHV 1685D- 4",
                 "iso 1685DP- 4",
                 "isoHY 1685- 4"


                ' One pass is one polling round; the order of queries is fixed, and the loop
                ' repeats without end while monitoring stays True.
                While Me.monitoring = True

                    alarmKanal1 = ReturnAntwortFilter(Senden("ALM?", 1, False))
                    ' Rechecked after every query so that clearing monitoring stops the round
                    ' before the next device request and before any display update.
                    If Me.monitoring = False Then Exit While

                    alarmKanal2 = ReturnAntwortFilter(Senden("ALM?", 2, False))
                    If Me.monitoring = False Then Exit While

                    ' Unlike the filtered channels, this raw reply from Senden is kept unchanged.
                    messwertKanal1 = Senden("VAL?", 1, False)
                    If Me.monitoring = False Then Exit While

                    alarmKanal4 = ReturnDataFilter(Senden("ALM?", 4, False))
                    If Me.monitoring = False Then Exit While

                    messwertKanal4 = ReturnDataFilter(Senden("VAL?", 4, False))
                    If Me.monitoring = False Then Exit While

                    alarmKanal5 = ReturnDataFilter(Senden("ALM?", 5, False))
                    If Me.monitoring = False Then Exit While

                    messwertKanal5 = Senden("VAL?", 5, False)
                    If Me.monitoring = False Then Exit While

                    messwertKanal6 = Senden("VAL?", 6, False)
                    If Me.monitoring = False Then Exit While

                    alarmKanal7 = ReturnDataFilter(Senden("ALM?", 7, False))
                    If Me.monitoring = False Then Exit While

                    messwertKanal7 = Senden("VAL?", 7, False)
                    If Me.monitoring = False Then Exit While

                    alarmKanal10 = ReturnAntwortFilter(Senden("ALM?", 10, False))
                    If Me.monitoring = False Then Exit While

                    messwertKanal10 = ReturnDataFilter(Senden("VAL?", 10, False))
                    If Me.monitoring = False Then Exit While

                    alarmKanal11 = ReturnDataFilter(Senden("ALM?", 11, False))
                    If Me.monitoring = False Then Exit While

                    messwertKanal11 = ReturnDataFilter(Senden("VAL?", 11, False))
                    If Me.monitoring = False Then Exit While

                    ' A single empty reply marks the whole round as unanswered, and the display
                    ' update of that round shows the unanswered state.
                    If alarmKanal1 = "" Or
                       alarmKanal2 = "" Or
                       messwertKanal1 = "" Or
                       alarmKanal4 = "" Or
                       messwertKanal4 = "" Or
                       alarmKanal5 = "" Or
                       messwertKanal5 = "" Or
                       messwertKanal6 = "" Or
                       alarmKanal7 = "" Or
                       messwertKanal7 = "" Or
                       alarmKanal10 = "" Or
                       messwertKanal10 = "" Or
                       alarmKanal11 = "" Or
                       messwertKanal11 = "" Then

                        verbindungUnterbrochen = True
                        ' Called directly here, so the refresh finishes on the polling thread
                        ' before the status label is changed.
                        UpdateGUI()
                        ' The label belongs to the UI thread, so its colour is set through Invoke,
                        ' which waits until the UI thread has run the change.
                        Me.Invoke(Sub()
                                      Me.ToolStripStatusLabel1.BackColor = Color.OrangeRed
                                  End Sub)

                        ' Deutsch and Englisch are handled. Any other value of AppSprache leaves the
                        ' previous status text in place.
                        If Me.AppSprache = Sprache.Deutsch Then
                            Me.Invoke(Sub() Me.ToolStripStatusLabel1.Text = "Keine Antwort vom Gerät")

                        ElseIf Me.AppSprache = Sprache.Englisch Then
                            Me.Invoke(Sub() Me.ToolStripStatusLabel1.Text = "Device is not answering")
                        End If

                        verbindungUnterbrochen = True

                    Else
                        ' A new thread is created for every complete round, so the display refresh
                        ' does not hold up the next queries.
                        thrd2 = New Thread(AddressOf UpdateGUI)
                        thrd2.Priority = ThreadPriority.Lowest
                        ' As a background thread it does not keep the process alive once the
                        ' form's foreground threads end.
                        thrd2.IsBackground = True
                        ' Delays 500 ms before the refresh starts; since this blocks the loop, it
                        ' also spaces out the polling rounds.
                        Sleep(500)
                        thrd2.Start()
                        verbindungUnterbrochen = False
                    End If
                End While
                ' Reached only when the loop was left, so thrdAbort tells other code that polling
                ' has stopped.
                If monitoring = False Then thrdAbort = True
                Sleep(50)

            ' Five-channel device with its own query list, including a BTR? command on channel 12.
            Case "iso 1685FR- 5"

                While Me.monitoring = True

                    alarmKanal1 = ReturnAntwortFilter(Senden("ALM?", 1, False))
                    If Me.monitoring = False Then Exit While

                    messwertKanal1 = ReturnDataFilter(Senden("VAL?", 1, False))
                    If Me.monitoring = False Then Exit While

                    messwertKanal2 = ReturnDataFilter(Senden("VAL?", 2, False))
                    If Me.monitoring = False Then Exit While

                    messwertKanal3 = ReturnDataFilter(Senden("VAL?", 3, False))
                    If Me.monitoring = False Then Exit While

                    messwertKanal6 = ReturnDataFilter(Senden("VAL?", 6, False))
                    If Me.monitoring = False Then Exit While

                    messwertKanal7 = ReturnDataFilter(Senden("ALM?", 7, False))
                    If Me.monitoring = False Then Exit While

                    alarmKanal8 = ReturnAntwortFilter(Senden("ALM?", 8, False))
                    If Me.monitoring = False Then Exit While

                    messwertKanal8 = ReturnDataFilter(Senden("VAL?", 8, False))
                    If Me.monitoring = False Then Exit While

                    messwertKanal10 = ReturnDataFilter(Senden("VAL?", 10, False))
                    If Me.monitoring = False Then Exit While

                    messwertKanal11 = ReturnDataFilter(Senden("VAL?", 11, False))
                    If Me.monitoring = False Then Exit While

                    ' The BTR? reply fills the channel 12 measurement field, which is part of the
                    ' empty-reply check below.
                    messwertKanal12 = ReturnAntwortFilter(Senden("BTR?", 12, False))
                    If Me.monitoring = False Then Exit While

                    If alarmKanal1 = "" Or
                        messwertKanal1 = "" Or
                        messwertKanal2 = "" Or
                        messwertKanal3 = "" Or
                        messwertKanal6 = "" Or
                        messwertKanal8 = "" Or
                        alarmKanal8 = "" Or
                        messwertKanal10 = "" Or
                        messwertKanal11 = "" Or
                        messwertKanal12 = "" Then

                        verbindungUnterbrochen = True
                        UpdateGUI()
                        Me.Invoke(Sub()
                                      Me.ToolStripStatusLabel1.BackColor = Color.OrangeRed
                                  End Sub)

                        ' Only the German text is set in this case, whatever AppSprache holds.
                        Me.Invoke(Sub() Me.ToolStripStatusLabel1.Text = "Keine Antwort vom Gerät")
                        verbindungUnterbrochen = True


                    Else
                        thrd2 = New Thread(AddressOf UpdateGUI)
                        thrd2.Priority = ThreadPriority.Lowest
                        thrd2.IsBackground = True
                        ' A 50 ms pause here, compared with 500 ms in the first case, so this
                        ' device is polled at a faster rate.
                        Sleep(50)
                        thrd2.Start()
                        verbindungUnterbrochen = False
                    End If
                End While
                If monitoring = False Then thrdAbort = True
                Sleep(50)

        End Select
    End Sub

End Class
