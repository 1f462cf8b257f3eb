''' <summary>
''' Settings shared by the whole program. INILoader fills them from the settings file; the
''' measurement lists are parallel and follow the settings' measurement order, and the fullscale
''' lists are indexed [device][measurement].
''' </summary>
Module GlobalConfig
    Public g_measure_list As New List(Of String)
    Public g_measure_types As New List(Of Integer)
    Public g_measure_data_types As New List(Of String)
    Public g_measure_data_units As New List(Of String)
    Public g_measure_disp_units As New List(Of String)
    Public g_measure_disp_precision As New List(Of Integer)
    Public g_measure_colors As New List(Of Color)
    Public g_formatings As New List(Of String)
    Public g_alarm_min As New List(Of String)
    Public g_alarm_max As New List(Of String)
    Public g_device_ports As New List(Of Integer)

    Public g_fullscale_max As New List(Of List(Of Object))
    Public g_fullscale_min As New List(Of List(Of Object))
    Public g_default_fullscale_max As New List(Of List(Of Object))
    Public g_default_fullscale_min As New List(Of List(Of Object))

    Public g_user_window As Integer
    ' The statistics window's first point, one per device.
    Public g_stat_began As New List(Of Integer)
    Public g_time_period As Double
    Public g_update_speed As Double
    Public g_device_record_speed As Double
    Public g_stats_enabled As Boolean
    Public g_is_realtime As Boolean
    Public g_zerobench As Boolean
    Public g_spanbench As Boolean
End Module
