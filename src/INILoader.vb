' Loads an INI file through IniFile and spreads its settings over GlobalConfig's shared lists, the
' caller's device list and the MainWindow's per-device control lists. Load must run its sections
' in order. Measurements go first, because each device's disabled gases are matched against
' g_measure_list. Analyzers and per-device UI objects are built next, then alarm overrides are
' written into those analyzers. Only after that does it call Initialize_Vars, tab creation and the
' menu refresh. Shared lists are appended to and never cleared, so each call adds onto what
' earlier loads left.
Imports System.IO

Public Class INILoader
    ''' <summary>
    ''' Set once in the constructor and read only when Load runs.
    ''' </summary>
    Dim m_fname As String
    ''' <summary>
    ''' Stays Nothing until Load succeeds, so the ini property returns Nothing before that.
    ''' </summary>
    Dim m_ini As IniFile


    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="fname">The filename string of the INI file</param>
    Public Sub New(ByVal fname As String)
        m_fname = fname
    End Sub


    ''' <summary>
    ''' Function to check whether the INI file exists and
    ''' then use methods from IniFile to set the configuration
    ''' </summary>
    ''' <param name="alist">Reference to the device list</param>
    ''' <param name="ref">Reference to the main window</param>
    ''' <param name="create_summary">Whether to create the summary tab</param>
    ''' <param name="create_analyzers">Whether to create the analyzer list (corresponds to the device list)</param>
    Public Sub Load(ByVal alist As List(Of Device), _
                    ByVal ref As MainWindow, _
                    ByVal create_summary As Boolean, _
                    ByVal create_analyzers As Boolean)

        Dim fullscale_max_texts As New List(Of String)
        Dim fullscale_min_texts As New List(Of String)
        Dim barometer_flags As New List(Of String)
        Dim device_names As New List(Of String)
        ' The index in the file (device number - 1) of each entry of device_names.
        Dim device_indexes As New List(Of Integer)
        Dim device_disabled_gases As New List(Of List(Of String))
        Dim enabled_list As New List(Of List(Of Integer))
        Dim gases_enabled As New List(Of List(Of Boolean))

        ' The check happens before any shared state is touched, so a missing file leaves
        ' GlobalConfig unchanged.
        If (Not (File.Exists(m_fname))) Then
            Throw (New Exception("Cannot find INI file at " + m_fname))
        End If

        m_ini = New IniFile(m_fname)

        Dim i As Integer

        GlobalConfig.g_user_window = m_ini.GetInteger("General", "user_window", 18400)

        ' Keys are numbered from 1, so with measurement_count 3 the names read are name_1 to
        ' name_3.
        Dim num_measures As Integer = m_ini.GetInteger("Measurements", "measurement_count", 0)
        Dim cur_meas As String
        Dim cur_type As String
        Dim cur_data_unit As String
        Dim cur_disp_unit As String
        Dim cur_disp_prec As Integer
        Dim cur_color As String
        Dim cur_alarm_min As String
        Dim cur_alarm_max As String
        Dim cur_fullscale_max As String
        Dim cur_fullscale_min As String
        For i = 0 To num_measures - 1

            'for each measurement:
            cur_meas = m_ini.GetString("Measurements", "name_" + (i + 1).ToString(), "")
            cur_type = m_ini.GetString("Measurements", "type_" + (i + 1).ToString(), "")
            cur_data_unit = m_ini.GetString("Measurements", "data_units_" + (i + 1).ToString(), "")
            cur_disp_unit = m_ini.GetString("Measurements", "disp_units_" + (i + 1).ToString(), "")
            cur_disp_prec = m_ini.GetInteger("Measurements", "disp_precision_" + (i + 1).ToString(), 0)
            cur_color = m_ini.GetString("Measurements", "color_" + (i + 1).ToString(), "Black")
            cur_alarm_min = m_ini.GetString("Measurements", "alarm_min_" + (i + 1).ToString(), "0")
            cur_alarm_max = m_ini.GetString("Measurements", "alarm_max_" + (i + 1).ToString(), "0")
            cur_fullscale_max = m_ini.GetString("Measurements", "fullscale_max_" + (i + 1).ToString(), "0")
            cur_fullscale_min = m_ini.GetString("Measurements", "fullscale_min_" + (i + 1).ToString(), "0")

            ' A measurement with no name is skipped entirely. Every list below is appended inside
            ' this block, so one index names the same measurement in all of them.
            If (Not (cur_meas = "")) Then
                GlobalConfig.g_measure_list.Add(cur_meas)
                GlobalConfig.g_measure_types.Add(InfraView.measurement_source_t.m_direct_sample)
                GlobalConfig.g_measure_data_types.Add(cur_type)
                GlobalConfig.g_measure_data_units.Add(cur_data_unit)
                GlobalConfig.g_measure_disp_units.Add(cur_disp_unit)
                GlobalConfig.g_measure_disp_precision.Add(cur_disp_prec)


                ' This builds a standard .NET fixed-point format string. A precision of 2 gives
                ' "F2", which shows 3.14159 as 3.14.
                Dim prec_str As String = "F" + cur_disp_prec.ToString()
                GlobalConfig.g_alarm_min.Add(cur_alarm_min)
                GlobalConfig.g_alarm_max.Add(cur_alarm_max)

                fullscale_max_texts.Add(cur_fullscale_max)
                fullscale_min_texts.Add(cur_fullscale_min)

                GlobalConfig.g_formatings.Add(prec_str)

                ' A number is a packed ARGB value; other text, including the default, is a colour
                ' name.
                GlobalConfig.g_measure_colors.Add(If(IsNumeric(cur_color), Color.FromArgb(Val(cur_color)), Color.FromName(cur_color)))
            End If
        Next i

        Dim cur_stats_enabled As String = m_ini.GetString("Statistics", "enabled", "no")
        ' Only the exact text "no" turns statistics off, so "No" or "NO" enables them.
        If (cur_stats_enabled = "no") Then
            GlobalConfig.g_stats_enabled = False
        Else
            GlobalConfig.g_stats_enabled = True
        End If

        ' CStr(60.0) turns the default into the string "60".
        GlobalConfig.g_time_period = m_ini.GetString("Statistics", "time_period", CStr(60.0))

        'for each device:

        Dim cur_dev_name As String
        Dim cur_dev_port As Integer
        Dim cur_dev_baro As String

        Dim num_devices As Integer = m_ini.GetInteger("Devices", "device_count", 0)
        For i = 0 To num_devices - 1
            ' device_disabled_gases, gases_enabled and barometer_flags get an entry for every device index, even
            ' an unnamed one. device_names, device_indexes and g_device_ports get one only when
            ' the name is not empty.
            device_disabled_gases.Add(New List(Of String))
            gases_enabled.Add(New List(Of Boolean))

            cur_dev_name = m_ini.GetString("Devices", "name_" + (i + 1).ToString(), "")
            cur_dev_port = m_ini.GetInteger("Devices", "port_" + (i + 1).ToString(), 0)
            ' Only "yes" or "Yes" later mark a barometer device. The default "No" and any other
            ' text do not.
            cur_dev_baro = m_ini.GetString("Devices", "barometer_" + (i + 1).ToString(), "No")
            barometer_flags.Add(cur_dev_baro)
            If (Not (cur_dev_name = "")) Then
                device_names.Add(cur_dev_name)
                device_indexes.Add(i)
                GlobalConfig.g_device_ports.Add(cur_dev_port)
            End If

            Try
                'for each device find out if gases are disabled:
                Dim disabled_gases As String = m_ini.GetString("Devices", "disabled_" + (i + 1).ToString() + "_gases", "")
                Dim split_gases() As String
                ' Splitting an empty value yields one empty string. It matches no measurement,
                ' because unnamed measurements were never added.
                split_gases = disabled_gases.Split(","c)
                Dim gas As String

                'find disabled gases for that device by looking them up via names, if they exist
                Dim j As Integer
                For j = 0 To split_gases.Count - 1
                    Dim cur_gas As String = split_gases(j)
                    ' Matching is exact and case-sensitive, so "CO2, O2" disables CO2 but not "
                    ' O2" with its leading space.
                    If (GlobalConfig.g_measure_list.Contains(cur_gas)) Then
                        device_disabled_gases.Last().Add(split_gases(j))
                    End If
                Next j

                For Each gas In GlobalConfig.g_measure_list
                    If (split_gases.Contains(gas)) Then
                        ' gases_enabled gets one flag per measurement, in g_measure_list order.
                        gases_enabled.Last().Add(False)
                    Else
                        gases_enabled.Last().Add(True)
                    End If
                Next

            Catch ex As Exception
                ' If reading or parsing fails, the key is rewritten as empty and every gas of that
                ' device is left enabled.
                m_ini.WriteString("Devices", "disabled_" + (i + 1).ToString() + "_gases", "")

                For Each gas As String In GlobalConfig.g_measure_list
                    gases_enabled.Last().Add(True)
                Next
            End Try

        Next i

        'create logic lookup table for disabled gases for each device:
        Dim j1 As Integer
        For j1 = 0 To num_devices - 1
            enabled_list.Add(New List(Of Integer))
            Dim i1 As Integer
            ' This stores the indexes of gases that are not disabled. For measurements CO2, O2 and
            ' NO with O2 disabled, the device gets {0, 2}.
            For i1 = 0 To GlobalConfig.g_measure_list.Count - 1
                If (Not (device_disabled_gases(j1).Contains(GlobalConfig.g_measure_list(i1)))) Then
                    enabled_list.Last().Add(i1)
                End If
            Next i1
        Next j1

        'load device record speed:
        GlobalConfig.g_device_record_speed = Val(m_ini.GetString("General", "recording_sample_speed", "0.1"))

        'load display update speed:
        GlobalConfig.g_update_speed = Val(m_ini.GetString("General", "update_sample_speed", "0.1"))

        Dim k As Integer

        ' k counts only named devices, and device_indexes(k) maps it back to the file position.
        ' For example, device_count 3 with name_2 empty gives indexes {0, 2}, so k = 1 reads the
        ' flags of device 3.
        For k = 0 To device_names.Count - 1
            If (create_analyzers) Then
                If ((barometer_flags(device_indexes(k)) = "yes") Or (barometer_flags(device_indexes(k)) = "Yes")) Then
                    alist.Add(New Analyzer(GlobalConfig.g_measure_types, GlobalConfig.g_measure_list, GlobalConfig.g_formatings, device_names(k), _
                                                            1, GlobalConfig.g_user_window, GlobalConfig.g_measure_disp_units, enabled_list(device_indexes(k)), _
                                                            gases_enabled(device_indexes(k)), True))
                Else
                    alist.Add(New Analyzer(GlobalConfig.g_measure_types, GlobalConfig.g_measure_list, GlobalConfig.g_formatings, device_names(k), _
                                                            1, GlobalConfig.g_user_window, GlobalConfig.g_measure_disp_units, enabled_list(device_indexes(k)), _
                                                            gases_enabled(device_indexes(k)), False))

                End If
            End If

            ' One set of UI objects is added per named device whether or not analyzers are built,
            ' so index k stays aligned across these lists.
            ref.data_grids.Add(New DataGridView)
            ref.data_graphs.Add(New ZedGraph.ZedGraphControl)
            ref.data_panes.Add(New ZedGraph.GraphPane)
            ref.list_views.Add(New ListView)
            ref.measurement_dicts.Add(New Dictionary(Of String, Integer))
            ref.zoom_in_buttons.Add(New Button)
            ref.zoom_out_buttons.Add(New Button)
            ref.mode_buttons.Add(New Button)
            ref.graph_labels.Add(New Label)
            'fullscale panel components:
            ref.txt_normalized_graph_max.Add(New TextBox)
            ref.lbl_normalized_graph_min.Add(New Label)
            ref.txt_normalized_graph_min.Add(New TextBox)
            ref.txt_record_notes.Add(New TextBox)


            ' Each device gets its own copy of every measurement's full-scale limits. The default
            ' lists keep the values as loaded, separate from the working ones.
            GlobalConfig.g_fullscale_max.Add(New List(Of Object))
            GlobalConfig.g_fullscale_min.Add(New List(Of Object))
            GlobalConfig.g_default_fullscale_max.Add(New List(Of Object))
            GlobalConfig.g_default_fullscale_min.Add(New List(Of Object))

            Dim j As Integer
            For j = 0 To fullscale_max_texts.Count - 1
                GlobalConfig.g_fullscale_min(k).Add(Val(fullscale_min_texts(j)))
                GlobalConfig.g_fullscale_max(k).Add(Val(fullscale_max_texts(j)))
                GlobalConfig.g_default_fullscale_min(k).Add(Val(fullscale_min_texts(j)))
                GlobalConfig.g_default_fullscale_max(k).Add(Val(fullscale_max_texts(j)))
            Next j

            If (create_analyzers) Then
                'init this device's comport
                ref.set_up_coms(k)
            End If

        Next k

        GlobalConfig.g_is_realtime = True

        'alarms stuff:

        Dim alarm As String
        ' Per-device alarm keys take the form alarm_max_<device number from 1>_<measurement name>,
        ' for example alarm_max_1_CO2. The analyzers of this load are the last device_names.Count
        ' in alist. A stored value of exactly -1, or a non-numeric one, falls back to the
        ' measurement's limit from the Measurements section.
        Dim first As Integer = alist.Count - device_names.Count
        For i = Math.Max(first, 0) To alist.Count - 1
            For j As Integer = 0 To GlobalConfig.g_measure_list.Count - 1
                alarm = m_ini.GetString("Devices", "alarm_max_" + (device_indexes(i - first) + 1).ToString() + "_" + GlobalConfig.g_measure_list(j), "-1")
                ' AndAlso means the comparison with -1 runs only on numeric text, so the
                ' string-to-number conversion cannot fail here.
                If (IsNumeric(alarm) AndAlso Not (alarm = -1)) Then
                    ' The analyzer's measurement is looked up by name, not by index.
                    alist(i).measurement(GlobalConfig.g_measure_list(j)).alarm_max = Val(alarm)
                Else
                    alist(i).measurement(GlobalConfig.g_measure_list(j)).alarm_max = Val(GlobalConfig.g_alarm_max(j))
                End If

                ' The numeric default -1 is converted to the string "-1", which takes the same
                ' fallback path as a missing key.
                alarm = m_ini.GetString("Devices", "alarm_min_" + (device_indexes(i - first) + 1).ToString() + "_" + GlobalConfig.g_measure_list(j), -1)
                If (IsNumeric(alarm) AndAlso Not (alarm = -1)) Then
                    alist(i).measurement(GlobalConfig.g_measure_list(j)).alarm_min = Val(alarm)
                Else
                    alist(i).measurement(GlobalConfig.g_measure_list(j)).alarm_min = Val(GlobalConfig.g_alarm_min(j))
                End If
            Next j
        Next i

        ' Runs only after measurements, devices and alarms have been filled in.
        Initialize_Vars()

        If (create_summary) Then
            ' The tabs are built from the per-device control lists filled in above, so they must
            ' come after the device loop.
            ref.create_summary_tab()
            ref.create_device_tabs()
        End If

        ref.refresh_mnuitems()


    End Sub

    ''' <summary>
    ''' Exposes the IniFile opened by Load. The property has no declared type, so callers receive it
    ''' as Object.
    ''' </summary>
    Public ReadOnly Property ini()
        Get
            Return (m_ini)
        End Get
    End Property

End Class
