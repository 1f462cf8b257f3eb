' Handles one polling or playback tick for the analyzer at index cur, then turns stored values
' into display units. In playback, process_Data reads records from file number cur+2 and closes
' every playback file once all are exhausted. In live mode it reads either a barometer string or
' an analyzer data packet. In every mode the values go into the shared Concentration list and to
' display_data, and live readings are appended as CSV rows no more often than
' g_device_record_speed seconds. The fields lastRecordTime, previousTime, delaytime and
' playback_files_open carry state from one call to the next.
Imports System.Data.SQLite

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form

    Private Sub process_Data(ByVal cur As Integer)
        Dim record_kind As Integer
        ' Static, so the last read status survives between calls; it is assigned and tested only
        ' in the analyzer branch.
        Static ret As Integer
        Dim sample_time As System.DateTime
        Dim tempch As Char()
        Dim currenttime As TimeSpan
        Dim errmsg As String
        Dim dlgtext As String
        Dim dlgan As MsgBoxResult
        Dim dummy As Object
        Dim internal_press As Single
        Dim temp_list As List(Of Object)
        Dim read_cmd As Types.read_command_
        read_cmd.Initialize()
        dummy = New Object
        temp_list = New List(Of Object)
        ' One slot per measure, so Input can fill each value by index.
        For i = 0 To g_measure_list.Count - 1
            temp_list.Add(New Object)
        Next

        sample_time = Date.Now
        ' Seconds since this analyzer's last recorded row; the barometer branch throttles its CSV
        ' rows with this value.
        currenttime = sample_time.Subtract(lastRecordTime(cur))

        ' The playback branch runs only while at least one playback file is still open; otherwise
        ' the call falls through to live reading.
        If playback = True And playback_files_open.Contains(True) Then
            If playback_files_open(cur) = True Then
                ' Analyzer cur reads file number cur+2, which is why the close loops close files 2
                ' through analyzer_list.Count+1.
                If EOF(cur + 2) = False Then
                    ' A record is a kind, a timestamp, one field per measure and then one trailing
                    ' field, which is read into dummy and discarded.
                    Input(cur + 2, record_kind)

                    Input(cur + 2, sample_time)

                    For i = 0 To g_measure_list.Count - 1
                        Input(cur + 2, temp_list(i))
                    Next

                    Input(cur + 2, dummy)
                    ' Records of these two kinds are read past. The next record is read at once
                    ' and its values are shown instead. A record of any other kind is shown as
                    ' read, with delaytime kept from the previous call.
                    If record_kind = &HFFFE Or record_kind = &HFFFD Then
                        previousTime = sample_time
                        Dim currTime As New ZedGraph.XDate(sample_time.ToOADate())
                        ' CompareTo is positive when the stored time is later than this record, so
                        ' earliest_playback_time keeps the minimum across files.
                        Dim compTime As Integer = earliest_playback_time.CompareTo(currTime)
                        If compTime > 0 Then
                            earliest_playback_time = currTime
                        End If
                        Status_Line = "Playback Time " & Format(0, "#,##0.0") & " seconds"
                        StatusStrip1.Items(0).Text = "Status: " & Status_Line & dlgtext & " " & errmsg

                        If EOF(cur + 2) = False Then
                            ' In this second record the kind field lands in playbackindex.
                            Input(cur + 2, playbackindex)
                            Input(cur + 2, sample_time)
                            ' Whole seconds between records; for example, 10:00:00 then 10:00:05
                            ' gives 5, and display_data receives that delay.
                            delaytime = DateDiff(DateInterval.Second, previousTime, sample_time)
                            previousTime = sample_time
                            For i = 0 To g_measure_list.Count - 1
                                Input(cur + 2, temp_list(i))
                            Next

                            Input(cur + 2, dummy)

                            If firstfile = True Then
                                previousTime = sample_time
                            End If

                            playbackStarttime = Now()
                            If dlgan = MsgBoxResult.Cancel Then
                                For i = 0 To analyzer_list.Count - 1
                                    FileClose(i + 2)
                                Next
                                playback = False
                                InMeasureMode = False
                                tmrPlayback.Enabled = False
                                Status_Line = "OK"
                                StatusStrip1.Items(0).Text = "Status: " & Status_Line

                                Exit Sub

                            End If

                        Else
                            ' Reached when the read-past record was the file's last one.
                            playback_files_open(cur) = False
                            If playback_files_open.Contains(True) = False Then

                                ' The last open file to finish closes all files and restores the
                                ' record and measurement-mode links.
                                For i = 0 To analyzer_list.Count - 1
                                    FileClose(i + 2)
                                Next

                                Status_Line = "Playback is complete."
                                analyzerView.Items("Playback Data").Text = "Playback Data"
                                analyzerView.Items("Record Analyzers' Data").ForeColor = Color.Black
                                analyzerView.Items("Record Analyzers' Data").Font = New Font("Sans Serif", 8, FontStyle.Underline)
                                For i = 0 To analyzer_list.Count - 1
                                    list_views(i).Items("Measurement Mode").ForeColor = Color.Black
                                    list_views(i).Items("Measurement Mode").Font = New Font("Sans Serif", 8, FontStyle.Underline)
                                Next
                                StatusStrip1.Items(0).Text = "Status: " & Status_Line

                                record_enabled = True
                                playback = False
                                Exit Sub

                            End If

                        End If
                    End If

                Else
                    ' The file was already at its end when this tick began.
                    playback_files_open(cur) = False
                    Status_Line = "OK"
                    StatusStrip1.Items(0).Text = "Status: " & Status_Line
                    If playback_files_open.Contains(True) = False Then


                        For i = 0 To analyzer_list.Count - 1
                            FileClose(i + 2)
                        Next

                        Status_Line = "Playback is complete."
                        StatusStrip1.Items(0).Text = "Status: " & Status_Line
                        record_enabled = True
                        playback = False
                        analyzerView.Items("Playback Data").Text = "Playback Data"
                        analyzerView.Items("Record Analyzers' Data").ForeColor = Color.Black
                        analyzerView.Items("Record Analyzers' Data").Font = New Font("Sans Serif", 8, FontStyle.Underline)
                        For i = 0 To analyzer_list.Count - 1
                            list_views(i).Items("Measurement Mode").ForeColor = Color.Black
                            list_views(i).Items("Measurement Mode").Font = New Font("Sans Serif", 8, FontStyle.Underline)
                        Next

                        Exit Sub

                    End If
                    ' This file has no record left to show while the others play on.
                    Exit Sub

                End If
            End If

            For i = 0 To g_measure_list.Count - 1
                ' A value whose text is "1.#QNB" is skipped, so that measure keeps its previous
                ' Concentration value.
                If temp_list(i).ToString <> "1.#QNB" Then Concentration(i) = temp_list(i)
            Next
            Dim bar_data As New List(Of Single)

            For i = 0 To Concentration.Count - 1
                ' Each value is converted to Single through its string form before it is drawn.
                bar_data.Add(Val(Str(Concentration(i))))
            Next

            ' Only a file that is still open gets drawn.
            If playback_files_open(cur) Then
                display_data(bar_data.ToArray, cur, delaytime)
            End If

        Else

            If CType(analyzer_list(cur), Analyzer).is_barometer Then
                GetSetraString(cur, tempch)
                ' At least eight characters are needed, because the reading is taken from the
                ' first eight.
                If tempch.Count > 7 Then

                    ' The array has nine elements; only the first eight are filled from tempch.
                    Dim bar_data(8) As Char

                    Array.ConstrainedCopy(tempch, 0, bar_data, 0, 8)
                    Dim bar_list As New List(Of Single)
                    For i = 0 To g_measure_list.Count - 1
                        ' Only measures named "Pressure" receive the barometer reading; every
                        ' other measure is set to 0.
                        If g_measure_list(i) = "Pressure" Then
                            bar_list.Add(Val(New String(bar_data)))
                            If Val(New String(bar_data)) < 700 Then
                                internal_press = Val(New String(bar_data))
                            End If
                        Else
                            bar_list.Add(0)
                        End If
                    Next
                    display_data(bar_list.ToArray, cur, delaytime)
                    ' Only the first ContDataOffset.Count entries are copied, so bar_list must
                    ' have at least that many.
                    For i = 0 To ContDataOffset.Count - 1
                        Concentration(i) = bar_list(i)
                    Next

                    If record_session_open Then
                        ' Throttles rows; for example, with a speed of 5, a last row at 10:00:00
                        ' and a sample at 10:00:03, nothing is written.
                        If currenttime.TotalSeconds >= g_device_record_speed Then
                            lastRecordTime(cur) = sample_time
                            Dim data_to_Write As String
                            ' Barometer rows hold, as analyzer rows do, the unquoted seconds since
                            ' startRecord, a quoted timestamp and quoted values, each followed by a
                            ' comma, then the quoted note. Both branches add the comma, so the note
                            ' is always its own column.
                            data_to_Write = sample_time.Subtract(startRecord).TotalSeconds.ToString & "," & Chr(34) & sample_time.ToString & Chr(34) & ","
                            For i = 0 To g_measure_list.Count - 1
                                If i <> (g_measure_list.Count - 1) Then
                                    data_to_Write = data_to_Write & Chr(34) & Concentration(i).ToString & Chr(34) & ","
                                Else
                                    data_to_Write = data_to_Write & Chr(34) & Concentration(i).ToString & Chr(34) & ","
                                End If
                            Next
                            data_to_Write = data_to_Write & Chr(34) & txt_record_notes(cur).Text & Chr(34)
                            ' The note is cleared to a single space after it is written, so it
                            ' lands in just one row.
                            txt_record_notes(cur).Text = " "
                            ' Appends to a file named after the analyzer, relative to the current
                            ' directory.
                            My.Computer.FileSystem.WriteAllText(analyzer_list(cur).name + ".csv", data_to_Write + vbNewLine, True)
                        End If
                    End If

                End If
                ' The barometer timer is restarted even when the string was too short to use.
                barometer_timer.Start()

            Else

                ' The read length is set before every read.
                ircoms(cur).Length = 253
                ret = ircoms(cur).ReadData()

                tempch = ircoms(cur).data

                ' Zero and span replies are checked before ret, so they are reported whatever
                ' status the read returned.
                If ircoms(cur).ConnectionNumber = CN_Values_.CN_ZERO Then
                    MsgBox(analyzer_list(cur).name & " Zeroed Bench Successfully", MsgBoxStyle.OkOnly, "InfraView")
                    analyzer_list(cur).zerospan_mode = False
                    Status_Line = "OK"
                    StatusStrip1.Items(0).Text = analyzer_list(cur).name + " Status: " & Status_Line
                ElseIf ircoms(cur).ConnectionNumber = CN_Values_.CN_SPAN Then
                    g_spanbench = False
                    MsgBox("SPAN Completed Successfully", 0, "InfraView")
                    Status_Line = "OK"
                ElseIf ret = 0 Then

                    stillrunning = True
                    DataPackets = DataPackets + 1
                    read_cmd.r_param = ircoms(cur).get_bytes()
                    Dim current_con As New List(Of Single)

                    For i = 0 To g_measure_list.Count - 1
                        ' CByte requires each offset to be 0 to 255. Negative readings are shown
                        ' as 0, for example -0.3 becomes 0, while Concentration below keeps -0.3
                        ' for recording.
                        current_con.Add(System.Math.Max(0, bytes2single(read_cmd.r_param, CByte(ContDataOffset(i)))))
                    Next

                    display_data(current_con.ToArray, cur, delaytime)


                    For i = 0 To ContDataOffset.Count - 1
                        Concentration(i) = bytes2single(read_cmd.r_param, CByte(ContDataOffset(i)))
                    Next

                    Dim recordtime As TimeSpan

                    If record_session_open Then
                        currenttime = sample_time.Subtract(lastRecordTime(cur))
                        recordtime = sample_time.Subtract(startRecord)
                        If currenttime.TotalSeconds >= g_device_record_speed Then
                            lastRecordTime(cur) = sample_time
                            Dim data_to_Write As String
                            data_to_Write = recordtime.TotalSeconds.ToString & "," & Chr(34) & sample_time.ToString & Chr(34) & ","
                            For i = 0 To g_measure_list.Count - 1
                                If i <> (g_measure_list.Count - 1) Then
                                    data_to_Write = data_to_Write & Chr(34) & Concentration(i).ToString & Chr(34) & ","
                                Else
                                    data_to_Write = data_to_Write & Chr(34) & Concentration(i).ToString & Chr(34) & ","
                                End If
                            Next
                            ' Unlike the barometer row, this row carries its own newline before it
                            ' is written as characters.
                            data_to_Write = data_to_Write & Chr(34) & txt_record_notes(cur).Text & Chr(34) + vbNewLine
                            txt_record_notes(cur).Text = " "
                            My.Computer.FileSystem.WriteAllText(analyzer_list(cur).name + ".csv", data_to_Write.ToCharArray, True)
                        End If

                    End If
                ElseIf ret = 9000 Then
                    ' retry read

                    ircoms(cur).PortOpen = False
                    ' Status 9000 reopens the port. If the analyzer is in measurement mode, the
                    ' continuous-data start command is then sent again to address &H2.
                    Open_Connection(ircoms(cur))
                    If analyzer_list(cur).measurement_mode Then
                        Write_Command(ircoms(cur), &H2, sci_commands_.Sciexec_StartContData_Cmd, tempch, SCI_TIMEOUT)
                    End If

                ElseIf ret = 9001 Then

                    ' Status 9001 leaves at once, skipping the message pump below.
                    Exit Sub

                End If

                ' Outside measurement mode the call ends here without pumping messages.
                If analyzer_list(cur).measurement_mode = False Then
                    Exit Sub
                End If
            End If

            ' Processes pending window messages before the next tick.
            Application.DoEvents()
        End If

    End Sub

    Function data_to_display_units(ByVal tmp_val As Single, ByVal gas_index As Integer) As Single
        With Me
            Dim i As Integer

            i = gas_index

            ' Values whose display unit equals their data unit are returned unchanged.
            If g_measure_disp_units(i) <> g_measure_data_units(i) Then
                tmp_val = convert_disp_units(tmp_val, i)
            End If

            Return tmp_val

        End With
    End Function

    Function convert_disp_units(ByVal tmp_val As Single, ByVal gas_index As Integer) As Single

        With Me
            Dim i As Integer

            i = gas_index

            ' Callers convert only when the display unit differs: from the data unit, or from the
            ' display unit that a configuration change leaves.

                If tmp_val > -2147483647 And tmp_val < 2147483647 Then

                    ' The target display unit alone chooses the formula; a unit not listed here
                    ' leaves the value as it is.
                    Select Case g_measure_disp_units(i)
                        Case "PPM"
                            ' For example, 0.05 becomes 500, and under "%" 500 becomes 0.05.
                            tmp_val = tmp_val * 10000.0

                        Case "%"
                            tmp_val = tmp_val / 10000.0

                        Case "C"
                            ' For example, 212 becomes 100.
                            tmp_val = (tmp_val - 32) * (5 / 9)

                        Case "F"
                            ' For example, 100 becomes 212.
                            tmp_val = tmp_val * (9 / 5) + 32

                        Case "PSIA"
                            ' local_atmospheric_pressure is read as an integer with a default of
                            ' 0. For example, 760 becomes about 14.698 plus that setting. "mmHg"
                            ' reverses this step.
                            tmp_val = tmp_val * 0.01934 + my_ini.GetInteger("General", "local_atmospheric_pressure", 0)

                        Case "mmHg"
                            tmp_val = (tmp_val - my_ini.GetInteger("General", "local_atmospheric_pressure", 0)) / 0.01934

                        Case "inHg"
                            ' For example, 760 becomes about 29.92.
                            tmp_val = tmp_val * 0.03937008
                    End Select
                End If

        End With
        ' Values at or beyond plus or minus 2147483647 skip conversion and come back unchanged.
        Return tmp_val
    End Function
End Class
