Imports InfraView

''' <summary>Tools > Configuration and the Summary tab's analyzer dialogs, through their own handlers.</summary>
Public Class ConfigTests

    Private Shared Function Forms() As Global.InfraView.My.MyProject.MyForms
        Return Global.InfraView.My.MyProject.Forms
    End Function

    <Fact>
    Public Sub UnitChangeConvertsValuesAndLimitsOnEveryAnalyzerAndBack()
        Using dialogs As New Dialogs()
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       ' Feeds analyzer 0 one reading per measurement; CO, index 1, is 0.5 %,
                       ' which gives the 5000 PPM checks below.
                       GraphTests.Feed(w, 0, {120, 0.5, 14, 1, 800, 0})
                       ' choose registers what the config_app dialog does when it opens (select
                       ' CO, set the unit, press edit) and then opens it from the menu, so each
                       ' call is a full dialog round trip.
                       Dim choose = Sub(unit As String)
                                        dialogs.Handlers("config_app") = Sub(f)
                                                                             Dim c = CType(f, config_app)
                                                                             c.ListBox1.SelectedIndex = 1
                                                                             c.cmb_disp_unit.Text = unit
                                                                             c.editButton.PerformClick()
                                                                         End Sub
                                        w.ConfigurationToolStripMenuItem.PerformClick()
                                    End Sub
                       choose("PPM")
                       Assert.Equal("PPM", g_measure_disp_units(1))
                       ' One percent is 10,000 PPM.
                       Assert.Equal("50000.00", g_alarm_max(1))
                       ' Every analyzer's limit, not only the first one's.
                       Assert.Equal(50000.0F, w.analyzer_list(0).measurement("CO").alarm_max)
                       Assert.Equal(50000.0F, w.analyzer_list(1).measurement("CO").alarm_max)
                       ' 0.5 % × 10,000 gives a graph point of 5000, compared to one decimal
                       ' place.
                       Assert.Equal(5000.0, w.measurement_tabs_panes(0)(1).CurveList(0).Points(0).Y, 1)
                       ' Column 5, row 1 of the first analyzer's grid is CO's alarm maximum, now
                       ' 5000.00.
                       Assert.Equal("5000.00", w.data_grids(0)(5, 1).Value)
                       ' The Summary grid's row label carries the unit, so it changes with it.
                       Assert.Equal("CO (PPM)", w.DataGridView1(0, 1).Value)
                       ' Only CO's graph is relabelled.
                       Assert.Equal("PPM", w.measurement_tabs_panes(0)(1).YAxis.Title.Text)
                       ' Pane 0 reading PPM and pane 2 still reading % show that the other
                       ' measurements keep their own titles.
                       Assert.Equal("PPM", w.measurement_tabs_panes(0)(0).YAxis.Title.Text)
                       Assert.Equal("%", w.measurement_tabs_panes(0)(2).YAxis.Title.Text)
                       ' Settings keys count from 1, so CO, at list index 1, is stored under
                       ' disp_units_2.
                       Assert.Equal("PPM", w.my_ini.GetString("Measurements", "disp_units_2", ""))
                       ' The settings keep the limits in the new unit, so a restart has them too.
                       Assert.Equal("50000.00", w.my_ini.GetString("Measurements", "alarm_max_2", ""))
                       ' A minimum of 0 stays 0.00 in any unit.
                       Assert.Equal("0.00", w.my_ini.GetString("Measurements", "alarm_min_2", ""))
                       ' Back to the data unit.
                       choose("%")
                       ' 50000 PPM ÷ 10,000 gives 5.00 % for the limit, and the graph point
                       ' returns to 0.5.
                       Assert.Equal("5.00", g_alarm_max(1))
                       Assert.Equal(5.0F, w.analyzer_list(1).measurement("CO").alarm_max, 3)
                       Assert.Equal(0.5, w.measurement_tabs_panes(0)(1).CurveList(0).Points(0).Y, 3)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub PressureUnitsConvertAndCancelChangesNothing()
        Using dialogs As New Dialogs()
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       ' The first opening makes changes and then cancels; the asserts after it
                       ' show that none of them reached the globals or the settings.
                       dialogs.Handlers("config_app") = Sub(f)
                                                            Dim c = CType(f, config_app)
                                                            c.ListBox1.SelectedIndex = 5
                                                            c.cmb_disp_unit.Text = "inHg"
                                                            c.txt_update_speed.Text = "3"
                                                            c.mycancelButton.PerformClick()
                                                        End Sub
                       w.ConfigurationToolStripMenuItem.PerformClick()
                       Assert.Equal("mmHg", g_measure_disp_units(5))
                       Assert.Equal(1.0, g_update_speed)
                       Assert.Equal("1", w.my_ini.GetString("General", "update_sample_speed", ""))
                       dialogs.Handlers("config_app") = Sub(f)
                                                            Dim c = CType(f, config_app)
                                                            ' The reopened dialog shows the saved speed 1 and
                                                            ' not the cancelled 3.
                                                            Assert.Equal("1", c.txt_update_speed.Text)
                                                            c.ListBox1.SelectedIndex = 5
                                                            c.cmb_disp_unit.Text = "inHg"
                                                            c.txt_update_speed.Text = "3"
                                                            c.chk_statistics.CheckState = CheckState.Checked
                                                            c.editButton.PerformClick()
                                                        End Sub
                       w.ConfigurationToolStripMenuItem.PerformClick()
                       ' 760 mmHg × 0.03937 inHg per mmHg gives about 29.92, checked to two
                       ' decimal places.
                       Assert.Equal(29.92, w.convert_disp_units(760, 5), 2)
                       Assert.Equal(3.0, g_update_speed)
                       Assert.Equal("3", w.my_ini.GetString("General", "update_sample_speed", ""))
                       Assert.Equal("yes", w.my_ini.GetString("Statistics", "enabled", ""))
                       ' Turning statistics on adds an Avg column to the analyzer grids.
                       Assert.True(w.data_grids(1).Columns.Contains("Avg"))
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub LogoTakesADroppedFileAndRefusesText()
        Using dialogs As New Dialogs()
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       dialogs.Handlers("config_app") = Sub(f)
                                                            Dim box = CType(f, config_app).PictureBox1
                                                            ' As a drop runs: DragEnter, then DragDrop unless the effect is None.
                                                            For Each dropped In {New DataObject("plain text"), New DataObject(DataFormats.FileDrop, New String() {"/tmp/logo.png"})}
                                                                ' The drag offers every effect and starts with None,
                                                                ' so only a DragEnter handler that accepts the data
                                                                ' sets an effect.
                                                                Dim drag As New DragEventArgs(dropped, 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
                                                                ' OnDragEnter and OnDragDrop are protected members
                                                                ' of Control, so reflection calls them on the
                                                                ' picture box as a real drop would.
                                                                Dim raise = Sub(name As String) GetType(Control).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {drag})
                                                                raise("OnDragEnter")
                                                                ' Plain text leaves the effect at None and is never
                                                                ' dropped; the file drop is accepted and sets
                                                                ' ImageLocation to the file's path.
                                                                If drag.Effect <> DragDropEffects.None Then raise("OnDragDrop")
                                                            Next
                                                            Assert.Equal("/tmp/logo.png", box.ImageLocation)
                                                            ' Cancelling closes the dialog without saving the
                                                            ' logo.
                                                            CType(f, config_app).mycancelButton.PerformClick()
                                                        End Sub
                       w.ConfigurationToolStripMenuItem.PerformClick()
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub AddedAnalyzerGetsItsTabColumnSettingsAndReadings()
        ' Two analyzer devices run, on COM3 and COM5; all readings start at 130, which the new
        ' column must show.
        Using dialogs As New Dialogs(), devices As New Devices("130 0.6 14.2 1.1 800 760")
            devices.Start(3, "analyzer")
            devices.Start(5, "analyzer")
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       dialogs.Handlers("add_new_analyzer") = Sub(f)
                                                                  Dim a = CType(f, add_new_analyzer)
                                                                  ' The stand-in's port is offered, the one in use is not.
                                                                  Assert.Contains("COM5", a.ComboBox1.Items.Cast(Of String)())
                                                                  Assert.DoesNotContain("COM3", a.ComboBox1.Items.Cast(Of String)())
                                                                  ' The name Analyzer clashes with an existing one and
                                                                  ' is refused with a message; the second try, Bench
                                                                  ' 2, is accepted.
                                                                  a.ComboBox1.SelectedItem = "COM5"
                                                                  a.TextBox1.Text = "Analyzer"
                                                                  a.editButton.PerformClick()
                                                                  a.TextBox1.Text = "Bench 2"
                                                                  a.editButton.PerformClick()
                                                              End Sub
                       Ui.Click(w.analyzerView, "Add An Analyzer")
                       Assert.Contains("Analyzer names must be unique.  Another analyzer already has this name", dialogs.Texts)
                       ' Tabs 1 and 2 hold the existing analyzers, so the new one gets tab 3 and
                       ' Summary column 3.
                       Assert.Equal("Bench 2", w.TabControl1.TabPages(3).Text)
                       Assert.Equal("Bench 2", w.DataGridView1.Columns(3).Name)
                       ' Six rows, one per measurement, in the Summary grid and in the new
                       ' analyzer's own grid.
                       Assert.Equal(6, w.DataGridView1.RowCount)
                       Assert.Equal(6, w.data_grids(2).RowCount)
                       Assert.Equal(3, w.my_ini.GetInteger("Devices", "device_count", 0))
                       Assert.Equal("Bench 2", w.my_ini.GetString("Devices", "name_3", ""))
                       ' Keys for the third device end in _3, and the port is stored as the number
                       ' 5 taken from COM5.
                       Assert.Equal("5", w.my_ini.GetString("Devices", "port_3", ""))
                       Assert.Equal("no", w.my_ini.GetString("Devices", "barometer_3", ""))
                       MeasurementTests.Activate(w, 2, "Measurement Mode")
                       ' The new analyzer measures on COM5; its first reading, 130, appears in its
                       ' Summary column.
                       Assert.True(WaitUntil(Function() CStr(w.DataGridView1(3, 0).Value) = "130", 10), "no reading from the added analyzer")
                       MeasurementTests.Activate(w, 2, "Measurement Mode")
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub EditRenamesTheTabAndColumnAndRefusesDuplicates()
        Using dialogs As New Dialogs()
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       dialogs.Handlers("edit_analyzer") = Sub(f)
                                                               Dim d = CType(f, edit_analyzer)
                                                               ' Device index 1 is the second analyzer; naming it
                                                               ' Analyzer clashes and brings the one message
                                                               ' asserted below.
                                                               d.lst_devices.SelectedIndex = 1
                                                               d.txt_name.Text = "Analyzer"
                                                               d.editButton.PerformClick()
                                                               d.txt_name.Text = "Room"
                                                               ' Another device chosen and this one again, the pending name shows.
                                                               d.lst_devices.SelectedIndex = 0
                                                               d.lst_devices.SelectedIndex = 1
                                                               Assert.Equal("Room", d.txt_name.Text)
                                                               ' Measurement index 5 is Pressure, whose alarm
                                                               ' maximum is checked below.
                                                               d.lst_measurements.SelectedIndex = 5
                                                               d.txt_alarm_max.Text = "780"
                                                               d.editButton.PerformClick()
                                                           End Sub
                       Ui.Click(w.analyzerView, "Edit An Analyzer")
                       ' Exactly one message: the second edit, with a unique name, shows none.
                       Assert.Equal({"Each analyzer must have a unique name."}, dialogs.Texts)
                       ' Device index 1 maps to tab 2, Summary column 2 and the settings key
                       ' name_2.
                       Assert.Equal("Room", w.TabControl1.TabPages(2).Text)
                       Assert.Equal("Room", w.DataGridView1.Columns(2).HeaderText)
                       Assert.Equal("Room", w.my_ini.GetString("Devices", "name_2", ""))
                       Assert.Equal(780.0F, w.analyzer_list(1).measurement("Pressure").alarm_max)
                       ' Val compares the stored limit as a number, whatever its text format.
                       Assert.Equal(780.0, Val(w.my_ini.GetString("Devices", "alarm_max_2_Pressure", "")))
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub RemovingTwoAtOnceKeepsTheOthers()
        Using dialogs As New Dialogs()
            Ui.Run(Sub()
                       ' The settings gain a third device, Bench, on port 5, with RPM and Pressure
                       ' disabled.
                       Dim w = FreshMainWindow(Sub(ini)
                                                   ini.WriteInteger("Devices", "device_count", 3)
                                                   ini.WriteString("Devices", "name_3", "Bench")
                                                   ini.WriteString("Devices", "port_3", "5")
                                                   ini.WriteString("Devices", "disabled_3_gases", "RPM,Pressure")
                                               End Sub)
                       dialogs.Handlers("remove_analyzer") = Sub(f)
                                                                 Dim r = CType(f, remove_analyzer)
                                                                 ' Checking the first two items removes both original
                                                                 ' analyzers in one pass.
                                                                 r.CheckedListBox1.SetItemChecked(0, True)
                                                                 r.CheckedListBox1.SetItemChecked(1, True)
                                                                 r.removeButton.PerformClick()
                                                             End Sub
                       Ui.Click(w.analyzerView, "Remove An Analyzer")
                       Assert.Contains("Changes were successfully made to your configuration file and will appear next time you start the application", dialogs.Texts)
                       ' Removal only rewrites the settings; the running window still has all
                       ' three analyzers.
                       Assert.Equal(3, w.analyzer_list.Count)
                       ' The next start.
                       Dim settings = File.ReadAllText(MainWindow.settings_path)
                       ' A new window started from the saved settings shows what the next start
                       ' will have.
                       w = FreshMainWindow(Sub(ini) File.WriteAllText(ini.FileName, settings))
                       Assert.Equal({"Bench"}, w.analyzer_list.Select(Function(a) CStr(a.name)).ToArray())
                       ' Six measurements minus the disabled RPM and Pressure leave Bench's grid
                       ' with 4 rows.
                       Assert.Equal(4, w.data_grids(0).RowCount)
                       ' Only Bench's port 5 remains in the global port list.
                       Assert.Equal(5, g_device_ports.Single())
                   End Sub)
        End Using
    End Sub

End Class
