''' <summary>
''' Lets the user tick analyzers and remove them from the Devices section of the INI file behind
''' MainWindow.my_ini, while MainWindow.analyzer_list itself is left unchanged. The checklist is
''' rebuilt from analyzer_list each time the form is shown or activated, so each item's position
''' matches its list position. On confirmation, each removed device's numbered slot is overwritten
''' by the current last slot. The vacated last slot is filled with placeholder values, and those
''' placeholder lines are then stripped by rewriting the file text directly. device_count is lowered
''' last, and the running application only sees the change after a restart.
''' </summary>
Public Class remove_analyzer

    ''' <summary>
    ''' Runs on every activation, so ticks never survive losing and regaining focus, and on showing:
    ''' Mono raises no Activated for a dialog.
    ''' </summary>
    Private Sub i_am_visible(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated, Me.VisibleChanged

        CheckedListBox1.Items.Clear()
        ' Items are added in list order, so checkbox index i refers to analyzer_list(i), which
        ' remove_handler relies on.
        For i = 0 To MainWindow.analyzer_list.Count - 1
            CheckedListBox1.Items.Add(MainWindow.analyzer_list(i).name)
        Next

        ' With no analyzers there is nothing to remove, so the dialog closes itself.
        If MainWindow.analyzer_list.Count < 1 Then
            Me.Close()
        End If
    End Sub

    Private Sub cancel_handler(ByVal sender As Object, ByVal e As System.EventArgs) Handles mycancelButton.Click
        Me.Close()
    End Sub

    Private Sub remove_handler(ByVal sender As Object, ByVal e As System.EventArgs) Handles removeButton.Click
        Dim atLeastOneChecked As Boolean
        Dim checkedNames As New List(Of String)
        For i As Integer = 0 To (CheckedListBox1.Items.Count - 1)
            If CheckedListBox1.GetItemChecked(i) = True Then
                ' The name is taken from analyzer_list by the checkbox index, so the form's list
                ' and analyzer_list must still be in the same order.
                checkedNames.Add(MainWindow.analyzer_list(i).name)
                atLeastOneChecked = True
            End If
        Next

        If atLeastOneChecked = True Then
            If confirm_removal.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Compacting is only needed when at least one device stays; removing every device
                ' just zeroes the count.
                If checkedNames.Count < MainWindow.analyzer_list.Count Then
                    ' Devices go from the last checked to the first, each replaced by the last
                    ' device still in the file, so every pass moves a device that stays.
                    For i = checkedNames.Count - 1 To 0 Step -1
                        ' The slots in the file are numbered from 1. With 5 devices and 2 checked,
                        ' i=1 gives last=5 and i=0 gives last=4, so the filler slot shrinks by one
                        ' each pass.
                        Dim last As Integer = MainWindow.analyzer_list.Count - (checkedNames.Count - 1 - i)

                        For k = 0 To MainWindow.analyzer_list.Count - 1

                            ' The slot to overwrite is found by name, and its key number is k+1
                            ' because the INI slots are numbered from 1.
                            If MainWindow.analyzer_list(k).name = checkedNames(i) Then
                                '1. Copy the last analyzer to the position of the one we want to remove
                                MainWindow.my_ini.WriteString("Devices", "disabled_" & (k + 1).ToString & "_gases", MainWindow.my_ini.GetString("Devices", "disabled_" & last.ToString & "_gases", ""))
                                MainWindow.my_ini.WriteString("Devices", "name_" & (k + 1).ToString, MainWindow.my_ini.GetString("Devices", "name_" & last.ToString, ""))
                                MainWindow.my_ini.WriteString("Devices", "port_" & (k + 1).ToString, MainWindow.my_ini.GetString("Devices", "port_" & last.ToString, ""))
                                MainWindow.my_ini.WriteString("Devices", "barometer_" & (k + 1).ToString, MainWindow.my_ini.GetString("Devices", "barometer_" & last.ToString, "no"))

                                '2. Mark the entries of the last analyzer for deletion
                                MainWindow.my_ini.WriteString("Devices", "name_" & last.ToString, "2234098572423096721-0856450694756097092723409276")
                                ' The marker name, an empty port and "no" give exact key=value
                                ' texts that step 4 can search for and delete.
                                MainWindow.my_ini.WriteString("Devices", "port_" & last.ToString, "")
                                MainWindow.my_ini.WriteString("Devices", "barometer_" & last.ToString, "no")

                                '3. Copy the thresholds of the last analyzer, or restore default thresholds
                                For j = 0 To g_measure_list.Count - 1
                                    ' If copying the threshold throws, the global default at the
                                    ' same measure index is written instead.
                                    Try
                                        MainWindow.my_ini.WriteString("Devices", "alarm_min_" & (k + 1).ToString & "_" & g_measure_list(j), MainWindow.my_ini.GetString("Devices", "alarm_min_" & last.ToString & "_" & g_measure_list(j), "-1"))
                                    Catch
                                        MainWindow.my_ini.WriteString("Devices", "alarm_min_" & (k + 1).ToString & "_" & g_measure_list(j), g_alarm_min(j))
                                    End Try
                                    Try
                                        MainWindow.my_ini.WriteString("Devices", "alarm_max_" & (k + 1).ToString & "_" & g_measure_list(j), MainWindow.my_ini.GetString("Devices", "alarm_max_" & last.ToString & "_" & g_measure_list(j), "-1"))
                                    Catch
                                        MainWindow.my_ini.WriteString("Devices", "alarm_max_" & (k + 1).ToString & "_" & g_measure_list(j), g_alarm_max(j))
                                    End Try
                                Next

                                '4. Edit the entries
                                Dim reader As New System.IO.StreamReader(MainWindow.my_ini.FileName, True)
                                ' The whole file is read as text because the INI wrapper shown
                                ' offers no way to delete a key. String replacement removes the
                                ' placeholder entries but leaves their line breaks.
                                Dim iniText As String = reader.ReadToEnd()
                                reader.Close()
                                iniText = iniText.Replace("name_" & last.ToString & "=2234098572423096721-0856450694756097092723409276", "")
                                iniText = iniText.Replace("port_" & last.ToString & "=", "")
                                iniText = iniText.Replace("barometer_" & last.ToString & "=no", "")
                                For j = 0 To g_measure_list.Count - 1
                                    ' Only thresholds of the last slot that still hold the default
                                    ' -1 are removed.
                                    iniText = iniText.Replace("alarm_min_" & last.ToString & "_" & g_measure_list(j) & "=-1", "")
                                    iniText = iniText.Replace("alarm_max_" & last.ToString & "_" & g_measure_list(j) & "=-1", "")
                                Next
                                ' Passing False overwrites the file instead of appending to it.
                                Dim writer As New System.IO.StreamWriter(MainWindow.my_ini.FileName, False)
                                writer.Write(iniText)
                                writer.Close()

                                ' Setting k to the count makes the For loop exit after the first
                                ' name match.
                                k = MainWindow.analyzer_list.Count
                            End If

                        Next


                    Next
                Else
                    ' This zero is then written again by the general count update below.
                    MainWindow.my_ini.WriteInteger("Devices", "device_count", 0)

                End If

                '3. Edit the device count in the ini file
                MainWindow.my_ini.WriteInteger("Devices", "device_count", MainWindow.analyzer_list.Count - checkedNames.Count)

                ' Messagebox informing user of completion
                MsgBox("Changes were successfully made to your configuration file and will appear next time you start the application", MsgBoxStyle.Information, "InfraView")
                ' The form closes without refreshing MainWindow, matching the restart notice
                ' above.
                Me.Close()
            End If

        Else
            ' Nothing is written to the file unless at least one box is ticked.
            MsgBox("Please first select an analyzer before attempting to remove.", vbOKOnly, "Warning")
        End If

    End Sub

End Class
