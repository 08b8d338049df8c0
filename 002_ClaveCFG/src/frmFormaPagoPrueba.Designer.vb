<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFormaPagoPrueba
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.ScheduleGrid = New System.Windows.Forms.DataGridView()
        Me.PeriodColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CalculateButton = New System.Windows.Forms.Button()
        Me.AmountTextBox = New System.Windows.Forms.TextBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.MainPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        CType(Me.ScheduleGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.ContentPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(10, 10)
        Me.MainPanel.Name = StringDecoder.Decode(-2072626807)
        Me.MainPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.MainPanel.Size = New System.Drawing.Size(774, 457)
        Me.MainPanel.TabIndex = 4
        '
        'ContentPanel
        '
        Me.ContentPanel.AutoScroll = True
        Me.ContentPanel.BackColor = System.Drawing.Color.White
        Me.ContentPanel.Controls.Add(Me.ScheduleGrid)
        Me.ContentPanel.Controls.Add(Me.CalculateButton)
        Me.ContentPanel.Controls.Add(Me.AmountTextBox)
        Me.ContentPanel.Controls.Add(Me.TitleLabel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(10, 10)
        Me.ContentPanel.Name = StringDecoder.Decode(-2072616424)
        Me.ContentPanel.Size = New System.Drawing.Size(754, 437)
        Me.ContentPanel.TabIndex = 0
        '
        'ScheduleGrid
        '
        Me.ScheduleGrid.AllowUserToAddRows = False
        Me.ScheduleGrid.AllowUserToDeleteRows = False
        Me.ScheduleGrid.AllowUserToResizeRows = False
        Me.ScheduleGrid.BackgroundColor = System.Drawing.Color.White
        Me.ScheduleGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ScheduleGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.ScheduleGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringDecoder.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.ScheduleGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.ScheduleGrid.ColumnHeadersHeight = 35
        Me.ScheduleGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ScheduleGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PeriodColumn})
        Me.ScheduleGrid.EnableHeadersVisualStyles = False
        Me.ScheduleGrid.Location = New System.Drawing.Point(10, 57)
        Me.ScheduleGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.ScheduleGrid.MultiSelect = False
        Me.ScheduleGrid.Name = StringDecoder.Decode(-2072580893)
        Me.ScheduleGrid.RowHeadersVisible = False
        Me.ScheduleGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringDecoder.Decode(-2072617959), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScheduleGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.ScheduleGrid.RowTemplate.Height = 18
        Me.ScheduleGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ScheduleGrid.ShowCellToolTips = False
        Me.ScheduleGrid.ShowEditingIcon = False
        Me.ScheduleGrid.Size = New System.Drawing.Size(734, 370)
        Me.ScheduleGrid.TabIndex = 2
        '
        'PeriodColumn
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.PeriodColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.PeriodColumn.HeaderText = StringDecoder.Decode(-2072580910)
        Me.PeriodColumn.Name = StringDecoder.Decode(-2072580928)
        '
        'CalculateButton
        '
        Me.CalculateButton.Location = New System.Drawing.Point(343, 9)
        Me.CalculateButton.Name = StringDecoder.Decode(-2072580289)
        Me.CalculateButton.Size = New System.Drawing.Size(75, 23)
        Me.CalculateButton.TabIndex = 1
        Me.CalculateButton.Text = StringDecoder.Decode(-2072580317)
        Me.CalculateButton.UseVisualStyleBackColor = True
        '
        'AmountTextBox
        '
        Me.AmountTextBox.Location = New System.Drawing.Point(164, 11)
        Me.AmountTextBox.Name = StringDecoder.Decode(-2072624846)
        Me.AmountTextBox.Size = New System.Drawing.Size(173, 20)
        Me.AmountTextBox.TabIndex = 0
        Me.AmountTextBox.Tag = ""
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(3, 14)
        Me.TitleLabel.Name = StringDecoder.Decode(-2072616362)
        Me.TitleLabel.Size = New System.Drawing.Size(160, 15)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = StringDecoder.Decode(-2072580336)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmFormaPagoPrueba
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(794, 477)
        Me.Controls.Add(Me.MainPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.Decode(-2072580346)
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringDecoder.Decode(-2072580346)
        Me.MainPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        CType(Me.ScheduleGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents AmountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents ScheduleGrid As System.Windows.Forms.DataGridView
    Friend WithEvents CalculateButton As System.Windows.Forms.Button
    Friend WithEvents PeriodColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
