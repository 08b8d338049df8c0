' Control fields of DocumentEntryForm that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class DocumentEntryForm
    Friend WithEvents ActionPanel As System.Windows.Forms.Panel
    Friend Function GetActionPanel() As System.Windows.Forms.Panel
        Return ActionPanel
    End Function
    Friend Sub SetActionPanel(ByVal value As System.Windows.Forms.Panel)
        ActionPanel = value
    End Sub
    Friend WithEvents AmountLabel As System.Windows.Forms.Label
    Friend Function GetAmountLabel() As System.Windows.Forms.Label
        Return AmountLabel
    End Function
    Friend Sub SetAmountLabel(ByVal value As System.Windows.Forms.Label)
        AmountLabel = value
    End Sub
    Friend WithEvents BalanceLabel As System.Windows.Forms.Label
    Friend Function GetBalanceLabel() As System.Windows.Forms.Label
        Return BalanceLabel
    End Function
    Friend Sub SetBalanceLabel(ByVal value As System.Windows.Forms.Label)
        BalanceLabel = value
    End Sub
    Friend Function GetBankAccountButton() As System.Windows.Forms.Button
        Return Button05
    End Function
    Friend WithEvents Button01 As System.Windows.Forms.Button
    Friend Function GetButton01() As System.Windows.Forms.Button
        Return Button01
    End Function
    Friend Sub SetButton01(ByVal value As System.Windows.Forms.Button)
        Button01 = value
    End Sub
    Friend WithEvents Button02 As System.Windows.Forms.Button
    Friend Function GetButton02() As System.Windows.Forms.Button
        Return Button02
    End Function
    Friend Sub SetButton02(ByVal value As System.Windows.Forms.Button)
        Button02 = value
    End Sub
    Friend WithEvents Button03 As System.Windows.Forms.Button
    Friend Function GetButton03() As System.Windows.Forms.Button
        Return Button03
    End Function
    Friend Sub SetButton03(ByVal value As System.Windows.Forms.Button)
        Button03 = value
    End Sub
    Friend WithEvents Button04 As System.Windows.Forms.Button
    Friend Function GetButton04() As System.Windows.Forms.Button
        Return Button04
    End Function
    Friend Sub SetButton04(ByVal value As System.Windows.Forms.Button)
        Button04 = value
    End Sub
    Friend WithEvents Button05 As System.Windows.Forms.Button
    Friend Function GetButton05() As System.Windows.Forms.Button
        Return Button05
    End Function
    Friend Sub SetButton05(ByVal value As System.Windows.Forms.Button)
        Button05 = value
    End Sub
    Friend WithEvents ButtonsPanel As System.Windows.Forms.Panel
    Friend Function GetButtonsPanel() As System.Windows.Forms.Panel
        Return ButtonsPanel
    End Function
    Friend Sub SetButtonsPanel(ByVal value As System.Windows.Forms.Panel)
        ButtonsPanel = value
    End Sub
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend Function GetCancelButton() As System.Windows.Forms.Button
        Return CancelButton
    End Function
    Friend Sub SetCancelButton(ByVal value As System.Windows.Forms.Button)
        CancelButton = value
    End Sub
    Friend WithEvents CapturaControl As objCaptura.Captura
    Friend Function GetCapturaControl() As objCaptura.Captura
        Return CapturaControl
    End Function
    Friend Sub SetCapturaControl(ByVal value As objCaptura.Captura)
        CapturaControl = value
    End Sub
    Friend Function GetCatalogControl() As DrataLor.ocxCatalogoFiscal
        Return _catalogControl
    End Function
    Friend Sub SetCatalogControl(ByVal value As DrataLor.ocxCatalogoFiscal)
        _catalogControl = value
    End Sub
    Friend WithEvents CheckBox01 As System.Windows.Forms.CheckBox
    Friend Function GetCheckBox01() As System.Windows.Forms.CheckBox
        Return CheckBox01
    End Function
    Friend Sub SetCheckBox01(ByVal value As System.Windows.Forms.CheckBox)
        CheckBox01 = value
    End Sub
    Friend WithEvents ClientCode As DrataLor.ocxCodigoCliente
    Friend Function GetClientCode() As DrataLor.ocxCodigoCliente
        Return ClientCode
    End Function
    Friend Sub SetClientCode(ByVal value As DrataLor.ocxCodigoCliente)
        ClientCode = value
    End Sub
    Friend Function GetClientNameControl() As System.Windows.Forms.Label
        Return CustomerLabel
    End Function
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend Function GetCodeLabel() As System.Windows.Forms.Label
        Return CodeLabel
    End Function
    Friend Sub SetCodeLabel(ByVal value As System.Windows.Forms.Label)
        CodeLabel = value
    End Sub
    Friend Function GetCompanySettings() As DrataLor.ocxFormaPago
        Return PaymentMethodControl
    End Function
    Friend WithEvents ConceptAccount As PaymentSummaryControl
    Friend Function GetConceptAccount() As PaymentSummaryControl
        Return ConceptAccount
    End Function
    Friend Sub SetConceptAccount(ByVal value As PaymentSummaryControl)
        ConceptAccount = value
    End Sub
    Friend WithEvents ConceptDocument As DrataLor.ocxConceptoDocumento
    Friend Function GetConceptDocument() As DrataLor.ocxConceptoDocumento
        Return ConceptDocument
    End Function
    Friend Sub SetConceptDocument(ByVal value As DrataLor.ocxConceptoDocumento)
        ConceptDocument = value
    End Sub
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend Function GetConfirmButton() As System.Windows.Forms.Button
        Return ConfirmButton
    End Function
    Friend Sub SetConfirmButton(ByVal value As System.Windows.Forms.Button)
        ConfirmButton = value
    End Sub
    Friend WithEvents ContactPanel As System.Windows.Forms.Panel
    Friend Function GetContactPanel() As System.Windows.Forms.Panel
        Return ContactPanel
    End Function
    Friend Sub SetContactPanel(ByVal value As System.Windows.Forms.Panel)
        ContactPanel = value
    End Sub
    Friend Sub SetContainerPanel(ByVal value As Panel)
        _containerPanel = value
    End Sub
    Friend WithEvents CurrencyDisplayControl As DrataLor.ocxMostrarMoneda
    Friend Function GetCurrencyDisplayControl() As DrataLor.ocxMostrarMoneda
        Return CurrencyDisplayControl
    End Function
    Friend Sub SetCurrencyDisplayControl(ByVal value As DrataLor.ocxMostrarMoneda)
        CurrencyDisplayControl = value
    End Sub
    Friend WithEvents CustomerCodeControl As DrataLor.ocxCodigoCliente
    Friend Function GetCustomerCodeControl() As DrataLor.ocxCodigoCliente
        Return CustomerCodeControl
    End Function
    Friend Sub SetCustomerCodeControl(ByVal value As DrataLor.ocxCodigoCliente)
        CustomerCodeControl = value
    End Sub
    Friend WithEvents CustomerLabel As New System.Windows.Forms.Label
    Friend Function GetCustomerLabel() As System.Windows.Forms.Label
        Return CustomerLabel
    End Function
    Friend WithEvents CustomsLabel As System.Windows.Forms.Label
    Friend Sub SetCustomsLabel(ByVal value As System.Windows.Forms.Label)
        CustomsLabel = value
    End Sub
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend Function GetDateLabel() As System.Windows.Forms.Label
        Return DateLabel
    End Function
    Friend Sub SetDateLabel(ByVal value As System.Windows.Forms.Label)
        DateLabel = value
    End Sub
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend Function GetDeleteButton() As System.Windows.Forms.Button
        Return DeleteButton
    End Function
    Friend Sub SetDeleteButton(ByVal value As System.Windows.Forms.Button)
        DeleteButton = value
    End Sub
    Friend Function GetDepositoryDeliveryDateButton() As System.Windows.Forms.Button
        Return Button02
    End Function
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend Function GetDetailPanel() As System.Windows.Forms.Panel
        Return DetailPanel
    End Function
    Friend Sub SetDetailPanel(ByVal value As System.Windows.Forms.Panel)
        DetailPanel = value
    End Sub
    Friend WithEvents DocumentConceptControl As DrataLor.ocxConceptoDocumento
    Friend Function GetDocumentConceptControl() As DrataLor.ocxConceptoDocumento
        Return DocumentConceptControl
    End Function
    Friend Sub SetDocumentConceptControl(ByVal value As DrataLor.ocxConceptoDocumento)
        DocumentConceptControl = value
    End Sub
    Friend WithEvents DocumentFolioControl As DrataLor.ocxFolioDocumento
    Friend Function GetDocumentFolioControl() As DrataLor.ocxFolioDocumento
        Return DocumentFolioControl
    End Function
    Friend Sub SetDocumentFolioControl(ByVal value As DrataLor.ocxFolioDocumento)
        DocumentFolioControl = value
    End Sub
    Friend Function GetDocumento() As DrataLor.ocxFormaPago
        Return PaymentMethodControl
    End Function
    Friend Function GetExpenseCaptureControl() As DrataLor.ocxFormaPago
        Return PaymentMethodControl
    End Function
    Friend WithEvents ExtraButton As New System.Windows.Forms.Button
    Friend Function GetExtraButton() As System.Windows.Forms.Button
        Return ExtraButton
    End Function
    Friend Function GetExtraColumnsControl() As System.Windows.Forms.Panel
        Return Panel12
    End Function
    Friend Function GetExtrasPanel() As System.Windows.Forms.Panel
        Return OptionsPanel
    End Function
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend Function GetFilterPanel() As System.Windows.Forms.Panel
        Return FilterPanel
    End Function
    Friend Sub SetFilterPanel(ByVal value As System.Windows.Forms.Panel)
        FilterPanel = value
    End Sub
    Friend WithEvents FirstButton As System.Windows.Forms.Button
    Friend Function GetFirstButton() As System.Windows.Forms.Button
        Return FirstButton
    End Function
    Friend Sub SetFirstButton(ByVal value As System.Windows.Forms.Button)
        FirstButton = value
    End Sub
    Friend Function GetFirstDateButton() As System.Windows.Forms.Button
        Return Button03
    End Function
    Friend Function GetFiscalCatalog() As DrataLor.ocxCatalogoFiscal
        Return _fiscalCatalog
    End Function
    Friend Sub SetFiscalCatalog(ByVal value As DrataLor.ocxCatalogoFiscal)
        _fiscalCatalog = value
    End Sub
    Friend Function GetFiscalComplementButton() As System.Windows.Forms.Button
        Return Button05
    End Function
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend Function GetFooterPanel() As System.Windows.Forms.Panel
        Return FooterPanel
    End Function
    Friend Sub SetFooterPanel(ByVal value As System.Windows.Forms.Panel)
        FooterPanel = value
    End Sub
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend Function GetHeaderPanel() As System.Windows.Forms.Panel
        Return HeaderPanel
    End Function
    Friend Sub SetHeaderPanel(ByVal value As System.Windows.Forms.Panel)
        HeaderPanel = value
    End Sub
    Friend WithEvents InputBox As System.Windows.Forms.TextBox
    Friend Function GetInputBox() As System.Windows.Forms.TextBox
        Return InputBox
    End Function
    Friend Sub SetInputBox(ByVal value As System.Windows.Forms.TextBox)
        InputBox = value
    End Sub
    Friend WithEvents Label01 As System.Windows.Forms.Label
    Friend Function GetLabel01() As System.Windows.Forms.Label
        Return Label01
    End Function
    Friend Sub SetLabel01(ByVal value As System.Windows.Forms.Label)
        Label01 = value
    End Sub
    Friend WithEvents Label02 As System.Windows.Forms.Label
    Friend Function GetLabel02() As System.Windows.Forms.Label
        Return Label02
    End Function
    Friend Sub SetLabel02(ByVal value As System.Windows.Forms.Label)
        Label02 = value
    End Sub
    Friend WithEvents Label03 As System.Windows.Forms.Label
    Friend Function GetLabel03() As System.Windows.Forms.Label
        Return Label03
    End Function
    Friend Sub SetLabel03(ByVal value As System.Windows.Forms.Label)
        Label03 = value
    End Sub
    Friend WithEvents Label04 As System.Windows.Forms.Label
    Friend Function GetLabel04() As System.Windows.Forms.Label
        Return Label04
    End Function
    Friend Sub SetLabel04(ByVal value As System.Windows.Forms.Label)
        Label04 = value
    End Sub
    Friend WithEvents Label05 As System.Windows.Forms.Label
    Friend Function GetLabel05() As System.Windows.Forms.Label
        Return Label05
    End Function
    Friend Sub SetLabel05(ByVal value As System.Windows.Forms.Label)
        Label05 = value
    End Sub
    Friend WithEvents Label06 As System.Windows.Forms.Label
    Friend Function GetLabel06() As System.Windows.Forms.Label
        Return Label06
    End Function
    Friend Sub SetLabel06(ByVal value As System.Windows.Forms.Label)
        Label06 = value
    End Sub
    Friend WithEvents Label07 As System.Windows.Forms.Label
    Friend Function GetLabel07() As System.Windows.Forms.Label
        Return Label07
    End Function
    Friend Sub SetLabel07(ByVal value As System.Windows.Forms.Label)
        Label07 = value
    End Sub
    Friend WithEvents Label08 As System.Windows.Forms.Label
    Friend Function GetLabel08() As System.Windows.Forms.Label
        Return Label08
    End Function
    Friend Sub SetLabel08(ByVal value As System.Windows.Forms.Label)
        Label08 = value
    End Sub
    Friend WithEvents Label09 As System.Windows.Forms.Label
    Friend Function GetLabel09() As System.Windows.Forms.Label
        Return Label09
    End Function
    Friend Sub SetLabel09(ByVal value As System.Windows.Forms.Label)
        Label09 = value
    End Sub
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend Function GetLabel10() As System.Windows.Forms.Label
        Return Label10
    End Function
    Friend Sub SetLabel10(ByVal value As System.Windows.Forms.Label)
        Label10 = value
    End Sub
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend Function GetLabel11() As System.Windows.Forms.Label
        Return Label11
    End Function
    Friend Sub SetLabel11(ByVal value As System.Windows.Forms.Label)
        Label11 = value
    End Sub
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend Function GetLabel12() As System.Windows.Forms.Label
        Return Label12
    End Function
    Friend Sub SetLabel12(ByVal value As System.Windows.Forms.Label)
        Label12 = value
    End Sub
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend Function GetLabel13() As System.Windows.Forms.Label
        Return Label13
    End Function
    Friend Sub SetLabel13(ByVal value As System.Windows.Forms.Label)
        Label13 = value
    End Sub
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend Function GetLabel14() As System.Windows.Forms.Label
        Return Label14
    End Function
    Friend Sub SetLabel14(ByVal value As System.Windows.Forms.Label)
        Label14 = value
    End Sub
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend Function GetLabel15() As System.Windows.Forms.Label
        Return Label15
    End Function
    Friend Sub SetLabel15(ByVal value As System.Windows.Forms.Label)
        Label15 = value
    End Sub
    Friend WithEvents LeavePanel As System.Windows.Forms.Panel
    Friend Function GetLeavePanel() As System.Windows.Forms.Panel
        Return LeavePanel
    End Function
    Friend Sub SetLeavePanel(ByVal value As System.Windows.Forms.Panel)
        LeavePanel = value
    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend Function GetMainPanel() As System.Windows.Forms.Panel
        Return MainPanel
    End Function
    Friend Sub SetMainPanel(ByVal value As System.Windows.Forms.Panel)
        MainPanel = value
    End Sub
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend Function GetNoteLabel() As System.Windows.Forms.Label
        Return NoteLabel
    End Function
    Friend Sub SetNoteLabel(ByVal value As System.Windows.Forms.Label)
        NoteLabel = value
    End Sub
    Friend WithEvents NotesPanel As System.Windows.Forms.Panel
    Friend Function GetNotesPanel() As System.Windows.Forms.Panel
        Return NotesPanel
    End Function
    Friend Sub SetNotesPanel(ByVal value As System.Windows.Forms.Panel)
        NotesPanel = value
    End Sub
    Friend Function GetNotesTextBox() As System.Windows.Forms.TextBox
        Return TextBox02
    End Function
    Friend Function GetObservationsControl() As System.Windows.Forms.TextBox
        Return TextBox02
    End Function
    Friend Function GetObservationsTextBox() As System.Windows.Forms.TextBox
        Return TextBox02
    End Function
    Friend WithEvents OptionCheckBox As System.Windows.Forms.CheckBox
    Friend Function GetOptionCheckBox() As System.Windows.Forms.CheckBox
        Return OptionCheckBox
    End Function
    Friend Sub SetOptionCheckBox(ByVal value As System.Windows.Forms.CheckBox)
        OptionCheckBox = value
    End Sub
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend Function GetOptionsPanel() As System.Windows.Forms.Panel
        Return OptionsPanel
    End Function
    Friend Sub SetOptionsPanel(ByVal value As System.Windows.Forms.Panel)
        OptionsPanel = value
    End Sub
    Friend WithEvents Panel01 As System.Windows.Forms.Panel
    Friend Function GetPanel01() As System.Windows.Forms.Panel
        Return Panel01
    End Function
    Friend Sub SetPanel01(ByVal value As System.Windows.Forms.Panel)
        Panel01 = value
    End Sub
    Friend WithEvents Panel02 As System.Windows.Forms.Panel
    Friend Function GetPanel02() As System.Windows.Forms.Panel
        Return Panel02
    End Function
    Friend Sub SetPanel02(ByVal value As System.Windows.Forms.Panel)
        Panel02 = value
    End Sub
    Friend WithEvents Panel03 As System.Windows.Forms.Panel
    Friend Function GetPanel03() As System.Windows.Forms.Panel
        Return Panel03
    End Function
    Friend Sub SetPanel03(ByVal value As System.Windows.Forms.Panel)
        Panel03 = value
    End Sub
    Friend WithEvents Panel04 As System.Windows.Forms.Panel
    Friend Function GetPanel04() As System.Windows.Forms.Panel
        Return Panel04
    End Function
    Friend Sub SetPanel04(ByVal value As System.Windows.Forms.Panel)
        Panel04 = value
    End Sub
    Friend WithEvents Panel05 As System.Windows.Forms.Panel
    Friend Function GetPanel05() As System.Windows.Forms.Panel
        Return Panel05
    End Function
    Friend Sub SetPanel05(ByVal value As System.Windows.Forms.Panel)
        Panel05 = value
    End Sub
    Friend WithEvents Panel06 As System.Windows.Forms.Panel
    Friend Function GetPanel06() As System.Windows.Forms.Panel
        Return Panel06
    End Function
    Friend Sub SetPanel06(ByVal value As System.Windows.Forms.Panel)
        Panel06 = value
    End Sub
    Friend WithEvents Panel07 As System.Windows.Forms.Panel
    Friend Function GetPanel07() As System.Windows.Forms.Panel
        Return Panel07
    End Function
    Friend Sub SetPanel07(ByVal value As System.Windows.Forms.Panel)
        Panel07 = value
    End Sub
    Friend WithEvents Panel08 As System.Windows.Forms.Panel
    Friend Function GetPanel08() As System.Windows.Forms.Panel
        Return Panel08
    End Function
    Friend Sub SetPanel08(ByVal value As System.Windows.Forms.Panel)
        Panel08 = value
    End Sub
    Friend WithEvents Panel09 As System.Windows.Forms.Panel
    Friend Function GetPanel09() As System.Windows.Forms.Panel
        Return Panel09
    End Function
    Friend Sub SetPanel09(ByVal value As System.Windows.Forms.Panel)
        Panel09 = value
    End Sub
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend Function GetPanel11() As System.Windows.Forms.Panel
        Return Panel11
    End Function
    Friend Sub SetPanel11(ByVal value As System.Windows.Forms.Panel)
        Panel11 = value
    End Sub
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend Function GetPanel12() As System.Windows.Forms.Panel
        Return Panel12
    End Function
    Friend Sub SetPanel12(ByVal value As System.Windows.Forms.Panel)
        Panel12 = value
    End Sub
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend Function GetPanel13() As System.Windows.Forms.Panel
        Return Panel13
    End Function
    Friend Sub SetPanel13(ByVal value As System.Windows.Forms.Panel)
        Panel13 = value
    End Sub
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend Function GetPanel14() As System.Windows.Forms.Panel
        Return Panel14
    End Function
    Friend Sub SetPanel14(ByVal value As System.Windows.Forms.Panel)
        Panel14 = value
    End Sub
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend Function GetPanel15() As System.Windows.Forms.Panel
        Return Panel15
    End Function
    Friend Sub SetPanel15(ByVal value As System.Windows.Forms.Panel)
        Panel15 = value
    End Sub
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend Function GetPanel16() As System.Windows.Forms.Panel
        Return Panel16
    End Function
    Friend Sub SetPanel16(ByVal value As System.Windows.Forms.Panel)
        Panel16 = value
    End Sub
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend Function GetPanel17() As System.Windows.Forms.Panel
        Return Panel17
    End Function
    Friend Sub SetPanel17(ByVal value As System.Windows.Forms.Panel)
        Panel17 = value
    End Sub
    Friend WithEvents Panel18 As New System.Windows.Forms.Panel
    Friend Function GetPanel18() As System.Windows.Forms.Panel
        Return Panel18
    End Function
    Friend Function GetPaymentControl() As DrataLor.ocxFormaPago
        Return PaymentMethodControl
    End Function
    Friend Function GetPaymentFormControl() As DrataLor.ocxFormaPago
        Return PaymentMethodControl
    End Function
    Friend WithEvents PaymentMethodControl As DrataLor.ocxFormaPago
    Friend Function GetPaymentMethodControl() As DrataLor.ocxFormaPago
        Return PaymentMethodControl
    End Function
    Friend Sub SetPaymentMethodControl(ByVal value As DrataLor.ocxFormaPago)
        PaymentMethodControl = value
    End Sub
    Friend Function GetPaymentTerms() As DrataLor.ocxFormaPago
        Return PaymentMethodControl
    End Function
    Friend WithEvents PersonalControl As DrataLor.ocxPersonal
    Friend Function GetPersonalControl() As DrataLor.ocxPersonal
        Return PersonalControl
    End Function
    Friend Sub SetPersonalControl(ByVal value As DrataLor.ocxPersonal)
        PersonalControl = value
    End Sub
    Friend WithEvents PersonalControl2 As DrataLor.ocxPersonal
    Friend Function GetPersonalControl2() As DrataLor.ocxPersonal
        Return PersonalControl2
    End Function
    Friend Sub SetPersonalControl2(ByVal value As DrataLor.ocxPersonal)
        PersonalControl2 = value
    End Sub
    Friend WithEvents PrimaryButton As System.Windows.Forms.Button
    Friend Sub SetPrimaryButton(ByVal value As System.Windows.Forms.Button)
        PrimaryButton = value
    End Sub
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend Function GetPrintButton() As System.Windows.Forms.Button
        Return PrintButton
    End Function
    Friend Sub SetPrintButton(ByVal value As System.Windows.Forms.Button)
        PrintButton = value
    End Sub
    Friend Function GetProvisionDateButton() As System.Windows.Forms.Button
        Return Button03
    End Function
    Friend WithEvents RecordSource As ContentHost
    Friend Function GetRecordSource() As ContentHost
        Return RecordSource
    End Function
    Friend Sub SetRecordSource(ByVal value As ContentHost)
        RecordSource = value
    End Sub
    Friend Function GetReference2Control() As System.Windows.Forms.TextBox
        Return TextBox03
    End Function
    Friend WithEvents ReferenceLabel As System.Windows.Forms.Label
    Friend Function GetReferenceLabel() As System.Windows.Forms.Label
        Return ReferenceLabel
    End Function
    Friend Sub SetReferenceLabel(ByVal value As System.Windows.Forms.Label)
        ReferenceLabel = value
    End Sub
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend Function GetSaveButton() As System.Windows.Forms.Button
        Return SaveButton
    End Function
    Friend Sub SetSaveButton(ByVal value As System.Windows.Forms.Button)
        SaveButton = value
    End Sub
    Friend WithEvents SearchPanel As System.Windows.Forms.Panel
    Friend Function GetSearchPanel() As System.Windows.Forms.Panel
        Return SearchPanel
    End Function
    Friend Sub SetSearchPanel(ByVal value As System.Windows.Forms.Panel)
        SearchPanel = value
    End Sub
    Friend WithEvents SecondButton As System.Windows.Forms.Button
    Friend Function GetSecondButton() As System.Windows.Forms.Button
        Return SecondButton
    End Function
    Friend Sub SetSecondButton(ByVal value As System.Windows.Forms.Button)
        SecondButton = value
    End Sub
    Friend WithEvents SecondCapturaControl As objCaptura.Captura
    Friend Function GetSecondCapturaControl() As objCaptura.Captura
        Return SecondCapturaControl
    End Function
    Friend Sub SetSecondCapturaControl(ByVal value As objCaptura.Captura)
        SecondCapturaControl = value
    End Sub
    Friend Function GetSecondDateButton() As System.Windows.Forms.Button
        Return Button02
    End Function
    Friend WithEvents SecondPersonalControl As DrataLor.ocxPersonal
    Friend Function GetSecondPersonalControl() As DrataLor.ocxPersonal
        Return SecondPersonalControl
    End Function
    Friend Sub SetSecondPersonalControl(ByVal value As DrataLor.ocxPersonal)
        SecondPersonalControl = value
    End Sub
    Friend Function GetSeriesFirstTagControl() As System.Windows.Forms.Button
        Return Button03
    End Function
    Friend Function GetSeriesSecondTagControl() As System.Windows.Forms.Button
        Return Button02
    End Function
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
    Friend WithEvents TextBox01 As System.Windows.Forms.TextBox
    Friend Function GetTextBox01() As System.Windows.Forms.TextBox
        Return TextBox01
    End Function
    Friend Sub SetTextBox01(ByVal value As System.Windows.Forms.TextBox)
        TextBox01 = value
    End Sub
    Friend WithEvents TextBox02 As System.Windows.Forms.TextBox
    Friend Function GetTextBox02() As System.Windows.Forms.TextBox
        Return TextBox02
    End Function
    Friend Sub SetTextBox02(ByVal value As System.Windows.Forms.TextBox)
        TextBox02 = value
    End Sub
    Friend WithEvents TextBox03 As System.Windows.Forms.TextBox
    Friend Function GetTextBox03() As System.Windows.Forms.TextBox
        Return TextBox03
    End Function
    Friend Sub SetTextBox03(ByVal value As System.Windows.Forms.TextBox)
        TextBox03 = value
    End Sub
    Friend WithEvents ThirdButton As System.Windows.Forms.Button
    Friend Function GetThirdButton() As System.Windows.Forms.Button
        Return ThirdButton
    End Function
    Friend Sub SetThirdButton(ByVal value As System.Windows.Forms.Button)
        ThirdButton = value
    End Sub
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend Function GetTitleLabel() As System.Windows.Forms.Label
        Return TitleLabel
    End Function
    Friend Sub SetTitleLabel(ByVal value As System.Windows.Forms.Label)
        TitleLabel = value
    End Sub
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend Function GetToolBar() As System.Windows.Forms.ToolStrip
        Return ToolBar
    End Function
    Friend Sub SetToolBar(ByVal value As System.Windows.Forms.ToolStrip)
        ToolBar = value
    End Sub
    Friend WithEvents TotalPanel As System.Windows.Forms.Panel
    Friend Function GetTotalPanel() As System.Windows.Forms.Panel
        Return TotalPanel
    End Function
    Friend Sub SetTotalPanel(ByVal value As System.Windows.Forms.Panel)
        TotalPanel = value
    End Sub
    Friend WithEvents ValidationState As DateDisplay
    Friend Function GetValidationState() As DateDisplay
        Return ValidationState
    End Function
    Friend Sub SetValidationState(ByVal value As DateDisplay)
        ValidationState = value
    End Sub
    Friend Function GetVehicleTextBox() As System.Windows.Forms.TextBox
        Return TextBox03
    End Function
    Friend WithEvents VisibilityPanel As System.Windows.Forms.Panel
    Friend Function GetVisibilityPanel() As System.Windows.Forms.Panel
        Return VisibilityPanel
    End Function
    Friend Sub SetVisibilityPanel(ByVal value As System.Windows.Forms.Panel)
        VisibilityPanel = value
    End Sub
    Friend Function GetWorkGroupControl() As DrataLor.ocxFormaPago
        Return PaymentMethodControl
    End Function
End Class
