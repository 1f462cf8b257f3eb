' Runs a two-phase exhaust test on one vehicle, at 2500 RPM and then at idle, and keeps customers,
' results and pass limits in a SQLite file under Documents\InfraView. Gas and RPM readings come
' from rows 0 to 4 of column 1 of MainWindow.DataGridView1: HC, CO, CO2, O2 and RPM.
' btnAddCust_Click or btnReTest_Click prepares the form and sets reTest. btnStartMeasure_Click
' then runs the timed phases and calls PassFail once per phase, and btnAddRecord_Click writes the
' rows. reTest chooses which set of boxes every handler uses, tstResult carries the verdict from
' PassFail into the saved rows, and currentDateTime is stamped at preparation and reused at save.
' Every database method first sets the process current directory, because DBfilename is a bare
' file name resolved against it.
Imports System.Environment
Imports System.IO
Imports System.Data.SQLite
Imports System.Globalization


Public Class frmApplication
    ''' <summary>
    ''' Relative name, so it opens whichever file sits in the current directory; every method sets
    ''' that to Documents\InfraView before connecting.
    ''' </summary>
    Public DBfilename As String = "analyzer.db3"
    ''' <summary>
    ''' True after btnReTest_Click and False after btnAddCust_Click. While True, handlers read and
    ''' write the boxes ending in "re" instead of the initial ones, and saving updates the customer
    ''' row instead of inserting one.
    ''' </summary>
    Public reTest As Boolean = False
    ''' <summary>
    ''' Holds "P" or "F". PassFail writes it, a failed phase forces "F", and btnAddRecord_Click
    ''' stores it in both FinalResult and Result. It starts as "F".
    ''' </summary>
    Public tstResult As String = "F"
    ''' <summary>
    ''' When True, btnGetData_Click and btnAddRecord_Click use fixed readings instead of the
    ''' analyzer grid.
    ''' </summary>
    Public noanalyzer As Boolean = False
    ''' <summary>
    ''' Set when a customer or retest is prepared; saved as InspDate. Until one of those handlers
    ''' runs, it holds Date's default value.
    ''' </summary>
    Private currentDateTime As Date
    ''' <summary>
    ''' Shared between the running measurement and a later Stop click. Every wait loop checks it
    ''' after Application.DoEvents.
    ''' </summary>
    Private testRunning As Boolean



    ''' <summary>
    ''' Opens the analyzer window whose grid supplies every reading this form uses.
    ''' </summary>
    Private Sub btnStartInfraView_Click(sender As System.Object, e As System.EventArgs) Handles btnStartInfraView.Click
        MainWindow.Show()

    End Sub


    ''' <summary>
    ''' Copies one snapshot of the current readings into the initial boxes or, during a retest, into
    ''' the "re" boxes, leaving them read-only afterwards.
    ''' </summary>
    Private Sub btnGetData_Click(sender As System.Object, e As System.EventArgs) Handles btnGetData.Click
        If Not reTest Then
            txtHC.ReadOnly = False
            txtCO.ReadOnly = False
            txtCO2.ReadOnly = False
            txtO2.ReadOnly = False
            txtIdleCO.ReadOnly = False
            txtIdleHC.ReadOnly = False
            txtIdleCO2.ReadOnly = False
            txtIdleO2.ReadOnly = False
            ' The fixed values take the place of the grid, so the form can be exercised without a
            ' connected analyzer.
            If noanalyzer Then
                txtHC.Text = "550"
                txtCO.Text = "2.6"
                txtCO2.Text = "5"
                txtO2.Text = "0"
                txtIdleHC.Text = "295"
                txtIdleCO.Text = "2"
                txtIdleCO2.Text = "4.8"
                txtIdleO2.Text = "0"
            Else
                ' Rows 0 to 3 are HC, CO, CO2 and O2. The idle boxes are filled from the same
                ' rows, so both phases show the same snapshot.
                txtHC.Text = MainWindow.DataGridView1(1, 0).Value
                txtCO.Text = MainWindow.DataGridView1(1, 1).Value
                txtCO2.Text = MainWindow.DataGridView1(1, 2).Value
                txtO2.Text = MainWindow.DataGridView1(1, 3).Value
                txtIdleHC.Text = MainWindow.DataGridView1(1, 0).Value
                txtIdleCO.Text = MainWindow.DataGridView1(1, 1).Value
                txtIdleCO2.Text = MainWindow.DataGridView1(1, 2).Value
                txtIdleO2.Text = MainWindow.DataGridView1(1, 3).Value
            End If


            ' Relocking leaves the values viewable but not editable until ClearForm or a
            ' measurement unlocks them again.
            txtHC.ReadOnly = True
            txtCO.ReadOnly = True
            txtCO2.ReadOnly = True
            txtO2.ReadOnly = True
            txtIdleCO.ReadOnly = True
            txtIdleHC.ReadOnly = True
            txtIdleCO2.ReadOnly = True
            txtIdleO2.ReadOnly = True
        Else
            ' Retest branch: the same steps on the "re" boxes, with a different fixed HC value for
            ' the no-analyzer case.
            txtHCre.ReadOnly = False
            txtCOre.ReadOnly = False
            txtCO2re.ReadOnly = False
            txtO2re.ReadOnly = False
            txtIdleCOre.ReadOnly = False
            txtIdleHCre.ReadOnly = False
            txtIdleCO2re.ReadOnly = False
            txtIdleO2re.ReadOnly = False
            If noanalyzer Then
                txtHCre.Text = "355"
                txtCOre.Text = "2.4"
                txtCO2re.Text = "5"
                txtO2re.Text = "0"
                txtIdleHCre.Text = "295"
                txtIdleCOre.Text = "2"
                txtIdleCO2re.Text = "4.8"
                txtIdleO2re.Text = "0"
            Else
                txtHCre.Text = MainWindow.DataGridView1(1, 0).Value
                txtCOre.Text = MainWindow.DataGridView1(1, 1).Value
                txtCO2re.Text = MainWindow.DataGridView1(1, 2).Value
                txtO2re.Text = MainWindow.DataGridView1(1, 3).Value
                txtIdleHCre.Text = MainWindow.DataGridView1(1, 0).Value
                txtIdleCOre.Text = MainWindow.DataGridView1(1, 1).Value
                txtIdleCO2re.Text = MainWindow.DataGridView1(1, 2).Value
                txtIdleO2re.Text = MainWindow.DataGridView1(1, 3).Value
            End If


            txtHCre.ReadOnly = True
            txtCOre.ReadOnly = True
            txtCO2re.ReadOnly = True
            txtO2re.ReadOnly = True
            txtIdleHCre.ReadOnly = True
            txtIdleCO2re.ReadOnly = True
            txtIdleCOre.ReadOnly = True
            txtIdleO2re.ReadOnly = True
        End If
        ' Repaints at once rather than waiting for the message loop.
        Refresh()
    End Sub

    ''' <summary>
    ''' Returns whether the given model year, CO and HC are within limits. It sets tstResult as a
    ''' side effect, and the Boolean is derived from that field.
    ''' </summary>
    Private Function PassFail(tstYear As Int16, tstCO As Single, tstHC As Single) As Boolean
        Dim recYear As Int16

        Dim recCO, recHC As Single
        Dim mySQLdb As New SQLiteConnection
        Dim sql As String
        Dim query As SQLiteCommand
        Dim reader As SQLiteDataReader


        ' The directory is created here if needed. If creation fails, the exception is only
        ' written to the console, and the connection below opens DBfilename in Documents instead.
        Directory.SetCurrentDirectory(My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        Try
            If Not Directory.Exists("InfraView") Then
                Directory.CreateDirectory("InfraView")
            End If
            Directory.SetCurrentDirectory("InfraView")
        Catch e As Exception
            Console.WriteLine("The directory InfraView cannot be created", e.ToString())
        End Try

        mySQLdb.ConnectionString = "Data Source=" + DBfilename + ";"
        mySQLdb.Open()
        query = mySQLdb.CreateCommand()

        ' The query has no WHERE or ORDER BY. The loop takes the first row, in the order SQLite
        ' returns them, whose Year is at least tstYear, so the limits behave as upper year bounds.
        sql = "SELECT YEAR, HC, CO FROM limits ;"
        query.CommandText = sql
        reader = query.ExecuteReader()

        If reader.HasRows Then
            While reader.Read
                recYear = reader.GetInt16(0)
                recHC = reader.GetFloat(1)
                recCO = reader.GetFloat(2)
                ' Example with the seeded limits: tstYear 1985 skips the 1980 row and stops at
                ' 1990. HC 450 ≤ 500 and CO 3.0 ≤ 3.5 give "P", while HC 520 would give "F". Both
                ' gases must be within their limits to pass.
                If tstYear <= recYear Then
                    If tstHC <= recHC And tstCO <= recCO Then
                        tstResult = "P"
                    Else
                        tstResult = "F"
                    End If
                    ' Only the first matching row counts; later rows with higher years are never
                    ' compared.
                    Exit While
                End If
            End While
        End If

        reader.Close()
        query.Dispose()
        mySQLdb.Close()
        ' If no row matches, for example a model year above every Year or an empty limits table,
        ' tstResult keeps whatever value the last call left.
        If tstResult = "P" Then
            Return True
        Else : Return False
        End If
    End Function

    ''' <summary>
    ''' Starts the test on one click and stops it on the next, using the button caption as the mode
    ''' flag. A started run keeps executing inside this handler, pumping messages through
    ''' Application.DoEvents until both phases finish or testRunning is cleared.
    ''' </summary>
    Private Sub btnStartMeasure_Click(sender As System.Object, e As System.EventArgs) Handles btnStartMeasure.Click
        Dim tmpCO, tmpCO2, tmpHC, tmpO2, tmpRPM As Single
        Dim passIdle As Boolean
        Dim message As String = "Please set the transmission to PARK."
        Dim rpmValue As Single
        Dim pass2500 As Boolean
        Dim resultMessage As String = "Test Passed"


        ' Number of one-step iterations in each phase. Only the last five feed the average.
        Dim timeout As Integer = 30
        Dim i, j As Integer

        ' Stop arrives as a second click, handled through Application.DoEvents inside the loops
        ' below while the first click is still running. Clearing testRunning makes that first run exit.
        If btnStartMeasure.Text = "Stop Test" Then
            ' Stops analyzer 0 only if it is still recording, so an abort after the final stop
            ' call does not restart it.
            If MainWindow.analyzer_list(0).measurement_mode Then      ' detector is recording test. STOP!      
                MainWindow.start_stop_measurement(0)
            End If
            lblMessage.Text = "Test Aborted"
            Me.Refresh()
            btnStartMeasure.Text = "Start Test"
            btnStartMeasure.Refresh()
            lblTimer.Text = ""
            testRunning = False

        Else
            ' Must be set before any loop below, because each loop exits as soon as it reads
            ' False.
            testRunning = True
            lblTimer.Text = ""
            btnAddRecord.Hide()
            MainWindow.StartPosition = FormStartPosition.Manual
            ' Places the analyzer window 10 pixels right of this form's right edge.
            MainWindow.Left = Me.Location.X + Me.Width + 10

            btnStartMeasure.Text = "Stop Test"
            btnStartMeasure.Refresh()



            MainWindow.Hide()

            ' The same call is made again at the end of the run and in the Stop branch. In the
            ' Stop branch, measurement_mode decides whether it is needed, so it switches recording
            ' on analyzer 0.
            MainWindow.start_stop_measurement(0)      ' acquiring startup RPM information

            ' If recording did not start, the run ends here with the button reset and nothing
            ' measured.
            If Not MainWindow.analyzer_list(0).measurement_mode Then
                lblMessage.Text = "Not Connected to Analyzer"
                Me.Refresh()
                btnStartMeasure.Text = "Start Test"
                btnStartMeasure.Refresh()
                testRunning = False

            Else
                ' Modal, so nothing below runs until the operator dismisses it.
                MsgBox(message)
                lblMessage.Text = "Please Set the Engine to 2500 RPM"
                Me.Refresh()


                rpmValue = 0
                ' Waits until RPM (grid row 4) is within 250 of 2500, inclusive. With no pause
                ' between checks, the loop spins continuously and relies on DoEvents to keep the
                ' UI and Stop button alive.
                Do While rpmValue < 2250 Or rpmValue > 2750
                    Application.DoEvents()
                    ' Exit Sub ends the run mid-phase. The Stop branch has already reset the
                    ' button, message and timer text.
                    If Not testRunning Then Exit Sub
                    rpmValue = MainWindow.DataGridView1(1, 4).Value

                Loop

                ' Unlocked so the live readings below can be written each step.
                txtHC.ReadOnly = False
                txtCO.ReadOnly = False
                txtO2.ReadOnly = False
                txtCO2.ReadOnly = False

                ' Running sums must start at zero for each phase, because the idle phase reuses
                ' the same variables.
                tmpHC = 0
                tmpCO = 0
                tmpCO2 = 0
                tmpO2 = 0
                tmpRPM = 0
                lblTimer.Visible = True
                Label6.Visible = True
                lblTimer.ForeColor = Color.Red
                ' Each step shows live readings, then waits through delay(1). The timer label
                ' counts 29 down to 0, and it turns green from step 26, where averaging begins.
                For i = 1 To timeout
                    Application.DoEvents()
                    If Not testRunning Then Exit Sub
                    If i = 26 Then
                        lblTimer.ForeColor = Color.Green
                    End If
                    lblTimer.Text = Convert.ToString(30 - i)
                    If Not reTest Then
                        txtHC.Text = Convert.ToString(MainWindow.DataGridView1(1, 0).Value)
                        txtCO.Text = Convert.ToString(MainWindow.DataGridView1(1, 1).Value)
                        txtCO2.Text = Convert.ToString(MainWindow.DataGridView1(1, 2).Value)
                        txtO2.Text = Convert.ToString(MainWindow.DataGridView1(1, 3).Value)
                    Else
                        txtHCre.Text = Convert.ToString(MainWindow.DataGridView1(1, 0).Value)
                        txtCOre.Text = Convert.ToString(MainWindow.DataGridView1(1, 1).Value)
                        txtCO2re.Text = Convert.ToString(MainWindow.DataGridView1(1, 2).Value)
                        txtO2re.Text = Convert.ToString(MainWindow.DataGridView1(1, 3).Value)
                    End If


                    Me.Refresh()
                    ' Steps 26 to 30 inclusive contribute, so exactly five samples are summed. If
                    ' timeout or 25 changes, the divisor of 5 below must change with it.
                    If i > 25 Then          '5 sec averaging
                        tmpHC += MainWindow.DataGridView1(1, 0).Value
                        tmpCO += MainWindow.DataGridView1(1, 1).Value
                        tmpCO2 += MainWindow.DataGridView1(1, 2).Value
                        tmpO2 += MainWindow.DataGridView1(1, 3).Value
                        tmpRPM += MainWindow.DataGridView1(1, 4).Value
                    End If


                    delay(1)

                Next
                lblTimer.Visible = False
                Label6.Visible = False

                ' Average of the five samples. Example: HC samples summing to 1752.5 give 350.5.
                tmpHC = tmpHC / 5
                tmpCO = tmpCO / 5
                tmpCO2 = tmpCO2 / 5
                tmpO2 = tmpO2 / 5
                tmpRPM = tmpRPM / 5
                ' HC alone is rounded to a whole number, halves away from zero, so 350.5 becomes
                ' 351. The text then suits the Convert.ToInt32 used when saving.
                tmpHC = Math.Round(tmpHC, 0, MidpointRounding.AwayFromZero)

                If Not reTest Then
                    txtHC.Text = Convert.ToString(tmpHC)
                    txtCO.Text = Convert.ToString(tmpCO)
                    txtCO2.Text = Convert.ToString(tmpCO2)
                    txtO2.Text = Convert.ToString(tmpO2)
                    txtRPM.Text = Convert.ToString(tmpRPM)


                    txtCO2.ReadOnly = True
                    txtO2.ReadOnly = True
                    txtHC.ReadOnly = True
                    txtCO.ReadOnly = True
                Else
                    txtHCre.Text = Convert.ToString(tmpHC)
                    txtCOre.Text = Convert.ToString(tmpCO)
                    txtCO2re.Text = Convert.ToString(tmpCO2)
                    txtO2re.Text = Convert.ToString(tmpO2)
                    txtRPM.Text = Convert.ToString(tmpRPM)


                    txtCO2re.ReadOnly = True
                    txtO2re.ReadOnly = True
                    txtHCre.ReadOnly = True
                    txtCOre.ReadOnly = True
                End If

                ' txtModelYear.Text is converted to Int16 implicitly by the call, so the box must
                ' hold a whole-number year. For example, HC 351 against the 350 limit fails.
                pass2500 = PassFail(txtModelYear.Text, tmpCO, tmpHC)
                If pass2500 Then
                    lbl2500Result.Text = "PASS"
                Else
                    lbl2500Result.Text = "FAIL"
                End If


                lblMessage.Text = "Please Set the Engine to Idle RPM"
                Me.Refresh()
                ' rpmValue still holds a value from the 2500 window, so this loop always polls
                ' until RPM falls within 800 to 1050 inclusive.
                Do While rpmValue < 800 Or rpmValue > 1050
                    Application.DoEvents()
                    If Not testRunning Then Exit Sub
                    rpmValue = MainWindow.DataGridView1(1, 4).Value

                Loop

                ' Same phase as above, applied to the idle boxes of whichever set reTest selects.
                If Not reTest Then
                    txtIdleHC.ReadOnly = False
                    txtIdleCO.ReadOnly = False
                    txtIdleCO2.ReadOnly = False
                    txtIdleO2.ReadOnly = False
                Else : txtIdleHCre.ReadOnly = False
                    txtIdleCOre.ReadOnly = False
                    txtIdleCO2re.ReadOnly = False
                    txtIdleO2re.ReadOnly = False
                End If


                tmpHC = 0
                tmpCO = 0
                tmpCO2 = 0
                tmpO2 = 0
                tmpRPM = 0
                lblTimer.Visible = True
                Label6.Visible = True
                lblTimer.ForeColor = Color.Red
                ' Idle phase: the same 30-step timing and five-sample average as the 2500 phase.
                For j = 1 To timeout
                    Application.DoEvents()
                    If Not testRunning Then Exit Sub
                    If j = 26 Then
                        lblTimer.ForeColor = Color.Green
                    End If
                    lblTimer.Text = Convert.ToString(30 - j)
                    If Not reTest Then
                        txtIdleHC.Text = Convert.ToString(MainWindow.DataGridView1(1, 0).Value)
                        txtIdleCO.Text = Convert.ToString(MainWindow.DataGridView1(1, 1).Value)
                        txtIdleCO2.Text = Convert.ToString(MainWindow.DataGridView1(1, 2).Value)
                        txtIdleO2.Text = Convert.ToString(MainWindow.DataGridView1(1, 3).Value)
                    Else
                        txtIdleHCre.Text = Convert.ToString(MainWindow.DataGridView1(1, 0).Value)
                        txtIdleCOre.Text = Convert.ToString(MainWindow.DataGridView1(1, 1).Value)
                        txtIdleCO2re.Text = Convert.ToString(MainWindow.DataGridView1(1, 2).Value)
                        txtIdleO2re.Text = Convert.ToString(MainWindow.DataGridView1(1, 3).Value)
                    End If

                    Me.Refresh()
                    If j > 25 Then          '5 sec averaging
                        tmpHC += MainWindow.DataGridView1(1, 0).Value
                        tmpCO += MainWindow.DataGridView1(1, 1).Value
                        tmpCO2 += MainWindow.DataGridView1(1, 2).Value
                        tmpO2 += MainWindow.DataGridView1(1, 3).Value
                        tmpRPM += MainWindow.DataGridView1(1, 4).Value
                    End If


                    delay(1)

                Next
                lblTimer.Visible = False
                Label6.Visible = False

                ' The same averaging and HC rounding as the 2500 phase.
                tmpHC = tmpHC / 5
                tmpCO = tmpCO / 5
                tmpCO2 = tmpCO2 / 5
                tmpO2 = tmpO2 / 5
                tmpRPM = tmpRPM / 5
                tmpHC = Math.Round(tmpHC, 0, MidpointRounding.AwayFromZero)
                If Not reTest Then
                    txtIdleHC.Text = Convert.ToString(tmpHC)
                    txtIdleCO.Text = Convert.ToString(tmpCO)
                    txtIdleCO2.Text = Convert.ToString(tmpCO2)
                    txtIdleO2.Text = Convert.ToString(tmpO2)
                    txtIdleRPM.Text = Convert.ToString(tmpRPM)


                    txtIdleHC.ReadOnly = True
                    txtIdleCO.ReadOnly = True
                    txtIdleCO2.ReadOnly = True
                    txtIdleO2.ReadOnly = True
                Else
                    txtIdleHCre.Text = Convert.ToString(tmpHC)
                    txtIdleCOre.Text = Convert.ToString(tmpCO)
                    txtIdleCO2re.Text = Convert.ToString(tmpCO2)
                    txtIdleO2re.Text = Convert.ToString(tmpO2)
                    txtIdleRPM.Text = Convert.ToString(tmpRPM)


                    txtIdleHCre.ReadOnly = True
                    txtIdleCOre.ReadOnly = True
                    txtIdleCO2re.ReadOnly = True
                    txtIdleO2re.ReadOnly = True
                End If

                ' This second call leaves tstResult reflecting only the idle phase; a failed 2500
                ' phase sets it to "F" below, so FinalResult and Result are saved for both phases.
                passIdle = PassFail(txtModelYear.Text, tmpCO, tmpHC)
                If passIdle Then
                    lblIdleResult.Text = "PASS"
                Else
                    lblIdleResult.Text = "FAIL"
                End If


                ' Stops the recording started at the beginning of the run.
                MainWindow.start_stop_measurement(0)
                btnAddRecord.Show()
                ' Both phases must pass. Any failure overrides tstResult with "F" so the saved
                ' record reflects the whole test.
                If passIdle And pass2500 Then
                    lblMessage.Text = "Test PASSED"
                Else : lblMessage.Text = "Test FAILED"
                    resultMessage = "Test Failed"
                    tstResult = "F"
                End If

                MsgBox(resultMessage)
                ' The caption goes back to "Start Test", so the next click starts a fresh run.
                MainWindow.Hide()
                btnStartMeasure.Text = "Start Test"
                btnStartMeasure.Refresh()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Saves the current test. An initial test inserts a customer row, while a retest updates
    ''' FinalResult of the existing row. Either way, one results row is then inserted with the
    ''' readings from the box set reTest selects.
    ''' </summary>
    Private Sub btnAddRecord_Click(sender As System.Object, e As System.EventArgs) Handles btnAddRecord.Click
        Dim sql As String
        Dim query As SQLiteCommand
        Dim mySQLdb As New SQLiteConnection



        Directory.SetCurrentDirectory(My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        ' There is no existence check here. The directory is created by CreateDB or PassFail
        ' earlier in the workflow.
        Directory.SetCurrentDirectory("InfraView")

        mySQLdb.ConnectionString = "Data Source=" + DBfilename + ";"

        mySQLdb.Open()
        query = mySQLdb.CreateCommand()
        ' Overwrites only the initial boxes, even during a retest, where those boxes are not
        ' saved.
        If noanalyzer Then
            txtHC.Text = "360"
            txtCO.Text = "2.6"
            txtCO2.Text = "5"
            txtO2.Text = "0"
            txtIdleHC.Text = "295"
            txtIdleCO.Text = "2"
            txtIdleCO2.Text = "4.8"
            txtIdleO2.Text = "0"
        End If
        If Not reTest Then
            ' Only text that parses to NaN is replaced with "0". Empty or non-numeric text makes
            ' Convert.ToSingle throw before the check runs.
            If Double.IsNaN(Convert.ToSingle(txtHC.Text)) Then
                txtHC.Text = "0"
            End If
            If Double.IsNaN(Convert.ToSingle(txtCO.Text)) Then
                txtCO.Text = "0"
            End If
            If Double.IsNaN(Convert.ToSingle(txtCO2.Text)) Then
                txtCO2.Text = "0"
            End If
            If Double.IsNaN(Convert.ToSingle(txtO2.Text)) Then
                txtO2.Text = "0"
            End If
            If Double.IsNaN(Convert.ToSingle(txtIdleHC.Text)) Then
                txtIdleHC.Text = "0"
            End If
            If Double.IsNaN(Convert.ToSingle(txtIdleCO.Text)) Then
                txtIdleCO.Text = "0"
            End If
            If Double.IsNaN(Convert.ToSingle(txtIdleCO2.Text)) Then
                txtIdleCO2.Text = "0"
            End If
            If Double.IsNaN(Convert.ToSingle(txtIdleO2.Text)) Then
                txtIdleO2.Text = "0"
            End If

            ' InspCnt is supplied explicitly from txtInspCnt, which btnAddCust_Click filled with
            ' the highest existing number plus one, rather than left to AUTOINCREMENT.
            sql = "INSERT INTO CUSTOMER (InspCnt, InspLoc, InspName, VehOwnName, VehModYear, VehMake, VehType, VehModel, VehLicense, VehEng, NumCyl, FuelType, Odometer, FinalResult ) VALUES ("
            sql &= "@InspCnt, @InspLoc, @InspName, @VehOwnName, @VehModYear, @VehMake, @VehType, @VehModel, @VehLicense, @VehEng, @NumCyl, @FuelType, @Odometer, @FinalResult);"
            ' txtInspCnt, txtCylinder and txtOdometer must hold whole numbers, or Convert.ToInt32
            ' throws before anything is written.
            query.Parameters.AddWithValue("@InspCnt", Convert.ToInt32(txtInspCnt.Text))
            query.Parameters.AddWithValue("@InspLoc", txtLocation.Text)
            query.Parameters.AddWithValue("@InspName", txtInspName.Text)
            query.Parameters.AddWithValue("@VehOwnName", txtOwner.Text)
            query.Parameters.AddWithValue("@VehModYear", txtModelYear.Text)
            query.Parameters.AddWithValue("@VehMake", txtMake.Text)
            query.Parameters.AddWithValue("@VehType", cmbVehType.Text)
            query.Parameters.AddWithValue("@VehModel", txtModel.Text)
            query.Parameters.AddWithValue("@VehLicense", txtLicense.Text)
            query.Parameters.AddWithValue("@VehEng", txtEngSize.Text)
            query.Parameters.AddWithValue("@NumCyl", Convert.ToInt32(txtCylinder.Text))
            query.Parameters.AddWithValue("@FuelType", cmbFuel.Text)
            query.Parameters.AddWithValue("@Odometer", Convert.ToInt32(txtOdometer.Text))
            query.Parameters.AddWithValue("@FinalResult", tstResult)
            query.CommandText = sql
            query.ExecuteNonQuery()
        Else

            If Double.IsNaN(Convert.ToSingle(txtHCre.Text)) Then
                txtHCre.Text = "0"
            End If
            If Double.IsNaN(Convert.ToSingle(txtCOre.Text)) Then
                txtCOre.Text = "0"
            End If
            If Double.IsNaN(Convert.ToSingle(txtCO2re.Text)) Then
                txtCO2re.Text = "0"
            End If
            If Double.IsNaN(Convert.ToSingle(txtO2re.Text)) Then
                txtO2re.Text = "0"
            End If
            If Double.IsNaN(Convert.ToSingle(txtIdleHCre.Text)) Then
                txtIdleHCre.Text = "0"
            End If
            If Double.IsNaN(Convert.ToSingle(txtIdleCOre.Text)) Then
                txtIdleCOre.Text = "0"
            End If
            If Double.IsNaN(Convert.ToSingle(txtIdleCO2re.Text)) Then
                txtIdleCO2re.Text = "0"
            End If
            If Double.IsNaN(Convert.ToSingle(txtIdleO2re.Text)) Then
                txtIdleO2re.Text = "0"
            End If

            ' A retest changes only FinalResult of the existing customer. Vehicle and owner
            ' details stay as first saved.
            sql = "UPDATE customer SET FinalResult = @FinalResult WHERE InspCnt = @InspCnt;"
            query.Parameters.AddWithValue("@FinalResult", tstResult)
            query.Parameters.AddWithValue("@InspCnt", Convert.ToInt32(txtInspCnt.Text))
            query.CommandText = sql
            query.ExecuteNonQuery()
        End If
        ' The command object is reused. Clearing drops the parameters of the first statement so
        ' that @InspCnt and the others are not added twice.
        query.Parameters.Clear()
        sql = "INSERT INTO RESULTS (InspCnt, InspType, InspDate, HC, CO, CO2, O2, IdleRPM_HC, IdleRPM_CO, IdleRPM_CO2, IdleRPM_O2, Result) VALUES ("
        sql &= "@InspCnt, @InspType, @InspDate, @HC, @CO, @CO2, @O2, @IdleHC, @IdleCO, @IdleCO2, @IdleO2, @Result);"
        query.Parameters.AddWithValue("@InspCnt", Convert.ToInt32(txtInspCnt.Text))
        query.Parameters.AddWithValue("@InspType", cmbInspType.Text)
        ' Month, day, four-digit year, 12-hour hour and minutes with no separators or AM/PM
        ' marker, so a morning time and the same afternoon time produce the same text.
        query.Parameters.AddWithValue("@InspDate", Format(currentDateTime, "MMddyyyyhhmm"))
        If Not reTest Then
            ' HC columns are INTEGER, so these texts must be whole numbers. The other gases are
            ' parsed as Single.
            query.Parameters.AddWithValue("@HC", Convert.ToInt32(txtHC.Text))
            query.Parameters.AddWithValue("@CO", Convert.ToSingle(txtCO.Text))
            query.Parameters.AddWithValue("@CO2", Convert.ToSingle(txtCO2.Text))
            query.Parameters.AddWithValue("@O2", Convert.ToSingle(txtO2.Text))
            query.Parameters.AddWithValue("@IdleHC", Convert.ToInt32(txtIdleHC.Text))
            query.Parameters.AddWithValue("@IdleCO", Convert.ToSingle(txtIdleCO.Text))
            query.Parameters.AddWithValue("@IdleCO2", Convert.ToSingle(txtIdleCO2.Text))
            query.Parameters.AddWithValue("@IdleO2", Convert.ToSingle(txtIdleO2.Text))
            query.Parameters.AddWithValue("@Result", tstResult)
        Else
            query.Parameters.AddWithValue("@HC", Convert.ToInt32(txtHCre.Text))
            query.Parameters.AddWithValue("@CO", Convert.ToSingle(txtCOre.Text))
            query.Parameters.AddWithValue("@CO2", Convert.ToSingle(txtCO2re.Text))
            query.Parameters.AddWithValue("@O2", Convert.ToSingle(txtO2re.Text))
            query.Parameters.AddWithValue("@IdleHC", Convert.ToInt32(txtIdleHCre.Text))
            query.Parameters.AddWithValue("@IdleCO", Convert.ToSingle(txtIdleCOre.Text))
            query.Parameters.AddWithValue("@IdleCO2", Convert.ToSingle(txtIdleCO2re.Text))
            query.Parameters.AddWithValue("@IdleO2", Convert.ToSingle(txtIdleO2re.Text))
            query.Parameters.AddWithValue("@Result", tstResult)
        End If

        query.CommandText = sql
        query.ExecuteNonQuery()

        query.Dispose()
        mySQLdb.Close()
        ' The button stays hidden until another test completes, so each run saves at most once
        ' through it.
        btnAddRecord.Hide()
        InfraTabs.SelectedTab = tabMain

    End Sub

    ''' <summary>
    ''' Empties the customer fields and all sixteen measurement boxes and leaves those boxes
    ''' read-only. The RPM boxes, result labels, inspection number and date are not touched here.
    ''' </summary>
    Private Sub ClearForm()

        lblMessage.Text = ""
        txtLocation.Text = ""
        txtInspName.Text = ""
        txtOwner.Text = ""
        txtModelYear.Text = ""
        txtMake.Text = ""
        txtModel.Text = ""
        cmbVehType.Text = ""
        txtLicense.Text = ""
        txtEngSize.Text = ""
        txtCylinder.Text = ""
        cmbFuel.Text = ""
        txtOdometer.Text = ""

        ' The boxes are unlocked first and relocked at the end, giving the same locked state
        ' whatever state they were in before.
        txtHC.ReadOnly = False
        txtCO.ReadOnly = False
        txtCO2.ReadOnly = False
        txtO2.ReadOnly = False
        txtIdleCO.ReadOnly = False
        txtIdleHC.ReadOnly = False
        txtIdleO2.ReadOnly = False
        txtIdleCO2.ReadOnly = False

        txtHCre.ReadOnly = False
        txtCOre.ReadOnly = False
        txtCO2re.ReadOnly = False
        txtO2re.ReadOnly = False
        txtIdleCOre.ReadOnly = False
        txtIdleHCre.ReadOnly = False
        txtIdleO2re.ReadOnly = False
        txtIdleCO2re.ReadOnly = False

        txtHC.Text = ""
        txtCO.Text = ""
        txtCO2.Text = ""
        txtO2.Text = ""
        txtIdleHC.Text = ""
        txtIdleCO.Text = ""
        txtIdleCO2.Text = ""
        txtIdleO2.Text = ""

        txtHCre.Text = ""
        txtCOre.Text = ""
        txtCO2re.Text = ""
        txtO2re.Text = ""
        txtIdleHCre.Text = ""
        txtIdleCOre.Text = ""
        txtIdleCO2re.Text = ""
        txtIdleO2re.Text = ""

        txtHC.ReadOnly = True
        txtCO.ReadOnly = True
        txtCO2.ReadOnly = True
        txtO2.ReadOnly = True
        txtIdleCO.ReadOnly = True
        txtIdleHC.ReadOnly = True
        txtIdleCO2.ReadOnly = True
        txtIdleO2.ReadOnly = True


        txtHCre.ReadOnly = True
        txtCOre.ReadOnly = True
        txtCO2re.ReadOnly = True
        txtO2re.ReadOnly = True
        txtIdleCOre.ReadOnly = True
        txtIdleHCre.ReadOnly = True
        txtIdleCO2re.ReadOnly = True
        txtIdleO2re.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Prepares the form for a new customer: it resets the fields, makes sure the database exists
    ''' and proposes the next inspection number.
    ''' </summary>
    Private Sub btnAddCust_Click(sender As System.Object, e As System.EventArgs) Handles btnAddCust.Click
        'Get inspection number from table to pre-fill textbox
        Dim cnt As Integer
        Dim sql As String
        Dim query As SQLiteCommand
        Dim mySQLdb As New SQLiteConnection

        InfraTabs.SelectedTab = tabInitial
        grpRetest.Visible = False
        ' Switching to a new customer ends any retest mode, so later handlers use the initial
        ' boxes.
        reTest = False

        ' ClearForm blanks the fields and RefreshLabels then fills them with prompt text. CreateDB
        ' must run before the query below so the customer table exists.
        ClearForm()
        RefreshLabels()
        CreateDB()

        Directory.SetCurrentDirectory(My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        Directory.SetCurrentDirectory("InfraView")

        mySQLdb.ConnectionString = "Data Source=" + DBfilename + ";"

        mySQLdb.Open()
        query = mySQLdb.CreateCommand()
        ' ExecuteScalar returns the first column of the first row, which is InspCnt. On an empty
        ' table there is no row, so it returns Nothing and cnt becomes 0.
        sql = "SELECT * FROM customer WHERE InspCnt = (SELECT MAX(InspCnt) FROM customer);"

        query.CommandText = sql
        cnt = query.ExecuteScalar()   'get max value

        ' Example: an empty table gives 0, then 100, then 101 as the first number. A highest
        ' existing value of 117 gives 118.
        If cnt = 0 Then     'new database
            cnt = 100
        End If
        cnt = cnt + 1           'increments for next id number
        txtInspCnt.ReadOnly = False
        txtInspCnt.Text = Convert.ToString(cnt)
        txtInspCnt.ReadOnly = True
        txtDate.ReadOnly = False

        ' Kept in the field so btnAddRecord_Click saves the same instant that is shown here.
        currentDateTime = Now
        ' Full month name and a 12-hour clock with no AM/PM marker, formatted for en-US regardless
        ' of the machine's culture.
        txtDate.Text = currentDateTime.ToString("MMMM dd, yyyy hh:mm", CultureInfo.CreateSpecificCulture("en-us"))

        txtDate.ReadOnly = True
        cmbInspType.Text = "Initial"


        query.Dispose()
        mySQLdb.Close()
    End Sub

    ''' <summary>
    ''' Builds the schema and seeds limits only when the database file is absent or empty. An
    ''' existing file with content is used as it is.
    ''' </summary>
    Private Sub CreateDB()
        Dim sql As String
        Dim query As SQLiteCommand
        Dim mySQLdb As New SQLiteConnection
        Dim bExists As Boolean


        ' The directory must exist before SQLite can create a file inside it.
        Directory.SetCurrentDirectory(My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        If Not Directory.Exists("InfraView") Then           'directory needs to be create before creating database
            Directory.CreateDirectory("InfraView")
        End If
        Directory.SetCurrentDirectory("InfraView")

        ' Checked before Open, because opening a missing SQLite file creates an empty one, after
        ' which the file would always exist. An empty file, left by an earlier open, counts as none.
        bExists = File.Exists(DBfilename) AndAlso New FileInfo(DBfilename).Length > 0
        mySQLdb.ConnectionString = "Data Source=" + DBfilename + ";"

        ' Opening creates the file if it is absent, which is why bExists was computed first.
        mySQLdb.Open()
        ' A non-empty file is left untouched, so tables missing from such a file are not added.
        If bExists = False Then
            'Create sqlite database
            sql = "CREATE TABLE customer(InspCnt INTEGER PRIMARY KEY AUTOINCREMENT, InspLoc CHAR(20), InspName CHAR(20), VehOwnName CHAR(20),VehModYear CHAR(4), VehMake CHAR(20),"
            sql &= "VehType CHAR(14), VehModel CHAR(20), VehLicense CHAR(20), VehEng CHAR(4), NumCyl INTEGER, FuelType CHAR(7), Odometer INTEGER, FinalResult CHAR(1));"
            query = mySQLdb.CreateCommand()
            query.CommandText = sql
            query.ExecuteNonQuery()

            ' No key on this table, so one InspCnt can hold several rows, one for each save of an
            ' initial test or retest.
            sql = "CREATE TABLE results(InspCnt INTEGER, InspType CHAR(15),InspDate DATETEXT, HC INTEGER, CO REAL, CO2 REAL, O2 REAL, IdleRPM_HC INTEGER, IdleRPM_CO REAL, IdleRPM_CO2 REAL, IdleRPM_O2 REAL, Result CHAR(1));"
            query = mySQLdb.CreateCommand()
            query.CommandText = sql
            query.ExecuteNonQuery()

            ' Each limits row gives the highest HC and CO allowed for model years up to and
            ' including Year, as PassFail reads it.
            sql = "CREATE TABLE limits(Year INTEGER, HC REAL, CO REAL);"
            query = mySQLdb.CreateCommand()
            query.CommandText = sql
            query.ExecuteNonQuery()


            ' Seeded rows: ≤1980 allows 700/5.0, 1981 to 1990 allows 500/3.5, and 1991 to 2500
            ' allows 350/2.5.
            sql = "INSERT INTO limits (Year, HC, CO) VALUES (1980, 700, 5.0);"
            query.CommandText = sql
            query.ExecuteNonQuery()

            sql = "INSERT INTO limits (Year, HC, CO) VALUES (1990, 500, 3.5);"
            query.CommandText = sql
            query.ExecuteNonQuery()

            sql = "INSERT INTO limits (Year, HC, CO) VALUES (2500, 350, 2.5);"
            query.CommandText = sql
            query.ExecuteNonQuery()

            query.Dispose()
            mySQLdb.Close()
        End If
        mySQLdb.Close()

    End Sub

    ''' <summary>
    ''' Loads an earlier inspection for a retest. It fills the customer fields from the customer
    ''' table and the initial boxes from the results table, then switches the form into retest mode.
    ''' </summary>
    Private Sub btnReTest_Click(sender As System.Object, e As System.EventArgs) Handles btnReTest.Click
        'Read in inspection #, gather data from customer table
        Dim recInspCnt As String
        Dim InspCnt As Integer

        Dim sql As String
        Dim query As SQLiteCommand
        Dim mySQLdb As New SQLiteConnection
        Dim reader As SQLiteDataReader


        ClearForm()
        RefreshLabels()
        ' Set before the prompt, so the form stays in retest mode even if the prompt is cancelled
        ' or no record is found.
        reTest = True

        recInspCnt = InputBox("Enter Customer Inspection number from Initial test:", "Inspection Number")
        recInspCnt = Trim(recInspCnt)
        ' A cancelled prompt returns an empty string, so cancelling and blank input both end here.
        If recInspCnt = "" Or Not IsNumeric(recInspCnt) Then
            Exit Sub
        End If

        InspCnt = Convert.ToInt32(recInspCnt)
        Directory.SetCurrentDirectory(My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        Directory.SetCurrentDirectory("InfraView")

        mySQLdb.ConnectionString = "Data Source=" + DBfilename + ";"

        mySQLdb.Open()
        query = mySQLdb.CreateCommand()
        ' InspCnt is an Integer here, so the concatenated SQL holds only digits. The column order
        ' (VehModel before VehType) matches the indexes read below.
        sql = "SELECT InspCnt, InspLoc, InspName, VehOwnName, VehModYear, VehMake, VehModel, VehType,  VehLicense, VehEng, NumCyl, FuelType FROM customer WHERE InspCnt = " & InspCnt & ";"

        query.CommandText = sql
        reader = query.ExecuteReader()

        If reader.HasRows Then
            ' InspCnt is the primary key, so at most one row is read.
            While reader.Read
                txtInspCnt.ReadOnly = False
                txtInspCnt.Text = Convert.ToString(reader.GetInt32(0))
                txtInspCnt.ReadOnly = True
                txtLocation.Text = reader.GetString(1)
                txtInspName.Text = reader.GetString(2)
                txtOwner.Text = reader.GetString(3)
                txtModelYear.Text = reader.GetString(4)
                txtMake.Text = reader.GetString(5)
                txtModel.Text = reader.GetString(6)
                cmbVehType.Text = reader.GetString(7)
                txtLicense.Text = reader.GetString(8)
                txtEngSize.Text = reader.GetString(9)
                txtCylinder.Text = reader.GetInt32(10)
                cmbFuel.Text = reader.GetString(11)

            End While
        Else
            ' An unknown number leaves the form showing the prompt text from RefreshLabels, with
            ' no message.
            reader.Close()
            mySQLdb.Close()
            Exit Sub
        End If

        reader.Close()

        ' Several results rows can share an InspCnt. The loop below overwrites the boxes with
        ' each, so the last row returned is what stays shown.
        sql = "SELECT HC, CO, CO2, O2, IdleRPM_HC, IdleRPM_CO, IdleRPM_CO2, IdleRPM_O2 FROM results WHERE InspCnt = " & InspCnt & ";"

        query.CommandText = sql
        reader = query.ExecuteReader()

        If reader.HasRows Then
            txtHC.ReadOnly = False
            txtCO.ReadOnly = False
            txtCO2.ReadOnly = False
            txtO2.ReadOnly = False
            txtIdleCO.ReadOnly = False
            txtIdleHC.ReadOnly = False
            txtIdleO2.ReadOnly = False

            While reader.Read
                txtHC.Text = reader.GetInt32(0)
                txtCO.Text = reader.GetFloat(1)
                txtCO2.Text = reader.GetFloat(2)
                txtO2.Text = reader.GetFloat(3)
                txtIdleHC.Text = reader.GetInt32(4)
                txtIdleCO.Text = reader.GetFloat(5)
                txtIdleCO2.Text = reader.GetFloat(6)
                txtIdleO2.Text = reader.GetFloat(7)

            End While

            txtHC.ReadOnly = True
            txtCO.ReadOnly = True
            txtCO2.ReadOnly = True
            txtO2.ReadOnly = True
            txtIdleCO.ReadOnly = True
            txtIdleHC.ReadOnly = True
            txtIdleO2.ReadOnly = True
        End If

        reader.Close()
        txtDate.ReadOnly = False
        currentDateTime = Now
        ' "m" is the month-day pattern, so only the month name and day are shown, unlike the full
        ' date and time shown for a new customer.
        txtDate.Text = currentDateTime.ToString("m", CultureInfo.CreateSpecificCulture("en-us"))
        txtDate.ReadOnly = True
        cmbInspType.Text = "After Repair"


        query.Dispose()
        mySQLdb.Close()
        InfraTabs.SelectedTab = tabInitial
        ' grpRetest is shown only in retest mode. btnAddCust_Click hides it again.
        grpRetest.Visible = True

    End Sub

    ''' <summary>
    ''' Copies the form's values onto frmPrintReport and prints that form, only if the printer
    ''' dialog returns OK or Yes.
    ''' </summary>
    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        Dim printResult As System.Windows.Forms.DialogResult

        ' The dialog belongs to frmPrintReport, so the chosen settings stay with that form's
        ' printing components.
        printResult = frmPrintReport.PrintDialog2.ShowDialog() ' Show the printer dialog. 

        If printResult = Windows.Forms.DialogResult.OK Or printResult = Windows.Forms.DialogResult.Yes Then
            txtDate.ReadOnly = False
            frmPrintReport.txtDate.Text = txtDate.Text
            txtDate.ReadOnly = True

            frmPrintReport.txtInspName.Text = txtInspName.Text
            frmPrintReport.txtOwnerName.Text = txtOwner.Text
            frmPrintReport.txtMake.Text = txtMake.Text
            frmPrintReport.txtFuel.Text = cmbFuel.Text
            frmPrintReport.txtLocation.Text = txtLocation.Text
            frmPrintReport.txtInspType.Text = cmbInspType.Text
            frmPrintReport.txtModelYear.Text = txtModelYear.Text
            frmPrintReport.txtLicense.Text = txtLicense.Text
            frmPrintReport.txtOdometer.Text = txtOdometer.Text


            ' The box set follows reTest, as elsewhere. The PASS/FAIL labels are shared by both
            ' modes.
            If Not reTest Then
                frmPrintReport.txtRPMa.Text = txtRPM.Text
                frmPrintReport.txtRPMb.Text = txtIdleRPM.Text
                frmPrintReport.txtHCa.Text = txtHC.Text
                frmPrintReport.txtHCb.Text = txtIdleHC.Text
                frmPrintReport.txtCOa.Text = txtCO.Text
                frmPrintReport.txtCOb.Text = txtIdleCO.Text
                frmPrintReport.txtCO2a.Text = txtCO2.Text
                frmPrintReport.txtCO2b.Text = txtIdleCO2.Text
                frmPrintReport.txtO2a.Text = txtO2.Text
                frmPrintReport.txtO2b.Text = txtIdleO2.Text
                frmPrintReport.txtResulta.Text = lbl2500Result.Text
                frmPrintReport.txtResultb.Text = lblIdleResult.Text
            Else
                ' Retest reports print "x" for RPM, because the RPM boxes are not copied in this
                ' mode.
                frmPrintReport.txtRPMa.Text = "x"
                frmPrintReport.txtRPMb.Text = "x"
                frmPrintReport.txtHCa.Text = txtHCre.Text
                frmPrintReport.txtHCb.Text = txtIdleHCre.Text
                frmPrintReport.txtCOa.Text = txtCOre.Text
                frmPrintReport.txtCOb.Text = txtIdleCOre.Text
                frmPrintReport.txtCO2a.Text = txtCO2re.Text
                frmPrintReport.txtCO2b.Text = txtIdleCO2re.Text
                frmPrintReport.txtO2a.Text = txtO2re.Text
                frmPrintReport.txtO2b.Text = txtIdleO2re.Text
                frmPrintReport.txtResulta.Text = lbl2500Result.Text
                frmPrintReport.txtResultb.Text = lblIdleResult.Text
            End If

            ' The report form is shown before printing and hidden straight afterwards.
            frmPrintReport.BringToFront()
            frmPrintReport.Visible = True
            frmPrintReport.Refresh()


            ' PrintForm2 prints frmPrintReport directly to the printer in portrait. The margin is
            ' in hundredths of an inch, so the left margin is 0.2 inch.
            frmPrintReport.PrintForm2.Form = frmPrintReport
            frmPrintReport.PrintForm2.PrintAction = System.Drawing.Printing.PrintAction.PrintToPrinter
            frmPrintReport.PrintForm2.PrinterSettings.DefaultPageSettings.Landscape = False

            frmPrintReport.PrintForm2.PrinterSettings.DefaultPageSettings.Margins.Left = 20


            frmPrintReport.PrintForm2.Print()
            frmPrintReport.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Puts prompt text into the customer fields. These are ordinary Text values, so any left
    ''' unchanged are what btnAddRecord_Click saves or converts.
    ''' </summary>
    Public Sub RefreshLabels()
        txtLocation.Text = "Location"
        txtInspName.Text = "Inspector Name"
        txtOwner.Text = "Owner"
        txtModelYear.Text = "Year"
        txtMake.Text = "Vehicle Make"
        txtModel.Text = "Model"
        cmbVehType.Text = "Vehicle Type"
        txtEngSize.Text = "Engine Size"
        txtLicense.Text = "License Plate"
        txtCylinder.Text = "Cylinder"
        cmbFuel.Text = "Fuel Type"
        txtOdometer.Text = "Odometer"
    End Sub

End Class
