Partial NotInheritable Class LineCaptureControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents _summaryPanel As System.Windows.Forms.Panel
    Friend WithEvents _totalPanel As System.Windows.Forms.Panel
    Friend WithEvents _totalLabel As System.Windows.Forms.Label
    Friend WithEvents _subtotalLabel As System.Windows.Forms.Label
    Friend WithEvents _discountPanel As System.Windows.Forms.Panel
    Private WithEvents _discountButton As System.Windows.Forms.Button
    Friend WithEvents _taxPanel As System.Windows.Forms.Panel
    Friend WithEvents _taxContainer As System.Windows.Forms.Panel
    Friend WithEvents _notesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _notesLabel As System.Windows.Forms.Label
    Friend WithEvents _cashOptionButton As System.Windows.Forms.RadioButton
    Friend WithEvents _cashLabel As System.Windows.Forms.Label
    Friend WithEvents _cardPanel As System.Windows.Forms.Panel
    Friend WithEvents _cardContainer As System.Windows.Forms.Panel
    Friend WithEvents _cardButton As System.Windows.Forms.Button
    Friend WithEvents _cardLabel As System.Windows.Forms.Label
    Friend WithEvents _cancelButton As System.Windows.Forms.Button
    Friend WithEvents _cancelLabel As System.Windows.Forms.Label
    Friend WithEvents _buttonPanel As System.Windows.Forms.Panel
    Friend WithEvents _acceptButton As System.Windows.Forms.Button
    Friend WithEvents _closeButton As System.Windows.Forms.Button
    Friend WithEvents _itemsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _creditOptionButton As System.Windows.Forms.RadioButton
    Friend WithEvents _searchButton As System.Windows.Forms.Button
    Friend WithEvents _searchPanel As System.Windows.Forms.Panel
    Friend WithEvents _taxIncludedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _quantityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _quantityLabel As System.Windows.Forms.Label
    Friend WithEvents _priceLabel As System.Windows.Forms.Label
    Friend WithEvents _pricePanel As System.Windows.Forms.Panel
    Friend WithEvents _currencyDisplay As DrataLor.ocxMostrarMoneda
    Friend WithEvents _roundCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _amountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _amountLabel As System.Windows.Forms.Label
    Friend WithEvents _totalCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents _headerSeparatorPanel As System.Windows.Forms.Panel
    Friend WithEvents _bodyPanel As System.Windows.Forms.Panel
    Friend WithEvents _clientPanel As System.Windows.Forms.Panel
    Friend WithEvents _clientLabel As System.Windows.Forms.Label
    Friend WithEvents _giftCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _transferOptionButton As System.Windows.Forms.RadioButton
    Friend WithEvents PrimaryRadio As System.Windows.Forms.RadioButton
End Class
