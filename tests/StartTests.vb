Imports InfraView

''' <summary>
''' Checks the layout the main window builds from the shipped settings.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowShowsSummaryAndOneTabPerDevice()
        Ui.Run(Sub()
                   Dim w = FreshMainWindow()
                   ' The window shows a Summary tab followed by one tab per device, in order.
                   Assert.Equal({"Summary", "Analyzer", "Barometer"}, w.TabControl1.TabPages.Cast(Of TabPage).Select(Function(t) t.Text).ToArray())
                   Dim rows = Enumerable.Range(0, w.DataGridView1.RowCount).Select(Function(r) CStr(w.DataGridView1.Item(0, r).Value)).ToArray()
                   ' Each summary row names a measurement with its display unit in parentheses.
                   Assert.Equal({"HC (PPM)", "CO (%)", "CO2 (%)", "O2 (%)", "RPM (RPM)", "Pressure (mmHg)"}, rows)
                   Assert.Equal({"Measurement", "Analyzer", "Barometer"}, w.DataGridView1.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name).ToArray())
                   ' The analyzer's grid holds its enabled gases, the barometer's its pressure.
                   Assert.Equal(5, w.data_grids(0).RowCount)
                   Assert.Equal(1, w.data_grids(1).RowCount)
                   ' The window reads the same settings path the helper copies the shipped file
                   ' to.
                   Assert.Equal(MainWindow.settings_path, w.my_ini.FileName)
               End Sub)
    End Sub

End Class
