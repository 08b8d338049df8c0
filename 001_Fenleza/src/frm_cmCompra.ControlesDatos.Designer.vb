Partial Class frm_cmCompra
    Inherits frmDatos

    Friend WithEvents headerPanel As System.Windows.Forms.Panel
    Friend WithEvents saveButton As System.Windows.Forms.Button
    Friend WithEvents cancelButton As System.Windows.Forms.Button
    Friend WithEvents printButton As System.Windows.Forms.Button
    Friend WithEvents referenceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents referenceLabel As System.Windows.Forms.Label
    Friend WithEvents detailPanel As System.Windows.Forms.Panel
    Friend WithEvents captureControl As objCaptura.Captura
    Friend WithEvents detailPanel2 As System.Windows.Forms.Panel
    Friend WithEvents footerPanel As System.Windows.Forms.Panel
    Friend WithEvents amountPanel As System.Windows.Forms.Panel
    Friend WithEvents amountLabel As System.Windows.Forms.Label
    Friend WithEvents paymentMethod As DrataLor.ocxFormaPago
    Friend WithEvents currencyControl As DrataLor.ocxMostrarMoneda
    Friend WithEvents currencyLabel As System.Windows.Forms.Label
    Friend WithEvents customerLabel As System.Windows.Forms.Label
    Friend WithEvents customerLabel2 As System.Windows.Forms.Label
    Friend WithEvents customerCode As DrataLor.ocxCodigoCliente
    Friend WithEvents documentFolio As DrataLor.ocxFolioDocumento
    Friend WithEvents buttonPanel As System.Windows.Forms.Panel
    Friend WithEvents documentConcept As DrataLor.ocxConceptoDocumento
    Friend WithEvents conceptLabel As System.Windows.Forms.Label
    Friend WithEvents bottomPanel As System.Windows.Forms.Panel
    Friend WithEvents linePanel As System.Windows.Forms.Panel
    Friend WithEvents dateLabel As System.Windows.Forms.Label
    Friend WithEvents notesPanel As System.Windows.Forms.Panel
    Friend WithEvents toolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents bottomPanel2 As System.Windows.Forms.Panel
    Friend WithEvents captureBottom As objCaptura.Captura
    Friend WithEvents newButton As System.Windows.Forms.Button
    Friend WithEvents deleteButton As System.Windows.Forms.Button
    Friend WithEvents deleteButton2 As System.Windows.Forms.Button
    Friend WithEvents closeButton As System.Windows.Forms.Button
    Friend WithEvents editButton As System.Windows.Forms.Button
    Friend WithEvents exitButton As System.Windows.Forms.Button
    Friend WithEvents gridPanel As System.Windows.Forms.Panel
    Friend WithEvents dataLookup As ContentHost
    Friend WithEvents filterPanel As System.Windows.Forms.Panel
    Friend WithEvents pricePanel As System.Windows.Forms.Panel
    Friend WithEvents codeBox As System.Windows.Forms.TextBox
End Class
