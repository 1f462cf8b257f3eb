<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintReport))
        Me.PrintDialog2 = New System.Windows.Forms.PrintDialog()
        Me.PrintForm2 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtMake = New System.Windows.Forms.TextBox()
        Me.txtOwnerName = New System.Windows.Forms.TextBox()
        Me.txtInspName = New System.Windows.Forms.TextBox()
        Me.txtOdometer = New System.Windows.Forms.TextBox()
        Me.txtModelYear = New System.Windows.Forms.TextBox()
        Me.txtInspType = New System.Windows.Forms.TextBox()
        Me.txtLocation = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtLicense = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtRPMa = New System.Windows.Forms.TextBox()
        Me.txtRPMb = New System.Windows.Forms.TextBox()
        Me.txtHCb = New System.Windows.Forms.TextBox()
        Me.txtHCa = New System.Windows.Forms.TextBox()
        Me.txtCOb = New System.Windows.Forms.TextBox()
        Me.txtCOa = New System.Windows.Forms.TextBox()
        Me.txtCO2b = New System.Windows.Forms.TextBox()
        Me.txtCO2a = New System.Windows.Forms.TextBox()
        Me.txtO2b = New System.Windows.Forms.TextBox()
        Me.txtO2a = New System.Windows.Forms.TextBox()
        Me.txtResultb = New System.Windows.Forms.TextBox()
        Me.txtResulta = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.txtDate = New System.Windows.Forms.TextBox()
        Me.txtFuel = New System.Windows.Forms.TextBox()
        Me.txtDummy = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'PrintDialog2
        '
        Me.PrintDialog2.UseEXDialog = True
        '
        'PrintForm2
        '
        Me.PrintForm2.DocumentName = "document"
        Me.PrintForm2.Form = Me
        Me.PrintForm2.PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview
        Me.PrintForm2.PrinterSettings = CType(resources.GetObject("PrintForm2.PrinterSettings"), System.Drawing.Printing.PrinterSettings)
        Me.PrintForm2.PrintFileName = Nothing
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 208)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(139, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Inspection Date/Time:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 238)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(116, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Inspector's Name:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 268)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(147, 16)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Vehicle Owner's Name:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 298)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 16)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Vehicle Make:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 328)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Fuel Type:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(366, 328)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 16)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Odometer reading:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(366, 298)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(140, 16)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Vehicle License Plate:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(366, 268)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(129, 16)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Vehicle Model Year:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(366, 238)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(107, 16)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Inspection Type:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(366, 208)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(126, 16)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Inspection Location:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(227, 531)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(244, 24)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "ZALTATO and NORRINIA say,"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(35, 577)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(585, 20)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = """Keep your vehicle tuned and repaired!  Working together, we can clean "
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(117, 651)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(478, 20)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = "For further questions, please contact Engineer Alex Morgan"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(157, 689)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(325, 20)
        Me.Label16.TabIndex = 16
        Me.Label16.Text = "at 0900000000 or inspections@mail.example:"
        '
        'txtMake
        '
        Me.txtMake.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMake.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMake.Location = New System.Drawing.Point(105, 298)
        Me.txtMake.Name = "txtMake"
        Me.txtMake.Size = New System.Drawing.Size(237, 15)
        Me.txtMake.TabIndex = 30
        Me.txtMake.Text = "______________________________"
        '
        'txtOwnerName
        '
        Me.txtOwnerName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOwnerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOwnerName.Location = New System.Drawing.Point(159, 268)
        Me.txtOwnerName.Name = "txtOwnerName"
        Me.txtOwnerName.Size = New System.Drawing.Size(183, 15)
        Me.txtOwnerName.TabIndex = 31
        Me.txtOwnerName.Text = "______________________________"
        '
        'txtInspName
        '
        Me.txtInspName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtInspName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInspName.Location = New System.Drawing.Point(128, 238)
        Me.txtInspName.Name = "txtInspName"
        Me.txtInspName.Size = New System.Drawing.Size(214, 15)
        Me.txtInspName.TabIndex = 32
        Me.txtInspName.Text = "______________________________"
        '
        'txtOdometer
        '
        Me.txtOdometer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOdometer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOdometer.Location = New System.Drawing.Point(509, 328)
        Me.txtOdometer.Name = "txtOdometer"
        Me.txtOdometer.Size = New System.Drawing.Size(183, 15)
        Me.txtOdometer.TabIndex = 33
        Me.txtOdometer.Text = "______________________________"
        '
        'txtModelYear
        '
        Me.txtModelYear.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtModelYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtModelYear.Location = New System.Drawing.Point(509, 268)
        Me.txtModelYear.Name = "txtModelYear"
        Me.txtModelYear.Size = New System.Drawing.Size(183, 15)
        Me.txtModelYear.TabIndex = 35
        Me.txtModelYear.Text = "______________________________"
        '
        'txtInspType
        '
        Me.txtInspType.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtInspType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInspType.Location = New System.Drawing.Point(509, 238)
        Me.txtInspType.Name = "txtInspType"
        Me.txtInspType.Size = New System.Drawing.Size(183, 15)
        Me.txtInspType.TabIndex = 36
        Me.txtInspType.Text = "______________________________"
        '
        'txtLocation
        '
        Me.txtLocation.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocation.Location = New System.Drawing.Point(509, 208)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(183, 15)
        Me.txtLocation.TabIndex = 9
        Me.txtLocation.Text = "______________________________"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(267, 607)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(161, 20)
        Me.Label21.TabIndex = 43
        Me.Label21.Text = "Addis Ababa's air."""
        '
        'txtLicense
        '
        Me.txtLicense.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicense.Location = New System.Drawing.Point(509, 298)
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.Size = New System.Drawing.Size(183, 15)
        Me.txtLicense.TabIndex = 45
        Me.txtLicense.Text = "______________________________"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(259, 367)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(212, 16)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Tailpipe Emissions Readings"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(49, 403)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Engine RPM"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label17.Location = New System.Drawing.Point(162, 403)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(51, 13)
        Me.Label17.TabIndex = 48
        Me.Label17.Text = "HC (ppm)"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label18.Location = New System.Drawing.Point(259, 403)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(39, 13)
        Me.Label18.TabIndex = 49
        Me.Label18.Text = "CO (%)"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label19.Location = New System.Drawing.Point(345, 403)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(45, 13)
        Me.Label19.TabIndex = 50
        Me.Label19.Text = "CO2 (%)"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label20.Location = New System.Drawing.Point(441, 403)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(38, 13)
        Me.Label20.TabIndex = 51
        Me.Label20.Text = "O2 (%)"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label22.Location = New System.Drawing.Point(546, 403)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(37, 13)
        Me.Label22.TabIndex = 52
        Me.Label22.Text = "Result"
        '
        'txtRPMa
        '
        Me.txtRPMa.Location = New System.Drawing.Point(52, 433)
        Me.txtRPMa.Name = "txtRPMa"
        Me.txtRPMa.Size = New System.Drawing.Size(64, 20)
        Me.txtRPMa.TabIndex = 53
        '
        'txtRPMb
        '
        Me.txtRPMb.Location = New System.Drawing.Point(52, 459)
        Me.txtRPMb.Name = "txtRPMb"
        Me.txtRPMb.Size = New System.Drawing.Size(64, 20)
        Me.txtRPMb.TabIndex = 54
        '
        'txtHCb
        '
        Me.txtHCb.Location = New System.Drawing.Point(157, 459)
        Me.txtHCb.Name = "txtHCb"
        Me.txtHCb.Size = New System.Drawing.Size(64, 20)
        Me.txtHCb.TabIndex = 56
        '
        'txtHCa
        '
        Me.txtHCa.Location = New System.Drawing.Point(157, 433)
        Me.txtHCa.Name = "txtHCa"
        Me.txtHCa.Size = New System.Drawing.Size(64, 20)
        Me.txtHCa.TabIndex = 55
        '
        'txtCOb
        '
        Me.txtCOb.Location = New System.Drawing.Point(245, 459)
        Me.txtCOb.Name = "txtCOb"
        Me.txtCOb.Size = New System.Drawing.Size(64, 20)
        Me.txtCOb.TabIndex = 58
        '
        'txtCOa
        '
        Me.txtCOa.Location = New System.Drawing.Point(245, 433)
        Me.txtCOa.Name = "txtCOa"
        Me.txtCOa.Size = New System.Drawing.Size(64, 20)
        Me.txtCOa.TabIndex = 57
        '
        'txtCO2b
        '
        Me.txtCO2b.Location = New System.Drawing.Point(339, 459)
        Me.txtCO2b.Name = "txtCO2b"
        Me.txtCO2b.Size = New System.Drawing.Size(64, 20)
        Me.txtCO2b.TabIndex = 60
        '
        'txtCO2a
        '
        Me.txtCO2a.Location = New System.Drawing.Point(339, 433)
        Me.txtCO2a.Name = "txtCO2a"
        Me.txtCO2a.Size = New System.Drawing.Size(64, 20)
        Me.txtCO2a.TabIndex = 59
        '
        'txtO2b
        '
        Me.txtO2b.Location = New System.Drawing.Point(434, 459)
        Me.txtO2b.Name = "txtO2b"
        Me.txtO2b.Size = New System.Drawing.Size(64, 20)
        Me.txtO2b.TabIndex = 62
        '
        'txtO2a
        '
        Me.txtO2a.Location = New System.Drawing.Point(434, 433)
        Me.txtO2a.Name = "txtO2a"
        Me.txtO2a.Size = New System.Drawing.Size(64, 20)
        Me.txtO2a.TabIndex = 61
        '
        'txtResultb
        '
        Me.txtResultb.Location = New System.Drawing.Point(531, 459)
        Me.txtResultb.Name = "txtResultb"
        Me.txtResultb.Size = New System.Drawing.Size(64, 20)
        Me.txtResultb.TabIndex = 64
        '
        'txtResulta
        '
        Me.txtResulta.Location = New System.Drawing.Point(531, 433)
        Me.txtResulta.Name = "txtResulta"
        Me.txtResulta.Size = New System.Drawing.Size(64, 20)
        Me.txtResulta.TabIndex = 63
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(21, 156)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(680, 25)
        Me.TextBox2.TabIndex = 66
        Me.TextBox2.Text = "Roadside Vehicle Inspection Report"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(21, 94)
        Me.TextBox3.MinimumSize = New System.Drawing.Size(650, 35)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(660, 25)
        Me.TextBox3.TabIndex = 67
        Me.TextBox3.Text = "Project Vehicle Emissions Reduction in Addis Ababa"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.ForeColor = System.Drawing.Color.Blue
        Me.TextBox4.Location = New System.Drawing.Point(21, 59)
        Me.TextBox4.MinimumSize = New System.Drawing.Size(650, 35)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(671, 35)
        Me.TextBox4.TabIndex = 70
        Me.TextBox4.Text = "Vehicular-Smogless Air for Ethiopia (ZALTATO) & Addis Ababa Environmental Protecti" & _
    "on Authority (NORRINIA)"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(723, 792)
        Me.ShapeContainer1.TabIndex = 71
        Me.ShapeContainer1.TabStop = False
        '
        'RectangleShape1
        '
        Me.RectangleShape1.BorderWidth = 2
        Me.RectangleShape1.Location = New System.Drawing.Point(11, 39)
        Me.RectangleShape1.Name = "RectangleShape1"
        Me.RectangleShape1.Size = New System.Drawing.Size(689, 108)
        '
        'txtDate
        '
        Me.txtDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDate.Location = New System.Drawing.Point(146, 209)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(214, 15)
        Me.txtDate.TabIndex = 10
        Me.txtDate.Text = "______________________________"
        '
        'txtFuel
        '
        Me.txtFuel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFuel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFuel.Location = New System.Drawing.Point(84, 328)
        Me.txtFuel.Name = "txtFuel"
        Me.txtFuel.Size = New System.Drawing.Size(237, 15)
        Me.txtFuel.TabIndex = 73
        Me.txtFuel.Text = "______________________________"
        '
        'txtDummy
        '
        Me.txtDummy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDummy.ForeColor = System.Drawing.Color.White
        Me.txtDummy.Location = New System.Drawing.Point(615, 498)
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(77, 13)
        Me.txtDummy.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.White
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.Location = New System.Drawing.Point(528, 497)
        Me.Label23.MinimumSize = New System.Drawing.Size(150, 80)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(150, 80)
        Me.Label23.TabIndex = 74
        '
        'frmPrintReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(723, 792)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txtDummy)
        Me.Controls.Add(Me.txtFuel)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.txtResultb)
        Me.Controls.Add(Me.txtResulta)
        Me.Controls.Add(Me.txtO2b)
        Me.Controls.Add(Me.txtO2a)
        Me.Controls.Add(Me.txtCO2b)
        Me.Controls.Add(Me.txtCO2a)
        Me.Controls.Add(Me.txtCOb)
        Me.Controls.Add(Me.txtCOa)
        Me.Controls.Add(Me.txtHCb)
        Me.Controls.Add(Me.txtHCa)
        Me.Controls.Add(Me.txtRPMb)
        Me.Controls.Add(Me.txtRPMa)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLicense)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtLocation)
        Me.Controls.Add(Me.txtInspType)
        Me.Controls.Add(Me.txtModelYear)
        Me.Controls.Add(Me.txtOdometer)
        Me.Controls.Add(Me.txtInspName)
        Me.Controls.Add(Me.txtOwnerName)
        Me.Controls.Add(Me.txtMake)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Name = "frmPrintReport"
        Me.Text = "frmPrintReport"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PrintDialog2 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintForm2 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents txtInspType As System.Windows.Forms.TextBox
    Friend WithEvents txtModelYear As System.Windows.Forms.TextBox
    Friend WithEvents txtOdometer As System.Windows.Forms.TextBox
    Friend WithEvents txtInspName As System.Windows.Forms.TextBox
    Friend WithEvents txtOwnerName As System.Windows.Forms.TextBox
    Friend WithEvents txtMake As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtLicense As System.Windows.Forms.TextBox
    Friend WithEvents txtResultb As System.Windows.Forms.TextBox
    Friend WithEvents txtResulta As System.Windows.Forms.TextBox
    Friend WithEvents txtO2b As System.Windows.Forms.TextBox
    Friend WithEvents txtO2a As System.Windows.Forms.TextBox
    Friend WithEvents txtCO2b As System.Windows.Forms.TextBox
    Friend WithEvents txtCO2a As System.Windows.Forms.TextBox
    Friend WithEvents txtCOb As System.Windows.Forms.TextBox
    Friend WithEvents txtCOa As System.Windows.Forms.TextBox
    Friend WithEvents txtHCb As System.Windows.Forms.TextBox
    Friend WithEvents txtHCa As System.Windows.Forms.TextBox
    Friend WithEvents txtRPMb As System.Windows.Forms.TextBox
    Friend WithEvents txtRPMa As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents txtDate As System.Windows.Forms.TextBox
    Friend WithEvents txtFuel As System.Windows.Forms.TextBox
    Friend WithEvents txtDummy As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
End Class
