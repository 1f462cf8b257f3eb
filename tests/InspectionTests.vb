Imports System.Data.SQLite
Imports System.Reflection
Imports InfraView

''' <summary>The inspection form through its own handlers, each test on a new database.</summary>
Public Class InspectionTests

    ''' <summary>
    ''' The database sits at a fixed path under the user's Documents folder, and Fresh deletes it.
    ''' </summary>
    Private Shared ReadOnly Folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "InfraView")
    Private Shared ReadOnly Database As String = Path.Combine(Folder, "analyzer.db3")
    ''' <summary>
    ''' Holds the previous form so that the next Fresh can dispose it.
    ''' </summary>
    Private Shared last As frmApplication

    ''' <summary>A new inspection form, shown, and no database.</summary>
    Private Shared Function Fresh() As frmApplication
        If last IsNot Nothing Then last.Dispose()
        ' The folder must exist for the database to be created. Deleting the file leaves each test
        ' starting with no tables.
        Directory.CreateDirectory(Folder)
        File.Delete(Database)
        last = New frmApplication
        last.Show()
        Return last
    End Function

    ''' <summary>Calls a private member of the form; with no arguments, a Click handler.</summary>
    Private Shared Function Run(ByVal f As frmApplication, ByVal name As String, ParamArray args() As Object) As Object
        Try
            ' With no arguments, the handler gets the form as sender and EventArgs.Empty, as a
            ' Click handler would. Reflection wraps thrown exceptions, so the inner one is
            ' rethrown for Assert.ThrowsAny to see.
            Return GetType(frmApplication).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, If(args.Length = 0, {f, EventArgs.Empty}, args))
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>New Customer, then the customer and readings typed in (model year 2000).</summary>
    Private Shared Function Customer() As frmApplication
        Dim f = Fresh()
        Run(f, "btnAddCust_Click")
        ' The boxes and values pair by index, 14 of each. The values are split on single spaces,
        ' so none may contain one.
        Dim boxes = {f.txtLocation, f.txtInspName, f.txtOwner, f.txtModelYear, f.txtCylinder, f.txtOdometer, f.txtHC, f.txtCO, f.txtCO2, f.txtO2, f.txtIdleHC, f.txtIdleCO, f.txtIdleCO2, f.txtIdleO2}
        Dim values = "Bole Abebe Sara 2000 4 120000 120 0.5 14.5 1 90 0.25 14.5 1".Split(" "c)
        For i = 0 To boxes.Length - 1
            boxes(i).Text = values(i)
        Next
        Return f
    End Function

    ''' <summary>Runs body, answering its dialogs; returns their texts.</summary>
    Private Shared Function Answering(ByVal body As Action, Optional ByVal input As String = "", Optional ByVal each_tick As Action = Nothing) As List(Of String)
        ' Texts is read before the Using disposes the Dialogs object.
        Using dialogs As New Dialogs() With {.Input = input, .OnTick = each_tick}
            body()
            Return dialogs.Texts
        End Using
    End Function

    ''' <summary>The rows of a query, each as its values joined by spaces.</summary>
    Private Shared Function Rows(ByVal sql As String) As String()
        ' Each call opens its own connection to the file.
        Using db As New SQLiteConnection("Data Source=" & Database), query As New SQLiteCommand(sql, db)
            db.Open()
            Dim out As New List(Of String)
            Using reader = query.ExecuteReader()
                While reader.Read()
                    ' Each value is joined in its default text form, so 0.5 reads "0.5".
                    out.Add(String.Join(" ", Enumerable.Range(0, reader.FieldCount).Select(Function(i) reader.GetValue(i))))
                End While
            End Using
            Return out.ToArray()
        End Using
    End Function

    <Fact>
    Public Sub NewCustomerNumbersFrom101ThenPastTheHighestSaved()
        Ui.Run(Sub()
                   Dim f = Customer()
                   Assert.Equal("101", f.txtInspCnt.Text)
                   ' The date box starts with today's date in US English, with the month spelled
                   ' out.
                   Assert.StartsWith(Date.Now.ToString("MMMM dd, yyyy", Globalization.CultureInfo.CreateSpecificCulture("en-us")), f.txtDate.Text)
                   ' The first New Customer creates the database and seeds three limits rows.
                   Assert.Equal({"1980 700 5", "1990 500 3.5", "2500 350 2.5"}, Rows("SELECT Year, HC, CO FROM limits"))
                   Run(f, "btnAddRecord_Click")
                   Run(f, "btnAddCust_Click")
                   ' After 101 is saved, New Customer numbers past it and resets the owner box to
                   ' "Owner".
                   Assert.Equal("102", f.txtInspCnt.Text)
                   Assert.Equal("Owner", f.txtOwner.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub AJudgementBeforeAnyNewCustomerLeavesAnEmptyFileThatNewCustomerFills()
        Ui.Run(Sub()
                   Dim f = Fresh()
                   ' Judging before any table exists throws a SQLiteException, yet a zero-length
                   ' file is left behind.
                   Assert.ThrowsAny(Of SQLiteException)(Function() Run(f, "PassFail", 1985S, 3.0F, 450.0F))
                   Assert.Equal(0L, New FileInfo(Database).Length)
                   ' New Customer then builds the tables in that file and still starts at 101.
                   Run(f, "btnAddCust_Click")
                   Assert.Equal("101", f.txtInspCnt.Text)
                   Assert.True(Run(f, "PassFail", 1985S, 3.0F, 450.0F))
               End Sub)
    End Sub

    <Fact>
    Public Sub PassFailUsesTheFirstLimitsRowAtOrPastTheModelYear()
        Ui.Run(Sub()
                   Dim f = Fresh()
                   Run(f, "btnAddCust_Click")
                   ' 1980 is judged by the 1980 row (HC 700, CO 5.0), 1985 by the 1990 row (500, 3.5).
                   Assert.True(Run(f, "PassFail", 1980S, 5.0F, 700.0F))
                   ' 1985 has no row of its own, so the 1990 row judges it. HC 520 over 500 fails,
                   ' while exactly 500 and 3.5 pass, so the limits are inclusive. CO 3.6 fails.
                   Assert.False(Run(f, "PassFail", 1985S, 3.0F, 520.0F))
                   Assert.True(Run(f, "PassFail", 1985S, 3.5F, 500.0F))
                   Assert.False(Run(f, "PassFail", 1985S, 3.6F, 450.0F))
                   ' No row lies past 2500: the last verdict stands.
                   Assert.False(Run(f, "PassFail", 2600S, 0.0F, 0.0F))
                   ' tstResult holds the last verdict.
                   Assert.Equal("F", f.tstResult)
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesTheRowsAndARetestUpdatesTheFinalResult()
        Ui.Run(Sub()
                   Dim f = Customer()
                   Run(f, "btnAddRecord_Click")
                   ' Retest asks only for the inspection number. Given 101, it reloads the saved
                   ' customer and readings and switches to an After Repair test with the retest
                   ' boxes shown.
                   Assert.Equal({"Inspection Number"}, Answering(Sub() Run(f, "btnReTest_Click"), "101"))
                   Assert.Equal("Sara", f.txtOwner.Text)
                   Assert.Equal("90", f.txtIdleHC.Text)
                   Assert.Equal("After Repair", f.cmbInspType.Text)
                   Assert.True(f.grpRetest.Visible)
                   For Each box In {f.txtHCre, f.txtCOre, f.txtCO2re, f.txtO2re, f.txtIdleHCre, f.txtIdleCOre, f.txtIdleCO2re, f.txtIdleO2re}
                       box.Text = "2"
                   Next
                   f.tstResult = "P"
                   ' The second save adds a results row with the retest values and P, and sets the
                   ' customer's FinalResult to P. The first results row keeps its F.
                   Run(f, "btnAddRecord_Click")
                   Assert.Equal({"101 Bole Abebe Sara 2000 4 120000 P"}, Rows("SELECT InspCnt, InspLoc, InspName, VehOwnName, VehModYear, NumCyl, Odometer, FinalResult FROM customer"))
                   Assert.Equal({"101 Initial 120 0.5 14.5 1 90 0.25 14.5 1 F", "101 After Repair 2 2 2 2 2 2 2 2 P"}, Rows("SELECT InspCnt, InspType, HC, CO, CO2, O2, IdleRPM_HC, IdleRPM_CO, IdleRPM_CO2, IdleRPM_O2, Result FROM results"))
               End Sub)
    End Sub

    <Fact>
    Public Sub RetestOfAMissingNumberLoadsNothing()
        Ui.Run(Sub()
                   Dim f = Customer()
                   Run(f, "btnAddRecord_Click")
                   ' 999 matches no saved inspection, so no customer is loaded and the retest
                   ' boxes stay hidden.
                   Answering(Sub() Run(f, "btnReTest_Click"), "999")
                   Assert.Equal("Owner", f.txtOwner.Text)
                   Assert.Equal("", f.txtHC.Text)
                   Assert.False(f.grpRetest.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintWritesTheReportWithTheTestsValues()
        Ui.Run(Sub()
                   Dim f = Customer()
                   f.lbl2500Result.Text = "PASS"
                   Dim printer = Path.Combine(Folder, "Printer")
                   Directory.CreateDirectory(printer)
                   ' Files already there are excluded, so Single finds the one image this print
                   ' writes. It fails if there is none, or more than one.
                   Dim before = Directory.GetFiles(printer, "*.png")
                   Answering(Sub() Run(f, "btnPrint_Click"))
                   Dim report = Global.InfraView.My.MyProject.Forms.frmPrintReport
                   Assert.Equal({"Sara", "120", "90", "PASS"}, {report.txtOwnerName.Text, report.txtHCa.Text, report.txtHCb.Text, report.txtResulta.Text})
                   Dim written = Directory.GetFiles(printer, "*.png").Except(before).Single()
                   Using image As New Drawing.Bitmap(written)
                       ' The report is written as an 850 by 1100 pixel PNG.
                       Assert.Equal(New Size(850, 1100), image.Size)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub InfraViewButtonShowsTheAnalyzerWindow()
        Ui.Run(Sub()
                   Dim w = FreshMainWindow()
                   w.Hide()
                   ' The button on a new inspection form shows the hidden main window.
                   Run(Fresh(), "btnStartInfraView_Click")
                   Assert.True(w.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub StartTestJudges2500RpmThenIdleAndStopTestAbortsTheNext()
        ' HC 400 in these readings exceeds the 2500 row's HC 350.
        Using devices As New Devices("400 0.5 14.2 1.1 2500 760")
            devices.Start(3, "analyzer")
            Ui.Run(Sub()
                       Dim w = FreshMainWindow()
                       Dim f = Customer()
                       ' Model year 2000 is judged by the 2500 row: HC 350, CO 2.5.
                       Dim said = Answering(Sub() Run(f, "btnStartMeasure_Click"), each_tick:=Sub() If f.lblMessage.Text.Contains("Idle") Then File.WriteAllText(devices.Readings, "120 0.5 14.2 1.1 900 760"))
                       ' Once the message names the idle phase, the readings switch to HC 120,
                       ' which passes. The 2500 phase has already failed, and the dialogs are the
                       ' PARK prompt and then the result.
                       Assert.Equal({"Please set the transmission to PARK.", "Test Failed"}, said)
                       Assert.Equal({"400", "120", "FAIL", "PASS", "Test FAILED"}, {f.txtHC.Text, f.txtIdleHC.Text, f.lbl2500Result.Text, f.lblIdleResult.Text, f.lblMessage.Text})
                       Assert.Equal({"2500", "900"}, {f.txtRPM.Text, f.txtIdleRPM.Text})
                       ' A failed phase fails the saved test, whichever phase it was.
                       Run(f, "btnAddRecord_Click")
                       ' The join gives one row, with FinalResult and Result both F.
                       Assert.Equal({"F F"}, Rows("SELECT FinalResult, Result FROM customer JOIN results USING (InspCnt)"))
                       ' The next test gets readings; Stop Test ends it once they show, or after 10 s.
                       File.WriteAllText(devices.Readings, "130 0.5 14.2 1.1 900 760")
                       Dim deadline = Date.Now.AddSeconds(10)
                       ' Clicking Start Measure again while a test runs stops it. The deadline
                       ' still lets the click happen if 130 never reaches the summary.
                       Answering(Sub() Run(f, "btnStartMeasure_Click"), each_tick:=Sub() If f.lblMessage.Text.Contains("2500") AndAlso (CStr(w.DataGridView1(1, 0).Value) = "130" OrElse Date.Now > deadline) Then Run(f, "btnStartMeasure_Click"))
                       Assert.Equal({"130", "Test Aborted", "Start Test"}, {CStr(w.DataGridView1(1, 0).Value), f.lblMessage.Text, f.btnStartMeasure.Text})
                       ' Aborting also takes the analyzer out of measurement mode.
                       Assert.False(CBool(w.analyzer_list(0).measurement_mode))
                   End Sub)
        End Using
    End Sub

End Class
