Partial Class frm_alServicio
    Inherits Fenleza.frm_bsProductoServicio

    Friend WithEvents _panelTop As System.Windows.Forms.Panel
    Friend WithEvents _panelMain As System.Windows.Forms.Panel
    Friend WithEvents _labelTitle As System.Windows.Forms.Label
    Friend WithEvents _captureControl As objCaptura.Captura
    Friend WithEvents _checkActive As System.Windows.Forms.CheckBox
    Friend WithEvents _textCode As System.Windows.Forms.TextBox
    Friend WithEvents _labelCode As System.Windows.Forms.Label
    Friend WithEvents _labelName As System.Windows.Forms.Label
    Friend WithEvents _textName As System.Windows.Forms.TextBox
    Friend WithEvents _labelPrice As System.Windows.Forms.Label
    Friend WithEvents _textPrice As System.Windows.Forms.TextBox
    Friend WithEvents _labelTax As System.Windows.Forms.Label
    Friend WithEvents _labelDescription As System.Windows.Forms.Label
    Friend WithEvents _labelUnit As System.Windows.Forms.Label
    Friend WithEvents _panelDetails As System.Windows.Forms.Panel
    Friend WithEvents _labelStock As System.Windows.Forms.Label
    Friend WithEvents _textStock As System.Windows.Forms.TextBox
    Friend WithEvents _labelSupplier As System.Windows.Forms.Label
    Friend WithEvents _panelFooter As System.Windows.Forms.Panel
    Friend WithEvents _panelHeader As System.Windows.Forms.Panel
    Friend WithEvents _checkTaxable As System.Windows.Forms.CheckBox
    Friend WithEvents _captureImage As objCaptura.Captura
    Friend WithEvents _panelCurrency As System.Windows.Forms.Panel
    Friend WithEvents _checkDiscount As System.Windows.Forms.CheckBox
    Friend WithEvents _labelBarcode As System.Windows.Forms.Label
    Friend WithEvents _captureBarcode As objCaptura.Captura
    Friend WithEvents _labelCategory As System.Windows.Forms.Label
    Friend WithEvents _labelBrand As System.Windows.Forms.Label
    Friend WithEvents _currencyDisplay As DrataLor.ocxMostrarMoneda
    Friend WithEvents _labelNotes As System.Windows.Forms.Label
    Friend WithEvents _textNotes As System.Windows.Forms.TextBox
    Friend WithEvents _labelLocation As System.Windows.Forms.Label
    Friend WithEvents _textLocation As System.Windows.Forms.TextBox
    Friend WithEvents _textDiscount As System.Windows.Forms.TextBox
    Friend WithEvents _labelDiscount As System.Windows.Forms.Label
    Friend WithEvents _textCost As System.Windows.Forms.TextBox
    Friend WithEvents _textMargin As System.Windows.Forms.TextBox
    Friend WithEvents _textWeight As System.Windows.Forms.TextBox
    Friend WithEvents _labelWeight As System.Windows.Forms.Label
    Friend WithEvents _labelCost As System.Windows.Forms.Label
    Friend WithEvents _labelMargin As System.Windows.Forms.Label
    Friend WithEvents _labelUnitCode As System.Windows.Forms.Label
    Friend WithEvents _textUnitCode As System.Windows.Forms.TextBox
End Class
