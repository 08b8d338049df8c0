' Control fields of frmImportarFactura that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frmImportarFactura
    Friend Function GetActiveCheckBox() As System.Windows.Forms.CheckBox
        Return ActiveCheckBox
    End Function
    Friend Function GetBrowseButton() As System.Windows.Forms.Button
        Return BrowseButton
    End Function
    Friend Function GetCertificateSerialTextBox() As System.Windows.Forms.Label
        Return CodeLabel
    End Function
    Friend Function GetClientTaxLabel() As System.Windows.Forms.Label
        Return CodeLabel
    End Function
    Friend Function GetConceptLabel() As System.Windows.Forms.Label
        Return ConceptLabel
    End Function
    Friend Function GetCurrencyDisplay() As DrataLor.ocxMostrarMoneda
        Return CurrencyDisplay
    End Function
    Friend Function GetDescriptionTextBox() As System.Windows.Forms.TextBox
        Return DescriptionTextBox
    End Function
    Friend Sub SetDescriptionTextBox(ByVal value As System.Windows.Forms.TextBox)
        DescriptionTextBox = value
    End Sub
    Friend Function GetExchangeRateTextBox() As System.Windows.Forms.TextBox
        Return ExchangeRateTextBox
    End Function
    Friend Sub SetExchangeRateTextBox(ByVal value As System.Windows.Forms.TextBox)
        ExchangeRateTextBox = value
    End Sub
    Friend Function GetFileTextBox() As System.Windows.Forms.Label
        Return ClientLabel
    End Function
    Friend Function GetFooterPanel() As System.Windows.Forms.Panel
        Return FooterPanel
    End Function
    Friend Function GetInfoLabel() As System.Windows.Forms.Label
        Return InfoLabel
    End Function
    Friend Function GetInstallmentsLabel() As System.Windows.Forms.Label
        Return DueDateLabel
    End Function
    Friend Function GetIssuerLabel() As System.Windows.Forms.Label
        Return CodeLabel
    End Function
    Friend Function GetMainToolStrip() As System.Windows.Forms.ToolStrip
        Return MainToolStrip
    End Function
    Friend Sub SetMainToolStrip(ByVal value As System.Windows.Forms.ToolStrip)
        MainToolStrip = value
    End Sub
    Friend Function GetNoteLabel() As System.Windows.Forms.Label
        Return NoteLabel
    End Function
    Friend Function GetPaymentMethodControl() As DrataLor.ocxFormaPago
        Return PaymentMethodControl
    End Function
    Friend Function GetPaymentTermLabel() As System.Windows.Forms.Label
        Return PaymentTermLabel
    End Function
    Friend Function GetReferenceTextBox() As System.Windows.Forms.TextBox
        Return ReferenceTextBox
    End Function
    Friend Function GetRetentionCheckBox() As System.Windows.Forms.CheckBox
        Return RetentionCheckBox
    End Function
    Friend Function GetRetentionLabel() As System.Windows.Forms.Label
        Return RetentionLabel
    End Function
    Friend Function GetSaveButton() As System.Windows.Forms.Button
        Return SaveButton
    End Function
    Friend Function GetStatusLabel() As System.Windows.Forms.Label
        Return StatusLabel
    End Function
    Friend Function GetTaxLabel() As System.Windows.Forms.Label
        Return TaxLabel
    End Function
End Class
