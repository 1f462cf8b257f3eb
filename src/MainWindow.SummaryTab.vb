' Drives the summary tab and the controls shared across the main window. create_summary_tab builds
' the summary grid with one column per analyzer and one row per measurement that any analyzer has
' enabled, and records each row in summary_dict. enable_statistics and disable_statistics then add
' or strip the statistics columns and curves on every analyzer's grid and graphs. The action list
' view dispatches commands by item name, and refresh_analyzer_view_animation restyles its items by
' whether any analyzer exists. Tab n, summary column n, and grid and pane index n-1 all refer to
' analyzer_list(n-1).
Imports System.Threading
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Math
Imports System.Data.SQLite
Imports ZedGraph

Partial Public Class MainWindow

	Inherits System.Windows.Forms.Form

#Region "Summary table option defs"

    ''' <summary>
    ''' Switches every analyzer's grid and graphs into statistics mode and turns on the global
    ''' statistics flag. It can be called repeatedly: each added column is first checked with
    ''' Contains, so a second call does not duplicate columns.
    ''' </summary>
    Public Sub enable_statistics()

        Dim ii As Integer
        Dim jj As Integer
        Dim key As String
        Dim key2 As String
        Dim key1 As String

        ' Column 0 of the summary grid holds the measurement labels, so analyzer columns start at
        ' 1 and map to analyzer_list, data_grids and measurement_tabs_panes at ii - 1.
        For ii = 1 To (DataGridView1.ColumnCount - 1)
            DataGridView1.Columns(ii).HeaderText = analyzer_list(ii - 1).name + ControlChars.Cr + "Current Value / Time Based Mean"
            ' Columns 4 and 5 of each analyzer grid are the existing min and max columns. They are
            ' relabelled here, and disable_statistics puts back the plain names.
            data_grids(ii - 1).Columns(5).HeaderText = "Absolute Max"
            data_grids(ii - 1).Columns(4).HeaderText = "Absolute Min"
            key = "Avg"
            If (data_grids(ii - 1).Columns.Contains(key) = False) Then
                data_grids(ii - 1).Columns.Add(key, key)
                data_grids(ii - 1).Columns(key).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                data_grids(ii - 1).Columns(key).SortMode = DataGridViewColumnSortMode.NotSortable
            End If
            key1 = "Statistical Max"
            If (data_grids(ii - 1).Columns.Contains(key1) = False) Then
                data_grids(ii - 1).Columns.Add(key1, key1)
                data_grids(ii - 1).Columns(key1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                data_grids(ii - 1).Columns(key1).SortMode = DataGridViewColumnSortMode.NotSortable
            End If
            key2 = "Statistical Min"
            If (data_grids(ii - 1).Columns.Contains(key2) = False) Then
                data_grids(ii - 1).Columns.Add(key2, key2)
                data_grids(ii - 1).Columns(key2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                data_grids(ii - 1).Columns(key2).SortMode = DataGridViewColumnSortMode.NotSortable
            End If
            ' Each measurement pane must already hold curves keyed "avg", "stat_min" and
            ' "stat_max". Both the legend label and the curve itself are shown.
            For jj = 0 To measurement_tabs_panes(ii - 1).Count - 1
                measurement_tabs_panes(ii - 1)(jj).CurveList("avg").Label.IsVisible = True
                measurement_tabs_panes(ii - 1)(jj).CurveList("avg").IsVisible = True
                measurement_tabs_panes(ii - 1)(jj).CurveList("stat_min").Label.IsVisible = True
                measurement_tabs_panes(ii - 1)(jj).CurveList("stat_min").IsVisible = True
                measurement_tabs_panes(ii - 1)(jj).CurveList("stat_max").Label.IsVisible = True
                measurement_tabs_panes(ii - 1)(jj).CurveList("stat_max").IsVisible = True
            Next
        Next
        ' The flag is read by create_summary_tab when it chooses summary column headers.
        GlobalConfig.g_stats_enabled = True
        ' Each device's g_stat_began is reset on every enable and left alone on disable.
        GlobalConfig.g_stat_began = Enumerable.Repeat(0, g_device_ports.Count).ToList()

    End Sub

    ''' <summary>
    ''' Reverses enable_statistics on every analyzer. Columns are removed only if present, so
    ''' calling it when statistics are already off is harmless.
    ''' </summary>
    Public Sub disable_statistics()

        Dim ii As Integer
        Dim jj As Integer

        For ii = 1 To (DataGridView1.ColumnCount - 1)
            DataGridView1.Columns(ii).HeaderText = analyzer_list(ii - 1).name
            data_grids(ii - 1).Columns(5).HeaderText = "Max"
            data_grids(ii - 1).Columns(4).HeaderText = "Min"
            If (data_grids(ii - 1).Columns.Contains("Avg") = True) Then
                data_grids(ii - 1).Columns.Remove("Avg")
            End If
            If (data_grids(ii - 1).Columns.Contains("Statistical Max") = True) Then
                data_grids(ii - 1).Columns.Remove("Statistical Max")
            End If
            If (data_grids(ii - 1).Columns.Contains("Statistical Min") = True) Then
                data_grids(ii - 1).Columns.Remove("Statistical Min")
            End If
            For jj = 0 To measurement_tabs_panes(ii - 1).Count - 1
                measurement_tabs_panes(ii - 1)(jj).CurveList("avg").Label.IsVisible = False
                measurement_tabs_panes(ii - 1)(jj).CurveList("avg").IsVisible = False
                measurement_tabs_panes(ii - 1)(jj).CurveList("stat_min").Label.IsVisible = False
                measurement_tabs_panes(ii - 1)(jj).CurveList("stat_min").IsVisible = False
                measurement_tabs_panes(ii - 1)(jj).CurveList("stat_max").Label.IsVisible = False
                measurement_tabs_panes(ii - 1)(jj).CurveList("stat_max").IsVisible = False
            Next
        Next
        ' The statistics start markers in g_stat_began are left as they are here. Only
        ' enable_statistics resets them.
        GlobalConfig.g_stats_enabled = False

    End Sub

    ''' <summary>
    ''' Builds the summary grid columns and rows from analyzer_list and GlobalConfig.g_measure_list,
    ''' then sets up the action list view and the double-click handler. A second call would add the
    ''' columns and the handler again.
    ''' </summary>
    Public Sub create_summary_tab()

        Dim jj As Integer = 0
        Dim kk As Integer = 0
        Dim found_flag As Boolean

        '' Note: This subroutine
        '' Needs to be called before creating new analyzer data tabs and not the reverse

        found_flag = False
        ' The Measurement column is added first so that analyzer columns land at indexes 1 and up,
        ' matching the ii - 1 mapping used by the statistics methods.
        DataGridView1.Columns.Add("Measurement", "Measurement")
        For Each tt In analyzer_list
            If (GlobalConfig.g_stats_enabled = True) Then
                DataGridView1.Columns.Add(tt.name, tt.name + ControlChars.Cr + "Current Value / Time Based Mean")
            Else
                DataGridView1.Columns.Add(tt.name, tt.name)
            End If
        Next
        ' Every column, including the label column, gets a centred header and is not sortable.
        ' Sorting would break the row positions stored in summary_dict.
        For Each col As DataGridViewColumn In DataGridView1.Columns
            col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
		' jj counts positions in g_measure_list and indexes the parallel arrays of enabled flags,
		' units and colours. kk counts only the rows actually added.
		For Each meas In GlobalConfig.g_measure_list
			For Each dev In analyzer_list
				' Stops at the first analyzer that has measurement jj enabled. One such analyzer
				' is enough to give the measurement a row.
				If dev.the_enabled_measurements(jj) Then
					found_flag = True
					Exit For
				End If
			Next
			If (found_flag = True) Then
				'' There is one or more device with this particular measurement enabled,
                '' so go ahead and add the row
        		DataGridView1.Rows.Add()
                ' Example: with measurements A, B and C where only A and C are enabled anywhere, A
                ' gets row 0 and C gets row 1. C's units and colour still come from jj = 2.
                DataGridView1.Item(0, kk).Value = (meas & " (" & GlobalConfig.g_measure_disp_units(jj) & ")")
                DataGridView1.Item(0, kk).ReadOnly = True
                DataGridView1.Item(0, kk).Style.ForeColor = GlobalConfig.g_measure_colors(jj)

                '' Add the measurement type / row number to the dictionary
                '' so we know which slot it occupies in the summary table
                summary_dict.Add(meas, kk)

                found_flag = False
                ' kk becomes the index the next added row will get, so rows stay numbered by how
                ' many have been added.
                kk = DataGridView1.Rows.Count
            End If
            ' jj advances for every measurement, added or skipped, to keep it aligned with
            ' g_measure_list.
            jj = jj + 1
        Next
        Displaying.setup_a_summary_list_view(analyzerView)

        AddHandler DataGridView1.DoubleClick, AddressOf doubleclick_summary_tab_cell

    End Sub

	''' <summary>
	''' Handles each tick by stopping barometer_timer, so the command is sent once per timer start.
	''' It reads pending data from the barometer's port, then writes a single-byte command to it.
	''' </summary>
	Private Sub barometer_timer_Tick(ByVal myObject As Object, ByVal myEventArgs As EventArgs)

		Dim for_barometer(0) As Byte
		for_barometer(0) = &H50
		barometer_timer.Stop()
		ircoms(barometerIndex).ReadData()
		ircoms(barometerIndex).WriteComm(ircoms(barometerIndex).MSComm, for_barometer, for_barometer.Count)

	End Sub

	''' <summary>
	''' Handles activation of an item in the action list view. It branches on the item's Name, which
	''' stays fixed while its Text toggles between start and stop labels, and restyles all items at
	''' the end.
	''' </summary>
	Private Sub analyzerView_ItemActivate(ByVal sender As Object, ByVal e As EventArgs) Handles analyzerView.ItemActivate

        Dim ii As Integer

		' Remove, Edit, Print and Clear do nothing when there are no analyzers. Add is always
		' offered.
		If analyzerView.SelectedItems(0).Name = "Remove An Analyzer" Then
			If analyzer_list.Count > 0 Then
                remove_analyzer.ShowDialog()
			End If
		ElseIf analyzerView.SelectedItems(0).Name = "Edit An Analyzer" Then
			If analyzer_list.Count > 0 Then
                edit_analyzer.ShowDialog()
			End If
		ElseIf analyzerView.SelectedItems(0).Name = "Add An Analyzer" Then

			'' Brings up dialog window for selecting analyzers to add
            add_new_analyzer.ShowDialog()

        ElseIf (analyzerView.SelectedItems(0).Name = "Playback Data" And playback_enabled = True And analyzer_list.Count > 0) Then
            ' The item's Text tells which state the toggle is in: "Playback Data" means idle,
            ' anything else means a session is running.
            If (analyzerView.SelectedItems(0).Text = "Playback Data") Then
                ' Recording is disabled, and each analyzer's Measurement Mode item is greyed, only
                ' if the playback session actually started.
                If (start_playback_session() = True) Then
                    record_enabled = False
                    analyzerView.Items("Record Analyzers' Data").ForeColor = Color.Gray
                    analyzerView.Items("Record Analyzers' Data").Font = New Font("Sans Serif", 8, FontStyle.Regular)
                    analyzerView.SelectedItems(0).Text = "Stop Playback Data"
                    For ii = 0 To analyzer_list.Count - 1
                        list_views(ii).Items("Measurement Mode").ForeColor = Color.Gray
                        list_views(ii).Items("Measurement Mode").Font = New Font("Sans Serif", 8, FontStyle.Regular)
                    Next
                End If
            Else
                ' The stop path restores recording and the Measurement Mode items without checking
                ' a result from stop_playback_session.
                stop_playback_session()
                analyzerView.SelectedItems(0).Text = "Playback Data"
                record_enabled = True
                analyzerView.Items("Record Analyzers' Data").ForeColor = Color.Black
                analyzerView.Items("Record Analyzers' Data").Font = New Font("Sans Serif", 8, FontStyle.Underline)

                For ii = 0 To analyzer_list.Count - 1
                    list_views(ii).Items("Measurement Mode").ForeColor = Color.Black
                    list_views(ii).Items("Measurement Mode").Font = New Font("Sans Serif", 8, FontStyle.Underline)
                Next
            End If
        ElseIf (analyzerView.SelectedItems(0).Name = "Record Analyzers' Data" And record_enabled = True And analyzer_list.Count > 0) Then
            If (analyzerView.SelectedItems(0).Text = "Record Analyzers' Data") Then
                ' Recording and playback exclude each other. Starting a recording clears
                ' playback_enabled, so the playback branch above is not taken until recording
                ' stops.
                If (start_record_session() = True) Then
                    analyzerView.SelectedItems(0).Text = "Stop Recording"
                    playback_enabled = False
                End If
            Else
                ' The label and playback stay unchanged if stop_record_session reports failure, so
                ' the user can try again.
                If (stop_record_session() = True) Then
                    analyzerView.SelectedItems(0).Text = "Record Analyzers' Data"
                    playback_enabled = True
                End If
            End If
        ElseIf (analyzerView.SelectedItems(0).Name = "Print Analyzers' Data" And analyzer_list.Count > 0) Then
            PrintAnalyzer.mnuPrint_Click(Nothing, Nothing, analyzer_list)
        ElseIf (analyzerView.SelectedItems(0).Name = "Print Summary Screenshot") Then
            mnuPrintImage_Click(Me)
        ElseIf (analyzerView.SelectedItems(0).Name = "Clear All Graphs" And analyzer_list.Count > 0) Then
            clear_graphs()
		End If

        ' Runs after every branch, so item colours and fonts always end up reflecting whether any
        ' analyzer exists.
        refresh_analyzer_view_animation()

    End Sub

    ''' <summary>
    ''' The Print menu item is enabled only while at least one analyzer exists.
    ''' </summary>
    Public Sub refresh_mnuitems()
        If (analyzer_list.Count > 0) Then
            PrintToolStripMenuItem.Enabled = True
        Else
            PrintToolStripMenuItem.Enabled = False
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Tab 0 is the summary tab. Tab n shows analyzer_list(n - 1), and the Action menu is enabled
    ''' only for analyzers that are not barometers.
    ''' </summary>
    Public Sub change_current_tab(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.TabIndexChanged, TabControl1.SelectedIndexChanged
        If (TabControl1.SelectedIndex = 0) Then
            ActionToolStripMenuItem.Enabled = False
        ElseIf Not CType(analyzer_list(TabControl1.SelectedIndex - 1), Analyzer).is_barometer Then
            ActionToolStripMenuItem.Enabled = True
        Else
            ActionToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Styles the analyzer-dependent action items black and underlined when analyzers exist, and
    ''' grey and regular otherwise. Add and Print Summary Screenshot are not touched.
    ''' </summary>
    Public Sub refresh_analyzer_view_animation()

	If analyzer_list.Count > 0 Then
        analyzerView.Items("Remove An Analyzer").ForeColor = Color.Black
        analyzerView.Items("Edit An Analyzer").ForeColor = Color.Black
        analyzerView.Items("Print Analyzers' Data").ForeColor = Color.Black
        analyzerView.Items("Record Analyzers' Data").ForeColor = Color.Black
        analyzerView.Items("Playback Data").ForeColor = Color.Black
        analyzerView.Items("Clear All Graphs").ForeColor = Color.Black
        analyzerView.Items("Remove An Analyzer").Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Underline)
        analyzerView.Items("Edit An Analyzer").Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Underline)
        analyzerView.Items("Print Analyzers' Data").Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Underline)
        analyzerView.Items("Record Analyzers' Data").Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Underline)
        analyzerView.Items("Playback Data").Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Underline)
        analyzerView.Items("Clear All Graphs").Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Underline)
	Else
        analyzerView.Items("Remove An Analyzer").ForeColor = Color.Gray
        analyzerView.Items("Edit An Analyzer").ForeColor = Color.Gray
        analyzerView.Items("Print Analyzers' Data").ForeColor = Color.Gray
        analyzerView.Items("Record Analyzers' Data").ForeColor = Color.Gray
        analyzerView.Items("Playback Data").ForeColor = Color.Gray
        analyzerView.Items("Clear All Graphs").ForeColor = Color.Gray
        analyzerView.Items("Remove An Analyzer").Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        analyzerView.Items("Edit An Analyzer").Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        analyzerView.Items("Print Analyzers' Data").Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        analyzerView.Items("Record Analyzers' Data").Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        analyzerView.Items("Playback Data").Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        analyzerView.Items("Clear All Graphs").Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
	End If

    End Sub

    ''' <summary>
    ''' An analyzer tab must be selected. On the summary tab analyzer_index is -1 and data_panes(-1)
    ''' throws. Every graph on every tab is zoomed, not only the visible one.
    ''' </summary>
    Public Sub Zoom_In(ByVal sender As Object, ByVal e As EventArgs)

        Dim analyzer_index As Integer = TabControl1.SelectedIndex - 1
        Dim pane_index As Integer = 0
        ' The cursor line's X on the selected analyzer's main pane is the single reference point
        ' used to zoom every analyzer's panes.
        Dim cursorPos As Single = data_panes(analyzer_index).GraphObjList("cursorLine").Location.X
        Dim pt1 As System.Drawing.PointF

        ' jj walks all analyzers. data_graphs, data_panes, measurement_tabs_graphs and
        ' measurement_tabs_panes are parallel by analyzer index.
        For jj = 0 To (data_graphs.Count - 1)
			'' Convert pixel position to scale value:
            pt1 = data_panes(jj).GeneralTransform(New PointF(cursorPos, 0), CoordType.AxisXYScale)
            ' A zoom fraction of 0.5 halves the displayed axis range, and True makes ZedGraph zoom
            ' about the given point rather than the pane centre.
            data_graphs(jj).ZoomPane(data_panes(jj), 0.5, pt1, True)
            For Each gg In measurement_tabs_graphs(jj)
                ' pane_index pairs each graph control in measurement_tabs_graphs(jj) with the pane
                ' at the same position in measurement_tabs_panes(jj). It is reset to 0 for each
                ' analyzer.
                pt1 = measurement_tabs_panes(jj)(pane_index).GeneralTransform(New PointF(cursorPos, 0), CoordType.AxisXYScale)
                gg.ZoomPane(measurement_tabs_panes(jj)(pane_index), 0.5, pt1, True)
                pane_index = pane_index + 1
            Next
            pane_index = 0

        Next

    End Sub

    ''' <summary>
    ''' Same traversal as Zoom_In, with the same need for an analyzer tab to be selected.
    ''' </summary>
    Public Sub Zoom_Out(ByVal sender As Object, ByVal e As EventArgs)
        Dim analyzer_index As Integer = TabControl1.SelectedIndex - 1
        Dim pane_index As Integer = 0
        Dim cursorPos As Single = data_panes(analyzer_index).GraphObjList("cursorLine").Location.X
        Dim pt1 As System.Drawing.PointF

        For jj = 0 To (data_graphs.Count - 1)
            '' Convert pixel position to scale value:
            pt1 = data_panes(jj).GeneralTransform(New PointF(cursorPos, 0), CoordType.AxisXYScale)
            ' A fraction of 2 doubles the axis range. With False, ZedGraph zooms about the pane's
            ' current centre and pt1 is not used as the centre.
            data_graphs(jj).ZoomPane(data_panes(jj), 2, pt1, False)
            For Each gg In measurement_tabs_graphs(jj)
                pt1 = measurement_tabs_panes(jj)(pane_index).GeneralTransform(New PointF(cursorPos, 0), CoordType.AxisXYScale)
                gg.ZoomPane(measurement_tabs_panes(jj)(pane_index), 2, pt1, False)
                pane_index = pane_index + 1
            Next
            pane_index = 0

        Next
    End Sub

    ''' <summary>
    ''' Toggles GlobalConfig.g_is_realtime and relabels every analyzer's mode button, main pane
    ''' title and measurement pane titles to match the new state.
    ''' </summary>
    Private Sub Mode_Change(ByVal sender As Object, ByVal e As EventArgs)

        Dim measure_index As Integer
        Dim jj As Integer
        Dim meas As String

        If (GlobalConfig.g_is_realtime = True) Then
            GlobalConfig.g_is_realtime = False
            For jj = 0 To (mode_buttons.Count - 1)
                mode_buttons(jj).Text = "Turn Realtime ON"
                mode_buttons(jj).BackColor = Color.White
                data_panes(jj).Title.Text = "Normalized Values : Static"
                measure_index = 0
                For Each meas In GlobalConfig.g_measure_list
                    ' measurement_dicts(jj) maps a measurement name to its pane index on analyzer
                    ' jj. Measurements that analyzer does not have are skipped.
                    If (measurement_dicts(jj).ContainsKey(meas) = True) Then
                        measure_index = measurement_dicts(jj)(meas)
                        measurement_tabs_panes(jj)(measure_index).Title.Text = "Native Value : Static"
                    End If
                    measure_index = measure_index + 1

                Next

            Next
        Else
            GlobalConfig.g_is_realtime = True
            For jj = 0 To (mode_buttons.Count - 1)
                mode_buttons(jj).Text = "Turn Realtime OFF"
                mode_buttons(jj).BackColor = Color.LightBlue
                data_panes(jj).Title.Text = "Normalized Values : Realtime"
                measure_index = 0
                For Each meas In GlobalConfig.g_measure_list
                    If (measurement_dicts(jj).ContainsKey(meas) = True) Then
                        measure_index = measurement_dicts(jj)(meas)
                        measurement_tabs_panes(jj)(measure_index).Title.Text = "Native Value : Realtime"
                    End If
                    measure_index = measure_index + 1
                Next


            Next
        End If

    End Sub

    ''' <summary>
    ''' Reacts to edits of the full-scale min and max columns on the selected analyzer's grid. It
    ''' stores the new limits and rescales that analyzer's normalized curves from its native curves.
    ''' </summary>
    Private Sub fullscale_max_min_changed(ByVal sender As Object, ByVal e As EventArgs)

        Dim jj As Integer
        Dim new_point As Double
        Dim analyzer_index As Integer
        Dim found_flag As Boolean = False
        Dim ii As Integer
        Dim index As Integer

        ' When called from a thread other than the UI thread, the handler does nothing rather than
        ' marshalling the call.
        If (Me.TabControl1.InvokeRequired) Then
            '' Do Nothing
        Else
            analyzer_index = TabControl1.SelectedIndex - 1
            ' This range check excludes the summary tab, where analyzer_index is -1.
            If (analyzer_index < data_grids.Count And analyzer_index >= 0) Then
                For jj = 0 To data_grids(analyzer_index).RowCount - 1
                    For Each meas In measurement_dicts(analyzer_index).Keys
                        ' Finds the measurement shown in grid row jj. Row jj, measurement pane jj
                        ' and normalized curve jj all describe the same measurement.
                        If (measurement_dicts(analyzer_index)(meas) = jj) Then
                            index = GlobalConfig.g_measure_list.IndexOf(meas)
                            ' Column 2 holds the full-scale min and column 3 the max. Because of
                            ' the ElseIf, a single pass over a row stores at most one changed
                            ' limit, with min checked first.
                            If (GlobalConfig.g_fullscale_min(analyzer_index)(index) <> data_grids(analyzer_index)(2, jj).Value) Then
                                ' Val parses the cell text as a number, and text with no leading
                                ' digits gives 0.
                                GlobalConfig.g_fullscale_min(analyzer_index)(index) = Val(data_grids(analyzer_index)(2, jj).Value)
                                found_flag = True
                            ElseIf (GlobalConfig.g_fullscale_max(analyzer_index)(index) <> data_grids(analyzer_index)(3, jj).Value) Then
                                GlobalConfig.g_fullscale_max(analyzer_index)(index) = Val(data_grids(analyzer_index)(3, jj).Value)
                                found_flag = True
                            End If
                        End If
                    Next

                    ' The realtime flag is cleared while existing points are rewritten and set to
                    ' True afterward.
                    If (found_flag = True) Then
                        GlobalConfig.g_is_realtime = False
                        For ii = 0 To (measurement_tabs_panes(analyzer_index)(jj).CurveList(0).Points.Count) - 1
                            ' Normalized percent = |native - min| / (max - min) * 100. For
                            ' example, min 0, max 50 and a native value of 20 give 40. Equal min
                            ' and max divide by zero, which yields an infinite or NaN point for
                            ' Double.
                            new_point = Abs(measurement_tabs_panes(analyzer_index)(jj).CurveList(0).Points(ii).Y - GlobalConfig.g_fullscale_min(analyzer_index)(index)) / (GlobalConfig.g_fullscale_max(analyzer_index)(index) - GlobalConfig.g_fullscale_min(analyzer_index)(index)) * 100
                            data_panes(analyzer_index).CurveList(jj).Points(ii).Y = new_point
                        Next
                        ' Forces the main graph to redraw with the rescaled points.
                        data_graphs(analyzer_index).Invalidate()
                        GlobalConfig.g_is_realtime = True
                        found_flag = False
                    End If


                Next
            End If
        End If

    End Sub


End Class
