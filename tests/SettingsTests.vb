Imports InfraView

''' <summary>The settings file as INILoader reads it through IniFile.</summary>
Public Class SettingsTests

    <Fact>
    Public Sub MissingFileStopsTheLoadBeforeAnythingChanges()
        Ui.Run(Sub()
                   Dim w = FreshMainWindow()
                   Dim count = g_measure_list.Count
                   ' Assert.Throws requires the exact Exception type, not a subclass.
                   Dim ex = Assert.Throws(Of Exception)(Sub() Call New INILoader("/nonexistent/InfraView.ini").Load(New List(Of Device), w, False, False))
                   Assert.Contains("Cannot find INI file", ex.Message)
                   ' An unchanged list shows the load failed before appending anything to the
                   ' globals.
                   Assert.Equal(count, g_measure_list.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub MissingKeysTakeTheirDefaults()
        Ui.Run(Sub()
                   FreshMainWindow(Sub(ini)
                                       Dim text = File.ReadAllText(ini.FileName)
                                       ' Each removal relies on the shipped file ending its lines
                                       ' with a line feed. The edits remove three keys, capitalise
                                       ' "no" and write a colour by name.
                                       text = text.Replace("user_window=18400" & vbLf, "").Replace("enabled=no", "enabled=No").Replace("time_period=60" & vbLf, "").Replace("color_1=-65536" & vbLf, "").Replace("color_2=-16776961", "color_2=Blue")
                                       File.WriteAllText(ini.FileName, text)
                                   End Sub)
                   ' The missing key falls back to the same value the shipped file held.
                   Assert.Equal(18400, g_user_window)
                   ' Only the exact text "no" turns statistics off.
                   Assert.True(g_stats_enabled)
                   Assert.Equal(60.0, g_time_period)
                   ' The default colour name and a named colour are opaque.
                   Assert.Equal({Color.Black.ToArgb(), Color.Blue.ToArgb()}, {g_measure_colors(0).ToArgb(), g_measure_colors(1).ToArgb()})
               End Sub)
    End Sub

    <Fact>
    Public Sub DisabledGasesMatchNamesExactly()
        Ui.Run(Sub()
                   ' The list is split on commas without trimming, which leaves " RPM" with a
                   ' leading space.
                   Dim w = FreshMainWindow(Sub(ini) ini.WriteString("Devices", "disabled_1_gases", "CO2, RPM"))
                   Dim enabled = CType(w.analyzer_list(0).the_enabled_measurements, List(Of Boolean))
                   ' "CO2" is disabled; " RPM" is not the name "RPM".
                   Assert.Equal({True, True, False, True, True, True}, enabled.ToArray())
                   ' The device grid shows one row per enabled measurement: six minus one is five.
                   Assert.Equal(5, w.data_grids(0).RowCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub DeviceAlarmsFallBackToTheMeasurementsWhenMinusOne()
        Ui.Run(Sub()
                   Dim w = FreshMainWindow(Sub(ini)
                                               ini.WriteString("Devices", "alarm_max_1_HC", "900")
                                               ini.WriteString("Devices", "alarm_min_1_HC", "-1")
                                               ini.WriteString("Devices", "alarm_max_1_CO", "-1")
                                           End Sub)
                   ' An alarm value other than -1 is taken as given.
                   Assert.Equal(900.0F, w.analyzer_list(0).measurement("HC").alarm_max)
                   ' With -1, HC's minimum comes from the measurement's own setting, 0.
                   Assert.Equal(0.0F, w.analyzer_list(0).measurement("HC").alarm_min)
                   ' With -1, CO's maximum comes from the measurement's own setting, 5.
                   Assert.Equal(5.0F, w.analyzer_list(0).measurement("CO").alarm_max)
               End Sub)
    End Sub

    <Fact>
    Public Sub AnUnnamedDeviceLeavesTheNextItsOwnSettingsAndAlarms()
        Ui.Run(Sub()
                   Dim w = FreshMainWindow(Sub(ini)
                                               ' An empty name drops device 1, so only device 2,
                                               ' the barometer, is built.
                                               ini.WriteString("Devices", "name_1", "")
                                               ini.WriteString("Devices", "alarm_max_2_Pressure", "900")
                                           End Sub)
                   Dim barometer = CType(w.analyzer_list.Single(), Analyzer)
                   Assert.True(barometer.is_barometer)
                   Assert.Equal({False, False, False, False, False, True}, CType(barometer.the_enabled_measurements, List(Of Boolean)).ToArray())
                   ' The remaining device still reads its keys by its original number 2.
                   Assert.Equal(900.0F, barometer.measurement("Pressure").alarm_max)
               End Sub)
    End Sub

    <Fact>
    Public Sub WritesGoStraightToTheFile()
        Dim path = IO.Path.GetTempFileName()
        ' The file holds one section with a key and an empty section after it.
        File.WriteAllText(path, "[Devices]" & vbLf & "device_count=1" & vbLf & "[General]" & vbLf)
        Dim ini As New IniFile(path)
        ini.WriteInteger("Devices", "device_count", 2)
        ini.WriteString("Devices", "name_2", "Bench")
        ini.WriteString("Owner", "Name", "Shop")
        ' Writes reach the file at once. A changed key is rewritten in place, a new key goes at
        ' the end of its section and a new section is appended at the end of the file.
        Assert.Equal({"[Devices]", "device_count=2", "name_2=Bench", "[General]", "[Owner]", "Name=Shop"}, File.ReadAllLines(path))
        ' Section and key names are matched regardless of case.
        Assert.Equal(2, New IniFile(path).GetInteger("devices", "DEVICE_COUNT", 0))
        ' A value that is not a number gives back the default passed in.
        Assert.Equal(7, ini.GetInteger("Devices", "name_2", 7))
    End Sub

End Class
