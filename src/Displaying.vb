' Builds the Windows Forms and ZedGraph controls for each analyzer (`Device`) and for the summary
' list view. `create_a_device_tab` drives the work and fills one analyzer tab in this order: the
' normalized graph with one curve per enabled measurement, then the measurement grid, then one
' graph tab per measurement that got a grid row, then buttons, labels and the command list view.
' `GlobalConfig.g_measure_list`, `g_measure_disp_units`, `g_measure_colors` and
' `Device.the_enabled_measurements` are walked as parallel arrays by measurement index, and
' full-scale limits are picked by analyzer index, then measurement index.
' `setup_a_device_grid_rows` fills `ref.measurement_dicts`, which maps a measurement name to its
' grid row, and the graph-tab loop reads that map, so rows must be built before the graph tabs.
' Most functions return the object they were given so callers can chain or reassign the result.
Imports ZedGraph

Module Displaying


#Region "Display Code"

    ''' <summary>
    ''' Applies the per-grid layout and behaviour settings to every grid in the list and returns the
    ''' same list object.
    ''' </summary>
    Function setup_device_grids_properties(ByRef grids As List(Of DataGridView), ByRef containing_tab_control As TabControl)
        For Each grid As DataGridView In grids

            setup_a_device_grid_properties(grid, containing_tab_control)
        Next
        Return grids
    End Function

    Function setup_a_device_grid_properties(ByRef grid As DataGridView, ByRef containing_tab_control As TabControl)

        grid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize


        ' Layout is proportional to the containing tab control. For an 800x600 control the grid
        ' gets Top = 295, Width = 600 and Height = 162 (600*0.32-30); fractional results are
        ' converted to the Integer properties.
        grid.Top = containing_tab_control.Height * 0.5 - 5
        grid.Width = containing_tab_control.Width * 0.75

        grid.Height = containing_tab_control.Height * 0.32 - 30

        grid.AllowUserToAddRows = False
        grid.AllowUserToDeleteRows = False
        grid.AllowUserToResizeColumns = True
        grid.AllowUserToResizeRows = False
        ' Fill mode shares the grid width among columns by FillWeight, which lets the wider first
        ' column set below take effect.
        grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        ' Mono does not size rows to their cells, and draws no text in a row too low for its font.
        grid.RowTemplate.Height = 28
        grid.RowHeadersVisible = False
        ' Large cell text goes with the fixed 28-pixel row template height set above.
        grid.DefaultCellStyle.Font = New Font("Sans Serif", 12, FontStyle.Regular)
        ' Cell selection lets a single cell be picked, and each row also carries the context menu
        ' attached when rows are built.
        grid.SelectionMode = DataGridViewSelectionMode.CellSelect

        Return grid
    End Function

    Function setup_device_grids_columns(ByRef grids As List(Of DataGridView))
        For Each grid As DataGridView In grids
            setup_a_device_grid_columns(grid)
        Next
        Return grids
    End Function

    ''' <summary>
    ''' Creates the six columns whose positions the rest of the module relies on: 0 is the label, 1
    ''' the cursor value, 2 and 3 the full-scale limits, and 4 and 5 the minimum and maximum.
    ''' </summary>
    Function setup_a_device_grid_columns(ByRef grid As DataGridView)

        'add columns 
        grid.Columns.Add("Measurement", "Measurement")
        ' A FillWeight of 200 against the default 100 of the other columns makes the label column
        ' roughly twice as wide as each of the rest.
        grid.Columns(0).FillWeight = 200
        grid.Columns.Add("CursorValue", "Cursor Value")
        grid.Columns.Add("FullScaleMin", "Full Scale Min")
        grid.Columns.Add("FullScaleMax", "Full Scale Max")
        grid.Columns.Add("Minimum Value", "Minimum Value")
        grid.Columns.Add("Maximum Value", "Maximum Value")
        'format columns
        For Each column As DataGridViewColumn In grid.Columns


            column.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Sorting is disabled because `measurement_dicts` stores row indexes; reordering rows
            ' would leave those indexes pointing at the wrong measurement.
            column.SortMode = DataGridViewColumnSortMode.NotSortable

        Next
        Return grid
    End Function

    ''' <summary>
    ''' Pairs grids with devices by position, so grid n gets the rows of `alist(n)` and analyzer
    ''' index n. `alist` must have at least as many entries as `grids`.
    ''' </summary>
    Function setup_device_grids_rows(ByRef alist As List(Of Device), ByRef grids As List(Of DataGridView), ByRef context_menu As ContextMenuStrip, ByRef ref As MainWindow)

        Dim icounter As Integer = 0

        For Each grid As DataGridView In grids

            ' Assigning to the loop variable changes nothing in the list; the grid is modified in
            ' place and the same object is returned.
            grid = setup_a_device_grid_rows(alist(icounter), grid, context_menu, icounter, ref)

            icounter += 1
        Next
        Return grids
    End Function

    ''' <summary>
    ''' Rebuilds the rows from scratch and adds a row only for enabled measurements, so row numbers
    ''' can differ from measurement numbers. With measurements [A, B, C] and enabled flags [True,
    ''' False, True], A gets row 0 and C gets row 1, and the map becomes {A:0, C:1}.
    ''' </summary>
    Function setup_a_device_grid_rows(ByRef an_analyzer As Device, ByRef a_grid As DataGridView, ByRef context_menu As ContextMenuStrip, analyzer_index As Integer, ByRef ref As MainWindow)

        Dim icounter As Integer = 0
        a_grid.Rows.Clear()
        ' `icounter` is the measurement index shared by the enabled flags, units, colors and
        ' full-scale tables, and it advances even when a measurement is skipped.
        For Each elem As String In GlobalConfig.g_measure_list


            If (an_analyzer.the_enabled_measurements(icounter)) Then


                a_grid.Rows.Add()
                ' The new row is always the last one, so `Rows.Count - 1` addresses it throughout
                ' this block.
                a_grid.Rows(a_grid.Rows.Count - 1).ContextMenuStrip = context_menu

                ' The label combines the name and its display unit, for example "Flow" with unit
                ' "L/min" gives "Flow (L/min)". The label is drawn in the measurement's own curve
                ' color and cannot be edited.
                a_grid.Item(0, a_grid.Rows.Count - 1).Value = elem & " (" & GlobalConfig.g_measure_disp_units(icounter) & ")"
                a_grid.Item(0, a_grid.Rows.Count - 1).Style.ForeColor = GlobalConfig.g_measure_colors(icounter)
                a_grid.Item(0, a_grid.Rows.Count - 1).ReadOnly = True
                ' Full-scale tables are indexed first by analyzer and then by measurement, and the
                ' limits go into columns 2 and 3, which clearing leaves untouched.
                a_grid.Item(2, a_grid.Rows.Count - 1).Value = GlobalConfig.g_fullscale_min.Item(analyzer_index)(icounter)
                a_grid.Item(3, a_grid.Rows.Count - 1).Value = GlobalConfig.g_fullscale_max.Item(analyzer_index)(icounter)

                ' Records which row holds this measurement. This map is not emptied here, so a
                ' rebuild for the same analyzer relies on the caller clearing it first.
                ref.measurement_dicts(analyzer_index).Add(elem, a_grid.Rows.Count - 1)

            End If
            icounter += 1


        Next

        Return a_grid
    End Function

    ''' <summary>
    ''' Adds a hidden vertical marker that other code can find in `GraphObjList` through its
    ''' "cursorLine" tag. It starts at x = 0, and its height is the Y scale range at creation time,
    ''' so a Y range of 0 to 100 gives a height of 100.
    ''' </summary>
    Function add_a_cursorline(ByRef pane As GraphPane)
        Dim line As LineObj = New LineObj(Color.Goldenrod, 0, 0, 0, pane.YAxis.Scale.Max - pane.YAxis.Scale.Min)
        ' Axis scale coordinates place the line in data units, so it moves with the plotted values
        ' instead of with pixels.
        line.Location.CoordinateFrame = CoordType.AxisXYScale
        line.IsVisible = False
        line.Line.Style = System.Drawing.Drawing2D.DashStyle.Solid
        line.Line.Color = Color.Goldenrod
        ' A zero width keeps the line vertical, and drawing it behind everything leaves the curves
        ' on top.
        line.Location.Width = 0
        line.ZOrder = ZOrder.H_BehindAll
        line.Tag = "cursorLine"
        pane.GraphObjList.Add(line)
        Return pane

    End Function


    ''' <summary>
    ''' The Zoom In, Zoom Out and mode buttons share the right quarter of the tab, 30 pixels apart,
    ''' starting at 0.6*height+50. For an 800-wide control each is placed at x = 610 with width 180.
    ''' </summary>
    Function create_a_zoomin_button(ByVal zoomin_image As Image, ByRef containing_tabcontrol As TabControl) As Button
        Dim zoomin_button As New Button
        zoomin_button.Text = "Zoom In"
        zoomin_button.ImageAlign = ContentAlignment.MiddleLeft
        zoomin_button.Image = zoomin_image
        zoomin_button.Location = New Point(containing_tabcontrol.Width * 0.75 + 10, containing_tabcontrol.Height * 0.6 + 50)
        zoomin_button.Width = containing_tabcontrol.Width * 0.25 - 20

        Return zoomin_button
    End Function

    Function create_a_zoomout_button(ByVal zoomout_image As Image, ByRef containing_tabcontrol As TabControl) As Button
        Dim zoomout_button As New Button
        zoomout_button.Text = "Zoom Out"
        zoomout_button.ImageAlign = ContentAlignment.MiddleLeft
        zoomout_button.Image = zoomout_image
        zoomout_button.Location = New Point(containing_tabcontrol.Width * 0.75 + 10, containing_tabcontrol.Height * 0.6 + 80)
        zoomout_button.Width = containing_tabcontrol.Width * 0.25 - 20

        Return zoomout_button
    End Function

    ''' <summary>
    ''' Creates the mode button with its initial caption only; the handler that changes the caption
    ''' or state is not attached here.
    ''' </summary>
    Function create_a_mode_button(ByRef containing_tabcontrol As TabControl) As Button
        Dim mode_button As New Button
        mode_button.Text = "Turn Realtime OFF"
        mode_button.BackColor = Color.LightBlue
        mode_button.Location = New Point(containing_tabcontrol.Width * 0.75 + 10, containing_tabcontrol.Height * 0.6 + 110)
        mode_button.Width = containing_tabcontrol.Width * 0.25 - 20
        Return mode_button
    End Function

    ''' <summary>
    ''' Places the list view 5 pixels below the grid, so the grid must already be sized. With the
    ''' earlier 800x600 example it starts at 295 + 162 + 5 = 462 and is 108 high.
    ''' </summary>
    Function setup_a_device_list_view(ByRef a_list_view As ListView, ByRef small_images As ImageList, ByRef big_images As ImageList, ByRef grid As DataGridView, ByRef containing_tabcontrol As TabControl, analyzer_name As String)

        a_list_view.LargeImageList = big_images
        a_list_view.SmallImageList = small_images
        a_list_view.Top = grid.Top + grid.Height + 5
        a_list_view.Height = containing_tabcontrol.Height * 0.18
        a_list_view.Width = containing_tabcontrol.Width - 10
        a_list_view.Visible = True
        a_list_view.Alignment = ListViewAlignment.Top
        a_list_view.View = View.Tile

        ' Three groups are created, but all four items below go into `Groups(0)`.
        a_list_view.Groups.Add("Commands", "Commands")
        a_list_view.Groups.Add("Available Files", "Available Files")
        a_list_view.Groups.Add("Data", "Data")


        a_list_view.MultiSelect = False
        a_list_view.Cursor = Cursors.Hand
        a_list_view.HoverSelection = True
        a_list_view.HideSelection = True
        a_list_view.ShowItemToolTips = True
        a_list_view.Activation = ItemActivation.OneClick
        a_list_view.HoverSelection = False
        a_list_view.ShowGroups = True
        ' `Items.Add(key, text, image)` gives each item a fixed key while its visible text may
        ' include the analyzer name, so handlers can match on the key. Image numbers index the
        ' supplied image lists.
        a_list_view.Items.Add("Measurement Mode", "Start Measurement Mode", 9)
        a_list_view.Items(a_list_view.Items.Count - 1).ToolTipText = "Click on icon to have the analyzer start sending measurements."
        a_list_view.Items(a_list_view.Items.Count - 1).Group = a_list_view.Groups(0)
        a_list_view.Items(a_list_view.Items.Count - 1).Font = New Font("Sans Serif", 8, FontStyle.Underline)
        a_list_view.Items.Add("Print Screenshot", "Print Screenshot", 7)
        a_list_view.Items(a_list_view.Items.Count - 1).ToolTipText = "Click on icon to print a screenshot of this analyzer."
        a_list_view.Items(a_list_view.Items.Count - 1).Group = a_list_view.Groups(0)
        a_list_view.Items(a_list_view.Items.Count - 1).Font = New Font("Sans Serif", 8, FontStyle.Underline)

        a_list_view.Items.Add("Print Data", "Print " & analyzer_name & " Data", 8)
        a_list_view.Items(a_list_view.Items.Count - 1).ToolTipText = "Click on icon to print analyzer data."
        a_list_view.Items(a_list_view.Items.Count - 1).Group = a_list_view.Groups(0)
        a_list_view.Items(a_list_view.Items.Count - 1).Font = New Font("Sans Serif", 8, FontStyle.Underline)

        a_list_view.Items.Add("Record Note", "Record " & analyzer_name & " Note", 10)
        a_list_view.Items(a_list_view.Items.Count - 1).ToolTipText = "Click on icon to add a note to recorded data."
        a_list_view.Items(a_list_view.Items.Count - 1).Group = a_list_view.Groups(0)
        a_list_view.Items(a_list_view.Items.Count - 1).Font = New Font("Sans Serif", 8, FontStyle.Underline)


        Return a_list_view
    End Function
    ''' <summary>
    ''' Both alarm curves are rolling lists holding at most `g_user_window` points, so the oldest
    ''' points are dropped once the window is full. Their legend labels stay visible.
    ''' </summary>
    Function add_alarm_curves(ByRef pane As GraphPane)

        pane.AddCurve("alarm min", New RollingPointPairList(GlobalConfig.g_user_window), Color.Brown, SymbolType.HDash)
        pane.AddCurve("alarm max", New RollingPointPairList(GlobalConfig.g_user_window), Color.Brown, SymbolType.HDash)
        Return pane

    End Function
    ''' <summary>
    ''' Average, max and min curves share the same rolling window size, and their legend entries are
    ''' hidden.
    ''' </summary>
    Function add_time_base_stat_curves(ByRef pane As GraphPane)

        pane.AddCurve("avg", New RollingPointPairList(GlobalConfig.g_user_window), Color.LimeGreen, SymbolType.VDash)
        pane.CurveList.Item("avg").Label.IsVisible = False
        pane.AddCurve("stat_max", New RollingPointPairList(GlobalConfig.g_user_window), Color.DeepPink, SymbolType.None)
        pane.CurveList.Item("stat_max").Label.IsVisible = False
        pane.AddCurve("stat_min", New RollingPointPairList(GlobalConfig.g_user_window), Color.DarkOrange, SymbolType.None)
        pane.CurveList.Item("stat_min").Label.IsVisible = False

        Return pane

    End Function

    ''' <summary>
    ''' `maxValue` comes in untyped from the full-scale table and is converted when assigned to the
    ''' Y scale maximum. The pane rectangle matches the tab control's position and size minus 10
    ''' pixels.
    ''' </summary>
    Function setup_a_measurement_graph(ByRef pane As GraphPane, ByRef graph As ZedGraph.ZedGraphControl, ByVal width As Integer, ByVal height As Integer, ByVal graph_name As String, ByVal maxValue As Object, ByRef containing_tabcontrol As TabControl)


        pane.Title.Text = "Native Value : Realtime"
        ' The start date is captured once, at setup, and does not change as the graph runs.
        pane.XAxis.Title.Text = "Time" & vbLf & "Start Date: " & Now.Date
        pane.YAxis.Title.Text = graph_name


        pane.Rect = New System.Drawing.Rectangle(containing_tabcontrol.Left, containing_tabcontrol.Top, containing_tabcontrol.Width - 10, containing_tabcontrol.Height - 10)
        graph.Name = graph_name

        ' Only horizontal pan and zoom are allowed. Wheel zoom and mouse-button zoom are off, so
        ' zooming is left to code.
        graph.IsEnableVPan = False
        graph.IsEnableVZoom = False
        graph.IsEnableHPan = True
        graph.IsEnableHZoom = True
        graph.IsAutoScrollRange = True
        graph.ScrollGrace = 0.1

        graph.IsShowHScrollBar = True
        graph.IsEnableSelection = False
        graph.IsEnableWheelZoom = False
        graph.IsZoomOnMouseCenter = True
        pane.YAxis.Scale.Max = maxValue
        graph.ZoomButtons = MouseButtons.None
        graph.Width = width
        graph.Height = height

        pane.XAxis.MajorGrid.IsVisible = True
        pane.XAxis.MinorGrid.IsVisible = True
        ' The scale format is assigned twice; the later "T" (long time pattern) is the one in
        ' effect.
        pane.XAxis.Scale.Format = "000.00"
        pane.XAxis.Type = AxisType.DateAsOrdinal
        pane.XAxis.Scale.Format = "T"
        ' The X range starts at 0 to 20 with fixed steps, but automatic steps are switched back
        ' on, so the step values only matter until ZedGraph recalculates them.
        pane.XAxis.Scale.Min = 0
        pane.XAxis.Scale.Max = 20
        pane.XAxis.Scale.MinorStep = 2
        pane.XAxis.Scale.MajorStep = 20
        pane.XAxis.Scale.MajorStepAuto = True
        pane.XAxis.Scale.MinorStepAuto = True
        pane.XAxis.Scale.MinorUnit = DateUnit.Millisecond
        pane.XAxis.Scale.MajorUnit = DateUnit.Millisecond

        graph.Visible = True
        Return pane

    End Function

    ''' <summary>
    ''' Percent-of-range graph with a fixed Y range of 0 to 100. Its rectangle origin is taken from
    ''' the grid's position as it stands when called, and `create_a_device_tab` calls this before
    ''' the grid is positioned.
    ''' </summary>
    Function setup_a_normalized_graph(ByRef pane As GraphPane, ByRef graph As ZedGraph.ZedGraphControl, ByRef grid As DataGridView, ByRef containing_tabcontrol As TabControl)

        pane.Title.Text = "Normalized Values : Realtime"
        pane.XAxis.Title.Text = "Time" & vbLf & "Start Date: " & Now.Date
        pane.YAxis.Title.Text = "Percent Of Range"


        pane.XAxis.MajorGrid.IsVisible = True
        pane.XAxis.MinorGrid.IsVisible = True
        pane.XAxis.Scale.Format = "000.00"

        pane.Rect = New System.Drawing.Rectangle(grid.Left, grid.Top, containing_tabcontrol.Width - 10, containing_tabcontrol.Height * 0.6 - 10)

        pane.XAxis.Type = AxisType.DateAsOrdinal
        pane.XAxis.Scale.Format = "T"
        pane.XAxis.Scale.Min = 0
        pane.XAxis.Scale.Max = 20
        pane.XAxis.Scale.MinorStep = 2
        pane.XAxis.Scale.MajorStep = 20
        pane.XAxis.Scale.MajorStepAuto = True
        pane.XAxis.Scale.MinorStepAuto = True
        pane.XAxis.Scale.MinorUnit = DateUnit.Millisecond
        pane.XAxis.Scale.MajorUnit = DateUnit.Millisecond
        pane.YAxis.Scale.Min = 0
        pane.YAxis.Scale.Max = 100

        graph.IsEnableVPan = False
        graph.IsEnableVZoom = False
        graph.IsEnableHPan = True
        graph.IsEnableHZoom = True
        graph.IsAutoScrollRange = True
        graph.ScrollGrace = 0.1
        graph.IsShowHScrollBar = True
        graph.IsEnableWheelZoom = False
        graph.IsEnableSelection = False
        graph.ZoomButtons = MouseButtons.None
        graph.IsZoomOnMouseCenter = True
        graph.IsShowPointValues = False
        ' The control is 13 pixels shorter than the pane rectangle. For an 800x600 tab control the
        ' rectangle is 790x350 and the control 790x337.
        graph.Width = pane.Rect.Width
        graph.Height = pane.Rect.Height - 13

        Return pane

    End Function

    ''' <summary>
    ''' Builds one analyzer's whole tab and hands the new controls back through the ByRef
    ''' parameters. It appends one tab control and one list each of panes and graphs per call, so
    ''' the outer lists stay indexed by device in call order.
    ''' </summary>
    Function create_a_device_tab(ByRef pane As GraphPane, ByRef graph As ZedGraph.ZedGraphControl, ByRef grid As DataGridView, ByRef containing_tabcontrol As TabControl, ByRef an_analyzer As Device, ByRef context_menu As ContextMenuStrip, ByRef graph_label As System.Windows.Forms.Label, ByRef measurement_tabcontrols As List(Of TabControl), ByRef measurement_tabpanes As List(Of List(Of GraphPane)), ByRef measurement_tabgraphs As List(Of List(Of ZedGraph.ZedGraphControl)), ByRef list_view As ListView, ByRef zoom_in_button As Button, ByRef zoom_out_button As Button, ByRef mode_button As Button, ByRef small_images As ImageList, ByRef large_images As ImageList, ByRef normalized_control_label As System.Windows.Forms.Label, ByRef normalized_min_text As TextBox, ByRef normalized_max_text As TextBox, ByVal analyzer_index As Integer, ByRef ref As MainWindow)

        ' for each one of these controls we will create a object
        Dim my_graph As New ZedGraph.ZedGraphControl
        Dim my_tab As New TabPage


        'create the normalized value pane
        Dim normalized_tab As New TabPage

        ' `icounter3` walks all measurements for the normalized curves, `icounter2` walks all
        ' measurements for the graph tabs, and `icounter` counts only the graph tabs actually
        ' created.
        Dim icounter As Integer = 0
        Dim icounter2 As Integer
        Dim icounter3 As Integer = 0

        pane = setup_a_normalized_graph(pane, my_graph, grid, containing_tabcontrol)




        For Each elem As String In GlobalConfig.g_measure_list


            ' Only enabled measurements get a normalized curve, named after the measurement so it
            ' can be looked up by that name.
            If an_analyzer.the_enabled_measurements(icounter3) Then

            pane.AddCurve(elem, New RollingPointPairList(GlobalConfig.g_user_window), GlobalConfig.g_measure_colors(icounter3), SymbolType.None)

            End If

            icounter3 += 1

        Next
        ' The "sync" curve is added after the measurement curves and has its label text blanked.
        pane.AddCurve("sync", New RollingPointPairList(GlobalConfig.g_user_window), Color.AliceBlue, SymbolType.None)
        pane.CurveList.Item("sync").Label.Text = ""


        'add a cursorline
        pane = add_a_cursorline(pane)

        ' The pane is attached before `AxisChange` so the scales are computed for the curves just
        ' added.
        my_graph.GraphPane = pane

        my_graph.AxisChange()
        ' The control built here, not the incoming `graph`, is passed back to the caller through
        ' the ByRef parameter.
        graph = my_graph

        'create the data grid
        grid = setup_a_device_grid_properties(grid, containing_tabcontrol)
        ' Rows must exist before the graph-tab loop below, because that loop decides which tabs to
        ' create from the names the row builder adds to `measurement_dicts`.
        grid = setup_a_device_grid_columns(grid)
        grid = setup_a_device_grid_rows(an_analyzer, grid, context_menu, analyzer_index, ref)

        'create a graph label 
        graph_label.Text = "Graph Controls"
        graph_label.TextAlign = ContentAlignment.MiddleCenter
        ' The label sits at 0.6*height+10, above the three buttons at +50, +80 and +110 in the
        ' same column.
        graph_label.Location = New Point(containing_tabcontrol.Width * 0.75 + 10, containing_tabcontrol.Height * 0.6 + 10)
        graph_label.Width = containing_tabcontrol.Width * 0.25 - 20

        'create a an a-tab-control object
        measurement_tabcontrols.Add(New TabControl)
        measurement_tabcontrols.Last.Name = "graph_tab"
        measurement_tabcontrols.Last.Width = containing_tabcontrol.Width - 10
        measurement_tabcontrols.Last.Height = containing_tabcontrol.Height * 0.6

        normalized_tab.Name = "normalized"
        normalized_tab.Text = "Normalized Values"
        normalized_tab.Controls.Add(my_graph)

        ' The normalized graph is always the first inner tab, so measurement tab n is at position
        ' n+1.
        measurement_tabcontrols.Last.TabPages.Add(normalized_tab)


        ' New per-device lists are added here, and `pane n`, `graph n` and `tab n+1` all describe
        ' the same measurement.
        measurement_tabpanes.Add(New List(Of GraphPane))
        measurement_tabgraphs.Add(New List(Of ZedGraph.ZedGraphControl))
        icounter = 0
        icounter2 = 0
        For Each elem As String In GlobalConfig.g_measure_list

            ' Membership in the row map matches the enabled flags, so these tabs cover the same
            ' measurements as the normalized curves.
            If ref.measurement_dicts(analyzer_index).ContainsKey(elem) Then


                'create a TabPage object
                'create a graph object to add the TabPage
                Dim measurement_tab As New TabPage
                measurement_tabgraphs.Last.Add(New ZedGraph.ZedGraphControl)
                measurement_tabpanes.Last.Add(New GraphPane)
                ' `icounter` indexes the new lists and `icounter2` the global tables. With enabled
                ' flags [True, False, True], pane 0 uses measurement 0 and pane 1 uses measurement
                ' 2.
                measurement_tabpanes.Last()(icounter) = setup_a_measurement_graph(measurement_tabpanes.Last()(icounter), measurement_tabgraphs.Last()(icounter), grid.Width, grid.Height, GlobalConfig.g_measure_disp_units(icounter2), GlobalConfig.g_fullscale_max.Item(analyzer_index)(icounter2), containing_tabcontrol)
                ' The measurement curve is added first, ahead of the two alarm curves, the three
                ' stat curves and the cursor line.
                measurement_tabpanes.Last()(icounter).AddCurve(GlobalConfig.g_measure_list(icounter2), New RollingPointPairList(GlobalConfig.g_user_window), GlobalConfig.g_measure_colors(icounter2), SymbolType.None)
                ' The control holds the same pane object, so curves added after this assignment
                ' still appear on it.
                measurement_tabgraphs.Last()(icounter).GraphPane = measurement_tabpanes.Last()(icounter)

                'setup warning curves for the graph

                measurement_tabpanes.Last()(icounter) = add_alarm_curves(measurement_tabpanes.Last()(icounter))

                measurement_tabpanes.Last()(icounter) = add_time_base_stat_curves(measurement_tabpanes.Last()(icounter))

                'add a cursorline
                measurement_tabpanes.Last()(icounter) = add_a_cursorline(measurement_tabpanes.Last()(icounter))

                measurement_tabgraphs.Last()(icounter).AxisChange()
                    measurement_tabgraphs.Last()(icounter).Invalidate()

                    'add the TabPage to the tabcontrol 

                    measurement_tab.Name = GlobalConfig.g_measure_list(icounter2)
                    measurement_tab.Text = GlobalConfig.g_measure_list(icounter2)
                    measurement_tab.Controls.Add(measurement_tabgraphs.Last()(icounter))

                    measurement_tabcontrols.Last.TabPages.Add(measurement_tab)
                    icounter += 1
            End If
            icounter2 += 1
        Next


        ' Buttons are created new and passed back through the ByRef parameters; images 7 and 8
        ' come from the small image list.
        zoom_in_button = create_a_zoomin_button(small_images.Images(7), containing_tabcontrol)
        zoom_out_button = create_a_zoomout_button(small_images.Images(8), containing_tabcontrol)
        mode_button = create_a_mode_button(containing_tabcontrol)

        normalized_control_label.Text = "Normalized Min/Max Values (%):"
        normalized_control_label.TextAlign = ContentAlignment.MiddleCenter

        ' The default 0 and 100 match the normalized graph's fixed Y range.
        normalized_min_text.Text = "0"
        normalized_max_text.Text = "100"

        list_view = setup_a_device_list_view(list_view, small_images, large_images, grid, containing_tabcontrol, an_analyzer.name)

        ' The page is named after the analyzer so it can be found by name when its icon is set
        ' below; two analyzers with the same name would make that lookup ambiguous.
        my_tab.Name = an_analyzer.name
        my_tab.Text = an_analyzer.name
        my_tab.Controls.Add(measurement_tabcontrols.Last)

        my_tab.Controls.Add(grid)
        my_tab.Controls.Add(graph_label)
        my_tab.Controls.Add(zoom_in_button)
        my_tab.Controls.Add(zoom_out_button)
        my_tab.Controls.Add(mode_button)
        my_tab.Controls.Add(list_view)
        my_tab.Controls.Add(normalized_control_label)
        my_tab.Controls.Add(normalized_max_text)
        my_tab.Controls.Add(normalized_min_text)

        containing_tabcontrol.TabPages.Add(my_tab)
        ' `image_state` is used as an index into the containing tab control's image list.
        containing_tabcontrol.TabPages.Item(an_analyzer.name).ImageIndex = an_analyzer.image_state

        Return containing_tabcontrol

    End Function

    ''' <summary>
    ''' Blanks the cursor, minimum and maximum cells in place, since the grid is a reference type
    ''' even though it is passed ByVal. With the six standard columns, columns 1, 4 and 5 are
    ''' cleared.
    ''' </summary>
    Function clear_a_device_grid(ByVal grid As DataGridView)

        ' Clearing starts at column index 1. Column 0 and the full-scale limits in columns 2 and 3
        ' keep their values.
        For col As Integer = 1 To grid.ColumnCount - 1
            If col = 2 Or col = 3 Then Continue For
            For row As Integer = 0 To grid.RowCount - 1
                grid.Item(col, row).Value = ""
            Next
        Next
        Return Nothing

    End Function

    ''' <summary>
    ''' Clears every grid in the list and returns nothing useful.
    ''' </summary>
    Function clear_device_grids(ByVal grids As List(Of DataGridView))

        For Each grid As DataGridView In grids
            clear_a_device_grid(grid)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Expects the list view to have at least three groups already, since items go only into
    ''' `Groups(1)` and `Groups(2)` and this function creates no groups. The three
    ''' analyzer-management items go in the first of these and the data and print items in the
    ''' second.
    ''' </summary>
    Function setup_a_summary_list_view(ByVal analyzerView As ListView)

        analyzerView.Items.Add("Add An Analyzer", "Add An Analyzer", 3)
        analyzerView.Items(analyzerView.Items.Count - 1).ToolTipText = "Click on icon to add a new analyzer."
        analyzerView.Items(analyzerView.Items.Count - 1).Group = analyzerView.Groups(1)
        analyzerView.Items(analyzerView.Items.Count - 1).Font = New Font("Sans Serif", 8, FontStyle.Underline)

        analyzerView.Items.Add("Edit An Analyzer", "Edit An Analyzer", 4)
        analyzerView.Items(analyzerView.Items.Count - 1).ToolTipText = "Click on icon to edit an analyzer."
        analyzerView.Items(analyzerView.Items.Count - 1).Group = analyzerView.Groups(1)
        analyzerView.Items(analyzerView.Items.Count - 1).Font = New Font("Sans Serif", 8, FontStyle.Underline)

        analyzerView.Items.Add("Remove An Analyzer", "Remove An Analyzer", 5)
        analyzerView.Items(analyzerView.Items.Count - 1).ToolTipText = "Click on icon to remove an analyzer."
        analyzerView.Items(analyzerView.Items.Count - 1).Group = analyzerView.Groups(1)
        analyzerView.Items(analyzerView.Items.Count - 1).Font = New Font("Sans Serif", 8, FontStyle.Underline)

        analyzerView.Items.Add("Record Analyzers' Data", "Record Analyzers' Data", 10)
        analyzerView.Items(analyzerView.Items.Count - 1).ToolTipText = "Click on icon to save analyzer output."
        analyzerView.Items(analyzerView.Items.Count - 1).Group = analyzerView.Groups(2)
        analyzerView.Items(analyzerView.Items.Count - 1).Font = New Font("Sans Serif", 8, FontStyle.Underline)

 
        analyzerView.Items.Add("Playback Data", "Playback Data", 13)
        analyzerView.Items(analyzerView.Items.Count - 1).ToolTipText = "Click on icon to play data from a file."
        analyzerView.Items(analyzerView.Items.Count - 1).Group = analyzerView.Groups(2)
        analyzerView.Items(analyzerView.Items.Count - 1).Font = New Font("Sans Serif", 8, FontStyle.Underline)

        analyzerView.Items.Add("Print Analyzers' Data", "Print Analyzers' Data", 8)
        analyzerView.Items(analyzerView.Items.Count - 1).ToolTipText = "Click on icon to print analyzer data."
        analyzerView.Items(analyzerView.Items.Count - 1).Group = analyzerView.Groups(2)
        analyzerView.Items(analyzerView.Items.Count - 1).Font = New Font("Sans Serif", 8, FontStyle.Underline)

        analyzerView.Items.Add("Print Summary Screenshot", "Print Summary Screenshot", 7)
        analyzerView.Items(analyzerView.Items.Count - 1).ToolTipText = "Click on icon to print a screenshot of the summary page."
        analyzerView.Items(analyzerView.Items.Count - 1).Group = analyzerView.Groups(2)
        analyzerView.Items(analyzerView.Items.Count - 1).Font = New Font("Sans Serif", 8, FontStyle.Underline)

        analyzerView.Items.Add("Clear All Graphs", "Clear All Graphs", 15)
        analyzerView.Items(analyzerView.Items.Count - 1).ToolTipText = "Click on icon to clear all graphs."
        analyzerView.Items(analyzerView.Items.Count - 1).Group = analyzerView.Groups(2)
        analyzerView.Items(analyzerView.Items.Count - 1).Font = New Font("Sans Serif", 8, FontStyle.Underline)

        Return analyzerView
    End Function

#End Region

End Module
