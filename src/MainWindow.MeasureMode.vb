' Toggles continuous measurement for one entry of analyzer_list and receives its serial data.
' start_stop_measurement takes one of two paths. Barometers get their port opened directly and a
' start byte pair written, and barometer_timer then drives readings. Other analyzers get start and
' stop commands sent through Write_Command. Both paths attach IRComm_OnReceive to the analyzer's
' port on start and detach it on stop, keeping the shared flags InMeasureMode,
' measure_mode_activated and stillrunning and the list view item in step; IRComm_OnReceive maps
' the sending port back to an index for process_Data, and GetSetraString drains a port into a char
' array.
Option Strict Off
Option Explicit On
Imports System
Imports System.IO.Ports
Imports System.Threading
Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The current measurement_mode flag of the analyzer decides whether this call starts or stops,
    ''' so repeated calls toggle it; ircoms, analyzer_list and list_views are all indexed by
    ''' analyzer_index.
    ''' </summary>
    Public Sub start_stop_measurement(analyzer_index As Integer)
        'Starts or stops measurement
        Dim i As Integer, reply As Integer, CMD As String
        Dim cmdarr() As Byte, stoparr() As Byte
        Status_Line = "Please Wait While Starting Measure..."
        StatusStrip1.Items(0).Text = analyzer_list(analyzer_index).name + " Status: " & Status_Line
        StatusStrip1.Refresh()
        If CType(analyzer_list(analyzer_index), Analyzer).is_barometer Then
            If analyzer_list(analyzer_index).measurement_mode = False Then
                barometerIndex = analyzer_index
                ' The setting is in seconds and the interval in milliseconds: a speed of 3 gives
                ' 3000 ms, while zero or a negative speed falls back to 5000 ms.
                If GlobalConfig.g_update_speed > 0 Then
                    barometer_timer.Interval = GlobalConfig.g_update_speed * 1000
                Else
                    barometer_timer.Interval = 5000
                End If
                ircoms(analyzer_index).RThreshold = 18
                cmdarr = {&H50, &H0}
                ' A nonzero return from OpenComm is taken as failure; the jump to Skip leaves
                ' measurement_mode False, so the status is reset to OK and file 1 is closed.
                If ircoms(analyzer_index).OpenComm(ircoms(analyzer_index).MSComm, ircoms(analyzer_index).PortNumber, 2400, 20, 2) <> 0 Then GoTo Skip
                ' Stale bytes are dropped once the port is open, so old data is not processed as
                ' new.
                ircoms(analyzer_index).DiscardInBuffer()
                ' The handler is attached only after the port is open and drained, so the first
                ' event raised relates to the start command written next.
                AddHandler ircoms(analyzer_index).OnReceive, AddressOf IRComm_OnReceive
                ircoms(analyzer_index).WriteComm(ircoms(analyzer_index).MSComm, cmdarr, cmdarr.Count)
                analyzer_list(analyzer_index).measurement_mode = True
                barometer_timer.Enabled = True
                barometer_timer.Start()
                InMeasureMode = True
                stillrunning = True
                measure_mode_activated = True
                list_views(analyzer_index).Items.Item("Measurement Mode").Text = "Stop Measurement Mode"
                list_views(analyzer_index).Items.Item("Measurement Mode").ImageIndex = 12
            Else
                InMeasureMode = False
                barometer_timer.Stop()
                Status_Line = "Please Wait While Stopping Measure..."
                StatusStrip1.Items(0).Text = analyzer_list(analyzer_index).name + " Status: " & Status_Line
                StatusStrip1.Refresh()
                ' Detaching before the stop byte is written and the port closed keeps any late
                ' bytes from reaching process_Data.
                RemoveHandler ircoms(analyzer_index).OnReceive, AddressOf IRComm_OnReceive
                stoparr = {&H2D} 'this ASC("-")
                ircoms(analyzer_index).WriteComm(ircoms(analyzer_index).MSComm, stoparr, stoparr.Count)
                ircoms(analyzer_index).CloseComm(ircoms(analyzer_index).MSComm)
                analyzer_list(analyzer_index).measurement_mode = False
                list_views(analyzer_index).Items.Item("Measurement Mode").Text = "Start Measurement Mode"
                list_views(analyzer_index).Items.Item("Measurement Mode").ImageIndex = 9
                measure_mode_activated = False
                ' The shared flags are rebuilt from every analyzer: if analyzer 2 is still
                ' measuring when analyzer 0 stops, both flags are set back to True.
                For i = 0 To analyzer_list.Count() - 1
                    If analyzer_list(i).measurement_mode = True Then
                        measure_mode_activated = True
                        InMeasureMode = True
                    End If
                Next
            End If
            ' The barometer path exits here, past Skip, so the status line keeps its please-wait
            ' text and file 1 is not closed.
            GoTo Done
        End If

        ' A start happens only when neither zero/span nor measurement mode is active; the ElseIf
        ' stops a measuring analyzer, and an analyzer in zero/span mode falls through both to
        ' Skip.
        If analyzer_list(analyzer_index).zerospan_mode = False And analyzer_list(analyzer_index).measurement_mode = False Then
            If Open_Connection(ircoms(analyzer_index)) <> True Then GoTo Skip
            CMD = ""
            If (False) Then   'hard coded
            Else
                reply = Write_Command(ircoms(analyzer_index), 1, sci_commands_.Console_StartMeasure_Cmd, CMD, SCI_TIMEOUT, True)
            End If
            ' A reply of 9000 is reported as a disconnected bench; the port flag is cleared and
            ' the method returns without resetting the status line.
            If reply = 9000 Then
                MsgBox("DISCONNECTED BENCH!", MsgBoxStyle.OkOnly, "InfraView")
                analyzer_list(analyzer_index).measurement_mode = False
                list_views(analyzer_index).Items.Item("Measurement Mode").Text = "Start Measurement Mode"
                list_views(analyzer_index).Items.Item("Measurement Mode").ImageIndex = 9
                ircoms(analyzer_index).PortOpen = False
                Exit Sub
            End If
            CMD = ""
            CMD += Chr(0)
            ' The payload is two characters, a zero followed by the update speed as a character
            ' code; a speed of 5 gives Chr(0) & Chr(5).
            CMD += Chr(GlobalConfig.g_update_speed)
            Status_Line = "Issuing start continuous data command ..."
            StatusStrip1.Items(0).Text = analyzer_list(analyzer_index).name + " Status: " & Status_Line

            reply = Write_Command(ircoms(analyzer_index), 2, sci_commands_.Sciexec_StartContData_Cmd, CMD, SCI_TIMEOUT, True)
            Status_Line = "Continuous data command complete..."

            If StatusStrip1.Items.Count > 0 Then StatusStrip1.Items(0).Text = analyzer_list(analyzer_index).name + " Status: " & Status_Line
            ' Only a reply of 0 counts as started. On any other reply the device stays out of
            ' measurement mode with its port closed, yet the status still shows OK.
            If reply = 0 Then
                InMeasureMode = True
                stillrunning = True
                ircoms(analyzer_index).RThreshold = 59
                ircoms(analyzer_index).DiscardInBuffer()
                ' A zero leaves the handler attached; it is attached once.
                RemoveHandler ircoms(analyzer_index).OnReceive, AddressOf IRComm_OnReceive
                AddHandler ircoms(analyzer_index).OnReceive, AddressOf IRComm_OnReceive
                analyzer_list(analyzer_index).measurement_mode = True
                measure_mode_activated = True
                list_views(analyzer_index).Items.Item("Measurement Mode").Text = "Stop Measurement Mode"
                list_views(analyzer_index).Items.Item("Measurement Mode").ImageIndex = 12
            Else
                ircoms(analyzer_index).PortOpen = False
            End If
            Status_Line = "OK"
            StatusStrip1.Items(0).Text = analyzer_list(analyzer_index).name + " Status: " & Status_Line
        ElseIf analyzer_list(analyzer_index).zerospan_mode = False Then

            InMeasureMode = False
            Status_Line = "Please Wait While Stopping Measure..."
            StatusStrip1.Items(0).Text = analyzer_list(analyzer_index).name + " Status: " & Status_Line
            StatusStrip1.Refresh()
            ' Detaching first means the replies to the two stop commands are not passed to
            ' process_Data.
            RemoveHandler ircoms(analyzer_index).OnReceive, AddressOf IRComm_OnReceive

            CMD = ""
            reply = Write_Command(ircoms(analyzer_index), 3, sci_commands_.Sciexec_StopContData_Cmd, CMD, SCI_TIMEOUT, True)
            If reply = 9000 Then
                MsgBox("DISCONNECTED BENCH!")
                ircoms(analyzer_index).PortOpen = False
            End If
            Flush_IRComm(4, SCI_TIMEOUT, analyzer_index) 'allow comm to settle down / clear all
            CMD = ""
            If (False) Then   'hard coded
                reply = Write_Command(ircoms(analyzer_index), 4, sci_commands_.Console_StopMeasure_Cmd, CMD, SCI_TIMEOUT, True)
            Else
                reply = Write_Command(ircoms(analyzer_index), 1, sci_commands_.Console_StopMeasure_Cmd, CMD, SCI_TIMEOUT, True)
            End If
            ' The port flag is cleared whatever the stop replies were.
            ircoms(analyzer_index).PortOpen = False

            list_views(analyzer_index).Items.Item("Measurement Mode").Text = "Start Measurement Mode"
            list_views(analyzer_index).Items.Item("Measurement Mode").ImageIndex = 9
            analyzer_list(analyzer_index).measurement_mode = False
            measure_mode_activated = False
            For i = 0 To analyzer_list.Count() - 1
                If analyzer_list(i).measurement_mode = True Then
                    measure_mode_activated = True
                    InMeasureMode = True
                End If
            Next
        End If
Skip:
        Status_Line = "OK"
        StatusStrip1.Items(0).Text = analyzer_list(analyzer_index).name + " Status: " & Status_Line

        ' This runs after failed starts that jumped to Skip as well as after a bench stop.
        If analyzer_list(analyzer_index).measurement_mode = False Then
            FileClose(1)
        End If

Done:
    End Sub
    ''' <summary>
    ''' Only the analyzer index decides which port is drained; the other two arguments do not change
    ''' what happens.
    ''' </summary>
    Sub Flush_IRComm(ByVal CN As Byte, ByVal timeout As Single, analyzer_index As Integer)
        ircoms(analyzer_index).DiscardInBuffer()
    End Sub
    Private Sub IRComm_OnReceive(ByVal Sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)


        Dim j As Integer
        Dim com_index As Integer ' the index of ircoms() that you want to change

        ' Only character events are handled; end-of-file events return at once.
        If e.EventType <> IO.Ports.SerialData.Chars Then Exit Sub
        'select index that corresponds to given port and apply operations to it
        For j = 0 To ircoms.Count - 1
            ' Sender is late bound here, so portNumber is looked up at run time. If no port
            ' matches, com_index keeps its default of 0 and analyzer 0 is processed; if several
            ' match, the last one wins.
            If ircoms(j).PortNumber = Sender.portNumber Then com_index = j
        Next
        ' While process_Data runs, further events raised on this port do not reach this handler.
        ' If process_Data throws, the reattach below is skipped and the handler stays detached.
        RemoveHandler ircoms(com_index).OnReceive, AddressOf IRComm_OnReceive
        If analyzer_list(com_index).measurement_mode Or analyzer_list(com_index).zerospan_mode Then
            process_Data(com_index)
        End If

        AddHandler ircoms(com_index).OnReceive, AddressOf IRComm_OnReceive

    End Sub
    Sub GetSetraString(ByVal cur As Integer, ByRef data() As Char)
        ' The count is read once; bytes arriving after this point are left for the next call.
        Dim count As Integer = ircoms(cur).MSComm.BytesToRead

        ' The array is sized exactly to the pending count and handed back through ByRef; with no
        ' bytes pending it becomes an empty array and Read copies nothing.
        ReDim data(count - 1)
        ircoms(cur).MSComm.Read(data, 0, count)
    End Sub

End Class
