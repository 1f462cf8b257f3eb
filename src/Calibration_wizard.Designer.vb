<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class calibration_wizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(calibration_wizard))
        Me.txt_title = New System.Windows.Forms.Label()
        Me.cancel_button = New System.Windows.Forms.Button()
        Me.next_button = New System.Windows.Forms.Button()
        Me.back_button = New System.Windows.Forms.Button()
        Me.txt_status = New System.Windows.Forms.Label()
        Me.txt_desc = New System.Windows.Forms.Label()
        Me.tags_grid = New System.Windows.Forms.DataGridView()
        Me.gas_col = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tag_col = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.units_col = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.con_grid = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.con_col = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.unit_col = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.tags_grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.con_grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txt_title
        '
        Me.txt_title.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_title.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_title.Location = New System.Drawing.Point(13, 13)
        Me.txt_title.Name = "txt_title"
        Me.txt_title.Size = New System.Drawing.Size(359, 25)
        Me.txt_title.TabIndex = 0
        Me.txt_title.Text = "TITLE"
        '
        'cancel_button
        '
        Me.cancel_button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cancel_button.Location = New System.Drawing.Point(297, 329)
        Me.cancel_button.Name = "cancel_button"
        Me.cancel_button.Size = New System.Drawing.Size(75, 23)
        Me.cancel_button.TabIndex = 2
        Me.cancel_button.Text = "Cancel"
        Me.cancel_button.UseVisualStyleBackColor = True
        '
        'next_button
        '
        Me.next_button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.next_button.Location = New System.Drawing.Point(216, 329)
        Me.next_button.Name = "next_button"
        Me.next_button.Size = New System.Drawing.Size(75, 23)
        Me.next_button.TabIndex = 1
        Me.next_button.Text = "Next >"
        Me.next_button.UseVisualStyleBackColor = True
        '
        'back_button
        '
        Me.back_button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.back_button.Location = New System.Drawing.Point(135, 329)
        Me.back_button.Name = "back_button"
        Me.back_button.Size = New System.Drawing.Size(75, 23)
        Me.back_button.TabIndex = 0
        Me.back_button.Text = "< Back"
        Me.back_button.UseVisualStyleBackColor = True
        '
        'txt_status
        '
        Me.txt_status.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_status.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_status.Location = New System.Drawing.Point(14, 309)
        Me.txt_status.Name = "txt_status"
        Me.txt_status.Size = New System.Drawing.Size(358, 17)
        Me.txt_status.TabIndex = 4
        Me.txt_status.Text = "status"
        Me.txt_status.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_desc
        '
        Me.txt_desc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_desc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_desc.Location = New System.Drawing.Point(12, 38)
        Me.txt_desc.Name = "txt_desc"
        Me.txt_desc.Size = New System.Drawing.Size(359, 46)
        Me.txt_desc.TabIndex = 5
        Me.txt_desc.Text = "Description"
        '
        'tags_grid
        '
        Me.tags_grid.AllowUserToAddRows = False
        Me.tags_grid.AllowUserToDeleteRows = False
        Me.tags_grid.AllowUserToResizeRows = False
        Me.tags_grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tags_grid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.tags_grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.tags_grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.gas_col, Me.tag_col, Me.units_col})
        Me.tags_grid.Location = New System.Drawing.Point(14, 87)
        Me.tags_grid.MultiSelect = False
        Me.tags_grid.Name = "tags_grid"
        Me.tags_grid.RowHeadersVisible = False
        Me.tags_grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.tags_grid.Size = New System.Drawing.Size(358, 219)
        Me.tags_grid.TabIndex = 0
        '
        'gas_col
        '
        Me.gas_col.HeaderText = "Gases"
        Me.gas_col.Name = "gas_col"
        Me.gas_col.ReadOnly = True
        Me.gas_col.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'tag_col
        '
        Me.tag_col.HeaderText = "Tags"
        Me.tag_col.Name = "tag_col"
        Me.tag_col.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'units_col
        '
        Me.units_col.HeaderText = "Units"
        Me.units_col.Name = "units_col"
        Me.units_col.ReadOnly = True
        '
        'con_grid
        '
        Me.con_grid.AllowUserToAddRows = False
        Me.con_grid.AllowUserToDeleteRows = False
        Me.con_grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.con_grid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.con_grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.con_grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.con_col, Me.unit_col})
        Me.con_grid.Location = New System.Drawing.Point(15, 87)
        Me.con_grid.Name = "con_grid"
        Me.con_grid.ReadOnly = True
        Me.con_grid.RowHeadersVisible = False
        Me.con_grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.con_grid.Size = New System.Drawing.Size(357, 219)
        Me.con_grid.TabIndex = 1
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Gases"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'con_col
        '
        Me.con_col.HeaderText = "Concentrations"
        Me.con_col.Name = "con_col"
        Me.con_col.ReadOnly = True
        Me.con_col.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'unit_col
        '
        Me.unit_col.HeaderText = "Units"
        Me.unit_col.Name = "unit_col"
        Me.unit_col.ReadOnly = True
        Me.unit_col.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'calibration_wizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 364)
        Me.Controls.Add(Me.tags_grid)
        Me.Controls.Add(Me.con_grid)
        Me.Controls.Add(Me.txt_desc)
        Me.Controls.Add(Me.txt_status)
        Me.Controls.Add(Me.back_button)
        Me.Controls.Add(Me.next_button)
        Me.Controls.Add(Me.cancel_button)
        Me.Controls.Add(Me.txt_title)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "calibration_wizard"
        Me.Text = "Calibration Wizard"
        CType(Me.tags_grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.con_grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txt_title As System.Windows.Forms.Label
    Friend WithEvents cancel_button As System.Windows.Forms.Button
    Friend WithEvents next_button As System.Windows.Forms.Button
    Friend WithEvents back_button As System.Windows.Forms.Button
    Friend WithEvents txt_status As System.Windows.Forms.Label
    Friend WithEvents txt_desc As System.Windows.Forms.Label
    Friend WithEvents tags_grid As System.Windows.Forms.DataGridView
    Friend WithEvents gas_col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tag_col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents units_col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents con_grid As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents con_col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents unit_col As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
