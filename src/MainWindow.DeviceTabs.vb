' Builds and maintains the per-device tabs of the main window: it appends an IRComm object set up
' for each configured port, creates each device's tab and wires its handlers, and later repaints
' measurement labels and colours. Every per-device collection, such as data_grids, data_panes and
' measurement_dicts, is addressed by the device's position in analyzer_list, so those collections
' and that list must stay in the same order. The two refresh methods reread g_measure_list, its
' units and its colours, and push them into the controls that the tab creation built.
Imports System.ComponentModel
Imports System.Data.SQLite
Imports ZedGraph
Imports ZedGraph.Web
Imports InfraView.GlobalConfig
Imports InfraView.Displaying

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form

    Public WithEvents pd As System.Drawing.Printing.PrintDocument

    ''' <summary>
    ''' Busy-waits until more than tm seconds have passed, polling the seconds-since-midnight Timer
    ''' in a loop without sleeping; tm is only read.
    ''' </summary>
    Private Sub wait(ByRef tm As Single)
        Dim t_now As Single = Microsoft.VisualBasic.Timer
        Dim t_diff As Single
        Do
            t_diff = Microsoft.VisualBasic.Timer - t_now
            ' The timer starts again from zero at midnight.
            If t_diff < 0 Then t_diff += SEC_PER_DAY
        Loop Until t_diff > tm
    End Sub

    ''' <summary>
    ''' Configures the new entry through Last, so entries in ircoms follow the order of calls; the
    ''' port comes from g_device_ports(i) and the baud rate is fixed at 19200.
    ''' </summary>
    Public Sub set_up_coms(ByVal i As Integer)
        ' Instantiate a copy of the library
        ircoms.Add(New IRComm())

        ircoms.Last.PortNumber = CByte(g_device_ports(i))
        ircoms.Last.PortBaud = 19200

        ' Set Buffer Size
        ircoms.Last.InBufferSize = 4096
        ircoms.Last.OpenMode = 242
    End Sub

    ''' <summary>
    ''' Lets Displaying build the tab from the controls held at position index, then attaches this
    ''' form's handlers to those controls. AddHandler does not skip handlers that are already
    ''' attached, so a second call for one index makes every handler fire twice.
    ''' </summary>
    Public Function create_a_device_tab(ByVal my_analyzer As Device, ByVal index As Integer) As Object
        Dim x As TabControl = Displaying.create_a_device_tab(data_panes(index), data_graphs(index), data_grids(index), TabControl1, my_analyzer, contextmenu_fullscale_reset, graph_labels(index), measurement_tabcontrols, measurement_tabs_panes, measurement_tabs_graphs, list_views(index), zoom_in_buttons(index), zoom_out_buttons(index), mode_buttons(index), imglist_small_Analyzers, imglist_large_Analyzers, lbl_normalized_graph_min(index), txt_normalized_graph_min(index), txt_normalized_graph_max(index), index, Me)

        ' Both scroll progress and scroll completion refresh the scroll bars through the same
        ' handler.
        AddHandler data_graphs(index).ScrollProgressEvent, AddressOf Me.update_scroll_bars
        AddHandler data_graphs(index).ScrollDoneEvent, AddressOf Me.update_scroll_bars
        AddHandler data_graphs(index).MouseMoveEvent, AddressOf Me.ZedGraphControl1_MouseMoveEvent

        AddHandler data_grids(index).CellValueChanged, AddressOf Me.fullscale_max_min_changed

        AddHandler measurement_tabcontrols(index).SelectedIndexChanged, AddressOf Me.measurement_tab_switched

        AddHandler list_views(index).ItemActivate, AddressOf Me.route_list_view_activation
        AddHandler mode_buttons(index).Click, AddressOf Me.Mode_Change
        AddHandler zoom_out_buttons(index).Click, AddressOf Me.Zoom_Out
        AddHandler zoom_in_buttons(index).Click, AddressOf Me.Zoom_In
        AddHandler txt_normalized_graph_min(index).TextChanged, AddressOf Me.validate_normalized_min_text
        AddHandler txt_normalized_graph_max(index).TextChanged, AddressOf Me.validate_normalized_max_text

        ' Graphs on the measurement tabs get their own mouse-move handler, separate from the one
        ' on the main data graph.
        For Each graph In measurement_tabs_graphs(index)
            AddHandler graph.ScrollProgressEvent, AddressOf Me.update_scroll_bars
            AddHandler graph.ScrollDoneEvent, AddressOf Me.update_scroll_bars
            AddHandler graph.MouseMoveEvent, AddressOf Me.ZedGraphControl1_MouseMoveEvent_Measurement_Graphs
        Next
        Return x
    End Function

    ''' <summary>
    ''' index is the device's position in analyzer_list, the same position used by all per-device
    ''' collections; layout is recomputed only after every tab exists, and statistics are switched
    ''' on last.
    ''' </summary>
    Public Sub create_device_tabs()
        Dim index As Integer = 0
        For Each my_analyzer As Device In analyzer_list
            create_a_device_tab(my_analyzer, index)
            index += 1
        Next
        my_resize()

        If g_stats_enabled Then
            enable_statistics()
        End If
    End Sub


    ''' <summary>
    ''' For each entry in g_measure_list, writes "name (units)" and its colour to the summary row
    ''' that summary_dict lists, then rewrites every device grid. The device pass sits inside the
    ''' measurement loop, so it runs once per measurement and writes the same values each time.
    ''' </summary>
    Public Sub refresh_properties_data_grids()

        Dim device_index As Integer = 0
        Dim row_index As Integer = 0
        Dim i As Integer = 0

        ' Summary Panel
        For Each measurement As String In g_measure_list
            If summary_dict.ContainsKey(measurement) Then
                Dim index As Integer = summary_dict(measurement)
                Me.DataGridView1.Item(0, index).Value = measurement + " (" + g_measure_disp_units(i) + ")"
                DataGridView1.Item(0, index).ReadOnly = True
                DataGridView1.Item(0, index).Style.ForeColor = g_measure_colors(i)

            End If
            ' i follows the position in g_measure_list, so units and colours stay aligned even
            ' when summary_dict lacks the measurement.
            i += 1
            Dim j As Integer = 0
            For Each my_analyzer As Device In analyzer_list


                For Each my_meas In g_measure_list
                    ' j counts positions in g_measure_list, so it has to be reset for each device,
                    ' while row_index is the row number taken from that device's measurement_dicts
                    ' entry.
                    If measurement_dicts(device_index).ContainsKey(my_meas) Then
                        row_index = measurement_dicts(device_index)(my_meas)
                        ' For example, if g_measure_list(3) maps to row 5 for this device, cell
                        ' (0, 5) gets entry 3's name, units and colour.
                        data_grids(device_index).Item(0, row_index).Value = g_measure_list(j) + " " & "(" + g_measure_disp_units(j) + ")"
                        data_grids(device_index).Item(0, row_index).Style.ForeColor = g_measure_colors(j)
                        data_grids(device_index).Item(0, row_index).ReadOnly = True
                    End If
                    j += 1
                Next
                row_index = 0
                device_index += 1
                j = 0
            Next
            ' This reset makes the next measurement's pass start again at the first device.
            device_index = 0
        Next
    End Sub

    ''' <summary>
    ''' For each device, the row number from measurement_dicts also serves as the curve index in the
    ''' main pane and as the index of that measurement's own pane, whose first curve is recoloured.
    ''' Measurements missing from a device's dictionary are skipped.
    ''' </summary>
    Public Sub refresh_properties_graphs()
        Dim analyzer_index As Integer = 0
        For Each my_analyzer In analyzer_list
            Dim i As Integer
            Dim j As Integer
            For i = 0 To g_measure_list.Count - 1
                If measurement_dicts(analyzer_index).ContainsKey(g_measure_list(i)) Then
                    j = measurement_dicts(analyzer_index)(g_measure_list(i))
                    data_panes(analyzer_index).CurveList.Item(j).Color = g_measure_colors(i)
                    ' Invalidate queues a repaint so the new colours appear.
                    data_graphs(analyzer_index).Invalidate()
                    measurement_tabs_panes(analyzer_index).Item(j).CurveList(0).Color = g_measure_colors(i)
                    measurement_tabs_graphs(analyzer_index).Item(j).Invalidate()
                End If
            Next
            analyzer_index += 1
        Next
    End Sub

End Class
