''' <summary>
''' A dialog for registering a new analyzer: each time it becomes visible it clears the name box and
''' fills the port list with serial ports not already held by an analyzer. The edit button checks
''' the name, the port selection and the port's uniqueness. It then appends the entry to the
''' "Devices" ini section, passes it to MainWindow.add_device and closes.
''' </summary>
Public Class add_new_analyzer

    ''' <summary>
    ''' Checks run in order (name, selection, port), and the first one that fails shows its message
    ''' and leaves the form open.
    ''' </summary>
    Private Sub editButton_Click(sender As System.Object, e As System.EventArgs) Handles editButton.Click
        Dim a_device As Device
        Dim already_exists As Boolean = False

        For Each a_device In MainWindow.analyzer_list
            If a_device.name = TextBox1.Text Then
                already_exists = True
                Exit For
            End If
        Next

        If Not already_exists Then
            ' VB's And evaluates both sides, but an empty list already gives SelectedIndex -1.
            If ComboBox1.Items.Count > 0 And ComboBox1.SelectedIndex > -1 Then
                If Not ComboBox1.SelectedItem.ToString = "" And ComboBox1.SelectedItem.ToString.Contains("COM") Then
                    ' Remove(0, 3) strips the leading "COM", so "COM12" becomes 12 for comparison
                    ' with the numbers in g_device_ports.
                    If Not g_device_ports.Contains(Val(ComboBox1.SelectedItem.ToString.Remove(0, 3))) Then
                        ' A missing device_count reads as 0, so the first entry becomes name_1;
                        ' with 2 devices the keys become name_3, port_3 and barometer_3.
                        Dim device_number As Integer = MainWindow.my_ini.GetInteger("Devices", "device_count", 0) + 1
                        Dim barometer_flag As String
                        MainWindow.my_ini.WriteString("Devices", "name_" & device_number.ToString, TextBox1.Text)
                        MainWindow.my_ini.WriteString("Devices", "port_" & device_number.ToString, ComboBox1.SelectedItem.ToString.Remove(0, 3))
                        If chk_barometer.Checked Then
                            barometer_flag = "yes"
                        Else
                            barometer_flag = "no"
                        End If
                        MainWindow.my_ini.WriteString("Devices", "barometer_" & device_number.ToString, barometer_flag)
                        ' The count is raised only after the entry's keys are written.
                        MainWindow.my_ini.WriteInteger("Devices", "device_count", device_number)

                        MainWindow.add_device(TextBox1.Text, Val(ComboBox1.SelectedItem.ToString.Remove(0, 3)), chk_barometer.Checked)

                        Me.Close()

                    Else
                        'comm port already exists
                        MsgBox("Analyzer ports must be unique.  Another analyzer already has this port.", vbExclamation, "InfraView")
                    End If
                Else
                    MsgBox("Please select a port.", vbInformation, "InfraView")
                End If
            Else
                'combo box1 has 0 items
                MsgBox("Please select a port.", vbInformation, "InfraView")
            End If
        Else
            'already exists
            MsgBox("Analyzer names must be unique.  Another analyzer already has this name", vbExclamation, "InfraView")
        End If


    End Sub

    Private Sub mycancelButton_Click(sender As System.Object, e As System.EventArgs) Handles mycancelButton.Click
        Me.Close()
    End Sub

    Private Sub add_new_analyzer_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Dim i As Integer

            ComboBox1.Items.Clear()
            TextBox1.Clear()
            ComboBox1.Items.AddRange(Stubs.PolledSerialPort.GetPortNames)
            For i = 0 To g_device_ports.Count - 1
                ' Ports are matched as "COM" plus the stored number, which reverses the prefix
                ' stripping in editButton_Click.
                If ComboBox1.Items.Contains("COM" & g_device_ports(i).ToString) Then
                    ComboBox1.Items.Remove("COM" & g_device_ports(i).ToString)
                End If
            Next

            'check if combo box is empty then display message
            If ComboBox1.Items.Count <= 0 Then
                ' The form still opens, and editButton then reports "Please select a port."
                MsgBox("No COM ports are currently available.  Ensure you have ports available on this machine or remove analyzers to create available ports.", vbInformation, "InfraView")
            End If
        End If

    End Sub

End Class
