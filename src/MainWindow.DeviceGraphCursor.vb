' Tracks the mouse over the device graphs when real-time mode is off. The pointer is converted to
' a sample index on the graph. Values at that index are then written into the current analyzer's
' data grid and into the summary grid DataGridView1. Alarm limits recolor those cells and switch
' the tab icon, and optional statistics curves fill the average, maximum and minimum columns. A
' vertical cursor line is moved to the same X in every data pane and measurement pane.
' Per-analyzer state comes from the parallel lists analyzer_list, data_grids, data_panes,
' measurement_tabs_panes and measurement_dicts, all indexed by the same tab_index.
Imports ZedGraph

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returning True after the refresh tells ZedGraph the move was handled, so it skips its
    ''' default processing. In real-time mode the If body is skipped and the function ends with its
    ''' default value, False.
    ''' </summary>
    Private Function ZedGraphControl1_MouseMoveEvent(sender As ZedGraphControl, e As MouseEventArgs) As Boolean
        Dim tab_index As Integer
        ' Per-analyzer lists are indexed one below the tab position, so selecting tab 1 reads
        ' element 0 of analyzer_list, data_grids and the other lists.
        tab_index = Me.TabControl1.SelectedIndex - 1

        If Not GlobalConfig.g_is_realtime Then
            Dim mPt As New PointF(e.X, e.Y)
            Dim lastHit As Integer = -1
            ' lastHit and minDist are shared by every nearest-point search below. A later search
            ' moves lastHit only when it finds a strictly smaller distance; otherwise the earlier
            ' hit carries over.
            Dim minDist As Double = 1.0E+300

            Dim found_pane As GraphPane = sender.MasterPane.FindChartRect(mPt)
            ' Outside every chart rectangle nothing is updated and ZedGraph keeps its default
            ' mouse handling.
            If found_pane Is Nothing Then Return False

            Dim cursor_line As LineObj = CType(found_pane.GraphObjList("cursorLine"), LineObj)
            ' The cursor is hidden first and is shown again at the end only when some search set
            ' lastHit to zero or more.
            cursor_line.IsVisible = False


            Dim TargetValueX, TargetValueY, TargetValueX2, TargetValueY2 As Double
            ' Converts the pixel position to X and Y on the primary axes and X2 and Y2 on the
            ' secondary axes. Only TargetValueX is used, and it is compared against point
            ' positions as an index.
            found_pane.ReverseTransform(mPt, TargetValueX, TargetValueY, TargetValueX2, TargetValueY2)
            Dim alarm_hit As Boolean = False

            ' The upper bound Count - 2 leaves the pane's last curve out. Each remaining curve
            ' nCurve is paired with the nCurve-th measurement pane of this tab.
            For nCurve As Integer = 0 To found_pane.CurveList.Count - 2
                Dim curve As CurveItem = found_pane.CurveList(nCurve)
                Dim pList As IPointList = curve.Points
                For nn As Integer = 0 To pList.Count() - 1
                    ' Example: with TargetValueX at 4.3, nn = 4 is closest (distance 0.3), so
                    ' lastHit becomes 3, the point one before the nearest integer.
                    If (System.Math.Abs(TargetValueX - nn)) < minDist Then
                        lastHit = nn - 1
                        minDist = System.Math.Abs(TargetValueX - nn)
                    End If
                Next

                ' The value comes from the first curve of the paired measurement pane, not from
                ' the curve searched. Its X is read as an OLE Automation date to stamp both pane
                ' titles.
                If lastHit >= 0 And lastHit < measurement_tabs_panes(tab_index)(nCurve).CurveList(0).Points.Count Then
                    Dim np0 As PointPair = measurement_tabs_panes(tab_index)(nCurve).CurveList(0).Points(lastHit)
                    Dim point_time_text As String = "(" & Format(DateTime.FromOADate(np0.X), "MM/dd/yyyy HH:mm:ss") & ")"

                    found_pane.Title.Text = "Normalized Values: Static " & point_time_text
                    measurement_tabs_panes(tab_index)(nCurve).Title.Text = "Native Values: Static " & point_time_text
                    If nCurve <= data_grids(tab_index).RowCount - 1 Then

                        Dim i As Integer = 0
                        ' This is a reverse lookup: it finds the measurement name whose dictionary
                        ' value equals the curve number and takes that name's position in
                        ' g_measure_list. If nothing matches, i stays 0 and the first
                        ' measurement's format and limits are used.
                        For Each key As String In measurement_dicts(tab_index).Keys
                            If measurement_dicts(tab_index)(key) = nCurve Then
                                i = g_measure_list.IndexOf(key)
                                Exit For
                            End If
                        Next

                        data_grids(tab_index).Item(1, nCurve).Value = Format(np0.Y, analyzer_list(tab_index).measurement(g_measure_list(i)).format)
                        Me.DataGridView1.Item(tab_index + 1, summary_dict(g_measure_list(i))).Value = Format(np0.Y, analyzer_list(tab_index).measurement(g_measure_list(i)).format)

                        ' A high alarm counts only when alarm_max is positive, and a low alarm
                        ' only when the reading itself is positive. For example, with alarm_max 0
                        ' a reading of 50 never turns red.
                        If np0.Y >= analyzer_list(tab_index).measurement(g_measure_list(i)).alarm_max And analyzer_list(tab_index).measurement(g_measure_list(i)).alarm_max > 0 Then
                            data_grids(tab_index).Item(1, nCurve).Style.ForeColor = Color.Red
                            alarm_hit = True
                        ElseIf np0.Y <= analyzer_list(tab_index).measurement(g_measure_list(i)).alarm_min And np0.Y > 0 Then
                            data_grids(tab_index).Item(1, nCurve).Style.ForeColor = Color.Red
                            alarm_hit = True
                        Else
                            data_grids(tab_index).Item(1, nCurve).Style.ForeColor = Color.Black
                        End If
                        data_grids(tab_index).Item(1, nCurve).Style.BackColor = Color.Wheat
                        data_grids(tab_index).Item(1, nCurve).ReadOnly = True
                    End If
                End If
            Next

            ' Statistics fill grid columns 6 (average), 7 (maximum) and 8 (minimum) from curves
            ' labelled avg, stat_max and stat_min in each enabled measurement's pane.
            If GlobalConfig.g_stats_enabled Then
                For icc As Integer = 0 To analyzer_list(tab_index).the_enabled_measurements.count - 1
                    If analyzer_list(tab_index).the_enabled_measurements(icc) Then
                        ' Enabled flags are positional in g_measure_list. The measurement's name
                        ' maps to its pane index in this tab.
                        Dim index As Integer = measurement_dicts(tab_index).Item(GlobalConfig.g_measure_list(icc))
                        Dim avg_curve As CurveItem = measurement_tabs_panes(tab_index)(index).CurveList("avg")
                        ' A missing statistics curve jumps past every remaining measurement and
                        ' statistic, not only this one. The same holds for stat_max and stat_min
                        ' below.
                        If avg_curve Is Nothing Then GoTo stats_done
                        Dim stat_pList As IPointList = avg_curve.Points
                        For nn As Integer = 0 To stat_pList.Count() - 1
                            If (System.Math.Abs(TargetValueX - nn)) < minDist Then
                                lastHit = nn - 1
                                minDist = System.Math.Abs(TargetValueX - nn)
                            End If
                        Next

                        If lastHit >= 0 And lastHit < avg_curve.Points.Count Then
                            Dim np1 As PointPair = avg_curve.Points(lastHit)

                            ' The same reverse lookup as above turns the pane index back into the
                            ' measurement's position for its format. jcc stays 0 when no key
                            ' matches.
                            Dim jcc As Integer = 0
                            For Each key As String In measurement_dicts(tab_index).Keys
                                If measurement_dicts(tab_index)(key) = index Then
                                    jcc = g_measure_list.IndexOf(key)
                                    Exit For
                                End If
                            Next

                            Me.data_grids(tab_index).Item(6, index).Value = Format(np1.Y, analyzer_list(tab_index).measurement(g_measure_list(jcc)).format)
                            Me.data_grids(tab_index).Item(6, index).ReadOnly = True

                            ' Appends the average to the reading in this cell, in place of an
                            ' earlier average, so the overview shows "value / average".
                            Me.DataGridView1.Item(tab_index + 1, summary_dict(g_measure_list(jcc))).Value = Split(CStr(Me.DataGridView1.Item(tab_index + 1, summary_dict(g_measure_list(jcc))).Value), " / ")(0) + _
                                    " / " + Format(np1.Y, analyzer_list(tab_index).measurement(g_measure_list(jcc)).format)

                        End If

                        Dim max_curve As CurveItem = measurement_tabs_panes(tab_index)(index).CurveList("stat_max")
                        If max_curve Is Nothing Then GoTo stats_done
                        stat_pList = max_curve.Points
                        For nn As Integer = 0 To stat_pList.Count() - 1
                            If (System.Math.Abs(TargetValueX - nn)) < minDist Then
                                lastHit = nn - 1
                                minDist = System.Math.Abs(TargetValueX - nn)
                            End If
                        Next

                        If lastHit >= 0 And lastHit < max_curve.Points.Count Then
                            Dim np2 As PointPair = max_curve.Points(lastHit)
                            Dim jcc As Integer = 0
                            For Each key As String In measurement_dicts(tab_index).Keys
                                If measurement_dicts(tab_index)(key) = index Then
                                    jcc = g_measure_list.IndexOf(key)
                                    Exit For
                                End If
                            Next

                            ' The maximum goes into column 7 of the measurement's row, which is
                            ' locked against editing like the other statistics cells.
                            Me.data_grids(tab_index).Item(7, index).Value = Format(np2.Y, analyzer_list(tab_index).measurement(g_measure_list(jcc)).format)
                            Me.data_grids(tab_index).Item(7, index).ReadOnly = True
                        End If

                        Dim min_curve As CurveItem = measurement_tabs_panes(tab_index)(index).CurveList("stat_min")
                        If min_curve Is Nothing Then GoTo stats_done
                        stat_pList = min_curve.Points
                        For nn As Integer = 0 To stat_pList.Count() - 1
                            If (System.Math.Abs(TargetValueX - nn)) < minDist Then
                                lastHit = nn - 1
                                minDist = System.Math.Abs(TargetValueX - nn)
                            End If
                        Next

                        If lastHit >= 0 And lastHit < min_curve.Points.Count Then
                            Dim np3 As PointPair = min_curve.Points(lastHit)
                            Dim jcc As Integer = 0
                            For Each key As String In measurement_dicts(tab_index).Keys
                                If measurement_dicts(tab_index)(key) = index Then
                                    jcc = g_measure_list.IndexOf(key)
                                    Exit For
                                End If
                            Next

                            ' The minimum goes into column 8, mirroring the maximum.
                            Me.data_grids(tab_index).Item(8, index).Value = Format(np3.Y, analyzer_list(tab_index).measurement(g_measure_list(jcc)).format)
                            Me.data_grids(tab_index).Item(8, index).ReadOnly = True
                        End If
                    End If
                Next
            End If
stats_done:

            If alarm_hit Then
                ' Image 2 marks a tab with at least one cell in alarm, and 0 clears the mark. The
                ' tab page is looked up by the analyzer's name as its key.
                Me.TabControl1.TabPages.Item(analyzer_list(tab_index).name).imageIndex = 2
            Else
                Me.TabControl1.TabPages.Item(analyzer_list(tab_index).name).imageIndex = 0
            End If

            If (lastHit >= 0) Then
                cursor_line.Location.X = TargetValueX
                ' Each line's height comes from the Y-axis maximum of the pane it sits in, so
                ' panes with different scales each get a line sized to their own axis.
                cursor_line.Location.Height = data_panes(tab_index).YAxis.Scale.Max
                cursor_line.IsVisible = True

                ' Covers every tab's panes, not only the current one, so the cursor sits at the
                ' same X across all analyzers. data_panes is indexed by the same counter as
                ' measurement_tabs_panes.
                For ipane As Integer = 0 To measurement_tabs_panes.Count - 1
                    Dim cursor_line2 As LineObj = CType(data_panes(ipane).GraphObjList("cursorLine"), LineObj)
                    cursor_line2.Location.X = TargetValueX
                    cursor_line2.Location.Height = data_panes(ipane).YAxis.Scale.Max
                    cursor_line2.IsVisible = True
                    For nCurve2 As Integer = 0 To measurement_tabs_panes(ipane).Count - 1
                        Dim cursor_line3 As LineObj = CType(measurement_tabs_panes(ipane)(nCurve2).GraphObjList("cursorLine"), LineObj)
                        cursor_line3.Location.X = TargetValueX
                        cursor_line3.Location.Height = measurement_tabs_panes(ipane)(nCurve2).YAxis.Scale.Max
                        cursor_line3.IsVisible = True
                    Next
                Next

            End If

            ' Only the sending control is repainted here.
            sender.Refresh()
            Return True
        End If

    End Function


End Class
