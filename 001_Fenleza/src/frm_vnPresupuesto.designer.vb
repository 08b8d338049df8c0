Partial Class frm_vnPresupuesto
    Inherits frmDatos

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SetPanelHeader(New System.Windows.Forms.Panel)
        Me.SetPanelDetail(New System.Windows.Forms.Panel)
        Me.SetPanelActions(New System.Windows.Forms.Panel)
        Me.SetPanelGrid(New System.Windows.Forms.Panel)
        Me.SetItemsHost(New ButtonListPanel)
        Me.SetPanelMain(New System.Windows.Forms.Panel)
        Me.SetPanelFooter(New System.Windows.Forms.Panel)
        Me.SetPersonalControl(New DrataLor.ocxPersonal)
        Me.SetLabelHeader(New System.Windows.Forms.Label)
        Me.SetPanelNotes(New System.Windows.Forms.Panel)
        Me.SetStatusLabel(New System.Windows.Forms.Label)
        Me.SetLabelAmount(New System.Windows.Forms.Label)
        Me.SetPanelClient(New System.Windows.Forms.Panel)
        Me.SetLabelClientCode(New System.Windows.Forms.Label)
        Me.SetClientCodeControl(New DrataLor.ocxCodigoCliente)
        Me.SetSummaryView(New DateDisplay)
        Me.SetDocumentFolioControl(New DrataLor.ocxFolioDocumento)
        Me.SetPanelFilter(New System.Windows.Forms.Panel)
        Me.SetPaymentMethodControl(New DrataLor.ocxFormaPago)
        Me.SetLabelPaymentMethod(New System.Windows.Forms.Label)
        Me.SetPanelDocument(New System.Windows.Forms.Panel)
        Me.SetPanelSearch(New System.Windows.Forms.Panel)
        Me.SetLabelSearch(New System.Windows.Forms.Label)
        Me.SetTextBoxSearch(New System.Windows.Forms.TextBox)
        Me.SetPanelStatus(New System.Windows.Forms.Panel)
        Me.SetTextBoxReference(New System.Windows.Forms.TextBox)
        Me.SetTextBoxSeries(New System.Windows.Forms.TextBox)
        Me.SetTextBoxDate(New System.Windows.Forms.TextBox)
        Me.SetLabelDate(New System.Windows.Forms.Label)
        Me.SetLabelNumber(New System.Windows.Forms.Label)
        Me.SetLabelExchangeRate(New System.Windows.Forms.Label)
        Me.SetPanelPayment(New System.Windows.Forms.Panel)
        Me.SetLabelCurrency(New System.Windows.Forms.Label)
        Me.SetLabelTotal(New System.Windows.Forms.Label)
        Me.SetCurrencyDisplayControl(New DrataLor.ocxMostrarMoneda)
        Me.SetTextBoxNotes(New System.Windows.Forms.TextBox)
        Me.SetTextBoxTotal(New System.Windows.Forms.TextBox)
        Me.SetLabelTax(New System.Windows.Forms.Label)
        Me.SetCheckBoxAutoNumber(New System.Windows.Forms.CheckBox)
        Me.SetLabelDiscount(New System.Windows.Forms.Label)
        Me.SetLabelSubtotal(New System.Windows.Forms.Label)
        Me.SetPanelLines(New System.Windows.Forms.Panel)
        Me.SetCaptureRecord(New objCaptura.Captura)
        Me.SetPanelSeries(New System.Windows.Forms.Panel)
        Me.SetPanelCapture(New System.Windows.Forms.Panel)
        Me.SetPanelPeriod(New System.Windows.Forms.Panel)
        Me.SetPanelOptions(New System.Windows.Forms.Panel)
        Me.SetTaxCatalog(New DrataLor.ocxCatalogoFiscal)
        Me.SetReferenceLabel(New System.Windows.Forms.Label)
        Me.SetDocumentTextBox(New System.Windows.Forms.TextBox)
        Me.SetSecondaryLabel(New System.Windows.Forms.Label)
        Me.SetToolStripActions(New System.Windows.Forms.ToolStrip)
        Me.SetDetailPanel(New System.Windows.Forms.Panel)
        Me.SetPaymentPanel(New PaymentSummaryControl)
        Me.GetPanelHeader().SuspendLayout()
        Me.GetPanelDetail().SuspendLayout()
        Me.GetPanelGrid().SuspendLayout()
        Me.GetPanelSummary().SuspendLayout()
        Me.GetPanelFooter().SuspendLayout()
        Me.GetPanelNotes().SuspendLayout()
        Me.GetPanelClient().SuspendLayout()
        Me.GetPanelPaymentMethod().SuspendLayout()
        Me.GetPanelDocument().SuspendLayout()
        Me.GetPanelExtra().SuspendLayout()
        Me.GetPanelStatus().SuspendLayout()
        Me.GetPanelPayment().SuspendLayout()
        Me.GetPanelLines().SuspendLayout()
        Me.GetPanelCapture().SuspendLayout()
        Me.GetPanelPeriod().SuspendLayout()
        Me.GetPanelOptions().SuspendLayout()
        Me.GetDetailPanel().SuspendLayout()
        Me.SuspendLayout()
        '
        'pnEncabezado
        '
        Me.GetPanelHeader().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetPanelHeader().Controls.Add(Me.GetPanelDetail())
        Me.GetPanelHeader().Controls.Add(Me.GetPanelGrid())
        Me.GetPanelHeader().Location = New System.Drawing.Point(684, 106)
        Me.GetPanelHeader().Name = StringDecoder.GetString(-943684102)
        Me.GetPanelHeader().Size = New System.Drawing.Size(523, 147)
        Me.GetPanelHeader().TabIndex = 8
        '
        'pnEncabezadoNormal
        '
        Me.GetPanelDetail().Controls.Add(Me.GetPanelActions())
        Me.GetPanelDetail().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPanelDetail().Location = New System.Drawing.Point(0, 27)
        Me.GetPanelDetail().Name = "pnEncabezadoNormal"
        Me.GetPanelDetail().Size = New System.Drawing.Size(521, 118)
        Me.GetPanelDetail().TabIndex = 4
        '
        'pnEncabezadoDatos
        '
        Me.GetPanelActions().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPanelActions().Location = New System.Drawing.Point(0, 0)
        Me.GetPanelActions().Name = "pnEncabezadoDatos"
        Me.GetPanelActions().Padding = New System.Windows.Forms.Padding(10)
        Me.GetPanelActions().Size = New System.Drawing.Size(521, 118)
        Me.GetPanelActions().TabIndex = 5
        '
        'pnDatosImpresion
        '
        Me.GetPanelGrid().AutoSize = True
        Me.GetPanelGrid().BackColor = System.Drawing.Color.White
        Me.GetPanelGrid().Controls.Add(Me.GetHistoryInfo())
        Me.GetPanelGrid().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanelGrid().Location = New System.Drawing.Point(0, 0)
        Me.GetPanelGrid().Name = "pnDatosImpresion"
        Me.GetPanelGrid().Padding = New System.Windows.Forms.Padding(5)
        Me.GetPanelGrid().Size = New System.Drawing.Size(521, 27)
        Me.GetPanelGrid().TabIndex = 109
        Me.GetPanelGrid().TabStop = True
        '
        'lkImpresion
        '
        Me.GetHistoryInfo().AutoSize = True
        Me.GetHistoryInfo().BackColor = System.Drawing.Color.White
        Me.GetHistoryInfo().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetHistoryInfo().Location = New System.Drawing.Point(5, 5)
        Me.GetHistoryInfo().Name = "lkImpresion"
        Me.GetHistoryInfo().Size = New System.Drawing.Size(511, 17)
        Me.GetHistoryInfo().TabIndex = 1
        Me.GetHistoryInfo().TabStop = False
        '
        'lkEnvioCorreo
        '
        Me.GetPanelSummary().AutoSize = True
        Me.GetPanelSummary().Controls.Add(Me.GetPanelFooter())
        Me.GetPanelSummary().Controls.Add(Me.GetPanelNotes())
        Me.GetPanelSummary().Controls.Add(Me.GetPanelClient())
        Me.GetPanelSummary().Controls.Add(Me.GetSummaryView())
        Me.GetPanelSummary().Controls.Add(Me.GetDocumentFolioControl())
        Me.GetPanelSummary().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanelSummary().Location = New System.Drawing.Point(10, 10)
        Me.GetPanelSummary().Name = "lkEnvioCorreo"
        Me.GetPanelSummary().Size = New System.Drawing.Size(779, 107)
        Me.GetPanelSummary().TabIndex = 0
        '
        'pnDatosCliente
        '
        Me.GetPanelFooter().AutoSize = True
        Me.GetPanelFooter().Controls.Add(Me.GetPersonalControl())
        Me.GetPanelFooter().Controls.Add(Me.GetLabelHeader())
        Me.GetPanelFooter().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanelFooter().Location = New System.Drawing.Point(0, 83)
        Me.GetPanelFooter().Name = "pnDatosCliente"
        Me.GetPanelFooter().Size = New System.Drawing.Size(620, 24)
        Me.GetPanelFooter().TabIndex = 2
        '
        'lbCliente
        '
        Me.GetPersonalControl().BackColor = System.Drawing.Color.Transparent
        Me.GetPersonalControl().IndicePersonal = 0
        Me.GetPersonalControl().Location = New System.Drawing.Point(169, 1)
        Me.GetPersonalControl().Name = "lbCliente"
        Me.GetPersonalControl().Size = New System.Drawing.Size(93, 20)
        Me.GetPersonalControl().TabIndex = 0
        Me.GetLabelHeader().Location = New System.Drawing.Point(3, 4)
        Me.GetLabelHeader().Name = StringDecoder.GetString(-943676204)
        Me.GetLabelHeader().Size = New System.Drawing.Size(160, 15)
        Me.GetLabelHeader().TabIndex = 0
        Me.GetLabelHeader().Text = StringDecoder.GetString(-943594059)
        Me.GetLabelHeader().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnFechaSeguimiento
        '
        Me.GetPanelNotes().Controls.Add(Me.GetStatusLabel())
        Me.GetPanelNotes().Controls.Add(Me.GetLabelAmount())
        Me.GetPanelNotes().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanelNotes().Location = New System.Drawing.Point(0, 59)
        Me.GetPanelNotes().Name = "pnFechaSeguimiento"
        Me.GetPanelNotes().Size = New System.Drawing.Size(620, 24)
        Me.GetPanelNotes().TabIndex = 1
        '
        'txtICGrupoUsuario
        '
        Me.GetStatusLabel().AutoSize = True
        Me.GetStatusLabel().Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetStatusLabel().Location = New System.Drawing.Point(169, 5)
        Me.GetStatusLabel().Name = "txtICGrupoUsuario"
        Me.GetStatusLabel().Size = New System.Drawing.Size(75, 13)
        Me.GetStatusLabel().TabIndex = 20
        Me.GetStatusLabel().Text = "Fecha Limite:"
        '
        'lbFS
        '
        Me.GetLabelAmount().Location = New System.Drawing.Point(3, 5)
        Me.GetLabelAmount().Name = "lbFS"
        Me.GetLabelAmount().Size = New System.Drawing.Size(160, 15)
        Me.GetLabelAmount().TabIndex = 18
        Me.GetLabelAmount().Text = "Fecha Seguimiento:"
        Me.GetLabelAmount().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnFechasDocumento
        '
        Me.GetPanelClient().Controls.Add(Me.GetLabelClientCode())
        Me.GetPanelClient().Controls.Add(Me.GetClientCodeControl())
        Me.GetPanelClient().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanelClient().Location = New System.Drawing.Point(0, 24)
        Me.GetPanelClient().Name = "pnFechasDocumento"
        Me.GetPanelClient().Size = New System.Drawing.Size(620, 35)
        Me.GetPanelClient().TabIndex = 0
        '
        'lbFC
        '
        Me.GetLabelClientCode().Location = New System.Drawing.Point(3, 15)
        Me.GetLabelClientCode().Name = "lbFC"
        Me.GetLabelClientCode().Size = New System.Drawing.Size(160, 15)
        Me.GetLabelClientCode().TabIndex = 3
        Me.GetLabelClientCode().Text = "Persona que recibe el pedido:"
        Me.GetLabelClientCode().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ocxCodigoCliente
        '
        Me.GetClientCodeControl().AutoScroll = True
        Me.GetClientCodeControl().BackColor = System.Drawing.SystemColors.Window
        Me.GetClientCodeControl().IndiceCliente = 0
        Me.GetClientCodeControl().IndiceDireccion = 0
        Me.GetClientCodeControl().Location = New System.Drawing.Point(169, 12)
        Me.GetClientCodeControl().MostrarDireccion = False
        Me.GetClientCodeControl().Name = "ocxCodigoCliente"
        Me.GetClientCodeControl().Size = New System.Drawing.Size(296, 20)
        Me.GetClientCodeControl().TabIndex = 0
        '
        'dtpFecha
        '
        Me.GetSummaryView().BackColor = System.Drawing.Color.Transparent
        Me.GetSummaryView().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetSummaryView().Fecha = New Date(CType(0, Long))
        Me.GetSummaryView().Location = New System.Drawing.Point(0, 0)
        Me.GetSummaryView().MinimumSize = New System.Drawing.Size(0, 24)
        Me.GetSummaryView().Name = "dtpFecha"
        Me.GetSummaryView().Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.GetSummaryView().Size = New System.Drawing.Size(620, 24)
        Me.GetSummaryView().TabIndex = 22
        '
        'ocxFolio
        '
        Me.GetDocumentFolioControl().AutoSize = True
        Me.GetDocumentFolioControl().BackColor = System.Drawing.SystemColors.Window
        Me.GetDocumentFolioControl().Dock = System.Windows.Forms.DockStyle.Right
        Me.GetDocumentFolioControl().EstadoSurtido = DrataLor.Estructuras.dcEstadoSurtido.NO
        Me.GetDocumentFolioControl().Folio = 0
        Me.GetDocumentFolioControl().IndiceFolio = 0
        Me.GetDocumentFolioControl().Location = New System.Drawing.Point(620, 0)
        Me.GetDocumentFolioControl().MinimumSize = New System.Drawing.Size(0, 82)
        Me.GetDocumentFolioControl().Name = "ocxFolio"
        Me.GetDocumentFolioControl().Serie = String.Empty
        Me.GetDocumentFolioControl().Size = New System.Drawing.Size(159, 107)
        Me.GetDocumentFolioControl().TabIndex = 19
        Me.GetDocumentFolioControl().TabStop = False
        '
        'pnFormaPago
        '
        Me.GetPanelPaymentMethod().AutoSize = True
        Me.GetPanelPaymentMethod().Controls.Add(Me.GetPaymentMethodControl())
        Me.GetPanelPaymentMethod().Controls.Add(Me.GetLabelPaymentMethod())
        Me.GetPanelPaymentMethod().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanelPaymentMethod().Location = New System.Drawing.Point(0, 80)
        Me.GetPanelPaymentMethod().Name = "pnFormaPago"
        Me.GetPanelPaymentMethod().Size = New System.Drawing.Size(779, 29)
        Me.GetPanelPaymentMethod().TabIndex = 1
        '
        'ocxFormaPago
        '
        Me.GetPaymentMethodControl().BackColor = System.Drawing.SystemColors.Window
        Me.GetPaymentMethodControl().IndiceCliente = 0
        Me.GetPaymentMethodControl().IndiceFormaPago = 0
        Me.GetPaymentMethodControl().LeyendaFormaPago = String.Empty
        Me.GetPaymentMethodControl().Location = New System.Drawing.Point(169, 6)
        Me.GetPaymentMethodControl().Name = "ocxFormaPago"
        Me.GetPaymentMethodControl().Size = New System.Drawing.Size(276, 20)
        Me.GetPaymentMethodControl().TabIndex = 0
        '
        'lbFormaPago
        '
        Me.GetLabelPaymentMethod().Location = New System.Drawing.Point(3, 9)
        Me.GetLabelPaymentMethod().Name = "lbFormaPago"
        Me.GetLabelPaymentMethod().Size = New System.Drawing.Size(160, 15)
        Me.GetLabelPaymentMethod().TabIndex = 2
        Me.GetLabelPaymentMethod().Text = "Forma de pago:"
        Me.GetLabelPaymentMethod().TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.GetPanelDocument().AutoSize = True
        Me.GetPanelDocument().Controls.Add(Me.GetPanelExtra())
        Me.GetPanelDocument().Controls.Add(Me.GetPanelStatus())
        Me.GetPanelDocument().Controls.Add(Me.GetPanelPaymentMethod())
        Me.GetPanelDocument().Controls.Add(Me.GetPanelPayment())
        Me.GetPanelDocument().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanelDocument().Location = New System.Drawing.Point(10, 195)
        Me.GetPanelDocument().Name = StringDecoder.GetString(-943665169)
        Me.GetPanelDocument().Size = New System.Drawing.Size(779, 226)
        Me.GetPanelDocument().TabIndex = 2
        Me.GetPanelExtra().Controls.Add(Me.GetLabelExtra())
        Me.GetPanelExtra().Controls.Add(Me.GetTextBoxExtra())
        Me.GetPanelExtra().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanelExtra().Location = New System.Drawing.Point(0, 188)
        Me.GetPanelExtra().Name = StringDecoder.GetString(-943512258)
        Me.GetPanelExtra().Size = New System.Drawing.Size(779, 38)
        Me.GetPanelExtra().TabIndex = 3
        Me.GetLabelExtra().Location = New System.Drawing.Point(3, 6)
        Me.GetLabelExtra().Name = StringDecoder.GetString(-943601686)
        Me.GetLabelExtra().Size = New System.Drawing.Size(160, 29)
        Me.GetLabelExtra().TabIndex = 0
        Me.GetLabelExtra().Text = StringDecoder.GetString(-943512253)
        Me.GetLabelExtra().TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.GetTextBoxExtra().Location = New System.Drawing.Point(169, 6)
        Me.GetTextBoxExtra().Name = StringDecoder.GetString(-943658665)
        Me.GetTextBoxExtra().Size = New System.Drawing.Size(318, 20)
        Me.GetTextBoxExtra().TabIndex = 0
        Me.GetTextBoxExtra().Tag = String.Empty
        '
        'pnMoneda
        '
        Me.GetPanelStatus().BackColor = System.Drawing.SystemColors.Window
        Me.GetPanelStatus().Controls.Add(Me.GetTextBoxCurrency())
        Me.GetPanelStatus().Controls.Add(Me.GetTextBoxSeries())
        Me.GetPanelStatus().Controls.Add(Me.GetTextBoxDate())
        Me.GetPanelStatus().Controls.Add(Me.GetLabelDate())
        Me.GetPanelStatus().Controls.Add(Me.GetLabelExchangeRate())
        Me.GetPanelStatus().Controls.Add(Me.GetLabelStatus())
        Me.GetPanelStatus().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanelStatus().Location = New System.Drawing.Point(0, 109)
        Me.GetPanelStatus().Name = "pnMoneda"
        Me.GetPanelStatus().Size = New System.Drawing.Size(779, 79)
        Me.GetPanelStatus().TabIndex = 2
        Me.GetTextBoxCurrency().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetTextBoxCurrency().Location = New System.Drawing.Point(169, 55)
        Me.GetTextBoxCurrency().Name = StringDecoder.GetString(-943657444)
        Me.GetTextBoxCurrency().Size = New System.Drawing.Size(222, 20)
        Me.GetTextBoxCurrency().TabIndex = 7
        Me.GetTextBoxCurrency().Tag = String.Empty
        Me.GetTextBoxSeries().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetTextBoxSeries().Location = New System.Drawing.Point(169, 29)
        Me.GetTextBoxSeries().Name = StringDecoder.GetString(-943657426)
        Me.GetTextBoxSeries().Size = New System.Drawing.Size(222, 20)
        Me.GetTextBoxSeries().TabIndex = 6
        Me.GetTextBoxSeries().Tag = String.Empty
        Me.GetTextBoxDate().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetTextBoxDate().Location = New System.Drawing.Point(169, 3)
        Me.GetTextBoxDate().Name = StringDecoder.GetString(-943657424)
        Me.GetTextBoxDate().Size = New System.Drawing.Size(222, 20)
        Me.GetTextBoxDate().TabIndex = 5
        Me.GetTextBoxDate().Tag = String.Empty
        '
        'lbMoneda
        '
        Me.GetLabelDate().Location = New System.Drawing.Point(3, 57)
        Me.GetLabelDate().Name = "lbMoneda"
        Me.GetLabelDate().Size = New System.Drawing.Size(160, 15)
        Me.GetLabelDate().TabIndex = 23
        Me.GetLabelDate().Text = "Moneda:"
        Me.GetLabelDate().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbTipoCambio
        '
        Me.GetLabelExchangeRate().Location = New System.Drawing.Point(3, 31)
        Me.GetLabelExchangeRate().Name = "lbTipoCambio"
        Me.GetLabelExchangeRate().Size = New System.Drawing.Size(160, 15)
        Me.GetLabelExchangeRate().TabIndex = 24
        Me.GetLabelExchangeRate().Text = "Tipo Cambio:"
        Me.GetLabelExchangeRate().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbMON
        '
        Me.GetLabelStatus().Location = New System.Drawing.Point(3, 5)
        Me.GetLabelStatus().Name = "lbMON"
        Me.GetLabelStatus().Size = New System.Drawing.Size(160, 15)
        Me.GetLabelStatus().TabIndex = 25
        Me.GetLabelStatus().Text = "TC Oficial:"
        Me.GetLabelStatus().TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.GetPanelPayment().BackColor = System.Drawing.SystemColors.Window
        Me.GetPanelPayment().Controls.Add(Me.GetLabelCurrency())
        Me.GetPanelPayment().Controls.Add(Me.GetLabelTotal())
        Me.GetPanelPayment().Controls.Add(Me.GetCurrencyDisplayControl())
        Me.GetPanelPayment().Controls.Add(Me.GetTextBoxComments())
        Me.GetPanelPayment().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanelPayment().Location = New System.Drawing.Point(0, 0)
        Me.GetPanelPayment().Name = StringDecoder.GetString(-943632484)
        Me.GetPanelPayment().Size = New System.Drawing.Size(779, 80)
        Me.GetPanelPayment().TabIndex = 0
        Me.GetLabelCurrency().Location = New System.Drawing.Point(82, 62)
        Me.GetLabelCurrency().Name = StringDecoder.GetString(-943675610)
        Me.GetLabelCurrency().Size = New System.Drawing.Size(81, 13)
        Me.GetLabelCurrency().TabIndex = 22
        Me.GetLabelCurrency().Text = StringDecoder.GetString(-943705282)
        Me.GetLabelCurrency().TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.GetLabelTotal().Location = New System.Drawing.Point(3, 9)
        Me.GetLabelTotal().Name = StringDecoder.GetString(-943665485)
        Me.GetLabelTotal().Size = New System.Drawing.Size(160, 15)
        Me.GetLabelTotal().TabIndex = 0
        Me.GetLabelTotal().Text = StringDecoder.GetString(-943681084)
        Me.GetLabelTotal().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ocxMoneda
        '
        Me.GetCurrencyDisplayControl().AutoSize = True
        Me.GetCurrencyDisplayControl().BackColor = System.Drawing.SystemColors.Window
        Me.GetCurrencyDisplayControl().Location = New System.Drawing.Point(169, 59)
        Me.GetCurrencyDisplayControl().Name = "ocxMoneda"
        Me.GetCurrencyDisplayControl().Size = New System.Drawing.Size(326, 20)
        Me.GetCurrencyDisplayControl().TabIndex = 2
        '
        'lbDL
        '
        Me.GetTextBoxComments().AcceptsReturn = True
        Me.GetTextBoxComments().Location = New System.Drawing.Point(169, 6)
        Me.GetTextBoxComments().Multiline = True
        Me.GetTextBoxComments().Name = "lbDL"
        Me.GetTextBoxComments().ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GetTextBoxComments().Size = New System.Drawing.Size(482, 47)
        Me.GetTextBoxComments().TabIndex = 1
        Me.GetTextBoxComments().Tag = "TextoEnter"
        '
        'txtDL
        '
        Me.GetTextBoxTotal().Location = New System.Drawing.Point(169, 55)
        Me.GetTextBoxTotal().Name = "txtDL"
        Me.GetTextBoxTotal().Size = New System.Drawing.Size(482, 20)
        Me.GetTextBoxTotal().TabIndex = 4
        Me.GetTextBoxTotal().Tag = "TextoEnter"
        '
        'lbDV
        '
        Me.GetLabelTax().Location = New System.Drawing.Point(3, 58)
        Me.GetLabelTax().Name = "lbDV"
        Me.GetLabelTax().Size = New System.Drawing.Size(160, 15)
        Me.GetLabelTax().TabIndex = 0
        Me.GetLabelTax().Text = "Leyenda:"
        Me.GetLabelTax().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbListaPrecios
        '
        Me.GetCheckBoxAutoNumber().AutoSize = True
        Me.GetCheckBoxAutoNumber().Location = New System.Drawing.Point(375, 5)
        Me.GetCheckBoxAutoNumber().Name = "cbListaPrecios"
        Me.GetCheckBoxAutoNumber().Size = New System.Drawing.Size(117, 17)
        Me.GetCheckBoxAutoNumber().TabIndex = 1
        Me.GetCheckBoxAutoNumber().TabStop = False
        Me.GetCheckBoxAutoNumber().Tag = "NoAutomatico"
        Me.GetCheckBoxAutoNumber().Text = "Aplicar precio menor"
        Me.GetCheckBoxAutoNumber().UseVisualStyleBackColor = True
        '
        'lbPrecios
        '
        Me.GetLabelDiscount().AutoSize = True
        Me.GetLabelDiscount().Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabelDiscount().Location = New System.Drawing.Point(576, 5)
        Me.GetLabelDiscount().Name = "lbPrecios"
        Me.GetLabelDiscount().Size = New System.Drawing.Size(75, 13)
        Me.GetLabelDiscount().TabIndex = 0
        Me.GetLabelDiscount().Tag = "PrecioAutomatico"
        Me.GetLabelDiscount().Text = "Fecha Limite:"
        Me.GetLabelDiscount().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbTitulo
        '
        Me.GetLabelSubtotal().Location = New System.Drawing.Point(453, 5)
        Me.GetLabelSubtotal().Name = "lbTitulo"
        Me.GetLabelSubtotal().Size = New System.Drawing.Size(117, 13)
        Me.GetLabelSubtotal().TabIndex = 0
        Me.GetLabelSubtotal().Text = "Precios _L1,L2,L3..."
        Me.GetLabelSubtotal().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnDetalles
        '
        Me.GetPanelLines().Controls.Add(Me.GetCaptureRecord())
        Me.GetPanelLines().Controls.Add(Me.GetPanelSeries())
        Me.GetPanelLines().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPanelLines().Location = New System.Drawing.Point(10, 421)
        Me.GetPanelLines().Name = "pnDetalles"
        Me.GetPanelLines().Size = New System.Drawing.Size(779, 0)
        Me.GetPanelLines().TabIndex = 4
        '
        'ocxDetallesCaptura
        '
        Me.GetCaptureRecord().BackColor = System.Drawing.SystemColors.Control
        Me.GetCaptureRecord().Bloqueado = False
        Me.GetCaptureRecord().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetCaptureRecord().ColorFondo = System.Drawing.Color.Empty
        Me.GetCaptureRecord().ColorTitulo = System.Drawing.Color.Empty
        Me.GetCaptureRecord().ColumnaSeleccionada = 0
        Me.GetCaptureRecord().Dibujar = False
        Me.GetCaptureRecord().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetCaptureRecord().LineaSeleccionada = 0
        Me.GetCaptureRecord().Location = New System.Drawing.Point(0, 0)
        Me.GetCaptureRecord().Margin = New System.Windows.Forms.Padding(0)
        Me.GetCaptureRecord().Name = "ocxDetallesCaptura"
        Me.GetCaptureRecord().NombreColumnaSeleccionada = String.Empty
        Me.GetCaptureRecord().Size = New System.Drawing.Size(729, 0)
        Me.GetCaptureRecord().TabIndex = 0
        '
        'pnDetallesDerecha
        '
        Me.GetPanelSeries().AutoSize = True
        Me.GetPanelSeries().Dock = System.Windows.Forms.DockStyle.Right
        Me.GetPanelSeries().Location = New System.Drawing.Point(729, 0)
        Me.GetPanelSeries().MinimumSize = New System.Drawing.Size(50, 0)
        Me.GetPanelSeries().Name = "pnDetallesDerecha"
        Me.GetPanelSeries().Size = New System.Drawing.Size(50, 0)
        Me.GetPanelSeries().TabIndex = 1
        '
        'pnDetallesIzquierda
        '
        Me.GetPanelCapture().BackColor = System.Drawing.SystemColors.Window
        Me.GetPanelCapture().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetPanelCapture().Controls.Add(Me.GetPanelLines())
        Me.GetPanelCapture().Controls.Add(Me.GetPanelDocument())
        Me.GetPanelCapture().Controls.Add(Me.GetPanelPeriod())
        Me.GetPanelCapture().Controls.Add(Me.GetPanelSummary())
        Me.GetPanelCapture().Location = New System.Drawing.Point(0, 104)
        Me.GetPanelCapture().Name = StringDecoder.GetString(-943684543)
        Me.GetPanelCapture().Padding = New System.Windows.Forms.Padding(10)
        Me.GetPanelCapture().Size = New System.Drawing.Size(801, 430)
        Me.GetPanelCapture().TabIndex = 7
        Me.GetPanelCapture().Visible = False
        '
        'pnDatosEnvio
        '
        Me.GetPanelPeriod().AutoSize = True
        Me.GetPanelPeriod().Controls.Add(Me.GetPanelOptions())
        Me.GetPanelPeriod().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanelPeriod().Location = New System.Drawing.Point(10, 117)
        Me.GetPanelPeriod().Name = "pnDatosEnvio"
        Me.GetPanelPeriod().Size = New System.Drawing.Size(779, 78)
        Me.GetPanelPeriod().TabIndex = 1
        '
        'pnDatosEnvioNormal
        '
        Me.GetPanelOptions().AutoSize = True
        Me.GetPanelOptions().BackColor = System.Drawing.SystemColors.Window
        Me.GetPanelOptions().Controls.Add(Me.GetTaxCatalog())
        Me.GetPanelOptions().Controls.Add(Me.GetReferenceLabel())
        Me.GetPanelOptions().Controls.Add(Me.GetCheckBoxAutoNumber())
        Me.GetPanelOptions().Controls.Add(Me.GetDocumentTextBox())
        Me.GetPanelOptions().Controls.Add(Me.GetTextBoxTotal())
        Me.GetPanelOptions().Controls.Add(Me.GetLabelDetails())
        Me.GetPanelOptions().Controls.Add(Me.GetLabelSubtotal())
        Me.GetPanelOptions().Controls.Add(Me.GetLabelDiscount())
        Me.GetPanelOptions().Controls.Add(Me.GetLabelTax())
        Me.GetPanelOptions().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPanelOptions().Location = New System.Drawing.Point(0, 0)
        Me.GetPanelOptions().Name = "pnDatosEnvioNormal"
        Me.GetPanelOptions().Size = New System.Drawing.Size(779, 78)
        Me.GetPanelOptions().TabIndex = 0
        '
        'ocxCatalogoEnvio
        '
        Me.GetTaxCatalog().CodigoFiscal = String.Empty
        Me.GetTaxCatalog().Location = New System.Drawing.Point(169, 29)
        Me.GetTaxCatalog().Name = "ocxCatalogoEnvio"
        Me.GetTaxCatalog().Size = New System.Drawing.Size(77, 20)
        Me.GetTaxCatalog().TabIndex = 3
        '
        'lbCE
        '
        Me.GetReferenceLabel().Location = New System.Drawing.Point(3, 32)
        Me.GetReferenceLabel().Name = "lbCE"
        Me.GetReferenceLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetReferenceLabel().TabIndex = 11
        Me.GetReferenceLabel().Text = "Enviar Por:"
        Me.GetReferenceLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chMostrarDetalles
        '
        Me.GetDocumentTextBox().Location = New System.Drawing.Point(169, 3)
        Me.GetDocumentTextBox().Name = "chMostrarDetalles"
        Me.GetDocumentTextBox().Size = New System.Drawing.Size(200, 20)
        Me.GetDocumentTextBox().TabIndex = 0
        Me.GetDocumentTextBox().Tag = "TextoEnter"
        '
        'lbND
        '
        Me.GetLabelDetails().Location = New System.Drawing.Point(3, 6)
        Me.GetLabelDetails().Name = "lbND"
        Me.GetLabelDetails().Size = New System.Drawing.Size(160, 15)
        Me.GetLabelDetails().TabIndex = 0
        Me.GetLabelDetails().Text = "Mostrar detalles:"
        Me.GetLabelDetails().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'bpImprimir
        '
        Me.GetToolStripPrint().AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.GetToolStripPrint().GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.GetToolStripPrint().Location = New System.Drawing.Point(0, 13)
        Me.GetToolStripPrint().Name = "bpImprimir"
        Me.GetToolStripPrint().ShowItemToolTips = False
        Me.GetToolStripPrint().Size = New System.Drawing.Size(859, 25)
        Me.GetToolStripPrint().TabIndex = 22
        '
        'pnMensajes
        '
        Me.GetDetailPanel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetDetailPanel().Controls.Add(Me.GetPaymentPanel())
        Me.GetDetailPanel().Location = New System.Drawing.Point(242, 161)
        Me.GetDetailPanel().Name = StringDecoder.GetString(-943684803)
        Me.GetDetailPanel().Size = New System.Drawing.Size(374, 202)
        Me.GetDetailPanel().TabIndex = 23
        Me.GetDetailPanel().Visible = False
        '
        'wbMensaje
        '
        Me.GetPaymentPanel().BackColor = System.Drawing.Color.White
        Me.GetPaymentPanel().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPaymentPanel().Location = New System.Drawing.Point(0, 0)
        Me.GetPaymentPanel().Name = "wbMensaje"
        Me.GetPaymentPanel().Size = New System.Drawing.Size(372, 200)
        Me.GetPaymentPanel().TabIndex = 0
        Me.GetPaymentPanel().Visible = False
        '
        'frm_vnPresupuesto
        '
        Me.ClientSize = New System.Drawing.Size(859, 525)
        Me.Controls.Add(Me.GetPanelHeader())
        Me.Controls.Add(Me.GetToolStripPrint())
        Me.Controls.Add(Me.GetPanelCapture())
        Me.Controls.Add(Me.GetDetailPanel())
        Me.DoubleBuffered = True
        Me.Name = "frm_vnPresupuesto"
        Me.Controls.SetChildIndex(Me.GetDetailPanel(), 0)
        Me.Controls.SetChildIndex(Me.GetPanelCapture(), 0)
        Me.Controls.SetChildIndex(Me.GetToolStripPrint(), 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.GetPanelHeader(), 0)
        Me.GetPanelHeader().ResumeLayout(False)
        Me.GetPanelHeader().PerformLayout()
        Me.GetPanelDetail().ResumeLayout(False)
        Me.GetPanelGrid().ResumeLayout(False)
        Me.GetPanelGrid().PerformLayout()
        Me.GetPanelSummary().ResumeLayout(False)
        Me.GetPanelSummary().PerformLayout()
        Me.GetPanelFooter().ResumeLayout(False)
        Me.GetPanelNotes().ResumeLayout(False)
        Me.GetPanelNotes().PerformLayout()
        Me.GetPanelClient().ResumeLayout(False)
        Me.GetPanelPaymentMethod().ResumeLayout(False)
        Me.GetPanelDocument().ResumeLayout(False)
        Me.GetPanelDocument().PerformLayout()
        Me.GetPanelExtra().ResumeLayout(False)
        Me.GetPanelExtra().PerformLayout()
        Me.GetPanelStatus().ResumeLayout(False)
        Me.GetPanelStatus().PerformLayout()
        Me.GetPanelPayment().ResumeLayout(False)
        Me.GetPanelPayment().PerformLayout()
        Me.GetPanelLines().ResumeLayout(False)
        Me.GetPanelLines().PerformLayout()
        Me.GetPanelCapture().ResumeLayout(False)
        Me.GetPanelCapture().PerformLayout()
        Me.GetPanelPeriod().ResumeLayout(False)
        Me.GetPanelPeriod().PerformLayout()
        Me.GetPanelOptions().ResumeLayout(False)
        Me.GetPanelOptions().PerformLayout()
        Me.GetDetailPanel().ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
