Partial Class frm_atConclusionOrdenTrabajo
    Inherits frmDatos

    Friend WithEvents _headerPanel As System.Windows.Forms.Panel
    Friend WithEvents _bodyPanel As System.Windows.Forms.Panel
    Friend WithEvents _capture As objCaptura.Captura
    Friend WithEvents _notesPanel As System.Windows.Forms.Panel
    Friend WithEvents _notesLabel As System.Windows.Forms.Label
    Friend WithEvents _dateRowPanel As System.Windows.Forms.Panel
    Friend WithEvents _timeRowPanel As System.Windows.Forms.Panel
    Friend WithEvents _timeLabel As System.Windows.Forms.Label
    Friend WithEvents _folioPanel As System.Windows.Forms.Panel
    Friend WithEvents _folioInnerPanel As System.Windows.Forms.Panel
    Friend WithEvents _folioTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _folioLabel As System.Windows.Forms.Label
    Friend WithEvents _descriptionLabel As System.Windows.Forms.Label
    Friend WithEvents _descriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _commentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _commentLabel As System.Windows.Forms.Label
    Friend WithEvents _acceptButton As System.Windows.Forms.Button
    Friend WithEvents _statusLabel As System.Windows.Forms.Label
    Friend WithEvents _documentPanel As System.Windows.Forms.Panel
    Friend WithEvents _folioDocumentControl As DrataLor.ocxFolioDocumento
    Friend WithEvents _signaturePanel As System.Windows.Forms.Panel
    Friend WithEvents _closingPanel As System.Windows.Forms.Panel
    Friend WithEvents _closingDateLabel As System.Windows.Forms.Label
    Friend WithEvents _closingTimeLabel As System.Windows.Forms.Label
    Friend WithEvents _technicianLabel As System.Windows.Forms.Label
    Friend WithEvents _clientLabel As System.Windows.Forms.Label
    Friend WithEvents _equipmentLabel As System.Windows.Forms.Label
    Friend WithEvents _laborPanel As System.Windows.Forms.Panel
    Friend WithEvents _partsPanel As System.Windows.Forms.Panel
    Friend WithEvents _extraPanel As System.Windows.Forms.Panel
    Friend WithEvents _printButton As System.Windows.Forms.Button
    Friend WithEvents _totalLabel As System.Windows.Forms.Label
    Friend WithEvents _toolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents _startTimePicker As DrataLor.ocxSeleccionarHora
    Friend WithEvents _endTimePicker As DrataLor.ocxSeleccionarHora
    Friend WithEvents _breakTimePicker As DrataLor.ocxSeleccionarHora
    Friend WithEvents _technicianSelector As DrataLor.ocxPersonal
    Friend WithEvents _searchButton As System.Windows.Forms.Button
    Friend WithEvents _searchPanel As System.Windows.Forms.Panel
    Friend WithEvents _searchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _searchLabel As System.Windows.Forms.Label
    Friend WithEvents _clientNameLabel As System.Windows.Forms.Label
    Friend WithEvents _clientNameTextBox As System.Windows.Forms.TextBox
End Class
