<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class ObjectGridControl
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.RecordGrid = New System.Windows.Forms.DataGridView()
        Me.TextColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CommandToolStrip = New System.Windows.Forms.ToolStrip()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.CommandBar = New DrataLor.ocxComandos()
        Me.SearchBox = New DrataLor.ocxBuscar()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        CType(Me.RecordGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BottomPanel.SuspendLayout()
        Me.StatusPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'RecordGrid
        '
        Me.RecordGrid.AllowUserToAddRows = False
        Me.RecordGrid.AllowUserToDeleteRows = False
        Me.RecordGrid.AllowUserToResizeRows = False
        Me.RecordGrid.BackgroundColor = System.Drawing.Color.White
        Me.RecordGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RecordGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.RecordGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RecordGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.RecordGrid.ColumnHeadersHeight = 33
        Me.RecordGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.RecordGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TextColumn})
        Me.RecordGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecordGrid.EnableHeadersVisualStyles = False
        Me.RecordGrid.Location = New System.Drawing.Point(0, 100)
        Me.RecordGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.RecordGrid.Name = "RecordGrid"
        Me.RecordGrid.RowHeadersVisible = False
        Me.RecordGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RecordGrid.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.RecordGrid.RowTemplate.Height = 18
        Me.RecordGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.RecordGrid.ShowCellToolTips = False
        Me.RecordGrid.ShowEditingIcon = False
        Me.RecordGrid.Size = New System.Drawing.Size(666, 339)
        Me.RecordGrid.StandardTab = True
        Me.RecordGrid.TabIndex = 0
        '
        'TextColumn
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.TextColumn.DefaultCellStyle = DataGridViewCellStyle2
        Me.TextColumn.HeaderText = "Renglon"
        Me.TextColumn.Name = "TextColumn"
        '
        'CommandToolStrip
        '
        Me.CommandToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.CommandToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.CommandToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.CommandToolStrip.Name = "CommandToolStrip"
        Me.CommandToolStrip.ShowItemToolTips = False
        Me.CommandToolStrip.Size = New System.Drawing.Size(666, 25)
        Me.CommandToolStrip.TabIndex = 6
        '
        'BottomPanel
        '
        Me.BottomPanel.AutoSize = True
        Me.BottomPanel.Controls.Add(Me.StatusPanel)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 440)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(666, 25)
        Me.BottomPanel.TabIndex = 14
        '
        'StatusPanel
        '
        Me.StatusPanel.Controls.Add(Me.CountLabel)
        Me.StatusPanel.Controls.Add(Me.CaptionLabel)
        Me.StatusPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusPanel.Location = New System.Drawing.Point(0, 0)
        Me.StatusPanel.Name = "StatusPanel"
        Me.StatusPanel.Size = New System.Drawing.Size(666, 25)
        Me.StatusPanel.TabIndex = 13
        '
        'CountLabel
        '
        Me.CountLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.CountLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountLabel.Location = New System.Drawing.Point(122, 0)
        Me.CountLabel.Name = "CountLabel"
        Me.CountLabel.Size = New System.Drawing.Size(90, 25)
        Me.CountLabel.TabIndex = 7
        Me.CountLabel.Text = "TOTAL"
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.CaptionLabel.Location = New System.Drawing.Point(0, 0)
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Size = New System.Drawing.Size(122, 25)
        Me.CaptionLabel.TabIndex = 4
        Me.CaptionLabel.Text = "Texto inventado"
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.CommandBar.Size = New System.Drawing.Size(666, 35)
        Me.CommandBar.TabIndex = 2
        Me.CommandBar.TabStop = False
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchBox.Location = New System.Drawing.Point(0, 60)
        Me.SearchBox.Name = "SearchBox"
        Me.SearchBox.Size = New System.Drawing.Size(666, 40)
        Me.SearchBox.TabIndex = 1
        '
        'FooterPanel
        '
        Me.FooterPanel.BackColor = System.Drawing.Color.Black
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(0, 439)
        Me.FooterPanel.Name = "FooterPanel"
        Me.FooterPanel.Size = New System.Drawing.Size(666, 1)
        Me.FooterPanel.TabIndex = 40
        '
        'ObjectGridControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.RecordGrid)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.SearchBox)
        Me.Controls.Add(Me.CommandBar)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.CommandToolStrip)
        Me.Name = "ObjectGridControl"
        Me.Size = New System.Drawing.Size(666, 465)
        CType(Me.RecordGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BottomPanel.ResumeLayout(False)
        Me.StatusPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents RecordGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CommandToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusPanel As System.Windows.Forms.Panel
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents CommandBar As DrataLor.ocxComandos
    Friend WithEvents SearchBox As DrataLor.ocxBuscar
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel

End Class
