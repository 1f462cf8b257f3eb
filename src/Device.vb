' Tracks a named instrument's current, highest and lowest reading for each measure name, along
' with its display state and mode flags. The constructor builds three dictionaries keyed by
' measure name from parallel lists. Writing through measurement or measurement_value also updates
' the running maximum and minimum, and measurement_value also recomputes the image state from the
' alarm limits. A timer started through mytimer fires one tick, which finds the analyzer with the
' same name in MainWindow and, if it is still in zerospan mode, clears that mode and reports the
' action as failed.
Imports System.Math
Public MustInherit Class Device

    Public Sub New(types As List(Of Integer), measures As List(Of String), formatings As List(Of String), name As String, image_state As Integer, dbuffer_window As Integer, disp_units As list(of string), enabled As list(of boolean))
        measurement_enabled = enabled
        ' If measures, types and formatings differ in length, no measurements are created, and
        ' every later lookup by measure name throws KeyNotFoundException. disp_units needs at
        ' least as many entries as measures, or indexing it fails.
        If measures.Count = types.Count And measures.Count = formatings.Count Then
            For i As Integer = 0 To measures.Count - 1
                Dim m As New Measurement(types(i), measures(i), formatings(i), disp_units(i))
                ' The maximum and minimum get their own Measurement objects, so they change
                ' independently of the current reading. A repeated measure name makes Add throw
                ' ArgumentException.
                max_value.Add(measures(i), New Measurement(types(i), measures(i), formatings(i), disp_units(i)))
                min_value.Add(measures(i), New Measurement(types(i), measures(i), formatings(i), disp_units(i)))

                ' These seeds make the first recorded reading replace both limits. For example, a
                ' first reading of 12 is below Integer.MaxValue and above Integer.MinValue, so
                ' both the minimum and the maximum become 12.
                min_value.Item(measures(i)).my_measurement = Integer.MaxValue
                max_value.Item(measures(i)).my_measurement = Integer.MinValue
                max_value.Item(measures(i)).am_valid = True
                min_value.Item(measures(i)).am_valid = True
                m.am_valid = True
                my_vals.Add(measures(i), m)
            Next
        End If
        my_name = name
        my_timer = New Timer()
        ' The handler is attached only here, so callers set the interval and start the timer
        ' through mytimer.
        AddHandler my_timer.Tick, New EventHandler(AddressOf TimerEventDevice)
        my_image_state = image_state
        is_measurement_mode = False
    End Sub

    Private Sub TimerEventDevice(myObject As Object, myEventArgs As EventArgs)
        'set the zerospan controls here
        my_timer.Stop()
        For counter As Integer = 0 To MainWindow.analyzer_list.Count - 1
            ' The analyzer is matched by name, and list_views is read with the same counter, so
            ' both lists must stay in the same order.
            If MainWindow.analyzer_list(counter).name = my_name Then
                If MainWindow.analyzer_list(counter).zerospan_mode Then
                    MainWindow.analyzer_list(counter).zerospan_mode = False
                    MainWindow.list_views(counter).Items("Measurement Mode").Text = "Start Measurement Mode"
                    MainWindow.StatusStrip1.Items(0).Text = MainWindow.analyzer_list(counter).name + " Status: " & "Action Failed"
                    MainWindow.StatusStrip1.Refresh()
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' These are the values my_image_state and image_state hold.
    ''' </summary>
    Public Const UNCONNECTED As Integer = 1
    Public Const CONNECTED As Integer = 0
    Public Const ALARM As Integer = 2
    Private my_image_state As Integer
    Private my_vals As New Dictionary(Of String, Measurement)

    Private my_name As String
    Private is_measurement_mode As Boolean
    Private is_zerospan_mode As boolean
    Private max_value As New Dictionary(Of String, Measurement)
    Private min_value As New Dictionary(Of String, Measurement)
    Private my_timer As Timer
    Private measurement_enabled As New List(Of Boolean)
    Public Property the_enabled_measurements As Object
        Get
            Return measurement_enabled
        End Get
        Set(ByVal value As Object)
            measurement_enabled = value
        End Set
    End Property
    Public Property image_state As Object
        Get
            Return my_image_state
        End Get
        Set(value As Object)
            my_image_state = value
        End Set
    End Property

    ''' <summary>
    ''' As the default property, device("X") returns the highest value seen for measure X. An
    ''' unknown name throws KeyNotFoundException.
    ''' </summary>
    Default Property the_max_value(measure As String)
        Get
            Return max_value.Item(measure).my_measurement
        End Get
        Set(value)
            max_value.Item(measure).my_measurement = value
        End Set
    End Property

    Property the_min_value(measure As String)
        Get
            Return min_value.Item(measure).my_measurement
        End Get
        Set(value)
            min_value.Item(measure).my_measurement = value
        End Set
    End Property

    Property measurement(measure As String)
        Get
            Return my_vals.Item(measure)
        End Get
        Set(value)
            ' This replaces the whole Measurement and updates the maximum and minimum, but unlike
            ' measurement_value it leaves the image state unchanged.
            my_vals.Item(measure) = value
            If my_vals.Item(measure).my_measurement > max_value.Item(measure).my_measurement Then
                max_value.Item(measure).my_measurement = my_vals.Item(measure).my_measurement
            End If
            If my_vals.Item(measure).my_measurement < min_value.Item(measure).my_measurement Then
                min_value.Item(measure).my_measurement = my_vals.Item(measure).my_measurement
            End If
        End Set
    End Property


    Public Property name As Object
        Get
            Return my_name
        End Get
        Set(value As Object)
            my_name = value
        End Set
    End Property

    Public Property mytimer As Object
        Get
            Return my_timer
        End Get
        Set(value As Object)
            my_timer = value
        End Set
    End Property

    Property measurement_value(measure As String)
        Get
            Return my_vals.Item(measure).my_measurement
        End Get
        Set(value)

            ' Only the number changes here, so the Measurement's other fields, such as its alarm
            ' limits, are kept.
            my_vals.Item(measure).my_measurement = value
            ' Both limits are inclusive. A value equal to alarm_max or alarm_min sets ALARM, and
            ' anything strictly between them sets CONNECTED. The state reflects only the measure
            ' set last.
            If my_vals.Item(measure).my_measurement >= my_vals.Item(measure).alarm_max Then
                my_image_state = Device.ALARM
            ElseIf my_vals.Item(measure).my_measurement <= my_vals.Item(measure).alarm_min Then
                my_image_state = Device.ALARM
            Else
                my_image_state = Device.CONNECTED
            End If

            ' The comparison is strict, so a reading equal to the current maximum or minimum
            ' leaves it as it is.
            If my_vals.Item(measure).my_measurement > max_value.Item(measure).my_measurement Then
                max_value.Item(measure).my_measurement = my_vals.Item(measure).my_measurement
            End If
            If my_vals.Item(measure).my_measurement < min_value.Item(measure).my_measurement Then
                min_value.Item(measure).my_measurement = my_vals.Item(measure).my_measurement
            End If
        End Set
    End Property

    Public Property measurement_mode As Object
        Get
            Return is_measurement_mode
        End Get
        Set(value As Object)
            is_measurement_mode = value
        End Set
    End Property


    Public Property zerospan_mode As Object
        Get
            Return is_zerospan_mode
        End Get
        Set(value As Object)
            is_zerospan_mode = value
        End Set
    End Property
End Class
