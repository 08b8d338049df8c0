<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkflowLinesPanel
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LinesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents HeaderColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.LinesGrid = New System.Windows.Forms.DataGridView()
        Me.HeaderColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        CType(Me.LinesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LinesGrid
        '
        Me.LinesGrid.AllowUserToAddRows = False
        Me.LinesGrid.AllowUserToDeleteRows = False
        Me.LinesGrid.AllowUserToResizeRows = False
        Me.LinesGrid.BackgroundColor = System.Drawing.Color.White
        Me.LinesGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LinesGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.LinesGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LinesGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.LinesGrid.ColumnHeadersHeight = 33
        Me.LinesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.LinesGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.HeaderColumn})
        Me.LinesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LinesGrid.EnableHeadersVisualStyles = False
        Me.LinesGrid.Location = New System.Drawing.Point(0, 25)
        Me.LinesGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.LinesGrid.MultiSelect = False
        Me.LinesGrid.Name = "dgvLista"
        Me.LinesGrid.RowHeadersVisible = False
        Me.LinesGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinesGrid.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.LinesGrid.RowTemplate.Height = 18
        Me.LinesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LinesGrid.ShowCellToolTips = False
        Me.LinesGrid.ShowEditingIcon = False
        Me.LinesGrid.Size = New System.Drawing.Size(933, 421)
        Me.LinesGrid.TabIndex = 5
        '
        'HeaderColumn
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.HeaderColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.HeaderColumn.HeaderText = ""
        Me.HeaderColumn.Name = "Column20"
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "tsEdicion"
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(933, 25)
        Me.ToolBar.TabIndex = 6
        '
        'WorkflowLinesPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.LinesGrid)
        Me.Controls.Add(Me.ToolBar)
        Me.Name = "WorkflowLinesPanel"
        Me.Size = New System.Drawing.Size(933, 446)
        CType(Me.LinesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
