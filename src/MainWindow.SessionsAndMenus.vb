Option Strict Off
Option Explicit On

Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Threading.Thread

Imports System.Math
Imports System.Data.SQLite

Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

Imports ZedGraph


Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form

    ' Configures the application 
    Private Sub configure_application()
        config_app.ShowDialog()
    End Sub
    Private Sub show_about()
        AboutBox.Show()
    End Sub

    Private Sub tmrPlayback_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrPlayback.Tick
        ' The timer is stopped while files are processed so a slow tick cannot overlap the next
        ' one, and it is restarted below only while playback is still True.
        tmrPlayback.Enabled = False
        ' The first open file overwrites the plotted points and later files add to them, since
        ' firstfile is cleared after the first file processed.
        firstfile = True ' start by writing over plotting points

        For j As Integer = 0 To analyzer_list.Count - 1
            If playback_files_open(j) Then
                process_Data(j)
                firstfile = False
            End If
        Next j

        'what is our delay time is it ok?
        If (delaytime < 0) Then tmrPlayback.Interval = 1000 _
        Else If (delaytime * 1000 > 1.0) Then tmrPlayback.Interval = CInt(delaytime * 1000)

        ' A negative delaytime gives 1000 ms. Otherwise the interval changes only above 1 ms; for
        ' example 0.25 s gives 250 ms, and anything smaller keeps the previous interval.
        If (playback) Then ' enable the playback timer was just turned but could still be running
            ' DateDiff counts whole seconds, so the decimal is always .0; for example 1234 shows
            ' as "1,234.0".
            Status_Line = "Playback Time " + Format(DateDiff(DateInterval.Second, playbackStarttime, Now), "#,##0.0") & " seconds"
            StatusStrip1.Items(0).Text = "Status: " + Status_Line
            tmrPlayback.Enabled = True ' drives the playback engine
        End If
    End Sub

    Private Function start_record_session() As Boolean
        'sets up the data file if there is data to be written
        Dim i As Integer
        Dim dataline As String
        Dim header_failed As Boolean = False

        ' For now use the MyDocuments folder. For users that have limited access I'd suggest using IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location)
        ' or VB's Application.StartupPath
        Directory.SetCurrentDirectory(My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        ' Create the InfraView directory if it does not exist.
        If Not Directory.Exists("InfraView") Then Directory.CreateDirectory("InfraView")

        ' set the current directory.
        Directory.SetCurrentDirectory("InfraView")
        ' The folder name is month_day_year_at_hour_minute_second without zero padding. Two
        ' sessions started in the same second share a folder, and their headers are appended to
        ' the same files.
        data_path = Today.Month.ToString + "_" + Today.Day.ToString + "_" + Today.Year.ToString _
        + "_at_" + Now.Hour.ToString + "_" + Now.Minute.ToString + "_" + Now.Second.ToString

        Directory.CreateDirectory(data_path)
        ' This changes the process-wide current directory, so the bare file names written below
        ' land in the session folder.
        Directory.SetCurrentDirectory(data_path) ' change to data path
        'set up the file(s)
        For j As Integer = 0 To analyzer_list.Count - 1
            ' write the csv header
            Try
                ' The header row is "Elapsed Time","Timestamp", then each measurement name quoted
                ' and followed by a comma, then "Notes" and CRLF. For CO2 and CO it is "Elapsed
                ' Time","Timestamp","CO2","CO","Notes".
                dataline = Chr(34) + "Elapsed Time" + Chr(34) + ","
                dataline = dataline + Chr(34) + _
                "Timestamp" + Chr(34) + ","
                For i = 0 To g_measure_list.Count - 1
                    If (i <> g_measure_list.Count - 1) Then dataline = dataline + Chr(34) + _
                    g_measure_list(i) + Chr(34) + "," _
                     Else dataline = dataline + Chr(34) + g_measure_list(i) + Chr(34) + ","
                Next i
                dataline = dataline + Chr(34) + "Notes" + Chr(34) + vbCrLf
                ' The file is opened for append and named after the analyzer. After a failure the
                ' other analyzers still get their headers, but the session does not start.
                My.Computer.FileSystem.WriteAllText(analyzer_list.Item(j).name + ".csv", dataline, True)
            Catch ex As Exception
                StatusStrip1.Items(0).Text = "Status: " + ex.Message
                header_failed = True
            End Try


        Next j
        If header_failed Then Return False

        Status_Line = "Recording"
        StatusStrip1.Items(0).Text = "Status: " + Status_Line
        startRecord = DateTime.Now()
        Num_raw_data = 0
        record_session_open = True
        Return True
    End Function
    Private Function stop_record_session() As Boolean
        Dim j As Integer
        ' stop saving
        For j = 0 To analyzer_list.Count - 1
            ' Legacy file numbers start at 2: analyzer j uses file number j + 2. Any code that
            ' opens these files must use the same numbering.
            FileClose(j + 2)
        Next j
        record_session_open = False
        Status_Line = ""
        StatusStrip1.Items(0).Text = "Status: " + Status_Line

        Return True
    End Function
    ''' <summary>
    ''' Asks for a recorded session folder and opens each analyzer's file of it, past its header
    ''' line, as file number index + 2. Returns False, starting nothing, when the user cancels or
    ''' no analyzer's file is in the folder.
    ''' </summary>
    Private Function start_playback_session() As Boolean
        Dim recordings As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "InfraView")
        If Directory.Exists(recordings) Then FolderBrowserDialog1.SelectedPath = recordings
        If FolderBrowserDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return False

        Dim earliest As Date = Date.MaxValue
        playback_files_open.Clear()
        For j As Integer = 0 To analyzer_list.Count - 1
            Dim file_name As String = Path.Combine(FolderBrowserDialog1.SelectedPath, analyzer_list(j).name + ".csv")
            playback_files_open.Add(File.Exists(file_name))
            If playback_files_open(j) Then
                ' The first row's timestamp starts the playback clock.
                Dim first_row() As String = (File.ReadLines(file_name).Skip(1).FirstOrDefault() & "").Split(","c)
                Dim first_time As Date
                If first_row.Length > 1 AndAlso Date.TryParse(first_row(1).Trim(Chr(34)), first_time) Then
                    If first_time < earliest Then earliest = first_time
                End If
                FileOpen(j + 2, file_name, OpenMode.Input)
                LineInput(j + 2)
            End If
        Next j
        If Not playback_files_open.Contains(True) Then Return False

        earliest_playback_time = New XDate(If(earliest = Date.MaxValue, Now, earliest))
        delaytime = 0
        playback = True
        playbackStarttime = Now
        tmrPlayback.Interval = 1000
        tmrPlayback.Enabled = True
        Return True
    End Function
    Private Function stop_playback_session() As Boolean
        Dim i As Integer
        ' playback is cleared before the timer stops so a tick already running does not turn the
        ' timer back on.
        playback = False
        tmrPlayback.Enabled = False
        For i = 0 To analyzer_list.Count - 1
            FileClose(i + 2)
        Next i
        Return True
    End Function

    Private Sub handler_print_tool_strip(ByVal eventSender As Object, ByVal eventsargs As EventArgs) Handles PrintToolStripMenuItem.Click
        PrintAnalyzer.mnuPrint_Click(eventSender, eventsargs, analyzer_list)
    End Sub
    Public Sub mnuPrintImage_Click(ByVal the_form As Form)
        Dim the_printer_name As String
        Dim dialog_result As DialogResult = frmCustomer.PrintDialog1.ShowDialog()
        If (dialog_result = Windows.Forms.DialogResult.OK) _
        Or (dialog_result = Windows.Forms.DialogResult.Yes) Then

            For i = 0 To Printers.Count - 1
                If Printers(i).DeviceName = frmCustomer.PrintDialog1.PrinterSettings.PrinterName Then
                    the_printer_name = Printers(i).DeviceName
                    ' Setting i to the count ends the search after the first match. If no name
                    ' matches, PrintForm1 keeps its previous printer.
                    i = Printers.Count
                    PrintForm1.PrinterSettings.PrinterName = the_printer_name
                End If
            Next i

            ' Top level window okay.
            the_form.BringToFront()
            the_form.Refresh()
            'set the form 
            PrintForm1.Form = the_form
            PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = True

            the_form.BringToFront()
            PrintForm1.Print()
        End If

    End Sub
    ' Add a note of the measurment notes boxe
    Public Sub mnuRecordNote_Click(ByVal the_form As Form, ByVal i As Integer)
        RecordNote.txtTabnumber.Text = i.ToString
        RecordNote.Show()
    End Sub
    ' update the right hand labels
    Public Sub update_yaxis_label(ByVal new_label As String, ByVal measurement_index As Integer)
        For each_analyzer As Integer = 0 To analyzer_list.Count - 1
            For Each gas_name As String In g_measure_list
                ' Only gases that this analyzer has a pane for are relabelled; measurement_dicts
                ' maps a gas name to that pane's index.
                If gas_name = g_measure_list(measurement_index) AndAlso measurement_dicts(each_analyzer).ContainsKey(gas_name) Then
                    Dim the_gas_index As Integer = measurement_dicts(each_analyzer).Item(gas_name)
                    measurement_tabs_panes(each_analyzer)(the_gas_index).YAxis.Title.Text = new_label
                    measurement_tabs_graphs(each_analyzer)(the_gas_index).Invalidate()
                End If
            Next gas_name
        Next each_analyzer
    End Sub
    Public Sub clear_graphs()
        'clear graphs
        For j As Integer = 0 To analyzer_list.Count - 1
            For i As Integer = 0 To data_panes(j).CurveList.Count - 1
                data_panes(j).CurveList(i).Clear()
            Next i

            ' clear cursors too
            For Each the_pane As GraphPane In measurement_tabs_panes(j)
                ' Clearing GraphObjList also removes the cursor line, so one is added back to each
                ' pane. Assigning to the loop variable does not replace the pane in the list.
                the_pane.GraphObjList.Clear()
                the_pane = add_a_cursorline(the_pane)
            Next the_pane

        Next j
    End Sub


    Private Sub MainWindow_Load(sender As Object, e As EventArgs)
        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub


    Public Sub add_device(ByVal name As String, ByVal port As Integer, ByVal barometer As Boolean)

        Dim the_device_index As Integer
        Dim fullscale_maxes As List(Of String)
        Dim fullscale_mins As List(Of String)

        ' udpate the val pointers
        the_device_index = analyzer_list.Count

        fullscale_maxes = New List(Of String)()
        fullscale_mins = New List(Of String)()
        Dim measure_enabled As New List(Of Boolean)

        ' add a port for the new device
        g_device_ports.Add(port)
        lastRecordTime.Add(Date.MinValue)
        g_stat_began.Add(0)

        Dim measure_indices As New List(Of Integer)
        For j As Integer = 0 To g_measure_list.Count - 1
            measure_indices.Add(j)
            measure_enabled.Add(True)
        Next j

        ' The key is 1-based and uses the count before the add; with two analyzers already present
        ' this clears disabled_3_gases.
        my_ini.WriteString("Devices", "disabled_" + (analyzer_list.Count + 1).ToString + "_gases", "")
        analyzer_list.Add(New Analyzer(g_measure_types, g_measure_list, g_formatings, name, 1, g_user_window, g_measure_disp_units, measure_indices, measure_enabled, barometer))

        ' add a new af array of userconfig full-scale max and min values... 
        data_grids.Add(New DataGridView) ' Updates our data_grids
        data_graphs.Add(New ZedGraphControl)
        data_panes.Add(New GraphPane)
        list_views.Add(New ListView)
        zoom_in_buttons.Add(New Button)
        zoom_out_buttons.Add(New Button)
        mode_buttons.Add(New Button)
        graph_labels.Add(New System.Windows.Forms.Label)
        txt_normalized_graph_max.Add(New TextBox)
        txt_record_notes.Add(New TextBox)
        lbl_normalized_graph_min.Add(New System.Windows.Forms.Label)
        txt_normalized_graph_min.Add(New TextBox)

        ' add  a reasonable "full_scale reading for the graphs."
        For j As Integer = 0 To my_ini.GetInteger("Measurements", "measurement_count", 0) - 1
            ' Full-scale keys are 1-based and default to "0". Val turns non-numeric text into 0.
            fullscale_maxes.Add(my_ini.GetString("Measurements", "fullscale_max_" + (j + 1).ToString(), "0"))
            fullscale_mins.Add(my_ini.GetString("Measurements", "fullscale_min_" + (j + 1).ToString(), "0"))
        Next j
        ' adds an empty list for fullscale_max values
        ' g_fullscale_max: dim it the right way.
  
        ' add a bunch of empties for guys to add stuff into.
        g_fullscale_max.Add(New List(Of Object)())
        g_fullscale_min.Add(New List(Of Object)())
        g_default_fullscale_max.Add(New List(Of Object)())
        g_default_fullscale_min.Add(New List(Of Object)())

        For j As Integer = 0 To fullscale_maxes.Count - 1
            ' updates this "i"th analyzer's table of full-scale values
            g_default_fullscale_min(the_device_index).Add(Val(fullscale_mins.Item(j)))
            g_default_fullscale_max(the_device_index).Add(Val(fullscale_maxes.Item(j)))
            g_fullscale_min(the_device_index).Add(Val(fullscale_mins.Item(j)))
            g_fullscale_max(the_device_index).Add(Val(fullscale_maxes.Item(j)))
        Next j
 

        'add an ircomm object for this analyzer
        ircoms.Add(New IRComm())
        ircoms.Last.PortNumber = CByte(g_device_ports.Item(the_device_index))
        ircoms.Last.PortBaud = 19200 ' this one is special, more than 9600
        ' The buffer size has to be set before the port is opened.
        ircoms.Last.InBufferSize = 4096 ' required before we can open
        ircoms.Last.OpenMode = 242

        g_is_realtime = True
        For j As Integer = 0 To g_measure_list.Count - 1
            ' Alarm limits are matched to measurements by their position in g_measure_list.
            analyzer_list.Last.measurement(g_measure_list(j)).alarm_max = Val(g_alarm_max(j))
            analyzer_list.Last.measurement(g_measure_list(j)).alarm_min = Val(g_alarm_min(j))
        Next j
        summary_dict.Clear()
        ' Clear the rows and Columns from previous view.
        DataGridView1.Rows.Clear()

        'OK when we do this we have to loop through the rows and build new ones, taking into considerations
        '-Which analyzer's col it is associated with
        '-which row it is attached to
        Dim found_true As Boolean = False
        Dim row_item_number As Integer = 0
        Dim row_index As Integer = 0

        'Add the New Device columns
        For Each my_gas As String In g_measure_list
            For Each analyzer_ As Device In analyzer_list
                ' A summary row is added only when at least one analyzer has this measurement
                ' enabled. row_item_number stays the measurement's position in g_measure_list even
                ' when rows are skipped.
                If analyzer_.the_enabled_measurements(row_item_number) Then
                    found_true = True
                    Exit For
                End If
            Next analyzer_
            'If the summary doesn't have it already, add the measurement to this device

            If found_true Then
                ' add a new row cuz' this one's not in there yet.
                DataGridView1.Rows.Add()
                DataGridView1.Item(0, row_index).Value = my_gas + " (" + g_measure_disp_units(row_item_number) + ")"
                DataGridView1.Item(0, row_index).ReadOnly = True
                ' change the text color
                DataGridView1.Item(0, row_index).Style.ForeColor = g_measure_colors(row_item_number)
                'add it to the table/dictionary
                summary_dict.Add(my_gas, row_index)
                found_true = False

                row_index = DataGridView1.Rows.Count ' updating our row column.
            End If
            row_item_number += 1
        Next my_gas

        DataGridView1.Columns.Add(analyzer_list.Last.name, analyzer_list.Last.name)
        ' adds top row centers:
        DataGridView1.Columns().Item(analyzer_list.Last.name).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns().Item(analyzer_list.Last.name).SortMode = DataGridViewColumnSortMode.NotSortable
        ' [Sort Mode = NotSortable]

        'appends a measurement table for this device, thank you very much.
        measurement_dicts.Add(New Dictionary(Of String, Integer))
        create_a_device_tab(analyzer_list.Last, analyzer_list.Count - 1) ' updates the new device tabs and garphs


        my_resize()
        'if stats are enabled update them
        If (g_stats_enabled) Then
            ' Statistics are rebuilt so they include the analyzer just added.
            disable_statistics()
            enable_statistics()
        End If

    End Sub
    Public Sub validate_normalized_min_text(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Tab 0 of TabControl1 is not a device tab, so device index = selected tab - 1.
        Dim analyzer_index = TabControl1.SelectedIndex - 1

        If Val(txt_normalized_graph_min(analyzer_index).Text) < 0 Then
            txt_normalized_graph_min(analyzer_index).Text = "0"
        ElseIf Val(txt_normalized_graph_min(analyzer_index).Text) >= Val(txt_normalized_graph_max(analyzer_index).Text) Then
            StatusStrip1.Items(0).ForeColor = Color.Red
            StatusStrip1.Items(0).Text = "The maximum value must be greater than the minimum."
        Else
            StatusStrip1.Items(0).ForeColor = Color.Black
            StatusStrip1.Items(0).Text = ""
        End If
        ' now all three are updated
        For i = 0 To txt_normalized_graph_max.Count - 1
            ' Every device gets the selected tab's min and max, so all normalized graphs share one
            ' scale.
            txt_normalized_graph_min(i).Text = txt_normalized_graph_min(analyzer_index).Text
            txt_normalized_graph_max(i).Text = txt_normalized_graph_max(analyzer_index).Text
        Next


        'update the actual graph dataisplay.
        For j As Integer = 0 To data_panes.Count - 1
            data_panes(j).YAxis.Scale.Min = Val(txt_normalized_graph_min(analyzer_index).Text)
            data_panes(j).YAxis.Scale.Max = Val(txt_normalized_graph_max(analyzer_index).Text)
            data_graphs(j).Invalidate()
        Next j

    End Sub
    Public Sub validate_normalized_max_text(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Tab 0 is not a device tab, so the device index is one less than the selected tab.
        Dim analyzer_index = TabControl1.SelectedIndex - 1

        If Val(txt_normalized_graph_max(analyzer_index).Text) < 0 Then
            txt_normalized_graph_max(analyzer_index).Text = "0"
        ElseIf Val(txt_normalized_graph_max(analyzer_index).Text) <= Val(txt_normalized_graph_min(analyzer_index).Text) Then
            StatusStrip1.Items(0).ForeColor = Color.Red
            StatusStrip1.Items(0).Text = "The maximum value must be greater than the minimum."
        Else
            StatusStrip1.Items(0).ForeColor = Color.Black
            StatusStrip1.Items(0).Text = ""
        End If
        ' now all three are updated
        For i = 0 To txt_normalized_graph_max.Count - 1
            txt_normalized_graph_min(i).Text = txt_normalized_graph_min(analyzer_index).Text
            txt_normalized_graph_max(i).Text = txt_normalized_graph_max(analyzer_index).Text
        Next


        'update the actual graph dataisplay.
        For j As Integer = 0 To data_panes.Count - 1
            data_panes(j).YAxis.Scale.Min = Val(txt_normalized_graph_min(analyzer_index).Text)
            data_panes(j).YAxis.Scale.Max = Val(txt_normalized_graph_max(analyzer_index).Text)
            data_graphs(j).Invalidate()
        Next j

    End Sub
    Public Sub measurement_tab_was_switched()
        'Disable the normalized graph units
        If (TabControl1.SelectedIndex - 1) >= 0 And (TabControl1.SelectedIndex - 1) < measurement_tabcontrols.Count Then
            ' only enable for the first tab of the tabcontrol
            If (measurement_tabcontrols(TabControl1.SelectedIndex - 1).SelectedIndex = 0) Then
                lbl_normalized_graph_min(TabControl1.SelectedIndex - 1).Enabled = True
                txt_normalized_graph_max(TabControl1.SelectedIndex - 1).Enabled = True
                txt_normalized_graph_min(TabControl1.SelectedIndex - 1).Enabled = True
            Else
                lbl_normalized_graph_min(TabControl1.SelectedIndex - 1).Enabled = False
                txt_normalized_graph_max(TabControl1.SelectedIndex - 1).Enabled = False
                txt_normalized_graph_min(TabControl1.SelectedIndex - 1).Enabled = False
            End If
        End If
    End Sub
    Private Sub ZeroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZeroToolStripMenuItem.Click
        'Zero the analyzer
        Dim analyzer_index = TabControl1.SelectedIndex - 1
        Dim status_text As String = analyzer_list(analyzer_index).name

        StatusStrip1.Items(0).Text = "Warning this may take some time..."
        ' The status text is repainted before the blocking zero call.
        Me.Refresh()
        'check if in measurement mode
        If Not analyzer_list(analyzer_index).measurement_mode Then
            Dim success_flag As Boolean
            Dim the_timer As System.Windows.Forms.Timer

            ' The receive handler is detached while Zero_Analyzer talks to the port, so the
            ' analyzer's replies reach the zero routine and not IRComm_OnReceive. It is attached
            ' again whether the zero begins or fails.
            RemoveHandler ircoms(analyzer_index).OnReceive, AddressOf IRComm_OnReceive
            success_flag = Zero_Analyzer(ircoms(analyzer_index), False)
            If success_flag Then
                'It worked
                'count down until we should be done
                the_timer = analyzer_list(analyzer_index).mytimer

                ' 300000 ms is 5 minutes, the wait before zeroing is expected to finish.
                the_timer.Interval = 300000 ' 5 minutes zeroing region.
                the_timer.Start()

                status_text = status_text + " zero has successfully begun."
                list_views(analyzer_index).Items("Measurement Mode").Text = "Wait for Zero/Span"
                analyzer_list(analyzer_index).zerospan_mode = True
                ' OnReceive is raised only once 4 bytes are waiting in the input buffer.
                ircoms(analyzer_index).RThreshold = 4
                ' Bytes left over from the zero exchange are discarded before the handler is
                ' reattached, so they are not parsed as readings.
                ircoms(analyzer_index).DiscardInBuffer()
                AddHandler ircoms(analyzer_index).OnReceive, AddressOf IRComm_OnReceive
            Else
                AddHandler ircoms(analyzer_index).OnReceive, AddressOf IRComm_OnReceive
                status_text = status_text + " zero has failed. Please stop measurement mode and try again."
            End If
        Else
            MessageBox.Show("Please stop measurement mode before zeroing analyzer", "Zero", MessageBoxButtons.OK)
        End If
        StatusStrip1.Items(0).Text = status_text

    End Sub

    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        'Reset the analyzer

        Dim analyzer_index = TabControl1.SelectedIndex - 1
        Dim status_text As String = analyzer_list(analyzer_index).name
        ' A return value of 0 means the reset succeeded; any other value is reported as a failure.
        If Reset_Bench(ircoms(analyzer_index)) = 0 Then
            status_text += " successfully reset."
        Else
            status_text += " not successfully reset."
        End If
        StatusStrip1.Items(0).Text = status_text

    End Sub

    Private Sub VersionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VersionToolStripMenuItem.Click
        'Version report
        Dim analyzer_index = TabControl1.SelectedIndex - 1
        Dim the_version As Version_

        the_version = Get_Version(ircoms(analyzer_index))
        MsgBox(the_version.to_s)

    End Sub
End Class
