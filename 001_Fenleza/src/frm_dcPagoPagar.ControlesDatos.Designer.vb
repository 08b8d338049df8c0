Partial Class frm_dcPagoPagar
    Inherits frmDatos

    Friend WithEvents _panelHeader As System.Windows.Forms.Panel
    Friend WithEvents _panelSummary As System.Windows.Forms.Panel
    Friend WithEvents _panelFooter As System.Windows.Forms.Panel
    Friend WithEvents _labelSummaryTitle As System.Windows.Forms.Label
    Friend WithEvents _panelConcept As System.Windows.Forms.Panel
    Friend WithEvents _labelConcept As System.Windows.Forms.Label
    Friend WithEvents _textBoxNote As System.Windows.Forms.TextBox
    Friend WithEvents _panelFolio As System.Windows.Forms.Panel
    Friend WithEvents _conceptDocument As DrataLor.ocxConceptoDocumento
    Friend WithEvents _labelCurrency As System.Windows.Forms.Label
    Friend WithEvents _currencyDisplay As DrataLor.ocxMostrarMoneda
    Friend WithEvents _labelFolio As System.Windows.Forms.Label
    Friend WithEvents _folioDocument As DrataLor.ocxFolioDocumento
    Friend WithEvents _labelPersonal As System.Windows.Forms.Label
    Friend WithEvents _labelAmount As System.Windows.Forms.Label
    Friend WithEvents _textBoxAmount As System.Windows.Forms.TextBox
    Friend WithEvents _labelReference As System.Windows.Forms.Label
    Friend WithEvents _panelPersonal As System.Windows.Forms.Panel
    Friend WithEvents _labelPersonalName As System.Windows.Forms.Label
    Friend WithEvents _personnel As DrataLor.ocxPersonal
    Friend WithEvents _labelDate As System.Windows.Forms.Label
    Friend WithEvents _textBoxDate As System.Windows.Forms.TextBox
    Friend WithEvents _labelStatus As System.Windows.Forms.Label
    Friend WithEvents _panelSecondConcept As System.Windows.Forms.Panel
    Friend WithEvents _secondConceptDocument As DrataLor.ocxConceptoDocumento
    Friend WithEvents _labelSecondConcept As System.Windows.Forms.Label
    Friend WithEvents _panelTaxes As System.Windows.Forms.Panel
    Friend WithEvents _panelTotals As System.Windows.Forms.Panel
    Friend WithEvents _panelNotes As System.Windows.Forms.Panel
    Friend WithEvents _panelBalance As System.Windows.Forms.Panel
    Friend WithEvents _docSettings As ContentHost
    Friend WithEvents _toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _buttonSave As System.Windows.Forms.Button
    Friend WithEvents _panelCommands As System.Windows.Forms.Panel
    Friend WithEvents _panelCustomer As System.Windows.Forms.Panel
    Friend WithEvents _panelPayment As System.Windows.Forms.Panel
    Friend WithEvents _labelPayment As System.Windows.Forms.Label
    Friend WithEvents _panelDueDate As System.Windows.Forms.Panel
    Friend WithEvents _labelDueDate As System.Windows.Forms.Label
    Friend WithEvents _panelCurrencyRow As System.Windows.Forms.Panel
    Friend WithEvents _labelCurrencyRow As System.Windows.Forms.Label
    Friend WithEvents _paymentInfo As DateDisplay
    Friend WithEvents _panelDetail As System.Windows.Forms.Panel
    Friend WithEvents _panelCharges As System.Windows.Forms.Panel
End Class
