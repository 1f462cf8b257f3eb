Imports System.Diagnostics

''' <summary>
''' Device stand-ins on pseudo-terminals linked as COMn in $INFRAVIEW_SERIAL_DIR, where the
''' serial-line stand-in (LD_PRELOAD, set by .ci/run) opens the program's COMn ports.
''' </summary>
Public Class Devices
    Implements IDisposable

    Private ReadOnly processes As New List(Of Process)
    Public ReadOnly Folder As String = Environment.GetEnvironmentVariable("INFRAVIEW_SERIAL_DIR")
    Public ReadOnly Readings As String

    Public Sub New(Optional ByVal values As String = "120 0.5 14.2 1.1 800 760")
        Readings = Path.Combine(Folder, "readings.txt")
        File.WriteAllText(Readings, values)
    End Sub

    Public Function LogOf(ByVal port As Integer) As String
        Return Path.Combine(Folder, "COM" & port & ".log")
    End Function

    ''' <summary>Starts a stand-in on COMn and waits for its link.</summary>
    Public Sub Start(ByVal port As Integer, ByVal mode As String, Optional ByVal extra As String = "")
        Dim link = Path.Combine(Folder, "COM" & port)
        File.Delete(LogOf(port))
        Dim standin = Path.Combine(Path.GetDirectoryName(GetType(Ui).Assembly.Location), "DeviceStandIn.exe")
        processes.Add(Socat(link, String.Format("""EXEC:mono {0} {1} {2} --log {3} {4}""", standin, mode, Readings, LogOf(port), extra), False))
    End Sub

    ''' <summary>Starts socat between a pseudo-terminal linked at link and other, and waits for the link.</summary>
    Friend Shared Function Socat(ByVal link As String, ByVal other As String, ByVal redirect As Boolean) As Process
        File.Delete(link)
        Dim info As New ProcessStartInfo("socat", String.Format("pty,link={0},raw,echo=0 {1}", link, other)) With {.UseShellExecute = False, .RedirectStandardInput = redirect, .RedirectStandardOutput = redirect}
        ' socat and the stand-in need no serial-line redirection.
        info.EnvironmentVariables.Remove("LD_PRELOAD")
        Dim started = Process.Start(info)
        Dim deadline = Date.Now.AddSeconds(10)
        While Not File.Exists(link) AndAlso Date.Now < deadline
            Threading.Thread.Sleep(50)
        End While
        Return started
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.ClosePorts()
        For Each p In processes
            Try
                p.Kill()
            Catch ex As InvalidOperationException
            End Try
        Next
    End Sub
End Class

''' <summary>
''' A pseudo-terminal pair: the program's side linked as COMn, the test's side read and written
''' as raw bytes. A 00 byte goes out every 30 ms, as the stand-ins do, so that the program's
''' reads never wait on an empty line.
''' </summary>
Public Class PtyPeer
    Implements IDisposable

    Private ReadOnly socat As Process
    Private ReadOnly received As New List(Of Byte)
    Private ReadOnly write_lock As New Object
    Private running As Boolean = True

    Public Sub New(ByVal port As Integer)
        socat = Devices.Socat(Path.Combine(Environment.GetEnvironmentVariable("INFRAVIEW_SERIAL_DIR"), "COM" & port), "STDIO", True)
        Dim reader As New Threading.Thread(Sub()
                                               Dim buffer(255) As Byte
                                               Dim n As Integer
                                               Do
                                                   n = socat.StandardOutput.BaseStream.Read(buffer, 0, buffer.Length)
                                                   SyncLock received
                                                       received.AddRange(buffer.Take(n))
                                                   End SyncLock
                                                   ' A device answers the program's SAUM with UA.
                                                   If buffer.Take(n).SequenceEqual(New Byte() {&H7E, 1, &HF2, &HC}) Then Send({&H7E, 1, &HC6, &H38})
                                               Loop While n > 0
                                           End Sub) With {.IsBackground = True}
        reader.Start()
        Dim idle As New Threading.Thread(Sub()
                                             While running
                                                 Threading.Thread.Sleep(30)
                                                 Send({0})
                                             End While
                                         End Sub) With {.IsBackground = True}
        idle.Start()
    End Sub

    Public Sub Send(ByVal bytes() As Byte)
        SyncLock write_lock
            If Not running Then Return
            socat.StandardInput.BaseStream.Write(bytes, 0, bytes.Length)
            socat.StandardInput.BaseStream.Flush()
        End SyncLock
    End Sub

    ''' <summary>What the program sent since the last call.</summary>
    Public Function Take() As Byte()
        Threading.Thread.Sleep(300)
        SyncLock received
            Dim bytes = received.ToArray()
            received.Clear()
            Return bytes
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.ClosePorts()
        SyncLock write_lock
            running = False
        End SyncLock
        Try
            socat.Kill()
        Catch ex As InvalidOperationException
        End Try
    End Sub
End Class
