' Pushes one instrument's newest reading set into the main window: the summary grid, that
' instrument's measurement-tab grid and graphs, the open calibration grid, the data analyzer graph
' and the tab icon. Each position in vals lines up with the same position in g_measure_list, and
' summary_dict and measurement_dicts(cur) turn a measurement name into a summary row or a tab pane
' and grid row. For each measurement, the value is converted to display units and coloured against
' its alarm and full-scale limits. Statistics are then computed from the points already on the
' main curve before the new point is added, so the newest value only counts from the next update
' on. alarm_raised collects across all measurements and sets the tab icon after the loop.
Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.Net.Sockets
Imports ZedGraph

Partial Public Class MainWindow

    ''' <summary>
    ''' Runs once per update for one instrument. Each measurement goes through the same sequence:
    ''' grid text and colour, then statistics curves, then the statistics window start, then the
    ''' main and alarm curves, then the percentage curve.
    ''' </summary>
    Sub display_data(ByVal vals() As Single, ByVal cur As Integer, ByVal playback_delay As Double)
        'cur is the analyzer_list index of the instrument currently being updated
        'vals() is an array of the values to display, in order of appearance in the global measure list

        Dim alarm_raised As Boolean = False

        ' Instrument cur uses summary grid column cur + 1, so the first instrument (cur = 0) is in
        ' column 1. Column 0 is only made read-only here.
        Dim summary_column As Integer = cur + 1
        Dim value_text As String = ""
        Dim pane_index As Integer = 0
        Dim summary_index As Integer = 0

        'goes through each measurement value and displays it

        For mnum As Integer = 0 To g_measure_list.Count - 1

            ' vals must have at least as many elements as g_measure_list, because it is indexed by
            ' the same position.
            Dim newval As Single = vals(mnum)

            ' When playback is on but no open-file flag exists for this instrument, the Else
            ' branch shows the values in the summary grid only, without the measurement tabs.
            If Not playback Or (playback And playback_files_open.Count > cur) Then
                If playback Then
                    If Not playback_files_open(cur) Then
                        Return
                    End If
                End If

                'convert value to user display units 
                newval = data_to_display_units(newval, mnum)

                ' The stored display-unit value is what the main curve plots further down, and it
                ' marks the measurement valid for the instrument.
                analyzer_list(cur).measurement_value(g_measure_list(mnum)) = newval
                analyzer_list(cur).measurement(g_measure_list(mnum)).am_valid = True

                If summary_dict.ContainsKey(g_measure_list(mnum)) Then
                    ' Colouring happens only in realtime while measuring or in playback. The
                    ' formatted text below is built either way. Because And is not
                    ' short-circuiting, both sides are always evaluated.
                    If g_is_realtime And (analyzer_list(cur).measurement_mode = True Or playback) Then

                        summary_index = summary_dict(g_measure_list(mnum))

                        ' A disabled measurement keeps whatever colour its cell already had.
                        If analyzer_list(cur).the_enabled_measurements(mnum) Then
                            ' A max limit of 0 or less turns the high alarm off. For example,
                            ' alarm_max = 50 and newval = 52 makes the cell red.
                            If newval >= analyzer_list(cur).measurement(g_measure_list(mnum)).alarm_max And analyzer_list(cur).measurement(g_measure_list(mnum)).alarm_max > 0 Then
                                DataGridView1(summary_column, summary_index).Style.ForeColor = Color.Red
                                alarm_raised = True

                            ElseIf newval <= analyzer_list(cur).measurement(g_measure_list(mnum)).alarm_min And newval > 0 Then
                                DataGridView1(summary_column, summary_index).Style.ForeColor = Color.Red
                                alarm_raised = True
                            ElseIf newval < g_fullscale_min(cur)(mnum) Or newval > g_fullscale_max(cur)(mnum) Then
                                DataGridView1(summary_column, summary_index).Style.ForeColor = Color.Gray
                            Else
                                DataGridView1(summary_column, summary_index).Style.ForeColor = Color.Black
                            End If
                        End If

                    End If

                    ' Every grid in this pass shows the value with the measurement's own format
                    ' string.
                    value_text = newval.ToString(analyzer_list(cur).measurement(g_measure_list(mnum)).format)

                    ' The summary cell text is written only for enabled measurements in realtime.
                    ' The statistics step later appends the average to this same text.
                    If analyzer_list(cur).the_enabled_measurements(mnum) And g_is_realtime Then
                        summary_index = summary_dict(g_measure_list(mnum))
                        DataGridView1(summary_column, summary_index).Value = value_text
                        DataGridView1(0, summary_index).ReadOnly = True
                    End If

                    ' The calibration grid finds its row by the row header's tooltip, which must
                    ' equal the measurement name. Column 1 of every matching row gets the value.
                    If calibration_wizard.con_grid.Visible Then

                        For t = 0 To calibration_wizard.con_grid.RowCount - 1

                            If calibration_wizard.con_grid.Rows.Item(t).HeaderCell.ToolTipText = g_measure_list(mnum) Then
                                calibration_wizard.con_grid.Item(1, t).Value = value_text
                            End If

                        Next

                    End If

                End If

                ' The measurement tab grid is updated only if this instrument shows the
                ' measurement on a tab.
                If analyzer_list(cur).the_enabled_measurements(mnum) And measurement_dicts(cur).ContainsKey(g_measure_list(mnum)) Then

#Region "measurement tab datagrid"
                    ' pane_index is used both as the row in data_grids(cur) and as the index into
                    ' this instrument's tab graphs.
                    pane_index = measurement_dicts(cur)(g_measure_list(mnum))

                    If g_is_realtime Then
                        ' These are the same alarm, full-scale and colour rules as in the summary
                        ' grid, applied to column 1 of the tab grid.
                        If newval >= analyzer_list(cur).measurement(g_measure_list(mnum)).alarm_max And analyzer_list(cur).measurement(g_measure_list(mnum)).alarm_max > 0 Then
                            data_grids(cur)(1, pane_index).Style.ForeColor = Color.Red
                            alarm_raised = True
                        ElseIf newval <= analyzer_list(cur).measurement(g_measure_list(mnum)).alarm_min And newval > 0 Then
                            data_grids(cur)(1, pane_index).Style.ForeColor = Color.Red
                            alarm_raised = True

                        ElseIf newval < g_fullscale_min(cur)(mnum) Or newval > g_fullscale_max(cur)(mnum) Then
                            data_grids(cur)(1, pane_index).Style.ForeColor = Color.Gray
                        Else
                            data_grids(cur)(1, pane_index).Style.ForeColor = Color.Black
                        End If


                        ' The live value cell always has a wheat background, whatever its text
                        ' colour.
                        data_grids(cur)(1, pane_index).Style.BackColor = Color.Wheat
                        data_grids(cur)(1, pane_index).Value = value_text

                        data_grids(cur)(1, pane_index).ReadOnly = True

                    End If

                    ' Column 5 gets the value from the instrument's default indexer for this
                    ' measurement. Integer.MinValue works as an unset marker: the cell is written
                    ' only when the value is above it, so otherwise it keeps its earlier text.
                    Dim min_max_val As Single = analyzer_list(cur)(g_measure_list(mnum))
                    If min_max_val > Integer.MinValue Then
                        data_grids(cur)(5, pane_index).Value = min_max_val.ToString(analyzer_list(cur).measurement(g_measure_list(mnum)).format)
                    End If

                    ' Column 4 gets the_min_value, with the same unset check.
                    min_max_val = analyzer_list(cur).the_min_value(g_measure_list(mnum))
                    If min_max_val > Integer.MinValue Then
                        data_grids(cur)(4, pane_index).Value = min_max_val.ToString(analyzer_list(cur).measurement(g_measure_list(mnum)).format)
                    End If

                    data_grids(cur)(4, pane_index).ReadOnly = True
                    data_grids(cur)(5, pane_index).ReadOnly = True

                    ' Once any measurement has alarmed, alarm_raised stays True for the rest of the loop,
                    ' so later measurements also reach this check. The Timer comparison limits
                    ' beeps to one per second.
                    If alarm_raised Then

                        If Microsoft.VisualBasic.Timer - last_alarm > 1 Then
                            Beep()
                            last_alarm = Microsoft.VisualBasic.Timer
                        End If

                    End If
#End Region

                End If

            Else  'not playback, but user watching a playback

                ' Here the summary grid is the only target. The raw value is converted with the
                ' same function as in the first branch.
                If summary_dict.ContainsKey(g_measure_list(mnum)) Then
                    summary_index = summary_dict(g_measure_list(mnum))
                    newval = data_to_display_units(newval, mnum)

                    If analyzer_list(cur).the_enabled_measurements(mnum) Then
                        ' These comparisons use the value in display units, as the limits are, and
                        ' there is no gray full-scale colouring in this branch.
                        If newval >= analyzer_list(cur).measurement(g_measure_list(mnum)).alarm_max And analyzer_list(cur).measurement(g_measure_list(mnum)).alarm_max > 0 Then
                            DataGridView1(summary_column, summary_index).Style.ForeColor = Color.Red
                            alarm_raised = True

                        ElseIf newval <= analyzer_list(cur).measurement(g_measure_list(mnum)).alarm_min And newval > 0 Then
                            DataGridView1(summary_column, summary_index).Style.ForeColor = Color.Red
                            alarm_raised = True

                        Else

                            DataGridView1(summary_column, summary_index).Style.ForeColor = Color.Black

                        End If

                    End If

                    ' Unlike the first branch, the value text is written even for disabled
                    ' measurements and outside realtime.
                    value_text = newval.ToString(analyzer_list(cur).measurement(g_measure_list(mnum)).format)
                    DataGridView1(summary_column, summary_index).Value = value_text
                    DataGridView1(0, summary_index).ReadOnly = True
                End If

            End If

            'add new point to the data graphs
            'if playback, then the timestamp is based on the amount of time that has passed
            'otherwise, use the current time

            Dim item_time As ZedGraph.XDate

            ' In playback the point's time comes from earliest_playback_time as an OLE Automation
            ' date. Otherwise the current local time is used.
            If playback Then
                earliest_playback_time.AddSeconds(playback_delay / 10.0)
                item_time = New ZedGraph.XDate(DateTime.FromOADate(earliest_playback_time))
            Else
                item_time = New ZedGraph.XDate(Now)
            End If

            ' The avg, stat_max and stat_min curves are looked up by name. Any curve missing, or
            ' one whose point list is not editable, is simply skipped.
            If g_stats_enabled And measurement_dicts(cur).ContainsKey(g_measure_list(mnum)) Then

                pane_index = measurement_dicts(cur)(g_measure_list(mnum))
                ' This lookup does no check, so when statistics are on, any measurement on a tab
                ' must also have a summary row. Otherwise the dictionary throws
                ' KeyNotFoundException.
                summary_index = summary_dict(g_measure_list(mnum))

                'average points
                Dim points = measurement_tabs_graphs(cur)(pane_index).GraphPane.CurveList(0).Points
                ' These start values act as markers. If the loop below visits no points, they stay
                ' unchanged, and the max and min curves then get NaN instead of a number.
                Dim stat_max_val As Double = Double.MinValue
                Dim stat_min_val As Double = Double.MaxValue

                Dim line_item As LineItem = TryCast(measurement_tabs_graphs(cur)(pane_index).GraphPane.CurveList("avg"), LineItem)
                If line_item IsNot Nothing Then
                    'statistics
                    Dim lst As IPointListEdit = TryCast(line_item.Points, IPointListEdit)

                    If lst IsNot Nothing Then
                        If analyzer_list(cur).measurement_mode = True Or playback Then

                            Dim running_total As Double = 0
                            Dim the_avg As Double

                            ' Statistics cover the main curve from this device's g_stat_began to its end. The
                            ' current value is not included yet, because it is added to the main
                            ' curve further down.
                            For cc = g_stat_began(cur) To points.Count - 1
                                running_total += points(cc).Y

                                If points(cc).Y < stat_min_val Then
                                    stat_min_val = points(cc).Y
                                End If

                                If points(cc).Y > stat_max_val Then
                                    stat_max_val = points(cc).Y
                                End If

                            Next

                            ' With no points the average is 0. With one point it is that point's
                            ' Y, whatever g_stat_began(cur) is.
                            If (points.Count <= 0) Then
                                the_avg = 0
                            ElseIf points.Count = 1 Then
                                the_avg = points(0).Y
                            Else
                                ' With 50 points and g_stat_began(cur) = 20, the 30 points from index
                                ' 20 to 49 are summed and divided by 30. When g_stat_began(cur) is 0,
                                ' the divisor is simply the point count.
                                the_avg = running_total / Math.Min(points.Count - g_stat_began(cur), points.Count)
                            End If

                            ' The average is added at the same time as the new point, so the avg
                            ' curve keeps one point per update.
                            lst.Add(item_time, the_avg)

                            ' The summary cell ends up as "value / avg", for example "12.5 / 11.8"
                            ' with a one-decimal format. The tab grid's Avg column gets the
                            ' average alone.
                            If g_is_realtime Then
                                Dim cell As DataGridViewCell = DataGridView1(cur + 1, summary_index)
                                ' The summary cell becomes "value / avg", which relies on the cell
                                ' having been rewritten with the plain value earlier in this same
                                ' pass, as it is only for an enabled measurement.
                                If analyzer_list(cur).the_enabled_measurements(mnum) Then cell.Value = cell.Value + " / " + the_avg.ToString(analyzer_list(cur).measurement(g_measure_list(mnum)).format)

                                data_grids(cur)("Avg", pane_index).Value = the_avg.ToString(analyzer_list(cur).measurement(g_measure_list(mnum)).format)
                            End If

                        Else
                            ' When not measuring and not in playback, the curve still gets a point
                            ' at this time, but with NaN as its value.
                            lst.Add(item_time, Double.NaN)
                        End If

                    End If
                End If

                'max 
                line_item = TryCast(measurement_tabs_graphs(cur)(pane_index).GraphPane.CurveList("stat_max"), LineItem)
                If line_item IsNot Nothing Then
                    'statistics
                    Dim lst As IPointListEdit = TryCast(line_item.Points, IPointListEdit)

                    If lst IsNot Nothing Then
                        ' The max curve follows the same conditions as the average. Its tab grid
                        ' column, "Statistical Max", is updated only in realtime.
                        If analyzer_list(cur).measurement_mode = True Or playback Then

                            If stat_max_val = Double.MinValue Then
                                lst.Add(item_time, Double.NaN)
                            Else
                                lst.Add(item_time, stat_max_val)

                                If g_is_realtime Then
                                    data_grids(cur)("Statistical Max", pane_index).Value = stat_max_val.ToString(analyzer_list(cur).measurement(g_measure_list(mnum)).format)
                                End If

                            End If

                        Else
                            lst.Add(item_time, Double.NaN)
                        End If
                    End If
                End If

                'min
                line_item = TryCast(measurement_tabs_graphs(cur)(pane_index).GraphPane.CurveList("stat_min"), LineItem)
                If line_item IsNot Nothing Then
                    'statistics
                    Dim lst As IPointListEdit = TryCast(line_item.Points, IPointListEdit)

                    If lst IsNot Nothing Then
                        ' The min curve mirrors the max curve, using its own marker and the
                        ' "Statistical Min" column.
                        If analyzer_list(cur).measurement_mode = True Or playback Then

                            If stat_min_val = Double.MaxValue Then
                                lst.Add(item_time, Double.NaN)
                            Else
                                lst.Add(item_time, stat_min_val)

                                If g_is_realtime Then
                                    data_grids(cur)("Statistical Min", pane_index).Value = stat_min_val.ToString(analyzer_list(cur).measurement(g_measure_list(mnum)).format)
                                End If

                            End If

                        Else
                            lst.Add(item_time, Double.NaN)
                        End If
                    End If
                End If

            ElseIf measurement_dicts(cur).ContainsKey(g_measure_list(mnum)) Then
                pane_index = measurement_dicts(cur)(g_measure_list(mnum))

                measurement_tabs_graphs(cur)(pane_index).GraphPane.CurveList("avg").AddPoint(item_time, Double.NaN)
                measurement_tabs_graphs(cur)(pane_index).GraphPane.CurveList("stat_min").AddPoint(item_time, Double.NaN)
                measurement_tabs_graphs(cur)(pane_index).GraphPane.CurveList("stat_max").AddPoint(item_time, Double.NaN)


            End If

            ' This runs after the statistics above and before the new point is added. So the
            ' window start is based on the count that does not yet include this update.
            If measurement_dicts(cur).ContainsKey(g_measure_list(mnum)) Then

                pane_index = measurement_dicts(cur)(g_measure_list(mnum))

                ' This slides the statistics window forward and never back. For example, 120
                ' points with g_time_period = 100 and g_update_speed = 1 gives a start of 120 - 99
                ' = 21. Each device has its own g_stat_began, shared by its measurements.
                If measurement_tabs_graphs(cur)(pane_index).GraphPane.CurveList(0).Points.Count - (g_time_period - g_update_speed) >= g_stat_began(cur) Then
                    g_stat_began(cur) = measurement_tabs_graphs(cur)(pane_index).GraphPane.CurveList(0).Points.Count - (g_time_period - g_update_speed)
                End If

            End If

            If measurement_dicts(cur).ContainsKey(g_measure_list(mnum)) Then
                pane_index = measurement_dicts(cur)(g_measure_list(mnum))

                ' The main curve gets the value from measurement_value, which the first branch
                ' sets to the display-unit value. Outside measuring and playback, it gets NaN only
                ' once measure mode has been activated. Otherwise no point is added.
                Dim lst As LineItem = TryCast(measurement_tabs_graphs(cur)(pane_index).GraphPane.CurveList(0), LineItem)
                Dim the_list As IPointListEdit = TryCast(lst.Points, IPointListEdit)
                If the_list IsNot Nothing Then
                    If analyzer_list(cur).measurement_mode = True Or playback Then
                        Dim myval = analyzer_list(cur).measurement_value(g_measure_list(mnum))
                        the_list.Add(item_time, CType(myval, Double))
                    Else
                        If measure_mode_activated Then
                            the_list.Add(item_time, Double.NaN)
                        End If
                    End If

                End If

                ' The alarm min and alarm max curves record the limits that apply at each time.
                ' The limits then draw as lines that follow any change of limit.
                lst = TryCast(measurement_tabs_graphs(cur)(pane_index).GraphPane.CurveList("alarm min"), LineItem)
                the_list = TryCast(lst.Points, IPointListEdit)
                If the_list IsNot Nothing Then
                    If analyzer_list(cur).measurement_mode = True Or playback Then
                        the_list.Add(item_time, CType(analyzer_list(cur).measurement(g_measure_list(mnum)).alarm_min, Double))
                    Else
                        If measure_mode_activated Then
                            the_list.Add(item_time, CType(analyzer_list(cur).measurement(g_measure_list(mnum)).alarm_min, Double))
                        End If

                    End If

                End If

                lst = TryCast(measurement_tabs_graphs(cur)(pane_index).GraphPane.CurveList("alarm max"), LineItem)
                the_list = TryCast(lst.Points, IPointListEdit)
                If the_list IsNot Nothing Then
                    If analyzer_list(cur).measurement_mode = True Or playback Then
                        the_list.Add(item_time, CType(analyzer_list(cur).measurement(g_measure_list(mnum)).alarm_max, Double))
                    Else
                        If measure_mode_activated Then

                            the_list.Add(item_time, CType(analyzer_list(cur).measurement(g_measure_list(mnum)).alarm_max, Double))

                        End If
                    End If
                End If


                'if the timer is running and updates happening
                If g_is_realtime And (measure_mode_activated Or playback) Then

                    pane_index = measurement_dicts(cur)(g_measure_list(mnum))

                    ' The cursor line's height is set to the current Y axis maximum. It is hidden
                    ' while it is changed and then shown again.
                    Dim line_obj As LineObj = TryCast(measurement_tabs_panes(cur)(pane_index).GraphObjList("cursorLine"), LineObj)
                    Dim scale As Scale = measurement_tabs_graphs(cur)(pane_index).GraphPane.XAxis.Scale

                    'update graph scale
                    If the_list.Count > (scale.Max - 1) Then
                        scale.Min += the_list.Count - scale.Max + 1
                        scale.Max += the_list.Count - scale.Max + 1
                    End If


                    line_obj.IsVisible = False
                    line_obj.Location.Height = measurement_tabs_graphs(cur)(pane_index).GraphPane.YAxis.Scale.Max

                    line_obj.IsVisible = True

                    ' AxisChange recalculates the axes after the scale change. Invalidate then
                    ' asks the graph control to redraw.
                    measurement_tabs_graphs(cur)(pane_index).AxisChange()
                End If

                measurement_tabs_graphs(cur)(pane_index).Invalidate()
            End If

            'the data analyzer graphs

            If cur < data_graphs.Count Then

#Region "data analyzer graphs"
                ' The data analyzer graph holds one curve per measurement, found by name. Without
                ' one, the rest of this measurement is skipped and the loop moves to the next.
                Dim curve = data_graphs(cur).GraphPane.CurveList(g_measure_list(mnum))
                If curve Is Nothing Then
                    GoTo next_mnum
                End If

                Dim line_item As LineItem = CType(curve, LineItem)
                Dim lst As IPointListEdit = Nothing
                If line_item IsNot Nothing Then
                    'statistics
                    lst = CType(line_item.Points, IPointListEdit)

                    If lst IsNot Nothing Then
                        If mnum < g_measure_list.Count Then

                            If analyzer_list(cur).measurement_mode = True Or playback Then

                                Dim new_data_point As Double

                                ' The value is plotted as a fraction of full scale times 100. For
                                ' example, with a range of 0 to 200, a value of 50 gives (50 - 0)
                                ' / 200 * 100 = 25. The / operator always divides in floating
                                ' point, so a range with equal ends gives infinity or NaN rather
                                ' than an exception.
                                new_data_point = (newval - g_fullscale_min(cur)(mnum)) / (g_fullscale_max(cur)(mnum) - g_fullscale_min(cur)(mnum))

                                'convert to a percentage
                                new_data_point *= 100

                                lst.Add(item_time, new_data_point)

                            Else
                                lst.Add(item_time, Double.NaN)
                            End If

                        Else
                            If measure_mode_activated Then
                                lst.Add(item_time, Double.NaN)
                            End If
                        End If
                    End If
                End If

                ' The scroll rule is the same as for the tab graph. Here the cursor line also
                ' moves to X = the point count, so it marks the newest sample.
                If g_is_realtime And (measure_mode_activated Or playback) Then
                    Dim scale As Scale = data_graphs(cur).GraphPane.XAxis.Scale

                    If lst.Count > (scale.Max - 1) Then
                        scale.Min += lst.Count - scale.Max + 1
                        scale.Max += lst.Count - scale.Max + 1
                    End If

                    Dim line_obj As LineObj = TryCast(data_panes(cur).GraphObjList("cursorLine"), LineObj)
                    line_obj.IsVisible = False
                    line_obj.Location.X = lst.Count
                    line_obj.Location.Height = data_graphs(cur).GraphPane.YAxis.Scale.Max
                    line_obj.IsVisible = True

                    data_graphs(cur).AxisChange()

                End If

                data_graphs(cur).Invalidate()
#End Region
            End If
' The GoTo above lands here, which skips the rest of the steps for that measurement.
next_mnum:


        Next

        ' The tab icon changes only on the thread that owns TabControl1. The tab is found by the
        ' instrument's name. Image index 2 marks an alarm from any measurement in this pass, and 0
        ' marks no alarm. A Return in the playback check above ends the method before this step.
        If Not TabControl1.InvokeRequired Then
            If alarm_raised Then
                TabControl1.TabPages.Item(analyzer_list(cur).name).imageIndex = 2
            Else
                TabControl1.TabPages.Item(analyzer_list(cur).name).imageIndex = 0
            End If
        End If



    End Sub

End Class
