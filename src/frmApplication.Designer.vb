<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmApplication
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
        Me.components = New System.ComponentModel.Container()
        Me.btnStartInfraView = New System.Windows.Forms.Button()
        Me.btnGetData = New System.Windows.Forms.Button()
        Me.txtHC = New System.Windows.Forms.TextBox()
        Me.txtCO = New System.Windows.Forms.TextBox()
        Me.txtCO2 = New System.Windows.Forms.TextBox()
        Me.txtO2 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.btnStartMeasure = New System.Windows.Forms.Button()
        Me.InfraTabs = New System.Windows.Forms.TabControl()
        Me.tabMain = New System.Windows.Forms.TabPage()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnReTest = New System.Windows.Forms.Button()
        Me.btnAddCust = New System.Windows.Forms.Button()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.tabInitial = New System.Windows.Forms.TabPage()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDate = New System.Windows.Forms.TextBox()
        Me.txtIdleRPM = New System.Windows.Forms.TextBox()
        Me.txtRPM = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblIdleResult = New System.Windows.Forms.Label()
        Me.lbl2500Result = New System.Windows.Forms.Label()
        Me.lblTimer = New System.Windows.Forms.Label()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.txtIdleCO2 = New System.Windows.Forms.TextBox()
        Me.grpRetest = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtIdleCO2re = New System.Windows.Forms.TextBox()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCO2re = New System.Windows.Forms.TextBox()
        Me.txtHCre = New System.Windows.Forms.TextBox()
        Me.txtO2re = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.txtCOre = New System.Windows.Forms.TextBox()
        Me.txtIdleHCre = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.txtIdleCOre = New System.Windows.Forms.TextBox()
        Me.txtIdleO2re = New System.Windows.Forms.TextBox()
        Me.cmbFuel = New System.Windows.Forms.ComboBox()
        Me.cmbVehType = New System.Windows.Forms.ComboBox()
        Me.cmbInspType = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.txtIdleHC = New System.Windows.Forms.TextBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.txtIdleCO = New System.Windows.Forms.TextBox()
        Me.txtIdleO2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtOdometer = New System.Windows.Forms.TextBox()
        Me.txtCylinder = New System.Windows.Forms.TextBox()
        Me.txtEngSize = New System.Windows.Forms.TextBox()
        Me.txtLicense = New System.Windows.Forms.TextBox()
        Me.txtModel = New System.Windows.Forms.TextBox()
        Me.txtModelYear = New System.Windows.Forms.TextBox()
        Me.txtInspName = New System.Windows.Forms.TextBox()
        Me.txtLocation = New System.Windows.Forms.TextBox()
        Me.btnAddRecord = New System.Windows.Forms.Button()
        Me.txtMake = New System.Windows.Forms.TextBox()
        Me.txtOwner = New System.Windows.Forms.TextBox()
        Me.txtInspCnt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.InfraTabs.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.tabInitial.SuspendLayout()
        Me.grpRetest.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnStartInfraView
        '
        Me.btnStartInfraView.Location = New System.Drawing.Point(223, 274)
        Me.btnStartInfraView.Name = "btnStartInfraView"
        Me.btnStartInfraView.Size = New System.Drawing.Size(153, 38)
        Me.btnStartInfraView.TabIndex = 0
        Me.btnStartInfraView.Text = "InfraView"
        Me.btnStartInfraView.UseVisualStyleBackColor = True
        '
        'btnGetData
        '
        Me.btnGetData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetData.ForeColor = System.Drawing.Color.Green
        Me.btnGetData.Location = New System.Drawing.Point(507, 532)
        Me.btnGetData.Name = "btnGetData"
        Me.btnGetData.Size = New System.Drawing.Size(100, 22)
        Me.btnGetData.TabIndex = 31
        Me.btnGetData.Text = "Get  Data"
        Me.btnGetData.UseVisualStyleBackColor = True
        Me.btnGetData.Visible = False
        '
        'txtHC
        '
        Me.txtHC.Location = New System.Drawing.Point(69, 199)
        Me.txtHC.Name = "txtHC"
        Me.txtHC.ReadOnly = True
        Me.txtHC.Size = New System.Drawing.Size(84, 20)
        Me.txtHC.TabIndex = 16
        Me.txtHC.TabStop = False
        '
        'txtCO
        '
        Me.txtCO.Location = New System.Drawing.Point(69, 227)
        Me.txtCO.Name = "txtCO"
        Me.txtCO.ReadOnly = True
        Me.txtCO.Size = New System.Drawing.Size(84, 20)
        Me.txtCO.TabIndex = 17
        Me.txtCO.TabStop = False
        '
        'txtCO2
        '
        Me.txtCO2.Location = New System.Drawing.Point(69, 255)
        Me.txtCO2.Name = "txtCO2"
        Me.txtCO2.ReadOnly = True
        Me.txtCO2.Size = New System.Drawing.Size(84, 20)
        Me.txtCO2.TabIndex = 18
        Me.txtCO2.TabStop = False
        '
        'txtO2
        '
        Me.txtO2.Location = New System.Drawing.Point(69, 283)
        Me.txtO2.Name = "txtO2"
        Me.txtO2.ReadOnly = True
        Me.txtO2.Size = New System.Drawing.Size(84, 20)
        Me.txtO2.TabIndex = 19
        Me.txtO2.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(18, 199)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 22)
        Me.Button1.TabIndex = 9
        Me.Button1.TabStop = False
        Me.Button1.Text = "HC"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(18, 227)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(45, 22)
        Me.Button2.TabIndex = 10
        Me.Button2.TabStop = False
        Me.Button2.Text = "CO"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(18, 255)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(45, 22)
        Me.Button3.TabIndex = 11
        Me.Button3.TabStop = False
        Me.Button3.Text = "CO2"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(18, 281)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(45, 22)
        Me.Button4.TabIndex = 12
        Me.Button4.TabStop = False
        Me.Button4.Text = "O2"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'btnStartMeasure
        '
        Me.btnStartMeasure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartMeasure.ForeColor = System.Drawing.Color.Green
        Me.btnStartMeasure.Location = New System.Drawing.Point(367, 504)
        Me.btnStartMeasure.Name = "btnStartMeasure"
        Me.btnStartMeasure.Size = New System.Drawing.Size(100, 23)
        Me.btnStartMeasure.TabIndex = 16
        Me.btnStartMeasure.Text = "Start Test"
        Me.btnStartMeasure.UseVisualStyleBackColor = True
        '
        'InfraTabs
        '
        Me.InfraTabs.Controls.Add(Me.tabMain)
        Me.InfraTabs.Controls.Add(Me.tabInitial)
        Me.InfraTabs.Dock = System.Windows.Forms.DockStyle.Right
        Me.InfraTabs.Location = New System.Drawing.Point(47, 0)
        Me.InfraTabs.Name = "InfraTabs"
        Me.InfraTabs.SelectedIndex = 0
        Me.InfraTabs.Size = New System.Drawing.Size(704, 631)
        Me.InfraTabs.TabIndex = 14
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.TextBox4)
        Me.tabMain.Controls.Add(Me.TextBox2)
        Me.tabMain.Controls.Add(Me.TextBox3)
        Me.tabMain.Controls.Add(Me.Label21)
        Me.tabMain.Controls.Add(Me.Label14)
        Me.tabMain.Controls.Add(Me.Label13)
        Me.tabMain.Controls.Add(Me.Label16)
        Me.tabMain.Controls.Add(Me.Label15)
        Me.tabMain.Controls.Add(Me.btnReTest)
        Me.tabMain.Controls.Add(Me.btnAddCust)
        Me.tabMain.Controls.Add(Me.btnStartInfraView)
        Me.tabMain.Controls.Add(Me.ShapeContainer1)
        Me.tabMain.Location = New System.Drawing.Point(4, 22)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMain.Size = New System.Drawing.Size(696, 605)
        Me.tabMain.TabIndex = 0
        Me.tabMain.Text = "Main"
        Me.tabMain.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.ForeColor = System.Drawing.Color.Blue
        Me.TextBox4.Location = New System.Drawing.Point(43, 21)
        Me.TextBox4.MinimumSize = New System.Drawing.Size(500, 35)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(598, 13)
        Me.TextBox4.TabIndex = 73
        Me.TextBox4.Text = "Clean Roads Initiative (ZALTATO) & Metro Green Agency (NORRINIA)"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(8, 125)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(680, 25)
        Me.TextBox2.TabIndex = 71
        Me.TextBox2.Text = "Roadside Vehicle Inspection and Repair Outreach Report"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(68, 52)
        Me.TextBox3.MinimumSize = New System.Drawing.Size(500, 35)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(550, 25)
        Me.TextBox3.TabIndex = 72
        Me.TextBox3.Text = "Project Vehicle Emissions Reduction in Addis Ababa"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(243, 424)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(161, 20)
        Me.Label21.TabIndex = 48
        Me.Label21.Text = "Addis Ababa's air."""
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(11, 394)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(585, 20)
        Me.Label14.TabIndex = 47
        Me.Label14.Text = """Keep your vehicle tuned and repaired!  Working together, we can clean "
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(203, 348)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(244, 24)
        Me.Label13.TabIndex = 46
        Me.Label13.Text = "ZALTATO and NORRINIA say,"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(112, 527)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(321, 20)
        Me.Label16.TabIndex = 45
        Me.Label16.Text = "at 0900000000 or outreach@cleanroads.example"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(72, 489)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(478, 20)
        Me.Label15.TabIndex = 44
        Me.Label15.Text = "For further questions, please contact Engineer Jane Doe"
        '
        'btnReTest
        '
        Me.btnReTest.Location = New System.Drawing.Point(376, 230)
        Me.btnReTest.Name = "btnReTest"
        Me.btnReTest.Size = New System.Drawing.Size(148, 23)
        Me.btnReTest.TabIndex = 15
        Me.btnReTest.Text = "Re-test Customer"
        Me.btnReTest.UseVisualStyleBackColor = True
        '
        'btnAddCust
        '
        Me.btnAddCust.Location = New System.Drawing.Point(68, 230)
        Me.btnAddCust.Name = "btnAddCust"
        Me.btnAddCust.Size = New System.Drawing.Size(148, 23)
        Me.btnAddCust.TabIndex = 14
        Me.btnAddCust.Text = "New Customer"
        Me.btnAddCust.UseVisualStyleBackColor = True
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(3, 3)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(690, 599)
        Me.ShapeContainer1.TabIndex = 74
        Me.ShapeContainer1.TabStop = False
        '
        'RectangleShape1
        '
        Me.RectangleShape1.Location = New System.Drawing.Point(27, 7)
        Me.RectangleShape1.Name = "RectangleShape1"
        Me.RectangleShape1.Size = New System.Drawing.Size(619, 88)
        '
        'tabInitial
        '
        Me.tabInitial.Controls.Add(Me.Label7)
        Me.tabInitial.Controls.Add(Me.txtDate)
        Me.tabInitial.Controls.Add(Me.txtIdleRPM)
        Me.tabInitial.Controls.Add(Me.txtRPM)
        Me.tabInitial.Controls.Add(Me.Label6)
        Me.tabInitial.Controls.Add(Me.lblIdleResult)
        Me.tabInitial.Controls.Add(Me.lbl2500Result)
        Me.tabInitial.Controls.Add(Me.lblTimer)
        Me.tabInitial.Controls.Add(Me.btnPrint)
        Me.tabInitial.Controls.Add(Me.lblMessage)
        Me.tabInitial.Controls.Add(Me.Button5)
        Me.tabInitial.Controls.Add(Me.txtIdleCO2)
        Me.tabInitial.Controls.Add(Me.grpRetest)
        Me.tabInitial.Controls.Add(Me.cmbFuel)
        Me.tabInitial.Controls.Add(Me.cmbVehType)
        Me.tabInitial.Controls.Add(Me.cmbInspType)
        Me.tabInitial.Controls.Add(Me.Label4)
        Me.tabInitial.Controls.Add(Me.Button10)
        Me.tabInitial.Controls.Add(Me.Button11)
        Me.tabInitial.Controls.Add(Me.txtIdleHC)
        Me.tabInitial.Controls.Add(Me.Button12)
        Me.tabInitial.Controls.Add(Me.txtIdleCO)
        Me.tabInitial.Controls.Add(Me.txtIdleO2)
        Me.tabInitial.Controls.Add(Me.Label2)
        Me.tabInitial.Controls.Add(Me.txtOdometer)
        Me.tabInitial.Controls.Add(Me.Button4)
        Me.tabInitial.Controls.Add(Me.btnStartMeasure)
        Me.tabInitial.Controls.Add(Me.Button3)
        Me.tabInitial.Controls.Add(Me.btnGetData)
        Me.tabInitial.Controls.Add(Me.txtCO)
        Me.tabInitial.Controls.Add(Me.Button2)
        Me.tabInitial.Controls.Add(Me.txtCylinder)
        Me.tabInitial.Controls.Add(Me.txtCO2)
        Me.tabInitial.Controls.Add(Me.Button1)
        Me.tabInitial.Controls.Add(Me.txtEngSize)
        Me.tabInitial.Controls.Add(Me.txtO2)
        Me.tabInitial.Controls.Add(Me.txtLicense)
        Me.tabInitial.Controls.Add(Me.txtHC)
        Me.tabInitial.Controls.Add(Me.txtModel)
        Me.tabInitial.Controls.Add(Me.txtModelYear)
        Me.tabInitial.Controls.Add(Me.txtInspName)
        Me.tabInitial.Controls.Add(Me.txtLocation)
        Me.tabInitial.Controls.Add(Me.btnAddRecord)
        Me.tabInitial.Controls.Add(Me.txtMake)
        Me.tabInitial.Controls.Add(Me.txtOwner)
        Me.tabInitial.Controls.Add(Me.txtInspCnt)
        Me.tabInitial.Controls.Add(Me.Label1)
        Me.tabInitial.Location = New System.Drawing.Point(4, 22)
        Me.tabInitial.Name = "tabInitial"
        Me.tabInitial.Padding = New System.Windows.Forms.Padding(3)
        Me.tabInitial.Size = New System.Drawing.Size(696, 605)
        Me.tabInitial.TabIndex = 1
        Me.tabInitial.Text = "Customer"
        Me.tabInitial.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(15, 176)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 20)
        Me.Label7.TabIndex = 53
        Me.Label7.Text = "2500  RPM"
        '
        'txtDate
        '
        Me.txtDate.BackColor = System.Drawing.Color.White
        Me.txtDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDate.Location = New System.Drawing.Point(19, 14)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.ReadOnly = True
        Me.txtDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDate.Size = New System.Drawing.Size(176, 20)
        Me.txtDate.TabIndex = 2
        Me.txtDate.TabStop = False
        Me.txtDate.Text = "Date"
        '
        'txtIdleRPM
        '
        Me.txtIdleRPM.Location = New System.Drawing.Point(484, 579)
        Me.txtIdleRPM.Name = "txtIdleRPM"
        Me.txtIdleRPM.ReadOnly = True
        Me.txtIdleRPM.Size = New System.Drawing.Size(84, 20)
        Me.txtIdleRPM.TabIndex = 52
        Me.txtIdleRPM.TabStop = False
        Me.txtIdleRPM.Visible = False
        '
        'txtRPM
        '
        Me.txtRPM.Location = New System.Drawing.Point(383, 579)
        Me.txtRPM.Name = "txtRPM"
        Me.txtRPM.ReadOnly = True
        Me.txtRPM.Size = New System.Drawing.Size(84, 20)
        Me.txtRPM.TabIndex = 51
        Me.txtRPM.TabStop = False
        Me.txtRPM.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 544)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 13)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "Time Remaining:"
        Me.Label6.Visible = False
        '
        'lblIdleResult
        '
        Me.lblIdleResult.AutoSize = True
        Me.lblIdleResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIdleResult.ForeColor = System.Drawing.Color.Blue
        Me.lblIdleResult.Location = New System.Drawing.Point(221, 370)
        Me.lblIdleResult.Name = "lblIdleResult"
        Me.lblIdleResult.Size = New System.Drawing.Size(0, 20)
        Me.lblIdleResult.TabIndex = 49
        '
        'lbl2500Result
        '
        Me.lbl2500Result.AutoSize = True
        Me.lbl2500Result.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2500Result.ForeColor = System.Drawing.Color.Blue
        Me.lbl2500Result.Location = New System.Drawing.Point(219, 238)
        Me.lbl2500Result.Name = "lbl2500Result"
        Me.lbl2500Result.Size = New System.Drawing.Size(0, 20)
        Me.lbl2500Result.TabIndex = 48
        '
        'lblTimer
        '
        Me.lblTimer.AutoSize = True
        Me.lblTimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimer.Location = New System.Drawing.Point(105, 542)
        Me.lblTimer.Name = "lblTimer"
        Me.lblTimer.Size = New System.Drawing.Size(0, 16)
        Me.lblTimer.TabIndex = 47
        '
        'btnPrint
        '
        Me.btnPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.ForeColor = System.Drawing.Color.Green
        Me.btnPrint.Location = New System.Drawing.Point(507, 505)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(100, 22)
        Me.btnPrint.TabIndex = 45
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.DarkRed
        Me.lblMessage.Location = New System.Drawing.Point(16, 471)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(316, 57)
        Me.lblMessage.TabIndex = 44
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(18, 401)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(45, 22)
        Me.Button5.TabIndex = 42
        Me.Button5.TabStop = False
        Me.Button5.Text = "CO2"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'txtIdleCO2
        '
        Me.txtIdleCO2.Location = New System.Drawing.Point(69, 401)
        Me.txtIdleCO2.Name = "txtIdleCO2"
        Me.txtIdleCO2.ReadOnly = True
        Me.txtIdleCO2.Size = New System.Drawing.Size(84, 20)
        Me.txtIdleCO2.TabIndex = 43
        Me.txtIdleCO2.TabStop = False
        '
        'grpRetest
        '
        Me.grpRetest.Controls.Add(Me.Label8)
        Me.grpRetest.Controls.Add(Me.txtIdleCO2re)
        Me.grpRetest.Controls.Add(Me.Button16)
        Me.grpRetest.Controls.Add(Me.Label3)
        Me.grpRetest.Controls.Add(Me.txtCO2re)
        Me.grpRetest.Controls.Add(Me.txtHCre)
        Me.grpRetest.Controls.Add(Me.txtO2re)
        Me.grpRetest.Controls.Add(Me.Label5)
        Me.grpRetest.Controls.Add(Me.Button9)
        Me.grpRetest.Controls.Add(Me.Button13)
        Me.grpRetest.Controls.Add(Me.Button8)
        Me.grpRetest.Controls.Add(Me.Button14)
        Me.grpRetest.Controls.Add(Me.txtCOre)
        Me.grpRetest.Controls.Add(Me.txtIdleHCre)
        Me.grpRetest.Controls.Add(Me.Button7)
        Me.grpRetest.Controls.Add(Me.Button15)
        Me.grpRetest.Controls.Add(Me.Button6)
        Me.grpRetest.Controls.Add(Me.txtIdleCOre)
        Me.grpRetest.Controls.Add(Me.txtIdleO2re)
        Me.grpRetest.Location = New System.Drawing.Point(338, 133)
        Me.grpRetest.Name = "grpRetest"
        Me.grpRetest.Size = New System.Drawing.Size(309, 366)
        Me.grpRetest.TabIndex = 41
        Me.grpRetest.TabStop = False
        Me.grpRetest.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(66, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 20)
        Me.Label8.TabIndex = 54
        Me.Label8.Text = "2500  RPM"
        '
        'txtIdleCO2re
        '
        Me.txtIdleCO2re.Location = New System.Drawing.Point(118, 272)
        Me.txtIdleCO2re.Name = "txtIdleCO2re"
        Me.txtIdleCO2re.ReadOnly = True
        Me.txtIdleCO2re.Size = New System.Drawing.Size(84, 20)
        Me.txtIdleCO2re.TabIndex = 42
        Me.txtIdleCO2re.TabStop = False
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(67, 272)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(45, 22)
        Me.Button16.TabIndex = 41
        Me.Button16.TabStop = False
        Me.Button16.Text = "CO2"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(63, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(139, 20)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Re-Test Results"
        '
        'txtCO2re
        '
        Me.txtCO2re.Location = New System.Drawing.Point(115, 122)
        Me.txtCO2re.Name = "txtCO2re"
        Me.txtCO2re.ReadOnly = True
        Me.txtCO2re.Size = New System.Drawing.Size(84, 20)
        Me.txtCO2re.TabIndex = 25
        Me.txtCO2re.TabStop = False
        '
        'txtHCre
        '
        Me.txtHCre.Location = New System.Drawing.Point(115, 68)
        Me.txtHCre.Name = "txtHCre"
        Me.txtHCre.ReadOnly = True
        Me.txtHCre.Size = New System.Drawing.Size(84, 20)
        Me.txtHCre.TabIndex = 23
        Me.txtHCre.TabStop = False
        '
        'txtO2re
        '
        Me.txtO2re.Location = New System.Drawing.Point(115, 152)
        Me.txtO2re.Name = "txtO2re"
        Me.txtO2re.ReadOnly = True
        Me.txtO2re.Size = New System.Drawing.Size(84, 20)
        Me.txtO2re.TabIndex = 26
        Me.txtO2re.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(63, 184)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 20)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Idle RPM"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(64, 68)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(45, 22)
        Me.Button9.TabIndex = 22
        Me.Button9.TabStop = False
        Me.Button9.Text = "HC"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(67, 298)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(45, 22)
        Me.Button13.TabIndex = 39
        Me.Button13.TabStop = False
        Me.Button13.Text = "O2"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(64, 96)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(45, 22)
        Me.Button8.TabIndex = 23
        Me.Button8.TabStop = False
        Me.Button8.Text = "CO"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(67, 244)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(45, 22)
        Me.Button14.TabIndex = 38
        Me.Button14.TabStop = False
        Me.Button14.Text = "CO"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'txtCOre
        '
        Me.txtCOre.Location = New System.Drawing.Point(115, 96)
        Me.txtCOre.Name = "txtCOre"
        Me.txtCOre.ReadOnly = True
        Me.txtCOre.Size = New System.Drawing.Size(84, 20)
        Me.txtCOre.TabIndex = 24
        Me.txtCOre.TabStop = False
        '
        'txtIdleHCre
        '
        Me.txtIdleHCre.Location = New System.Drawing.Point(118, 216)
        Me.txtIdleHCre.Name = "txtIdleHCre"
        Me.txtIdleHCre.ReadOnly = True
        Me.txtIdleHCre.Size = New System.Drawing.Size(84, 20)
        Me.txtIdleHCre.TabIndex = 27
        Me.txtIdleHCre.TabStop = False
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(64, 122)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(45, 22)
        Me.Button7.TabIndex = 24
        Me.Button7.TabStop = False
        Me.Button7.Text = "CO2"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(67, 216)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(45, 22)
        Me.Button15.TabIndex = 37
        Me.Button15.TabStop = False
        Me.Button15.Text = "HC"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(64, 150)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(45, 22)
        Me.Button6.TabIndex = 25
        Me.Button6.TabStop = False
        Me.Button6.Text = "O2"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'txtIdleCOre
        '
        Me.txtIdleCOre.Location = New System.Drawing.Point(118, 244)
        Me.txtIdleCOre.Name = "txtIdleCOre"
        Me.txtIdleCOre.ReadOnly = True
        Me.txtIdleCOre.Size = New System.Drawing.Size(84, 20)
        Me.txtIdleCOre.TabIndex = 28
        Me.txtIdleCOre.TabStop = False
        '
        'txtIdleO2re
        '
        Me.txtIdleO2re.Location = New System.Drawing.Point(118, 300)
        Me.txtIdleO2re.Name = "txtIdleO2re"
        Me.txtIdleO2re.ReadOnly = True
        Me.txtIdleO2re.Size = New System.Drawing.Size(84, 20)
        Me.txtIdleO2re.TabIndex = 29
        Me.txtIdleO2re.TabStop = False
        '
        'cmbFuel
        '
        Me.cmbFuel.FormattingEnabled = True
        Me.cmbFuel.Items.AddRange(New Object() {"Gas", "Diesel"})
        Me.cmbFuel.Location = New System.Drawing.Point(432, 107)
        Me.cmbFuel.Name = "cmbFuel"
        Me.cmbFuel.Size = New System.Drawing.Size(75, 21)
        Me.cmbFuel.TabIndex = 14
        Me.cmbFuel.Text = "Fuel Type"
        '
        'cmbVehType
        '
        Me.cmbVehType.FormattingEnabled = True
        Me.cmbVehType.Items.AddRange(New Object() {"Pasenger Car", "Truck"})
        Me.cmbVehType.Location = New System.Drawing.Point(16, 110)
        Me.cmbVehType.Name = "cmbVehType"
        Me.cmbVehType.Size = New System.Drawing.Size(109, 21)
        Me.cmbVehType.TabIndex = 10
        Me.cmbVehType.Text = "Vehicle Type"
        '
        'cmbInspType
        '
        Me.cmbInspType.AllowDrop = True
        Me.cmbInspType.FormattingEnabled = True
        Me.cmbInspType.Items.AddRange(New Object() {"Initial", "After Repair"})
        Me.cmbInspType.Location = New System.Drawing.Point(529, 54)
        Me.cmbInspType.Name = "cmbInspType"
        Me.cmbInspType.Size = New System.Drawing.Size(78, 21)
        Me.cmbInspType.TabIndex = 5
        Me.cmbInspType.Text = "Insp Type"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(14, 315)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 20)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Idle RPM"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(18, 429)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(45, 22)
        Me.Button10.TabIndex = 32
        Me.Button10.TabStop = False
        Me.Button10.Text = "O2"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(18, 375)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(45, 22)
        Me.Button11.TabIndex = 31
        Me.Button11.TabStop = False
        Me.Button11.Text = "CO"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'txtIdleHC
        '
        Me.txtIdleHC.Location = New System.Drawing.Point(69, 347)
        Me.txtIdleHC.Name = "txtIdleHC"
        Me.txtIdleHC.ReadOnly = True
        Me.txtIdleHC.Size = New System.Drawing.Size(84, 20)
        Me.txtIdleHC.TabIndex = 20
        Me.txtIdleHC.TabStop = False
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(18, 347)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(45, 22)
        Me.Button12.TabIndex = 30
        Me.Button12.TabStop = False
        Me.Button12.Text = "HC"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'txtIdleCO
        '
        Me.txtIdleCO.Location = New System.Drawing.Point(69, 375)
        Me.txtIdleCO.Name = "txtIdleCO"
        Me.txtIdleCO.ReadOnly = True
        Me.txtIdleCO.Size = New System.Drawing.Size(84, 20)
        Me.txtIdleCO.TabIndex = 21
        Me.txtIdleCO.TabStop = False
        '
        'txtIdleO2
        '
        Me.txtIdleO2.Location = New System.Drawing.Point(69, 431)
        Me.txtIdleO2.Name = "txtIdleO2"
        Me.txtIdleO2.ReadOnly = True
        Me.txtIdleO2.Size = New System.Drawing.Size(84, 20)
        Me.txtIdleO2.TabIndex = 22
        Me.txtIdleO2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(14, 148)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(159, 20)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Initial Test Results"
        '
        'txtOdometer
        '
        Me.txtOdometer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOdometer.Location = New System.Drawing.Point(517, 106)
        Me.txtOdometer.Name = "txtOdometer"
        Me.txtOdometer.Size = New System.Drawing.Size(64, 20)
        Me.txtOdometer.TabIndex = 15
        Me.txtOdometer.Text = "Odometer"
        '
        'txtCylinder
        '
        Me.txtCylinder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCylinder.Location = New System.Drawing.Point(367, 107)
        Me.txtCylinder.Name = "txtCylinder"
        Me.txtCylinder.Size = New System.Drawing.Size(45, 20)
        Me.txtCylinder.TabIndex = 13
        Me.txtCylinder.Text = "Cylinder"
        '
        'txtEngSize
        '
        Me.txtEngSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEngSize.Location = New System.Drawing.Point(295, 109)
        Me.txtEngSize.Name = "txtEngSize"
        Me.txtEngSize.Size = New System.Drawing.Size(60, 20)
        Me.txtEngSize.TabIndex = 12
        Me.txtEngSize.Text = "Eng Size"
        '
        'txtLicense
        '
        Me.txtLicense.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLicense.Location = New System.Drawing.Point(137, 110)
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.Size = New System.Drawing.Size(145, 20)
        Me.txtLicense.TabIndex = 11
        Me.txtLicense.Text = "License Plate"
        '
        'txtModel
        '
        Me.txtModel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtModel.Location = New System.Drawing.Point(462, 81)
        Me.txtModel.Name = "txtModel"
        Me.txtModel.Size = New System.Drawing.Size(145, 20)
        Me.txtModel.TabIndex = 9
        Me.txtModel.Text = "Model"
        '
        'txtModelYear
        '
        Me.txtModelYear.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtModelYear.Location = New System.Drawing.Point(187, 81)
        Me.txtModelYear.Name = "txtModelYear"
        Me.txtModelYear.Size = New System.Drawing.Size(57, 20)
        Me.txtModelYear.TabIndex = 7
        Me.txtModelYear.Text = "Year"
        '
        'txtInspName
        '
        Me.txtInspName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInspName.Location = New System.Drawing.Point(356, 54)
        Me.txtInspName.Name = "txtInspName"
        Me.txtInspName.Size = New System.Drawing.Size(145, 20)
        Me.txtInspName.TabIndex = 4
        Me.txtInspName.Text = "Inspector Name"
        '
        'txtLocation
        '
        Me.txtLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLocation.Location = New System.Drawing.Point(187, 53)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(145, 20)
        Me.txtLocation.TabIndex = 3
        Me.txtLocation.Text = "Location"
        '
        'btnAddRecord
        '
        Me.btnAddRecord.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddRecord.ForeColor = System.Drawing.Color.Green
        Me.btnAddRecord.Location = New System.Drawing.Point(367, 534)
        Me.btnAddRecord.Name = "btnAddRecord"
        Me.btnAddRecord.Size = New System.Drawing.Size(100, 23)
        Me.btnAddRecord.TabIndex = 17
        Me.btnAddRecord.Text = "Save Results"
        Me.btnAddRecord.UseVisualStyleBackColor = True
        Me.btnAddRecord.Visible = False
        '
        'txtMake
        '
        Me.txtMake.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMake.Location = New System.Drawing.Point(261, 81)
        Me.txtMake.Name = "txtMake"
        Me.txtMake.Size = New System.Drawing.Size(145, 20)
        Me.txtMake.TabIndex = 8
        Me.txtMake.Text = "Vehicle Make"
        '
        'txtOwner
        '
        Me.txtOwner.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOwner.Location = New System.Drawing.Point(18, 81)
        Me.txtOwner.Name = "txtOwner"
        Me.txtOwner.Size = New System.Drawing.Size(145, 20)
        Me.txtOwner.TabIndex = 6
        Me.txtOwner.Text = "Owner Name"
        '
        'txtInspCnt
        '
        Me.txtInspCnt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInspCnt.Location = New System.Drawing.Point(16, 53)
        Me.txtInspCnt.Name = "txtInspCnt"
        Me.txtInspCnt.ReadOnly = True
        Me.txtInspCnt.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtInspCnt.Size = New System.Drawing.Size(64, 20)
        Me.txtInspCnt.TabIndex = 1
        Me.txtInspCnt.TabStop = False
        Me.txtInspCnt.Text = "Insp Rec"
        Me.txtInspCnt.WordWrap = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(231, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(183, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Customer Information"
        '
        'frmApplication
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(751, 631)
        Me.Controls.Add(Me.InfraTabs)
        Me.Name = "frmApplication"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Project Vehicle Emissions Reduction in Addis Ababa"
        Me.InfraTabs.ResumeLayout(False)
        Me.tabMain.ResumeLayout(False)
        Me.tabMain.PerformLayout()
        Me.tabInitial.ResumeLayout(False)
        Me.tabInitial.PerformLayout()
        Me.grpRetest.ResumeLayout(False)
        Me.grpRetest.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnStartInfraView As System.Windows.Forms.Button
    Friend WithEvents btnGetData As System.Windows.Forms.Button
    Friend WithEvents txtHC As System.Windows.Forms.TextBox
    Friend WithEvents txtCO As System.Windows.Forms.TextBox
    Friend WithEvents txtCO2 As System.Windows.Forms.TextBox
    Friend WithEvents txtO2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents btnStartMeasure As System.Windows.Forms.Button
    Friend WithEvents InfraTabs As System.Windows.Forms.TabControl
    Friend WithEvents tabMain As System.Windows.Forms.TabPage
    Friend WithEvents tabInitial As System.Windows.Forms.TabPage
    Friend WithEvents txtMake As System.Windows.Forms.TextBox
    Friend WithEvents txtOwner As System.Windows.Forms.TextBox
    Friend WithEvents txtInspCnt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAddRecord As System.Windows.Forms.Button
    Friend WithEvents btnAddCust As System.Windows.Forms.Button
    Friend WithEvents txtModelYear As System.Windows.Forms.TextBox
    Friend WithEvents txtInspName As System.Windows.Forms.TextBox
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents txtDate As System.Windows.Forms.TextBox
    Friend WithEvents txtOdometer As System.Windows.Forms.TextBox
    Friend WithEvents txtCylinder As System.Windows.Forms.TextBox
    Friend WithEvents txtEngSize As System.Windows.Forms.TextBox
    Friend WithEvents txtLicense As System.Windows.Forms.TextBox
    Friend WithEvents txtModel As System.Windows.Forms.TextBox
    Friend WithEvents btnReTest As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents txtCOre As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents txtCO2re As System.Windows.Forms.TextBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents txtO2re As System.Windows.Forms.TextBox
    Friend WithEvents txtHCre As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents txtIdleHC As System.Windows.Forms.TextBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents txtIdleCO As System.Windows.Forms.TextBox
    Friend WithEvents txtIdleO2 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents txtIdleHCre As System.Windows.Forms.TextBox
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents txtIdleCOre As System.Windows.Forms.TextBox
    Friend WithEvents txtIdleO2re As System.Windows.Forms.TextBox
    Friend WithEvents cmbInspType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbVehType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFuel As System.Windows.Forms.ComboBox
    Friend WithEvents grpRetest As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents txtIdleCO2 As System.Windows.Forms.TextBox
    Friend WithEvents txtIdleCO2re As System.Windows.Forms.TextBox
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents lblTimer As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblIdleResult As System.Windows.Forms.Label
    Friend WithEvents lbl2500Result As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtIdleRPM As System.Windows.Forms.TextBox
    Friend WithEvents txtRPM As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
