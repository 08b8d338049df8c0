<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ObjectBrowser
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.ItemColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SearchBox = New DrataLor.ocxBuscar()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.RecordCountLabel = New System.Windows.Forms.Label()
        Me.FilterLabel = New System.Windows.Forms.Label()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.DateSelector = New DrataLor.ocxSeleccionFecha()
        Me.CommandBar = New DrataLor.ocxComandos()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FooterPanel.SuspendLayout()
        Me.FilterPanel.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.AllowUserToResizeRows = False
        Me.Grid.BackgroundColor = System.Drawing.Color.White
        Me.Grid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Grid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.Grid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1
        Me.Grid.ColumnHeadersHeight = 33
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ItemColumn})
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.EnableHeadersVisualStyles = False
        Me.Grid.Location = New System.Drawing.Point(0, 100)
        Me.Grid.Margin = New System.Windows.Forms.Padding(10)
        Me.Grid.MultiSelect = False
        Me.Grid.Name = "Grid"
        Me.Grid.RowHeadersVisible = False
        Me.Grid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        dataGridViewCellStyle2.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid.RowsDefaultCellStyle = dataGridViewCellStyle2
        Me.Grid.RowTemplate.Height = 18
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.ShowCellToolTips = False
        Me.Grid.ShowEditingIcon = False
        Me.Grid.Size = New System.Drawing.Size(675, 282)
        Me.Grid.TabIndex = 0
        '
        'ItemColumn
        '
        dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ItemColumn.DefaultCellStyle = dataGridViewCellStyle3
        Me.ItemColumn.HeaderText = "Id"
        Me.ItemColumn.Name = "ItemColumn"
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchBox.Location = New System.Drawing.Point(0, 60)
        Me.SearchBox.Name = "SearchBox"
        Me.SearchBox.Size = New System.Drawing.Size(675, 40)
        Me.SearchBox.TabIndex = 14
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(675, 25)
        Me.ToolBar.TabIndex = 13
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.Black
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 382)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(675, 1)
        Me.BottomPanel.TabIndex = 41
        '
        'FooterPanel
        '
        Me.FooterPanel.AutoSize = True
        Me.FooterPanel.Controls.Add(Me.FilterPanel)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(0, 383)
        Me.FooterPanel.Name = "FooterPanel"
        Me.FooterPanel.Size = New System.Drawing.Size(675, 25)
        Me.FooterPanel.TabIndex = 42
        '
        'FilterPanel
        '
        Me.FilterPanel.Controls.Add(Me.RecordCountLabel)
        Me.FilterPanel.Controls.Add(Me.FilterLabel)
        Me.FilterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FilterPanel.Location = New System.Drawing.Point(0, 0)
        Me.FilterPanel.Name = "FilterPanel"
        Me.FilterPanel.Size = New System.Drawing.Size(675, 25)
        Me.FilterPanel.TabIndex = 5
        '
        'RecordCountLabel
        '
        Me.RecordCountLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.RecordCountLabel.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RecordCountLabel.Location = New System.Drawing.Point(122, 0)
        Me.RecordCountLabel.Name = "RecordCountLabel"
        Me.RecordCountLabel.Size = New System.Drawing.Size(90, 25)
        Me.RecordCountLabel.TabIndex = 7
        Me.RecordCountLabel.Text = "0"
        Me.RecordCountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FilterLabel
        '
        Me.FilterLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.FilterLabel.Location = New System.Drawing.Point(0, 0)
        Me.FilterLabel.Name = "FilterLabel"
        Me.FilterLabel.Size = New System.Drawing.Size(122, 25)
        Me.FilterLabel.TabIndex = 4
        Me.FilterLabel.Text = "Resultados: "
        Me.FilterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DetailPanel
        '
        Me.DetailPanel.Controls.Add(Me.DateSelector)
        Me.DetailPanel.Location = New System.Drawing.Point(287, 99)
        Me.DetailPanel.Name = "DetailPanel"
        Me.DetailPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.DetailPanel.Size = New System.Drawing.Size(245, 243)
        Me.DetailPanel.TabIndex = 43
        Me.DetailPanel.Visible = False
        '
        'DateSelector
        '
        Me.DateSelector.AutoSize = True
        Me.DateSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateSelector.FechaIni = New Date(2012, 11, 28, 20, 44, 46, 537)
        Me.DateSelector.Location = New System.Drawing.Point(3, 3)
        Me.DateSelector.Name = "pnlFechas"
        Me.DateSelector.Size = New System.Drawing.Size(239, 237)
        Me.DateSelector.TabIndex = 0
        Me.DateSelector.TipoFecha = CType(0, Byte)
        '
        'CommandBar
        '
        Me.CommandBar.BackColor = System.Drawing.Color.White
        Me.CommandBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandBar.Location = New System.Drawing.Point(0, 25)
        Me.CommandBar.MaximumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.MinimumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.Name = "CommandBar"
        Me.CommandBar.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.CommandBar.Size = New System.Drawing.Size(675, 35)
        Me.CommandBar.TabIndex = 44
        Me.CommandBar.TabStop = False
        '
        'ObjectBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.DetailPanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.SearchBox)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.CommandBar)
        Me.Controls.Add(Me.ToolBar)
        Me.Name = "conGenericoGrid_VB"
        Me.Size = New System.Drawing.Size(675, 408)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FooterPanel.ResumeLayout(False)
        Me.FilterPanel.ResumeLayout(False)
        Me.DetailPanel.ResumeLayout(False)
        Me.DetailPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents ItemColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SearchBox As DrataLor.ocxBuscar
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents RecordCountLabel As System.Windows.Forms.Label
    Friend WithEvents FilterLabel As System.Windows.Forms.Label
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents DateSelector As DrataLor.ocxSeleccionFecha
    Friend WithEvents CommandBar As DrataLor.ocxComandos
End Class
