' Drives the cursor on stored (non-realtime) graphs and the per-analyzer controls of the main
' window. Moving the mouse over a chart finds the point nearest the mouse. It writes that point's
' reading and the avg, stat_max and stat_min values into the analyzer's data grid and colors the
' reading by its alarm limits. It then moves a cursorLine object to the same x on every analyzer
' and measurement pane. The other handlers reset full-scale values, run list-view commands, and
' remove or restart analyzers; all of them use parallel per-analyzer lists indexed by analyzer tab
' position minus one, so those lists must stay in the same order as the tabs.
Imports ZedGraph
Imports System.Drawing.Printing

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Graph Handling"


    'mouse moving on graph
    Public Function ZedGraphControl1_MouseMoveEvent_Measurement_Graphs(ByVal sender As ZedGraph.ZedGraphControl, ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Dim cursor_line As LineObj
        Dim curve As CurveItem
        Dim txt As String

        Dim analyzer_index, measurement_index As Integer

        ' Tab 0 holds no analyzer, so tab N maps to entry N-1 of analyzer_list, data_grids and the
        ' other parallel lists; measurement tabs use the same minus-one offset, and
        ' measurement_index also serves as the data grid row.
        analyzer_index = TabControl1.SelectedIndex - 1 'current analyzer
        measurement_index = measurement_tabcontrols(analyzer_index).SelectedIndex - 1

        ' The cursor only works on stored data; in realtime mode nothing runs and the function
        ' falls through, returning the Boolean default False.
        If (g_is_realtime = False) Then
            'create point on current mouse location
            Dim pt As New PointF(e.X, e.Y)
            Dim index As Integer = -1
            Dim distance As Double = 1.0E+300


            'find pane under mouse location
            Dim myPane = sender.MasterPane.FindChartRect(pt)

            ' With the mouse outside every chart rectangle, no cursor changes and False is
            ' returned.
            If myPane Is Nothing Then
                Return False
            End If

            'change the label handle
            cursor_line = CType(myPane.GraphObjList("cursorLine"), LineObj)
            ' The line is hidden first and shown again at the end only if a nearest point is
            ' found, so it vanishes when the search fails.
            cursor_line.IsVisible = False



            'find distance
            Dim xScale, yScale, x2Scale, y2Scale As Double
            ' Converts the pixel position into axis values; only xScale is used below.
            myPane.ReverseTransform(pt, xScale, yScale, x2Scale, y2Scale)

            Dim in_alarm As Boolean = False
            ' The first curve carries the measurement reading, and its point list drives the
            ' nearest-point search.
            curve = myPane.CurveList(0)

            ' Get the PointPairList
            Dim points As IPointList = curve.Points

            ' A Point has an x and a y value. 
            For i As Integer = 0 To points.Count - 1
                ' Compares the x axis value with each point position i, keeps the smallest gap and
                ' stores i - 1; the huge starting distance lets the first point win at first.
                ' Example: xScale = 3.4 with 6 points gives the best gap 0.4 at i = 3, so index =
                ' 2; xScale = 0.3 wins at i = 0, leaving index at -1, so nothing is shown.
                If Math.Abs(xScale - i) < distance Then
                    index = (i - 1)
                    distance = Math.Abs(xScale - i)
                End If
            Next
            If index >= 0 Then
                Dim nearest_point As PointPair = curve.Points(index)

                ' The point's x is an OLE Automation date, turned into a timestamp that also goes
                ' into every data pane's title below.
                txt = "(" & Format(DateTime.FromOADate(nearest_point.X), "MM/dd/yyyy HH:mm:ss") & ")"
                myPane.Title.Text = "Native Values: Static " & txt
                'enable cursor reading (readings changing with cursor pos) in data grid
                Dim measure_index As Integer = 0
                ' Finds the measurement name whose dictionary value equals the selected row, then
                ' its position in g_measure_list; if no name matches, measure_index stays 0 and
                ' the first measurement's format and limits are used.
                For Each item As String In measurement_dicts(analyzer_index).Keys
                    If measurement_dicts(analyzer_index).Item(item) = measurement_index Then
                        measure_index = g_measure_list.IndexOf(item)
                        Exit For
                    End If
                Next
                data_grids(analyzer_index).Item(1, measurement_index).Value = Format(nearest_point.Y, analyzer_list.Item(analyzer_index).measurement(g_measure_list(measure_index)).format)
                ' The high alarm needs alarm_max above zero, so a zero limit turns it off; the low
                ' alarm needs a reading above zero, so zero or negative readings are never flagged
                ' low. Example: with alarm_min 5, a reading of 3 turns red but 0 stays black.
                If ((nearest_point.Y >= analyzer_list.Item(analyzer_index).measurement(g_measure_list(measure_index)).alarm_max) And (analyzer_list.Item(analyzer_index).measurement(g_measure_list(measure_index)).alarm_max > 0)) Then
                    data_grids(analyzer_index).Item(1, measurement_index).Style.ForeColor = Color.Red
                    in_alarm = True
                ElseIf ((nearest_point.Y <= analyzer_list.Item(analyzer_index).measurement(g_measure_list(measure_index)).alarm_min) And (nearest_point.Y > 0)) Then
                    data_grids(analyzer_index).Item(1, measurement_index).Style.ForeColor = Color.Red
                    in_alarm = True
                Else
                    data_grids(analyzer_index).Item(1, measurement_index).Style.ForeColor = Color.Black
                End If
                ' Column 1 becomes a read-only cursor reading on a grey background.
                data_grids(analyzer_index).Item(1, measurement_index).Style.BackColor = Color.LightSlateGray
                data_grids(analyzer_index).Item(1, measurement_index).ReadOnly = True

            End If
            ' Tab icon 2 marks an alarm at the cursor and 0 clears it; when no point was found,
            ' in_alarm stays False and the icon is reset.
            If in_alarm Then
                TabControl1.TabPages.Item(analyzer_list(analyzer_index).name).imageIndex = 2
            Else
                TabControl1.TabPages.Item(analyzer_list(analyzer_index).name).imageIndex = 0
            End If

            'stats stuff to change
            If g_stats_enabled Then
                'avg
                curve = myPane.CurveList("avg") 'find first curve in list with correct title
                ' Get the PointPairList
                points = curve.Points
                ' distance and index carry over from the previous search and are not reset, so
                ' this loop moves index only where a point lies strictly closer than the best gap
                ' already found; otherwise the earlier index is reused, and the bounds check below
                ' keeps it within this curve's point count.
                For i As Integer = 0 To points.Count - 1
                    If Math.Abs(xScale - i) < distance Then
                        index = (i - 1)
                        distance = Math.Abs(xScale - i)
                    End If
                Next
                If index >= 0 And index < points.Count Then
                    Dim nearest_point As PointPair = curve.Points(index)
                    'enable cursor reading (readings changing with cursor pos) in data grid
                    Dim measure_index As Integer = 0
                    For Each item As String In measurement_dicts(analyzer_index).Keys
                        If measurement_dicts(analyzer_index).Item(item) = measurement_index Then
                            measure_index = g_measure_list.IndexOf(item)
                            Exit For
                        End If
                    Next
                    ' The avg reading goes to grid column 6; stat_max and stat_min below fill
                    ' columns 7 and 8 the same way.
                    data_grids(analyzer_index).Item(6, measurement_index).Value = Format(nearest_point.Y, analyzer_list.Item(analyzer_index).measurement(g_measure_list(measure_index)).format)
                    data_grids(analyzer_index).Item(6, measurement_index).ReadOnly = True
                End If

                'stat max
                curve = myPane.CurveList("stat_max") 'find first curve in list with correct title
                ' Get the PointPairList
                points = curve.Points
                For i As Integer = 0 To points.Count - 1
                    If Math.Abs(xScale - i) < distance Then
                        index = (i - 1)
                        distance = Math.Abs(xScale - i)
                    End If
                Next
                If index >= 0 And index < points.Count Then
                    Dim nearest_point As PointPair = curve.Points(index)
                    'enable cursor reading (readings changing with cursor pos) in data grid
                    Dim measure_index As Integer = 0
                    For Each item As String In measurement_dicts(analyzer_index).Keys
                        If measurement_dicts(analyzer_index).Item(item) = measurement_index Then
                            measure_index = g_measure_list.IndexOf(item)
                            Exit For
                        End If
                    Next
                    data_grids(analyzer_index).Item(7, measurement_index).Value = Format(nearest_point.Y, analyzer_list.Item(analyzer_index).measurement(g_measure_list(measure_index)).format)
                    data_grids(analyzer_index).Item(7, measurement_index).ReadOnly = True
                End If


                'stat min
                curve = myPane.CurveList("stat_min") 'find first curve in list with correct title
                ' Get the PointPairList
                points = curve.Points
                For i As Integer = 0 To points.Count - 1
                    If Math.Abs(xScale - i) < distance Then
                        index = (i - 1)
                        distance = Math.Abs(xScale - i)
                    End If
                Next
                If index >= 0 And index < points.Count Then
                    Dim nearest_point As PointPair = curve.Points(index)
                    'enable cursor reading (readings changing with cursor pos) in data grid
                    Dim measure_index As Integer = 0
                    For Each item As String In measurement_dicts(analyzer_index).Keys
                        If measurement_dicts(analyzer_index).Item(item) = measurement_index Then
                            measure_index = g_measure_list.IndexOf(item)
                            Exit For
                        End If
                    Next
                    data_grids(analyzer_index).Item(8, measurement_index).Value = Format(nearest_point.Y, analyzer_list.Item(analyzer_index).measurement(g_measure_list(measure_index)).format)
                    data_grids(analyzer_index).Item(8, measurement_index).ReadOnly = True
                End If
            End If

            'drawing line
            If index >= 0 Then
                ' The hovered pane's line takes the selected measurement pane's Y maximum as its
                ' height.
                cursor_line.Location.X = xScale
                cursor_line.Location.Height = measurement_tabs_panes(analyzer_index)(measurement_index).YAxis.Scale.Max
                cursor_line.IsVisible = True

                'turn on all cursor readings
                For graph_index As Integer = 0 To data_panes.Count - 1
                    cursor_line = CType(data_panes(graph_index).GraphObjList("cursorLine"), LineObj)
                    data_panes(graph_index).Title.Text = "Native Values: Static " & txt
                    cursor_line.Location.X = xScale
                    cursor_line.Location.Height = data_panes(graph_index).YAxis.Scale.Max
                    cursor_line.IsVisible = True

                    For pane_index As Integer = 0 To measurement_tabs_panes(graph_index).Count - 1
                        cursor_line = CType(measurement_tabs_panes(graph_index)(pane_index).GraphObjList("cursorLine"), LineObj)
                        cursor_line.Location.X = xScale
                        cursor_line.Location.Height = measurement_tabs_panes(graph_index)(pane_index).YAxis.Scale.Max
                        cursor_line.IsVisible = True
                    Next
                Next

            End If
            ' Refresh the GraphPane
            sender.Refresh()

            ' Returned after the refresh whenever a pane was found, whether or not a point was
            ' found.
            Return True

        End If

    End Function

#End Region

#Region "Context Menu Handling"

    'context menu for data grid
    Private Sub contextmenu_fullscale_reset_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles contextmenu_fullscale_reset.ItemClicked
        ' The same tab offset as the graph handler applies. With no cell selected nothing is
        ' reset, because the cell's row picks the measurement.
        Dim analyzer_index As Integer = TabControl1.SelectedIndex - 1
        If data_grids.Item(analyzer_index).SelectedCells.Count = 0 Then Return
        Dim measurement_index As Integer = data_grids.Item(analyzer_index).SelectedCells(0).RowIndex
        ' Stays 0 if no dictionary entry maps to the row, so the first measurement's defaults are
        ' restored.
        Dim measure_index As Integer
        For Each item As String In measurement_dicts(analyzer_index).Keys
            If measurement_dicts(analyzer_index).Item(item) = measurement_index Then
                measure_index = g_measure_list.IndexOf(item)
                Exit For
            End If
        Next
        ' Only grid columns 2 and 3 are written, from the per-analyzer default lists indexed by
        ' position in g_measure_list; g_fullscale_min and g_fullscale_max are not changed here.
        data_grids(analyzer_index).Item(2, measurement_index).Value = g_default_fullscale_min(analyzer_index)(measure_index)
        data_grids(analyzer_index).Item(3, measurement_index).Value = g_default_fullscale_max(analyzer_index)(measure_index)
    End Sub

#End Region

#Region "List View and Buttons"


    ' list view control
    Private Sub route_list_view_activation(sender As Object, e As EventArgs)
        'determine what is selected (index)
        Dim index As Integer = TabControl1.SelectedIndex - 1
        Dim selected_item As ListViewItem
        ' Only the first selected item is acted on; with nothing selected the activation is
        ' ignored.
        If list_views.Item(index).SelectedItems.Count > 0 Then
            selected_item = list_views.Item(index).SelectedItems(0)
        Else
            Exit Sub
        End If

        Select Case selected_item.Name
            Case "Measurement Mode"
                ' Toggling is ignored unless record_enabled; measure_mode_activated is recomputed
                ' over all analyzers before toggling, so it tells whether any analyzer was already
                ' measuring.
                If record_enabled Then
                    measure_mode_activated = False
                    For i As Integer = 0 To analyzer_list.Count - 1
                        If analyzer_list(i).measurement_mode = True Then
                            measure_mode_activated = True
                        End If
                    Next
                    ' start_stop_measurement toggles, so both branches call it; when starting, the
                    ' analyzer's image state is set to 1 and the animation refreshed only if no
                    ' analyzer was measuring before, and the graph is then invalidated to repaint.
                    If analyzer_list(index).measurement_mode = True Then
                        start_stop_measurement(index)
                    Else
                        start_stop_measurement(index)
                        If measure_mode_activated = False Then
                            analyzer_list(index).image_state = 1
                            refresh_analyzer_view_animation()
                        End If
                        data_graphs.Item(index).Invalidate()
                    End If
                End If
            Case "Edit"
                MsgBox("Edit")
            Case "Print Data"
                ' Print Data passes the same tab-minus-one analyzer index.
                PrintAnalyzer.mnuPrint_Analyzer(TabControl1.SelectedIndex - 1, analyzer_list)
            Case "Print Screenshot"
                mnuPrintImage_Click(Me)
            Case "Record Note"
                mnuRecordNote_Click(Me, index)
        End Select

    End Sub

#End Region


    ''' <summary>
    ''' Removes the named analyzer from the overview list, the summary grid column and every
    ''' per-analyzer list, clearing nested lists before their entry is removed. The tab page is
    ''' removed only after the loop, so tab position i still matches list entry i - 1 while the loop
    ''' runs; if no tab has that name, the per-analyzer lists stay unchanged.
    ''' </summary>
    Public Sub delete_analyzer(name As String)
        analyzerView.Items.RemoveByKey(name)
        DataGridView1.Columns.Remove(name)
        'find remove index for all other widgets
        For i As Integer = 1 To TabControl1.TabPages.Count - 1
            If TabControl1.TabPages(i).Name = name Then
                'remove all data on views
                data_graphs.RemoveAt(i - 1)
                data_grids.RemoveAt(i - 1)
                data_panes.RemoveAt(i - 1)
                list_views.RemoveAt(i - 1)
                mode_buttons.RemoveAt(i - 1)
                zoom_in_buttons.RemoveAt(i - 1)
                zoom_out_buttons.RemoveAt(i - 1)
                graph_labels.RemoveAt(i - 1)
                measurement_tabcontrols(i - 1).TabPages.Clear()
                measurement_tabcontrols.RemoveAt(i - 1)
                measurement_tabs_graphs(i - 1).Clear()
                measurement_tabs_graphs.RemoveAt(i - 1)
                measurement_tabs_panes(i - 1).Clear()
                measurement_tabs_panes.RemoveAt(i - 1)
                g_fullscale_max(i - 1).Clear()
                g_fullscale_min(i - 1).Clear()
                g_default_fullscale_max(i - 1).Clear()
                g_default_fullscale_min(i - 1).Clear()

                g_fullscale_max.RemoveAt(i - 1)
                g_fullscale_min.RemoveAt(i - 1)
                g_default_fullscale_max.RemoveAt(i - 1)
                g_default_fullscale_min.RemoveAt(i - 1)
            End If
        Next
        TabControl1.TabPages.RemoveByKey(name)


    End Sub

    ''' <summary>
    ''' For each analyzer, optionally assigns a new port from ports, which then needs at least one
    ''' entry per analyzer in the same order. A measuring analyzer is then toggled off and on again,
    ''' so it restarts after any port change; analyzers not measuring only get the new port.
    ''' </summary>
    Public Sub restart_analyzers(change_ports As Boolean, ports As List(Of Integer))
        For i As Integer = 0 To analyzer_list.Count - 1
            If (change_ports = True) And (Not ports Is Nothing) Then
                ircoms(i).PortNumber = ports(i)
            End If
            If analyzer_list(i).measurement_mode = True Then
                start_stop_measurement(i)
                start_stop_measurement(i) 'start them up again
            End If
        Next
    End Sub

End Class
