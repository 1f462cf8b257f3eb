<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class config_app
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' Components are only released on an explicit Dispose call, not when called from a
            ' finalizer.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(config_app))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblFullscaleMin = New System.Windows.Forms.Label()
        Me.txtMinimum = New System.Windows.Forms.TextBox()
        Me.lbl_status = New System.Windows.Forms.Label()
        Me.cmb_disp_unit = New System.Windows.Forms.ComboBox()
        Me.sig_figs_list = New System.Windows.Forms.ComboBox()
        Me.txtfullscale = New System.Windows.Forms.TextBox()
        Me.lblfullscale = New System.Windows.Forms.Label()
        Me.alarm_max_text = New System.Windows.Forms.TextBox()
        Me.alarm_min_text = New System.Windows.Forms.TextBox()
        Me.lbldisp_units = New System.Windows.Forms.Label()
        Me.lblsig_figs = New System.Windows.Forms.Label()
        Me.lblalarm_max = New System.Windows.Forms.Label()
        Me.lblalarm_min = New System.Windows.Forms.Label()
        Me.lblhelptxt = New System.Windows.Forms.Label()
        Me.lblpreview = New System.Windows.Forms.Label()
        Me.lbl_color = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.phone = New System.Windows.Forms.TextBox()
        Me.addr3 = New System.Windows.Forms.TextBox()
        Me.addr2 = New System.Windows.Forms.TextBox()
        Me.owner_name = New System.Windows.Forms.TextBox()
        Me.addr1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_time_period = New System.Windows.Forms.TextBox()
        Me.chk_statistics = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_update_speed = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_record_speed = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbl_update_speed_status = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.mycancelButton = New System.Windows.Forms.Button()
        Me.editButton = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(360, 286)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblFullscaleMin)
        Me.TabPage1.Controls.Add(Me.txtMinimum)
        Me.TabPage1.Controls.Add(Me.lbl_status)
        Me.TabPage1.Controls.Add(Me.cmb_disp_unit)
        Me.TabPage1.Controls.Add(Me.sig_figs_list)
        Me.TabPage1.Controls.Add(Me.txtfullscale)
        Me.TabPage1.Controls.Add(Me.lblfullscale)
        Me.TabPage1.Controls.Add(Me.alarm_max_text)
        Me.TabPage1.Controls.Add(Me.alarm_min_text)
        Me.TabPage1.Controls.Add(Me.lbldisp_units)
        Me.TabPage1.Controls.Add(Me.lblsig_figs)
        Me.TabPage1.Controls.Add(Me.lblalarm_max)
        Me.TabPage1.Controls.Add(Me.lblalarm_min)
        Me.TabPage1.Controls.Add(Me.lblhelptxt)
        Me.TabPage1.Controls.Add(Me.lblpreview)
        Me.TabPage1.Controls.Add(Me.lbl_color)
        Me.TabPage1.Controls.Add(Me.ListBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(352, 260)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Measurements"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblFullscaleMin
        '
        Me.lblFullscaleMin.Enabled = False
        Me.lblFullscaleMin.Location = New System.Drawing.Point(130, 188)
        Me.lblFullscaleMin.Name = "lblFullscaleMin"
        Me.lblFullscaleMin.Size = New System.Drawing.Size(108, 20)
        Me.lblFullscaleMin.TabIndex = 16
        Me.lblFullscaleMin.Text = "Default Fullscale Min"
        '
        'txtMinimum
        '
        Me.txtMinimum.Enabled = False
        Me.txtMinimum.Location = New System.Drawing.Point(244, 188)
        Me.txtMinimum.Name = "txtMinimum"
        Me.txtMinimum.Size = New System.Drawing.Size(101, 20)
        Me.txtMinimum.TabIndex = 15
        '
        'lbl_status
        '
        Me.lbl_status.Enabled = False
        Me.lbl_status.Location = New System.Drawing.Point(-3, 237)
        Me.lbl_status.Name = "lbl_status"
        Me.lbl_status.Size = New System.Drawing.Size(196, 20)
        Me.lbl_status.TabIndex = 14
        '
        'cmb_disp_unit
        '
        Me.cmb_disp_unit.Enabled = False
        Me.cmb_disp_unit.FormattingEnabled = True
        Me.cmb_disp_unit.Location = New System.Drawing.Point(244, 158)
        Me.cmb_disp_unit.Name = "cmb_disp_unit"
        Me.cmb_disp_unit.Size = New System.Drawing.Size(101, 21)
        Me.cmb_disp_unit.TabIndex = 12
        '
        'sig_figs_list
        '
        Me.sig_figs_list.Enabled = False
        Me.sig_figs_list.FormattingEnabled = True
        Me.sig_figs_list.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
        Me.sig_figs_list.Location = New System.Drawing.Point(244, 131)
        Me.sig_figs_list.Name = "sig_figs_list"
        Me.sig_figs_list.Size = New System.Drawing.Size(101, 21)
        Me.sig_figs_list.TabIndex = 11
        '
        'txtfullscale
        '
        Me.txtfullscale.Enabled = False
        Me.txtfullscale.Location = New System.Drawing.Point(244, 218)
        Me.txtfullscale.Name = "txtfullscale"
        Me.txtfullscale.Size = New System.Drawing.Size(101, 20)
        Me.txtfullscale.TabIndex = 13
        '
        'lblfullscale
        '
        Me.lblfullscale.Enabled = False
        Me.lblfullscale.Location = New System.Drawing.Point(130, 217)
        Me.lblfullscale.Name = "lblfullscale"
        Me.lblfullscale.Size = New System.Drawing.Size(108, 20)
        Me.lblfullscale.TabIndex = 13
        Me.lblfullscale.Text = "Default Fullscale Max"
        '
        'alarm_max_text
        '
        Me.alarm_max_text.Enabled = False
        Me.alarm_max_text.Location = New System.Drawing.Point(244, 107)
        Me.alarm_max_text.Name = "alarm_max_text"
        Me.alarm_max_text.Size = New System.Drawing.Size(101, 20)
        Me.alarm_max_text.TabIndex = 10
        '
        'alarm_min_text
        '
        Me.alarm_min_text.Enabled = False
        Me.alarm_min_text.Location = New System.Drawing.Point(244, 81)
        Me.alarm_min_text.Name = "alarm_min_text"
        Me.alarm_min_text.Size = New System.Drawing.Size(101, 20)
        Me.alarm_min_text.TabIndex = 9
        '
        'lbldisp_units
        '
        Me.lbldisp_units.Enabled = False
        Me.lbldisp_units.Location = New System.Drawing.Point(130, 161)
        Me.lbldisp_units.Name = "lbldisp_units"
        Me.lbldisp_units.Size = New System.Drawing.Size(108, 20)
        Me.lbldisp_units.TabIndex = 8
        Me.lbldisp_units.Text = "Display Units"
        '
        'lblsig_figs
        '
        Me.lblsig_figs.Enabled = False
        Me.lblsig_figs.Location = New System.Drawing.Point(130, 136)
        Me.lblsig_figs.Name = "lblsig_figs"
        Me.lblsig_figs.Size = New System.Drawing.Size(108, 20)
        Me.lblsig_figs.TabIndex = 7
        Me.lblsig_figs.Text = "Significant Figures"
        '
        'lblalarm_max
        '
        Me.lblalarm_max.Enabled = False
        Me.lblalarm_max.Location = New System.Drawing.Point(130, 110)
        Me.lblalarm_max.Name = "lblalarm_max"
        Me.lblalarm_max.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblalarm_max.Size = New System.Drawing.Size(108, 20)
        Me.lblalarm_max.TabIndex = 6
        Me.lblalarm_max.Text = "Alarm Maximum"
        '
        'lblalarm_min
        '
        Me.lblalarm_min.Enabled = False
        Me.lblalarm_min.Location = New System.Drawing.Point(130, 84)
        Me.lblalarm_min.Name = "lblalarm_min"
        Me.lblalarm_min.Size = New System.Drawing.Size(108, 20)
        Me.lblalarm_min.TabIndex = 5
        Me.lblalarm_min.Text = "Alarm Minimum"
        '
        'lblhelptxt
        '
        Me.lblhelptxt.Enabled = False
        Me.lblhelptxt.Location = New System.Drawing.Point(133, 52)
        Me.lblhelptxt.Name = "lblhelptxt"
        Me.lblhelptxt.Size = New System.Drawing.Size(214, 26)
        Me.lblhelptxt.TabIndex = 4
        Me.lblhelptxt.Text = "(click color box to change color)"
        Me.lblhelptxt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblpreview
        '
        Me.lblpreview.Enabled = False
        Me.lblpreview.Location = New System.Drawing.Point(133, 6)
        Me.lblpreview.Name = "lblpreview"
        Me.lblpreview.Size = New System.Drawing.Size(214, 23)
        Me.lblpreview.TabIndex = 3
        Me.lblpreview.Text = "Preview Color"
        Me.lblpreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_color
        '
        Me.lbl_color.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_color.Enabled = False
        Me.lbl_color.Location = New System.Drawing.Point(133, 29)
        Me.lbl_color.Name = "lbl_color"
        Me.lbl_color.Size = New System.Drawing.Size(213, 23)
        Me.lbl_color.TabIndex = 1
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(6, 6)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(121, 212)
        Me.ListBox1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.phone)
        Me.TabPage2.Controls.Add(Me.addr3)
        Me.TabPage2.Controls.Add(Me.addr2)
        Me.TabPage2.Controls.Add(Me.owner_name)
        Me.TabPage2.Controls.Add(Me.addr1)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(352, 260)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Owner Information"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'phone
        '
        Me.phone.Location = New System.Drawing.Point(57, 116)
        Me.phone.Name = "phone"
        Me.phone.Size = New System.Drawing.Size(289, 20)
        Me.phone.TabIndex = 5
        '
        'addr3
        '
        Me.addr3.Location = New System.Drawing.Point(57, 89)
        Me.addr3.Name = "addr3"
        Me.addr3.Size = New System.Drawing.Size(289, 20)
        Me.addr3.TabIndex = 4
        '
        'addr2
        '
        Me.addr2.Location = New System.Drawing.Point(57, 63)
        Me.addr2.Name = "addr2"
        Me.addr2.Size = New System.Drawing.Size(289, 20)
        Me.addr2.TabIndex = 3
        '
        'owner_name
        '
        Me.owner_name.Location = New System.Drawing.Point(57, 13)
        Me.owner_name.Name = "owner_name"
        Me.owner_name.Size = New System.Drawing.Size(289, 20)
        Me.owner_name.TabIndex = 1
        '
        'addr1
        '
        Me.addr1.Location = New System.Drawing.Point(57, 37)
        Me.addr1.Name = "addr1"
        Me.addr1.Size = New System.Drawing.Size(289, 20)
        Me.addr1.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Phone"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Address"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.CheckedListBox1)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(352, 260)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Printing"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.CheckOnClick = True
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(6, 6)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(121, 199)
        Me.CheckedListBox1.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(133, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(216, 37)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "(Measurements that are checked will appear when printing.)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.PictureBox1)
        Me.TabPage4.Controls.Add(Me.Label5)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(352, 260)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Company Logo"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(3, 47)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(346, 162)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(346, 34)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Logo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Drag and drop your company logo he" & _
    "re to appear on printouts.)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox3)
        Me.TabPage5.Controls.Add(Me.GroupBox2)
        Me.TabPage5.Controls.Add(Me.GroupBox1)
        Me.TabPage5.Controls.Add(Me.lbl_update_speed_status)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(352, 260)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Global Analyzer"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.txt_time_period)
        Me.GroupBox3.Controls.Add(Me.chk_statistics)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 113)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(345, 73)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Time Based Statistics"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(126, 19)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 13)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "second(s)"
        '
        'txt_time_period
        '
        Me.txt_time_period.Location = New System.Drawing.Point(82, 16)
        Me.txt_time_period.Name = "txt_time_period"
        Me.txt_time_period.Size = New System.Drawing.Size(38, 20)
        Me.txt_time_period.TabIndex = 8
        '
        'chk_statistics
        '
        Me.chk_statistics.AutoSize = True
        Me.chk_statistics.Location = New System.Drawing.Point(11, 42)
        Me.chk_statistics.Name = "chk_statistics"
        Me.chk_statistics.Size = New System.Drawing.Size(104, 17)
        Me.chk_statistics.TabIndex = 10
        Me.chk_statistics.Text = "Enable Statistics"
        Me.chk_statistics.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(8, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 13)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "Time Period"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txt_update_speed)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(346, 45)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Measuring"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Analyzer Update Speed"
        '
        'txt_update_speed
        '
        Me.txt_update_speed.Location = New System.Drawing.Point(131, 13)
        Me.txt_update_speed.Name = "txt_update_speed"
        Me.txt_update_speed.Size = New System.Drawing.Size(38, 20)
        Me.txt_update_speed.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(175, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "second(s)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txt_record_speed)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 57)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(346, 50)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Recording"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(132, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "second(s)"
        '
        'txt_record_speed
        '
        Me.txt_record_speed.Location = New System.Drawing.Point(88, 13)
        Me.txt_record_speed.Name = "txt_record_speed"
        Me.txt_record_speed.Size = New System.Drawing.Size(38, 20)
        Me.txt_record_speed.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 13)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Sample Speed"
        '
        'lbl_update_speed_status
        '
        Me.lbl_update_speed_status.AutoSize = True
        Me.lbl_update_speed_status.Location = New System.Drawing.Point(230, 16)
        Me.lbl_update_speed_status.Name = "lbl_update_speed_status"
        Me.lbl_update_speed_status.Size = New System.Drawing.Size(0, 13)
        Me.lbl_update_speed_status.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(127, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "second(s)"
        '
        'mycancelButton
        '
        Me.mycancelButton.Location = New System.Drawing.Point(293, 304)
        Me.mycancelButton.Name = "mycancelButton"
        Me.mycancelButton.Size = New System.Drawing.Size(75, 23)
        Me.mycancelButton.TabIndex = 15
        Me.mycancelButton.Text = "Cancel"
        Me.mycancelButton.UseVisualStyleBackColor = True
        '
        'editButton
        '
        Me.editButton.Location = New System.Drawing.Point(214, 304)
        Me.editButton.Name = "editButton"
        Me.editButton.Size = New System.Drawing.Size(75, 23)
        Me.editButton.TabIndex = 14
        Me.editButton.Text = "Accept"
        Me.editButton.UseVisualStyleBackColor = True
        '
        'config_app
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(392, 366)
        Me.Controls.Add(Me.mycancelButton)
        Me.Controls.Add(Me.editButton)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(400, 400)
        Me.MinimumSize = New System.Drawing.Size(400, 400)
        Me.Name = "config_app"
        Me.Text = "Configuration"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' The Handles clauses in config_app.vb bind to these WithEvents fields, so renaming a control
    ''' here means updating those clauses too.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents addr1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents phone As System.Windows.Forms.TextBox
    Friend WithEvents addr3 As System.Windows.Forms.TextBox
    Friend WithEvents addr2 As System.Windows.Forms.TextBox
    Friend WithEvents owner_name As System.Windows.Forms.TextBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' Its SelectedIndex is also the index into every per-measurement list of the form.
    ''' </summary>
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents lbl_color As System.Windows.Forms.Label
    Friend WithEvents lblpreview As System.Windows.Forms.Label
    Friend WithEvents lblhelptxt As System.Windows.Forms.Label
    Friend WithEvents lbldisp_units As System.Windows.Forms.Label
    Friend WithEvents lblsig_figs As System.Windows.Forms.Label
    Friend WithEvents lblalarm_max As System.Windows.Forms.Label
    Friend WithEvents lblalarm_min As System.Windows.Forms.Label
    Friend WithEvents alarm_min_text As System.Windows.Forms.TextBox
    Friend WithEvents alarm_max_text As System.Windows.Forms.TextBox
    Friend WithEvents txtfullscale As System.Windows.Forms.TextBox
    Friend WithEvents lblfullscale As System.Windows.Forms.Label
    Friend WithEvents mycancelButton As System.Windows.Forms.Button
    Friend WithEvents editButton As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Items are added in g_measure_list order, and their check state is read back by position.
    ''' </summary>
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' Holds the strings "0" to "4"; the stored precision is selected by matching its text.
    ''' </summary>
    Friend WithEvents sig_figs_list As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_disp_unit As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_update_speed As System.Windows.Forms.TextBox
    Friend WithEvents lbl_update_speed_status As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_record_speed As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The alarm checks and the time period check both write to this label, so either one can
    ''' overwrite or clear the other's message.
    ''' </summary>
    Friend WithEvents lbl_status As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt_time_period As System.Windows.Forms.TextBox
    Friend WithEvents chk_statistics As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblFullscaleMin As System.Windows.Forms.Label
    Friend WithEvents txtMinimum As System.Windows.Forms.TextBox
End Class
