Partial Class ocxConfigFormaPago
    Inherits System.Windows.Forms.UserControl

    'NOTA: el Diseñador de componentes requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de componentes.
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Configuración", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Datos de la solicitud de crédito", System.Windows.Forms.HorizontalAlignment.Left)
        Me.SetTextBox012(New System.Windows.Forms.TextBox)
        Me.SetLabel022(New System.Windows.Forms.Label)
        Me.SetPanel03(New System.Windows.Forms.Panel)
        Me.SetPanelSlot36(New System.Windows.Forms.Panel)
        Me.SetListView04(New System.Windows.Forms.ListView)
        Me.SetColumnHeader03(New System.Windows.Forms.ColumnHeader)
        Me.SetColumnHeader04(New System.Windows.Forms.ColumnHeader)
        Me.SetButton04(New System.Windows.Forms.Button)
        Me.SetLabel15(New System.Windows.Forms.Label)
        Me.SetLabel132(New System.Windows.Forms.Label)
        Me.SetButton05(New System.Windows.Forms.Button)
        Me.SetListView01(New System.Windows.Forms.ListView)
        Me.SetColumnHeader01(New System.Windows.Forms.ColumnHeader)
        Me.SetColumnHeader02(New System.Windows.Forms.ColumnHeader)
        Me.SetLabel14(New System.Windows.Forms.Label)
        Me.SetLabel13(New System.Windows.Forms.Label)
        Me.SetButton01(New System.Windows.Forms.Button)
        Me.SetLabel16(New System.Windows.Forms.Label)
        Me.SetButton02(New System.Windows.Forms.Button)
        Me.SetLabel19(New System.Windows.Forms.Label)
        Me.SetListView03(New System.Windows.Forms.ListView)
        Me.SetColumnHeader05(New System.Windows.Forms.ColumnHeader)
        Me.SetListView05(New System.Windows.Forms.ListView)
        Me.SetHeaderColumn(New System.Windows.Forms.ColumnHeader)
        Me.SetListView14(New System.Windows.Forms.ListView)
        Me.SetColumnHeader15(New System.Windows.Forms.ColumnHeader)
        Me.SetLabel162(New System.Windows.Forms.Label)
        Me.SetLabel06(New System.Windows.Forms.Label)
        Me.SetPanel16(New System.Windows.Forms.Panel)
        Me.SetPanel17(New System.Windows.Forms.Panel)
        Me.SetPanel18(New System.Windows.Forms.Panel)
        Me.SetPanel23(New System.Windows.Forms.Panel)
        Me.SetDocument24(New ocxConceptoDocumento)
        Me.SetLabel25(New System.Windows.Forms.Label)
        Me.SetTextBox26(New System.Windows.Forms.TextBox)
        Me.SetPanel19(New System.Windows.Forms.Panel)
        Me.SetDocument20(New ocxConceptoDocumento)
        Me.SetLabel21(New System.Windows.Forms.Label)
        Me.SetTextBox22(New System.Windows.Forms.TextBox)
        Me.SetLabel27(New System.Windows.Forms.Label)
        Me.SetPanel28(New System.Windows.Forms.Panel)
        Me.SetPanel29(New System.Windows.Forms.Panel)
        Me.SetPanel30(New System.Windows.Forms.Panel)
        Me.SetPanel31(New System.Windows.Forms.Panel)
        Me.SetTextBox32(New System.Windows.Forms.TextBox)
        Me.SetLabel33(New System.Windows.Forms.Label)
        Me.SetDocument34(New ocxConceptoDocumento)
        Me.SetLabel35(New System.Windows.Forms.Label)
        Me.SetPanel40(New System.Windows.Forms.Panel)
        Me.SetDocument41(New ocxConceptoDocumento)
        Me.SetLabel42(New System.Windows.Forms.Label)
        Me.SetTextBox43(New System.Windows.Forms.TextBox)
        Me.SetPanel36(New System.Windows.Forms.Panel)
        Me.SetDocument37(New ocxConceptoDocumento)
        Me.SetLabel38(New System.Windows.Forms.Label)
        Me.SetTextBox39(New System.Windows.Forms.TextBox)
        Me.SetLabel44(New System.Windows.Forms.Label)
        Me.SetPanel45(New System.Windows.Forms.Panel)
        Me.SetPanel48(New System.Windows.Forms.Panel)
        Me.SetLabel10(New System.Windows.Forms.Label)
        Me.CreditNoteBox = New System.Windows.Forms.TextBox
        Me.SetLabel08(New System.Windows.Forms.Label)
        Me.SetPanel46(New System.Windows.Forms.Panel)
        Me.SetButtonSlot37(New System.Windows.Forms.Button)
        Me.SetLabel47(New System.Windows.Forms.Label)
        Me.SetPanelSlot1(New System.Windows.Forms.Panel)
        Me.SetPanelSlot2(New System.Windows.Forms.Panel)
        Me.SetLabelSlot3(New System.Windows.Forms.Label)
        Me.SetTextBoxSlot4(New System.Windows.Forms.TextBox)
        Me.SetRadioButtonSlot5(New System.Windows.Forms.RadioButton)
        Me.SetRadioButtonSlot6(New System.Windows.Forms.RadioButton)
        Me.SetRadioButtonSlot7(New System.Windows.Forms.RadioButton)
        Me.SetRadioButtonSlot8(New System.Windows.Forms.RadioButton)
        Me.SetTextBoxSlot9(New System.Windows.Forms.TextBox)
        Me.SetLabelSlot10(New System.Windows.Forms.Label)
        Me.SetLabelSlot11(New System.Windows.Forms.Label)
        Me.SetLabelSlot12(New System.Windows.Forms.Label)
        Me.SetPanelSlot13(New System.Windows.Forms.Panel)
        Me.SetPanelSlot14(New System.Windows.Forms.Panel)
        Me.SetCheckBoxSlot21(New System.Windows.Forms.CheckBox)
        Me.SetLabelSlot33(New System.Windows.Forms.Label)
        Me.SetPanelSlot16(New System.Windows.Forms.Panel)
        Me.SetPanelSlot38(New System.Windows.Forms.Panel)
        Me.PaymentTextBox19 = New System.Windows.Forms.TextBox
        Me.SetLabelSlot19(New System.Windows.Forms.Label)
        Me.SetPanelSlot17(New System.Windows.Forms.Panel)
        Me.FieldText9 = New System.Windows.Forms.TextBox
        Me.SetLabelSlot18(New System.Windows.Forms.Label)
        Me.SetButtonSlot14(New System.Windows.Forms.Button)
        Me.SetPanelSlot19(New System.Windows.Forms.Panel)
        Me.FieldText8 = New System.Windows.Forms.TextBox
        Me.SetLabelSlot20(New System.Windows.Forms.Label)
        Me.InterestOptionFour = New System.Windows.Forms.RadioButton
        Me.InterestOptionThree = New System.Windows.Forms.RadioButton
        Me.InterestOptionTwo = New System.Windows.Forms.RadioButton
        Me.InterestOptionOne = New System.Windows.Forms.RadioButton
        Me.SetPanel01(New System.Windows.Forms.Panel)
        Me.SetTextBox01(New System.Windows.Forms.TextBox)
        Me.SetLabel07(New System.Windows.Forms.Label)
        Me.CreditDaysBox = New System.Windows.Forms.TextBox
        Me.PaymentTextBox22 = New System.Windows.Forms.TextBox
        Me.SetCheckBox01(New System.Windows.Forms.CheckBox)
        Me.SetLabel18(New System.Windows.Forms.Label)
        Me.SetCheckBoxSlot22(New System.Windows.Forms.CheckBox)
        Me.SetLabel052(New System.Windows.Forms.Label)
        Me.SetButton03(New System.Windows.Forms.Button)
        Me.SetLabel12(New System.Windows.Forms.Label)
        Me.SetPanelSlot23(New System.Windows.Forms.Panel)
        Me.SetLabel09(New System.Windows.Forms.Label)
        Me.SetPanelSlot24(New System.Windows.Forms.Panel)
        Me.SetTextBoxSlot25(New System.Windows.Forms.TextBox)
        Me.SetLabelSlot26(New System.Windows.Forms.Label)
        Me.SetRadioButtonSlot27(New System.Windows.Forms.RadioButton)
        Me.SetRadioButtonSlot28(New System.Windows.Forms.RadioButton)
        Me.SetRadioButtonSlot29(New System.Windows.Forms.RadioButton)
        Me.SetRadioButtonSlot30(New System.Windows.Forms.RadioButton)
        Me.SetLabelSlot35(New System.Windows.Forms.Label)
        Me.CreditCodeBox = New System.Windows.Forms.TextBox
        Me.SetLabelSlot31(New System.Windows.Forms.Label)
        Me.FieldText5 = New System.Windows.Forms.TextBox
        Me.SetLabelSlot32(New System.Windows.Forms.Label)
        Me.SetLabel03(New System.Windows.Forms.Label)
        Me.FieldText6 = New System.Windows.Forms.TextBox
        Me.SetLabelSlot34(New System.Windows.Forms.Label)
        Me.SetLabel112(New System.Windows.Forms.Label)
        Me.SetLabel04(New System.Windows.Forms.Label)
        Me.CreditValueBox = New System.Windows.Forms.TextBox
        Me.SetLabel02(New System.Windows.Forms.Label)
        Me.SetLabelSlot15(New System.Windows.Forms.Label)
        Me.SetPanel10(New System.Windows.Forms.Panel)
        Me.SetPanel12(New System.Windows.Forms.Panel)
        Me.CreditTypeRadio3 = New System.Windows.Forms.RadioButton
        Me.CreditTypeRadio2 = New System.Windows.Forms.RadioButton
        Me.CreditTypeRadio1 = New System.Windows.Forms.RadioButton
        Me.SetLabel11(New System.Windows.Forms.Label)
        Me.SetPanel04(New System.Windows.Forms.Panel)
        Me.SetPrimaryLabel(New System.Windows.Forms.Label)
        Me.SetLabel17(New System.Windows.Forms.Label)
        Me.SetLabel05(New System.Windows.Forms.Label)
        Me.SetPanel06(New System.Windows.Forms.Panel)
        Me.SetRadioButton07(New System.Windows.Forms.RadioButton)
        Me.SetRadioButton08(New System.Windows.Forms.RadioButton)
        Me.SetSecondaryLabel(New System.Windows.Forms.Label)
        Me.GetPanel03().SuspendLayout()
        Me.GetPanelSlot36().SuspendLayout()
        Me.GetPanel09().SuspendLayout()
        Me.GetPanel17().SuspendLayout()
        Me.GetPanel18().SuspendLayout()
        Me.GetPanel23().SuspendLayout()
        Me.GetPanel19().SuspendLayout()
        Me.GetPanel28().SuspendLayout()
        Me.GetPanel31().SuspendLayout()
        Me.GetPanel40().SuspendLayout()
        Me.GetPanel36().SuspendLayout()
        Me.GetPanel45().SuspendLayout()
        Me.GetPanel032().SuspendLayout()
        Me.GetPanel46().SuspendLayout()
        Me.GetPanel48().SuspendLayout()
        Me.GetPanelSlot2().SuspendLayout()
        Me.GetPanelSlot13().SuspendLayout()
        Me.GetPanel02().SuspendLayout()
        Me.GetPanelSlot16().SuspendLayout()
        Me.GetPanelSlot38().SuspendLayout()
        Me.GetPanelSlot17().SuspendLayout()
        Me.GetPanelSlot19().SuspendLayout()
        Me.GetPanel01().SuspendLayout()
        Me.GetPanelSlot23().SuspendLayout()
        Me.GetPanelSlot24().SuspendLayout()
        Me.GetPanel10().SuspendLayout()
        Me.GetPanel12().SuspendLayout()
        Me.GetPanel04().SuspendLayout()
        Me.GetPanel06().SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox01
        '
        Me.GetTextBox01().Location = New System.Drawing.Point(212, 28)
        Me.GetTextBox01().Name = AppStrings.GetString(1885001037)
        Me.GetTextBox01().Size = New System.Drawing.Size(256, 20)
        Me.GetTextBox01().TabIndex = 0
        Me.GetTextBox01().Tag = "Campo"
        '
        'Label02
        '
        Me.GetLabel02().Location = New System.Drawing.Point(1, 31)
        Me.GetLabel02().Name = "Label42"
        Me.GetLabel02().Size = New System.Drawing.Size(202, 13)
        Me.GetLabel02().TabIndex = 2
        Me.GetLabel02().Tag = ""
        Me.GetLabel02().Text = AppStrings.GetString(1885001023)
        Me.GetLabel02().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel03
        '
        Me.GetPanel03().AutoScroll = True
        Me.GetPanel03().Controls.Add(Me.GetPanelSlot36())
        Me.GetPanel03().Controls.Add(Me.GetPanel09())
        Me.GetPanel03().Controls.Add(Me.GetPanel04())
        Me.GetPanel03().Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPanel03().Location = New System.Drawing.Point(0, 0)
        Me.GetPanel03().Name = "PanelTab8"
        Me.GetPanel03().Size = New System.Drawing.Size(858, 606)
        Me.GetPanel03().TabIndex = 4
        '
        'PanelSlot36
        '
        Me.GetPanelSlot36().AutoSize = True
        Me.GetPanelSlot36().Controls.Add(Me.GetListView04())
        Me.GetPanelSlot36().Controls.Add(Me.GetButton04())
        Me.GetPanelSlot36().Controls.Add(Me.GetLabel15())
        Me.GetPanelSlot36().Controls.Add(Me.GetLabel13())
        Me.GetPanelSlot36().Controls.Add(Me.GetButton05())
        Me.GetPanelSlot36().Controls.Add(Me.GetListView02())
        Me.GetPanelSlot36().Controls.Add(Me.GetLabel14())
        Me.GetPanelSlot36().Controls.Add(Me.GetLabel132())
        Me.GetPanelSlot36().Controls.Add(Me.GetButton01())
        Me.GetPanelSlot36().Controls.Add(Me.GetLabel16())
        Me.GetPanelSlot36().Controls.Add(Me.GetButton02())
        Me.GetPanelSlot36().Controls.Add(Me.GetLabel19())
        Me.GetPanelSlot36().Controls.Add(Me.GetListView03())
        Me.GetPanelSlot36().Controls.Add(Me.GetListView05())
        Me.GetPanelSlot36().Controls.Add(Me.GetListView14())
        Me.GetPanelSlot36().Controls.Add(Me.GetLabel162())
        Me.GetPanelSlot36().Controls.Add(Me.GetLabel06())
        Me.GetPanelSlot36().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanelSlot36().Location = New System.Drawing.Point(0, 1076)
        Me.GetPanelSlot36().Name = "Panel28"
        Me.GetPanelSlot36().Padding = New System.Windows.Forms.Padding(5)
        Me.GetPanelSlot36().Size = New System.Drawing.Size(841, 643)
        Me.GetPanelSlot36().TabIndex = 3
        Me.GetPanelSlot36().Visible = False
        '
        'ListView04
        '
        Me.GetListView04().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetColumnHeader03(), Me.GetColumnHeader04()})
        Me.GetListView04().FullRowSelect = True
        Me.GetListView04().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetListView04().HideSelection = False
        Me.GetListView04().Location = New System.Drawing.Point(210, 539)
        Me.GetListView04().MultiSelect = False
        Me.GetListView04().Name = "ListView4"
        Me.GetListView04().Size = New System.Drawing.Size(430, 96)
        Me.GetListView04().TabIndex = 4
        Me.GetListView04().UseCompatibleStateImageBehavior = False
        Me.GetListView04().View = System.Windows.Forms.View.Details
        '
        'ColumnHeader03
        '
        Me.GetColumnHeader03().Width = 250
        '
        'ColumnHeader04
        '
        Me.GetColumnHeader04().Width = 150
        '
        'Button04
        '
        Me.GetButton04().BackColor = System.Drawing.SystemColors.Control
        Me.GetButton04().Location = New System.Drawing.Point(646, 561)
        Me.GetButton04().Name = "Button10_03"
        Me.GetButton04().Size = New System.Drawing.Size(27, 23)
        Me.GetButton04().TabIndex = 10
        Me.GetButton04().Tag = "4"
        Me.GetButton04().UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.GetLabel15().AutoSize = True
        Me.GetLabel15().Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel15().Location = New System.Drawing.Point(3, 147)
        Me.GetLabel15().Name = "Label113"
        Me.GetLabel15().Size = New System.Drawing.Size(107, 16)
        Me.GetLabel15().TabIndex = 4
        Me.GetLabel15().Text = "Datos generales"
        '
        'Label13
        '
        Me.GetLabel13().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLabel13().Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel13().Location = New System.Drawing.Point(5, 5)
        Me.GetLabel13().Name = "Label9"
        Me.GetLabel13().Size = New System.Drawing.Size(831, 20)
        Me.GetLabel13().TabIndex = 3
        Me.GetLabel13().Text = "Demogáficos"
        '
        'Button05
        '
        Me.GetButton05().BackColor = System.Drawing.SystemColors.Control
        Me.GetButton05().Location = New System.Drawing.Point(646, 539)
        Me.GetButton05().Name = "Button8_03"
        Me.GetButton05().Size = New System.Drawing.Size(27, 23)
        Me.GetButton05().TabIndex = 9
        Me.GetButton05().Tag = "3"
        Me.GetButton05().UseVisualStyleBackColor = False
        '
        'ListView02
        '
        Me.GetListView02().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetColumnHeader01(), Me.GetColumnHeader02()})
        Me.GetListView02().FullRowSelect = True
        Me.GetListView02().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetListView02().HideSelection = False
        Me.GetListView02().Location = New System.Drawing.Point(212, 288)
        Me.GetListView02().MultiSelect = False
        Me.GetListView02().Name = "ListView3"
        Me.GetListView02().Size = New System.Drawing.Size(430, 96)
        Me.GetListView02().TabIndex = 2
        Me.GetListView02().UseCompatibleStateImageBehavior = False
        Me.GetListView02().View = System.Windows.Forms.View.Details
        '
        'ColumnHeader01
        '
        Me.GetColumnHeader01().Width = 250
        '
        'ColumnHeader02
        '
        Me.GetColumnHeader02().Width = 150
        '
        'Label14
        '
        Me.GetLabel14().Location = New System.Drawing.Point(40, 544)
        Me.GetLabel14().Name = "Label11"
        Me.GetLabel14().Size = New System.Drawing.Size(160, 67)
        Me.GetLabel14().TabIndex = 0
        Me.GetLabel14().Text = AppStrings.GetString(1885000218)
        Me.GetLabel14().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label132
        '
        Me.GetLabel132().AutoSize = True
        Me.GetLabel132().Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel132().Location = New System.Drawing.Point(-3, 398)
        Me.GetLabel132().Name = "Label5"
        Me.GetLabel132().Size = New System.Drawing.Size(113, 16)
        Me.GetLabel132().TabIndex = 1
        Me.GetLabel132().Text = AppStrings.GetString(1885000218)
        '
        'Button01
        '
        Me.GetButton01().BackColor = System.Drawing.SystemColors.Control
        Me.GetButton01().Location = New System.Drawing.Point(648, 310)
        Me.GetButton01().Name = "Button3_01"
        Me.GetButton01().Size = New System.Drawing.Size(27, 23)
        Me.GetButton01().TabIndex = 4
        Me.GetButton01().UseVisualStyleBackColor = False
        '
        'Label16
        '
        Me.GetLabel16().Location = New System.Drawing.Point(37, 428)
        Me.GetLabel16().Name = "Label43"
        Me.GetLabel16().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel16().TabIndex = 0
        Me.GetLabel16().Text = AppStrings.GetString(1885000618)
        Me.GetLabel16().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button02
        '
        Me.GetButton02().BackColor = System.Drawing.SystemColors.Control
        Me.GetButton02().Location = New System.Drawing.Point(648, 288)
        Me.GetButton02().Name = AppStrings.GetString(1885000636)
        Me.GetButton02().Size = New System.Drawing.Size(27, 23)
        Me.GetButton02().TabIndex = 3
        Me.GetButton02().UseVisualStyleBackColor = False
        '
        'Label19
        '
        Me.GetLabel19().Location = New System.Drawing.Point(43, 180)
        Me.GetLabel19().Name = "Label22"
        Me.GetLabel19().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel19().TabIndex = 0
        Me.GetLabel19().Text = AppStrings.GetString(1885000618)
        Me.GetLabel19().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ListView03
        '
        Me.GetListView03().CheckBoxes = True
        Me.GetListView03().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetColumnHeader05()})
        Me.GetListView03().FullRowSelect = True
        Me.GetListView03().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetListView03().HideSelection = False
        Me.GetListView03().Location = New System.Drawing.Point(210, 428)
        Me.GetListView03().MultiSelect = False
        Me.GetListView03().Name = "ListView5"
        Me.GetListView03().Size = New System.Drawing.Size(430, 105)
        Me.GetListView03().TabIndex = 3
        Me.GetListView03().UseCompatibleStateImageBehavior = False
        Me.GetListView03().View = System.Windows.Forms.View.Details
        '
        'ColumnHeader05
        '
        Me.GetColumnHeader05().Width = 300
        '
        'ListView05
        '
        Me.GetListView05().CheckBoxes = True
        Me.GetListView05().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetColumnHeader06()})
        Me.GetListView05().FullRowSelect = True
        Me.GetListView05().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetListView05().HideSelection = False
        Me.GetListView05().Location = New System.Drawing.Point(212, 177)
        Me.GetListView05().MultiSelect = False
        Me.GetListView05().Name = "ListView1"
        Me.GetListView05().Size = New System.Drawing.Size(430, 105)
        Me.GetListView05().TabIndex = 1
        Me.GetListView05().UseCompatibleStateImageBehavior = False
        Me.GetListView05().View = System.Windows.Forms.View.Details
        '
        'ColumnHeader06
        '
        Me.GetColumnHeader06().Width = 300
        '
        'ListView14
        '
        Me.GetListView14().CheckBoxes = True
        Me.GetListView14().Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetColumnHeader15()})
        Me.GetListView14().FullRowSelect = True
        ListViewGroup1.Header = "Configuración"
        ListViewGroup1.Name = "GroupConfig"
        ListViewGroup2.Header = "Datos de la solicitud de crédito"
        ListViewGroup2.Name = "Datos de la solicitud de crédito"
        Me.GetListView14().Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2})
        Me.GetListView14().HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.GetListView14().HideSelection = False
        Me.GetListView14().Location = New System.Drawing.Point(212, 28)
        Me.GetListView14().MultiSelect = False
        Me.GetListView14().Name = "ListView2"
        Me.GetListView14().Size = New System.Drawing.Size(339, 96)
        Me.GetListView14().TabIndex = 0
        Me.GetListView14().UseCompatibleStateImageBehavior = False
        Me.GetListView14().View = System.Windows.Forms.View.Details
        '
        'ColumnHeader15
        '
        Me.GetColumnHeader15().Width = 300
        '
        'Label162
        '
        Me.GetLabel162().Location = New System.Drawing.Point(46, 31)
        Me.GetLabel162().Name = AppStrings.GetString(1885000492)
        Me.GetLabel162().Size = New System.Drawing.Size(160, 67)
        Me.GetLabel162().TabIndex = 0
        Me.GetLabel162().Text = AppStrings.GetString(1885000448)
        Me.GetLabel162().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label06
        '
        Me.GetLabel06().Location = New System.Drawing.Point(42, 293)
        Me.GetLabel06().Name = AppStrings.GetString(1884999907)
        Me.GetLabel06().Size = New System.Drawing.Size(160, 67)
        Me.GetLabel06().TabIndex = 0
        Me.GetLabel06().Text = AppStrings.GetString(1884999928)
        Me.GetLabel06().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel09
        '
        Me.GetPanel09().AutoSize = True
        Me.GetPanel09().Controls.Add(Me.GetPanel17())
        Me.GetPanel09().Controls.Add(Me.GetPanel45())
        Me.GetPanel09().Controls.Add(Me.GetPanel10())
        Me.GetPanel09().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel09().Location = New System.Drawing.Point(0, 101)
        Me.GetPanel09().Name = "Panel19"
        Me.GetPanel09().Size = New System.Drawing.Size(841, 975)
        Me.GetPanel09().TabIndex = 1
        Me.GetPanel09().Visible = False
        '
        'Panel17
        '
        Me.GetPanel17().AutoSize = True
        Me.GetPanel17().Controls.Add(Me.GetPanel18())
        Me.GetPanel17().Controls.Add(Me.GetPanel28())
        Me.GetPanel17().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel17().Location = New System.Drawing.Point(0, 785)
        Me.GetPanel17().Name = "Panel20"
        Me.GetPanel17().Size = New System.Drawing.Size(841, 190)
        Me.GetPanel17().TabIndex = 2
        '
        'Panel18
        '
        Me.GetPanel18().AutoSize = True
        Me.GetPanel18().Controls.Add(Me.GetPanel23())
        Me.GetPanel18().Controls.Add(Me.GetPanel19())
        Me.GetPanel18().Controls.Add(Me.GetLabel27())
        Me.GetPanel18().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel18().Location = New System.Drawing.Point(0, 108)
        Me.GetPanel18().Name = AppStrings.GetString(1884999857)
        Me.GetPanel18().Padding = New System.Windows.Forms.Padding(5)
        Me.GetPanel18().Size = New System.Drawing.Size(841, 82)
        Me.GetPanel18().TabIndex = 1
        Me.GetPanel18().Visible = False
        '
        'Panel23
        '
        Me.GetPanel23().AutoSize = True
        Me.GetPanel23().Controls.Add(Me.GetDocument24())
        Me.GetPanel23().Controls.Add(Me.GetLabel25())
        Me.GetPanel23().Controls.Add(Me.GetTextBox26())
        Me.GetPanel23().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel23().Location = New System.Drawing.Point(5, 51)
        Me.GetPanel23().Name = AppStrings.GetString(1884999822)
        Me.GetPanel23().Size = New System.Drawing.Size(831, 26)
        Me.GetPanel23().TabIndex = 1
        '
        'Document24
        '
        Me.GetDocument24().BackColor = System.Drawing.Color.Transparent
        Me.GetDocument24().IndiceConceptoDocumento = CType(0, Long)
        Me.GetDocument24().Location = New System.Drawing.Point(208, 3)
        Me.GetDocument24().Name = AppStrings.GetString(1884999779)
        Me.GetDocument24().Size = New System.Drawing.Size(77, 20)
        Me.GetDocument24().TabIndex = 0
        '
        'Label25
        '
        Me.GetLabel25().Location = New System.Drawing.Point(-1, 3)
        Me.GetLabel25().Name = AppStrings.GetString(1884999799)
        Me.GetLabel25().Size = New System.Drawing.Size(203, 20)
        Me.GetLabel25().TabIndex = 4
        Me.GetLabel25().Text = AppStrings.GetString(1884999756)
        Me.GetLabel25().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox26
        '
        Me.GetTextBox26().Location = New System.Drawing.Point(387, 3)
        Me.GetTextBox26().Name = AppStrings.GetString(1884999728)
        Me.GetTextBox26().Size = New System.Drawing.Size(339, 20)
        Me.GetTextBox26().TabIndex = 1
        Me.GetTextBox26().Tag = ""
        Me.GetTextBox26().Visible = False
        '
        'Panel19
        '
        Me.GetPanel19().AutoSize = True
        Me.GetPanel19().Controls.Add(Me.GetDocument20())
        Me.GetPanel19().Controls.Add(Me.GetLabel21())
        Me.GetPanel19().Controls.Add(Me.GetTextBox22())
        Me.GetPanel19().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel19().Location = New System.Drawing.Point(5, 25)
        Me.GetPanel19().Name = AppStrings.GetString(1884999685)
        Me.GetPanel19().Size = New System.Drawing.Size(831, 26)
        Me.GetPanel19().TabIndex = 0
        '
        'Document20
        '
        Me.GetDocument20().BackColor = System.Drawing.Color.Transparent
        Me.GetDocument20().IndiceConceptoDocumento = CType(0, Long)
        Me.GetDocument20().Location = New System.Drawing.Point(208, 3)
        Me.GetDocument20().Name = AppStrings.GetString(1884999706)
        Me.GetDocument20().Size = New System.Drawing.Size(77, 20)
        Me.GetDocument20().TabIndex = 0
        '
        'Label21
        '
        Me.GetLabel21().Location = New System.Drawing.Point(-2, 3)
        Me.GetLabel21().Name = AppStrings.GetString(1885000174)
        Me.GetLabel21().Size = New System.Drawing.Size(203, 20)
        Me.GetLabel21().TabIndex = 4
        Me.GetLabel21().Text = AppStrings.GetString(1885000131)
        Me.GetLabel21().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox22
        '
        Me.GetTextBox22().Location = New System.Drawing.Point(387, 3)
        Me.GetTextBox22().Name = AppStrings.GetString(1885000104)
        Me.GetTextBox22().Size = New System.Drawing.Size(339, 20)
        Me.GetTextBox22().TabIndex = 1
        Me.GetTextBox22().Tag = ""
        Me.GetTextBox22().Visible = False
        '
        'Label27
        '
        Me.GetLabel27().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLabel27().Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel27().Location = New System.Drawing.Point(5, 5)
        Me.GetLabel27().Name = AppStrings.GetString(1885000125)
        Me.GetLabel27().Size = New System.Drawing.Size(831, 20)
        Me.GetLabel27().TabIndex = 2
        Me.GetLabel27().Text = AppStrings.GetString(1885000080)
        '
        'Panel28
        '
        Me.GetPanel28().AutoSize = True
        Me.GetPanel28().Controls.Add(Me.GetPanel29())
        Me.GetPanel28().Controls.Add(Me.GetPanel30())
        Me.GetPanel28().Controls.Add(Me.GetPanel31())
        Me.GetPanel28().Controls.Add(Me.GetPanel40())
        Me.GetPanel28().Controls.Add(Me.GetPanel36())
        Me.GetPanel28().Controls.Add(Me.GetLabel44())
        Me.GetPanel28().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel28().Location = New System.Drawing.Point(0, 0)
        Me.GetPanel28().Name = AppStrings.GetString(1885000056)
        Me.GetPanel28().Padding = New System.Windows.Forms.Padding(5)
        Me.GetPanel28().Size = New System.Drawing.Size(841, 108)
        Me.GetPanel28().TabIndex = 0
        Me.GetPanel28().Visible = False
        '
        'Panel29
        '
        Me.GetPanel29().AutoSize = True
        Me.GetPanel29().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel29().Location = New System.Drawing.Point(5, 103)
        Me.GetPanel29().Name = AppStrings.GetString(1885000019)
        Me.GetPanel29().Size = New System.Drawing.Size(831, 0)
        Me.GetPanel29().TabIndex = 4
        '
        'Panel30
        '
        Me.GetPanel30().AutoSize = True
        Me.GetPanel30().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel30().Location = New System.Drawing.Point(5, 103)
        Me.GetPanel30().Name = AppStrings.GetString(1884999972)
        Me.GetPanel30().Size = New System.Drawing.Size(831, 0)
        Me.GetPanel30().TabIndex = 3
        '
        'Panel31
        '
        Me.GetPanel31().AutoSize = True
        Me.GetPanel31().Controls.Add(Me.GetTextBox32())
        Me.GetPanel31().Controls.Add(Me.GetLabel33())
        Me.GetPanel31().Controls.Add(Me.GetDocument34())
        Me.GetPanel31().Controls.Add(Me.GetLabel35())
        Me.GetPanel31().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel31().Location = New System.Drawing.Point(5, 77)
        Me.GetPanel31().Name = AppStrings.GetString(1884999991)
        Me.GetPanel31().Size = New System.Drawing.Size(831, 26)
        Me.GetPanel31().TabIndex = 2
        '
        'TextBox32
        '
        Me.GetTextBox32().Location = New System.Drawing.Point(207, 3)
        Me.GetTextBox32().Name = AppStrings.GetString(1884999948)
        Me.GetTextBox32().Size = New System.Drawing.Size(84, 20)
        Me.GetTextBox32().TabIndex = 0
        Me.GetTextBox32().Tag = ""
        '
        'Label33
        '
        Me.GetLabel33().AutoSize = True
        Me.GetLabel33().Location = New System.Drawing.Point(341, 5)
        Me.GetLabel33().Name = AppStrings.GetString(1885007585)
        Me.GetLabel33().Size = New System.Drawing.Size(53, 13)
        Me.GetLabel33().TabIndex = 12
        Me.GetLabel33().Text = AppStrings.GetString(1885007606)
        Me.GetLabel33().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Document34
        '
        Me.GetDocument34().BackColor = System.Drawing.Color.Transparent
        Me.GetDocument34().IndiceConceptoDocumento = CType(0, Long)
        Me.GetDocument34().Location = New System.Drawing.Point(400, 3)
        Me.GetDocument34().Name = AppStrings.GetString(1885007557)
        Me.GetDocument34().Size = New System.Drawing.Size(77, 20)
        Me.GetDocument34().TabIndex = 1
        '
        'Label35
        '
        Me.GetLabel35().Location = New System.Drawing.Point(-2, 6)
        Me.GetLabel35().Name = AppStrings.GetString(1885007577)
        Me.GetLabel35().Size = New System.Drawing.Size(203, 18)
        Me.GetLabel35().TabIndex = 13
        Me.GetLabel35().Text = AppStrings.GetString(1885007534)
        Me.GetLabel35().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel40
        '
        Me.GetPanel40().AutoSize = True
        Me.GetPanel40().Controls.Add(Me.GetDocument41())
        Me.GetPanel40().Controls.Add(Me.GetLabel42())
        Me.GetPanel40().Controls.Add(Me.GetTextBox43())
        Me.GetPanel40().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel40().Location = New System.Drawing.Point(5, 51)
        Me.GetPanel40().Name = AppStrings.GetString(1884983197)
        Me.GetPanel40().Size = New System.Drawing.Size(831, 26)
        Me.GetPanel40().TabIndex = 1
        '
        'Document41
        '
        Me.GetDocument41().BackColor = System.Drawing.Color.Transparent
        Me.GetDocument41().IndiceConceptoDocumento = CType(0, Long)
        Me.GetDocument41().Location = New System.Drawing.Point(208, 3)
        Me.GetDocument41().Name = AppStrings.GetString(1885007512)
        Me.GetDocument41().Size = New System.Drawing.Size(77, 20)
        Me.GetDocument41().TabIndex = 0
        '
        'Label42
        '
        Me.GetLabel42().Location = New System.Drawing.Point(0, 6)
        Me.GetLabel42().Name = AppStrings.GetString(1885007468)
        Me.GetLabel42().Size = New System.Drawing.Size(198, 19)
        Me.GetLabel42().TabIndex = 4
        Me.GetLabel42().Text = AppStrings.GetString(1884999756)
        Me.GetLabel42().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox43
        '
        Me.GetTextBox43().Location = New System.Drawing.Point(387, 3)
        Me.GetTextBox43().Name = AppStrings.GetString(1885007425)
        Me.GetTextBox43().Size = New System.Drawing.Size(339, 20)
        Me.GetTextBox43().TabIndex = 1
        Me.GetTextBox43().Tag = ""
        Me.GetTextBox43().Visible = False
        '
        'Panel36
        '
        Me.GetPanel36().AutoSize = True
        Me.GetPanel36().Controls.Add(Me.GetDocument37())
        Me.GetPanel36().Controls.Add(Me.GetLabel38())
        Me.GetPanel36().Controls.Add(Me.GetTextBox39())
        Me.GetPanel36().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel36().Location = New System.Drawing.Point(5, 25)
        Me.GetPanel36().Name = AppStrings.GetString(1884983106)
        Me.GetPanel36().Size = New System.Drawing.Size(831, 26)
        Me.GetPanel36().TabIndex = 0
        '
        'Document37
        '
        Me.GetDocument37().BackColor = System.Drawing.Color.Transparent
        Me.GetDocument37().IndiceConceptoDocumento = CType(0, Long)
        Me.GetDocument37().Location = New System.Drawing.Point(208, 3)
        Me.GetDocument37().Name = AppStrings.GetString(1885007446)
        Me.GetDocument37().Size = New System.Drawing.Size(77, 20)
        Me.GetDocument37().TabIndex = 0
        '
        'Label38
        '
        Me.GetLabel38().Location = New System.Drawing.Point(-2, 6)
        Me.GetLabel38().Name = AppStrings.GetString(1885007402)
        Me.GetLabel38().Size = New System.Drawing.Size(203, 19)
        Me.GetLabel38().TabIndex = 4
        Me.GetLabel38().Text = AppStrings.GetString(1885007420)
        Me.GetLabel38().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox39
        '
        Me.GetTextBox39().Location = New System.Drawing.Point(387, 3)
        Me.GetTextBox39().Name = AppStrings.GetString(1885007841)
        Me.GetTextBox39().Size = New System.Drawing.Size(339, 20)
        Me.GetTextBox39().TabIndex = 1
        Me.GetTextBox39().Tag = ""
        Me.GetTextBox39().Visible = False
        '
        'Label44
        '
        Me.GetLabel44().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLabel44().Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel44().Location = New System.Drawing.Point(5, 5)
        Me.GetLabel44().Name = AppStrings.GetString(1885007862)
        Me.GetLabel44().Size = New System.Drawing.Size(831, 20)
        Me.GetLabel44().TabIndex = 2
        Me.GetLabel44().Text = AppStrings.GetString(1885007817)
        '
        'Panel45
        '
        Me.GetPanel45().AutoSize = True
        Me.GetPanel45().Controls.Add(Me.GetPanel032())
        Me.GetPanel45().Controls.Add(Me.GetPanel46())
        Me.GetPanel45().Controls.Add(Me.GetPanelSlot13())
        Me.GetPanel45().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel45().Location = New System.Drawing.Point(0, 96)
        Me.GetPanel45().Name = AppStrings.GetString(1885007791)
        Me.GetPanel45().Size = New System.Drawing.Size(841, 689)
        Me.GetPanel45().TabIndex = 1
        '
        'Panel032
        '
        Me.GetPanel032().AutoSize = True
        Me.GetPanel032().Controls.Add(Me.GetLabel10())
        Me.GetPanel032().Controls.Add(Me.CreditNoteBox)
        Me.GetPanel032().Controls.Add(Me.GetLabel08())
        Me.GetPanel032().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel032().Location = New System.Drawing.Point(0, 652)
        Me.GetPanel032().Name = AppStrings.GetString(1885007752)
        Me.GetPanel032().Size = New System.Drawing.Size(841, 37)
        Me.GetPanel032().TabIndex = 2
        '
        'Label10
        '
        Me.GetLabel10().AutoSize = True
        Me.GetLabel10().Location = New System.Drawing.Point(420, 6)
        Me.GetLabel10().Name = AppStrings.GetString(1885007713)
        Me.GetLabel10().Size = New System.Drawing.Size(294, 13)
        Me.GetLabel10().TabIndex = 7
        Me.GetLabel10().Text = AppStrings.GetString(1885007729)
        '
        'CreditNoteBox
        '
        Me.CreditNoteBox.Location = New System.Drawing.Point(213, 3)
        Me.CreditNoteBox.Name = AppStrings.GetString(1885007668)
        Me.CreditNoteBox.Size = New System.Drawing.Size(201, 20)
        Me.CreditNoteBox.TabIndex = 0
        Me.CreditNoteBox.Tag = AppStrings.GetString(1885007622)
        '
        'Label08
        '
        Me.GetLabel08().Location = New System.Drawing.Point(9, 3)
        Me.GetLabel08().Name = AppStrings.GetString(1885007638)
        Me.GetLabel08().Size = New System.Drawing.Size(199, 34)
        Me.GetLabel08().TabIndex = 0
        Me.GetLabel08().Text = AppStrings.GetString(1885007080)
        Me.GetLabel08().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel46
        '
        Me.GetPanel46().AutoSize = True
        Me.GetPanel46().Controls.Add(Me.GetButtonSlot37())
        Me.GetPanel46().Controls.Add(Me.GetLabel47())
        Me.GetPanel46().Controls.Add(Me.GetPanel48())
        Me.GetPanel46().Controls.Add(Me.GetTextBoxSlot9())
        Me.GetPanel46().Controls.Add(Me.GetLabelSlot10())
        Me.GetPanel46().Controls.Add(Me.GetLabelSlot11())
        Me.GetPanel46().Controls.Add(Me.GetLabelSlot12())
        Me.GetPanel46().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel46().Location = New System.Drawing.Point(0, 500)
        Me.GetPanel46().Name = AppStrings.GetString(1885007064)
        Me.GetPanel46().Padding = New System.Windows.Forms.Padding(5)
        Me.GetPanel46().Size = New System.Drawing.Size(841, 152)
        Me.GetPanel46().TabIndex = 1
        Me.GetPanel46().Visible = False
        '
        'ButtonSlot37
        '
        Me.GetButtonSlot37().BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GetButtonSlot37().FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GetButtonSlot37().Font = New System.Drawing.Font(AppStrings.GetString(1884976278), 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetButtonSlot37().Location = New System.Drawing.Point(520, 94)
        Me.GetButtonSlot37().Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.GetButtonSlot37().Name = AppStrings.GetString(1885001777)
        Me.GetButtonSlot37().Size = New System.Drawing.Size(21, 20)
        Me.GetButtonSlot37().TabIndex = 5
        Me.GetButtonSlot37().TabStop = False
        Me.GetButtonSlot37().Text = AppStrings.GetString(1885001728)
        Me.GetButtonSlot37().TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.GetButtonSlot37().UseVisualStyleBackColor = False
        Me.GetButtonSlot37().Visible = False
        '
        'Label47
        '
        Me.GetLabel47().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLabel47().Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel47().Location = New System.Drawing.Point(5, 5)
        Me.GetLabel47().Name = AppStrings.GetString(1885007023)
        Me.GetLabel47().Size = New System.Drawing.Size(831, 20)
        Me.GetLabel47().TabIndex = 2
        Me.GetLabel47().Text = AppStrings.GetString(1885006978)
        '
        'Panel48
        '
        Me.GetPanel48().Controls.Add(Me.GetPanelSlot2())
        Me.GetPanel48().Controls.Add(Me.GetRadioButtonSlot5())
        Me.GetPanel48().Controls.Add(Me.GetRadioButtonSlot6())
        Me.GetPanel48().Controls.Add(Me.GetRadioButtonSlot7())
        Me.GetPanel48().Controls.Add(Me.GetRadioButtonSlot8())
        Me.GetPanel48().Location = New System.Drawing.Point(213, 28)
        Me.GetPanel48().Name = AppStrings.GetString(1885006955)
        Me.GetPanel48().Size = New System.Drawing.Size(270, 94)
        Me.GetPanel48().TabIndex = 0
        Me.GetPanel48().Tag = AppStrings.GetString(1885006915)
        '
        'PanelSlot2
        '
        Me.GetPanelSlot2().Controls.Add(Me.GetLabelSlot3())
        Me.GetPanelSlot2().Controls.Add(Me.GetTextBoxSlot4())
        Me.GetPanelSlot2().Location = New System.Drawing.Point(89, 22)
        Me.GetPanelSlot2().Name = AppStrings.GetString(1885006931)
        Me.GetPanelSlot2().Size = New System.Drawing.Size(89, 41)
        Me.GetPanelSlot2().TabIndex = 2
        '
        'LabelSlot3
        '
        Me.GetLabelSlot3().AutoSize = True
        Me.GetLabelSlot3().Location = New System.Drawing.Point(42, 5)
        Me.GetLabelSlot3().Name = AppStrings.GetString(1885006889)
        Me.GetLabelSlot3().Size = New System.Drawing.Size(39, 13)
        Me.GetLabelSlot3().TabIndex = 2
        Me.GetLabelSlot3().Text = "Label81"
        Me.GetLabelSlot3().Visible = False
        '
        'TextBoxSlot4
        '
        Me.GetTextBoxSlot4().Location = New System.Drawing.Point(0, 0)
        Me.GetTextBoxSlot4().Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.GetTextBoxSlot4().Name = AppStrings.GetString(1885006907)
        Me.GetTextBoxSlot4().Size = New System.Drawing.Size(36, 20)
        Me.GetTextBoxSlot4().TabIndex = 0
        Me.GetTextBoxSlot4().Tag = AppStrings.GetString(1885006861)
        '
        'RadioButtonSlot5
        '
        Me.GetRadioButtonSlot5().AutoSize = True
        Me.GetRadioButtonSlot5().Location = New System.Drawing.Point(0, 69)
        Me.GetRadioButtonSlot5().Name = AppStrings.GetString(1885006877)
        Me.GetRadioButtonSlot5().Size = New System.Drawing.Size(56, 17)
        Me.GetRadioButtonSlot5().TabIndex = 4
        Me.GetRadioButtonSlot5().TabStop = True
        Me.GetRadioButtonSlot5().Text = AppStrings.GetString(1884997322)
        Me.GetRadioButtonSlot5().UseVisualStyleBackColor = True
        '
        'RadioButtonSlot6
        '
        Me.GetRadioButtonSlot6().AutoSize = True
        Me.GetRadioButtonSlot6().Location = New System.Drawing.Point(0, 46)
        Me.GetRadioButtonSlot6().Name = AppStrings.GetString(1885007349)
        Me.GetRadioButtonSlot6().Size = New System.Drawing.Size(76, 17)
        Me.GetRadioButtonSlot6().TabIndex = 3
        Me.GetRadioButtonSlot6().TabStop = True
        Me.GetRadioButtonSlot6().Text = AppStrings.GetString(1885007309)
        Me.GetRadioButtonSlot6().UseVisualStyleBackColor = True
        '
        'RadioButtonSlot7
        '
        Me.GetRadioButtonSlot7().AutoSize = True
        Me.GetRadioButtonSlot7().Location = New System.Drawing.Point(0, 24)
        Me.GetRadioButtonSlot7().Name = AppStrings.GetString(1885007325)
        Me.GetRadioButtonSlot7().Size = New System.Drawing.Size(69, 17)
        Me.GetRadioButtonSlot7().TabIndex = 1
        Me.GetRadioButtonSlot7().TabStop = True
        Me.GetRadioButtonSlot7().Text = AppStrings.GetString(1885007285)
        Me.GetRadioButtonSlot7().UseVisualStyleBackColor = True
        '
        'RadioButtonSlot8
        '
        Me.GetRadioButtonSlot8().AutoSize = True
        Me.GetRadioButtonSlot8().Location = New System.Drawing.Point(0, 1)
        Me.GetRadioButtonSlot8().Name = AppStrings.GetString(1885007235)
        Me.GetRadioButtonSlot8().Size = New System.Drawing.Size(48, 17)
        Me.GetRadioButtonSlot8().TabIndex = 0
        Me.GetRadioButtonSlot8().TabStop = True
        Me.GetRadioButtonSlot8().Text = AppStrings.GetString(1885007259)
        Me.GetRadioButtonSlot8().UseVisualStyleBackColor = True
        '
        'TextBoxSlot9
        '
        Me.GetTextBoxSlot9().Location = New System.Drawing.Point(213, 124)
        Me.GetTextBoxSlot9().Name = AppStrings.GetString(1885007206)
        Me.GetTextBoxSlot9().Size = New System.Drawing.Size(68, 20)
        Me.GetTextBoxSlot9().TabIndex = 1
        Me.GetTextBoxSlot9().Tag = AppStrings.GetString(1885007224)
        '
        'LabelSlot10
        '
        Me.GetLabelSlot10().AutoSize = True
        Me.GetLabelSlot10().Location = New System.Drawing.Point(239, 123)
        Me.GetLabelSlot10().Name = AppStrings.GetString(1885007176)
        Me.GetLabelSlot10().Size = New System.Drawing.Size(15, 13)
        Me.GetLabelSlot10().TabIndex = 0
        Me.GetLabelSlot10().Text = "%"
        Me.GetLabelSlot10().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelSlot11
        '
        Me.GetLabelSlot11().Location = New System.Drawing.Point(4, 127)
        Me.GetLabelSlot11().Name = AppStrings.GetString(1885007186)
        Me.GetLabelSlot11().Size = New System.Drawing.Size(199, 13)
        Me.GetLabelSlot11().TabIndex = 0
        Me.GetLabelSlot11().Text = AppStrings.GetString(1885007140)
        Me.GetLabelSlot11().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelSlot12
        '
        Me.GetLabelSlot12().Location = New System.Drawing.Point(3, 30)
        Me.GetLabelSlot12().Name = AppStrings.GetString(1885007163)
        Me.GetLabelSlot12().Size = New System.Drawing.Size(200, 13)
        Me.GetLabelSlot12().TabIndex = 0
        Me.GetLabelSlot12().Text = AppStrings.GetString(1885007119)
        Me.GetLabelSlot12().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelSlot13
        '
        Me.GetPanelSlot13().AutoSize = True
        Me.GetPanelSlot13().Controls.Add(Me.GetPanel02())
        Me.GetPanelSlot13().Controls.Add(Me.GetPanel01())
        Me.GetPanelSlot13().Controls.Add(Me.GetPanelSlot23())
        Me.GetPanelSlot13().Controls.Add(Me.GetLabelSlot15())
        Me.GetPanelSlot13().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanelSlot13().Location = New System.Drawing.Point(0, 0)
        Me.GetPanelSlot13().Name = AppStrings.GetString(1885006575)
        Me.GetPanelSlot13().Padding = New System.Windows.Forms.Padding(5)
        Me.GetPanelSlot13().Size = New System.Drawing.Size(841, 500)
        Me.GetPanelSlot13().TabIndex = 0
        Me.GetPanelSlot13().Visible = False
        '
        'Panel02
        '
        Me.GetPanel02().AutoSize = True
        Me.GetPanel02().Controls.Add(Me.GetCheckBoxSlot21())
        Me.GetPanel02().Controls.Add(Me.GetLabelSlot33())
        Me.GetPanel02().Controls.Add(Me.GetPanelSlot16())
        Me.GetPanel02().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel02().Location = New System.Drawing.Point(5, 376)
        Me.GetPanel02().Name = AppStrings.GetString(1885006534)
        Me.GetPanel02().Size = New System.Drawing.Size(831, 119)
        Me.GetPanel02().TabIndex = 2
        '
        'CheckBoxSlot21
        '
        Me.GetCheckBoxSlot21().AutoSize = True
        Me.GetCheckBoxSlot21().Location = New System.Drawing.Point(208, 3)
        Me.GetCheckBoxSlot21().Name = AppStrings.GetString(1885006558)
        Me.GetCheckBoxSlot21().Size = New System.Drawing.Size(193, 17)
        Me.GetCheckBoxSlot21().TabIndex = 0
        Me.GetCheckBoxSlot21().Tag = AppStrings.GetString(1885006521)
        Me.GetCheckBoxSlot21().Text = AppStrings.GetString(1885006473)
        Me.GetCheckBoxSlot21().UseVisualStyleBackColor = True
        '
        'LabelSlot33
        '
        Me.GetLabelSlot33().Location = New System.Drawing.Point(1, 24)
        Me.GetLabelSlot33().Name = AppStrings.GetString(1885006450)
        Me.GetLabelSlot33().Size = New System.Drawing.Size(197, 13)
        Me.GetLabelSlot33().TabIndex = 0
        Me.GetLabelSlot33().Text = AppStrings.GetString(1885006406)
        Me.GetLabelSlot33().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelSlot16
        '
        Me.GetPanelSlot16().AutoSize = True
        Me.GetPanelSlot16().Controls.Add(Me.GetPanelSlot38())
        Me.GetPanelSlot16().Controls.Add(Me.GetPanelSlot17())
        Me.GetPanelSlot16().Controls.Add(Me.GetButtonSlot14())
        Me.GetPanelSlot16().Controls.Add(Me.GetPanelSlot19())
        Me.GetPanelSlot16().Controls.Add(Me.InterestOptionFour)
        Me.GetPanelSlot16().Controls.Add(Me.InterestOptionThree)
        Me.GetPanelSlot16().Controls.Add(Me.InterestOptionTwo)
        Me.GetPanelSlot16().Controls.Add(Me.InterestOptionOne)
        Me.GetPanelSlot16().Location = New System.Drawing.Point(208, 24)
        Me.GetPanelSlot16().Name = AppStrings.GetString(1885006431)
        Me.GetPanelSlot16().Size = New System.Drawing.Size(461, 92)
        Me.GetPanelSlot16().TabIndex = 1
        Me.GetPanelSlot16().Tag = AppStrings.GetString(1885006390)
        '
        'PanelSlot38
        '
        Me.GetPanelSlot38().Controls.Add(Me.PaymentTextBox19)
        Me.GetPanelSlot38().Controls.Add(Me.GetLabel01())
        Me.GetPanelSlot38().Location = New System.Drawing.Point(128, 63)
        Me.GetPanelSlot38().Name = AppStrings.GetString(1885006342)
        Me.GetPanelSlot38().Size = New System.Drawing.Size(154, 21)
        Me.GetPanelSlot38().TabIndex = 6
        '
        'PaymentTextBox19
        '
        Me.PaymentTextBox19.Location = New System.Drawing.Point(0, 0)
        Me.PaymentTextBox19.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.PaymentTextBox19.Name = AppStrings.GetString(1885006365)
        Me.PaymentTextBox19.Size = New System.Drawing.Size(64, 20)
        Me.PaymentTextBox19.TabIndex = 0
        Me.PaymentTextBox19.Tag = AppStrings.GetString(1885006831)
        '
        'Label01
        '
        Me.GetLabel01().AutoSize = True
        Me.GetLabel01().Location = New System.Drawing.Point(70, 3)
        Me.GetLabel01().Name = AppStrings.GetString(1885006847)
        Me.GetLabel01().Size = New System.Drawing.Size(23, 13)
        Me.GetLabel01().TabIndex = 0
        Me.GetLabel01().Tag = ""
        Me.GetLabel01().Text = AppStrings.GetString(1885006801)
        Me.GetLabel01().TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.GetLabel01().Visible = False
        '
        'PanelSlot17
        '
        Me.GetPanelSlot17().Controls.Add(Me.FieldText9)
        Me.GetPanelSlot17().Controls.Add(Me.GetLabelSlot18())
        Me.GetPanelSlot17().Location = New System.Drawing.Point(128, 42)
        Me.GetPanelSlot17().Name = AppStrings.GetString(1885006812)
        Me.GetPanelSlot17().Size = New System.Drawing.Size(154, 21)
        Me.GetPanelSlot17().TabIndex = 4
        '
        'FieldText9
        '
        Me.FieldText9.Location = New System.Drawing.Point(0, 0)
        Me.FieldText9.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.FieldText9.Name = AppStrings.GetString(1885006771)
        Me.FieldText9.Size = New System.Drawing.Size(64, 20)
        Me.FieldText9.TabIndex = 0
        Me.FieldText9.Tag = AppStrings.GetString(1885006724)
        '
        'LabelSlot18
        '
        Me.GetLabelSlot18().AutoSize = True
        Me.GetLabelSlot18().Location = New System.Drawing.Point(70, 3)
        Me.GetLabelSlot18().Name = AppStrings.GetString(1885006740)
        Me.GetLabelSlot18().Size = New System.Drawing.Size(15, 13)
        Me.GetLabelSlot18().TabIndex = 0
        Me.GetLabelSlot18().Tag = ""
        Me.GetLabelSlot18().Text = "%"
        Me.GetLabelSlot18().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ButtonSlot14
        '
        Me.GetButtonSlot14().AutoSize = True
        Me.GetButtonSlot14().FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.GetButtonSlot14().FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GetButtonSlot14().Location = New System.Drawing.Point(322, 60)
        Me.GetButtonSlot14().Name = AppStrings.GetString(1885006693)
        Me.GetButtonSlot14().Size = New System.Drawing.Size(123, 25)
        Me.GetButtonSlot14().TabIndex = 7
        Me.GetButtonSlot14().Text = AppStrings.GetString(1885006711)
        Me.GetButtonSlot14().UseVisualStyleBackColor = True
        '
        'PanelSlot19
        '
        Me.GetPanelSlot19().AutoSize = True
        Me.GetPanelSlot19().Controls.Add(Me.FieldText8)
        Me.GetPanelSlot19().Controls.Add(Me.GetLabelSlot20())
        Me.GetPanelSlot19().Location = New System.Drawing.Point(128, 22)
        Me.GetPanelSlot19().Name = AppStrings.GetString(1885006674)
        Me.GetPanelSlot19().Size = New System.Drawing.Size(187, 21)
        Me.GetPanelSlot19().TabIndex = 2
        '
        'FieldText8
        '
        Me.FieldText8.Location = New System.Drawing.Point(0, 0)
        Me.FieldText8.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.FieldText8.Name = AppStrings.GetString(1885006633)
        Me.FieldText8.Size = New System.Drawing.Size(64, 20)
        Me.FieldText8.TabIndex = 0
        Me.FieldText8.Tag = AppStrings.GetString(1885006650)
        '
        'LabelSlot20
        '
        Me.GetLabelSlot20().AutoSize = True
        Me.GetLabelSlot20().Location = New System.Drawing.Point(70, 3)
        Me.GetLabelSlot20().Name = AppStrings.GetString(1885006602)
        Me.GetLabelSlot20().Size = New System.Drawing.Size(105, 13)
        Me.GetLabelSlot20().TabIndex = 0
        Me.GetLabelSlot20().Tag = ""
        Me.GetLabelSlot20().Text = AppStrings.GetString(1885006619)
        Me.GetLabelSlot20().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InterestOptionFour
        '
        Me.InterestOptionFour.AutoSize = True
        Me.InterestOptionFour.Location = New System.Drawing.Point(1, 68)
        Me.InterestOptionFour.Name = AppStrings.GetString(1885006071)
        Me.InterestOptionFour.Size = New System.Drawing.Size(55, 17)
        Me.InterestOptionFour.TabIndex = 5
        Me.InterestOptionFour.TabStop = True
        Me.InterestOptionFour.Text = AppStrings.GetString(1885006030)
        Me.InterestOptionFour.UseVisualStyleBackColor = True
        '
        'InterestOptionThree
        '
        Me.InterestOptionThree.AutoSize = True
        Me.InterestOptionThree.Location = New System.Drawing.Point(1, 46)
        Me.InterestOptionThree.Name = "rdbComision_2"
        Me.InterestOptionThree.Size = New System.Drawing.Size(80, 17)
        Me.InterestOptionThree.TabIndex = 3
        Me.InterestOptionThree.TabStop = True
        Me.InterestOptionThree.Text = "Por apertura"
        Me.InterestOptionThree.UseVisualStyleBackColor = True
        '
        'InterestOptionTwo
        '
        Me.InterestOptionTwo.AutoSize = True
        Me.InterestOptionTwo.Location = New System.Drawing.Point(1, 23)
        Me.InterestOptionTwo.Name = "rdbComision_1"
        Me.InterestOptionTwo.Size = New System.Drawing.Size(101, 17)
        Me.InterestOptionTwo.TabIndex = 1
        Me.InterestOptionTwo.TabStop = True
        Me.InterestOptionTwo.Text = "Por apertur/año"
        Me.InterestOptionTwo.UseVisualStyleBackColor = True
        '
        'InterestOptionOne
        '
        Me.InterestOptionOne.AutoSize = True
        Me.InterestOptionOne.Location = New System.Drawing.Point(1, 0)
        Me.InterestOptionOne.Name = AppStrings.GetString(1885005940)
        Me.InterestOptionOne.Size = New System.Drawing.Size(85, 17)
        Me.InterestOptionOne.TabIndex = 0
        Me.InterestOptionOne.TabStop = True
        Me.InterestOptionOne.Text = AppStrings.GetString(1885005899)
        Me.InterestOptionOne.UseVisualStyleBackColor = True
        '
        'Panel01
        '
        Me.GetPanel01().AutoSize = True
        Me.GetPanel01().Controls.Add(Me.GetTextBox012())
        Me.GetPanel01().Controls.Add(Me.GetLabel07())
        Me.GetPanel01().Controls.Add(Me.CreditDaysBox)
        Me.GetPanel01().Controls.Add(Me.PaymentTextBox22)
        Me.GetPanel01().Controls.Add(Me.GetCheckBox01())
        Me.GetPanel01().Controls.Add(Me.GetLabel18())
        Me.GetPanel01().Controls.Add(Me.GetCheckBoxSlot22())
        Me.GetPanel01().Controls.Add(Me.GetLabel05())
        Me.GetPanel01().Controls.Add(Me.GetButton03())
        Me.GetPanel01().Controls.Add(Me.GetLabel12())
        Me.GetPanel01().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel01().Location = New System.Drawing.Point(5, 221)
        Me.GetPanel01().Name = "Panel50"
        Me.GetPanel01().Size = New System.Drawing.Size(831, 155)
        Me.GetPanel01().TabIndex = 1
        '
        'TextBox012
        '
        Me.GetTextBox012().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetTextBox012().Location = New System.Drawing.Point(209, 132)
        Me.GetTextBox012().Name = AppStrings.GetString(1885005882)
        Me.GetTextBox012().Size = New System.Drawing.Size(58, 20)
        Me.GetTextBox012().TabIndex = 5
        Me.GetTextBox012().Tag = AppStrings.GetString(1885005836)
        '
        'Label07
        '
        Me.GetLabel07().Location = New System.Drawing.Point(1, 134)
        Me.GetLabel07().Name = "Label97"
        Me.GetLabel07().Size = New System.Drawing.Size(196, 13)
        Me.GetLabel07().TabIndex = 25
        Me.GetLabel07().Text = "Tiempo mínimo para pago total de membresía"
        Me.GetLabel07().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CreditDaysBox
        '
        Me.CreditDaysBox.Location = New System.Drawing.Point(208, 32)
        Me.CreditDaysBox.Name = "txtCampo_26"
        Me.CreditDaysBox.Size = New System.Drawing.Size(68, 20)
        Me.CreditDaysBox.TabIndex = 1
        Me.CreditDaysBox.Tag = AppStrings.GetString(1885006243)
        '
        'PaymentTextBox22
        '
        Me.PaymentTextBox22.Location = New System.Drawing.Point(208, 6)
        Me.PaymentTextBox22.Name = "txtCampo_22"
        Me.PaymentTextBox22.Size = New System.Drawing.Size(68, 20)
        Me.PaymentTextBox22.TabIndex = 0
        Me.PaymentTextBox22.Tag = AppStrings.GetString(1885006213)
        '
        'CheckBox01
        '
        Me.GetCheckBox01().AutoSize = True
        Me.GetCheckBox01().Location = New System.Drawing.Point(208, 81)
        Me.GetCheckBox01().Name = AppStrings.GetString(1885006229)
        Me.GetCheckBox01().Size = New System.Drawing.Size(255, 17)
        Me.GetCheckBox01().TabIndex = 3
        Me.GetCheckBox01().Tag = "chkPromociones"
        Me.GetCheckBox01().Text = "Sin anualidad / Primer año gratis"
        Me.GetCheckBox01().UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.GetLabel18().Location = New System.Drawing.Point(-5, 35)
        Me.GetLabel18().Name = AppStrings.GetString(1885006138)
        Me.GetLabel18().Size = New System.Drawing.Size(200, 13)
        Me.GetLabel18().TabIndex = 0
        Me.GetLabel18().Text = AppStrings.GetString(1885006092)
        Me.GetLabel18().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CheckBoxSlot22
        '
        Me.GetCheckBoxSlot22().AutoSize = True
        Me.GetCheckBoxSlot22().Location = New System.Drawing.Point(208, 58)
        Me.GetCheckBoxSlot22().Name = AppStrings.GetString(1885005553)
        Me.GetCheckBoxSlot22().Size = New System.Drawing.Size(296, 17)
        Me.GetCheckBoxSlot22().TabIndex = 2
        Me.GetCheckBoxSlot22().Tag = AppStrings.GetString(1885005516)
        Me.GetCheckBoxSlot22().Text = AppStrings.GetString(1885005532)
        Me.GetCheckBoxSlot22().UseVisualStyleBackColor = True
        '
        'Label05
        '
        Me.GetLabel05().Location = New System.Drawing.Point(-4, 9)
        Me.GetLabel05().Name = AppStrings.GetString(1885005465)
        Me.GetLabel05().Size = New System.Drawing.Size(200, 13)
        Me.GetLabel05().TabIndex = 0
        Me.GetLabel05().Text = AppStrings.GetString(1885005419)
        Me.GetLabel05().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button03
        '
        Me.GetButton03().BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
        Me.GetButton03().Location = New System.Drawing.Point(207, 104)
        Me.GetButton03().Name = AppStrings.GetString(1885005382)
        Me.GetButton03().Size = New System.Drawing.Size(318, 22)
        Me.GetButton03().TabIndex = 4
        Me.GetButton03().Text = AppStrings.GetString(1884948380)
        Me.GetButton03().UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.GetLabel12().Location = New System.Drawing.Point(41, 109)
        Me.GetLabel12().Name = AppStrings.GetString(1885005405)
        Me.GetLabel12().Size = New System.Drawing.Size(160, 15)
        Me.GetLabel12().TabIndex = 27
        Me.GetLabel12().Text = AppStrings.GetString(1885005362)
        Me.GetLabel12().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelSlot23
        '
        Me.GetPanelSlot23().AutoSize = True
        Me.GetPanelSlot23().Controls.Add(Me.GetLabel09())
        Me.GetPanelSlot23().Controls.Add(Me.GetPanelSlot24())
        Me.GetPanelSlot23().Controls.Add(Me.GetRadioButtonSlot27())
        Me.GetPanelSlot23().Controls.Add(Me.GetRadioButtonSlot28())
        Me.GetPanelSlot23().Controls.Add(Me.GetRadioButtonSlot29())
        Me.GetPanelSlot23().Controls.Add(Me.GetRadioButtonSlot30())
        Me.GetPanelSlot23().Controls.Add(Me.GetLabelSlot35())
        Me.GetPanelSlot23().Controls.Add(Me.CreditCodeBox)
        Me.GetPanelSlot23().Controls.Add(Me.GetLabelSlot31())
        Me.GetPanelSlot23().Controls.Add(Me.FieldText5)
        Me.GetPanelSlot23().Controls.Add(Me.GetLabelSlot32())
        Me.GetPanelSlot23().Controls.Add(Me.GetLabel03())
        Me.GetPanelSlot23().Controls.Add(Me.FieldText6)
        Me.GetPanelSlot23().Controls.Add(Me.GetLabelSlot34())
        Me.GetPanelSlot23().Controls.Add(Me.GetLabel11())
        Me.GetPanelSlot23().Controls.Add(Me.GetLabel04())
        Me.GetPanelSlot23().Controls.Add(Me.CreditValueBox)
        Me.GetPanelSlot23().Controls.Add(Me.GetLabel022())
        Me.GetPanelSlot23().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanelSlot23().Location = New System.Drawing.Point(5, 25)
        Me.GetPanelSlot23().Name = AppStrings.GetString(1885005322)
        Me.GetPanelSlot23().Size = New System.Drawing.Size(831, 196)
        Me.GetPanelSlot23().TabIndex = 0
        Me.GetPanelSlot23().Tag = AppStrings.GetString(1885005793)
        '
        'Label09
        '
        Me.GetLabel09().AutoSize = True
        Me.GetLabel09().Location = New System.Drawing.Point(306, 98)
        Me.GetLabel09().Name = AppStrings.GetString(1885005809)
        Me.GetLabel09().Size = New System.Drawing.Size(253, 13)
        Me.GetLabel09().TabIndex = 7
        Me.GetLabel09().Text = "Los pagos son el 5% de la cantidad financiada"
        '
        'PanelSlot24
        '
        Me.GetPanelSlot24().Controls.Add(Me.GetTextBoxSlot25())
        Me.GetPanelSlot24().Controls.Add(Me.GetLabelSlot26())
        Me.GetPanelSlot24().Location = New System.Drawing.Point(309, 42)
        Me.GetPanelSlot24().Name = AppStrings.GetString(1885005755)
        Me.GetPanelSlot24().Size = New System.Drawing.Size(107, 24)
        Me.GetPanelSlot24().TabIndex = 4
        '
        'TextBoxSlot25
        '
        Me.GetTextBoxSlot25().Location = New System.Drawing.Point(0, 0)
        Me.GetTextBoxSlot25().Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.GetTextBoxSlot25().Name = AppStrings.GetString(1885005712)
        Me.GetTextBoxSlot25().Size = New System.Drawing.Size(36, 20)
        Me.GetTextBoxSlot25().TabIndex = 0
        Me.GetTextBoxSlot25().Tag = AppStrings.GetString(1885005665)
        '
        'LabelSlot26
        '
        Me.GetLabelSlot26().AutoSize = True
        Me.GetLabelSlot26().Location = New System.Drawing.Point(42, 2)
        Me.GetLabelSlot26().Name = AppStrings.GetString(1885005681)
        Me.GetLabelSlot26().Size = New System.Drawing.Size(43, 13)
        Me.GetLabelSlot26().TabIndex = 0
        Me.GetLabelSlot26().Tag = ""
        Me.GetLabelSlot26().Text = AppStrings.GetString(1885005634)
        Me.GetLabelSlot26().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RadioButtonSlot27
        '
        Me.GetRadioButtonSlot27().AutoSize = True
        Me.GetRadioButtonSlot27().Location = New System.Drawing.Point(208, 72)
        Me.GetRadioButtonSlot27().Name = AppStrings.GetString(1885005648)
        Me.GetRadioButtonSlot27().Size = New System.Drawing.Size(95, 17)
        Me.GetRadioButtonSlot27().TabIndex = 3
        Me.GetRadioButtonSlot27().TabStop = True
        Me.GetRadioButtonSlot27().Text = AppStrings.GetString(1885005607)
        Me.GetRadioButtonSlot27().UseVisualStyleBackColor = True
        '
        'RadioButtonSlot28
        '
        Me.GetRadioButtonSlot28().AutoSize = True
        Me.GetRadioButtonSlot28().Location = New System.Drawing.Point(208, 49)
        Me.GetRadioButtonSlot28().Name = AppStrings.GetString(1885005627)
        Me.GetRadioButtonSlot28().Size = New System.Drawing.Size(73, 17)
        Me.GetRadioButtonSlot28().TabIndex = 2
        Me.GetRadioButtonSlot28().TabStop = True
        Me.GetRadioButtonSlot28().Text = "Titular a 3ro"
        Me.GetRadioButtonSlot28().UseVisualStyleBackColor = True
        '
        'RadioButtonSlot29
        '
        Me.GetRadioButtonSlot29().AutoSize = True
        Me.GetRadioButtonSlot29().Location = New System.Drawing.Point(208, 3)
        Me.GetRadioButtonSlot29().Name = AppStrings.GetString(1885005026)
        Me.GetRadioButtonSlot29().Size = New System.Drawing.Size(82, 17)
        Me.GetRadioButtonSlot29().TabIndex = 0
        Me.GetRadioButtonSlot29().TabStop = True
        Me.GetRadioButtonSlot29().Text = "Desembolso"
        Me.GetRadioButtonSlot29().UseVisualStyleBackColor = True
        '
        'RadioButtonSlot30
        '
        Me.GetRadioButtonSlot30().AutoSize = True
        Me.GetRadioButtonSlot30().Location = New System.Drawing.Point(208, 26)
        Me.GetRadioButtonSlot30().Name = AppStrings.GetString(1885005004)
        Me.GetRadioButtonSlot30().Size = New System.Drawing.Size(66, 17)
        Me.GetRadioButtonSlot30().TabIndex = 1
        Me.GetRadioButtonSlot30().TabStop = True
        Me.GetRadioButtonSlot30().Text = "Hipoteca"
        Me.GetRadioButtonSlot30().UseVisualStyleBackColor = True
        '
        'LabelSlot35
        '
        Me.GetLabelSlot35().Location = New System.Drawing.Point(-2, 3)
        Me.GetLabelSlot35().Name = "Label47"
        Me.GetLabelSlot35().Size = New System.Drawing.Size(198, 13)
        Me.GetLabelSlot35().TabIndex = 0
        Me.GetLabelSlot35().Text = "Permitir cobro de comisión en"
        Me.GetLabelSlot35().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CreditCodeBox
        '
        Me.CreditCodeBox.Location = New System.Drawing.Point(208, 147)
        Me.CreditCodeBox.Name = "txtCampo_21"
        Me.CreditCodeBox.Size = New System.Drawing.Size(201, 20)
        Me.CreditCodeBox.TabIndex = 7
        Me.CreditCodeBox.Tag = AppStrings.GetString(1885004919)
        '
        'LabelSlot31
        '
        Me.GetLabelSlot31().AutoSize = True
        Me.GetLabelSlot31().Location = New System.Drawing.Point(276, 98)
        Me.GetLabelSlot31().Name = "Label70"
        Me.GetLabelSlot31().Size = New System.Drawing.Size(15, 13)
        Me.GetLabelSlot31().TabIndex = 0
        Me.GetLabelSlot31().Text = "%"
        Me.GetLabelSlot31().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldText5
        '
        Me.FieldText5.Location = New System.Drawing.Point(208, 95)
        Me.FieldText5.Name = "txtCampo_5"
        Me.FieldText5.Size = New System.Drawing.Size(68, 20)
        Me.FieldText5.TabIndex = 5
        Me.FieldText5.Tag = AppStrings.GetString(1885004834)
        '
        'LabelSlot32
        '
        Me.GetLabelSlot32().Location = New System.Drawing.Point(0, 98)
        Me.GetLabelSlot32().Name = "Label57"
        Me.GetLabelSlot32().Size = New System.Drawing.Size(198, 13)
        Me.GetLabelSlot32().TabIndex = 0
        Me.GetLabelSlot32().Text = "Tasa de interés normal en pagos"
        Me.GetLabelSlot32().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label03
        '
        Me.GetLabel03().Location = New System.Drawing.Point(-1, 150)
        Me.GetLabel03().Name = "Label55"
        Me.GetLabel03().Size = New System.Drawing.Size(199, 17)
        Me.GetLabel03().TabIndex = 0
        Me.GetLabel03().Text = "Monto mínimo"
        Me.GetLabel03().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldText6
        '
        Me.FieldText6.Location = New System.Drawing.Point(208, 173)
        Me.FieldText6.Name = "txtCampo_6"
        Me.FieldText6.Size = New System.Drawing.Size(45, 20)
        Me.FieldText6.TabIndex = 8
        Me.FieldText6.Tag = AppStrings.GetString(1885005220)
        '
        'LabelSlot34
        '
        Me.GetLabelSlot34().Location = New System.Drawing.Point(0, 176)
        Me.GetLabelSlot34().Name = "Label60"
        Me.GetLabelSlot34().Size = New System.Drawing.Size(198, 13)
        Me.GetLabelSlot34().TabIndex = 0
        Me.GetLabelSlot34().Text = "Multiplicador"
        Me.GetLabelSlot34().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.GetLabel11().AutoSize = True
        Me.GetLabel11().Location = New System.Drawing.Point(306, 124)
        Me.GetLabel11().Name = "Label71"
        Me.GetLabel11().Size = New System.Drawing.Size(253, 13)
        Me.GetLabel11().TabIndex = 7
        Me.GetLabel11().Text = "Los pagos son el 5% de la cantidad financiada"
        '
        'Label04
        '
        Me.GetLabel04().AutoSize = True
        Me.GetLabel04().Location = New System.Drawing.Point(276, 124)
        Me.GetLabel04().Name = "Label79"
        Me.GetLabel04().Size = New System.Drawing.Size(15, 13)
        Me.GetLabel04().TabIndex = 0
        Me.GetLabel04().Text = "%"
        Me.GetLabel04().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CreditValueBox
        '
        Me.CreditValueBox.Location = New System.Drawing.Point(208, 121)
        Me.CreditValueBox.Name = "txtCampo_20"
        Me.CreditValueBox.Size = New System.Drawing.Size(68, 20)
        Me.CreditValueBox.TabIndex = 6
        Me.CreditValueBox.Tag = AppStrings.GetString(1885005124)
        '
        'Label022
        '
        Me.GetLabel022().Location = New System.Drawing.Point(0, 124)
        Me.GetLabel022().Name = "Label81"
        Me.GetLabel022().Size = New System.Drawing.Size(198, 13)
        Me.GetLabel022().TabIndex = 0
        Me.GetLabel022().Text = "Comprobación de recibos"
        Me.GetLabel022().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelSlot15
        '
        Me.GetLabelSlot15().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLabelSlot15().Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabelSlot15().Location = New System.Drawing.Point(5, 5)
        Me.GetLabelSlot15().Name = AppStrings.GetString(1885005104)
        Me.GetLabelSlot15().Size = New System.Drawing.Size(831, 20)
        Me.GetLabelSlot15().TabIndex = 2
        Me.GetLabelSlot15().Text = AppStrings.GetString(1885006978)
        '
        'Panel10
        '
        Me.GetPanel10().AutoSize = True
        Me.GetPanel10().Controls.Add(Me.GetPanel12())
        Me.GetPanel10().Controls.Add(Me.GetLabel112())
        Me.GetPanel10().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel10().Location = New System.Drawing.Point(0, 0)
        Me.GetPanel10().Name = "Panel80"
        Me.GetPanel10().Padding = New System.Windows.Forms.Padding(5)
        Me.GetPanel10().Size = New System.Drawing.Size(841, 96)
        Me.GetPanel10().TabIndex = 0
        '
        'Panel12
        '
        Me.GetPanel12().AutoSize = True
        Me.GetPanel12().Controls.Add(Me.CreditTypeRadio3)
        Me.GetPanel12().Controls.Add(Me.CreditTypeRadio2)
        Me.GetPanel12().Controls.Add(Me.CreditTypeRadio1)
        Me.GetPanel12().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel12().Location = New System.Drawing.Point(5, 25)
        Me.GetPanel12().Name = "Panel81"
        Me.GetPanel12().Size = New System.Drawing.Size(831, 66)
        Me.GetPanel12().TabIndex = 0
        Me.GetPanel12().Tag = "opcTipoCredito"
        '
        'CreditTypeRadio3
        '
        Me.CreditTypeRadio3.AutoSize = True
        Me.CreditTypeRadio3.Location = New System.Drawing.Point(207, 46)
        Me.CreditTypeRadio3.Name = "rdbCredito_3"
        Me.CreditTypeRadio3.Size = New System.Drawing.Size(127, 17)
        Me.CreditTypeRadio3.TabIndex = 2
        Me.CreditTypeRadio3.TabStop = True
        Me.CreditTypeRadio3.Text = "Compra de membresía"
        Me.CreditTypeRadio3.UseVisualStyleBackColor = True
        '
        'CreditTypeRadio2
        '
        Me.CreditTypeRadio2.AutoSize = True
        Me.CreditTypeRadio2.Location = New System.Drawing.Point(208, 23)
        Me.CreditTypeRadio2.Name = "rdbCredito_2"
        Me.CreditTypeRadio2.Size = New System.Drawing.Size(246, 17)
        Me.CreditTypeRadio2.TabIndex = 1
        Me.CreditTypeRadio2.TabStop = True
        Me.CreditTypeRadio2.Text = "Cuota de incorporación / pago total membresía"
        Me.CreditTypeRadio2.UseVisualStyleBackColor = True
        '
        'CreditTypeRadio1
        '
        Me.CreditTypeRadio1.AutoSize = True
        Me.CreditTypeRadio1.Location = New System.Drawing.Point(207, 0)
        Me.CreditTypeRadio1.Name = "rdbCredito_1"
        Me.CreditTypeRadio1.Size = New System.Drawing.Size(213, 17)
        Me.CreditTypeRadio1.TabIndex = 0
        Me.CreditTypeRadio1.TabStop = True
        Me.CreditTypeRadio1.Text = "Mantenimiento / cuota por renovación"
        Me.CreditTypeRadio1.UseVisualStyleBackColor = True
        '
        'Label112
        '
        Me.GetLabel112().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLabel112().Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel112().Location = New System.Drawing.Point(5, 5)
        Me.GetLabel112().Name = AppStrings.GetString(1885004289)
        Me.GetLabel112().Size = New System.Drawing.Size(831, 20)
        Me.GetLabel112().TabIndex = 2
        Me.GetLabel112().Text = "Tipo de solicitud de pago"
        '
        'Panel04
        '
        Me.GetPanel04().AutoSize = True
        Me.GetPanel04().Controls.Add(Me.GetPrimaryLabel())
        Me.GetPanel04().Controls.Add(Me.GetLabel17())
        Me.GetPanel04().Controls.Add(Me.GetLabel02())
        Me.GetPanel04().Controls.Add(Me.GetLabel052())
        Me.GetPanel04().Controls.Add(Me.GetTextBox01())
        Me.GetPanel04().Controls.Add(Me.GetPanel06())
        Me.GetPanel04().Controls.Add(Me.GetSecondaryLabel())
        Me.GetPanel04().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetPanel04().Location = New System.Drawing.Point(0, 0)
        Me.GetPanel04().Name = "Panel5"
        Me.GetPanel04().Padding = New System.Windows.Forms.Padding(5)
        Me.GetPanel04().Size = New System.Drawing.Size(841, 101)
        Me.GetPanel04().TabIndex = 0
        '
        'PrimaryLabel
        '
        Me.GetPrimaryLabel().AutoSize = True
        Me.GetPrimaryLabel().Font = New System.Drawing.Font(AppStrings.GetString(1884976278), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetPrimaryLabel().Location = New System.Drawing.Point(212, 31)
        Me.GetPrimaryLabel().Name = AppStrings.GetString(1885004738)
        Me.GetPrimaryLabel().Size = New System.Drawing.Size(99, 13)
        Me.GetPrimaryLabel().TabIndex = 2
        Me.GetPrimaryLabel().Tag = ""
        Me.GetPrimaryLabel().Text = AppStrings.GetString(1885004758)
        Me.GetPrimaryLabel().TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.GetLabel17().AutoSize = True
        Me.GetLabel17().Font = New System.Drawing.Font(AppStrings.GetString(1884976278), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel17().Location = New System.Drawing.Point(212, 31)
        Me.GetLabel17().Name = AppStrings.GetString(1885004715)
        Me.GetLabel17().Size = New System.Drawing.Size(172, 13)
        Me.GetLabel17().TabIndex = 2
        Me.GetLabel17().Tag = ""
        Me.GetLabel17().Text = AppStrings.GetString(1885001023)
        Me.GetLabel17().TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label052
        '
        Me.GetLabel052().Dock = System.Windows.Forms.DockStyle.Top
        Me.GetLabel052().Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel052().Location = New System.Drawing.Point(5, 5)
        Me.GetLabel052().Name = "Label4"
        Me.GetLabel052().Size = New System.Drawing.Size(831, 20)
        Me.GetLabel052().TabIndex = 2
        Me.GetLabel052().Text = "Campos del contrato"
        '
        'Panel06
        '
        Me.GetPanel06().Controls.Add(Me.GetRadioButton07())
        Me.GetPanel06().Controls.Add(Me.GetRadioButton08())
        Me.GetPanel06().Location = New System.Drawing.Point(212, 51)
        Me.GetPanel06().Name = "Panel1"
        Me.GetPanel06().Size = New System.Drawing.Size(200, 42)
        Me.GetPanel06().TabIndex = 1
        Me.GetPanel06().Tag = "optFrmPago"
        '
        'RadioButton07
        '
        Me.GetRadioButton07().AutoSize = True
        Me.GetRadioButton07().Location = New System.Drawing.Point(0, 21)
        Me.GetRadioButton07().Name = "optFrmPago_1"
        Me.GetRadioButton07().Size = New System.Drawing.Size(58, 17)
        Me.GetRadioButton07().TabIndex = 1
        Me.GetRadioButton07().TabStop = True
        Me.GetRadioButton07().Text = "Diario"
        Me.GetRadioButton07().UseVisualStyleBackColor = True
        '
        'RadioButton08
        '
        Me.GetRadioButton08().AutoSize = True
        Me.GetRadioButton08().Location = New System.Drawing.Point(0, 0)
        Me.GetRadioButton08().Name = "optFrmPago_2"
        Me.GetRadioButton08().Size = New System.Drawing.Size(65, 17)
        Me.GetRadioButton08().TabIndex = 0
        Me.GetRadioButton08().TabStop = True
        Me.GetRadioButton08().Text = "Semanal"
        Me.GetRadioButton08().UseVisualStyleBackColor = True
        '
        'SecondaryLabel
        '
        Me.GetSecondaryLabel().Location = New System.Drawing.Point(3, 31)
        Me.GetSecondaryLabel().Name = "Label23"
        Me.GetSecondaryLabel().Size = New System.Drawing.Size(202, 13)
        Me.GetSecondaryLabel().TabIndex = 2
        Me.GetSecondaryLabel().Tag = ""
        Me.GetSecondaryLabel().Text = AppStrings.GetString(1885004758)
        Me.GetSecondaryLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ocxConfigFormaPago
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GetPanel03())
        Me.Name = AppStrings.GetString(1885004558)
        Me.Size = New System.Drawing.Size(858, 606)
        Me.GetPanel03().ResumeLayout(False)
        Me.GetPanel03().PerformLayout()
        Me.GetPanelSlot36().ResumeLayout(False)
        Me.GetPanelSlot36().PerformLayout()
        Me.GetPanel09().ResumeLayout(False)
        Me.GetPanel09().PerformLayout()
        Me.GetPanel17().ResumeLayout(False)
        Me.GetPanel17().PerformLayout()
        Me.GetPanel18().ResumeLayout(False)
        Me.GetPanel18().PerformLayout()
        Me.GetPanel23().ResumeLayout(False)
        Me.GetPanel23().PerformLayout()
        Me.GetPanel19().ResumeLayout(False)
        Me.GetPanel19().PerformLayout()
        Me.GetPanel28().ResumeLayout(False)
        Me.GetPanel28().PerformLayout()
        Me.GetPanel31().ResumeLayout(False)
        Me.GetPanel31().PerformLayout()
        Me.GetPanel40().ResumeLayout(False)
        Me.GetPanel40().PerformLayout()
        Me.GetPanel36().ResumeLayout(False)
        Me.GetPanel36().PerformLayout()
        Me.GetPanel45().ResumeLayout(False)
        Me.GetPanel45().PerformLayout()
        Me.GetPanel032().ResumeLayout(False)
        Me.GetPanel032().PerformLayout()
        Me.GetPanel46().ResumeLayout(False)
        Me.GetPanel46().PerformLayout()
        Me.GetPanel48().ResumeLayout(False)
        Me.GetPanel48().PerformLayout()
        Me.GetPanelSlot2().ResumeLayout(False)
        Me.GetPanelSlot2().PerformLayout()
        Me.GetPanelSlot13().ResumeLayout(False)
        Me.GetPanelSlot13().PerformLayout()
        Me.GetPanel02().ResumeLayout(False)
        Me.GetPanel02().PerformLayout()
        Me.GetPanelSlot16().ResumeLayout(False)
        Me.GetPanelSlot16().PerformLayout()
        Me.GetPanelSlot38().ResumeLayout(False)
        Me.GetPanelSlot38().PerformLayout()
        Me.GetPanelSlot17().ResumeLayout(False)
        Me.GetPanelSlot17().PerformLayout()
        Me.GetPanelSlot19().ResumeLayout(False)
        Me.GetPanelSlot19().PerformLayout()
        Me.GetPanel01().ResumeLayout(False)
        Me.GetPanel01().PerformLayout()
        Me.GetPanelSlot23().ResumeLayout(False)
        Me.GetPanelSlot23().PerformLayout()
        Me.GetPanelSlot24().ResumeLayout(False)
        Me.GetPanelSlot24().PerformLayout()
        Me.GetPanel10().ResumeLayout(False)
        Me.GetPanel10().PerformLayout()
        Me.GetPanel12().ResumeLayout(False)
        Me.GetPanel12().PerformLayout()
        Me.GetPanel04().ResumeLayout(False)
        Me.GetPanel04().PerformLayout()
        Me.GetPanel06().ResumeLayout(False)
        Me.GetPanel06().PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
