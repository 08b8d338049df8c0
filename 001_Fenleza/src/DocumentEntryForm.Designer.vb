Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SetMainPanel(New System.Windows.Forms.Panel())
        Me.SetFirstButton(New System.Windows.Forms.Button())
        Me.SetSecondButton(New System.Windows.Forms.Button())
        Me.SetThirdButton(New System.Windows.Forms.Button())
        Me.SetInputBox(New System.Windows.Forms.TextBox())
        Me.SetTitleLabel(New System.Windows.Forms.Label())
        Me.SetHeaderPanel(New System.Windows.Forms.Panel())
        Me.SetCapturaControl(New objCaptura.Captura())
        Me.SetDetailPanel(New System.Windows.Forms.Panel())
        Me.SetPanel05(New System.Windows.Forms.Panel())
        Me.SetPanel06(New System.Windows.Forms.Panel())
        Me.SetTextBox01(New System.Windows.Forms.TextBox())
        Me.SetLabel03(New System.Windows.Forms.Label())
        Me.SetPanel07(New System.Windows.Forms.Panel())
        Me.SetTextBox02(New System.Windows.Forms.TextBox())
        Me.SetLabel04(New System.Windows.Forms.Label())
        Me.SetFooterPanel(New System.Windows.Forms.Panel())
        Me.SetSidePanel(New System.Windows.Forms.Panel())
        Me.SetLeavePanel(New System.Windows.Forms.Panel())
        Me.SetPanel12(New System.Windows.Forms.Panel())
        Me.SetButton02(New System.Windows.Forms.Button())
        Me.SetLabel11(New System.Windows.Forms.Label())
        Me.SetButton03(New System.Windows.Forms.Button())
        Me.SetLabel12(New System.Windows.Forms.Label())
        Me.SetNotesPanel(New System.Windows.Forms.Panel())
        Me.SetCheckBox01(New System.Windows.Forms.CheckBox())
        Me.SetNoteLabel(New System.Windows.Forms.Label())
        Me.SetCurrencyDisplayControl(New DrataLor.ocxMostrarMoneda())
        Me.SetPanel01(New System.Windows.Forms.Panel())
        Me.SetButton01(New System.Windows.Forms.Button())
        Me.SetLabel01(New System.Windows.Forms.Label())
        Me.SetFilterPanel(New System.Windows.Forms.Panel())
        Me.SetPrintButton(New System.Windows.Forms.Button())
        Me.SetCodeLabel(New System.Windows.Forms.Label())
        Me.SetPanel02(New System.Windows.Forms.Panel())
        Me.SetPersonalControl(New DrataLor.ocxPersonal())
        Me.SetLabel02(New System.Windows.Forms.Label())
        Me.SetContactPanel(New System.Windows.Forms.Panel())
        Me.SetSecondPersonalControl(New DrataLor.ocxPersonal())
        Me.SetBalanceLabel(New System.Windows.Forms.Label())
        Me.SetPanel08(New System.Windows.Forms.Panel())
        Me.SetLabel06(New System.Windows.Forms.Label())
        Me.SetClientCode(New DrataLor.ocxCodigoCliente())
        Me.SetLabel07(New System.Windows.Forms.Label())
        Me.SetPanel15(New System.Windows.Forms.Panel())
        Me.SetButton05(New System.Windows.Forms.Button())
        Me.SetLabel14(New System.Windows.Forms.Label())
        Me.SetPanel16(New System.Windows.Forms.Panel())
        Me.SetPanel17(New System.Windows.Forms.Panel())
        Me.SetFiscalCatalog(New DrataLor.ocxCatalogoFiscal())
        Me.SetLabel15(New System.Windows.Forms.Label())
        Me.SetPanel14(New System.Windows.Forms.Panel())
        Me.SetConceptDocument(New DrataLor.ocxConceptoDocumento())
        Me.SetLabel13(New System.Windows.Forms.Label())
        Me.SetVisibilityPanel(New System.Windows.Forms.Panel())
        Me.SetPaymentMethodControl(New DrataLor.ocxFormaPago())
        Me.SetAmountLabel(New System.Windows.Forms.Label())
        Me.SetContainerPanel(New System.Windows.Forms.Panel())
        Me.SetCatalogControl(New DrataLor.ocxCatalogoFiscal())
        Me.SetCustomsLabel(New System.Windows.Forms.Label())
        Me.SetPanel04(New System.Windows.Forms.Panel())
        Me.SetPersonalControl2(New DrataLor.ocxPersonal())
        Me.SetDateLabel(New System.Windows.Forms.Label())
        Me.SetPanel09(New System.Windows.Forms.Panel())
        Me.SetLabel08(New System.Windows.Forms.Label())
        Me.SetLabel09(New System.Windows.Forms.Label())
        Me.SetOptionsPanel(New System.Windows.Forms.Panel())
        Me.SetOptionCheckBox(New System.Windows.Forms.CheckBox())
        Me.SetPanel13(New System.Windows.Forms.Panel())
        Me.SetButton04(New System.Windows.Forms.Button())
        Me.SetPanel11(New System.Windows.Forms.Panel())
        Me.SetTextBox03(New System.Windows.Forms.TextBox())
        Me.SetLabel10(New System.Windows.Forms.Label())
        Me.SetActionPanel(New System.Windows.Forms.Panel())
        Me.SetDocumentConceptControl(New DrataLor.ocxConceptoDocumento())
        Me.SetReferenceLabel(New System.Windows.Forms.Label())
        Me.SetTotalPanel(New System.Windows.Forms.Panel())
        Me.SetCustomerCodeControl(New DrataLor.ocxCodigoCliente())
        Me.SetStatusLabel(New System.Windows.Forms.Label())
        Me.SetValidationState(New DateDisplay())
        Me.SetDocumentFolioControl(New DrataLor.ocxFolioDocumento())
        Me.SetButtonsPanel(New System.Windows.Forms.Panel())
        Me.SetConceptAccount(New PaymentSummaryControl())
        Me.SetToolBar(New System.Windows.Forms.ToolStrip())
        Me.SetSearchPanel(New System.Windows.Forms.Panel())
        Me.SetPrimaryButton(New System.Windows.Forms.Button())
        Me.SetSecondCapturaControl(New objCaptura.Captura())
        Me.SetSaveButton(New System.Windows.Forms.Button())
        Me.SetCancelButton(New System.Windows.Forms.Button())
        Me.SetDeleteButton(New System.Windows.Forms.Button())
        Me.SetConfirmButton(New System.Windows.Forms.Button())
        Me.SetPanel03(New System.Windows.Forms.Panel())
        Me.SetRecordSource(New ContentHost())
        Me.SetLabel05(New System.Windows.Forms.Label())
        Me.GetMainPanel().SuspendLayout()
        Me.GetHeaderPanel().SuspendLayout()
        Me.GetDetailPanel().SuspendLayout()
        Me.GetPanel05().SuspendLayout()
        Me.GetPanel06().SuspendLayout()
        Me.GetPanel07().SuspendLayout()
        Me.GetSidePanel().SuspendLayout()
        Me.GetPanel12().SuspendLayout()
        Me.GetNotesPanel().SuspendLayout()
        Me.GetPanel01().SuspendLayout()
        Me.GetFilterPanel().SuspendLayout()
        Me.GetPanel02().SuspendLayout()
        Me.GetContactPanel().SuspendLayout()
        Me.GetPanel08().SuspendLayout()
        Me.GetPanel15().SuspendLayout()
        Me.GetPanel16().SuspendLayout()
        Me.GetPanel17().SuspendLayout()
        Me.GetPanel14().SuspendLayout()
        Me.GetVisibilityPanel().SuspendLayout()
        Me.GetPanel18().SuspendLayout()
        Me.GetPanel04().SuspendLayout()
        Me.GetPanel09().SuspendLayout()
        Me.GetOptionsPanel().SuspendLayout()
        Me.GetPanel13().SuspendLayout()
        Me.GetPanel11().SuspendLayout()
        Me.GetActionPanel().SuspendLayout()
        Me.GetTotalPanel().SuspendLayout()
        Me.GetButtonsPanel().SuspendLayout()
        Me.GetSearchPanel().SuspendLayout()
        Me.GetPanel03().SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.GetMainPanel().Controls.Add(Me.GetFirstButton())
        Me.GetMainPanel().Controls.Add(Me.GetSecondButton())
        Me.GetMainPanel().Controls.Add(Me.GetThirdButton())
        Me.GetMainPanel().Controls.Add(Me.GetInputBox())
        Me.GetMainPanel().Controls.Add(Me.GetTitleLabel())
        Me.GetMainPanel().Location = New System.Drawing.Point(865, 275)
        Me.GetMainPanel().Name = StringDecoder.GetString(-943653022)
        Me.GetMainPanel().Size = New System.Drawing.Size(545, 228)
        Me.GetMainPanel().TabIndex = 2
        Me.GetMainPanel().TabStop = True
        Me.GetMainPanel().Visible = False
        '
        'FirstButton
        '
        Me.GetFirstButton().FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GetFirstButton().ForeColor = System.Drawing.Color.Black
        Me.GetFirstButton().Location = New System.Drawing.Point(382, 199)
        Me.GetFirstButton().Name = StringDecoder.GetString(-943653002)
        Me.GetFirstButton().Size = New System.Drawing.Size(75, 23)
        Me.GetFirstButton().TabIndex = 1
        Me.GetFirstButton().Text = StringDecoder.GetString(-943652976)
        Me.GetFirstButton().UseVisualStyleBackColor = True
        '
        'SecondButton
        '
        Me.GetSecondButton().FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GetSecondButton().Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetSecondButton().ForeColor = System.Drawing.Color.Black
        Me.GetSecondButton().Location = New System.Drawing.Point(500, 1)
        Me.GetSecondButton().Name = StringDecoder.GetString(-943652960)
        Me.GetSecondButton().Size = New System.Drawing.Size(38, 19)
        Me.GetSecondButton().TabIndex = 3
        Me.GetSecondButton().TabStop = False
        Me.GetSecondButton().Text = StringDecoder.GetString(-943652917)
        Me.GetSecondButton().TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.GetSecondButton().UseVisualStyleBackColor = True
        '
        'ThirdButton
        '
        Me.GetThirdButton().FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GetThirdButton().ForeColor = System.Drawing.Color.Black
        Me.GetThirdButton().Location = New System.Drawing.Point(463, 199)
        Me.GetThirdButton().Name = StringDecoder.GetString(-943652925)
        Me.GetThirdButton().Size = New System.Drawing.Size(75, 23)
        Me.GetThirdButton().TabIndex = 2
        Me.GetThirdButton().Text = StringDecoder.GetString(-943685496)
        Me.GetThirdButton().UseVisualStyleBackColor = True
        '
        'InputBox
        '
        Me.GetInputBox().Location = New System.Drawing.Point(6, 21)
        Me.GetInputBox().MaxLength = 1000
        Me.GetInputBox().Multiline = True
        Me.GetInputBox().Name = StringDecoder.GetString(-943652884)
        Me.GetInputBox().ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GetInputBox().Size = New System.Drawing.Size(532, 172)
        Me.GetInputBox().TabIndex = 0
        Me.GetInputBox().TabStop = False
        Me.GetInputBox().Tag = String.Empty
        '
        'TitleLabel
        '
        Me.GetTitleLabel().AutoSize = True
        Me.GetTitleLabel().Location = New System.Drawing.Point(3, 5)
        Me.GetTitleLabel().Name = StringDecoder.GetString(-943676204)
        Me.GetTitleLabel().Size = New System.Drawing.Size(126, 13)
        Me.GetTitleLabel().TabIndex = 0
        Me.GetTitleLabel().Text = StringDecoder.GetString(-943653367)
        '
        'HeaderPanel
        '
        Me.GetHeaderPanel().BackColor = System.Drawing.SystemColors.Window
        Me.GetHeaderPanel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetHeaderPanel().Controls.Add(Me.GetCapturaControl())
        Me.GetHeaderPanel().Controls.Add(Me.GetDetailPanel())
        Me.GetHeaderPanel().Controls.Add(Me.GetSidePanel())
        Me.GetHeaderPanel().Location = New System.Drawing.Point(31, 41)
        Me.GetHeaderPanel().Name = StringDecoder.GetString(-943684543)
        Me.GetHeaderPanel().Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.GetHeaderPanel().Size = New System.Drawing.Size(1106, 489)
        Me.GetHeaderPanel().TabIndex = 1
        Me.GetHeaderPanel().Visible = False
        '
        'CapturaControl
        '
        Me.GetCapturaControl().BackColor = System.Drawing.SystemColors.Control
        Me.GetCapturaControl().Bloqueado = False
        Me.GetCapturaControl().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetCapturaControl().ColorFondo = System.Drawing.Color.Empty
        Me.GetCapturaControl().ColorTitulo = System.Drawing.Color.Empty
        Me.GetCapturaControl().ColumnaSeleccionada = 0
        Me.GetCapturaControl().Dibujar = False
        Me.GetCapturaControl().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetCapturaControl().LineaSeleccionada = 0
        Me.GetCapturaControl().Location = New System.Drawing.Point(10, 377)
        Me.GetCapturaControl().Margin = New System.Windows.Forms.Padding(0)
        Me.GetCapturaControl().Name = StringDecoder.GetString(-943661261)
        Me.GetCapturaControl().NombreColumnaSeleccionada = String.Empty
        Me.GetCapturaControl().Size = New System.Drawing.Size(1084, 0)
        Me.GetCapturaControl().TabIndex = 1
        '
        'DetailPanel
        '
        Me.GetDetailPanel().Controls.Add(Me.GetPanel05())
        Me.GetDetailPanel().Controls.Add(Me.GetFooterPanel())
        Me.GetDetailPanel().Controls.Add(Me.GetLeavePanel())
        Me.GetDetailPanel().Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GetDetailPanel().Location = New System.Drawing.Point(10, 377)
        Me.GetDetailPanel().Name = StringDecoder.GetString(-943665169)
        Me.GetDetailPanel().Padding = New System.Windows.Forms.Padding(0, 10, 0, 5)
        Me.GetDetailPanel().Size = New System.Drawing.Size(1084, 110)
        Me.GetDetailPanel().TabIndex = 2
        '
        'Panel05
        '
        Me.GetPanel05().Controls.Add(Me.GetPanel06())
        Me.GetPanel05().Controls.Add(Me.GetPanel07())
        Me.GetPanel05().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPanel05().Location = New System.Drawing.Point(0, 10)
        Me.GetPanel05().Name = StringDecoder.GetString(-943653335)
        Me.GetPanel05().Size = New System.Drawing.Size(1034, 95)
        Me.GetPanel05().TabIndex = 4
        '
        'Panel06
        '
        Me.GetPanel06().BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GetPanel06().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetPanel06().Controls.Add(Me.GetTextBox01())
        Me.GetPanel06().Controls.Add(Me.GetLabel03())
        Me.GetPanel06().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetPanel06().Location = New System.Drawing.Point(300, 0)
        Me.GetPanel06().Name = StringDecoder.GetString(-943653316)
        Me.GetPanel06().Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.GetPanel06().Size = New System.Drawing.Size(350, 95)
        Me.GetPanel06().TabIndex = 0
        Me.GetPanel06().Visible = False
        '
        'TextBox01
        '
        Me.GetTextBox01().BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GetTextBox01().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetTextBox01().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetTextBox01().Location = New System.Drawing.Point(5, 16)
        Me.GetTextBox01().Multiline = True
        Me.GetTextBox01().Name = StringDecoder.GetString(-943653307)
        Me.GetTextBox01().ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GetTextBox01().Size = New System.Drawing.Size(338, 72)
        Me.GetTextBox01().TabIndex = 0
        Me.GetTextBox01().Tag = String.Empty
        '
        'Label03
        '
        Me.GetLabel03().AutoSize = True
        Me.GetLabel03().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLabel03().Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel03().Location = New System.Drawing.Point(5, 0)
        Me.GetLabel03().Name = StringDecoder.GetString(-943653277)
        Me.GetLabel03().Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.GetLabel03().Size = New System.Drawing.Size(91, 16)
        Me.GetLabel03().TabIndex = 0
        Me.GetLabel03().Text = StringDecoder.GetString(-943653258)
        '
        'Panel07
        '
        Me.GetPanel07().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetPanel07().Controls.Add(Me.GetTextBox02())
        Me.GetPanel07().Controls.Add(Me.GetLabel04())
        Me.GetPanel07().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetPanel07().Location = New System.Drawing.Point(0, 0)
        Me.GetPanel07().Name = StringDecoder.GetString(-943653222)
        Me.GetPanel07().Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.GetPanel07().Size = New System.Drawing.Size(300, 95)
        Me.GetPanel07().TabIndex = 1
        '
        'TextBox02
        '
        Me.GetTextBox02().BackColor = System.Drawing.Color.White
        Me.GetTextBox02().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetTextBox02().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetTextBox02().Location = New System.Drawing.Point(5, 16)
        Me.GetTextBox02().Multiline = True
        Me.GetTextBox02().Name = StringDecoder.GetString(-943653213)
        Me.GetTextBox02().ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GetTextBox02().Size = New System.Drawing.Size(288, 72)
        Me.GetTextBox02().TabIndex = 0
        Me.GetTextBox02().Tag = String.Empty
        '
        'Label04
        '
        Me.GetLabel04().AutoSize = True
        Me.GetLabel04().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLabel04().Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel04().Location = New System.Drawing.Point(5, 0)
        Me.GetLabel04().Name = StringDecoder.GetString(-943669505)
        Me.GetLabel04().Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.GetLabel04().Size = New System.Drawing.Size(91, 16)
        Me.GetLabel04().TabIndex = 0
        Me.GetLabel04().Text = StringDecoder.GetString(-943653258)
        '
        'FooterPanel
        '
        Me.GetFooterPanel().AutoSize = True
        Me.GetFooterPanel().Dock = System.Windows.Forms.DockStyle.Right
        Me.GetFooterPanel().Location = New System.Drawing.Point(1034, 10)
        Me.GetFooterPanel().MinimumSize = New System.Drawing.Size(50, 0)
        Me.GetFooterPanel().Name = StringDecoder.GetString(-943653198)
        Me.GetFooterPanel().Size = New System.Drawing.Size(50, 95)
        Me.GetFooterPanel().TabIndex = 3
        '
        'LeavePanel
        '
        Me.GetLeavePanel().AutoSize = True
        Me.GetLeavePanel().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetLeavePanel().Location = New System.Drawing.Point(0, 10)
        Me.GetLeavePanel().Name = StringDecoder.GetString(-943600723)
        Me.GetLeavePanel().Size = New System.Drawing.Size(0, 95)
        Me.GetLeavePanel().TabIndex = 1
        '
        'SidePanel
        '
        Me.GetSidePanel().AutoSize = True
        Me.GetSidePanel().Controls.Add(Me.GetPanel12())
        Me.GetSidePanel().Controls.Add(Me.GetNotesPanel())
        Me.GetSidePanel().Controls.Add(Me.GetPanel01())
        Me.GetSidePanel().Controls.Add(Me.GetFilterPanel())
        Me.GetSidePanel().Controls.Add(Me.GetPanel02())
        Me.GetSidePanel().Controls.Add(Me.GetContactPanel())
        Me.GetSidePanel().Controls.Add(Me.GetPanel15())
        Me.GetSidePanel().Controls.Add(Me.GetPanel16())
        Me.GetSidePanel().Controls.Add(Me.GetPanel18())
        Me.GetSidePanel().Controls.Add(Me.GetPanel04())
        Me.GetSidePanel().Controls.Add(Me.GetPanel09())
        Me.GetSidePanel().Controls.Add(Me.GetOptionsPanel())
        Me.GetSidePanel().Controls.Add(Me.GetTotalPanel())
        Me.GetSidePanel().Controls.Add(Me.GetValidationState())
        Me.GetSidePanel().Controls.Add(Me.GetDocumentFolioControl())
        Me.GetSidePanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetSidePanel().Location = New System.Drawing.Point(10, 10)
        Me.GetSidePanel().MinimumSize = New System.Drawing.Size(0, 82)
        Me.GetSidePanel().Name = StringDecoder.GetString(-943667909)
        Me.GetSidePanel().Size = New System.Drawing.Size(1084, 367)
        Me.GetSidePanel().TabIndex = 0
        '
        'Panel12
        '
        Me.GetPanel12().Controls.Add(Me.GetButton02())
        Me.GetPanel12().Controls.Add(Me.GetLabel11())
        Me.GetPanel12().Controls.Add(Me.GetButton03())
        Me.GetPanel12().Controls.Add(Me.GetLabel12())
        Me.GetPanel12().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel12().Location = New System.Drawing.Point(0, 341)
        Me.GetPanel12().Name = StringDecoder.GetString(-943511990)
        Me.GetPanel12().Size = New System.Drawing.Size(925, 26)
        Me.GetPanel12().TabIndex = 12
        Me.GetPanel12().Visible = False
        '
        'Button02
        '
        Me.GetButton02().BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetButton02().Location = New System.Drawing.Point(482, 2)
        Me.GetButton02().Name = StringDecoder.GetString(-943517059)
        Me.GetButton02().Size = New System.Drawing.Size(139, 22)
        Me.GetButton02().TabIndex = 1
        Me.GetButton02().UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.GetLabel11().Location = New System.Drawing.Point(316, 7)
        Me.GetLabel11().Name = StringDecoder.GetString(-943670494)
        Me.GetLabel11().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel11().TabIndex = 7
        Me.GetLabel11().Text = StringDecoder.GetString(-943572838)
        Me.GetLabel11().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button03
        '
        Me.GetButton03().BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetButton03().Location = New System.Drawing.Point(175, 2)
        Me.GetButton03().Name = StringDecoder.GetString(-943511970)
        Me.GetButton03().Size = New System.Drawing.Size(139, 22)
        Me.GetButton03().TabIndex = 0
        Me.GetButton03().UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.GetLabel12().Location = New System.Drawing.Point(9, 7)
        Me.GetLabel12().Name = StringDecoder.GetString(-943713664)
        Me.GetLabel12().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel12().TabIndex = 7
        Me.GetLabel12().Text = StringDecoder.GetString(-943511966)
        Me.GetLabel12().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NotesPanel
        '
        Me.GetNotesPanel().AutoSize = True
        Me.GetNotesPanel().Controls.Add(Me.GetCheckBox01())
        Me.GetNotesPanel().Controls.Add(Me.GetNoteLabel())
        Me.GetNotesPanel().Controls.Add(Me.GetCurrencyDisplayControl())
        Me.GetNotesPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetNotesPanel().Location = New System.Drawing.Point(0, 315)
        Me.GetNotesPanel().Name = StringDecoder.GetString(-943607200)
        Me.GetNotesPanel().Size = New System.Drawing.Size(925, 26)
        Me.GetNotesPanel().TabIndex = 11
        '
        'CheckBox01
        '
        Me.GetCheckBox01().AutoSize = True
        Me.GetCheckBox01().Location = New System.Drawing.Point(507, 6)
        Me.GetCheckBox01().Name = StringDecoder.GetString(-943511948)
        Me.GetCheckBox01().Size = New System.Drawing.Size(131, 17)
        Me.GetCheckBox01().TabIndex = 18
        Me.GetCheckBox01().Tag = StringDecoder.GetString(-943511919)
        Me.GetCheckBox01().Text = StringDecoder.GetString(-943511903)
        Me.GetCheckBox01().UseVisualStyleBackColor = True
        Me.GetCheckBox01().Visible = False
        '
        'NoteLabel
        '
        Me.GetNoteLabel().Location = New System.Drawing.Point(88, 5)
        Me.GetNoteLabel().Name = StringDecoder.GetString(-943676248)
        Me.GetNoteLabel().Size = New System.Drawing.Size(81, 13)
        Me.GetNoteLabel().TabIndex = 17
        Me.GetNoteLabel().Text = StringDecoder.GetString(-943705282)
        Me.GetNoteLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CurrencyDisplayControl
        '
        Me.GetCurrencyDisplayControl().AutoSize = True
        Me.GetCurrencyDisplayControl().BackColor = System.Drawing.SystemColors.Window
        Me.GetCurrencyDisplayControl().Location = New System.Drawing.Point(175, 3)
        Me.GetCurrencyDisplayControl().Name = StringDecoder.GetString(-943675926)
        Me.GetCurrencyDisplayControl().Size = New System.Drawing.Size(326, 20)
        Me.GetCurrencyDisplayControl().TabIndex = 0
        '
        'Panel01
        '
        Me.GetPanel01().AutoSize = True
        Me.GetPanel01().Controls.Add(Me.GetButton01())
        Me.GetPanel01().Controls.Add(Me.GetLabel01())
        Me.GetPanel01().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel01().Location = New System.Drawing.Point(0, 287)
        Me.GetPanel01().Name = StringDecoder.GetString(-943623779)
        Me.GetPanel01().Size = New System.Drawing.Size(925, 28)
        Me.GetPanel01().TabIndex = 10
        '
        'Button01
        '
        Me.GetButton01().BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetButton01().Location = New System.Drawing.Point(175, 3)
        Me.GetButton01().Name = StringDecoder.GetString(-943508953)
        Me.GetButton01().Size = New System.Drawing.Size(318, 22)
        Me.GetButton01().TabIndex = 0
        Me.GetButton01().UseVisualStyleBackColor = False
        '
        'Label01
        '
        Me.GetLabel01().Location = New System.Drawing.Point(44, 6)
        Me.GetLabel01().Name = StringDecoder.GetString(-943508919)
        Me.GetLabel01().Size = New System.Drawing.Size(125, 16)
        Me.GetLabel01().TabIndex = 0
        Me.GetLabel01().Text = StringDecoder.GetString(-943692235)
        Me.GetLabel01().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FilterPanel
        '
        Me.GetFilterPanel().AutoSize = True
        Me.GetFilterPanel().Controls.Add(Me.GetPrintButton())
        Me.GetFilterPanel().Controls.Add(Me.GetCodeLabel())
        Me.GetFilterPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetFilterPanel().Location = New System.Drawing.Point(0, 259)
        Me.GetFilterPanel().Name = StringDecoder.GetString(-943511862)
        Me.GetFilterPanel().Size = New System.Drawing.Size(925, 28)
        Me.GetFilterPanel().TabIndex = 9
        Me.GetFilterPanel().Visible = False
        '
        'PrintButton
        '
        Me.GetPrintButton().BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetPrintButton().Location = New System.Drawing.Point(175, 3)
        Me.GetPrintButton().Name = StringDecoder.GetString(-943642859)
        Me.GetPrintButton().Size = New System.Drawing.Size(318, 22)
        Me.GetPrintButton().TabIndex = 0
        Me.GetPrintButton().UseVisualStyleBackColor = False
        '
        'CodeLabel
        '
        Me.GetCodeLabel().Location = New System.Drawing.Point(9, 8)
        Me.GetCodeLabel().Name = StringDecoder.GetString(-943613198)
        Me.GetCodeLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetCodeLabel().TabIndex = 7
        Me.GetCodeLabel().Text = StringDecoder.GetString(-943642820)
        Me.GetCodeLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel02
        '
        Me.GetPanel02().AutoSize = True
        Me.GetPanel02().Controls.Add(Me.GetPersonalControl2())
        Me.GetPanel02().Controls.Add(Me.GetLabel02())
        Me.GetPanel02().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel02().Location = New System.Drawing.Point(0, 234)
        Me.GetPanel02().Name = StringDecoder.GetString(-943511849)
        Me.GetPanel02().Size = New System.Drawing.Size(925, 25)
        Me.GetPanel02().TabIndex = 8
        Me.GetPanel02().Visible = False
        '
        'PersonalControl2
        '
        Me.GetPersonalControl2().BackColor = System.Drawing.Color.Transparent
        Me.GetPersonalControl2().IndicePersonal = CType(0, Long)
        Me.GetPersonalControl2().Location = New System.Drawing.Point(175, 2)
        Me.GetPersonalControl2().Name = StringDecoder.GetString(-943650076)
        Me.GetPersonalControl2().Size = New System.Drawing.Size(93, 20)
        Me.GetPersonalControl2().TabIndex = 0
        '
        'Label02
        '
        Me.GetLabel02().Location = New System.Drawing.Point(9, 6)
        Me.GetLabel02().Name = StringDecoder.GetString(-943512125)
        Me.GetLabel02().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel02().TabIndex = 0
        Me.GetLabel02().Text = StringDecoder.GetString(-943654640)
        Me.GetLabel02().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ContactPanel
        '
        Me.GetContactPanel().AutoSize = True
        Me.GetContactPanel().Controls.Add(Me.GetSecondPersonalControl())
        Me.GetContactPanel().Controls.Add(Me.GetBalanceLabel())
        Me.GetContactPanel().Controls.Add(Me.GetPanel08())
        Me.GetContactPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetContactPanel().Location = New System.Drawing.Point(0, 209)
        Me.GetContactPanel().Name = StringDecoder.GetString(-943653153)
        Me.GetContactPanel().Size = New System.Drawing.Size(925, 25)
        Me.GetContactPanel().TabIndex = 7
        Me.GetContactPanel().Visible = False
        '
        'SecondPersonalControl
        '
        Me.GetSecondPersonalControl().BackColor = System.Drawing.Color.Transparent
        Me.GetSecondPersonalControl().IndicePersonal = CType(0, Long)
        Me.GetSecondPersonalControl().Location = New System.Drawing.Point(175, 2)
        Me.GetSecondPersonalControl().Name = StringDecoder.GetString(-943653152)
        Me.GetSecondPersonalControl().Size = New System.Drawing.Size(93, 20)
        Me.GetSecondPersonalControl().TabIndex = 0
        '
        'BalanceLabel
        '
        Me.GetBalanceLabel().Location = New System.Drawing.Point(9, 6)
        Me.GetBalanceLabel().Name = StringDecoder.GetString(-943654643)
        Me.GetBalanceLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetBalanceLabel().TabIndex = 0
        Me.GetBalanceLabel().Text = StringDecoder.GetString(-943654640)
        Me.GetBalanceLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel08
        '
        Me.GetPanel08().Controls.Add(Me.GetLabel06())
        Me.GetPanel08().Controls.Add(Me.GetClientCode())
        Me.GetPanel08().Controls.Add(Me.GetLabel07())
        Me.GetPanel08().Location = New System.Drawing.Point(377, 2)
        Me.GetPanel08().Name = StringDecoder.GetString(-943654605)
        Me.GetPanel08().Size = New System.Drawing.Size(412, 20)
        Me.GetPanel08().TabIndex = 1
        Me.GetPanel08().Visible = False
        '
        'Label06
        '
        Me.GetLabel06().AutoSize = True
        Me.GetLabel06().Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel06().Location = New System.Drawing.Point(286, 5)
        Me.GetLabel06().Name = StringDecoder.GetString(-943508819)
        Me.GetLabel06().Size = New System.Drawing.Size(45, 13)
        Me.GetLabel06().TabIndex = 19
        Me.GetLabel06().Text = StringDecoder.GetString(-943713664)
        Me.GetLabel06().Visible = False
        '
        'ClientCode
        '
        Me.GetClientCode().AutoScroll = True
        Me.GetClientCode().BackColor = System.Drawing.SystemColors.Window
        Me.GetClientCode().IndiceCliente = CType(0, Long)
        Me.GetClientCode().IndiceDireccion = CType(0, Long)
        Me.GetClientCode().Location = New System.Drawing.Point(175, 0)
        Me.GetClientCode().MostrarDireccion = False
        Me.GetClientCode().Name = StringDecoder.GetString(-943654588)
        Me.GetClientCode().Size = New System.Drawing.Size(296, 20)
        Me.GetClientCode().TabIndex = 0
        '
        'Label07
        '
        Me.GetLabel07().Location = New System.Drawing.Point(8, 5)
        Me.GetLabel07().Name = StringDecoder.GetString(-943655754)
        Me.GetLabel07().Size = New System.Drawing.Size(161, 13)
        Me.GetLabel07().TabIndex = 18
        Me.GetLabel07().Text = StringDecoder.GetString(-943654545)
        Me.GetLabel07().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel15
        '
        Me.GetPanel15().AutoSize = True
        Me.GetPanel15().BackColor = System.Drawing.SystemColors.Window
        Me.GetPanel15().Controls.Add(Me.GetButton05())
        Me.GetPanel15().Controls.Add(Me.GetLabel14())
        Me.GetPanel15().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel15().Location = New System.Drawing.Point(0, 181)
        Me.GetPanel15().Name = StringDecoder.GetString(-943511815)
        Me.GetPanel15().Size = New System.Drawing.Size(925, 28)
        Me.GetPanel15().TabIndex = 6
        '
        'Button05
        '
        Me.GetButton05().BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetButton05().Enabled = False
        Me.GetButton05().Location = New System.Drawing.Point(175, 3)
        Me.GetButton05().Name = StringDecoder.GetString(-943601081)
        Me.GetButton05().Size = New System.Drawing.Size(235, 22)
        Me.GetButton05().TabIndex = 1
        Me.GetButton05().UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.GetLabel14().Location = New System.Drawing.Point(9, 8)
        Me.GetLabel14().Name = StringDecoder.GetString(-943601055)
        Me.GetLabel14().Size = New System.Drawing.Size(160, 14)
        Me.GetLabel14().TabIndex = 3
        Me.GetLabel14().Text = StringDecoder.GetString(-943635971)
        Me.GetLabel14().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel16
        '
        Me.GetPanel16().Controls.Add(Me.GetPanel17())
        Me.GetPanel16().Controls.Add(Me.GetPanel14())
        Me.GetPanel16().Controls.Add(Me.GetVisibilityPanel())
        Me.GetPanel16().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel16().Location = New System.Drawing.Point(0, 155)
        Me.GetPanel16().Name = StringDecoder.GetString(-943513331)
        Me.GetPanel16().Size = New System.Drawing.Size(925, 26)
        Me.GetPanel16().TabIndex = 5
        '
        'Panel17
        '
        Me.GetPanel17().AutoSize = True
        Me.GetPanel17().Controls.Add(Me.GetFiscalCatalog())
        Me.GetPanel17().Controls.Add(Me.GetLabel15())
        Me.GetPanel17().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetPanel17().Location = New System.Drawing.Point(637, 0)
        Me.GetPanel17().Name = StringDecoder.GetString(-943601000)
        Me.GetPanel17().Size = New System.Drawing.Size(184, 26)
        Me.GetPanel17().TabIndex = 2
        Me.GetPanel17().Visible = False
        '
        'FiscalCatalog
        '
        Me.GetFiscalCatalog().CodigoFiscal = String.Empty
        Me.GetFiscalCatalog().Location = New System.Drawing.Point(103, 3)
        Me.GetFiscalCatalog().Margin = New System.Windows.Forms.Padding(4)
        Me.GetFiscalCatalog().Name = StringDecoder.GetString(-943600981)
        Me.GetFiscalCatalog().Size = New System.Drawing.Size(77, 20)
        Me.GetFiscalCatalog().TabIndex = 0
        '
        'Label15
        '
        Me.GetLabel15().Location = New System.Drawing.Point(14, 6)
        Me.GetLabel15().Name = StringDecoder.GetString(-943600966)
        Me.GetLabel15().Size = New System.Drawing.Size(83, 17)
        Me.GetLabel15().TabIndex = 1
        Me.GetLabel15().Text = StringDecoder.GetString(-943600959)
        Me.GetLabel15().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel14
        '
        Me.GetPanel14().AutoSize = True
        Me.GetPanel14().Controls.Add(Me.GetConceptDocument())
        Me.GetPanel14().Controls.Add(Me.GetLabel13())
        Me.GetPanel14().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetPanel14().Location = New System.Drawing.Point(454, 0)
        Me.GetPanel14().Name = StringDecoder.GetString(-943601091)
        Me.GetPanel14().Size = New System.Drawing.Size(183, 26)
        Me.GetPanel14().TabIndex = 1
        Me.GetPanel14().Visible = False
        '
        'ConceptDocument
        '
        Me.GetConceptDocument().BackColor = System.Drawing.Color.Transparent
        Me.GetConceptDocument().IndiceConceptoDocumento = CType(0, Long)
        Me.GetConceptDocument().Location = New System.Drawing.Point(103, 3)
        Me.GetConceptDocument().Name = StringDecoder.GetString(-943590108)
        Me.GetConceptDocument().Size = New System.Drawing.Size(77, 20)
        Me.GetConceptDocument().TabIndex = 0
        '
        'Label13
        '
        Me.GetLabel13().Location = New System.Drawing.Point(14, 6)
        Me.GetLabel13().Name = StringDecoder.GetString(-943513298)
        Me.GetLabel13().Size = New System.Drawing.Size(83, 17)
        Me.GetLabel13().TabIndex = 1
        Me.GetLabel13().Text = StringDecoder.GetString(-943604467)
        Me.GetLabel13().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'VisibilityPanel
        '
        Me.GetVisibilityPanel().AutoSize = True
        Me.GetVisibilityPanel().Controls.Add(Me.GetPaymentMethodControl())
        Me.GetVisibilityPanel().Controls.Add(Me.GetAmountLabel())
        Me.GetVisibilityPanel().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetVisibilityPanel().Location = New System.Drawing.Point(0, 0)
        Me.GetVisibilityPanel().Name = StringDecoder.GetString(-943607048)
        Me.GetVisibilityPanel().Size = New System.Drawing.Size(454, 26)
        Me.GetVisibilityPanel().TabIndex = 0
        '
        'PaymentMethodControl
        '
        Me.GetPaymentMethodControl().AccessibleDescription = String.Empty
        Me.GetPaymentMethodControl().BackColor = System.Drawing.SystemColors.Window
        Me.GetPaymentMethodControl().IndiceCliente = CType(0, Long)
        Me.GetPaymentMethodControl().IndiceFormaPago = CType(0, Long)
        Me.GetPaymentMethodControl().LeyendaFormaPago = String.Empty
        Me.GetPaymentMethodControl().Location = New System.Drawing.Point(175, 3)
        Me.GetPaymentMethodControl().Name = StringDecoder.GetString(-943676077)
        Me.GetPaymentMethodControl().Size = New System.Drawing.Size(276, 20)
        Me.GetPaymentMethodControl().TabIndex = 0
        '
        'AmountLabel
        '
        Me.GetAmountLabel().Location = New System.Drawing.Point(9, 6)
        Me.GetAmountLabel().Name = StringDecoder.GetString(-943675610)
        Me.GetAmountLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetAmountLabel().TabIndex = 0
        Me.GetAmountLabel().Text = StringDecoder.GetString(-943670681)
        Me.GetAmountLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel18
        '
        Me.GetPanel18().AutoSize = True
        Me.GetPanel18().Controls.Add(Me.GetCatalogControl())
        Me.GetPanel18().Controls.Add(Me.GetStatusLabel())
        Me.GetPanel18().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel18().Location = New System.Drawing.Point(0, 129)
        Me.GetPanel18().Name = StringDecoder.GetString(-943600942)
        Me.GetPanel18().Size = New System.Drawing.Size(925, 26)
        Me.GetPanel18().TabIndex = 4
        Me.GetPanel18().Visible = False
        '
        'CatalogControl
        '
        Me.GetCatalogControl().CodigoFiscal = String.Empty
        Me.GetCatalogControl().Location = New System.Drawing.Point(175, 2)
        Me.GetCatalogControl().Margin = New System.Windows.Forms.Padding(4)
        Me.GetCatalogControl().Name = StringDecoder.GetString(-943600922)
        Me.GetCatalogControl().Size = New System.Drawing.Size(77, 20)
        Me.GetCatalogControl().TabIndex = 2
        '
        'StatusLabel
        '
        Me.GetStatusLabel().Location = New System.Drawing.Point(31, 5)
        Me.GetStatusLabel().Name = StringDecoder.GetString(-943590134)
        Me.GetStatusLabel().Size = New System.Drawing.Size(138, 13)
        Me.GetStatusLabel().TabIndex = 1
        Me.GetStatusLabel().Text = StringDecoder.GetString(-943604467)
        Me.GetStatusLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel04
        '
        Me.GetPanel04().AutoSize = True
        Me.GetPanel04().Controls.Add(Me.GetPersonalControl())
        Me.GetPanel04().Controls.Add(Me.GetDateLabel())
        Me.GetPanel04().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel04().Location = New System.Drawing.Point(0, 103)
        Me.GetPanel04().Name = StringDecoder.GetString(-943517056)
        Me.GetPanel04().Size = New System.Drawing.Size(925, 26)
        Me.GetPanel04().TabIndex = 3
        '
        'PersonalControl
        '
        Me.GetPersonalControl().BackColor = System.Drawing.Color.Transparent
        Me.GetPersonalControl().IndicePersonal = CType(0, Long)
        Me.GetPersonalControl().Location = New System.Drawing.Point(175, 3)
        Me.GetPersonalControl().Name = StringDecoder.GetString(-943594012)
        Me.GetPersonalControl().Size = New System.Drawing.Size(93, 20)
        Me.GetPersonalControl().TabIndex = 0
        '
        'DateLabel
        '
        Me.GetDateLabel().Location = New System.Drawing.Point(9, 6)
        Me.GetDateLabel().Name = StringDecoder.GetString(-943657406)
        Me.GetDateLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetDateLabel().TabIndex = 0
        Me.GetDateLabel().Text = StringDecoder.GetString(-943594059)
        Me.GetDateLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel09
        '
        Me.GetPanel09().Controls.Add(Me.GetLabel08())
        Me.GetPanel09().Controls.Add(Me.GetLabel09())
        Me.GetPanel09().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel09().Location = New System.Drawing.Point(0, 78)
        Me.GetPanel09().Name = StringDecoder.GetString(-943513291)
        Me.GetPanel09().Size = New System.Drawing.Size(925, 25)
        Me.GetPanel09().TabIndex = 2
        '
        'Label08
        '
        Me.GetLabel08().Location = New System.Drawing.Point(6, 2)
        Me.GetLabel08().Name = StringDecoder.GetString(-943676299)
        Me.GetLabel08().Size = New System.Drawing.Size(160, 21)
        Me.GetLabel08().TabIndex = 18
        Me.GetLabel08().Text = StringDecoder.GetString(-943604423)
        Me.GetLabel08().TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label09
        '
        Me.GetLabel09().Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel09().Location = New System.Drawing.Point(172, 2)
        Me.GetLabel09().Name = StringDecoder.GetString(-943604413)
        Me.GetLabel09().Size = New System.Drawing.Size(213, 21)
        Me.GetLabel09().TabIndex = 19
        Me.GetLabel09().Text = StringDecoder.GetString(-943666915)
        Me.GetLabel09().TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OptionsPanel
        '
        Me.GetOptionsPanel().Controls.Add(Me.GetOptionCheckBox())
        Me.GetOptionsPanel().Controls.Add(Me.GetPanel13())
        Me.GetOptionsPanel().Controls.Add(Me.GetPanel11())
        Me.GetOptionsPanel().Controls.Add(Me.GetActionPanel())
        Me.GetOptionsPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetOptionsPanel().Location = New System.Drawing.Point(0, 52)
        Me.GetOptionsPanel().Name = StringDecoder.GetString(-943604365)
        Me.GetOptionsPanel().Size = New System.Drawing.Size(925, 26)
        Me.GetOptionsPanel().TabIndex = 1
        '
        'OptionCheckBox
        '
        Me.GetOptionCheckBox().AutoSize = True
        Me.GetOptionCheckBox().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetOptionCheckBox().Location = New System.Drawing.Point(833, 0)
        Me.GetOptionCheckBox().Name = StringDecoder.GetString(-943513278)
        Me.GetOptionCheckBox().Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.GetOptionCheckBox().Size = New System.Drawing.Size(195, 26)
        Me.GetOptionCheckBox().TabIndex = 20
        Me.GetOptionCheckBox().Text = StringDecoder.GetString(-943513233)
        Me.GetOptionCheckBox().UseVisualStyleBackColor = True
        Me.GetOptionCheckBox().Visible = False
        '
        'Panel13
        '
        Me.GetPanel13().AutoSize = True
        Me.GetPanel13().Controls.Add(Me.GetButton04())
        Me.GetPanel13().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetPanel13().Location = New System.Drawing.Point(640, 0)
        Me.GetPanel13().Name = StringDecoder.GetString(-943513214)
        Me.GetPanel13().Size = New System.Drawing.Size(193, 26)
        Me.GetPanel13().TabIndex = 2
        Me.GetPanel13().Tag = StringDecoder.GetString(-943711661)
        '
        'Button04
        '
        Me.GetButton04().BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetButton04().Location = New System.Drawing.Point(6, 2)
        Me.GetButton04().Name = StringDecoder.GetString(-943513175)
        Me.GetButton04().Size = New System.Drawing.Size(184, 22)
        Me.GetButton04().TabIndex = 1
        Me.GetButton04().TabStop = False
        Me.GetButton04().Text = StringDecoder.GetString(-943508984)
        Me.GetButton04().UseVisualStyleBackColor = False
        '
        'Panel11
        '
        Me.GetPanel11().AutoSize = True
        Me.GetPanel11().Controls.Add(Me.GetTextBox03())
        Me.GetPanel11().Controls.Add(Me.GetLabel10())
        Me.GetPanel11().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetPanel11().Location = New System.Drawing.Point(255, 0)
        Me.GetPanel11().Name = StringDecoder.GetString(-943604321)
        Me.GetPanel11().Size = New System.Drawing.Size(385, 26)
        Me.GetPanel11().TabIndex = 1
        Me.GetPanel11().Tag = StringDecoder.GetString(-943711661)
        '
        'TextBox03
        '
        Me.GetTextBox03().Location = New System.Drawing.Point(175, 3)
        Me.GetTextBox03().Name = StringDecoder.GetString(-943654494)
        Me.GetTextBox03().Size = New System.Drawing.Size(207, 20)
        Me.GetTextBox03().TabIndex = 0
        Me.GetTextBox03().Tag = StringDecoder.GetString(-943654475)
        '
        'Label10
        '
        Me.GetLabel10().Location = New System.Drawing.Point(9, 6)
        Me.GetLabel10().Name = StringDecoder.GetString(-943665485)
        Me.GetLabel10().Size = New System.Drawing.Size(160, 17)
        Me.GetLabel10().TabIndex = 18
        Me.GetLabel10().Text = StringDecoder.GetString(-943692385)
        Me.GetLabel10().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ActionPanel
        '
        Me.GetActionPanel().AutoSize = True
        Me.GetActionPanel().Controls.Add(Me.GetDocumentConceptControl())
        Me.GetActionPanel().Controls.Add(Me.GetReferenceLabel())
        Me.GetActionPanel().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetActionPanel().Location = New System.Drawing.Point(0, 0)
        Me.GetActionPanel().Name = StringDecoder.GetString(-943654459)
        Me.GetActionPanel().Size = New System.Drawing.Size(255, 26)
        Me.GetActionPanel().TabIndex = 0
        Me.GetActionPanel().Tag = StringDecoder.GetString(-943711661)
        Me.GetActionPanel().Visible = False
        '
        'DocumentConceptControl
        '
        Me.GetDocumentConceptControl().BackColor = System.Drawing.Color.Transparent
        Me.GetDocumentConceptControl().IndiceConceptoDocumento = CType(0, Long)
        Me.GetDocumentConceptControl().Location = New System.Drawing.Point(175, 3)
        Me.GetDocumentConceptControl().Name = StringDecoder.GetString(-943654441)
        Me.GetDocumentConceptControl().Size = New System.Drawing.Size(77, 20)
        Me.GetDocumentConceptControl().TabIndex = 0
        '
        'ReferenceLabel
        '
        Me.GetReferenceLabel().Location = New System.Drawing.Point(85, 7)
        Me.GetReferenceLabel().Name = StringDecoder.GetString(-943670349)
        Me.GetReferenceLabel().Size = New System.Drawing.Size(84, 13)
        Me.GetReferenceLabel().TabIndex = 1
        Me.GetReferenceLabel().Text = StringDecoder.GetString(-943702983)
        Me.GetReferenceLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TotalPanel
        '
        Me.GetTotalPanel().AutoSize = True
        Me.GetTotalPanel().Controls.Add(Me.GetCustomerCodeControl())
        Me.GetTotalPanel().Controls.Add(Me.GetCustomerLabel())
        Me.GetTotalPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetTotalPanel().Location = New System.Drawing.Point(0, 24)
        Me.GetTotalPanel().Name = StringDecoder.GetString(-943604317)
        Me.GetTotalPanel().Size = New System.Drawing.Size(925, 28)
        Me.GetTotalPanel().TabIndex = 0
        '
        'CustomerCodeControl
        '
        Me.GetCustomerCodeControl().AutoScroll = True
        Me.GetCustomerCodeControl().BackColor = System.Drawing.SystemColors.Window
        Me.GetCustomerCodeControl().IndiceCliente = CType(0, Long)
        Me.GetCustomerCodeControl().IndiceDireccion = CType(0, Long)
        Me.GetCustomerCodeControl().Location = New System.Drawing.Point(175, 5)
        Me.GetCustomerCodeControl().MostrarDireccion = False
        Me.GetCustomerCodeControl().Name = StringDecoder.GetString(-943654538)
        Me.GetCustomerCodeControl().Size = New System.Drawing.Size(296, 20)
        Me.GetCustomerCodeControl().TabIndex = 0
        '
        'CustomerLabel
        '
        Me.GetCustomerLabel().Location = New System.Drawing.Point(9, 8)
        Me.GetCustomerLabel().Name = StringDecoder.GetString(-943667754)
        Me.GetCustomerLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetCustomerLabel().TabIndex = 0
        Me.GetCustomerLabel().Text = StringDecoder.GetString(-943654545)
        Me.GetCustomerLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ValidationState
        '
        Me.GetValidationState().BackColor = System.Drawing.Color.Transparent
        Me.GetValidationState().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetValidationState().Fecha = New Date(CType(0, Long))
        Me.GetValidationState().Location = New System.Drawing.Point(0, 0)
        Me.GetValidationState().MinimumSize = New System.Drawing.Size(0, 24)
        Me.GetValidationState().Name = StringDecoder.GetString(-943654407)
        Me.GetValidationState().Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.GetValidationState().Size = New System.Drawing.Size(925, 24)
        Me.GetValidationState().TabIndex = 18
        '
        'DocumentFolioControl
        '
        Me.GetDocumentFolioControl().AutoSize = True
        Me.GetDocumentFolioControl().BackColor = System.Drawing.Color.White
        Me.GetDocumentFolioControl().Dock = System.Windows.Forms.DockStyle.Right
        Me.GetDocumentFolioControl().EstadoSurtido = CType(0, DrataLor.Estructuras.dcEstadoSurtido)
        Me.GetDocumentFolioControl().Folio = CType(0, Long)
        Me.GetDocumentFolioControl().IndiceFolio = CType(0, Long)
        Me.GetDocumentFolioControl().Location = New System.Drawing.Point(925, 0)
        Me.GetDocumentFolioControl().MinimumSize = New System.Drawing.Size(0, 82)
        Me.GetDocumentFolioControl().Name = StringDecoder.GetString(-943654902)
        Me.GetDocumentFolioControl().Serie = String.Empty
        Me.GetDocumentFolioControl().Size = New System.Drawing.Size(159, 367)
        Me.GetDocumentFolioControl().TabIndex = 5
        Me.GetDocumentFolioControl().TabStop = False
        '
        'ButtonsPanel
        '
        Me.GetButtonsPanel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetButtonsPanel().Controls.Add(Me.GetConceptAccount())
        Me.GetButtonsPanel().Location = New System.Drawing.Point(726, 67)
        Me.GetButtonsPanel().Name = StringDecoder.GetString(-943684803)
        Me.GetButtonsPanel().Size = New System.Drawing.Size(374, 202)
        Me.GetButtonsPanel().TabIndex = 14
        Me.GetButtonsPanel().Visible = False
        '
        'ConceptAccount
        '
        Me.GetConceptAccount().BackColor = System.Drawing.Color.White
        Me.GetConceptAccount().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetConceptAccount().Location = New System.Drawing.Point(0, 0)
        Me.GetConceptAccount().Name = StringDecoder.GetString(-943512536)
        Me.GetConceptAccount().Size = New System.Drawing.Size(372, 200)
        Me.GetConceptAccount().TabIndex = 0
        Me.GetConceptAccount().Visible = False
        '
        'ToolBar
        '
        Me.GetToolBar().AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.GetToolBar().GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.GetToolBar().Location = New System.Drawing.Point(0, 13)
        Me.GetToolBar().Name = StringDecoder.GetString(-943681590)
        Me.GetToolBar().ShowItemToolTips = False
        Me.GetToolBar().Size = New System.Drawing.Size(1197, 25)
        Me.GetToolBar().TabIndex = 22
        '
        'SearchPanel
        '
        Me.GetSearchPanel().Controls.Add(Me.GetExtraButton())
        Me.GetSearchPanel().Controls.Add(Me.GetSecondCapturaControl())
        Me.GetSearchPanel().Controls.Add(Me.GetSaveButton())
        Me.GetSearchPanel().Controls.Add(Me.GetCancelButton())
        Me.GetSearchPanel().Controls.Add(Me.GetDeleteButton())
        Me.GetSearchPanel().Controls.Add(Me.GetConfirmButton())
        Me.GetSearchPanel().Location = New System.Drawing.Point(25, 221)
        Me.GetSearchPanel().Name = StringDecoder.GetString(-943654834)
        Me.GetSearchPanel().Size = New System.Drawing.Size(776, 262)
        Me.GetSearchPanel().TabIndex = 23
        Me.GetSearchPanel().TabStop = True
        '
        'ExtraButton
        '
        Me.GetExtraButton().ForeColor = System.Drawing.Color.Black
        Me.GetExtraButton().Location = New System.Drawing.Point(219, 236)
        Me.GetExtraButton().Name = StringDecoder.GetString(-943673665)
        Me.GetExtraButton().Size = New System.Drawing.Size(95, 23)
        Me.GetExtraButton().TabIndex = 2
        Me.GetExtraButton().Text = StringDecoder.GetString(-943654830)
        Me.GetExtraButton().UseVisualStyleBackColor = True
        '
        'SecondCapturaControl
        '
        Me.GetSecondCapturaControl().BackColor = System.Drawing.SystemColors.Control
        Me.GetSecondCapturaControl().Bloqueado = False
        Me.GetSecondCapturaControl().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetSecondCapturaControl().ColorFondo = System.Drawing.Color.Empty
        Me.GetSecondCapturaControl().ColorTitulo = System.Drawing.Color.Empty
        Me.GetSecondCapturaControl().ColumnaSeleccionada = 0
        Me.GetSecondCapturaControl().Dibujar = False
        Me.GetSecondCapturaControl().LineaSeleccionada = 0
        Me.GetSecondCapturaControl().Location = New System.Drawing.Point(6, 23)
        Me.GetSecondCapturaControl().Margin = New System.Windows.Forms.Padding(0)
        Me.GetSecondCapturaControl().Name = StringDecoder.GetString(-943668798)
        Me.GetSecondCapturaControl().NombreColumnaSeleccionada = String.Empty
        Me.GetSecondCapturaControl().Size = New System.Drawing.Size(765, 210)
        Me.GetSecondCapturaControl().TabIndex = 0
        '
        'SaveButton
        '
        Me.GetSaveButton().ForeColor = System.Drawing.Color.Black
        Me.GetSaveButton().Location = New System.Drawing.Point(6, 236)
        Me.GetSaveButton().Name = StringDecoder.GetString(-943669606)
        Me.GetSaveButton().Size = New System.Drawing.Size(207, 23)
        Me.GetSaveButton().TabIndex = 1
        Me.GetSaveButton().Text = StringDecoder.GetString(-943654809)
        Me.GetSaveButton().UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.GetCancelButton().ForeColor = System.Drawing.Color.Black
        Me.GetCancelButton().Location = New System.Drawing.Point(617, 236)
        Me.GetCancelButton().Name = StringDecoder.GetString(-943654764)
        Me.GetCancelButton().Size = New System.Drawing.Size(75, 23)
        Me.GetCancelButton().TabIndex = 3
        Me.GetCancelButton().Text = StringDecoder.GetString(-943652976)
        Me.GetCancelButton().UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.GetDeleteButton().FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GetDeleteButton().Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetDeleteButton().ForeColor = System.Drawing.Color.Black
        Me.GetDeleteButton().Location = New System.Drawing.Point(733, 1)
        Me.GetDeleteButton().Name = StringDecoder.GetString(-943654722)
        Me.GetDeleteButton().Size = New System.Drawing.Size(38, 19)
        Me.GetDeleteButton().TabIndex = 3
        Me.GetDeleteButton().TabStop = False
        Me.GetDeleteButton().Text = StringDecoder.GetString(-943652917)
        Me.GetDeleteButton().TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.GetDeleteButton().UseVisualStyleBackColor = True
        '
        'ConfirmButton
        '
        Me.GetConfirmButton().ForeColor = System.Drawing.Color.Black
        Me.GetConfirmButton().Location = New System.Drawing.Point(698, 236)
        Me.GetConfirmButton().Name = StringDecoder.GetString(-943654695)
        Me.GetConfirmButton().Size = New System.Drawing.Size(75, 23)
        Me.GetConfirmButton().TabIndex = 4
        Me.GetConfirmButton().Text = StringDecoder.GetString(-943685496)
        Me.GetConfirmButton().UseVisualStyleBackColor = True
        '
        'Panel03
        '
        Me.GetPanel03().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetPanel03().Controls.Add(Me.GetRecordSource())
        Me.GetPanel03().Location = New System.Drawing.Point(766, 52)
        Me.GetPanel03().Name = StringDecoder.GetString(-943684837)
        Me.GetPanel03().Size = New System.Drawing.Size(452, 155)
        Me.GetPanel03().TabIndex = 25
        '
        'RecordSource
        '
        Me.GetRecordSource().BackColor = System.Drawing.SystemColors.Window
        Me.GetRecordSource().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetRecordSource().Location = New System.Drawing.Point(0, 0)
        Me.GetRecordSource().Name = StringDecoder.GetString(-943621642)
        Me.GetRecordSource().Size = New System.Drawing.Size(450, 153)
        Me.GetRecordSource().TabIndex = 0
        '
        'Label05
        '
        Me.GetLabel05().AutoSize = True
        Me.GetLabel05().Location = New System.Drawing.Point(-43, 114)
        Me.GetLabel05().MinimumSize = New System.Drawing.Size(0, 16)
        Me.GetLabel05().Name = StringDecoder.GetString(-943654894)
        Me.GetLabel05().Size = New System.Drawing.Size(100, 16)
        Me.GetLabel05().TabIndex = 26
        Me.GetLabel05().Text = StringDecoder.GetString(-943654853)
        Me.GetLabel05().TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.GetLabel05().Visible = False
        '
        'DocumentEntryForm
        '
        Me.ClientSize = New System.Drawing.Size(1197, 501)
        Me.Controls.Add(Me.GetHeaderPanel())
        Me.Controls.Add(Me.GetMainPanel())
        Me.Controls.Add(Me.GetButtonsPanel())
        Me.Controls.Add(Me.GetLabel05())
        Me.Controls.Add(Me.GetToolBar())
        Me.Controls.Add(Me.GetPanel03())
        Me.Controls.Add(Me.GetSearchPanel())
        Me.Name = StringDecoder.GetString(-943513154)
        Me.Controls.SetChildIndex(Me.GetSearchPanel(), 0)
        Me.Controls.SetChildIndex(Me.GetPanel03(), 0)
        Me.Controls.SetChildIndex(Me.GetToolBar(), 0)
        Me.Controls.SetChildIndex(Me.GetLabel05(), 0)
        Me.Controls.SetChildIndex(Me.GetButtonsPanel(), 0)
        Me.Controls.SetChildIndex(Me.GetMainPanel(), 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.GetHeaderPanel(), 0)
        Me.GetMainPanel().ResumeLayout(False)
        Me.GetMainPanel().PerformLayout()
        Me.GetHeaderPanel().ResumeLayout(False)
        Me.GetHeaderPanel().PerformLayout()
        Me.GetDetailPanel().ResumeLayout(False)
        Me.GetDetailPanel().PerformLayout()
        Me.GetPanel05().ResumeLayout(False)
        Me.GetPanel06().ResumeLayout(False)
        Me.GetPanel06().PerformLayout()
        Me.GetPanel07().ResumeLayout(False)
        Me.GetPanel07().PerformLayout()
        Me.GetSidePanel().ResumeLayout(False)
        Me.GetSidePanel().PerformLayout()
        Me.GetPanel12().ResumeLayout(False)
        Me.GetNotesPanel().ResumeLayout(False)
        Me.GetNotesPanel().PerformLayout()
        Me.GetPanel01().ResumeLayout(False)
        Me.GetFilterPanel().ResumeLayout(False)
        Me.GetPanel02().ResumeLayout(False)
        Me.GetContactPanel().ResumeLayout(False)
        Me.GetPanel08().ResumeLayout(False)
        Me.GetPanel08().PerformLayout()
        Me.GetPanel15().ResumeLayout(False)
        Me.GetPanel16().ResumeLayout(False)
        Me.GetPanel16().PerformLayout()
        Me.GetPanel17().ResumeLayout(False)
        Me.GetPanel14().ResumeLayout(False)
        Me.GetVisibilityPanel().ResumeLayout(False)
        Me.GetPanel18().ResumeLayout(False)
        Me.GetPanel04().ResumeLayout(False)
        Me.GetPanel09().ResumeLayout(False)
        Me.GetOptionsPanel().ResumeLayout(False)
        Me.GetOptionsPanel().PerformLayout()
        Me.GetPanel13().ResumeLayout(False)
        Me.GetPanel11().ResumeLayout(False)
        Me.GetPanel11().PerformLayout()
        Me.GetActionPanel().ResumeLayout(False)
        Me.GetTotalPanel().ResumeLayout(False)
        Me.GetButtonsPanel().ResumeLayout(False)
        Me.GetSearchPanel().ResumeLayout(False)
        Me.GetPanel03().ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
