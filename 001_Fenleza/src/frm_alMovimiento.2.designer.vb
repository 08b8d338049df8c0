Partial Class frm_alMovimiento
    Inherits frmDatos

    Friend WithEvents _mainPanel As System.Windows.Forms.Panel
    Friend WithEvents _buttonOne As System.Windows.Forms.Button
    Friend WithEvents _buttonTwo As System.Windows.Forms.Button
    Friend WithEvents _buttonThree As System.Windows.Forms.Button
    Friend WithEvents _entryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _labelOne As System.Windows.Forms.Label
    Friend WithEvents _headerPanel As System.Windows.Forms.Panel
    Friend WithEvents _captureInput As objCaptura.Captura
    Friend WithEvents _contentPanel As System.Windows.Forms.Panel
    Friend WithEvents _labelTwo As System.Windows.Forms.Label
    Friend WithEvents _footerPanel As System.Windows.Forms.Panel
    Friend WithEvents _inputPanel As System.Windows.Forms.Panel
    Friend WithEvents _currencyDisplay As DrataLor.ocxMostrarMoneda
    Friend WithEvents _documentFolioControl As DrataLor.ocxFolioDocumento
    Friend WithEvents _documentConceptControl As DrataLor.ocxConceptoDocumento
    Friend WithEvents _clientLabel As System.Windows.Forms.Label
    Friend WithEvents _clientCodeInput As DrataLor.ocxCodigoCliente
    Friend WithEvents _amountLabel As System.Windows.Forms.Label
    Friend WithEvents _referenceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _labelFive As System.Windows.Forms.Label
    Friend WithEvents _detailPanel As System.Windows.Forms.Panel
    Friend WithEvents _panelSeven As System.Windows.Forms.Panel
    Friend WithEvents _dateLabel As System.Windows.Forms.Label
    Friend WithEvents _customerCodeControlTwo As DrataLor.ocxCodigoCliente
    Friend WithEvents _actionPanel As System.Windows.Forms.Panel
    Friend WithEvents _captureTwo As objCaptura.Captura
    Friend WithEvents _applyButton As System.Windows.Forms.Button
    Friend WithEvents _buttonFive As System.Windows.Forms.Button
    Friend WithEvents _buttonSix As System.Windows.Forms.Button
    Friend WithEvents _linesPanel As System.Windows.Forms.Panel
    Friend WithEvents _filterPanel As System.Windows.Forms.Panel
    Friend WithEvents _legendPanel As System.Windows.Forms.Panel
    Friend WithEvents _personnelInput As DrataLor.ocxPersonal
    Friend WithEvents _labelSeven As System.Windows.Forms.Label
    Friend WithEvents _menuToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _buttonSeven As System.Windows.Forms.Button
    Friend WithEvents _buttonEight As System.Windows.Forms.Button
    Friend WithEvents _buttonsPanel As System.Windows.Forms.Panel
    Friend WithEvents _gridPanel As System.Windows.Forms.Panel
    Friend WithEvents _commentTextBox As System.Windows.Forms.TextBox
End Class
