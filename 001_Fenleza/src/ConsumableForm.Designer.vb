<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class ConsumableForm
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents SearchBox As DrataLor.ocxBuscar
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents FirstColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatusPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusLabelsPanel As System.Windows.Forms.Panel
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents UncheckAllButton As System.Windows.Forms.Button
    Friend WithEvents CheckAllButton As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.SearchBox = New DrataLor.ocxBuscar()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.FirstColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.StatusLabelsPanel = New System.Windows.Forms.Panel()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.UncheckAllButton = New System.Windows.Forms.Button()
        Me.CheckAllButton = New System.Windows.Forms.Button()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusPanel.SuspendLayout()
        Me.StatusLabelsPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip
        '
        Me.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.ShowItemToolTips = False
        Me.ToolStrip.Size = New System.Drawing.Size(834, 25)
        Me.ToolStrip.TabIndex = 11
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchBox.Location = New System.Drawing.Point(0, 25)
        Me.SearchBox.Name = "Buscar"
        Me.SearchBox.Size = New System.Drawing.Size(834, 40)
        Me.SearchBox.TabIndex = 12
        '
        'DataGrid
        '
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.AllowUserToDeleteRows = False
        Me.DataGrid.AllowUserToResizeRows = False
        Me.DataGrid.BackgroundColor = System.Drawing.Color.White
        Me.DataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.DataGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGrid.ColumnHeadersHeight = 33
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FirstColumn})
        Me.DataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid.EnableHeadersVisualStyles = False
        Me.DataGrid.Location = New System.Drawing.Point(0, 93)
        Me.DataGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.DataGrid.MultiSelect = False
        Me.DataGrid.Name = "GridResultados"
        Me.DataGrid.RowHeadersVisible = False
        Me.DataGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGrid.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGrid.RowTemplate.Height = 18
        Me.DataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGrid.ShowCellToolTips = False
        Me.DataGrid.ShowEditingIcon = False
        Me.DataGrid.Size = New System.Drawing.Size(834, 397)
        Me.DataGrid.TabIndex = 0
        '
        'FirstColumn
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.FirstColumn.DefaultCellStyle = DataGridViewCellStyle2
        Me.FirstColumn.HeaderText = ""
        Me.FirstColumn.Name = "Seleccionado"
        '
        'StatusPanel
        '
        Me.StatusPanel.AutoSize = True
        Me.StatusPanel.Controls.Add(Me.StatusLabelsPanel)
        Me.StatusPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusPanel.Location = New System.Drawing.Point(0, 490)
        Me.StatusPanel.Name = "Pie"
        Me.StatusPanel.Size = New System.Drawing.Size(834, 25)
        Me.StatusPanel.TabIndex = 43
        '
        'StatusLabelsPanel
        '
        Me.StatusLabelsPanel.Controls.Add(Me.CountLabel)
        Me.StatusLabelsPanel.Controls.Add(Me.TitleLabel)
        Me.StatusLabelsPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusLabelsPanel.Location = New System.Drawing.Point(0, 0)
        Me.StatusLabelsPanel.Name = "pnlTotales"
        Me.StatusLabelsPanel.Size = New System.Drawing.Size(834, 25)
        Me.StatusLabelsPanel.TabIndex = 5
        '
        'CountLabel
        '
        Me.CountLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.CountLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountLabel.Location = New System.Drawing.Point(122, 0)
        Me.CountLabel.Name = "msg"
        Me.CountLabel.Size = New System.Drawing.Size(90, 25)
        Me.CountLabel.TabIndex = 7
        Me.CountLabel.Text = "9999999"
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TitleLabel
        '
        Me.TitleLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.TitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.TitleLabel.Name = "lblTituloTotales"
        Me.TitleLabel.Size = New System.Drawing.Size(122, 25)
        Me.TitleLabel.TabIndex = 4
        Me.TitleLabel.Text = "Total registros:"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonPanel
        '
        Me.ButtonPanel.AutoSize = True
        Me.ButtonPanel.Controls.Add(Me.UncheckAllButton)
        Me.ButtonPanel.Controls.Add(Me.CheckAllButton)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonPanel.Location = New System.Drawing.Point(0, 65)
        Me.ButtonPanel.Name = "pnlPdf"
        Me.ButtonPanel.Size = New System.Drawing.Size(834, 28)
        Me.ButtonPanel.TabIndex = 44
        '
        'UncheckAllButton
        '
        Me.UncheckAllButton.BackColor = System.Drawing.Color.White
        Me.UncheckAllButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.UncheckAllButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UncheckAllButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.UncheckAllButton.Location = New System.Drawing.Point(116, 2)
        Me.UncheckAllButton.Name = "btnRpt"
        Me.UncheckAllButton.Size = New System.Drawing.Size(101, 23)
        Me.UncheckAllButton.TabIndex = 1
        Me.UncheckAllButton.Text = "       Reporte"
        Me.UncheckAllButton.UseVisualStyleBackColor = False
        '
        'CheckAllButton
        '
        Me.CheckAllButton.BackColor = System.Drawing.Color.White
        Me.CheckAllButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.CheckAllButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckAllButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckAllButton.Location = New System.Drawing.Point(10, 2)
        Me.CheckAllButton.Name = "btnPdf"
        Me.CheckAllButton.Size = New System.Drawing.Size(100, 23)
        Me.CheckAllButton.TabIndex = 0
        Me.CheckAllButton.Text = "       Exportar a PDF"
        Me.CheckAllButton.UseVisualStyleBackColor = False
        '
        'ConsumableForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.DataGrid)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.StatusPanel)
        Me.Controls.Add(Me.SearchBox)
        Me.Controls.Add(Me.ToolStrip)
        Me.Name = "ConsumableForm"
        Me.Size = New System.Drawing.Size(834, 515)
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusPanel.ResumeLayout(False)
        Me.StatusLabelsPanel.ResumeLayout(False)
        Me.ButtonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
