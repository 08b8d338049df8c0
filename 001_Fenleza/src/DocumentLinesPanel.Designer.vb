<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class DocumentLinesPanel
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.ContentPanel = New System.Windows.Forms.Panel
        Me.GridPanel = New System.Windows.Forms.Panel
        Me.LinesGrid = New System.Windows.Forms.DataGridView
        Me.SidebarPanel = New System.Windows.Forms.Panel
        Me.SummaryGrid = New System.Windows.Forms.DataGridView
        Me.SearchBox = New DrataLor.ocxBuscar
        Me.ToolBar = New System.Windows.Forms.ToolStrip
        Me.MainPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.GridPanel.SuspendLayout()
        CType(Me.LinesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SidebarPanel.SuspendLayout()
        CType(Me.SummaryGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.ContentPanel)
        Me.MainPanel.Controls.Add(Me.SearchBox)
        Me.MainPanel.Controls.Add(Me.ToolBar)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(755, 457)
        Me.MainPanel.TabIndex = 26
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.GridPanel)
        Me.ContentPanel.Controls.Add(Me.SidebarPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 60)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.ContentPanel.Size = New System.Drawing.Size(755, 397)
        Me.ContentPanel.TabIndex = 0
        '
        'GridPanel
        '
        Me.GridPanel.Controls.Add(Me.LinesGrid)
        Me.GridPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridPanel.Location = New System.Drawing.Point(196, 10)
        Me.GridPanel.Name = "GridPanel"
        Me.GridPanel.Padding = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.GridPanel.Size = New System.Drawing.Size(549, 377)
        Me.GridPanel.TabIndex = 0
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
        Me.LinesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LinesGrid.EnableHeadersVisualStyles = False
        Me.LinesGrid.Location = New System.Drawing.Point(0, 3)
        Me.LinesGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.LinesGrid.Name = "LinesGrid"
        Me.LinesGrid.RowHeadersVisible = False
        Me.LinesGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinesGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.LinesGrid.RowTemplate.Height = 18
        Me.LinesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LinesGrid.ShowCellToolTips = False
        Me.LinesGrid.ShowEditingIcon = False
        Me.LinesGrid.Size = New System.Drawing.Size(546, 371)
        Me.LinesGrid.TabIndex = 0
        '
        'SidebarPanel
        '
        Me.SidebarPanel.Controls.Add(Me.SummaryGrid)
        Me.SidebarPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.SidebarPanel.Location = New System.Drawing.Point(10, 10)
        Me.SidebarPanel.Name = "SidebarPanel"
        Me.SidebarPanel.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.SidebarPanel.Size = New System.Drawing.Size(186, 377)
        Me.SidebarPanel.TabIndex = 1
        '
        'SummaryGrid
        '
        Me.SummaryGrid.AllowUserToAddRows = False
        Me.SummaryGrid.AllowUserToDeleteRows = False
        Me.SummaryGrid.AllowUserToResizeRows = False
        Me.SummaryGrid.BackgroundColor = System.Drawing.Color.White
        Me.SummaryGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SummaryGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.SummaryGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SummaryGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.SummaryGrid.ColumnHeadersHeight = 33
        Me.SummaryGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.SummaryGrid.ColumnHeadersVisible = False
        Me.SummaryGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SummaryGrid.EnableHeadersVisualStyles = False
        Me.SummaryGrid.Location = New System.Drawing.Point(0, 0)
        Me.SummaryGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.SummaryGrid.MultiSelect = False
        Me.SummaryGrid.Name = "SummaryGrid"
        Me.SummaryGrid.RowHeadersVisible = False
        Me.SummaryGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.White
        Me.SummaryGrid.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.SummaryGrid.RowTemplate.Height = 20
        Me.SummaryGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.SummaryGrid.ShowCellToolTips = False
        Me.SummaryGrid.ShowEditingIcon = False
        Me.SummaryGrid.Size = New System.Drawing.Size(176, 377)
        Me.SummaryGrid.StandardTab = True
        Me.SummaryGrid.TabIndex = 0
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchBox.Location = New System.Drawing.Point(0, 25)
        Me.SearchBox.Name = "SearchBox"
        Me.SearchBox.Size = New System.Drawing.Size(755, 35)
        Me.SearchBox.TabIndex = 1
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(755, 25)
        Me.ToolBar.TabIndex = 20
        '
        'DocumentLinesPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.MainPanel)
        Me.Name = "DocumentLinesPanel"
        Me.Size = New System.Drawing.Size(755, 457)
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.GridPanel.ResumeLayout(False)
        CType(Me.LinesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SidebarPanel.ResumeLayout(False)
        CType(Me.SummaryGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents GridPanel As System.Windows.Forms.Panel
    Friend WithEvents LinesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SidebarPanel As System.Windows.Forms.Panel
    Friend WithEvents SummaryGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SearchBox As DrataLor.ocxBuscar
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip

End Class
