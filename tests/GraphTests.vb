Imports InfraView
Imports ZedGraph

''' <summary>
''' The device tabs' graphs and grids. Readings go in through display_data, where the serial
''' receive path hands them on.
''' </summary>
Public Class GraphTests

    ''' <summary>
    ''' Each array in readings is one reading with its values in measurement order. It is handed to
    ''' display_data with the device index and 0. measurement_mode is set first, as it is while a
    ''' device measures.
    ''' </summary>
    Friend Shared Sub Feed(ByVal w As MainWindow, ByVal device As Integer, ParamArray readings()() As Single)
        w.analyzer_list(device).measurement_mode = True
        For Each values In readings
            w.display_data(values, device, 0)
        Next
    End Sub

    ''' <summary>
    ''' One analyzer reading with HC set to value and the other five fixed: CO 0.5, CO2 14, O2 1,
    ''' RPM 800 and pressure 0.
    ''' </summary>
    Private Shared Function HC(ByVal value As Single) As Single()
        Return {value, 0.5F, 14, 1, 800, 0}
    End Function

    <Fact>
    Public Sub ZoomInHalvesAndZoomOutRestoresEveryTimeRange()
        Ui.Run(Sub()
                   Dim w = FreshMainWindow()
                   ' Tab index is device + 1, so index 1 shows device 0.
                   w.TabControl1.SelectedIndex = 1
                   Dim range = Function(p As GraphPane) p.XAxis.Scale.Max - p.XAxis.Scale.Min
                   ' Every time range starts 20 wide. Device 0's zoom-in button narrows both
                   ' devices' normalized panes and their measurement panes to 10.
                   Assert.Equal(20.0, range(w.data_panes(1)))
                   w.zoom_in_buttons(0).PerformClick()
                   Assert.Equal(10.0, range(w.data_panes(0)), 6)
                   Assert.Equal(10.0, range(w.data_panes(1)), 6)
                   Assert.Equal(10.0, range(w.measurement_tabs_panes(1)(0)), 6)
                   w.zoom_out_buttons(0).PerformClick()
                   Assert.Equal(20.0, range(w.data_panes(1)), 6)
               End Sub)
    End Sub

    <Fact>
    Public Sub StaticModeShowsThePointUnderTheCursor()
        Ui.Run(Sub()
                   Dim w = FreshMainWindow()
                   w.TabControl1.SelectedIndex = 1
                   Feed(w, 0, HC(100), HC(200), HC(300))
                   ' Static mode switches for both devices at once, since device 1's button text
                   ' changes too.
                   w.mode_buttons(0).PerformClick()
                   Assert.Equal("Turn Realtime ON", w.mode_buttons(1).Text)
                   ' Index 1 of a device's measurement tab control shows its first measurement's
                   ' graph.
                   w.measurement_tabcontrols(0).SelectedIndex = 1
                   Dim graph = w.measurement_tabs_graphs(0)(0)
                   ' AxisChange and Refresh bring the scales and pane layout up to date, so
                   ' GeneralTransform gives the pixel the handler will map back.
                   graph.AxisChange()
                   graph.Refresh()
                   ' The second point sits at ordinal 2; it was read in the afternoon.
                   Dim afternoon = New Date(2024, 1, 1, 14, 30, 0).ToOADate()
                   w.measurement_tabs_panes(0)(0).CurveList(0).Points(1).X = afternoon
                   Dim pixel = graph.GraphPane.GeneralTransform(New PointF(2, 150), CoordType.AxisXYScale)
                   ' The handler returns True here. The point's value, 200, goes to the reading
                   ' column, and its X, set above to a time, goes into the title.
                   Assert.True(w.ZedGraphControl1_MouseMoveEvent_Measurement_Graphs(graph, New MouseEventArgs(MouseButtons.None, 0, CInt(pixel.X), CInt(pixel.Y), 0)))
                   Assert.Equal("200", w.data_grids(0)(1, 0).Value)
                   Assert.StartsWith("Native Values: Static (", graph.GraphPane.Title.Text)
                   Assert.EndsWith(" 14:30:00)", graph.GraphPane.Title.Text)
                   ' On the barometer's normalized graph the pressure goes to its summary row.
                   w.TabControl1.SelectedIndex = 2
                   Application.DoEvents()
                   ' These three barometer readings carry only the sixth value, pressure: 755, 765
                   ' and 775.
                   Feed(w, 1, {0, 0, 0, 0, 0, 755}, {0, 0, 0, 0, 0, 765}, {0, 0, 0, 0, 0, 775})
                   w.measurement_tabs_panes(1)(0).CurveList(0).Points(1).X = afternoon
                   graph = w.data_graphs(1)
                   graph.AxisChange()
                   graph.Refresh()
                   ' At x 2 the cursor picks the second reading, 765, from the normalized graph.
                   pixel = graph.GraphPane.GeneralTransform(New PointF(2, 50), CoordType.AxisXYScale)
                   GetType(MainWindow).GetMethod("ZedGraphControl1_MouseMoveEvent", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(w, {graph, New MouseEventArgs(MouseButtons.None, 0, CInt(pixel.X), CInt(pixel.Y), 0)})
                   Assert.Equal("765.00", w.DataGridView1(2, w.summary_dict("Pressure")).Value)
                   Assert.EndsWith(" 14:30:00)", graph.GraphPane.Title.Text)
                   ' Pressure is written in column 2, and the cell of row 0 in that column stays
                   ' empty.
                   Assert.Null(w.DataGridView1(2, 0).Value)
               End Sub)
    End Sub

    <Fact>
    Public Sub ScrollingAMeasureGraphScrollsTheMeasureGraphsShownOnOtherTabs()
        Ui.Run(Sub()
                   Dim w = FreshMainWindow()
                   w.TabControl1.SelectedIndex = 1
                   w.measurement_tabcontrols(0).SelectedIndex = 1
                   w.measurement_tabcontrols(1).SelectedIndex = 1
                   ' Both devices show their first measurement's tab, and device 0's pane is moved
                   ' 5 units along X by hand.
                   Dim pane = w.measurement_tabs_panes(0)(0)
                   pane.XAxis.Scale.Min += 5
                   pane.XAxis.Scale.Max += 5
                   ' update_scroll_bars is called with a Scroll zoom state, as after a scroll. It
                   ' gives device 1's shown measurement pane the same X maximum.
                   w.update_scroll_bars(w.measurement_tabs_graphs(0)(0), Nothing, Nothing, New ZoomState(pane, ZoomState.StateType.Scroll))
                   Assert.Equal(pane.XAxis.Scale.Max, w.measurement_tabs_panes(1)(0).XAxis.Scale.Max)
               End Sub)
    End Sub

    <Fact>
    Public Sub NormalizedMinimumAboveMaximumIsRefused()
        Ui.Run(Sub()
                   Dim w = FreshMainWindow()
                   w.TabControl1.SelectedIndex = 1
                   w.txt_normalized_graph_min(0).Text = "60"
                   w.txt_normalized_graph_max(0).Text = "50"
                   ' A minimum of 60 against a maximum of 50 is refused with a red message on the
                   ' status strip.
                   Assert.Equal("The maximum value must be greater than the minimum.", w.StatusStrip1.Items(0).Text)
                   Assert.Equal(Color.Red, w.StatusStrip1.Items(0).ForeColor)
                   w.txt_normalized_graph_max(0).Text = "80"
                   ' A valid maximum clears the message.
                   Assert.Equal("", w.StatusStrip1.Items(0).Text)
                   ' Every device's normalized graph takes the same range.
                   Assert.Equal("80", w.txt_normalized_graph_max(1).Text)
                   ' Device 1's normalized pane takes 60..80 on Y, though only device 0's boxes
                   ' were edited.
                   Assert.Equal(60.0, w.data_panes(1).YAxis.Scale.Min)
                   Assert.Equal(80.0, w.data_panes(1).YAxis.Scale.Max)
               End Sub)
    End Sub

    <Fact>
    Public Sub FullscaleEditRescalesAndTheResetMenuRestoresIt()
        Ui.Run(Sub()
                   Dim w = FreshMainWindow()
                   w.TabControl1.SelectedIndex = 2
                   Feed(w, 1, {0, 0, 0, 0, 0, 760})
                   Dim normalized = w.data_panes(1).CurveList(0).Points
                   ' Pressure 760 normalizes to 80 with the default full scale, which fits (760 −
                   ' 600) / (800 − 600) × 100.
                   Assert.Equal(80.0, normalized(0).Y, 3)
                   ' The barometer's one row is Pressure, the sixth measurement.
                   w.data_grids(1)(3, 0).Value = "900"
                   ' Column 3 holds the full-scale maximum. Editing it stores 900 for device 1,
                   ' measurement 5, and the point rescales to (760 − 600) / (900 − 600) × 100 ≈
                   ' 53.33.
                   Assert.Equal(900.0, CDbl(g_fullscale_max(1)(5)))
                   Assert.Equal(160 / 300 * 100, normalized(0).Y, 3)
                   ' The reset item acts on the grid's current cell, so that cell is made current
                   ' before the click is raised through ToolStrip's protected OnItemClicked.
                   w.data_grids(1).CurrentCell = w.data_grids(1)(3, 0)
                   GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(w.contextmenu_fullscale_reset, {New ToolStripItemClickedEventArgs(w.contextmenu_fullscale_reset.Items(0))})
                   ' Reset restores 800, and the point returns to 80.
                   Assert.Equal(800.0, CDbl(w.data_grids(1)(3, 0).Value))
                   Assert.Equal(80.0, normalized(0).Y, 3)
               End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickOnASummaryCellOpensThatMeasurementsTab()
        Ui.Run(Sub()
                   Dim w = FreshMainWindow()
                   ' The current cell is the Pressure row's column 2. The double click goes
                   ' through Control's protected OnDoubleClick.
                   w.DataGridView1.CurrentCell = w.DataGridView1(2, w.summary_dict("Pressure"))
                   GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(w.DataGridView1, {EventArgs.Empty})
                   ' It selects device 1's tab and, within it, tab 1, the pressure graph.
                   Assert.Equal(2, w.TabControl1.SelectedIndex)
                   Assert.Equal(1, w.measurement_tabcontrols(1).SelectedIndex)
               End Sub)
    End Sub

    <Fact>
    Public Sub ClearAllGraphsEmptiesTheCurvesAndKeepsTheCursors()
        Ui.Run(Sub()
                   Dim w = FreshMainWindow()
                   Feed(w, 0, HC(100), HC(200))
                   Assert.Equal(2, w.data_panes(0).CurveList(0).Points.Count)
                   ' Clear All Graphs empties the curves but keeps the cursorLine object on the
                   ' measurement panes.
                   Ui.Click(w.analyzerView, "Clear All Graphs")
                   Assert.Equal(0, w.data_panes(0).CurveList(0).Points.Count)
                   Assert.NotNull(w.measurement_tabs_panes(0)(0).GraphObjList("cursorLine"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ClearingAGridEmptiesTheReadingsAndKeepsTheFullScaleLimits()
        Ui.Run(Sub()
                   Dim w = FreshMainWindow()
                   Feed(w, 0, HC(100))
                   Displaying.clear_a_device_grid(w.data_grids(0))
                   ' Clearing empties the reading cells, such as columns 1 and 5, yet leaves
                   ' column 3 at the stored full-scale maximum.
                   Assert.Equal("", w.data_grids(0)(1, 0).Value)
                   Assert.Equal("", w.data_grids(0)(5, 0).Value)
                   Assert.Equal(CDbl(g_fullscale_max(0)(0)), CDbl(w.data_grids(0)(3, 0).Value))
               End Sub)
    End Sub

    <Fact>
    Public Sub AlarmMaximumTurnsTheCellsRedAndBack()
        Ui.Run(Sub()
                   Dim w = FreshMainWindow()
                   ' An HC of 1300 turns the HC cell red in the device grid and the summary, and
                   ' sets the Analyzer tab to image 2. A later 100 turns the device cell back to
                   ' black and the image back to 0.
                   Feed(w, 0, HC(1300))
                   Assert.Equal(Color.Red, w.data_grids(0)(1, 0).Style.ForeColor)
                   Assert.Equal(Color.Red, w.DataGridView1(1, 0).Style.ForeColor)
                   Assert.Equal(2, w.TabControl1.TabPages("Analyzer").ImageIndex)
                   Feed(w, 0, HC(100))
                   Assert.Equal(Color.Black, w.data_grids(0)(1, 0).Style.ForeColor)
                   Assert.Equal(0, w.TabControl1.TabPages("Analyzer").ImageIndex)
               End Sub)
    End Sub

    <Fact>
    Public Sub StatisticsGiveMeanMinimumAndMaximumOfTheEarlierReadings()
        Ui.Run(Sub()
                   ' The ini callback turns statistics on before the window is built, which adds
                   ' the statistics columns and the avg curve.
                   Dim w = FreshMainWindow(Sub(ini) ini.WriteString("Statistics", "enabled", "yes"))
                   Assert.True(w.data_grids(0).Columns.Contains("Statistical Max"))
                   Assert.True(w.measurement_tabs_panes(0)(0).CurveList("avg").IsVisible)
                   Feed(w, 0, HC(100), HC(200), HC(300))
                   ' The statistics cover the readings before the newest. After 100, 200 and 300
                   ' they give mean 150, max 200 and min 100, and the summary shows "newest /
                   ' mean" as "300 / 150".
                   Assert.Equal("150", w.data_grids(0)("Avg", 0).Value)
                   Assert.Equal("200", w.data_grids(0)("Statistical Max", 0).Value)
                   Assert.Equal("100", w.data_grids(0)("Statistical Min", 0).Value)
                   Assert.Equal("300 / 150", w.DataGridView1(1, 0).Value)
                   ' The cursor in static mode reads the statistics of its point into their columns.
                   Feed(w, 0, HC(400))
                   w.TabControl1.SelectedIndex = 1
                   w.mode_buttons(0).PerformClick()
                   w.measurement_tabcontrols(0).SelectedIndex = 1
                   Dim graph = w.measurement_tabs_graphs(0)(0)
                   graph.AxisChange()
                   graph.Refresh()
                   ' x 3 is the third point, 300. Its row then shows that value and the statistics
                   ' of the readings before it, 100 and 200.
                   Dim pixel = graph.GraphPane.GeneralTransform(New PointF(3, 150), CoordType.AxisXYScale)
                   w.ZedGraphControl1_MouseMoveEvent_Measurement_Graphs(graph, New MouseEventArgs(MouseButtons.None, 0, CInt(pixel.X), CInt(pixel.Y), 0))
                   Assert.Equal("300", w.data_grids(0)(1, 0).Value)
                   Assert.Equal("200", w.data_grids(0)("Statistical Max", 0).Value)
                   Assert.Equal("100", w.data_grids(0)("Statistical Min", 0).Value)
               End Sub)
    End Sub

End Class
