<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CounterView
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ContainerPanel = New System.Windows.Forms.Panel()
        Me.HistoryPanel = New System.Windows.Forms.Panel()
        Me.HistoryGrid = New System.Windows.Forms.DataGridView()
        Me.CommandBar = New DrataLor.ocxComandos()
        Me.GridToolStrip = New System.Windows.Forms.ToolStrip()
        Me.CountersPanel = New System.Windows.Forms.Panel()
        Me.CountersGrid = New System.Windows.Forms.DataGridView()
        Me.CountersToolStrip = New System.Windows.Forms.ToolStrip()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.ButtonBar = New ButtonListPanel()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DatePanel = New System.Windows.Forms.Panel()
        Me.DateSelector = New DrataLor.ocxSeleccionFecha()
        Me.ContainerPanel.SuspendLayout()
        Me.HistoryPanel.SuspendLayout()
        CType(Me.HistoryGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CountersPanel.SuspendLayout()
        CType(Me.CountersGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderPanel.SuspendLayout()
        Me.DatePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContainerPanel
        '
        Me.ContainerPanel.Controls.Add(Me.HistoryPanel)
        Me.ContainerPanel.Controls.Add(Me.CountersPanel)
        Me.ContainerPanel.Controls.Add(Me.HeaderPanel)
        Me.ContainerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContainerPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContainerPanel.Name = "Panel1"
        Me.ContainerPanel.Size = New System.Drawing.Size(666, 463)
        Me.ContainerPanel.TabIndex = 27
        '
        'HistoryPanel
        '
        Me.HistoryPanel.BackColor = System.Drawing.Color.White
        Me.HistoryPanel.Controls.Add(Me.DatePanel)
        Me.HistoryPanel.Controls.Add(Me.HistoryGrid)
        Me.HistoryPanel.Controls.Add(Me.CommandBar)
        Me.HistoryPanel.Controls.Add(Me.GridToolStrip)
        Me.HistoryPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HistoryPanel.Location = New System.Drawing.Point(0, 27)
        Me.HistoryPanel.Name = "pnl_Historico"
        Me.HistoryPanel.Size = New System.Drawing.Size(666, 436)
        Me.HistoryPanel.TabIndex = 107
        Me.HistoryPanel.Visible = False
        '
        'HistoryGrid
        '
        Me.HistoryGrid.AllowUserToAddRows = False
        Me.HistoryGrid.AllowUserToDeleteRows = False
        Me.HistoryGrid.AllowUserToResizeRows = False
        Me.HistoryGrid.BackgroundColor = System.Drawing.Color.White
        Me.HistoryGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HistoryGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.HistoryGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.HistoryGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.HistoryGrid.ColumnHeadersHeight = 18
        Me.HistoryGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.HistoryGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HistoryGrid.EnableHeadersVisualStyles = False
        Me.HistoryGrid.Location = New System.Drawing.Point(0, 60)
        Me.HistoryGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.HistoryGrid.MultiSelect = False
        Me.HistoryGrid.Name = "dgr_Detalle"
        Me.HistoryGrid.RowHeadersVisible = False
        Me.HistoryGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HistoryGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.HistoryGrid.RowTemplate.Height = 18
        Me.HistoryGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.HistoryGrid.ShowCellToolTips = False
        Me.HistoryGrid.ShowEditingIcon = False
        Me.HistoryGrid.Size = New System.Drawing.Size(666, 376)
        Me.HistoryGrid.TabIndex = 7
        '
        'CommandBar
        '
        Me.CommandBar.BackColor = System.Drawing.Color.White
        Me.CommandBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandBar.Location = New System.Drawing.Point(0, 25)
        Me.CommandBar.MaximumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.MinimumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.Name = "ocxPVentas"
        Me.CommandBar.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.CommandBar.Size = New System.Drawing.Size(666, 35)
        Me.CommandBar.TabIndex = 21
        Me.CommandBar.TabStop = False
        '
        'GridToolStrip
        '
        Me.GridToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.GridToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.GridToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.GridToolStrip.Name = "tvs_Detalle"
        Me.GridToolStrip.ShowItemToolTips = False
        Me.GridToolStrip.Size = New System.Drawing.Size(666, 25)
        Me.GridToolStrip.TabIndex = 20
        '
        'CountersPanel
        '
        Me.CountersPanel.BackColor = System.Drawing.Color.White
        Me.CountersPanel.Controls.Add(Me.CountersGrid)
        Me.CountersPanel.Controls.Add(Me.CountersToolStrip)
        Me.CountersPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CountersPanel.Location = New System.Drawing.Point(0, 27)
        Me.CountersPanel.Name = "pnl_Detalle"
        Me.CountersPanel.Size = New System.Drawing.Size(666, 436)
        Me.CountersPanel.TabIndex = 106
        '
        'CountersGrid
        '
        Me.CountersGrid.AllowUserToAddRows = False
        Me.CountersGrid.AllowUserToDeleteRows = False
        Me.CountersGrid.AllowUserToResizeRows = False
        Me.CountersGrid.BackgroundColor = System.Drawing.Color.White
        Me.CountersGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CountersGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.CountersGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CountersGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.CountersGrid.ColumnHeadersHeight = 18
        Me.CountersGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.CountersGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CountersGrid.EnableHeadersVisualStyles = False
        Me.CountersGrid.Location = New System.Drawing.Point(0, 25)
        Me.CountersGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.CountersGrid.MultiSelect = False
        Me.CountersGrid.Name = "dgr_Reportes"
        Me.CountersGrid.RowHeadersVisible = False
        Me.CountersGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountersGrid.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.CountersGrid.RowTemplate.Height = 18
        Me.CountersGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CountersGrid.ShowCellToolTips = False
        Me.CountersGrid.ShowEditingIcon = False
        Me.CountersGrid.Size = New System.Drawing.Size(666, 411)
        Me.CountersGrid.TabIndex = 7
        '
        'CountersToolStrip
        '
        Me.CountersToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.CountersToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.CountersToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.CountersToolStrip.Name = "tvs_Reportes"
        Me.CountersToolStrip.ShowItemToolTips = False
        Me.CountersToolStrip.Size = New System.Drawing.Size(666, 25)
        Me.CountersToolStrip.TabIndex = 20
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoSize = True
        Me.HeaderPanel.BackColor = System.Drawing.Color.White
        Me.HeaderPanel.Controls.Add(Me.ButtonBar)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "pnl_Reportes"
        Me.HeaderPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.HeaderPanel.Size = New System.Drawing.Size(666, 27)
        Me.HeaderPanel.TabIndex = 105
        Me.HeaderPanel.TabStop = True
        '
        'ButtonBar
        '
        Me.ButtonBar.AutoSize = True
        Me.ButtonBar.BackColor = System.Drawing.Color.White
        Me.ButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonBar.Location = New System.Drawing.Point(5, 5)
        Me.ButtonBar.Name = "ocxHistorico"
        Me.ButtonBar.Size = New System.Drawing.Size(656, 17)
        Me.ButtonBar.TabIndex = 7
        Me.ButtonBar.TabStop = False
        '
        'DatePanel
        '
        Me.DatePanel.Controls.Add(Me.DateSelector)
        Me.DatePanel.Location = New System.Drawing.Point(211, 97)
        Me.DatePanel.Name = "pnl_FiltroFecha"
        Me.DatePanel.Padding = New System.Windows.Forms.Padding(3)
        Me.DatePanel.Size = New System.Drawing.Size(245, 243)
        Me.DatePanel.TabIndex = 29
        Me.DatePanel.Visible = False
        '
        'DateSelector
        '
        Me.DateSelector.AutoSize = True
        Me.DateSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateSelector.FechaIni = New Date(2016, 7, 14, 16, 54, 55, 166)
        Me.DateSelector.Location = New System.Drawing.Point(3, 3)
        Me.DateSelector.Name = "ocxSelFecha"
        Me.DateSelector.Size = New System.Drawing.Size(239, 237)
        Me.DateSelector.TabIndex = 0
        Me.DateSelector.TipoFecha = CType(0, Byte)
        '
        'CounterView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ContainerPanel)
        Me.Name = "CounterView"
        Me.Size = New System.Drawing.Size(666, 463)
        Me.ContainerPanel.ResumeLayout(False)
        Me.ContainerPanel.PerformLayout()
        Me.HistoryPanel.ResumeLayout(False)
        Me.HistoryPanel.PerformLayout()
        CType(Me.HistoryGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CountersPanel.ResumeLayout(False)
        Me.CountersPanel.PerformLayout()
        CType(Me.CountersGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.DatePanel.ResumeLayout(False)
        Me.DatePanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContainerPanel As System.Windows.Forms.Panel
    Friend WithEvents CountersToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents CountersGrid As System.Windows.Forms.DataGridView
    Friend WithEvents CountersPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents ButtonBar As ButtonListPanel
    Friend WithEvents HistoryPanel As System.Windows.Forms.Panel
    Friend WithEvents HistoryGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GridToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents CommandBar As DrataLor.ocxComandos
    Friend WithEvents DatePanel As System.Windows.Forms.Panel
    Friend WithEvents DateSelector As DrataLor.ocxSeleccionFecha

End Class
