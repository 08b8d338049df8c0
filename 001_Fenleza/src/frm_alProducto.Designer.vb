Partial Class frm_alProducto
    Inherits frm_bsProductoServicio

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SetContentPanel(New System.Windows.Forms.Panel())
        Me.SetDetailPanel(New System.Windows.Forms.Panel())
        Me.SetLinesView(New System.Windows.Forms.DataGridView())
        Me.SetLinesPanel(New System.Windows.Forms.Panel())
        Me.SetCaptureControl(New objCaptura.Captura())
        Me.SetHeaderPanel2(New System.Windows.Forms.Panel())
        Me.SetAcceptButton(New System.Windows.Forms.Button())
        Me.SetCancelButton(New System.Windows.Forms.Button())
        Me.SetActionToolStrip(New System.Windows.Forms.ToolStrip())
        Me.SetFooterPanel(New System.Windows.Forms.Panel())
        Me.SetSidePanel(New System.Windows.Forms.Panel())
        Me.SetServiceCheckBox(New System.Windows.Forms.CheckBox())
        Me.SetDefaultCheckBox(New System.Windows.Forms.CheckBox())
        Me.SetCheckBox05(New System.Windows.Forms.CheckBox())
        Me.SetTitleLabel(New System.Windows.Forms.Label())
        Me.SetLabel12(New System.Windows.Forms.Label())
        Me.SetPriceLabel2(New System.Windows.Forms.Label())
        Me.SetSecondaryCaptureControl(New objCaptura.Captura())
        Me.SetTextBox08(New System.Windows.Forms.TextBox())
        Me.SetNameTextBox2(New System.Windows.Forms.TextBox())
        Me.SetStatusLabel(New System.Windows.Forms.Label())
        Me.SetNameLabel2(New System.Windows.Forms.Label())
        Me.SetMoneyDisplay(New DrataLor.ocxMostrarMoneda())
        Me.SetCodeTextBox(New System.Windows.Forms.TextBox())
        Me.SetAmountLabel(New System.Windows.Forms.Label())
        Me.SetCodeLabel(New System.Windows.Forms.Label())
        Me.SetAmountTextBox(New System.Windows.Forms.TextBox())
        Me.SetPricePanel(New System.Windows.Forms.Panel())
        Me.SetTaxPanel(New System.Windows.Forms.Panel())
        Me.SetTextBox09(New System.Windows.Forms.TextBox())
        Me.SetCheckBox06(New System.Windows.Forms.CheckBox())
        Me.SetOptionsGroup(New System.Windows.Forms.GroupBox())
        Me.SetRadioButton01(New System.Windows.Forms.RadioButton())
        Me.SetFirstOptionRadio(New System.Windows.Forms.RadioButton())
        Me.SetSecondOptionRadio(New System.Windows.Forms.RadioButton())
        Me.SetThirdOptionRadio(New System.Windows.Forms.RadioButton())
        Me.SetFourthOptionRadio(New System.Windows.Forms.RadioButton())
        Me.SetFifthOptionRadio(New System.Windows.Forms.RadioButton())
        Me.SetUnitLabel(New System.Windows.Forms.Label())
        Me.SetStockLabel(New System.Windows.Forms.Label())
        Me.SetUnitValueLabel(New System.Windows.Forms.Label())
        Me.SetThirdCaptureControl(New objCaptura.Captura())
        Me.SetNoteLabel(New System.Windows.Forms.Label())
        Me.SetDescriptionLabel2(New System.Windows.Forms.Label())
        Me.SetCodeCaptionLabel(New System.Windows.Forms.Label())
        Me.SetBarcodeLabel(New System.Windows.Forms.Label())
        Me.SetBarcodeCaptionLabel(New System.Windows.Forms.Label())
        Me.SetBarcodeTextBox(New System.Windows.Forms.TextBox())
        Me.SetReferenceLabel(New System.Windows.Forms.Label())
        Me.SetReferencePanel(New System.Windows.Forms.Panel())
        Me.SetActionPanel(New System.Windows.Forms.Panel())
        Me.SetActiveCheckBox2(New System.Windows.Forms.CheckBox())
        Me.SetProductCaptureControl(New objCaptura.Captura())
        Me.SetPanel01(New System.Windows.Forms.Panel())
        Me.SetPanel02(New System.Windows.Forms.Panel())
        Me.SetTextBox05(New System.Windows.Forms.TextBox())
        Me.SetTextBox06(New System.Windows.Forms.TextBox())
        Me.SetTextBox07(New System.Windows.Forms.TextBox())
        Me.SetTextBox04(New System.Windows.Forms.TextBox())
        Me.SetStockCheckBox(New System.Windows.Forms.CheckBox())
        Me.SetActiveCheckBox(New System.Windows.Forms.CheckBox())
        Me.SetCheckBox01(New System.Windows.Forms.CheckBox())
        Me.SetCheckBox02(New System.Windows.Forms.CheckBox())
        Me.SetCheckBox03(New System.Windows.Forms.CheckBox())
        Me.SetCheckBox04(New System.Windows.Forms.CheckBox())
        Me.SetTextBox01(New System.Windows.Forms.TextBox())
        Me.SetLabel02(New System.Windows.Forms.Label())
        Me.SetTextBox02(New System.Windows.Forms.TextBox())
        Me.SetLabel05(New System.Windows.Forms.Label())
        Me.SetTextBox03(New System.Windows.Forms.TextBox())
        Me.SetLabel06(New System.Windows.Forms.Label())
        Me.SetLabel07(New System.Windows.Forms.Label())
        Me.SetLabel08(New System.Windows.Forms.Label())
        Me.SetLabel01(New System.Windows.Forms.Label())
        Me.SetLabel10(New System.Windows.Forms.Label())
        Me.SetLabel09(New System.Windows.Forms.Label())
        Me.SetLabel11(New System.Windows.Forms.Label())
        Me.SetCaptura(New objCaptura.Captura())
        Me.SetLabel03(New System.Windows.Forms.Label())
        Me.SetLabel04(New System.Windows.Forms.Label())
        Me.SetButton01(New System.Windows.Forms.Button())
        Me.SetLabel14(New System.Windows.Forms.Label())
        Me.SetPanel09(New System.Windows.Forms.Panel())
        Me.SetTextBox11(New System.Windows.Forms.TextBox())
        Me.SetLabel15(New System.Windows.Forms.Label())
        Me.SetTextBox10(New System.Windows.Forms.TextBox())
        Me.SetLabel13(New System.Windows.Forms.Label())
        Me.SetPrimaryCheckBox(New System.Windows.Forms.CheckBox())
        Me.SetPanel03(New System.Windows.Forms.Panel())
        Me.SetFilterPanel(New System.Windows.Forms.Panel())
        Me.SetLineGrid(New ButtonListPanel())
        Me.SetPanel05(New System.Windows.Forms.Panel())
        Me.SetPanel06(New System.Windows.Forms.Panel())
        Me.SetPanel07(New System.Windows.Forms.Panel())
        Me.SetPanel08(New System.Windows.Forms.Panel())
        Me.SetToolStrip01(New System.Windows.Forms.ToolStrip())
        Me.SetPanel04(New System.Windows.Forms.Panel())
        Me.SetDocumentation01(New DrataLor.ocxDocumentacion())
        Me.SetHeaderPanel(New System.Windows.Forms.Panel())
        Me.SetDescriptionPanel(New System.Windows.Forms.Panel())
        Me.SetNameLabel(New System.Windows.Forms.Label())
        Me.SetDescriptionLabel(New System.Windows.Forms.Label())
        Me.SetNameTextBox(New System.Windows.Forms.TextBox())
        Me.SetValuePanel(New System.Windows.Forms.Panel())
        Me.SetFooterPanel2(New System.Windows.Forms.Panel())
        Me.SetPriceLabel(New System.Windows.Forms.Label())
        Me.SetCodePanel(New System.Windows.Forms.Panel())
        Me.SetUnitLabel2(New System.Windows.Forms.Label())
        Me.GetContentPanel().SuspendLayout()
        Me.GetDetailPanel().SuspendLayout()
        CType(Me.GetLinesView(), System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GetHeaderPanel().SuspendLayout()
        Me.GetFooterPanel().SuspendLayout()
        Me.GetSidePanel().SuspendLayout()
        Me.GetPricePanel().SuspendLayout()
        Me.GetTaxPanel().SuspendLayout()
        Me.GetOptionsGroup().SuspendLayout()
        Me.GetReferencePanel().SuspendLayout()
        Me.GetActionPanel().SuspendLayout()
        Me.GetPanel01().SuspendLayout()
        Me.GetPanel02().SuspendLayout()
        Me.GetPanel09().SuspendLayout()
        Me.GetPanel03().SuspendLayout()
        Me.GetFilterPanel().SuspendLayout()
        Me.GetPanel05().SuspendLayout()
        Me.GetPanel04().SuspendLayout()
        Me.GetHeaderPanel2().SuspendLayout()
        Me.GetDescriptionPanel().SuspendLayout()
        Me.GetValuePanel().SuspendLayout()
        Me.GetFooterPanel2().SuspendLayout()
        Me.GetCodePanel().SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlAlta
        '
        Me.GetContentPanel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetContentPanel().Controls.Add(Me.GetDetailPanel())
        Me.GetContentPanel().Controls.Add(Me.GetHeaderPanel())
        Me.GetContentPanel().Controls.Add(Me.GetActionToolStrip())
        Me.GetContentPanel().Location = New System.Drawing.Point(52, 115)
        Me.GetContentPanel().Name = StringDecoder.GetString(-943664085)
        Me.GetContentPanel().Size = New System.Drawing.Size(675, 421)
        Me.GetContentPanel().TabIndex = 11
        '
        'Panel2
        '
        Me.GetDetailPanel().Controls.Add(Me.GetLinesView())
        Me.GetDetailPanel().Controls.Add(Me.GetLinesPanel())
        Me.GetDetailPanel().Controls.Add(Me.GetCaptureControl())
        Me.GetDetailPanel().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetDetailPanel().Location = New System.Drawing.Point(0, 25)
        Me.GetDetailPanel().Name = "Panel2"
        Me.GetDetailPanel().Padding = New System.Windows.Forms.Padding(10)
        Me.GetDetailPanel().Size = New System.Drawing.Size(639, 394)
        Me.GetDetailPanel().TabIndex = 0
        '
        'dgvPrecio
        '
        Me.GetLinesView().AllowUserToAddRows = False
        Me.GetLinesView().AllowUserToDeleteRows = False
        Me.GetLinesView().AllowUserToResizeRows = False
        Me.GetLinesView().BackgroundColor = System.Drawing.Color.White
        Me.GetLinesView().CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.GetLinesView().ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GetLinesView().ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.GetLinesView().ColumnHeadersHeight = 33
        Me.GetLinesView().ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GetLinesView().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetLinesView().EnableHeadersVisualStyles = False
        Me.GetLinesView().Location = New System.Drawing.Point(10, 170)
        Me.GetLinesView().Margin = New System.Windows.Forms.Padding(10)
        Me.GetLinesView().Name = "dgvPrecio"
        Me.GetLinesView().RowHeadersVisible = False
        Me.GetLinesView().RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLinesView().RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.GetLinesView().RowTemplate.Height = 18
        Me.GetLinesView().SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GetLinesView().ShowCellToolTips = False
        Me.GetLinesView().ShowEditingIcon = False
        Me.GetLinesView().Size = New System.Drawing.Size(619, 214)
        Me.GetLinesView().TabIndex = 2
        Me.GetLinesView().Tag = "-943711661"
        '
        'Panel3
        '
        Me.GetLinesPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLinesPanel().Location = New System.Drawing.Point(10, 160)
        Me.GetLinesPanel().Name = "Panel3"
        Me.GetLinesPanel().Size = New System.Drawing.Size(619, 10)
        Me.GetLinesPanel().TabIndex = 1
        '
        'Panel1
        '
        Me.GetCaptureControl().BackColor = System.Drawing.SystemColors.Control
        Me.GetCaptureControl().Bloqueado = False
        Me.GetCaptureControl().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetCaptureControl().ColorFondo = System.Drawing.Color.Empty
        Me.GetCaptureControl().ColorTitulo = System.Drawing.Color.Empty
        Me.GetCaptureControl().ColumnaSeleccionada = 0
        Me.GetCaptureControl().Dibujar = False
        Me.GetCaptureControl().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetCaptureControl().LineaSeleccionada = 0
        Me.GetCaptureControl().Location = New System.Drawing.Point(10, 10)
        Me.GetCaptureControl().MinimumSize = New System.Drawing.Size(2, 150)
        Me.GetCaptureControl().Name = "Panel1"
        Me.GetCaptureControl().NombreColumnaSeleccionada = String.Empty
        Me.GetCaptureControl().Size = New System.Drawing.Size(619, 150)
        Me.GetCaptureControl().TabIndex = 0
        '
        'Panel5
        '
        Me.GetHeaderPanel().Controls.Add(Me.GetAcceptButton())
        Me.GetHeaderPanel().Controls.Add(Me.GetCancelButton())
        Me.GetHeaderPanel().Dock = System.Windows.Forms.DockStyle.Right
        Me.GetHeaderPanel().Location = New System.Drawing.Point(639, 25)
        Me.GetHeaderPanel().Name = "Panel5"
        Me.GetHeaderPanel().Size = New System.Drawing.Size(34, 394)
        Me.GetHeaderPanel().TabIndex = 1
        '
        'Panel6
        '
        Me.GetAcceptButton().BackColor = System.Drawing.SystemColors.Control
        Me.GetAcceptButton().Location = New System.Drawing.Point(3, 34)
        Me.GetAcceptButton().Name = "Panel6"
        Me.GetAcceptButton().Size = New System.Drawing.Size(27, 23)
        Me.GetAcceptButton().TabIndex = 1
        Me.GetAcceptButton().UseVisualStyleBackColor = False
        Me.GetAcceptButton().Visible = False
        '
        'Panel4
        '
        Me.GetCancelButton().BackColor = System.Drawing.SystemColors.Control
        Me.GetCancelButton().Location = New System.Drawing.Point(3, 10)
        Me.GetCancelButton().Name = "Panel4"
        Me.GetCancelButton().Size = New System.Drawing.Size(27, 23)
        Me.GetCancelButton().TabIndex = 0
        Me.GetCancelButton().UseVisualStyleBackColor = False
        Me.GetCancelButton().Visible = False
        '
        'ToolStrip1
        '
        Me.GetActionToolStrip().AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.GetActionToolStrip().GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.GetActionToolStrip().Location = New System.Drawing.Point(0, 0)
        Me.GetActionToolStrip().Name = "ToolStrip1"
        Me.GetActionToolStrip().ShowItemToolTips = False
        Me.GetActionToolStrip().Size = New System.Drawing.Size(673, 25)
        Me.GetActionToolStrip().TabIndex = 23
        '
        'Panel7
        '
        Me.GetFooterPanel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetFooterPanel().Controls.Add(Me.GetSidePanel())
        Me.GetFooterPanel().Location = New System.Drawing.Point(214, 61)
        Me.GetFooterPanel().Name = StringDecoder.GetString(-943684102)
        Me.GetFooterPanel().Size = New System.Drawing.Size(505, 306)
        Me.GetFooterPanel().TabIndex = 8
        '
        'Panel8
        '
        Me.GetSidePanel().AutoScroll = True
        Me.GetSidePanel().Controls.Add(Me.GetServiceCheckBox())
        Me.GetSidePanel().Controls.Add(Me.GetDefaultCheckBox())
        Me.GetSidePanel().Controls.Add(Me.GetCheckBox05())
        Me.GetSidePanel().Controls.Add(Me.GetTitleLabel())
        Me.GetSidePanel().Controls.Add(Me.GetLabel12())
        Me.GetSidePanel().Controls.Add(Me.GetPriceLabel2())
        Me.GetSidePanel().Controls.Add(Me.GetSecondaryCaptureControl())
        Me.GetSidePanel().Controls.Add(Me.GetTextBox08())
        Me.GetSidePanel().Controls.Add(Me.GetNameTextBox2())
        Me.GetSidePanel().Controls.Add(Me.GetStatusLabel())
        Me.GetSidePanel().Controls.Add(Me.GetNameLabel2())
        Me.GetSidePanel().Controls.Add(Me.GetMoneyDisplay())
        Me.GetSidePanel().Controls.Add(Me.GetCodeTextBox())
        Me.GetSidePanel().Controls.Add(Me.GetAmountLabel())
        Me.GetSidePanel().Controls.Add(Me.GetCodeLabel())
        Me.GetSidePanel().Controls.Add(Me.GetAmountTextBox())
        Me.GetSidePanel().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetSidePanel().Location = New System.Drawing.Point(0, 0)
        Me.GetSidePanel().Name = "Panel8"
        Me.GetSidePanel().Size = New System.Drawing.Size(503, 304)
        Me.GetSidePanel().TabIndex = 14
        '
        'chkIndizado
        '
        Me.GetServiceCheckBox().AutoSize = True
        Me.GetServiceCheckBox().Location = New System.Drawing.Point(167, 85)
        Me.GetServiceCheckBox().Name = "chkIndizado"
        Me.GetServiceCheckBox().Size = New System.Drawing.Size(207, 17)
        Me.GetServiceCheckBox().TabIndex = 3
        Me.GetServiceCheckBox().Tag = "2147483647"
        Me.GetServiceCheckBox().Text = "Tipo de Cambio de Indizado Automático"
        Me.GetServiceCheckBox().UseVisualStyleBackColor = True
        '
        'chkOrdenCompra
        '
        Me.GetDefaultCheckBox().AutoSize = True
        Me.GetDefaultCheckBox().Location = New System.Drawing.Point(167, 321)
        Me.GetDefaultCheckBox().Name = "chkOrdenCompra"
        Me.GetDefaultCheckBox().Size = New System.Drawing.Size(204, 17)
        Me.GetDefaultCheckBox().TabIndex = 8
        Me.GetDefaultCheckBox().Tag = "-943647354"
        Me.GetDefaultCheckBox().Text = "Requiere Orden de Compra/Servicio"
        Me.GetDefaultCheckBox().UseVisualStyleBackColor = True
        '
        'chkReglaExclusion
        '
        Me.GetCheckBox05().AutoSize = True
        Me.GetCheckBox05().Location = New System.Drawing.Point(167, 272)
        Me.GetCheckBox05().Name = "chkReglaExclusion"
        Me.GetCheckBox05().Size = New System.Drawing.Size(238, 17)
        Me.GetCheckBox05().TabIndex = 6
        Me.GetCheckBox05().Tag = "-943656985"
        Me.GetCheckBox05().Text = "Requiere Validación de Regla de Exclusión"
        Me.GetCheckBox05().UseVisualStyleBackColor = True
        '
        'lblReglaExclusion
        '
        Me.GetTitleLabel().Location = New System.Drawing.Point(1, 108)
        Me.GetTitleLabel().Name = "lblReglaExclusion"
        Me.GetTitleLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetTitleLabel().TabIndex = 9
        Me.GetTitleLabel().Text = "Regla de Exclusión:"
        Me.GetTitleLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblComentarios
        '
        Me.GetLabel12().Location = New System.Drawing.Point(1, 298)
        Me.GetLabel12().Name = "lblComentarios"
        Me.GetLabel12().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel12().TabIndex = 0
        Me.GetLabel12().Text = "Comentarios:"
        Me.GetLabel12().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTipoMimimo
        '
        Me.GetPriceLabel2().Location = New System.Drawing.Point(1, 62)
        Me.GetPriceLabel2().Name = "lblTipoMimimo"
        Me.GetPriceLabel2().Size = New System.Drawing.Size(160, 15)
        Me.GetPriceLabel2().TabIndex = 0
        Me.GetPriceLabel2().Text = "Tipo Mínimo:"
        Me.GetPriceLabel2().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ctrlMonedaPrecio
        '
        Me.GetSecondaryCaptureControl().BackColor = System.Drawing.SystemColors.Control
        Me.GetSecondaryCaptureControl().Bloqueado = False
        Me.GetSecondaryCaptureControl().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetSecondaryCaptureControl().ColorFondo = System.Drawing.Color.Empty
        Me.GetSecondaryCaptureControl().ColorTitulo = System.Drawing.Color.Empty
        Me.GetSecondaryCaptureControl().ColumnaSeleccionada = 0
        Me.GetSecondaryCaptureControl().Dibujar = False
        Me.GetSecondaryCaptureControl().LineaSeleccionada = 0
        Me.GetSecondaryCaptureControl().Location = New System.Drawing.Point(167, 108)
        Me.GetSecondaryCaptureControl().Name = "ctrlMonedaPrecio"
        Me.GetSecondaryCaptureControl().NombreColumnaSeleccionada = String.Empty
        Me.GetSecondaryCaptureControl().Size = New System.Drawing.Size(400, 132)
        Me.GetSecondaryCaptureControl().TabIndex = 4
        '
        'txtModelo
        '
        Me.GetTextBox08().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetTextBox08().Location = New System.Drawing.Point(167, 295)
        Me.GetTextBox08().Name = "txtModelo"
        Me.GetTextBox08().Size = New System.Drawing.Size(133, 20)
        Me.GetTextBox08().TabIndex = 7
        Me.GetTextBox08().Tag = "299720"
        '
        'txtAbreviaturaRS
        '
        Me.GetNameTextBox2().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetNameTextBox2().Location = New System.Drawing.Point(167, 59)
        Me.GetNameTextBox2().Name = "txtAbreviaturaRS"
        Me.GetNameTextBox2().Size = New System.Drawing.Size(133, 20)
        Me.GetNameTextBox2().TabIndex = 2
        Me.GetNameTextBox2().Tag = ""
        '
        'lblMonedaPrecio
        '
        Me.GetStatusLabel().Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetStatusLabel().Location = New System.Drawing.Point(3, 201)
        Me.GetStatusLabel().Name = "lblMonedaPrecio"
        Me.GetStatusLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetStatusLabel().TabIndex = 11
        Me.GetStatusLabel().Text = "Moneda de Precio:"
        Me.GetStatusLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAbreviaturaRS
        '
        Me.GetNameLabel2().Location = New System.Drawing.Point(1, 249)
        Me.GetNameLabel2().Name = "lblAbreviaturaRS"
        Me.GetNameLabel2().Size = New System.Drawing.Size(160, 15)
        Me.GetNameLabel2().TabIndex = 0
        Me.GetNameLabel2().Text = "Abrev. Raz. Social:"
        Me.GetNameLabel2().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ocxMostrarMoneda1
        '
        Me.GetMoneyDisplay().AutoSize = True
        Me.GetMoneyDisplay().BackColor = System.Drawing.SystemColors.Window
        Me.GetMoneyDisplay().Location = New System.Drawing.Point(167, 246)
        Me.GetMoneyDisplay().Name = "ocxMostrarMoneda1"
        Me.GetMoneyDisplay().Size = New System.Drawing.Size(326, 20)
        Me.GetMoneyDisplay().TabIndex = 5
        '
        'txtCodigoPieza
        '
        Me.GetCodeTextBox().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetCodeTextBox().Location = New System.Drawing.Point(167, 33)
        Me.GetCodeTextBox().Name = "txtCodigoPieza"
        Me.GetCodeTextBox().Size = New System.Drawing.Size(133, 20)
        Me.GetCodeTextBox().TabIndex = 1
        Me.GetCodeTextBox().Tag = ""
        '
        'lblFabricante
        '
        Me.GetAmountLabel().Location = New System.Drawing.Point(1, 10)
        Me.GetAmountLabel().Name = "lblFabricante"
        Me.GetAmountLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetAmountLabel().TabIndex = 0
        Me.GetAmountLabel().Text = "Config. de codigo de pieza"
        Me.GetAmountLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDistribuidor
        '
        Me.GetCodeLabel().Location = New System.Drawing.Point(1, 36)
        Me.GetCodeLabel().Name = "lblDistribuidor"
        Me.GetCodeLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetCodeLabel().TabIndex = 0
        Me.GetCodeLabel().Text = "Código de Pieza:"
        Me.GetCodeLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSustancia
        '
        Me.GetAmountTextBox().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetAmountTextBox().Location = New System.Drawing.Point(167, 7)
        Me.GetAmountTextBox().Name = "txtSustancia"
        Me.GetAmountTextBox().Size = New System.Drawing.Size(133, 20)
        Me.GetAmountTextBox().TabIndex = 0
        Me.GetAmountTextBox().Tag = ""
        '
        'Panel9
        '
        Me.GetPricePanel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetPricePanel().Controls.Add(Me.GetTaxPanel())
        Me.GetPricePanel().Location = New System.Drawing.Point(17, 152)
        Me.GetPricePanel().Name = StringDecoder.GetString(-943684803)
        Me.GetPricePanel().Size = New System.Drawing.Size(582, 523)
        Me.GetPricePanel().TabIndex = 9
        '
        'Panel10
        '
        Me.GetTaxPanel().AutoScroll = True
        Me.GetTaxPanel().Controls.Add(Me.GetTextBox09())
        Me.GetTaxPanel().Controls.Add(Me.GetCheckBox06())
        Me.GetTaxPanel().Controls.Add(Me.GetOptionsGroup())
        Me.GetTaxPanel().Controls.Add(Me.GetUnitLabel())
        Me.GetTaxPanel().Controls.Add(Me.GetStockLabel())
        Me.GetTaxPanel().Controls.Add(Me.GetUnitValueLabel())
        Me.GetTaxPanel().Controls.Add(Me.GetThirdCaptureControl())
        Me.GetTaxPanel().Controls.Add(Me.GetNoteLabel())
        Me.GetTaxPanel().Controls.Add(Me.GetDescriptionLabel2())
        Me.GetTaxPanel().Controls.Add(Me.GetCodeCaptionLabel())
        Me.GetTaxPanel().Controls.Add(Me.GetBarcodeLabel())
        Me.GetTaxPanel().Controls.Add(Me.GetBarcodeCaptionLabel())
        Me.GetTaxPanel().Controls.Add(Me.GetBarcodeTextBox())
        Me.GetTaxPanel().Controls.Add(Me.GetReferenceLabel())
        Me.GetTaxPanel().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetTaxPanel().Location = New System.Drawing.Point(0, 0)
        Me.GetTaxPanel().Name = "Panel10"
        Me.GetTaxPanel().Size = New System.Drawing.Size(580, 521)
        Me.GetTaxPanel().TabIndex = 11
        '
        'txtOrdenCompra
        '
        Me.GetTextBox09().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetTextBox09().Location = New System.Drawing.Point(169, 183)
        Me.GetTextBox09().Name = "txtOrdenCompra"
        Me.GetTextBox09().Size = New System.Drawing.Size(133, 20)
        Me.GetTextBox09().TabIndex = 1
        Me.GetTextBox09().Tag = "4, 28"
        '
        'chkOrdenCompraObli
        '
        Me.GetCheckBox06().AutoSize = True
        Me.GetCheckBox06().Location = New System.Drawing.Point(263, 260)
        Me.GetCheckBox06().Name = "chkOrdenCompraObli"
        Me.GetCheckBox06().Size = New System.Drawing.Size(276, 17)
        Me.GetCheckBox06().TabIndex = 3
        Me.GetCheckBox06().TabStop = False
        Me.GetCheckBox06().Tag = ""
        Me.GetCheckBox06().Text = "Orden de Compra/Servicio Impres en Clave-Fact Obligatoria"
        Me.GetCheckBox06().UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GetOptionsGroup().Controls.Add(Me.GetRadioButton01())
        Me.GetOptionsGroup().Controls.Add(Me.GetFirstOptionRadio())
        Me.GetOptionsGroup().Controls.Add(Me.GetSecondOptionRadio())
        Me.GetOptionsGroup().Controls.Add(Me.GetThirdOptionRadio())
        Me.GetOptionsGroup().Controls.Add(Me.GetFourthOptionRadio())
        Me.GetOptionsGroup().Controls.Add(Me.GetFifthOptionRadio())
        Me.GetOptionsGroup().Location = New System.Drawing.Point(169, 15)
        Me.GetOptionsGroup().Name = "GroupBox1"
        Me.GetOptionsGroup().Size = New System.Drawing.Size(305, 162)
        Me.GetOptionsGroup().TabIndex = 0
        Me.GetOptionsGroup().TabStop = False
        Me.GetOptionsGroup().Tag = "Laboratorio"
        Me.GetOptionsGroup().Text = "Tipo de Material Gasto Incidido"
        '
        'rbtMaterialBotesPercu
        '
        Me.GetRadioButton01().AutoSize = True
        Me.GetRadioButton01().Location = New System.Drawing.Point(6, 134)
        Me.GetRadioButton01().Name = "rbtMaterialBotesPercu"
        Me.GetRadioButton01().Size = New System.Drawing.Size(68, 17)
        Me.GetRadioButton01().TabIndex = 5
        Me.GetRadioButton01().TabStop = True
        Me.GetRadioButton01().Text = "tipo 5 - F"
        Me.GetRadioButton01().UseVisualStyleBackColor = True
        '
        'rbtMateriaAgujas
        '
        Me.GetFirstOptionRadio().AutoSize = True
        Me.GetFirstOptionRadio().Location = New System.Drawing.Point(6, 111)
        Me.GetFirstOptionRadio().Name = "rbtMateriaAgujas"
        Me.GetFirstOptionRadio().Size = New System.Drawing.Size(53, 17)
        Me.GetFirstOptionRadio().TabIndex = 4
        Me.GetFirstOptionRadio().TabStop = True
        Me.GetFirstOptionRadio().Text = "tipo 5"
        Me.GetFirstOptionRadio().UseVisualStyleBackColor = True
        '
        'rbtMaterialDrenesYCateteres
        '
        Me.GetSecondOptionRadio().AutoSize = True
        Me.GetSecondOptionRadio().Location = New System.Drawing.Point(6, 88)
        Me.GetSecondOptionRadio().Name = "rbtMaterialDrenesYCateteres"
        Me.GetSecondOptionRadio().Size = New System.Drawing.Size(54, 17)
        Me.GetSecondOptionRadio().TabIndex = 3
        Me.GetSecondOptionRadio().TabStop = True
        Me.GetSecondOptionRadio().Text = "tipo 11"
        Me.GetSecondOptionRadio().UseVisualStyleBackColor = True
        '
        'rbtNavajaBisturiEstCanulas
        '
        Me.GetThirdOptionRadio().AutoSize = True
        Me.GetThirdOptionRadio().Location = New System.Drawing.Point(6, 65)
        Me.GetThirdOptionRadio().Name = "rbtNavajaBisturiEstCanulas"
        Me.GetThirdOptionRadio().Size = New System.Drawing.Size(83, 17)
        Me.GetThirdOptionRadio().TabIndex = 2
        Me.GetThirdOptionRadio().TabStop = True
        Me.GetThirdOptionRadio().Text = "tipo 11 - C"
        Me.GetThirdOptionRadio().UseVisualStyleBackColor = True
        '
        'rbtMaterialInstrumentalQuiru
        '
        Me.GetFourthOptionRadio().AutoSize = True
        Me.GetFourthOptionRadio().Location = New System.Drawing.Point(6, 42)
        Me.GetFourthOptionRadio().Name = "rbtMaterialInstrumentalQuiru"
        Me.GetFourthOptionRadio().Size = New System.Drawing.Size(159, 17)
        Me.GetFourthOptionRadio().TabIndex = 1
        Me.GetFourthOptionRadio().TabStop = True
        Me.GetFourthOptionRadio().Text = "Material Instrumental quirúrgico"
        Me.GetFourthOptionRadio().UseVisualStyleBackColor = True
        '
        'rbtInsumosBiomedicos
        '
        Me.GetFifthOptionRadio().AutoSize = True
        Me.GetFifthOptionRadio().Location = New System.Drawing.Point(6, 19)
        Me.GetFifthOptionRadio().Name = "rbtInsumosBiomedicos"
        Me.GetFifthOptionRadio().Size = New System.Drawing.Size(98, 17)
        Me.GetFifthOptionRadio().TabIndex = 0
        Me.GetFifthOptionRadio().TabStop = True
        Me.GetFifthOptionRadio().Text = "Insumos Médico"
        Me.GetFifthOptionRadio().UseVisualStyleBackColor = True
        '
        'lblTipoMedioGasInc
        '
        Me.GetUnitLabel().Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetUnitLabel().Location = New System.Drawing.Point(-2, 401)
        Me.GetUnitLabel().Name = "lblTipoMedioGasInc"
        Me.GetUnitLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetUnitLabel().TabIndex = 10
        Me.GetUnitLabel().Text = "Moneda de Precio:"
        Me.GetUnitLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.GetUnitLabel().Visible = False
        '
        'txtTipoMedioGasInc
        '
        Me.GetStockLabel().Location = New System.Drawing.Point(-1, 185)
        Me.GetStockLabel().Name = "txtTipoMedioGasInc"
        Me.GetStockLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetStockLabel().TabIndex = 0
        Me.GetStockLabel().Text = "Medio por el que se Envió:"
        Me.GetStockLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label41
        '
        Me.GetUnitValueLabel().Location = New System.Drawing.Point(0, 210)
        Me.GetUnitValueLabel().Name = "Label41"
        Me.GetUnitValueLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetUnitValueLabel().TabIndex = 0
        Me.GetUnitValueLabel().Text = "Insumos Médico"
        Me.GetUnitValueLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtMedioGasInc
        '
        Me.GetThirdCaptureControl().BackColor = System.Drawing.SystemColors.Control
        Me.GetThirdCaptureControl().Bloqueado = False
        Me.GetThirdCaptureControl().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetThirdCaptureControl().ColorFondo = System.Drawing.Color.Empty
        Me.GetThirdCaptureControl().ColorTitulo = System.Drawing.Color.Empty
        Me.GetThirdCaptureControl().ColumnaSeleccionada = 0
        Me.GetThirdCaptureControl().Dibujar = False
        Me.GetThirdCaptureControl().LineaSeleccionada = 0
        Me.GetThirdCaptureControl().Location = New System.Drawing.Point(168, 284)
        Me.GetThirdCaptureControl().Name = "txtMedioGasInc"
        Me.GetThirdCaptureControl().NombreColumnaSeleccionada = String.Empty
        Me.GetThirdCaptureControl().Size = New System.Drawing.Size(377, 130)
        Me.GetThirdCaptureControl().TabIndex = 3
        Me.GetThirdCaptureControl().Visible = False
        '
        'Label54
        '
        Me.GetNoteLabel().Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetNoteLabel().Location = New System.Drawing.Point(169, 210)
        Me.GetNoteLabel().Name = "Label54"
        Me.GetNoteLabel().Size = New System.Drawing.Size(89, 13)
        Me.GetNoteLabel().TabIndex = 0
        Me.GetNoteLabel().Tag = ""
        Me.GetNoteLabel().Text = "Tipo de Medio:"
        Me.GetNoteLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDimensPieza
        '
        Me.GetDescriptionLabel2().Location = New System.Drawing.Point(2, 285)
        Me.GetDescriptionLabel2().Name = "lblDimensPieza"
        Me.GetDescriptionLabel2().Size = New System.Drawing.Size(160, 15)
        Me.GetDescriptionLabel2().TabIndex = 9
        Me.GetDescriptionLabel2().Text = "Medio de Configuración:"
        Me.GetDescriptionLabel2().TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.GetDescriptionLabel2().Visible = False
        '
        'Label53
        '
        Me.GetCodeCaptionLabel().Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetCodeCaptionLabel().Location = New System.Drawing.Point(169, 235)
        Me.GetCodeCaptionLabel().Name = "Label53"
        Me.GetCodeCaptionLabel().Size = New System.Drawing.Size(89, 13)
        Me.GetCodeCaptionLabel().TabIndex = 0
        Me.GetCodeCaptionLabel().Tag = ""
        Me.GetCodeCaptionLabel().Text = "Tipo de Medio:"
        Me.GetCodeCaptionLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.GetBarcodeLabel().Location = New System.Drawing.Point(0, 235)
        Me.GetBarcodeLabel().Name = "Label15"
        Me.GetBarcodeLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetBarcodeLabel().TabIndex = 0
        Me.GetBarcodeLabel().Text = "tipo 11 - C"
        Me.GetBarcodeLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.GetBarcodeCaptionLabel().Location = New System.Drawing.Point(0, 261)
        Me.GetBarcodeCaptionLabel().Name = "Label14"
        Me.GetBarcodeCaptionLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetBarcodeCaptionLabel().TabIndex = 0
        Me.GetBarcodeCaptionLabel().Text = "Longitud:"
        Me.GetBarcodeCaptionLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtLongitud
        '
        Me.GetBarcodeTextBox().Location = New System.Drawing.Point(169, 258)
        Me.GetBarcodeTextBox().Name = "txtLongitud"
        Me.GetBarcodeTextBox().Size = New System.Drawing.Size(67, 20)
        Me.GetBarcodeTextBox().TabIndex = 2
        Me.GetBarcodeTextBox().Tag = "0"
        '
        'chkComentarioOrdenCompra
        '
        Me.GetReferenceLabel().AutoSize = True
        Me.GetReferenceLabel().Location = New System.Drawing.Point(242, 261)
        Me.GetReferenceLabel().Name = "chkComentarioOrdenCompra"
        Me.GetReferenceLabel().Size = New System.Drawing.Size(15, 13)
        Me.GetReferenceLabel().TabIndex = 0
        Me.GetReferenceLabel().Text = "cm"
        Me.GetReferenceLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel11
        '
        Me.GetReferencePanel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetReferencePanel().Controls.Add(Me.GetActionPanel())
        Me.GetReferencePanel().Location = New System.Drawing.Point(15, 171)
        Me.GetReferencePanel().Name = StringDecoder.GetString(-943684837)
        Me.GetReferencePanel().Size = New System.Drawing.Size(745, 254)
        Me.GetReferencePanel().TabIndex = 10
        '
        'Panel12
        '
        Me.GetActionPanel().AutoScroll = True
        Me.GetActionPanel().AutoSize = True
        Me.GetActionPanel().Controls.Add(Me.GetActiveCheckBox())
        Me.GetActionPanel().Controls.Add(Me.GetProductCaptureControl())
        Me.GetActionPanel().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetActionPanel().Location = New System.Drawing.Point(0, 0)
        Me.GetActionPanel().Name = "Panel12"
        Me.GetActionPanel().Size = New System.Drawing.Size(743, 252)
        Me.GetActionPanel().TabIndex = 2
        '
        'chkInsumo
        '
        Me.GetActiveCheckBox().AutoSize = True
        Me.GetActiveCheckBox().Location = New System.Drawing.Point(169, 13)
        Me.GetActiveCheckBox().Name = "chkInsumo"
        Me.GetActiveCheckBox().Size = New System.Drawing.Size(173, 17)
        Me.GetActiveCheckBox().TabIndex = 0
        Me.GetActiveCheckBox().Tag = "12"
        Me.GetActiveCheckBox().Text = "Item de Nutrición Parenteral"
        Me.GetActiveCheckBox().UseVisualStyleBackColor = True
        '
        'ctrlLoteProducto
        '
        Me.GetProductCaptureControl().BackColor = System.Drawing.SystemColors.Control
        Me.GetProductCaptureControl().Bloqueado = False
        Me.GetProductCaptureControl().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetProductCaptureControl().ColorFondo = System.Drawing.Color.Empty
        Me.GetProductCaptureControl().ColorTitulo = System.Drawing.Color.Empty
        Me.GetProductCaptureControl().ColumnaSeleccionada = 0
        Me.GetProductCaptureControl().Dibujar = False
        Me.GetProductCaptureControl().LineaSeleccionada = 0
        Me.GetProductCaptureControl().Location = New System.Drawing.Point(169, 36)
        Me.GetProductCaptureControl().Name = "ctrlLoteProducto"
        Me.GetProductCaptureControl().NombreColumnaSeleccionada = String.Empty
        Me.GetProductCaptureControl().Size = New System.Drawing.Size(377, 130)
        Me.GetProductCaptureControl().TabIndex = 1
        '
        'pnlAyuda
        '
        Me.GetPanel01().BackColor = System.Drawing.SystemColors.Control
        Me.GetPanel01().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetPanel01().Controls.Add(Me.GetPanel02())
        Me.GetPanel01().Location = New System.Drawing.Point(80, 41)
        Me.GetPanel01().Name = StringDecoder.GetString(-943684543)
        Me.GetPanel01().Size = New System.Drawing.Size(706, 491)
        Me.GetPanel01().TabIndex = 7
        Me.GetPanel01().Visible = False
        '
        'RichTextBox1
        '
        Me.GetPanel02().AutoScroll = True
        Me.GetPanel02().BackColor = System.Drawing.SystemColors.Window
        Me.GetPanel02().Controls.Add(Me.GetTextBox05())
        Me.GetPanel02().Controls.Add(Me.GetTextBox06())
        Me.GetPanel02().Controls.Add(Me.GetTextBox07())
        Me.GetPanel02().Controls.Add(Me.GetTextBox04())
        Me.GetPanel02().Controls.Add(Me.GetStockCheckBox())
        Me.GetPanel02().Controls.Add(Me.GetActiveCheckBox2())
        Me.GetPanel02().Controls.Add(Me.GetCheckBox01())
        Me.GetPanel02().Controls.Add(Me.GetCheckBox02())
        Me.GetPanel02().Controls.Add(Me.GetCheckBox03())
        Me.GetPanel02().Controls.Add(Me.GetCheckBox04())
        Me.GetPanel02().Controls.Add(Me.GetTextBox01())
        Me.GetPanel02().Controls.Add(Me.GetLabel02())
        Me.GetPanel02().Controls.Add(Me.GetTextBox02())
        Me.GetPanel02().Controls.Add(Me.GetLabel05())
        Me.GetPanel02().Controls.Add(Me.GetTextBox03())
        Me.GetPanel02().Controls.Add(Me.GetLabel06())
        Me.GetPanel02().Controls.Add(Me.GetLabel07())
        Me.GetPanel02().Controls.Add(Me.GetLabel08())
        Me.GetPanel02().Controls.Add(Me.GetLabel01())
        Me.GetPanel02().Controls.Add(Me.GetLabel10())
        Me.GetPanel02().Controls.Add(Me.GetLabel09())
        Me.GetPanel02().Controls.Add(Me.GetLabel11())
        Me.GetPanel02().Controls.Add(Me.GetCaptura())
        Me.GetPanel02().Controls.Add(Me.GetLabel03())
        Me.GetPanel02().Controls.Add(Me.GetLabel04())
        Me.GetPanel02().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPanel02().Location = New System.Drawing.Point(0, 0)
        Me.GetPanel02().Name = "RichTextBox1"
        Me.GetPanel02().Size = New System.Drawing.Size(704, 489)
        Me.GetPanel02().TabIndex = 0
        '
        'txtNumIdentificacion
        '
        Me.GetTextBox05().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetTextBox05().Location = New System.Drawing.Point(169, 279)
        Me.GetTextBox05().Name = "txtNumIdentificacion"
        Me.GetTextBox05().Size = New System.Drawing.Size(133, 20)
        Me.GetTextBox05().TabIndex = 13
        Me.GetTextBox05().Tag = "2, 54, 232, 42"
        '
        'txtObsParticular
        '
        Me.GetTextBox06().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetTextBox06().Location = New System.Drawing.Point(169, 253)
        Me.GetTextBox06().Name = "txtObsParticular"
        Me.GetTextBox06().Size = New System.Drawing.Size(222, 20)
        Me.GetTextBox06().TabIndex = 12
        Me.GetTextBox06().Tag = ""
        '
        'txtTipoProducto
        '
        Me.GetTextBox07().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetTextBox07().Location = New System.Drawing.Point(169, 227)
        Me.GetTextBox07().Name = "txtTipoProducto"
        Me.GetTextBox07().Size = New System.Drawing.Size(222, 20)
        Me.GetTextBox07().TabIndex = 11
        Me.GetTextBox07().Tag = ""
        '
        'txtClaveProductoSS
        '
        Me.GetTextBox04().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetTextBox04().Location = New System.Drawing.Point(169, 201)
        Me.GetTextBox04().Name = "txtClaveProductoSS"
        Me.GetTextBox04().Size = New System.Drawing.Size(222, 20)
        Me.GetTextBox04().TabIndex = 10
        Me.GetTextBox04().Tag = ""
        '
        'chkPaquete
        '
        Me.GetStockCheckBox().AutoSize = True
        Me.GetStockCheckBox().Location = New System.Drawing.Point(308, 155)
        Me.GetStockCheckBox().Name = "chkPaquete"
        Me.GetStockCheckBox().Size = New System.Drawing.Size(244, 17)
        Me.GetStockCheckBox().TabIndex = 6
        Me.GetStockCheckBox().Tag = "-943647140"
        Me.GetStockCheckBox().Text = "Es paquete (Multiples productos en una clave)"
        Me.GetStockCheckBox().UseVisualStyleBackColor = True
        '
        'chkSinMedico
        '
        Me.GetActiveCheckBox2().AutoSize = True
        Me.GetActiveCheckBox2().Location = New System.Drawing.Point(396, 173)
        Me.GetActiveCheckBox2().Name = "chkSinMedico"
        Me.GetActiveCheckBox2().Size = New System.Drawing.Size(113, 17)
        Me.GetActiveCheckBox2().TabIndex = 9
        Me.GetActiveCheckBox2().Tag = "-943647043"
        Me.GetActiveCheckBox2().Text = "Sin validar Medico"
        Me.GetActiveCheckBox2().UseVisualStyleBackColor = True
        '
        'chkDeposito
        '
        Me.GetCheckBox01().AutoSize = True
        Me.GetCheckBox01().Location = New System.Drawing.Point(308, 178)
        Me.GetCheckBox01().Name = "chkDeposito"
        Me.GetCheckBox01().Size = New System.Drawing.Size(52, 17)
        Me.GetCheckBox01().TabIndex = 8
        Me.GetCheckBox01().Tag = "-943646991"
        Me.GetCheckBox01().Text = "DOT"
        Me.GetCheckBox01().UseVisualStyleBackColor = True
        '
        'chkCesta
        '
        Me.GetCheckBox02().AutoSize = True
        Me.GetCheckBox02().Location = New System.Drawing.Point(169, 178)
        Me.GetCheckBox02().Name = "chkCesta"
        Me.GetCheckBox02().Size = New System.Drawing.Size(133, 17)
        Me.GetCheckBox02().TabIndex = 7
        Me.GetCheckBox02().Tag = "-943648473"
        Me.GetCheckBox02().Text = "Es artículo de cesta"
        Me.GetCheckBox02().UseVisualStyleBackColor = True
        '
        'chkCircula
        '
        Me.GetCheckBox03().AutoSize = True
        Me.GetCheckBox03().Location = New System.Drawing.Point(169, 155)
        Me.GetCheckBox03().Name = "chkCircula"
        Me.GetCheckBox03().Size = New System.Drawing.Size(108, 17)
        Me.GetCheckBox03().TabIndex = 5
        Me.GetCheckBox03().Tag = "-943648432"
        Me.GetCheckBox03().Text = "No puede circular"
        Me.GetCheckBox03().UseVisualStyleBackColor = True
        '
        'chkIdentificador
        '
        Me.GetCheckBox04().AutoSize = True
        Me.GetCheckBox04().Location = New System.Drawing.Point(375, 14)
        Me.GetCheckBox04().Name = "chkIdentificador"
        Me.GetCheckBox04().Size = New System.Drawing.Size(101, 17)
        Me.GetCheckBox04().TabIndex = 1
        Me.GetCheckBox04().TabStop = False
        Me.GetCheckBox04().Tag = "-943665620"
        Me.GetCheckBox04().Text = "Es iIdentificador"
        Me.GetCheckBox04().UseVisualStyleBackColor = True
        '
        'txtMarca
        '
        Me.GetTextBox01().AcceptsReturn = True
        Me.GetTextBox01().Location = New System.Drawing.Point(169, 64)
        Me.GetTextBox01().Multiline = True
        Me.GetTextBox01().Name = "txtMarca"
        Me.GetTextBox01().ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GetTextBox01().Size = New System.Drawing.Size(482, 85)
        Me.GetTextBox01().TabIndex = 4
        Me.GetTextBox01().Tag = "255"
        '
        'Label27
        '
        Me.GetLabel02().Location = New System.Drawing.Point(3, 67)
        Me.GetLabel02().Name = "Label27"
        Me.GetLabel02().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel02().TabIndex = 0
        Me.GetLabel02().Text = "Marca:"
        Me.GetLabel02().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTipoEmpaque
        '
        Me.GetTextBox02().Location = New System.Drawing.Point(169, 38)
        Me.GetTextBox02().Name = "txtTipoEmpaque"
        Me.GetTextBox02().Size = New System.Drawing.Size(482, 20)
        Me.GetTextBox02().TabIndex = 3
        Me.GetTextBox02().Tag = "48, 208"
        '
        'Label34
        '
        Me.GetLabel05().Location = New System.Drawing.Point(3, 41)
        Me.GetLabel05().Name = "Label34"
        Me.GetLabel05().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel05().TabIndex = 0
        Me.GetLabel05().Text = "Tipo de Empaque:"
        Me.GetLabel05().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtClaveInt
        '
        Me.GetTextBox03().Location = New System.Drawing.Point(169, 12)
        Me.GetTextBox03().Name = "txtClaveInt"
        Me.GetTextBox03().Size = New System.Drawing.Size(200, 20)
        Me.GetTextBox03().TabIndex = 0
        Me.GetTextBox03().Tag = "32, 104"
        '
        'Label45
        '
        Me.GetLabel06().AutoSize = True
        Me.GetLabel06().Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel06().Location = New System.Drawing.Point(576, 14)
        Me.GetLabel06().Name = "Label45"
        Me.GetLabel06().Size = New System.Drawing.Size(75, 13)
        Me.GetLabel06().TabIndex = 0
        Me.GetLabel06().Tag = ""
        Me.GetLabel06().Text = "iIdentificador:"
        Me.GetLabel06().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.GetLabel07().Location = New System.Drawing.Point(410, 14)
        Me.GetLabel07().Name = "Label4"
        Me.GetLabel07().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel07().TabIndex = 0
        Me.GetLabel07().Text = "Es Instrumental"
        Me.GetLabel07().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label22
        '
        Me.GetLabel08().Location = New System.Drawing.Point(3, 15)
        Me.GetLabel08().Name = "Label22"
        Me.GetLabel08().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel08().TabIndex = 0
        Me.GetLabel08().Text = "Clave interna (UPE):"
        Me.GetLabel08().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label43
        '
        Me.GetLabel01().Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel01().Location = New System.Drawing.Point(4, 406)
        Me.GetLabel01().Name = "Label43"
        Me.GetLabel01().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel01().TabIndex = 4
        Me.GetLabel01().Text = "Moneda de Precio:"
        Me.GetLabel01().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.GetLabel10().Location = New System.Drawing.Point(3, 255)
        Me.GetLabel10().Name = "Label2"
        Me.GetLabel10().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel10().TabIndex = 0
        Me.GetLabel10().Text = "Tipo Medico Asociado al cual se te Cobrara:"
        Me.GetLabel10().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label33
        '
        Me.GetLabel09().Location = New System.Drawing.Point(3, 281)
        Me.GetLabel09().Name = "Label33"
        Me.GetLabel09().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel09().TabIndex = 0
        Me.GetLabel09().Text = "Num Identificación:"
        Me.GetLabel09().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label31
        '
        Me.GetLabel11().Location = New System.Drawing.Point(3, 229)
        Me.GetLabel11().Name = "Label31"
        Me.GetLabel11().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel11().TabIndex = 0
        Me.GetLabel11().Text = "Tipo de producto:"
        Me.GetLabel11().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ctrlModoUsoInsumo
        '
        Me.GetCaptura().BackColor = System.Drawing.SystemColors.Control
        Me.GetCaptura().Bloqueado = False
        Me.GetCaptura().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetCaptura().ColorFondo = System.Drawing.Color.Empty
        Me.GetCaptura().ColorTitulo = System.Drawing.Color.Empty
        Me.GetCaptura().ColumnaSeleccionada = 0
        Me.GetCaptura().Dibujar = False
        Me.GetCaptura().LineaSeleccionada = 0
        Me.GetCaptura().Location = New System.Drawing.Point(169, 306)
        Me.GetCaptura().Name = "ctrlModoUsoInsumo"
        Me.GetCaptura().NombreColumnaSeleccionada = String.Empty
        Me.GetCaptura().Size = New System.Drawing.Size(557, 118)
        Me.GetCaptura().TabIndex = 14
        '
        'Label19
        '
        Me.GetLabel03().Location = New System.Drawing.Point(3, 203)
        Me.GetLabel03().Name = "Label19"
        Me.GetLabel03().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel03().TabIndex = 0
        Me.GetLabel03().Text = "Clave de Producto S.S.:"
        Me.GetLabel03().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label25
        '
        Me.GetLabel04().Location = New System.Drawing.Point(2, 309)
        Me.GetLabel04().Name = "Label25"
        Me.GetLabel04().Size = New System.Drawing.Size(160, 43)
        Me.GetLabel04().TabIndex = 0
        Me.GetLabel04().Text = "Modo de Uso Detallado Insumo:"
        Me.GetLabel04().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnAcceptarPanel
        '
        Me.GetButton01().BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetButton01().Location = New System.Drawing.Point(169, 23)
        Me.GetButton01().Name = "btnAcceptarPanel"
        Me.GetButton01().Size = New System.Drawing.Size(318, 22)
        Me.GetButton01().TabIndex = 1
        Me.GetButton01().Text = "Ocu&lto"
        Me.GetButton01().UseVisualStyleBackColor = False
        '
        'Label29
        '
        Me.GetLabel14().Location = New System.Drawing.Point(3, 28)
        Me.GetLabel14().Name = "Label29"
        Me.GetLabel14().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel14().TabIndex = 3
        Me.GetLabel14().Text = "Boton para validar Receta:"
        Me.GetLabel14().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel13
        '
        Me.GetPanel09().AutoSize = True
        Me.GetPanel09().Controls.Add(Me.GetTextBox11())
        Me.GetPanel09().Controls.Add(Me.GetLabel15())
        Me.GetPanel09().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel09().Location = New System.Drawing.Point(0, 64)
        Me.GetPanel09().Name = "Panel13"
        Me.GetPanel09().Size = New System.Drawing.Size(458, 26)
        Me.GetPanel09().TabIndex = 1
        Me.GetPanel09().Visible = False
        '
        'txtMaximoInsumo
        '
        Me.GetTextBox11().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetTextBox11().Location = New System.Drawing.Point(169, 3)
        Me.GetTextBox11().Name = "txtMaximoInsumo"
        Me.GetTextBox11().Size = New System.Drawing.Size(318, 20)
        Me.GetTextBox11().TabIndex = 0
        Me.GetTextBox11().Tag = ""
        '
        'Label16
        '
        Me.GetLabel15().Location = New System.Drawing.Point(3, 5)
        Me.GetLabel15().Name = "Label16"
        Me.GetLabel15().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel15().TabIndex = 0
        Me.GetLabel15().Text = "Maximo Insumo medico:"
        Me.GetLabel15().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtMarcaInsumo
        '
        Me.GetTextBox10().Location = New System.Drawing.Point(169, 22)
        Me.GetTextBox10().Name = "txtMarcaInsumo"
        Me.GetTextBox10().Size = New System.Drawing.Size(84, 20)
        Me.GetTextBox10().TabIndex = 0
        Me.GetTextBox10().Tag = "8, 328"
        '
        'Label49
        '
        Me.GetLabel13().Location = New System.Drawing.Point(3, 22)
        Me.GetLabel13().Name = "Label49"
        Me.GetLabel13().Size = New System.Drawing.Size(160, 33)
        Me.GetLabel13().TabIndex = 12
        Me.GetLabel13().Text = "Marca:"
        Me.GetLabel13().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkPacienteReceta
        '
        Me.GetPrimaryCheckBox().AutoSize = True
        Me.GetPrimaryCheckBox().Location = New System.Drawing.Point(169, 6)
        Me.GetPrimaryCheckBox().Name = "chkPacienteReceta"
        Me.GetPrimaryCheckBox().Size = New System.Drawing.Size(461, 17)
        Me.GetPrimaryCheckBox().TabIndex = 0
        Me.GetPrimaryCheckBox().Tag = "-943648652"
        Me.GetPrimaryCheckBox().Text = "Nombre del Paciente es requerido en el captura de insumo aplicado en cada paciente" & _
    "."
        Me.GetPrimaryCheckBox().UseVisualStyleBackColor = True
        '
        'Panel14
        '
        Me.GetPanel03().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetPanel03().Controls.Add(Me.GetFilterPanel())
        Me.GetPanel03().Controls.Add(Me.GetPanel05())
        Me.GetPanel03().Location = New System.Drawing.Point(74, 367)
        Me.GetPanel03().Name = StringDecoder.GetString(-943658884)
        Me.GetPanel03().Size = New System.Drawing.Size(689, 103)
        Me.GetPanel03().TabIndex = 14
        '
        'Panel15
        '
        Me.GetFilterPanel().AutoSize = True
        Me.GetFilterPanel().BackColor = System.Drawing.Color.White
        Me.GetFilterPanel().Controls.Add(Me.GetLineGrid())
        Me.GetFilterPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetFilterPanel().Location = New System.Drawing.Point(0, 0)
        Me.GetFilterPanel().Name = "Panel15"
        Me.GetFilterPanel().Padding = New System.Windows.Forms.Padding(5)
        Me.GetFilterPanel().Size = New System.Drawing.Size(687, 27)
        Me.GetFilterPanel().TabIndex = 107
        Me.GetFilterPanel().TabStop = True
        '
        'hiDatosFabricante
        '
        Me.GetLineGrid().AutoSize = True
        Me.GetLineGrid().BackColor = System.Drawing.Color.White
        Me.GetLineGrid().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLineGrid().Location = New System.Drawing.Point(5, 5)
        Me.GetLineGrid().Name = "hiDatosFabricante"
        Me.GetLineGrid().Size = New System.Drawing.Size(677, 17)
        Me.GetLineGrid().TabIndex = 1
        Me.GetLineGrid().TabStop = False
        '
        'Panel18
        '
        Me.GetPanel05().Controls.Add(Me.GetPanel06())
        Me.GetPanel05().Controls.Add(Me.GetPanel07())
        Me.GetPanel05().Controls.Add(Me.GetPanel08())
        Me.GetPanel05().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPanel05().Location = New System.Drawing.Point(0, 0)
        Me.GetPanel05().Name = "Panel18"
        Me.GetPanel05().Size = New System.Drawing.Size(687, 101)
        Me.GetPanel05().TabIndex = 5
        '
        'ocxReferenciasCruzadas
        '
        Me.GetPanel06().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPanel06().Location = New System.Drawing.Point(0, 0)
        Me.GetPanel06().Name = "ocxReferenciasCruzadas"
        Me.GetPanel06().Size = New System.Drawing.Size(687, 101)
        Me.GetPanel06().TabIndex = 2
        '
        'ocxFichasEquipos
        '
        Me.GetPanel07().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPanel07().Location = New System.Drawing.Point(0, 0)
        Me.GetPanel07().Name = "ocxFichasEquipos"
        Me.GetPanel07().Size = New System.Drawing.Size(687, 101)
        Me.GetPanel07().TabIndex = 1
        '
        'ocxTipificacionEquipo
        '
        Me.GetPanel08().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPanel08().Location = New System.Drawing.Point(0, 0)
        Me.GetPanel08().Name = "ocxTipificacionEquipo"
        Me.GetPanel08().Size = New System.Drawing.Size(687, 101)
        Me.GetPanel08().TabIndex = 0
        '
        'ToolStrip2
        '
        Me.GetToolStrip01().AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.GetToolStrip01().GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.GetToolStrip01().Location = New System.Drawing.Point(0, 13)
        Me.GetToolStrip01().Name = "ToolStrip2"
        Me.GetToolStrip01().ShowItemToolTips = False
        Me.GetToolStrip01().Size = New System.Drawing.Size(798, 25)
        Me.GetToolStrip01().TabIndex = 22
        '
        'Panel16
        '
        Me.GetPanel04().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetPanel04().Controls.Add(Me.GetDocumentation01())
        Me.GetPanel04().Location = New System.Drawing.Point(224, 65)
        Me.GetPanel04().Name = StringDecoder.GetString(-943664118)
        Me.GetPanel04().Size = New System.Drawing.Size(494, 250)
        Me.GetPanel04().TabIndex = 23
        '
        'ocxClavesAsociadas
        '
        Me.GetDocumentation01().BotonAgregar = False
        Me.GetDocumentation01().BotonEliminar = False
        Me.GetDocumentation01().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetDocumentation01().LineaSeleccionada = 0
        Me.GetDocumentation01().Location = New System.Drawing.Point(0, 0)
        Me.GetDocumentation01().Name = "ocxClavesAsociadas"
        Me.GetDocumentation01().Size = New System.Drawing.Size(492, 248)
        Me.GetDocumentation01().TabIndex = 0
        '
        'pnlIdentificadores
        '
        Me.GetHeaderPanel2().AutoScroll = True
        Me.GetHeaderPanel2().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetHeaderPanel2().Controls.Add(Me.GetDescriptionPanel())
        Me.GetHeaderPanel2().Controls.Add(Me.GetValuePanel())
        Me.GetHeaderPanel2().Controls.Add(Me.GetCodePanel())
        Me.GetHeaderPanel2().Location = New System.Drawing.Point(10, 88)
        Me.GetHeaderPanel2().Name = StringDecoder.GetString(-943658720)
        Me.GetHeaderPanel2().Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.GetHeaderPanel2().Size = New System.Drawing.Size(460, 263)
        Me.GetHeaderPanel2().TabIndex = 24
        '
        'pnlIdent_AgregarIde
        '
        Me.GetDescriptionPanel().Controls.Add(Me.GetNameLabel())
        Me.GetDescriptionPanel().Controls.Add(Me.GetDescriptionLabel())
        Me.GetDescriptionPanel().Controls.Add(Me.GetNameTextBox())
        Me.GetDescriptionPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetDescriptionPanel().Location = New System.Drawing.Point(0, 181)
        Me.GetDescriptionPanel().Name = "pnlIdent_AgregarIde"
        Me.GetDescriptionPanel().Size = New System.Drawing.Size(458, 60)
        Me.GetDescriptionPanel().TabIndex = 2
        '
        'Label46
        '
        Me.GetNameLabel().Location = New System.Drawing.Point(3, 28)
        Me.GetNameLabel().Name = "Label46"
        Me.GetNameLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetNameLabel().TabIndex = 0
        Me.GetNameLabel().Text = "Agregar identificador:"
        Me.GetNameLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnAgregarIdentificador
        '
        Me.GetDescriptionLabel().AutoSize = True
        Me.GetDescriptionLabel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetDescriptionLabel().Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetDescriptionLabel().Location = New System.Drawing.Point(0, 0)
        Me.GetDescriptionLabel().Name = "btnAgregarIdentificador"
        Me.GetDescriptionLabel().Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.GetDescriptionLabel().Size = New System.Drawing.Size(167, 16)
        Me.GetDescriptionLabel().TabIndex = 4
        Me.GetDescriptionLabel().Text = "Agregar identificador L."
        '
        'txtNuevoIde
        '
        Me.GetNameTextBox().Location = New System.Drawing.Point(169, 25)
        Me.GetNameTextBox().Name = "txtNuevoIde"
        Me.GetNameTextBox().Size = New System.Drawing.Size(318, 20)
        Me.GetNameTextBox().TabIndex = 0
        Me.GetNameTextBox().Tag = ""
        '
        'pnlIdent_TipoIde
        '
        Me.GetValuePanel().Controls.Add(Me.GetPanel09())
        Me.GetValuePanel().Controls.Add(Me.GetFooterPanel2())
        Me.GetValuePanel().Controls.Add(Me.GetPriceLabel())
        Me.GetValuePanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetValuePanel().Location = New System.Drawing.Point(0, 79)
        Me.GetValuePanel().Name = "pnlIdent_TipoIde"
        Me.GetValuePanel().Size = New System.Drawing.Size(458, 102)
        Me.GetValuePanel().TabIndex = 1
        '
        'pnlIdent_Tipo
        '
        Me.GetFooterPanel2().AutoSize = True
        Me.GetFooterPanel2().Controls.Add(Me.GetLabel14())
        Me.GetFooterPanel2().Controls.Add(Me.GetButton01())
        Me.GetFooterPanel2().Controls.Add(Me.GetPrimaryCheckBox())
        Me.GetFooterPanel2().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetFooterPanel2().Location = New System.Drawing.Point(0, 16)
        Me.GetFooterPanel2().Name = "pnlIdent_Tipo"
        Me.GetFooterPanel2().Size = New System.Drawing.Size(458, 48)
        Me.GetFooterPanel2().TabIndex = 0
        '
        'lblIdent_Tipo
        '
        Me.GetPriceLabel().AutoSize = True
        Me.GetPriceLabel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPriceLabel().Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetPriceLabel().Location = New System.Drawing.Point(0, 0)
        Me.GetPriceLabel().Name = "lblIdent_Tipo"
        Me.GetPriceLabel().Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.GetPriceLabel().Size = New System.Drawing.Size(147, 16)
        Me.GetPriceLabel().TabIndex = 3
        Me.GetPriceLabel().Text = "Tipo de identificador L."
        '
        'pnlIdent_PosiblesIde
        '
        Me.GetCodePanel().Controls.Add(Me.GetUnitLabel2())
        Me.GetCodePanel().Controls.Add(Me.GetLabel13())
        Me.GetCodePanel().Controls.Add(Me.GetTextBox10())
        Me.GetCodePanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetCodePanel().Location = New System.Drawing.Point(0, 5)
        Me.GetCodePanel().Name = "pnlIdent_PosiblesIde"
        Me.GetCodePanel().Size = New System.Drawing.Size(458, 74)
        Me.GetCodePanel().TabIndex = 0
        '
        'lblIdent_Posibles
        '
        Me.GetUnitLabel2().AutoSize = True
        Me.GetUnitLabel2().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetUnitLabel2().Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetUnitLabel2().Location = New System.Drawing.Point(0, 0)
        Me.GetUnitLabel2().Name = "lblIdent_Posibles"
        Me.GetUnitLabel2().Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.GetUnitLabel2().Size = New System.Drawing.Size(96, 16)
        Me.GetUnitLabel2().TabIndex = 2
        Me.GetUnitLabel2().Text = "Posibles iIdent L."
        '
        'frm_alProducto
        '
        Me.ClientSize = New System.Drawing.Size(798, 538)
        Me.Controls.Add(Me.GetFooterPanel())
        Me.Controls.Add(Me.GetPricePanel())
        Me.Controls.Add(Me.GetHeaderPanel2())
        Me.Controls.Add(Me.GetReferencePanel())
        Me.Controls.Add(Me.GetPanel03())
        Me.Controls.Add(Me.GetPanel04())
        Me.Controls.Add(Me.GetContentPanel())
        Me.Controls.Add(Me.GetToolStrip01())
        Me.Controls.Add(Me.GetPanel01())
        Me.Name = "-943669363"
        Me.Controls.SetChildIndex(Me.GetPanel01(), 0)
        Me.Controls.SetChildIndex(Me.GetToolStrip01(), 0)
        Me.Controls.SetChildIndex(Me.GetContentPanel(), 0)
        Me.Controls.SetChildIndex(Me.GetPanel04(), 0)
        Me.Controls.SetChildIndex(Me.GetPanel03(), 0)
        Me.Controls.SetChildIndex(Me.GetReferencePanel(), 0)
        Me.Controls.SetChildIndex(Me.GetHeaderPanel2(), 0)
        Me.Controls.SetChildIndex(Me.GetPricePanel(), 0)
        Me.Controls.SetChildIndex(Me.GetFooterPanel(), 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.GetContentPanel().ResumeLayout(False)
        Me.GetContentPanel().PerformLayout()
        Me.GetDetailPanel().ResumeLayout(False)
        CType(Me.GetLinesView(), System.ComponentModel.ISupportInitialize).EndInit()
        Me.GetHeaderPanel().ResumeLayout(False)
        Me.GetFooterPanel().ResumeLayout(False)
        Me.GetSidePanel().ResumeLayout(False)
        Me.GetSidePanel().PerformLayout()
        Me.GetPricePanel().ResumeLayout(False)
        Me.GetTaxPanel().ResumeLayout(False)
        Me.GetTaxPanel().PerformLayout()
        Me.GetOptionsGroup().ResumeLayout(False)
        Me.GetOptionsGroup().PerformLayout()
        Me.GetReferencePanel().ResumeLayout(False)
        Me.GetReferencePanel().PerformLayout()
        Me.GetActionPanel().ResumeLayout(False)
        Me.GetActionPanel().PerformLayout()
        Me.GetPanel01().ResumeLayout(False)
        Me.GetPanel02().ResumeLayout(False)
        Me.GetPanel02().PerformLayout()
        Me.GetPanel09().ResumeLayout(False)
        Me.GetPanel09().PerformLayout()
        Me.GetPanel03().ResumeLayout(False)
        Me.GetPanel03().PerformLayout()
        Me.GetFilterPanel().ResumeLayout(False)
        Me.GetFilterPanel().PerformLayout()
        Me.GetPanel05().ResumeLayout(False)
        Me.GetPanel04().ResumeLayout(False)
        Me.GetHeaderPanel2().ResumeLayout(False)
        Me.GetDescriptionPanel().ResumeLayout(False)
        Me.GetDescriptionPanel().PerformLayout()
        Me.GetValuePanel().ResumeLayout(False)
        Me.GetValuePanel().PerformLayout()
        Me.GetFooterPanel2().ResumeLayout(False)
        Me.GetFooterPanel2().PerformLayout()
        Me.GetCodePanel().ResumeLayout(False)
        Me.GetCodePanel().PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
