<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class EquipmentMonitorControl
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle9 = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ResultsGrid = New System.Windows.Forms.DataGridView()
        Me.TextColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SeparatorPanel = New System.Windows.Forms.Panel()
        Me.SearchBox = New DrataLor.ocxBuscar()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.MessagePanel = New System.Windows.Forms.Panel()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusPanel.SuspendLayout()
        Me.MessagePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ResultsGrid
        '
        Me.ResultsGrid.AllowUserToAddRows = False
        Me.ResultsGrid.AllowUserToDeleteRows = False
        Me.ResultsGrid.AllowUserToResizeRows = False
        Me.ResultsGrid.BackgroundColor = System.Drawing.Color.White
        Me.ResultsGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ResultsGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.ResultsGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ResultsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.ResultsGrid.ColumnHeadersHeight = 33
        Me.ResultsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ResultsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TextColumn})
        Me.ResultsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsGrid.EnableHeadersVisualStyles = False
        Me.ResultsGrid.Location = New System.Drawing.Point(0, 65)
        Me.ResultsGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.ResultsGrid.MultiSelect = False
        Me.ResultsGrid.Name = StringDecoder.GetString(-943671930)
        Me.ResultsGrid.RowHeadersVisible = False
        Me.ResultsGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle8.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResultsGrid.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.ResultsGrid.RowTemplate.Height = 18
        Me.ResultsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ResultsGrid.ShowCellToolTips = False
        Me.ResultsGrid.ShowEditingIcon = False
        Me.ResultsGrid.Size = New System.Drawing.Size(571, 326)
        Me.ResultsGrid.TabIndex = 0
        '
        'TextColumn
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.TextColumn.DefaultCellStyle = DataGridViewCellStyle9
        Me.TextColumn.HeaderText = StringDecoder.GetString(-943666596)
        Me.TextColumn.Name = StringDecoder.GetString(-943713624)
        '
        'ToolStrip
        '
        Me.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = StringDecoder.GetString(-943681590)
        Me.ToolStrip.ShowItemToolTips = False
        Me.ToolStrip.Size = New System.Drawing.Size(571, 25)
        Me.ToolStrip.TabIndex = 44
        '
        'SeparatorPanel
        '
        Me.SeparatorPanel.BackColor = System.Drawing.Color.Black
        Me.SeparatorPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SeparatorPanel.Location = New System.Drawing.Point(0, 391)
        Me.SeparatorPanel.Name = StringDecoder.GetString(-943714138)
        Me.SeparatorPanel.Size = New System.Drawing.Size(571, 1)
        Me.SeparatorPanel.TabIndex = 46
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchBox.Location = New System.Drawing.Point(0, 25)
        Me.SearchBox.Name = StringDecoder.GetString(-943671880)
        Me.SearchBox.Size = New System.Drawing.Size(571, 40)
        Me.SearchBox.TabIndex = 45
        '
        'StatusPanel
        '
        Me.StatusPanel.AutoSize = True
        Me.StatusPanel.Controls.Add(Me.MessagePanel)
        Me.StatusPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusPanel.Location = New System.Drawing.Point(0, 392)
        Me.StatusPanel.Name = StringDecoder.GetString(-943684949)
        Me.StatusPanel.Size = New System.Drawing.Size(571, 25)
        Me.StatusPanel.TabIndex = 47
        '
        'MessagePanel
        '
        Me.MessagePanel.Controls.Add(Me.CountLabel)
        Me.MessagePanel.Controls.Add(Me.CaptionLabel)
        Me.MessagePanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MessagePanel.Location = New System.Drawing.Point(0, 0)
        Me.MessagePanel.Name = StringDecoder.GetString(-943482871)
        Me.MessagePanel.Size = New System.Drawing.Size(571, 25)
        Me.MessagePanel.TabIndex = 5
        '
        'CountLabel
        '
        Me.CountLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.CountLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountLabel.Location = New System.Drawing.Point(122, 0)
        Me.CountLabel.Name = StringDecoder.GetString(-943482853)
        Me.CountLabel.Size = New System.Drawing.Size(90, 25)
        Me.CountLabel.TabIndex = 7
        Me.CountLabel.Text = StringDecoder.GetString(-943711661)
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.CaptionLabel.Location = New System.Drawing.Point(0, 0)
        Me.CaptionLabel.Name = StringDecoder.GetString(-943667754)
        Me.CaptionLabel.Size = New System.Drawing.Size(122, 25)
        Me.CaptionLabel.TabIndex = 4
        Me.CaptionLabel.Text = StringDecoder.GetString(-943597737)
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EquipmentMonitorControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.ResultsGrid)
        Me.Controls.Add(Me.SeparatorPanel)
        Me.Controls.Add(Me.SearchBox)
        Me.Controls.Add(Me.StatusPanel)
        Me.Controls.Add(Me.ToolStrip)
        Me.Name = StringDecoder.GetString(-943482845)
        Me.Size = New System.Drawing.Size(571, 417)
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusPanel.ResumeLayout(False)
        Me.MessagePanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ResultsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents SeparatorPanel As System.Windows.Forms.Panel
    Friend WithEvents SearchBox As DrataLor.ocxBuscar
    Friend WithEvents StatusPanel As System.Windows.Forms.Panel
    Friend WithEvents MessagePanel As System.Windows.Forms.Panel
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label

End Class
