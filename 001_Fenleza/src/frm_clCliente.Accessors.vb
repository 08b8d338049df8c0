' Control fields of frm_clCliente that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_clCliente
    Friend WithEvents AccountsReceivablePanel As New System.Windows.Forms.Panel
    Friend Function GetAccountsReceivablePanel() As System.Windows.Forms.Panel
        Return AccountsReceivablePanel
    End Function
    Friend WithEvents ActionPanel As System.Windows.Forms.Panel
    Friend Function GetActionPanel() As System.Windows.Forms.Panel
        Return ActionPanel
    End Function
    Friend Function GetActionsPanel() As System.Windows.Forms.Panel
        Return Section28
    End Function
    Friend WithEvents ActiveCheckBox As System.Windows.Forms.CheckBox
    Friend Function GetActiveCheckBox() As System.Windows.Forms.CheckBox
        Return ActiveCheckBox
    End Function
    Friend WithEvents ActiveCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents AddressEditor As ButtonListPanel
    Friend Function GetAddressEditor() As ButtonListPanel
        Return AddressEditor
    End Function
    Friend WithEvents AddressLabel As System.Windows.Forms.Label
    Friend WithEvents AddressPanel As System.Windows.Forms.Panel
    Friend Function GetAdvanceCapture() As Object
        Return PrimaryCapture
    End Function
    Friend Function GetAliasTextBox() As System.Windows.Forms.TextBox
        Return FirstLineTextBox
    End Function
    Friend Function GetAlternateCapture() As objCaptura.Captura
        Return SecondAddressCapture
    End Function
    Friend WithEvents AssociationTextBox As New System.Windows.Forms.TextBox
    Friend Function GetAssociationTextBox() As System.Windows.Forms.TextBox
        Return AssociationTextBox
    End Function
    Friend WithEvents AutoCheckBox As System.Windows.Forms.CheckBox
    Friend Function GetAutoReferenceOption() As System.Windows.Forms.CheckBox
        Return Option06
    End Function
    Friend WithEvents BannerPanel As System.Windows.Forms.Panel
    Friend Function GetBannerPanel() As System.Windows.Forms.Panel
        Return BannerPanel
    End Function
    Friend WithEvents BottomCaption As System.Windows.Forms.Label
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend Property ButtonPanel() As System.Windows.Forms.Panel
        Get
            Return _buttonPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _buttonPanel = value
        End Set
    End Property
    Friend WithEvents ButtonsPanel As System.Windows.Forms.Panel
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
    Friend Function GetCancelButton2() As System.Windows.Forms.Button
        Return CancelButton2
    End Function
    Friend WithEvents Caption02 As System.Windows.Forms.Label
    Friend WithEvents Caption09 As System.Windows.Forms.Label
    Friend WithEvents Caption13 As System.Windows.Forms.Label
    Friend WithEvents Caption15 As System.Windows.Forms.Label
    Friend WithEvents Caption23 As System.Windows.Forms.Label
    Friend WithEvents Caption24 As System.Windows.Forms.Label
    Friend WithEvents Caption35 As System.Windows.Forms.Label
    Friend WithEvents Caption41 As System.Windows.Forms.Label
    Friend WithEvents Caption42 As System.Windows.Forms.Label
    Friend WithEvents Caption45 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents CaptureControl As objCaptura.Captura
    Friend Function GetCaptureControl() As objCaptura.Captura
        Return CaptureControl
    End Function
    Friend WithEvents CaptureControl2 As objCaptura.Captura
    Friend Function GetCaptureControl2() As objCaptura.Captura
        Return CaptureControl2
    End Function
    Friend Function GetCapturePanel() As System.Windows.Forms.Panel
        Return HintPanel
    End Function
    Friend WithEvents CaptureSource As objCaptura.Captura
    Friend Function GetCaptureSource() As objCaptura.Captura
        Return CaptureSource
    End Function
    Friend WithEvents CaptureSource2 As ButtonListPanel
    Friend Function GetCaptureSource2() As ButtonListPanel
        Return CaptureSource2
    End Function
    Friend WithEvents ChargesButton As New System.Windows.Forms.Button
    Friend Function GetChargesButton() As System.Windows.Forms.Button
        Return ChargesButton
    End Function
    Friend WithEvents ChoiceLabel As System.Windows.Forms.Label
    Friend WithEvents CityLabel As System.Windows.Forms.Label
    Friend WithEvents CityTextBox As System.Windows.Forms.TextBox
    Friend Function GetClientCapturePanel() As System.Windows.Forms.Panel
        Return Section28
    End Function
    Friend WithEvents ClientColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ClientList As System.Windows.Forms.ListView
    Friend Function GetClientList() As System.Windows.Forms.ListView
        Return ClientList
    End Function
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents CodePanel As System.Windows.Forms.Panel
    Friend Function GetConceptsCapture() As objCaptura.Captura
        Return PrimaryCapture
    End Function
    Friend Function GetConditionsPanel() As System.Windows.Forms.Panel
        Return ProfilePage
    End Function
    Friend Function GetContactEditor() As ButtonListPanel
        Return PhoneEditor
    End Function
    Friend WithEvents ContactLabel As System.Windows.Forms.Label
    Friend WithEvents ContactPanel As System.Windows.Forms.Panel
    Friend Function GetContactTextBox() As System.Windows.Forms.TextBox
        Return PrimaryTextBox
    End Function
    Friend Function GetContactsContainer() As System.Windows.Forms.Panel
        Return Section28
    End Function
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend Function GetContentPanel() As System.Windows.Forms.Panel
        Return ContentPanel
    End Function
    Friend WithEvents CountryLabel As System.Windows.Forms.Label
    Friend WithEvents DefaultOption As New System.Windows.Forms.RadioButton
    Friend Function GetDefaultOption() As System.Windows.Forms.RadioButton
        Return DefaultOption
    End Function
    Friend Function GetDetailEditor() As ButtonListPanel
        Return PhoneEditor
    End Function
    Friend WithEvents DetailGrid As System.Windows.Forms.DataGridView
    Friend Function GetDetailGrid() As System.Windows.Forms.DataGridView
        Return DetailGrid
    End Function
    Friend Sub SetDetailGrid(ByVal value As System.Windows.Forms.DataGridView)
        DetailGrid = value
    End Sub
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend Function GetDetailPanel() As System.Windows.Forms.Panel
        Return DetailPanel
    End Function
    Friend WithEvents DetailsPage As System.Windows.Forms.Panel
    Friend WithEvents DetailsPanel As System.Windows.Forms.Panel
    Friend Function GetDiscountEditor() As Object
        Return SecondAddressCapture
    End Function
    Friend Function GetDocumentsPanel() As System.Windows.Forms.Panel
        Return OptionsPage
    End Function
    Friend Function GetDueDaysList() As Object
        Return SecondOptionList
    End Function
    Friend Function GetEmailCapture() As Object
        Return SecondAddressCapture
    End Function
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend Function GetEmailTextBox() As System.Windows.Forms.TextBox
        Return EmailTextBox
    End Function
    Friend WithEvents EmptyPanel As System.Windows.Forms.Panel
    Friend Function GetEmptyPanel() As System.Windows.Forms.Panel
        Return EmptyPanel
    End Function
    Friend WithEvents EnabledCheckBox As System.Windows.Forms.CheckBox
    Friend Function GetEntityOption() As System.Windows.Forms.CheckBox
        Return Option08
    End Function
    Friend WithEvents EntryLabel As System.Windows.Forms.Label
    Friend WithEvents EntryPanel As System.Windows.Forms.Panel
    Friend WithEvents EntryTextBox As System.Windows.Forms.TextBox
    Friend Function GetEquipmentPanel() As System.Windows.Forms.Panel
        Return SpacerPanel
    End Function
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents FaxEditor As ButtonListPanel
    Friend Function GetFaxEditor() As ButtonListPanel
        Return FaxEditor
    End Function
    Friend Function GetFieldPanelContainer() As System.Windows.Forms.Panel
        Return Section28
    End Function
    Friend Function GetFieldsPanel() As System.Windows.Forms.Panel
        Return Section28
    End Function
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend Function GetFilterPanel() As System.Windows.Forms.Panel
        Return FilterPanel
    End Function
    Friend WithEvents FilterPanel2 As System.Windows.Forms.Panel
    Friend WithEvents FirstAddressCapture As objCaptura.Captura
    Friend WithEvents FirstAddressLabel As System.Windows.Forms.Label
    Friend Function GetFirstAssignmentCapture() As objCaptura.Captura
        Return FirstAddressCapture
    End Function
    Friend WithEvents FirstChoiceRadio As System.Windows.Forms.RadioButton
    Friend Function GetFirstDaysList() As Object
        Return FirstOptionList
    End Function
    Friend WithEvents FirstLineLabel As System.Windows.Forms.Label
    Friend WithEvents FirstLineTextBox As System.Windows.Forms.TextBox
    Friend Function GetFirstNameInput() As Object
        Return SecondLineTextBox
    End Function
    Friend WithEvents FirstNoteLabel As System.Windows.Forms.Label
    Friend WithEvents FirstOptionColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents FirstOptionLabel As System.Windows.Forms.Label
    Friend WithEvents FirstOptionList As System.Windows.Forms.ListView
    Friend WithEvents FirstTypeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend Function GetFooterPanel() As System.Windows.Forms.Panel
        Return FooterPanel
    End Function
    Friend WithEvents FooterPanel2 As System.Windows.Forms.Panel
    Friend Function GetFooterPanel2() As System.Windows.Forms.Panel
        Return FooterPanel2
    End Function
    Friend WithEvents FourthChoiceRadio As System.Windows.Forms.RadioButton
    Friend Function GetFreeFieldsCapture() As Object
        Return PrimaryCapture
    End Function
    Friend WithEvents FrequencyPanel As New System.Windows.Forms.Panel
    Friend Function GetFrequencyPanel() As System.Windows.Forms.Panel
        Return FrequencyPanel
    End Function
    Friend Function GetGeneralPanel() As System.Windows.Forms.Panel
        Return DetailsPage
    End Function
    Friend WithEvents GeneralSource As New ActivityDetailControl
    Friend Function GetGeneralSource() As ActivityDetailControl
        Return GeneralSource
    End Function
    Friend WithEvents GeneralTab As System.Windows.Forms.Panel
    Friend Function GetGeneralTextBox() As System.Windows.Forms.TextBox
        Return ThirdLineTextBox
    End Function
    Friend Function GetGeneralToolsPanel() As System.Windows.Forms.Panel
        Return DetailsPage
    End Function
    Friend WithEvents GridPanel As System.Windows.Forms.Panel
    Friend Function GetGridPanel() As System.Windows.Forms.Panel
        Return GridPanel
    End Function
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderPanel2 As System.Windows.Forms.Panel
    Friend WithEvents Hint40 As System.Windows.Forms.ToolTip
    Friend WithEvents HintPanel As System.Windows.Forms.Panel
    Friend Function GetHistoryCapture() As objCaptura.Captura
        Return SecondAddressCapture
    End Function
    Friend Function GetHistoryPanel() As System.Windows.Forms.Panel
        Return SpacerPanel
    End Function
    Friend WithEvents ImagePanel As System.Windows.Forms.Panel
    Friend Function GetImagePanel() As System.Windows.Forms.Panel
        Return ImagePanel
    End Function
    Friend Property InfoLabel() As System.Windows.Forms.Label
        Get
            Return _infoLabel
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            _infoLabel = value
        End Set
    End Property
    Friend WithEvents InfoPanel As System.Windows.Forms.Panel
    Friend Function GetInfoPanel() As System.Windows.Forms.Panel
        Return InfoPanel
    End Function
    Friend WithEvents Input12 As System.Windows.Forms.TextBox
    Friend Function GetInput12() As System.Windows.Forms.TextBox
        Return Input12
    End Function
    Friend WithEvents Input14 As System.Windows.Forms.TextBox
    Friend WithEvents Input16 As System.Windows.Forms.TextBox
    Friend WithEvents Input21 As System.Windows.Forms.TextBox
    Friend WithEvents Input22 As System.Windows.Forms.TextBox
    Friend WithEvents Input43 As System.Windows.Forms.TextBox
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend Function GetLegalEntityCheck() As System.Windows.Forms.RadioButton
        Return RadioOptionTwo
    End Function
    Friend Function GetLegalNameInput() As Object
        Return FirstLineTextBox
    End Function
    Friend Function GetListsPanel() As System.Windows.Forms.Panel
        Return HeaderPanel
    End Function
    Friend Function GetLocationPanel() As System.Windows.Forms.Panel
        Return Section28
    End Function
    Friend WithEvents LogoPanel As System.Windows.Forms.Panel
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents MarginPanel As System.Windows.Forms.Panel
    Friend Function GetMaternalSurnameBox() As System.Windows.Forms.TextBox
        Return SecondLineTextBox
    End Function
    Friend Function GetMaxWidthControl() As Object
        Return CaptureControl2
    End Function
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend Function GetMessagesPanel() As System.Windows.Forms.Panel
        Return ImagePanel
    End Function
    Friend WithEvents MobileEditor As ButtonListPanel
    Friend Function GetMobileEditor() As ButtonListPanel
        Return MobileEditor
    End Function
    Friend Function GetNameCheckIcon() As Object
        Return Photo38
    End Function
    Friend Function GetNameInput() As Object
        Return PrimaryCapture
    End Function
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend Function GetNameTextBox() As System.Windows.Forms.TextBox
        Return NameTextBox
    End Function
    Friend WithEvents NameTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Navigator As ButtonListPanel
    Friend Function GetNavigator() As ButtonListPanel
        Return Navigator
    End Function
    Friend WithEvents NextCodeLabel As New System.Windows.Forms.Label
    Friend Function GetNextCodeLabel() As System.Windows.Forms.Label
        Return NextCodeLabel
    End Function
    Friend Function GetNifTextBox() As System.Windows.Forms.TextBox
        Return PrimaryTextBox
    End Function
    Friend WithEvents NotesPanel As System.Windows.Forms.Panel
    Friend Function GetNotesPanel() As System.Windows.Forms.Panel
        Return NotesPanel
    End Function
    Friend WithEvents Option05 As System.Windows.Forms.CheckBox
    Friend Function GetOption05() As System.Windows.Forms.CheckBox
        Return Option05
    End Function
    Friend WithEvents Option06 As System.Windows.Forms.CheckBox
    Friend WithEvents Option07 As System.Windows.Forms.CheckBox
    Friend Function GetOption07() As System.Windows.Forms.CheckBox
        Return Option07
    End Function
    Friend WithEvents Option08 As System.Windows.Forms.CheckBox
    Friend WithEvents Option32 As System.Windows.Forms.CheckBox
    Friend Function GetOption32() As System.Windows.Forms.CheckBox
        Return Option32
    End Function
    Friend WithEvents Option33 As System.Windows.Forms.CheckBox
    Friend Function GetOption33() As System.Windows.Forms.CheckBox
        Return Option33
    End Function
    Friend WithEvents Option34 As System.Windows.Forms.CheckBox
    Friend Function GetOption34() As System.Windows.Forms.CheckBox
        Return Option34
    End Function
    Friend WithEvents Option44 As System.Windows.Forms.CheckBox
    Friend Function GetOption44() As System.Windows.Forms.CheckBox
        Return Option44
    End Function
    Friend WithEvents OptionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OptionLabel As System.Windows.Forms.Label
    Friend Function GetOptionTwoDetail() As Object
        Return TypeOptionPanel
    End Function
    Friend WithEvents OptionsCaption As System.Windows.Forms.Label
    Friend WithEvents OptionsPage As System.Windows.Forms.Panel
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend Function GetOriginRegionGroup() As System.Windows.Forms.Panel
        Return TypeOptionPanel
    End Function
    Friend Function GetOtherDataPanel() As System.Windows.Forms.Panel
        Return HeaderPanel2
    End Function
    Friend Function GetPaternalSurnameBox() As System.Windows.Forms.TextBox
        Return FirstLineTextBox
    End Function
    Friend Function GetPaymentDaysList() As Object
        Return FirstOptionList
    End Function
    Friend Function GetPhoneCapture() As Object
        Return FirstAddressCapture
    End Function
    Friend WithEvents PhoneEditor As ButtonListPanel
    Friend Function GetPhoneEditor() As ButtonListPanel
        Return PhoneEditor
    End Function
    Friend WithEvents PhoneLabel As System.Windows.Forms.Label
    Friend WithEvents PhonePanel As System.Windows.Forms.Panel
    Friend WithEvents PhoneTextBox As System.Windows.Forms.TextBox
    Friend Function GetPhonesPanel() As System.Windows.Forms.Panel
        Return FilterPanel2
    End Function
    Friend WithEvents Photo36 As System.Windows.Forms.PictureBox
    Friend Function GetPhoto36() As System.Windows.Forms.PictureBox
        Return Photo36
    End Function
    Friend WithEvents Photo37 As System.Windows.Forms.PictureBox
    Friend Function GetPhoto37() As System.Windows.Forms.PictureBox
        Return Photo37
    End Function
    Friend WithEvents Photo38 As System.Windows.Forms.PictureBox
    Friend WithEvents PreviewPanel As System.Windows.Forms.Panel
    Friend Function GetPreviewPanel() As System.Windows.Forms.Panel
        Return PreviewPanel
    End Function
    Friend Function GetPriceEditor() As Object
        Return FirstAddressCapture
    End Function
    Friend WithEvents PrimaryCapture As objCaptura.Captura
    Friend Function GetPrimaryCapture() As objCaptura.Captura
        Return FirstAddressCapture
    End Function
    Friend Function GetPrimaryOptions() As Object
        Return FirstOptionList
    End Function
    Friend WithEvents PrimaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProfilePage As System.Windows.Forms.Panel
    Friend Function GetPurchaseCommentTextBox() As System.Windows.Forms.TextBox
        Return ZipTextBox
    End Function
    Friend Function GetRadioOptionAlternate() As System.Windows.Forms.RadioButton
        Return RadioOptionTwo
    End Function
    Friend WithEvents RadioOptionOne As System.Windows.Forms.RadioButton
    Friend Function GetRadioOptionOne() As System.Windows.Forms.RadioButton
        Return RadioOptionOne
    End Function
    Friend WithEvents RadioOptionThree As New System.Windows.Forms.RadioButton
    Friend Function GetRadioOptionThree() As System.Windows.Forms.RadioButton
        Return RadioOptionThree
    End Function
    Friend WithEvents RadioOptionTwo As System.Windows.Forms.RadioButton
    Friend Function GetRadioOptionTwo() As System.Windows.Forms.RadioButton
        Return RadioOptionTwo
    End Function
    Friend WithEvents RecordNavigator As ActionButton
    Friend Function GetRecordNavigator() As ActionButton
        Return RecordNavigator
    End Function
    Friend WithEvents RecordsGrid As System.Windows.Forms.DataGridView
    Friend Function GetRecordsGrid() As System.Windows.Forms.DataGridView
        Return RecordsGrid
    End Function
    Friend Sub SetRecordsGrid(ByVal value As System.Windows.Forms.DataGridView)
        RecordsGrid = value
    End Sub
    Friend Function GetReferenceCapture() As Object
        Return PrimaryCapture
    End Function
    Friend WithEvents ReferenceCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ReferenceLabel As System.Windows.Forms.Label
    Friend WithEvents ReferenceOption As New System.Windows.Forms.RadioButton
    Friend Function GetReferenceOption() As System.Windows.Forms.RadioButton
        Return ReferenceOption
    End Function
    Friend WithEvents ReferenceTextBox As System.Windows.Forms.TextBox
    Friend Function GetReferenceTextBox() As System.Windows.Forms.TextBox
        Return FirstLineTextBox
    End Function
    Friend WithEvents RefreshTimer39 As System.Windows.Forms.Timer
    Friend Function GetRefreshTimer39() As System.Windows.Forms.Timer
        Return RefreshTimer39
    End Function
    Friend WithEvents ReportPanel As System.Windows.Forms.Panel
    Friend Function GetReportPanel() As System.Windows.Forms.Panel
        Return ReportPanel
    End Function
    Friend Function GetRequestSource() As ButtonListPanel
        Return PhoneEditor
    End Function
    Friend Function GetRfcTextBox() As System.Windows.Forms.TextBox
        Return PrimaryTextBox
    End Function
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend Function GetSaveButton() As System.Windows.Forms.Button
        Return SaveButton
    End Function
    Friend WithEvents SaveButton2 As System.Windows.Forms.Button
    Friend WithEvents SearchPanel As System.Windows.Forms.Panel
    Friend Function GetSearchPanel() As System.Windows.Forms.Panel
        Return SearchPanel
    End Function
    Friend WithEvents SearchPanel2 As System.Windows.Forms.Panel
    Friend Function GetSearchPanel2() As System.Windows.Forms.Panel
        Return SearchPanel2
    End Function
    Friend Property SearchTextBox() As System.Windows.Forms.TextBox
        Get
            Return _searchTextBox
        End Get
        Set(ByVal value As System.Windows.Forms.TextBox)
            _searchTextBox = value
        End Set
    End Property
    Friend WithEvents SecondAddressCapture As objCaptura.Captura
    Friend WithEvents SecondAddressLabel As System.Windows.Forms.Label
    Friend Function GetSecondAssignmentCapture() As Object
        Return SecondAddressCapture
    End Function
    Friend WithEvents SecondChoiceRadio As System.Windows.Forms.RadioButton
    Friend Function GetSecondDaysList() As Object
        Return SecondOptionList
    End Function
    Friend WithEvents SecondLineLabel As System.Windows.Forms.Label
    Friend WithEvents SecondLineTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondNoteLabel As System.Windows.Forms.Label
    Friend Function GetSecondNotesTextBox() As System.Windows.Forms.TextBox
        Return ZipTextBox
    End Function
    Friend WithEvents SecondOptionColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents SecondOptionLabel As System.Windows.Forms.Label
    Friend WithEvents SecondOptionList As System.Windows.Forms.ListView
    Friend WithEvents SecondTypeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SecondaryCapture As objCaptura.Captura
    Friend Function GetSecondaryCapture() As objCaptura.Captura
        Return SecondaryCapture
    End Function
    Friend Function GetSecondaryCaptureSource() As Object
        Return PrimaryCapture
    End Function
    Friend WithEvents SecondaryLabel As System.Windows.Forms.Label
    Friend Function GetSecondaryOptions() As Object
        Return SecondOptionList
    End Function
    Friend WithEvents SecondaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Section03 As System.Windows.Forms.Panel
    Friend WithEvents Section04 As System.Windows.Forms.Panel
    Friend Function GetSection04() As System.Windows.Forms.Panel
        Return Section04
    End Function
    Friend WithEvents Section08 As System.Windows.Forms.Panel
    Friend Function GetSection08() As System.Windows.Forms.Panel
        Return Section08
    End Function
    Friend WithEvents Section10 As System.Windows.Forms.Panel
    Friend WithEvents Section11 As System.Windows.Forms.Panel
    Friend Function GetSection11() As System.Windows.Forms.Panel
        Return Section11
    End Function
    Friend WithEvents Section18 As System.Windows.Forms.Panel
    Friend WithEvents Section19 As System.Windows.Forms.Panel
    Friend Function GetSection19() As System.Windows.Forms.Panel
        Return Section19
    End Function
    Friend WithEvents Section20 As System.Windows.Forms.Panel
    Friend WithEvents Section25 As System.Windows.Forms.Panel
    Friend WithEvents Section26 As System.Windows.Forms.Panel
    Friend Function GetSection26() As System.Windows.Forms.Panel
        Return Section26
    End Function
    Friend WithEvents Section28 As System.Windows.Forms.Panel
    Friend WithEvents Section29 As System.Windows.Forms.Panel
    Friend Function GetSection29() As System.Windows.Forms.Panel
        Return Section29
    End Function
    Friend WithEvents Section30 As System.Windows.Forms.Panel
    Friend WithEvents Section31 As System.Windows.Forms.Panel
    Friend Function GetSection31() As System.Windows.Forms.Panel
        Return Section31
    End Function
    Friend Function GetSectionSelector() As ButtonListPanel
        Return PhoneEditor
    End Function
    Friend Function GetShortNameInput() As Object
        Return FirstLineTextBox
    End Function
    Friend Function GetShortSurnameInput() As Object
        Return SecondLineTextBox
    End Function
    Friend WithEvents ShortTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend Function GetSidePanel() As System.Windows.Forms.Panel
        Return SidePanel
    End Function
    Friend WithEvents Source As ButtonListPanel
    Friend Function GetSource() As ButtonListPanel
        Return Source
    End Function
    Friend WithEvents SpacerPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel2 As System.Windows.Forms.Label
    Friend Function GetStreetInput() As Object
        Return PrimaryCapture
    End Function
    Friend WithEvents SummaryCaption As System.Windows.Forms.Label
    Friend WithEvents SummaryPanel As System.Windows.Forms.Panel
    Friend Function GetSummaryPanel() As System.Windows.Forms.Panel
        Return SummaryPanel
    End Function
    Friend WithEvents SummaryPanel2 As System.Windows.Forms.Panel
    Friend WithEvents Surname1Input As System.Windows.Forms.TextBox
    Friend Function GetSurname1Input() As Object
        Return Surname1Input
    End Function
    Friend WithEvents Surname2Input As System.Windows.Forms.TextBox
    Friend Function GetSurname2Input() As Object
        Return Surname2Input
    End Function
    Friend Function GetSurnameTextBox() As System.Windows.Forms.TextBox
        Return ThirdLineTextBox
    End Function
    Friend Function GetTaskCapture1() As Object
        Return FirstAddressCapture
    End Function
    Friend Function GetTaskCapture2() As Object
        Return SecondAddressCapture
    End Function
    Friend WithEvents TasksPanel As New ButtonListPanel
    Friend Function GetTasksPanel() As ButtonListPanel
        Return TasksPanel
    End Function
    Friend Function GetTaxCheckBox() As System.Windows.Forms.RadioButton
        Return RadioOptionTwo
    End Function
    Friend WithEvents TaxLabel As System.Windows.Forms.Label
    Friend Function GetTaxRateTextBox() As System.Windows.Forms.TextBox
        Return PrimaryTextBox
    End Function
    Friend WithEvents TaxTextBox As System.Windows.Forms.TextBox
    Friend Function GetTaxTextBox() As System.Windows.Forms.TextBox
        Return TaxTextBox
    End Function
    Friend Function GetTemplateLabel() As System.Windows.Forms.Label
        Return CaptionLabel
    End Function
    Friend WithEvents TemplateTextBox As New System.Windows.Forms.TextBox
    Friend Function GetTemplateTextBox() As System.Windows.Forms.TextBox
        Return TemplateTextBox
    End Function
    Friend WithEvents ThirdChoiceRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ThirdLineLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdLineTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel2 As System.Windows.Forms.Label
    Friend Function GetToolTipProvider() As Object
        Return Hint40
    End Function
    Friend WithEvents Toolbar27 As System.Windows.Forms.ToolStrip
    Friend Function GetToolbar27() As System.Windows.Forms.ToolStrip
        Return Toolbar27
    End Function
    Friend Sub SetToolbar27(ByVal value As System.Windows.Forms.ToolStrip)
        Toolbar27 = value
    End Sub
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend Function GetToolbarPanel() As System.Windows.Forms.Panel
        Return ToolbarPanel
    End Function
    Friend WithEvents ToolbarPanel2 As System.Windows.Forms.Panel
    Friend Function GetToolbarPanel2() As System.Windows.Forms.Panel
        Return ToolbarPanel2
    End Function
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend Function GetTopPanel() As System.Windows.Forms.Panel
        Return TopPanel
    End Function
    Friend Function GetTradeNameInput() As Object
        Return ThirdLineTextBox
    End Function
    Friend WithEvents TypeOptionPanel As System.Windows.Forms.Panel
    Friend Function GetTypesCapture() As objCaptura.Captura
        Return PrimaryCapture
    End Function
    Friend Function GetVisitsCapture() As objCaptura.Captura
        Return FirstAddressCapture
    End Function
    Friend WithEvents ZipLabel As System.Windows.Forms.Label
    Friend WithEvents ZipTextBox As System.Windows.Forms.TextBox
End Class
