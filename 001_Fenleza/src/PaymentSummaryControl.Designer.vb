<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PaymentSummaryControl
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.RootPanel = New System.Windows.Forms.Panel()
        Me.GridHostPanel = New System.Windows.Forms.Panel()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.AmountColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.DetailsPanel = New System.Windows.Forms.Panel()
        Me.PeriodValueLabel = New System.Windows.Forms.Label()
        Me.TotalLabel = New System.Windows.Forms.Label()
        Me.InterestLabel = New System.Windows.Forms.Label()
        Me.TotalCaption = New System.Windows.Forms.Label()
        Me.CommissionLabel = New System.Windows.Forms.Label()
        Me.InterestCaption = New System.Windows.Forms.Label()
        Me.AdvanceCaption = New System.Windows.Forms.Label()
        Me.CommissionCaption = New System.Windows.Forms.Label()
        Me.PeriodCaption = New System.Windows.Forms.Label()
        Me.AdvanceLabel = New System.Windows.Forms.Label()
        Me.TermRatePanel = New System.Windows.Forms.Panel()
        Me.TermLabel = New System.Windows.Forms.Label()
        Me.RateLabel = New System.Windows.Forms.Label()
        Me.TermCaption = New System.Windows.Forms.Label()
        Me.RateCaption = New System.Windows.Forms.Label()
        Me.CreditPanel = New System.Windows.Forms.Panel()
        Me.CreditTypeLabel = New System.Windows.Forms.Label()
        Me.CreditTypeCaption = New System.Windows.Forms.Label()
        Me.RootPanel.SuspendLayout()
        Me.GridHostPanel.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopPanel.SuspendLayout()
        Me.DetailsPanel.SuspendLayout()
        Me.TermRatePanel.SuspendLayout()
        Me.CreditPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'RootPanel
        '
        Me.RootPanel.Controls.Add(Me.GridHostPanel)
        Me.RootPanel.Controls.Add(Me.TopPanel)
        Me.RootPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RootPanel.Location = New System.Drawing.Point(0, 0)
        Me.RootPanel.Name = "RootPanel"
        Me.RootPanel.Size = New System.Drawing.Size(668, 414)
        Me.RootPanel.TabIndex = 15
        '
        'GridHostPanel
        '
        Me.GridHostPanel.Controls.Add(Me.DataGrid)
        Me.GridHostPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridHostPanel.Location = New System.Drawing.Point(0, 166)
        Me.GridHostPanel.Name = "GridHostPanel"
        Me.GridHostPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.GridHostPanel.Size = New System.Drawing.Size(668, 248)
        Me.GridHostPanel.TabIndex = 0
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
        DataGridViewCellStyle1.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGrid.ColumnHeadersHeight = 26
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AmountColumn})
        Me.DataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid.EnableHeadersVisualStyles = False
        Me.DataGrid.Location = New System.Drawing.Point(10, 10)
        Me.DataGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.DataGrid.MultiSelect = False
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.RowHeadersVisible = False
        Me.DataGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGrid.RowTemplate.Height = 18
        Me.DataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGrid.ShowCellToolTips = False
        Me.DataGrid.ShowEditingIcon = False
        Me.DataGrid.Size = New System.Drawing.Size(648, 228)
        Me.DataGrid.TabIndex = 0
        '
        'AmountColumn
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.AmountColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.AmountColumn.HeaderText = ""
        Me.AmountColumn.Name = "AmountColumn"
        '
        'TopPanel
        '
        Me.TopPanel.AutoSize = True
        Me.TopPanel.Controls.Add(Me.DetailsPanel)
        Me.TopPanel.Controls.Add(Me.TermRatePanel)
        Me.TopPanel.Controls.Add(Me.CreditPanel)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(668, 166)
        Me.TopPanel.TabIndex = 1
        '
        'DetailsPanel
        '
        Me.DetailsPanel.AutoSize = True
        Me.DetailsPanel.Controls.Add(Me.PeriodValueLabel)
        Me.DetailsPanel.Controls.Add(Me.TotalLabel)
        Me.DetailsPanel.Controls.Add(Me.InterestLabel)
        Me.DetailsPanel.Controls.Add(Me.TotalCaption)
        Me.DetailsPanel.Controls.Add(Me.CommissionLabel)
        Me.DetailsPanel.Controls.Add(Me.InterestCaption)
        Me.DetailsPanel.Controls.Add(Me.AdvanceCaption)
        Me.DetailsPanel.Controls.Add(Me.CommissionCaption)
        Me.DetailsPanel.Controls.Add(Me.PeriodCaption)
        Me.DetailsPanel.Controls.Add(Me.AdvanceLabel)
        Me.DetailsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailsPanel.Location = New System.Drawing.Point(0, 71)
        Me.DetailsPanel.Name = "DetailsPanel"
        Me.DetailsPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.DetailsPanel.Size = New System.Drawing.Size(668, 95)
        Me.DetailsPanel.TabIndex = 1
        '
        'PeriodValueLabel
        '
        Me.PeriodValueLabel.AutoSize = True
        Me.PeriodValueLabel.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PeriodValueLabel.Location = New System.Drawing.Point(169, -1)
        Me.PeriodValueLabel.Name = "PeriodValueLabel"
        Me.PeriodValueLabel.Size = New System.Drawing.Size(45, 13)
        Me.PeriodValueLabel.TabIndex = 2
        Me.PeriodValueLabel.Text = ""
        '
        'TotalLabel
        '
        Me.TotalLabel.AutoSize = True
        Me.TotalLabel.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalLabel.Location = New System.Drawing.Point(169, 75)
        Me.TotalLabel.Name = "TotalLabel"
        Me.TotalLabel.Size = New System.Drawing.Size(45, 13)
        Me.TotalLabel.TabIndex = 2
        Me.TotalLabel.Text = ""
        '
        'InterestLabel
        '
        Me.InterestLabel.AutoSize = True
        Me.InterestLabel.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InterestLabel.Location = New System.Drawing.Point(169, 56)
        Me.InterestLabel.Name = "InterestLabel"
        Me.InterestLabel.Size = New System.Drawing.Size(45, 13)
        Me.InterestLabel.TabIndex = 2
        Me.InterestLabel.Text = ""
        '
        'TotalCaption
        '
        Me.TotalCaption.Location = New System.Drawing.Point(3, 75)
        Me.TotalCaption.Name = "TotalCaption"
        Me.TotalCaption.Size = New System.Drawing.Size(160, 15)
        Me.TotalCaption.TabIndex = 0
        Me.TotalCaption.Text = ""
        Me.TotalCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CommissionLabel
        '
        Me.CommissionLabel.AutoSize = True
        Me.CommissionLabel.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommissionLabel.Location = New System.Drawing.Point(169, 37)
        Me.CommissionLabel.Name = "CommissionLabel"
        Me.CommissionLabel.Size = New System.Drawing.Size(45, 13)
        Me.CommissionLabel.TabIndex = 2
        Me.CommissionLabel.Text = ""
        '
        'InterestCaption
        '
        Me.InterestCaption.Location = New System.Drawing.Point(3, 56)
        Me.InterestCaption.Name = "InterestCaption"
        Me.InterestCaption.Size = New System.Drawing.Size(160, 15)
        Me.InterestCaption.TabIndex = 0
        Me.InterestCaption.Text = ""
        Me.InterestCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AdvanceCaption
        '
        Me.AdvanceCaption.Location = New System.Drawing.Point(3, 18)
        Me.AdvanceCaption.Name = "AdvanceCaption"
        Me.AdvanceCaption.Size = New System.Drawing.Size(160, 15)
        Me.AdvanceCaption.TabIndex = 0
        Me.AdvanceCaption.Text = ""
        Me.AdvanceCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CommissionCaption
        '
        Me.CommissionCaption.Location = New System.Drawing.Point(3, 37)
        Me.CommissionCaption.Name = "CommissionCaption"
        Me.CommissionCaption.Size = New System.Drawing.Size(160, 15)
        Me.CommissionCaption.TabIndex = 0
        Me.CommissionCaption.Text = ""
        Me.CommissionCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PeriodCaption
        '
        Me.PeriodCaption.Location = New System.Drawing.Point(3, -1)
        Me.PeriodCaption.Name = "PeriodCaption"
        Me.PeriodCaption.Size = New System.Drawing.Size(160, 15)
        Me.PeriodCaption.TabIndex = 0
        Me.PeriodCaption.Text = ""
        Me.PeriodCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AdvanceLabel
        '
        Me.AdvanceLabel.AutoSize = True
        Me.AdvanceLabel.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdvanceLabel.Location = New System.Drawing.Point(169, 18)
        Me.AdvanceLabel.Name = "AdvanceLabel"
        Me.AdvanceLabel.Size = New System.Drawing.Size(45, 13)
        Me.AdvanceLabel.TabIndex = 2
        Me.AdvanceLabel.Text = ""
        '
        'TermRatePanel
        '
        Me.TermRatePanel.AutoSize = True
        Me.TermRatePanel.Controls.Add(Me.TermLabel)
        Me.TermRatePanel.Controls.Add(Me.RateLabel)
        Me.TermRatePanel.Controls.Add(Me.TermCaption)
        Me.TermRatePanel.Controls.Add(Me.RateCaption)
        Me.TermRatePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TermRatePanel.Location = New System.Drawing.Point(0, 32)
        Me.TermRatePanel.Name = "TermRatePanel"
        Me.TermRatePanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.TermRatePanel.Size = New System.Drawing.Size(668, 39)
        Me.TermRatePanel.TabIndex = 1
        '
        'TermLabel
        '
        Me.TermLabel.AutoSize = True
        Me.TermLabel.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TermLabel.Location = New System.Drawing.Point(169, 1)
        Me.TermLabel.Name = "TermLabel"
        Me.TermLabel.Size = New System.Drawing.Size(45, 13)
        Me.TermLabel.TabIndex = 2
        Me.TermLabel.Text = ""
        '
        'RateLabel
        '
        Me.RateLabel.AutoSize = True
        Me.RateLabel.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RateLabel.Location = New System.Drawing.Point(169, 19)
        Me.RateLabel.Name = "RateLabel"
        Me.RateLabel.Size = New System.Drawing.Size(45, 13)
        Me.RateLabel.TabIndex = 2
        Me.RateLabel.Text = ""
        '
        'TermCaption
        '
        Me.TermCaption.Location = New System.Drawing.Point(3, 0)
        Me.TermCaption.Name = "TermCaption"
        Me.TermCaption.Size = New System.Drawing.Size(160, 15)
        Me.TermCaption.TabIndex = 0
        Me.TermCaption.Text = ""
        Me.TermCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RateCaption
        '
        Me.RateCaption.Location = New System.Drawing.Point(3, 19)
        Me.RateCaption.Name = "RateCaption"
        Me.RateCaption.Size = New System.Drawing.Size(160, 15)
        Me.RateCaption.TabIndex = 0
        Me.RateCaption.Text = ""
        Me.RateCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CreditPanel
        '
        Me.CreditPanel.AutoSize = True
        Me.CreditPanel.Controls.Add(Me.CreditTypeLabel)
        Me.CreditPanel.Controls.Add(Me.CreditTypeCaption)
        Me.CreditPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CreditPanel.Location = New System.Drawing.Point(0, 0)
        Me.CreditPanel.Name = "CreditPanel"
        Me.CreditPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.CreditPanel.Size = New System.Drawing.Size(668, 32)
        Me.CreditPanel.TabIndex = 3
        '
        'CreditTypeLabel
        '
        Me.CreditTypeLabel.AutoSize = True
        Me.CreditTypeLabel.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CreditTypeLabel.Location = New System.Drawing.Point(169, 12)
        Me.CreditTypeLabel.Name = "CreditTypeLabel"
        Me.CreditTypeLabel.Size = New System.Drawing.Size(45, 13)
        Me.CreditTypeLabel.TabIndex = 2
        Me.CreditTypeLabel.Text = ""
        '
        'CreditTypeCaption
        '
        Me.CreditTypeCaption.Location = New System.Drawing.Point(3, 12)
        Me.CreditTypeCaption.Name = "CreditTypeCaption"
        Me.CreditTypeCaption.Size = New System.Drawing.Size(160, 15)
        Me.CreditTypeCaption.TabIndex = 0
        Me.CreditTypeCaption.Text = ""
        Me.CreditTypeCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PaymentSummaryControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.RootPanel)
        Me.Name = "PaymentSummaryControl"
        Me.Size = New System.Drawing.Size(668, 414)
        Me.RootPanel.ResumeLayout(False)
        Me.RootPanel.PerformLayout()
        Me.GridHostPanel.ResumeLayout(False)
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopPanel.ResumeLayout(False)
        Me.TopPanel.PerformLayout()
        Me.DetailsPanel.ResumeLayout(False)
        Me.DetailsPanel.PerformLayout()
        Me.TermRatePanel.ResumeLayout(False)
        Me.TermRatePanel.PerformLayout()
        Me.CreditPanel.ResumeLayout(False)
        Me.CreditPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RootPanel As System.Windows.Forms.Panel
    Friend WithEvents GridHostPanel As System.Windows.Forms.Panel
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents AmountColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailsPanel As System.Windows.Forms.Panel
    Friend WithEvents PeriodValueLabel As System.Windows.Forms.Label
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend WithEvents InterestLabel As System.Windows.Forms.Label
    Friend WithEvents TotalCaption As System.Windows.Forms.Label
    Friend WithEvents CommissionLabel As System.Windows.Forms.Label
    Friend WithEvents InterestCaption As System.Windows.Forms.Label
    Friend WithEvents AdvanceCaption As System.Windows.Forms.Label
    Friend WithEvents CommissionCaption As System.Windows.Forms.Label
    Friend WithEvents PeriodCaption As System.Windows.Forms.Label
    Friend WithEvents AdvanceLabel As System.Windows.Forms.Label
    Friend WithEvents TermRatePanel As System.Windows.Forms.Panel
    Friend WithEvents TermLabel As System.Windows.Forms.Label
    Friend WithEvents RateLabel As System.Windows.Forms.Label
    Friend WithEvents TermCaption As System.Windows.Forms.Label
    Friend WithEvents RateCaption As System.Windows.Forms.Label
    Friend WithEvents CreditPanel As System.Windows.Forms.Panel
    Friend WithEvents CreditTypeLabel As System.Windows.Forms.Label
    Friend WithEvents CreditTypeCaption As System.Windows.Forms.Label
End Class
