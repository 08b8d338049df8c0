<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_alListaPrecios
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelSingleMode = New System.Windows.Forms.Panel()
        Me.GridMain = New System.Windows.Forms.DataGridView()
        Me.ColumnValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GridSingleDetail = New System.Windows.Forms.DataGridView()
        Me.PanelTopBar = New System.Windows.Forms.Panel()
        Me.CheckBoxIncludeTaxes = New System.Windows.Forms.CheckBox()
        Me.CurrencyDisplay = New DrataLor.ocxMostrarMoneda()
        Me.LabelCurrency = New System.Windows.Forms.Label()
        Me.PanelThirdMode = New System.Windows.Forms.Panel()
        Me.GridThirdDetail = New System.Windows.Forms.DataGridView()
        Me.PanelSecondMode = New System.Windows.Forms.Panel()
        Me.GridSecondDetail = New System.Windows.Forms.DataGridView()
        Me.PanelHeaderHolder = New System.Windows.Forms.Panel()
        Me.PanelFilters = New System.Windows.Forms.Panel()
        Me.TextBoxProductCode = New System.Windows.Forms.TextBox()
        Me.LabelFilterCaption = New System.Windows.Forms.Label()
        Me.PanelRightHeader = New System.Windows.Forms.Panel()
        Me.LabelPriceHeader = New System.Windows.Forms.Label()
        Me.RadioMethodB = New System.Windows.Forms.RadioButton()
        Me.RadioMethodA = New System.Windows.Forms.RadioButton()
        Me.RadioMethodC = New System.Windows.Forms.RadioButton()
        Me.RadioMethodD = New System.Windows.Forms.RadioButton()
        Me.RadioMethodE = New System.Windows.Forms.RadioButton()
        Me.LabelCaptionTwo = New System.Windows.Forms.Label()
        Me.LabelMiddleCaption = New System.Windows.Forms.Label()
        Me.LabelLowerCaption = New System.Windows.Forms.Label()
        Me.LabelCaptionOne = New System.Windows.Forms.Label()
        Me.TextBoxFourthRange = New System.Windows.Forms.TextBox()
        Me.TextBoxThirdRange = New System.Windows.Forms.TextBox()
        Me.TextBoxSecondRange = New System.Windows.Forms.TextBox()
        Me.TextBoxFirstRange = New System.Windows.Forms.TextBox()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.CheckBoxIncludeCosts = New System.Windows.Forms.CheckBox()
        Me.PanelSingleMode.SuspendLayout()
        CType(Me.GridMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridSingleDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTopBar.SuspendLayout()
        Me.PanelThirdMode.SuspendLayout()
        CType(Me.GridThirdDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSecondMode.SuspendLayout()
        CType(Me.GridSecondDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelHeaderHolder.SuspendLayout()
        Me.PanelFilters.SuspendLayout()
        Me.PanelRightHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelSingleMode
        '
        Me.PanelSingleMode.BackColor = System.Drawing.Color.White
        Me.PanelSingleMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSingleMode.Controls.Add(Me.GridMain)
        Me.PanelSingleMode.Controls.Add(Me.GridSingleDetail)
        Me.PanelSingleMode.Controls.Add(Me.PanelTopBar)
        Me.PanelSingleMode.Location = New System.Drawing.Point(42, 155)
        Me.PanelSingleMode.Name = StringTable.GetString(-943666649)
        Me.PanelSingleMode.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelSingleMode.Size = New System.Drawing.Size(665, 153)
        Me.PanelSingleMode.TabIndex = 7
        Me.PanelSingleMode.Visible = False
        '
        'GridMain
        '
        Me.GridMain.AllowUserToAddRows = False
        Me.GridMain.AllowUserToDeleteRows = False
        Me.GridMain.AllowUserToResizeRows = False
        Me.GridMain.BackgroundColor = System.Drawing.Color.White
        Me.GridMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.GridMain.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridMain.ColumnHeadersHeight = 33
        Me.GridMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnValue})
        Me.GridMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridMain.EnableHeadersVisualStyles = False
        Me.GridMain.Location = New System.Drawing.Point(10, 95)
        Me.GridMain.Margin = New System.Windows.Forms.Padding(10)
        Me.GridMain.MultiSelect = False
        Me.GridMain.Name = StringTable.GetString(-943666613)
        Me.GridMain.RowHeadersVisible = False
        Me.GridMain.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringTable.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridMain.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GridMain.RowTemplate.Height = 18
        Me.GridMain.ShowCellToolTips = False
        Me.GridMain.ShowEditingIcon = False
        Me.GridMain.Size = New System.Drawing.Size(343, 46)
        Me.GridMain.TabIndex = 14
        Me.GridMain.Visible = False
        '
        'ColumnValue
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ColumnValue.DefaultCellStyle = DataGridViewCellStyle3
        Me.ColumnValue.HeaderText = StringTable.GetString(-943666596)
        Me.ColumnValue.Name = StringTable.GetString(-943713624)
        Me.ColumnValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.GridMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullColumnSelect
        '
        'GridSingleDetail
        '
        Me.GridSingleDetail.AllowUserToAddRows = False
        Me.GridSingleDetail.AllowUserToDeleteRows = False
        Me.GridSingleDetail.AllowUserToResizeRows = False
        Me.GridSingleDetail.BackgroundColor = System.Drawing.Color.White
        Me.GridSingleDetail.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.GridSingleDetail.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridSingleDetail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.GridSingleDetail.ColumnHeadersHeight = 20
        Me.GridSingleDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridSingleDetail.Dock = System.Windows.Forms.DockStyle.Right
        Me.GridSingleDetail.EnableHeadersVisualStyles = False
        Me.GridSingleDetail.Location = New System.Drawing.Point(353, 95)
        Me.GridSingleDetail.Margin = New System.Windows.Forms.Padding(10)
        Me.GridSingleDetail.MultiSelect = False
        Me.GridSingleDetail.Name = StringTable.GetString(-943666582)
        Me.GridSingleDetail.RowHeadersVisible = False
        Me.GridSingleDetail.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.Font = New System.Drawing.Font(StringTable.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridSingleDetail.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.GridSingleDetail.RowTemplate.Height = 18
        Me.GridSingleDetail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.ColumnHeaderSelect
        Me.GridSingleDetail.ShowCellToolTips = False
        Me.GridSingleDetail.ShowEditingIcon = False
        Me.GridSingleDetail.Size = New System.Drawing.Size(300, 46)
        Me.GridSingleDetail.TabIndex = 1
        '
        'PanelTopBar
        '
        Me.PanelTopBar.AutoSize = True
        Me.PanelTopBar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelTopBar.Controls.Add(Me.CheckBoxIncludeCosts)
        Me.PanelTopBar.Controls.Add(Me.CheckBoxIncludeTaxes)
        Me.PanelTopBar.Controls.Add(Me.CurrencyDisplay)
        Me.PanelTopBar.Controls.Add(Me.LabelCurrency)
        Me.PanelTopBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTopBar.Location = New System.Drawing.Point(10, 10)
        Me.PanelTopBar.Name = StringTable.GetString(-943667909)
        Me.PanelTopBar.Size = New System.Drawing.Size(643, 85)
        Me.PanelTopBar.TabIndex = 0
        '
        'CheckBoxIncludeTaxes
        '
        Me.CheckBoxIncludeTaxes.AutoSize = True
        Me.CheckBoxIncludeTaxes.Location = New System.Drawing.Point(176, 40)
        Me.CheckBoxIncludeTaxes.Name = StringTable.GetString(-943665662)
        Me.CheckBoxIncludeTaxes.Size = New System.Drawing.Size(238, 17)
        Me.CheckBoxIncludeTaxes.TabIndex = 1
        Me.CheckBoxIncludeTaxes.Tag = String.Empty
        Me.CheckBoxIncludeTaxes.Text = StringTable.GetString(-943666564)
        Me.CheckBoxIncludeTaxes.UseVisualStyleBackColor = True
        '
        'CurrencyDisplay
        '
        Me.CurrencyDisplay.BackColor = System.Drawing.Color.Transparent
        Me.CurrencyDisplay.Location = New System.Drawing.Point(176, 9)
        Me.CurrencyDisplay.Name = StringTable.GetString(-943675926)
        Me.CurrencyDisplay.Size = New System.Drawing.Size(326, 20)
        Me.CurrencyDisplay.TabIndex = 0
        '
        'LabelCurrency
        '
        Me.LabelCurrency.Location = New System.Drawing.Point(10, 9)
        Me.LabelCurrency.Name = StringTable.GetString(-943666525)
        Me.LabelCurrency.Size = New System.Drawing.Size(160, 35)
        Me.LabelCurrency.TabIndex = 26
        Me.LabelCurrency.Text = StringTable.GetString(-943666498)
        Me.LabelCurrency.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelThirdMode
        '
        Me.PanelThirdMode.BackColor = System.Drawing.Color.White
        Me.PanelThirdMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelThirdMode.Controls.Add(Me.GridThirdDetail)
        Me.PanelThirdMode.Location = New System.Drawing.Point(181, 42)
        Me.PanelThirdMode.Name = StringTable.GetString(-943666437)
        Me.PanelThirdMode.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelThirdMode.Size = New System.Drawing.Size(439, 100)
        Me.PanelThirdMode.TabIndex = 8
        Me.PanelThirdMode.Visible = False
        '
        'GridThirdDetail
        '
        Me.GridThirdDetail.AllowUserToAddRows = False
        Me.GridThirdDetail.AllowUserToDeleteRows = False
        Me.GridThirdDetail.AllowUserToResizeRows = False
        Me.GridThirdDetail.BackgroundColor = System.Drawing.Color.White
        Me.GridThirdDetail.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.GridThirdDetail.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridThirdDetail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.GridThirdDetail.ColumnHeadersHeight = 20
        Me.GridThirdDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridThirdDetail.Dock = System.Windows.Forms.DockStyle.Right
        Me.GridThirdDetail.EnableHeadersVisualStyles = False
        Me.GridThirdDetail.Location = New System.Drawing.Point(127, 10)
        Me.GridThirdDetail.Margin = New System.Windows.Forms.Padding(10)
        Me.GridThirdDetail.MultiSelect = False
        Me.GridThirdDetail.Name = StringTable.GetString(-943655665)
        Me.GridThirdDetail.RowHeadersVisible = False
        Me.GridThirdDetail.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle7.Font = New System.Drawing.Font(StringTable.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridThirdDetail.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.GridThirdDetail.RowTemplate.Height = 18
        Me.GridThirdDetail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.ColumnHeaderSelect
        Me.GridThirdDetail.ShowCellToolTips = False
        Me.GridThirdDetail.ShowEditingIcon = False
        Me.GridThirdDetail.Size = New System.Drawing.Size(300, 78)
        Me.GridThirdDetail.TabIndex = 13
        '
        'PanelSecondMode
        '
        Me.PanelSecondMode.BackColor = System.Drawing.Color.White
        Me.PanelSecondMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSecondMode.Controls.Add(Me.GridSecondDetail)
        Me.PanelSecondMode.Controls.Add(Me.PanelHeaderHolder)
        Me.PanelSecondMode.Location = New System.Drawing.Point(46, 272)
        Me.PanelSecondMode.Name = StringTable.GetString(-943655663)
        Me.PanelSecondMode.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelSecondMode.Size = New System.Drawing.Size(513, 217)
        Me.PanelSecondMode.TabIndex = 9
        Me.PanelSecondMode.Visible = False
        '
        'GridSecondDetail
        '
        Me.GridSecondDetail.AllowUserToAddRows = False
        Me.GridSecondDetail.AllowUserToDeleteRows = False
        Me.GridSecondDetail.AllowUserToResizeRows = False
        Me.GridSecondDetail.BackgroundColor = System.Drawing.Color.White
        Me.GridSecondDetail.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.GridSecondDetail.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridSecondDetail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.GridSecondDetail.ColumnHeadersHeight = 20
        Me.GridSecondDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridSecondDetail.Dock = System.Windows.Forms.DockStyle.Right
        Me.GridSecondDetail.EnableHeadersVisualStyles = False
        Me.GridSecondDetail.Location = New System.Drawing.Point(201, 166)
        Me.GridSecondDetail.Margin = New System.Windows.Forms.Padding(10)
        Me.GridSecondDetail.MultiSelect = False
        Me.GridSecondDetail.Name = StringTable.GetString(-943655643)
        Me.GridSecondDetail.RowHeadersVisible = False
        Me.GridSecondDetail.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle9.Font = New System.Drawing.Font(StringTable.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridSecondDetail.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.GridSecondDetail.RowTemplate.Height = 18
        Me.GridSecondDetail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.ColumnHeaderSelect
        Me.GridSecondDetail.ShowCellToolTips = False
        Me.GridSecondDetail.ShowEditingIcon = False
        Me.GridSecondDetail.Size = New System.Drawing.Size(300, 39)
        Me.GridSecondDetail.TabIndex = 1
        '
        'PanelHeaderHolder
        '
        Me.PanelHeaderHolder.AutoSize = True
        Me.PanelHeaderHolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelHeaderHolder.Controls.Add(Me.PanelFilters)
        Me.PanelHeaderHolder.Controls.Add(Me.PanelRightHeader)
        Me.PanelHeaderHolder.Controls.Add(Me.LabelCaptionTwo)
        Me.PanelHeaderHolder.Controls.Add(Me.LabelMiddleCaption)
        Me.PanelHeaderHolder.Controls.Add(Me.LabelLowerCaption)
        Me.PanelHeaderHolder.Controls.Add(Me.LabelCaptionOne)
        Me.PanelHeaderHolder.Controls.Add(Me.TextBoxFourthRange)
        Me.PanelHeaderHolder.Controls.Add(Me.TextBoxThirdRange)
        Me.PanelHeaderHolder.Controls.Add(Me.TextBoxSecondRange)
        Me.PanelHeaderHolder.Controls.Add(Me.TextBoxFirstRange)
        Me.PanelHeaderHolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeaderHolder.Location = New System.Drawing.Point(10, 10)
        Me.PanelHeaderHolder.Name = StringTable.GetString(-943655625)
        Me.PanelHeaderHolder.Size = New System.Drawing.Size(491, 156)
        Me.PanelHeaderHolder.TabIndex = 0
        '
        'PanelFilters
        '
        Me.PanelFilters.Controls.Add(Me.TextBoxProductCode)
        Me.PanelFilters.Controls.Add(Me.LabelFilterCaption)
        Me.PanelFilters.Location = New System.Drawing.Point(3, 110)
        Me.PanelFilters.Name = StringTable.GetString(-943655597)
        Me.PanelFilters.Size = New System.Drawing.Size(345, 41)
        Me.PanelFilters.TabIndex = 4
        '
        'TextBoxProductCode
        '
        Me.TextBoxProductCode.Location = New System.Drawing.Point(173, 3)
        Me.TextBoxProductCode.Name = "txtClaveListaPrecio"
        Me.TextBoxProductCode.Size = New System.Drawing.Size(133, 20)
        Me.TextBoxProductCode.TabIndex = 0
        Me.TextBoxProductCode.Tag = String.Empty
        '
        'LabelFilterCaption
        '
        Me.LabelFilterCaption.Location = New System.Drawing.Point(7, 6)
        Me.LabelFilterCaption.Name = StringTable.GetString(-943676299)
        Me.LabelFilterCaption.Size = New System.Drawing.Size(160, 15)
        Me.LabelFilterCaption.TabIndex = 26
        Me.LabelFilterCaption.Text = StringTable.GetString(-943655563)
        Me.LabelFilterCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelRightHeader
        '
        Me.PanelRightHeader.Controls.Add(Me.LabelPriceHeader)
        Me.PanelRightHeader.Controls.Add(Me.RadioMethodB)
        Me.PanelRightHeader.Controls.Add(Me.RadioMethodA)
        Me.PanelRightHeader.Controls.Add(Me.RadioMethodC)
        Me.PanelRightHeader.Controls.Add(Me.RadioMethodD)
        Me.PanelRightHeader.Controls.Add(Me.RadioMethodE)
        Me.PanelRightHeader.Location = New System.Drawing.Point(371, 2)
        Me.PanelRightHeader.Name = StringTable.GetString(-943655526)
        Me.PanelRightHeader.Size = New System.Drawing.Size(345, 120)
        Me.PanelRightHeader.TabIndex = 5
        '
        'LabelPriceHeader
        '
        Me.LabelPriceHeader.Location = New System.Drawing.Point(-47, 7)
        Me.LabelPriceHeader.Name = StringTable.GetString(-943667754)
        Me.LabelPriceHeader.Size = New System.Drawing.Size(160, 15)
        Me.LabelPriceHeader.TabIndex = 5
        Me.LabelPriceHeader.Text = StringTable.GetString(-943655520)
        Me.LabelPriceHeader.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RadioMethodB
        '
        Me.RadioMethodB.AutoSize = True
        Me.RadioMethodB.Location = New System.Drawing.Point(119, 28)
        Me.RadioMethodB.Name = StringTable.GetString(-943655479)
        Me.RadioMethodB.Size = New System.Drawing.Size(159, 17)
        Me.RadioMethodB.TabIndex = 1
        Me.RadioMethodB.TabStop = True
        Me.RadioMethodB.Text = StringTable.GetString(-943655471)
        Me.RadioMethodB.UseVisualStyleBackColor = True
        '
        'RadioMethodA
        '
        Me.RadioMethodA.AutoSize = True
        Me.RadioMethodA.Location = New System.Drawing.Point(119, 5)
        Me.RadioMethodA.Name = StringTable.GetString(-943655440)
        Me.RadioMethodA.Size = New System.Drawing.Size(98, 17)
        Me.RadioMethodA.TabIndex = 0
        Me.RadioMethodA.TabStop = True
        Me.RadioMethodA.Text = StringTable.GetString(-943655912)
        Me.RadioMethodA.UseVisualStyleBackColor = True
        '
        'RadioMethodC
        '
        Me.RadioMethodC.AutoSize = True
        Me.RadioMethodC.Location = New System.Drawing.Point(119, 51)
        Me.RadioMethodC.Name = StringTable.GetString(-943655889)
        Me.RadioMethodC.Size = New System.Drawing.Size(83, 17)
        Me.RadioMethodC.TabIndex = 2
        Me.RadioMethodC.TabStop = True
        Me.RadioMethodC.Text = StringTable.GetString(-943655881)
        Me.RadioMethodC.UseVisualStyleBackColor = True
        '
        'RadioMethodD
        '
        Me.RadioMethodD.AutoSize = True
        Me.RadioMethodD.Location = New System.Drawing.Point(119, 74)
        Me.RadioMethodD.Name = StringTable.GetString(-943655848)
        Me.RadioMethodD.Size = New System.Drawing.Size(54, 17)
        Me.RadioMethodD.TabIndex = 3
        Me.RadioMethodD.TabStop = True
        Me.RadioMethodD.Text = StringTable.GetString(-943655840)
        Me.RadioMethodD.UseVisualStyleBackColor = True
        '
        'RadioMethodE
        '
        Me.RadioMethodE.AutoSize = True
        Me.RadioMethodE.Location = New System.Drawing.Point(119, 97)
        Me.RadioMethodE.Name = StringTable.GetString(-943655811)
        Me.RadioMethodE.Size = New System.Drawing.Size(53, 17)
        Me.RadioMethodE.TabIndex = 4
        Me.RadioMethodE.TabStop = True
        Me.RadioMethodE.Text = StringTable.GetString(-943655803)
        Me.RadioMethodE.UseVisualStyleBackColor = True
        '
        'LabelCaptionTwo
        '
        Me.LabelCaptionTwo.Location = New System.Drawing.Point(10, 87)
        Me.LabelCaptionTwo.Name = StringTable.GetString(-943676204)
        Me.LabelCaptionTwo.Size = New System.Drawing.Size(160, 15)
        Me.LabelCaptionTwo.TabIndex = 26
        Me.LabelCaptionTwo.Text = StringTable.GetString(-943655778)
        Me.LabelCaptionTwo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelMiddleCaption
        '
        Me.LabelMiddleCaption.Location = New System.Drawing.Point(10, 61)
        Me.LabelMiddleCaption.Name = StringTable.GetString(-943670701)
        Me.LabelMiddleCaption.Size = New System.Drawing.Size(160, 15)
        Me.LabelMiddleCaption.TabIndex = 26
        Me.LabelMiddleCaption.Text = StringTable.GetString(-943655771)
        Me.LabelMiddleCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelLowerCaption
        '
        Me.LabelLowerCaption.Location = New System.Drawing.Point(10, 35)
        Me.LabelLowerCaption.Name = StringTable.GetString(-943655754)
        Me.LabelLowerCaption.Size = New System.Drawing.Size(160, 15)
        Me.LabelLowerCaption.TabIndex = 26
        Me.LabelLowerCaption.Text = StringTable.GetString(-943655718)
        Me.LabelLowerCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelCaptionOne
        '
        Me.LabelCaptionOne.Location = New System.Drawing.Point(10, 9)
        Me.LabelCaptionOne.Name = StringTable.GetString(-943670349)
        Me.LabelCaptionOne.Size = New System.Drawing.Size(160, 15)
        Me.LabelCaptionOne.TabIndex = 26
        Me.LabelCaptionOne.Text = StringTable.GetString(-943655702)
        Me.LabelCaptionOne.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBoxFourthRange
        '
        Me.TextBoxFourthRange.Location = New System.Drawing.Point(176, 84)
        Me.TextBoxFourthRange.Name = "txtClaveListaAplica"
        Me.TextBoxFourthRange.Size = New System.Drawing.Size(133, 20)
        Me.TextBoxFourthRange.TabIndex = 3
        Me.TextBoxFourthRange.Tag = String.Empty
        '
        'TextBoxThirdRange
        '
        Me.TextBoxThirdRange.Location = New System.Drawing.Point(176, 58)
        Me.TextBoxThirdRange.Name = "txtClaveMonedaAplica"
        Me.TextBoxThirdRange.Size = New System.Drawing.Size(133, 20)
        Me.TextBoxThirdRange.TabIndex = 2
        Me.TextBoxThirdRange.Tag = String.Empty
        '
        'TextBoxSecondRange
        '
        Me.TextBoxSecondRange.Location = New System.Drawing.Point(176, 32)
        Me.TextBoxSecondRange.Name = "txtClaveMoneda"
        Me.TextBoxSecondRange.Size = New System.Drawing.Size(133, 20)
        Me.TextBoxSecondRange.TabIndex = 1
        Me.TextBoxSecondRange.Tag = String.Empty
        '
        'TextBoxFirstRange
        '
        Me.TextBoxFirstRange.Location = New System.Drawing.Point(176, 6)
        Me.TextBoxFirstRange.Name = "txtClaveCosto"
        Me.TextBoxFirstRange.Size = New System.Drawing.Size(133, 20)
        Me.TextBoxFirstRange.TabIndex = 0
        Me.TextBoxFirstRange.Tag = String.Empty
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleName = String.Empty
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 13)
        Me.ToolBar.Name = StringTable.GetString(-943681590)
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(798, 25)
        Me.ToolBar.TabIndex = 22
        '
        'CheckBoxIncludeCosts
        '
        Me.CheckBoxIncludeCosts.AutoSize = True
        Me.CheckBoxIncludeCosts.Location = New System.Drawing.Point(176, 63)
        Me.CheckBoxIncludeCosts.Name = StringTable.GetString(-943655085)
        Me.CheckBoxIncludeCosts.Size = New System.Drawing.Size(276, 17)
        Me.CheckBoxIncludeCosts.TabIndex = 2
        Me.CheckBoxIncludeCosts.Tag = String.Empty
        Me.CheckBoxIncludeCosts.Text = StringTable.GetString(-943655043)
        Me.CheckBoxIncludeCosts.UseVisualStyleBackColor = True
        '
        'frm_alListaPrecios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.PanelSingleMode)
        Me.Controls.Add(Me.ToolBar)
        Me.Controls.Add(Me.PanelSecondMode)
        Me.Controls.Add(Me.PanelThirdMode)
        Me.Name = StringTable.GetString(-943655001)
        Me.Controls.SetChildIndex(Me.PanelThirdMode, 0)
        Me.Controls.SetChildIndex(Me.PanelSecondMode, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.ToolBar, 0)
        Me.Controls.SetChildIndex(Me.PanelSingleMode, 0)
        Me.PanelSingleMode.ResumeLayout(False)
        Me.PanelSingleMode.PerformLayout()
        CType(Me.GridMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridSingleDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTopBar.ResumeLayout(False)
        Me.PanelTopBar.PerformLayout()
        Me.PanelThirdMode.ResumeLayout(False)
        CType(Me.GridThirdDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSecondMode.ResumeLayout(False)
        Me.PanelSecondMode.PerformLayout()
        CType(Me.GridSecondDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelHeaderHolder.ResumeLayout(False)
        Me.PanelHeaderHolder.PerformLayout()
        Me.PanelFilters.ResumeLayout(False)
        Me.PanelFilters.PerformLayout()
        Me.PanelRightHeader.ResumeLayout(False)
        Me.PanelRightHeader.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelSingleMode As System.Windows.Forms.Panel
    Friend WithEvents PanelThirdMode As System.Windows.Forms.Panel
    Friend WithEvents PanelSecondMode As System.Windows.Forms.Panel
    Friend WithEvents GridSingleDetail As System.Windows.Forms.DataGridView
    Friend WithEvents GridThirdDetail As System.Windows.Forms.DataGridView
    Friend WithEvents GridSecondDetail As System.Windows.Forms.DataGridView
    Friend WithEvents PanelHeaderHolder As System.Windows.Forms.Panel
    Friend WithEvents RadioMethodE As System.Windows.Forms.RadioButton
    Friend WithEvents RadioMethodD As System.Windows.Forms.RadioButton
    Friend WithEvents RadioMethodC As System.Windows.Forms.RadioButton
    Friend WithEvents RadioMethodA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioMethodB As System.Windows.Forms.RadioButton
    Friend WithEvents LabelPriceHeader As System.Windows.Forms.Label
    Friend WithEvents LabelFilterCaption As System.Windows.Forms.Label
    Friend WithEvents TextBoxProductCode As System.Windows.Forms.TextBox
    Friend WithEvents GridMain As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LabelCaptionOne As System.Windows.Forms.Label
    Friend WithEvents TextBoxFirstRange As System.Windows.Forms.TextBox
    Friend WithEvents LabelCaptionTwo As System.Windows.Forms.Label
    Friend WithEvents TextBoxFourthRange As System.Windows.Forms.TextBox
    Friend WithEvents PanelRightHeader As System.Windows.Forms.Panel
    Friend WithEvents PanelFilters As System.Windows.Forms.Panel
    Friend WithEvents PanelTopBar As System.Windows.Forms.Panel
    Friend WithEvents CurrencyDisplay As DrataLor.ocxMostrarMoneda
    Friend WithEvents LabelCurrency As System.Windows.Forms.Label
    Friend WithEvents CheckBoxIncludeTaxes As System.Windows.Forms.CheckBox
    Friend WithEvents LabelMiddleCaption As System.Windows.Forms.Label
    Friend WithEvents LabelLowerCaption As System.Windows.Forms.Label
    Friend WithEvents TextBoxThirdRange As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSecondRange As System.Windows.Forms.TextBox
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents CheckBoxIncludeCosts As System.Windows.Forms.CheckBox
End Class
