Imports InfraView

''' <summary>Printing through the printer stand-in, which leaves each job in a file; About and Exit.</summary>
Public Class PrintTests

    ''' <summary>
    ''' Each print job lands as a file in this folder under My Documents, so a test finds its jobs
    ''' by comparing the folder's listing before and after an action.
    ''' </summary>
    Private Shared ReadOnly Printer As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "InfraView", "Printer")

    ''' <summary>The files the printer wrote while body ran.</summary>
    Private Shared Function Jobs(ByVal body As Action) As String()
        ' The folder must exist before it is listed, because Directory.GetFiles throws on a
        ' missing folder.
        Directory.CreateDirectory(Printer)
        Dim before = Directory.GetFiles(Printer)
        body()
        ' Paths are compared as whole strings, so a job that rewrote a file already present would
        ' not be counted.
        Return Directory.GetFiles(Printer).Except(before).ToArray()
    End Function

    ''' <summary>Whether an image has more than one colour.</summary>
    Private Shared Function NotBlank(ByVal image As Bitmap) As Boolean
        ' Only the pixels on a 7-pixel grid are compared with the top-left pixel. For a 600×400
        ' region that is 86 × 58 = 4988 samples, so a mark lying wholly between grid points goes
        ' unseen.
        Dim first = image.GetPixel(0, 0)
        For x = 0 To image.Width - 1 Step 7
            For y = 0 To image.Height - 1 Step 7
                If image.GetPixel(x, y) <> first Then Return True
            Next
        Next
        ' Every sampled pixel matched the first one, so the image counts as blank.
        Return False
    End Function

    <Fact>
    Public Sub AnalyzersDataReportHoldsTheCustomerAndEachReading()
        ' The owner name is stored with SaveSetting under the program's title; the report is
        ' expected to print it as a heading line.
        SaveSetting(Global.InfraView.My.MyProject.Application.Info.Title, "owner_info", "owner_name", "Ridge Garage")
        Using dialogs As New Dialogs()
            Ui.Run(Sub()
                       ' With statistics on, the summary cells the report reads hold "value / mean".
                       Dim w = FreshMainWindow(Sub(ini) ini.WriteString("Statistics", "enabled", "yes"))
                       ' The six values line up, in order, with the HC, CO, CO2, O2, RPM and
                       ' Pressure rows that the checks below expect.
                       GraphTests.Feed(w, 0, {120, 0.5, 14, 1, 800, 0})
                       ' The handler is registered before printing starts because the customer
                       ' form opens modally during the print. Dialogs then fills the form and
                       ' presses OK on its behalf.
                       dialogs.Handlers("frmCustomer") = Sub(f)
                                                             Dim c = CType(f, frmCustomer)
                                                             c.txtWO.Text = "WO-17"
                                                             c.txtName.Text = "Ada Tesfaye"
                                                             c.txtMake.Text = "Ford"
                                                             c.txtTech.Text = "Lem"
                                                             c.comments.Text = "idle rough"
                                                             c.OK_Button.PerformClick()
                                                         End Sub
                       ' The print dialog itself is answered OK by Dialogs' default Answer. Single
                       ' makes the test fail unless exactly one job file appears.
                       Dim report = File.ReadAllLines(Jobs(Sub() w.PrintToolStripMenuItem.PerformClick()).Single())
                       ' Lines are compared after Trim, so leading and trailing padding does not
                       ' matter. Fields left empty on the customer form are expected to print as
                       ' underscores.
                       For Each line In {"Date: " & Today, "W/O: WO-17", "Ridge Garage", "Customer: Ada Tesfaye", "Make:  Ford   Model:  __________Serial:  __________", "Unit:  __________  Hours:  __________Tech:  Lem", "Analyzer Readings", "Barometer Readings", "  Comments: "}
                           Assert.Contains(report, Function(l) l.Trim() = line.Trim())
                       Next
                       ' EndsWith leaves the start of each reading line free and checks only the
                       ' padded label, the value and the unit.
                       Assert.Contains(report, Function(l) l.EndsWith("    HC      = 120 PPM"))
                       Assert.Contains(report, Function(l) l.EndsWith("    CO      = 0.50 %"))
                       ' The expected Pressure line holds the unit with no number.
                       Assert.Contains(report, Function(l) l.EndsWith("    Pressure      = mmHg"))
                       ' The comments text is expected to be the report's final line.
                       Assert.EndsWith("idle rough", report.Last())
                       ' Cancelled, the customer form or the print dialog prints nothing.
                       dialogs.Handlers("frmCustomer") = Sub(f) CType(f, frmCustomer).Cancel_Button.PerformClick()
                       ' Cancelling the customer form has to stop the job before anything reaches
                       ' the printer folder.
                       Assert.Empty(Jobs(Sub() w.PrintToolStripMenuItem.PerformClick()))
                       ' The customer form is accepted again, so that the cancel set next reaches
                       ' the print dialog.
                       dialogs.Handlers("frmCustomer") = Sub(f) CType(f, frmCustomer).OK_Button.PerformClick()
                       dialogs.Answer = DialogResult.Cancel
                       ' Printing from the analyzer list view is checked as well; the cancelled
                       ' print dialog should leave no file behind.
                       Assert.Empty(Jobs(Sub() Ui.Click(w.analyzerView, "Print Analyzers' Data")))
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ScreenshotIsTheWindowAsShown()
        Using dialogs As New Dialogs()
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       GraphTests.Feed(w, 0, {120, 0.5, 14, 1, 800, 0})
                       ' Tab 1 is selected so that the screenshot shows a device tab rather than
                       ' the summary.
                       w.TabControl1.SelectedIndex = 1
                       Dim job = Jobs(Sub() MeasurementTests.Activate(w, 0, "Print Screenshot")).Single()
                       ' A landscape page holds the window inside its margins.
                       Using image As New Bitmap(job)
                           ' A width greater than the height marks a landscape page.
                           Assert.Equal(New Size(1100, 850), image.Size)
                           ' The region from (100,100), 600×400, lies inside the page margins; it
                           ' must hold more than one colour, which shows the window was drawn
                           ' there.
                           Assert.True(NotBlank(image.Clone(New Rectangle(100, 100, 600, 400), image.PixelFormat)))
                       End Using
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ControlArraysTakeTheSeparatorAndMayBeEmpty()
        Dim panel As New Panel
        panel.Controls.AddRange({New Label With {.Name = "lbl_0"}, New Label With {.Name = "lbl_2"}})
        ' The array is indexed by the number after the separator, and its length is the highest
        ' index plus one. Here "lbl_0" and "lbl_2" give three slots, and slot 1 stays Nothing.
        Dim found = CType(ControlArrayUtils.getControlArray(panel.Controls, "lbl", "_"), Label())
        Assert.Equal({"lbl_0", Nothing, "lbl_2"}, found.Select(Function(l) l?.Name))
        ' The mixed form counts the same three slots.
        Assert.Equal(3, ControlArrayUtils.getMixedControlArray(panel.Controls, "lbl", "_").Length)
        ' With no control matching the prefix, the result is an empty array rather than Nothing.
        Assert.Empty(ControlArrayUtils.getControlArray(panel.Controls, "txt"))
    End Sub

    <Fact>
    Public Sub AnalyzerDataFormShowsTheReadingsAndPrintsThem()
        Using dialogs As New Dialogs()
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       GraphTests.Feed(w, 0, {120, 0.5, 14, 1, 800, 0})
                       ' The first activation opens the summary form; the later activations reuse
                       ' the same default instance.
                       MeasurementTests.Activate(w, 0, "Print Data")
                       Dim summary = Global.InfraView.My.MyProject.Forms.PrintSummaryForm
                       Assert.True(summary.Visible)
                       ' A logo three times as wide as high keeps its shape, shown once or again.
                       Dim logo = Path.Combine(Path.GetTempPath(), "infraview-logo.png")
                       Using image As New Bitmap(300, 100)
                           image.Save(logo)
                       End Using
                       SaveSetting(Global.InfraView.My.MyProject.Application.Info.Title, "printing_info", "logo_path", logo)
                       MeasurementTests.Activate(w, 0, "Print Data")
                       Dim size = summary.pbxLogo.Size
                       ' The form is shown a second time so that any change of the logo box's size
                       ' on repeated display would show up.
                       MeasurementTests.Activate(w, 0, "Print Data")
                       ' The logo path is cleared again, so later tests do not load this file.
                       SaveSetting(Global.InfraView.My.MyProject.Application.Info.Title, "printing_info", "logo_path", "")
                       Assert.Equal(size, summary.pbxLogo.Size)
                       ' The last argument rounds both values to one decimal place before
                       ' comparing them.
                       Assert.Equal(3.0, size.Width / size.Height, 1)
                       Assert.Equal("Analyzer", summary.txtTitle.Text)
                       ' Hidden text boxes are skipped, so only the readings actually shown are
                       ' compared.
                       Dim shown = summary.grpPrintData.Controls.OfType(Of TextBox).Where(Function(t) t.Visible).Select(Function(t) t.Text).ToArray()
                       ' Both lists are sorted, so the check ignores the order of the boxes.
                       Assert.Equal({"0.00 mmHg", "1.00 %", "120 PPM", "14.00 %", "800 RPM", "0.50 %"}.OrderBy(Function(s) s), shown.OrderBy(Function(s) s))
                       ' Queued window messages are pumped before the print button is clicked.
                       Application.DoEvents()
                       Dim job = Jobs(Sub() summary.btnPrint.PerformClick()).Single()
                       Using image As New Bitmap(job)
                           ' Unlike the screenshot, this page is portrait: 850 wide and 1100 high.
                           Assert.Equal(New Size(850, 1100), image.Size)
                           Assert.True(NotBlank(image.Clone(New Rectangle(100, 100, 600, 400), image.PixelFormat)))
                       End Using
                       ' The print button is expected to be visible again once the job is done.
                       Assert.True(summary.btnPrint.Visible)
                       ' Cancelled, the print dialog prints nothing.
                       dialogs.Answer = DialogResult.Cancel
                       Assert.Empty(Jobs(Sub() summary.btnPrint.PerformClick()))
                       summary.Close()
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramAndExitClosesIt()
        Ui.Run(Sub()
                   Dim w = FreshMainWindow()
                   w.AboutToolStripMenuItem.PerformClick()
                   Dim about = Global.InfraView.My.MyProject.Forms.AboutBox
                   ' The program's information comes from the assembly that runs, here the test runner.
                   Assert.True(about.Visible)
                   Assert.Equal("About " & Global.InfraView.My.MyProject.Application.Info.Title, about.Text)
                   Assert.EndsWith("  (DEMO)", about.LabelProductName.Text)
                   about.OKButton.PerformClick()
                   w.ExitToolStripMenuItem.PerformClick()
                   Assert.False(w.Visible)
               End Sub)
    End Sub

End Class
