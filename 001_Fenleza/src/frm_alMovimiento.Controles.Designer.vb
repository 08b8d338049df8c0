Partial Class frm_alMovimiento
    Inherits frmDatos

    Friend WithEvents _buttonOne As System.Windows.Forms.Button
    Friend WithEvents _buttonTwo As System.Windows.Forms.Button
    Friend WithEvents _buttonThree As System.Windows.Forms.Button
    Friend WithEvents _labelOne As System.Windows.Forms.Label
    Friend WithEvents _labelTwo As System.Windows.Forms.Label
    Friend WithEvents _documentFolioControl As DrataLor.ocxFolioDocumento
    Friend WithEvents _documentConceptControl As DrataLor.ocxConceptoDocumento
    Friend WithEvents _labelFive As System.Windows.Forms.Label
    Friend WithEvents _panelSeven As System.Windows.Forms.Panel
    Friend WithEvents _customerCodeControlTwo As DrataLor.ocxCodigoCliente
    Friend WithEvents _captureTwo As objCaptura.Captura
    Friend WithEvents _buttonFive As System.Windows.Forms.Button
    Friend WithEvents _buttonSix As System.Windows.Forms.Button
    Friend WithEvents _labelSeven As System.Windows.Forms.Label
    Friend WithEvents _buttonSeven As System.Windows.Forms.Button
    Friend WithEvents _buttonEight As System.Windows.Forms.Button
End Class
