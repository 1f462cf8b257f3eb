' Drives the analyzers over an infrared link. Menu handlers map the selected tab to an analyzer,
' and the module's zero, span, pump, version and reset routines do the work. Each routine first
' calls Open_Connection, which reuses a port that is already open. Write_Command then loads the
' connection number, the command word split into two bytes, the length and the data into the
' IRComm object. After writing, it polls ReadData until a reply arrives, a timeout in seconds
' passes or status 9000 appears. Helpers pack and unpack big-endian integers and floats for
' command parameters.
Imports System.IO.Ports
Imports ZedGraph
Imports System.Windows.Forms.VisualStyles
Imports System.Net.NetworkInformation
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class MainWindow
    Inherits Form

    ''' <summary>
    ''' Calibration may only start while measurement mode is off. The list view label and the
    ''' zerospan_mode flag are set around the wizard's welcome and Show calls, then put back to
    ''' their idle values.
    ''' </summary>
    Private Sub CalibrateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CalibrateToolStripMenuItem.Click
        Dim sensor_index As Integer = TabControl1.SelectedIndex - 1

        If Not analyzer_list(sensor_index).measurement_mode Then
            list_views(sensor_index).Items("Measurement Mode").Text = "Wait for Zero/Span"
            analyzer_list(sensor_index).zerospan_mode = True
            calibration_wizard.welcome()
            calibration_wizard.Show()
            list_views(sensor_index).Items("Measurement Mode").Text = "Start Measurement Mode"
            analyzer_list(sensor_index).zerospan_mode = False

        Else
            MessageBox.Show("Please stop measurement mode before spanning the analyzer", "Span", MessageBoxButtons.OK)
        End If

    End Sub
    ''' <summary>
    ''' Returns True only when the autozero command wrote and read back with status 0, waiting up to
    ''' 300 seconds for the reply. A tab with no analyzer gives False.
    ''' </summary>
    Public Function zero_current_analyzer()
        Dim sensor_index As Integer = TabControl1.SelectedIndex - 1
        Dim perform_zero As Boolean

        ' The first tab is not an analyzer, so tab n maps to port n-1. Any other selection returns
        ' False without sending.
        If sensor_index >= 0 And sensor_index <= ircoms.Count - 1 Then
            perform_zero = Zero_Analyzer(ircoms(sensor_index), True)
        Else
            Return False
        End If


        Return perform_zero
    End Function
    ''' <summary>
    ''' Returns Span's combined status, 0 on success or 9000 if the port would not open, or -1 when
    ''' the selected tab has no analyzer port.
    ''' </summary>
    Public Function span_current_analyzer(span_vals As String())
        Dim sensor_index As Integer = TabControl1.SelectedIndex - 1
        Dim perform_span As Integer

        If sensor_index >= 0 And sensor_index <= ircoms.Count - 1 Then
            perform_span = Span(ircoms(sensor_index), span_vals)
        Else
            Return -1
        End If


        Return perform_span
    End Function
    ''' <summary>
    ''' Each pass takes the last entry, so the loop ends when the list is empty. delete_analyzer
    ''' receives the name while the entry is still in the list, and only then is the entry removed.
    ''' </summary>
    Public Sub delete_all_analyzers()
        While analyzer_list.Count > 0
            delete_analyzer(analyzer_list.Last.name)
            analyzer_list.RemoveAt(analyzer_list.Count - 1)
        End While


    End Sub

    Private Sub ConfigurationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigurationToolStripMenuItem.Click
        configure_application()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        show_about()
    End Sub

    Private Sub measurement_tab_switched(sender As Object, e As EventArgs)
        measurement_tab_was_switched()
    End Sub
End Class
Module mdlComm

    ''' <summary>
    ''' Declares a 251-element parameter buffer, because VBFixedArray(250) sets the upper bound, not
    ''' the count.
    ''' </summary>
    Structure write_command_
        Dim w_connection As Byte
        Dim w_format As Byte
        Dim w_command As Byte
        <VBFixedArray(250)> Dim w_param() As Byte
        ''' <summary>
        ''' A Structure's array field starts as Nothing, so Initialize must run before w_param is
        ''' indexed.
        ''' </summary>
        Public Sub Initialize()
            ReDim w_param(250)
        End Sub
    End Structure

    ''' <summary>
    ''' The two imports convert between an Integer and a Single across the native convert.dll
    ''' boundary. bytes2double uses L2F after assembling a big-endian Integer.
    ''' </summary>
    Declare Function L2F _
        Lib "convert.dll" (ByVal l_val As Integer) As Single

    Declare Function F2L _
        Lib "convert.dll" (ByVal s_val As Single) As Integer

    Structure floatbyte
        <VBFixedArray(4)> Dim bytes() As Byte
        ''' <summary>
        ''' ReDim with upper bound 4 gives five bytes, one more than a Single needs.
        ''' </summary>
        Public Sub Initialize()
            ReDim bytes(4)
        End Sub
    End Structure
    ''' <summary>
    ''' Timeouts are in seconds, because the loops compare them with differences of
    ''' Microsoft.VisualBasic.Timer, which counts seconds since midnight.
    ''' </summary>
    Public Const SCI_TIMEOUT As Single = 20.0
    Public Const SEC_PER_DAY = 86400
    Const serialNumber As Short = 0

    ''' <summary>
    ''' CByte raises an overflow for strings longer than 255 characters, so command data sent
    ''' through Write_Command must stay within that size.
    ''' </summary>
    Function LenB(str As String) As Byte
        Return CByte(str.Length)
    End Function
    ''' <summary>
    ''' offset must leave four bytes in the array; see BytesToFloat for the byte order.
    ''' </summary>
    Function bytes2single(ByRef bytes() As Byte, ByRef offset As Byte) As Single
        Return BytesToFloat(bytes, offset)
    End Function
    ''' <summary>
    ''' Copies the Single's four bytes in the host's native order. On a little-endian host bytes(0)
    ''' is the least significant byte, which is why Span appends them from index 3 down to 0.
    ''' </summary>
    Sub single2bytes(inval As Single, ByRef bytes() As Byte)

        'Convert a Single to four bytes in bytes array starting at bytes(0)
        Dim fVals(1) As Single
        ' Pinning keeps the array from moving while Marshal.Copy writes through the raw pointer.
        ' The handle is freed right after the copy.
        Dim pin As GCHandle = GCHandle.Alloc(bytes, GCHandleType.Pinned)
        Dim ptr As IntPtr = pin.AddrOfPinnedObject
        fVals(0) = inval
        Marshal.Copy(fVals, 0, ptr, 1)
        pin.Free()

    End Sub
    ''' <summary>
    ''' For example, a start of 86390 and a current Timer of 5 give -86385, and adding 86400 gives
    ''' 15 seconds.
    ''' </summary>
    Function elapsed(startTime As Single) As Single
        '************************************************************************************
        'Computes the elapsed time for timeout computations                                 *
        'If the time is 23:59:59 Then midnight 24 * 3600 = 86400  *
        'Timer will wrap at that point
        '************************************************************************************
        Dim curTime As Single
        curTime = Microsoft.VisualBasic.Timer - startTime
        If curTime < 0# Then curTime += SEC_PER_DAY
        ' A difference of exactly one day is read as no elapsed time.
        If curTime = SEC_PER_DAY Then curTime = 0#
        Return curTime
    End Function


    ''' <summary>
    ''' Closes the port only if it is open, so calling it twice does nothing more.
    ''' </summary>
    Sub CloseComm(ByRef comctrl As IRComm)

        Status_Line = "Closing Comm Port..."
        If comctrl.PortOpen = True Then comctrl.PortOpen = False

    End Sub
    Function Zero_Analyzer(ByRef comctrl As IRComm, Optional wait As Boolean = True) As Boolean
        ' 9000, the port not open, stays when the connection cannot be opened.
        Dim out_val As Integer = 9000
        Dim w_param As String = ""

        If Open_Connection(comctrl) Then
            out_val = Write_Command(comctrl, CN_Values_.CN_ZERO, sci_commands_.Sequencer_Autozero_Cmd, w_param, 300, wait)
        End If
        ' g_zerobench is set even when the port did not open and the command was never sent.
        g_zerobench = True
        Return out_val = 0
    End Function
    ''' <summary>
    ''' Same path as Zero_Analyzer but with the bench-zero command. It always waits for the reply
    ''' and leaves g_zerobench alone.
    ''' </summary>
    Function Zero_Bench(ByRef comctrl As IRComm) As Boolean
        Dim out_val As Integer = 9000
        Dim w_param As String = ""

        If Open_Connection(comctrl) Then
            Status_Line = "Zeroing Bench"

            out_val = Write_Command(comctrl, CN_Values_.CN_ZERO, sci_commands_.Sequencer_Benchzero_Cmd, w_param, 300)
        End If

        Return out_val = 0
    End Function

    ''' <summary>
    ''' Sends a single parameter byte, 0 here and 1 in Pump_On, on connection 4. The port is closed
    ''' afterwards, so the next command opens it again.
    ''' </summary>
    Sub Pump_Off(ByRef comctrl As IRComm)
        Dim out_val As Integer
        Dim w_param As String = ""


        If Open_Connection(comctrl) Then

            w_param = w_param & Chr(0)
            out_val = Write_Command(comctrl, 4, sci_commands_.Pneum_Control_Cmd, w_param, SCI_TIMEOUT)

            comctrl.PortOpen = False
        End If

    End Sub
    Sub Pump_On(ByRef comctrl As IRComm)
        Dim out_val As Integer
        Dim w_param As String = ""

        w_param = w_param & Chr(1)
        If Open_Connection(comctrl) Then
            out_val = Write_Command(comctrl, 4, sci_commands_.Pneum_Control_Cmd, w_param, SCI_TIMEOUT)

            comctrl.PortOpen = False
        End If

    End Sub


    ''' <summary>
    ''' Each value is parsed with Val, so text that does not start with a number sends 0.0. Each
    ''' value adds four bytes, most significant first on a little-endian host; two values give an
    ''' 8-character parameter. Returns the Integer status, or 9000 if the port would not open.
    ''' </summary>
    Function Span(ByRef comctrl As IRComm, ParamArray vals As String()) As Object
        Dim out_val As Integer = 9000
        Dim s_bytes(3) As Byte
        Dim w_param As String = ""
        For i As Integer = 0 To vals.Count - 1
            Dim span_val As Single = Val(vals(i))
            single2bytes(span_val, s_bytes)
            w_param = w_param & Chr(s_bytes(3)) & Chr(s_bytes(2)) & Chr(s_bytes(1)) & Chr(s_bytes(0))
        Next

        If Open_Connection(comctrl) Then
            out_val = Write_Command(comctrl, CN_Values_.CN_SPAN, sci_commands_.Sequencer_CustomerSpan_Cmd, w_param, 2000)
        End If
        Return out_val
    End Function
    ''' <summary>
    ''' Asks for the version with a send-only Write_Command, timeout 0, then reads the reply with
    ''' Read_Command. The reply text is cut at hyphens or a space depending on its first four
    ''' characters. If the read fails, param stays empty, no branch matches, and only BuildRev is
    ''' set, to 0.
    ''' </summary>
    Function Get_Version(ByRef comctrl As IRComm) As Version_
        Dim Dest As String
        Dim device_type As String
        Dim i As Short, offset As Short
        Dim out_val As Integer
        Dim r_command As New read_command_
        Dim param As String = ""
        r_command.Initialize()
        Get_Version = New Version_
        If Open_Connection(comctrl) Then
            Dest = ""
            out_val = Write_Command(comctrl, 4, sci_commands_.Sciexec_Version_Cmd, Dest, 0)
            If out_val = 0 Then
                out_val = Read_Command(comctrl, 4, sci_commands_.Sciexec_Version_Cmd, r_command, SCI_TIMEOUT)
            End If
            comctrl.PortOpen = False


            If out_val = 0 Then
                param = ""
                ' Length is 4 plus the data length (connection, format and the status word), so
                ' indices 0..Length-5 cover exactly the data bytes.
                For i = 0 To comctrl.Length - 5
                    offset = r_command.r_param(i)
                    param = param & Chr(offset)

                Next

            End If
            ' Each field is read from the character after the previous hyphen up to the next
            ' hyphen. Family and BuildRev also skip one character before their value. For
            ' "HM50X-m7-r2-abc": Model is "HM50X", Family 7, BuildRev "2", BuildDate "abc".
            Get_Version.BuildRev = 0
            device_type = Trim(Mid(param, 1, 4))
            If device_type = "HM50" Then
                i = 1
                offset = InStr(i, param, "-m")
                Get_Version.Model = Trim(Mid(param, i, offset - i))
                i = offset + 1
                offset = InStr(i, param, "-")
                Get_Version.Family = Val(Trim(Mid(param, i + 1, offset - i - 1)))
                i = offset + 1
                offset = InStr(i, param, "-")
                Get_Version.BuildRev = Trim(Mid(param, i + 1, offset - i - 1))
                i = offset + 1
                offset = Len(param)
                Get_Version.BuildDate = Trim(Mid(param, i, offset - i + 1))
            ElseIf device_type = "FGA4" And Len(param) > 22 Then
                i = 1
                offset = InStr(i, param, "-m")
                Get_Version.Model = Trim(Mid(param, i, offset - i))
                i = offset + 1
                offset = InStr(i, param, "-")
                Get_Version.Family = Val(Trim(Mid(param, i + 1, offset - i - 1)))
                i = offset + 1
                offset = InStr(i, param, "-")
                Get_Version.BuildRev = Trim(Mid(param, i + 1, offset - i - 1))
                i = offset + 1
                offset = InStr(i, param, "-")
                Get_Version.BuildDate = Trim(Mid(param, i, offset - i))
                i = offset + 1
                offset = Len(param)
                Get_Version.BuildTime = RTrim(Mid(param, i, offset - i + 1))
            ElseIf Len(param) > 10 Then
                i = 1
                offset = InStr(i, param, " ")
                If i < offset Then
                    Get_Version.Model = Trim(Mid(param, i, offset - i))
                    i = offset + 1
                Else
                    Get_Version.Model = ""
                End If

                Get_Version.Family = 0
                offset = Len(param)
                If i < offset Then
                    Get_Version.BuildRev = Trim(Mid(param, i, offset - i + 1))
                Else
                    Get_Version.BuildRev = ""
                End If
                Get_Version.BuildDate = ""
                Get_Version.BuildTime = ""
            End If
        End If
    End Function
    Function Reset_Bench(ByRef comctrl As IRComm)
        Dim out_val As Integer = 9000
        Dim Dest As String = ""
        ' Closes the port first so Open_Connection performs a fresh open rather than reusing the
        ' current one.
        comctrl.PortOpen = False
        If Open_Connection(comctrl) Then


            ' readflag False makes Write_Command return right after writing. No reply is awaited,
            ' and the timeout of 1 is never checked.
            out_val = Write_Command(comctrl, 8, sci_commands_.Sciexec_SystemReset_Cmd, Dest, 1, False)

            comctrl.PortOpen = False  ' closed by analyzer
        End If
        Return out_val

    End Function
    Sub Upload_Data(ByRef comctrl As IRComm)
    End Sub

    ''' <summary>
    ''' tm is in seconds; 0.5 sleeps 500 ms.
    ''' </summary>
    Sub delay(ByRef tm As Single)
        Thread.Sleep(CInt(tm * 1000))
    End Sub

    ''' <summary>
    ''' Reverses four bytes starting at offset into little-endian order for BitConverter. For
    ''' example, source bytes 3F 80 00 00 become 00 00 80 3F, which reads as 1.0 on a little-endian
    ''' host.
    ''' </summary>
    Function BytesToFloat(ByRef bytes() As Byte, ByRef offset As Byte) As Single
        Dim myBytes(3) As Byte

        For i As Integer = 3 To 0 Step -1
            myBytes(i) = bytes(offset + Math.Abs(i - 3))
        Next

        On Error Resume Next
        BytesToFloat = BitConverter.ToSingle(myBytes, 0)

    End Function


    Function Write_Command(ByRef comctrl As IRComm, CN As Byte, cmd As Short, ByRef data As String, timeout As Single, Optional readflag As Boolean = True) As Integer
        Dim start_time As Single
        Dim r_status As Integer
        Dim current_time, last_doevents_time As Single
        Dim out_val As Integer

        '*********************************************************************************
        ' Given a command and data this routine sets up the infrared communication port
        ' sends out the command and data and then tries to read the response.  The
        ' result of the call is passed back
        '*********************************************************************************
        start_time = Microsoft.VisualBasic.Timer
        comctrl.ConnectionNumber = CN
        ' The 16-bit command is split into a high byte, Format, and a low byte, Command. For
        ' example, &H1234 gives Format &H12 and Command &H34.
        comctrl.Format = CByte(cmd \ 256)
        comctrl.Command = CByte(cmd Mod 256)
        ' Length counts three header bytes plus the data, so 2 data characters give 5.
        comctrl.Length = CByte(3 + LenB(data))
        comctrl.data = CType(data, Char())
        out_val = comctrl.WriteData
        If out_val <> 0 Then
            Debug.Print("Error = " & CStr(out_val))
        End If
        If out_val = 9000 Then
            Debug.Print("Not Open")
            comctrl.PortOpen = False
        End If
        ' With readflag False the write status is returned at once, before the timeout check
        ' below.
        If readflag = False Then
            Write_Command = out_val
            Exit Function
        End If

        ' A zero timeout sends the command without reading and returns the write status. The
        ' caller then collects the reply with Read_Command, as Get_Version does.
        If timeout = 0 Then Write_Command = out_val : GoTo exit_write_cmd
        If out_val = 0 Then
            last_doevents_time = Microsoft.VisualBasic.Timer
            ' Length is reset to 250 before each read so the port can return a full reply. The
            ' loop sleeps 100 ms per pass and calls DoEvents every 55 seconds to keep the window
            ' responsive. It stops on a matching connection number, on the timeout, or on status
            ' 9000, whatever r_status is.
            Do
                comctrl.Length = 250
                r_status = comctrl.ReadData()
                If r_status <> 9001 Then Debug.Print(VB6.TabLayout("CN:" & comctrl.ConnectionNumber, "fmt:" & Hex(comctrl.Format), "cmd:" & Hex(comctrl.Command), "data:" & New String(comctrl.data), "err:" & comctrl.Error, r_status))

                If (Microsoft.VisualBasic.Timer - last_doevents_time > 55.0#) Then
                    System.Windows.Forms.Application.DoEvents()
                    last_doevents_time = Microsoft.VisualBasic.Timer
                End If
                current_time = Microsoft.VisualBasic.Timer
                Thread.Sleep(100)
            Loop Until (comctrl.ConnectionNumber = CN) Or ((current_time - start_time) > timeout) Or r_status = 9000

        End If

        ' data is replaced with the reply only when both the write and the read reported 0.
        ' Otherwise the caller's string is emptied.
        If out_val = 0 And r_status = 0 Then
            data = New String(comctrl.data)
        Else
            data = ""
        End If
        ' A bitwise Or of the two codes, so the result is 0 only if both are 0. If the write
        ' failed, r_status is still 0 and the write code comes back unchanged.
        Write_Command = out_val Or r_status
        Debug.Print("return status " & out_val & " " & r_status)
exit_write_cmd:

    End Function
    ''' <summary>
    ''' Polls without sleeping until a status-0 reply on connection CN, the timeout, or 9000. The
    ''' reply fields are copied into r_command whichever way the loop ended.
    ''' </summary>
    Function Read_Command(ByRef comctrl As IRComm, CN As Byte, cmd As Short, ByRef r_command As read_command_, timeout As Single) As Integer
        Dim start_time As Single
        Dim r_status As Integer
        Dim r_data_array() As Byte
        Dim i As Short
        Dim r_param_count As Integer

        start_time = Microsoft.VisualBasic.Timer
        Do
            comctrl.Length = 250
            r_status = comctrl.ReadData()
            If r_status <> 9001 Then Debug.Print(VB6.TabLayout("CN:" & comctrl.ConnectionNumber, "fmt:" & Hex(comctrl.Format), "cmd:" & Hex(comctrl.Command), "data:" & New String(comctrl.data), "err:" & comctrl.Error, r_status))

        Loop Until (r_status = 0 And comctrl.ConnectionNumber = CN) Or ((Microsoft.VisualBasic.Timer - start_time > timeout)) Or r_status = 9000
        r_param_count = comctrl.Length
        With r_command
            .r_format = comctrl.Format
            .r_status = comctrl.Error
            r_data_array = comctrl.get_bytes
            ' Length includes four non-data bytes, so a Length of 10 copies six bytes into
            ' r_param(0) through r_param(5).
            For i = 1 To r_param_count - 4
                .r_param(i - 1) = r_data_array(i - 1)
            Next
        End With
        Read_Command = r_status
        Debug.Print("return status " & r_status)
    End Function
    ''' <summary>
    ''' Same as the overload above, but also hands the reply length back through rlength for callers
    ''' that need to know how many r_param bytes are valid.
    ''' </summary>
    Function Read_Command(ByRef comctrl As IRComm, CN As Byte, cmd As Short, ByRef r_command As read_command_, ByRef rlength As Byte, timeout As Single) As Integer
        Dim start_time As Single
        Dim r_status As Integer
        Dim r_data_array() As Byte
        Dim i As Short

        start_time = Microsoft.VisualBasic.Timer
        Do
            comctrl.Length = 250
            r_status = comctrl.ReadData()
            If r_status <> 9001 Then Debug.Print(VB6.TabLayout("CN:" & comctrl.ConnectionNumber, "fmt:" & Hex(comctrl.Format), "cmd:" & Hex(comctrl.Command), "data:" & New String(comctrl.data), "err:" & comctrl.Error, r_status))

        Loop Until (r_status = 0 And comctrl.ConnectionNumber = CN) Or ((Microsoft.VisualBasic.Timer - start_time > timeout)) Or r_status = 9000
        rlength = comctrl.Length
        With r_command
            .r_format = comctrl.Format
            .r_status = comctrl.Error
            r_data_array = comctrl.get_bytes
            For i = 1 To rlength - 4
                .r_param(i - 1) = r_data_array(i - 1)
            Next
        End With
        Read_Command = r_status

        Debug.Print("return status " & r_status)
    End Function
    ''' <summary>
    ''' An open port counts as connected with no further check. Otherwise the port is opened and its
    ''' Error value decides the result; any nonzero value closes the port again and returns False.
    ''' </summary>
    Public Function Open_Connection(ByRef comctrl As IRComm) As Boolean
        Dim r_data(50) As Byte
        Dim serial_num As Integer
        Dim serial_offset As Byte
        Dim out_val As Integer
        If comctrl.PortOpen Then
            Open_Connection = True
            Exit Function
        End If

        Status_Line = "Opening Comm Port..."
        comctrl.PortOpen = True
        out_val = comctrl.Error

        If out_val = 0 Then
            Dim auth_scheme As Boolean = False

            ' With auth_scheme set, the port is accepted only if NVRAM field 1/1 decodes to
            ' serial_num 0. A failed read becomes -1, which goes to open_failed.
            ' Read_NVRAM_Field_Comm calls Open_Connection again, but the port is already open
            ' then, so that call returns at once.
            If auth_scheme Then

                out_val = Read_NVRAM_Field_Comm(comctrl, 1, 1, 4, r_data)

                If out_val = 0 Then
                    serial_offset = 0
                    serial_num = bytes2Long(r_data, serial_offset)
                Else
                    serial_num = -1
                End If
                If 0 = serial_num Then
                    Status_Line = "OK"
                Else
                    out_val = -1
                    GoTo open_failed
                End If

            Else
                Status_Line = "OK"
            End If

        Else
open_failed:
            comctrl.PortOpen = False

            Status_Line = "Error Opening Comm Port"

        End If
        If out_val = 0 Then
            Open_Connection = True
        Else
            Open_Connection = False

        End If

    End Function
    ''' <summary>
    ''' Builds the request parameter byte by byte and sends it on connection 12. It then copies the
    ''' returned data, starting at character 12, into bytes, which must hold at least Length - 15
    ''' entries.
    ''' </summary>
    Function Read_NVRAM_Field_Comm(ByRef comctrl As IRComm, FieldType As Byte, Fieldsubtype As Byte, size As Short, ByRef bytes() As Byte) As Short

        Dim w_param As String = ""
        Dim i As Integer
        Dim result As Integer
        Dim ret_string As String

        w_param = w_param & Chr(0)
        w_param = w_param & Chr(FieldType) & Chr(Fieldsubtype)
        w_param = w_param & Chr(0) & Chr(0) & Chr(0)
        w_param = w_param & Chr(0) & Chr(0)
        ' size is written as two bytes, high first; 300 becomes 1 and 44.
        w_param = w_param & Chr(size \ 256) & Chr(CInt(size Mod 256))
        w_param = w_param & Chr(0) & Chr(0)
        ' Appends size + 3 pairs of a space and a zero character, so size 4 adds 14 characters.
        For i = 0 To size + 3 - 1
            w_param = w_param & Space$(1) & Chr(0)
        Next


        If Open_Connection(comctrl) Then
            result = Write_Command(comctrl, 12, sci_commands_.NVRAM_ReadWrite_Cmd, w_param, SCI_TIMEOUT)

            If result <> 0 Then Beep()
        Else
            ' 9000 is the code Write_Command treats as "Not Open".
            result = 9000
        End If
        If result = 0 Then
            ret_string = New String(comctrl.data)
            ' A reply Length of 19 copies four bytes, from characters 12 through 15.
            For i = 0 To comctrl.Length - 16

                bytes(i) = Asc(ret_string.Chars(i + 12))

            Next
        End If
        Return result

    End Function
    ''' <summary>
    ''' Reads four bytes as a big-endian signed Integer. A high bit in the first byte is cleared,
    ''' the rest is computed as a positive value, and Integer.MinValue is added. For example, FF FF
    ''' FF FF gives &amp;H7FFFFFFF + Integer.MinValue = -1.
    ''' </summary>
    Public Function bytes2Long(ByRef bytes() As Byte, ByRef offset As Byte) As Integer
        Dim b0, b1, b2, b3 As Byte
        b0 = bytes(offset)
        b1 = bytes(offset + 1)
        b2 = bytes(offset + 2)
        b3 = bytes(offset + 3)
        If b0 < 128 Then
            Return CInt(b0) * &H1000000 + CInt(b1) * &H10000 + CInt(b2) * &H100 + b3
        Else
            b0 = CByte(b0 Mod 128)
            Return Integer.MinValue + (CInt(b0) * &H1000000 + CInt(b1) * &H10000 + CInt(b2) * &H100 + b3)
        End If
    End Function

    ''' <summary>
    ''' Big-endian and unsigned; bytes 01 02 give 258.
    ''' </summary>
    Public Function bytes2Integer(ByRef bytes() As Byte, ByRef offset As Byte) As Integer
        Dim b0, b1 As Integer
        b0 = bytes(offset)
        b1 = bytes(offset + 1)
        Return b0 * &H100 + b1
    End Function

    Public Function bytes2double(ByRef bytes() As Byte, ByRef offset As Byte) As Double
        Dim i_val As Integer = bytes2Long(bytes, offset)
        On Error Resume Next
        Return L2F(i_val)

    End Function
    ''' <summary>
    ''' The inverse of bytes2Long: writes l_val as four big-endian bytes into bytes(0) to bytes(3).
    ''' </summary>
    Public Sub Long2Bytes(l_val As Integer, ByRef bytes() As Byte)
        If l_val < 0 Then
            ' A negative value is shifted up by 2^31 so the arithmetic stays non-negative, and the
            ' sign is restored as the high bit of the first byte. For example, -1 becomes
            ' &H7FFFFFFF and then FF FF FF FF.
            l_val = l_val - Integer.MinValue
            bytes(0) = CByte((l_val \ &H1000000 Mod &H100) Or &H80)
        Else
            bytes(0) = CByte((l_val \ &H1000000 Mod 256))
        End If

        bytes(1) = CByte((l_val \ &H10000 Mod 256))
        bytes(2) = CByte((l_val \ &H100 Mod 256))
        bytes(3) = CByte(l_val Mod 256)

    End Sub
End Module
