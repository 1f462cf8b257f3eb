' Lays out the main window's controls in proportion to the form size and keeps the per-analyzer
' graphs in step with each other. On resize, my_resize sizes the summary grid and analyzer view,
' then sizes each analyzer's parallel controls, which all share the same list index i.
' update_scroll_bars turns the global realtime flag off and copies a new horizontal scroll state
' to the normalized and per-measure panes of the analyzers. The summary-cell handler switches to
' the matching analyzer tab and measure tab. All of this relies on TabControl1 page 0 being the
' summary, so analyzer index = outer tab index - 1, and on inner page 0 being the normalized
' graph, so measure index = inner tab index - 1.
Imports ZedGraph
Imports System.Math
Imports System.Collections.Generic

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form

    ' READ THIS ENTIRE HEADER TO UNDERSTAND THE TESTBENCH WORK
    ' the dictionaries stores key value pairs where the key is measure name and value is the index of the DataGridView, PlotList,TabControl2
    ' so say if you want to access DataGridview associated with a measure name you could get it as DataGridview(dict("PI2"))
    ' if you want to access SettingsList associated with a measure name you can get it = SettingsList(dict("PI2"))) and perform operations on it
    ' THE NECESSITY OF THIS DICT is because head of each Tab_Spectra in TabControl2 and MeasurementTestbench in TabControl1 must have the measure_name

    Private Sub MainWindow_Activated(sender As Object, e As EventArgs)
        ' Activation only refreshes the analyzer view animation; no layout is recomputed here.
        refresh_analyzer_view_animation()
    End Sub

    Private Sub MainWindow_Resize(sender As Object, e As EventArgs)
        ' Every resize recomputes the whole layout from the form's current size, so positions are
        ' derived each time rather than stored.
        my_resize()
    End Sub

    Private Sub my_resize()

        ' Sizes chain from the form: TabControl1 is 40 px narrower and 80 px shorter than the
        ' form, and every control below is a fraction of TabControl1, e.g. a 1000x700 form gives a
        ' 960x620 TabControl1.
        TabControl1.Width = Me.Width - 40
        TabControl1.Height = Me.Height - 80
        DataGridView1.Width = TabControl1.Width - 15
        DataGridView1.Height = TabControl1.Height * 0.57 - 10

        lblSummaryTitle.Top = TabControl1.Top - 10
        lblSummaryTitle.Left = TabControl1.Width / 2 - 80

        ' AnalyzerView getting placed
        analyzerView.Top = TabControl1.Height * 0.55 + 50
        ' With the top set just above, the analyzer view sits under the summary grid; for a 620
        ' high TabControl1 that is top 391 and height 279 - 90 = 189.
        analyzerView.Width = TabControl1.Width - 15
        analyzerView.Height = TabControl1.Height * 0.45 - 90

        Dim i As Integer
        ' Bounded by analyzer_list.Count, so every per-analyzer list and dictionary indexed here
        ' must hold at least that many entries, with index i meaning the same analyzer in each.
        For i = 0 To analyzer_list.Count - 1
            ' One * tabControl is getting placed in the TabControl1
            measurement_tabcontrols(i).Width = TabControl1.Width - 10
            measurement_tabcontrols(i).Height = TabControl1.Height * 0.5 - 10
            ' DataGrid and List of buttons is getting place in TabControl2
            data_grids(i).Top = TabControl1.Height * 0.5 - 5
            ' The grid takes the left three quarters of the lower area; the list view sits 5 px
            ' below it across the full width.
            data_grids(i).Width = TabControl1.Width * 0.75
            data_grids(i).Height = TabControl1.Height * 0.38 - 30
            list_views(i).Top = data_grids(i).Top + data_grids(i).Height + 5
            list_views(i).Height = TabControl1.Height * 0.12
            list_views(i).Width = TabControl1.Width - 10
            ' GraphControl is getting placed in TabControl2
            data_graphs(i).Top = measurement_tabcontrols(i).Top
            data_graphs(i).Width = measurement_tabcontrols(i).Width - 10
            data_graphs(i).Height = measurement_tabcontrols(i).Height - 30

            ' Graph Labels are getting placed
            graph_labels(i).Top = data_grids(i).Top
            ' Centres the graph label over the right quarter, offset by 85; with width 960 this is
            ' 720 + 120 - 85 = 755.
            graph_labels(i).Left = (TabControl1.Width * 0.75) + ((TabControl1.Width * 0.25) / 2) - 85
            ' NOrmalized graph Min and Max Labels and text boxes are getting placed
            zoom_in_buttons(i).Top = graph_labels(i).Top + (TabControl1.Height * 0.05)
            ' The side column is stacked in steps of 5% of TabControl1 height below the label;
            ' with height 620 the step is 31, giving offsets 31, 62, 93, 124, 145.7 and 176.7,
            ' rounded when assigned to the Integer Top.
            zoom_out_buttons(i).Top = graph_labels(i).Top + ((TabControl1.Height * 0.05) * 2)
            mode_buttons(i).Top = graph_labels(i).Top + ((TabControl1.Height * 0.05) * 3)
            lbl_normalized_graph_min(i).Top = graph_labels(i).Top + ((TabControl1.Height * 0.05) * 4)
            txt_normalized_graph_min(i).Top = graph_labels(i).Top + ((TabControl1.Height * 0.05) * 4.7)
            txt_normalized_graph_max(i).Top = graph_labels(i).Top + ((TabControl1.Height * 0.05) * 5.7)

            ' All side controls share one left edge 10 px to the right of the grid.
            zoom_in_buttons(i).Left = data_grids(i).Left + data_grids(i).Width + 10
            zoom_out_buttons(i).Left = data_grids(i).Left + data_grids(i).Width + 10
            mode_buttons(i).Left = data_grids(i).Left + data_grids(i).Width + 10
            lbl_normalized_graph_min(i).Left = data_grids(i).Left + data_grids(i).Width + 10
            txt_normalized_graph_min(i).Left = data_grids(i).Left + data_grids(i).Width + 10
            txt_normalized_graph_max(i).Left = data_grids(i).Left + data_grids(i).Width + 10

            ' Width runs from that shared left edge to the graph's right edge;
            ' zoom_in_buttons(i).Left works for every row because all the Lefts were just set
            ' equal.
            zoom_in_buttons(i).Width = data_graphs(i).Right - zoom_in_buttons(i).Left
            zoom_out_buttons(i).Width = data_graphs(i).Right - zoom_in_buttons(i).Left
            mode_buttons(i).Width = data_graphs(i).Right - zoom_in_buttons(i).Left
            lbl_normalized_graph_min(i).Width = data_graphs(i).Right - zoom_in_buttons(i).Left
            txt_normalized_graph_min(i).Width = data_graphs(i).Right - zoom_in_buttons(i).Left
            txt_normalized_graph_max(i).Width = data_graphs(i).Right - zoom_in_buttons(i).Left

            ' Heights are 1/8 of the grid height (1/16 for the label); a grid of 620 * 0.38 - 30 =
            ' 205.6, stored as 206, gives 26 for the buttons and 13 for the label, which the 80x20
            ' minimum set below lifts to 20.
            zoom_in_buttons(i).Height = 0.125 * data_grids(i).Height
            zoom_out_buttons(i).Height = 0.125 * data_grids(i).Height
            mode_buttons(i).Height = 0.125 * data_grids(i).Height
            lbl_normalized_graph_min(i).Height = 0.0625 * data_grids(i).Height
            txt_normalized_graph_min(i).Height = 0.125 * data_grids(i).Height
            txt_normalized_graph_max(i).Height = 0.125 * data_grids(i).Height

            zoom_in_buttons(i).MinimumSize = New Size(80, 20)
            zoom_out_buttons(i).MinimumSize = New Size(80, 20)
            mode_buttons(i).MinimumSize = New Size(80, 20)
            lbl_normalized_graph_min(i).MinimumSize = New Size(80, 20)
            txt_normalized_graph_min(i).MinimumSize = New Size(80, 20)
            txt_normalized_graph_max(i).MinimumSize = New Size(80, 20)
            txt_normalized_graph_max(i).TextAlign = HorizontalAlignment.Center
            txt_normalized_graph_min(i).TextAlign = HorizontalAlignment.Center
            ' The font is replaced only when its size differs from 12, so later resizes stop
            ' allocating new Font objects.
            If txt_normalized_graph_max(i).Font.Size <> 12 Then txt_normalized_graph_max(i).Font = New Font("System", 12)
            If txt_normalized_graph_min(i).Font.Size <> 12 Then txt_normalized_graph_min(i).Font = New Font("System", 12)

            Dim j As Integer = 0
            ' Measures missing from analyzer i's dictionary are skipped; the dictionary value j
            ' indexes measurement_tabs_graphs(i), and each such graph is sized to fill the inner
            ' tab control like the normalized graph.
            For Each item In g_measure_list
                If measurement_dicts(i).ContainsKey(item) Then
                    j = measurement_dicts(i)(item)
                    measurement_tabs_graphs(i)(j).Top = measurement_tabcontrols(i).Top
                    measurement_tabs_graphs(i)(j).Width = measurement_tabcontrols(i).Width - 10
                    measurement_tabs_graphs(i)(j).Height = measurement_tabcontrols(i).Height - 30
                End If
            Next
        Next

    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ' This function updates the scroll bar of both the normalised graph as well the individual grahps
    '   when the zoom through scroll wheel is performed
    ' Same Scroll Bar is used for the both
    Public Sub update_scroll_bars(sender As ZedGraphControl, scrollBar As ScrollBar, oldState As ZoomState, newState As ZoomState)
        ' TabControl1 page 0 is the summary, so the analyzer index is one less than the selected
        ' page.
        Dim selected_tab As Integer = TabControl1.SelectedIndex - 1
        ' Inner page 0 shows the normalized graph; the other inner pages show per-measure native
        ' graphs.
        If measurement_tabcontrols(selected_tab).SelectedIndex = 0 Then
            ' Only scroll-bar moves are synchronised; other zoom state types change nothing, and
            ' realtime stays as it was.
            If newState.Type = ZoomState.StateType.Scroll Then
                ' Any scroll leaves realtime mode for all analyzers, so every mode button is
                ' relabelled to offer switching it back on.
                GlobalConfig.g_is_realtime = False
                For i As Integer = 0 To mode_buttons.Count - 1
                    mode_buttons(i).Text = "Turn Realtime ON"
                    mode_buttons(i).BackColor = Color.White
                    data_panes(i).Title.Text = "Normalized Values : Static"
                    Dim yMin As Double
                    Dim yMax As Double
                    ' The scrolled analyzer's normalized pane already has the new state, so only
                    ' the other analyzers' normalized panes are updated.
                    If i <> selected_tab Then
                        ' ApplyState sets both X and Y scales, so saving and restoring Y min/max
                        ' keeps each pane's own vertical range and shares only the horizontal
                        ' position.
                        yMin = data_panes(i).YAxis.Scale.Min
                        yMax = data_panes(i).YAxis.Scale.Max
                        newState.ApplyState(data_panes(i))
                        data_panes(i).YAxis.Scale.Min = yMin
                        data_panes(i).YAxis.Scale.Max = yMax
                    End If
                    Dim j As Integer = 0
                    ' Every per-measure pane of every analyzer, the scrolled analyzer's included,
                    ' gets the new state, since none of them is on screen in this branch.
                    For Each item In g_measure_list
                        If measurement_dicts(i).ContainsKey(item) Then
                            j = measurement_dicts(i)(item)
                            measurement_tabs_panes(i)(j).Title.Text = "Native Value : Static"
                            yMin = measurement_tabs_panes(i)(j).YAxis.Scale.Min
                            yMax = measurement_tabs_panes(i)(j).YAxis.Scale.Max
                            newState.ApplyState(measurement_tabs_panes(i)(j))
                            measurement_tabs_panes(i)(j).YAxis.Scale.Min = yMin
                            measurement_tabs_panes(i)(j).YAxis.Scale.Max = yMax
                        End If
                    Next
                Next
            End If
        Else
            ' Here the visible, scrolled pane is a measure pane, so the normalized panes of all
            ' analyzers are updated.
            If newState.Type = ZoomState.StateType.Scroll Then
                GlobalConfig.g_is_realtime = False
                For i As Integer = 0 To mode_buttons.Count - 1
                    mode_buttons(i).Text = "Turn Realtime ON"
                    mode_buttons(i).BackColor = Color.White
                    data_panes(i).Title.Text = "Normalized Values : Static"
                    Dim yMin As Double
                    Dim yMax As Double
                    yMin = data_panes(i).YAxis.Scale.Min
                    yMax = data_panes(i).YAxis.Scale.Max
                    newState.ApplyState(data_panes(i))
                    data_panes(i).YAxis.Scale.Min = yMin
                    data_panes(i).YAxis.Scale.Max = yMax
                    Dim j As Integer = 0
                    For Each item In g_measure_list
                        If measurement_dicts(i).ContainsKey(item) Then
                            j = measurement_dicts(i)(item)
                            measurement_tabs_panes(i)(j).Title.Text = "Native Value : Static"
                            ' Here the visible graph is a measure tab, so the scrolled device's
                            ' pane of that measure (dictionary value = inner tab index - 1) is left
                            ' as it is.
                            If i <> selected_tab Or j <> measurement_tabcontrols(i).SelectedIndex - 1 Then
                                ' E.g. with outer page 2 (i = 1) showing inner page 3, pane j = 2
                                ' of analyzer 1 is skipped and every other measure pane is
                                ' updated.
                                yMin = measurement_tabs_panes(i)(j).YAxis.Scale.Min
                                yMax = measurement_tabs_panes(i)(j).YAxis.Scale.Max
                                newState.ApplyState(measurement_tabs_panes(i)(j))
                                measurement_tabs_panes(i)(j).YAxis.Scale.Min = yMin
                                measurement_tabs_panes(i)(j).YAxis.Scale.Max = yMax
                            End If
                        End If
                    Next
                Next
            End If
        End If
    End Sub

    Private Sub doubleclick_summary_tab_cell(sender As Object, e As EventArgs)

        ' Scans column by column for a selected cell; selected cells in column 0 are passed over,
        ' and the first one in columns 1 to TabCount is handled.
        For i As Integer = 0 To DataGridView1.ColumnCount - 1
            For j As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1(i, j).Selected Then
                    ' Summary column i maps to TabControl1 page i and to analyzer index i - 1,
                    ' because column 0 holds the measure name.
                    If i > 0 And i <= TabControl1.TabCount Then
                        TabControl1.SelectedIndex = i
                        ' The measure name is the row's column 0 text before the first "(",
                        ' trimmed, e.g. "PI2 (abc)" gives "PI2".
                        Dim txt As String() = DataGridView1(0, j).Value.ToString().Split("(")
                        If txt.Count >= 1 Then
                            If measurement_dicts(i - 1).ContainsKey(txt(0).Trim) Then
                                ' If the measure is not in that analyzer's dictionary, only the
                                ' outer tab changes.
                                Dim meas_index As Integer = measurement_dicts(i - 1)(txt(0).Trim)
                                ' Inner page 0 is the normalized graph, so the measure's page is
                                ' its dictionary index + 1.
                                measurement_tabcontrols(i - 1).SelectedIndex = meas_index + 1
                            End If
                        End If
                        ' Returns after the first handled cell so that later selected cells cannot
                        ' override the tab choice.
                        Exit Sub
                    End If
                End If
            Next
        Next
    End Sub

End Class
