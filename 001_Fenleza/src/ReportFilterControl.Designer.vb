<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportFilterControl
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Toolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents DatePanel As System.Windows.Forms.Panel
    Friend WithEvents ContentFrame As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents ResultTabs As System.Windows.Forms.TabControl
    Friend WithEvents ResultTab As System.Windows.Forms.TabPage
    Friend WithEvents ResultGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DateSelector As DrataLor.ocxSeleccionFecha
    Friend WithEvents CommandBar As DrataLor.ocxComandos
    Friend WithEvents TypePanel As System.Windows.Forms.Panel
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents OptionDetail As System.Windows.Forms.RadioButton
    Friend WithEvents OptionSummary As System.Windows.Forms.RadioButton
    Friend WithEvents OptionByOffice As System.Windows.Forms.RadioButton
    Friend WithEvents OptionByDay As System.Windows.Forms.RadioButton
    Friend WithEvents OptionByMonth As System.Windows.Forms.RadioButton
    Friend WithEvents GroupLabel As System.Windows.Forms.Label
    Friend WithEvents OptionPending As System.Windows.Forms.RadioButton
    Friend WithEvents OptionConfirmed As System.Windows.Forms.RadioButton
    Friend WithEvents OptionCancelled As System.Windows.Forms.RadioButton
    Friend WithEvents SectionPanel As System.Windows.Forms.Panel
    Friend WithEvents CustomerPanel As System.Windows.Forms.Panel
    Friend WithEvents CustomerSelector As DrataLor.ocxCodigoCliente
    Friend WithEvents PeriodPanel As System.Windows.Forms.Panel
    Friend WithEvents PeriodOptionOne As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodOptionTwo As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodOptionThree As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodOptionFour As System.Windows.Forms.RadioButton
    Friend WithEvents SortPanel As System.Windows.Forms.Panel
    Friend WithEvents SortByDate As System.Windows.Forms.RadioButton
    Friend WithEvents SortByName As System.Windows.Forms.RadioButton
    Friend WithEvents SortLabel As System.Windows.Forms.Label
    Friend WithEvents SearchBox As DrataLor.ocxBuscar
    Friend WithEvents StateAll As System.Windows.Forms.RadioButton
    Friend WithEvents StateActive As System.Windows.Forms.RadioButton

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Toolbar = New System.Windows.Forms.ToolStrip()
        Me.DatePanel = New System.Windows.Forms.Panel()
        Me.DateSelector = New DrataLor.ocxSeleccionFecha()
        Me.ContentFrame = New System.Windows.Forms.Panel()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.OptionsPanel = New System.Windows.Forms.Panel()
        Me.StateActive = New System.Windows.Forms.RadioButton()
        Me.PeriodOptionThree = New System.Windows.Forms.RadioButton()
        Me.OptionDetail = New System.Windows.Forms.RadioButton()
        Me.OptionSummary = New System.Windows.Forms.RadioButton()
        Me.OptionByOffice = New System.Windows.Forms.RadioButton()
        Me.OptionByDay = New System.Windows.Forms.RadioButton()
        Me.OptionByMonth = New System.Windows.Forms.RadioButton()
        Me.GroupLabel = New System.Windows.Forms.Label()
        Me.SortPanel = New System.Windows.Forms.Panel()
        Me.SortByDate = New System.Windows.Forms.RadioButton()
        Me.SortByName = New System.Windows.Forms.RadioButton()
        Me.SortLabel = New System.Windows.Forms.Label()
        Me.TypePanel = New System.Windows.Forms.Panel()
        Me.StateAll = New System.Windows.Forms.RadioButton()
        Me.PeriodOptionFour = New System.Windows.Forms.RadioButton()
        Me.OptionPending = New System.Windows.Forms.RadioButton()
        Me.OptionConfirmed = New System.Windows.Forms.RadioButton()
        Me.OptionCancelled = New System.Windows.Forms.RadioButton()
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.ResultTabs = New System.Windows.Forms.TabControl()
        Me.ResultTab = New System.Windows.Forms.TabPage()
        Me.ResultGrid = New System.Windows.Forms.DataGridView()
        Me.SectionPanel = New System.Windows.Forms.Panel()
        Me.CustomerPanel = New System.Windows.Forms.Panel()
        Me.CustomerSelector = New DrataLor.ocxCodigoCliente()
        Me.PeriodPanel = New System.Windows.Forms.Panel()
        Me.PeriodOptionOne = New System.Windows.Forms.RadioButton()
        Me.PeriodOptionTwo = New System.Windows.Forms.RadioButton()
        Me.SearchBox = New DrataLor.ocxBuscar()
        Me.CommandBar = New DrataLor.ocxComandos()
        Me.DatePanel.SuspendLayout()
        Me.ContentFrame.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.SortPanel.SuspendLayout()
        Me.TypePanel.SuspendLayout()
        Me.ResultTabs.SuspendLayout()
        Me.ResultTab.SuspendLayout()
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SectionPanel.SuspendLayout()
        Me.CustomerPanel.SuspendLayout()
        Me.PeriodPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Toolbar
        '
        Me.Toolbar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Toolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Toolbar.Location = New System.Drawing.Point(0, 0)
        Me.Toolbar.Name = StringDecoder.GetString(-943681590)
        Me.Toolbar.ShowItemToolTips = False
        Me.Toolbar.Size = New System.Drawing.Size(686, 25)
        Me.Toolbar.TabIndex = 12
        '
        'DatePanel
        '
        Me.DatePanel.Controls.Add(Me.DateSelector)
        Me.DatePanel.Location = New System.Drawing.Point(79, 176)
        Me.DatePanel.Name = StringDecoder.GetString(-943587211)
        Me.DatePanel.Padding = New System.Windows.Forms.Padding(3)
        Me.DatePanel.Size = New System.Drawing.Size(245, 243)
        Me.DatePanel.TabIndex = 14
        '
        'DateSelector
        '
        Me.DateSelector.AutoSize = True
        Me.DateSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateSelector.FechaIni = New Date(2019, 7, 8, 14, 35, 27, 168)
        Me.DateSelector.Location = New System.Drawing.Point(3, 3)
        Me.DateSelector.Name = StringDecoder.GetString(-943587173)
        Me.DateSelector.Size = New System.Drawing.Size(239, 237)
        Me.DateSelector.TabIndex = 0
        Me.DateSelector.TipoFecha = CType(0, Byte)
        '
        'ContentFrame
        '
        Me.ContentFrame.Controls.Add(Me.ContentPanel)
        Me.ContentFrame.Location = New System.Drawing.Point(344, 73)
        Me.ContentFrame.Name = StringDecoder.GetString(-943598537)
        Me.ContentFrame.Padding = New System.Windows.Forms.Padding(3)
        Me.ContentFrame.Size = New System.Drawing.Size(260, 300)
        Me.ContentFrame.TabIndex = 17
        '
        'ContentPanel
        '
        Me.ContentPanel.AutoScroll = True
        Me.ContentPanel.BackColor = System.Drawing.Color.White
        Me.ContentPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ContentPanel.Controls.Add(Me.OptionsPanel)
        Me.ContentPanel.Controls.Add(Me.SortPanel)
        Me.ContentPanel.Controls.Add(Me.TypePanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(3, 3)
        Me.ContentPanel.Name = StringDecoder.GetString(-943598497)
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.ContentPanel.Size = New System.Drawing.Size(254, 294)
        Me.ContentPanel.TabIndex = 3
        '
        'OptionsPanel
        '
        Me.OptionsPanel.AutoSize = True
        Me.OptionsPanel.Controls.Add(Me.StateActive)
        Me.OptionsPanel.Controls.Add(Me.PeriodOptionThree)
        Me.OptionsPanel.Controls.Add(Me.OptionDetail)
        Me.OptionsPanel.Controls.Add(Me.OptionSummary)
        Me.OptionsPanel.Controls.Add(Me.OptionByOffice)
        Me.OptionsPanel.Controls.Add(Me.OptionByDay)
        Me.OptionsPanel.Controls.Add(Me.OptionByMonth)
        Me.OptionsPanel.Controls.Add(Me.GroupLabel)
        Me.OptionsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionsPanel.Location = New System.Drawing.Point(5, 176)
        Me.OptionsPanel.Name = StringDecoder.GetString(-943585281)
        Me.OptionsPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.OptionsPanel.Size = New System.Drawing.Size(225, 145)
        Me.OptionsPanel.TabIndex = 1
        Me.OptionsPanel.Tag = StringDecoder.GetString(-943585778)
        '
        'StateActive
        '
        Me.StateActive.AutoSize = True
        Me.StateActive.Dock = System.Windows.Forms.DockStyle.Top
        Me.StateActive.Location = New System.Drawing.Point(0, 118)
        Me.StateActive.Name = StringDecoder.GetString(-943585666)
        Me.StateActive.Size = New System.Drawing.Size(225, 17)
        Me.StateActive.TabIndex = 13
        Me.StateActive.TabStop = True
        Me.StateActive.Tag = StringDecoder.GetString(-943585661)
        Me.StateActive.Text = StringDecoder.GetString(-943594059)
        Me.StateActive.UseVisualStyleBackColor = True
        '
        'PeriodOptionThree
        '
        Me.PeriodOptionThree.AutoSize = True
        Me.PeriodOptionThree.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodOptionThree.Location = New System.Drawing.Point(0, 101)
        Me.PeriodOptionThree.Name = StringDecoder.GetString(-943585637)
        Me.PeriodOptionThree.Size = New System.Drawing.Size(225, 17)
        Me.PeriodOptionThree.TabIndex = 12
        Me.PeriodOptionThree.TabStop = True
        Me.PeriodOptionThree.Tag = StringDecoder.GetString(-943624215)
        Me.PeriodOptionThree.Text = StringDecoder.GetString(-943427527)
        Me.PeriodOptionThree.UseVisualStyleBackColor = True
        '
        'OptionDetail
        '
        Me.OptionDetail.AutoSize = True
        Me.OptionDetail.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionDetail.Location = New System.Drawing.Point(0, 84)
        Me.OptionDetail.Name = StringDecoder.GetString(-943585616)
        Me.OptionDetail.Size = New System.Drawing.Size(225, 17)
        Me.OptionDetail.TabIndex = 11
        Me.OptionDetail.TabStop = True
        Me.OptionDetail.Tag = StringDecoder.GetString(-943585595)
        Me.OptionDetail.Text = StringDecoder.GetString(-943635802)
        Me.OptionDetail.UseVisualStyleBackColor = True
        '
        'OptionSummary
        '
        Me.OptionSummary.AutoSize = True
        Me.OptionSummary.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionSummary.Location = New System.Drawing.Point(0, 67)
        Me.OptionSummary.Name = StringDecoder.GetString(-943585577)
        Me.OptionSummary.Size = New System.Drawing.Size(225, 17)
        Me.OptionSummary.TabIndex = 3
        Me.OptionSummary.TabStop = True
        Me.OptionSummary.Tag = StringDecoder.GetString(-943598475)
        Me.OptionSummary.Text = StringDecoder.GetString(-943580824)
        Me.OptionSummary.UseVisualStyleBackColor = True
        '
        'OptionByOffice
        '
        Me.OptionByOffice.AutoSize = True
        Me.OptionByOffice.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionByOffice.Location = New System.Drawing.Point(0, 50)
        Me.OptionByOffice.Name = StringDecoder.GetString(-943585683)
        Me.OptionByOffice.Size = New System.Drawing.Size(225, 17)
        Me.OptionByOffice.TabIndex = 2
        Me.OptionByOffice.TabStop = True
        Me.OptionByOffice.Tag = StringDecoder.GetString(-943598433)
        Me.OptionByOffice.Text = StringDecoder.GetString(-943561908)
        Me.OptionByOffice.UseVisualStyleBackColor = True
        '
        'OptionByDay
        '
        Me.OptionByDay.AutoSize = True
        Me.OptionByDay.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionByDay.Location = New System.Drawing.Point(0, 33)
        Me.OptionByDay.Name = StringDecoder.GetString(-943585544)
        Me.OptionByDay.Size = New System.Drawing.Size(225, 17)
        Me.OptionByDay.TabIndex = 1
        Me.OptionByDay.TabStop = True
        Me.OptionByDay.Tag = StringDecoder.GetString(-943598407)
        Me.OptionByDay.Text = StringDecoder.GetString(-943702983)
        Me.OptionByDay.UseVisualStyleBackColor = True
        '
        'OptionByMonth
        '
        Me.OptionByMonth.AutoSize = True
        Me.OptionByMonth.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionByMonth.Location = New System.Drawing.Point(0, 16)
        Me.OptionByMonth.Name = StringDecoder.GetString(-943587056)
        Me.OptionByMonth.Size = New System.Drawing.Size(225, 17)
        Me.OptionByMonth.TabIndex = 0
        Me.OptionByMonth.TabStop = True
        Me.OptionByMonth.Tag = StringDecoder.GetString(-943702969)
        Me.OptionByMonth.Text = StringDecoder.GetString(-943587035)
        Me.OptionByMonth.UseVisualStyleBackColor = True
        '
        'GroupLabel
        '
        Me.GroupLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupLabel.Location = New System.Drawing.Point(0, 0)
        Me.GroupLabel.Name = StringDecoder.GetString(-943676299)
        Me.GroupLabel.Size = New System.Drawing.Size(225, 16)
        Me.GroupLabel.TabIndex = 10
        Me.GroupLabel.Text = StringDecoder.GetString(-943586999)
        '
        'SortPanel
        '
        Me.SortPanel.AutoSize = True
        Me.SortPanel.Controls.Add(Me.SortByDate)
        Me.SortPanel.Controls.Add(Me.SortByName)
        Me.SortPanel.Controls.Add(Me.SortLabel)
        Me.SortPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SortPanel.Location = New System.Drawing.Point(5, 116)
        Me.SortPanel.Name = StringDecoder.GetString(-943572931)
        Me.SortPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.SortPanel.Size = New System.Drawing.Size(225, 60)
        Me.SortPanel.TabIndex = 2
        Me.SortPanel.Tag = StringDecoder.GetString(-943572923)
        '
        'SortByDate
        '
        Me.SortByDate.AutoSize = True
        Me.SortByDate.Dock = System.Windows.Forms.DockStyle.Top
        Me.SortByDate.Location = New System.Drawing.Point(0, 33)
        Me.SortByDate.Name = StringDecoder.GetString(-943572888)
        Me.SortByDate.Size = New System.Drawing.Size(225, 17)
        Me.SortByDate.TabIndex = 0
        Me.SortByDate.TabStop = True
        Me.SortByDate.Tag = StringDecoder.GetString(-943598407)
        Me.SortByDate.Text = StringDecoder.GetString(-943427506)
        Me.SortByDate.UseVisualStyleBackColor = True
        '
        'SortByName
        '
        Me.SortByName.AutoSize = True
        Me.SortByName.Dock = System.Windows.Forms.DockStyle.Top
        Me.SortByName.Location = New System.Drawing.Point(0, 16)
        Me.SortByName.Name = StringDecoder.GetString(-943572877)
        Me.SortByName.Size = New System.Drawing.Size(225, 17)
        Me.SortByName.TabIndex = 4
        Me.SortByName.TabStop = True
        Me.SortByName.Tag = StringDecoder.GetString(-943702969)
        Me.SortByName.Text = StringDecoder.GetString(-943642820)
        Me.SortByName.UseVisualStyleBackColor = True
        '
        'SortLabel
        '
        Me.SortLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SortLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SortLabel.Location = New System.Drawing.Point(0, 0)
        Me.SortLabel.Name = StringDecoder.GetString(-943676248)
        Me.SortLabel.Size = New System.Drawing.Size(225, 16)
        Me.SortLabel.TabIndex = 10
        Me.SortLabel.Text = StringDecoder.GetString(-943587298)
        '
        'TypePanel
        '
        Me.TypePanel.AutoSize = True
        Me.TypePanel.Controls.Add(Me.StateAll)
        Me.TypePanel.Controls.Add(Me.PeriodOptionFour)
        Me.TypePanel.Controls.Add(Me.OptionPending)
        Me.TypePanel.Controls.Add(Me.OptionConfirmed)
        Me.TypePanel.Controls.Add(Me.OptionCancelled)
        Me.TypePanel.Controls.Add(Me.TypeLabel)
        Me.TypePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TypePanel.Location = New System.Drawing.Point(5, 5)
        Me.TypePanel.Name = StringDecoder.GetString(-943598491)
        Me.TypePanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.TypePanel.Size = New System.Drawing.Size(225, 111)
        Me.TypePanel.TabIndex = 0
        Me.TypePanel.Tag = StringDecoder.GetString(-943587267)
        '
        'StateAll
        '
        Me.StateAll.AutoSize = True
        Me.StateAll.Dock = System.Windows.Forms.DockStyle.Top
        Me.StateAll.Location = New System.Drawing.Point(0, 84)
        Me.StateAll.Name = StringDecoder.GetString(-943612985)
        Me.StateAll.Size = New System.Drawing.Size(225, 17)
        Me.StateAll.TabIndex = 12
        Me.StateAll.TabStop = True
        Me.StateAll.Tag = StringDecoder.GetString(-943585595)
        Me.StateAll.Text = StringDecoder.GetString(-943427476)
        Me.StateAll.UseVisualStyleBackColor = True
        '
        'PeriodOptionFour
        '
        Me.PeriodOptionFour.AutoSize = True
        Me.PeriodOptionFour.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodOptionFour.Location = New System.Drawing.Point(0, 67)
        Me.PeriodOptionFour.Name = StringDecoder.GetString(-943613411)
        Me.PeriodOptionFour.Size = New System.Drawing.Size(225, 17)
        Me.PeriodOptionFour.TabIndex = 11
        Me.PeriodOptionFour.TabStop = True
        Me.PeriodOptionFour.Tag = StringDecoder.GetString(-943598475)
        Me.PeriodOptionFour.Text = StringDecoder.GetString(-943427465)
        Me.PeriodOptionFour.UseVisualStyleBackColor = True
        '
        'OptionPending
        '
        Me.OptionPending.AutoSize = True
        Me.OptionPending.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionPending.Location = New System.Drawing.Point(0, 50)
        Me.OptionPending.Name = StringDecoder.GetString(-943613619)
        Me.OptionPending.Size = New System.Drawing.Size(225, 17)
        Me.OptionPending.TabIndex = 2
        Me.OptionPending.TabStop = True
        Me.OptionPending.Tag = StringDecoder.GetString(-943598407)
        Me.OptionPending.Text = StringDecoder.GetString(-943427414)
        Me.OptionPending.UseVisualStyleBackColor = True
        Me.OptionPending.Visible = False
        '
        'OptionConfirmed
        '
        Me.OptionConfirmed.AutoSize = True
        Me.OptionConfirmed.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionConfirmed.Location = New System.Drawing.Point(0, 33)
        Me.OptionConfirmed.Name = StringDecoder.GetString(-943613656)
        Me.OptionConfirmed.Size = New System.Drawing.Size(225, 17)
        Me.OptionConfirmed.TabIndex = 1
        Me.OptionConfirmed.TabStop = True
        Me.OptionConfirmed.Tag = StringDecoder.GetString(-943702969)
        Me.OptionConfirmed.Text = StringDecoder.GetString(-943427390)
        Me.OptionConfirmed.UseVisualStyleBackColor = True
        '
        'OptionCancelled
        '
        Me.OptionCancelled.AutoSize = True
        Me.OptionCancelled.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionCancelled.Location = New System.Drawing.Point(0, 16)
        Me.OptionCancelled.Name = StringDecoder.GetString(-943612274)
        Me.OptionCancelled.Size = New System.Drawing.Size(225, 17)
        Me.OptionCancelled.TabIndex = 0
        Me.OptionCancelled.TabStop = True
        Me.OptionCancelled.Tag = StringDecoder.GetString(-943598433)
        Me.OptionCancelled.Text = StringDecoder.GetString(-943427346)
        Me.OptionCancelled.UseVisualStyleBackColor = True
        '
        'TypeLabel
        '
        Me.TypeLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TypeLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TypeLabel.Location = New System.Drawing.Point(0, 0)
        Me.TypeLabel.Name = StringDecoder.GetString(-943667754)
        Me.TypeLabel.Size = New System.Drawing.Size(225, 16)
        Me.TypeLabel.TabIndex = 10
        Me.TypeLabel.Text = StringDecoder.GetString(-943598366)
        '
        'ResultTabs
        '
        Me.ResultTabs.Controls.Add(Me.ResultTab)
        Me.ResultTabs.Location = New System.Drawing.Point(10, 82)
        Me.ResultTabs.Name = StringDecoder.GetString(-943586072)
        Me.ResultTabs.SelectedIndex = 0
        Me.ResultTabs.Size = New System.Drawing.Size(200, 100)
        Me.ResultTabs.TabIndex = 18
        '
        'ResultTab
        '
        Me.ResultTab.Controls.Add(Me.ResultGrid)
        Me.ResultTab.Location = New System.Drawing.Point(4, 22)
        Me.ResultTab.Name = StringDecoder.GetString(-943586056)
        Me.ResultTab.Size = New System.Drawing.Size(192, 74)
        Me.ResultTab.TabIndex = 0
        Me.ResultTab.Text = StringDecoder.GetString(-943585536)
        Me.ResultTab.UseVisualStyleBackColor = True
        '
        'ResultGrid
        '
        Me.ResultGrid.AllowUserToAddRows = False
        Me.ResultGrid.AllowUserToDeleteRows = False
        Me.ResultGrid.AllowUserToResizeRows = False
        Me.ResultGrid.BackgroundColor = System.Drawing.Color.White
        Me.ResultGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ResultGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.ResultGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ResultGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.ResultGrid.ColumnHeadersHeight = 33
        Me.ResultGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ResultGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultGrid.EnableHeadersVisualStyles = False
        Me.ResultGrid.Location = New System.Drawing.Point(0, 0)
        Me.ResultGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.ResultGrid.Name = StringDecoder.GetString(-943585506)
        Me.ResultGrid.RowHeadersVisible = False
        Me.ResultGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResultGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.ResultGrid.RowTemplate.Height = 18
        Me.ResultGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ResultGrid.ShowCellToolTips = False
        Me.ResultGrid.ShowEditingIcon = False
        Me.ResultGrid.Size = New System.Drawing.Size(192, 74)
        Me.ResultGrid.TabIndex = 12
        '
        'SectionPanel
        '
        Me.SectionPanel.Controls.Add(Me.CustomerPanel)
        Me.SectionPanel.Location = New System.Drawing.Point(336, 388)
        Me.SectionPanel.Name = StringDecoder.GetString(-943585474)
        Me.SectionPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.SectionPanel.Size = New System.Drawing.Size(347, 82)
        Me.SectionPanel.TabIndex = 1001
        '
        'CustomerPanel
        '
        Me.CustomerPanel.AutoSize = True
        Me.CustomerPanel.BackColor = System.Drawing.Color.White
        Me.CustomerPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomerPanel.Controls.Add(Me.CustomerSelector)
        Me.CustomerPanel.Controls.Add(Me.PeriodPanel)
        Me.CustomerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerPanel.Location = New System.Drawing.Point(3, 3)
        Me.CustomerPanel.Name = StringDecoder.GetString(-943585455)
        Me.CustomerPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.CustomerPanel.Size = New System.Drawing.Size(341, 76)
        Me.CustomerPanel.TabIndex = 3
        '
        'CustomerSelector
        '
        Me.CustomerSelector.AutoScroll = True
        Me.CustomerSelector.BackColor = System.Drawing.SystemColors.Window
        Me.CustomerSelector.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomerSelector.IndiceCliente = CType(0, Long)
        Me.CustomerSelector.IndiceDireccion = CType(0, Long)
        Me.CustomerSelector.Location = New System.Drawing.Point(5, 49)
        Me.CustomerSelector.MostrarDireccion = False
        Me.CustomerSelector.Name = StringDecoder.GetString(-943654538)
        Me.CustomerSelector.Size = New System.Drawing.Size(296, 20)
        Me.CustomerSelector.TabIndex = 1
        '
        'PeriodPanel
        '
        Me.PeriodPanel.AutoSize = True
        Me.PeriodPanel.Controls.Add(Me.PeriodOptionOne)
        Me.PeriodPanel.Controls.Add(Me.PeriodOptionTwo)
        Me.PeriodPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodPanel.Location = New System.Drawing.Point(5, 5)
        Me.PeriodPanel.Name = StringDecoder.GetString(-943585416)
        Me.PeriodPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PeriodPanel.Size = New System.Drawing.Size(329, 44)
        Me.PeriodPanel.TabIndex = 0
        Me.PeriodPanel.Tag = StringDecoder.GetString(-943585393)
        '
        'PeriodOptionOne
        '
        Me.PeriodOptionOne.AutoSize = True
        Me.PeriodOptionOne.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodOptionOne.Location = New System.Drawing.Point(0, 17)
        Me.PeriodOptionOne.Name = StringDecoder.GetString(-943585385)
        Me.PeriodOptionOne.Size = New System.Drawing.Size(329, 17)
        Me.PeriodOptionOne.TabIndex = 1
        Me.PeriodOptionOne.TabStop = True
        Me.PeriodOptionOne.Tag = StringDecoder.GetString(-943598407)
        Me.PeriodOptionOne.Text = StringDecoder.GetString(-943585358)
        Me.PeriodOptionOne.UseVisualStyleBackColor = True
        '
        'PeriodOptionTwo
        '
        Me.PeriodOptionTwo.AutoSize = True
        Me.PeriodOptionTwo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodOptionTwo.Location = New System.Drawing.Point(0, 0)
        Me.PeriodOptionTwo.Name = StringDecoder.GetString(-943585328)
        Me.PeriodOptionTwo.Size = New System.Drawing.Size(329, 17)
        Me.PeriodOptionTwo.TabIndex = 0
        Me.PeriodOptionTwo.TabStop = True
        Me.PeriodOptionTwo.Tag = StringDecoder.GetString(-943702969)
        Me.PeriodOptionTwo.Text = StringDecoder.GetString(-943598359)
        Me.PeriodOptionTwo.UseVisualStyleBackColor = True
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchBox.Location = New System.Drawing.Point(0, 60)
        Me.SearchBox.Name = StringDecoder.GetString(-943671880)
        Me.SearchBox.Size = New System.Drawing.Size(686, 35)
        Me.SearchBox.TabIndex = 1002
        Me.SearchBox.TabStop = False
        '
        'CommandBar
        '
        Me.CommandBar.BackColor = System.Drawing.Color.White
        Me.CommandBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandBar.Location = New System.Drawing.Point(0, 25)
        Me.CommandBar.MaximumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.MinimumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.Name = StringDecoder.GetString(-943597793)
        Me.CommandBar.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.CommandBar.Size = New System.Drawing.Size(686, 35)
        Me.CommandBar.TabIndex = 1000
        Me.CommandBar.TabStop = False
        '
        'ReportFilterControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.ContentFrame)
        Me.Controls.Add(Me.ResultTabs)
        Me.Controls.Add(Me.SearchBox)
        Me.Controls.Add(Me.SectionPanel)
        Me.Controls.Add(Me.CommandBar)
        Me.Controls.Add(Me.DatePanel)
        Me.Controls.Add(Me.Toolbar)
        Me.Name = StringDecoder.GetString(-943578007)
        Me.Size = New System.Drawing.Size(686, 486)
        Me.DatePanel.ResumeLayout(False)
        Me.DatePanel.PerformLayout()
        Me.ContentFrame.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.SortPanel.ResumeLayout(False)
        Me.SortPanel.PerformLayout()
        Me.TypePanel.ResumeLayout(False)
        Me.TypePanel.PerformLayout()
        Me.ResultTabs.ResumeLayout(False)
        Me.ResultTab.ResumeLayout(False)
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SectionPanel.ResumeLayout(False)
        Me.SectionPanel.PerformLayout()
        Me.CustomerPanel.ResumeLayout(False)
        Me.CustomerPanel.PerformLayout()
        Me.PeriodPanel.ResumeLayout(False)
        Me.PeriodPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
