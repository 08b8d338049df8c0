<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecordEditorControl
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ContentPanel = New System.Windows.Forms.Panel
        Me.PagesPanel = New System.Windows.Forms.Panel
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.ToolBar = New System.Windows.Forms.ToolStrip
        Me.SidePanel = New System.Windows.Forms.Panel
        Me.GridView = New System.Windows.Forms.DataGridView
        Me.ContentPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.PagesPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(171, 10)
        Me.ContentPanel.Name = "Panel1"
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.ContentPanel.Size = New System.Drawing.Size(647, 389)
        Me.ContentPanel.TabIndex = 4
        '
        'PagesPanel
        '
        Me.PagesPanel.AutoScroll = True
        Me.PagesPanel.BackColor = System.Drawing.Color.White
        Me.PagesPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PagesPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PagesPanel.Location = New System.Drawing.Point(0, 3)
        Me.PagesPanel.Name = "Panel4"
        Me.PagesPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.PagesPanel.Size = New System.Drawing.Size(644, 383)
        Me.PagesPanel.TabIndex = 7
        '
        'MainPanel
        '
        Me.MainPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MainPanel.Controls.Add(Me.ContentPanel)
        Me.MainPanel.Controls.Add(Me.SidePanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 25)
        Me.MainPanel.Name = "Panel3"
        Me.MainPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.MainPanel.Size = New System.Drawing.Size(828, 409)
        Me.MainPanel.TabIndex = 12
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(828, 25)
        Me.ToolBar.TabIndex = 11
        '
        'SidePanel
        '
        Me.SidePanel.Controls.Add(Me.GridView)
        Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.SidePanel.Location = New System.Drawing.Point(10, 10)
        Me.SidePanel.Name = "Panel2"
        Me.SidePanel.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.SidePanel.Size = New System.Drawing.Size(161, 389)
        Me.SidePanel.TabIndex = 9
        '
        'GridView
        '
        Me.GridView.AllowUserToAddRows = False
        Me.GridView.AllowUserToDeleteRows = False
        Me.GridView.AllowUserToResizeRows = False
        Me.GridView.BackgroundColor = System.Drawing.Color.White
        Me.GridView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridView.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.GridView.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.GridView.ColumnHeadersHeight = 33
        Me.GridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridView.ColumnHeadersVisible = False
        Me.GridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridView.EnableHeadersVisualStyles = False
        Me.GridView.Location = New System.Drawing.Point(0, 0)
        Me.GridView.Margin = New System.Windows.Forms.Padding(10)
        Me.GridView.MultiSelect = False
        Me.GridView.Name = "Panel5"
        Me.GridView.RowHeadersVisible = False
        Me.GridView.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial Narrow", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.White
        Me.GridView.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.GridView.RowTemplate.Height = 20
        Me.GridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridView.ShowCellToolTips = False
        Me.GridView.ShowEditingIcon = False
        Me.GridView.Size = New System.Drawing.Size(151, 389)
        Me.GridView.StandardTab = True
        Me.GridView.TabIndex = 108
        '
        'RecordEditorControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.ToolBar)
        Me.Name = "RecordEditorControl"
        Me.Size = New System.Drawing.Size(828, 434)
        Me.ContentPanel.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.SidePanel.ResumeLayout(False)
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents PagesPanel As System.Windows.Forms.Panel
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend WithEvents GridView As System.Windows.Forms.DataGridView
End Class
