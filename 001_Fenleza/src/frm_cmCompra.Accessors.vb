' Control fields of frm_cmCompra that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_cmCompra
    ' The panel that holds the tab panels, which frmDatos.Cargar adds to the main panel
    ' (frm_crContacto looks the same role up in its main panel).
    Friend ReadOnly Property accLista() As System.Windows.Forms.Panel
        Get
            Return _panelContenidoFicha
        End Get
    End Property
    Friend Function GetAcceptButton() As System.Windows.Forms.Button
        Return _acceptButton
    End Function
    Friend Property AmountBox() As System.Windows.Forms.TextBox
        Get
            Return _amountBox
        End Get
        Set(ByVal value As System.Windows.Forms.TextBox)
            _amountBox = value
        End Set
    End Property
    Friend Function GetAmountBox() As System.Windows.Forms.TextBox
        Return _amountBox
    End Function
    Friend Property AmountLabel2() As System.Windows.Forms.Label
        Get
            Return _amountLabel2
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            _amountLabel2 = value
        End Set
    End Property
    Friend Function GetCaptureControl() As objCaptura.Captura
        Return captureControl
    End Function
    Friend Function GetCapturePanel() As System.Windows.Forms.Panel
        Return SummaryPanel
    End Function
    Friend Property CodeLabel() As System.Windows.Forms.Label
        Get
            Return _codeLabel
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            _codeLabel = value
        End Set
    End Property
    Friend Property CodePanel() As System.Windows.Forms.Panel
        Get
            Return _codePanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _codePanel = value
        End Set
    End Property
    Friend WithEvents ConceptPanel As System.Windows.Forms.Panel
    Friend Function GetCurrencyControl() As DrataLor.ocxMostrarMoneda
        Return currencyControl
    End Function
    Friend WithEvents CustomerCodeControl As DrataLor.ocxCodigoCliente
    Friend Function GetCustomerCodeControl() As DrataLor.ocxCodigoCliente
        Return CustomerCodeControl
    End Function
    Friend Function GetDataLookup() As ContentHost
        Return dataLookup
    End Function
    Friend Function GetDateLabel() As System.Windows.Forms.Label
        Return dateLabel
    End Function
    Friend Function GetDetailPanel() As System.Windows.Forms.Panel
        Return detailPanel
    End Function
    Friend WithEvents DocumentConceptControl As DrataLor.ocxConceptoDocumento
    Friend Function GetDocumentConceptControl() As DrataLor.ocxConceptoDocumento
        Return DocumentConceptControl
    End Function
    Friend WithEvents DocumentFolioControl As DrataLor.ocxFolioDocumento
    Friend Function GetDocumentFolioControl() As DrataLor.ocxFolioDocumento
        Return DocumentFolioControl
    End Function
    Friend Function GetEditButton() As System.Windows.Forms.Button
        Return editButton
    End Function
    Friend WithEvents FolioLabel As System.Windows.Forms.Label
    Friend Property FooterPanel2() As System.Windows.Forms.Panel
        Get
            Return _footerPanel2
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _footerPanel2 = value
        End Set
    End Property
    Friend Function GetFooterPanel2() As System.Windows.Forms.Panel
        Return _footerPanel2
    End Function
    Friend WithEvents LineCaptureControl As objCaptura.Captura
    Friend Function GetLineCaptureControl() As objCaptura.Captura
        Return LineCaptureControl
    End Function
    Friend WithEvents LineLabel As System.Windows.Forms.Label
    Friend Function GetLineLabel() As System.Windows.Forms.Label
        Return LineLabel
    End Function
    Friend Function GetLinePanel() As System.Windows.Forms.Panel
        Return linePanel
    End Function
    Friend Property LinesPanel() As System.Windows.Forms.Panel
        Get
            Return _linesPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _linesPanel = value
        End Set
    End Property
    Friend Property MainToolStrip() As System.Windows.Forms.ToolStrip
        Get
            Return toolBar
        End Get
        Set(ByVal value As System.Windows.Forms.ToolStrip)
            toolBar = value
        End Set
    End Property
    Friend Function GetNewButton() As System.Windows.Forms.Button
        Return newButton
    End Function
    Friend WithEvents NoteBox As System.Windows.Forms.TextBox
    Friend Function GetNoteBox() As System.Windows.Forms.TextBox
        Return NoteBox
    End Function
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend Function GetObservationsTextBox() As System.Windows.Forms.TextBox
        Return CodeBox
    End Function
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Property PaymentAcceptButton() As System.Windows.Forms.Button
        Get
            Return _acceptButton
        End Get
        Set(ByVal value As System.Windows.Forms.Button)
            _acceptButton = value
        End Set
    End Property
    Friend WithEvents PaymentMethodControl As DrataLor.ocxFormaPago
    Friend Function GetPaymentMethodControl() As DrataLor.ocxFormaPago
        Return PaymentMethodControl
    End Function
    Friend Property PaymentPanel() As System.Windows.Forms.Panel
        Get
            Return _paymentPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _paymentPanel = value
        End Set
    End Property
    Friend Function GetPaymentPanel() As System.Windows.Forms.Panel
        Return _paymentPanel
    End Function
    Friend WithEvents PaymentSelector As DateDisplay
    Friend Function GetPaymentSelector() As DateDisplay
        Return PaymentSelector
    End Function
    Friend Function GetPolicyNotesControl() As System.Windows.Forms.TextBox
        Return CodeBox
    End Function
    Friend WithEvents RefreshButton As System.Windows.Forms.Button
    Friend Function GetRefreshButton() As System.Windows.Forms.Button
        Return RefreshButton
    End Function
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend Function GetSearchTextBox() As System.Windows.Forms.TextBox
        Return SearchTextBox
    End Function
    Friend WithEvents StatusPanel As System.Windows.Forms.Panel
    Friend Function GetStatusPanel() As System.Windows.Forms.Panel
        Return StatusPanel
    End Function
    Friend WithEvents SummaryPanel As System.Windows.Forms.Panel
    Friend Property TaxLabel() As System.Windows.Forms.Label
        Get
            Return _taxLabel
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            _taxLabel = value
        End Set
    End Property
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend Function GetToolStrip() As System.Windows.Forms.ToolStrip
        Return toolBar
    End Function
    Friend Sub SetToolStrip(ByVal value As System.Windows.Forms.ToolStrip)
        toolBar = value
    End Sub
    Friend WithEvents ToolStripPanel As System.Windows.Forms.Panel
    Friend Function GetToolStripPanel() As System.Windows.Forms.Panel
        Return ToolStripPanel
    End Function
    Friend WithEvents TopCancelButton As System.Windows.Forms.Button
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend Function GetTopPanel() As System.Windows.Forms.Panel
        Return TopPanel
    End Function
    Friend Property TotalLabel() As System.Windows.Forms.Label
        Get
            Return _totalLabel
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            _totalLabel = value
        End Set
    End Property
    Friend Function GetTotalLabel() As System.Windows.Forms.Label
        Return _totalLabel
    End Function
    Friend WithEvents TotalsPanel As System.Windows.Forms.Panel
    Friend WithEvents TotalsPanel2 As System.Windows.Forms.Panel
    Friend Function GetTotalsPanel2() As System.Windows.Forms.Panel
        Return TotalsPanel2
    End Function
End Class
