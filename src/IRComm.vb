' Runs a message link over a serial port in three layers: WriteData and ReadData pack and unpack
' the application bytes; the portm_ routines add sequence-numbered control bytes, an eight-slot
' send window and receive ring, acknowledgements, rejects, timed retransmission and reset frames;
' writef, readf and getx add a SYNC start, a length byte, SYNC doubling and an inverted checksum.
' Incoming bytes are processed only when readm or writem call periodic. Setting PortOpen opens the
' port and sends the OpenMode byte, but reads and writes return ERROR_DATA until a received UA,
' SABM or SAUM marks the link OPENED. The portm_ and portf_ fields carry state between calls.
<System.Drawing.ToolboxBitmap(GetType(IRComm), "IRComm.ToolboxBitmap")> _
Partial Friend Class IRComm
    Inherits System.Windows.Forms.ContainerControl

    ''' <summary>
    ''' Outgoing application message. writea lays it out as connection, format, command, then
    ''' parameters, so a message Length counts these three header bytes plus the parameters.
    ''' </summary>
    Private Structure write_command_
        Dim w_connection As Byte
        Dim w_format As Byte
        Dim w_command As Byte
        ''' <summary>
        ''' 252 parameter bytes, indices 0 to 251, room for the largest Length (255) less the header.
        ''' </summary>
        <VBFixedArray(251)> Dim w_param() As Byte

        ''' <summary>
        ''' A Structure's array field starts as Nothing, so this must run before w_param is indexed;
        ''' WriteData calls it first.
        ''' </summary>
        Public Sub Initialize()
            ReDim w_param(251)
        End Sub
    End Structure

    ''' <summary>
    ''' Incoming application message, filled by reada from the received payload: connection from
    ''' byte 0, format from byte 1, status from bytes 2 and 3, parameters from byte 4 on.
    ''' </summary>
    Private Structure read_command_
        Dim r_connection As Byte
        Dim r_format As Byte
        ''' <summary>
        ''' Status is built from two bytes with the top bit of the first dropped, so it fits a
        ''' positive Short: bytes &amp;H81 and &amp;H02 give 1 * 256 + 2 = 258.
        ''' </summary>
        Dim r_status As Short
        ''' <summary>
        ''' 250 parameter bytes, indices 0 to 249, enough for a 254-byte payload less its four
        ''' header bytes.
        ''' </summary>
        <VBFixedArray(249)> Dim r_param() As Byte

        Public Sub Initialize()
            ReDim r_param(249)
        End Sub
    End Structure
    ''' <summary>
    ''' Seconds WriteData sleeps after each write: 0.2 gives a 200 ms pause.
    ''' </summary>
    Private Const COM_DELAY_TIME As Single = 0.2!

    ''' <summary>
    ''' The status codes of the link and framing layers are this base plus an offset, 9000 to 9009
    ''' below; ERROR_DATA_NO equals that count of ten.
    ''' </summary>
    Private Const ERROR_DATA As Short = 9000
    Private Const ERROR_DATA_START As Short = ERROR_DATA
    Private Const ERROR_DATA_NO As Short = 10

    ''' <summary>
    ''' The layers below report success as 0.
    ''' </summary>
    Private Const SUCCESSFUL As Short = 0
    ''' <summary>
    ''' DATA_CLOSED equals ERROR_DATA, so the value readm and writem return on a link that is not
    ''' OPENED is this same code.
    ''' </summary>
    Private Const DATA_CLOSED As Short = ERROR_DATA_START
    Private Const DATA_NO_DATA As Integer = ERROR_DATA_START + 1
    Private Const DATA_BUFFER_FULL As Integer = ERROR_DATA_START + 2
    Private Const DATA_TOO_SMALL As Integer = ERROR_DATA_START + 3
    Private Const DATA_TOO_BIG As Integer = ERROR_DATA_START + 4
    Private Const DATA_WRITE As Integer = ERROR_DATA_START + 5
    Private Const DATA_FRAMING As Integer = ERROR_DATA_START + 6
    Private Const DATA_CHECKSUM As Integer = ERROR_DATA_START + 7
    Private Const DATA_HANDLE As Integer = ERROR_DATA_START + 8
    Private Const DATA_RESET As Integer = ERROR_DATA_START + 9

    ''' <summary>
    ''' One frame slot of 255 bytes (0 to 254): byte 0 holds the link control byte and the rest the
    ''' message payload.
    ''' </summary>
    Private Structure portm_buffer_type
        <VBFixedArray(254)> Dim portm_buffer() As Byte
        Public Sub Initialize()
            ReDim portm_buffer(254)
        End Sub
    End Structure

    ''' <summary>
    ''' The send and receive arrays are sized MAX + 1, but the ring indices wrap at 8, so slots 0 to
    ''' 7 are used and at most seven frames are outstanding or queued at once.
    ''' </summary>
    Private Const MAX_pipeline As Short = 7
    Private Const MAX_receive As Short = 7
    ''' <summary>
    ''' writem refuses a payload over 253 bytes so that, with the control byte, it fits a 255-byte
    ''' slot; openm sizes the receive queue as 8 * 254 = 2032.
    ''' </summary>
    Private Const MAX_message As Short = 254
    ''' <summary>
    ''' Seconds added to ClockTick when the acknowledgement timer starts.
    ''' </summary>
    Private Const MAX_timeout As Short = 3
    ''' <summary>
    ''' Number of timed retransmissions periodic makes before it sends DISC and closes the port.
    ''' </summary>
    Private Const MAX_retry As Short = 3

    ''' <summary>
    ''' Control byte values. Information frames have bit 7 clear and carry the send sequence in bits
    ''' 4 to 6 and the acknowledgement in bits 0 to 2. RR, RNR and REJ have bit 7 set and bit 6
    ''' clear, with the acknowledgement ORed into the low bits. The remaining codes have bits 7 and
    ''' 6 both set.
    ''' </summary>
    Private Const RR As Integer = &H80
    Private Const RNR As Integer = &HA0
    Private Const REJ As Integer = &H90
    Private Const SABM As Integer = &HF4
    Private Const SAUM As Integer = &HF2
    Private Const DISC As Integer = &HC2
    Private Const UA As Integer = &HC6
    Private Const DM As Integer = &HF0
    Private Const FRMR As Integer = &HE1

    ''' <summary>
    ''' Values of portm_state. The field starts at 0, which is neither, so readm and writem treat a
    ''' new instance as not opened.
    ''' </summary>
    Private Const OPENED As Short = 1
    Private Const CLOSED As Short = 2

    Private portm_state As Byte
    ''' <summary>
    ''' Set when the peer resets a link that was already open; the next readm or writem clears it
    ''' and returns DATA_RESET once.
    ''' </summary>
    Private portm_reset As Boolean
    ''' <summary>
    ''' Counts of messages taken by readm and queued by writem.
    ''' </summary>
    Private portm_message_read As Integer
    Private portm_message_write As Integer

    ''' <summary>
    ''' Link error counters raised by process_message and periodic; portm_error_unknown is the one
    ''' wrapped before the Short would overflow.
    ''' </summary>
    Private portm_error_sequence As Short
    Private portm_error_unknown As Short
    Private portm_error_timeout As Short
    Private portm_error_reset As Short
    Private portm_error_reject As Short

    ''' <summary>
    ''' Holds SABM or SAUM, whichever was last requested or received. In SABM mode frames are
    ''' acknowledged with RR, rejected with REJ and retransmitted on timeout; in SAUM mode
    ''' process_ack marks every sent frame acknowledged at once.
    ''' </summary>
    Private portm_mode As Byte
    ''' <summary>
    ''' Retransmissions since the timer was last started by a new send or acknowledgement.
    ''' </summary>
    Private portm_no_retry As Byte
    ''' <summary>
    ''' ClockTick deadline in seconds for the oldest unacknowledged frame; 0 means the timer is
    ''' stopped.
    ''' </summary>
    Private portm_timeout As Single
    ''' <summary>
    ''' Set once a REJ has been issued (or, in SAUM mode, would have been), so only one reject goes
    ''' out until an in-sequence information frame arrives.
    ''' </summary>
    Private portm_reject As Boolean

    ''' <summary>
    ''' Next send sequence number, which is also the send slot index. With portm_ack_send as the
    ''' oldest unacknowledged slot, the window is full when (portm_seq_send + 1) Mod 8 equals
    ''' portm_ack_send.
    ''' </summary>
    Private portm_seq_send As Byte
    Private portm_ack_send As Byte
    ''' <summary>
    ''' Next sequence number expected from the peer, sent back as the acknowledgement in each
    ''' outgoing information frame.
    ''' </summary>
    Private portm_seq_receive As Byte

    ''' <summary>
    ''' Receive ring: readm takes from portm_beg_receive and periodic fills the slot at
    ''' portm_end_receive. The ring is empty when the two are equal and full when portm_beg_receive
    ''' = (portm_end_receive + 1) Mod 8.
    ''' </summary>
    Private portm_beg_receive As Byte
    Private portm_end_receive As Byte
    ''' <summary>
    ''' Bytes of the current frame read so far by readf. It survives between calls, so a frame split
    ''' across reads resumes where it stopped.
    ''' </summary>
    Private portm_rlength As Byte

    ''' <summary>
    ''' Received frames and their sizes. A size counts the control byte, so the payload is one byte
    ''' shorter.
    ''' </summary>
    Private portm_buffer_r(MAX_receive + 1) As portm_buffer_type
    Private portm_r_size(MAX_receive + 1) As Byte

    ''' <summary>
    ''' Sent frames kept for retransmission until acknowledged, with their sizes including the
    ''' control byte.
    ''' </summary>
    Private portm_buffer_s(MAX_pipeline + 1) As portm_buffer_type
    Private portm_s_size(MAX_pipeline + 1) As Byte

    Dim CommBuffer

    ''' <summary>
    ''' Counters of reada and writea calls; writea counts only messages longer than two bytes.
    ''' </summary>
    Dim command_read As Integer
    Dim command_write As Integer

    ''' <summary>
    ''' SYNC marks a frame start: writef doubles any SYNC inside a frame, and getx reads a single
    ''' SYNC followed by another byte as a start, that byte being the length.
    ''' </summary>
    Private Const SYNC As Integer = &H7E
    ''' <summary>
    ''' writef hands its output buffer to writer once more than 248 bytes have gathered.
    ''' </summary>
    Private Const MAX_output As Short = 250

    Dim frame_read As Integer
    Dim frame_write As Integer

    ''' <summary>
    ''' error_framing counts frames cut short by a new start, while error_checksum counts checksum
    ''' mismatches.
    ''' </summary>
    Dim error_framing As Short 'counter for checksum errors
    Dim error_checksum As Short 'counter for checksum errors

    ''' <summary>
    ''' Framing state shared by readf and getx across calls. portf_flength is the decoded body
    ''' length of the frame being read, portf_previous records a lone SYNC still awaiting its next
    ''' byte, and portf_checksum is the running sum.
    ''' </summary>
    Dim portf_flength As Byte
    Dim portf_previous As Byte
    Dim portf_checksum As Byte

    ''' <summary>
    ''' Set by getx when the byte it returned follows a starting SYNC, so that byte is a length
    ''' byte.
    ''' </summary>
    Dim portf_start As Boolean

    ''' <summary>
    ''' Byte counts passed through writer and readr.
    ''' </summary>
    Dim byte_read As Integer
    Dim byte_write As Integer

    ''' <summary>
    ''' Counters raised in ReadComm's error handler.
    ''' </summary>
    Dim error_break As Short
    Dim error_frame As Short
    Dim error_overrun As Short
    Dim error_rxparity As Short
    Dim error_rxover As Short
    Dim error_txfull As Short
    Dim error_other As Short

    Dim error_ As Integer

    ''' <summary>
    ''' Builds the designer components, then gives each send and receive slot its 255-byte array
    ''' through UserControl_Initialize.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        UserControl_Initialize()
    End Sub

    ''' <summary>
    ''' Sleeps tm seconds: 0.5 blocks the calling thread for 500 ms.
    ''' </summary>
    Private Sub wait(ByRef tm As Single)
        Threading.Thread.Sleep(CInt(tm * 1000))
    End Sub

    ''' <summary>
    ''' Forwarded from the port's DataReceived event, which SerialPort raises on a secondary thread.
    ''' The incoming bytes stay in the port until a later readm or writem drains them.
    ''' </summary>
    Public Event OnReceive(ByVal Sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
    ''' <summary>
    ''' Change events raised by the property setters, and by WriteData and ReadData as they update
    ''' the fields.
    ''' </summary>
    Public Event OpenModeChange()
    Public Event PortNumberChange()
    Public Event CommandChange()
    Public Event errorChange()
    Public Event DataChange()
    Public Event InBufferSizeChange()
    Public Event PortBaudChange()
    Public Event BusyChange()
    Public Event PortOpenChange()
    Public Event InBufferCountChange()
    Public Event RThresholdChange()
    Public Event StatusChange()
    Public Event ConnectionNumberChange()
    Public Event LengthChange()
    Public Event FormatChange()

    'Manifest constants from IRComm.bas
    Const m_def_PortNumber As Short = 1
    ''' <summary>
    ''' Defaults used by UserControl_InitProperties and as fallbacks by the property-bag routines;
    ''' OpenMode defaults to SAUM.
    ''' </summary>
    Const m_def_ConnectionNumber As Short = 1
    Const m_def_PortBaud As Short = 19200
    Const m_def_PortOpen As Boolean = False
    Const m_def_OpenMode As Integer = SAUM
    Const m_def_Command As Short = 0
    Const m_def_Length As Short = 0
    Const m_def_Format As Short = 0
    Const m_def_Error As Short = 0
    Const m_def_Status As Short = 0
    Const m_def_Data As String = ""
    Const m_def_Busy As Boolean = False

    'Property Variables:
    Private m_PortNumber As Byte
    Private m_ConnectionNumber As Byte
    Private m_PortBaud As Integer
    Private m_PortOpen As Boolean
    Private m_OpenMode As Byte
    Private m_Command As Byte
    Private m_Length As Byte
    Private m_Format As Byte
    Private m_Error As Integer
    Private m_Status As Integer
    ''' <summary>
    ''' Parameter characters for WriteData, sent as one byte each through Asc.
    ''' </summary>
    Private m_Data() As Char
    Private m_Busy As Boolean

    ''' <summary>
    ''' COM port number. opena forms the port name as "COM" followed by it, so a change takes effect
    ''' on the next open.
    ''' </summary>
    Public Property PortNumber() As Byte
        Get
            PortNumber = m_PortNumber
        End Get
        Set(ByVal New_PortNumber As Byte)
            m_PortNumber = New_PortNumber
            RaiseEvent PortNumberChange()
        End Set
    End Property

    ''' <summary>
    ''' Connection byte sent first in each message; ReadData overwrites it with the received one.
    ''' </summary>
    Public Property ConnectionNumber() As Byte
        Get
            ConnectionNumber = m_ConnectionNumber
        End Get
        Set(ByVal New_ConnectionNumber As Byte)
            m_ConnectionNumber = New_ConnectionNumber
            RaiseEvent ConnectionNumberChange()
        End Set
    End Property

    ''' <summary>
    ''' Baud rate applied by OpenComm on the next open.
    ''' </summary>
    Public Property PortBaud() As Integer
        Get
            PortBaud = m_PortBaud
        End Get
        Set(ByVal New_PortBaud As Integer)
            m_PortBaud = New_PortBaud
            RaiseEvent PortBaudChange()
        End Set
    End Property
    ''' <summary>
    ''' Setting True opens the port through opena and setting False closes it through closea; the
    ''' result goes to Error.
    ''' </summary>
    Public Property PortOpen() As Boolean
        Get
            PortOpen = m_PortOpen
        End Get
        Set(ByVal New_PortOpen As Boolean)
            ' Err.Raise ends the setter here, so the port is not touched in the designer.
            If Me.DesignMode = True Then
                Err.Raise(387)
            End If
            Me.m_PortOpen = New_PortOpen
            If Me.m_PortOpen Then
                ' Holds 0 on success, -1 if the port could not be opened, or else the status of
                ' sending the OpenMode byte. The link is still not OPENED until the peer answers
                ' and a later readm or writem processes the answer.
                m_Error = opena(MSComm, m_PortNumber, m_PortBaud)
                ' Blocks the caller for one second after every open attempt, whether it succeeded
                ' or not.
                Comm_Delay(1)
            Else
                m_Error = closea(MSComm)
            End If
            RaiseEvent PortOpenChange()
            RaiseEvent errorChange()
        End Set
    End Property

    ''' <summary>
    ''' Command byte sent third in each message.
    ''' </summary>
    Public Property Command() As Byte
        Get
            Command = m_Command
        End Get
        Set(ByVal New_Command As Byte)
            m_Command = New_Command
            RaiseEvent CommandChange()
        End Set
    End Property

    ''' <summary>
    ''' For WriteData this is the total message length including connection, format and command, so
    ''' Length 6 sends three parameter characters. For ReadData it is the largest payload accepted
    ''' on entry and the received length on return.
    ''' </summary>
    Public Property Length() As Byte
        Get
            Length = m_Length
        End Get
        Set(ByVal New_Length As Byte)
            m_Length = New_Length
            RaiseEvent LengthChange()
        End Set
    End Property

    ''' <summary>
    ''' Format byte sent second in each message; ReadData replaces it with the received one.
    ''' </summary>
    Public Property Format() As Byte
        Get
            Format = m_Format
        End Get
        Set(ByVal New_Format As Byte)
            m_Format = New_Format
            RaiseEvent FormatChange()
        End Set
    End Property

    ''' <summary>
    ''' Stored as a Byte, so the value must convert to 0 to 255. openm sends it as the single byte
    ''' of the first frame, so SABM or SAUM selects the link mode.
    ''' </summary>
    Public Property OpenMode As Object
        Get
            OpenMode = m_OpenMode
        End Get
        Set(ByVal New_OpenMode As Object)
            m_OpenMode = New_OpenMode
            RaiseEvent OpenModeChange()
        End Set
    End Property

    ''' <summary>
    ''' Holds the last open, close or write status, or after ReadData the status field decoded from
    ''' the message.
    ''' </summary>
    Public Property [Error]() As Integer
        Get
            [Error] = m_Error
        End Get
        Set(ByVal New_errorm As Integer)
            ' The setter raises an error at design time and at run time alike, so Error,
            ' status and Busy are read-only outside. The class writes the m_ fields directly.
            If Me.DesignMode = True Then
                Err.Raise(387)
            End If
            If Me.DesignMode = False Then
                Err.Raise(382)
            End If
            m_Error = New_errorm
            RaiseEvent errorChange()
        End Set
    End Property

    ''' <summary>
    ''' Holds the value from the property bag or the default; ReadData puts the message status in
    ''' Error instead.
    ''' </summary>
    Public Property status() As Integer
        Get
            status = m_Status
        End Get
        Set(ByVal New_Status As Integer)
            If Me.DesignMode = True Then
                Err.Raise(387)
            End If
            If Me.DesignMode = False Then
                Err.Raise(382)
            End If
            m_Status = New_Status
            RaiseEvent StatusChange()
        End Set
    End Property

    ''' <summary>
    ''' Get hands out the stored array itself, so changes made by the caller reach m_Data. ReadData
    ''' clears it but puts the received bytes in m_bytes, which are read with get_bytes.
    ''' </summary>
    Public Property data() As Char()
        Get
            data = m_Data
        End Get
        Set(ByVal New_Data As Char())
            m_Data = New_Data
            RaiseEvent DataChange()
        End Set
    End Property

    ''' <summary>
    ''' True while WriteData or ReadData runs, including WriteData's 0.2 s pause.
    ''' </summary>
    Public Property Busy() As Boolean
        Get
            Busy = m_Busy
        End Get
        Set(ByVal New_Busy As Boolean)
            If Me.DesignMode = True Then
                Err.Raise(387)
            End If
            If Me.DesignMode = False Then
                Err.Raise(382)
            End If
            m_Busy = New_Busy
            RaiseEvent BusyChange()
        End Set
    End Property

    ''' <summary>
    ''' Get returns the number of bytes waiting in the port; Set changes the port's read buffer
    ''' size, just as InBufferSize does.
    ''' </summary>
    Public Property InBufferCount() As Short
        Get
            InBufferCount = MSComm.BytesToRead
        End Get

        Set(ByVal Number As Short)
            MSComm.ReadBufferSize = Number
            RaiseEvent InBufferCountChange()
        End Set
    End Property

    ''' <summary>
    ''' Drops the unread bytes in the port; the portf_ framing state is left as it is.
    ''' </summary>
    Public Sub DiscardInBuffer()
        MSComm.DiscardInBuffer()
    End Sub

    ''' <summary>
    ''' Byte count at which the port raises DataReceived and so OnReceive.
    ''' </summary>
    Public Property RThreshold() As Object
        Get
            RThreshold = MSComm.ReceivedBytesThreshold
        End Get
        Set(ByVal numvalue As Object)
            MSComm.ReceivedBytesThreshold = numvalue
            RaiseEvent RThresholdChange()
        End Set
    End Property

    ''' <summary>
    ''' SerialPort allows ReadBufferSize to be changed only while the port is closed.
    ''' </summary>
    Public Property InBufferSize() As Short
        Get
            InBufferSize = MSComm.ReadBufferSize
        End Get
        Set(ByVal Number As Short)
            MSComm.ReadBufferSize = Number
            RaiseEvent InBufferSizeChange()
        End Set
    End Property

    ''' <summary>
    ''' Packs Connection, Format, Command and the first Length - 3 characters of data into a
    ''' write_command_ and sends it through writea; the status is both stored and returned. Busy is
    ''' raised for the whole call, including the trailing 0.2 s sleep.
    ''' </summary>
    Public Function WriteData() As Integer
        Dim i As Short
        Dim wbuffer As write_command_

        wbuffer.Initialize()
        m_Busy = True
        RaiseEvent BusyChange()

        wbuffer.w_connection = m_ConnectionNumber
        wbuffer.w_command = m_Command
        wbuffer.w_format = m_Format
        ' Length 3 or less skips the loop; Length 6 copies data(0) to data(2), so data must hold
        ' at least Length - 3 characters.
        For i = 0 To m_Length - 4
            wbuffer.w_param(i) = Asc(m_Data(i))
        Next i
        ' Goes through the property setter, so LengthChange fires though the value is unchanged.
        Length = m_Length
        ' writea returns 0 without sending anything when Length is 2 or less.
        m_Error = writea(MSComm, wbuffer, Length)
        RaiseEvent errorChange()
        WriteData = m_Error
        Comm_Delay(COM_DELAY_TIME)

        m_Busy = False
        RaiseEvent BusyChange()
    End Function

    ''' <summary>
    ''' Takes one queued message through reada and copies its header into the properties; m_Length
    ''' on entry caps the payload length. When nothing is queued, received_length stays 0, so
    ''' Length, Connection and Format all become 0 from the zeroed buffer. Returns readm's transfer
    ''' status, while Error gets the message's own status field.
    ''' </summary>
    Public Function ReadData() As Integer
        Dim i As Integer
        Dim received_length As Byte
        Dim rbuffer As read_command_

        rbuffer.Initialize()
        m_Busy = True
        RaiseEvent BusyChange()

        ' i is 0, DATA_NO_DATA, DATA_TOO_SMALL (payload truncated to m_Length), DATA_RESET or
        ' ERROR_DATA.
        i = reada(MSComm, rbuffer, m_Length, received_length)
        m_ConnectionNumber = rbuffer.r_connection
        RaiseEvent ConnectionNumberChange()
        m_Length = received_length
        RaiseEvent LengthChange()
        m_Format = rbuffer.r_format
        RaiseEvent FormatChange()
        ' m_Data keeps its size but is zeroed; the received parameters are not copied into it.
        If Not IsNothing(m_Data) Then Array.Clear(m_Data, 0, m_Data.Length)
        ' m_bytes gets all 250 r_param entries; only the first received length - 4 hold message
        ' data and the rest are zero.
        m_bytes = rbuffer.r_param
        RaiseEvent DataChange()
        m_Error = rbuffer.r_status
        RaiseEvent errorChange()
        ReadData = i
        m_Busy = False
        RaiseEvent BusyChange()
    End Function
    ''' <summary>
    ''' Re-raises the port's DataReceived with this control as sender; it reads nothing itself.
    ''' </summary>
    Private Sub MSComm_OnComm(ByVal eventSender As Object, ByVal eventArgs As System.IO.Ports.SerialDataReceivedEventArgs) Handles MSComm.DataReceived
        RaiseEvent OnReceive(Me, eventArgs)
    End Sub
    ''' <summary>
    ''' Allocates the 255-byte array of each send and receive slot. Without it the portm_buffer
    ''' fields stay Nothing and the first frame read or written would fail on them.
    ''' </summary>
    Private Sub UserControl_Initialize()
        MSComm.WriteBufferSize = 2
        portm_buffer_r.Initialize()
        portm_buffer_s.Initialize()

        Dim i As Integer
        For i = 0 To portm_buffer_r.Length - 1
            portm_buffer_r(i).Initialize()
        Next i
        For i = 0 To portm_buffer_s.Length - 1
            portm_buffer_s(i).Initialize()
        Next i
    End Sub

    ''' <summary>
    ''' Resets every property field to its m_def_ default.
    ''' </summary>
    Private Sub UserControl_InitProperties()
        m_PortNumber = m_def_PortNumber
        m_ConnectionNumber = m_def_ConnectionNumber
        m_PortBaud = m_def_PortBaud
        m_PortOpen = m_def_PortOpen
        m_OpenMode = m_def_OpenMode
        m_Command = m_def_Command
        m_Length = m_def_Length
        m_Format = m_def_Format
        m_Error = m_def_Error
        m_Status = m_def_Status
        m_Data = m_def_Data
        m_Busy = m_def_Busy
    End Sub

    ''' <summary>
    ''' PropBag is late bound; each ReadProperty returns the stored value or the given default.
    ''' InBufferCount and InBufferSize both set ReadBufferSize, so the later InBufferSize value
    ''' (default 2040) wins.
    ''' </summary>
    Private Sub UserControl_ReadProperties(ByRef PropBag)
        m_PortNumber = PropBag.ReadProperty("PortNumber", m_def_PortNumber)
        m_ConnectionNumber = PropBag.ReadProperty("ConnectionNumber", m_def_ConnectionNumber)
        m_PortBaud = PropBag.ReadProperty("PortBaud", m_def_PortBaud)
        m_PortOpen = PropBag.ReadProperty("PortOpen", m_def_PortOpen)
        m_OpenMode = PropBag.ReadProperty("OpenMode", m_def_OpenMode)
        m_Command = PropBag.ReadProperty("Command", m_def_Command)
        m_Length = PropBag.ReadProperty("Length", m_def_Length)
        m_Format = PropBag.ReadProperty("Format", m_def_Format)
        m_Error = PropBag.ReadProperty("Error", m_def_Error)
        m_Status = PropBag.ReadProperty("Status", m_def_Status)
        m_Data = PropBag.ReadProperty("Data", m_def_Data)
        m_Busy = PropBag.ReadProperty("Busy", m_def_Busy)
        MSComm.ReadBufferSize = PropBag.ReadProperty("InBufferCount", 0)
        MSComm.ReceivedBytesThreshold = PropBag.ReadProperty("RThreshold", 102)
        MSComm.ReadBufferSize = PropBag.ReadProperty("InBufferSize", 2040)
    End Sub

    ' required because width & height have different unit than on vb6
    Private Function TwipsToPixelsX(ByVal twips As Integer) As Integer
        Dim intReturn As Integer = 0
        Dim g As Graphics
        g = CreateGraphics()
        ' A twip is 1/1440 inch, so pixels = twips * DPI / 1440: 600 twips at 96 DPI give 40
        ' pixels.
        intReturn = CType(twips * g.DpiX / 1440, Integer)
        g.Dispose()
        Return intReturn
    End Function

    ''' <summary>
    ''' Same conversion using the vertical DPI.
    ''' </summary>
    Private Function TwipsToPixelsY(ByVal twips As Integer) As Integer
        Dim intReturn As Integer = 0
        Dim g As Graphics
        g = CreateGraphics()
        intReturn = CType(twips * g.DpiY / 1440, Integer)
        g.Dispose()
        Return intReturn
    End Function

    ''' <summary>
    ''' Sets the size back to 600 by 600 twips on every resize, so the control keeps that fixed
    ''' size.
    ''' </summary>
    Private Sub IRComm_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        Width = TwipsToPixelsX(600)
        Height = TwipsToPixelsY(600)
    End Sub

    ''' <summary>
    ''' Writes the same names and defaults that UserControl_ReadProperties reads.
    ''' </summary>
    Private Sub UserControl_WriteProperties(ByRef PropBag)
        PropBag.WriteProperty("PortNumber", m_PortNumber, m_def_PortNumber)
        PropBag.WriteProperty("ConnectionNumber", m_ConnectionNumber, m_def_ConnectionNumber)
        PropBag.WriteProperty("PortBaud", m_PortBaud, m_def_PortBaud)
        PropBag.WriteProperty("PortOpen", m_PortOpen, m_def_PortOpen)
        PropBag.WriteProperty("OpenMode", m_OpenMode, m_def_OpenMode)
        PropBag.WriteProperty("Command", m_Command, m_def_Command)
        PropBag.WriteProperty("Length", m_Length, m_def_Length)
        PropBag.WriteProperty("Format", m_Format, m_def_Format)
        PropBag.WriteProperty("Error", m_Error, m_def_Error)
        PropBag.WriteProperty("Status", m_Status, m_def_Status)
        PropBag.WriteProperty("Data", m_Data, m_def_Data)
        PropBag.WriteProperty("Busy", m_Busy, m_def_Busy)
        PropBag.WriteProperty("InBufferCount", MSComm.BytesToRead, 0)
        PropBag.WriteProperty("RThreshold", MSComm.ReceivedBytesThreshold, 102)
        PropBag.WriteProperty("InBufferSize", MSComm.ReadBufferSize, 2040)
    End Sub

    ''' <summary>
    ''' Parameter bytes from the last ReadData, returned by get_bytes; Nothing before the first
    ''' read.
    ''' </summary>
    Dim m_bytes() As Byte


    ''' <summary>
    ''' Sets the port name from the number, then opens the port and the link through openm.
    ''' </summary>
    Private Function opena(ByRef comctrl As System.IO.Ports.SerialPort, ByVal link As Byte, ByVal baud As Integer) As Integer
        comctrl.PortName = "COM" & link
        opena = openm(comctrl, link, baud)
    End Function
    Private Function closea(ByRef comctrl As System.IO.Ports.SerialPort) As Integer
        closea = closem(comctrl)
    End Function
    ''' <summary>
    ''' Reads one payload through readm into a 255-byte buffer and splits it: bytes 0 and 1 go to
    ''' connection and format, 2 and 3 to status, and the rest to the parameters. A 7-byte payload
    ''' gives parameters 0 to 2.
    ''' </summary>
    Private Function reada(ByRef comctrl As System.IO.Ports.SerialPort, ByRef rc As read_command_, ByVal Length As Byte, ByRef rlength As Byte) As Integer
        Dim i As Short
        Dim ptr(254) As Byte

        command_read = command_read + 1
        reada = readm(comctrl, ptr, Length, rlength)
        rc.r_connection = ptr(0)
        rc.r_format = ptr(1)
        rc.r_status = (ptr(2) Mod &H80) * 256 + ptr(3)
        ' With rlength under 5, or 0 when nothing was read, no parameters are copied.
        For i = 4 To rlength - 1
            rc.r_param(i - 4) = ptr(i)
        Next 'i
    End Function

    ''' <summary>
    ''' Lays the message out as connection, format, command, parameters in an array of Length + 1
    ''' elements and passes the first Length bytes to writem. Messages of two bytes or less are not
    ''' sent and the function returns 0.
    ''' </summary>
    Private Function writea(ByRef comctrl As System.IO.Ports.SerialPort, ByRef wc As write_command_, ByVal Length As Byte) As Integer
        Dim ptr() As Byte
        Dim i As Short
        ReDim Preserve ptr(Length)
        If Length > 2 Then
            command_write = command_write + 1
            ptr(0) = wc.w_connection
            ptr(1) = wc.w_format
            ptr(2) = wc.w_command
            For i = 0 To Length - 4
                ptr(i + 3) = wc.w_param(i)
            Next 'i
            writea = writem(comctrl, ptr, Length)
        End If
    End Function

    ''' <summary>
    ''' Clears the link counters and marks the link CLOSED without touching the port.
    ''' </summary>
    Private Sub portm_init()
        Call portm_clear_counters()
        portm_state = CLOSED
        portm_reset = False
    End Sub

    ''' <summary>
    ''' Opens the port through openf and, on success, clears the link counters and sends the
    ''' OpenMode byte as a one-byte frame. The link state is not changed here; process_message marks
    ''' it OPENED when a UA, SABM or SAUM is received from the peer.
    ''' </summary>
    Private Function openm(ByRef comctrl As System.IO.Ports.SerialPort, ByVal link As Byte, ByVal baud As Integer) As Integer
        Dim ptr(1) As Byte
        Dim queue As Short

        queue = (MAX_pipeline + 1) * MAX_message
        openm = openf(comctrl, link, baud, queue, 3598)
        If openm = 0 Then
            Call portm_clear_counters()
            portm_reset = False
            ptr(0) = OpenMode
            portm_mode = OpenMode
            openm = writef(comctrl, ptr, 1)
        End If
    End Function

    ''' <summary>
    ''' Sends a DISC frame, ignoring its status, then closes the port and marks the link CLOSED;
    ''' returns closef's result.
    ''' </summary>
    Private Function closem(ByRef comctrl As System.IO.Ports.SerialPort) As Integer
        Dim ptr(1) As Byte
        ptr(0) = DISC
        Call writef(comctrl, ptr, 1)
        closem = closef(comctrl)
        portm_state = CLOSED
        portm_reset = False
    End Function

    ''' <summary>
    ''' Drains the port through periodic, then returns the oldest queued payload without its control
    ''' byte. A 10-byte slot holds 9 payload bytes: Length 9 or more copies all 9 and returns 0,
    ''' while Length 8 copies 8 and returns DATA_TOO_SMALL. Either way the frame leaves the ring.
    ''' </summary>
    Private Function readm(ByRef comctrl As System.IO.Ports.SerialPort, ByRef ptr() As Byte, ByVal Length As Byte, ByRef rlength As Byte) As Integer
        'process_message loop could have filled the in buffer
        Call periodic(comctrl)
        If portm_state <> OPENED Then
            readm = ERROR_DATA
        Else
            If portm_reset Then
                portm_reset = False
                readm = DATA_RESET
            Else
                If portm_end_receive <> portm_beg_receive Then
                    portm_message_read = portm_message_read + 1
                    ' portm_r_size counts the control byte, hence the - 1.
                    If Length >= (portm_r_size(portm_beg_receive) - 1) Then
                        rlength = portm_r_size(portm_beg_receive) - 1
                        readm = 0
                    Else
                        rlength = Length
                        readm = DATA_TOO_SMALL
                    End If
                    ' Copies from slot offset 1 to skip the control byte.
                    memcpy(ptr, portm_buffer_r(portm_beg_receive).portm_buffer, 0, 1, rlength)
                    portm_beg_receive = (portm_beg_receive + 1) Mod 8
                Else
                    readm = DATA_NO_DATA
                End If
            End If
        End If
    End Function

    'process_message loop could have filled the out buffer
    Private Function writem(ByRef comctrl As System.IO.Ports.SerialPort, ByRef ptr() As Byte, ByVal Length As Byte) As Integer
        ' Drains incoming frames first so acknowledgements can free the send window. It then
        ' refuses the payload if the link is not OPENED, a reset is pending, the payload exceeds
        ' 253 bytes or seven frames are unacknowledged. Otherwise it stores the frame in slot
        ' portm_seq_send for retransmission and sends it.
        Call periodic(comctrl)
        If portm_state <> OPENED Then
            writem = ERROR_DATA
        Else
            If portm_reset Then
                portm_reset = False
                writem = DATA_RESET
            Else
                If Length > MAX_message - 1 Then
                    writem = DATA_TOO_BIG
                Else
                    ' With portm_ack_send 7 and portm_seq_send 6, slots 7 and 0 to 5 are
                    ' outstanding, so (6 + 1) Mod 8 = 7 refuses the next payload.
                    If (portm_seq_send + 1) Mod 8 = portm_ack_send Then
                        writem = DATA_BUFFER_FULL
                    Else
                        portm_message_write = portm_message_write + 1
                        ' Control byte of an information frame: send sequence in bits 4 to 6, next
                        ' expected receive number in bits 0 to 2, bit 7 clear. Send 3 and receive
                        ' 5 give &H35.
                        portm_buffer_s(portm_seq_send).portm_buffer(0) = portm_seq_send * 16 Or portm_seq_receive
                        memcpy(portm_buffer_s(portm_seq_send).portm_buffer, ptr, 1, 0, Length)
                        portm_s_size(portm_seq_send) = Length + 1
                        ' The sequence number advances even if writef fails; the stored frame can
                        ' then go out again through retransmit.
                        writem = writef(comctrl, portm_buffer_s(portm_seq_send).portm_buffer, portm_s_size(portm_seq_send))
                        portm_seq_send = (portm_seq_send + 1) Mod 8
                        ' Starts the timer only if it is stopped, so it keeps timing the oldest
                        ' outstanding frame; in SAUM mode no timer is started here.
                        If portm_timeout = 0 And portm_mode = SABM Then
                            portm_timeout = ClockTick + MAX_timeout
                            portm_no_retry = 0
                        End If
                    End If
                End If
            End If
        End If
    End Function

    'connection, format & status or length, response, & data
    Private Function process_message(ByRef comctrl As System.IO.Ports.SerialPort, ByVal checksum_good As Boolean) As Integer
        ' Acts on the control byte of the frame readf just placed in slot portm_end_receive. Only
        ' an in-sequence information frame advances portm_end_receive and so stays queued; any
        ' other frame is left in the slot to be overwritten by the next read. Returns the status
        ' of any reply it writes, else 0.
        Dim ackno As Byte
        Dim ack_message(1) As Byte
        Dim control As Byte
        Dim nackno As Byte
        Dim ua_message(1) As Byte
        ua_message(0) = UA
        process_message = 0
        control = portm_buffer_r(portm_end_receive).portm_buffer(0)
        ' Control &H35 gives nackno 3 (the peer's send sequence) and ackno 5 (the peer's next
        ' expected number).
        nackno = (control And &H70) \ &H10
        ackno = control And &H7
        If checksum_good Then
            'accept good data
            If (control And RR) = 0 Then
                If portm_state = OPENED Then
                    If nackno = portm_seq_receive Then
                        portm_seq_receive = (portm_seq_receive + 1) Mod 8
                        portm_end_receive = (portm_end_receive + 1) Mod 8
                        Call process_ack(ackno)
                        portm_reject = False
                        If portm_mode = SABM Then
                            ' After accepting send number 3, portm_seq_receive is 4 and the
                            ' acknowledgement sent is RR Or 4 = &H84.
                            ack_message(0) = RR Or portm_seq_receive
                            process_message = writef(comctrl, ack_message, 1)
                        End If
                    Else
                        ' Out of sequence: the frame is dropped, and only the first such frame
                        ' since the last good one triggers a REJ naming the number still expected.
                        portm_error_sequence = portm_error_sequence + 1
                        If Not portm_reject Then
                            If portm_mode = SABM Then
                                ack_message(0) = REJ Or portm_seq_receive
                                process_message = writef(comctrl, ack_message, 1)
                            End If
                            portm_reject = True
                        End If
                    End If
                End If
            Else
                ' Bit 6 clear with bit 7 set marks a supervisory frame.
                If (control And &H40) = 0 Then
                    If portm_state = OPENED Then
                        ' Masking with &HF0 keeps the frame type and drops the acknowledgement: RR
                        ' gives &H80 and REJ &H90, while RNR (&HA0) is counted as unknown.
                        If (control And DM) = RR Then
                            process_ack(ackno)
                        ElseIf (control And DM) = REJ Then
                            Call process_ack(ackno)
                            ' A REJ first takes the acknowledgement, then resends everything still
                            ' unacknowledged.
                            process_message = retransmit(comctrl)
                        Else
                            portm_error_unknown = portm_error_unknown + 1
                        End If
                    End If 'not supervisory frames only valid when connected
                Else
                    If control = SABM Or control = SAUM Then
                        'reset link
                        'PROCESS UA ON OLD MODE NOT NEW MODE DUE TO LACK OF BUFFER STORAGE
                        process_message = writef(comctrl, ua_message, 1)
                        ' Clearing the counters also empties the receive ring and the send window,
                        ' dropping queued and unacknowledged frames; if the link was already open,
                        ' the caller learns of it through DATA_RESET.
                        Call portm_clear_counters()
                        portm_mode = control
                        If portm_state = OPENED Then
                            portm_error_reset = portm_error_reset + 1
                            portm_reset = True
                        Else
                            portm_state = OPENED
                        End If
                    ElseIf control = DISC Then
                        'close link
                        closef(comctrl)
                        ' On DISC the port is closed, the timer stopped and the link marked
                        ' CLOSED; the sequence counters are left for the next SABM, SAUM or openm
                        ' to clear.
                        portm_timeout = 0
                        portm_no_retry = 0
                        portm_state = CLOSED
                        portm_reset = False
                    ElseIf control = UA Then
                        ' A UA received while the link is not open opens it, as after the mode
                        ' frame sent by openm; a UA on an open link counts as a sequence error.
                        If portm_state <> OPENED Then
                            portm_state = OPENED
                        Else
                            portm_error_sequence = portm_error_sequence + 1
                        End If
                    Else
                        portm_error_unknown = portm_error_unknown + 1
                        ' Wraps the count back to 1 before the Short overflows.
                        If portm_error_unknown > 32766 Then
                            portm_error_unknown = 1
                        End If
                    End If
                End If
            End If 'control to support multidrop mode not directly transfering to RX buffer
        Else
            ' A frame with a bad checksum gets one REJ only if its control byte still reads as the
            ' information frame expected next and no reject is pending.
            If (control And RR) = 0 And portm_state = OPENED And nackno = portm_seq_receive And Not portm_reject Then
                portm_error_reject = portm_error_reject + 1
                If portm_mode = SABM Then
                    ack_message(0) = REJ Or nackno
                    process_message = writef(comctrl, ack_message, 1)
                End If
                portm_reject = True
            End If
        End If
        ' In SAUM mode any processed frame, good or bad, marks all sent frames acknowledged.
        If portm_mode = SAUM Then process_ack(ackno)
    End Function

    'start seq number not supported
    Private Function retransmit(ByRef comctrl As System.IO.Ports.SerialPort) As Integer
        ' Resends each frame from portm_ack_send up to portm_seq_send, refreshing its
        ' acknowledgement to the current portm_seq_receive, and stops at the first non-zero writef
        ' status. With portm_ack_send 6 and portm_seq_send 1 it resends slots 6, 7 and 0.
        retransmit = 0
        Dim tseq As Byte
        tseq = portm_ack_send
        ' The Integer status doubles as the stop condition: any non-zero value ends the loop.
        Do Until tseq = portm_seq_send Or retransmit
            ' And binds tighter than Or, so the send sequence in the upper bits is kept and only
            ' the low bits are replaced.
            portm_buffer_s(tseq).portm_buffer(0) = portm_buffer_s(tseq).portm_buffer(0) And &HF0 Or portm_seq_receive
            retransmit = writef(comctrl, portm_buffer_s(tseq).portm_buffer, portm_s_size(tseq))
            tseq = (tseq + 1) Mod 8
        Loop
        ' Restarts the timer while anything is still outstanding; the retry count is not changed
        ' here.
        If portm_ack_send <> portm_seq_send Then
            portm_timeout = ClockTick + MAX_timeout
        End If
    End Function

    ''' <summary>
    ''' Moves the oldest unacknowledged slot up to ackno if ackno lies between it and
    ''' portm_seq_send. With portm_ack_send 2 and portm_seq_send 5, ackno 4 is found stepping back
    ''' from 5, so slot 4 becomes oldest and the timer restarts with no retries. ackno 1 is not
    ''' found before reaching 2, so nothing changes.
    ''' </summary>
    Private Sub process_ack(ByVal ackno As Byte)
        Dim wstart As Byte

        If portm_mode = SAUM Then
            'Discard if pipeline disabled
            portm_ack_send = portm_seq_send
        Else
            wstart = portm_seq_send

            ' Steps backwards from portm_seq_send, wrapping from 0 to 7, until it meets ackno or
            ' the oldest unacknowledged slot.
            Do Until (wstart = ackno) Or wstart = portm_ack_send
                If wstart = 0 Then
                    wstart = 7
                Else
                    wstart = wstart - 1
                End If
            Loop
            If wstart <> portm_ack_send Then
                portm_ack_send = ackno
                ' When all sent frames are acknowledged the timer stops; otherwise it restarts for
                ' the new oldest frame.
                If portm_seq_send <> portm_ack_send Then
                    portm_timeout = ClockTick + MAX_timeout
                    portm_no_retry = 0
                Else
                    portm_timeout = 0
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads complete frames from the port into the receive ring and hands each to process_message,
    ''' until readf returns a status other than 0, DATA_FRAMING or DATA_CHECKSUM, or the ring is
    ''' full. Then, if the timer has expired on an open link, it either gives up after MAX_retry
    ''' retries by sending DISC and closing the port, or retransmits. Returns the last readf or
    ''' retransmit status.
    ''' </summary>
    Private Function periodic(ByRef comctrl As System.IO.Ports.SerialPort) As Integer
        Dim ptr(1) As Byte
        Dim rstatus As Integer
        'quieting compiler warning
        rstatus = 0
        'read data from comm backfilling into portm receiving buffer till all comm data is read
        Do While (rstatus = 0 Or rstatus = DATA_FRAMING Or rstatus = DATA_CHECKSUM) And portm_beg_receive <> (portm_end_receive + 1) Mod 8
            ' Reads into the slot at portm_end_receive with room for all 255 bytes; portm_rlength
            ' carries a partly read frame across calls.
            rstatus = readf(comctrl, portm_buffer_r(portm_end_receive).portm_buffer, UBound(portm_buffer_r(portm_end_receive).portm_buffer) + 1, portm_rlength)
            portm_r_size(portm_end_receive) = portm_rlength
            If rstatus = 0 Then
                '/MP4 DEBUG 
                System.Diagnostics.Debug.Print("readf  status: " & rstatus & " " & Hex(portm_buffer_r(portm_end_receive).portm_buffer(0)) & " " & Hex(portm_buffer_r(portm_end_receive).portm_buffer(1)) & " " & Hex(portm_buffer_r(portm_end_receive).portm_buffer(2)) & " " & Hex(portm_buffer_r(portm_end_receive).portm_buffer(3)) & " Length: " & portm_rlength)
                ' Zeroing portm_rlength makes the next readf start a new frame. The slot index
                ' moves on only if process_message accepts the frame.
                portm_rlength = 0
                Call process_message(comctrl, True)
            ElseIf rstatus = DATA_CHECKSUM Or rstatus = DATA_FRAMING Then
                portm_rlength = 0
                ' A damaged frame still goes to process_message so it can answer with a REJ.
                Call process_message(comctrl, False)
            End If
        Loop
        ' <> 1 process message buffer overrun
        If Not portm_timeout = 0 Then 'timer running
            ' Both values are seconds from ClockTick, so the deadline has passed once ClockTick
            ' exceeds it.
            If portm_state = OPENED And portm_timeout < ClockTick Then
                portm_error_timeout = portm_error_timeout + 1
                ' After three retransmissions without an acknowledgement the link is abandoned.
                If portm_no_retry = MAX_retry Then
                    Call portm_clear_counters()
                    ptr(0) = DISC
                    writef(comctrl, ptr, 1)
                    'close serial port
                    closef(comctrl)
                    portm_state = CLOSED
                    portm_reset = False
                ElseIf portm_beg_receive = (portm_end_receive + 1) Mod 8 Then
                Else
                    ' Reached only when the receive ring has room; with a full ring the expired
                    ' deadline is left set and checked again on a later call.
                    rstatus = retransmit(comctrl)
                    portm_no_retry = portm_no_retry + 1
                End If
            End If
        End If
        periodic = rstatus
    End Function

    ''' <summary>
    ''' Resets the sequence numbers, send window, receive ring, timer, retries and reject flag; the
    ''' mode, link state and error counters are kept.
    ''' </summary>
    Private Sub portm_clear_counters()
        portm_no_retry = 0
        portm_timeout = 0
        portm_seq_send = 0
        portm_ack_send = 0
        portm_seq_receive = 0
        portm_beg_receive = 0
        portm_end_receive = 0
        portm_rlength = 0
        portm_reject = False
    End Sub

    'COMMONLY USED FUNCTIONS FOR FRAMING FINCN, INCN & WINCN are used for reading strings & numbers
    'noded: SACK, UA, DM, REJ, RNR
    Private Function openf(ByRef comctrl As System.IO.Ports.SerialPort, ByVal link As Byte, ByVal baudrate As Integer, ByVal rqueue As Short, ByVal squeue As Short) As Integer
        ' Opens the port, then clears the framing state so reading starts by hunting for a frame
        ' start.
        openf = openr(comctrl, link, baudrate, rqueue, squeue)
        portf_previous = 0
        portf_start = False
    End Function
    Private Function closef(ByRef comctrl As System.IO.Ports.SerialPort) As Integer
        closef = closer(comctrl)
    End Function
    ''' <summary>
    ''' Frames a message as SYNC, length byte, body with each SYNC doubled, then the inverted
    ''' checksum, itself doubled if it equals SYNC. The checksum sums the length byte and body bytes
    ''' modulo 256. One body byte &amp;HF2 goes out as 7E 01 F2 0C, since 1 + &amp;HF2 = &amp;HF3
    ''' and &amp;HF3 Xor &amp;HFF = &amp;H0C.
    ''' </summary>
    Private Function writef(ByRef comctrl As System.IO.Ports.SerialPort, ByRef ptr() As Byte, ByVal Length As Byte) As Integer
        'UI DATA PACKET MESSAGE
        Dim ptr_out() As Byte
        ' The 2 * Length + 4 elements cover the worst case: SYNC, length byte, every body byte
        ' doubled and a doubled checksum.
        ReDim Preserve ptr_out(Length * 2 + 3)
        Dim i As Integer
        Dim j As Integer
        Dim k As Byte
        Dim checksum As Byte
        'dummy stuff needed for debugging
        System.Diagnostics.Debug.Write("writef " & Hex(ptr(0)) & " " & Hex(ptr(1)) & " ")
        If Length > 2 Then
            System.Diagnostics.Debug.Write(Hex(ptr(2)) & " " & Hex(ptr(3)))
        End If
        System.Diagnostics.Debug.Write(" Length: " & Length)
        'done
        ptr_out(0) = SYNC
        ' From SYNC upward the length byte is raised by one so it is not SYNC, and readf lowers
        ' any value above SYNC by one. A 126-byte body is sent with length 127.
        If Length < SYNC Then
            ptr_out(1) = Length
        Else
            ptr_out(1) = Length + 1
        End If
        j = 2
        checksum = ptr_out(1)
        For k = 0 To Length - 1
            ' Summed as a Short so the addition cannot overflow a Byte before Mod 256.
            checksum = CType((CShort(checksum) + ptr(k)) Mod 256, Byte)
            ptr_out(j) = ptr(k)
            j = j + 1
            If ptr(k) = SYNC Then
                ptr_out(j) = SYNC
                j = j + 1
            End If
            ' Flushes the gathered bytes through writer and starts the buffer over at 0, so long
            ' frames go out in pieces of up to 250 bytes.
            If j > MAX_output - 2 Then
                i = writer(comctrl, ptr_out, j)
                If i <> 0 Then
                    writef = i
                    Exit Function
                End If
                j = 0
            End If
        Next k
        ptr_out(j) = checksum Xor &HFF
        If ptr_out(j) = SYNC Then
            ptr_out(j + 1) = SYNC
            j = j + 2
        Else
            j = j + 1
        End If
        ' frame_write counts the frame even if this final write fails.
        i = writer(comctrl, ptr_out, j)
        frame_write = frame_write + 1
        writef = i
    End Function

    ''' <summary>
    ''' Reads one frame body into ptr, resuming from rlength if a previous call ran out of data. It
    ''' hunts for a start, decodes the length byte, reads the body while summing the checksum, then
    ''' reads and checks the checksum byte. Returns 0 for a good frame, DATA_CHECKSUM, DATA_FRAMING
    ''' when a new start cuts the frame short, or the getx status when the port runs dry.
    ''' </summary>
    Private Function readf(ByRef comctrl As System.IO.Ports.SerialPort, ByRef ptr() As Byte, ByVal Length As Byte, ByRef rlength As Byte) As Integer
        Dim c As Byte
        Dim i As Short
        Dim j As Byte
        Dim k As Integer
        ' When portf_start is already True from a cut-short frame, portf_flength already holds the
        ' new frame's length and the hunt is skipped.
        If rlength = 0 And Not portf_start Then
            'get length
            Do While Not portf_start
                ' Each byte before a start is discarded; DATA_NO_DATA ends the call with
                ' portf_start still False, so the hunt resumes next time.
                k = getx(comctrl, portf_flength, portf_start)
                If k <> 0 Then
                    readf = k
                    Exit Function
                End If
            Loop
            'safety net
            portf_checksum = portf_flength
            ' A received 127 means 126 body bytes; values up to 125 are taken as they are.
            If portf_flength > SYNC Then
                portf_flength = portf_flength - 1
            End If
        End If
        'ensure length is within bounds
        j = Min(portf_flength, Length)
        Do While rlength < j
            'put byte in buffer
            'store buffer length read and check if full
            k = getx(comctrl, ptr(rlength), portf_start)
            If k <> 0 Then
                readf = k
                Exit Function
            End If
            'break at the beginning of message
            If portf_start Then
                ' A start inside the body means the frame was cut short. The byte just read is the
                ' next frame's length and portf_start stays True; the caller zeroes rlength, so
                ' the next call reads the new body at once.
                portf_flength = ptr(rlength)
                'short message continue to process & wait for next beginning
                'packet header bytes if length is too large
                portf_checksum = portf_flength
                If portf_flength > SYNC Then
                    portf_flength = portf_flength - 1
                End If
                error_framing = error_framing + 1
                frame_read = frame_read + 1
                readf = DATA_FRAMING
                Exit Function
            End If
            'update checksum before there is any risk of an error
            i = CShort(portf_checksum) + ptr(rlength)
            portf_checksum = i And &HFF
            'full buffer exit but drop through checksum so start from beginning
            rlength = rlength + 1
        Loop

        'reading checksum
        'drop out test for complete verification of message
        If rlength < portf_flength Then
            'not enough message data available
            k = DATA_TOO_SMALL
        Else 'complete message
            'checksum
            k = getx(comctrl, c, portf_start)
            If k <> 0 Then
                readf = k
                Exit Function
            End If
            If portf_start Then
                'short message continue to process & wait for next beginning
                'packet header bytes if length is too large
                portf_flength = c
                portf_checksum = portf_flength
                If portf_flength > SYNC Then
                    portf_flength = portf_flength - 1
                End If
                error_framing = error_framing + 1
                frame_read = frame_read + 1
                readf = DATA_FRAMING
                Exit Function
            End If
            'verify that checksums are equal
            If (portf_checksum Xor &HFF) <> c Then
                ' On a mismatch the body stays in the buffer and periodic passes it on as a bad
                ' frame.
                k = DATA_CHECKSUM
                error_checksum = error_checksum + 1
            End If
        End If ' rlength < portf_flength
        'made it here
        frame_read = frame_read + 1
        ' frame_read counts each frame that reached this point.
        readf = k
    End Function

    ''' <summary>
    ''' Returns the next data byte in x and undoes SYNC doubling: a doubled SYNC yields one SYNC
    ''' byte with Start False, while a lone SYNC followed by another byte yields that byte with
    ''' Start True. Start is left unchanged when no byte is available. Returns 0 or DATA_NO_DATA.
    ''' </summary>
    Private Function getx(ByRef comctrl As System.IO.Ports.SerialPort, ByRef x As Byte, ByRef Start As Boolean) As Integer
        Dim rlength As Byte
        Dim buff(1) As Byte
        getx = readr(comctrl, buff, 1, rlength)
        x = buff(0)
        If rlength <= 0 Then
            'no data
            getx = DATA_NO_DATA
        Else
            'break or sync condition
            'note: short / medium message are not suppose to start with SYNC
            If portf_previous <> SYNC And x = SYNC Then
                'two in a row
                portf_previous = SYNC
                ' If this second read finds nothing, portf_previous stays SYNC, so the next call
                ' pairs its first byte with the SYNC already seen.
                getx = readr(comctrl, buff, 1, rlength)
                x = buff(0)
                If rlength <= 0 Then
                    getx = DATA_NO_DATA
                    Exit Function
                End If
            End If
            ' Start is True only when a SYNC preceded this byte and the byte is not itself SYNC.
            Start = portf_previous = SYNC And x <> SYNC
            portf_previous = 0
        End If
    End Function

    Private Function openr(ByRef comctrl As System.IO.Ports.SerialPort, ByVal link As Byte, ByVal baudrate As Integer, ByVal rqueue As Short, ByVal squeue As Short) As Integer
        openr = OpenComm(comctrl, link, baudrate, rqueue, squeue)
    End Function
    Private Function closer(ByRef comctrl As System.IO.Ports.SerialPort) As Integer

        closer = CloseComm(comctrl)

    End Function
    ''' <summary>
    ''' Writes Length bytes through WriteComm and returns 0 when all were written, else DATA_WRITE.
    ''' A result of 0 for a non-zero Length repeats the write.
    ''' </summary>
    Private Function writer(ByRef comctrl As System.IO.Ports.SerialPort, ByRef ptr() As Byte, ByVal Length As Byte) As Integer
        'write all data, wait for all data to transmit
        Dim result As Boolean
        Dim i As Integer
        Do
            i = WriteComm(comctrl, ptr, Length)
            If i <> Length Then
                result = Comm_Error()
                If i = 0 Then 'comm event driven
                    Continue Do
                End If
            End If
            Exit Do
        Loop
        byte_write = byte_write + CByte(Math.Abs(i))
        If Math.Abs(i) = Length Then
            writer = 0
        Else
            writer = DATA_WRITE
        End If
    End Function

    ''' <summary>
    ''' Reads up to Length bytes without waiting and returns 0 only when exactly Length arrived,
    ''' else DATA_NO_DATA. Comm_Error returns False, so a short read is not retried here; the caller
    ''' tries again on a later call.
    ''' </summary>
    Private Function readr(ByRef comctrl As System.IO.Ports.SerialPort, ByRef ptr() As Byte, ByVal Length As Byte, ByRef rlength As Byte) As Integer
        'read all data, wait for all data to arrive
        Dim result As Boolean
        Dim i As Integer
        Do
            i = ReadComm(comctrl, ptr, Length)
            If i <> Length Then
                result = Comm_Error()
                If i = 0 And result Then
                    Continue Do
                End If
            End If
            Exit Do
        Loop
        rlength = Math.Abs(i)
        byte_read = byte_read + CByte(Math.Abs(i))
        If rlength = Length Then
            readr = 0
        Else
            readr = DATA_NO_DATA
        End If
    End Function

    Private Function Comm_Error() As Boolean
        Comm_Error = False
    End Function

    '*********************************
    Public Function OpenComm(ByRef comctrl As System.IO.Ports.SerialPort, ByVal portname As Byte, ByVal baudrate As Integer, ByVal rxQueueSize As Integer, ByVal txQueueSize As Integer) As Integer
        ' Configures 8 data bits, no parity, one stop bit and no handshake at the given baud rate,
        ' then opens the port; any exception returns -1.
        On Error GoTo openerr
        comctrl.PortName = "COM" & portname
        comctrl.BaudRate = baudrate
        comctrl.Parity = IO.Ports.Parity.None
        comctrl.Handshake = IO.Ports.Handshake.None
        comctrl.DataBits = 8
        comctrl.StopBits = IO.Ports.StopBits.One
        comctrl.Open()
        OpenComm = 0
        Exit Function

openerr:
        OpenComm = -1
        Exit Function

    End Function
    Public Function CloseComm(ByRef comctrl As System.IO.Ports.SerialPort) As Integer
        ' Returns 0 after closing, or -1 if Close raised an exception.
        On Error GoTo closeerr
        comctrl.Close()

        CloseComm = 0
        Exit Function
closeerr:
        CloseComm = -1
        Exit Function
    End Function

    '*********************************
    '*********************************
    Private Function ReadComm(ByRef comctrl As System.IO.Ports.SerialPort, ByRef buffer() As Byte, ByVal nBytes As Short) As Integer
        ' Reads no more than the port already holds, so it does not wait for more bytes; with 0
        ' bytes waiting it returns 0. An exception returns -2 after a counter is raised.
        On Error GoTo ReadErr
        Dim e As System.IO.Ports.SerialError

        Dim bytes_read As Short
        ' Takes the smaller of the requested and waiting counts: asking for 1 with 5 waiting reads
        ' 1.
        bytes_read = Min(nBytes, comctrl.BytesToRead)
        comctrl.Read(buffer, 0, bytes_read)
        ReadComm = bytes_read
ReadExit:
        Exit Function

ReadErr:
        Select Case e
            Case IO.Ports.SerialError.Frame
                error_frame = error_frame + 1
            Case IO.Ports.SerialError.Overrun
                error_overrun = error_overrun + 1
            Case IO.Ports.SerialError.RXOver
                error_rxover = error_rxover + 1
            Case IO.Ports.SerialError.RXParity
                error_rxparity = error_rxparity + 1
            Case IO.Ports.SerialError.TXFull
                error_txfull = error_txfull + 1
            Case Else
                error_other = error_other + 1
        End Select

        ReadComm = -2
        On Error GoTo 0
        Resume ReadExit
    End Function
    '*********************************
    Private Function ClockTick() As Single
        ' Seconds since midnight as a Single, used for the acknowledgement deadlines.
        ClockTick = Microsoft.VisualBasic.Timer
    End Function
    ''' <summary>
    ''' Copies size bytes: memcpy(dst, src, 1, 0, 5) copies src(0 to 4) into dst(1 to 5), and size 0
    ''' copies nothing.
    ''' </summary>
    Private Sub memcpy(ByRef tobuf() As Byte, ByRef frombuf() As Byte, ByVal ToStart As Short, ByVal FromStart As Short, ByVal size As Short)
        Dim i As Short
        For i = 0 To size - 1
            tobuf(i + ToStart) = frombuf(i + FromStart)
        Next i
    End Sub
    ''' <summary>
    ''' Late-bound comparison that returns b when the two are equal.
    ''' </summary>
    Private Function Min(ByRef a As Object, ByRef b As Object) As Object
        Min = b
        If a < b Then
            Min = a
        End If
    End Function
    Private Sub Comm_Delay(ByRef dly As Single)
        ' Sleeps, blocking the calling thread without using the processor.
        Threading.Thread.Sleep(CInt(dly * 1000))
    End Sub
    '*********************************
    '* Write Data Buffer From Port    *
    '*********************************
    Public Function WriteComm(ByRef comctrl As System.IO.Ports.SerialPort, ByVal buffer() As Byte, ByVal nBytes As Short) As Integer
        ' buffer is ByVal, so the ReDim gives only this parameter a new array of nBytes elements and
        ' the caller's array keeps its size.
        ReDim Preserve buffer(nBytes - 1)
        ' Any exception from Write returns -1, which writer reports as DATA_WRITE.
        On Error GoTo WriteErr
        comctrl.Write(buffer, 0, nBytes)

        WriteComm = nBytes
WriteExit:
        Exit Function

WriteErr:

        WriteComm = -1

        Resume WriteExit

    End Function
    ''' <summary>
    ''' Returns the array from the last ReadData itself, not a copy.
    ''' </summary>
    Function get_bytes() As Byte()
        Return m_bytes
    End Function
End Class
