Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls, not only this form.
    ''' </summary>
    Friend WithEvents _panelActions As Panel
    Friend WithEvents _buttonSixthAction As Button
    Friend WithEvents _labelActions As Label
    Friend WithEvents _panelPersonnel As Panel
    Friend WithEvents _personnelThree As DrataLor.ocxPersonal
    Friend WithEvents _labelPersonnel As Label
    Friend WithEvents _panelSeries As Panel
    Friend WithEvents _seriesLotControl As ContentHost
    Friend WithEvents _panelFolioSection As Panel
    Friend WithEvents _panelNotes As Panel
    Friend WithEvents _panelReference As Panel
    Friend WithEvents _textBoxReference As TextBox
    Friend WithEvents _labelReference As Label
    Friend WithEvents _panelAmount As Panel
    Friend WithEvents _textBoxAmount As TextBox
    Friend WithEvents _labelAmount As Label
    Friend WithEvents _labelTotal As Label
    Friend WithEvents _documentHelper As DateDisplay
    Friend WithEvents _folioHelper As PaymentSummaryControl
    Friend WithEvents _panelDue As Panel
    Friend WithEvents _labelDue As Label
    Friend WithEvents _customerCodeSecond As DrataLor.ocxCodigoCliente
    Friend WithEvents _labelCustomerSecond As Label
    Friend WithEvents _checkBoxEnabled As CheckBox
    Friend WithEvents _panelCheck As Panel
    Friend WithEvents _labelCheckFirst As Label
    Friend WithEvents _labelCheckSecond As Label
    Friend WithEvents _panelExtra As Panel
    Friend WithEvents _panelInput As Panel
    Friend WithEvents _textBoxInput As TextBox
    Friend WithEvents _labelInput As Label
    Friend WithEvents _panelButtons As Panel
    Friend WithEvents _buttonInputOne As Button
    Friend WithEvents _labelButtonOne As Label
    Friend WithEvents _buttonInputTwo As Button
    Friend WithEvents _labelButtonTwo As Label
    Friend WithEvents _buttonInputThree As Button
    Friend WithEvents _panelTail As Panel
    Friend WithEvents _panelTailTwo As Panel
    Friend WithEvents _labelTail As Label
    Friend WithEvents _buttonTail As Button
    Friend WithEvents _labelTailTwo As Label
    Friend WithEvents _documentConceptSecond As DrataLor.ocxConceptoDocumento
    Friend WithEvents _panelLast As Panel
    Friend WithEvents _panelLastTwo As Panel
    Friend WithEvents _panelLastThree As Panel
    Friend WithEvents _labelLast As Label
    Friend WithEvents _fiscalCatalog As DrataLor.ocxCatalogoFiscal
    Friend WithEvents _containerPanel As Panel
End Class
