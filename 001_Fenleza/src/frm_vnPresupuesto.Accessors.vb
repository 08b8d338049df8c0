' Control fields of frm_vnPresupuesto that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_vnPresupuesto
    Friend WithEvents CaptureRecord As objCaptura.Captura
    Friend Function GetCaptureRecord() As objCaptura.Captura
        Return CaptureRecord
    End Function
    Friend Sub SetCaptureRecord(ByVal value As objCaptura.Captura)
        CaptureRecord = value
    End Sub
    Friend WithEvents CheckBoxAutoNumber As System.Windows.Forms.CheckBox
    Friend Function GetCheckBoxAutoNumber() As System.Windows.Forms.CheckBox
        Return CheckBoxAutoNumber
    End Function
    Friend Sub SetCheckBoxAutoNumber(ByVal value As System.Windows.Forms.CheckBox)
        CheckBoxAutoNumber = value
    End Sub
    Friend Function GetClientCodeControl() As DrataLor.ocxCodigoCliente
        Return _clientCodeControl
    End Function
    Friend Sub SetClientCodeControl(ByVal value As DrataLor.ocxCodigoCliente)
        _clientCodeControl = value
    End Sub
    Friend Function GetClientControl() As DrataLor.ocxCodigoCliente
        Return _clientCodeControl
    End Function
    Friend Function GetClientTypeControl() As DrataLor.ocxFormaPago
        Return _paymentMethodControl
    End Function
    Friend Function GetCurrencyDisplayControl() As DrataLor.ocxMostrarMoneda
        Return _currencyDisplayControl
    End Function
    Friend Sub SetCurrencyDisplayControl(ByVal value As DrataLor.ocxMostrarMoneda)
        _currencyDisplayControl = value
    End Sub
    Friend Function GetDetailPanel() As System.Windows.Forms.Panel
        Return _detailPanel
    End Function
    Friend Sub SetDetailPanel(ByVal value As System.Windows.Forms.Panel)
        _detailPanel = value
    End Sub
    Friend Function GetDocumentFolioControl() As DrataLor.ocxFolioDocumento
        Return _documentFolioControl
    End Function
    Friend Sub SetDocumentFolioControl(ByVal value As DrataLor.ocxFolioDocumento)
        _documentFolioControl = value
    End Sub
    Friend Function GetDocumentTextBox() As TextBox
        Return _documentTextBox
    End Function
    Friend Sub SetDocumentTextBox(ByVal value As TextBox)
        _documentTextBox = value
    End Sub
    Friend Function GetFolioTextBox() As System.Windows.Forms.TextBox
        Return TextBoxSearch
    End Function
    Friend Function GetHistoryInfo() As ButtonListPanel
        Return _itemsHost
    End Function
    Friend Sub SetItemsHost(ByVal value As ButtonListPanel)
        _itemsHost = value
    End Sub
    Friend Function GetLabelAccount() As System.Windows.Forms.Label
        Return LabelExchangeRate
    End Function
    Friend WithEvents LabelAmount As System.Windows.Forms.Label
    Friend Function GetLabelAmount() As System.Windows.Forms.Label
        Return LabelAmount
    End Function
    Friend Sub SetLabelAmount(ByVal value As System.Windows.Forms.Label)
        LabelAmount = value
    End Sub
    Friend WithEvents LabelClientCode As System.Windows.Forms.Label
    Friend Function GetLabelClientCode() As System.Windows.Forms.Label
        Return LabelClientCode
    End Function
    Friend Sub SetLabelClientCode(ByVal value As System.Windows.Forms.Label)
        LabelClientCode = value
    End Sub
    Friend WithEvents LabelCurrency As System.Windows.Forms.Label
    Friend Function GetLabelCurrency() As System.Windows.Forms.Label
        Return LabelCurrency
    End Function
    Friend Sub SetLabelCurrency(ByVal value As System.Windows.Forms.Label)
        LabelCurrency = value
    End Sub
    Friend WithEvents LabelDate As System.Windows.Forms.Label
    Friend Function GetLabelDate() As System.Windows.Forms.Label
        Return LabelDate
    End Function
    Friend Sub SetLabelDate(ByVal value As System.Windows.Forms.Label)
        LabelDate = value
    End Sub
    Friend Function GetLabelDetails() As System.Windows.Forms.Label
        Return SecondaryLabel
    End Function
    Friend WithEvents LabelDiscount As System.Windows.Forms.Label
    Friend Function GetLabelDiscount() As System.Windows.Forms.Label
        Return LabelDiscount
    End Function
    Friend Sub SetLabelDiscount(ByVal value As System.Windows.Forms.Label)
        LabelDiscount = value
    End Sub
    Friend WithEvents LabelExchangeRate As System.Windows.Forms.Label
    Friend Function GetLabelExchangeRate() As System.Windows.Forms.Label
        Return LabelExchangeRate
    End Function
    Friend Sub SetLabelExchangeRate(ByVal value As System.Windows.Forms.Label)
        LabelExchangeRate = value
    End Sub
    Friend Function GetLabelExtra() As System.Windows.Forms.Label
        Return LabelSearch
    End Function
    Friend WithEvents LabelHeader As System.Windows.Forms.Label
    Friend Function GetLabelHeader() As System.Windows.Forms.Label
        Return LabelHeader
    End Function
    Friend Sub SetLabelHeader(ByVal value As System.Windows.Forms.Label)
        LabelHeader = value
    End Sub
    Friend WithEvents LabelNumber As System.Windows.Forms.Label
    Friend Sub SetLabelNumber(ByVal value As System.Windows.Forms.Label)
        LabelNumber = value
    End Sub
    Friend WithEvents LabelPaymentMethod As System.Windows.Forms.Label
    Friend Function GetLabelPaymentMethod() As System.Windows.Forms.Label
        Return LabelPaymentMethod
    End Function
    Friend Sub SetLabelPaymentMethod(ByVal value As System.Windows.Forms.Label)
        LabelPaymentMethod = value
    End Sub
    Friend WithEvents LabelSearch As System.Windows.Forms.Label
    Friend Sub SetLabelSearch(ByVal value As System.Windows.Forms.Label)
        LabelSearch = value
    End Sub
    Friend Function GetLabelStatus() As System.Windows.Forms.Label
        Return LabelNumber
    End Function
    Friend WithEvents LabelSubtotal As System.Windows.Forms.Label
    Friend Function GetLabelSubtotal() As System.Windows.Forms.Label
        Return LabelSubtotal
    End Function
    Friend Sub SetLabelSubtotal(ByVal value As System.Windows.Forms.Label)
        LabelSubtotal = value
    End Sub
    Friend WithEvents LabelTax As System.Windows.Forms.Label
    Friend Function GetLabelTax() As System.Windows.Forms.Label
        Return LabelTax
    End Function
    Friend Sub SetLabelTax(ByVal value As System.Windows.Forms.Label)
        LabelTax = value
    End Sub
    Friend WithEvents LabelTotal As System.Windows.Forms.Label
    Friend Function GetLabelTotal() As System.Windows.Forms.Label
        Return LabelTotal
    End Function
    Friend Sub SetLabelTotal(ByVal value As System.Windows.Forms.Label)
        LabelTotal = value
    End Sub
    Friend Function GetObservationsBox() As System.Windows.Forms.TextBox
        Return TextBoxNotes
    End Function
    Friend WithEvents PanelActions As System.Windows.Forms.Panel
    Friend Function GetPanelActions() As System.Windows.Forms.Panel
        Return PanelActions
    End Function
    Friend Sub SetPanelActions(ByVal value As System.Windows.Forms.Panel)
        PanelActions = value
    End Sub
    Friend WithEvents PanelCapture As System.Windows.Forms.Panel
    Friend Function GetPanelCapture() As System.Windows.Forms.Panel
        Return PanelCapture
    End Function
    Friend Sub SetPanelCapture(ByVal value As System.Windows.Forms.Panel)
        PanelCapture = value
    End Sub
    Friend WithEvents PanelClient As System.Windows.Forms.Panel
    Friend Function GetPanelClient() As System.Windows.Forms.Panel
        Return PanelClient
    End Function
    Friend Sub SetPanelClient(ByVal value As System.Windows.Forms.Panel)
        PanelClient = value
    End Sub
    Friend WithEvents PanelDetail As System.Windows.Forms.Panel
    Friend Function GetPanelDetail() As System.Windows.Forms.Panel
        Return PanelDetail
    End Function
    Friend Sub SetPanelDetail(ByVal value As System.Windows.Forms.Panel)
        PanelDetail = value
    End Sub
    Friend WithEvents PanelDocument As System.Windows.Forms.Panel
    Friend Function GetPanelDocument() As System.Windows.Forms.Panel
        Return PanelDocument
    End Function
    Friend Sub SetPanelDocument(ByVal value As System.Windows.Forms.Panel)
        PanelDocument = value
    End Sub
    Friend Function GetPanelExtra() As System.Windows.Forms.Panel
        Return PanelSearch
    End Function
    Friend WithEvents PanelFilter As System.Windows.Forms.Panel
    Friend Sub SetPanelFilter(ByVal value As System.Windows.Forms.Panel)
        PanelFilter = value
    End Sub
    Friend WithEvents PanelFooter As System.Windows.Forms.Panel
    Friend Function GetPanelFooter() As System.Windows.Forms.Panel
        Return PanelFooter
    End Function
    Friend Sub SetPanelFooter(ByVal value As System.Windows.Forms.Panel)
        PanelFooter = value
    End Sub
    Friend WithEvents PanelGrid As System.Windows.Forms.Panel
    Friend Function GetPanelGrid() As System.Windows.Forms.Panel
        Return PanelGrid
    End Function
    Friend Sub SetPanelGrid(ByVal value As System.Windows.Forms.Panel)
        PanelGrid = value
    End Sub
    Friend WithEvents PanelHeader As System.Windows.Forms.Panel
    Friend Function GetPanelHeader() As System.Windows.Forms.Panel
        Return PanelHeader
    End Function
    Friend Sub SetPanelHeader(ByVal value As System.Windows.Forms.Panel)
        PanelHeader = value
    End Sub
    Friend WithEvents PanelLines As System.Windows.Forms.Panel
    Friend Function GetPanelLines() As System.Windows.Forms.Panel
        Return PanelLines
    End Function
    Friend Sub SetPanelLines(ByVal value As System.Windows.Forms.Panel)
        PanelLines = value
    End Sub
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend Sub SetPanelMain(ByVal value As System.Windows.Forms.Panel)
        PanelMain = value
    End Sub
    Friend WithEvents PanelNotes As System.Windows.Forms.Panel
    Friend Function GetPanelNotes() As System.Windows.Forms.Panel
        Return PanelNotes
    End Function
    Friend Sub SetPanelNotes(ByVal value As System.Windows.Forms.Panel)
        PanelNotes = value
    End Sub
    Friend WithEvents PanelOptions As System.Windows.Forms.Panel
    Friend Function GetPanelOptions() As System.Windows.Forms.Panel
        Return PanelOptions
    End Function
    Friend Sub SetPanelOptions(ByVal value As System.Windows.Forms.Panel)
        PanelOptions = value
    End Sub
    Friend WithEvents PanelPayment As System.Windows.Forms.Panel
    Friend Function GetPanelPayment() As System.Windows.Forms.Panel
        Return PanelPayment
    End Function
    Friend Sub SetPanelPayment(ByVal value As System.Windows.Forms.Panel)
        PanelPayment = value
    End Sub
    Friend Function GetPanelPaymentMethod() As System.Windows.Forms.Panel
        Return PanelFilter
    End Function
    Friend WithEvents PanelPeriod As System.Windows.Forms.Panel
    Friend Function GetPanelPeriod() As System.Windows.Forms.Panel
        Return PanelPeriod
    End Function
    Friend Sub SetPanelPeriod(ByVal value As System.Windows.Forms.Panel)
        PanelPeriod = value
    End Sub
    Friend WithEvents PanelSearch As System.Windows.Forms.Panel
    Friend Sub SetPanelSearch(ByVal value As System.Windows.Forms.Panel)
        PanelSearch = value
    End Sub
    Friend WithEvents PanelSeries As System.Windows.Forms.Panel
    Friend Function GetPanelSeries() As System.Windows.Forms.Panel
        Return PanelSeries
    End Function
    Friend Sub SetPanelSeries(ByVal value As System.Windows.Forms.Panel)
        PanelSeries = value
    End Sub
    Friend WithEvents PanelStatus As System.Windows.Forms.Panel
    Friend Function GetPanelStatus() As System.Windows.Forms.Panel
        Return PanelStatus
    End Function
    Friend Sub SetPanelStatus(ByVal value As System.Windows.Forms.Panel)
        PanelStatus = value
    End Sub
    Friend Function GetPanelSummary() As System.Windows.Forms.Panel
        Return PanelMain
    End Function
    Friend Function GetPaymentFormControl() As DrataLor.ocxFormaPago
        Return _paymentMethodControl
    End Function
    Friend Function GetPaymentMethodControl() As DrataLor.ocxFormaPago
        Return _paymentMethodControl
    End Function
    Friend Sub SetPaymentMethodControl(ByVal value As DrataLor.ocxFormaPago)
        _paymentMethodControl = value
    End Sub
    Friend Function GetPaymentPanel() As PaymentSummaryControl
        Return _catalogSearch
    End Function
    Friend Sub SetPaymentPanel(ByVal value As PaymentSummaryControl)
        _catalogSearch = value
    End Sub
    Friend Function GetPaymentTermsControl() As DrataLor.ocxFormaPago
        Return _paymentMethodControl
    End Function
    Friend Function GetPersonalControl() As DrataLor.ocxPersonal
        Return _personalControl
    End Function
    Friend Sub SetPersonalControl(ByVal value As DrataLor.ocxPersonal)
        _personalControl = value
    End Sub
    Friend Function GetPrintFormatControl() As System.Windows.Forms.TextBox
        Return TextBoxSearch
    End Function
    Friend WithEvents ReferenceLabel As System.Windows.Forms.Label
    Friend Function GetReferenceLabel() As System.Windows.Forms.Label
        Return ReferenceLabel
    End Function
    Friend Sub SetReferenceLabel(ByVal value As System.Windows.Forms.Label)
        ReferenceLabel = value
    End Sub
    Friend WithEvents SecondaryLabel As System.Windows.Forms.Label
    Friend Sub SetSecondaryLabel(ByVal value As System.Windows.Forms.Label)
        SecondaryLabel = value
    End Sub
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend Function GetStatusLabel() As System.Windows.Forms.Label
        Return StatusLabel
    End Function
    Friend Sub SetStatusLabel(ByVal value As System.Windows.Forms.Label)
        StatusLabel = value
    End Sub
    Friend WithEvents SummaryView As DateDisplay
    Friend Function GetSummaryView() As DateDisplay
        Return SummaryView
    End Function
    Friend Sub SetSummaryView(ByVal value As DateDisplay)
        SummaryView = value
    End Sub
    Friend Function GetTaxCatalog() As DrataLor.ocxCatalogoFiscal
        Return _fiscalCatalogControl
    End Function
    Friend Sub SetTaxCatalog(ByVal value As DrataLor.ocxCatalogoFiscal)
        _fiscalCatalogControl = value
    End Sub
    Friend Function GetTextBoxCategory() As System.Windows.Forms.TextBox
        Return TextBoxSearch
    End Function
    Friend Function GetTextBoxClassification() As System.Windows.Forms.TextBox
        Return TextBoxReference
    End Function
    Friend Function GetTextBoxComments() As System.Windows.Forms.TextBox
        Return TextBoxNotes
    End Function
    Friend Function GetTextBoxCurrency() As System.Windows.Forms.TextBox
        Return TextBoxReference
    End Function
    Friend WithEvents TextBoxDate As System.Windows.Forms.TextBox
    Friend Function GetTextBoxDate() As System.Windows.Forms.TextBox
        Return TextBoxDate
    End Function
    Friend Sub SetTextBoxDate(ByVal value As System.Windows.Forms.TextBox)
        TextBoxDate = value
    End Sub
    Friend Function GetTextBoxExtra() As System.Windows.Forms.TextBox
        Return TextBoxSearch
    End Function
    Friend Function GetTextBoxGeneralTotal() As System.Windows.Forms.TextBox
        Return TextBoxReference
    End Function
    Friend WithEvents TextBoxNotes As System.Windows.Forms.TextBox
    Friend Function GetTextBoxNotes() As System.Windows.Forms.TextBox
        Return TextBoxNotes
    End Function
    Friend Sub SetTextBoxNotes(ByVal value As System.Windows.Forms.TextBox)
        TextBoxNotes = value
    End Sub
    Friend Function GetTextBoxOrder() As System.Windows.Forms.TextBox
        Return TextBoxReference
    End Function
    Friend WithEvents TextBoxReference As System.Windows.Forms.TextBox
    Friend Function GetTextBoxReference() As System.Windows.Forms.TextBox
        Return TextBoxReference
    End Function
    Friend Sub SetTextBoxReference(ByVal value As System.Windows.Forms.TextBox)
        TextBoxReference = value
    End Sub
    Friend WithEvents TextBoxSearch As System.Windows.Forms.TextBox
    Friend Sub SetTextBoxSearch(ByVal value As System.Windows.Forms.TextBox)
        TextBoxSearch = value
    End Sub
    Friend Function GetTextBoxSeller() As System.Windows.Forms.TextBox
        Return TextBoxSearch
    End Function
    Friend WithEvents TextBoxSeries As System.Windows.Forms.TextBox
    Friend Function GetTextBoxSeries() As System.Windows.Forms.TextBox
        Return TextBoxSeries
    End Function
    Friend Sub SetTextBoxSeries(ByVal value As System.Windows.Forms.TextBox)
        TextBoxSeries = value
    End Sub
    Friend WithEvents TextBoxTotal As System.Windows.Forms.TextBox
    Friend Function GetTextBoxTotal() As System.Windows.Forms.TextBox
        Return TextBoxTotal
    End Function
    Friend Sub SetTextBoxTotal(ByVal value As System.Windows.Forms.TextBox)
        TextBoxTotal = value
    End Sub
    Friend WithEvents ToolStripActions As System.Windows.Forms.ToolStrip
    Friend Function GetToolStripActions() As System.Windows.Forms.ToolStrip
        Return ToolStripActions
    End Function
    Friend Sub SetToolStripActions(ByVal value As System.Windows.Forms.ToolStrip)
        ToolStripActions = value
    End Sub
    Friend Function GetToolStripPrint() As System.Windows.Forms.ToolStrip
        Return ToolStripActions
    End Function
    Friend Function GetToolbar() As System.Windows.Forms.ToolStrip
        Return ToolStripActions
    End Function
    Friend Function GetToolbarButtons() As System.Windows.Forms.ToolStrip
        Return ToolStripActions
    End Function
End Class
