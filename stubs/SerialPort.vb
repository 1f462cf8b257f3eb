' Stand-in for the serial port's receive event under Mono, whose SerialPort never raises
' DataReceived and throws on ReceivedBytesThreshold. This port keeps the threshold itself and
' raises DataReceived, on the thread that made it (a Windows Forms timer), while at least that
' many bytes wait. It lists the ports as the program names them, COMn.
Imports System.IO.Ports
Imports System.Reflection

Namespace Stubs

    Public Class PolledSerialPort
        Inherits SerialPort

        ' Close disposes the port, which opens again afterwards: the poll is not disposed with it.
        Private WithEvents poll As New Timer With {.Interval = 20}
        Private m_threshold As Integer = 1

        Public Shadows Event DataReceived As SerialDataReceivedEventHandler

        Public Sub New(ByVal container As ComponentModel.IContainer)
            MyBase.New(container)
            ' Mono's SerialPort leaves the container out; the port is disposed with it.
            container.Add(Me)
            poll.Start()
        End Sub

        ''' <summary>
        ''' The machine's ports as the program names them: COMn for each COMn link in the
        ''' stand-ins' folder, INFRAVIEW_SERIAL_DIR, where the serial line opens them; Mono's own
        ''' list when that folder is not set.
        ''' </summary>
        Public Shared Shadows Function GetPortNames() As String()
            Dim folder = Environment.GetEnvironmentVariable("INFRAVIEW_SERIAL_DIR")
            If String.IsNullOrEmpty(folder) Then Return SerialPort.GetPortNames()
            Return IO.Directory.GetFiles(folder, "COM*").Select(Function(f) IO.Path.GetFileName(f)).Where(Function(n) n.Length > 3 AndAlso n.Substring(3).All(AddressOf Char.IsDigit)).ToArray()
        End Function

        Public Shadows Property ReceivedBytesThreshold As Integer
            Get
                Return m_threshold
            End Get
            Set(ByVal value As Integer)
                If value <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(value))
                m_threshold = value
            End Set
        End Property

        Private Sub poll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles poll.Tick
            If Not IsOpen OrElse BytesToRead < m_threshold Then Return
            ' SerialDataReceivedEventArgs has no public constructor.
            Dim args = CType(Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Object() {SerialData.Chars}, Nothing), SerialDataReceivedEventArgs)
            poll.Stop()
            Try
                RaiseEvent DataReceived(Me, args)
            Finally
                poll.Start()
            End Try
        End Sub
    End Class

End Namespace
