' Provides a settings form for per-measurement display options (color, units, significant figures,
' alarm limits, full-scale range, print selection), owner contact details, a logo path, sample
' speeds and statistics. Each time the form becomes visible it loads values from the registry
' (GetSetting) and MainWindow.my_ini into the changed_* fields, which act as a staging copy kept
' in g_measure_list order. Control events edit only that copy. editButton_Click commits it to the
' globals, the INI file, the registry and every analyzer's measurements, grids and graph curves,
' then closes the form. Hiding the form clears controls and staging lists so the next showing
' reloads from storage.
Imports System.ComponentModel


Partial Public Class config_app
    ''' <summary>
    ''' Index of the measurement selected in ListBox1, used to address every changed_* list; only
    ''' update_measurement assigns it, so it starts at 0.
    ''' </summary>
    Dim current_index As Integer

    ''' <summary>
    ''' Staging lists holding one entry per measurement, in g_measure_list order, so index i in any
    ''' list refers to g_measure_list(i). config_app_shown fills them with Add, which is why my_hide
    ''' must clear them first.
    ''' </summary>
    Dim changed_colors As New List(Of Color)
    Dim changed_disp_units As New List(Of String)
    Dim changed_sig_figs As New List(Of Integer)
    Dim changed_alarm_min As New List(Of Double)
    Dim changed_alarm_max As New List(Of Double)
    Dim changed_fullscale_max As New List(Of Double)
    Dim changed_fullscale_min As New List(Of Double)
    Dim changed_printme As New List(Of Boolean)

    ''' <summary>
    ''' Staged single values; the speed and time period strings are kept as typed and parsed with
    ''' Val when committed.
    ''' </summary>
    Dim changed_pic As String
    Dim changed_addr1 As String
    Dim changed_addr2 As String
    Dim changed_addr3 As String
    Dim changed_name As String
    Dim changed_phone As String
    Dim changed_recording_speed As String
    Dim changed_update_speed As String
    Dim changed_time_period As String
    Dim changed_stat_enable As Boolean
    ''' <summary>
    ''' True while update_measurement loads the edit controls, so text_updates ignores the
    ''' TextChanged events those assignments raise instead of writing half-loaded values back into
    ''' the lists.
    ''' </summary>
    Dim prog_updating As Boolean = False

    ''' <summary>
    ''' Runs on both hide and show: hiding disables the per-measurement editors, blanks the controls
    ''' and empties the staging data, while showing reloads everything.
    ''' </summary>
    Private Sub my_hide(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible = False Then

            'disable fields

            lbl_color.Enabled = False
            lblalarm_max.Enabled = False
            lblalarm_min.Enabled = False
            lbldisp_units.Enabled = False
            lblhelptxt.Enabled = False
            lblpreview.Enabled = False
            lblsig_figs.Enabled = False


            lblfullscale.Enabled = False
            lblFullscaleMin.Enabled = False
            alarm_max_text.Enabled = False
            alarm_min_text.Enabled = False
            cmb_disp_unit.Enabled = False
            sig_figs_list.Enabled = False
            txtfullscale.Enabled = False

            'clear changed data for comboboxes
            Me.lbl_color.BackColor = Color.White
            ' Blanking these boxes raises text_updates, which may write zeros into the staging
            ' lists at current_index; the lists are cleared further down, which discards those
            ' writes.
            Me.alarm_max_text.Text = ""
            Me.alarm_min_text.Text = ""
            Me.cmb_disp_unit.Text = ""
            Me.txtfullscale.Text = ""

            Me.owner_name.Text = ""
            Me.phone.Text = ""
            Me.addr1.Text = ""
            Me.addr2.Text = ""
            Me.addr3.Text = ""

            Me.lbl_status.Text = ""
            Me.txt_record_speed.Text = ""
            Me.txt_time_period.Text = ""
            Me.chk_statistics.Checked = False


            changed_time_period = ""
            changed_stat_enable = False
            ' Emptying the lists lets config_app_shown rebuild them with Add on the next showing
            ' without appending a second set.
            changed_alarm_min.Clear()
            changed_alarm_max.Clear()
            changed_colors.Clear()
            changed_disp_units.Clear()
            changed_sig_figs.Clear()
            changed_fullscale_max.Clear()
            changed_fullscale_min.Clear()
            changed_printme.Clear()


        Else

            config_app_shown()


        End If

    End Sub

    Private Sub config_app_shown()

        ' Owner details come from the registry under the application title, defaulting to empty
        ' text.
        Me.owner_name.Text = GetSetting(My.Application.Info.Title, "owner_info", "owner_name", "")
        Me.addr1.Text = GetSetting(My.Application.Info.Title, "owner_info", "owner_addr1", "")
        Me.addr2.Text = GetSetting(My.Application.Info.Title, "owner_info", "owner_addr2", "")
        Me.addr3.Text = GetSetting(My.Application.Info.Title, "owner_info", "owner_addr3", "")
        Me.phone.Text = GetSetting(My.Application.Info.Title, "owner_info", "owner_phone", "")

        ' The INI default "0.1" applies when the key is absent; the staged copy starts equal to
        ' the shown text so an untouched form commits the same value.
        Me.txt_record_speed.Text = MainWindow.my_ini.GetString("General", "recording_sample_speed", "0.1")
        changed_recording_speed = Me.txt_record_speed.Text

        Me.txt_update_speed.Text = MainWindow.my_ini.GetString("General", "update_sample_speed", "1")
        changed_update_speed = Me.txt_update_speed.Text
        ' g_update_speed takes the stored value as soon as the form loads, before any commit.
        g_update_speed = Val(changed_update_speed)

        Me.txt_time_period.Text = MainWindow.my_ini.GetString("Statistics", "time_period", "0")
        changed_time_period = Me.txt_time_period.Text


        ' Only the exact stored text "no" disables statistics; any other value, such as "yes" or
        ' "No", counts as enabled.
        If MainWindow.my_ini.GetString("Statistics", "enabled", "no") = "no" Then
            changed_stat_enable = False
            Me.chk_statistics.Checked = False

        Else
            changed_stat_enable = True
            Me.chk_statistics.Checked = True
        End If

        changed_addr1 = Me.addr1.Text
        changed_addr2 = Me.addr2.Text
        changed_addr3 = Me.addr3.Text
        changed_name = Me.owner_name.Text
        changed_phone = Me.phone.Text

        changed_pic = GetSetting(My.Application.Info.Title, "printing_info", "logo_path", "")
        ' The picture box loads the logo only when a path was stored.
        If changed_pic <> "" Then
            Me.PictureBox1.ImageLocation = changed_pic
        End If

        Me.CheckedListBox1.Items.Clear()
        ' changed_printme is filled first because the next loop reads it to set each check box.
        ' The stored string is converted to Boolean; a missing key gives True, so a measurement
        ' prints by default.
        For i = 0 To g_measure_list.Count - 1
            Me.changed_printme.Add(GetSetting(My.Application.Info.Title, "printing_info", g_measure_list.Item(i), True))
        Next

        Me.ListBox1.Items.Clear()
        For i = 0 To g_measure_list.Count - 1

            Me.ListBox1.Items.Add(g_measure_list.Item(i))

            changed_alarm_min.Add(g_alarm_min.Item(i))
            changed_alarm_max.Add(g_alarm_max.Item(i))
            changed_disp_units.Add(g_measure_disp_units.Item(i))
            changed_sig_figs.Add(g_measure_disp_precision.Item(i))
            changed_colors.Add(g_measure_colors.Item(i))

            ' Full-scale limits are taken from the first row (index 0) of the default full-scale
            ' tables.
            changed_fullscale_max.Add(g_default_fullscale_max(0)(i))
            changed_fullscale_min.Add(g_default_fullscale_min(0)(i))


            Me.CheckedListBox1.Items.Add(g_measure_list.Item(i), changed_printme.Item(i))


        Next


    End Sub
    ''' <summary>
    ''' Runs when the list selection changes: it enables the editors, shows the staged values for
    ''' the selected measurement and rebuilds the unit choices.
    ''' </summary>
    Private Sub update_measurement() Handles ListBox1.SelectedIndexChanged
        lbl_color.Enabled = True
        lblalarm_max.Enabled = True
        lblalarm_min.Enabled = True
        lbldisp_units.Enabled = True
        lblhelptxt.Enabled = True
        lblpreview.Enabled = True
        lblsig_figs.Enabled = True

        alarm_max_text.Enabled = True
        alarm_min_text.Enabled = True
        cmb_disp_unit.Enabled = True
        cmb_disp_unit.Items.Clear()
        sig_figs_list.Enabled = True
        txtfullscale.Enabled = True
        txtMinimum.Enabled = True
        lblfullscale.Enabled = True
        lblFullscaleMin.Enabled = True


        current_index = ListBox1.SelectedIndex

        ' SelectedIndex is -1 when nothing is selected, so the editors are enabled but left
        ' unloaded in that case.
        If current_index > -1 And current_index < g_measure_list.Count Then
            prog_updating = True
            Me.lbl_color.BackColor = changed_colors(current_index)
            Me.alarm_min_text.Text = changed_alarm_min(current_index).ToString
            Me.alarm_max_text.Text = changed_alarm_max(current_index).ToString
            ' The count is passed in its string form, so it selects the matching string item in
            ' the list.
            Me.sig_figs_list.SelectedItem = changed_sig_figs(current_index).ToString
            ' This assignment raises cmb_update, which ignores prog_updating; it rewrites the
            ' alarm boxes and the staged unit with the values just loaded, so nothing changes.
            Me.cmb_disp_unit.Text = changed_disp_units(current_index)
            Me.txtfullscale.Text = changed_fullscale_max(current_index).ToString
            Me.txtMinimum.Text = changed_fullscale_min(current_index).ToString

            ' Unit choices depend on the measurement's data type; types other than Gas, Pressure
            ' and Temperature get an empty list, while the box text still shows the staged unit.
            If (g_measure_data_types(current_index) = "Gas") Then
                cmb_disp_unit.Items.Add("PPM")
                cmb_disp_unit.Items.Add("%")
            ElseIf (g_measure_data_types(current_index) = "Pressure") Then
                cmb_disp_unit.Items.Add("mmHg")
                cmb_disp_unit.Items.Add("inHg")
                cmb_disp_unit.Items.Add("PSIA")
            ElseIf (g_measure_data_types(current_index) = "Temperature") Then
                cmb_disp_unit.Items.Add("C")
                cmb_disp_unit.Items.Add("F")
            End If
            prog_updating = False
        End If

    End Sub

    ''' <summary>
    ''' On OK, the chosen color is shown and staged for current_index; a cancelled dialog changes
    ''' nothing.
    ''' </summary>
    Private Sub click_color_box() Handles lbl_color.Click

        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Me.lbl_color.BackColor = ColorDialog1.Color

            changed_colors(current_index) = Me.lbl_color.BackColor

        End If

        ' Selection is set back to current_index so the list keeps showing the measurement whose
        ' color was edited.
        ListBox1.SelectedIndex = current_index
    End Sub

    ''' <summary>
    ''' Copies every editor value into the staging lists at current_index whenever any editor
    ''' changes, unless update_measurement is loading them.
    ''' </summary>
    Private Sub text_updates() Handles alarm_max_text.TextChanged, txtMinimum.TextChanged, alarm_min_text.TextChanged, txtfullscale.TextChanged, sig_figs_list.SelectedValueChanged

        If current_index > -1 And current_index < g_measure_list.Count And prog_updating = False Then
            changed_colors.Item(current_index) = Me.lbl_color.BackColor

            ' Val reads the leading number, so "abc" stores 0. A negative entry is not stored and
            ' the previous staged value stays; for example min "-5" with max "10" keeps the old
            ' minimum, stages 10 and shows the message.
            If Val(Me.alarm_min_text.Text) >= 0 Then
                changed_alarm_min.Item(current_index) = Val(Me.alarm_min_text.Text)
                Me.lbl_status.Text = ""
            End If

            If Val(Me.alarm_max_text.Text) >= 0 Then
                changed_alarm_max.Item(current_index) = Val(Me.alarm_max_text.Text)
                Me.lbl_status.Text = ""
            End If

            ' This check runs after both clears, so the warning wins whenever either box is
            ' negative.
            If Val(Me.alarm_max_text.Text) < 0 Or Val(Me.alarm_min_text.Text) < 0 Then
                Me.lbl_status.Text = "Alarm values must be greater than zero!"
            End If

            changed_sig_figs.Item(current_index) = Val(Me.sig_figs_list.SelectedItem)
            ' Full-scale values get no range check; "12.5abc" is staged as 12.5.
            changed_fullscale_max.Item(current_index) = Val(Me.txtfullscale.Text)
            changed_fullscale_min.Item(current_index) = Val(Me.txtMinimum.Text)

        End If

    End Sub

    ''' <summary>
    ''' Stores the box text as the staged unit and refreshes the alarm boxes from staged values. No
    ''' numeric conversion happens here; values are converted to the new unit only on commit.
    ''' </summary>
    Private Sub cmb_update() Handles cmb_disp_unit.SelectedIndexChanged, cmb_disp_unit.TextChanged
        Me.alarm_max_text.Text = Me.changed_alarm_max.Item(current_index)
        Me.alarm_min_text.Text = Me.changed_alarm_min.Item(current_index)
        Me.changed_disp_units.Item(current_index) = Me.cmb_disp_unit.Text

    End Sub

    ''' <summary>
    ''' Any edit copies all five boxes, so the staged owner values always equal what is shown.
    ''' </summary>
    Private Sub owner_text_updates() Handles addr1.TextChanged, addr2.TextChanged, addr3.TextChanged, phone.TextChanged, owner_name.TextChanged
        changed_addr1 = addr1.Text
        changed_addr2 = addr2.Text
        changed_addr3 = addr3.Text
        changed_name = owner_name.Text
        changed_phone = phone.Text
    End Sub

    Private Sub update_speed_updates() Handles txt_update_speed.TextChanged
        ' Only a positive speed is staged; zero, negative or non-numeric text keeps the previous
        ' staged value and shows a red message.
        If Val(txt_update_speed.Text) > 0 Then
            changed_update_speed = Me.txt_update_speed.Text
            lbl_update_speed_status.Text = ""
            lbl_update_speed_status.ForeColor = Color.Black
        Else
            lbl_update_speed_status.ForeColor = Color.Red
            lbl_update_speed_status.Text = "Invalid update speed"
        End If
    End Sub

    Private Sub update_recording_speed() Handles txt_record_speed.TextChanged
        ' The recording speed accepts zero; a negative value is ignored without a message.
        If Val(txt_record_speed.Text) >= 0 Then
            changed_recording_speed = Me.txt_record_speed.Text
        End If
    End Sub

    ''' <summary>
    ''' Commits the staged settings in order: owner info, update speed, statistics, logo, every
    ''' measurement, speeds, print flags, then notifies the calibration wizard and closes.
    ''' </summary>
    Private Sub editButton_Click(sender As Object, e As EventArgs) Handles editButton.Click
        Dim measure_index As Integer
        Dim analyzer_index As Integer
        Dim data_grid_row_index As Integer
        Dim temp_val1 As Double
        Dim max_value As Double
        Dim point_index As Integer
        Dim series_index As Integer

        SaveSetting(My.Application.Info.Title, "owner_info", "owner_name", changed_name)
        SaveSetting(My.Application.Info.Title, "owner_info", "owner_addr1", changed_addr1)
        SaveSetting(My.Application.Info.Title, "owner_info", "owner_addr2", changed_addr2)
        SaveSetting(My.Application.Info.Title, "owner_info", "owner_addr3", changed_addr3)
        SaveSetting(My.Application.Info.Title, "owner_info", "owner_phone", changed_phone)

        If Val(changed_update_speed) > 0 Then
            g_update_speed = Val(changed_update_speed)
            ' The comparison is on text, so "1.0" against a stored "1" still restarts the
            ' analyzers. The INI value is only rewritten further down, so this still sees the
            ' previous setting.
            If changed_update_speed <> MainWindow.my_ini.GetString("General", "update_sample_speed", "1") Then
                MainWindow.restart_analyzers(False, Nothing)
            End If
            SaveSetting(My.Application.Info.Title, "owner_info", "update_speed", changed_update_speed)

        End If

        ' The time period is committed only when positive.
        If Val(changed_time_period) > 0 Then
            MainWindow.my_ini.WriteString("Statistics", "time_period", changed_time_period)
            g_time_period = changed_time_period
        End If

        ' Statistics are enabled or disabled on every commit, whether or not the box changed.
        If changed_stat_enable = True Then
            MainWindow.my_ini.WriteString("Statistics", "enabled", "yes")
            MainWindow.enable_statistics()

        Else
            MainWindow.my_ini.WriteString("Statistics", "enabled", "no")
            MainWindow.disable_statistics()

        End If

        SaveSetting(My.Application.Info.Title, "printing_info", "logo_path", changed_pic)


        For measure_index = 0 To g_measure_list.Count - 1

            ' Staged alarm limits are copied first and then, if the unit changed, converted below,
            ' so they are treated as being in the previous unit.
            g_alarm_min.Item(measure_index) = changed_alarm_min.Item(measure_index)
            g_alarm_max.Item(measure_index) = changed_alarm_max.Item(measure_index)

            For analyzer_index = 0 To MainWindow.analyzer_list.Count - 1
                ' The format is fixed-point with the chosen digits, e.g. 3 significant figures
                ' give "F3".
                MainWindow.analyzer_list.Item(analyzer_index).measurement(g_measure_list.Item(measure_index)).format = "F" & changed_sig_figs.Item(measure_index).ToString

            Next

            g_measure_disp_precision.Item(measure_index) = changed_sig_figs.Item(measure_index)
            ' INI keys are numbered from 1, so measurement 0 writes disp_precision_1.
            MainWindow.my_ini.WriteInteger("Measurements", "disp_precision_" & (measure_index + 1).ToString, changed_sig_figs.Item(measure_index))

            MainWindow.update_yaxis_label(changed_disp_units.Item(measure_index), measure_index)

            ' The unit changes once, for the global limits and for every analyzer.
            Dim unit_changed As Boolean = changed_disp_units.Item(measure_index) <> g_measure_disp_units.Item(measure_index)
            If unit_changed Then
                ' The global unit is updated before any convert_disp_units call for this
                ' measurement.
                g_measure_disp_units.Item(measure_index) = changed_disp_units.Item(measure_index)

                ' The converted limit is rounded to the chosen decimals; with precision 2 the
                ' format is "F2".
                g_alarm_min.Item(measure_index) = MainWindow.convert_disp_units(g_alarm_min.Item(measure_index), measure_index).ToString("F" & changed_sig_figs.Item(measure_index).ToString)
                g_alarm_max.Item(measure_index) = MainWindow.convert_disp_units(g_alarm_max.Item(measure_index), measure_index).ToString("F" & changed_sig_figs.Item(measure_index).ToString)
            End If

            For analyzer_index = 0 To MainWindow.analyzer_list.Count - 1

                If unit_changed Then

                    ' The analyzer's minimum and maximum are converted to the new unit and
                    ' written back.
                    temp_val1 = MainWindow.analyzer_list.Item(analyzer_index).the_min_value(g_measure_list.Item(measure_index))
                    ' The analyzer's default indexer, keyed by measurement name, holds its maximum
                    ' value.
                    max_value = MainWindow.analyzer_list.Item(analyzer_index)(g_measure_list.Item(measure_index))
                    temp_val1 = MainWindow.convert_disp_units(temp_val1, measure_index)
                    max_value = MainWindow.convert_disp_units(max_value, measure_index)

                    MainWindow.analyzer_list.Item(analyzer_index).the_min_value(g_measure_list.Item(measure_index)) = temp_val1
                    MainWindow.analyzer_list.Item(analyzer_index)(g_measure_list.Item(measure_index)) = max_value

                    MainWindow.analyzer_list.Item(analyzer_index).measurement(g_measure_list.Item(measure_index)).alarm_max = MainWindow.convert_disp_units(MainWindow.analyzer_list.Item(analyzer_index).measurement(g_measure_list.Item(measure_index)).alarm_max, measure_index)
                    MainWindow.analyzer_list.Item(analyzer_index).measurement(g_measure_list.Item(measure_index)).alarm_min = MainWindow.convert_disp_units(MainWindow.analyzer_list.Item(analyzer_index).measurement(g_measure_list.Item(measure_index)).alarm_min, measure_index)


                    ' measurement_dicts maps a measurement name to its row in the analyzer's data
                    ' grid; analyzers without this measurement skip the grid and graph updates.
                    If MainWindow.measurement_dicts.Item(analyzer_index).ContainsKey(g_measure_list.Item(measure_index)) = True Then
                        data_grid_row_index = MainWindow.measurement_dicts.Item(analyzer_index).Item(g_measure_list.Item(measure_index))

                        ' A maximum at or below the Int32 minimum, or a minimum at or
                        ' above the Int32 maximum, is not written. Column 5 takes the maximum
                        ' and column 4 the minimum.
                        If max_value > -2147483648 Then
                            MainWindow.data_grids.Item(analyzer_index)(5, data_grid_row_index).Value = max_value.ToString(MainWindow.analyzer_list.Item(analyzer_index).measurement(g_measure_list.Item(measure_index)).format)
                        End If
                        If temp_val1 < 2147483647 Then
                            MainWindow.data_grids.Item(analyzer_index)(4, data_grid_row_index).Value = temp_val1.ToString(MainWindow.analyzer_list.Item(analyzer_index).measurement(g_measure_list.Item(measure_index)).format)
                        End If
                    End If

                    If MainWindow.measurement_dicts.Item(analyzer_index).ContainsKey(g_measure_list.Item(measure_index)) = True Then
                        ' The same mapped number serves as the index of the measurement's graph
                        ' pane and graph control.
                        series_index = MainWindow.measurement_dicts.Item(analyzer_index).Item(g_measure_list.Item(measure_index))


                        ' Curves 0, 1 and 2 hold the data, the alarm minimum and the alarm
                        ' maximum; they are read by position and written by name, so position and
                        ' name must refer to the same curve. The loop count comes from curve 0, so
                        ' curves 1 and 2 need at least as many points.
                        For point_index = 0 To MainWindow.measurement_tabs_panes.Item(analyzer_index).Item(series_index).CurveList.Item(0).Points.Count - 1
                            temp_val1 = MainWindow.convert_disp_units(MainWindow.measurement_tabs_panes.Item(analyzer_index).Item(series_index).CurveList.Item(0).Points.Item(point_index).Y, measure_index)
                            MainWindow.measurement_tabs_panes.Item(analyzer_index).Item(series_index).CurveList.Item(0).Points.Item(point_index).Y = temp_val1

                            temp_val1 = MainWindow.convert_disp_units(MainWindow.measurement_tabs_panes.Item(analyzer_index).Item(series_index).CurveList.Item(1).Points.Item(point_index).Y, measure_index)
                            MainWindow.measurement_tabs_panes.Item(analyzer_index).Item(series_index).CurveList("alarm min").Points.Item(point_index).Y = temp_val1

                            temp_val1 = MainWindow.convert_disp_units(MainWindow.measurement_tabs_panes.Item(analyzer_index).Item(series_index).CurveList.Item(2).Points.Item(point_index).Y, measure_index)
                            MainWindow.measurement_tabs_panes.Item(analyzer_index).Item(series_index).CurveList("alarm max").Points.Item(point_index).Y = temp_val1

                        Next

                        If g_stats_enabled = True Then
                            ' Statistics curves follow the same pattern, at positions 3 to 5 under
                            ' the names avg, stat_max and stat_min.
                            For point_index = 0 To MainWindow.measurement_tabs_panes.Item(analyzer_index).Item(series_index).CurveList("avg").Points.Count - 1
                                temp_val1 = MainWindow.convert_disp_units(MainWindow.measurement_tabs_panes.Item(analyzer_index).Item(series_index).CurveList.Item(3).Points.Item(point_index).Y, measure_index)
                                MainWindow.measurement_tabs_panes.Item(analyzer_index).Item(series_index).CurveList("avg").Points.Item(point_index).Y = temp_val1

                                temp_val1 = MainWindow.convert_disp_units(MainWindow.measurement_tabs_panes.Item(analyzer_index).Item(series_index).CurveList.Item(5).Points.Item(point_index).Y, measure_index)
                                MainWindow.measurement_tabs_panes.Item(analyzer_index).Item(series_index).CurveList("stat_min").Points.Item(point_index).Y = temp_val1

                                temp_val1 = MainWindow.convert_disp_units(MainWindow.measurement_tabs_panes.Item(analyzer_index).Item(series_index).CurveList.Item(4).Points.Item(point_index).Y, measure_index)
                                MainWindow.measurement_tabs_panes.Item(analyzer_index).Item(series_index).CurveList("stat_max").Points.Item(point_index).Y = temp_val1
                            Next

                        End If

                        ' Invalidate makes the graph redraw with the converted points.
                        MainWindow.measurement_tabs_graphs.Item(analyzer_index).Item(series_index).Invalidate()

                    End If

                End If

            Next analyzer_index

            ' These writes follow the conversion, so the stored alarm limits are in the new unit.
            MainWindow.my_ini.WriteString("Measurements", "disp_units_" & (measure_index + 1).ToString, changed_disp_units.Item(measure_index))
            g_default_fullscale_max(0)(measure_index) = changed_fullscale_max.Item(measure_index)
            g_default_fullscale_min(0)(measure_index) = changed_fullscale_min.Item(measure_index)
            MainWindow.my_ini.WriteString("Measurements", "fullscale_max_" & (measure_index + 1).ToString, changed_fullscale_max.Item(measure_index).ToString)
            MainWindow.my_ini.WriteString("Measurements", "fullscale_min_" & (measure_index + 1).ToString, changed_fullscale_min.Item(measure_index).ToString)
            MainWindow.my_ini.WriteString("Measurements", "alarm_min_" & (measure_index + 1).ToString, g_alarm_min.Item(measure_index))
            MainWindow.my_ini.WriteString("Measurements", "alarm_max_" & (measure_index + 1).ToString, g_alarm_max.Item(measure_index))
            g_measure_colors.Item(measure_index) = changed_colors.Item(measure_index)

            ' The color is stored as its ARGB integer in text form.
            MainWindow.my_ini.WriteString("Measurements", "color_" & (measure_index + 1).ToString, changed_colors.Item(measure_index).ToArgb.ToString)

            ' The property grids and graphs are refreshed once per measurement, inside the loop.
            MainWindow.refresh_properties_data_grids()
            MainWindow.refresh_properties_graphs()
        Next measure_index

        ' Zero passes this check, unlike the earlier one that requires a positive speed.
        If Val(changed_update_speed) >= 0 Then
            MainWindow.my_ini.WriteString("General", "update_sample_speed", changed_update_speed)
            g_update_speed = Val(changed_update_speed)
        End If

        If Val(changed_recording_speed) >= 0 Then
            MainWindow.my_ini.WriteString("General", "recording_sample_speed", changed_recording_speed)
            g_device_record_speed = Val(changed_recording_speed)
        End If

        For i As Integer = 0 To changed_printme.Count - 1
            ' CBool of a CheckState gives False for Unchecked and True for Checked or
            ' Indeterminate. The flags are re-read here, so check changes that raised no selection
            ' event are still committed.
            changed_printme.Item(i) = CBool(Me.CheckedListBox1.GetItemCheckState(i))
        Next

        For i As Integer = 0 To g_measure_list.Count - 1

            ' Print flags are saved in the registry under each measurement's name.
            SaveSetting(My.Application.Info.Title, "printing_info", g_measure_list.Item(i), changed_printme(i))
        Next

        calibration_wizard.update_concentration_info()
        ' Closing hides the form, and my_hide then clears the staged data.
        Me.Close()
    End Sub

    Private Sub mycancelButton_Click(sender As Object, e As EventArgs) Handles mycancelButton.Click
        ' Closes without committing; the staged edits are discarded when my_hide runs.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Re-reads every check state into changed_printme whenever the selected item changes.
    ''' </summary>
    Private Sub update_printme() Handles CheckedListBox1.SelectedValueChanged

        For i As Integer = 0 To changed_printme.Count - 1
            changed_printme.Item(i) = CBool(Me.CheckedListBox1.GetItemCheckState(i))
        Next

    End Sub

    Private Function drag_and_drop(sender As Object, e As DragEventArgs) Handles PictureBox1.DragDrop

        Dim path As Object
        ' File-drop data holds the dropped paths; only the first file is shown and staged as the
        ' logo.
        path = e.Data.GetData(DataFormats.FileDrop)
        Me.PictureBox1.ImageLocation = path(0)
        changed_pic = path(0)
        Return True


    End Function

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' AllowDrop must be set for the picture box to raise its DragEnter and DragDrop events.
        PictureBox1.AllowDrop = True
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub pictureBox1_DragEnter(sender As Object, e As DragEventArgs) Handles PictureBox1.DragEnter
        ' Only files are taken: with the effect None the drop is refused, and DragDrop never fires.
        e.Effect = If(e.Data.GetDataPresent(DataFormats.FileDrop), DragDropEffects.Copy, DragDropEffects.None)
    End Sub


    Private Sub txt_time_period_TextChanged(sender As Object, e As EventArgs) Handles txt_time_period.TextChanged
        ' Only a positive time period is staged; otherwise the previous value stays and the status
        ' shows a warning.
        If Val(Me.txt_time_period.Text) > 0 Then
            changed_time_period = Me.txt_time_period.Text
            Me.lbl_status.Text = ""
        Else
            Me.lbl_status.Text = "Time period must be greater than zero!"
        End If

    End Sub

    Private Sub chk_statistics_CheckStateChanged(sender As Object, e As EventArgs) Handles chk_statistics.CheckStateChanged
        ' Checked and Indeterminate both convert to True.
        changed_stat_enable = CBool(Me.chk_statistics.CheckState)
    End Sub

    Private Sub lblhelptxt_Click(sender As Object, e As EventArgs) Handles lblhelptxt.Click

    End Sub
End Class
