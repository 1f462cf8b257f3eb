Imports InfraView

''' <summary>The Action menu on the analyzer's tab, against the analyzer stand-in.</summary>
Public Class ActionTests

    <Fact>
    Public Sub ZeroEndsWithTheAnalyzersAnswer()
        ' Devices writes the default readings file, 120 0.5 14.2 1.1 800 760, and boxes collects
        ' the texts of the message boxes the program shows, which are read back through Texts.
        Using devices As New Devices(), boxes As New Dialogs()
            ' Start deletes COM3.log before it launches the analyzer program, so the log checked
            ' after Ui.Run holds only this test's traffic.
            devices.Start(3, "analyzer")
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       ' Index 1 is the first analyzer's tab, which the Action menu items act on.
                       w.TabControl1.SelectedIndex = 1
                       w.ZeroToolStripMenuItem.PerformClick()
                       ' The status reports the start of the zero at once, before any answer; the
                       ' Measurement Mode item meanwhile reads Wait for Zero/Span.
                       Assert.Equal("Analyzer zero has successfully begun.", w.StatusStrip1.Items(0).Text)
                       Assert.Equal("Wait for Zero/Span", w.list_views(0).Items("Measurement Mode").Text)
                       ' The analyzer's answer arrives on the serial line after the click, so
                       ' WaitUntil polls until its message box has been shown.
                       Assert.True(WaitUntil(Function() boxes.Texts.Contains("Analyzer Zeroed Bench Successfully"), 10))
                       Assert.Equal("Analyzer Status: OK", w.StatusStrip1.Items(0).Text)
                       ' zerospan_mode is cleared only once the answer has been handled, so it is
                       ' checked after the box appears.
                       Assert.False(CBool(w.analyzer_list(0).zerospan_mode))
                   End Sub)
            ' The log is written by the analyzer program as it receives commands; 1645 is the
            ' command that the zero sends.
            Assert.Contains("CN8 command 1645", File.ReadAllText(devices.LogOf(3)))
        End Using
    End Sub

    <Fact>
    Public Sub ZeroWithoutAnAnswerFailsWhenItsTimeRunsOut()
        ' PtyPeer answers only the link setup (SAUM with UA) and otherwise sends idle 00 bytes, so
        ' the zero command is never answered and only the program's timer can end it.
        Using peer As New PtyPeer(3)
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       w.TabControl1.SelectedIndex = 1
                       w.ZeroToolStripMenuItem.PerformClick()
                       Assert.Equal("Analyzer zero has successfully begun.", w.StatusStrip1.Items(0).Text)
                       ' The five minutes, shortened.
                       Dim timer = CType(w.analyzer_list(0).mytimer, Timer)
                       ' 300000 ms is 5 × 60 × 1000. Checking it first shows that this is the
                       ' zero's timeout timer before its interval is cut to 100 ms.
                       Assert.Equal(300000, timer.Interval)
                       timer.Interval = 100
                       Assert.True(WaitUntil(Function() w.StatusStrip1.Items(0).Text = "Analyzer Status: Action Failed", 5))
                       ' On failure the Measurement Mode item goes back to offering Start
                       ' Measurement Mode.
                       Assert.Equal("Start Measurement Mode", w.list_views(0).Items("Measurement Mode").Text)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ZeroSpanAndResetOfAnAnalyzerThatDoesNotOpenFail()
        Using devices As New Devices()
            ' Deleting the COM3 link, with no device started, leaves the program's port unable to
            ' open.
            File.Delete(Path.Combine(devices.Folder, "COM3"))
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       w.TabControl1.SelectedIndex = 1
                       w.ZeroToolStripMenuItem.PerformClick()
                       Assert.Equal("Analyzer zero has failed. Please stop measurement mode and try again.", w.StatusStrip1.Items(0).Text)
                       ' The receive handler detached for the zero is attached again.
                       Assert.Equal(1, MeasurementTests.Receivers(w, 0))
                       ' A span on the analyzer that cannot open is expected to return something
                       ' other than 0.
                       Assert.NotEqual(0, w.span_current_analyzer({"0"}))
                       w.ResetToolStripMenuItem.PerformClick()
                       Assert.Equal("Analyzer not successfully reset.", w.StatusStrip1.Items(0).Text)
                       ' Plugged in, it measures with that one handler.
                       devices.Start(3, "analyzer")
                       MeasurementTests.Activate(w, 0, "Measurement Mode")
                       ' 120 is the first value of the default readings, shown in column 1 of the
                       ' analyzer grid's first row.
                       Assert.True(WaitUntil(Function() CStr(w.data_grids(0)(1, 0).Value) = "120", 10))
                       ' Still one handler after measuring, so opening the port did not attach a
                       ' second one.
                       Assert.Equal(1, MeasurementTests.Receivers(w, 0))
                       MeasurementTests.Activate(w, 0, "Measurement Mode")
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ResetAndVersionOfTheHM50Form()
        Using devices As New Devices(), boxes As New Dialogs()
            devices.Start(3, "analyzer")
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       w.TabControl1.SelectedIndex = 1
                       w.ResetToolStripMenuItem.PerformClick()
                       Assert.Equal("Analyzer successfully reset.", w.StatusStrip1.Items(0).Text)
                       w.VersionToolStripMenuItem.PerformClick()
                       Assert.True(WaitUntil(Function() boxes.Texts.Count = 1, 5))
                   End Sub)
            ' Each field ends with vbCr, and Family has two spaces after its colon.
            Assert.Equal("Model: HM5000" & vbCr & "Family:  3" & vbCr & "Build Date: Jan 01 2015" & vbCr & "Build Time: NA" & vbCr & "Build Revision: 105" & vbCr, boxes.Texts(0))
            Dim log = File.ReadAllText(devices.LogOf(3))
            ' Reset and Version each leave their own command in the device's log.
            Assert.Contains("CN8 command 0209", log)
            Assert.Contains("CN4 command 13EC", log)
        End Using
    End Sub

    ''' <summary>
    ''' The dash form is split into model, m4 as family 4, r210 as revision 210, the date and 1030
    ''' as time; the space form keeps IRB2000 whole, with family 0, NA for date and time, and the
    ''' rest, v1.23, as revision.
    ''' </summary>
    <Theory>
    <InlineData("--version FGA4000-m4-r210-Jan_01_2015-1030", "Model: FGA4000" & vbCr & "Family:  4" & vbCr & "Build Date: Jan_01_2015" & vbCr & "Build Time: 1030" & vbCr & "Build Revision: 210" & vbCr)>
    <InlineData("--version IRB2000\\\\ v1.23", "Model: IRB2000" & vbCr & "Family:  0" & vbCr & "Build Date: NA" & vbCr & "Build Time: NA" & vbCr & "Build Revision: v1.23" & vbCr)>
    Public Sub VersionOfTheFGA4FormHasATimeAndTheSpaceSeparatedFormKeepsTheWholeModel(ByVal version As String, ByVal expected As String)
        Using devices As New Devices(), boxes As New Dialogs()
            ' A space in the version is escaped for the argument string and for socat, which
            ' splits at spaces.
            devices.Start(3, "analyzer", version)
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       w.TabControl1.SelectedIndex = 1
                       w.VersionToolStripMenuItem.PerformClick()
                       Assert.True(WaitUntil(Function() boxes.Texts.Count = 1, 5))
                   End Sub)
            ' The box text is compared after Ui.Run returns, once the wait has seen exactly one
            ' box.
            Assert.Equal(expected, boxes.Texts(0))
        End Using
    End Sub

    <Fact>
    Public Sub CalibrationWizardZeroesShowsLiveValuesAndSpansWithTheTags()
        ' The third reading, 14, is what the wizard's live grid must show as 14.00 in the CO2 row.
        Using devices As New Devices("100 0.5 14 1 800 760")
            devices.Start(3, "analyzer")
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       w.TabControl1.SelectedIndex = 1
                       ' zero_current_analyzer returns an Object, so True is compared as Object
                       ' and not as Boolean.
                       Assert.Equal(Of Object)(True, w.zero_current_analyzer())
                       w.CalibrateToolStripMenuItem.PerformClick()
                       ' The wizard is the project's default instance, the one the Calibrate item
                       ' shows.
                       Dim wizard = Global.InfraView.My.MyProject.Forms.calibration_wizard
                       Assert.Equal("Welcome to the Calibration Wizard.", wizard.txt_title.Text)
                       wizard.next_button.PerformClick()
                       wizard.next_button.PerformClick()
                       ' Two Next clicks take the wizard from its welcome page through the zero.
                       Assert.Equal("Analyzer has been zeroed, please select Next to continue.", wizard.txt_status.Text)
                       wizard.next_button.PerformClick()
                       wizard.next_button.PerformClick()
                       Assert.Equal("Calibration Gas Tags", wizard.txt_title.Text)
                       ' Rows HC, CO, CO2, O2; CO2 left blank is sent as 0.
                       wizard.tags_grid(1, 0).Value = "1200"
                       wizard.tags_grid(1, 1).Value = "4.5"
                       wizard.tags_grid(1, 3).Value = "20.9"
                       wizard.next_button.PerformClick()
                       wizard.next_button.PerformClick()
                       Assert.Equal("Stabilize Gas Readings", wizard.txt_title.Text)
                       ' Cell (1, 2) is the value column of row 2, CO2; it fills only as readings
                       ' arrive, hence the wait and the failure message.
                       Assert.True(WaitUntil(Function() CStr(wizard.con_grid(1, 2).Value) = "14.00", 10), "no live concentrations")
                       wizard.next_button.PerformClick()
                       Assert.Equal("Analyzer spanned. Please press Next to continue.", wizard.txt_status.Text)
                       wizard.next_button.PerformClick()
                       Assert.Equal("Calibration Complete", wizard.txt_title.Text)
                       wizard.next_button.PerformClick()
                       ' The last Next on the Calibration Complete page hides the wizard.
                       Assert.False(wizard.Visible)
                   End Sub)
            Dim log = File.ReadAllText(devices.LogOf(3))
            Assert.Contains("CN8 command 1645", log)
            ' The span sends the tags in row order HC, CO, CO2, O2, giving 1200 4.5 0 20.9.
            Assert.Contains("span values 1200 4.5 0 20.9", log)
        End Using
    End Sub

End Class
