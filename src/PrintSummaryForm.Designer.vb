<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintSummaryForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintSummaryForm))
        Me.PrintForm1 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(Me.components)
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.txtData6 = New System.Windows.Forms.TextBox()
        Me.pbxLogo = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblData0 = New System.Windows.Forms.Label()
        Me.lblData2 = New System.Windows.Forms.Label()
        Me.lblData4 = New System.Windows.Forms.Label()
        Me.lblData6 = New System.Windows.Forms.Label()
        Me.lblData1 = New System.Windows.Forms.Label()
        Me.lblData3 = New System.Windows.Forms.Label()
        Me.lblData5 = New System.Windows.Forms.Label()
        Me.lblData7 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.txtData0 = New System.Windows.Forms.TextBox()
        Me.txtData2 = New System.Windows.Forms.TextBox()
        Me.txtData4 = New System.Windows.Forms.TextBox()
        Me.txtData7 = New System.Windows.Forms.TextBox()
        Me.txtData5 = New System.Windows.Forms.TextBox()
        Me.txtData3 = New System.Windows.Forms.TextBox()
        Me.txtData1 = New System.Windows.Forms.TextBox()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.grpPrintData = New System.Windows.Forms.GroupBox()
        Me.txtData11 = New System.Windows.Forms.TextBox()
        Me.txtData10 = New System.Windows.Forms.TextBox()
        Me.txtData9 = New System.Windows.Forms.TextBox()
        Me.txtData8 = New System.Windows.Forms.TextBox()
        Me.lblData11 = New System.Windows.Forms.Label()
        Me.lblData10 = New System.Windows.Forms.Label()
        Me.lblData9 = New System.Windows.Forms.Label()
        Me.lblData8 = New System.Windows.Forms.Label()
        CType(Me.pbxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPrintData.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintForm1
        '
        Me.PrintForm1.DocumentName = "document"
        Me.PrintForm1.Form = Me
        Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPrinter
        Me.PrintForm1.PrinterSettings = CType(resources.GetObject("PrintForm1.PrinterSettings"), System.Drawing.Printing.PrinterSettings)
        Me.PrintForm1.PrintFileName = Nothing
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(529, 620)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(75, 23)
        Me.btnPrint.TabIndex = 4
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'txtData6
        '
        Me.txtData6.AccessibleName = "grpPrintData"
        Me.txtData6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtData6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData6.Location = New System.Drawing.Point(139, 149)
        Me.txtData6.Name = "txtData6"
        Me.txtData6.Size = New System.Drawing.Size(68, 19)
        Me.txtData6.TabIndex = 8
        Me.txtData6.Text = "12"
        '
        'pbxLogo
        '
        Me.pbxLogo.Location = New System.Drawing.Point(63, 25)
        Me.pbxLogo.Name = "pbxLogo"
        Me.pbxLogo.Size = New System.Drawing.Size(377, 155)
        Me.pbxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxLogo.TabIndex = 9
        Me.pbxLogo.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(467, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 20)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Date:"
        '
        'lblData0
        '
        Me.lblData0.AccessibleName = "grpPrintData"
        Me.lblData0.AutoSize = True
        Me.lblData0.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData0.Location = New System.Drawing.Point(20, 24)
        Me.lblData0.Name = "lblData0"
        Me.lblData0.Size = New System.Drawing.Size(32, 20)
        Me.lblData0.TabIndex = 13
        Me.lblData0.Text = "HC"
        '
        'lblData2
        '
        Me.lblData2.AccessibleName = "grpPrintData"
        Me.lblData2.AutoSize = True
        Me.lblData2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData2.Location = New System.Drawing.Point(22, 58)
        Me.lblData2.Name = "lblData2"
        Me.lblData2.Size = New System.Drawing.Size(69, 20)
        Me.lblData2.TabIndex = 14
        Me.lblData2.Text = "CO High"
        '
        'lblData4
        '
        Me.lblData4.AccessibleName = "grpPrintData"
        Me.lblData4.AutoSize = True
        Me.lblData4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData4.Location = New System.Drawing.Point(22, 104)
        Me.lblData4.Name = "lblData4"
        Me.lblData4.Size = New System.Drawing.Size(41, 20)
        Me.lblData4.TabIndex = 15
        Me.lblData4.Text = "CO2"
        '
        'lblData6
        '
        Me.lblData6.AccessibleName = "grpPrintData"
        Me.lblData6.AutoSize = True
        Me.lblData6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData6.Location = New System.Drawing.Point(20, 149)
        Me.lblData6.Name = "lblData6"
        Me.lblData6.Size = New System.Drawing.Size(30, 20)
        Me.lblData6.TabIndex = 16
        Me.lblData6.Text = "O2"
        '
        'lblData1
        '
        Me.lblData1.AccessibleName = "grpPrintData"
        Me.lblData1.AutoSize = True
        Me.lblData1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData1.Location = New System.Drawing.Point(276, 22)
        Me.lblData1.Name = "lblData1"
        Me.lblData1.Size = New System.Drawing.Size(39, 20)
        Me.lblData1.TabIndex = 17
        Me.lblData1.Text = "NOx"
        '
        'lblData3
        '
        Me.lblData3.AccessibleName = "grpPrintData"
        Me.lblData3.AutoSize = True
        Me.lblData3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData3.Location = New System.Drawing.Point(276, 59)
        Me.lblData3.Name = "lblData3"
        Me.lblData3.Size = New System.Drawing.Size(65, 20)
        Me.lblData3.TabIndex = 18
        Me.lblData3.Text = "CO Low"
        '
        'lblData5
        '
        Me.lblData5.AccessibleName = "grpPrintData"
        Me.lblData5.AutoSize = True
        Me.lblData5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData5.Location = New System.Drawing.Point(277, 105)
        Me.lblData5.Name = "lblData5"
        Me.lblData5.Size = New System.Drawing.Size(100, 20)
        Me.lblData5.TabIndex = 19
        Me.lblData5.Text = "Temperature"
        '
        'lblData7
        '
        Me.lblData7.AccessibleName = "grpPrintData"
        Me.lblData7.AutoSize = True
        Me.lblData7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData7.Location = New System.Drawing.Point(277, 149)
        Me.lblData7.Name = "lblData7"
        Me.lblData7.Size = New System.Drawing.Size(72, 20)
        Me.lblData7.TabIndex = 20
        Me.lblData7.Text = "Pressure"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(63, 618)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(78, 25)
        Me.btnClose.TabIndex = 21
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'txtData0
        '
        Me.txtData0.AccessibleName = "grpPrintData"
        Me.txtData0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtData0.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData0.Location = New System.Drawing.Point(141, 22)
        Me.txtData0.Name = "txtData0"
        Me.txtData0.Size = New System.Drawing.Size(68, 19)
        Me.txtData0.TabIndex = 5
        Me.txtData0.Text = "12"
        '
        'txtData2
        '
        Me.txtData2.AccessibleName = "grpPrintData"
        Me.txtData2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtData2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData2.Location = New System.Drawing.Point(139, 59)
        Me.txtData2.Name = "txtData2"
        Me.txtData2.Size = New System.Drawing.Size(68, 19)
        Me.txtData2.TabIndex = 6
        Me.txtData2.Text = "12"
        '
        'txtData4
        '
        Me.txtData4.AccessibleName = "grpPrintData"
        Me.txtData4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtData4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData4.Location = New System.Drawing.Point(139, 105)
        Me.txtData4.Name = "txtData4"
        Me.txtData4.Size = New System.Drawing.Size(68, 19)
        Me.txtData4.TabIndex = 7
        Me.txtData4.Text = "12"
        '
        'txtData7
        '
        Me.txtData7.AccessibleName = "grpPrintData"
        Me.txtData7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtData7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData7.Location = New System.Drawing.Point(416, 148)
        Me.txtData7.Name = "txtData7"
        Me.txtData7.Size = New System.Drawing.Size(68, 19)
        Me.txtData7.TabIndex = 25
        Me.txtData7.Text = "12"
        '
        'txtData5
        '
        Me.txtData5.AccessibleName = "grpPrintData"
        Me.txtData5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtData5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData5.Location = New System.Drawing.Point(416, 104)
        Me.txtData5.Name = "txtData5"
        Me.txtData5.Size = New System.Drawing.Size(68, 19)
        Me.txtData5.TabIndex = 24
        Me.txtData5.Text = "12"
        '
        'txtData3
        '
        Me.txtData3.AccessibleName = "grpPrintData"
        Me.txtData3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtData3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData3.Location = New System.Drawing.Point(416, 60)
        Me.txtData3.Name = "txtData3"
        Me.txtData3.Size = New System.Drawing.Size(68, 19)
        Me.txtData3.TabIndex = 23
        Me.txtData3.Text = "12"
        '
        'txtData1
        '
        Me.txtData1.AccessibleName = "grpPrintData"
        Me.txtData1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtData1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData1.Location = New System.Drawing.Point(416, 21)
        Me.txtData1.Name = "txtData1"
        Me.txtData1.Size = New System.Drawing.Size(68, 19)
        Me.txtData1.TabIndex = 22
        Me.txtData1.Text = "12"
        '
        'txtTitle
        '
        Me.txtTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtTitle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitle.Location = New System.Drawing.Point(251, 198)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(183, 22)
        Me.txtTitle.TabIndex = 26
        Me.txtTitle.Text = "Analyzer Name"
        Me.txtTitle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(59, 504)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 20)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "Comments:"
        '
        'TextBox14
        '
        Me.TextBox14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox14.Location = New System.Drawing.Point(162, 504)
        Me.TextBox14.Multiline = True
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(442, 110)
        Me.TextBox14.TabIndex = 28
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(537, 26)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(161, 20)
        Me.lblDate.TabIndex = 29
        Me.lblDate.Text = "mm/dd/yyyy hh:mm/ss"
        '
        'grpPrintData
        '
        Me.grpPrintData.BackColor = System.Drawing.Color.Transparent
        Me.grpPrintData.Controls.Add(Me.txtData11)
        Me.grpPrintData.Controls.Add(Me.txtData10)
        Me.grpPrintData.Controls.Add(Me.txtData9)
        Me.grpPrintData.Controls.Add(Me.txtData8)
        Me.grpPrintData.Controls.Add(Me.lblData11)
        Me.grpPrintData.Controls.Add(Me.lblData10)
        Me.grpPrintData.Controls.Add(Me.lblData9)
        Me.grpPrintData.Controls.Add(Me.lblData8)
        Me.grpPrintData.Controls.Add(Me.txtData7)
        Me.grpPrintData.Controls.Add(Me.txtData5)
        Me.grpPrintData.Controls.Add(Me.txtData3)
        Me.grpPrintData.Controls.Add(Me.txtData1)
        Me.grpPrintData.Controls.Add(Me.lblData7)
        Me.grpPrintData.Controls.Add(Me.lblData5)
        Me.grpPrintData.Controls.Add(Me.lblData3)
        Me.grpPrintData.Controls.Add(Me.lblData1)
        Me.grpPrintData.Controls.Add(Me.lblData6)
        Me.grpPrintData.Controls.Add(Me.lblData4)
        Me.grpPrintData.Controls.Add(Me.lblData2)
        Me.grpPrintData.Controls.Add(Me.lblData0)
        Me.grpPrintData.Controls.Add(Me.txtData6)
        Me.grpPrintData.Controls.Add(Me.txtData4)
        Me.grpPrintData.Controls.Add(Me.txtData2)
        Me.grpPrintData.Controls.Add(Me.txtData0)
        Me.grpPrintData.Cursor = System.Windows.Forms.Cursors.No
        Me.grpPrintData.Location = New System.Drawing.Point(63, 233)
        Me.grpPrintData.Name = "grpPrintData"
        Me.grpPrintData.Size = New System.Drawing.Size(541, 248)
        Me.grpPrintData.TabIndex = 30
        Me.grpPrintData.TabStop = False
        '
        'txtData11
        '
        Me.txtData11.AccessibleName = "grpPrintData"
        Me.txtData11.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtData11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData11.Location = New System.Drawing.Point(416, 220)
        Me.txtData11.Name = "txtData11"
        Me.txtData11.Size = New System.Drawing.Size(68, 19)
        Me.txtData11.TabIndex = 33
        Me.txtData11.Text = "12"
        '
        'txtData10
        '
        Me.txtData10.AccessibleName = "grpPrintData"
        Me.txtData10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtData10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData10.Location = New System.Drawing.Point(139, 224)
        Me.txtData10.Name = "txtData10"
        Me.txtData10.Size = New System.Drawing.Size(68, 19)
        Me.txtData10.TabIndex = 32
        Me.txtData10.Text = "12"
        '
        'txtData9
        '
        Me.txtData9.AccessibleName = "grpPrintData"
        Me.txtData9.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtData9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData9.Location = New System.Drawing.Point(416, 191)
        Me.txtData9.Name = "txtData9"
        Me.txtData9.Size = New System.Drawing.Size(68, 19)
        Me.txtData9.TabIndex = 31
        Me.txtData9.Text = "12"
        '
        'txtData8
        '
        Me.txtData8.AccessibleName = "grpPrintData"
        Me.txtData8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtData8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData8.Location = New System.Drawing.Point(139, 193)
        Me.txtData8.Name = "txtData8"
        Me.txtData8.Size = New System.Drawing.Size(68, 19)
        Me.txtData8.TabIndex = 30
        Me.txtData8.Text = "12"
        '
        'lblData11
        '
        Me.lblData11.AccessibleName = "grpPrintData"
        Me.lblData11.AutoSize = True
        Me.lblData11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData11.Location = New System.Drawing.Point(276, 219)
        Me.lblData11.Name = "lblData11"
        Me.lblData11.Size = New System.Drawing.Size(72, 20)
        Me.lblData11.TabIndex = 29
        Me.lblData11.Text = "Pressure"
        '
        'lblData10
        '
        Me.lblData10.AccessibleName = "grpPrintData"
        Me.lblData10.AutoSize = True
        Me.lblData10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData10.Location = New System.Drawing.Point(22, 221)
        Me.lblData10.Name = "lblData10"
        Me.lblData10.Size = New System.Drawing.Size(72, 20)
        Me.lblData10.TabIndex = 28
        Me.lblData10.Text = "Pressure"
        '
        'lblData9
        '
        Me.lblData9.AccessibleName = "grpPrintData"
        Me.lblData9.AutoSize = True
        Me.lblData9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData9.Location = New System.Drawing.Point(278, 191)
        Me.lblData9.Name = "lblData9"
        Me.lblData9.Size = New System.Drawing.Size(72, 20)
        Me.lblData9.TabIndex = 27
        Me.lblData9.Text = "Pressure"
        '
        'lblData8
        '
        Me.lblData8.AccessibleName = "grpPrintData"
        Me.lblData8.AutoSize = True
        Me.lblData8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData8.Location = New System.Drawing.Point(22, 191)
        Me.lblData8.Name = "lblData8"
        Me.lblData8.Size = New System.Drawing.Size(72, 20)
        Me.lblData8.TabIndex = 26
        Me.lblData8.Text = "Pressure"
        '
        'PrintSummaryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ClientSize = New System.Drawing.Size(783, 646)
        Me.Controls.Add(Me.grpPrintData)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pbxLogo)
        Me.Controls.Add(Me.btnPrint)
        Me.Name = "PrintSummaryForm"
        Me.Text = "PrintSummaryForm"
        CType(Me.pbxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPrintData.ResumeLayout(False)
        Me.grpPrintData.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents txtData6 As System.Windows.Forms.TextBox
    Friend WithEvents pbxLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lblData7 As Label
    Friend WithEvents lblData5 As Label
    Friend WithEvents lblData3 As Label
    Friend WithEvents lblData1 As Label
    Friend WithEvents lblData6 As Label
    Friend WithEvents lblData4 As Label
    Friend WithEvents lblData2 As Label
    Friend WithEvents lblData0 As Label
    Friend WithEvents txtTitle As TextBox
    Friend WithEvents txtData7 As TextBox
    Friend WithEvents txtData5 As TextBox
    Friend WithEvents txtData3 As TextBox
    Friend WithEvents txtData1 As TextBox
    Friend WithEvents btnClose As Button
    Friend WithEvents txtData4 As TextBox
    Friend WithEvents txtData2 As TextBox
    Friend WithEvents txtData0 As TextBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents lblDate As Label
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents PageSetupDialog1 As PageSetupDialog
    Friend WithEvents grpPrintData As GroupBox
    Friend WithEvents txtData11 As TextBox
    Friend WithEvents txtData10 As TextBox
    Friend WithEvents txtData9 As TextBox
    Friend WithEvents txtData8 As TextBox
    Friend WithEvents lblData11 As Label
    Friend WithEvents lblData10 As Label
    Friend WithEvents lblData9 As Label
    Friend WithEvents lblData8 As Label
End Class
