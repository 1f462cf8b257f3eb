''' <summary>
''' A settings form for editing each analyzer's serial port number, display name, enabled
''' measurements and alarm limits. Edits go into parallel lists indexed by analyzer position; the
''' inner lists are indexed by position in GlobalConfig.g_measure_list. The visibility handler fills
''' these lists from the live analyzers when the form is shown, and the control handlers update the
''' entry for the selected device and measurement. editButton_Click checks uniqueness and then
''' pushes everything to the ini "Devices" section, the live analyzers, the tab captions and the
''' grid columns. It restarts the analyzers only if a port changed.
''' </summary>
Public Class edit_analyzer
    ''' <summary>
    ''' Port numbers without the "COM" prefix, one per analyzer, in analyzer_list order.
    ''' </summary>
    Dim changed_ports As New List(Of Integer)
    Dim changed_names As New List(Of String)
    ''' <summary>
    ''' Alarm limits kept as the text the user typed, indexed [analyzer][measurement], and written
    ''' to the ini verbatim.
    ''' </summary>
    Dim changed_alarm_min As New List(Of List(Of String))
    Dim changed_alarm_max As New List(Of List(Of String))
    ''' <summary>
    ''' Enabled flag per [analyzer][measurement]. The measurement list box is rebuilt from these
    ''' whenever the device selection changes.
    ''' </summary>
    Dim changed_checks As New List(Of List(Of Boolean))
    Private Sub cancel_handler(sender As Object, e As EventArgs) Handles mycancelButton.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Compares every pair: j starts at 1, but pairs involving index 0 are still covered as (0, j).
    ''' For ports [3, 4, 3], i=0 and j=2 match, so the result is False. An empty or one-item list
    ''' passes.
    ''' </summary>
    Private Function are_ports_unique()
        Dim i, j As Integer

        For i = 0 To changed_ports.Count - 1
            For j = 1 To changed_ports.Count - 1
                If (changed_ports.Item(i) = changed_ports.Item(j) And i <> j) Then
                    Return False
                End If
            Next
        Next
        Return True
    End Function
    ''' <summary>
    ''' Same pairwise scheme as are_ports_unique, applied to the edited names using VB string
    ''' equality.
    ''' </summary>
    Private Function are_names_unique()
        Dim i, j As Integer

        For i = 0 To changed_names.Count - 1
            For j = 1 To changed_names.Count - 1
                If (changed_names.Item(i) = changed_names.Item(j) And i <> j) Then
                    Return False
                End If
            Next
        Next
        Return True
    End Function

    Private Sub editButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editButton.Click
        Dim port_change As Boolean = False
        Dim check_change As Boolean = False
        Dim i, j As Integer
        Dim gases_disabled As String
        ' Both checks run before any write, so a duplicate leaves the ini and the live analyzers
        ' untouched.
        If Not (are_ports_unique()) Then
            MsgBox("Each analyzer must have a unique port.", MsgBoxStyle.Exclamation, "InfraView")
            Exit Sub
        End If
        If Not (are_names_unique()) Then
            MsgBox("Each analyzer must have a unique name.", MsgBoxStyle.Exclamation, "InfraView")
            Exit Sub
        End If

        ' Ini keys, tab pages and grid columns are offset by one. Analyzer 0 maps to key port_1,
        ' tab page 1 and column 1, because page 0 and column 0 are not analyzers.
        For i = 0 To MainWindow.analyzer_list.Count - 1
            MainWindow.my_ini.WriteString("Devices", "port_" + (i + 1).ToString(), changed_ports(i).ToString())
            ' Compared before g_device_ports is overwritten, so a restart is requested only for a
            ' real change.
            If Not GlobalConfig.g_device_ports(i) = changed_ports(i) Then
                port_change = True
            End If
            GlobalConfig.g_device_ports(i) = changed_ports(i)
            MainWindow.my_ini.WriteString("Devices", "name_" + (i + 1).ToString(), changed_names(i))
            MainWindow.analyzer_list(i).name = changed_names(i)

            MainWindow.TabControl1.TabPages(i + 1).Text = changed_names(i)
            MainWindow.TabControl1.TabPages(i + 1).Name = changed_names(i)

            MainWindow.DataGridView1.Columns(i + 1).Name = changed_names(i)
            MainWindow.DataGridView1.Columns(i + 1).HeaderText = changed_names(i)
            ' Builds a comma-separated list of unchecked measurement names, stored as
            ' disabled_N_gases.
            gases_disabled = ""
            For j = 0 To changed_checks(i).Count - 1
                ' Compared against the live flag before it is overwritten in the lines below.
                If Not (changed_checks(i)(j) = MainWindow.analyzer_list(i).the_enabled_measurements(j)) Then
                    check_change = True
                End If

                If changed_checks(i)(j) = False Then
                    MainWindow.analyzer_list(i).the_enabled_measurements(j) = False
                    gases_disabled = gases_disabled & GlobalConfig.g_measure_list(j) & ","
                Else
                    MainWindow.analyzer_list(i).the_enabled_measurements(j) = True
                End If
            Next

            ' Drops the trailing comma, so "A,B," becomes "A,B". When everything is enabled, an
            ' empty string is written.
            If Not (gases_disabled = "") Then
                gases_disabled = gases_disabled.Substring(0, gases_disabled.Length - 1)
            End If
            MainWindow.my_ini.WriteString("Devices", "disabled_" + (i + 1).ToString() + "_gases", gases_disabled)
        Next
        For i = 0 To MainWindow.analyzer_list.Count - 1
            For j = 0 To GlobalConfig.g_measure_list.Count - 1
                ' Negative values are skipped: neither the live alarm nor the ini key changes. Val
                ' reads the leading number, so the live limit gets that number while the ini
                ' receives the text as typed.
                If Not Val(changed_alarm_min.Item(i).Item(j)) < 0 Then
                    MainWindow.analyzer_list(i).measurement(GlobalConfig.g_measure_list(j)).alarm_min = Val(changed_alarm_min.Item(i).Item(j))
                    MainWindow.my_ini.WriteString("Devices", "alarm_min_" + (i + 1).ToString() + "_" + GlobalConfig.g_measure_list(j), changed_alarm_min.Item(i).Item(j))
                End If
                If Not Val(changed_alarm_max.Item(i).Item(j)) < 0 Then
                    MainWindow.analyzer_list(i).measurement(GlobalConfig.g_measure_list(j)).alarm_max = Val(changed_alarm_max.Item(i).Item(j))
                    MainWindow.my_ini.WriteString("Devices", "alarm_max_" + (i + 1).ToString() + "_" + GlobalConfig.g_measure_list(j), changed_alarm_max.Item(i).Item(j))
                End If
            Next
        Next
        If (GlobalConfig.g_stats_enabled) Then
            MainWindow.enable_statistics()
        End If
        ' Passes the whole edited port list, not only the ports that changed.
        If (port_change) Then
            MainWindow.restart_analyzers(True, changed_ports)
        End If
        ' Enabled-measurement changes are saved but only reported as needing a restart here.
        If (check_change) Then
            MsgBox("Please restart InfraView for these configurations to take place.")
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hiding the form clears and disables the controls and the port and name lists. Showing it
    ''' rebuilds every edit list from the live analyzers, so edits that were never applied are
    ''' discarded on each reopen.
    ''' </summary>
    Private Sub edit_analyzer_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        Dim i, j As Integer
        If Not Me.Visible Then
            lst_devices.Items.Clear()
            lst_measurements.Items.Clear()
            ComboBox1.Items.Clear()
            ComboBox1.Text = ""
            changed_ports.Clear()
            changed_names.Clear()
            txt_name.Text = ""
            txt_name.Enabled = False
            ComboBox1.Enabled = False
            lst_measurements.Enabled = False
            lst_devices.Enabled = False
            txt_alarm_max.Text = ""
            txt_alarm_min.Text = ""
            btn_use_global_alarms.Enabled = False
            Exit Sub
        End If

        btn_use_global_alarms.Enabled = True
        lst_devices.Enabled = True
        'Populate the alarm levels
        changed_alarm_max.Clear()
        changed_alarm_min.Clear()
        For i = 0 To MainWindow.analyzer_list.Count - 1
            changed_alarm_max.Add(New List(Of String))
            changed_alarm_min.Add(New List(Of String))
            For j = 0 To GlobalConfig.g_measure_list.Count - 1
                changed_alarm_max(i).Add("")
                changed_alarm_min(i).Add("")
            Next
        Next

        For i = 0 To MainWindow.analyzer_list.Count() - 1
            lst_devices.Items.Add(MainWindow.analyzer_list(i).name)
            changed_ports.Add(GlobalConfig.g_device_ports(i))
            changed_names.Add(MainWindow.analyzer_list(i).name)
        Next

        For i = 0 To MainWindow.analyzer_list.Count() - 1
            For j = 0 To GlobalConfig.g_measure_list.Count - 1
                ' Str puts a leading space before non-negative numbers, so a limit of 5 appears as
                ' " 5". Val still reads it back as 5.
                changed_alarm_max(i)(j) = Str(MainWindow.analyzer_list(i).measurement(GlobalConfig.g_measure_list(j)).alarm_max)
                changed_alarm_min(i)(j) = Str(MainWindow.analyzer_list(i).measurement(GlobalConfig.g_measure_list(j)).alarm_min)
            Next
        Next
        lst_measurements.Items.Clear()
        changed_checks.Clear()

        For i = 0 To MainWindow.analyzer_list.Count - 1
            changed_checks.Add(New List(Of Boolean))
            For Each gas In GlobalConfig.g_measure_list
                ' A measurement counts as enabled when the analyzer's measurement dictionary has
                ' that key.
                If (MainWindow.measurement_dicts(i).ContainsKey(gas)) Then
                    changed_checks(i).Add(True)
                Else
                    changed_checks(i).Add(False)
                End If
            Next
        Next
    End Sub

    Private Sub lst_devices_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_devices.SelectedIndexChanged

        'Populate measurements list but check the ones that are enabled in settings file
        Dim i As Integer
        ' Guards against no selection, and against a selection beyond the configured port list,
        ' before indexing the edit lists.
        If (lst_devices.SelectedIndex >= 0 And lst_devices.SelectedIndex < GlobalConfig.g_device_ports.Count And lst_devices.SelectedItem <> Nothing) Then
            GroupBox1.Enabled = True
            lst_measurements.Enabled = True
            ComboBox1.Enabled = True

            ComboBox1.Items.Clear()
            ' Setting Text raises ComboBox1_TextChanged, which parses the same number back into
            ' changed_ports. The dropdown offers the port names the system currently reports.
            ComboBox1.Text = "COM" + (changed_ports(lst_devices.SelectedIndex).ToString())
            ComboBox1.Items.AddRange(System.IO.Ports.SerialPort.GetPortNames())
            txt_name.Enabled = True
            ' Setting Text raises txt_name_TextChanged, which writes the same name back.
            txt_name.Text = changed_names(lst_devices.SelectedIndex)

            lst_measurements.Items.Clear()
            ' Each SetItemChecked raises ItemCheck, which stores the same value back into
            ' changed_checks. Item i is assumed to be g_measure_list(i).
            For i = 0 To changed_checks(lst_devices.SelectedIndex).Count - 1
                lst_measurements.Items.Add(GlobalConfig.g_measure_list(i))
                If (changed_checks(lst_devices.SelectedIndex)(i)) Then
                    lst_measurements.SetItemChecked(lst_measurements.Items.Count - 1, True)
                Else
                    lst_measurements.SetItemChecked(lst_measurements.Items.Count - 1, False)
                End If
            Next
            lst_measurements.Enabled = True

            btn_use_global_alarms.Enabled = True

        Else
            lst_measurements.ClearSelected()
            btn_use_global_alarms.Enabled = False
            GroupBox1.Enabled = False
            lst_measurements.Enabled = False

            txt_alarm_max.Text = ""
            txt_alarm_min.Text = ""
            txt_alarm_max.Enabled = False
            txt_alarm_min.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Handles both typing and picking from the list.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(sender As Object, e As EventArgs) Handles ComboBox1.TextChanged, ComboBox1.SelectedIndexChanged
        If ComboBox1.Text <> "" And lst_devices.SelectedIndex >= 0 And lst_devices.SelectedIndex < changed_ports.Count Then
            ' Skips text too short to hold a number after the prefix, such as "COM" while the user
            ' is still typing.
            If (ComboBox1.Text.Length < 4) Then
                Return
            End If
            ' Strips the first three characters and parses the rest, so "COM12" gives 12. Text
            ' that does not start with a number gives 0.
            changed_ports(lst_devices.SelectedIndex) = Val(ComboBox1.Text.Remove(0, 3))
        End If
    End Sub

    Private Sub txt_name_TextChanged(sender As Object, e As EventArgs) Handles txt_name.TextChanged
        ' An empty box is ignored, so clearing the name keeps the previous value until new text is
        ' typed.
        If txt_name.Text <> "" And lst_devices.SelectedIndex >= 0 Then
            changed_names(lst_devices.SelectedIndex) = txt_name.Text
        End If
    End Sub

    Private Sub lst_measurements_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_measurements.SelectedIndexChanged
        ' Shows the stored alarm text for the selected device and measurement pair, or blanks and
        ' disables the boxes.
        If (lst_devices.SelectedIndex >= 0 And lst_devices.SelectedIndex < GlobalConfig.g_device_ports.Count And lst_devices.SelectedItem <> Nothing And lst_measurements.SelectedIndex >= 0) Then
            txt_alarm_max.Enabled = True
            txt_alarm_min.Enabled = True

            txt_alarm_max.Text = changed_alarm_max(lst_devices.SelectedIndex)(lst_measurements.SelectedIndex)
            txt_alarm_min.Text = changed_alarm_min(lst_devices.SelectedIndex)(lst_measurements.SelectedIndex)
        Else
            txt_alarm_max.Enabled = False
            txt_alarm_min.Enabled = False

            txt_alarm_max.Text = ""
            txt_alarm_min.Text = ""
        End If
    End Sub

    Private Sub txt_alarm_max_TextChanged(sender As Object, e As EventArgs) Handles txt_alarm_max.TextChanged
        ' Empty text is ignored, so deleting the value keeps the last non-empty entry.
        If Not (txt_alarm_max.Text = "") And lst_devices.SelectedIndex >= 0 And lst_measurements.SelectedIndex >= 0 Then
            changed_alarm_max(lst_devices.SelectedIndex)(lst_measurements.SelectedIndex) = txt_alarm_max.Text
        End If
    End Sub

    Private Sub txt_alarm_min_TextChanged(sender As Object, e As EventArgs) Handles txt_alarm_min.TextChanged
        If Not (txt_alarm_min.Text = "") And lst_devices.SelectedIndex >= 0 And lst_measurements.SelectedIndex >= 0 Then
            changed_alarm_min(lst_devices.SelectedIndex)(lst_measurements.SelectedIndex) = txt_alarm_min.Text
        End If
    End Sub

    ''' <summary>
    ''' Pre-sizes the edit lists to analyzer count by measurement count, so index lookups succeed
    ''' before the form is first shown. The visibility handler rebuilds them later.
    ''' </summary>
    Public Sub New()
        Dim i, j As Integer
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'Set up lists
        For i = 0 To MainWindow.analyzer_list.Count - 1
            changed_alarm_max.Add(New List(Of String))
            changed_alarm_min.Add(New List(Of String))
            changed_checks.Add(New List(Of Boolean))

            For j = 0 To GlobalConfig.g_measure_list.Count - 1
                changed_alarm_max(i).Add("")
                changed_alarm_min(i).Add("")
                changed_checks(i).Add(True)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Applies the global alarm limits to the selected analyzer immediately, without waiting for
    ''' the Edit button. It updates the edit lists and the live measurements, and writes "-1" to
    ''' each of that analyzer's ini alarm keys.
    ''' </summary>
    Private Sub btn_use_global_alarms_Click(sender As Object, e As EventArgs) Handles btn_use_global_alarms.Click
        Dim i, device_index As Integer

        device_index = lst_devices.SelectedIndex
        If device_index < 0 Then
            Exit Sub
        End If

        For i = 0 To GlobalConfig.g_measure_list.Count - 1
            changed_alarm_max(device_index)(i) = GlobalConfig.g_alarm_max(i)
            changed_alarm_min(device_index)(i) = GlobalConfig.g_alarm_min(i)
            MainWindow.analyzer_list(device_index).measurement(GlobalConfig.g_measure_list(i)).alarm_min = GlobalConfig.g_alarm_min(i)
            MainWindow.my_ini.WriteString("Devices", "alarm_min_" + (device_index + 1).ToString() + "_" + GlobalConfig.g_measure_list(i), "-1")
            MainWindow.analyzer_list(device_index).measurement(GlobalConfig.g_measure_list(i)).alarm_max = GlobalConfig.g_alarm_max(i)
            MainWindow.my_ini.WriteString("Devices", "alarm_max_" + (device_index + 1).ToString() + "_" + GlobalConfig.g_measure_list(i), "-1")
        Next
        ' Called directly to refresh the alarm text boxes with the values just copied in.
        lst_measurements_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the check state changes, so the new state must be read from NewValue
    ''' rather than from the list box.
    ''' </summary>
    Private Sub lst_measurements_ItemCheck(sender As Object, e As System.EventArgs) Handles lst_measurements.ItemCheck
        Dim event_obj As System.Windows.Forms.ItemCheckEventArgs = e

        ' NewValue 0 is Unchecked; Checked and Indeterminate both count as enabled.
        changed_checks(lst_devices.SelectedIndex)(event_obj.Index) = Not (event_obj.NewValue = 0)
    End Sub
End Class
