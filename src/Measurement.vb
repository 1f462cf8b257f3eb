''' <summary>
''' Where a measurement's values come from.
''' </summary>
Public Enum measurement_source_t
    m_direct_sample
End Enum

''' <summary>
''' One reading of one measurement on a device, with its alarm limits and display format.
''' </summary>
Public Class Measurement
    Public my_measurement As Single
    Public am_valid As Boolean
    Public alarm_min As Single
    Public alarm_max As Single
    ''' <summary>Numeric format string, for example "F2".</summary>
    Public format As String

    Public Sub New(type As Integer, name As String, format As String, disp_unit As String)
        Me.format = format
    End Sub
End Class
