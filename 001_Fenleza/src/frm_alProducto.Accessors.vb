' Control fields of frm_alProducto that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_alProducto
    Friend Shadows WithEvents AcceptButton As System.Windows.Forms.Button
    Friend Function GetAcceptButton() As System.Windows.Forms.Button
        Return AcceptButton
    End Function
    Friend Sub SetAcceptButton(ByVal value As System.Windows.Forms.Button)
        AcceptButton = value
    End Sub
    Friend WithEvents ActionPanel As System.Windows.Forms.Panel
    Friend Function GetActionPanel() As System.Windows.Forms.Panel
        Return ActionPanel
    End Function
    Friend Sub SetActionPanel(ByVal value As System.Windows.Forms.Panel)
        ActionPanel = value
    End Sub
    Friend Function GetActionToolStrip() As System.Windows.Forms.ToolStrip
        Return ActionToolStrip
    End Function
    Friend Sub SetActionToolStrip(ByVal value As System.Windows.Forms.ToolStrip)
        ActionToolStrip = value
    End Sub
    Friend Function GetActiveCheckBox() As System.Windows.Forms.CheckBox
        Return ActiveCheckBox
    End Function
    Friend Sub SetActiveCheckBox(ByVal value As System.Windows.Forms.CheckBox)
        ActiveCheckBox = value
    End Sub
    Friend WithEvents ActiveCheckBox2 As System.Windows.Forms.CheckBox
    Friend Function GetActiveCheckBox2() As System.Windows.Forms.CheckBox
        Return ActiveCheckBox2
    End Function
    Friend Sub SetActiveCheckBox2(ByVal value As System.Windows.Forms.CheckBox)
        ActiveCheckBox2 = value
    End Sub
    Friend Function GetAdditionalDefaultCheckBox() As System.Windows.Forms.CheckBox
        Return CheckBox04
    End Function
    Friend Function GetAdditionalDescriptionTextBox() As System.Windows.Forms.TextBox
        Return TextBox02
    End Function
    Friend Function GetAmountLabel() As System.Windows.Forms.Label
        Return _amountLabel
    End Function
    Friend Sub SetAmountLabel(ByVal value As System.Windows.Forms.Label)
        _amountLabel = value
    End Sub
    Friend WithEvents AmountTextBox As System.Windows.Forms.TextBox
    Friend Function GetAmountTextBox() As System.Windows.Forms.TextBox
        Return AmountTextBox
    End Function
    Friend Sub SetAmountTextBox(ByVal value As System.Windows.Forms.TextBox)
        AmountTextBox = value
    End Sub
    Friend WithEvents BarcodeCaptionLabel As System.Windows.Forms.Label
    Friend Function GetBarcodeCaptionLabel() As System.Windows.Forms.Label
        Return BarcodeCaptionLabel
    End Function
    Friend Sub SetBarcodeCaptionLabel(ByVal value As System.Windows.Forms.Label)
        BarcodeCaptionLabel = value
    End Sub
    Friend Function GetBarcodeLabel() As System.Windows.Forms.Label
        Return _barcodeLabel
    End Function
    Friend Sub SetBarcodeLabel(ByVal value As System.Windows.Forms.Label)
        _barcodeLabel = value
    End Sub
    Friend WithEvents BarcodeTextBox As System.Windows.Forms.TextBox
    Friend Function GetBarcodeTextBox() As System.Windows.Forms.TextBox
        Return BarcodeTextBox
    End Function
    Friend Sub SetBarcodeTextBox(ByVal value As System.Windows.Forms.TextBox)
        BarcodeTextBox = value
    End Sub
    Friend WithEvents Button01 As System.Windows.Forms.Button
    Friend Function GetButton01() As System.Windows.Forms.Button
        Return Button01
    End Function
    Friend Sub SetButton01(ByVal value As System.Windows.Forms.Button)
        Button01 = value
    End Sub
    Friend Function GetCancelButton() As System.Windows.Forms.Button
        Return _cancelButton
    End Function
    Friend Sub SetCancelButton(ByVal value As System.Windows.Forms.Button)
        _cancelButton = value
    End Sub
    Friend WithEvents Captura As objCaptura.Captura
    Friend Function GetCaptura() As objCaptura.Captura
        Return Captura
    End Function
    Friend Sub SetCaptura(ByVal value As objCaptura.Captura)
        Captura = value
    End Sub
    Friend WithEvents CaptureControl As objCaptura.Captura
    Friend Function GetCaptureControl() As objCaptura.Captura
        Return CaptureControl
    End Function
    Friend Sub SetCaptureControl(ByVal value As objCaptura.Captura)
        CaptureControl = value
    End Sub
    Friend WithEvents CheckBox01 As System.Windows.Forms.CheckBox
    Friend Function GetCheckBox01() As System.Windows.Forms.CheckBox
        Return CheckBox01
    End Function
    Friend Sub SetCheckBox01(ByVal value As System.Windows.Forms.CheckBox)
        CheckBox01 = value
    End Sub
    Friend WithEvents CheckBox02 As System.Windows.Forms.CheckBox
    Friend Function GetCheckBox02() As System.Windows.Forms.CheckBox
        Return CheckBox02
    End Function
    Friend Sub SetCheckBox02(ByVal value As System.Windows.Forms.CheckBox)
        CheckBox02 = value
    End Sub
    Friend WithEvents CheckBox03 As System.Windows.Forms.CheckBox
    Friend Function GetCheckBox03() As System.Windows.Forms.CheckBox
        Return CheckBox03
    End Function
    Friend Sub SetCheckBox03(ByVal value As System.Windows.Forms.CheckBox)
        CheckBox03 = value
    End Sub
    Friend WithEvents CheckBox04 As System.Windows.Forms.CheckBox
    Friend Function GetCheckBox04() As System.Windows.Forms.CheckBox
        Return CheckBox04
    End Function
    Friend Sub SetCheckBox04(ByVal value As System.Windows.Forms.CheckBox)
        CheckBox04 = value
    End Sub
    Friend WithEvents CheckBox05 As System.Windows.Forms.CheckBox
    Friend Function GetCheckBox05() As System.Windows.Forms.CheckBox
        Return CheckBox05
    End Function
    Friend Sub SetCheckBox05(ByVal value As System.Windows.Forms.CheckBox)
        CheckBox05 = value
    End Sub
    Friend WithEvents CheckBox06 As System.Windows.Forms.CheckBox
    Friend Function GetCheckBox06() As System.Windows.Forms.CheckBox
        Return CheckBox06
    End Function
    Friend Sub SetCheckBox06(ByVal value As System.Windows.Forms.CheckBox)
        CheckBox06 = value
    End Sub
    Friend WithEvents CodeCaptionLabel As System.Windows.Forms.Label
    Friend Function GetCodeCaptionLabel() As System.Windows.Forms.Label
        Return CodeCaptionLabel
    End Function
    Friend Sub SetCodeCaptionLabel(ByVal value As System.Windows.Forms.Label)
        CodeCaptionLabel = value
    End Sub
    Friend Function GetCodeLabel() As System.Windows.Forms.Label
        Return _codeLabel
    End Function
    Friend Sub SetCodeLabel(ByVal value As System.Windows.Forms.Label)
        _codeLabel = value
    End Sub
    Friend Function GetCodePanel() As System.Windows.Forms.Panel
        Return _codePanel
    End Function
    Friend Sub SetCodePanel(ByVal value As System.Windows.Forms.Panel)
        _codePanel = value
    End Sub
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend Function GetCodeTextBox() As System.Windows.Forms.TextBox
        Return CodeTextBox
    End Function
    Friend Sub SetCodeTextBox(ByVal value As System.Windows.Forms.TextBox)
        CodeTextBox = value
    End Sub
    Friend WithEvents CommercialCodeButton As New System.Windows.Forms.Button
    Friend Function GetCommercialCodeButton() As System.Windows.Forms.Button
        Return CommercialCodeButton
    End Function
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend Function GetContentPanel() As System.Windows.Forms.Panel
        Return ContentPanel
    End Function
    Friend Sub SetContentPanel(ByVal value As System.Windows.Forms.Panel)
        ContentPanel = value
    End Sub
    Friend Function GetDefaultCheckBox() As System.Windows.Forms.CheckBox
        Return DefaultCheckBox
    End Function
    Friend Sub SetDefaultCheckBox(ByVal value As System.Windows.Forms.CheckBox)
        DefaultCheckBox = value
    End Sub
    Friend Function GetDescriptionLabel() As System.Windows.Forms.Label
        Return _descriptionLabel
    End Function
    Friend Sub SetDescriptionLabel(ByVal value As System.Windows.Forms.Label)
        _descriptionLabel = value
    End Sub
    Friend Function GetDescriptionLabel2() As System.Windows.Forms.Label
        Return DescriptionLabel2
    End Function
    Friend Sub SetDescriptionLabel2(ByVal value As System.Windows.Forms.Label)
        DescriptionLabel2 = value
    End Sub
    Friend Function GetDescriptionPanel() As System.Windows.Forms.Panel
        Return DescriptionPanel
    End Function
    Friend Sub SetDescriptionPanel(ByVal value As System.Windows.Forms.Panel)
        DescriptionPanel = value
    End Sub
    Friend Function GetDetailPanel() As System.Windows.Forms.Panel
        Return _detailPanel
    End Function
    Friend Sub SetDetailPanel(ByVal value As System.Windows.Forms.Panel)
        _detailPanel = value
    End Sub
    Friend WithEvents Documentation01 As DrataLor.ocxDocumentacion
    Friend Function GetDocumentation01() As DrataLor.ocxDocumentacion
        Return Documentation01
    End Function
    Friend Sub SetDocumentation01(ByVal value As DrataLor.ocxDocumentacion)
        Documentation01 = value
    End Sub
    Friend WithEvents FifthOptionRadio As System.Windows.Forms.RadioButton
    Friend Function GetFifthOptionRadio() As System.Windows.Forms.RadioButton
        Return FifthOptionRadio
    End Function
    Friend Sub SetFifthOptionRadio(ByVal value As System.Windows.Forms.RadioButton)
        FifthOptionRadio = value
    End Sub
    Friend Function GetFilterPanel() As System.Windows.Forms.Panel
        Return FilterPanel
    End Function
    Friend Sub SetFilterPanel(ByVal value As System.Windows.Forms.Panel)
        FilterPanel = value
    End Sub
    Friend WithEvents FirstOptionRadio As System.Windows.Forms.RadioButton
    Friend Function GetFirstOptionRadio() As System.Windows.Forms.RadioButton
        Return FirstOptionRadio
    End Function
    Friend Sub SetFirstOptionRadio(ByVal value As System.Windows.Forms.RadioButton)
        FirstOptionRadio = value
    End Sub
    Friend Function GetFooterPanel() As System.Windows.Forms.Panel
        Return _footerPanel
    End Function
    Friend Sub SetFooterPanel(ByVal value As System.Windows.Forms.Panel)
        _footerPanel = value
    End Sub
    Friend Function GetFooterPanel2() As System.Windows.Forms.Panel
        Return FooterPanel2
    End Function
    Friend Sub SetFooterPanel2(ByVal value As System.Windows.Forms.Panel)
        FooterPanel2 = value
    End Sub
    Friend WithEvents FourthOptionRadio As System.Windows.Forms.RadioButton
    Friend Function GetFourthOptionRadio() As System.Windows.Forms.RadioButton
        Return FourthOptionRadio
    End Function
    Friend Sub SetFourthOptionRadio(ByVal value As System.Windows.Forms.RadioButton)
        FourthOptionRadio = value
    End Sub
    Friend Function GetHeaderPanel() As System.Windows.Forms.Panel
        Return _headerPanel
    End Function
    Friend Sub SetHeaderPanel(ByVal value As System.Windows.Forms.Panel)
        _headerPanel = value
    End Sub
    Friend WithEvents HeaderPanel2 As System.Windows.Forms.Panel
    Friend Function GetHeaderPanel2() As System.Windows.Forms.Panel
        Return HeaderPanel2
    End Function
    Friend Sub SetHeaderPanel2(ByVal value As System.Windows.Forms.Panel)
        HeaderPanel2 = value
    End Sub
    Friend WithEvents HomologTextBox As New System.Windows.Forms.TextBox
    Friend Function GetHomologTextBox() As System.Windows.Forms.TextBox
        Return HomologTextBox
    End Function
    Friend Function GetInvoiceCheckBox() As System.Windows.Forms.CheckBox
        Return CheckBox04
    End Function
    Friend Function GetKeyLabel() As System.Windows.Forms.Label
        Return Label07
    End Function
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
    Friend Function GetLineGrid() As ButtonListPanel
        Return LineGrid
    End Function
    Friend Sub SetLineGrid(ByVal value As ButtonListPanel)
        LineGrid = value
    End Sub
    Friend Function GetLinesPanel() As System.Windows.Forms.Panel
        Return LinesPanel
    End Function
    Friend Sub SetLinesPanel(ByVal value As System.Windows.Forms.Panel)
        LinesPanel = value
    End Sub
    Friend Function GetLinesView() As System.Windows.Forms.DataGridView
        Return LinesView
    End Function
    Friend Sub SetLinesView(ByVal value As System.Windows.Forms.DataGridView)
        LinesView = value
    End Sub
    Friend WithEvents MoneyDisplay As DrataLor.ocxMostrarMoneda
    Friend Function GetMoneyDisplay() As DrataLor.ocxMostrarMoneda
        Return MoneyDisplay
    End Function
    Friend Sub SetMoneyDisplay(ByVal value As DrataLor.ocxMostrarMoneda)
        MoneyDisplay = value
    End Sub
    Friend Function GetNameLabel() As System.Windows.Forms.Label
        Return NameLabel
    End Function
    Friend Sub SetNameLabel(ByVal value As System.Windows.Forms.Label)
        NameLabel = value
    End Sub
    Friend WithEvents NameLabel2 As System.Windows.Forms.Label
    Friend Function GetNameLabel2() As System.Windows.Forms.Label
        Return NameLabel2
    End Function
    Friend Sub SetNameLabel2(ByVal value As System.Windows.Forms.Label)
        NameLabel2 = value
    End Sub
    Friend Function GetNameTextBox() As System.Windows.Forms.TextBox
        Return NameTextBox
    End Function
    Friend Sub SetNameTextBox(ByVal value As System.Windows.Forms.TextBox)
        NameTextBox = value
    End Sub
    Friend WithEvents NameTextBox2 As System.Windows.Forms.TextBox
    Friend Function GetNameTextBox2() As System.Windows.Forms.TextBox
        Return NameTextBox2
    End Function
    Friend Sub SetNameTextBox2(ByVal value As System.Windows.Forms.TextBox)
        NameTextBox2 = value
    End Sub
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend Function GetNoteLabel() As System.Windows.Forms.Label
        Return NoteLabel
    End Function
    Friend Sub SetNoteLabel(ByVal value As System.Windows.Forms.Label)
        NoteLabel = value
    End Sub
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend Function GetOptionsGroup() As System.Windows.Forms.GroupBox
        Return OptionsGroup
    End Function
    Friend Sub SetOptionsGroup(ByVal value As System.Windows.Forms.GroupBox)
        OptionsGroup = value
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
    Friend Function GetPriceLabel() As System.Windows.Forms.Label
        Return _priceLabel
    End Function
    Friend Sub SetPriceLabel(ByVal value As System.Windows.Forms.Label)
        _priceLabel = value
    End Sub
    Friend WithEvents PriceLabel2 As System.Windows.Forms.Label
    Friend Function GetPriceLabel2() As System.Windows.Forms.Label
        Return PriceLabel2
    End Function
    Friend Sub SetPriceLabel2(ByVal value As System.Windows.Forms.Label)
        PriceLabel2 = value
    End Sub
    Friend WithEvents PricePanel As System.Windows.Forms.Panel
    Friend Function GetPricePanel() As System.Windows.Forms.Panel
        Return PricePanel
    End Function
    Friend Sub SetPricePanel(ByVal value As System.Windows.Forms.Panel)
        PricePanel = value
    End Sub
    Friend WithEvents PrimaryCheckBox As System.Windows.Forms.CheckBox
    Friend Function GetPrimaryCheckBox() As System.Windows.Forms.CheckBox
        Return PrimaryCheckBox
    End Function
    Friend Sub SetPrimaryCheckBox(ByVal value As System.Windows.Forms.CheckBox)
        PrimaryCheckBox = value
    End Sub
    Friend WithEvents ProductCaptureControl As objCaptura.Captura
    Friend Function GetProductCaptureControl() As objCaptura.Captura
        Return ProductCaptureControl
    End Function
    Friend Sub SetProductCaptureControl(ByVal value As objCaptura.Captura)
        ProductCaptureControl = value
    End Sub
    Friend WithEvents RadioButton01 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButton01() As System.Windows.Forms.RadioButton
        Return RadioButton01
    End Function
    Friend Sub SetRadioButton01(ByVal value As System.Windows.Forms.RadioButton)
        RadioButton01 = value
    End Sub
    Friend Function GetReferenceCheckBox() As System.Windows.Forms.CheckBox
        Return CheckBox04
    End Function
    Friend WithEvents ReferenceLabel As System.Windows.Forms.Label
    Friend Function GetReferenceLabel() As System.Windows.Forms.Label
        Return ReferenceLabel
    End Function
    Friend Sub SetReferenceLabel(ByVal value As System.Windows.Forms.Label)
        ReferenceLabel = value
    End Sub
    Friend WithEvents ReferencePanel As System.Windows.Forms.Panel
    Friend Function GetReferencePanel() As System.Windows.Forms.Panel
        Return ReferencePanel
    End Function
    Friend Sub SetReferencePanel(ByVal value As System.Windows.Forms.Panel)
        ReferencePanel = value
    End Sub
    Friend Function GetReturnAllowedCheckBox() As System.Windows.Forms.CheckBox
        Return PrimaryCheckBox
    End Function
    Friend WithEvents SecondOptionRadio As System.Windows.Forms.RadioButton
    Friend Function GetSecondOptionRadio() As System.Windows.Forms.RadioButton
        Return SecondOptionRadio
    End Function
    Friend Sub SetSecondOptionRadio(ByVal value As System.Windows.Forms.RadioButton)
        SecondOptionRadio = value
    End Sub
    Friend WithEvents SecondaryCaptureControl As objCaptura.Captura
    Friend Function GetSecondaryCaptureControl() As objCaptura.Captura
        Return SecondaryCaptureControl
    End Function
    Friend Sub SetSecondaryCaptureControl(ByVal value As objCaptura.Captura)
        SecondaryCaptureControl = value
    End Sub
    Friend WithEvents ServiceCheckBox As System.Windows.Forms.CheckBox
    Friend Function GetServiceCheckBox() As System.Windows.Forms.CheckBox
        Return ServiceCheckBox
    End Function
    Friend Sub SetServiceCheckBox(ByVal value As System.Windows.Forms.CheckBox)
        ServiceCheckBox = value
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
    Friend WithEvents StockCheckBox As System.Windows.Forms.CheckBox
    Friend Function GetStockCheckBox() As System.Windows.Forms.CheckBox
        Return StockCheckBox
    End Function
    Friend Sub SetStockCheckBox(ByVal value As System.Windows.Forms.CheckBox)
        StockCheckBox = value
    End Sub
    Friend Function GetStockLabel() As System.Windows.Forms.Label
        Return _stockLabel
    End Function
    Friend Sub SetStockLabel(ByVal value As System.Windows.Forms.Label)
        _stockLabel = value
    End Sub
    Friend WithEvents TaxPanel As System.Windows.Forms.Panel
    Friend Function GetTaxPanel() As System.Windows.Forms.Panel
        Return TaxPanel
    End Function
    Friend Sub SetTaxPanel(ByVal value As System.Windows.Forms.Panel)
        TaxPanel = value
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
    Friend WithEvents TextBox04 As System.Windows.Forms.TextBox
    Friend Function GetTextBox04() As System.Windows.Forms.TextBox
        Return TextBox04
    End Function
    Friend Sub SetTextBox04(ByVal value As System.Windows.Forms.TextBox)
        TextBox04 = value
    End Sub
    Friend WithEvents TextBox05 As System.Windows.Forms.TextBox
    Friend Function GetTextBox05() As System.Windows.Forms.TextBox
        Return TextBox05
    End Function
    Friend Sub SetTextBox05(ByVal value As System.Windows.Forms.TextBox)
        TextBox05 = value
    End Sub
    Friend WithEvents TextBox06 As System.Windows.Forms.TextBox
    Friend Function GetTextBox06() As System.Windows.Forms.TextBox
        Return TextBox06
    End Function
    Friend Sub SetTextBox06(ByVal value As System.Windows.Forms.TextBox)
        TextBox06 = value
    End Sub
    Friend WithEvents TextBox07 As System.Windows.Forms.TextBox
    Friend Function GetTextBox07() As System.Windows.Forms.TextBox
        Return TextBox07
    End Function
    Friend Sub SetTextBox07(ByVal value As System.Windows.Forms.TextBox)
        TextBox07 = value
    End Sub
    Friend WithEvents TextBox08 As System.Windows.Forms.TextBox
    Friend Function GetTextBox08() As System.Windows.Forms.TextBox
        Return TextBox08
    End Function
    Friend Sub SetTextBox08(ByVal value As System.Windows.Forms.TextBox)
        TextBox08 = value
    End Sub
    Friend WithEvents TextBox09 As System.Windows.Forms.TextBox
    Friend Function GetTextBox09() As System.Windows.Forms.TextBox
        Return TextBox09
    End Function
    Friend Sub SetTextBox09(ByVal value As System.Windows.Forms.TextBox)
        TextBox09 = value
    End Sub
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend Function GetTextBox10() As System.Windows.Forms.TextBox
        Return TextBox10
    End Function
    Friend Sub SetTextBox10(ByVal value As System.Windows.Forms.TextBox)
        TextBox10 = value
    End Sub
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend Function GetTextBox11() As System.Windows.Forms.TextBox
        Return TextBox11
    End Function
    Friend Sub SetTextBox11(ByVal value As System.Windows.Forms.TextBox)
        TextBox11 = value
    End Sub
    Friend WithEvents ThirdCaptureControl As objCaptura.Captura
    Friend Function GetThirdCaptureControl() As objCaptura.Captura
        Return ThirdCaptureControl
    End Function
    Friend Sub SetThirdCaptureControl(ByVal value As objCaptura.Captura)
        ThirdCaptureControl = value
    End Sub
    Friend WithEvents ThirdOptionRadio As System.Windows.Forms.RadioButton
    Friend Function GetThirdOptionRadio() As System.Windows.Forms.RadioButton
        Return ThirdOptionRadio
    End Function
    Friend Sub SetThirdOptionRadio(ByVal value As System.Windows.Forms.RadioButton)
        ThirdOptionRadio = value
    End Sub
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend Function GetTitleLabel() As System.Windows.Forms.Label
        Return TitleLabel
    End Function
    Friend Sub SetTitleLabel(ByVal value As System.Windows.Forms.Label)
        TitleLabel = value
    End Sub
    Friend WithEvents ToolStrip01 As System.Windows.Forms.ToolStrip
    Friend Function GetToolStrip01() As System.Windows.Forms.ToolStrip
        Return ToolStrip01
    End Function
    Friend Sub SetToolStrip01(ByVal value As System.Windows.Forms.ToolStrip)
        ToolStrip01 = value
    End Sub
    Friend Function GetUnitLabel() As System.Windows.Forms.Label
        Return _unitLabel
    End Function
    Friend Sub SetUnitLabel(ByVal value As System.Windows.Forms.Label)
        _unitLabel = value
    End Sub
    Friend WithEvents UnitLabel2 As System.Windows.Forms.Label
    Friend Function GetUnitLabel2() As System.Windows.Forms.Label
        Return UnitLabel2
    End Function
    Friend Sub SetUnitLabel2(ByVal value As System.Windows.Forms.Label)
        UnitLabel2 = value
    End Sub
    Friend WithEvents UnitValueLabel As System.Windows.Forms.Label
    Friend Function GetUnitValueLabel() As System.Windows.Forms.Label
        Return UnitValueLabel
    End Function
    Friend Sub SetUnitValueLabel(ByVal value As System.Windows.Forms.Label)
        UnitValueLabel = value
    End Sub
    Friend WithEvents ValuePanel As System.Windows.Forms.Panel
    Friend Function GetValuePanel() As System.Windows.Forms.Panel
        Return ValuePanel
    End Function
    Friend Sub SetValuePanel(ByVal value As System.Windows.Forms.Panel)
        ValuePanel = value
    End Sub
    Friend Function GetWorkflowPanel() As System.Windows.Forms.Panel
        Return Panel08
    End Function
End Class
