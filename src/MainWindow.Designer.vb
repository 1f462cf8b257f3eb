Partial Class MainWindow
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Current Analyzers", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Commands", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Data", System.Windows.Forms.HorizontalAlignment.Left)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainWindow))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabSummary = New System.Windows.Forms.TabPage
        Me.lblSummaryTitle = New System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.lblTableMeasurements = New System.Windows.Forms.Label
        Me.lblTableAnalyzers = New System.Windows.Forms.Label
        Me.analyzerView = New System.Windows.Forms.ListView
        Me.imglist_large_Analyzers = New System.Windows.Forms.ImageList(Me.components)
        Me.imglist_small_Analyzers = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ActionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZeroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CalibrateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.contextmenu_fullscale_reset = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.analyzer_menu_strip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.cursor_timer = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.tmrPlayback = New System.Windows.Forms.Timer(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.port_timer = New System.Windows.Forms.Timer(Me.components)
        Me.barometer_timer = New System.Windows.Forms.Timer(Me.components)
        Me.PrintForm1 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(Me.components)
        Me.bckgrnd_alarm = New System.ComponentModel.BackgroundWorker
        Me.tmrDemo = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.tabSummary.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.contextmenu_fullscale_reset.SuspendLayout()
        Me.analyzer_menu_strip.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabSummary)
        Me.TabControl1.HotTrack = True
        Me.TabControl1.ImageList = Me.imglist_small_Analyzers
        Me.TabControl1.Location = New System.Drawing.Point(12, 27)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(760, 565)
        Me.TabControl1.TabIndex = 0
        '
        'tabSummary
        '
        Me.tabSummary.BackColor = System.Drawing.Color.Transparent
        Me.tabSummary.Controls.Add(Me.lblSummaryTitle)
        Me.tabSummary.Controls.Add(Me.DataGridView1)
        Me.tabSummary.Controls.Add(Me.lblTableMeasurements)
        Me.tabSummary.Controls.Add(Me.lblTableAnalyzers)
        Me.tabSummary.Controls.Add(Me.analyzerView)
        Me.tabSummary.ImageIndex = 3
        Me.tabSummary.Location = New System.Drawing.Point(4, 23)
        Me.tabSummary.Name = "tabSummary"
        Me.tabSummary.Size = New System.Drawing.Size(752, 538)
        Me.tabSummary.TabIndex = 0
        Me.tabSummary.Text = "Summary"
        Me.tabSummary.UseVisualStyleBackColor = True
        '
        'lblSummaryTitle
        '
        Me.lblSummaryTitle.AutoSize = True
        Me.lblSummaryTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummaryTitle.Location = New System.Drawing.Point(314, 15)
        Me.lblSummaryTitle.Name = "lblSummaryTitle"
        Me.lblSummaryTitle.Size = New System.Drawing.Size(129, 16)
        Me.lblSummaryTitle.TabIndex = 5
        Me.lblSummaryTitle.Text = "Summary Display"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.RowTemplate.Height = 28
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.Location = New System.Drawing.Point(0, 34)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.ShowCellToolTips = False
        Me.DataGridView1.ShowEditingIcon = False
        Me.DataGridView1.Size = New System.Drawing.Size(746, 273)
        Me.DataGridView1.TabIndex = 4
        '
        'lblTableMeasurements
        '
        Me.lblTableMeasurements.AutoSize = True
        Me.lblTableMeasurements.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTableMeasurements.Location = New System.Drawing.Point(3, 170)
        Me.lblTableMeasurements.Name = "lblTableMeasurements"
        Me.lblTableMeasurements.Size = New System.Drawing.Size(0, 17)
        Me.lblTableMeasurements.TabIndex = 3
        '
        'lblTableAnalyzers
        '
        Me.lblTableAnalyzers.AutoSize = True
        Me.lblTableAnalyzers.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTableAnalyzers.Location = New System.Drawing.Point(189, 28)
        Me.lblTableAnalyzers.Name = "lblTableAnalyzers"
        Me.lblTableAnalyzers.Size = New System.Drawing.Size(0, 17)
        Me.lblTableAnalyzers.TabIndex = 2
        '
        'analyzerView
        '
        Me.analyzerView.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.analyzerView.Alignment = System.Windows.Forms.ListViewAlignment.SnapToGrid
        Me.analyzerView.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.analyzerView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.analyzerView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ListViewGroup1.Header = "Current Analyzers"
        ListViewGroup1.Name = "ListViewGroup1"
        ListViewGroup2.Header = "Commands"
        ListViewGroup2.Name = "ListViewGroup2"
        ListViewGroup3.Header = "Data"
        ListViewGroup3.Name = "ListViewGroup3"
        Me.analyzerView.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3})
        Me.analyzerView.LargeImageList = Me.imglist_large_Analyzers
        Me.analyzerView.Location = New System.Drawing.Point(3, 329)
        Me.analyzerView.MultiSelect = False
        Me.analyzerView.Name = "analyzerView"
        Me.analyzerView.ShowItemToolTips = True
        Me.analyzerView.Size = New System.Drawing.Size(746, 205)
        Me.analyzerView.TabIndex = 0
        Me.analyzerView.UseCompatibleStateImageBehavior = False
        Me.analyzerView.View = System.Windows.Forms.View.Tile
        '
        'imglist_large_Analyzers
        '
        Me.imglist_large_Analyzers.ImageStream = CType(resources.GetObject("imglist_large_Analyzers.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglist_large_Analyzers.TransparentColor = System.Drawing.Color.Transparent
        Me.imglist_large_Analyzers.Images.SetKeyName(0, "green_chartlink.gif")
        Me.imglist_large_Analyzers.Images.SetKeyName(1, "black_chartlink.gif")
        Me.imglist_large_Analyzers.Images.SetKeyName(2, "red_chartlink.gif")
        Me.imglist_large_Analyzers.Images.SetKeyName(3, "blue_chartlink.png")
        Me.imglist_large_Analyzers.Images.SetKeyName(4, "blue_config.png")
        Me.imglist_large_Analyzers.Images.SetKeyName(5, "blue_delete.png")
        Me.imglist_large_Analyzers.Images.SetKeyName(6, "blue_gallerylink.png")
        Me.imglist_large_Analyzers.Images.SetKeyName(7, "blue_imagelink.png")
        Me.imglist_large_Analyzers.Images.SetKeyName(8, "blue_print.png")
        Me.imglist_large_Analyzers.Images.SetKeyName(9, "blue_view.png")
        Me.imglist_large_Analyzers.Images.SetKeyName(10, "blue_edit.png")
        Me.imglist_large_Analyzers.Images.SetKeyName(11, "data.png")
        Me.imglist_large_Analyzers.Images.SetKeyName(12, "red_view.png")
        Me.imglist_large_Analyzers.Images.SetKeyName(13, "blue_right.png")
        Me.imglist_large_Analyzers.Images.SetKeyName(14, "blue_stop.png")
        Me.imglist_large_Analyzers.Images.SetKeyName(15, "erase.png")
        '
        'imglist_small_Analyzers
        '
        Me.imglist_small_Analyzers.ImageStream = CType(resources.GetObject("imglist_small_Analyzers.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglist_small_Analyzers.TransparentColor = System.Drawing.Color.Transparent
        Me.imglist_small_Analyzers.Images.SetKeyName(0, "green_chartlink.gif")
        Me.imglist_small_Analyzers.Images.SetKeyName(1, "black_chartlink.gif")
        Me.imglist_small_Analyzers.Images.SetKeyName(2, "red_chartlink.gif")
        Me.imglist_small_Analyzers.Images.SetKeyName(3, "blue_view.png")
        Me.imglist_small_Analyzers.Images.SetKeyName(4, "green_edit.png")
        Me.imglist_small_Analyzers.Images.SetKeyName(5, "black_edit.png")
        Me.imglist_small_Analyzers.Images.SetKeyName(6, "red_edit.png")
        Me.imglist_small_Analyzers.Images.SetKeyName(7, "blue_up.png")
        Me.imglist_small_Analyzers.Images.SetKeyName(8, "blue_down.png")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ActionToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(783, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.PrintToolStripMenuItem, Me.ToolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Image = CType(resources.GetObject("FileToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(220, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.PrintToolStripMenuItem.Text = "Print Analyzers' Data"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(220, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ActionToolStripMenuItem
        '
        Me.ActionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZeroToolStripMenuItem, Me.ResetToolStripMenuItem, Me.VersionToolStripMenuItem, Me.CalibrateToolStripMenuItem})
        Me.ActionToolStripMenuItem.Image = CType(resources.GetObject("ActionToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ActionToolStripMenuItem.Name = "ActionToolStripMenuItem"
        Me.ActionToolStripMenuItem.Size = New System.Drawing.Size(70, 20)
        Me.ActionToolStripMenuItem.Text = "Action"
        '
        'ZeroToolStripMenuItem
        '
        Me.ZeroToolStripMenuItem.Name = "ZeroToolStripMenuItem"
        Me.ZeroToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.ZeroToolStripMenuItem.Text = "Zero"
        '
        'ResetToolStripMenuItem
        '
        Me.ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        Me.ResetToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.ResetToolStripMenuItem.Text = "Reset"
        '
        'VersionToolStripMenuItem
        '
        Me.VersionToolStripMenuItem.Name = "VersionToolStripMenuItem"
        Me.VersionToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.VersionToolStripMenuItem.Text = "Version"
        '
        'CalibrateToolStripMenuItem
        '
        Me.CalibrateToolStripMenuItem.Name = "CalibrateToolStripMenuItem"
        Me.CalibrateToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.CalibrateToolStripMenuItem.Text = "Calibrate"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfigurationToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Image = CType(resources.GetObject("ToolsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(64, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'ConfigurationToolStripMenuItem
        '
        Me.ConfigurationToolStripMenuItem.Name = "ConfigurationToolStripMenuItem"
        Me.ConfigurationToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.ConfigurationToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.ConfigurationToolStripMenuItem.Text = "Configuration"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Image = CType(resources.GetObject("HelpToolStripMenuItem.Image"), System.Drawing.Image)
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'contextmenu_fullscale_reset
        '
        Me.contextmenu_fullscale_reset.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.contextmenu_fullscale_reset.Name = "contextmenu_fullscale_reset"
        Me.contextmenu_fullscale_reset.Size = New System.Drawing.Size(202, 26)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem1.Text = "Reset Fullscale Min/Max"
        '
        'analyzer_menu_strip
        '
        Me.analyzer_menu_strip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3})
        Me.analyzer_menu_strip.Name = "analyzer_menu_strip"
        Me.analyzer_menu_strip.Size = New System.Drawing.Size(122, 48)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(121, 22)
        Me.ToolStripMenuItem2.Text = "Calibrate"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(121, 22)
        Me.ToolStripMenuItem3.Text = "Reset"
        '
        'cursor_timer
        '
        Me.cursor_timer.Interval = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 582)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(783, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'PrintForm1
        '
        Me.PrintForm1.DocumentName = "document"
        Me.PrintForm1.Form = Me
        Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPrinter
        Me.PrintForm1.PrinterSettings = CType(resources.GetObject("PrintForm1.PrinterSettings"), System.Drawing.Printing.PrinterSettings)
        Me.PrintForm1.PrintFileName = Nothing
        '
        'MainWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(783, 604)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainWindow"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "InfraView"
        Me.TabControl1.ResumeLayout(False)
        Me.tabSummary.ResumeLayout(False)
        Me.tabSummary.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.contextmenu_fullscale_reset.ResumeLayout(False)
        Me.analyzer_menu_strip.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabSummary As System.Windows.Forms.TabPage
    Friend WithEvents lblTableMeasurements As System.Windows.Forms.Label
    Friend WithEvents lblTableAnalyzers As System.Windows.Forms.Label
    Friend WithEvents analyzerView As System.Windows.Forms.ListView
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents lblSummaryTitle As System.Windows.Forms.Label
    Friend WithEvents imglist_large_Analyzers As System.Windows.Forms.ImageList
    Friend WithEvents imglist_small_Analyzers As System.Windows.Forms.ImageList
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip

End Class
