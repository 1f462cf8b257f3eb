Imports System.IO

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>The settings file, shipped beside the program.</summary>
    Public Shared ReadOnly Property settings_path As String
        Get
            ' The settings file is found in the program's own folder, not the current working
            ' directory, so a shortcut with a different start folder still loads the same file.
            Return Path.Combine(My.Application.Info.DirectoryPath, "InfraView.ini")
        End Get
    End Property

    ''' <summary>
    ''' Builds the window from the settings file: the summary tab and one tab per device. No
    ''' device port is opened here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' Every per-device list starts empty and must exist before the loader runs, because Load
        ' is handed analyzer_list and this form.
        analyzer_list = New List(Of Device)
        ircoms = New List(Of IRComm)
        playback_files_open = New List(Of Boolean)
        data_grids = New List(Of DataGridView)
        data_graphs = New List(Of ZedGraph.ZedGraphControl)
        data_panes = New List(Of ZedGraph.GraphPane)
        list_views = New List(Of ListView)
        lbl_normalized_graph_min = New List(Of System.Windows.Forms.Label)
        txt_normalized_graph_min = New List(Of TextBox)
        txt_normalized_graph_max = New List(Of TextBox)
        txt_record_notes = New List(Of TextBox)
        zoom_in_buttons = New List(Of Button)
        zoom_out_buttons = New List(Of Button)
        mode_buttons = New List(Of Button)
        graph_labels = New List(Of System.Windows.Forms.Label)
        measurement_dicts = New List(Of Dictionary(Of String, Integer))
        measurement_tabcontrols = New List(Of TabControl)
        measurement_tabs_panes = New List(Of List(Of ZedGraph.GraphPane))
        measurement_tabs_graphs = New List(Of List(Of ZedGraph.ZedGraphControl))
        summary_dict = New Dictionary(Of String, Integer)

        Dim loader As New INILoader(settings_path)
        loader.Load(analyzer_list, Me, True, True)
        ' my_ini is read only after Load returns, so it holds whatever ini the loader ended with.
        my_ini = loader.ini

        ' Both flags are set after Load, so they override any value given to them during loading.
        record_enabled = True
        playback_enabled = True

        ' Each handler is attached once per window, after the settings have been loaded.
        AddHandler Me.Load, AddressOf MainWindow_Load
        AddHandler Me.Activated, AddressOf MainWindow_Activated
        AddHandler Me.Resize, AddressOf MainWindow_Resize
        AddHandler barometer_timer.Tick, AddressOf barometer_timer_Tick
    End Sub

End Class
