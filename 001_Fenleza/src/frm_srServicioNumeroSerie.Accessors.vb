' Control fields of frm_srServicioNumeroSerie that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_srServicioNumeroSerie
    Friend Function GetActionToolStrip() As System.Windows.Forms.ToolStrip
        Return _actionToolStrip
    End Function
    Friend Sub SetActionToolStrip(ByVal value As System.Windows.Forms.ToolStrip)
        _actionToolStrip = value
    End Sub
    Friend WithEvents AvailableScheduleControl As DrataLor.ocxHorarioHabil
    Friend Function GetAvailableScheduleControl() As DrataLor.ocxHorarioHabil
        Return AvailableScheduleControl
    End Function
    Friend Sub SetAvailableScheduleControl(ByVal value As DrataLor.ocxHorarioHabil)
        AvailableScheduleControl = value
    End Sub
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend Function GetBottomPanel() As System.Windows.Forms.Panel
        Return BottomPanel
    End Function
    Friend Sub SetBottomPanel(ByVal value As System.Windows.Forms.Panel)
        BottomPanel = value
    End Sub
    Friend Function GetBrandLabel() As System.Windows.Forms.Label
        Return _brandLabel
    End Function
    Friend Sub SetBrandLabel(ByVal value As System.Windows.Forms.Label)
        _brandLabel = value
    End Sub
    Friend Function GetButtonPanel() As System.Windows.Forms.Panel
        Return _buttonPanel
    End Function
    Friend Sub SetButtonPanel(ByVal value As System.Windows.Forms.Panel)
        _buttonPanel = value
    End Sub
    Friend Function GetCancelButton() As System.Windows.Forms.Panel
        Return DetailsPanel
    End Function
    Friend WithEvents CaptureControl As objCaptura.Captura
    Friend Function GetCaptureControl() As objCaptura.Captura
        Return CaptureControl
    End Function
    Friend Sub SetCaptureControl(ByVal value As objCaptura.Captura)
        CaptureControl = value
    End Sub
    Friend Function GetChildForm() As ColumnSetupControl
        Return ValueSource
    End Function
    Friend Function GetCodeLabel() As System.Windows.Forms.Label
        Return _codeLabel
    End Function
    Friend Sub SetCodeLabel(ByVal value As System.Windows.Forms.Label)
        _codeLabel = value
    End Sub
    Friend Function GetCommandPanel() As System.Windows.Forms.Panel
        Return _commandPanel
    End Function
    Friend Sub SetCommandPanel(ByVal value As System.Windows.Forms.Panel)
        _commandPanel = value
    End Sub
    Friend WithEvents ContactNameLabel As System.Windows.Forms.Label
    Friend Sub SetContactNameLabel(ByVal value As System.Windows.Forms.Label)
        ContactNameLabel = value
    End Sub
    Friend WithEvents ContactPanel As System.Windows.Forms.Panel
    Friend Sub SetContactPanel(ByVal value As System.Windows.Forms.Panel)
        ContactPanel = value
    End Sub
    Friend WithEvents ContainerPanel As System.Windows.Forms.Panel
    Friend Function GetContainerPanel() As System.Windows.Forms.Panel
        Return ContainerPanel
    End Function
    Friend Sub SetContainerPanel(ByVal value As System.Windows.Forms.Panel)
        ContainerPanel = value
    End Sub
    Friend WithEvents CustomerCodeControl As DrataLor.ocxCodigoCliente
    Friend Function GetCustomerCodeControl() As DrataLor.ocxCodigoCliente
        Return CustomerCodeControl
    End Function
    Friend Sub SetCustomerCodeControl(ByVal value As DrataLor.ocxCodigoCliente)
        CustomerCodeControl = value
    End Sub
    Friend Function GetCustomerCodeTextBox() As System.Windows.Forms.TextBox
        Return _customerCodeTextBox
    End Function
    Friend Sub SetCustomerCodeTextBox(ByVal value As System.Windows.Forms.TextBox)
        _customerCodeTextBox = value
    End Sub
    Friend Function GetCustomerLabel() As System.Windows.Forms.Label
        Return _customerLabel
    End Function
    Friend Sub SetCustomerLabel(ByVal value As System.Windows.Forms.Label)
        _customerLabel = value
    End Sub
    Friend Function GetCustomerLabel2() As System.Windows.Forms.Label
        Return _customerLabel2
    End Function
    Friend Sub SetCustomerLabel2(ByVal value As System.Windows.Forms.Label)
        _customerLabel2 = value
    End Sub
    Friend WithEvents CustomerNameTextBox As System.Windows.Forms.TextBox
    Friend Function GetCustomerNameTextBox() As System.Windows.Forms.TextBox
        Return CustomerNameTextBox
    End Function
    Friend Sub SetCustomerNameTextBox(ByVal value As System.Windows.Forms.TextBox)
        CustomerNameTextBox = value
    End Sub
    Friend WithEvents DataSource As DocumentLinesPanel
    Friend Function GetDataSource() As DocumentLinesPanel
        Return DataSource
    End Function
    Friend Sub SetDataSource(ByVal value As DocumentLinesPanel)
        DataSource = value
    End Sub
    Friend Function GetDateLabel() As System.Windows.Forms.Label
        Return _dateLabel
    End Function
    Friend Sub SetDateLabel(ByVal value As System.Windows.Forms.Label)
        _dateLabel = value
    End Sub
    Friend WithEvents DescriptionBox As System.Windows.Forms.TextBox
    Friend Function GetDescriptionBox() As System.Windows.Forms.TextBox
        Return DescriptionBox
    End Function
    Friend Sub SetDescriptionBox(ByVal value As System.Windows.Forms.TextBox)
        DescriptionBox = value
    End Sub
    Friend Function GetDescriptionLabel() As System.Windows.Forms.Label
        Return _descriptionLabel
    End Function
    Friend Sub SetDescriptionLabel(ByVal value As System.Windows.Forms.Label)
        _descriptionLabel = value
    End Sub
    Friend WithEvents DescriptionLabel2 As System.Windows.Forms.Label
    Friend Function GetDescriptionLabel2() As System.Windows.Forms.Label
        Return DescriptionLabel2
    End Function
    Friend Sub SetDescriptionLabel2(ByVal value As System.Windows.Forms.Label)
        DescriptionLabel2 = value
    End Sub
    Friend Function GetDetailGrid() As System.Windows.Forms.DataGridView
        Return _detailGrid
    End Function
    Friend Sub SetDetailGrid(ByVal value As System.Windows.Forms.DataGridView)
        _detailGrid = value
    End Sub
    Friend WithEvents DetailsPanel As System.Windows.Forms.Panel
    Friend Function GetDetailsPanel() As System.Windows.Forms.Panel
        Return DetailsPanel
    End Function
    Friend Sub SetDetailsPanel(ByVal value As System.Windows.Forms.Panel)
        DetailsPanel = value
    End Sub
    Friend WithEvents EnableCheckBox As System.Windows.Forms.CheckBox
    Friend Function GetEnableCheckBox() As System.Windows.Forms.CheckBox
        Return EnableCheckBox
    End Function
    Friend Sub SetEnableCheckBox(ByVal value As System.Windows.Forms.CheckBox)
        EnableCheckBox = value
    End Sub
    Friend WithEvents ExpiryLabel As System.Windows.Forms.Label
    Friend Function GetExpiryLabel() As System.Windows.Forms.Label
        Return ExpiryLabel
    End Function
    Friend Sub SetExpiryLabel(ByVal value As System.Windows.Forms.Label)
        ExpiryLabel = value
    End Sub
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend Function GetFilterPanel() As System.Windows.Forms.Panel
        Return FilterPanel
    End Function
    Friend Sub SetFilterPanel(ByVal value As System.Windows.Forms.Panel)
        FilterPanel = value
    End Sub
    Friend Function GetFooterPanel() As System.Windows.Forms.Panel
        Return _footerPanel
    End Function
    Friend Sub SetFooterPanel(ByVal value As System.Windows.Forms.Panel)
        _footerPanel = value
    End Sub
    Friend WithEvents InfoProvider As DocumentItemsPanel
    Friend Function GetInfoProvider() As DocumentItemsPanel
        Return InfoProvider
    End Function
    Friend Sub SetInfoProvider(ByVal value As DocumentItemsPanel)
        InfoProvider = value
    End Sub
    Friend WithEvents InputBox As System.Windows.Forms.TextBox
    Friend Function GetInputBox() As System.Windows.Forms.TextBox
        Return InputBox
    End Function
    Friend Sub SetInputBox(ByVal value As System.Windows.Forms.TextBox)
        InputBox = value
    End Sub
    Friend WithEvents ItemsGrid As System.Windows.Forms.DataGridView
    Friend Function GetItemsGrid() As System.Windows.Forms.DataGridView
        Return ItemsGrid
    End Function
    Friend Sub SetItemsGrid(ByVal value As System.Windows.Forms.DataGridView)
        ItemsGrid = value
    End Sub
    Friend Function GetMainPanel() As System.Windows.Forms.Panel
        Return _mainPanel
    End Function
    Friend Sub SetMainPanel(ByVal value As System.Windows.Forms.Panel)
        _mainPanel = value
    End Sub
    Friend WithEvents MainPanel2 As System.Windows.Forms.Panel
    Friend Function GetMainPanel2() As System.Windows.Forms.Panel
        Return MainPanel2
    End Function
    Friend Sub SetMainPanel2(ByVal value As System.Windows.Forms.Panel)
        MainPanel2 = value
    End Sub
    Friend Function GetModelLabel() As System.Windows.Forms.Label
        Return _modelLabel
    End Function
    Friend Sub SetModelLabel(ByVal value As System.Windows.Forms.Label)
        _modelLabel = value
    End Sub
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend Function GetNoteLabel() As System.Windows.Forms.Label
        Return NoteLabel
    End Function
    Friend Sub SetNoteLabel(ByVal value As System.Windows.Forms.Label)
        NoteLabel = value
    End Sub
    Friend WithEvents NotesBox As System.Windows.Forms.TextBox
    Friend Function GetNotesBox() As System.Windows.Forms.TextBox
        Return NotesBox
    End Function
    Friend Sub SetNotesBox(ByVal value As System.Windows.Forms.TextBox)
        NotesBox = value
    End Sub
    Friend Function GetNotesLabel() As System.Windows.Forms.Label
        Return _notesLabel
    End Function
    Friend Sub SetNotesLabel(ByVal value As System.Windows.Forms.Label)
        _notesLabel = value
    End Sub
    Friend Function GetNotesTextBox() As System.Windows.Forms.TextBox
        Return _notesTextBox
    End Function
    Friend Sub SetNotesTextBox(ByVal value As System.Windows.Forms.TextBox)
        _notesTextBox = value
    End Sub
    Friend WithEvents PersonalControl As DrataLor.ocxPersonal
    Friend Function GetPersonalControl() As DrataLor.ocxPersonal
        Return PersonalControl
    End Function
    Friend Sub SetPersonalControl(ByVal value As DrataLor.ocxPersonal)
        PersonalControl = value
    End Sub
    Friend WithEvents Profile As RecordBrowserControl
    Friend Function GetProfile() As RecordBrowserControl
        Return Profile
    End Function
    Friend Sub SetProfile(ByVal value As RecordBrowserControl)
        Profile = value
    End Sub
    Friend WithEvents QuantityBox As System.Windows.Forms.TextBox
    Friend Function GetQuantityBox() As System.Windows.Forms.TextBox
        Return QuantityBox
    End Function
    Friend Sub SetQuantityBox(ByVal value As System.Windows.Forms.TextBox)
        QuantityBox = value
    End Sub
    Friend Function GetQuantityLabel() As System.Windows.Forms.Label
        Return _quantityLabel
    End Function
    Friend Sub SetQuantityLabel(ByVal value As System.Windows.Forms.Label)
        _quantityLabel = value
    End Sub
    Friend Function GetQuantityLabel2() As System.Windows.Forms.Label
        Return _quantityLabel2
    End Function
    Friend Sub SetQuantityLabel2(ByVal value As System.Windows.Forms.Label)
        _quantityLabel2 = value
    End Sub
    Friend WithEvents ReceiptBox As System.Windows.Forms.TextBox
    Friend Function GetReceiptBox() As System.Windows.Forms.TextBox
        Return ReceiptBox
    End Function
    Friend Sub SetReceiptBox(ByVal value As System.Windows.Forms.TextBox)
        ReceiptBox = value
    End Sub
    Friend WithEvents ReceiptLabel As System.Windows.Forms.Label
    Friend Function GetReceiptLabel() As System.Windows.Forms.Label
        Return ReceiptLabel
    End Function
    Friend Sub SetReceiptLabel(ByVal value As System.Windows.Forms.Label)
        ReceiptLabel = value
    End Sub
    Friend WithEvents ReferenceBox As System.Windows.Forms.TextBox
    Friend Function GetReferenceBox() As System.Windows.Forms.TextBox
        Return ReferenceBox
    End Function
    Friend Sub SetReferenceBox(ByVal value As System.Windows.Forms.TextBox)
        ReferenceBox = value
    End Sub
    Friend Function GetReferenceLabel() As System.Windows.Forms.Label
        Return _referenceLabel
    End Function
    Friend Sub SetReferenceLabel(ByVal value As System.Windows.Forms.Label)
        _referenceLabel = value
    End Sub
    Friend WithEvents ReferenceLabel2 As System.Windows.Forms.Label
    Friend Function GetReferenceLabel2() As System.Windows.Forms.Label
        Return ReferenceLabel2
    End Function
    Friend Sub SetReferenceLabel2(ByVal value As System.Windows.Forms.Label)
        ReferenceLabel2 = value
    End Sub
    Friend WithEvents SecondaryPanel As System.Windows.Forms.Panel
    Friend Function GetSecondaryPanel() As System.Windows.Forms.Panel
        Return SecondaryPanel
    End Function
    Friend Sub SetSecondaryPanel(ByVal value As System.Windows.Forms.Panel)
        SecondaryPanel = value
    End Sub
    Friend WithEvents SelectionSource As CounterView
    Friend Sub SetSelectionSource(ByVal value As CounterView)
        SelectionSource = value
    End Sub
    Friend WithEvents SerialNumberBox As System.Windows.Forms.TextBox
    Friend Function GetSerialNumberBox() As System.Windows.Forms.TextBox
        Return SerialNumberBox
    End Function
    Friend Sub SetSerialNumberBox(ByVal value As System.Windows.Forms.TextBox)
        SerialNumberBox = value
    End Sub
    Friend WithEvents SerialNumberTextBox As System.Windows.Forms.TextBox
    Friend Function GetSerialNumberTextBox() As System.Windows.Forms.TextBox
        Return SerialNumberTextBox
    End Function
    Friend Sub SetSerialNumberTextBox(ByVal value As System.Windows.Forms.TextBox)
        SerialNumberTextBox = value
    End Sub
    Friend WithEvents SerialNumbersLabel As New System.Windows.Forms.Label
    Friend Function GetSerialNumbersLabel() As System.Windows.Forms.Label
        Return SerialNumbersLabel
    End Function
    Friend WithEvents ServiceLabel As System.Windows.Forms.Label
    Friend Function GetServiceLabel() As System.Windows.Forms.Label
        Return ServiceLabel
    End Function
    Friend Sub SetServiceLabel(ByVal value As System.Windows.Forms.Label)
        ServiceLabel = value
    End Sub
    Friend WithEvents ShippingAddressLabel As System.Windows.Forms.Label
    Friend Function GetShippingAddressLabel() As System.Windows.Forms.Label
        Return ShippingAddressLabel
    End Function
    Friend Sub SetShippingAddressLabel(ByVal value As System.Windows.Forms.Label)
        ShippingAddressLabel = value
    End Sub
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend Function GetSidePanel() As System.Windows.Forms.Panel
        Return SidePanel
    End Function
    Friend Sub SetSidePanel(ByVal value As System.Windows.Forms.Panel)
        SidePanel = value
    End Sub
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend Function GetStatusLabel() As System.Windows.Forms.Label
        Return StatusLabel
    End Function
    Friend Sub SetStatusLabel(ByVal value As System.Windows.Forms.Label)
        StatusLabel = value
    End Sub
    Friend WithEvents StatusLabel2 As System.Windows.Forms.Label
    Friend Function GetStatusLabel2() As System.Windows.Forms.Label
        Return StatusLabel2
    End Function
    Friend Sub SetStatusLabel2(ByVal value As System.Windows.Forms.Label)
        StatusLabel2 = value
    End Sub
    Friend WithEvents SupervisorControl As DrataLor.ocxPersonal
    Friend Function GetSupervisorControl() As DrataLor.ocxPersonal
        Return SupervisorControl
    End Function
    Friend Sub SetSupervisorControl(ByVal value As DrataLor.ocxPersonal)
        SupervisorControl = value
    End Sub
    Friend WithEvents SupervisorLabel As System.Windows.Forms.Label
    Friend Function GetSupervisorLabel() As System.Windows.Forms.Label
        Return SupervisorLabel
    End Function
    Friend Sub SetSupervisorLabel(ByVal value As System.Windows.Forms.Label)
        SupervisorLabel = value
    End Sub
    Friend WithEvents SupervisorPanel As System.Windows.Forms.Panel
    Friend Function GetSupervisorPanel() As System.Windows.Forms.Panel
        Return SupervisorPanel
    End Function
    Friend Sub SetSupervisorPanel(ByVal value As System.Windows.Forms.Panel)
        SupervisorPanel = value
    End Sub
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend Function GetTitleLabel() As System.Windows.Forms.Label
        Return TitleLabel
    End Function
    Friend Sub SetTitleLabel(ByVal value As System.Windows.Forms.Label)
        TitleLabel = value
    End Sub
    Friend WithEvents TitleLabel2 As System.Windows.Forms.Label
    Friend Function GetTitleLabel2() As System.Windows.Forms.Label
        Return TitleLabel2
    End Function
    Friend Sub SetTitleLabel2(ByVal value As System.Windows.Forms.Label)
        TitleLabel2 = value
    End Sub
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend Function GetToolStrip() As System.Windows.Forms.ToolStrip
        Return ToolStrip
    End Function
    Friend Sub SetToolStrip(ByVal value As System.Windows.Forms.ToolStrip)
        ToolStrip = value
    End Sub
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend Function GetToolbarPanel() As System.Windows.Forms.Panel
        Return ToolbarPanel
    End Function
    Friend Sub SetToolbarPanel(ByVal value As System.Windows.Forms.Panel)
        ToolbarPanel = value
    End Sub
    Friend WithEvents ToolbarPanel2 As System.Windows.Forms.Panel
    Friend Function GetToolbarPanel2() As System.Windows.Forms.Panel
        Return ToolbarPanel2
    End Function
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend Function GetTotalLabel() As System.Windows.Forms.Label
        Return TotalLabel
    End Function
    Friend Sub SetTotalLabel(ByVal value As System.Windows.Forms.Label)
        TotalLabel = value
    End Sub
    Friend WithEvents ValidationBox As System.Windows.Forms.TextBox
    Friend Function GetValidationBox() As System.Windows.Forms.TextBox
        Return ValidationBox
    End Function
    Friend Sub SetValidationBox(ByVal value As System.Windows.Forms.TextBox)
        ValidationBox = value
    End Sub
    Friend Function GetValidationSource() As CounterView
        Return SelectionSource
    End Function
    Friend WithEvents ValueSource As ColumnSetupControl
    Friend Function GetValueSource() As ColumnSetupControl
        Return ValueSource
    End Function
    Friend Sub SetValueSource(ByVal value As ColumnSetupControl)
        ValueSource = value
    End Sub
End Class
