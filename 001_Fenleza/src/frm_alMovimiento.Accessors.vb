' Control fields of frm_alMovimiento that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_alMovimiento
    Friend Function GetCampoTexto() As System.Windows.Forms.TextBox
        Return CampoTexto
    End Function
    Friend Function GetCaptureInput() As objCaptura.Captura
        Return CaptureInput
    End Function
    Friend Function GetClientCodeInput() As DrataLor.ocxCodigoCliente
        Return ClientCodeInput
    End Function
    Friend Function GetCurrencyDisplay() As DrataLor.ocxMostrarMoneda
        Return CurrencyDisplay
    End Function
    Friend Function GetDeleteButton() As System.Windows.Forms.Button
        Return DeleteButton
    End Function
    Friend Function GetDetailPanel() As System.Windows.Forms.Panel
        Return DetailPanel
    End Function
    Friend Function GetDocumentConceptInput() As DrataLor.ocxConceptoDocumento
        Return DocumentConceptInput
    End Function
    Friend Function GetDocumentFolioInput() As DrataLor.ocxFolioDocumento
        Return DocumentFolioInput
    End Function
    Friend Function GetEntryTextBox() As System.Windows.Forms.TextBox
        Return EntryTextBox
    End Function
    Friend Function GetFirstClientCodeInput() As DrataLor.ocxCodigoCliente
        Return ClientCodeInput
    End Function
    Friend Function GetFooterPanel() As System.Windows.Forms.Panel
        Return FooterPanel
    End Function
    Friend Function GetHeaderPanel() As System.Windows.Forms.Panel
        Return HeaderPanel
    End Function
    Friend Function GetMainPanel() As System.Windows.Forms.Panel
        Return MainPanel
    End Function
    Friend Function GetMenuToolStrip() As System.Windows.Forms.ToolStrip
        Return MenuToolStrip
    End Function
    Friend Sub SetMenuToolStrip(ByVal value As System.Windows.Forms.ToolStrip)
        MenuToolStrip = value
    End Sub
    Friend Function GetNewButton() As System.Windows.Forms.Button
        Return NewButton
    End Function
    Friend Function GetPersonalInput() As DrataLor.ocxPersonal
        Return PersonnelInput
    End Function
    Friend Function GetRegistroActual() As DateDisplay
        Return RegistroActual
    End Function
    Friend Function GetSecondCaptureInput() As objCaptura.Captura
        Return SecondCaptureInput
    End Function
    Friend Function GetSecondClientCodeInput() As DrataLor.ocxCodigoCliente
        Return SecondClientCodeInput
    End Function
    Friend Function GetSecondaryPanel() As System.Windows.Forms.Panel
        Return ActionPanel
    End Function
    Friend Function GetSerialLotPanel() As System.Windows.Forms.Panel
        Return ActionPanel
    End Function
    Friend Function GetSerialPanel() As System.Windows.Forms.Panel
        Return ActionPanel
    End Function
    Friend Function GetStatusLabel() As System.Windows.Forms.Label
        Return StatusLabel
    End Function
    Friend Function GetSummaryPanel() As System.Windows.Forms.Panel
        Return SummaryPanel
    End Function
    Friend Function GetWarehouseInput() As DrataLor.ocxPersonal
        Return PersonnelInput
    End Function
End Class
