Partial Class frm_dcPagoPagar
    Inherits frmDatos

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SetLbv(New System.Windows.Forms.Panel)
        Me.SetLcm(New System.Windows.Forms.Panel)
        Me.SetBottomPanel(New System.Windows.Forms.Panel)
        Me.SetLcw(New System.Windows.Forms.Panel)
        Me.SetIvaRateLabel(New System.Windows.Forms.Label)
        Me.SetLcj(New System.Windows.Forms.Label)
        Me.SetLci(New System.Windows.Forms.Label)
        Me.SetLck(New System.Windows.Forms.TextBox)
        Me.SetLdc(New System.Windows.Forms.Panel)
        Me.SetLdg(New System.Windows.Forms.Panel)
        Me.SetAmountTextBox(New System.Windows.Forms.TextBox)
        Me.SetLdh(New System.Windows.Forms.Label)
        Me.SetLdi(New System.Windows.Forms.Panel)
        Me.SetNoteLabel(New System.Windows.Forms.Label)
        Me.SetCurrencyComboBox(New System.Windows.Forms.ComboBox)
        Me.SetLdj(New System.Windows.Forms.Label)
        Me.SetLde(New System.Windows.Forms.Panel)
        Me.SetIssuerLabel(New System.Windows.Forms.Label)
        Me.SetBankComboBox(New System.Windows.Forms.ComboBox)
        Me.SetLdf(New System.Windows.Forms.Label)
        Me.SetLdd(New System.Windows.Forms.Panel)
        Me.SetLcf(New DrataLor.ocxMostrarMoneda)
        Me.SetLcn(New System.Windows.Forms.Label)
        Me.SetLbw(New System.Windows.Forms.Panel)
        Me.SetCaptionPanel(New System.Windows.Forms.Panel)
        Me.SetLby(New System.Windows.Forms.Label)
        Me.SetLbz(New System.Windows.Forms.Panel)
        Me.SetLca(New System.Windows.Forms.Label)
        Me.SetLcb(New System.Windows.Forms.TextBox)
        Me.SetLcc(New System.Windows.Forms.Panel)
        Me.SetSummaryPanel(New System.Windows.Forms.Panel)
        Me.SetReferenceTextBox(New System.Windows.Forms.TextBox)
        Me.SetReferenceLabel(New System.Windows.Forms.Label)
        Me.SetLcq(New System.Windows.Forms.TextBox)
        Me.SetLcr(New System.Windows.Forms.Label)
        Me.SetMethodPanel(New System.Windows.Forms.Panel)
        Me.SetLco(New DrataLor.ocxPersonal)
        Me.SetLcp(New System.Windows.Forms.Label)
        Me.SetLcx(New System.Windows.Forms.Panel)
        Me.SetLdb(New System.Windows.Forms.Button)
        Me.SetLcg(New System.Windows.Forms.Label)
        Me.SetHeaderPanel(New System.Windows.Forms.Panel)
        Me.SetCancelButton(New System.Windows.Forms.Button)
        Me.SetStatusLabel(New System.Windows.Forms.Label)
        Me.SetContentPanel(New System.Windows.Forms.Panel)
        Me.SetConfirmButton(New System.Windows.Forms.Button)
        Me.SetTotalLabel(New System.Windows.Forms.Label)
        Me.SetLcs(New System.Windows.Forms.Panel)
        Me.SetLeftPanel(New System.Windows.Forms.Panel)
        Me.SetTaxCatalogControl(New DrataLor.ocxCatalogoFiscal)
        Me.SetCurrencyLabel(New System.Windows.Forms.Label)
        Me.SetButtonPanel(New System.Windows.Forms.Panel)
        Me.SetSecondTaxCatalogControl(New DrataLor.ocxCatalogoFiscal)
        Me.SetDueDateLabel(New System.Windows.Forms.Label)
        Me.SetRightPanel(New System.Windows.Forms.Panel)
        Me.SetLct(New DrataLor.ocxConceptoDocumento)
        Me.SetLcu(New System.Windows.Forms.Label)
        Me.SetLcv(New System.Windows.Forms.Panel)
        Me.SetLcd(New DrataLor.ocxConceptoDocumento)
        Me.SetLce(New System.Windows.Forms.Label)
        Me.SetPaymentPanel(New System.Windows.Forms.Panel)
        Me.SetCustomerCodeControl(New DrataLor.ocxCodigoCliente)
        Me.SetDateLabel(New System.Windows.Forms.Label)
        Me.SetLdk(New DateDisplay)
        Me.SetLdl(New System.Windows.Forms.Panel)
        Me.SetLch(New DrataLor.ocxFolioDocumento)
        Me.SetLcy(New System.Windows.Forms.Panel)
        Me.SetLcz(New ContentHost)
        Me.SetLda(New System.Windows.Forms.ToolStrip)
        Me.SetRootPanel(New System.Windows.Forms.Panel)
        Me.SetOperations(New ColumnSetupControl)
        Me.SetPaymentMethodControl(New DrataLor.ocxFormaPago)
        Me.SetAccountLabel(New System.Windows.Forms.Label)
        Me.GetLbv().SuspendLayout()
        Me.GetLcm().SuspendLayout()
        Me.GetBottomPanel().SuspendLayout()
        Me.GetLcw().SuspendLayout()
        Me.GetLdc().SuspendLayout()
        Me.GetLdg().SuspendLayout()
        Me.GetLdi().SuspendLayout()
        Me.GetLde().SuspendLayout()
        Me.GetLdd().SuspendLayout()
        Me.GetLbw().SuspendLayout()
        Me.GetCaptionPanel().SuspendLayout()
        Me.GetLbz().SuspendLayout()
        Me.GetLcc().SuspendLayout()
        Me.GetSummaryPanel().SuspendLayout()
        Me.GetMethodPanel().SuspendLayout()
        Me.GetLcx().SuspendLayout()
        Me.GetHeaderPanel().SuspendLayout()
        Me.GetContentPanel().SuspendLayout()
        Me.GetLcs().SuspendLayout()
        Me.GetLeftPanel().SuspendLayout()
        Me.GetButtonPanel().SuspendLayout()
        Me.GetRightPanel().SuspendLayout()
        Me.GetLcv().SuspendLayout()
        Me.GetPaymentPanel().SuspendLayout()
        Me.GetLdl().SuspendLayout()
        Me.GetLcy().SuspendLayout()
        Me.GetLdm().SuspendLayout()
        Me.SuspendLayout()
        '
        'Lbv
        '
        Me.GetLbv().BackColor = System.Drawing.SystemColors.Window
        Me.GetLbv().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetLbv().Controls.Add(Me.GetLcm())
        Me.GetLbv().Location = New System.Drawing.Point(22, 43)
        Me.GetLbv().Name = StringDecoder.GetString(-943684543)
        Me.GetLbv().Padding = New System.Windows.Forms.Padding(10)
        Me.GetLbv().Size = New System.Drawing.Size(950, 697)
        Me.GetLbv().TabIndex = 14
        Me.GetLbv().Visible = False
        '
        'Lcm
        '
        Me.GetLcm().Controls.Add(Me.GetBottomPanel())
        Me.GetLcm().Controls.Add(Me.GetLcc())
        Me.GetLcm().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetLcm().Location = New System.Drawing.Point(10, 10)
        Me.GetLcm().Name = StringDecoder.GetString(-943667909)
        Me.GetLcm().Size = New System.Drawing.Size(928, 675)
        Me.GetLcm().TabIndex = 0
        '
        'BottomPanel
        '
        Me.GetBottomPanel().Controls.Add(Me.GetLcw())
        Me.GetBottomPanel().Controls.Add(Me.GetLdc())
        Me.GetBottomPanel().Controls.Add(Me.GetLdd())
        Me.GetBottomPanel().Controls.Add(Me.GetLbw())
        Me.GetBottomPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetBottomPanel().Location = New System.Drawing.Point(0, 266)
        Me.GetBottomPanel().Name = StringDecoder.GetString(-943710906)
        Me.GetBottomPanel().Size = New System.Drawing.Size(928, 209)
        Me.GetBottomPanel().TabIndex = 1
        '
        'Lcw
        '
        Me.GetLcw().AutoSize = True
        Me.GetLcw().Controls.Add(Me.GetAccountLabel())
        Me.GetLcw().Controls.Add(Me.GetIvaRateLabel())
        Me.GetLcw().Controls.Add(Me.GetLcj())
        Me.GetLcw().Controls.Add(Me.GetLci())
        Me.GetLcw().Controls.Add(Me.GetLck())
        Me.GetLcw().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLcw().Location = New System.Drawing.Point(0, 108)
        Me.GetLcw().Name = StringDecoder.GetString(-943601541)
        Me.GetLcw().Size = New System.Drawing.Size(526, 52)
        Me.GetLcw().TabIndex = 2
        '
        'IvaRateLabel
        '
        Me.GetIvaRateLabel().Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetIvaRateLabel().Location = New System.Drawing.Point(169, 5)
        Me.GetIvaRateLabel().Name = StringDecoder.GetString(-943601527)
        Me.GetIvaRateLabel().Size = New System.Drawing.Size(104, 13)
        Me.GetIvaRateLabel().TabIndex = 19
        Me.GetIvaRateLabel().Text = StringDecoder.GetString(-943601739)
        Me.GetIvaRateLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lcj
        '
        Me.GetLcj().Location = New System.Drawing.Point(0, 32)
        Me.GetLcj().Name = StringDecoder.GetString(-943676123)
        Me.GetLcj().Size = New System.Drawing.Size(160, 15)
        Me.GetLcj().TabIndex = 0
        Me.GetLcj().Text = StringDecoder.GetString(-943707067)
        Me.GetLcj().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lci
        '
        Me.GetLci().Location = New System.Drawing.Point(3, 5)
        Me.GetLci().Name = StringDecoder.GetString(-943670398)
        Me.GetLci().Size = New System.Drawing.Size(160, 15)
        Me.GetLci().TabIndex = 0
        Me.GetLci().Text = StringDecoder.GetString(-943601520)
        Me.GetLci().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lck
        '
        Me.GetLck().Location = New System.Drawing.Point(169, 29)
        Me.GetLck().Name = StringDecoder.GetString(-943601500)
        Me.GetLck().Size = New System.Drawing.Size(101, 20)
        Me.GetLck().TabIndex = 0
        Me.GetLck().TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Ldc
        '
        Me.GetLdc().AutoSize = True
        Me.GetLdc().Controls.Add(Me.GetLdg())
        Me.GetLdc().Controls.Add(Me.GetLdi())
        Me.GetLdc().Controls.Add(Me.GetLde())
        Me.GetLdc().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLdc().Location = New System.Drawing.Point(0, 28)
        Me.GetLdc().Name = StringDecoder.GetString(-943601486)
        Me.GetLdc().Size = New System.Drawing.Size(526, 80)
        Me.GetLdc().TabIndex = 1
        '
        'Ldg
        '
        Me.GetLdg().AutoSize = True
        Me.GetLdg().Controls.Add(Me.GetAmountTextBox())
        Me.GetLdg().Controls.Add(Me.GetLdh())
        Me.GetLdg().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLdg().Location = New System.Drawing.Point(0, 54)
        Me.GetLdg().Name = StringDecoder.GetString(-943601472)
        Me.GetLdg().Size = New System.Drawing.Size(526, 26)
        Me.GetLdg().TabIndex = 3
        '
        'AmountTextBox
        '
        Me.GetAmountTextBox().Location = New System.Drawing.Point(169, 3)
        Me.GetAmountTextBox().Name = StringDecoder.GetString(-943601451)
        Me.GetAmountTextBox().Size = New System.Drawing.Size(101, 20)
        Me.GetAmountTextBox().TabIndex = 0
        Me.GetAmountTextBox().TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Ldh
        '
        Me.GetLdh().Location = New System.Drawing.Point(3, 6)
        Me.GetLdh().Name = StringDecoder.GetString(-943601434)
        Me.GetLdh().Size = New System.Drawing.Size(160, 15)
        Me.GetLdh().TabIndex = 0
        Me.GetLdh().Text = StringDecoder.GetString(-943706520)
        Me.GetLdh().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Ldi
        '
        Me.GetLdi().Controls.Add(Me.GetNoteLabel())
        Me.GetLdi().Controls.Add(Me.GetCurrencyComboBox())
        Me.GetLdi().Controls.Add(Me.GetLdj())
        Me.GetLdi().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLdi().Location = New System.Drawing.Point(0, 27)
        Me.GetLdi().Name = StringDecoder.GetString(-943600883)
        Me.GetLdi().Size = New System.Drawing.Size(526, 27)
        Me.GetLdi().TabIndex = 2
        Me.GetLdi().Visible = False
        '
        'NoteLabel
        '
        Me.GetNoteLabel().AccessibleDescription = ""
        Me.GetNoteLabel().Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetNoteLabel().Location = New System.Drawing.Point(166, 6)
        Me.GetNoteLabel().Name = StringDecoder.GetString(-943600870)
        Me.GetNoteLabel().Size = New System.Drawing.Size(104, 13)
        Me.GetNoteLabel().TabIndex = 22
        Me.GetNoteLabel().Text = StringDecoder.GetString(-943601739)
        '
        'CurrencyComboBox
        '
        Me.GetCurrencyComboBox().DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GetCurrencyComboBox().FormattingEnabled = True
        Me.GetCurrencyComboBox().Location = New System.Drawing.Point(169, 3)
        Me.GetCurrencyComboBox().Name = StringDecoder.GetString(-943600854)
        Me.GetCurrencyComboBox().Size = New System.Drawing.Size(121, 21)
        Me.GetCurrencyComboBox().TabIndex = 0
        '
        'Ldj
        '
        Me.GetLdj().Location = New System.Drawing.Point(3, 6)
        Me.GetLdj().Name = StringDecoder.GetString(-943600838)
        Me.GetLdj().Size = New System.Drawing.Size(160, 15)
        Me.GetLdj().TabIndex = 0
        Me.GetLdj().Text = StringDecoder.GetString(-943600822)
        Me.GetLdj().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lde
        '
        Me.GetLde().Controls.Add(Me.GetIssuerLabel())
        Me.GetLde().Controls.Add(Me.GetBankComboBox())
        Me.GetLde().Controls.Add(Me.GetLdf())
        Me.GetLde().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLde().Location = New System.Drawing.Point(0, 0)
        Me.GetLde().Name = StringDecoder.GetString(-943600803)
        Me.GetLde().Size = New System.Drawing.Size(526, 27)
        Me.GetLde().TabIndex = 1
        Me.GetLde().Visible = False
        '
        'IssuerLabel
        '
        Me.GetIssuerLabel().AccessibleDescription = ""
        Me.GetIssuerLabel().Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetIssuerLabel().Location = New System.Drawing.Point(169, 6)
        Me.GetIssuerLabel().Name = StringDecoder.GetString(-943600790)
        Me.GetIssuerLabel().Size = New System.Drawing.Size(104, 13)
        Me.GetIssuerLabel().TabIndex = 21
        Me.GetIssuerLabel().Text = StringDecoder.GetString(-943601739)
        '
        'BankComboBox
        '
        Me.GetBankComboBox().DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GetBankComboBox().FormattingEnabled = True
        Me.GetBankComboBox().Location = New System.Drawing.Point(169, 3)
        Me.GetBankComboBox().Name = StringDecoder.GetString(-943600774)
        Me.GetBankComboBox().Size = New System.Drawing.Size(121, 21)
        Me.GetBankComboBox().TabIndex = 0
        '
        'Ldf
        '
        Me.GetLdf().Location = New System.Drawing.Point(3, 6)
        Me.GetLdf().Name = StringDecoder.GetString(-943600758)
        Me.GetLdf().Size = New System.Drawing.Size(160, 15)
        Me.GetLdf().TabIndex = 0
        Me.GetLdf().Text = StringDecoder.GetString(-943600742)
        Me.GetLdf().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Ldd
        '
        Me.GetLdd().AutoSize = True
        Me.GetLdd().Controls.Add(Me.GetLcf())
        Me.GetLdd().Controls.Add(Me.GetLcn())
        Me.GetLdd().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLdd().Location = New System.Drawing.Point(0, 0)
        Me.GetLdd().Name = StringDecoder.GetString(-943607200)
        Me.GetLdd().Size = New System.Drawing.Size(526, 28)
        Me.GetLdd().TabIndex = 0
        '
        'Lcf
        '
        Me.GetLcf().AutoSize = True
        Me.GetLcf().BackColor = System.Drawing.SystemColors.Window
        Me.GetLcf().Location = New System.Drawing.Point(169, 5)
        Me.GetLcf().Name = StringDecoder.GetString(-943675926)
        Me.GetLcf().Size = New System.Drawing.Size(326, 20)
        Me.GetLcf().TabIndex = 0
        '
        'Lcn
        '
        Me.GetLcn().Location = New System.Drawing.Point(79, 7)
        Me.GetLcn().Name = StringDecoder.GetString(-943676248)
        Me.GetLcn().Size = New System.Drawing.Size(81, 13)
        Me.GetLcn().TabIndex = 20
        Me.GetLcn().Text = StringDecoder.GetString(-943705282)
        Me.GetLcn().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbw
        '
        Me.GetLbw().Controls.Add(Me.GetCaptionPanel())
        Me.GetLbw().Controls.Add(Me.GetLbz())
        Me.GetLbw().Dock = System.Windows.Forms.DockStyle.Right
        Me.GetLbw().Location = New System.Drawing.Point(526, 0)
        Me.GetLbw().Name = StringDecoder.GetString(-943665169)
        Me.GetLbw().Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.GetLbw().Size = New System.Drawing.Size(402, 209)
        Me.GetLbw().TabIndex = 3
        '
        'CaptionPanel
        '
        Me.GetCaptionPanel().Controls.Add(Me.GetLby())
        Me.GetCaptionPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetCaptionPanel().Location = New System.Drawing.Point(0, 104)
        Me.GetCaptionPanel().Name = StringDecoder.GetString(-943653335)
        Me.GetCaptionPanel().Size = New System.Drawing.Size(402, 15)
        Me.GetCaptionPanel().TabIndex = 2
        '
        'Lby
        '
        Me.GetLby().AutoSize = True
        Me.GetLby().Location = New System.Drawing.Point(6, 0)
        Me.GetLby().Name = StringDecoder.GetString(-943654894)
        Me.GetLby().Size = New System.Drawing.Size(100, 13)
        Me.GetLby().TabIndex = 0
        Me.GetLby().Text = StringDecoder.GetString(-943654853)
        '
        'Lbz
        '
        Me.GetLbz().AutoSize = True
        Me.GetLbz().Controls.Add(Me.GetLca())
        Me.GetLbz().Controls.Add(Me.GetLcb())
        Me.GetLbz().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLbz().Location = New System.Drawing.Point(0, 10)
        Me.GetLbz().Name = StringDecoder.GetString(-943600723)
        Me.GetLbz().Size = New System.Drawing.Size(402, 94)
        Me.GetLbz().TabIndex = 1
        '
        'Lca
        '
        Me.GetLca().AutoSize = True
        Me.GetLca().Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLca().Location = New System.Drawing.Point(3, 0)
        Me.GetLca().Name = StringDecoder.GetString(-943669505)
        Me.GetLca().Size = New System.Drawing.Size(91, 13)
        Me.GetLca().TabIndex = 0
        Me.GetLca().Text = StringDecoder.GetString(-943653258)
        '
        'Lcb
        '
        Me.GetLcb().Location = New System.Drawing.Point(3, 16)
        Me.GetLcb().Multiline = True
        Me.GetLcb().Name = StringDecoder.GetString(-943671023)
        Me.GetLcb().Size = New System.Drawing.Size(298, 75)
        Me.GetLcb().TabIndex = 0
        Me.GetLcb().Tag = ""
        '
        'Lcc
        '
        Me.GetLcc().AutoSize = True
        Me.GetLcc().Controls.Add(Me.GetSummaryPanel())
        Me.GetLcc().Controls.Add(Me.GetMethodPanel())
        Me.GetLcc().Controls.Add(Me.GetLcx())
        Me.GetLcc().Controls.Add(Me.GetHeaderPanel())
        Me.GetLcc().Controls.Add(Me.GetContentPanel())
        Me.GetLcc().Controls.Add(Me.GetLcs())
        Me.GetLcc().Controls.Add(Me.GetLcv())
        Me.GetLcc().Controls.Add(Me.GetPaymentPanel())
        Me.GetLcc().Controls.Add(Me.GetLdk())
        Me.GetLcc().Controls.Add(Me.GetLdl())
        Me.GetLcc().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLcc().Location = New System.Drawing.Point(0, 0)
        Me.GetLcc().Name = StringDecoder.GetString(-943636266)
        Me.GetLcc().Size = New System.Drawing.Size(928, 266)
        Me.GetLcc().TabIndex = 0
        '
        'SummaryPanel
        '
        Me.GetSummaryPanel().AutoSize = True
        Me.GetSummaryPanel().Controls.Add(Me.GetReferenceTextBox())
        Me.GetSummaryPanel().Controls.Add(Me.GetReferenceLabel())
        Me.GetSummaryPanel().Controls.Add(Me.GetLcq())
        Me.GetSummaryPanel().Controls.Add(Me.GetLcr())
        Me.GetSummaryPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetSummaryPanel().Location = New System.Drawing.Point(0, 215)
        Me.GetSummaryPanel().Name = StringDecoder.GetString(-943604321)
        Me.GetSummaryPanel().Size = New System.Drawing.Size(769, 51)
        Me.GetSummaryPanel().TabIndex = 6
        '
        'ReferenceTextBox
        '
        Me.GetReferenceTextBox().Location = New System.Drawing.Point(169, 28)
        Me.GetReferenceTextBox().Name = StringDecoder.GetString(-943657172)
        Me.GetReferenceTextBox().Size = New System.Drawing.Size(207, 20)
        Me.GetReferenceTextBox().TabIndex = 1
        Me.GetReferenceTextBox().Tag = StringDecoder.GetString(-943600720)
        '
        'ReferenceLabel
        '
        Me.GetReferenceLabel().Location = New System.Drawing.Point(3, 31)
        Me.GetReferenceLabel().Name = StringDecoder.GetString(-943657187)
        Me.GetReferenceLabel().Size = New System.Drawing.Size(160, 17)
        Me.GetReferenceLabel().TabIndex = 25
        Me.GetReferenceLabel().Text = StringDecoder.GetString(-943600704)
        Me.GetReferenceLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lcq
        '
        Me.GetLcq().Location = New System.Drawing.Point(169, 2)
        Me.GetLcq().Name = StringDecoder.GetString(-943654494)
        Me.GetLcq().Size = New System.Drawing.Size(207, 20)
        Me.GetLcq().TabIndex = 0
        Me.GetLcq().Tag = StringDecoder.GetString(-943654475)
        '
        'Lcr
        '
        Me.GetLcr().Location = New System.Drawing.Point(3, 5)
        Me.GetLcr().Name = StringDecoder.GetString(-943665485)
        Me.GetLcr().Size = New System.Drawing.Size(160, 17)
        Me.GetLcr().TabIndex = 23
        Me.GetLcr().Text = StringDecoder.GetString(-943692385)
        Me.GetLcr().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MethodPanel
        '
        Me.GetMethodPanel().AutoSize = True
        Me.GetMethodPanel().Controls.Add(Me.GetLco())
        Me.GetMethodPanel().Controls.Add(Me.GetLcp())
        Me.GetMethodPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetMethodPanel().Location = New System.Drawing.Point(0, 188)
        Me.GetMethodPanel().Name = StringDecoder.GetString(-943600662)
        Me.GetMethodPanel().Size = New System.Drawing.Size(769, 27)
        Me.GetMethodPanel().TabIndex = 5
        '
        'Lco
        '
        Me.GetLco().BackColor = System.Drawing.Color.Transparent
        Me.GetLco().IndicePersonal = CType(0, Long)
        Me.GetLco().Location = New System.Drawing.Point(169, 4)
        Me.GetLco().Name = StringDecoder.GetString(-943601141)
        Me.GetLco().Size = New System.Drawing.Size(93, 20)
        Me.GetLco().TabIndex = 0
        '
        'Lcp
        '
        Me.GetLcp().Location = New System.Drawing.Point(3, 8)
        Me.GetLcp().Name = StringDecoder.GetString(-943657034)
        Me.GetLcp().Size = New System.Drawing.Size(160, 15)
        Me.GetLcp().TabIndex = 22
        Me.GetLcp().Text = StringDecoder.GetString(-943601123)
        Me.GetLcp().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lcx
        '
        Me.GetLcx().AutoSize = True
        Me.GetLcx().Controls.Add(Me.GetLdb())
        Me.GetLcx().Controls.Add(Me.GetLcg())
        Me.GetLcx().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLcx().Location = New System.Drawing.Point(0, 160)
        Me.GetLcx().Name = StringDecoder.GetString(-943604463)
        Me.GetLcx().Size = New System.Drawing.Size(769, 28)
        Me.GetLcx().TabIndex = 4
        '
        'Ldb
        '
        Me.GetLdb().BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetLdb().Location = New System.Drawing.Point(169, 3)
        Me.GetLdb().Name = StringDecoder.GetString(-943604373)
        Me.GetLdb().Size = New System.Drawing.Size(168, 22)
        Me.GetLdb().TabIndex = 0
        Me.GetLdb().UseVisualStyleBackColor = False
        '
        'Lcg
        '
        Me.GetLcg().Location = New System.Drawing.Point(3, 8)
        Me.GetLcg().Name = StringDecoder.GetString(-943676299)
        Me.GetLcg().Size = New System.Drawing.Size(160, 15)
        Me.GetLcg().TabIndex = 0
        Me.GetLcg().Text = StringDecoder.GetString(-943604423)
        Me.GetLcg().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HeaderPanel
        '
        Me.GetHeaderPanel().AutoSize = True
        Me.GetHeaderPanel().Controls.Add(Me.GetCancelButton())
        Me.GetHeaderPanel().Controls.Add(Me.GetStatusLabel())
        Me.GetHeaderPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetHeaderPanel().Location = New System.Drawing.Point(0, 132)
        Me.GetHeaderPanel().Name = StringDecoder.GetString(-943601091)
        Me.GetHeaderPanel().Size = New System.Drawing.Size(769, 28)
        Me.GetHeaderPanel().TabIndex = 2
        Me.GetHeaderPanel().Visible = False
        '
        'CancelButton
        '
        Me.GetCancelButton().BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetCancelButton().Location = New System.Drawing.Point(169, 3)
        Me.GetCancelButton().Name = StringDecoder.GetString(-943601081)
        Me.GetCancelButton().Size = New System.Drawing.Size(489, 22)
        Me.GetCancelButton().TabIndex = 0
        Me.GetCancelButton().UseVisualStyleBackColor = False
        '
        'StatusLabel
        '
        Me.GetStatusLabel().Location = New System.Drawing.Point(3, 8)
        Me.GetStatusLabel().Name = StringDecoder.GetString(-943601055)
        Me.GetStatusLabel().Size = New System.Drawing.Size(160, 14)
        Me.GetStatusLabel().TabIndex = 1
        Me.GetStatusLabel().Text = StringDecoder.GetString(-943635971)
        Me.GetStatusLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ContentPanel
        '
        Me.GetContentPanel().AutoSize = True
        Me.GetContentPanel().Controls.Add(Me.GetConfirmButton())
        Me.GetContentPanel().Controls.Add(Me.GetTotalLabel())
        Me.GetContentPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetContentPanel().Location = New System.Drawing.Point(0, 104)
        Me.GetContentPanel().Name = StringDecoder.GetString(-943639103)
        Me.GetContentPanel().Size = New System.Drawing.Size(769, 28)
        Me.GetContentPanel().TabIndex = 3
        Me.GetContentPanel().Visible = False
        '
        'ConfirmButton
        '
        Me.GetConfirmButton().BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GetConfirmButton().Location = New System.Drawing.Point(169, 3)
        Me.GetConfirmButton().Name = StringDecoder.GetString(-943671096)
        Me.GetConfirmButton().Size = New System.Drawing.Size(77, 22)
        Me.GetConfirmButton().TabIndex = 0
        Me.GetConfirmButton().UseVisualStyleBackColor = False
        '
        'TotalLabel
        '
        Me.GetTotalLabel().Location = New System.Drawing.Point(25, 8)
        Me.GetTotalLabel().Name = StringDecoder.GetString(-943602070)
        Me.GetTotalLabel().Size = New System.Drawing.Size(138, 13)
        Me.GetTotalLabel().TabIndex = 1
        Me.GetTotalLabel().Text = StringDecoder.GetString(-943602063)
        Me.GetTotalLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lcs
        '
        Me.GetLcs().Controls.Add(Me.GetLeftPanel())
        Me.GetLcs().Controls.Add(Me.GetButtonPanel())
        Me.GetLcs().Controls.Add(Me.GetRightPanel())
        Me.GetLcs().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLcs().Location = New System.Drawing.Point(0, 78)
        Me.GetLcs().Name = StringDecoder.GetString(-943601036)
        Me.GetLcs().Size = New System.Drawing.Size(769, 26)
        Me.GetLcs().TabIndex = 1
        '
        'LeftPanel
        '
        Me.GetLeftPanel().AutoSize = True
        Me.GetLeftPanel().Controls.Add(Me.GetTaxCatalogControl())
        Me.GetLeftPanel().Controls.Add(Me.GetCurrencyLabel())
        Me.GetLeftPanel().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetLeftPanel().Location = New System.Drawing.Point(498, 0)
        Me.GetLeftPanel().Name = StringDecoder.GetString(-943601000)
        Me.GetLeftPanel().Size = New System.Drawing.Size(249, 26)
        Me.GetLeftPanel().TabIndex = 2
        Me.GetLeftPanel().Visible = False
        '
        'TaxCatalogControl
        '
        Me.GetTaxCatalogControl().CodigoFiscal = ""
        Me.GetTaxCatalogControl().Location = New System.Drawing.Point(169, 3)
        Me.GetTaxCatalogControl().Name = StringDecoder.GetString(-943600981)
        Me.GetTaxCatalogControl().Size = New System.Drawing.Size(77, 20)
        Me.GetTaxCatalogControl().TabIndex = 0
        '
        'CurrencyLabel
        '
        Me.GetCurrencyLabel().Location = New System.Drawing.Point(22, 6)
        Me.GetCurrencyLabel().Name = StringDecoder.GetString(-943600966)
        Me.GetCurrencyLabel().Size = New System.Drawing.Size(138, 13)
        Me.GetCurrencyLabel().TabIndex = 1
        Me.GetCurrencyLabel().Text = StringDecoder.GetString(-943600959)
        Me.GetCurrencyLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ButtonPanel
        '
        Me.GetButtonPanel().AutoSize = True
        Me.GetButtonPanel().Controls.Add(Me.GetSecondTaxCatalogControl())
        Me.GetButtonPanel().Controls.Add(Me.GetDueDateLabel())
        Me.GetButtonPanel().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetButtonPanel().Location = New System.Drawing.Point(249, 0)
        Me.GetButtonPanel().Name = StringDecoder.GetString(-943600942)
        Me.GetButtonPanel().Size = New System.Drawing.Size(249, 26)
        Me.GetButtonPanel().TabIndex = 1
        Me.GetButtonPanel().Visible = False
        '
        'SecondTaxCatalogControl
        '
        Me.GetSecondTaxCatalogControl().CodigoFiscal = ""
        Me.GetSecondTaxCatalogControl().Location = New System.Drawing.Point(169, 3)
        Me.GetSecondTaxCatalogControl().Name = StringDecoder.GetString(-943600922)
        Me.GetSecondTaxCatalogControl().Size = New System.Drawing.Size(77, 20)
        Me.GetSecondTaxCatalogControl().TabIndex = 2
        '
        'DueDateLabel
        '
        Me.GetDueDateLabel().Location = New System.Drawing.Point(22, 6)
        Me.GetDueDateLabel().Name = StringDecoder.GetString(-943590134)
        Me.GetDueDateLabel().Size = New System.Drawing.Size(138, 13)
        Me.GetDueDateLabel().TabIndex = 1
        Me.GetDueDateLabel().Text = StringDecoder.GetString(-943604467)
        Me.GetDueDateLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RightPanel
        '
        Me.GetRightPanel().AutoSize = True
        Me.GetRightPanel().Controls.Add(Me.GetLct())
        Me.GetRightPanel().Controls.Add(Me.GetLcu())
        Me.GetRightPanel().Dock = System.Windows.Forms.DockStyle.Left
        Me.GetRightPanel().Location = New System.Drawing.Point(0, 0)
        Me.GetRightPanel().Name = StringDecoder.GetString(-943590127)
        Me.GetRightPanel().Size = New System.Drawing.Size(249, 26)
        Me.GetRightPanel().TabIndex = 0
        '
        'Lct
        '
        Me.GetLct().BackColor = System.Drawing.Color.Transparent
        Me.GetLct().IndiceConceptoDocumento = CType(0, Long)
        Me.GetLct().Location = New System.Drawing.Point(169, 3)
        Me.GetLct().Name = StringDecoder.GetString(-943590108)
        Me.GetLct().Size = New System.Drawing.Size(77, 20)
        Me.GetLct().TabIndex = 0
        '
        'Lcu
        '
        Me.GetLcu().Location = New System.Drawing.Point(22, 6)
        Me.GetLcu().Name = StringDecoder.GetString(-943618262)
        Me.GetLcu().Size = New System.Drawing.Size(138, 13)
        Me.GetLcu().TabIndex = 1
        Me.GetLcu().Text = StringDecoder.GetString(-943604467)
        Me.GetLcu().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lcv
        '
        Me.GetLcv().AutoSize = True
        Me.GetLcv().Controls.Add(Me.GetLcd())
        Me.GetLcv().Controls.Add(Me.GetLce())
        Me.GetLcv().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLcv().Location = New System.Drawing.Point(0, 52)
        Me.GetLcv().Name = StringDecoder.GetString(-943654459)
        Me.GetLcv().Size = New System.Drawing.Size(769, 26)
        Me.GetLcv().TabIndex = 0
        '
        'Lcd
        '
        Me.GetLcd().BackColor = System.Drawing.Color.Transparent
        Me.GetLcd().IndiceConceptoDocumento = CType(0, Long)
        Me.GetLcd().Location = New System.Drawing.Point(169, 3)
        Me.GetLcd().Name = StringDecoder.GetString(-943654441)
        Me.GetLcd().Size = New System.Drawing.Size(77, 20)
        Me.GetLcd().TabIndex = 0
        '
        'Lce
        '
        Me.GetLce().Location = New System.Drawing.Point(79, 7)
        Me.GetLce().Name = StringDecoder.GetString(-943670349)
        Me.GetLce().Size = New System.Drawing.Size(84, 13)
        Me.GetLce().TabIndex = 1
        Me.GetLce().Text = StringDecoder.GetString(-943702983)
        Me.GetLce().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PaymentPanel
        '
        Me.GetPaymentPanel().AutoSize = True
        Me.GetPaymentPanel().Controls.Add(Me.GetCustomerCodeControl())
        Me.GetPaymentPanel().Controls.Add(Me.GetDateLabel())
        Me.GetPaymentPanel().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPaymentPanel().Location = New System.Drawing.Point(0, 24)
        Me.GetPaymentPanel().Name = StringDecoder.GetString(-943604317)
        Me.GetPaymentPanel().Size = New System.Drawing.Size(769, 28)
        Me.GetPaymentPanel().TabIndex = 8
        Me.GetPaymentPanel().TabStop = True
        '
        'CustomerCodeControl
        '
        Me.GetCustomerCodeControl().AutoScroll = True
        Me.GetCustomerCodeControl().BackColor = System.Drawing.SystemColors.Window
        Me.GetCustomerCodeControl().IndiceCliente = CType(0, Long)
        Me.GetCustomerCodeControl().IndiceDireccion = CType(0, Long)
        Me.GetCustomerCodeControl().Location = New System.Drawing.Point(169, 5)
        Me.GetCustomerCodeControl().MostrarDireccion = False
        Me.GetCustomerCodeControl().Name = StringDecoder.GetString(-943654538)
        Me.GetCustomerCodeControl().Size = New System.Drawing.Size(296, 20)
        Me.GetCustomerCodeControl().TabIndex = 0
        Me.GetCustomerCodeControl().TabStop = False
        '
        'DateLabel
        '
        Me.GetDateLabel().Location = New System.Drawing.Point(3, 8)
        Me.GetDateLabel().Name = StringDecoder.GetString(-943667754)
        Me.GetDateLabel().Size = New System.Drawing.Size(160, 15)
        Me.GetDateLabel().TabIndex = 0
        Me.GetDateLabel().Text = StringDecoder.GetString(-943654545)
        Me.GetDateLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Ldk
        '
        Me.GetLdk().BackColor = System.Drawing.Color.Transparent
        Me.GetLdk().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLdk().Fecha = New Date(CType(0, Long))
        Me.GetLdk().Location = New System.Drawing.Point(0, 0)
        Me.GetLdk().MinimumSize = New System.Drawing.Size(0, 24)
        Me.GetLdk().Name = StringDecoder.GetString(-943654407)
        Me.GetLdk().Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.GetLdk().Size = New System.Drawing.Size(769, 24)
        Me.GetLdk().TabIndex = 26
        '
        'Ldl
        '
        Me.GetLdl().Controls.Add(Me.GetLch())
        Me.GetLdl().Dock = System.Windows.Forms.DockStyle.Right
        Me.GetLdl().Location = New System.Drawing.Point(769, 0)
        Me.GetLdl().Name = StringDecoder.GetString(-943640752)
        Me.GetLdl().Size = New System.Drawing.Size(159, 266)
        Me.GetLdl().TabIndex = 27
        '
        'Lch
        '
        Me.GetLch().AutoSize = True
        Me.GetLch().BackColor = System.Drawing.SystemColors.Window
        Me.GetLch().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLch().EstadoSurtido = DrataLor.Estructuras.dcEstadoSurtido.Pendiente
        Me.GetLch().Folio = CType(0, Long)
        Me.GetLch().IndiceFolio = CType(0, Long)
        Me.GetLch().Location = New System.Drawing.Point(0, 0)
        Me.GetLch().MinimumSize = New System.Drawing.Size(0, 82)
        Me.GetLch().Name = StringDecoder.GetString(-943654902)
        Me.GetLch().Serie = ""
        Me.GetLch().Size = New System.Drawing.Size(159, 201)
        Me.GetLch().TabIndex = 18
        Me.GetLch().TabStop = False
        '
        'Lcy
        '
        Me.GetLcy().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetLcy().Controls.Add(Me.GetLcz())
        Me.GetLcy().Location = New System.Drawing.Point(805, 147)
        Me.GetLcy().Name = StringDecoder.GetString(-943684102)
        Me.GetLcy().Size = New System.Drawing.Size(200, 100)
        Me.GetLcy().TabIndex = 15
        '
        'Lcz
        '
        Me.GetLcz().BackColor = System.Drawing.SystemColors.Window
        Me.GetLcz().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetLcz().Location = New System.Drawing.Point(0, 0)
        Me.GetLcz().Name = StringDecoder.GetString(-943601587)
        Me.GetLcz().Size = New System.Drawing.Size(198, 98)
        Me.GetLcz().TabIndex = 0
        '
        'Lda
        '
        Me.GetLda().AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.GetLda().GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.GetLda().Location = New System.Drawing.Point(0, 13)
        Me.GetLda().Name = StringDecoder.GetString(-943681590)
        Me.GetLda().ShowItemToolTips = False
        Me.GetLda().Size = New System.Drawing.Size(984, 25)
        Me.GetLda().TabIndex = 22
        '
        'Ldm
        '
        Me.GetLdm().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetLdm().Controls.Add(Me.GetOperations())
        Me.GetLdm().Location = New System.Drawing.Point(805, 70)
        Me.GetLdm().Name = StringDecoder.GetString(-943684803)
        Me.GetLdm().Size = New System.Drawing.Size(200, 100)
        Me.GetLdm().TabIndex = 23
        '
        'Operations
        '
        Me.GetOperations().BackColor = System.Drawing.Color.White
        Me.GetOperations().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetOperations().Location = New System.Drawing.Point(0, 0)
        Me.GetOperations().Name = StringDecoder.GetString(-943590072)
        Me.GetOperations().Size = New System.Drawing.Size(198, 98)
        Me.GetOperations().TabIndex = 0
        '
        'PaymentMethodControl
        '
        Me.GetPaymentMethodControl().BackColor = System.Drawing.SystemColors.Window
        Me.GetPaymentMethodControl().IndiceCliente = CType(0, Long)
        Me.GetPaymentMethodControl().IndiceFormaPago = CType(0, Long)
        Me.GetPaymentMethodControl().LeyendaFormaPago = ""
        Me.GetPaymentMethodControl().Location = New System.Drawing.Point(777, 402)
        Me.GetPaymentMethodControl().Name = StringDecoder.GetString(-943676077)
        Me.GetPaymentMethodControl().Size = New System.Drawing.Size(276, 20)
        Me.GetPaymentMethodControl().TabIndex = 5
        Me.GetPaymentMethodControl().Visible = False
        '
        'AccountLabel
        '
        Me.GetAccountLabel().AutoSize = True
        Me.GetAccountLabel().Location = New System.Drawing.Point(276, 32)
        Me.GetAccountLabel().Name = StringDecoder.GetString(-943590050)
        Me.GetAccountLabel().Size = New System.Drawing.Size(165, 13)
        Me.GetAccountLabel().TabIndex = 20
        Me.GetAccountLabel().Text = StringDecoder.GetString(-943590043)
        Me.GetAccountLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frm_dcPagoPagar
        '
        Me.ClientSize = New System.Drawing.Size(984, 652)
        Me.Controls.Add(Me.GetLdm())
        Me.Controls.Add(Me.GetLbv())
        Me.Controls.Add(Me.GetLda())
        Me.Controls.Add(Me.GetLcy())
        Me.Controls.Add(Me.GetPaymentMethodControl())
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = StringDecoder.GetString(-943663528)
        Me.Controls.SetChildIndex(Me.GetPaymentMethodControl(), 0)
        Me.Controls.SetChildIndex(Me.GetLcy(), 0)
        Me.Controls.SetChildIndex(Me.GetLda(), 0)
        Me.Controls.SetChildIndex(Me.GetLbv(), 0)
        Me.Controls.SetChildIndex(Me.GetLdm(), 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.GetLbv().ResumeLayout(False)
        Me.GetLcm().ResumeLayout(False)
        Me.GetLcm().PerformLayout()
        Me.GetBottomPanel().ResumeLayout(False)
        Me.GetBottomPanel().PerformLayout()
        Me.GetLcw().ResumeLayout(False)
        Me.GetLcw().PerformLayout()
        Me.GetLdc().ResumeLayout(False)
        Me.GetLdc().PerformLayout()
        Me.GetLdg().ResumeLayout(False)
        Me.GetLdg().PerformLayout()
        Me.GetLdi().ResumeLayout(False)
        Me.GetLde().ResumeLayout(False)
        Me.GetLdd().ResumeLayout(False)
        Me.GetLdd().PerformLayout()
        Me.GetLbw().ResumeLayout(False)
        Me.GetLbw().PerformLayout()
        Me.GetCaptionPanel().ResumeLayout(False)
        Me.GetCaptionPanel().PerformLayout()
        Me.GetLbz().ResumeLayout(False)
        Me.GetLbz().PerformLayout()
        Me.GetLcc().ResumeLayout(False)
        Me.GetLcc().PerformLayout()
        Me.GetSummaryPanel().ResumeLayout(False)
        Me.GetSummaryPanel().PerformLayout()
        Me.GetMethodPanel().ResumeLayout(False)
        Me.GetLcx().ResumeLayout(False)
        Me.GetHeaderPanel().ResumeLayout(False)
        Me.GetContentPanel().ResumeLayout(False)
        Me.GetLcs().ResumeLayout(False)
        Me.GetLcs().PerformLayout()
        Me.GetLeftPanel().ResumeLayout(False)
        Me.GetButtonPanel().ResumeLayout(False)
        Me.GetRightPanel().ResumeLayout(False)
        Me.GetLcv().ResumeLayout(False)
        Me.GetPaymentPanel().ResumeLayout(False)
        Me.GetLdl().ResumeLayout(False)
        Me.GetLdl().PerformLayout()
        Me.GetLcy().ResumeLayout(False)
        Me.GetLdm().ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
