Imports InfraView

''' <summary>Recording, record notes and playback through the summary and device list views.</summary>
Public Class RecordingTests

    ''' <summary>
    ''' The newest folder under HOME/InfraView, by creation time, is taken as the current session.
    ''' It is read right after recording starts; Last throws if no folder exists.
    ''' </summary>
    Private Shared Function Session() As String
        Return Directory.GetDirectories(Path.Combine(Environment.GetEnvironmentVariable("HOME"), "InfraView")).OrderBy(Function(d) Directory.GetCreationTime(d)).Last()
    End Function

    <Fact>
    Public Sub RecordingWritesAHeaderAndRowsPerDeviceWithTheNoteInOneRow()
        ' The six values are expected back in order, in the columns after Timestamp.
        Using devices As New Devices("120 0.5 14.2 1.1 800 755.5")
            devices.Start(3, "analyzer")
            devices.Start(4, "barometer")
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       ' Measurement mode is turned on for both devices so that readings flow; the
                       ' same items are activated again at the end to turn it off.
                       MeasurementTests.Activate(w, 0, "Measurement Mode")
                       MeasurementTests.Activate(w, 1, "Measurement Mode")
                       w.TabControl1.SelectedIndex = 0
                       Ui.Click(w.analyzerView, "Record Analyzers' Data")
                       ' While recording, the same list item reads "Stop Recording".
                       Assert.Equal("Stop Recording", w.analyzerView.Items("Record Analyzers' Data").Text)
                       Dim folder = Session()
                       MeasurementTests.Activate(w, 0, "Record Note")
                       Dim note = Global.InfraView.My.MyProject.Forms.RecordNote
                       note.txtRecordNote.Text = "probe in tailpipe"
                       note.OK_Button.PerformClick()
                       ' Both files must gain rows: at least three past the header for the
                       ' analyzer and two for the barometer. The test waits up to 15 seconds, and
                       ' the note row is checked among these rows later.
                       Assert.True(WaitUntil(Function() File.ReadAllLines(Path.Combine(folder, "Analyzer.csv")).Length >= 4 AndAlso File.ReadAllLines(Path.Combine(folder, "Barometer.csv")).Length >= 3, 15))
                       w.TabControl1.SelectedIndex = 0
                       Ui.Click(w.analyzerView, "Record Analyzers' Data")
                       Assert.Equal("Record Analyzers' Data", w.analyzerView.Items("Record Analyzers' Data").Text)
                       MeasurementTests.Activate(w, 0, "Measurement Mode")
                       MeasurementTests.Activate(w, 1, "Measurement Mode")

                       ' The analyzer and the barometer files share one header; Pressure and Notes
                       ' sit in the last two columns.
                       Dim header = """Elapsed Time"",""Timestamp"",""HC"",""CO"",""CO2"",""O2"",""RPM"",""Pressure"",""Notes"""
                       Dim analyzer = File.ReadAllLines(Path.Combine(folder, "Analyzer.csv"))
                       Assert.Equal(header, analyzer(0))
                       ' A plain comma split works here because every expected field is free of
                       ' commas. Skip(2) drops the elapsed time and the timestamp.
                       Dim fields = analyzer(1).Split(","c)
                       Assert.Equal({"""120""", """0.5""", """14.2""", """1.1""", """800"""}, fields.Skip(2).Take(5).ToArray())
                       ' The note has to appear in exactly one row, not in every row written after
                       ' it was entered.
                       Assert.Equal(1, analyzer.Count(Function(line) line.EndsWith(",""probe in tailpipe""")))
                       Dim barometer = File.ReadAllLines(Path.Combine(folder, "Barometer.csv"))
                       Assert.Equal(header, barometer(0))
                       ' The commas on both sides place 755.5 in a middle column, with Notes still
                       ' following it.
                       Assert.All(barometer.Skip(1), Sub(line) Assert.Contains(",""755.5"",", line))
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub PlaybackShowsTheRecordedValuesUntilTheFilesEnd()
        ' A session folder is written by hand in the form that playback reads.
        Dim folder = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "InfraView", "12_1_2026_at_9_0_0")
        Directory.CreateDirectory(folder)
        Dim header = """Elapsed Time"",""Timestamp"",""HC"",""CO"",""CO2"",""O2"",""RPM"",""Pressure"",""Notes"""
        ' The analyzer file has two rows, 0.5 and 1.5 seconds in, with HC 310 and then 320 and CO
        ' 1.5 and then 1.25; the first row carries a note.
        File.WriteAllLines(Path.Combine(folder, "Analyzer.csv"), {header, "0.5,""12/01/2026 09:00:01"",""310"",""1.5"",""13"",""2"",""2500"",""0"",""cold start""", "1.5,""12/01/2026 09:00:02"",""320"",""1.25"",""13"",""2"",""2400"",""0"","" """})
        File.WriteAllLines(Path.Combine(folder, "Barometer.csv"), {header, "0.5,""12/01/2026 09:00:01"",""0"",""0"",""0"",""0"",""0"",""761.25"","""""})
        Using boxes As New Dialogs()
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       ' When the folder browser opens, Dialogs sets the chosen path before
                       ' answering OK.
                       boxes.OnDialog = Sub() w.FolderBrowserDialog1.SelectedPath = folder
                       Ui.Click(w.analyzerView, "Playback Data")
                       Assert.Equal("Stop Playback Data", w.analyzerView.Items("Playback Data").Text)
                       ' No recording while playing back.
                       Ui.Click(w.analyzerView, "Record Analyzers' Data")
                       Assert.Equal("Record Analyzers' Data", w.analyzerView.Items("Record Analyzers' Data").Text)
                       ' The analyzer's grid shows its first row's HC within five seconds.
                       Assert.True(WaitUntil(Function() CStr(w.data_grids(0)(1, 0).Value) = "310", 5))
                       Assert.Equal("761.25", w.data_grids(1)(1, 0).Value)
                       ' The second row replaces the first as playback time passes.
                       Assert.True(WaitUntil(Function() CStr(w.data_grids(0)(1, 0).Value) = "320", 5))
                       ' The summary grid holds the analyzer in column 1, and row 1 is CO.
                       Assert.Equal("1.25", w.DataGridView1(1, 1).Value)
                       ' Once both files run out, playback stops, the status bar reports it and
                       ' the list item returns to "Playback Data".
                       Assert.True(WaitUntil(Function() w.StatusStrip1.Items(0).Text = "Status: Playback is complete.", 5))
                       Assert.Equal("Playback Data", w.analyzerView.Items("Playback Data").Text)
                       ' Record works again.
                       Ui.Click(w.analyzerView, "Record Analyzers' Data")
                       Assert.Equal("Stop Recording", w.analyzerView.Items("Record Analyzers' Data").Text)
                       Ui.Click(w.analyzerView, "Record Analyzers' Data")
                       ' A cancelled folder choice starts nothing.
                       boxes.Answer = DialogResult.Cancel
                       ' With the folder choice cancelled, the item text stays the same and the
                       ' playback timer is not enabled.
                       Ui.Click(w.analyzerView, "Playback Data")
                       Assert.Equal("Playback Data", w.analyzerView.Items("Playback Data").Text)
                       Assert.False(w.tmrPlayback.Enabled)
                   End Sub)
        End Using
    End Sub

End Class
