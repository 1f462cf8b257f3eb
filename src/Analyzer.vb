' Specializes Device for analyzers by passing the measurement setup to the Device constructor and
' adding one barometer flag, which can be read or changed later through an Object-typed property.
Imports System.Math
Public Class Analyzer
    Inherits Device
    Public sub new(types as list(of integer), measures as list(of string), formatings as list(of string), name as string, image_state as integer, dbuffer_window as integer, disp_units as list(of string), indices as list(of integer), enabled as list(of boolean), Optional is_barometer as boolean = false)
        MyBase.New(types, measures, formatings, name, image_state, dbuffer_window, disp_units, enabled)
        ' The flag is False unless the caller passes True.
        am_barometer = is_barometer
    End Sub
    Private am_barometer As Boolean

    Public Property is_barometer As Object
        Get
            Return am_barometer
        End Get
        Set(value As Object)
            ' Values assigned through Object are converted to Boolean when stored.
            am_barometer = value
        End Set
    End Property
End Class
