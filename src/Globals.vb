''' <summary>
''' Run-time state shared by the main window and the serial code (mdlComm).
''' </summary>
Module Globals
    Public Status_Line As String = ""
    Public playback As Boolean
    Public playbackStarttime As Date
    Public startRecord As Date
    ''' <summary>When each device's last recorded row was written, by device index.</summary>
    Public lastRecordTime As New List(Of Date)
    Public record_session_open As Boolean
    Public InMeasureMode As Boolean
    Public stillrunning As Boolean
    ''' <summary>The last reading of each measurement, in g_measure_list order.</summary>
    Public Concentration() As Single
    ''' <summary>Byte offset of each measurement's float in a continuous-data frame.</summary>
    Public ContDataOffset() As Integer
    Public DataPackets As Integer
    Public Num_raw_data As Integer
    Public playbackindex As Integer

    ''' <summary>
    ''' Called once the measurements are known: one reading slot per measurement, measurement i
    ''' read at offset 4 * i of a data frame.
    ''' </summary>
    Public Sub Initialize_Vars()
        Dim count As Integer = g_measure_list.Count
        ReDim Concentration(count - 1)
        ReDim ContDataOffset(count - 1)
        For i As Integer = 0 To count - 1
            ContDataOffset(i) = 4 * i
        Next
        lastRecordTime = Enumerable.Repeat(Date.MinValue, g_device_ports.Count).ToList()
        g_stat_began = Enumerable.Repeat(0, g_device_ports.Count).ToList()
        DataPackets = 0
        Num_raw_data = 0
        playbackindex = 0
        record_session_open = False
        InMeasureMode = False
        stillrunning = False
        playback = False
    End Sub
End Module
