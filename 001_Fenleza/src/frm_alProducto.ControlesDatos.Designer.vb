Partial Class frm_alProducto
    Inherits frm_bsProductoServicio

    Friend WithEvents _headerPanel As System.Windows.Forms.Panel
    Friend WithEvents _footerPanel As System.Windows.Forms.Panel
    Friend WithEvents _headerCapture As objCaptura.Captura
    Friend WithEvents _toolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents _saveButton As System.Windows.Forms.Button
    Friend WithEvents _cancelButton As System.Windows.Forms.Button
    Friend WithEvents _detailPanel As System.Windows.Forms.Panel
    Friend WithEvents _codePanel As System.Windows.Forms.Panel
    Friend WithEvents _codeCapture As objCaptura.Captura
    Friend WithEvents _codeLabel As System.Windows.Forms.Label
    Friend WithEvents _amountLabel As System.Windows.Forms.Label
    Friend WithEvents _currencyDisplay As DrataLor.ocxMostrarMoneda
    Friend WithEvents _descriptionLabel As System.Windows.Forms.Label
    Friend WithEvents _descriptionBox As System.Windows.Forms.TextBox
    Friend WithEvents _priceLabel As System.Windows.Forms.Label
    Friend WithEvents _priceBox As System.Windows.Forms.TextBox
    Friend WithEvents _taxLabel As System.Windows.Forms.Label
    Friend WithEvents _taxBox As System.Windows.Forms.TextBox
    Friend WithEvents _totalLabel As System.Windows.Forms.Label
    Friend WithEvents _typePanel As System.Windows.Forms.Panel
    Friend WithEvents _optionsPanel As System.Windows.Forms.Panel
    Friend WithEvents _typeGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _typeOptionOne As System.Windows.Forms.RadioButton
    Friend WithEvents _typeOptionTwo As System.Windows.Forms.RadioButton
    Friend WithEvents _typeOptionThree As System.Windows.Forms.RadioButton
    Friend WithEvents _typeOptionFour As System.Windows.Forms.RadioButton
    Friend WithEvents _typeOptionFive As System.Windows.Forms.RadioButton
    Friend WithEvents _typeLabel As System.Windows.Forms.Label
    Friend WithEvents _unitLabel As System.Windows.Forms.Label
    Friend WithEvents _unitCapture As objCaptura.Captura
    Friend WithEvents _stockLabel As System.Windows.Forms.Label
    Friend WithEvents _barcodeLabel As System.Windows.Forms.Label
    Friend WithEvents _supplierLabel As System.Windows.Forms.Label
    Friend WithEvents _brandLabel As System.Windows.Forms.Label
    Friend WithEvents _categoryLabel As System.Windows.Forms.Label
    Friend WithEvents _categoryBox As System.Windows.Forms.TextBox
    Friend WithEvents _notesLabel As System.Windows.Forms.Label
    Friend WithEvents _notesPanel As System.Windows.Forms.Panel
    Friend WithEvents _flagsPanel As System.Windows.Forms.Panel
    Friend WithEvents _activeCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _flagsCapture As objCaptura.Captura
End Class
