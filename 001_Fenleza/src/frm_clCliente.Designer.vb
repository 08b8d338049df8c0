Partial Class frm_clCliente
    Inherits frmDatos

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._componentContainer = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GeneralTab = New System.Windows.Forms.Panel()
        Me.SearchPanel = New System.Windows.Forms.Panel()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.CaptureControl = New objCaptura.Captura()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.DetailsPage = New System.Windows.Forms.Panel()
        Me.Section31 = New System.Windows.Forms.Panel()
        Me.Option32 = New System.Windows.Forms.CheckBox()
        Me.Option33 = New System.Windows.Forms.CheckBox()
        Me.Option34 = New System.Windows.Forms.CheckBox()
        Me.Caption35 = New System.Windows.Forms.Label()
        Me.PhonePanel = New System.Windows.Forms.Panel()
        Me.Input21 = New System.Windows.Forms.TextBox()
        Me.Input22 = New System.Windows.Forms.TextBox()
        Me.Caption23 = New System.Windows.Forms.Label()
        Me.Caption24 = New System.Windows.Forms.Label()
        Me.EntryPanel = New System.Windows.Forms.Panel()
        Me.EntryTextBox = New System.Windows.Forms.TextBox()
        Me.EntryLabel = New System.Windows.Forms.Label()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.BottomCaption = New System.Windows.Forms.Label()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.RadioOptionOne = New System.Windows.Forms.RadioButton()
        Me.RadioOptionTwo = New System.Windows.Forms.RadioButton()
        Me.Photo36 = New System.Windows.Forms.PictureBox()
        Me.SearchTextBox = New System.Windows.Forms.TextBox()
        Me.PrimaryTextBox = New System.Windows.Forms.TextBox()
        Me.RecordNavigator = New ActionButton()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.FirstLineLabel = New System.Windows.Forms.Label()
        Me.FirstLineTextBox = New System.Windows.Forms.TextBox()
        Me.Photo37 = New System.Windows.Forms.PictureBox()
        Me.SecondLineLabel = New System.Windows.Forms.Label()
        Me.Photo38 = New System.Windows.Forms.PictureBox()
        Me.TypeOptionPanel = New System.Windows.Forms.Panel()
        Me.SecondTypeRadio = New System.Windows.Forms.RadioButton()
        Me.FirstTypeRadio = New System.Windows.Forms.RadioButton()
        Me.SecondLineTextBox = New System.Windows.Forms.TextBox()
        Me.ThirdLineTextBox = New System.Windows.Forms.TextBox()
        Me.ThirdLineLabel = New System.Windows.Forms.Label()
        Me.Surname1Input = New System.Windows.Forms.TextBox()
        Me.Surname2Input = New System.Windows.Forms.TextBox()
        Me.OptionsPage = New System.Windows.Forms.Panel()
        Me.CaptureSource = New objCaptura.Captura()
        Me.PrimaryCapture = New objCaptura.Captura()
        Me.Option06 = New System.Windows.Forms.CheckBox()
        Me.Option05 = New System.Windows.Forms.CheckBox()
        Me.Option07 = New System.Windows.Forms.CheckBox()
        Me.Option08 = New System.Windows.Forms.CheckBox()
        Me.Caption02 = New System.Windows.Forms.Label()
        Me.OptionsCaption = New System.Windows.Forms.Label()
        Me.Section11 = New System.Windows.Forms.Panel()
        Me.CodePanel = New System.Windows.Forms.Panel()
        Me.AddressLabel = New System.Windows.Forms.Label()
        Me.OptionsPanel = New System.Windows.Forms.Panel()
        Me.OptionLabel = New System.Windows.Forms.Label()
        Me.ActiveCheckBox = New System.Windows.Forms.CheckBox()
        Me.SummaryPanel2 = New System.Windows.Forms.Panel()
        Me.CodeLabel = New System.Windows.Forms.Label()
        Me.AutoCheckBox = New System.Windows.Forms.CheckBox()
        Me.Input14 = New System.Windows.Forms.TextBox()
        Me.Caption13 = New System.Windows.Forms.Label()
        Me.Caption15 = New System.Windows.Forms.Label()
        Me.Input12 = New System.Windows.Forms.TextBox()
        Me.Input16 = New System.Windows.Forms.TextBox()
        Me.Caption45 = New System.Windows.Forms.Label()
        Me.SummaryCaption = New System.Windows.Forms.Label()
        Me.Option44 = New System.Windows.Forms.CheckBox()
        Me.Input43 = New System.Windows.Forms.TextBox()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.Source = New ButtonListPanel()
        Me.ProfilePage = New System.Windows.Forms.Panel()
        Me.AddressPanel = New System.Windows.Forms.Panel()
        Me.SecondNoteLabel = New System.Windows.Forms.Label()
        Me.FirstNoteLabel = New System.Windows.Forms.Label()
        Me.FirstAddressCapture = New objCaptura.Captura()
        Me.SecondAddressLabel = New System.Windows.Forms.Label()
        Me.FirstAddressLabel = New System.Windows.Forms.Label()
        Me.SecondAddressCapture = New objCaptura.Captura()
        Me.ContactPanel = New System.Windows.Forms.Panel()
        Me.EmailTextBox = New System.Windows.Forms.TextBox()
        Me.CityTextBox = New System.Windows.Forms.TextBox()
        Me.TaxTextBox = New System.Windows.Forms.TextBox()
        Me.ZipLabel = New System.Windows.Forms.Label()
        Me.TaxLabel = New System.Windows.Forms.Label()
        Me.CityLabel = New System.Windows.Forms.Label()
        Me.ContactLabel = New System.Windows.Forms.Label()
        Me.EnabledCheckBox = New System.Windows.Forms.CheckBox()
        Me.DetailsPanel = New System.Windows.Forms.Panel()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.FirstOptionList = New System.Windows.Forms.ListView()
        Me.FirstOptionColumn = New System.Windows.Forms.ColumnHeader()
        Me.ActiveCheckBox2 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox = New System.Windows.Forms.CheckBox()
        Me.SecondOptionList = New System.Windows.Forms.ListView()
        Me.SecondOptionColumn = New System.Windows.Forms.ColumnHeader()
        Me.SecondOptionLabel = New System.Windows.Forms.Label()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.FirstOptionLabel = New System.Windows.Forms.Label()
        Me.NameTextBox2 = New System.Windows.Forms.TextBox()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.ButtonsPanel = New System.Windows.Forms.Panel()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.StatusLabel2 = New System.Windows.Forms.Label()
        Me.ShortTextBox = New System.Windows.Forms.TextBox()
        Me.Caption09 = New System.Windows.Forms.Label()
        Me.Section08 = New System.Windows.Forms.Panel()
        Me.FourthChoiceRadio = New System.Windows.Forms.RadioButton()
        Me.ThirdChoiceRadio = New System.Windows.Forms.RadioButton()
        Me.FirstChoiceRadio = New System.Windows.Forms.RadioButton()
        Me.SecondChoiceRadio = New System.Windows.Forms.RadioButton()
        Me.ChoiceLabel = New System.Windows.Forms.Label()
        Me.Caption41 = New System.Windows.Forms.Label()
        Me.ReferenceLabel = New System.Windows.Forms.Label()
        Me.ReferenceTextBox = New System.Windows.Forms.TextBox()
        Me.ReferenceCheckBox = New System.Windows.Forms.CheckBox()
        Me.ZipTextBox = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox = New System.Windows.Forms.TextBox()
        Me.SecondaryTextBox = New System.Windows.Forms.TextBox()
        Me.TitleLabel2 = New System.Windows.Forms.Label()
        Me.CountryLabel = New System.Windows.Forms.Label()
        Me.Caption42 = New System.Windows.Forms.Label()
        Me.PhoneLabel = New System.Windows.Forms.Label()
        Me.SecondaryLabel = New System.Windows.Forms.Label()
        Me.Section03 = New System.Windows.Forms.Panel()
        Me.Section04 = New System.Windows.Forms.Panel()
        Me.Section28 = New System.Windows.Forms.Panel()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.RecordsGrid = New System.Windows.Forms.DataGridView()
        Me.GridPanel = New System.Windows.Forms.Panel()
        Me.SaveButton2 = New System.Windows.Forms.Button()
        Me.FilterPanel2 = New System.Windows.Forms.Panel()
        Me.ClientList = New System.Windows.Forms.ListView()
        Me.ClientColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CancelButton2 = New System.Windows.Forms.Button()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.Section20 = New System.Windows.Forms.Panel()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.PreviewPanel = New System.Windows.Forms.Panel()
        Me.FaxEditor = New ButtonListPanel()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.HeaderPanel2 = New System.Windows.Forms.Panel()
        Me.Section10 = New System.Windows.Forms.Panel()
        Me.ToolbarPanel2 = New System.Windows.Forms.Panel()
        Me.Navigator = New ButtonListPanel()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.Section18 = New System.Windows.Forms.Panel()
        Me.Section19 = New System.Windows.Forms.Panel()
        Me.Section29 = New System.Windows.Forms.Panel()
        Me.ActionPanel = New System.Windows.Forms.Panel()
        Me.DetailGrid = New System.Windows.Forms.DataGridView()
        Me.InfoPanel = New System.Windows.Forms.Panel()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.Section25 = New System.Windows.Forms.Panel()
        Me.BannerPanel = New System.Windows.Forms.Panel()
        Me.MobileEditor = New ButtonListPanel()
        Me.SidePanel = New System.Windows.Forms.Panel()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.Section26 = New System.Windows.Forms.Panel()
        Me.SpacerPanel = New System.Windows.Forms.Panel()
        Me.Toolbar27 = New System.Windows.Forms.ToolStrip()
        Me.Section30 = New System.Windows.Forms.Panel()
        Me.HintPanel = New System.Windows.Forms.Panel()
        Me.SecondaryCapture = New objCaptura.Captura()
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.SearchPanel2 = New System.Windows.Forms.Panel()
        Me.FooterPanel2 = New System.Windows.Forms.Panel()
        Me.EmptyPanel = New System.Windows.Forms.Panel()
        Me.PhoneEditor = New ButtonListPanel()
        Me.RefreshTimer39 = New System.Windows.Forms.Timer(Me._componentContainer)
        Me.Hint40 = New System.Windows.Forms.ToolTip(Me._componentContainer)
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.NotesPanel = New System.Windows.Forms.Panel()
        Me.SummaryPanel = New System.Windows.Forms.Panel()
        Me.AddressEditor = New ButtonListPanel()
        Me.LogoPanel = New System.Windows.Forms.Panel()
        Me.ReportPanel = New System.Windows.Forms.Panel()
        Me.MarginPanel = New System.Windows.Forms.Panel()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.CaptureSource2 = New ButtonListPanel()
        Me.ImagePanel = New System.Windows.Forms.Panel()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.CaptureControl2 = New objCaptura.Captura()
        Me.GeneralTab.SuspendLayout()
        Me.SearchPanel.SuspendLayout()
        Me.DetailsPage.SuspendLayout()
        Me.Section31.SuspendLayout()
        Me.PhonePanel.SuspendLayout()
        Me.EntryPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        CType(Me.Photo36, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LeftPanel.SuspendLayout()
        CType(Me.Photo37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Photo38, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TypeOptionPanel.SuspendLayout()
        Me.OptionsPage.SuspendLayout()
        Me.Section11.SuspendLayout()
        Me.CodePanel.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.SummaryPanel2.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        Me.ProfilePage.SuspendLayout()
        Me.AddressPanel.SuspendLayout()
        Me.ContactPanel.SuspendLayout()
        Me.DetailsPanel.SuspendLayout()
        Me.ButtonsPanel.SuspendLayout()
        Me.Section08.SuspendLayout()
        Me.Section03.SuspendLayout()
        Me.Section04.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        CType(Me.RecordsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GridPanel.SuspendLayout()
        Me.FilterPanel2.SuspendLayout()
        Me.Section20.SuspendLayout()
        Me.PreviewPanel.SuspendLayout()
        Me.Section10.SuspendLayout()
        Me.ToolbarPanel2.SuspendLayout()
        Me.Section18.SuspendLayout()
        Me.Section19.SuspendLayout()
        Me.ActionPanel.SuspendLayout()
        CType(Me.DetailGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InfoPanel.SuspendLayout()
        Me.Section25.SuspendLayout()
        Me.BannerPanel.SuspendLayout()
        Me.Section30.SuspendLayout()
        Me.HintPanel.SuspendLayout()
        Me.EmptyPanel.SuspendLayout()
        Me.GroupPanel.SuspendLayout()
        Me.SummaryPanel.SuspendLayout()
        Me.LogoPanel.SuspendLayout()
        Me.MarginPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.ImagePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'GeneralTab
        '
        Me.GeneralTab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GeneralTab.Controls.Add(Me.SearchPanel)
        Me.GeneralTab.Controls.Add(Me.DetailsPage)
        Me.GeneralTab.Controls.Add(Me.OptionsPage)
        Me.GeneralTab.Controls.Add(Me.Section11)
        Me.GeneralTab.Controls.Add(Me.TopPanel)
        Me.GeneralTab.Location = New System.Drawing.Point(40, 56)
        Me.GeneralTab.Name = StringDecoder.GetString(-943684543)
        Me.GeneralTab.Size = New System.Drawing.Size(823, 368)
        Me.GeneralTab.TabIndex = 0
        Me.GeneralTab.Visible = False
        '
        'SearchPanel
        '
        Me.SearchPanel.AutoScroll = True
        Me.SearchPanel.BackColor = System.Drawing.SystemColors.Window
        Me.SearchPanel.Controls.Add(Me.StatusLabel)
        Me.SearchPanel.Controls.Add(Me.CaptureControl)
        Me.SearchPanel.Controls.Add(Me.MessageLabel)
        Me.SearchPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchPanel.Location = New System.Drawing.Point(0, 27)
        Me.SearchPanel.Name = StringDecoder.GetString(-943636088)
        Me.SearchPanel.Size = New System.Drawing.Size(821, 339)
        Me.SearchPanel.TabIndex = 110
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(10, 170)
        Me.StatusLabel.Name = StringDecoder.GetString(-943676347)
        Me.StatusLabel.Size = New System.Drawing.Size(380, 24)
        Me.StatusLabel.TabIndex = 0
        Me.StatusLabel.Text = StringDecoder.GetString(-943636067)
        '
        'CaptureControl
        '
        Me.CaptureControl.BackColor = System.Drawing.SystemColors.Control
        Me.CaptureControl.Bloqueado = False
        Me.CaptureControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CaptureControl.ColorFondo = System.Drawing.Color.Empty
        Me.CaptureControl.ColorTitulo = System.Drawing.Color.Empty
        Me.CaptureControl.ColumnaSeleccionada = 0
        Me.CaptureControl.Dibujar = False
        Me.CaptureControl.LineaSeleccionada = 0
        Me.CaptureControl.Location = New System.Drawing.Point(13, 32)
        Me.CaptureControl.Name = StringDecoder.GetString(-943635990)
        Me.CaptureControl.NombreColumnaSeleccionada = String.Empty
        Me.CaptureControl.Size = New System.Drawing.Size(791, 130)
        Me.CaptureControl.TabIndex = 0
        '
        'MessageLabel
        '
        Me.MessageLabel.Location = New System.Drawing.Point(6, 14)
        Me.MessageLabel.Name = StringDecoder.GetString(-943670461)
        Me.MessageLabel.Size = New System.Drawing.Size(160, 15)
        Me.MessageLabel.TabIndex = 0
        Me.MessageLabel.Text = StringDecoder.GetString(-943635971)
        Me.MessageLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DetailsPage
        '
        Me.DetailsPage.AutoScroll = True
        Me.DetailsPage.BackColor = System.Drawing.SystemColors.Window
        Me.DetailsPage.Controls.Add(Me.Section31)
        Me.DetailsPage.Controls.Add(Me.PhonePanel)
        Me.DetailsPage.Controls.Add(Me.EntryPanel)
        Me.DetailsPage.Controls.Add(Me.BottomPanel)
        Me.DetailsPage.Controls.Add(Me.RecordNavigator)
        Me.DetailsPage.Controls.Add(Me.LeftPanel)
        Me.DetailsPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailsPage.Location = New System.Drawing.Point(0, 27)
        Me.DetailsPage.Name = StringDecoder.GetString(-943667909)
        Me.DetailsPage.Size = New System.Drawing.Size(821, 339)
        Me.DetailsPage.TabIndex = 0
        '
        'Section31
        '
        Me.Section31.Controls.Add(Me.Option32)
        Me.Section31.Controls.Add(Me.Option33)
        Me.Section31.Controls.Add(Me.Option34)
        Me.Section31.Controls.Add(Me.Caption35)
        Me.Section31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Section31.Location = New System.Drawing.Point(0, 566)
        Me.Section31.Name = StringDecoder.GetString(-943636452)
        Me.Section31.Size = New System.Drawing.Size(804, 69)
        Me.Section31.TabIndex = 4
        Me.Section31.Tag = StringDecoder.GetString(-943636443)
        Me.Section31.Visible = False
        '
        'Option32
        '
        Me.Option32.AutoSize = True
        Me.Option32.Location = New System.Drawing.Point(169, 50)
        Me.Option32.Name = StringDecoder.GetString(-943636427)
        Me.Option32.Size = New System.Drawing.Size(79, 17)
        Me.Option32.TabIndex = 2
        Me.Option32.Tag = StringDecoder.GetString(-943636388)
        Me.Option32.Text = StringDecoder.GetString(-943641517)
        Me.Option32.UseVisualStyleBackColor = True
        '
        'Option33
        '
        Me.Option33.AutoSize = True
        Me.Option33.Location = New System.Drawing.Point(169, 27)
        Me.Option33.Name = StringDecoder.GetString(-943636372)
        Me.Option33.Size = New System.Drawing.Size(69, 17)
        Me.Option33.TabIndex = 1
        Me.Option33.Tag = StringDecoder.GetString(-943636361)
        Me.Option33.Text = StringDecoder.GetString(-943636345)
        Me.Option33.UseVisualStyleBackColor = True
        '
        'Option34
        '
        Me.Option34.AutoSize = True
        Me.Option34.Location = New System.Drawing.Point(169, 4)
        Me.Option34.Name = StringDecoder.GetString(-943636329)
        Me.Option34.Size = New System.Drawing.Size(74, 17)
        Me.Option34.TabIndex = 0
        Me.Option34.Tag = StringDecoder.GetString(-943636290)
        Me.Option34.Text = StringDecoder.GetString(-943668161)
        Me.Option34.UseVisualStyleBackColor = True
        '
        'Caption35
        '
        Me.Caption35.Location = New System.Drawing.Point(3, 5)
        Me.Caption35.Name = StringDecoder.GetString(-943670762)
        Me.Caption35.Size = New System.Drawing.Size(160, 15)
        Me.Caption35.TabIndex = 101
        Me.Caption35.Text = StringDecoder.GetString(-943636274)
        Me.Caption35.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PhonePanel
        '
        Me.PhonePanel.AutoSize = True
        Me.PhonePanel.Controls.Add(Me.Input21)
        Me.PhonePanel.Controls.Add(Me.Input22)
        Me.PhonePanel.Controls.Add(Me.Caption23)
        Me.PhonePanel.Controls.Add(Me.Caption24)
        Me.PhonePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PhonePanel.Location = New System.Drawing.Point(0, 514)
        Me.PhonePanel.Name = StringDecoder.GetString(-943636266)
        Me.PhonePanel.Size = New System.Drawing.Size(804, 52)
        Me.PhonePanel.TabIndex = 4
        '
        'Input21
        '
        Me.Input21.Location = New System.Drawing.Point(169, 29)
        Me.Input21.Name = StringDecoder.GetString(-943636227)
        Me.Input21.Size = New System.Drawing.Size(482, 20)
        Me.Input21.TabIndex = 1
        Me.Input21.Tag = StringDecoder.GetString(-943635705)
        '
        'Input22
        '
        Me.Input22.Location = New System.Drawing.Point(169, 3)
        Me.Input22.Name = StringDecoder.GetString(-943635689)
        Me.Input22.Size = New System.Drawing.Size(202, 20)
        Me.Input22.TabIndex = 0
        Me.Input22.Tag = StringDecoder.GetString(-943635655)
        '
        'Caption23
        '
        Me.Caption23.Location = New System.Drawing.Point(3, 32)
        Me.Caption23.Name = StringDecoder.GetString(-943657322)
        Me.Caption23.Size = New System.Drawing.Size(160, 15)
        Me.Caption23.TabIndex = 101
        Me.Caption23.Text = StringDecoder.GetString(-943635639)
        Me.Caption23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Caption24
        '
        Me.Caption24.Location = New System.Drawing.Point(3, 6)
        Me.Caption24.Name = StringDecoder.GetString(-943640608)
        Me.Caption24.Size = New System.Drawing.Size(160, 15)
        Me.Caption24.TabIndex = 101
        Me.Caption24.Text = StringDecoder.GetString(-943650244)
        Me.Caption24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'EntryPanel
        '
        Me.EntryPanel.AutoSize = True
        Me.EntryPanel.Controls.Add(Me.EntryTextBox)
        Me.EntryPanel.Controls.Add(Me.EntryLabel)
        Me.EntryPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.EntryPanel.Location = New System.Drawing.Point(0, 488)
        Me.EntryPanel.Name = StringDecoder.GetString(-943635624)
        Me.EntryPanel.Size = New System.Drawing.Size(804, 26)
        Me.EntryPanel.TabIndex = 3
        '
        'EntryTextBox
        '
        Me.EntryTextBox.Location = New System.Drawing.Point(169, 3)
        Me.EntryTextBox.Name = StringDecoder.GetString(-943647682)
        Me.EntryTextBox.Size = New System.Drawing.Size(202, 20)
        Me.EntryTextBox.TabIndex = 0
        Me.EntryTextBox.Tag = StringDecoder.GetString(-943635606)
        '
        'EntryLabel
        '
        Me.EntryLabel.Location = New System.Drawing.Point(3, 6)
        Me.EntryLabel.Name = StringDecoder.GetString(-943647679)
        Me.EntryLabel.Size = New System.Drawing.Size(160, 15)
        Me.EntryLabel.TabIndex = 100
        Me.EntryLabel.Text = StringDecoder.GetString(-943635590)
        Me.EntryLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'BottomPanel
        '
        Me.BottomPanel.AutoSize = True
        Me.BottomPanel.Controls.Add(Me.InfoLabel)
        Me.BottomPanel.Controls.Add(Me.BottomCaption)
        Me.BottomPanel.Controls.Add(Me.MainPanel)
        Me.BottomPanel.Controls.Add(Me.Photo36)
        Me.BottomPanel.Controls.Add(Me.SearchTextBox)
        Me.BottomPanel.Controls.Add(Me.PrimaryTextBox)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BottomPanel.Location = New System.Drawing.Point(0, 460)
        Me.BottomPanel.Name = StringDecoder.GetString(-943635593)
        Me.BottomPanel.Size = New System.Drawing.Size(804, 28)
        Me.BottomPanel.TabIndex = 2
        '
        'InfoLabel
        '
        Me.InfoLabel.Location = New System.Drawing.Point(534, 8)
        Me.InfoLabel.Name = StringDecoder.GetString(-943635582)
        Me.InfoLabel.Size = New System.Drawing.Size(124, 15)
        Me.InfoLabel.TabIndex = 101
        Me.InfoLabel.Text = StringDecoder.GetString(-943635564)
        Me.InfoLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'BottomCaption
        '
        Me.BottomCaption.Location = New System.Drawing.Point(3, 8)
        Me.BottomCaption.Name = StringDecoder.GetString(-943657187)
        Me.BottomCaption.Size = New System.Drawing.Size(160, 15)
        Me.BottomCaption.TabIndex = 101
        Me.BottomCaption.Text = StringDecoder.GetString(-943692518)
        Me.BottomCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.RadioOptionOne)
        Me.MainPanel.Controls.Add(Me.RadioOptionTwo)
        Me.MainPanel.Location = New System.Drawing.Point(330, 3)
        Me.MainPanel.Name = StringDecoder.GetString(-943635531)
        Me.MainPanel.Size = New System.Drawing.Size(200, 20)
        Me.MainPanel.TabIndex = 1
        Me.MainPanel.Tag = StringDecoder.GetString(-943635496)
        '
        'RadioOptionOne
        '
        Me.RadioOptionOne.AutoSize = True
        Me.RadioOptionOne.Location = New System.Drawing.Point(106, 3)
        Me.RadioOptionOne.Name = StringDecoder.GetString(-943635480)
        Me.RadioOptionOne.Size = New System.Drawing.Size(92, 17)
        Me.RadioOptionOne.TabIndex = 1
        Me.RadioOptionOne.TabStop = True
        Me.RadioOptionOne.Text = StringDecoder.GetString(-943635457)
        Me.RadioOptionOne.UseVisualStyleBackColor = True
        '
        'RadioOptionTwo
        '
        Me.RadioOptionTwo.AutoSize = True
        Me.RadioOptionTwo.Location = New System.Drawing.Point(0, 3)
        Me.RadioOptionTwo.Name = StringDecoder.GetString(-943635965)
        Me.RadioOptionTwo.Size = New System.Drawing.Size(93, 17)
        Me.RadioOptionTwo.TabIndex = 0
        Me.RadioOptionTwo.TabStop = True
        Me.RadioOptionTwo.Text = StringDecoder.GetString(-943635946)
        Me.RadioOptionTwo.UseVisualStyleBackColor = True
        '
        'Photo36
        '
        Me.Photo36.Location = New System.Drawing.Point(304, 5)
        Me.Photo36.Name = StringDecoder.GetString(-943635907)
        Me.Photo36.Size = New System.Drawing.Size(16, 16)
        Me.Photo36.TabIndex = 104
        Me.Photo36.TabStop = False
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Location = New System.Drawing.Point(658, 5)
        Me.SearchTextBox.Name = StringDecoder.GetString(-943635889)
        Me.SearchTextBox.Size = New System.Drawing.Size(129, 20)
        Me.SearchTextBox.TabIndex = 2
        Me.SearchTextBox.Tag = StringDecoder.GetString(-943635887)
        '
        'PrimaryTextBox
        '
        Me.PrimaryTextBox.Location = New System.Drawing.Point(169, 5)
        Me.PrimaryTextBox.Name = StringDecoder.GetString(-943657172)
        Me.PrimaryTextBox.Size = New System.Drawing.Size(129, 20)
        Me.PrimaryTextBox.TabIndex = 0
        Me.PrimaryTextBox.Tag = StringDecoder.GetString(-943635871)
        '
        'RecordNavigator
        '
        Me.RecordNavigator.AutoSize = True
        Me.RecordNavigator.BackColor = System.Drawing.SystemColors.Window
        Me.RecordNavigator.Dock = System.Windows.Forms.DockStyle.Top
        Me.RecordNavigator.Location = New System.Drawing.Point(0, 87)
        Me.RecordNavigator.Name = StringDecoder.GetString(-943635855)
        Me.RecordNavigator.Size = New System.Drawing.Size(804, 373)
        Me.RecordNavigator.TabIndex = 1
        '
        'LeftPanel
        '
        Me.LeftPanel.AutoSize = True
        Me.LeftPanel.Controls.Add(Me.FirstLineLabel)
        Me.LeftPanel.Controls.Add(Me.FirstLineTextBox)
        Me.LeftPanel.Controls.Add(Me.Photo37)
        Me.LeftPanel.Controls.Add(Me.SecondLineLabel)
        Me.LeftPanel.Controls.Add(Me.Photo38)
        Me.LeftPanel.Controls.Add(Me.TypeOptionPanel)
        Me.LeftPanel.Controls.Add(Me.SecondLineTextBox)
        Me.LeftPanel.Controls.Add(Me.ThirdLineTextBox)
        Me.LeftPanel.Controls.Add(Me.ThirdLineLabel)
        Me.LeftPanel.Controls.Add(Me.Surname1Input)
        Me.LeftPanel.Controls.Add(Me.Surname2Input)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftPanel.MinimumSize = New System.Drawing.Size(0, 87)
        Me.LeftPanel.Name = StringDecoder.GetString(-943635838)
        Me.LeftPanel.Size = New System.Drawing.Size(804, 87)
        Me.LeftPanel.TabIndex = 0
        '
        'FirstLineLabel
        '
        Me.FirstLineLabel.Location = New System.Drawing.Point(3, 15)
        Me.FirstLineLabel.Name = StringDecoder.GetString(-943669574)
        Me.FirstLineLabel.Size = New System.Drawing.Size(160, 15)
        Me.FirstLineLabel.TabIndex = 0
        Me.FirstLineLabel.Text = StringDecoder.GetString(-943654545)
        Me.FirstLineLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FirstLineTextBox
        '
        Me.FirstLineTextBox.Location = New System.Drawing.Point(169, 12)
        Me.FirstLineTextBox.MaxLength = 20
        Me.FirstLineTextBox.Name = StringDecoder.GetString(-943669537)
        Me.FirstLineTextBox.Size = New System.Drawing.Size(84, 20)
        Me.FirstLineTextBox.TabIndex = 0
        Me.FirstLineTextBox.Tag = String.Empty
        '
        'Photo37
        '
        Me.Photo37.Location = New System.Drawing.Point(658, 64)
        Me.Photo37.Name = StringDecoder.GetString(-943635820)
        Me.Photo37.Size = New System.Drawing.Size(16, 16)
        Me.Photo37.TabIndex = 104
        Me.Photo37.TabStop = False
        '
        'SecondLineLabel
        '
        Me.SecondLineLabel.Location = New System.Drawing.Point(2, 41)
        Me.SecondLineLabel.Name = StringDecoder.GetString(-943669505)
        Me.SecondLineLabel.Size = New System.Drawing.Size(160, 15)
        Me.SecondLineLabel.TabIndex = 0
        Me.SecondLineLabel.Text = StringDecoder.GetString(-943635802)
        Me.SecondLineLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Photo38
        '
        Me.Photo38.Location = New System.Drawing.Point(658, 38)
        Me.Photo38.Name = StringDecoder.GetString(-943635765)
        Me.Photo38.Size = New System.Drawing.Size(16, 16)
        Me.Photo38.TabIndex = 104
        Me.Photo38.TabStop = False
        '
        'TypeOptionPanel
        '
        Me.TypeOptionPanel.Controls.Add(Me.SecondTypeRadio)
        Me.TypeOptionPanel.Controls.Add(Me.FirstTypeRadio)
        Me.TypeOptionPanel.Location = New System.Drawing.Point(330, 3)
        Me.TypeOptionPanel.Name = StringDecoder.GetString(-943635747)
        Me.TypeOptionPanel.Size = New System.Drawing.Size(200, 20)
        Me.TypeOptionPanel.TabIndex = 1
        Me.TypeOptionPanel.Tag = String.Empty
        Me.TypeOptionPanel.Visible = False
        '
        'SecondTypeRadio
        '
        Me.SecondTypeRadio.AutoSize = True
        Me.SecondTypeRadio.Location = New System.Drawing.Point(75, 3)
        Me.SecondTypeRadio.Name = StringDecoder.GetString(-943635742)
        Me.SecondTypeRadio.Size = New System.Drawing.Size(117, 17)
        Me.SecondTypeRadio.TabIndex = 1
        Me.SecondTypeRadio.TabStop = True
        Me.SecondTypeRadio.Text = StringDecoder.GetString(-943633141)
        Me.SecondTypeRadio.UseVisualStyleBackColor = True
        '
        'FirstTypeRadio
        '
        Me.FirstTypeRadio.AutoSize = True
        Me.FirstTypeRadio.Location = New System.Drawing.Point(0, 3)
        Me.FirstTypeRadio.Name = StringDecoder.GetString(-943633131)
        Me.FirstTypeRadio.Size = New System.Drawing.Size(57, 17)
        Me.FirstTypeRadio.TabIndex = 0
        Me.FirstTypeRadio.TabStop = True
        Me.FirstTypeRadio.Text = StringDecoder.GetString(-943663214)
        Me.FirstTypeRadio.UseVisualStyleBackColor = True
        '
        'SecondLineTextBox
        '
        Me.SecondLineTextBox.Location = New System.Drawing.Point(169, 38)
        Me.SecondLineTextBox.Name = StringDecoder.GetString(-943665597)
        Me.SecondLineTextBox.Size = New System.Drawing.Size(482, 20)
        Me.SecondLineTextBox.TabIndex = 2
        Me.SecondLineTextBox.Tag = StringDecoder.GetString(-943633094)
        '
        'ThirdLineTextBox
        '
        Me.ThirdLineTextBox.Location = New System.Drawing.Point(169, 64)
        Me.ThirdLineTextBox.Name = StringDecoder.GetString(-943654494)
        Me.ThirdLineTextBox.Size = New System.Drawing.Size(482, 20)
        Me.ThirdLineTextBox.TabIndex = 3
        Me.ThirdLineTextBox.Tag = StringDecoder.GetString(-943633078)
        '
        'ThirdLineLabel
        '
        Me.ThirdLineLabel.Location = New System.Drawing.Point(3, 67)
        Me.ThirdLineLabel.Name = StringDecoder.GetString(-943665485)
        Me.ThirdLineLabel.Size = New System.Drawing.Size(160, 15)
        Me.ThirdLineLabel.TabIndex = 0
        Me.ThirdLineLabel.Text = StringDecoder.GetString(-943633062)
        Me.ThirdLineLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Surname1Input
        '
        Me.Surname1Input.Location = New System.Drawing.Point(169, 90)
        Me.Surname1Input.Name = "Surname1Input"
        Me.Surname1Input.Size = New System.Drawing.Size(237, 20)
        Me.Surname1Input.TabIndex = 4
        '
        'Surname2Input
        '
        Me.Surname2Input.Location = New System.Drawing.Point(414, 90)
        Me.Surname2Input.Name = "Surname2Input"
        Me.Surname2Input.Size = New System.Drawing.Size(237, 20)
        Me.Surname2Input.TabIndex = 5
        '
        'OptionsPage
        '
        Me.OptionsPage.AutoScroll = True
        Me.OptionsPage.BackColor = System.Drawing.SystemColors.Window
        Me.OptionsPage.Controls.Add(Me.CaptureSource)
        Me.OptionsPage.Controls.Add(Me.PrimaryCapture)
        Me.OptionsPage.Controls.Add(Me.Option06)
        Me.OptionsPage.Controls.Add(Me.Option05)
        Me.OptionsPage.Controls.Add(Me.Option07)
        Me.OptionsPage.Controls.Add(Me.Option08)
        Me.OptionsPage.Controls.Add(Me.Caption02)
        Me.OptionsPage.Controls.Add(Me.OptionsCaption)
        Me.OptionsPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptionsPage.Location = New System.Drawing.Point(0, 27)
        Me.OptionsPage.Name = StringDecoder.GetString(-943633053)
        Me.OptionsPage.Size = New System.Drawing.Size(821, 339)
        Me.OptionsPage.TabIndex = 1
        '
        'CaptureSource
        '
        Me.CaptureSource.BackColor = System.Drawing.SystemColors.Control
        Me.CaptureSource.Bloqueado = False
        Me.CaptureSource.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CaptureSource.ColorFondo = System.Drawing.Color.Empty
        Me.CaptureSource.ColorTitulo = System.Drawing.Color.Empty
        Me.CaptureSource.ColumnaSeleccionada = 0
        Me.CaptureSource.Dibujar = False
        Me.CaptureSource.LineaSeleccionada = 0
        Me.CaptureSource.Location = New System.Drawing.Point(172, 179)
        Me.CaptureSource.Name = StringDecoder.GetString(-943633036)
        Me.CaptureSource.NombreColumnaSeleccionada = String.Empty
        Me.CaptureSource.Size = New System.Drawing.Size(377, 130)
        Me.CaptureSource.TabIndex = 3
        Me.CaptureSource.Visible = False
        '
        'PrimaryCapture
        '
        Me.PrimaryCapture.BackColor = System.Drawing.SystemColors.Control
        Me.PrimaryCapture.Bloqueado = False
        Me.PrimaryCapture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PrimaryCapture.ColorFondo = System.Drawing.Color.Empty
        Me.PrimaryCapture.ColorTitulo = System.Drawing.Color.Empty
        Me.PrimaryCapture.ColumnaSeleccionada = 0
        Me.PrimaryCapture.Dibujar = False
        Me.PrimaryCapture.LineaSeleccionada = 0
        Me.PrimaryCapture.Location = New System.Drawing.Point(172, 31)
        Me.PrimaryCapture.Name = StringDecoder.GetString(-943658721)
        Me.PrimaryCapture.NombreColumnaSeleccionada = String.Empty
        Me.PrimaryCapture.Size = New System.Drawing.Size(377, 130)
        Me.PrimaryCapture.TabIndex = 1
        '
        'Option06
        '
        Me.Option06.AutoSize = True
        Me.Option06.Location = New System.Drawing.Point(387, 166)
        Me.Option06.Name = StringDecoder.GetString(-943632997)
        Me.Option06.Size = New System.Drawing.Size(181, 17)
        Me.Option06.TabIndex = 2
        Me.Option06.Tag = StringDecoder.GetString(-943632990)
        Me.Option06.Text = StringDecoder.GetString(-943632974)
        Me.Option06.UseVisualStyleBackColor = True
        Me.Option06.Visible = False
        '
        'Option05
        '
        Me.Option05.AutoSize = True
        Me.Option05.Location = New System.Drawing.Point(172, 166)
        Me.Option05.Name = StringDecoder.GetString(-943632916)
        Me.Option05.Size = New System.Drawing.Size(181, 17)
        Me.Option05.TabIndex = 2
        Me.Option05.Tag = StringDecoder.GetString(-943632905)
        Me.Option05.Text = StringDecoder.GetString(-943632974)
        Me.Option05.UseVisualStyleBackColor = True
        Me.Option05.Visible = False
        '
        'Option07
        '
        Me.Option07.AutoSize = True
        Me.Option07.Location = New System.Drawing.Point(387, 8)
        Me.Option07.Name = StringDecoder.GetString(-943633401)
        Me.Option07.Size = New System.Drawing.Size(173, 17)
        Me.Option07.TabIndex = 0
        Me.Option07.Tag = StringDecoder.GetString(-943633362)
        Me.Option07.Text = StringDecoder.GetString(-943657241)
        Me.Option07.UseVisualStyleBackColor = True
        '
        'Option08
        '
        Me.Option08.AutoSize = True
        Me.Option08.Location = New System.Drawing.Point(172, 8)
        Me.Option08.Name = StringDecoder.GetString(-943633346)
        Me.Option08.Size = New System.Drawing.Size(173, 17)
        Me.Option08.TabIndex = 0
        Me.Option08.Tag = StringDecoder.GetString(-943633319)
        Me.Option08.Text = StringDecoder.GetString(-943657241)
        Me.Option08.UseVisualStyleBackColor = True
        '
        'Caption02
        '
        Me.Caption02.Location = New System.Drawing.Point(6, 179)
        Me.Caption02.Name = StringDecoder.GetString(-943670349)
        Me.Caption02.Size = New System.Drawing.Size(160, 15)
        Me.Caption02.TabIndex = 0
        Me.Caption02.Text = StringDecoder.GetString(-943707678)
        Me.Caption02.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Caption02.Visible = False
        '
        'OptionsCaption
        '
        Me.OptionsCaption.Location = New System.Drawing.Point(6, 31)
        Me.OptionsCaption.Name = StringDecoder.GetString(-943670561)
        Me.OptionsCaption.Size = New System.Drawing.Size(160, 15)
        Me.OptionsCaption.TabIndex = 0
        Me.OptionsCaption.Text = StringDecoder.GetString(-943702805)
        Me.OptionsCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Section11
        '
        Me.Section11.AutoScroll = True
        Me.Section11.BackColor = System.Drawing.SystemColors.Window
        Me.Section11.Controls.Add(Me.CodePanel)
        Me.Section11.Controls.Add(Me.OptionsPanel)
        Me.Section11.Controls.Add(Me.SummaryPanel2)
        Me.Section11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Section11.Location = New System.Drawing.Point(0, 27)
        Me.Section11.Name = StringDecoder.GetString(-943665169)
        Me.Section11.Size = New System.Drawing.Size(821, 339)
        Me.Section11.TabIndex = 2
        '
        'CodePanel
        '
        Me.CodePanel.Controls.Add(Me.AddressLabel)
        Me.CodePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CodePanel.Location = New System.Drawing.Point(0, 223)
        Me.CodePanel.Name = StringDecoder.GetString(-943633303)
        Me.CodePanel.Size = New System.Drawing.Size(821, 100)
        Me.CodePanel.TabIndex = 12
        '
        'AddressLabel
        '
        Me.AddressLabel.AutoSize = True
        Me.AddressLabel.Location = New System.Drawing.Point(9, 14)
        Me.AddressLabel.Name = StringDecoder.GetString(-943657406)
        Me.AddressLabel.Size = New System.Drawing.Size(615, 13)
        Me.AddressLabel.TabIndex = 0
        Me.AddressLabel.Text = StringDecoder.GetString(-943633284)
        '
        'OptionsPanel
        '
        Me.OptionsPanel.AutoSize = True
        Me.OptionsPanel.Controls.Add(Me.OptionLabel)
        Me.OptionsPanel.Controls.Add(Me.ActiveCheckBox)
        Me.OptionsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionsPanel.Location = New System.Drawing.Point(0, 179)
        Me.OptionsPanel.Name = StringDecoder.GetString(-943633166)
        Me.OptionsPanel.Size = New System.Drawing.Size(821, 44)
        Me.OptionsPanel.TabIndex = 1
        '
        'OptionLabel
        '
        Me.OptionLabel.AutoSize = True
        Me.OptionLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionLabel.Location = New System.Drawing.Point(0, 0)
        Me.OptionLabel.Name = StringDecoder.GetString(-943632615)
        Me.OptionLabel.Size = New System.Drawing.Size(78, 16)
        Me.OptionLabel.TabIndex = 11
        Me.OptionLabel.Text = StringDecoder.GetString(-943632598)
        '
        'ActiveCheckBox
        '
        Me.ActiveCheckBox.AutoSize = True
        Me.ActiveCheckBox.Location = New System.Drawing.Point(168, 24)
        Me.ActiveCheckBox.Name = StringDecoder.GetString(-943632582)
        Me.ActiveCheckBox.Size = New System.Drawing.Size(258, 17)
        Me.ActiveCheckBox.TabIndex = 0
        Me.ActiveCheckBox.Tag = StringDecoder.GetString(-943632572)
        Me.ActiveCheckBox.Text = StringDecoder.GetString(-943632556)
        Me.ActiveCheckBox.UseVisualStyleBackColor = True
        '
        'SummaryPanel2
        '
        Me.SummaryPanel2.AutoSize = True
        Me.SummaryPanel2.Controls.Add(Me.CodeLabel)
        Me.SummaryPanel2.Controls.Add(Me.AutoCheckBox)
        Me.SummaryPanel2.Controls.Add(Me.Input14)
        Me.SummaryPanel2.Controls.Add(Me.Caption13)
        Me.SummaryPanel2.Controls.Add(Me.Caption15)
        Me.SummaryPanel2.Controls.Add(Me.Input12)
        Me.SummaryPanel2.Controls.Add(Me.Input16)
        Me.SummaryPanel2.Controls.Add(Me.Caption45)
        Me.SummaryPanel2.Controls.Add(Me.SummaryCaption)
        Me.SummaryPanel2.Controls.Add(Me.Option44)
        Me.SummaryPanel2.Controls.Add(Me.Input43)
        Me.SummaryPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.SummaryPanel2.Location = New System.Drawing.Point(0, 0)
        Me.SummaryPanel2.Name = StringDecoder.GetString(-943632484)
        Me.SummaryPanel2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.SummaryPanel2.Size = New System.Drawing.Size(821, 179)
        Me.SummaryPanel2.TabIndex = 0
        '
        'CodeLabel
        '
        Me.CodeLabel.AutoSize = True
        Me.CodeLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CodeLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodeLabel.Location = New System.Drawing.Point(0, 0)
        Me.CodeLabel.Name = StringDecoder.GetString(-943658615)
        Me.CodeLabel.Size = New System.Drawing.Size(211, 16)
        Me.CodeLabel.TabIndex = 10
        Me.CodeLabel.Text = StringDecoder.GetString(-943632477)
        '
        'AutoCheckBox
        '
        Me.AutoCheckBox.AutoSize = True
        Me.AutoCheckBox.Location = New System.Drawing.Point(169, 154)
        Me.AutoCheckBox.Name = StringDecoder.GetString(-943632444)
        Me.AutoCheckBox.Size = New System.Drawing.Size(359, 17)
        Me.AutoCheckBox.TabIndex = 5
        Me.AutoCheckBox.Tag = StringDecoder.GetString(-943632401)
        Me.AutoCheckBox.Text = StringDecoder.GetString(-943632385)
        Me.AutoCheckBox.UseVisualStyleBackColor = True
        '
        'Input14
        '
        Me.Input14.Location = New System.Drawing.Point(168, 130)
        Me.Input14.Name = StringDecoder.GetString(-943647602)
        Me.Input14.Size = New System.Drawing.Size(400, 20)
        Me.Input14.TabIndex = 4
        Me.Input14.Tag = StringDecoder.GetString(-943632822)
        '
        'Caption13
        '
        Me.Caption13.Location = New System.Drawing.Point(2, 81)
        Me.Caption13.Name = StringDecoder.GetString(-943646770)
        Me.Caption13.Size = New System.Drawing.Size(160, 15)
        Me.Caption13.TabIndex = 0
        Me.Caption13.Text = StringDecoder.GetString(-943632806)
        Me.Caption13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Caption15
        '
        Me.Caption15.Location = New System.Drawing.Point(2, 133)
        Me.Caption15.Name = StringDecoder.GetString(-943646931)
        Me.Caption15.Size = New System.Drawing.Size(160, 15)
        Me.Caption15.TabIndex = 0
        Me.Caption15.Text = StringDecoder.GetString(-943632793)
        Me.Caption15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Input12
        '
        Me.Input12.Location = New System.Drawing.Point(168, 78)
        Me.Input12.Name = StringDecoder.GetString(-943646735)
        Me.Input12.Size = New System.Drawing.Size(400, 20)
        Me.Input12.TabIndex = 2
        Me.Input12.Tag = StringDecoder.GetString(-943632768)
        '
        'Input16
        '
        Me.Input16.Location = New System.Drawing.Point(168, 104)
        Me.Input16.Name = StringDecoder.GetString(-943632752)
        Me.Input16.Size = New System.Drawing.Size(400, 20)
        Me.Input16.TabIndex = 3
        Me.Input16.Tag = StringDecoder.GetString(-943632734)
        '
        'Caption45
        '
        Me.Caption45.Location = New System.Drawing.Point(2, 55)
        Me.Caption45.Name = StringDecoder.GetString(-943657340)
        Me.Caption45.Size = New System.Drawing.Size(160, 15)
        Me.Caption45.TabIndex = 0
        Me.Caption45.Text = StringDecoder.GetString(-943632718)
        Me.Caption45.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SummaryCaption
        '
        Me.SummaryCaption.Location = New System.Drawing.Point(2, 107)
        Me.SummaryCaption.Name = StringDecoder.GetString(-943665470)
        Me.SummaryCaption.Size = New System.Drawing.Size(160, 15)
        Me.SummaryCaption.TabIndex = 0
        Me.SummaryCaption.Text = StringDecoder.GetString(-943632687)
        Me.SummaryCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Option44
        '
        Me.Option44.AutoSize = True
        Me.Option44.Location = New System.Drawing.Point(168, 29)
        Me.Option44.Name = StringDecoder.GetString(-943632646)
        Me.Option44.Size = New System.Drawing.Size(393, 17)
        Me.Option44.TabIndex = 0
        Me.Option44.Tag = StringDecoder.GetString(-943634171)
        Me.Option44.Text = StringDecoder.GetString(-943634155)
        Me.Option44.UseVisualStyleBackColor = True
        '
        'Input43
        '
        Me.Input43.Location = New System.Drawing.Point(168, 52)
        Me.Input43.Name = StringDecoder.GetString(-943657426)
        Me.Input43.Size = New System.Drawing.Size(400, 20)
        Me.Input43.TabIndex = 1
        Me.Input43.Tag = StringDecoder.GetString(-943634053)
        '
        'TopPanel
        '
        Me.TopPanel.AutoSize = True
        Me.TopPanel.BackColor = System.Drawing.Color.White
        Me.TopPanel.Controls.Add(Me.Source)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = StringDecoder.GetString(-943634037)
        Me.TopPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.TopPanel.Size = New System.Drawing.Size(821, 27)
        Me.TopPanel.TabIndex = 109
        Me.TopPanel.TabStop = True
        '
        'Source
        '
        Me.Source.AutoSize = True
        Me.Source.BackColor = System.Drawing.Color.White
        Me.Source.Dock = System.Windows.Forms.DockStyle.Top
        Me.Source.Location = New System.Drawing.Point(5, 5)
        Me.Source.Name = StringDecoder.GetString(-943634021)
        Me.Source.Size = New System.Drawing.Size(811, 17)
        Me.Source.TabIndex = 1
        Me.Source.TabStop = False
        '
        'ProfilePage
        '
        Me.ProfilePage.AutoScroll = True
        Me.ProfilePage.BackColor = System.Drawing.SystemColors.Window
        Me.ProfilePage.Controls.Add(Me.AddressPanel)
        Me.ProfilePage.Controls.Add(Me.ContactPanel)
        Me.ProfilePage.Controls.Add(Me.DetailsPanel)
        Me.ProfilePage.Controls.Add(Me.ButtonsPanel)
        Me.ProfilePage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProfilePage.Location = New System.Drawing.Point(0, 27)
        Me.ProfilePage.Name = StringDecoder.GetString(-943634003)
        Me.ProfilePage.Size = New System.Drawing.Size(274, 138)
        Me.ProfilePage.TabIndex = 0
        '
        'AddressPanel
        '
        Me.AddressPanel.AutoSize = True
        Me.AddressPanel.Controls.Add(Me.SecondNoteLabel)
        Me.AddressPanel.Controls.Add(Me.FirstNoteLabel)
        Me.AddressPanel.Controls.Add(Me.FirstAddressCapture)
        Me.AddressPanel.Controls.Add(Me.SecondAddressLabel)
        Me.AddressPanel.Controls.Add(Me.FirstAddressLabel)
        Me.AddressPanel.Controls.Add(Me.SecondAddressCapture)
        Me.AddressPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AddressPanel.Location = New System.Drawing.Point(0, 847)
        Me.AddressPanel.Name = StringDecoder.GetString(-943633986)
        Me.AddressPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.AddressPanel.Size = New System.Drawing.Size(257, 199)
        Me.AddressPanel.TabIndex = 0
        Me.AddressPanel.Visible = False
        '
        'SecondNoteLabel
        '
        Me.SecondNoteLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondNoteLabel.Location = New System.Drawing.Point(397, 176)
        Me.SecondNoteLabel.Name = StringDecoder.GetString(-943655754)
        Me.SecondNoteLabel.Size = New System.Drawing.Size(160, 15)
        Me.SecondNoteLabel.TabIndex = 0
        Me.SecondNoteLabel.Text = StringDecoder.GetString(-943647727)
        Me.SecondNoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FirstNoteLabel
        '
        Me.FirstNoteLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstNoteLabel.Location = New System.Drawing.Point(397, 83)
        Me.FirstNoteLabel.Name = StringDecoder.GetString(-943670701)
        Me.FirstNoteLabel.Size = New System.Drawing.Size(160, 15)
        Me.FirstNoteLabel.TabIndex = 0
        Me.FirstNoteLabel.Text = StringDecoder.GetString(-943647727)
        Me.FirstNoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FirstAddressCapture
        '
        Me.FirstAddressCapture.BackColor = System.Drawing.SystemColors.Control
        Me.FirstAddressCapture.Bloqueado = False
        Me.FirstAddressCapture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FirstAddressCapture.ColorFondo = System.Drawing.Color.Empty
        Me.FirstAddressCapture.ColorTitulo = System.Drawing.Color.Empty
        Me.FirstAddressCapture.ColumnaSeleccionada = 0
        Me.FirstAddressCapture.Dibujar = False
        Me.FirstAddressCapture.LineaSeleccionada = 0
        Me.FirstAddressCapture.Location = New System.Drawing.Point(169, 7)
        Me.FirstAddressCapture.Name = StringDecoder.GetString(-943633979)
        Me.FirstAddressCapture.NombreColumnaSeleccionada = String.Empty
        Me.FirstAddressCapture.Size = New System.Drawing.Size(222, 89)
        Me.FirstAddressCapture.TabIndex = 0
        '
        'SecondAddressLabel
        '
        Me.SecondAddressLabel.Location = New System.Drawing.Point(3, 102)
        Me.SecondAddressLabel.Name = StringDecoder.GetString(-943676248)
        Me.SecondAddressLabel.Size = New System.Drawing.Size(160, 15)
        Me.SecondAddressLabel.TabIndex = 0
        Me.SecondAddressLabel.Text = StringDecoder.GetString(-943633952)
        Me.SecondAddressLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FirstAddressLabel
        '
        Me.FirstAddressLabel.Location = New System.Drawing.Point(3, 7)
        Me.FirstAddressLabel.Name = StringDecoder.GetString(-943676299)
        Me.FirstAddressLabel.Size = New System.Drawing.Size(160, 15)
        Me.FirstAddressLabel.TabIndex = 0
        Me.FirstAddressLabel.Text = StringDecoder.GetString(-943634419)
        Me.FirstAddressLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SecondAddressCapture
        '
        Me.SecondAddressCapture.BackColor = System.Drawing.SystemColors.Control
        Me.SecondAddressCapture.Bloqueado = False
        Me.SecondAddressCapture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SecondAddressCapture.ColorFondo = System.Drawing.Color.Empty
        Me.SecondAddressCapture.ColorTitulo = System.Drawing.Color.Empty
        Me.SecondAddressCapture.ColumnaSeleccionada = 0
        Me.SecondAddressCapture.Dibujar = False
        Me.SecondAddressCapture.LineaSeleccionada = 0
        Me.SecondAddressCapture.Location = New System.Drawing.Point(169, 102)
        Me.SecondAddressCapture.Name = StringDecoder.GetString(-943634388)
        Me.SecondAddressCapture.NombreColumnaSeleccionada = String.Empty
        Me.SecondAddressCapture.Size = New System.Drawing.Size(222, 89)
        Me.SecondAddressCapture.TabIndex = 1
        '
        'ContactPanel
        '
        Me.ContactPanel.AutoSize = True
        Me.ContactPanel.Controls.Add(Me.EmailTextBox)
        Me.ContactPanel.Controls.Add(Me.CityTextBox)
        Me.ContactPanel.Controls.Add(Me.TaxTextBox)
        Me.ContactPanel.Controls.Add(Me.ZipLabel)
        Me.ContactPanel.Controls.Add(Me.TaxLabel)
        Me.ContactPanel.Controls.Add(Me.CityLabel)
        Me.ContactPanel.Controls.Add(Me.ContactLabel)
        Me.ContactPanel.Controls.Add(Me.EnabledCheckBox)
        Me.ContactPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContactPanel.Location = New System.Drawing.Point(0, 710)
        Me.ContactPanel.Name = StringDecoder.GetString(-943634378)
        Me.ContactPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.ContactPanel.Size = New System.Drawing.Size(257, 137)
        Me.ContactPanel.TabIndex = 3
        '
        'EmailTextBox
        '
        Me.EmailTextBox.Location = New System.Drawing.Point(169, 109)
        Me.EmailTextBox.Name = StringDecoder.GetString(-943648721)
        Me.EmailTextBox.Size = New System.Drawing.Size(26, 20)
        Me.EmailTextBox.TabIndex = 118
        Me.EmailTextBox.Tag = StringDecoder.GetString(-943634339)
        '
        'CityTextBox
        '
        Me.CityTextBox.Location = New System.Drawing.Point(169, 83)
        Me.CityTextBox.Name = StringDecoder.GetString(-943634323)
        Me.CityTextBox.Size = New System.Drawing.Size(26, 20)
        Me.CityTextBox.TabIndex = 117
        Me.CityTextBox.Tag = StringDecoder.GetString(-943634305)
        '
        'TaxTextBox
        '
        Me.TaxTextBox.Location = New System.Drawing.Point(169, 57)
        Me.TaxTextBox.Name = StringDecoder.GetString(-943658513)
        Me.TaxTextBox.Size = New System.Drawing.Size(26, 20)
        Me.TaxTextBox.TabIndex = 117
        Me.TaxTextBox.Tag = StringDecoder.GetString(-943634289)
        '
        'ZipLabel
        '
        Me.ZipLabel.Location = New System.Drawing.Point(20, 86)
        Me.ZipLabel.Name = StringDecoder.GetString(-943634273)
        Me.ZipLabel.Size = New System.Drawing.Size(143, 13)
        Me.ZipLabel.TabIndex = 115
        Me.ZipLabel.Text = StringDecoder.GetString(-943634271)
        Me.ZipLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TaxLabel
        '
        Me.TaxLabel.Location = New System.Drawing.Point(20, 60)
        Me.TaxLabel.Name = StringDecoder.GetString(-943658511)
        Me.TaxLabel.Size = New System.Drawing.Size(143, 13)
        Me.TaxLabel.TabIndex = 115
        Me.TaxLabel.Text = StringDecoder.GetString(-943634241)
        Me.TaxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CityLabel
        '
        Me.CityLabel.Location = New System.Drawing.Point(20, 112)
        Me.CityLabel.Name = StringDecoder.GetString(-943648719)
        Me.CityLabel.Size = New System.Drawing.Size(143, 13)
        Me.CityLabel.TabIndex = 116
        Me.CityLabel.Text = StringDecoder.GetString(-943634234)
        Me.CityLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ContactLabel
        '
        Me.ContactLabel.AutoSize = True
        Me.ContactLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContactLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactLabel.Location = New System.Drawing.Point(5, 5)
        Me.ContactLabel.Name = StringDecoder.GetString(-943634199)
        Me.ContactLabel.Size = New System.Drawing.Size(193, 16)
        Me.ContactLabel.TabIndex = 3
        Me.ContactLabel.Text = StringDecoder.GetString(-943634182)
        '
        'EnabledCheckBox
        '
        Me.EnabledCheckBox.AutoSize = True
        Me.EnabledCheckBox.Location = New System.Drawing.Point(170, 33)
        Me.EnabledCheckBox.Name = StringDecoder.GetString(-943633640)
        Me.EnabledCheckBox.Size = New System.Drawing.Size(173, 17)
        Me.EnabledCheckBox.TabIndex = 3
        Me.EnabledCheckBox.Tag = StringDecoder.GetString(-943633630)
        Me.EnabledCheckBox.Text = StringDecoder.GetString(-943633614)
        Me.EnabledCheckBox.UseVisualStyleBackColor = True
        '
        'DetailsPanel
        '
        Me.DetailsPanel.AutoSize = True
        Me.DetailsPanel.Controls.Add(Me.DetailLabel)
        Me.DetailsPanel.Controls.Add(Me.FirstOptionList)
        Me.DetailsPanel.Controls.Add(Me.ActiveCheckBox2)
        Me.DetailsPanel.Controls.Add(Me.OptionCheckBox)
        Me.DetailsPanel.Controls.Add(Me.SecondOptionList)
        Me.DetailsPanel.Controls.Add(Me.SecondOptionLabel)
        Me.DetailsPanel.Controls.Add(Me.ErrorLabel)
        Me.DetailsPanel.Controls.Add(Me.FirstOptionLabel)
        Me.DetailsPanel.Controls.Add(Me.NameTextBox2)
        Me.DetailsPanel.Controls.Add(Me.NameLabel)
        Me.DetailsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailsPanel.Location = New System.Drawing.Point(0, 338)
        Me.DetailsPanel.Name = StringDecoder.GetString(-943633558)
        Me.DetailsPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.DetailsPanel.Size = New System.Drawing.Size(257, 372)
        Me.DetailsPanel.TabIndex = 2
        '
        'DetailLabel
        '
        Me.DetailLabel.AutoSize = True
        Me.DetailLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailLabel.Location = New System.Drawing.Point(5, 5)
        Me.DetailLabel.Name = StringDecoder.GetString(-943647950)
        Me.DetailLabel.Size = New System.Drawing.Size(195, 16)
        Me.DetailLabel.TabIndex = 8
        Me.DetailLabel.Text = StringDecoder.GetString(-943633551)
        '
        'FirstOptionList
        '
        Me.FirstOptionList.CheckBoxes = True
        Me.FirstOptionList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FirstOptionColumn})
        Me.FirstOptionList.FullRowSelect = True
        Me.FirstOptionList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.FirstOptionList.HideSelection = False
        Me.FirstOptionList.Location = New System.Drawing.Point(169, 102)
        Me.FirstOptionList.MultiSelect = False
        Me.FirstOptionList.Name = StringDecoder.GetString(-943633506)
        Me.FirstOptionList.Size = New System.Drawing.Size(203, 128)
        Me.FirstOptionList.TabIndex = 3
        Me.FirstOptionList.UseCompatibleStateImageBehavior = False
        Me.FirstOptionList.View = System.Windows.Forms.View.Details
        '
        'FirstOptionColumn
        '
        Me.FirstOptionColumn.Width = 150
        '
        'ActiveCheckBox2
        '
        Me.ActiveCheckBox2.AutoSize = True
        Me.ActiveCheckBox2.Location = New System.Drawing.Point(169, 30)
        Me.ActiveCheckBox2.Name = StringDecoder.GetString(-943633500)
        Me.ActiveCheckBox2.Size = New System.Drawing.Size(400, 17)
        Me.ActiveCheckBox2.TabIndex = 0
        Me.ActiveCheckBox2.Tag = StringDecoder.GetString(-943633457)
        Me.ActiveCheckBox2.Text = StringDecoder.GetString(-943633441)
        Me.ActiveCheckBox2.UseVisualStyleBackColor = True
        '
        'OptionCheckBox
        '
        Me.OptionCheckBox.AutoSize = True
        Me.OptionCheckBox.Location = New System.Drawing.Point(169, 79)
        Me.OptionCheckBox.Name = StringDecoder.GetString(-943633874)
        Me.OptionCheckBox.Size = New System.Drawing.Size(286, 17)
        Me.OptionCheckBox.TabIndex = 2
        Me.OptionCheckBox.Tag = StringDecoder.GetString(-943633847)
        Me.OptionCheckBox.Text = StringDecoder.GetString(-943633831)
        Me.OptionCheckBox.UseVisualStyleBackColor = True
        '
        'SecondOptionList
        '
        Me.SecondOptionList.CheckBoxes = True
        Me.SecondOptionList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.SecondOptionColumn})
        Me.SecondOptionList.FullRowSelect = True
        Me.SecondOptionList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.SecondOptionList.HideSelection = False
        Me.SecondOptionList.Location = New System.Drawing.Point(169, 236)
        Me.SecondOptionList.MultiSelect = False
        Me.SecondOptionList.Name = StringDecoder.GetString(-943633787)
        Me.SecondOptionList.Size = New System.Drawing.Size(203, 128)
        Me.SecondOptionList.TabIndex = 4
        Me.SecondOptionList.UseCompatibleStateImageBehavior = False
        Me.SecondOptionList.View = System.Windows.Forms.View.Details
        '
        'SecondOptionColumn
        '
        Me.SecondOptionColumn.Width = 150
        '
        'SecondOptionLabel
        '
        Me.SecondOptionLabel.Location = New System.Drawing.Point(3, 235)
        Me.SecondOptionLabel.Name = StringDecoder.GetString(-943676204)
        Me.SecondOptionLabel.Size = New System.Drawing.Size(160, 28)
        Me.SecondOptionLabel.TabIndex = 5
        Me.SecondOptionLabel.Text = StringDecoder.GetString(-943633769)
        Me.SecondOptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ErrorLabel
        '
        Me.ErrorLabel.Location = New System.Drawing.Point(3, 56)
        Me.ErrorLabel.Name = StringDecoder.GetString(-943648353)
        Me.ErrorLabel.Size = New System.Drawing.Size(160, 15)
        Me.ErrorLabel.TabIndex = 0
        Me.ErrorLabel.Text = StringDecoder.GetString(-943633739)
        Me.ErrorLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FirstOptionLabel
        '
        Me.FirstOptionLabel.Location = New System.Drawing.Point(3, 102)
        Me.FirstOptionLabel.Name = StringDecoder.GetString(-943675610)
        Me.FirstOptionLabel.Size = New System.Drawing.Size(160, 19)
        Me.FirstOptionLabel.TabIndex = 7
        Me.FirstOptionLabel.Text = StringDecoder.GetString(-943633700)
        Me.FirstOptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameTextBox2
        '
        Me.NameTextBox2.Location = New System.Drawing.Point(169, 53)
        Me.NameTextBox2.Name = StringDecoder.GetString(-943647216)
        Me.NameTextBox2.Size = New System.Drawing.Size(84, 20)
        Me.NameTextBox2.TabIndex = 1
        Me.NameTextBox2.Tag = StringDecoder.GetString(-943633666)
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(261, 56)
        Me.NameLabel.Name = StringDecoder.GetString(-943670398)
        Me.NameLabel.Size = New System.Drawing.Size(211, 13)
        Me.NameLabel.TabIndex = 0
        Me.NameLabel.Text = StringDecoder.GetString(-943622898)
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ButtonsPanel
        '
        Me.ButtonsPanel.AutoSize = True
        Me.ButtonsPanel.Controls.Add(Me.NameTextBox)
        Me.ButtonsPanel.Controls.Add(Me.StatusLabel2)
        Me.ButtonsPanel.Controls.Add(Me.ShortTextBox)
        Me.ButtonsPanel.Controls.Add(Me.Caption09)
        Me.ButtonsPanel.Controls.Add(Me.Section08)
        Me.ButtonsPanel.Controls.Add(Me.ChoiceLabel)
        Me.ButtonsPanel.Controls.Add(Me.Caption41)
        Me.ButtonsPanel.Controls.Add(Me.ReferenceLabel)
        Me.ButtonsPanel.Controls.Add(Me.ReferenceTextBox)
        Me.ButtonsPanel.Controls.Add(Me.ReferenceCheckBox)
        Me.ButtonsPanel.Controls.Add(Me.ZipTextBox)
        Me.ButtonsPanel.Controls.Add(Me.PhoneTextBox)
        Me.ButtonsPanel.Controls.Add(Me.SecondaryTextBox)
        Me.ButtonsPanel.Controls.Add(Me.TitleLabel2)
        Me.ButtonsPanel.Controls.Add(Me.CountryLabel)
        Me.ButtonsPanel.Controls.Add(Me.Caption42)
        Me.ButtonsPanel.Controls.Add(Me.PhoneLabel)
        Me.ButtonsPanel.Controls.Add(Me.SecondaryLabel)
        Me.ButtonsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonsPanel.Location = New System.Drawing.Point(0, 0)
        Me.ButtonsPanel.Name = StringDecoder.GetString(-943622864)
        Me.ButtonsPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.ButtonsPanel.Size = New System.Drawing.Size(257, 338)
        Me.ButtonsPanel.TabIndex = 1
        '
        'NameTextBox
        '
        Me.NameTextBox.AcceptsReturn = True
        Me.NameTextBox.Location = New System.Drawing.Point(169, 257)
        Me.NameTextBox.MaxLength = 1000
        Me.NameTextBox.Multiline = True
        Me.NameTextBox.Name = StringDecoder.GetString(-943622841)
        Me.NameTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NameTextBox.Size = New System.Drawing.Size(514, 73)
        Me.NameTextBox.TabIndex = 6
        Me.NameTextBox.Tag = String.Empty
        '
        'StatusLabel2
        '
        Me.StatusLabel2.AutoSize = True
        Me.StatusLabel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusLabel2.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel2.Location = New System.Drawing.Point(5, 5)
        Me.StatusLabel2.Name = StringDecoder.GetString(-943658552)
        Me.StatusLabel2.Size = New System.Drawing.Size(133, 16)
        Me.StatusLabel2.TabIndex = 3
        Me.StatusLabel2.Text = StringDecoder.GetString(-943622812)
        '
        'ShortTextBox
        '
        Me.ShortTextBox.Location = New System.Drawing.Point(169, 27)
        Me.ShortTextBox.Name = StringDecoder.GetString(-943647730)
        Me.ShortTextBox.Size = New System.Drawing.Size(36, 20)
        Me.ShortTextBox.TabIndex = 0
        Me.ShortTextBox.Tag = StringDecoder.GetString(-943622769)
        '
        'Caption09
        '
        Me.Caption09.Location = New System.Drawing.Point(3, 55)
        Me.Caption09.Name = StringDecoder.GetString(-943670279)
        Me.Caption09.Size = New System.Drawing.Size(160, 15)
        Me.Caption09.TabIndex = 0
        Me.Caption09.Text = StringDecoder.GetString(-943622753)
        Me.Caption09.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Section08
        '
        Me.Section08.Controls.Add(Me.FourthChoiceRadio)
        Me.Section08.Controls.Add(Me.ThirdChoiceRadio)
        Me.Section08.Controls.Add(Me.FirstChoiceRadio)
        Me.Section08.Controls.Add(Me.SecondChoiceRadio)
        Me.Section08.Location = New System.Drawing.Point(169, 53)
        Me.Section08.Name = StringDecoder.GetString(-943622739)
        Me.Section08.Size = New System.Drawing.Size(200, 95)
        Me.Section08.TabIndex = 1
        Me.Section08.Tag = StringDecoder.GetString(-943622722)
        '
        'FourthChoiceRadio
        '
        Me.FourthChoiceRadio.AutoSize = True
        Me.FourthChoiceRadio.Location = New System.Drawing.Point(0, 69)
        Me.FourthChoiceRadio.Name = StringDecoder.GetString(-943622706)
        Me.FourthChoiceRadio.Size = New System.Drawing.Size(96, 17)
        Me.FourthChoiceRadio.TabIndex = 3
        Me.FourthChoiceRadio.TabStop = True
        Me.FourthChoiceRadio.Text = StringDecoder.GetString(-943622701)
        Me.FourthChoiceRadio.UseVisualStyleBackColor = True
        '
        'ThirdChoiceRadio
        '
        Me.ThirdChoiceRadio.AutoSize = True
        Me.ThirdChoiceRadio.Location = New System.Drawing.Point(0, 46)
        Me.ThirdChoiceRadio.Name = StringDecoder.GetString(-943622664)
        Me.ThirdChoiceRadio.Size = New System.Drawing.Size(102, 17)
        Me.ThirdChoiceRadio.TabIndex = 2
        Me.ThirdChoiceRadio.TabStop = True
        Me.ThirdChoiceRadio.Text = StringDecoder.GetString(-943623155)
        Me.ThirdChoiceRadio.UseVisualStyleBackColor = True
        '
        'FirstChoiceRadio
        '
        Me.FirstChoiceRadio.AutoSize = True
        Me.FirstChoiceRadio.Location = New System.Drawing.Point(0, 0)
        Me.FirstChoiceRadio.Name = StringDecoder.GetString(-943623148)
        Me.FirstChoiceRadio.Size = New System.Drawing.Size(114, 17)
        Me.FirstChoiceRadio.TabIndex = 0
        Me.FirstChoiceRadio.TabStop = True
        Me.FirstChoiceRadio.Text = StringDecoder.GetString(-943623111)
        Me.FirstChoiceRadio.UseVisualStyleBackColor = True
        '
        'SecondChoiceRadio
        '
        Me.SecondChoiceRadio.AutoSize = True
        Me.SecondChoiceRadio.Location = New System.Drawing.Point(0, 23)
        Me.SecondChoiceRadio.Name = StringDecoder.GetString(-943623104)
        Me.SecondChoiceRadio.Size = New System.Drawing.Size(88, 17)
        Me.SecondChoiceRadio.TabIndex = 1
        Me.SecondChoiceRadio.TabStop = True
        Me.SecondChoiceRadio.Text = StringDecoder.GetString(-943623083)
        Me.SecondChoiceRadio.UseVisualStyleBackColor = True
        '
        'ChoiceLabel
        '
        Me.ChoiceLabel.Location = New System.Drawing.Point(3, 30)
        Me.ChoiceLabel.Name = StringDecoder.GetString(-943657760)
        Me.ChoiceLabel.Size = New System.Drawing.Size(160, 15)
        Me.ChoiceLabel.TabIndex = 0
        Me.ChoiceLabel.Text = StringDecoder.GetString(-943623066)
        Me.ChoiceLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Caption41
        '
        Me.Caption41.AutoSize = True
        Me.Caption41.Location = New System.Drawing.Point(217, 30)
        Me.Caption41.Name = StringDecoder.GetString(-943670638)
        Me.Caption41.Size = New System.Drawing.Size(318, 13)
        Me.Caption41.TabIndex = 0
        Me.Caption41.Text = StringDecoder.GetString(-943623028)
        Me.Caption41.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ReferenceLabel
        '
        Me.ReferenceLabel.Location = New System.Drawing.Point(3, 155)
        Me.ReferenceLabel.Name = StringDecoder.GetString(-943646910)
        Me.ReferenceLabel.Size = New System.Drawing.Size(160, 15)
        Me.ReferenceLabel.TabIndex = 0
        Me.ReferenceLabel.Text = StringDecoder.GetString(-943622952)
        Me.ReferenceLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ReferenceTextBox
        '
        Me.ReferenceTextBox.Location = New System.Drawing.Point(169, 152)
        Me.ReferenceTextBox.Name = StringDecoder.GetString(-943639074)
        Me.ReferenceTextBox.Size = New System.Drawing.Size(166, 20)
        Me.ReferenceTextBox.TabIndex = 2
        Me.ReferenceTextBox.Tag = StringDecoder.GetString(-943622944)
        '
        'ReferenceCheckBox
        '
        Me.ReferenceCheckBox.AutoSize = True
        Me.ReferenceCheckBox.Location = New System.Drawing.Point(344, 154)
        Me.ReferenceCheckBox.Name = StringDecoder.GetString(-943622928)
        Me.ReferenceCheckBox.Size = New System.Drawing.Size(163, 17)
        Me.ReferenceCheckBox.TabIndex = 3
        Me.ReferenceCheckBox.Tag = StringDecoder.GetString(-943622373)
        Me.ReferenceCheckBox.Text = StringDecoder.GetString(-943622357)
        Me.ReferenceCheckBox.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ReferenceCheckBox.UseVisualStyleBackColor = True
        '
        'ZipTextBox
        '
        Me.ZipTextBox.Location = New System.Drawing.Point(169, 230)
        Me.ZipTextBox.MaxLength = 2000
        Me.ZipTextBox.Name = StringDecoder.GetString(-943622321)
        Me.ZipTextBox.Size = New System.Drawing.Size(514, 20)
        Me.ZipTextBox.TabIndex = 5
        Me.ZipTextBox.Tag = String.Empty
        '
        'PhoneTextBox
        '
        Me.PhoneTextBox.Location = New System.Drawing.Point(169, 204)
        Me.PhoneTextBox.Name = StringDecoder.GetString(-943658665)
        Me.PhoneTextBox.Size = New System.Drawing.Size(84, 20)
        Me.PhoneTextBox.TabIndex = 4
        Me.PhoneTextBox.Tag = StringDecoder.GetString(-943622296)
        '
        'SecondaryTextBox
        '
        Me.SecondaryTextBox.Location = New System.Drawing.Point(169, 178)
        Me.SecondaryTextBox.Name = StringDecoder.GetString(-943622280)
        Me.SecondaryTextBox.Size = New System.Drawing.Size(166, 20)
        Me.SecondaryTextBox.TabIndex = 3
        Me.SecondaryTextBox.Tag = StringDecoder.GetString(-943622261)
        '
        'TitleLabel2
        '
        Me.TitleLabel2.Location = New System.Drawing.Point(3, 260)
        Me.TitleLabel2.Name = StringDecoder.GetString(-943647254)
        Me.TitleLabel2.Size = New System.Drawing.Size(160, 15)
        Me.TitleLabel2.TabIndex = 114
        Me.TitleLabel2.Text = StringDecoder.GetString(-943693282)
        Me.TitleLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CountryLabel
        '
        Me.CountryLabel.Location = New System.Drawing.Point(3, 233)
        Me.CountryLabel.Name = StringDecoder.GetString(-943657034)
        Me.CountryLabel.Size = New System.Drawing.Size(160, 15)
        Me.CountryLabel.TabIndex = 0
        Me.CountryLabel.Text = StringDecoder.GetString(-943692385)
        Me.CountryLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Caption42
        '
        Me.Caption42.AutoSize = True
        Me.Caption42.Location = New System.Drawing.Point(341, 181)
        Me.Caption42.Name = StringDecoder.GetString(-943675568)
        Me.Caption42.Size = New System.Drawing.Size(147, 13)
        Me.Caption42.TabIndex = 0
        Me.Caption42.Text = StringDecoder.GetString(-943622245)
        Me.Caption42.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Caption42.Visible = False
        '
        'PhoneLabel
        '
        Me.PhoneLabel.Location = New System.Drawing.Point(3, 207)
        Me.PhoneLabel.Name = StringDecoder.GetString(-943622224)
        Me.PhoneLabel.Size = New System.Drawing.Size(160, 15)
        Me.PhoneLabel.TabIndex = 0
        Me.PhoneLabel.Text = StringDecoder.GetString(-943622206)
        Me.PhoneLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SecondaryLabel
        '
        Me.SecondaryLabel.Location = New System.Drawing.Point(3, 181)
        Me.SecondaryLabel.Name = StringDecoder.GetString(-943646785)
        Me.SecondaryLabel.Size = New System.Drawing.Size(160, 15)
        Me.SecondaryLabel.TabIndex = 0
        Me.SecondaryLabel.Text = StringDecoder.GetString(-943622174)
        Me.SecondaryLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Section03
        '
        Me.Section03.Controls.Add(Me.Section04)
        Me.Section03.Controls.Add(Me.ButtonPanel)
        Me.Section03.Controls.Add(Me.GridPanel)
        Me.Section03.Location = New System.Drawing.Point(788, 56)
        Me.Section03.Name = StringDecoder.GetString(-943684837)
        Me.Section03.Padding = New System.Windows.Forms.Padding(10)
        Me.Section03.Size = New System.Drawing.Size(85, 59)
        Me.Section03.TabIndex = 3
        Me.Section03.Visible = False
        '
        'Section04
        '
        Me.Section04.Controls.Add(Me.Section28)
        Me.Section04.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Section04.Location = New System.Drawing.Point(230, 39)
        Me.Section04.Name = StringDecoder.GetString(-943622650)
        Me.Section04.Padding = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Section04.Size = New System.Drawing.Size(0, 10)
        Me.Section04.TabIndex = 0
        '
        'Section28
        '
        Me.Section28.BackColor = System.Drawing.Color.White
        Me.Section28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Section28.Location = New System.Drawing.Point(0, 3)
        Me.Section28.Name = StringDecoder.GetString(-943622613)
        Me.Section28.Size = New System.Drawing.Size(0, 4)
        Me.Section28.TabIndex = 25
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.RecordsGrid)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.ButtonPanel.Location = New System.Drawing.Point(10, 39)
        Me.ButtonPanel.Name = StringDecoder.GetString(-943622601)
        Me.ButtonPanel.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.ButtonPanel.Size = New System.Drawing.Size(220, 10)
        Me.ButtonPanel.TabIndex = 0
        '
        'RecordsGrid
        '
        Me.RecordsGrid.AllowUserToAddRows = False
        Me.RecordsGrid.AllowUserToDeleteRows = False
        Me.RecordsGrid.AllowUserToResizeRows = False
        Me.RecordsGrid.BackgroundColor = System.Drawing.Color.White
        Me.RecordsGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RecordsGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.RecordsGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RecordsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.RecordsGrid.ColumnHeadersHeight = 33
        Me.RecordsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.RecordsGrid.ColumnHeadersVisible = False
        Me.RecordsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecordsGrid.EnableHeadersVisualStyles = False
        Me.RecordsGrid.Location = New System.Drawing.Point(0, 0)
        Me.RecordsGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.RecordsGrid.MultiSelect = False
        Me.RecordsGrid.Name = StringDecoder.GetString(-943622561)
        Me.RecordsGrid.RowHeadersVisible = False
        Me.RecordsGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        Me.RecordsGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.RecordsGrid.RowTemplate.Height = 20
        Me.RecordsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.RecordsGrid.ShowCellToolTips = False
        Me.RecordsGrid.ShowEditingIcon = False
        Me.RecordsGrid.Size = New System.Drawing.Size(210, 10)
        Me.RecordsGrid.StandardTab = True
        Me.RecordsGrid.TabIndex = 108
        '
        'GridPanel
        '
        Me.GridPanel.AutoSize = True
        Me.GridPanel.Controls.Add(Me.SaveButton2)
        Me.GridPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.GridPanel.Location = New System.Drawing.Point(10, 10)
        Me.GridPanel.MinimumSize = New System.Drawing.Size(0, 29)
        Me.GridPanel.Name = StringDecoder.GetString(-943622560)
        Me.GridPanel.Padding = New System.Windows.Forms.Padding(0, 0, 5, 5)
        Me.GridPanel.Size = New System.Drawing.Size(65, 29)
        Me.GridPanel.TabIndex = 109
        '
        'SaveButton2
        '
        Me.SaveButton2.Dock = System.Windows.Forms.DockStyle.Left
        Me.SaveButton2.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.SaveButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SaveButton2.Location = New System.Drawing.Point(0, 0)
        Me.SaveButton2.Name = StringDecoder.GetString(-943622539)
        Me.SaveButton2.Size = New System.Drawing.Size(161, 24)
        Me.SaveButton2.TabIndex = 10
        Me.SaveButton2.TabStop = False
        Me.SaveButton2.Text = StringDecoder.GetString(-943684619)
        Me.SaveButton2.UseVisualStyleBackColor = True
        '
        'FilterPanel2
        '
        Me.FilterPanel2.AutoScroll = True
        Me.FilterPanel2.BackColor = System.Drawing.SystemColors.Window
        Me.FilterPanel2.Controls.Add(Me.ClientList)
        Me.FilterPanel2.Controls.Add(Me.SaveButton)
        Me.FilterPanel2.Controls.Add(Me.CancelButton2)
        Me.FilterPanel2.Controls.Add(Me.TitleLabel)
        Me.FilterPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterPanel2.Location = New System.Drawing.Point(0, 27)
        Me.FilterPanel2.Name = StringDecoder.GetString(-943622522)
        Me.FilterPanel2.Size = New System.Drawing.Size(274, 138)
        Me.FilterPanel2.TabIndex = 3
        '
        'ClientList
        '
        Me.ClientList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ClientColumnHeader})
        Me.ClientList.FullRowSelect = True
        Me.ClientList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ClientList.HideSelection = False
        Me.ClientList.Location = New System.Drawing.Point(169, 14)
        Me.ClientList.MultiSelect = False
        Me.ClientList.Name = StringDecoder.GetString(-943622485)
        Me.ClientList.Size = New System.Drawing.Size(339, 96)
        Me.ClientList.TabIndex = 0
        Me.ClientList.UseCompatibleStateImageBehavior = False
        Me.ClientList.View = System.Windows.Forms.View.Details
        '
        'ClientColumnHeader
        '
        Me.ClientColumnHeader.Width = 300
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.SystemColors.Control
        Me.SaveButton.Location = New System.Drawing.Point(514, 36)
        Me.SaveButton.Name = StringDecoder.GetString(-943622468)
        Me.SaveButton.Size = New System.Drawing.Size(27, 23)
        Me.SaveButton.TabIndex = 2
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'CancelButton2
        '
        Me.CancelButton2.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton2.Location = New System.Drawing.Point(514, 14)
        Me.CancelButton2.Name = StringDecoder.GetString(-943622463)
        Me.CancelButton2.Size = New System.Drawing.Size(27, 23)
        Me.CancelButton2.TabIndex = 1
        Me.CancelButton2.UseVisualStyleBackColor = False
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(3, 14)
        Me.TitleLabel.Name = StringDecoder.GetString(-943676123)
        Me.TitleLabel.Size = New System.Drawing.Size(160, 67)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = StringDecoder.GetString(-943622443)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Section20
        '
        Me.Section20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Section20.Controls.Add(Me.DetailPanel)
        Me.Section20.Controls.Add(Me.PreviewPanel)
        Me.Section20.Location = New System.Drawing.Point(20, 261)
        Me.Section20.Name = StringDecoder.GetString(-943664118)
        Me.Section20.Size = New System.Drawing.Size(168, 44)
        Me.Section20.TabIndex = 5
        '
        'DetailPanel
        '
        Me.DetailPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailPanel.Location = New System.Drawing.Point(0, 27)
        Me.DetailPanel.Name = StringDecoder.GetString(-943623892)
        Me.DetailPanel.Size = New System.Drawing.Size(166, 15)
        Me.DetailPanel.TabIndex = 105
        '
        'PreviewPanel
        '
        Me.PreviewPanel.AutoSize = True
        Me.PreviewPanel.BackColor = System.Drawing.Color.White
        Me.PreviewPanel.Controls.Add(Me.FaxEditor)
        Me.PreviewPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PreviewPanel.Location = New System.Drawing.Point(0, 0)
        Me.PreviewPanel.Name = StringDecoder.GetString(-943623887)
        Me.PreviewPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.PreviewPanel.Size = New System.Drawing.Size(166, 27)
        Me.PreviewPanel.TabIndex = 104
        Me.PreviewPanel.TabStop = True
        '
        'FaxEditor
        '
        Me.FaxEditor.AutoSize = True
        Me.FaxEditor.BackColor = System.Drawing.Color.White
        Me.FaxEditor.Dock = System.Windows.Forms.DockStyle.Top
        Me.FaxEditor.Location = New System.Drawing.Point(5, 5)
        Me.FaxEditor.Name = StringDecoder.GetString(-943623871)
        Me.FaxEditor.Size = New System.Drawing.Size(156, 17)
        Me.FaxEditor.TabIndex = 7
        Me.FaxEditor.TabStop = False
        '
        'FooterPanel
        '
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FooterPanel.Location = New System.Drawing.Point(0, 0)
        Me.FooterPanel.Name = StringDecoder.GetString(-943623852)
        Me.FooterPanel.Size = New System.Drawing.Size(499, 103)
        Me.FooterPanel.TabIndex = 7
        '
        'HeaderPanel2
        '
        Me.HeaderPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderPanel2.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel2.Name = StringDecoder.GetString(-943623815)
        Me.HeaderPanel2.Size = New System.Drawing.Size(499, 103)
        Me.HeaderPanel2.TabIndex = 0
        '
        'Section10
        '
        Me.Section10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Section10.Controls.Add(Me.ToolbarPanel2)
        Me.Section10.Controls.Add(Me.ContentPanel)
        Me.Section10.Location = New System.Drawing.Point(18, 311)
        Me.Section10.Name = StringDecoder.GetString(-943658884)
        Me.Section10.Size = New System.Drawing.Size(170, 41)
        Me.Section10.TabIndex = 6
        Me.Section10.Visible = False
        '
        'ToolbarPanel2
        '
        Me.ToolbarPanel2.AutoSize = True
        Me.ToolbarPanel2.BackColor = System.Drawing.Color.White
        Me.ToolbarPanel2.Controls.Add(Me.Navigator)
        Me.ToolbarPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolbarPanel2.Location = New System.Drawing.Point(0, 0)
        Me.ToolbarPanel2.Name = StringDecoder.GetString(-943658823)
        Me.ToolbarPanel2.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolbarPanel2.Size = New System.Drawing.Size(168, 27)
        Me.ToolbarPanel2.TabIndex = 106
        Me.ToolbarPanel2.TabStop = True
        '
        'Navigator
        '
        Me.Navigator.AutoSize = True
        Me.Navigator.BackColor = System.Drawing.Color.White
        Me.Navigator.Dock = System.Windows.Forms.DockStyle.Top
        Me.Navigator.Location = New System.Drawing.Point(5, 5)
        Me.Navigator.Name = StringDecoder.GetString(-943623798)
        Me.Navigator.Size = New System.Drawing.Size(158, 17)
        Me.Navigator.TabIndex = 1
        Me.Navigator.TabStop = False
        '
        'ContentPanel
        '
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel.Name = StringDecoder.GetString(-943658860)
        Me.ContentPanel.Size = New System.Drawing.Size(168, 39)
        Me.ContentPanel.TabIndex = 0
        '
        'Section18
        '
        Me.Section18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Section18.Controls.Add(Me.Section19)
        Me.Section18.Controls.Add(Me.ActionPanel)
        Me.Section18.Controls.Add(Me.InfoPanel)
        Me.Section18.Location = New System.Drawing.Point(26, 106)
        Me.Section18.Name = StringDecoder.GetString(-943658720)
        Me.Section18.Padding = New System.Windows.Forms.Padding(10)
        Me.Section18.Size = New System.Drawing.Size(236, 103)
        Me.Section18.TabIndex = 8
        Me.Section18.Visible = False
        '
        'Section19
        '
        Me.Section19.Controls.Add(Me.Section29)
        Me.Section19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Section19.Location = New System.Drawing.Point(230, 39)
        Me.Section19.Name = StringDecoder.GetString(-943623779)
        Me.Section19.Padding = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Section19.Size = New System.Drawing.Size(0, 52)
        Me.Section19.TabIndex = 0
        '
        'Section29
        '
        Me.Section29.BackColor = System.Drawing.Color.White
        Me.Section29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Section29.Location = New System.Drawing.Point(0, 3)
        Me.Section29.Name = StringDecoder.GetString(-943623761)
        Me.Section29.Size = New System.Drawing.Size(0, 46)
        Me.Section29.TabIndex = 3
        '
        'ActionPanel
        '
        Me.ActionPanel.Controls.Add(Me.DetailGrid)
        Me.ActionPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.ActionPanel.Location = New System.Drawing.Point(10, 39)
        Me.ActionPanel.Name = StringDecoder.GetString(-943623736)
        Me.ActionPanel.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.ActionPanel.Size = New System.Drawing.Size(220, 52)
        Me.ActionPanel.TabIndex = 111
        '
        'DetailGrid
        '
        Me.DetailGrid.AllowUserToAddRows = False
        Me.DetailGrid.AllowUserToDeleteRows = False
        Me.DetailGrid.AllowUserToResizeRows = False
        Me.DetailGrid.BackgroundColor = System.Drawing.Color.White
        Me.DetailGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DetailGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DetailGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DetailGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DetailGrid.ColumnHeadersHeight = 33
        Me.DetailGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DetailGrid.ColumnHeadersVisible = False
        Me.DetailGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailGrid.EnableHeadersVisualStyles = False
        Me.DetailGrid.Location = New System.Drawing.Point(0, 0)
        Me.DetailGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.DetailGrid.MultiSelect = False
        Me.DetailGrid.Name = StringDecoder.GetString(-943623727)
        Me.DetailGrid.RowHeadersVisible = False
        Me.DetailGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.White
        Me.DetailGrid.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DetailGrid.RowTemplate.Height = 20
        Me.DetailGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DetailGrid.ShowCellToolTips = False
        Me.DetailGrid.ShowEditingIcon = False
        Me.DetailGrid.Size = New System.Drawing.Size(210, 52)
        Me.DetailGrid.StandardTab = True
        Me.DetailGrid.TabIndex = 108
        '
        'InfoPanel
        '
        Me.InfoPanel.AutoSize = True
        Me.InfoPanel.Controls.Add(Me.CancelButton)
        Me.InfoPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.InfoPanel.Location = New System.Drawing.Point(10, 10)
        Me.InfoPanel.MinimumSize = New System.Drawing.Size(0, 29)
        Me.InfoPanel.Name = StringDecoder.GetString(-943623709)
        Me.InfoPanel.Padding = New System.Windows.Forms.Padding(0, 0, 5, 5)
        Me.InfoPanel.Size = New System.Drawing.Size(214, 29)
        Me.InfoPanel.TabIndex = 110
        '
        'CancelButton
        '
        Me.CancelButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.CancelButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CancelButton.Location = New System.Drawing.Point(0, 0)
        Me.CancelButton.Name = StringDecoder.GetString(-943623692)
        Me.CancelButton.Size = New System.Drawing.Size(161, 24)
        Me.CancelButton.TabIndex = 10
        Me.CancelButton.TabStop = False
        Me.CancelButton.Text = StringDecoder.GetString(-943684619)
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'Section25
        '
        Me.Section25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Section25.Controls.Add(Me.BannerPanel)
        Me.Section25.Controls.Add(Me.SidePanel)
        Me.Section25.Controls.Add(Me.ToolbarPanel)
        Me.Section25.Controls.Add(Me.Section26)
        Me.Section25.Controls.Add(Me.SpacerPanel)
        Me.Section25.Location = New System.Drawing.Point(18, 361)
        Me.Section25.Name = StringDecoder.GetString(-943663819)
        Me.Section25.Size = New System.Drawing.Size(170, 41)
        Me.Section25.TabIndex = 7
        Me.Section25.Visible = False
        '
        'BannerPanel
        '
        Me.BannerPanel.AutoSize = True
        Me.BannerPanel.BackColor = System.Drawing.Color.White
        Me.BannerPanel.Controls.Add(Me.MobileEditor)
        Me.BannerPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BannerPanel.Location = New System.Drawing.Point(0, 0)
        Me.BannerPanel.Name = StringDecoder.GetString(-943624167)
        Me.BannerPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.BannerPanel.Size = New System.Drawing.Size(168, 27)
        Me.BannerPanel.TabIndex = 104
        Me.BannerPanel.TabStop = True
        '
        'MobileEditor
        '
        Me.MobileEditor.AutoSize = True
        Me.MobileEditor.BackColor = System.Drawing.Color.White
        Me.MobileEditor.Dock = System.Windows.Forms.DockStyle.Top
        Me.MobileEditor.Location = New System.Drawing.Point(5, 5)
        Me.MobileEditor.Name = StringDecoder.GetString(-943624151)
        Me.MobileEditor.Size = New System.Drawing.Size(158, 17)
        Me.MobileEditor.TabIndex = 5
        Me.MobileEditor.TabStop = False
        '
        'SidePanel
        '
        Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SidePanel.Location = New System.Drawing.Point(0, 0)
        Me.SidePanel.Name = StringDecoder.GetString(-943624134)
        Me.SidePanel.Size = New System.Drawing.Size(168, 39)
        Me.SidePanel.TabIndex = 6
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolbarPanel.Location = New System.Drawing.Point(0, 0)
        Me.ToolbarPanel.Name = StringDecoder.GetString(-943624113)
        Me.ToolbarPanel.Size = New System.Drawing.Size(168, 39)
        Me.ToolbarPanel.TabIndex = 5
        '
        'Section26
        '
        Me.Section26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Section26.Location = New System.Drawing.Point(0, 0)
        Me.Section26.Name = StringDecoder.GetString(-943624112)
        Me.Section26.Size = New System.Drawing.Size(168, 39)
        Me.Section26.TabIndex = 0
        '
        'SpacerPanel
        '
        Me.SpacerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpacerPanel.Location = New System.Drawing.Point(0, 0)
        Me.SpacerPanel.Name = StringDecoder.GetString(-943624091)
        Me.SpacerPanel.Size = New System.Drawing.Size(168, 39)
        Me.SpacerPanel.TabIndex = 105
        '
        'Toolbar27
        '
        Me.Toolbar27.AccessibleName = String.Empty
        Me.Toolbar27.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Toolbar27.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Toolbar27.Location = New System.Drawing.Point(0, 13)
        Me.Toolbar27.Name = StringDecoder.GetString(-943681590)
        Me.Toolbar27.ShowItemToolTips = False
        Me.Toolbar27.Size = New System.Drawing.Size(904, 25)
        Me.Toolbar27.TabIndex = 22
        '
        'Section30
        '
        Me.Section30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Section30.Controls.Add(Me.ProfilePage)
        Me.Section30.Controls.Add(Me.HintPanel)
        Me.Section30.Controls.Add(Me.FilterPanel)
        Me.Section30.Controls.Add(Me.FilterPanel2)
        Me.Section30.Controls.Add(Me.SearchPanel2)
        Me.Section30.Controls.Add(Me.FooterPanel2)
        Me.Section30.Controls.Add(Me.EmptyPanel)
        Me.Section30.Location = New System.Drawing.Point(136, 181)
        Me.Section30.Name = StringDecoder.GetString(-943664085)
        Me.Section30.Size = New System.Drawing.Size(276, 167)
        Me.Section30.TabIndex = 4
        '
        'HintPanel
        '
        Me.HintPanel.Controls.Add(Me.SecondaryCapture)
        Me.HintPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HintPanel.Location = New System.Drawing.Point(0, 27)
        Me.HintPanel.Name = StringDecoder.GetString(-943624074)
        Me.HintPanel.Size = New System.Drawing.Size(274, 138)
        Me.HintPanel.TabIndex = 108
        Me.HintPanel.Visible = False
        '
        'SecondaryCapture
        '
        Me.SecondaryCapture.BackColor = System.Drawing.SystemColors.Control
        Me.SecondaryCapture.Bloqueado = False
        Me.SecondaryCapture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SecondaryCapture.ColorFondo = System.Drawing.Color.Empty
        Me.SecondaryCapture.ColorTitulo = System.Drawing.Color.Empty
        Me.SecondaryCapture.ColumnaSeleccionada = 0
        Me.SecondaryCapture.Dibujar = False
        Me.SecondaryCapture.LineaSeleccionada = 0
        Me.SecondaryCapture.Location = New System.Drawing.Point(7, 7)
        Me.SecondaryCapture.Name = StringDecoder.GetString(-943624037)
        Me.SecondaryCapture.NombreColumnaSeleccionada = String.Empty
        Me.SecondaryCapture.Size = New System.Drawing.Size(462, 230)
        Me.SecondaryCapture.TabIndex = 1
        '
        'FilterPanel
        '
        Me.FilterPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterPanel.Location = New System.Drawing.Point(0, 27)
        Me.FilterPanel.Name = StringDecoder.GetString(-943624017)
        Me.FilterPanel.Size = New System.Drawing.Size(274, 138)
        Me.FilterPanel.TabIndex = 107
        '
        'SearchPanel2
        '
        Me.SearchPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchPanel2.Location = New System.Drawing.Point(0, 27)
        Me.SearchPanel2.Name = StringDecoder.GetString(-943658356)
        Me.SearchPanel2.Size = New System.Drawing.Size(274, 138)
        Me.SearchPanel2.TabIndex = 1
        '
        'FooterPanel2
        '
        Me.FooterPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FooterPanel2.Location = New System.Drawing.Point(0, 27)
        Me.FooterPanel2.Name = StringDecoder.GetString(-943658314)
        Me.FooterPanel2.Size = New System.Drawing.Size(274, 138)
        Me.FooterPanel2.TabIndex = 106
        '
        'EmptyPanel
        '
        Me.EmptyPanel.AutoSize = True
        Me.EmptyPanel.BackColor = System.Drawing.Color.White
        Me.EmptyPanel.Controls.Add(Me.PhoneEditor)
        Me.EmptyPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.EmptyPanel.Location = New System.Drawing.Point(0, 0)
        Me.EmptyPanel.Name = StringDecoder.GetString(-943624016)
        Me.EmptyPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.EmptyPanel.Size = New System.Drawing.Size(274, 27)
        Me.EmptyPanel.TabIndex = 105
        Me.EmptyPanel.TabStop = True
        '
        'PhoneEditor
        '
        Me.PhoneEditor.AutoSize = True
        Me.PhoneEditor.BackColor = System.Drawing.Color.White
        Me.PhoneEditor.Dock = System.Windows.Forms.DockStyle.Top
        Me.PhoneEditor.Location = New System.Drawing.Point(5, 5)
        Me.PhoneEditor.Name = StringDecoder.GetString(-943624000)
        Me.PhoneEditor.Size = New System.Drawing.Size(264, 17)
        Me.PhoneEditor.TabIndex = 1
        Me.PhoneEditor.TabStop = False
        '
        'RefreshTimer39
        '
        Me.RefreshTimer39.Interval = 300
        '
        'Hint40
        '
        Me.Hint40.IsBalloon = True
        '
        'GroupPanel
        '
        Me.GroupPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GroupPanel.Controls.Add(Me.NotesPanel)
        Me.GroupPanel.Controls.Add(Me.SummaryPanel)
        Me.GroupPanel.Location = New System.Drawing.Point(722, 435)
        Me.GroupPanel.Name = StringDecoder.GetString(-943684102)
        Me.GroupPanel.Size = New System.Drawing.Size(170, 41)
        Me.GroupPanel.TabIndex = 101
        Me.GroupPanel.Visible = False
        '
        'NotesPanel
        '
        Me.NotesPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotesPanel.Location = New System.Drawing.Point(0, 27)
        Me.NotesPanel.Name = StringDecoder.GetString(-943647486)
        Me.NotesPanel.Size = New System.Drawing.Size(168, 12)
        Me.NotesPanel.TabIndex = 0
        '
        'SummaryPanel
        '
        Me.SummaryPanel.AutoSize = True
        Me.SummaryPanel.BackColor = System.Drawing.Color.White
        Me.SummaryPanel.Controls.Add(Me.AddressEditor)
        Me.SummaryPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SummaryPanel.Location = New System.Drawing.Point(0, 0)
        Me.SummaryPanel.Name = StringDecoder.GetString(-943623982)
        Me.SummaryPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.SummaryPanel.Size = New System.Drawing.Size(168, 27)
        Me.SummaryPanel.TabIndex = 3
        Me.SummaryPanel.TabStop = True
        '
        'AddressEditor
        '
        Me.AddressEditor.AutoSize = True
        Me.AddressEditor.BackColor = System.Drawing.Color.White
        Me.AddressEditor.Dock = System.Windows.Forms.DockStyle.Top
        Me.AddressEditor.Location = New System.Drawing.Point(5, 5)
        Me.AddressEditor.Name = StringDecoder.GetString(-943623966)
        Me.AddressEditor.Size = New System.Drawing.Size(158, 17)
        Me.AddressEditor.TabIndex = 5
        '
        'LogoPanel
        '
        Me.LogoPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LogoPanel.Controls.Add(Me.ReportPanel)
        Me.LogoPanel.Location = New System.Drawing.Point(200, 472)
        Me.LogoPanel.Name = StringDecoder.GetString(-943658917)
        Me.LogoPanel.Size = New System.Drawing.Size(170, 41)
        Me.LogoPanel.TabIndex = 102
        Me.LogoPanel.Visible = False
        '
        'ReportPanel
        '
        Me.ReportPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportPanel.Location = New System.Drawing.Point(0, 0)
        Me.ReportPanel.Name = StringDecoder.GetString(-943623415)
        Me.ReportPanel.Size = New System.Drawing.Size(168, 39)
        Me.ReportPanel.TabIndex = 0
        '
        'MarginPanel
        '
        Me.MarginPanel.Controls.Add(Me.HeaderPanel)
        Me.MarginPanel.Controls.Add(Me.HeaderPanel2)
        Me.MarginPanel.Controls.Add(Me.FooterPanel)
        Me.MarginPanel.Controls.Add(Me.ImagePanel)
        Me.MarginPanel.Location = New System.Drawing.Point(268, 145)
        Me.MarginPanel.Name = StringDecoder.GetString(-943684803)
        Me.MarginPanel.Size = New System.Drawing.Size(499, 103)
        Me.MarginPanel.TabIndex = 103
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoSize = True
        Me.HeaderPanel.BackColor = System.Drawing.Color.White
        Me.HeaderPanel.Controls.Add(Me.CaptureSource2)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = StringDecoder.GetString(-943623395)
        Me.HeaderPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.HeaderPanel.Size = New System.Drawing.Size(499, 27)
        Me.HeaderPanel.TabIndex = 108
        Me.HeaderPanel.TabStop = True
        '
        'CaptureSource2
        '
        Me.CaptureSource2.AutoSize = True
        Me.CaptureSource2.BackColor = System.Drawing.Color.White
        Me.CaptureSource2.Dock = System.Windows.Forms.DockStyle.Top
        Me.CaptureSource2.Location = New System.Drawing.Point(5, 5)
        Me.CaptureSource2.Name = StringDecoder.GetString(-943623379)
        Me.CaptureSource2.Size = New System.Drawing.Size(489, 17)
        Me.CaptureSource2.TabIndex = 1
        Me.CaptureSource2.TabStop = False
        '
        'ImagePanel
        '
        Me.ImagePanel.Controls.Add(Me.CaptionLabel)
        Me.ImagePanel.Controls.Add(Me.CaptureControl2)
        Me.ImagePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImagePanel.Location = New System.Drawing.Point(0, 0)
        Me.ImagePanel.Name = StringDecoder.GetString(-943647619)
        Me.ImagePanel.Size = New System.Drawing.Size(499, 103)
        Me.ImagePanel.TabIndex = 8
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Location = New System.Drawing.Point(6, 10)
        Me.CaptionLabel.Name = StringDecoder.GetString(-943667754)
        Me.CaptionLabel.Size = New System.Drawing.Size(160, 15)
        Me.CaptionLabel.TabIndex = 101
        Me.CaptionLabel.Text = StringDecoder.GetString(-943623371)
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CaptureControl2
        '
        Me.CaptureControl2.BackColor = System.Drawing.SystemColors.Control
        Me.CaptureControl2.Bloqueado = False
        Me.CaptureControl2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CaptureControl2.ColorFondo = System.Drawing.Color.Empty
        Me.CaptureControl2.ColorTitulo = System.Drawing.Color.Empty
        Me.CaptureControl2.ColumnaSeleccionada = 0
        Me.CaptureControl2.Dibujar = False
        Me.CaptureControl2.LineaSeleccionada = 0
        Me.CaptureControl2.Location = New System.Drawing.Point(172, 10)
        Me.CaptureControl2.Name = StringDecoder.GetString(-943623335)
        Me.CaptureControl2.NombreColumnaSeleccionada = String.Empty
        Me.CaptureControl2.Size = New System.Drawing.Size(508, 185)
        Me.CaptureControl2.TabIndex = 7
        '
        'frm_clCliente
        '
        Me.ClientSize = New System.Drawing.Size(904, 540)
        Me.Controls.Add(Me.GeneralTab)
        Me.Controls.Add(Me.Section18)
        Me.Controls.Add(Me.Section03)
        Me.Controls.Add(Me.MarginPanel)
        Me.Controls.Add(Me.Section30)
        Me.Controls.Add(Me.GroupPanel)
        Me.Controls.Add(Me.Section20)
        Me.Controls.Add(Me.LogoPanel)
        Me.Controls.Add(Me.Toolbar27)
        Me.Controls.Add(Me.Section10)
        Me.Controls.Add(Me.Section25)
        Me.DoubleBuffered = True
        Me.Name = StringDecoder.GetString(-943669383)
        Me.Controls.SetChildIndex(Me.Section25, 0)
        Me.Controls.SetChildIndex(Me.Section10, 0)
        Me.Controls.SetChildIndex(Me.Toolbar27, 0)
        Me.Controls.SetChildIndex(Me.LogoPanel, 0)
        Me.Controls.SetChildIndex(Me.Section20, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.GroupPanel, 0)
        Me.Controls.SetChildIndex(Me.Section30, 0)
        Me.Controls.SetChildIndex(Me.MarginPanel, 0)
        Me.Controls.SetChildIndex(Me.Section03, 0)
        Me.Controls.SetChildIndex(Me.Section18, 0)
        Me.Controls.SetChildIndex(Me.GeneralTab, 0)
        Me.GeneralTab.ResumeLayout(False)
        Me.GeneralTab.PerformLayout()
        Me.SearchPanel.ResumeLayout(False)
        Me.DetailsPage.ResumeLayout(False)
        Me.DetailsPage.PerformLayout()
        Me.Section31.ResumeLayout(False)
        Me.Section31.PerformLayout()
        Me.PhonePanel.ResumeLayout(False)
        Me.PhonePanel.PerformLayout()
        Me.EntryPanel.ResumeLayout(False)
        Me.EntryPanel.PerformLayout()
        Me.BottomPanel.ResumeLayout(False)
        Me.BottomPanel.PerformLayout()
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        CType(Me.Photo36, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LeftPanel.ResumeLayout(False)
        Me.LeftPanel.PerformLayout()
        CType(Me.Photo37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Photo38, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TypeOptionPanel.ResumeLayout(False)
        Me.TypeOptionPanel.PerformLayout()
        Me.OptionsPage.ResumeLayout(False)
        Me.OptionsPage.PerformLayout()
        Me.Section11.ResumeLayout(False)
        Me.Section11.PerformLayout()
        Me.CodePanel.ResumeLayout(False)
        Me.CodePanel.PerformLayout()
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.SummaryPanel2.ResumeLayout(False)
        Me.SummaryPanel2.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        Me.TopPanel.PerformLayout()
        Me.ProfilePage.ResumeLayout(False)
        Me.ProfilePage.PerformLayout()
        Me.AddressPanel.ResumeLayout(False)
        Me.ContactPanel.ResumeLayout(False)
        Me.ContactPanel.PerformLayout()
        Me.DetailsPanel.ResumeLayout(False)
        Me.DetailsPanel.PerformLayout()
        Me.ButtonsPanel.ResumeLayout(False)
        Me.ButtonsPanel.PerformLayout()
        Me.Section08.ResumeLayout(False)
        Me.Section08.PerformLayout()
        Me.Section03.ResumeLayout(False)
        Me.Section03.PerformLayout()
        Me.Section04.ResumeLayout(False)
        Me.ButtonPanel.ResumeLayout(False)
        CType(Me.RecordsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GridPanel.ResumeLayout(False)
        Me.FilterPanel2.ResumeLayout(False)
        Me.Section20.ResumeLayout(False)
        Me.Section20.PerformLayout()
        Me.PreviewPanel.ResumeLayout(False)
        Me.PreviewPanel.PerformLayout()
        Me.Section10.ResumeLayout(False)
        Me.Section10.PerformLayout()
        Me.ToolbarPanel2.ResumeLayout(False)
        Me.ToolbarPanel2.PerformLayout()
        Me.Section18.ResumeLayout(False)
        Me.Section18.PerformLayout()
        Me.Section19.ResumeLayout(False)
        Me.ActionPanel.ResumeLayout(False)
        CType(Me.DetailGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.InfoPanel.ResumeLayout(False)
        Me.Section25.ResumeLayout(False)
        Me.Section25.PerformLayout()
        Me.BannerPanel.ResumeLayout(False)
        Me.BannerPanel.PerformLayout()
        Me.Section30.ResumeLayout(False)
        Me.Section30.PerformLayout()
        Me.HintPanel.ResumeLayout(False)
        Me.EmptyPanel.ResumeLayout(False)
        Me.EmptyPanel.PerformLayout()
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.SummaryPanel.ResumeLayout(False)
        Me.SummaryPanel.PerformLayout()
        Me.LogoPanel.ResumeLayout(False)
        Me.MarginPanel.ResumeLayout(False)
        Me.MarginPanel.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.ImagePanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
