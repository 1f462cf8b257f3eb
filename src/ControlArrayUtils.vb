' Builds arrays of controls out of a ControlCollection by naming convention, where each member is
' named controlName, then separator, then a decimal index. Both public functions work in two
' passes over the collection. The first pass finds the highest numeric suffix. The second fills
' slots 0 to that maximum by exact-name lookup through getControlFromName, so a missing index
' leaves Nothing in its slot. For example, btn0 and btn2 give a three-slot array whose slot 1 is
' Nothing.
Imports System.Windows.Forms

''FOR .NET 2.0 AND HIGHER APPLICATIONS USE
''ONLY METHODS: getControlArray() and getMixedControlArray()...

Public Class ControlArrayUtils
    ''' <summary>
    ''' The element type is taken from the last control found. ArrayList.ToArray needs every element
    ''' to be assignable to that type, so only collections of one control type fit here.
    ''' </summary>
    Public Shared Function getControlArray(ByVal ctlGroup As Control.ControlCollection, _
                                        ByVal controlName As String, Optional ByVal separator As String = "") As Array
        Dim a As New ArrayList
        Dim numCtlMax As Short = -1
        For Each ctl As Control In ctlGroup

            ' Case-insensitive prefix match. The number is whatever follows controlName and the
            ' separator, so "txtValue12" gives 12 and "txtValueMax" is ignored.
            Dim i As Short = ctl.Name.ToLower.IndexOf(controlName.ToLower & separator)
            ' IndexOf returns 0 only for a prefix match. The Substring below assumes that lowering
            ' the case kept the name's length.
            If i = 0 Then
                Dim curnum As String = ctl.Name.Substring(controlName.Length + separator.Length)
                ' An empty suffix is rejected, so a control named exactly controlName never
                ' counts.
                If IsInteger(curnum) Then
                    ' Val reads "01" as 1, but the lookup later builds "txt1". A control named
                    ' txt01 therefore raises the maximum without filling any slot.
                    If Val(curnum) > numCtlMax Then
                        numCtlMax = Val(curnum)
                    End If
                End If
            End If
        Next ctl

        ' With no numbered control the array is an empty Control array.
        Dim ctlType As Type = GetType(Control)

        If numCtlMax > -1 Then
            Dim tmp As Control
            For i As Short = 0 To numCtlMax
                tmp = getControlFromName(ctlGroup, controlName, i, separator)
                If Not tmp Is Nothing Then
                    ctlType = tmp.GetType()
                End If
                ' Nothing is added too, so array positions always equal the numeric suffixes.
                a.Add(tmp)
            Next
        End If


        Return a.ToArray(ctlType)
    End Function

    Public Shared Function getMixedControlArray(ByVal ctlGroup As Control.ControlCollection, _
                                    ByVal controlName As String, Optional ByVal separator As String = "") As Control()
        Dim a As New ArrayList
        Dim numCtlMax As Short = -1
        For Each ctl As Control In ctlGroup

            Dim i As Short = ctl.Name.ToLower.IndexOf(controlName.ToLower & separator)
            If i = 0 Then
                Dim curnum As String = ctl.Name.Substring(controlName.Length + separator.Length)
                If IsInteger(curnum) Then
                    If Val(curnum) > numCtlMax Then
                        numCtlMax = Val(curnum)
                    End If
                End If
            End If
        Next ctl


        If numCtlMax > -1 Then
            Dim curControl As Control
            For i As Short = 0 To numCtlMax
                curControl = getControlFromName(ctlGroup, controlName, i, separator)
                a.Add(curControl)
            Next
        End If
        ' Using Control as the array type lets controls of different classes share one array.
        Return CType(a.ToArray(GetType(Control)), Control())
    End Function


#Region " METODOS GENERADOS PARA PODER USAR GETCONTROLARRAY() EN FRAMEWORK 2.0 "

    Private Shared Function getControlFromName(ByRef ctlGroup As Control.ControlCollection, _
                                            ByVal controlName As String, _
                                            ByVal index As Short, ByVal separator As String) As Control

        ' controlName is passed ByVal, so this rebinding only changes the local copy.
        controlName = controlName & separator & CStr(index)
        For Each childCtl As Control In ctlGroup
            ' The True argument makes the comparison ignore case, matching the case-insensitive
            ' prefix test of the first pass.
            If String.Compare(childCtl.Name, controlName, True) = 0 Then
                Return childCtl
            End If
        Next
        Return Nothing
    End Function


    Private Shared Function IsInteger(ByVal Value As String) As Boolean
        ' An empty suffix must be rejected here because the loop below would otherwise return True
        ' for it.
        If Value = "" Then Return False
        For Each ch As Char In Value
            ' Only digits are accepted, so a sign or decimal point excludes the control.
            If Char.IsDigit(ch) = False Then
                Return False
            End If
        Next
        Return True
    End Function

#End Region
End Class
