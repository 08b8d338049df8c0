' Control fields of frm_dcPagoPagar that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_dcPagoPagar
    Friend Function GetAccountLabel() As System.Windows.Forms.Label
        Return _accountLabel
    End Function
    Friend Sub SetAccountLabel(ByVal value As System.Windows.Forms.Label)
        _accountLabel = value
    End Sub
    Friend Function GetAmountTextBox() As System.Windows.Forms.TextBox
        Return _amountTextBox
    End Function
    Friend Sub SetAmountTextBox(ByVal value As System.Windows.Forms.TextBox)
        _amountTextBox = value
    End Sub
    Friend Function GetBalanceTextBox() As System.Windows.Forms.Label
        Return IvaRateLabel
    End Function
    Friend Function GetBankComboBox() As System.Windows.Forms.ComboBox
        Return _bankComboBox
    End Function
    Friend Sub SetBankComboBox(ByVal value As System.Windows.Forms.ComboBox)
        _bankComboBox = value
    End Sub
    Friend Function GetBottomPanel() As System.Windows.Forms.Panel
        Return _bottomPanel
    End Function
    Friend Sub SetBottomPanel(ByVal value As System.Windows.Forms.Panel)
        _bottomPanel = value
    End Sub
    Friend Function GetButtonPanel() As System.Windows.Forms.Panel
        Return _buttonPanel
    End Function
    Friend Sub SetButtonPanel(ByVal value As System.Windows.Forms.Panel)
        _buttonPanel = value
    End Sub
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend Function GetCancelButton() As System.Windows.Forms.Button
        Return CancelButton
    End Function
    Friend Sub SetCancelButton(ByVal value As System.Windows.Forms.Button)
        CancelButton = value
    End Sub
    Friend WithEvents CaptionPanel As System.Windows.Forms.Panel
    Friend Function GetCaptionPanel() As System.Windows.Forms.Panel
        Return CaptionPanel
    End Function
    Friend Sub SetCaptionPanel(ByVal value As System.Windows.Forms.Panel)
        CaptionPanel = value
    End Sub
    Friend Function GetClientControl() As DrataLor.ocxCodigoCliente
        Return CustomerCodeControl
    End Function
    Friend Function GetClientSelector() As DrataLor.ocxCodigoCliente
        Return CustomerCodeControl
    End Function
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend Function GetConfirmButton() As System.Windows.Forms.Button
        Return ConfirmButton
    End Function
    Friend Sub SetConfirmButton(ByVal value As System.Windows.Forms.Button)
        ConfirmButton = value
    End Sub
    Friend Function GetContentPanel() As System.Windows.Forms.Panel
        Return _contentPanel
    End Function
    Friend Sub SetContentPanel(ByVal value As System.Windows.Forms.Panel)
        _contentPanel = value
    End Sub
    Friend WithEvents CurrencyComboBox As System.Windows.Forms.ComboBox
    Friend Function GetCurrencyComboBox() As System.Windows.Forms.ComboBox
        Return CurrencyComboBox
    End Function
    Friend Sub SetCurrencyComboBox(ByVal value As System.Windows.Forms.ComboBox)
        CurrencyComboBox = value
    End Sub
    Friend Function GetCurrencyLabel() As System.Windows.Forms.Label
        Return _currencyLabel
    End Function
    Friend Sub SetCurrencyLabel(ByVal value As System.Windows.Forms.Label)
        _currencyLabel = value
    End Sub
    Friend WithEvents CustomerCodeControl As DrataLor.ocxCodigoCliente
    Friend Function GetCustomerCodeControl() As DrataLor.ocxCodigoCliente
        Return CustomerCodeControl
    End Function
    Friend Sub SetCustomerCodeControl(ByVal value As DrataLor.ocxCodigoCliente)
        CustomerCodeControl = value
    End Sub
    Friend Function GetDateButton() As System.Windows.Forms.Button
        Return Ldb
    End Function
    Friend Function GetDateInput() As DrataLor.ocxPersonal
        Return Lco
    End Function
    Friend Function GetDateLabel() As System.Windows.Forms.Label
        Return _dateLabel
    End Function
    Friend Sub SetDateLabel(ByVal value As System.Windows.Forms.Label)
        _dateLabel = value
    End Sub
    Friend Function GetDocumentDateControl() As System.Windows.Forms.Button
        Return Ldb
    End Function
    Friend Function GetDueDateLabel() As System.Windows.Forms.Label
        Return _dueDateLabel
    End Function
    Friend Sub SetDueDateLabel(ByVal value As System.Windows.Forms.Label)
        _dueDateLabel = value
    End Sub
    Friend Function GetExchangeRateControl() As DrataLor.ocxPersonal
        Return Lco
    End Function
    Friend Function GetFirstTaxCatalogControl() As DrataLor.ocxCatalogoFiscal
        Return TaxCatalogControl
    End Function
    Friend Function GetFiscalCodeSelector() As DrataLor.ocxCatalogoFiscal
        Return TaxCatalogControl
    End Function
    Friend Function GetHeaderPanel() As System.Windows.Forms.Panel
        Return _headerPanel
    End Function
    Friend Sub SetHeaderPanel(ByVal value As System.Windows.Forms.Panel)
        _headerPanel = value
    End Sub
    Friend Function GetInvoiceControl() As DrataLor.ocxCodigoCliente
        Return CustomerCodeControl
    End Function
    Friend Function GetIssuerLabel() As System.Windows.Forms.Label
        Return _issuerLabel
    End Function
    Friend Sub SetIssuerLabel(ByVal value As System.Windows.Forms.Label)
        _issuerLabel = value
    End Sub
    Friend WithEvents IvaRateLabel As System.Windows.Forms.Label
    Friend Function GetIvaRateLabel() As System.Windows.Forms.Label
        Return IvaRateLabel
    End Function
    Friend Sub SetIvaRateLabel(ByVal value As System.Windows.Forms.Label)
        IvaRateLabel = value
    End Sub
    Friend WithEvents Lbv As System.Windows.Forms.Panel
    Friend Function GetLbv() As System.Windows.Forms.Panel
        Return Lbv
    End Function
    Friend Sub SetLbv(ByVal value As System.Windows.Forms.Panel)
        Lbv = value
    End Sub
    Friend WithEvents Lbw As System.Windows.Forms.Panel
    Friend Function GetLbw() As System.Windows.Forms.Panel
        Return Lbw
    End Function
    Friend Sub SetLbw(ByVal value As System.Windows.Forms.Panel)
        Lbw = value
    End Sub
    Friend WithEvents Lby As System.Windows.Forms.Label
    Friend Function GetLby() As System.Windows.Forms.Label
        Return Lby
    End Function
    Friend Sub SetLby(ByVal value As System.Windows.Forms.Label)
        Lby = value
    End Sub
    Friend WithEvents Lbz As System.Windows.Forms.Panel
    Friend Function GetLbz() As System.Windows.Forms.Panel
        Return Lbz
    End Function
    Friend Sub SetLbz(ByVal value As System.Windows.Forms.Panel)
        Lbz = value
    End Sub
    Friend WithEvents Lca As System.Windows.Forms.Label
    Friend Function GetLca() As System.Windows.Forms.Label
        Return Lca
    End Function
    Friend Sub SetLca(ByVal value As System.Windows.Forms.Label)
        Lca = value
    End Sub
    Friend WithEvents Lcb As System.Windows.Forms.TextBox
    Friend Function GetLcb() As System.Windows.Forms.TextBox
        Return Lcb
    End Function
    Friend Sub SetLcb(ByVal value As System.Windows.Forms.TextBox)
        Lcb = value
    End Sub
    Friend WithEvents Lcc As System.Windows.Forms.Panel
    Friend Function GetLcc() As System.Windows.Forms.Panel
        Return Lcc
    End Function
    Friend Sub SetLcc(ByVal value As System.Windows.Forms.Panel)
        Lcc = value
    End Sub
    Friend WithEvents Lcd As DrataLor.ocxConceptoDocumento
    Friend Function GetLcd() As DrataLor.ocxConceptoDocumento
        Return Lcd
    End Function
    Friend Sub SetLcd(ByVal value As DrataLor.ocxConceptoDocumento)
        Lcd = value
    End Sub
    Friend WithEvents Lce As System.Windows.Forms.Label
    Friend Function GetLce() As System.Windows.Forms.Label
        Return Lce
    End Function
    Friend Sub SetLce(ByVal value As System.Windows.Forms.Label)
        Lce = value
    End Sub
    Friend WithEvents Lcf As DrataLor.ocxMostrarMoneda
    Friend Function GetLcf() As DrataLor.ocxMostrarMoneda
        Return Lcf
    End Function
    Friend Sub SetLcf(ByVal value As DrataLor.ocxMostrarMoneda)
        Lcf = value
    End Sub
    Friend WithEvents Lcg As System.Windows.Forms.Label
    Friend Function GetLcg() As System.Windows.Forms.Label
        Return Lcg
    End Function
    Friend Sub SetLcg(ByVal value As System.Windows.Forms.Label)
        Lcg = value
    End Sub
    Friend WithEvents Lch As DrataLor.ocxFolioDocumento
    Friend Function GetLch() As DrataLor.ocxFolioDocumento
        Return Lch
    End Function
    Friend Sub SetLch(ByVal value As DrataLor.ocxFolioDocumento)
        Lch = value
    End Sub
    Friend WithEvents Lci As System.Windows.Forms.Label
    Friend Function GetLci() As System.Windows.Forms.Label
        Return Lci
    End Function
    Friend Sub SetLci(ByVal value As System.Windows.Forms.Label)
        Lci = value
    End Sub
    Friend WithEvents Lcj As System.Windows.Forms.Label
    Friend Function GetLcj() As System.Windows.Forms.Label
        Return Lcj
    End Function
    Friend Sub SetLcj(ByVal value As System.Windows.Forms.Label)
        Lcj = value
    End Sub
    Friend WithEvents Lck As System.Windows.Forms.TextBox
    Friend Function GetLck() As System.Windows.Forms.TextBox
        Return Lck
    End Function
    Friend Sub SetLck(ByVal value As System.Windows.Forms.TextBox)
        Lck = value
    End Sub
    Friend WithEvents Lcm As System.Windows.Forms.Panel
    Friend Function GetLcm() As System.Windows.Forms.Panel
        Return Lcm
    End Function
    Friend Sub SetLcm(ByVal value As System.Windows.Forms.Panel)
        Lcm = value
    End Sub
    Friend WithEvents Lcn As System.Windows.Forms.Label
    Friend Function GetLcn() As System.Windows.Forms.Label
        Return Lcn
    End Function
    Friend Sub SetLcn(ByVal value As System.Windows.Forms.Label)
        Lcn = value
    End Sub
    Friend WithEvents Lco As DrataLor.ocxPersonal
    Friend Function GetLco() As DrataLor.ocxPersonal
        Return Lco
    End Function
    Friend Sub SetLco(ByVal value As DrataLor.ocxPersonal)
        Lco = value
    End Sub
    Friend WithEvents Lcp As System.Windows.Forms.Label
    Friend Function GetLcp() As System.Windows.Forms.Label
        Return Lcp
    End Function
    Friend Sub SetLcp(ByVal value As System.Windows.Forms.Label)
        Lcp = value
    End Sub
    Friend WithEvents Lcq As System.Windows.Forms.TextBox
    Friend Function GetLcq() As System.Windows.Forms.TextBox
        Return Lcq
    End Function
    Friend Sub SetLcq(ByVal value As System.Windows.Forms.TextBox)
        Lcq = value
    End Sub
    Friend WithEvents Lcr As System.Windows.Forms.Label
    Friend Function GetLcr() As System.Windows.Forms.Label
        Return Lcr
    End Function
    Friend Sub SetLcr(ByVal value As System.Windows.Forms.Label)
        Lcr = value
    End Sub
    Friend WithEvents Lcs As System.Windows.Forms.Panel
    Friend Function GetLcs() As System.Windows.Forms.Panel
        Return Lcs
    End Function
    Friend Sub SetLcs(ByVal value As System.Windows.Forms.Panel)
        Lcs = value
    End Sub
    Friend WithEvents Lct As DrataLor.ocxConceptoDocumento
    Friend Function GetLct() As DrataLor.ocxConceptoDocumento
        Return Lct
    End Function
    Friend Sub SetLct(ByVal value As DrataLor.ocxConceptoDocumento)
        Lct = value
    End Sub
    Friend WithEvents Lcu As System.Windows.Forms.Label
    Friend Function GetLcu() As System.Windows.Forms.Label
        Return Lcu
    End Function
    Friend Sub SetLcu(ByVal value As System.Windows.Forms.Label)
        Lcu = value
    End Sub
    Friend WithEvents Lcv As System.Windows.Forms.Panel
    Friend Function GetLcv() As System.Windows.Forms.Panel
        Return Lcv
    End Function
    Friend Sub SetLcv(ByVal value As System.Windows.Forms.Panel)
        Lcv = value
    End Sub
    Friend WithEvents Lcw As System.Windows.Forms.Panel
    Friend Function GetLcw() As System.Windows.Forms.Panel
        Return Lcw
    End Function
    Friend Sub SetLcw(ByVal value As System.Windows.Forms.Panel)
        Lcw = value
    End Sub
    Friend WithEvents Lcx As System.Windows.Forms.Panel
    Friend Function GetLcx() As System.Windows.Forms.Panel
        Return Lcx
    End Function
    Friend Sub SetLcx(ByVal value As System.Windows.Forms.Panel)
        Lcx = value
    End Sub
    Friend WithEvents Lcy As System.Windows.Forms.Panel
    Friend Function GetLcy() As System.Windows.Forms.Panel
        Return Lcy
    End Function
    Friend Sub SetLcy(ByVal value As System.Windows.Forms.Panel)
        Lcy = value
    End Sub
    Friend WithEvents Lcz As ContentHost
    Friend Function GetLcz() As ContentHost
        Return Lcz
    End Function
    Friend Sub SetLcz(ByVal value As ContentHost)
        Lcz = value
    End Sub
    Friend WithEvents Lda As System.Windows.Forms.ToolStrip
    Friend Function GetLda() As System.Windows.Forms.ToolStrip
        Return Lda
    End Function
    Friend Sub SetLda(ByVal value As System.Windows.Forms.ToolStrip)
        Lda = value
    End Sub
    Friend WithEvents Ldb As System.Windows.Forms.Button
    Friend Function GetLdb() As System.Windows.Forms.Button
        Return Ldb
    End Function
    Friend Sub SetLdb(ByVal value As System.Windows.Forms.Button)
        Ldb = value
    End Sub
    Friend WithEvents Ldc As System.Windows.Forms.Panel
    Friend Function GetLdc() As System.Windows.Forms.Panel
        Return Ldc
    End Function
    Friend Sub SetLdc(ByVal value As System.Windows.Forms.Panel)
        Ldc = value
    End Sub
    Friend WithEvents Ldd As System.Windows.Forms.Panel
    Friend Function GetLdd() As System.Windows.Forms.Panel
        Return Ldd
    End Function
    Friend Sub SetLdd(ByVal value As System.Windows.Forms.Panel)
        Ldd = value
    End Sub
    Friend WithEvents Lde As System.Windows.Forms.Panel
    Friend Function GetLde() As System.Windows.Forms.Panel
        Return Lde
    End Function
    Friend Sub SetLde(ByVal value As System.Windows.Forms.Panel)
        Lde = value
    End Sub
    Friend WithEvents Ldf As System.Windows.Forms.Label
    Friend Function GetLdf() As System.Windows.Forms.Label
        Return Ldf
    End Function
    Friend Sub SetLdf(ByVal value As System.Windows.Forms.Label)
        Ldf = value
    End Sub
    Friend WithEvents Ldg As System.Windows.Forms.Panel
    Friend Function GetLdg() As System.Windows.Forms.Panel
        Return Ldg
    End Function
    Friend Sub SetLdg(ByVal value As System.Windows.Forms.Panel)
        Ldg = value
    End Sub
    Friend WithEvents Ldh As System.Windows.Forms.Label
    Friend Function GetLdh() As System.Windows.Forms.Label
        Return Ldh
    End Function
    Friend Sub SetLdh(ByVal value As System.Windows.Forms.Label)
        Ldh = value
    End Sub
    Friend WithEvents Ldi As System.Windows.Forms.Panel
    Friend Function GetLdi() As System.Windows.Forms.Panel
        Return Ldi
    End Function
    Friend Sub SetLdi(ByVal value As System.Windows.Forms.Panel)
        Ldi = value
    End Sub
    Friend WithEvents Ldj As System.Windows.Forms.Label
    Friend Function GetLdj() As System.Windows.Forms.Label
        Return Ldj
    End Function
    Friend Sub SetLdj(ByVal value As System.Windows.Forms.Label)
        Ldj = value
    End Sub
    Friend WithEvents Ldk As DateDisplay
    Friend Function GetLdk() As DateDisplay
        Return Ldk
    End Function
    Friend Sub SetLdk(ByVal value As DateDisplay)
        Ldk = value
    End Sub
    Friend WithEvents Ldl As System.Windows.Forms.Panel
    Friend Function GetLdl() As System.Windows.Forms.Panel
        Return Ldl
    End Function
    Friend Sub SetLdl(ByVal value As System.Windows.Forms.Panel)
        Ldl = value
    End Sub
    Friend Function GetLdm() As System.Windows.Forms.Panel
        Return RootPanel
    End Function
    Friend Function GetLeftPanel() As System.Windows.Forms.Panel
        Return _leftPanel
    End Function
    Friend Sub SetLeftPanel(ByVal value As System.Windows.Forms.Panel)
        _leftPanel = value
    End Sub
    Friend Function GetMethodPanel() As System.Windows.Forms.Panel
        Return _methodPanel
    End Function
    Friend Sub SetMethodPanel(ByVal value As System.Windows.Forms.Panel)
        _methodPanel = value
    End Sub
    Friend Function GetNoteLabel() As System.Windows.Forms.Label
        Return _noteLabel
    End Function
    Friend Sub SetNoteLabel(ByVal value As System.Windows.Forms.Label)
        _noteLabel = value
    End Sub
    Friend WithEvents Operations As ColumnSetupControl
    Friend Function GetOperations() As ColumnSetupControl
        Return Operations
    End Function
    Friend Sub SetOperations(ByVal value As ColumnSetupControl)
        Operations = value
    End Sub
    Friend WithEvents PaymentMethodControl As DrataLor.ocxFormaPago
    Friend Function GetPaymentMethodControl() As DrataLor.ocxFormaPago
        Return PaymentMethodControl
    End Function
    Friend Sub SetPaymentMethodControl(ByVal value As DrataLor.ocxFormaPago)
        PaymentMethodControl = value
    End Sub
    Friend WithEvents PaymentPanel As System.Windows.Forms.Panel
    Friend Function GetPaymentPanel() As System.Windows.Forms.Panel
        Return PaymentPanel
    End Function
    Friend Sub SetPaymentPanel(ByVal value As System.Windows.Forms.Panel)
        PaymentPanel = value
    End Sub
    Friend Function GetPaymentsControl() As System.Windows.Forms.Panel
        Return Lcw
    End Function
    Friend Function GetPrintConfig() As DrataLor.ocxCatalogoFiscal
        Return TaxCatalogControl
    End Function
    Friend Function GetPromoterSelector() As DrataLor.ocxPersonal
        Return Lco
    End Function
    Friend Function GetRatesGrid() As DrataLor.ocxCatalogoFiscal
        Return SecondTaxCatalogControl
    End Function
    Friend Function GetReconciliationGrid() As System.Windows.Forms.Label
        Return IvaRateLabel
    End Function
    Friend WithEvents ReferenceLabel As System.Windows.Forms.Label
    Friend Function GetReferenceLabel() As System.Windows.Forms.Label
        Return ReferenceLabel
    End Function
    Friend Sub SetReferenceLabel(ByVal value As System.Windows.Forms.Label)
        ReferenceLabel = value
    End Sub
    Friend Function GetReferenceTextBox() As System.Windows.Forms.TextBox
        Return _referenceTextBox
    End Function
    Friend Sub SetReferenceTextBox(ByVal value As System.Windows.Forms.TextBox)
        _referenceTextBox = value
    End Sub
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend Function GetRightPanel() As System.Windows.Forms.Panel
        Return RightPanel
    End Function
    Friend Sub SetRightPanel(ByVal value As System.Windows.Forms.Panel)
        RightPanel = value
    End Sub
    Friend WithEvents RootPanel As System.Windows.Forms.Panel
    Friend Sub SetRootPanel(ByVal value As System.Windows.Forms.Panel)
        RootPanel = value
    End Sub
    Friend Function GetScheduledDateButton() As System.Windows.Forms.Button
        Return Ldb
    End Function
    Friend WithEvents SecondTaxCatalogControl As DrataLor.ocxCatalogoFiscal
    Friend Function GetSecondTaxCatalogControl() As DrataLor.ocxCatalogoFiscal
        Return SecondTaxCatalogControl
    End Function
    Friend Sub SetSecondTaxCatalogControl(ByVal value As DrataLor.ocxCatalogoFiscal)
        SecondTaxCatalogControl = value
    End Sub
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend Function GetStatusLabel() As System.Windows.Forms.Label
        Return StatusLabel
    End Function
    Friend Sub SetStatusLabel(ByVal value As System.Windows.Forms.Label)
        StatusLabel = value
    End Sub
    Friend WithEvents SummaryPanel As System.Windows.Forms.Panel
    Friend Function GetSummaryPanel() As System.Windows.Forms.Panel
        Return SummaryPanel
    End Function
    Friend Sub SetSummaryPanel(ByVal value As System.Windows.Forms.Panel)
        SummaryPanel = value
    End Sub
    Friend WithEvents TaxCatalogControl As DrataLor.ocxCatalogoFiscal
    Friend Function GetTaxCatalogControl() As DrataLor.ocxCatalogoFiscal
        Return TaxCatalogControl
    End Function
    Friend Sub SetTaxCatalogControl(ByVal value As DrataLor.ocxCatalogoFiscal)
        TaxCatalogControl = value
    End Sub
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend Function GetTotalLabel() As System.Windows.Forms.Label
        Return TotalLabel
    End Function
    Friend Sub SetTotalLabel(ByVal value As System.Windows.Forms.Label)
        TotalLabel = value
    End Sub
End Class
