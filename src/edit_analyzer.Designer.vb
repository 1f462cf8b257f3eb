<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class edit_analyzer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(edit_analyzer))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mycancelButton = New System.Windows.Forms.Button()
        Me.editButton = New System.Windows.Forms.Button()
        Me.lst_devices = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_name = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lst_measurements = New System.Windows.Forms.CheckedListBox()
        Me.btn_use_global_alarms = New System.Windows.Forms.Button()
        Me.txt_alarm_max = New System.Windows.Forms.TextBox()
        Me.txt_alarm_min = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 1
        '
        'mycancelButton
        '
        Me.mycancelButton.Location = New System.Drawing.Point(298, 249)
        Me.mycancelButton.Name = "mycancelButton"
        Me.mycancelButton.Size = New System.Drawing.Size(75, 23)
        Me.mycancelButton.TabIndex = 3
        Me.mycancelButton.Text = "Cancel"
        Me.mycancelButton.UseVisualStyleBackColor = True
        '
        'editButton
        '
        Me.editButton.Location = New System.Drawing.Point(217, 249)
        Me.editButton.Name = "editButton"
        Me.editButton.Size = New System.Drawing.Size(75, 23)
        Me.editButton.TabIndex = 4
        Me.editButton.Text = "Accept"
        Me.editButton.UseVisualStyleBackColor = True
        '
        'lst_devices
        '
        Me.lst_devices.FormattingEnabled = True
        Me.lst_devices.Location = New System.Drawing.Point(11, 17)
        Me.lst_devices.Name = "lst_devices"
        Me.lst_devices.Size = New System.Drawing.Size(117, 225)
        Me.lst_devices.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "COM Port:"
        '
        'ComboBox1
        '
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(90, 39)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(59, 21)
        Me.ComboBox1.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Change Name:"
        '
        'txt_name
        '
        Me.txt_name.Enabled = False
        Me.txt_name.Location = New System.Drawing.Point(90, 13)
        Me.txt_name.Name = "txt_name"
        Me.txt_name.Size = New System.Drawing.Size(142, 20)
        Me.txt_name.TabIndex = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lst_measurements)
        Me.GroupBox1.Controls.Add(Me.btn_use_global_alarms)
        Me.GroupBox1.Controls.Add(Me.txt_alarm_max)
        Me.GroupBox1.Controls.Add(Me.txt_alarm_min)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.txt_name)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(135, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(238, 234)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Analyzer Properties"
        '
        'lst_measurements
        '
        Me.lst_measurements.FormattingEnabled = True
        Me.lst_measurements.Location = New System.Drawing.Point(92, 68)
        Me.lst_measurements.Name = "lst_measurements"
        Me.lst_measurements.Size = New System.Drawing.Size(140, 154)
        Me.lst_measurements.TabIndex = 16
        '
        'btn_use_global_alarms
        '
        Me.btn_use_global_alarms.Location = New System.Drawing.Point(9, 150)
        Me.btn_use_global_alarms.Name = "btn_use_global_alarms"
        Me.btn_use_global_alarms.Size = New System.Drawing.Size(75, 40)
        Me.btn_use_global_alarms.TabIndex = 12
        Me.btn_use_global_alarms.Text = "Use Global Alarms"
        Me.btn_use_global_alarms.UseVisualStyleBackColor = True
        '
        'txt_alarm_max
        '
        Me.txt_alarm_max.Location = New System.Drawing.Point(9, 124)
        Me.txt_alarm_max.Name = "txt_alarm_max"
        Me.txt_alarm_max.Size = New System.Drawing.Size(75, 20)
        Me.txt_alarm_max.TabIndex = 15
        '
        'txt_alarm_min
        '
        Me.txt_alarm_min.Location = New System.Drawing.Point(9, 85)
        Me.txt_alarm_min.Name = "txt_alarm_min"
        Me.txt_alarm_min.Size = New System.Drawing.Size(75, 20)
        Me.txt_alarm_min.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 108)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Alarm Maximum"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Alarm Minimum"
        '
        'edit_analyzer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 284)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lst_devices)
        Me.Controls.Add(Me.editButton)
        Me.Controls.Add(Me.mycancelButton)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(400, 320)
        Me.Name = "edit_analyzer"
        Me.Text = "Edit Analyzer"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents mycancelButton As Button
    Friend WithEvents editButton As Button
    Friend WithEvents lst_devices As ListBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txt_name As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txt_alarm_max As TextBox
    Friend WithEvents txt_alarm_min As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents btn_use_global_alarms As Button
    Friend WithEvents lst_measurements As CheckedListBox
End Class
