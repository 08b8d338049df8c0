Partial Class frmEmpresa
    Inherits ClaveCFG.frmDatos

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.CodeTextBox = New System.Windows.Forms.TextBox()
        Me.CodeLabel = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.ResultList = New System.Windows.Forms.ListBox()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.FiscalCatalog = New DrataLor.ocxCatalogoFiscal()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.HtmlViewer = New DrataLor.ocxHTML()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.RightPanel = New System.Windows.Forms.Panel()
        Me.OptionsPanel = New System.Windows.Forms.Panel()
        Me.CatalogPanel = New System.Windows.Forms.Panel()
        Me.DatePicker = New System.Windows.Forms.DateTimePicker()
        Me.ValueLabel = New System.Windows.Forms.Label()
        Me.ExtraLabel = New System.Windows.Forms.Label()
        Me.NoteTextBox = New System.Windows.Forms.TextBox()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.CatalogLabel = New System.Windows.Forms.Label()
        Me.GroupBox34 = New System.Windows.Forms.GroupBox()
        Me.RadioButton35 = New System.Windows.Forms.RadioButton()
        Me.RadioButton36 = New System.Windows.Forms.RadioButton()
        Me.RadioButton37 = New System.Windows.Forms.RadioButton()
        Me.DatePanel = New System.Windows.Forms.Panel()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.EnabledCheckBox = New System.Windows.Forms.CheckBox()
        Me.TypeGroupBox = New System.Windows.Forms.GroupBox()
        Me.FirstOptionRadio = New System.Windows.Forms.RadioButton()
        Me.SecondOptionRadio = New System.Windows.Forms.RadioButton()
        Me.ThirdOptionRadio = New System.Windows.Forms.RadioButton()
        Me.CheckPanel = New System.Windows.Forms.Panel()
        Me.CheckLabel = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TextBox40 = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.AddressTextBox = New System.Windows.Forms.TextBox()
        Me.ContactLabel = New System.Windows.Forms.Label()
        Me.TextBox38 = New System.Windows.Forms.TextBox()
        Me.AddressLabel = New System.Windows.Forms.Label()
        Me.TextBox42 = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TextBox44 = New System.Windows.Forms.TextBox()
        Me.CheckBox33 = New System.Windows.Forms.CheckBox()
        Me.Panel46 = New System.Windows.Forms.Panel()
        Me.Documentation47 = New DrataLor.ocxDocumentacion()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.RefreshTimer2 = New System.Windows.Forms.Timer(Me.components)
        Me.accBoton = New System.Windows.Forms.Button()
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.SearchPanel = New System.Windows.Forms.Panel()
        Me.GridPanel = New System.Windows.Forms.Panel()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.ResultGrid = New System.Windows.Forms.DataGridView()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.CatalogPanel.SuspendLayout()
        Me.GroupBox34.SuspendLayout()
        Me.DatePanel.SuspendLayout()
        Me.TypeGroupBox.SuspendLayout()
        Me.CheckPanel.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.FilterPanel.SuspendLayout()
        Me.SearchPanel.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(22, 63)
        Me.Panel1.Name = StringResolver.Decode(-2072616424)
        Me.Panel1.Size = New System.Drawing.Size(707, 383)
        Me.Panel1.TabIndex = 0
        Me.Panel1.Visible = False
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Panel2.Controls.Add(Me.TextBox5)
        Me.Panel2.Controls.Add(Me.CodeTextBox)
        Me.Panel2.Controls.Add(Me.CodeLabel)
        Me.Panel2.Controls.Add(Me.TextBox6)
        Me.Panel2.Controls.Add(Me.TextBox7)
        Me.Panel2.Controls.Add(Me.TextBox8)
        Me.Panel2.Controls.Add(Me.TextBox9)
        Me.Panel2.Controls.Add(Me.TextBox10)
        Me.Panel2.Controls.Add(Me.TextBox11)
        Me.Panel2.Controls.Add(Me.TextBox12)
        Me.Panel2.Controls.Add(Me.TextBox13)
        Me.Panel2.Controls.Add(Me.TextBox14)
        Me.Panel2.Controls.Add(Me.TextBox15)
        Me.Panel2.Controls.Add(Me.TextBox16)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.Label23)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.Label26)
        Me.Panel2.Controls.Add(Me.Label27)
        Me.Panel2.Controls.Add(Me.Label28)
        Me.Panel2.Controls.Add(Me.TextBox29)
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Controls.Add(Me.TextBox3)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.HeaderPanel)
        Me.Panel2.Controls.Add(Me.DescriptionLabel)
        Me.Panel2.Controls.Add(Me.FiscalCatalog)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "pnlAux1"
        Me.Panel2.Size = New System.Drawing.Size(705, 381)
        Me.Panel2.TabIndex = 0
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(169, 64)
        Me.TextBox5.Name = "txtCiudad"
        Me.TextBox5.Size = New System.Drawing.Size(129, 20)
        Me.TextBox5.TabIndex = 2
        Me.TextBox5.Tag = "CIUDAD"
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Location = New System.Drawing.Point(169, 377)
        Me.CodeTextBox.Name = "txtReferencia"
        Me.CodeTextBox.Size = New System.Drawing.Size(502, 20)
        Me.CodeTextBox.TabIndex = 15
        Me.CodeTextBox.Tag = "CAMPOEXTRAC"
        '
        'CodeLabel
        '
        Me.CodeLabel.Location = New System.Drawing.Point(3, 380)
        Me.CodeLabel.Name = "lblFolio"
        Me.CodeLabel.Size = New System.Drawing.Size(160, 32)
        Me.CodeLabel.TabIndex = 0
        Me.CodeLabel.Text = "Referencia:"
        Me.CodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(169, 116)
        Me.TextBox6.Name = "txtPaginaWeb"
        Me.TextBox6.Size = New System.Drawing.Size(202, 20)
        Me.TextBox6.TabIndex = 4
        Me.TextBox6.Tag = "PAGINAWEB"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(169, 142)
        Me.TextBox7.Name = "txtTelefono3"
        Me.TextBox7.Size = New System.Drawing.Size(514, 20)
        Me.TextBox7.TabIndex = 5
        Me.TextBox7.Tag = "TELEFONO3"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(412, 168)
        Me.TextBox8.Name = "txtTelefono2"
        Me.TextBox8.Size = New System.Drawing.Size(151, 20)
        Me.TextBox8.TabIndex = 7
        Me.TextBox8.Tag = "TELEFONO2"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(169, 168)
        Me.TextBox9.Name = "txtTelefono1"
        Me.TextBox9.Size = New System.Drawing.Size(178, 20)
        Me.TextBox9.TabIndex = 6
        Me.TextBox9.Tag = "TELEFONO1"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(169, 272)
        Me.TextBox10.Name = "txtEntreCalles"
        Me.TextBox10.Size = New System.Drawing.Size(246, 20)
        Me.TextBox10.TabIndex = 11
        Me.TextBox10.Tag = "ENTRECALLES"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(169, 298)
        Me.TextBox11.Name = "txtCalles"
        Me.TextBox11.Size = New System.Drawing.Size(246, 20)
        Me.TextBox11.TabIndex = 12
        Me.TextBox11.Tag = "CALLES"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(169, 246)
        Me.TextBox12.Name = "txtColonia"
        Me.TextBox12.Size = New System.Drawing.Size(246, 20)
        Me.TextBox12.TabIndex = 10
        Me.TextBox12.Tag = "COLONIA"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(169, 220)
        Me.TextBox13.Name = "txtNumeroExterior"
        Me.TextBox13.Size = New System.Drawing.Size(246, 20)
        Me.TextBox13.TabIndex = 9
        Me.TextBox13.Tag = "NUMEROEXTERIOR"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(169, 324)
        Me.TextBox14.Name = "txtCalle"
        Me.TextBox14.Size = New System.Drawing.Size(84, 20)
        Me.TextBox14.TabIndex = 13
        Me.TextBox14.Tag = "CALLE"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(169, 194)
        Me.TextBox15.Name = "txtNumeroInterior"
        Me.TextBox15.Size = New System.Drawing.Size(68, 20)
        Me.TextBox15.TabIndex = 8
        Me.TextBox15.Tag = "NUMEROINTERIOR"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(169, 350)
        Me.TextBox16.Name = "txtAutodescriptor"
        Me.TextBox16.Size = New System.Drawing.Size(514, 20)
        Me.TextBox16.TabIndex = 14
        Me.TextBox16.Tag = "DENOMINACIONCOMPLETA"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(3, 118)
        Me.Label17.Name = "lblPaginaWeb"
        Me.Label17.Size = New System.Drawing.Size(160, 15)
        Me.Label17.TabIndex = 96
        Me.Label17.Text = "Página web:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(3, 66)
        Me.Label18.Name = "lblReferencia"
        Me.Label18.Size = New System.Drawing.Size(160, 15)
        Me.Label18.TabIndex = 97
        Me.Label18.Text = "Ciudad:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(340, 171)
        Me.Label19.Name = "lblEntreCalles"
        Me.Label19.Size = New System.Drawing.Size(66, 13)
        Me.Label19.TabIndex = 84
        Me.Label19.Text = "Teléfono 2:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(3, 170)
        Me.Label20.Name = "lblCalles"
        Me.Label20.Size = New System.Drawing.Size(160, 15)
        Me.Label20.TabIndex = 85
        Me.Label20.Text = "Teléfono 1:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(3, 352)
        Me.Label21.Name = "lblColonia"
        Me.Label21.Size = New System.Drawing.Size(160, 15)
        Me.Label21.TabIndex = 86
        Me.Label21.Text = "Autodescriptor:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(3, 144)
        Me.Label22.Name = "lblCodigoPostal"
        Me.Label22.Size = New System.Drawing.Size(160, 15)
        Me.Label22.TabIndex = 87
        Me.Label22.Text = "Teléfono 3:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(3, 196)
        Me.Label23.Name = "lblNumeroInterior"
        Me.Label23.Size = New System.Drawing.Size(160, 15)
        Me.Label23.TabIndex = 95
        Me.Label23.Text = "Número interior:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(3, 274)
        Me.Label24.Name = "lblNumeroExterior"
        Me.Label24.Size = New System.Drawing.Size(160, 15)
        Me.Label24.TabIndex = 88
        Me.Label24.Text = "Entre calles:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(3, 326)
        Me.Label25.Name = "lblCalle"
        Me.Label25.Size = New System.Drawing.Size(160, 15)
        Me.Label25.TabIndex = 92
        Me.Label25.Text = "Calle:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(3, 222)
        Me.Label26.Name = "lblTelefono1"
        Me.Label26.Size = New System.Drawing.Size(160, 15)
        Me.Label26.TabIndex = 91
        Me.Label26.Text = "Número exterior:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(3, 248)
        Me.Label27.Name = "lblAutodescriptor"
        Me.Label27.Size = New System.Drawing.Size(160, 15)
        Me.Label27.TabIndex = 90
        Me.Label27.Text = "Colonia"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(3, 300)
        Me.Label28.Name = "lblCorreoElectronico"
        Me.Label28.Size = New System.Drawing.Size(160, 15)
        Me.Label28.TabIndex = 89
        Me.Label28.Text = "Calles:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(169, 38)
        Me.TextBox29.Name = "txtEditar"
        Me.TextBox29.Size = New System.Drawing.Size(502, 20)
        Me.TextBox29.TabIndex = 1
        Me.TextBox29.Tag = "CORREOELECTRONICO"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(3, 41)
        Me.Label30.Name = "lblDescripcion"
        Me.Label30.Size = New System.Drawing.Size(160, 15)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "Correo electrónico"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(169, 12)
        Me.TextBox3.Name = "txtCodigoPostal"
        Me.TextBox3.Size = New System.Drawing.Size(502, 20)
        Me.TextBox3.TabIndex = 0
        Me.TextBox3.Tag = "NOMBRE"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 15)
        Me.Label4.Name = "lblCiudad"
        Me.Label4.Size = New System.Drawing.Size(160, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Nombre:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.ResultList)
        Me.HeaderPanel.Location = New System.Drawing.Point(169, 220)
        Me.HeaderPanel.Name = "pnlAux5"
        Me.HeaderPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.HeaderPanel.Size = New System.Drawing.Size(450, 183)
        Me.HeaderPanel.TabIndex = 15
        Me.HeaderPanel.TabStop = True
        Me.HeaderPanel.Visible = False
        '
        'ResultList
        '
        Me.ResultList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultList.FormattingEnabled = True
        Me.ResultList.Location = New System.Drawing.Point(3, 3)
        Me.ResultList.Name = "lstRegimenesFiscales"
        Me.ResultList.Size = New System.Drawing.Size(444, 177)
        Me.ResultList.TabIndex = 0
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(3, 93)
        Me.DescriptionLabel.Name = "Label6"
        Me.DescriptionLabel.Size = New System.Drawing.Size(160, 15)
        Me.DescriptionLabel.TabIndex = 0
        Me.DescriptionLabel.Text = "Régimen fiscal:"
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FiscalCatalog
        '
        Me.FiscalCatalog.CodigoFiscal = String.Empty
        Me.FiscalCatalog.Location = New System.Drawing.Point(169, 90)
        Me.FiscalCatalog.Name = "ocxCatalogoFiscal"
        Me.FiscalCatalog.Size = New System.Drawing.Size(77, 20)
        Me.FiscalCatalog.TabIndex = 3
        '
        'Panel31
        '
        Me.Panel31.BackColor = System.Drawing.Color.White
        Me.Panel31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel31.Controls.Add(Me.Panel32)
        Me.Panel31.Location = New System.Drawing.Point(54, 158)
        Me.Panel31.Name = StringResolver.Decode(-2072617860)
        Me.Panel31.Padding = New System.Windows.Forms.Padding(10)
        Me.Panel31.Size = New System.Drawing.Size(697, 324)
        Me.Panel31.TabIndex = 1
        Me.Panel31.Visible = False
        '
        'Panel32
        '
        Me.Panel32.AutoScroll = True
        Me.Panel32.BackColor = System.Drawing.SystemColors.Window
        Me.Panel32.Controls.Add(Me.LeftPanel)
        Me.Panel32.Controls.Add(Me.RightPanel)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel32.Location = New System.Drawing.Point(10, 10)
        Me.Panel32.Name = "pnlAux2"
        Me.Panel32.Size = New System.Drawing.Size(675, 302)
        Me.Panel32.TabIndex = 0
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.HtmlViewer)
        Me.LeftPanel.Controls.Add(Me.TitleLabel)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeftPanel.Location = New System.Drawing.Point(0, 277)
        Me.LeftPanel.Name = "pnlAux8"
        Me.LeftPanel.Size = New System.Drawing.Size(675, 25)
        Me.LeftPanel.TabIndex = 2
        '
        'HtmlViewer
        '
        Me.HtmlViewer.CodigoHTMLBin = Nothing
        Me.HtmlViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HtmlViewer.Location = New System.Drawing.Point(0, 21)
        Me.HtmlViewer.Name = "ocxHTML"
        Me.HtmlViewer.Size = New System.Drawing.Size(675, 4)
        Me.HtmlViewer.TabIndex = 12
        Me.HtmlViewer.TipoMensaje = CType(0, Byte)
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TitleLabel.Font = New System.Drawing.Font("Arial Narrow", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.TitleLabel.Name = "lbl871"
        Me.TitleLabel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.TitleLabel.Size = New System.Drawing.Size(262, 21)
        Me.TitleLabel.TabIndex = 2
        Me.TitleLabel.Text = "Mensaje por defecto"
        '
        'RightPanel
        '
        Me.RightPanel.Controls.Add(Me.OptionsPanel)
        Me.RightPanel.Controls.Add(Me.CheckPanel)
        Me.RightPanel.Controls.Add(Me.CheckBox33)
        Me.RightPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RightPanel.Location = New System.Drawing.Point(0, 0)
        Me.RightPanel.Name = "pnlAux3"
        Me.RightPanel.Size = New System.Drawing.Size(675, 277)
        Me.RightPanel.TabIndex = 0
        '
        'OptionsPanel
        '
        Me.OptionsPanel.Controls.Add(Me.CatalogPanel)
        Me.OptionsPanel.Controls.Add(Me.GroupBox34)
        Me.OptionsPanel.Controls.Add(Me.DatePanel)
        Me.OptionsPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.OptionsPanel.Location = New System.Drawing.Point(276, 0)
        Me.OptionsPanel.Name = "OptionsPanel"
        Me.OptionsPanel.Size = New System.Drawing.Size(398, 277)
        Me.OptionsPanel.TabIndex = 1
        '
        'CatalogPanel
        '
        Me.CatalogPanel.AutoSize = True
        Me.CatalogPanel.Controls.Add(Me.DatePicker)
        Me.CatalogPanel.Controls.Add(Me.ValueLabel)
        Me.CatalogPanel.Controls.Add(Me.ExtraLabel)
        Me.CatalogPanel.Controls.Add(Me.NoteTextBox)
        Me.CatalogPanel.Controls.Add(Me.FooterLabel)
        Me.CatalogPanel.Controls.Add(Me.CatalogLabel)
        Me.CatalogPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CatalogPanel.Location = New System.Drawing.Point(0, 150)
        Me.CatalogPanel.Name = "pnlAux4"
        Me.CatalogPanel.Size = New System.Drawing.Size(398, 95)
        Me.CatalogPanel.TabIndex = 1
        '
        'DatePicker
        '
        Me.DatePicker.CustomFormat = "dd/MMM/yyyy"
        Me.DatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DatePicker.Location = New System.Drawing.Point(103, 72)
        Me.DatePicker.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.DatePicker.Name = "dtpVigencia"
        Me.DatePicker.ShowCheckBox = True
        Me.DatePicker.Size = New System.Drawing.Size(122, 20)
        Me.DatePicker.TabIndex = 1
        '
        'ValueLabel
        '
        Me.ValueLabel.Location = New System.Drawing.Point(10, 74)
        Me.ValueLabel.Name = "lblVigencia"
        Me.ValueLabel.Size = New System.Drawing.Size(87, 18)
        Me.ValueLabel.TabIndex = 8
        Me.ValueLabel.Text = "Vigencia:"
        Me.ValueLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ExtraLabel
        '
        Me.ExtraLabel.Location = New System.Drawing.Point(13, 49)
        Me.ExtraLabel.Name = "lblImpuestoSubcuenta"
        Me.ExtraLabel.Size = New System.Drawing.Size(84, 18)
        Me.ExtraLabel.TabIndex = 8
        Me.ExtraLabel.Text = "Subcuenta:"
        Me.ExtraLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NoteTextBox
        '
        Me.NoteTextBox.Location = New System.Drawing.Point(103, 46)
        Me.NoteTextBox.Name = "txtImpuestoSubcuenta"
        Me.NoteTextBox.Size = New System.Drawing.Size(284, 20)
        Me.NoteTextBox.TabIndex = 0
        Me.NoteTextBox.Tag = ""
        '
        'FooterLabel
        '
        Me.FooterLabel.AutoSize = True
        Me.FooterLabel.Location = New System.Drawing.Point(6, 25)
        Me.FooterLabel.Name = "lblCalcularImpuesto"
        Me.FooterLabel.Size = New System.Drawing.Size(206, 13)
        Me.FooterLabel.TabIndex = 7
        Me.FooterLabel.Text = "¿Se calcula Impuesto en ventas por...?"
        '
        'CatalogLabel
        '
        Me.CatalogLabel.AutoSize = True
        Me.CatalogLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CatalogLabel.Font = New System.Drawing.Font("Arial Narrow", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CatalogLabel.Location = New System.Drawing.Point(0, 0)
        Me.CatalogLabel.Name = "CatalogLabel"
        Me.CatalogLabel.Size = New System.Drawing.Size(182, 16)
        Me.CatalogLabel.TabIndex = 6
        Me.CatalogLabel.Text = ""
        '
        'GroupBox34
        '
        Me.GroupBox34.Controls.Add(Me.RadioButton35)
        Me.GroupBox34.Controls.Add(Me.RadioButton36)
        Me.GroupBox34.Controls.Add(Me.RadioButton37)
        Me.GroupBox34.Location = New System.Drawing.Point(381, 36)
        Me.GroupBox34.Name = "gbModoCalcularImpuesto"
        Me.GroupBox34.Size = New System.Drawing.Size(475, 89)
        Me.GroupBox34.TabIndex = 5
        Me.GroupBox34.TabStop = False
        Me.GroupBox34.Tag = ""
        Me.GroupBox34.Text = "..."
        Me.GroupBox34.Visible = False
        '
        'RadioButton35
        '
        Me.RadioButton35.AutoSize = True
        Me.RadioButton35.Location = New System.Drawing.Point(15, 66)
        Me.RadioButton35.Name = "rbSinImpuesto"
        Me.RadioButton35.Size = New System.Drawing.Size(83, 17)
        Me.RadioButton35.TabIndex = 2
        Me.RadioButton35.Text = "Sin impuesto"
        Me.RadioButton35.UseVisualStyleBackColor = True
        '
        'RadioButton36
        '
        Me.RadioButton36.AutoSize = True
        Me.RadioButton36.Location = New System.Drawing.Point(15, 42)
        Me.RadioButton36.Name = "rbEnConcepto"
        Me.RadioButton36.Size = New System.Drawing.Size(98, 17)
        Me.RadioButton36.TabIndex = 1
        Me.RadioButton36.Text = "En el concepto"
        Me.RadioButton36.UseVisualStyleBackColor = True
        '
        'RadioButton37
        '
        Me.RadioButton37.AutoSize = True
        Me.RadioButton37.Checked = True
        Me.RadioButton37.Location = New System.Drawing.Point(15, 19)
        Me.RadioButton37.Name = "rbEnDocumento"
        Me.RadioButton37.Size = New System.Drawing.Size(47, 17)
        Me.RadioButton37.TabIndex = 0
        Me.RadioButton37.TabStop = True
        Me.RadioButton37.Text = "Total"
        Me.RadioButton37.UseVisualStyleBackColor = True
        '
        'DatePanel
        '
        Me.DatePanel.AutoSize = True
        Me.DatePanel.Controls.Add(Me.DateLabel)
        Me.DatePanel.Controls.Add(Me.EnabledCheckBox)
        Me.DatePanel.Controls.Add(Me.TypeGroupBox)
        Me.DatePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DatePanel.Location = New System.Drawing.Point(0, 0)
        Me.DatePanel.Name = "pnlImpuestoLocal"
        Me.DatePanel.Size = New System.Drawing.Size(398, 150)
        Me.DatePanel.TabIndex = 0
        '
        'DateLabel
        '
        Me.DateLabel.AutoSize = True
        Me.DateLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DateLabel.Font = New System.Drawing.Font("Arial Narrow", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateLabel.Location = New System.Drawing.Point(0, 0)
        Me.DateLabel.Name = "lblRetencionDivision"
        Me.DateLabel.Size = New System.Drawing.Size(181, 16)
        Me.DateLabel.TabIndex = 5
        Me.DateLabel.Text = "Impuesto local / No causa IVA"
        '
        'EnabledCheckBox
        '
        Me.EnabledCheckBox.AutoSize = True
        Me.EnabledCheckBox.Location = New System.Drawing.Point(9, 130)
        Me.EnabledCheckBox.Name = "chkDesgloseDocumento"
        Me.EnabledCheckBox.Size = New System.Drawing.Size(329, 17)
        Me.EnabledCheckBox.TabIndex = 1
        Me.EnabledCheckBox.Tag = "COMPLEMENTO"
        Me.EnabledCheckBox.Text = "Incluir desglose por impuesto en el total del documento"
        Me.EnabledCheckBox.UseVisualStyleBackColor = True
        '
        'TypeGroupBox
        '
        Me.TypeGroupBox.Controls.Add(Me.FirstOptionRadio)
        Me.TypeGroupBox.Controls.Add(Me.SecondOptionRadio)
        Me.TypeGroupBox.Controls.Add(Me.ThirdOptionRadio)
        Me.TypeGroupBox.Location = New System.Drawing.Point(9, 22)
        Me.TypeGroupBox.Name = "gbModoImpuestoLocal"
        Me.TypeGroupBox.Size = New System.Drawing.Size(346, 102)
        Me.TypeGroupBox.TabIndex = 0
        Me.TypeGroupBox.TabStop = False
        Me.TypeGroupBox.Tag = "<INTERFACE></INTERFACE>"
        Me.TypeGroupBox.Text = "Impuesto local en ventas"
        '
        'FirstOptionRadio
        '
        Me.FirstOptionRadio.AutoSize = True
        Me.FirstOptionRadio.Location = New System.Drawing.Point(15, 66)
        Me.FirstOptionRadio.Name = "rbIVASinRetencion"
        Me.FirstOptionRadio.Size = New System.Drawing.Size(232, 17)
        Me.FirstOptionRadio.TabIndex = 2
        Me.FirstOptionRadio.Text = "I.V.A. generado, sin causar retención local"
        Me.FirstOptionRadio.UseVisualStyleBackColor = True
        '
        'SecondOptionRadio
        '
        Me.SecondOptionRadio.AutoSize = True
        Me.SecondOptionRadio.Location = New System.Drawing.Point(15, 42)
        Me.SecondOptionRadio.Name = "rbIVAConRetencion"
        Me.SecondOptionRadio.Size = New System.Drawing.Size(223, 17)
        Me.SecondOptionRadio.TabIndex = 1
        Me.SecondOptionRadio.Text = "I.V.A. generado y retención de impuesto"
        Me.SecondOptionRadio.UseVisualStyleBackColor = True
        '
        'ThirdOptionRadio
        '
        Me.ThirdOptionRadio.AutoSize = True
        Me.ThirdOptionRadio.Checked = True
        Me.ThirdOptionRadio.Location = New System.Drawing.Point(15, 19)
        Me.ThirdOptionRadio.Name = "rbNoCausaIVA"
        Me.ThirdOptionRadio.Size = New System.Drawing.Size(61, 17)
        Me.ThirdOptionRadio.TabIndex = 0
        Me.ThirdOptionRadio.TabStop = True
        Me.ThirdOptionRadio.Text = "No aplica"
        Me.ThirdOptionRadio.UseVisualStyleBackColor = True
        '
        'CheckPanel
        '
        Me.CheckPanel.Controls.Add(Me.CheckLabel)
        Me.CheckPanel.Controls.Add(Me.Label45)
        Me.CheckPanel.Controls.Add(Me.NameTextBox)
        Me.CheckPanel.Controls.Add(Me.Label41)
        Me.CheckPanel.Controls.Add(Me.TextBox40)
        Me.CheckPanel.Controls.Add(Me.Label39)
        Me.CheckPanel.Controls.Add(Me.AddressTextBox)
        Me.CheckPanel.Controls.Add(Me.ContactLabel)
        Me.CheckPanel.Controls.Add(Me.TextBox38)
        Me.CheckPanel.Controls.Add(Me.AddressLabel)
        Me.CheckPanel.Controls.Add(Me.TextBox42)
        Me.CheckPanel.Controls.Add(Me.Label43)
        Me.CheckPanel.Controls.Add(Me.TextBox44)
        Me.CheckPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.CheckPanel.Location = New System.Drawing.Point(0, 0)
        Me.CheckPanel.Name = "pnlModoPOS"
        Me.CheckPanel.Size = New System.Drawing.Size(276, 277)
        Me.CheckPanel.TabIndex = 0
        '
        'CheckLabel
        '
        Me.CheckLabel.AutoSize = True
        Me.CheckLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckLabel.Font = New System.Drawing.Font("Arial Narrow", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckLabel.Location = New System.Drawing.Point(0, 0)
        Me.CheckLabel.Name = "lblCuenta4"
        Me.CheckLabel.Size = New System.Drawing.Size(157, 16)
        Me.CheckLabel.TabIndex = 6
        Me.CheckLabel.Text = "Cuentas por pagar y venta"
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(28, 38)
        Me.Label45.Name = "lblCuenta35"
        Me.Label45.Size = New System.Drawing.Size(143, 13)
        Me.Label45.TabIndex = 0
        Me.Label45.Text = "Cuenta clientes y acreedores"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(177, 166)
        Me.NameTextBox.Name = "txtCuenta3"
        Me.NameTextBox.Size = New System.Drawing.Size(26, 20)
        Me.NameTextBox.TabIndex = 5
        Me.NameTextBox.Tag = "NUMEROCUENTACONTABLE"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(-32, 138)
        Me.Label41.Name = "lblCuenta3"
        Me.Label41.Size = New System.Drawing.Size(203, 27)
        Me.Label41.TabIndex = 0
        Me.Label41.Text = "Exigible méjico"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox40
        '
        Me.TextBox40.Location = New System.Drawing.Point(177, 140)
        Me.TextBox40.Name = "txtCuenta4"
        Me.TextBox40.Size = New System.Drawing.Size(26, 20)
        Me.TextBox40.TabIndex = 4
        Me.TextBox40.Tag = "NUMEROCUENTAVENTAS"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(28, 90)
        Me.Label39.Name = "lblCuenta2"
        Me.Label39.Size = New System.Drawing.Size(143, 13)
        Me.Label39.TabIndex = 0
        Me.Label39.Text = "Cuenta proveedores"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AddressTextBox
        '
        Me.AddressTextBox.Location = New System.Drawing.Point(177, 114)
        Me.AddressTextBox.Name = "txtCuenta2"
        Me.AddressTextBox.Size = New System.Drawing.Size(26, 20)
        Me.AddressTextBox.TabIndex = 3
        Me.AddressTextBox.Tag = "NUMEROCUENTACOMPRAS"
        '
        'ContactLabel
        '
        Me.ContactLabel.Location = New System.Drawing.Point(38, 169)
        Me.ContactLabel.Name = "lblCuenta1"
        Me.ContactLabel.Size = New System.Drawing.Size(133, 30)
        Me.ContactLabel.TabIndex = 0
        Me.ContactLabel.Text = "Cuenta para retención de impuestos"
        Me.ContactLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox38
        '
        Me.TextBox38.Location = New System.Drawing.Point(177, 88)
        Me.TextBox38.Name = "txtCuenta1"
        Me.TextBox38.Size = New System.Drawing.Size(26, 20)
        Me.TextBox38.TabIndex = 2
        Me.TextBox38.Tag = "NUMEROCUENTAORDEN"
        '
        'AddressLabel
        '
        Me.AddressLabel.Location = New System.Drawing.Point(28, 116)
        Me.AddressLabel.Name = "lblTipoCliente"
        Me.AddressLabel.Size = New System.Drawing.Size(143, 13)
        Me.AddressLabel.TabIndex = 0
        Me.AddressLabel.Text = "Cuentas clients"
        Me.AddressLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox42
        '
        Me.TextBox42.Location = New System.Drawing.Point(177, 62)
        Me.TextBox42.Name = "txtCuenta2"
        Me.TextBox42.Size = New System.Drawing.Size(26, 20)
        Me.TextBox42.TabIndex = 1
        Me.TextBox42.Tag = "NUMEROCUENTACLIENTE"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(28, 64)
        Me.Label43.Name = "lblCuenta1"
        Me.Label43.Size = New System.Drawing.Size(143, 13)
        Me.Label43.TabIndex = 0
        Me.Label43.Text = "Cuenta deudores"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox44
        '
        Me.TextBox44.Location = New System.Drawing.Point(177, 36)
        Me.TextBox44.Name = "txtCuenta1"
        Me.TextBox44.Size = New System.Drawing.Size(26, 20)
        Me.TextBox44.TabIndex = 0
        Me.TextBox44.Tag = "CUENTACOMPRAS"
        '
        'CheckBox33
        '
        Me.CheckBox33.AutoSize = True
        Me.CheckBox33.Location = New System.Drawing.Point(441, 22)
        Me.CheckBox33.Name = "chkValidarUsuarios"
        Me.CheckBox33.Size = New System.Drawing.Size(223, 17)
        Me.CheckBox33.TabIndex = 4
        Me.CheckBox33.Tag = "VALIDARUSUARIOS"
        Me.CheckBox33.Text = "Validar usuarios al iniciar sesión"
        Me.CheckBox33.UseVisualStyleBackColor = True
        Me.CheckBox33.Visible = False
        '
        'Panel46
        '
        Me.Panel46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel46.Controls.Add(Me.Documentation47)
        Me.Panel46.Location = New System.Drawing.Point(767, 85)
        Me.Panel46.Name = StringResolver.Decode(-2072617476)
        Me.Panel46.Size = New System.Drawing.Size(743, 100)
        Me.Panel46.TabIndex = 15
        Me.Panel46.Visible = False
        '
        'Documentation47
        '
        Me.Documentation47.BotonAgregar = False
        Me.Documentation47.BotonEliminar = False
        Me.Documentation47.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Documentation47.LineaSeleccionada = 0
        Me.Documentation47.Location = New System.Drawing.Point(0, 0)
        Me.Documentation47.Name = "ocxDocumentacion"
        Me.Documentation47.Size = New System.Drawing.Size(741, 98)
        Me.Documentation47.TabIndex = 0
        '
        'ToolStrip
        '
        Me.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Location = New System.Drawing.Point(0, 27)
        Me.ToolStrip.Name = "tspGeneral"
        Me.ToolStrip.ShowItemToolTips = False
        Me.ToolStrip.Size = New System.Drawing.Size(795, 25)
        Me.ToolStrip.TabIndex = 16
        '
        'RefreshTimer2
        '
        Me.RefreshTimer2.Interval = 200
        '
        'accBoton
        '
        Me.accBoton.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.accBoton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.accBoton.Font = New System.Drawing.Font("Wingdings 2", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.accBoton.Location = New System.Drawing.Point(762, 300)
        Me.accBoton.Name = "accBoton"
        Me.accBoton.Size = New System.Drawing.Size(21, 20)
        Me.accBoton.TabIndex = 122
        Me.accBoton.TabStop = False
        Me.accBoton.Text = "/"
        Me.accBoton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.accBoton.UseVisualStyleBackColor = False
        Me.accBoton.Visible = False
        '
        'FilterPanel
        '
        Me.FilterPanel.Controls.Add(Me.SearchPanel)
        Me.FilterPanel.Controls.Add(Me.DetailPanel)
        Me.FilterPanel.Controls.Add(Me.ButtonPanel)
        Me.FilterPanel.Location = New System.Drawing.Point(344, 68)
        Me.FilterPanel.Name = StringResolver.Decode(-2072639967)
        Me.FilterPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.FilterPanel.Size = New System.Drawing.Size(407, 261)
        Me.FilterPanel.TabIndex = 123
        Me.FilterPanel.Visible = False
        '
        'SearchPanel
        '
        Me.SearchPanel.Controls.Add(Me.GridPanel)
        Me.SearchPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchPanel.Location = New System.Drawing.Point(156, 39)
        Me.SearchPanel.Name = "pnlLista2"
        Me.SearchPanel.Padding = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.SearchPanel.Size = New System.Drawing.Size(241, 212)
        Me.SearchPanel.TabIndex = 0
        '
        'GridPanel
        '
        Me.GridPanel.BackColor = System.Drawing.Color.White
        Me.GridPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridPanel.Location = New System.Drawing.Point(0, 3)
        Me.GridPanel.Name = "pnl441"
        Me.GridPanel.Size = New System.Drawing.Size(238, 206)
        Me.GridPanel.TabIndex = 25
        '
        'DetailPanel
        '
        Me.DetailPanel.Controls.Add(Me.ResultGrid)
        Me.DetailPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.DetailPanel.Location = New System.Drawing.Point(10, 39)
        Me.DetailPanel.Name = "pnl486"
        Me.DetailPanel.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.DetailPanel.Size = New System.Drawing.Size(146, 212)
        Me.DetailPanel.TabIndex = 0
        '
        'ResultGrid
        '
        Me.ResultGrid.AllowUserToAddRows = False
        Me.ResultGrid.AllowUserToDeleteRows = False
        Me.ResultGrid.AllowUserToResizeRows = False
        Me.ResultGrid.BackgroundColor = System.Drawing.Color.White
        Me.ResultGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ResultGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.ResultGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Wingdings 2", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ResultGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.ResultGrid.ColumnHeadersHeight = 33
        Me.ResultGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ResultGrid.ColumnHeadersVisible = False
        Me.ResultGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultGrid.EnableHeadersVisualStyles = False
        Me.ResultGrid.Location = New System.Drawing.Point(0, 0)
        Me.ResultGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.ResultGrid.MultiSelect = False
        Me.ResultGrid.Name = "ResultGrid"
        Me.ResultGrid.RowHeadersVisible = False
        Me.ResultGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font(System.Drawing.SystemFonts.DefaultFont.FontFamily, 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        Me.ResultGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.ResultGrid.RowTemplate.Height = 20
        Me.ResultGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ResultGrid.ShowCellToolTips = False
        Me.ResultGrid.ShowEditingIcon = False
        Me.ResultGrid.Size = New System.Drawing.Size(136, 212)
        Me.ResultGrid.StandardTab = True
        Me.ResultGrid.TabIndex = 108
        '
        'ButtonPanel
        '
        Me.ButtonPanel.AutoSize = True
        Me.ButtonPanel.Controls.Add(Me.SaveButton)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonPanel.Location = New System.Drawing.Point(10, 10)
        Me.ButtonPanel.MinimumSize = New System.Drawing.Size(0, 29)
        Me.ButtonPanel.Name = "pnl556"
        Me.ButtonPanel.Padding = New System.Windows.Forms.Padding(0, 0, 5, 5)
        Me.ButtonPanel.Size = New System.Drawing.Size(387, 29)
        Me.ButtonPanel.TabIndex = 109
        '
        'SaveButton
        '
        Me.SaveButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.SaveButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.SaveButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SaveButton.Location = New System.Drawing.Point(0, 0)
        Me.SaveButton.Name = "btnBuscar"
        Me.SaveButton.Size = New System.Drawing.Size(161, 24)
        Me.SaveButton.TabIndex = 10
        Me.SaveButton.TabStop = False
        Me.SaveButton.Text = "Buscar"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'frmEmpresa
        '
        Me.ClientSize = New System.Drawing.Size(795, 514)
        Me.Controls.Add(Me.Panel31)
        Me.Controls.Add(Me.FilterPanel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.accBoton)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.Panel46)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmEmpresa"
        Me.Controls.SetChildIndex(Me.Panel46, 0)
        Me.Controls.SetChildIndex(Me.ToolStrip, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.FilterPanel, 0)
        Me.Controls.SetChildIndex(Me.Panel31, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.Panel31.ResumeLayout(False)
        Me.Panel32.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        Me.LeftPanel.PerformLayout()
        Me.RightPanel.ResumeLayout(False)
        Me.RightPanel.PerformLayout()
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.CatalogPanel.ResumeLayout(False)
        Me.CatalogPanel.PerformLayout()
        Me.GroupBox34.ResumeLayout(False)
        Me.GroupBox34.PerformLayout()
        Me.DatePanel.ResumeLayout(False)
        Me.DatePanel.PerformLayout()
        Me.TypeGroupBox.ResumeLayout(False)
        Me.TypeGroupBox.PerformLayout()
        Me.CheckPanel.ResumeLayout(False)
        Me.CheckPanel.PerformLayout()
        Me.Panel46.ResumeLayout(False)
        Me.FilterPanel.ResumeLayout(False)
        Me.FilterPanel.PerformLayout()
        Me.SearchPanel.ResumeLayout(False)
        Me.DetailPanel.ResumeLayout(False)
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
