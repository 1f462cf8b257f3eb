' Runs a step-by-step calibration wizard for the analyzer on the selected MainWindow tab: clear,
' zero, turn off gas, enter tag values, turn on calibration gas, let readings settle, span, then
' finish. The integer state picks the page. Next and Back change it by one and then call the
' matching step routine, which rewrites the title, description, status text, button states and
' grid visibility. The zero and span steps call into MainWindow and enable Next only on success.
' Tag values typed into tags_grid on the tags page are read back when the span step runs.
Imports System.Drawing.Color
Imports System.Data.SQLite
Public Class calibration_wizard

    ''' <summary>
    ''' Current wizard page, from 1 (welcome) to final_state (completion). Next and Back move it by
    ''' one before the page is redrawn.
    ''' </summary>
    Public state As Integer
    Public Const final_state = 9

    ''' <summary>
    ''' Closing resets to the first page and calls start_stop_measurement only when measurement_mode
    ''' is set, the same guard Cancel uses. The form is then hidden.
    ''' </summary>
    Private Sub calibration_wizard_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        state = 1
        Dim index As Integer
        ' analyzer_list is indexed from the tab position minus one, so tab 0 is not an analyzer;
        ' with tab 2 selected the wizard uses analyzer_list(1).
        index = MainWindow.TabControl1.SelectedIndex - 1
        If (MainWindow.analyzer_list(index).measurement_mode) Then
            MainWindow.start_stop_measurement(index)
        End If

        Me.Hide()
    End Sub

    Private Sub calibration_wizard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        state = 1
        next_button.Visible = True
    End Sub
    Private Sub calibration_wizard_VisibleChanged(sender As System.Object, e As System.EventArgs) Handles Me.VisibleChanged
    End Sub

    Private Sub cancel_button_Click(sender As Object, e As EventArgs) Handles cancel_button.Click
        state = 1
        Dim index As Integer
        index = MainWindow.TabControl1.SelectedIndex - 1
        If (MainWindow.analyzer_list(index).measurement_mode) Then
            MainWindow.start_stop_measurement(index)
        End If
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The state is incremented before dispatch. On the completion page state is 9 and the label is
    ''' "Finish", so a click makes it 10. The form hides, and no branch matches 10.
    ''' </summary>
    Private Sub next_button_Click(sender As Object, e As EventArgs) Handles next_button.Click
        state = state + 1

        If next_button.Text = "Finish" Then
            Me.Hide()
        End If
        If state = 2 Then
            clear_analyzer()
        ElseIf state = 3 Then
            zero_device()
        ElseIf state = 4 Then
            turn_off_gas()
        ElseIf state = 5 Then
            calibration_gas_tags()
        ElseIf state = 6 Then
            turn_on_calibration_gas()
        ElseIf state = 7 Then
            stabilize_gas_readings()
        ElseIf state = 8 Then
            span_device()
        ElseIf state = final_state Then
            span_complete()
        End If
    End Sub

    ''' <summary>
    ''' Any value of 1 or below goes to welcome, which forces state back to 1 and rebuilds both
    ''' grids, discarding any tag values already typed. Stepping back from the completion page (9 to
    ''' 8) reruns the span process.
    ''' </summary>
    Private Sub back_button_Click(sender As Object, e As EventArgs) Handles back_button.Click
        state = state - 1
        If state <= 1 Then
            welcome()
        ElseIf state = 2 Then
            clear_analyzer()
        ElseIf state = 3 Then
            zero_device()
        ElseIf state = 4 Then
            turn_off_gas()
        ElseIf state = 5 Then
            calibration_gas_tags()
        ElseIf state = 6 Then
            turn_on_calibration_gas()
        ElseIf state = 7 Then
            stabilize_gas_readings()
        ElseIf state = 8 Then
            span_device()
        End If
    End Sub

    ''' <summary>
    ''' Resets to page 1, hides Back and both grids, and refills the grids.
    ''' </summary>
    Sub welcome()
        state = 1
        txt_title.Text = "Welcome to the Calibration Wizard."
        txt_desc.Text = "The following steps will guide you through calibrating your device."
        txt_status.Text = "Press Next to start."
        back_button.Visible = False
        next_button.Visible = True
        cancel_button.Visible = True
        next_button.Text = "Next"
        tags_grid.Visible = False
        tags_grid.Rows.Clear()
        con_grid.Visible = False
        con_grid.Rows.Clear()

        tags_grid.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        tags_grid.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        tags_grid.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' The global lists are parallel and indexed together. Only entries typed "Gas" get a row,
        ' so a list of CO2, H2O and a non-gas entry gives two rows. Column 0 holds the colored
        ' name, column 2 the display units, and column 1 is left for values.
        For i = 0 To g_measure_list.Count - 1
            If g_measure_data_types(i) = "Gas" Then
                'Input the tags grid
                tags_grid.Rows.Add()
                ' The row header tooltip stores the measurement name, which span_device later uses
                ' to match a row back to its index in g_measure_list.
                tags_grid.Rows(tags_grid.RowCount - 1).HeaderCell.ToolTipText = g_measure_list(i)
                tags_grid(0, tags_grid.RowCount - 1).Value = g_measure_list(i)
                tags_grid(0, tags_grid.RowCount - 1).Style.ForeColor = g_measure_colors(i)
                tags_grid(2, tags_grid.RowCount - 1).Value = g_measure_disp_units(i)

            End If
        Next

        con_grid.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        con_grid.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        con_grid.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        For i = 0 To g_measure_list.Count - 1
            If g_measure_data_types(i) = "Gas" Then
                'Input the concentrations grid
                con_grid.Rows.Add()
                con_grid.Rows(con_grid.RowCount - 1).HeaderCell.ToolTipText = g_measure_list(i)
                con_grid(0, con_grid.RowCount - 1).Value = g_measure_list(i)
                con_grid(0, con_grid.RowCount - 1).Style.ForeColor = g_measure_colors(i)
                con_grid(2, con_grid.RowCount - 1).Value = g_measure_disp_units(i)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds both grids the same way welcome does, but leaves state, buttons and grid visibility
    ''' alone; any typed tags are cleared.
    ''' </summary>
    Sub update_concentration_info()
        tags_grid.Rows.Clear()
        con_grid.Rows.Clear()

        tags_grid.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        tags_grid.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        tags_grid.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        For i = 0 To g_measure_list.Count - 1
            If g_measure_data_types(i) = "Gas" Then
                'Input the tags grid
                tags_grid.Rows.Add()
                tags_grid.Rows(tags_grid.RowCount - 1).HeaderCell.ToolTipText = g_measure_list(i)
                tags_grid(0, tags_grid.RowCount - 1).Value = g_measure_list(i)
                tags_grid(0, tags_grid.RowCount - 1).Style.ForeColor = g_measure_colors(i)
                tags_grid(2, tags_grid.RowCount - 1).Value = g_measure_disp_units(i)

            End If
        Next

        con_grid.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        con_grid.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        con_grid.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        For i = 0 To g_measure_list.Count - 1
            If g_measure_data_types(i) = "Gas" Then
                'Input the concentrations grid
                con_grid.Rows.Add()
                con_grid.Rows(con_grid.RowCount - 1).HeaderCell.ToolTipText = g_measure_list(i)
                con_grid(0, con_grid.RowCount - 1).Value = g_measure_list(i)
                con_grid(0, con_grid.RowCount - 1).Style.ForeColor = g_measure_colors(i)
                con_grid(2, con_grid.RowCount - 1).Value = g_measure_disp_units(i)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Re-enables Next, which may still be disabled after a failed zero when the user comes back
    ''' here.
    ''' </summary>
    Private Sub clear_analyzer()
        txt_title.Text = "Clear The Analyzer"
        txt_desc.Text = "Please clear the analyzer by running a dilutant gas through it."
        txt_desc.Text = txt_desc.Text & "  Dilutant gas is typically CO2-free air or nitrogen."
        txt_desc.Text = txt_desc.Text & "  Allow 2 minutes or more to completely clear the analyzer of sample gas."
        txt_status.Text = "Press Next when you have cleared the analyzer."
        back_button.Visible = True
        next_button.Enabled = True
        tags_grid.Visible = False
        con_grid.Visible = False
    End Sub

    ''' <summary>
    ''' Both buttons are disabled while zero_current_analyzer runs. Back is restored on either
    ''' outcome, but Next only when it returns True, so a failed zero forces the user back.
    ''' </summary>
    Private Sub zero_device()

        txt_title.Text = "Zero The Device"
        txt_desc.Text = "The analyzer is currently performing a zero process.  Please wait."
        txt_status.Text = ""
        next_button.Enabled = False
        back_button.Enabled = False
        ' Forces a repaint so the "please wait" text shows before the blocking zero call.
        Me.Refresh()
        If (MainWindow.zero_current_analyzer()) Then
            txt_status.Text = "Analyzer has been zeroed, please select Next to continue."
            next_button.Enabled = True
        Else
            txt_status.Text = "Failed to zero the analyzer.  Press Back and try again."
            next_button.Enabled = False
        End If
        back_button.Enabled = True
        tags_grid.Visible = False
        con_grid.Visible = False
    End Sub

    Private Sub turn_off_gas()
        txt_title.Text = "Turn Off Gas"
        txt_desc.Text = "Now turn off the dilutant gas."
        txt_status.Text = "Press Next when you have turned off the dilutant gas."
        tags_grid.Visible = False
        con_grid.Visible = False
    End Sub

    ''' <summary>
    ''' Page 5 shows tags_grid for input. A cell left blank becomes "0" when spanning.
    ''' </summary>
    Private Sub calibration_gas_tags()
        txt_title.Text = "Calibration Gas Tags"
        txt_desc.Text = "Please enter the tag values (concentrations) of your calibration gas.  Note that leaving an entry blank will cause that gas to be ignored during calibration."
        txt_status.Text = "Press Next when you have entered the tag values."
        tags_grid.Visible = True
        con_grid.Visible = False
    End Sub

    Private Sub turn_on_calibration_gas()
        Dim index As Integer

        txt_title.Text = "Turn On Calibration Gas"
        txt_desc.Text = "Please turn on the calibration gas."
        txt_status.Text = "Press Next when you have turned on the gas."
        tags_grid.Visible = False
        con_grid.Visible = False

        index = MainWindow.TabControl1.SelectedIndex - 1
        ' Stops a running measurement while the user switches to calibration gas.
        If (MainWindow.analyzer_list(index).measurement_mode) Then
            MainWindow.start_stop_measurement(index)
        End If
    End Sub

    Private Sub stabilize_gas_readings()
        Dim index As Integer
        next_button.Enabled = True
        txt_title.Text = "Stabilize Gas Readings"
        txt_desc.Text = "Allow time for gas measurements to become steady."
        txt_status.Text = "Press Next when the readings are stable."
        tags_grid.Visible = False
        ' con_grid is shown only on this page.
        con_grid.Visible = True
        index = MainWindow.TabControl1.SelectedIndex - 1

        ' This call has no measurement_mode guard, unlike the others, so it runs on every visit to
        ' this page, including arrival from the span page via Back.
        MainWindow.start_stop_measurement(index)

    End Sub

    Private Sub span_device()
        Dim tags As New List(Of String)
        txt_title.Text = "Span The Device"
        txt_desc.Text = "The analyzer is now performing the Span process.  Please wait."
        txt_status.Text = "Spanning in progress...can take up to two minutes."
        tags_grid.Visible = False
        con_grid.Visible = False
        next_button.Enabled = False
        ' Restores the "Next" label in case Back was pressed from the completion page, where it
        ' read "Finish".
        next_button.Text = "Next"
        Dim index As Integer
        index = MainWindow.TabControl1.SelectedIndex - 1
        If (MainWindow.analyzer_list(index).measurement_mode) Then
            MainWindow.start_stop_measurement(index)
        End If
        ' Builds one tag per grid row, in row order, so the array follows the order of Gas entries
        ' in g_measure_list. An untouched cell yields Nothing, and in VB Nothing = "" is True, so
        ' it is sent as "0".
        For i = 0 To tags_grid.RowCount - 1 'get tags from the grid
            Dim value As String = tags_grid(1, i).Value
            If (value = "") Then
                tags.Add("0")
            Else
                Dim gas_name = tags_grid.Rows(i).HeaderCell.ToolTipText
                For j = 0 To g_measure_list.Count - 1
                    If gas_name = g_measure_list(j) Then
                        ' A tag typed in display units is converted when those differ from the
                        ' data units. Str puts a leading space before non-negative numbers, so 400
                        ' becomes " 400".
                        If g_measure_disp_units(j) <> g_measure_data_units(j) Then
                            value = Str(MainWindow.convert_disp_units(value, j))
                        End If
                    End If
                Next
                tags.Add(value)
            End If
        Next

        ' A return of 0 counts as success. Any other value leaves Next disabled, so only Back can
        ' move on.
        If MainWindow.span_current_analyzer(tags.ToArray) = 0 Then
            txt_status.Text = "Analyzer spanned. Please press Next to continue."
            next_button.Enabled = True
        Else
            txt_status.Text = "Failed to span the device. Press Back and try again."
            next_button.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' With the label now "Finish", the next click hides the form in next_button_Click.
    ''' </summary>
    Private Sub span_complete()
        txt_title.Text = "Calibration Complete"
        txt_desc.Text = ""
        txt_status.Text = "Press Finish to exit."
        next_button.Text = "Finish"
    End Sub
End Class
