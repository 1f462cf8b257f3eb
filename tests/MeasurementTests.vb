Imports InfraView

Public Class MeasurementTests

    ''' <summary>Clicks an item of a device tab's list view, that tab selected.</summary>
    Friend Shared Sub Activate(ByVal w As MainWindow, ByVal device As Integer, ByVal item As String)
        ' Tab index is device + 1, so device 0 is on tab 1.
        w.TabControl1.SelectedIndex = device + 1
        Ui.Click(w.list_views(device), item)
    End Sub

    ''' <summary>How many receive handlers a device's port has.</summary>
    Friend Shared Function Receivers(ByVal w As MainWindow, ByVal device As Integer) As Integer
        Const flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        ' ircoms holds one IRComm per device and is reached through its private field.
        Dim port = CType(GetType(MainWindow).GetField("ircoms", flags).GetValue(w), List(Of IRComm))(device)
        ' The field behind the OnReceive event is Nothing when no handler is attached. Otherwise,
        ' its invocation list gives the count.
        Dim handlers = CType(GetType(IRComm).GetField("OnReceiveEvent", flags).GetValue(port), [Delegate])
        Return If(handlers Is Nothing, 0, handlers.GetInvocationList().Length)
    End Function

    <Fact>
    Public Sub AnalyzerReadingsReachTheGridsUntilStopped()
        ' These six values run from HC to pressure, for the device started on port 3.
        Using devices As New Devices("120 0.5 14.2 1.1 800 760")
            devices.Start(3, "analyzer")
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       Activate(w, 0, "Measurement Mode")
                       ' The item's text switches between Start and Stop to show the mode.
                       Assert.Equal("Stop Measurement Mode", w.list_views(0).Items("Measurement Mode").Text)
                       ' WaitUntil allows up to 10 s. HC shows without decimals, CO and CO2 with
                       ' two, and RPM without.
                       Assert.True(WaitUntil(Function() CStr(w.data_grids(0)(1, 0).Value) = "120", 10), "no reading in the device grid")
                       Assert.Equal("0.50", w.data_grids(0)(1, 1).Value)
                       Assert.Equal("14.20", w.data_grids(0)(1, 2).Value)
                       Assert.Equal("800", w.data_grids(0)(1, 4).Value)
                       ' Summary column 1 mirrors the analyzer's rows.
                       Assert.Equal("120", w.DataGridView1(1, 0).Value)
                       Assert.Equal("800", w.DataGridView1(1, 4).Value)
                       ' The readings file is read again for each frame.
                       File.WriteAllText(devices.Readings, "130 0.5 14.2 1.1 800 760")
                       Assert.True(WaitUntil(Function() CStr(w.DataGridView1(1, 0).Value) = "130", 10))
                       ' A second click stops measuring and clears measurement_mode.
                       Activate(w, 0, "Measurement Mode")
                       Assert.Equal("Start Measurement Mode", w.list_views(0).Items("Measurement Mode").Text)
                       Assert.False(CBool(w.analyzer_list(0).measurement_mode))
                   End Sub)
            ' After the UI run ends, the port 3 device log holds a "command 0204" line.
            Assert.Contains("command 0204", File.ReadAllText(devices.LogOf(3)))
        End Using
    End Sub


    <Fact>
    Public Sub BarometerPressureReachesThePressureRow()
        Using devices As New Devices("0 0 0 0 0 755.5")
            devices.Start(4, "barometer")
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       Activate(w, 1, "Measurement Mode")
                       ' Pressure shows with two decimals, in grid row 0 and in the summary's
                       ' Pressure row, column 2.
                       Assert.True(WaitUntil(Function() CStr(w.data_grids(1)(1, 0).Value) = "755.50", 10), "no pressure in the device grid")
                       Assert.Equal("755.50", w.DataGridView1(2, w.summary_dict("Pressure")).Value)
                       ' The program polls: each "P" it sends brings one record, one point on the graph.
                       Dim points = w.measurement_tabs_graphs(1)(0).GraphPane.CurveList(0).Points
                       Assert.True(WaitUntil(Function() points.Count >= 4, 15))
                       Activate(w, 1, "Measurement Mode")
                       Assert.Equal("Start Measurement Mode", w.list_views(1).Items("Measurement Mode").Text)
                       Dim polls = File.ReadAllLines(devices.LogOf(4)).Count(Function(l) l.EndsWith(" P"))
                       ' Each logged line ending in " P" is one poll. The last poll may still be
                       ' unanswered at the stop, so the point count lies between polls − 1 and
                       ' polls.
                       Assert.InRange(points.Count, polls - 1, polls)
                   End Sub)
            ' Stopping sends "-", which must end the device log within 5 s.
            Assert.True(WaitUntil(Function() File.ReadAllText(devices.LogOf(4)).Trim().EndsWith("-"), 5), "no stop sent")
        End Using
    End Sub

    <Fact>
    Public Sub BarometerThatFailsToOpenOrStartsAgainHasOneReceiveHandler()
        Using devices As New Devices("0 0 0 0 0 755.5")
            ' Without the COM4 file, opening port 4 fails, so the mode stays off and no receive
            ' handler is attached.
            File.Delete(Path.Combine(devices.Folder, "COM4"))
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       Activate(w, 1, "Measurement Mode")
                       Assert.Equal("Start Measurement Mode", w.list_views(1).Items("Measurement Mode").Text)
                       Assert.Equal(0, Receivers(w, 1))
                       devices.Start(4, "barometer")
                       ' Once the device runs, start, stop and start give 1, 0 and 1 handlers, so
                       ' neither the failed open nor a restart leaves an extra one.
                       For Each expected In {1, 0, 1}
                           Activate(w, 1, "Measurement Mode")
                           Assert.Equal(expected, Receivers(w, 1))
                       Next
                       Activate(w, 1, "Measurement Mode")
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub BarometerReadsMoreThan255WaitingCharacters()
        Using peer As New PtyPeer(4)
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       Activate(w, 1, "Measurement Mode")
                       ' The 300 bytes arrive while the UI thread sleeps.
                       peer.Send(Enumerable.Repeat(CByte(Asc("7")), 300).ToArray())
                       ' No messages are pumped, so the receive handler leaves them waiting.
                       Threading.Thread.Sleep(500)
                       Dim data() As Char = Nothing
                       ' GetSetraString reads the waiting characters into data. More than 255 must
                       ' come back, and up to 400 allows for bytes still arriving.
                       w.GetSetraString(1, data)
                       Assert.InRange(data.Length, 300, 400)
                       Activate(w, 1, "Measurement Mode")
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub BothDevicesMeasuringKeepTheirOwnStatistics()
        Using devices As New Devices("500 4 14.2 1.1 800 755.5")
            devices.Start(3, "analyzer")
            devices.Start(4, "barometer")
            Ui.Run(Sub()
                       Dim w = FreshMainWindow(Sub(ini)
                                                   ini.WriteString("Statistics", "enabled", "yes")
                                                   ' With time_period 3 and constant readings, the
                                                   ' mean, maximum and minimum all equal the reading.
                                                   ini.WriteString("Statistics", "time_period", "3")
                                               End Sub)
                       ' The barometer starts first, so its statistics window is ahead of the analyzer's.
                       Activate(w, 1, "Measurement Mode")
                       Dim pressure = w.measurement_tabs_graphs(1)(0).GraphPane.CurveList(0).Points
                       ' Five pressure points before the analyzer starts put the two devices'
                       ' statistics out of step.
                       Assert.True(WaitUntil(Function() pressure.Count >= 5, 15))
                       Activate(w, 0, "Measurement Mode")
                       Dim hc = w.measurement_tabs_graphs(0)(0).GraphPane.CurveList(0).Points
                       Assert.True(WaitUntil(Function() hc.Count >= 3, 15))
                       Assert.Equal("500", w.data_grids(0)("Avg", 0).Value)
                       Assert.Equal("500", w.data_grids(0)("Statistical Max", 0).Value)
                       Assert.Equal("500", w.data_grids(0)("Statistical Min", 0).Value)
                       Assert.Equal("4.00", w.data_grids(0)("Avg", 1).Value)
                       ' The summary shows "newest / mean".
                       Assert.Equal("500 / 500", w.DataGridView1(1, 0).Value)
                       Assert.Equal("755.50", w.data_grids(1)("Avg", 0).Value)
                       ' HC unchecked in Edit An Analyzer keeps its rows until a restart.
                       w.analyzer_list(0).the_enabled_measurements(0) = False
                       Dim count = hc.Count
                       ' Two more points show that readings still flow after the change.
                       Assert.True(WaitUntil(Function() hc.Count >= count + 2, 15))
                       Assert.Equal("500 / 500", w.DataGridView1(1, 0).Value)
                       ' Both devices are stopped before the UI run ends.
                       Activate(w, 0, "Measurement Mode")
                       Activate(w, 1, "Measurement Mode")
                   End Sub)
        End Using
    End Sub

End Class
