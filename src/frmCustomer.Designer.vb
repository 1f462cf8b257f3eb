<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.txtWO = New System.Windows.Forms.TextBox()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.txtMake = New System.Windows.Forms.TextBox()
        Me.lbl3 = New System.Windows.Forms.Label()
        Me.txtModel = New System.Windows.Forms.TextBox()
        Me.lbl4 = New System.Windows.Forms.Label()
        Me.txtSerial = New System.Windows.Forms.TextBox()
        Me.lbl5 = New System.Windows.Forms.Label()
        Me.txtUnit = New System.Windows.Forms.TextBox()
        Me.lbl6 = New System.Windows.Forms.Label()
        Me.txtHours = New System.Windows.Forms.TextBox()
        Me.lbl7 = New System.Windows.Forms.Label()
        Me.txtTech = New System.Windows.Forms.TextBox()
        Me.lbl8 = New System.Windows.Forms.Label()
        Me.comments = New System.Windows.Forms.TextBox()
        Me.lbl9 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbl1
        '
        Me.lbl1.AutoSize = True
        Me.lbl1.Location = New System.Drawing.Point(12, 18)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.TabIndex = 0
        Me.lbl1.Text = "Work Order:"
        '
        'txtWO
        '
        Me.txtWO.Location = New System.Drawing.Point(100, 15)
        Me.txtWO.Name = "txtWO"
        Me.txtWO.Size = New System.Drawing.Size(260, 20)
        Me.txtWO.TabIndex = 1
        '
        'lbl2
        '
        Me.lbl2.AutoSize = True
        Me.lbl2.Location = New System.Drawing.Point(12, 46)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.TabIndex = 2
        Me.lbl2.Text = "Customer:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(100, 43)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(260, 20)
        Me.txtName.TabIndex = 3
        '
        'lbl3
        '
        Me.lbl3.AutoSize = True
        Me.lbl3.Location = New System.Drawing.Point(12, 74)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.TabIndex = 4
        Me.lbl3.Text = "Make:"
        '
        'txtMake
        '
        Me.txtMake.Location = New System.Drawing.Point(100, 71)
        Me.txtMake.Name = "txtMake"
        Me.txtMake.Size = New System.Drawing.Size(260, 20)
        Me.txtMake.TabIndex = 5
        '
        'lbl4
        '
        Me.lbl4.AutoSize = True
        Me.lbl4.Location = New System.Drawing.Point(12, 102)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.TabIndex = 6
        Me.lbl4.Text = "Model:"
        '
        'txtModel
        '
        Me.txtModel.Location = New System.Drawing.Point(100, 99)
        Me.txtModel.Name = "txtModel"
        Me.txtModel.Size = New System.Drawing.Size(260, 20)
        Me.txtModel.TabIndex = 7
        '
        'lbl5
        '
        Me.lbl5.AutoSize = True
        Me.lbl5.Location = New System.Drawing.Point(12, 130)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.TabIndex = 8
        Me.lbl5.Text = "Serial:"
        '
        'txtSerial
        '
        Me.txtSerial.Location = New System.Drawing.Point(100, 127)
        Me.txtSerial.Name = "txtSerial"
        Me.txtSerial.Size = New System.Drawing.Size(260, 20)
        Me.txtSerial.TabIndex = 9
        '
        'lbl6
        '
        Me.lbl6.AutoSize = True
        Me.lbl6.Location = New System.Drawing.Point(12, 158)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.TabIndex = 10
        Me.lbl6.Text = "Unit:"
        '
        'txtUnit
        '
        Me.txtUnit.Location = New System.Drawing.Point(100, 155)
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.Size = New System.Drawing.Size(260, 20)
        Me.txtUnit.TabIndex = 11
        '
        'lbl7
        '
        Me.lbl7.AutoSize = True
        Me.lbl7.Location = New System.Drawing.Point(12, 186)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.TabIndex = 12
        Me.lbl7.Text = "Hours:"
        '
        'txtHours
        '
        Me.txtHours.Location = New System.Drawing.Point(100, 183)
        Me.txtHours.Name = "txtHours"
        Me.txtHours.Size = New System.Drawing.Size(260, 20)
        Me.txtHours.TabIndex = 13
        '
        'lbl8
        '
        Me.lbl8.AutoSize = True
        Me.lbl8.Location = New System.Drawing.Point(12, 214)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.TabIndex = 14
        Me.lbl8.Text = "Tech:"
        '
        'txtTech
        '
        Me.txtTech.Location = New System.Drawing.Point(100, 211)
        Me.txtTech.Name = "txtTech"
        Me.txtTech.Size = New System.Drawing.Size(260, 20)
        Me.txtTech.TabIndex = 15
        '
        'lbl9
        '
        Me.lbl9.AutoSize = True
        Me.lbl9.Location = New System.Drawing.Point(12, 242)
        Me.lbl9.Name = "lbl9"
        Me.lbl9.TabIndex = 16
        Me.lbl9.Text = "Comments:"
        '
        'comments
        '
        Me.comments.Location = New System.Drawing.Point(100, 239)
        Me.comments.Name = "comments"
        Me.comments.Multiline = True
        Me.comments.Size = New System.Drawing.Size(260, 60)
        Me.comments.TabIndex = 17
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(212, 307)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(70, 23)
        Me.OK_Button.TabIndex = 18
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(290, 307)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(70, 23)
        Me.Cancel_Button.TabIndex = 19
        Me.Cancel_Button.Text = "Cancel"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'frmCustomer
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(376, 342)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.txtWO)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.txtMake)
        Me.Controls.Add(Me.lbl4)
        Me.Controls.Add(Me.txtModel)
        Me.Controls.Add(Me.lbl5)
        Me.Controls.Add(Me.txtSerial)
        Me.Controls.Add(Me.lbl6)
        Me.Controls.Add(Me.txtUnit)
        Me.Controls.Add(Me.lbl7)
        Me.Controls.Add(Me.txtHours)
        Me.Controls.Add(Me.lbl8)
        Me.Controls.Add(Me.txtTech)
        Me.Controls.Add(Me.lbl9)
        Me.Controls.Add(Me.comments)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Customer Information"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents txtWO As System.Windows.Forms.TextBox
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents txtMake As System.Windows.Forms.TextBox
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents txtModel As System.Windows.Forms.TextBox
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents txtSerial As System.Windows.Forms.TextBox
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents txtUnit As System.Windows.Forms.TextBox
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents txtHours As System.Windows.Forms.TextBox
    Friend WithEvents lbl7 As System.Windows.Forms.Label
    Friend WithEvents txtTech As System.Windows.Forms.TextBox
    Friend WithEvents lbl8 As System.Windows.Forms.Label
    Friend WithEvents comments As System.Windows.Forms.TextBox
    Friend WithEvents lbl9 As System.Windows.Forms.Label
End Class
