<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rRutaTrabajo
    Inherits Fenleza.frmDatos

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.ContentRightPanel = New System.Windows.Forms.Panel()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.TimeLabel = New System.Windows.Forms.Label()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.TotalTimeLabel = New System.Windows.Forms.Label()
        Me.RouteLabel = New System.Windows.Forms.Label()
        Me.LeftSplitPanel = New System.Windows.Forms.Panel()
        Me.BottomLeftPanel = New System.Windows.Forms.Panel()
        Me.DetailGrid = New System.Windows.Forms.DataGridView()
        Me.DetailColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DetailTitleLabel = New System.Windows.Forms.Label()
        Me.TopLeftPanel = New System.Windows.Forms.Panel()
        Me.GridPanel = New System.Windows.Forms.Panel()
        Me.SummaryGrid = New System.Windows.Forms.DataGridView()
        Me.SummaryColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GridTitleLabel = New System.Windows.Forms.Label()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.ListHolderPanel = New System.Windows.Forms.Panel()
        Me.ReportList = New System.Windows.Forms.ListBox()
        Me.ListTitleLabel = New System.Windows.Forms.Label()
        Me.TitleStrip = New System.Windows.Forms.ToolStrip()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DatePanel = New System.Windows.Forms.Panel()
        Me.FloatingPanel = New System.Windows.Forms.Panel()
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.RadioPanel = New System.Windows.Forms.Panel()
        Me.FirstRadio = New System.Windows.Forms.RadioButton()
        Me.SecondRadio = New System.Windows.Forms.RadioButton()
        Me.RadioTitleLabel = New System.Windows.Forms.Label()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.MoveDownButton = New System.Windows.Forms.Button()
        Me.MoveUpButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.CommandBar = New DrataLor.ocxComandos()
        Me.DateSelector = New DrataLor.ocxSeleccionFecha()
        Me.MainPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.ContentRightPanel.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        Me.LeftSplitPanel.SuspendLayout()
        Me.BottomLeftPanel.SuspendLayout()
        CType(Me.DetailGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopLeftPanel.SuspendLayout()
        Me.GridPanel.SuspendLayout()
        CType(Me.SummaryGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LeftPanel.SuspendLayout()
        Me.ListHolderPanel.SuspendLayout()
        Me.DatePanel.SuspendLayout()
        Me.FloatingPanel.SuspendLayout()
        Me.FilterPanel.SuspendLayout()
        Me.RadioPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainPanel.Controls.Add(Me.ContentPanel)
        Me.MainPanel.Controls.Add(Me.CommandBar)
        Me.MainPanel.Controls.Add(Me.TitleStrip)
        Me.MainPanel.Location = New System.Drawing.Point(52, 51)
        Me.MainPanel.Name = StringDecoder.GetString(-943684543)
        Me.MainPanel.Size = New System.Drawing.Size(875, 437)
        Me.MainPanel.TabIndex = 45
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.ContentRightPanel)
        Me.ContentPanel.Controls.Add(Me.LeftSplitPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 60)
        Me.ContentPanel.Name = StringDecoder.GetString(-943710906)
        Me.ContentPanel.Size = New System.Drawing.Size(873, 375)
        Me.ContentPanel.TabIndex = 0
        '
        'ContentRightPanel
        '
        Me.ContentRightPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ContentRightPanel.Controls.Add(Me.ToolbarPanel)
        Me.ContentRightPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentRightPanel.Location = New System.Drawing.Point(440, 0)
        Me.ContentRightPanel.Name = StringDecoder.GetString(-943670294)
        Me.ContentRightPanel.Size = New System.Drawing.Size(433, 375)
        Me.ContentRightPanel.TabIndex = 3
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.AutoSize = True
        Me.ToolbarPanel.Controls.Add(Me.TimeLabel)
        Me.ToolbarPanel.Controls.Add(Me.MessageLabel)
        Me.ToolbarPanel.Controls.Add(Me.TotalTimeLabel)
        Me.ToolbarPanel.Controls.Add(Me.RouteLabel)
        Me.ToolbarPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolbarPanel.Location = New System.Drawing.Point(0, 0)
        Me.ToolbarPanel.Name = StringDecoder.GetString(-943684575)
        Me.ToolbarPanel.Size = New System.Drawing.Size(431, 27)
        Me.ToolbarPanel.TabIndex = 5
        '
        'TimeLabel
        '
        Me.TimeLabel.AutoSize = True
        Me.TimeLabel.Location = New System.Drawing.Point(351, 7)
        Me.TimeLabel.Name = StringDecoder.GetString(-943522338)
        Me.TimeLabel.Size = New System.Drawing.Size(39, 13)
        Me.TimeLabel.TabIndex = 16
        Me.TimeLabel.Text = StringDecoder.GetString(-943713664)
        Me.TimeLabel.Visible = False
        '
        'MessageLabel
        '
        Me.MessageLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageLabel.Location = New System.Drawing.Point(240, 2)
        Me.MessageLabel.Name = StringDecoder.GetString(-943670494)
        Me.MessageLabel.Padding = New System.Windows.Forms.Padding(5)
        Me.MessageLabel.Size = New System.Drawing.Size(150, 25)
        Me.MessageLabel.TabIndex = 15
        Me.MessageLabel.Text = StringDecoder.GetString(-943522331)
        Me.MessageLabel.Visible = False
        '
        'TotalTimeLabel
        '
        Me.TotalTimeLabel.AutoSize = True
        Me.TotalTimeLabel.Location = New System.Drawing.Point(156, 7)
        Me.TotalTimeLabel.Name = StringDecoder.GetString(-943522314)
        Me.TotalTimeLabel.Size = New System.Drawing.Size(39, 13)
        Me.TotalTimeLabel.TabIndex = 14
        Me.TotalTimeLabel.Text = StringDecoder.GetString(-943713664)
        '
        'RouteLabel
        '
        Me.RouteLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RouteLabel.Location = New System.Drawing.Point(0, 2)
        Me.RouteLabel.Name = StringDecoder.GetString(-943676248)
        Me.RouteLabel.Padding = New System.Windows.Forms.Padding(5)
        Me.RouteLabel.Size = New System.Drawing.Size(150, 25)
        Me.RouteLabel.TabIndex = 13
        Me.RouteLabel.Text = StringDecoder.GetString(-943522789)
        '
        'LeftSplitPanel
        '
        Me.LeftSplitPanel.Controls.Add(Me.BottomLeftPanel)
        Me.LeftSplitPanel.Controls.Add(Me.TopLeftPanel)
        Me.LeftSplitPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftSplitPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftSplitPanel.Name = StringDecoder.GetString(-943522778)
        Me.LeftSplitPanel.Size = New System.Drawing.Size(440, 375)
        Me.LeftSplitPanel.TabIndex = 7
        '
        'BottomLeftPanel
        '
        Me.BottomLeftPanel.Controls.Add(Me.DetailGrid)
        Me.BottomLeftPanel.Controls.Add(Me.ButtonPanel)
        Me.BottomLeftPanel.Controls.Add(Me.DetailTitleLabel)
        Me.BottomLeftPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BottomLeftPanel.Location = New System.Drawing.Point(0, 232)
        Me.BottomLeftPanel.Name = StringDecoder.GetString(-943642874)
        Me.BottomLeftPanel.Size = New System.Drawing.Size(440, 143)
        Me.BottomLeftPanel.TabIndex = 1
        '
        'DetailGrid
        '
        Me.DetailGrid.AllowUserToAddRows = False
        Me.DetailGrid.AllowUserToDeleteRows = False
        Me.DetailGrid.AllowUserToResizeRows = False
        Me.DetailGrid.BackgroundColor = System.Drawing.Color.White
        Me.DetailGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.DetailGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DetailGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DetailGrid.ColumnHeadersHeight = 24
        Me.DetailGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DetailGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DetailColumn})
        Me.DetailGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailGrid.EnableHeadersVisualStyles = False
        Me.DetailGrid.Location = New System.Drawing.Point(0, 16)
        Me.DetailGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.DetailGrid.MultiSelect = False
        Me.DetailGrid.Name = StringDecoder.GetString(-943522763)
        Me.DetailGrid.RowHeadersVisible = False
        Me.DetailGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DetailGrid.RowTemplate.Height = 18
        Me.DetailGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DetailGrid.ShowCellToolTips = False
        Me.DetailGrid.ShowEditingIcon = False
        Me.DetailGrid.Size = New System.Drawing.Size(400, 127)
        Me.DetailGrid.StandardTab = True
        Me.DetailGrid.TabIndex = 0
        '
        'DetailColumn
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DetailColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.DetailColumn.HeaderText = StringDecoder.GetString(-943666596)
        Me.DetailColumn.Name = StringDecoder.GetString(-943522727)
        '
        'DetailTitleLabel
        '
        Me.DetailTitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailTitleLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailTitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.DetailTitleLabel.Name = StringDecoder.GetString(-943675610)
        Me.DetailTitleLabel.Size = New System.Drawing.Size(440, 16)
        Me.DetailTitleLabel.TabIndex = 13
        Me.DetailTitleLabel.Text = StringDecoder.GetString(-943522696)
        '
        'TopLeftPanel
        '
        Me.TopLeftPanel.Controls.Add(Me.GridPanel)
        Me.TopLeftPanel.Controls.Add(Me.LeftPanel)
        Me.TopLeftPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopLeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftPanel.Name = StringDecoder.GetString(-943522683)
        Me.TopLeftPanel.Size = New System.Drawing.Size(440, 232)
        Me.TopLeftPanel.TabIndex = 1
        '
        'GridPanel
        '
        Me.GridPanel.Controls.Add(Me.SummaryGrid)
        Me.GridPanel.Controls.Add(Me.GridTitleLabel)
        Me.GridPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridPanel.Location = New System.Drawing.Point(235, 0)
        Me.GridPanel.Name = StringDecoder.GetString(-943675979)
        Me.GridPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.GridPanel.Size = New System.Drawing.Size(205, 232)
        Me.GridPanel.TabIndex = 0
        '
        'SummaryGrid
        '
        Me.SummaryGrid.AllowUserToAddRows = False
        Me.SummaryGrid.AllowUserToDeleteRows = False
        Me.SummaryGrid.AllowUserToResizeRows = False
        Me.SummaryGrid.BackgroundColor = System.Drawing.Color.White
        Me.SummaryGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.SummaryGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SummaryGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.SummaryGrid.ColumnHeadersHeight = 24
        Me.SummaryGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.SummaryGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SummaryColumn})
        Me.SummaryGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SummaryGrid.EnableHeadersVisualStyles = False
        Me.SummaryGrid.Location = New System.Drawing.Point(5, 21)
        Me.SummaryGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.SummaryGrid.MultiSelect = False
        Me.SummaryGrid.Name = StringDecoder.GetString(-943522672)
        Me.SummaryGrid.RowHeadersVisible = False
        Me.SummaryGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SummaryGrid.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.SummaryGrid.RowTemplate.Height = 18
        Me.SummaryGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.SummaryGrid.ShowCellToolTips = False
        Me.SummaryGrid.ShowEditingIcon = False
        Me.SummaryGrid.Size = New System.Drawing.Size(195, 206)
        Me.SummaryGrid.StandardTab = True
        Me.SummaryGrid.TabIndex = 0
        '
        'SummaryColumn
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.SummaryColumn.DefaultCellStyle = DataGridViewCellStyle6
        Me.SummaryColumn.HeaderText = StringDecoder.GetString(-943666596)
        Me.SummaryColumn.Name = StringDecoder.GetString(-943713624)
        '
        'GridTitleLabel
        '
        Me.GridTitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.GridTitleLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridTitleLabel.Location = New System.Drawing.Point(5, 5)
        Me.GridTitleLabel.Name = StringDecoder.GetString(-943676299)
        Me.GridTitleLabel.Size = New System.Drawing.Size(195, 16)
        Me.GridTitleLabel.TabIndex = 12
        Me.GridTitleLabel.Text = StringDecoder.GetString(-943522696)
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.ListHolderPanel)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftPanel.Name = StringDecoder.GetString(-943599054)
        Me.LeftPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.LeftPanel.Size = New System.Drawing.Size(235, 232)
        Me.LeftPanel.TabIndex = 0
        '
        'ListHolderPanel
        '
        Me.ListHolderPanel.Controls.Add(Me.ReportList)
        Me.ListHolderPanel.Controls.Add(Me.ListTitleLabel)
        Me.ListHolderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListHolderPanel.Location = New System.Drawing.Point(5, 5)
        Me.ListHolderPanel.Name = StringDecoder.GetString(-943579770)
        Me.ListHolderPanel.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.ListHolderPanel.Size = New System.Drawing.Size(225, 222)
        Me.ListHolderPanel.TabIndex = 0
        '
        'ReportList
        '
        Me.ReportList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ReportList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportList.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportList.FormattingEnabled = True
        Me.ReportList.IntegralHeight = False
        Me.ReportList.ItemHeight = 16
        Me.ReportList.Location = New System.Drawing.Point(0, 21)
        Me.ReportList.Name = StringDecoder.GetString(-943522655)
        Me.ReportList.Size = New System.Drawing.Size(225, 201)
        Me.ReportList.TabIndex = 0
        '
        'ListTitleLabel
        '
        Me.ListTitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListTitleLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListTitleLabel.Location = New System.Drawing.Point(0, 5)
        Me.ListTitleLabel.Name = StringDecoder.GetString(-943667754)
        Me.ListTitleLabel.Size = New System.Drawing.Size(225, 16)
        Me.ListTitleLabel.TabIndex = 11
        Me.ListTitleLabel.Text = StringDecoder.GetString(-943535394)
        '
        'TitleStrip
        '
        Me.TitleStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.TitleStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TitleStrip.Location = New System.Drawing.Point(0, 0)
        Me.TitleStrip.Name = StringDecoder.GetString(-943681590)
        Me.TitleStrip.ShowItemToolTips = False
        Me.TitleStrip.Size = New System.Drawing.Size(873, 25)
        Me.TitleStrip.TabIndex = 19
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 500
        '
        'DatePanel
        '
        Me.DatePanel.Controls.Add(Me.DateSelector)
        Me.DatePanel.Location = New System.Drawing.Point(350, 148)
        Me.DatePanel.Name = StringDecoder.GetString(-943587211)
        Me.DatePanel.Padding = New System.Windows.Forms.Padding(3)
        Me.DatePanel.Size = New System.Drawing.Size(245, 243)
        Me.DatePanel.TabIndex = 46
        Me.DatePanel.Visible = False
        '
        'FloatingPanel
        '
        Me.FloatingPanel.Controls.Add(Me.FilterPanel)
        Me.FloatingPanel.Location = New System.Drawing.Point(586, 29)
        Me.FloatingPanel.Name = StringDecoder.GetString(-943598537)
        Me.FloatingPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.FloatingPanel.Size = New System.Drawing.Size(260, 300)
        Me.FloatingPanel.TabIndex = 47
        '
        'FilterPanel
        '
        Me.FilterPanel.BackColor = System.Drawing.Color.White
        Me.FilterPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FilterPanel.Controls.Add(Me.RadioPanel)
        Me.FilterPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterPanel.Location = New System.Drawing.Point(3, 3)
        Me.FilterPanel.Name = StringDecoder.GetString(-943598497)
        Me.FilterPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.FilterPanel.Size = New System.Drawing.Size(254, 294)
        Me.FilterPanel.TabIndex = 3
        '
        'RadioPanel
        '
        Me.RadioPanel.AutoSize = True
        Me.RadioPanel.Controls.Add(Me.FirstRadio)
        Me.RadioPanel.Controls.Add(Me.SecondRadio)
        Me.RadioPanel.Controls.Add(Me.RadioTitleLabel)
        Me.RadioPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioPanel.Location = New System.Drawing.Point(5, 5)
        Me.RadioPanel.Name = StringDecoder.GetString(-943585281)
        Me.RadioPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.RadioPanel.Size = New System.Drawing.Size(242, 60)
        Me.RadioPanel.TabIndex = 0
        Me.RadioPanel.Tag = StringDecoder.GetString(-943585778)
        '
        'FirstRadio
        '
        Me.FirstRadio.AutoSize = True
        Me.FirstRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.FirstRadio.Location = New System.Drawing.Point(0, 33)
        Me.FirstRadio.Name = StringDecoder.GetString(-943522637)
        Me.FirstRadio.Size = New System.Drawing.Size(242, 17)
        Me.FirstRadio.TabIndex = 12
        Me.FirstRadio.Tag = StringDecoder.GetString(-943598407)
        Me.FirstRadio.Text = StringDecoder.GetString(-943522619)
        Me.FirstRadio.UseVisualStyleBackColor = True
        '
        'SecondRadio
        '
        Me.SecondRadio.AutoSize = True
        Me.SecondRadio.Checked = True
        Me.SecondRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.SecondRadio.Location = New System.Drawing.Point(0, 16)
        Me.SecondRadio.Name = StringDecoder.GetString(-943522589)
        Me.SecondRadio.Size = New System.Drawing.Size(242, 17)
        Me.SecondRadio.TabIndex = 11
        Me.SecondRadio.TabStop = True
        Me.SecondRadio.Tag = StringDecoder.GetString(-943702969)
        Me.SecondRadio.Text = StringDecoder.GetString(-943522571)
        Me.SecondRadio.UseVisualStyleBackColor = True
        '
        'RadioTitleLabel
        '
        Me.RadioTitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioTitleLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioTitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.RadioTitleLabel.Name = StringDecoder.GetString(-943676204)
        Me.RadioTitleLabel.Size = New System.Drawing.Size(242, 16)
        Me.RadioTitleLabel.TabIndex = 18
        Me.RadioTitleLabel.Text = StringDecoder.GetString(-943681953)
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.DeleteButton)
        Me.ButtonPanel.Controls.Add(Me.MoveDownButton)
        Me.ButtonPanel.Controls.Add(Me.MoveUpButton)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.ButtonPanel.Location = New System.Drawing.Point(400, 16)
        Me.ButtonPanel.Name = StringDecoder.GetString(-943522032)
        Me.ButtonPanel.Size = New System.Drawing.Size(40, 127)
        Me.ButtonPanel.TabIndex = 1
        '
        'MoveDownButton
        '
        Me.MoveDownButton.BackColor = System.Drawing.SystemColors.Control
        Me.MoveDownButton.Location = New System.Drawing.Point(3, 29)
        Me.MoveDownButton.Name = StringDecoder.GetString(-943522013)
        Me.MoveDownButton.Size = New System.Drawing.Size(27, 23)
        Me.MoveDownButton.TabIndex = 6
        Me.MoveDownButton.UseVisualStyleBackColor = False
        '
        'MoveUpButton
        '
        Me.MoveUpButton.BackColor = System.Drawing.SystemColors.Control
        Me.MoveUpButton.Location = New System.Drawing.Point(3, 5)
        Me.MoveUpButton.Name = StringDecoder.GetString(-943521995)
        Me.MoveUpButton.Size = New System.Drawing.Size(27, 23)
        Me.MoveUpButton.TabIndex = 5
        Me.MoveUpButton.UseVisualStyleBackColor = False
        '
        'DeleteButton
        '
        Me.DeleteButton.BackColor = System.Drawing.SystemColors.Control
        Me.DeleteButton.Location = New System.Drawing.Point(3, 69)
        Me.DeleteButton.Name = StringDecoder.GetString(-943521977)
        Me.DeleteButton.Size = New System.Drawing.Size(27, 23)
        Me.DeleteButton.TabIndex = 7
        Me.DeleteButton.UseVisualStyleBackColor = False
        '
        'CommandBar
        '
        Me.CommandBar.BackColor = System.Drawing.Color.White
        Me.CommandBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandBar.Location = New System.Drawing.Point(0, 25)
        Me.CommandBar.MaximumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.MinimumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.Name = StringDecoder.GetString(-943585490)
        Me.CommandBar.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.CommandBar.Size = New System.Drawing.Size(873, 35)
        Me.CommandBar.TabIndex = 20
        Me.CommandBar.TabStop = False
        '
        'DateSelector
        '
        Me.DateSelector.AutoSize = True
        Me.DateSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateSelector.FechaIni = New Date(2016, 7, 8, 14, 53, 13, 574)
        Me.DateSelector.Location = New System.Drawing.Point(3, 3)
        Me.DateSelector.Name = StringDecoder.GetString(-943587173)
        Me.DateSelector.Size = New System.Drawing.Size(239, 237)
        Me.DateSelector.TabIndex = 0
        Me.DateSelector.TipoFecha = CType(0, Byte)
        '
        'frm_rRutaTrabajo
        '
        Me.ClientSize = New System.Drawing.Size(944, 539)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.DatePanel)
        Me.Controls.Add(Me.FloatingPanel)
        Me.Name = StringDecoder.GetString(-943521962)
        Me.Controls.SetChildIndex(Me.FloatingPanel, 0)
        Me.Controls.SetChildIndex(Me.DatePanel, 0)
        Me.Controls.SetChildIndex(Me.MainPanel, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentRightPanel.ResumeLayout(False)
        Me.ContentRightPanel.PerformLayout()
        Me.ToolbarPanel.ResumeLayout(False)
        Me.ToolbarPanel.PerformLayout()
        Me.LeftSplitPanel.ResumeLayout(False)
        Me.BottomLeftPanel.ResumeLayout(False)
        CType(Me.DetailGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopLeftPanel.ResumeLayout(False)
        Me.GridPanel.ResumeLayout(False)
        CType(Me.SummaryGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LeftPanel.ResumeLayout(False)
        Me.ListHolderPanel.ResumeLayout(False)
        Me.DatePanel.ResumeLayout(False)
        Me.DatePanel.PerformLayout()
        Me.FloatingPanel.ResumeLayout(False)
        Me.FilterPanel.ResumeLayout(False)
        Me.FilterPanel.PerformLayout()
        Me.RadioPanel.ResumeLayout(False)
        Me.RadioPanel.PerformLayout()
        Me.ButtonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents ListHolderPanel As System.Windows.Forms.Panel
    Friend WithEvents ReportList As System.Windows.Forms.ListBox
    Friend WithEvents ListTitleLabel As System.Windows.Forms.Label
    Friend WithEvents GridPanel As System.Windows.Forms.Panel
    Friend WithEvents GridTitleLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SummaryColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents ContentRightPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents TotalTimeLabel As System.Windows.Forms.Label
    Friend WithEvents RouteLabel As System.Windows.Forms.Label
    Friend WithEvents TimeLabel As System.Windows.Forms.Label
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents CommandBar As DrataLor.ocxComandos
    Friend WithEvents DatePanel As System.Windows.Forms.Panel
    Friend WithEvents DateSelector As DrataLor.ocxSeleccionFecha
    Friend WithEvents FloatingPanel As System.Windows.Forms.Panel
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents RadioPanel As System.Windows.Forms.Panel
    Friend WithEvents FirstRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SecondRadio As System.Windows.Forms.RadioButton
    Friend WithEvents RadioTitleLabel As System.Windows.Forms.Label
    Friend WithEvents BottomLeftPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DetailColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DetailTitleLabel As System.Windows.Forms.Label
    Friend WithEvents LeftSplitPanel As System.Windows.Forms.Panel
    Friend WithEvents TopLeftPanel As System.Windows.Forms.Panel
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents MoveDownButton As System.Windows.Forms.Button
    Friend WithEvents MoveUpButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
End Class
