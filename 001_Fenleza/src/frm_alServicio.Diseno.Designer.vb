Partial Class frm_alServicio
    Inherits frm_bsProductoServicio

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Captura1 = New objCaptura.Captura()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ActiveCheck = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ActionButton = New System.Windows.Forms.Button()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.PrintCheck = New System.Windows.Forms.CheckBox()
        Me.CodeBox = New System.Windows.Forms.TextBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.LockCheck = New System.Windows.Forms.CheckBox()
        Me.SaveCheck = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Captura3 = New objCaptura.Captura()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CurrencyDisplay1 = New DrataLor.ocxMostrarMoneda()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Captura2 = New objCaptura.Captura()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.Documentation = New DrataLor.ocxDocumentacion()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.RightPanel = New System.Windows.Forms.Panel()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.BodyPanel = New System.Windows.Forms.Panel()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.GridPanel = New System.Windows.Forms.Panel()
        Me.ValueLabel = New System.Windows.Forms.Label()
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.SummaryPanel = New System.Windows.Forms.Panel()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.Tracker = New ButtonListPanel()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.BodyPanel.SuspendLayout()
        Me.GridPanel.SuspendLayout()
        Me.FilterPanel.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(155, 67)
        Me.Panel1.Name = StringDecoder.GetString(-943684543)
        Me.Panel1.Size = New System.Drawing.Size(734, 382)
        Me.Panel1.TabIndex = 8
        Me.Panel1.Visible = False
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Panel2.Controls.Add(Me.TextBox7)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Captura1)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.ActiveCheck)
        Me.Panel2.Controls.Add(Me.CheckBox1)
        Me.Panel2.Controls.Add(Me.TextBox4)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.TextBox1)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.TextBox2)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.TextBox3)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.TextBox8)
        Me.Panel2.Controls.Add(Me.TextBox9)
        Me.Panel2.Controls.Add(Me.TextBox10)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "tpcGeneral"
        Me.Panel2.Size = New System.Drawing.Size(732, 380)
        Me.Panel2.TabIndex = 0
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.Location = New System.Drawing.Point(169, 233)
        Me.TextBox7.Name = "TextBox22"
        Me.TextBox7.Size = New System.Drawing.Size(133, 20)
        Me.TextBox7.TabIndex = 8
        Me.TextBox7.Tag = "COT"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 387)
        Me.Label1.Name = "Label45"
        Me.Label1.Size = New System.Drawing.Size(160, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Activo"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Captura1
        '
        Me.Captura1.BackColor = System.Drawing.SystemColors.Control
        Me.Captura1.Bloqueado = False
        Me.Captura1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Captura1.ColorFondo = System.Drawing.Color.Empty
        Me.Captura1.ColorTitulo = System.Drawing.Color.Empty
        Me.Captura1.ColumnaSeleccionada = 0
        Me.Captura1.Dibujar = False
        Me.Captura1.LineaSeleccionada = 0
        Me.Captura1.Location = New System.Drawing.Point(170, 284)
        Me.Captura1.Name = "lkcCliente"
        Me.Captura1.NombreColumnaSeleccionada = String.Empty
        Me.Captura1.Size = New System.Drawing.Size(557, 118)
        Me.Captura1.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 262)
        Me.Label2.Name = "Label44"
        Me.Label2.Size = New System.Drawing.Size(160, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Cliente:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ActiveCheck
        '
        Me.ActiveCheck.AutoSize = True
        Me.ActiveCheck.Location = New System.Drawing.Point(258, 261)
        Me.ActiveCheck.Name = "ckdConsolidadoDataTCPDF"
        Me.ActiveCheck.Size = New System.Drawing.Size(276, 17)
        Me.ActiveCheck.TabIndex = 10
        Me.ActiveCheck.TabStop = False
        Me.ActiveCheck.Tag = "FOLCONSDT"
        Me.ActiveCheck.Text = "Foliada con Datos TCPDF"
        Me.ActiveCheck.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(375, 14)
        Me.CheckBox1.Name = "ckdGeneralDataTCPDF"
        Me.CheckBox1.Size = New System.Drawing.Size(96, 17)
        Me.CheckBox1.TabIndex = 1
        Me.CheckBox1.TabStop = False
        Me.CheckBox1.Tag = "FOLGENDT"
        Me.CheckBox1.Text = "Imp. TCPDF"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(169, 259)
        Me.TextBox4.Name = "txtVigencia"
        Me.TextBox4.Size = New System.Drawing.Size(67, 20)
        Me.TextBox4.TabIndex = 9
        Me.TextBox4.Tag = "VIGENCIA"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(237, 262)
        Me.Label8.Name = "Label32"
        Me.Label8.Size = New System.Drawing.Size(15, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "(s)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.Location = New System.Drawing.Point(169, 64)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "txtProductosAsociados"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(482, 85)
        Me.TextBox1.TabIndex = 4
        Me.TextBox1.Tag = "IDPRODASOC"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(3, 235)
        Me.Label15.Name = "Label31"
        Me.Label15.Size = New System.Drawing.Size(160, 15)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Garantía Cumplimiento:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(3, 67)
        Me.Label9.Name = "Label30"
        Me.Label9.Size = New System.Drawing.Size(160, 15)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Folio Consolidado:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(4, 287)
        Me.Label3.Name = "lblClientes"
        Me.Label3.Size = New System.Drawing.Size(160, 44)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Clientes asignados al producto:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(169, 38)
        Me.TextBox2.Name = "txtPrecioSiniva"
        Me.TextBox2.Size = New System.Drawing.Size(482, 20)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Tag = "PRECIOSIVA"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 41)
        Me.Label4.Name = "Label21"
        Me.Label4.Size = New System.Drawing.Size(160, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Precio Sin Iva:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(169, 12)
        Me.TextBox3.Name = "txtSKU"
        Me.TextBox3.Size = New System.Drawing.Size(200, 20)
        Me.TextBox3.TabIndex = 0
        Me.TextBox3.Tag = "SKU"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(576, 14)
        Me.Label5.Name = "Label8"
        Me.Label5.Size = New System.Drawing.Size(75, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Tag = "Precio:"
        Me.Label5.Text = "Precio (+ IVA)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(410, 14)
        Me.Label6.Name = "txtNotas"
        Me.Label6.Size = New System.Drawing.Size(160, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Precio:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(3, 15)
        Me.Label7.Name = "Label20"
        Me.Label7.Size = New System.Drawing.Size(160, 15)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "SKU:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox8
        '
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.Location = New System.Drawing.Point(169, 207)
        Me.TextBox8.Name = "txtPrecio"
        Me.TextBox8.Size = New System.Drawing.Size(222, 20)
        Me.TextBox8.TabIndex = 7
        Me.TextBox8.Tag = ""
        '
        'TextBox9
        '
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.Location = New System.Drawing.Point(169, 181)
        Me.TextBox9.Name = "Label7"
        Me.TextBox9.Size = New System.Drawing.Size(222, 20)
        Me.TextBox9.TabIndex = 6
        Me.TextBox9.Tag = ""
        '
        'TextBox10
        '
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.Location = New System.Drawing.Point(169, 155)
        Me.TextBox10.Name = "txtNoAmparXPoliza"
        Me.TextBox10.Size = New System.Drawing.Size(222, 20)
        Me.TextBox10.TabIndex = 5
        Me.TextBox10.Tag = ""
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(3, 209)
        Me.Label16.Name = "txtNoFirmasXPoliza"
        Me.Label16.Size = New System.Drawing.Size(160, 15)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "Otras Garantías:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(3, 183)
        Me.Label17.Name = "txtNoPolizas"
        Me.Label17.Size = New System.Drawing.Size(160, 15)
        Me.Label17.TabIndex = 12
        Me.Label17.Text = "Garantía Seriedad:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(3, 157)
        Me.Label18.Name = "Label17"
        Me.Label18.Size = New System.Drawing.Size(160, 15)
        Me.Label18.TabIndex = 13
        Me.Label18.Text = "Garantía de Vicios:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ActionButton
        '
        Me.ActionButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ActionButton.Location = New System.Drawing.Point(169, 20)
        Me.ActionButton.Name = "Label16"
        Me.ActionButton.Size = New System.Drawing.Size(318, 22)
        Me.ActionButton.TabIndex = 1
        Me.ActionButton.Text = "Proveedor"
        Me.ActionButton.UseVisualStyleBackColor = False
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Location = New System.Drawing.Point(3, 25)
        Me.CaptionLabel.Name = "Label4"
        Me.CaptionLabel.Size = New System.Drawing.Size(160, 15)
        Me.CaptionLabel.TabIndex = 15
        Me.CaptionLabel.Text = "ID of éste Item:"
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PrintCheck
        '
        Me.PrintCheck.AutoSize = True
        Me.PrintCheck.Location = New System.Drawing.Point(169, 1)
        Me.PrintCheck.Name = "btnProveedor"
        Me.PrintCheck.Size = New System.Drawing.Size(461, 17)
        Me.PrintCheck.TabIndex = 0
        Me.PrintCheck.Tag = "IDPROVEEDOROLD"
        Me.PrintCheck.Text = "Activo"
        Me.PrintCheck.UseVisualStyleBackColor = True
        '
        'CodeBox
        '
        Me.CodeBox.Location = New System.Drawing.Point(169, 22)
        Me.CodeBox.Name = "Label1"
        Me.CodeBox.Size = New System.Drawing.Size(84, 20)
        Me.CodeBox.TabIndex = 0
        Me.CodeBox.Tag = "IDPRIMARIO"
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(3, 22)
        Me.TitleLabel.Name = "Label3"
        Me.TitleLabel.Size = New System.Drawing.Size(160, 27)
        Me.TitleLabel.TabIndex = 14
        Me.TitleLabel.Text = "ID Cliente:"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Panel6)
        Me.Panel3.Location = New System.Drawing.Point(39, 56)
        Me.Panel3.Name = StringDecoder.GetString(-943684102)
        Me.Panel3.Size = New System.Drawing.Size(759, 384)
        Me.Panel3.TabIndex = 9
        '
        'Panel6
        '
        Me.Panel6.AutoScroll = True
        Me.Panel6.Controls.Add(Me.LockCheck)
        Me.Panel6.Controls.Add(Me.SaveCheck)
        Me.Panel6.Controls.Add(Me.Label19)
        Me.Panel6.Controls.Add(Me.TextBox11)
        Me.Panel6.Controls.Add(Me.Label14)
        Me.Panel6.Controls.Add(Me.TextBox6)
        Me.Panel6.Controls.Add(Me.CheckBox3)
        Me.Panel6.Controls.Add(Me.Label10)
        Me.Panel6.Controls.Add(Me.Captura3)
        Me.Panel6.Controls.Add(Me.Label11)
        Me.Panel6.Controls.Add(Me.Label12)
        Me.Panel6.Controls.Add(Me.CurrencyDisplay1)
        Me.Panel6.Controls.Add(Me.Label13)
        Me.Panel6.Controls.Add(Me.TextBox5)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Label21ss"
        Me.Panel6.Size = New System.Drawing.Size(757, 382)
        Me.Panel6.TabIndex = 15
        '
        'LockCheck
        '
        Me.LockCheck.AutoSize = True
        Me.LockCheck.Location = New System.Drawing.Point(165, 290)
        Me.LockCheck.Name = "txtFactibleSicap"
        Me.LockCheck.Size = New System.Drawing.Size(204, 17)
        Me.LockCheck.TabIndex = 14
        Me.LockCheck.Tag = "REGISTRO"
        Me.LockCheck.Text = "Es Factible en CompraNet"
        Me.LockCheck.UseVisualStyleBackColor = True
        '
        'SaveCheck
        '
        Me.SaveCheck.AutoSize = True
        Me.SaveCheck.Location = New System.Drawing.Point(165, 59)
        Me.SaveCheck.Name = "TextBox23"
        Me.SaveCheck.Size = New System.Drawing.Size(207, 17)
        Me.SaveCheck.TabIndex = 2
        Me.SaveCheck.Tag = "APOYOPROD"
        Me.SaveCheck.Text = "Requiere apoyo y subcontratación"
        Me.SaveCheck.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(-1, 267)
        Me.Label19.Name = "Label109"
        Me.Label19.Size = New System.Drawing.Size(160, 15)
        Me.Label19.TabIndex = 13
        Me.Label19.Text = "Ejercicios Afectados:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox11
        '
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox11.Location = New System.Drawing.Point(165, 264)
        Me.TextBox11.Name = "TextBox28"
        Me.TextBox11.Size = New System.Drawing.Size(133, 20)
        Me.TextBox11.TabIndex = 5
        Me.TextBox11.Tag = "EJERANTERIOR"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(1, 36)
        Me.Label14.Name = "Label40"
        Me.Label14.Size = New System.Drawing.Size(160, 15)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "Número de Síntesis:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.Location = New System.Drawing.Point(167, 33)
        Me.TextBox6.Name = "Label41341"
        Me.TextBox6.Size = New System.Drawing.Size(133, 20)
        Me.TextBox6.TabIndex = 1
        Me.TextBox6.Tag = ""
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(165, 246)
        Me.CheckBox3.Name = "TextBox1"
        Me.CheckBox3.Size = New System.Drawing.Size(238, 17)
        Me.CheckBox3.TabIndex = 5
        Me.CheckBox3.Tag = "ESTANDAR"
        Me.CheckBox3.Text = "Ejercicio Anterior al 2012"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(1, 87)
        Me.Label10.Name = "Label6"
        Me.Label10.Size = New System.Drawing.Size(160, 15)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Ejercicios Asociados:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Captura3
        '
        Me.Captura3.BackColor = System.Drawing.SystemColors.Control
        Me.Captura3.Bloqueado = False
        Me.Captura3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Captura3.ColorFondo = System.Drawing.Color.Empty
        Me.Captura3.ColorTitulo = System.Drawing.Color.Empty
        Me.Captura3.ColumnaSeleccionada = 0
        Me.Captura3.Dibujar = False
        Me.Captura3.LineaSeleccionada = 0
        Me.Captura3.Location = New System.Drawing.Point(165, 82)
        Me.Captura3.Name = "lkcEjerciciosControl"
        Me.Captura3.NombreColumnaSeleccionada = String.Empty
        Me.Captura3.Size = New System.Drawing.Size(400, 132)
        Me.Captura3.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(1, 175)
        Me.Label11.Name = "lblSynPatron"
        Me.Label11.Size = New System.Drawing.Size(160, 15)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "Activo"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(-1, 223)
        Me.Label12.Name = "Label11111"
        Me.Label12.Size = New System.Drawing.Size(160, 15)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Ejercicio Actual:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CurrencyDisplay1
        '
        Me.CurrencyDisplay1.AutoSize = True
        Me.CurrencyDisplay1.BackColor = System.Drawing.SystemColors.Window
        Me.CurrencyDisplay1.Location = New System.Drawing.Point(165, 220)
        Me.CurrencyDisplay1.Name = "ocxEjercicio"
        Me.CurrencyDisplay1.Size = New System.Drawing.Size(326, 20)
        Me.CurrencyDisplay1.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(1, 10)
        Me.Label13.Name = "lblDetalleSyn"
        Me.Label13.Size = New System.Drawing.Size(160, 15)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "ID Propietario Síntesis:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.Location = New System.Drawing.Point(167, 7)
        Me.TextBox5.Name = "Label11"
        Me.TextBox5.Size = New System.Drawing.Size(133, 20)
        Me.TextBox5.TabIndex = 0
        Me.TextBox5.Tag = ""
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Location = New System.Drawing.Point(35, 87)
        Me.Panel4.Name = StringDecoder.GetString(-943684837)
        Me.Panel4.Size = New System.Drawing.Size(745, 251)
        Me.Panel4.TabIndex = 11
        '
        'Panel5
        '
        Me.Panel5.AutoScroll = True
        Me.Panel5.AutoSize = True
        Me.Panel5.Controls.Add(Me.CheckBox2)
        Me.Panel5.Controls.Add(Me.Captura2)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel2"
        Me.Panel5.Size = New System.Drawing.Size(743, 249)
        Me.Panel5.TabIndex = 2
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(169, 13)
        Me.CheckBox2.Name = "txtAsignadoCliente"
        Me.CheckBox2.Size = New System.Drawing.Size(173, 17)
        Me.CheckBox2.TabIndex = 0
        Me.CheckBox2.Tag = "CLIENTEESTANDAR"
        Me.CheckBox2.Text = "Asignado por Cliente/Grupo"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Captura2
        '
        Me.Captura2.BackColor = System.Drawing.SystemColors.Control
        Me.Captura2.Bloqueado = False
        Me.Captura2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Captura2.ColorFondo = System.Drawing.Color.Empty
        Me.Captura2.ColorTitulo = System.Drawing.Color.Empty
        Me.Captura2.ColumnaSeleccionada = 0
        Me.Captura2.Dibujar = False
        Me.Captura2.LineaSeleccionada = 0
        Me.Captura2.Location = New System.Drawing.Point(169, 36)
        Me.Captura2.Name = "lkEstandar"
        Me.Captura2.NombreColumnaSeleccionada = String.Empty
        Me.Captura2.Size = New System.Drawing.Size(377, 130)
        Me.Captura2.TabIndex = 1
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 13)
        Me.ToolBar.Name = "ToolStrip2"
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(798, 25)
        Me.ToolBar.TabIndex = 22
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderPanel.Controls.Add(Me.Documentation)
        Me.HeaderPanel.Location = New System.Drawing.Point(270, 465)
        Me.HeaderPanel.Name = StringDecoder.GetString(-943664118)
        Me.HeaderPanel.Size = New System.Drawing.Size(200, 100)
        Me.HeaderPanel.TabIndex = 24
        '
        'Documentation
        '
        Me.Documentation.BotonAgregar = False
        Me.Documentation.BotonEliminar = False
        Me.Documentation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Documentation.LineaSeleccionada = 0
        Me.Documentation.Location = New System.Drawing.Point(0, 0)
        Me.Documentation.Name = "ocxDocumento"
        Me.Documentation.Size = New System.Drawing.Size(198, 98)
        Me.Documentation.TabIndex = 0
        '
        'LeftPanel
        '
        Me.LeftPanel.AutoScroll = True
        Me.LeftPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LeftPanel.Controls.Add(Me.RightPanel)
        Me.LeftPanel.Controls.Add(Me.FooterPanel)
        Me.LeftPanel.Controls.Add(Me.GridPanel)
        Me.LeftPanel.Location = New System.Drawing.Point(418, 79)
        Me.LeftPanel.Name = StringDecoder.GetString(-943658720)
        Me.LeftPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.LeftPanel.Size = New System.Drawing.Size(273, 111)
        Me.LeftPanel.TabIndex = 25
        '
        'RightPanel
        '
        Me.RightPanel.Controls.Add(Me.HintLabel)
        Me.RightPanel.Controls.Add(Me.NameBox)
        Me.RightPanel.Controls.Add(Me.NoteLabel)
        Me.RightPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RightPanel.Location = New System.Drawing.Point(10, 186)
        Me.RightPanel.Name = "pnlDepen"
        Me.RightPanel.Size = New System.Drawing.Size(234, 60)
        Me.RightPanel.TabIndex = 2
        '
        'HintLabel
        '
        Me.HintLabel.Location = New System.Drawing.Point(3, 28)
        Me.HintLabel.Name = "Label2"
        Me.HintLabel.Size = New System.Drawing.Size(160, 15)
        Me.HintLabel.TabIndex = 0
        Me.HintLabel.Text = "Producto/Servicio Principal:"
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameBox
        '
        Me.NameBox.Location = New System.Drawing.Point(169, 25)
        Me.NameBox.Name = "txtIdPrincipal"
        Me.NameBox.Size = New System.Drawing.Size(318, 20)
        Me.NameBox.TabIndex = 0
        Me.NameBox.Tag = "IDPRIMARIO"
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.NoteLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoteLabel.Location = New System.Drawing.Point(0, 0)
        Me.NoteLabel.Name = "Label105"
        Me.NoteLabel.Size = New System.Drawing.Size(162, 16)
        Me.NoteLabel.TabIndex = 4
        Me.NoteLabel.Text = "Producto/Servicio Dependiente:"
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.BodyPanel)
        Me.FooterPanel.Controls.Add(Me.InfoLabel)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FooterPanel.Location = New System.Drawing.Point(10, 84)
        Me.FooterPanel.Name = "pnlCliente"
        Me.FooterPanel.Size = New System.Drawing.Size(234, 102)
        Me.FooterPanel.TabIndex = 1
        '
        'BodyPanel
        '
        Me.BodyPanel.Controls.Add(Me.ActionButton)
        Me.BodyPanel.Controls.Add(Me.CaptionLabel)
        Me.BodyPanel.Controls.Add(Me.PrintCheck)
        Me.BodyPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BodyPanel.Location = New System.Drawing.Point(0, 16)
        Me.BodyPanel.Name = "Panel5"
        Me.BodyPanel.Size = New System.Drawing.Size(234, 48)
        Me.BodyPanel.TabIndex = 0
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.InfoLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoLabel.Location = New System.Drawing.Point(0, 0)
        Me.InfoLabel.Name = "Label10"
        Me.InfoLabel.Size = New System.Drawing.Size(142, 16)
        Me.InfoLabel.TabIndex = 3
        Me.InfoLabel.Text = "Compartido por el Cliente:"
        '
        'GridPanel
        '
        Me.GridPanel.Controls.Add(Me.ValueLabel)
        Me.GridPanel.Controls.Add(Me.CodeBox)
        Me.GridPanel.Controls.Add(Me.TitleLabel)
        Me.GridPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.GridPanel.Location = New System.Drawing.Point(10, 10)
        Me.GridPanel.Name = "Panel1"
        Me.GridPanel.Size = New System.Drawing.Size(234, 74)
        Me.GridPanel.TabIndex = 0
        '
        'ValueLabel
        '
        Me.ValueLabel.AutoSize = True
        Me.ValueLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ValueLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueLabel.Location = New System.Drawing.Point(0, 0)
        Me.ValueLabel.Name = "Label16panel5"
        Me.ValueLabel.Size = New System.Drawing.Size(91, 16)
        Me.ValueLabel.TabIndex = 2
        Me.ValueLabel.Text = "ID del Producto:"
        '
        'FilterPanel
        '
        Me.FilterPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FilterPanel.Controls.Add(Me.DetailPanel)
        Me.FilterPanel.Controls.Add(Me.ButtonPanel)
        Me.FilterPanel.Location = New System.Drawing.Point(59, 350)
        Me.FilterPanel.Name = StringDecoder.GetString(-943658884)
        Me.FilterPanel.Size = New System.Drawing.Size(689, 103)
        Me.FilterPanel.TabIndex = 26
        '
        'DetailPanel
        '
        Me.DetailPanel.Controls.Add(Me.SummaryPanel)
        Me.DetailPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailPanel.Location = New System.Drawing.Point(0, 27)
        Me.DetailPanel.Name = "GroupBox4"
        Me.DetailPanel.Size = New System.Drawing.Size(687, 74)
        Me.DetailPanel.TabIndex = 5
        '
        'SummaryPanel
        '
        Me.SummaryPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SummaryPanel.Location = New System.Drawing.Point(0, 0)
        Me.SummaryPanel.Name = "gbxContratos"
        Me.SummaryPanel.Size = New System.Drawing.Size(687, 74)
        Me.SummaryPanel.TabIndex = 1
        '
        'ButtonPanel
        '
        Me.ButtonPanel.AutoSize = True
        Me.ButtonPanel.BackColor = System.Drawing.Color.White
        Me.ButtonPanel.Controls.Add(Me.Tracker)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonPanel.Location = New System.Drawing.Point(0, 0)
        Me.ButtonPanel.Name = "Panel12"
        Me.ButtonPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.ButtonPanel.Size = New System.Drawing.Size(687, 27)
        Me.ButtonPanel.TabIndex = 106
        Me.ButtonPanel.TabStop = True
        '
        'Tracker
        '
        Me.Tracker.AutoSize = True
        Me.Tracker.BackColor = System.Drawing.Color.White
        Me.Tracker.Dock = System.Windows.Forms.DockStyle.Top
        Me.Tracker.Location = New System.Drawing.Point(5, 5)
        Me.Tracker.Name = "Label16label2"
        Me.Tracker.Size = New System.Drawing.Size(677, 17)
        Me.Tracker.TabIndex = 1
        Me.Tracker.TabStop = False
        '
        'frm_alServicio
        '
        Me.ClientSize = New System.Drawing.Size(798, 519)
        Me.Controls.Add(Me.FilterPanel)
        Me.Controls.Add(Me.LeftPanel)
        Me.Controls.Add(Me.ToolBar)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Name = "frm_alServicio"
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.Panel4, 0)
        Me.Controls.SetChildIndex(Me.HeaderPanel, 0)
        Me.Controls.SetChildIndex(Me.ToolBar, 0)
        Me.Controls.SetChildIndex(Me.LeftPanel, 0)
        Me.Controls.SetChildIndex(Me.FilterPanel, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        Me.RightPanel.ResumeLayout(False)
        Me.RightPanel.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.FooterPanel.PerformLayout()
        Me.BodyPanel.ResumeLayout(False)
        Me.BodyPanel.PerformLayout()
        Me.GridPanel.ResumeLayout(False)
        Me.GridPanel.PerformLayout()
        Me.FilterPanel.ResumeLayout(False)
        Me.FilterPanel.PerformLayout()
        Me.DetailPanel.ResumeLayout(False)
        Me.ButtonPanel.ResumeLayout(False)
        Me.ButtonPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
