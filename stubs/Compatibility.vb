' Stand-in for Microsoft.VisualBasic.Compatibility (VB6 helpers), which is not on this machine.

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support
        ''' <summary>Pixels to user units, for a scale of scaleSize units over pixelSize pixels.</summary>
        Public Function FromPixelsUserHeight(ByVal pixels As Double, ByVal scaleSize As Double, ByVal pixelSize As Integer) As Double
            Return pixels * scaleSize / pixelSize
        End Function

        Public Function FromPixelsUserWidth(ByVal pixels As Double, ByVal scaleSize As Double, ByVal pixelSize As Integer) As Double
            Return pixels * scaleSize / pixelSize
        End Function

        ''' <summary>User units back to pixels, the inverse of FromPixelsUser*.</summary>
        Public Function ToPixelsUserHeight(ByVal units As Double, ByVal scaleSize As Double, ByVal pixelSize As Integer) As Integer
            Return CInt(units * pixelSize / scaleSize)
        End Function

        Public Function ToPixelsUserWidth(ByVal units As Double, ByVal scaleSize As Double, ByVal pixelSize As Integer) As Integer
            Return CInt(units * pixelSize / scaleSize)
        End Function

        ''' <summary>The items as text, separated by tabs.</summary>
        Public Function TabLayout(ByVal ParamArray items() As Object) As String
            Dim parts As New List(Of String)
            For Each item As Object In items
                parts.Add(CStr(item))
            Next
            Return String.Join(vbTab, parts)
        End Function
    End Module

End Namespace
