<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class SignatureListControl
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.RowCountLabel = New System.Windows.Forms.Label()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.ItemsGrid = New System.Windows.Forms.DataGridView()
        Me.ActionToolStrip = New System.Windows.Forms.ToolStrip()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.timEjecutar = New System.Windows.Forms.Timer(Me.components)
        Me.SeparatorPanel = New System.Windows.Forms.Panel()
        Me.FooterPanel.SuspendLayout()
        CType(Me.ItemsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTotales
        '
        Me.RowCountLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.RowCountLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RowCountLabel.Location = New System.Drawing.Point(122, 0)
        Me.RowCountLabel.Name = "lblTotales"
        Me.RowCountLabel.Size = New System.Drawing.Size(90, 25)
        Me.RowCountLabel.TabIndex = 7
        Me.RowCountLabel.Text = "123456"
        Me.RowCountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlCantidades
        '
        Me.FooterPanel.Controls.Add(Me.RowCountLabel)
        Me.FooterPanel.Controls.Add(Me.CaptionLabel)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(0, 0)
        Me.FooterPanel.Name = "pnlCantidades"
        Me.FooterPanel.Size = New System.Drawing.Size(722, 25)
        Me.FooterPanel.TabIndex = 5
        '
        'lblCantidad
        '
        Me.CaptionLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.CaptionLabel.Location = New System.Drawing.Point(0, 0)
        Me.CaptionLabel.Name = "lblCantidad"
        Me.CaptionLabel.Size = New System.Drawing.Size(122, 25)
        Me.CaptionLabel.TabIndex = 4
        Me.CaptionLabel.Text = "Registros mostrados"
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtgTabla
        '
        Me.ItemsGrid.AllowUserToAddRows = False
        Me.ItemsGrid.AllowUserToDeleteRows = False
        Me.ItemsGrid.AllowUserToResizeRows = False
        Me.ItemsGrid.BackgroundColor = System.Drawing.Color.White
        Me.ItemsGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ItemsGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.ItemsGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ItemsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.ItemsGrid.ColumnHeadersHeight = 33
        Me.ItemsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ItemsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemsGrid.EnableHeadersVisualStyles = False
        Me.ItemsGrid.Location = New System.Drawing.Point(0, 25)
        Me.ItemsGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.ItemsGrid.MultiSelect = False
        Me.ItemsGrid.Name = "dtgTabla"
        Me.ItemsGrid.RowHeadersVisible = False
        Me.ItemsGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemsGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.ItemsGrid.RowTemplate.Height = 18
        Me.ItemsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ItemsGrid.ShowCellToolTips = False
        Me.ItemsGrid.ShowEditingIcon = False
        Me.ItemsGrid.Size = New System.Drawing.Size(722, 403)
        Me.ItemsGrid.TabIndex = 18
        '
        'barHerramientas
        '
        Me.ActionToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ActionToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ActionToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ActionToolStrip.Name = "barHerramientas"
        Me.ActionToolStrip.ShowItemToolTips = False
        Me.ActionToolStrip.Size = New System.Drawing.Size(722, 25)
        Me.ActionToolStrip.TabIndex = 19
        '
        'pnlEstado
        '
        Me.StatusPanel.AutoSize = True
        Me.StatusPanel.Controls.Add(Me.FooterPanel)
        Me.StatusPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusPanel.Location = New System.Drawing.Point(0, 429)
        Me.StatusPanel.Name = "pnlEstado"
        Me.StatusPanel.Size = New System.Drawing.Size(722, 25)
        Me.StatusPanel.TabIndex = 20
        '
        'timEjecutar
        '
        '
        'pnlPie
        '
        Me.SeparatorPanel.BackColor = System.Drawing.Color.Black
        Me.SeparatorPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SeparatorPanel.Location = New System.Drawing.Point(0, 428)
        Me.SeparatorPanel.Name = "pnlPie"
        Me.SeparatorPanel.Size = New System.Drawing.Size(722, 1)
        Me.SeparatorPanel.TabIndex = 40
        '
        'gridElemento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.ItemsGrid)
        Me.Controls.Add(Me.SeparatorPanel)
        Me.Controls.Add(Me.ActionToolStrip)
        Me.Controls.Add(Me.StatusPanel)
        Me.Name = "gridElemento"
        Me.Size = New System.Drawing.Size(722, 454)
        Me.FooterPanel.ResumeLayout(False)
        CType(Me.ItemsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RowCountLabel As System.Windows.Forms.Label
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents ItemsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ActionToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents StatusPanel As System.Windows.Forms.Panel
    Friend WithEvents timEjecutar As System.Windows.Forms.Timer
    Friend WithEvents SeparatorPanel As System.Windows.Forms.Panel

End Class
