<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IRComm
    Inherits System.Windows.Forms.ContainerControl

    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MSComm As Stubs.PolledSerialPort
    'NOTE: The following procedure is required by the Control Designer
    'It can be modified using the Control Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MSComm = New Stubs.PolledSerialPort(Me.components)
        Me.SuspendLayout()
        '
        'MSComm
        '
        Me.MSComm.BaudRate = 19200
        Me.ResumeLayout(False)

    End Sub

End Class
