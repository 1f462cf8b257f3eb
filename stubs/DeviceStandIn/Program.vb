' Stand-in for the infrared gas analyzer and the barometer, which this machine does not have.
' It speaks the device side of their serial protocols on standard input and output; the start
' script links it to a pseudo-terminal with socat, one per device port.
'
'   DeviceStandIn.exe analyzer|barometer <readings file> [--version <text>] [--log <file>]
'
' The readings file holds numbers in the settings' measurement order (HC CO CO2 O2 RPM Pressure
' as shipped), separated by spaces, commas or new lines; it is read again before each reading is
' sent, so it can be edited while the stand-in runs. The analyzer sends every value; the
' barometer answers each "P" with one record of the last one, the pressure. --version sets the
' analyzer's version text, --log names a file where the stand-in notes each command it receives,
' with the span values.
Imports System.Globalization
Imports System.Text

Module Program
    Private Const SYNC As Byte = &H7E
    Private Const SAUM As Byte = &HF2
    Private Const SABM As Byte = &HF4
    Private Const DISC As Byte = &HC2
    Private Const UA As Byte = &HC6

    Private output As Stream
    Private ReadOnly write_lock As New Object
    Private readings_file As String
    Private log_file As String
    Private version_text As String = "HM5000-m3-r105-Jan 01 2015"

    ' Link state: open after SAUM, I-frames numbered from 0 after each SAUM.
    Private link_open As Boolean
    Private send_number As Integer
    Private receive_number As Integer
    ' Continuous data (analyzer) or the record a "P" asked for (barometer): when it is due.
    Private data_period As Double
    Private next_data As Date = Date.MaxValue

    Sub Main(ByVal args() As String)
        If args.Length < 2 OrElse (args(0) <> "analyzer" AndAlso args(0) <> "barometer") Then
            Console.Error.WriteLine("usage: DeviceStandIn.exe analyzer|barometer <readings file> [--version <text>] [--log <file>]")
            Environment.Exit(2)
        End If
        readings_file = args(1)
        For i As Integer = 2 To args.Length - 2
            If args(i) = "--version" Then version_text = args(i + 1)
            If args(i) = "--log" Then log_file = args(i + 1)
        Next
        output = Console.OpenStandardOutput()
        Dim input As Stream = Console.OpenStandardInput()
        If args(0) = "analyzer" Then
            Dim ticker As New Thread(AddressOf analyzer_ticks) With {.IsBackground = True}
            ticker.Start()
            read_frames(input)
        Else
            Dim ticker As New Thread(AddressOf barometer_ticks) With {.IsBackground = True}
            ticker.Start()
            read_barometer(input)
        End If
    End Sub

    Private Sub note(ByVal text As String)
        If log_file Is Nothing Then Return
        SyncLock write_lock
            File.AppendAllText(log_file, Date.Now.ToString("HH:mm:ss.fff", CultureInfo.InvariantCulture) & " " & text & Environment.NewLine)
        End SyncLock
    End Sub

    ''' <summary>The numbers of the readings file; a missing or unreadable file gives none.</summary>
    Private Function read_readings() As List(Of Single)
        Dim values As New List(Of Single)
        Try
            For Each field As String In File.ReadAllText(readings_file).Split({" "c, ","c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                Dim value As Single
                If Single.TryParse(field, NumberStyles.Float, CultureInfo.InvariantCulture, value) Then values.Add(value)
            Next
        Catch ex As IOException
        End Try
        Return values
    End Function

    Private Sub write_bytes(ByVal bytes() As Byte)
        SyncLock write_lock
            output.Write(bytes, 0, bytes.Length)
            output.Flush()
        End SyncLock
    End Sub

#Region "Analyzer"

    ''' <summary>
    ''' Frames one payload: SYNC, the length (one more when it is SYNC or above), the payload with
    ''' each SYNC byte sent twice, then the complemented checksum of the length and the payload.
    ''' </summary>
    Function frame(ByVal payload() As Byte) As Byte()
        Dim out As New List(Of Byte) From {SYNC}
        Dim length As Byte = CByte(If(payload.Length < SYNC, payload.Length, payload.Length + 1))
        out.Add(length)
        Dim checksum As Integer = length
        For Each b As Byte In payload
            checksum = (checksum + b) Mod 256
            out.Add(b)
            If b = SYNC Then out.Add(SYNC)
        Next
        Dim sent As Byte = CByte(checksum Xor &HFF)
        out.Add(sent)
        If sent = SYNC Then out.Add(SYNC)
        Return out.ToArray()
    End Function

    ''' <summary>Sends one I-frame: the control byte, then CN, FMT, the status word and the params.</summary>
    Private Sub send_message(ByVal cn As Byte, ByVal fmt As Byte, ByVal params() As Byte)
        SyncLock write_lock
            If Not link_open Then Return
            Dim payload As New List(Of Byte) From {CByte((send_number << 4) Or receive_number), cn, fmt, 0, 0}
            payload.AddRange(params)
            send_number = (send_number + 1) Mod 8
            write_bytes(frame(payload.ToArray()))
        End SyncLock
    End Sub

    ''' <summary>Reads frames from the link; the state machine of the program's own reader.</summary>
    Private Sub read_frames(ByVal input As Stream)
        Dim previous_sync As Boolean
        Dim in_frame As Boolean
        Dim length As Integer
        Dim checksum As Integer
        Dim body As New List(Of Byte)
        Do
            Dim value As Integer = input.ReadByte()
            If value < 0 Then Exit Do
            Dim b As Byte = CByte(value)
            If b = SYNC AndAlso Not previous_sync Then
                previous_sync = True
                Continue Do
            End If
            Dim start As Boolean = previous_sync AndAlso b <> SYNC
            previous_sync = False
            If start Then
                ' A new start drops any frame in progress.
                in_frame = True
                checksum = b
                length = If(b > SYNC, b - 1, b)
                body.Clear()
            ElseIf in_frame Then
                If body.Count < length Then
                    body.Add(b)
                    checksum = (checksum + b) Mod 256
                Else
                    in_frame = False
                    If (checksum Xor &HFF) = b Then handle_payload(body.ToArray())
                End If
            End If
        Loop
    End Sub

    Private Sub handle_payload(ByVal payload() As Byte)
        If payload.Length = 0 Then Return
        Dim control As Byte = payload(0)
        If control = SAUM OrElse control = SABM Then
            SyncLock write_lock
                link_open = True
                send_number = 0
                receive_number = 0
                next_data = Date.MaxValue
                write_bytes(frame({UA}))
            End SyncLock
        ElseIf control = DISC Then
            SyncLock write_lock
                link_open = False
                next_data = Date.MaxValue
            End SyncLock
        ElseIf (control And &H80) = 0 AndAlso link_open AndAlso payload.Length >= 4 Then
            SyncLock write_lock
                receive_number = (receive_number + 1) Mod 8
            End SyncLock
            Dim params(payload.Length - 5) As Byte
            Array.Copy(payload, 4, params, 0, params.Length)
            handle_command(payload(1), payload(2) * 256 + payload(3), params)
        End If
    End Sub

    Private Sub handle_command(ByVal cn As Byte, ByVal code As Integer, ByVal params() As Byte)
        note(String.Format("CN{0} command {1:X4} params {2}", cn, code, BitConverter.ToString(params)))
        Dim fmt As Byte = CByte(code >> 8)
        Select Case code
            Case &H1580, &H1581, &HE02
                ' Start and stop measure, pump on and off.
                send_message(cn, fmt, {})
            Case &H203
                send_message(cn, fmt, {})
                ' The first frame comes a period later: the program drops what waits just after
                ' its start command, and a dropped frame breaks the frame numbering.
                SyncLock write_lock
                    data_period = Math.Max(1, If(params.Length > 1, params(1), 1))
                    next_data = Date.Now.AddSeconds(data_period)
                End SyncLock
            Case &H204
                SyncLock write_lock
                    next_data = Date.MaxValue
                End SyncLock
                send_message(cn, fmt, {})
            Case &H1645
                later(3, Sub() send_message(cn, fmt, {}))
            Case &H1646
                Dim spans As New List(Of String)
                For i As Integer = 0 To params.Length - 4 Step 4
                    spans.Add(big_endian_single(params, i).ToString(CultureInfo.InvariantCulture))
                Next
                note("span values " & String.Join(" ", spans))
                later(3, Sub() send_message(cn, fmt, {}))
            Case &H13EC
                send_message(cn, fmt, Encoding.ASCII.GetBytes(version_text))
            Case &H209
                ' Reset: no answer.
        End Select
    End Sub

    Private Sub later(ByVal seconds As Double, ByVal action As Action)
        Dim t As New Thread(Sub()
                                Thread.Sleep(CInt(seconds * 1000))
                                action()
                            End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Function big_endian_single(ByVal bytes() As Byte, ByVal offset As Integer) As Single
        Dim four() As Byte = {bytes(offset + 3), bytes(offset + 2), bytes(offset + 1), bytes(offset)}
        If Not BitConverter.IsLittleEndian Then Array.Reverse(four)
        Return BitConverter.ToSingle(four, 0)
    End Function

    ''' <summary>
    ''' Sends a data frame when one is due (14 big-endian floats, measurement i at offset 4 * i),
    ''' and a 00 byte every 30 ms outside frames while the link is open.
    ''' </summary>
    Private Sub analyzer_ticks()
        Do
            Thread.Sleep(30)
            Dim due As Boolean
            SyncLock write_lock
                If Not link_open Then Continue Do
                due = Date.Now >= next_data
                If due Then next_data = Date.Now.AddSeconds(data_period)
                write_bytes({0})
            End SyncLock
            If due Then
                Dim values As List(Of Single) = read_readings()
                Dim params(55) As Byte
                For i As Integer = 0 To Math.Min(values.Count, 14) - 1
                    Dim four() As Byte = BitConverter.GetBytes(values(i))
                    If BitConverter.IsLittleEndian Then Array.Reverse(four)
                    Array.Copy(four, 0, params, 4 * i, 4)
                Next
                send_message(2, 2, params)
            End If
        Loop
    End Sub

#End Region

#Region "Barometer"

    ''' <summary>Each "P" asks for one record, which a "-" sent before it goes out cancels.</summary>
    Private Sub read_barometer(ByVal input As Stream)
        Do
            Dim value As Integer = input.ReadByte()
            If value < 0 Then Exit Do
            If value = AscW("P"c) Then
                note("P")
                SyncLock write_lock
                    next_data = Date.Now
                End SyncLock
            ElseIf value = AscW("-"c) Then
                note("-")
                SyncLock write_lock
                    next_data = Date.MaxValue
                End SyncLock
            End If
        Loop
    End Sub

    ''' <summary>Each record: the pressure in 8 characters, the unit, then CR LF (19 bytes).</summary>
    Private Sub barometer_ticks()
        Do
            Thread.Sleep(30)
            Dim due As Boolean
            SyncLock write_lock
                due = Date.Now >= next_data
                If due Then next_data = Date.MaxValue
            End SyncLock
            If due Then
                Dim values As List(Of Single) = read_readings()
                Dim pressure As Single = If(values.Count > 0, values(values.Count - 1), 0)
                Dim record As String = pressure.ToString("0.00", CultureInfo.InvariantCulture).PadLeft(8) & " mmHg    " & vbCrLf
                write_bytes(Encoding.ASCII.GetBytes(record))
            End If
        Loop
    End Sub

#End Region

End Module
