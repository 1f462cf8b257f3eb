Imports InfraView

''' <summary>The frame layer of IRComm against a test peer on a pseudo-terminal.</summary>
Public Class FrameTests

    ''' <summary>SYNC, the length as sent, the stuffed payload and the complemented checksum.</summary>
    Private Shared Function Frame(ByVal payload() As Byte) As Byte()
        ' The length byte counts unstuffed payload bytes, and is one higher from 7E bytes up: 5
        ' bytes give 5, while 134 give 135. CByte overflows at 255 bytes or more, so these
        ' payloads stay at 254 or fewer.
        Dim length As Byte = CByte(If(payload.Length < &H7E, payload.Length, payload.Length + 1))
        Dim out As New List(Of Byte) From {&H7E, length}
        ' The checksum covers the length byte and each payload byte, each counted once even when
        ' stuffed, and is kept within 0..255.
        Dim sum As Integer = length
        For Each b In payload
            sum = (sum + b) Mod 256
            out.Add(b)
            ' Each 7E in the payload is written twice on the wire.
            If b = &H7E Then out.Add(b)
        Next
        ' Xor FF complements the byte sum. For the opening frame, 1 + F2 = F3, and F3 xor FF = 0C.
        out.Add(CByte(sum Xor &HFF))
        Return out.ToArray()
    End Function

    Private Shared Function Opened(ByVal peer As PtyPeer) As IRComm
        Dim com As New IRComm With {.PortNumber = 7, .PortBaud = 19200, .OpenMode = 242}
        com.PortOpen = True
        ' Opening sends one frame with length 1 and payload F2 (242, the OpenMode), checksummed
        ' 0C.
        Assert.Equal(New Byte() {&H7E, 1, &HF2, &HC}, peer.Take())
        Return com
    End Function

    <Fact>
    Public Sub WrittenFramesStuffSyncAndCountLongPayloadsOneHigher()
        Using peer As New PtyPeer(7)
            Dim com = Opened(peer)
            Try
                com.ConnectionNumber = 1
                com.Format = &H7E
                com.Command = 2
                com.data = {ChrW(1)}
                ' Length counts the connection number, format, command and parameter bytes, but
                ' not the leading control byte. Here it is 4, so five payload bytes go on the
                ' wire.
                com.Length = 4
                Assert.Equal(0, com.WriteData())
                ' The 7E format byte goes out twice; the checksum is (5 + 0 + 1 + 7E + 2 + 1) xor FF.
                Assert.Equal(New Byte() {&H7E, 5, 0, 1, &H7E, &H7E, 2, 1, &H78}, peer.Take())

                ' The control byte, first in the payload, reads 00, 10 and 20 for this test's
                ' first, second and third frames.
                com.Format = 0
                com.data = New String("A"c, 130).ToCharArray()
                com.Length = 133
                Assert.Equal(0, com.WriteData())
                Dim sent = peer.Take()
                ' 134 payload bytes (control, CN, FMT, CMD, 130 params) go out as length 135.
                Assert.Equal(135, sent(1))
                Assert.Equal(Frame(New Byte() {&H10, 1, 0, 2}.Concat(Enumerable.Repeat(CByte(65), 130)).ToArray()), sent)

                ' A payload of sync bytes, the third frame sent, goes out in several writes, and whole.
                com.Format = &H7E
                com.data = New String(ChrW(&H7E), 246).ToCharArray()
                ' 3 header bytes plus 246 parameters make a 250-byte payload, which goes out as
                ' length 251. With 247 doubled 7E bytes, the frame is 500 bytes.
                com.Length = 249
                Assert.Equal(0, com.WriteData())
                Assert.Equal(Frame(New Byte() {&H20, 1, &H7E, 2}.Concat(Enumerable.Repeat(CByte(&H7E), 246)).ToArray()), peer.Take())
            Finally
                com.PortOpen = False
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub OpeningSleepsAndReportsAMissingPortAndInBufferCountIsTheBytesWaiting()
        Dim missing As New IRComm With {.PortNumber = 9, .PortBaud = 19200, .OpenMode = 242}
        missing.PortOpen = True
        ' Port 9 has no peer, so opening it sets Error to -1.
        Assert.Equal(-1, missing.Error)
        missing.PortOpen = False
        Using peer As New PtyPeer(7)
            Dim com = Opened(peer)
            Try
                Assert.InRange(com.InBufferCount, 1, 1000)
                com.PortOpen = False
                ' Processor time is taken around a reopen. The open includes a second of waiting,
                ' and using under half a second of CPU shows that it did not spin.
                Dim cpu = Diagnostics.Process.GetCurrentProcess().TotalProcessorTime
                com.PortOpen = True
                ' The second of waiting after the open is slept, not spun.
                Assert.InRange((Diagnostics.Process.GetCurrentProcess().TotalProcessorTime - cpu).TotalSeconds, 0, 0.5)
            Finally
                com.PortOpen = False
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ReceivedFramesWithABadChecksumAreDropped()
        Using peer As New PtyPeer(7)
            Dim com = Opened(peer)
            Try
                Dim bad = Frame({0, 5, 2, 0, 0, 9})
                ' Flipping the checksum's low bit makes the first frame fail its check while its
                ' framing stays intact.
                bad(bad.Length - 1) = CByte(bad(bad.Length - 1) Xor 1)
                ' The values 0..129 include 7E once, so the good frame also carries a stuffed
                ' byte.
                Dim long_params = Enumerable.Range(0, 130).Select(Function(i) CByte(i Mod 200)).ToArray()
                peer.Send(bad.Concat(Frame(New Byte() {0, 6, 2, 0, 0}.Concat(long_params).ToArray())).ToArray())
                Threading.Thread.Sleep(300)
                ' Length is set to 250 before each read and is replaced by the received frame's
                ' length.
                com.Length = 250
                Assert.Equal(0, com.ReadData())
                Assert.Equal(6, com.ConnectionNumber)
                ' The good frame's payload is 135 bytes. Length reports 134, one less for the
                ' control byte, as on the write side.
                Assert.Equal(134, com.Length)
                Assert.Equal(long_params, com.get_bytes().Take(130).ToArray())
                com.Length = 250
                ' With the bad frame dropped and the good one consumed, a further read returns
                ' 9001 instead of 0.
                Assert.Equal(9001, com.ReadData())
            Finally
                com.PortOpen = False
            End Try
        End Using
    End Sub

End Class
