Partial Class frmFolioFiscal
    Inherits frmDatos

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.panel_Principal = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.chkRendPlazos = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.pnlBanco = New System.Windows.Forms.Panel()
        Me.ComboNombreBanco = New System.Windows.Forms.ComboBox()
        Me.lblNombreBanco = New System.Windows.Forms.Label()
        Me.lblBanco = New System.Windows.Forms.Label()
        Me.pnlConcepto = New System.Windows.Forms.Panel()
        Me.cboConceptoDividendo = New System.Windows.Forms.ComboBox()
        Me.lblConceptoDividendoNombre = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.lblFechaCuentas = New System.Windows.Forms.Label()
        Me.Panel_Subtitulo = New System.Windows.Forms.Panel()
        Me.cmdDeseleccionar = New System.Windows.Forms.Button()
        Me.Label_Subtitulo = New System.Windows.Forms.Label()
        Me.lblGenerado = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.chkOtrasCuentas = New System.Windows.Forms.CheckBox()
        Me.gb_Extra_Agregar = New System.Windows.Forms.Panel()
        Me.rdb_d_Meses = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.rdb_d_Anuales = New System.Windows.Forms.RadioButton()
        Me.rdb_d_Quincenal = New System.Windows.Forms.RadioButton()
        Me.chkOtrasDeudas = New System.Windows.Forms.CheckBox()
        Me.chkOtrosPasivos = New System.Windows.Forms.CheckBox()
        Me.chkDividendos = New System.Windows.Forms.CheckBox()
        Me.chkOtroDeposito = New System.Windows.Forms.CheckBox()
        Me.chkOtrasInversiones = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.rdb_Bonos_Normal = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.txtActFin = New System.Windows.Forms.TextBox()
        Me.lblActFin = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlFichas = New System.Windows.Forms.Panel()
        Me.tlbOpciones = New System.Windows.Forms.ToolStrip()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lstHistoriaNoobra = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.cmdSelecTodosHistoria = New System.Windows.Forms.Button()
        Me.cmdQuitaSelecHistoria = New System.Windows.Forms.Button()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.ocx_HTML_II = New DrataLor.ocxHTML()
        Me.pnlUsuarioCFD = New System.Windows.Forms.Panel()
        Me.txtUsuarioCFD = New System.Windows.Forms.TextBox()
        Me.lblUsuarioCFD = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.panel_Principal.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.pnlBanco.SuspendLayout()
        Me.pnlConcepto.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel_Subtitulo.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.gb_Extra_Agregar.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.pnlFichas.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.pnlUsuarioCFD.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 52)
        Me.Panel1.Name = StringResolver.Decode(-2072616424)
        Me.Panel1.Size = New System.Drawing.Size(700, 620)
        Me.Panel1.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Panel2.Controls.Add(Me.panel_Principal)
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Controls.Add(Me.pnlBanco)
        Me.Panel2.Controls.Add(Me.pnlConcepto)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.Panel_Subtitulo)
        Me.Panel2.Controls.Add(Me.Panel7)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel_Todos"
        Me.Panel2.Size = New System.Drawing.Size(698, 618)
        Me.Panel2.TabIndex = 0
        '
        'panel_Principal
        '
        Me.panel_Principal.AutoSize = True
        Me.panel_Principal.Controls.Add(Me.Button1)
        Me.panel_Principal.Controls.Add(Me.CheckBox4)
        Me.panel_Principal.Controls.Add(Me.TextBox7)
        Me.panel_Principal.Controls.Add(Me.Label10)
        Me.panel_Principal.Controls.Add(Me.CheckBox1)
        Me.panel_Principal.Controls.Add(Me.chkRendPlazos)
        Me.panel_Principal.Controls.Add(Me.CheckBox3)
        Me.panel_Principal.Controls.Add(Me.CheckBox2)
        Me.panel_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_Principal.Location = New System.Drawing.Point(0, 570)
        Me.panel_Principal.Name = "panel_Principal"
        Me.panel_Principal.Size = New System.Drawing.Size(681, 141)
        Me.panel_Principal.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Location = New System.Drawing.Point(436, 3)
        Me.Button1.Name = "cmdDeseleccionarInt02"
        Me.Button1.Size = New System.Drawing.Size(27, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.UseVisualStyleBackColor = False
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(169, 31)
        Me.CheckBox4.Name = "chkReferenciaInt"
        Me.CheckBox4.Size = New System.Drawing.Size(277, 17)
        Me.CheckBox4.TabIndex = 2
        Me.CheckBox4.Tag = "Referencia de los Intereses"
        Me.CheckBox4.Text = "Sólo si existen Intereses Bancarios sin procesar"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'TextBox7
        '
        Me.TextBox7.BackColor = System.Drawing.Color.White
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.Location = New System.Drawing.Point(169, 5)
        Me.TextBox7.Name = "txtReferenciaInt"
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.Size = New System.Drawing.Size(261, 20)
        Me.TextBox7.TabIndex = 0
        Me.TextBox7.Tag = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(2, 7)
        Me.Label10.Name = "lblReferenciaInt"
        Me.Label10.Size = New System.Drawing.Size(160, 15)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Referencia para Intereses:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(168, 100)
        Me.CheckBox1.Name = "chkConceptoAhorro"
        Me.CheckBox1.Size = New System.Drawing.Size(96, 17)
        Me.CheckBox1.TabIndex = 5
        Me.CheckBox1.Tag = "CONCEPTO: Ahorro Ingreso/Retiro"
        Me.CheckBox1.Text = "Ahorro Pasivo."
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'chkRendPlazos
        '
        Me.chkRendPlazos.AutoSize = True
        Me.chkRendPlazos.Location = New System.Drawing.Point(168, 54)
        Me.chkRendPlazos.Name = "chkRendPlazos"
        Me.chkRendPlazos.Size = New System.Drawing.Size(317, 17)
        Me.chkRendPlazos.TabIndex = 3
        Me.chkRendPlazos.Tag = "CONCEPTO: Rendimiento de Plazos Bancarios/Fondos de Inversiones"
        Me.chkRendPlazos.Text = "Rendimientos de Plazos Bancarios / Fondos de Inversiones"
        Me.chkRendPlazos.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(168, 121)
        Me.CheckBox3.Name = "chkTasaInt"
        Me.CheckBox3.Size = New System.Drawing.Size(95, 17)
        Me.CheckBox3.TabIndex = 6
        Me.CheckBox3.Tag = "CONCEPTO: Intereses Generales"
        Me.CheckBox3.Text = "Tasa de Interés"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(168, 77)
        Me.CheckBox2.Name = "chkPrestamos"
        Me.CheckBox2.Size = New System.Drawing.Size(94, 17)
        Me.CheckBox2.TabIndex = 4
        Me.CheckBox2.Tag = "CONCEPTO: Amortizaciones y Pagos a Pasivos"
        Me.CheckBox2.Text = "Amortizaciones"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Button2)
        Me.Panel6.Controls.Add(Me.Label11)
        Me.Panel6.Controls.Add(Me.TextBox8)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 542)
        Me.Panel6.Name = "panel_NumRegIdentFiscal"
        Me.Panel6.Size = New System.Drawing.Size(681, 28)
        Me.Panel6.TabIndex = 6
        Me.Panel6.Tag = ""
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Location = New System.Drawing.Point(436, -1)
        Me.Button2.Name = "cmdDeseleccionarNumRegIdentFiscal01"
        Me.Button2.Size = New System.Drawing.Size(27, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(2, 5)
        Me.Label11.Name = "lblNumRegIdentFiscal"
        Me.Label11.Size = New System.Drawing.Size(160, 15)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Num. Reg. Ident. Fiscal:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox8
        '
        Me.TextBox8.BackColor = System.Drawing.Color.White
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.Location = New System.Drawing.Point(169, 2)
        Me.TextBox8.Name = "txtNumRegIdentFiscal"
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.Size = New System.Drawing.Size(261, 20)
        Me.TextBox8.TabIndex = 0
        Me.TextBox8.Tag = ""
        '
        'pnlBanco
        '
        Me.pnlBanco.AutoSize = True
        Me.pnlBanco.Controls.Add(Me.ComboNombreBanco)
        Me.pnlBanco.Controls.Add(Me.lblNombreBanco)
        Me.pnlBanco.Controls.Add(Me.lblBanco)
        Me.pnlBanco.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBanco.Location = New System.Drawing.Point(0, 483)
        Me.pnlBanco.Name = "Panel5"
        Me.pnlBanco.Size = New System.Drawing.Size(681, 59)
        Me.pnlBanco.TabIndex = 5
        '
        'ComboNombreBanco
        '
        Me.ComboNombreBanco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNombreBanco.FormattingEnabled = True
        Me.ComboNombreBanco.Location = New System.Drawing.Point(169, 3)
        Me.ComboNombreBanco.Name = "ComboNombreBanco"
        Me.ComboNombreBanco.Size = New System.Drawing.Size(289, 21)
        Me.ComboNombreBanco.TabIndex = 0
        Me.ComboNombreBanco.Tag = "NOMENCLATURA: Nombre del Banco"
        '
        'lblNombreBanco
        '
        Me.lblNombreBanco.Location = New System.Drawing.Point(166, 28)
        Me.lblNombreBanco.Name = "lblNombreBanco"
        Me.lblNombreBanco.Size = New System.Drawing.Size(362, 31)
        Me.lblNombreBanco.TabIndex = 4
        Me.lblNombreBanco.Text = "Indique si es necesario documentar el nombre del Banco, durante la creación del F" & _
    "olio Fiscal."
        '
        'lblBanco
        '
        Me.lblBanco.Location = New System.Drawing.Point(3, 6)
        Me.lblBanco.Name = "Label7"
        Me.lblBanco.Size = New System.Drawing.Size(160, 15)
        Me.lblBanco.TabIndex = 4
        Me.lblBanco.Text = "Nombre del Banco:"
        Me.lblBanco.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlConcepto
        '
        Me.pnlConcepto.AutoSize = True
        Me.pnlConcepto.Controls.Add(Me.cboConceptoDividendo)
        Me.pnlConcepto.Controls.Add(Me.lblConceptoDividendoNombre)
        Me.pnlConcepto.Controls.Add(Me._btReferencia)
        Me.pnlConcepto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlConcepto.Location = New System.Drawing.Point(0, 456)
        Me.pnlConcepto.Name = "Panel3"
        Me.pnlConcepto.Size = New System.Drawing.Size(681, 27)
        Me.pnlConcepto.TabIndex = 4
        Me.pnlConcepto.Visible = False
        '
        'cboConceptoDividendo
        '
        Me.cboConceptoDividendo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConceptoDividendo.FormattingEnabled = True
        Me.cboConceptoDividendo.Location = New System.Drawing.Point(169, 3)
        Me.cboConceptoDividendo.Name = "cboConceptoDividendo"
        Me.cboConceptoDividendo.Size = New System.Drawing.Size(289, 21)
        Me.cboConceptoDividendo.TabIndex = 0
        Me.cboConceptoDividendo.Tag = "FISCAL: Concepto dependiendo del Periodo de los Dividendos Decretados"
        '
        'lblConceptoDividendoNombre
        '
        Me.lblConceptoDividendoNombre.Location = New System.Drawing.Point(3, 6)
        Me.lblConceptoDividendoNombre.Name = "lblConceptoDividendoNombre"
        Me.lblConceptoDividendoNombre.Size = New System.Drawing.Size(160, 15)
        Me.lblConceptoDividendoNombre.TabIndex = 4
        Me.lblConceptoDividendoNombre.Text = "Concepto:"
        Me.lblConceptoDividendoNombre.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel4
        '
        Me.Panel4.AutoSize = True
        Me.Panel4.Controls.Add(Me.ComboBox1)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me._btCuentaContable)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 429)
        Me.Panel4.Name = "Panel8"
        Me.Panel4.Size = New System.Drawing.Size(681, 27)
        Me.Panel4.TabIndex = 3
        Me.Panel4.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(169, 3)
        Me.ComboBox1.Name = "comboValor"
        Me.ComboBox1.Size = New System.Drawing.Size(289, 21)
        Me.ComboBox1.TabIndex = 0
        Me.ComboBox1.Tag = "FISCAL: Monto de los Dividendos"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 6)
        Me.Label4.Name = "Label10"
        Me.Label4.Size = New System.Drawing.Size(160, 15)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Monto:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_btCuentaContable
        '
        Me._btCuentaContable.Location = New System.Drawing.Point(464, 2)
        Me._btCuentaContable.Name = "btCuentaContable"
        Me._btCuentaContable.Size = New System.Drawing.Size(27, 23)
        Me._btCuentaContable.TabIndex = 5
        '
        '_btReferencia
        '
        Me._btReferencia.Location = New System.Drawing.Point(464, 2)
        Me._btReferencia.Name = "btReferencia"
        Me._btReferencia.Size = New System.Drawing.Size(27, 23)
        Me._btReferencia.TabIndex = 5
        '
        'Panel5
        '
        Me.Panel5.AutoSize = True
        Me.Panel5.Controls.Add(Me.DateTimePicker1)
        Me.Panel5.Controls.Add(Me.lblFechaCuentas)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 403)
        Me.Panel5.Name = "Panel12"
        Me.Panel5.Size = New System.Drawing.Size(681, 26)
        Me.Panel5.TabIndex = 2
        Me.Panel5.Visible = False
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(168, 3)
        Me.DateTimePicker1.Name = "dtpFechaCuentas"
        Me.DateTimePicker1.Size = New System.Drawing.Size(97, 20)
        Me.DateTimePicker1.TabIndex = 0
        Me.DateTimePicker1.Tag = ""
        '
        'lblFechaCuentas
        '
        Me.lblFechaCuentas.Location = New System.Drawing.Point(2, 6)
        Me.lblFechaCuentas.Name = "lblFechaCuentas"
        Me.lblFechaCuentas.Size = New System.Drawing.Size(160, 15)
        Me.lblFechaCuentas.TabIndex = 4
        Me.lblFechaCuentas.Text = "Fecha de Ingreso/Retiro:"
        Me.lblFechaCuentas.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel_Subtitulo
        '
        Me.Panel_Subtitulo.Controls.Add(Me.cmdDeseleccionar)
        Me.Panel_Subtitulo.Controls.Add(Me.Label_Subtitulo)
        Me.Panel_Subtitulo.Controls.Add(Me.lblGenerado)
        Me.Panel_Subtitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_Subtitulo.Location = New System.Drawing.Point(0, 374)
        Me.Panel_Subtitulo.Name = "Panel_Subtitulo"
        Me.Panel_Subtitulo.Size = New System.Drawing.Size(681, 29)
        Me.Panel_Subtitulo.TabIndex = 1
        Me.Panel_Subtitulo.Visible = False
        '
        'cmdDeseleccionar
        '
        Me.cmdDeseleccionar.Location = New System.Drawing.Point(371, 3)
        Me.cmdDeseleccionar.Name = "cmdDeseleccionar"
        Me.cmdDeseleccionar.Size = New System.Drawing.Size(157, 23)
        Me.cmdDeseleccionar.TabIndex = 6
        Me.cmdDeseleccionar.Text = "Quitar Seleccionados"
        Me.cmdDeseleccionar.UseVisualStyleBackColor = True
        '
        'Label_Subtitulo
        '
        Me.Label_Subtitulo.AutoSize = True
        Me.Label_Subtitulo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Subtitulo.Location = New System.Drawing.Point(166, 8)
        Me.Label_Subtitulo.Name = "Label_Subtitulo"
        Me.Label_Subtitulo.Size = New System.Drawing.Size(45, 13)
        Me.Label_Subtitulo.TabIndex = 5
        Me.Label_Subtitulo.Text = "Label5"
        '
        'lblGenerado
        '
        Me.lblGenerado.Location = New System.Drawing.Point(3, 8)
        Me.lblGenerado.Name = "Label4"
        Me.lblGenerado.Size = New System.Drawing.Size(160, 15)
        Me.lblGenerado.TabIndex = 4
        Me.lblGenerado.Text = "Se Generó a partir de:"
        Me.lblGenerado.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel7
        '
        Me.Panel7.AutoSize = True
        Me.Panel7.Controls.Add(Me.chkOtrasCuentas)
        Me.Panel7.Controls.Add(Me.gb_Extra_Agregar)
        Me.Panel7.Controls.Add(Me.chkOtrasDeudas)
        Me.Panel7.Controls.Add(Me.chkOtrosPasivos)
        Me.Panel7.Controls.Add(Me.chkDividendos)
        Me.Panel7.Controls.Add(Me.chkOtroDeposito)
        Me.Panel7.Controls.Add(Me.chkOtrasInversiones)
        Me.Panel7.Controls.Add(Me.Label8)
        Me.Panel7.Controls.Add(Me.TextBox1)
        Me.Panel7.Controls.Add(Me.Label6)
        Me.Panel7.Controls.Add(Me.Panel3)
        Me.Panel7.Controls.Add(Me.Label5)
        Me.Panel7.Controls.Add(Me.TextBox5)
        Me.Panel7.Controls.Add(Me.Label2)
        Me.Panel7.Controls.Add(Me.Label1)
        Me.Panel7.Controls.Add(Me.Label7)
        Me.Panel7.Controls.Add(Me.TextBox4)
        Me.Panel7.Controls.Add(Me.Label9)
        Me.Panel7.Controls.Add(Me.TextBox6)
        Me.Panel7.Controls.Add(Me.TextBox2)
        Me.Panel7.Controls.Add(Me.TextBox3)
        Me.Panel7.Controls.Add(Me._nuFolio)
        Me.Panel7.Controls.Add(Me._rdSerieVacia)
        Me.Panel7.Controls.Add(Me._rdSerieSel)
        Me.Panel7.Controls.Add(Me._rdSerieTim)
        Me.Panel7.Controls.Add(Me._btCertificado)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel6"
        Me.Panel7.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel7.Size = New System.Drawing.Size(681, 374)
        Me.Panel7.TabIndex = 0
        '
        'chkOtrasCuentas
        '
        Me.chkOtrasCuentas.AutoSize = True
        Me.chkOtrasCuentas.Location = New System.Drawing.Point(167, 297)
        Me.chkOtrasCuentas.Name = "chkOtrasCuentas"
        Me.chkOtrasCuentas.Size = New System.Drawing.Size(118, 17)
        Me.chkOtrasCuentas.TabIndex = 13
        Me.chkOtrasCuentas.Tag = "Otros Ingresos Entregados y donativos no deducibles"
        Me.chkOtrasCuentas.Text = "Donativos No Ded."
        Me.chkOtrasCuentas.UseVisualStyleBackColor = True
        '
        'gb_Extra_Agregar
        '
        Me.gb_Extra_Agregar.Controls.Add(Me.rdb_d_Meses)
        Me.gb_Extra_Agregar.Controls.Add(Me.RadioButton4)
        Me.gb_Extra_Agregar.Controls.Add(Me.RadioButton3)
        Me.gb_Extra_Agregar.Controls.Add(Me.rdb_d_Anuales)
        Me.gb_Extra_Agregar.Controls.Add(Me.rdb_d_Quincenal)
        Me.gb_Extra_Agregar.Location = New System.Drawing.Point(169, 113)
        Me.gb_Extra_Agregar.Name = "gb_Extra_Agregar"
        Me.gb_Extra_Agregar.Size = New System.Drawing.Size(459, 63)
        Me.gb_Extra_Agregar.TabIndex = 6
        Me.gb_Extra_Agregar.Tag = "FISCAL: Periodo de Decreto de Dividendos. Para su distintiva"
        '
        'rdb_d_Meses
        '
        Me.rdb_d_Meses.AutoSize = True
        Me.rdb_d_Meses.Location = New System.Drawing.Point(3, 46)
        Me.rdb_d_Meses.Name = "rdb_d_Meses"
        Me.rdb_d_Meses.Size = New System.Drawing.Size(73, 17)
        Me.rdb_d_Meses.TabIndex = 2
        Me.rdb_d_Meses.TabStop = True
        Me.rdb_d_Meses.Text = "Mensuales"
        Me.rdb_d_Meses.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(3, 0)
        Me.RadioButton4.Name = "rdb_d_Semanales"
        Me.RadioButton4.Size = New System.Drawing.Size(114, 17)
        Me.RadioButton4.TabIndex = 0
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "Semanales (Viernes)"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(181, 23)
        Me.RadioButton3.Name = "rdb_d_Decadas"
        Me.RadioButton3.Size = New System.Drawing.Size(150, 17)
        Me.RadioButton3.TabIndex = 1
        Me.RadioButton3.Text = "Decadales (10, 20 y 30)"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'rdb_d_Anuales
        '
        Me.rdb_d_Anuales.AutoSize = True
        Me.rdb_d_Anuales.Location = New System.Drawing.Point(3, 23)
        Me.rdb_d_Anuales.Name = "rdb_d_Anuales"
        Me.rdb_d_Anuales.Size = New System.Drawing.Size(73, 17)
        Me.rdb_d_Anuales.TabIndex = 1
        Me.rdb_d_Anuales.TabStop = True
        Me.rdb_d_Anuales.Text = "Anuales"
        Me.rdb_d_Anuales.UseVisualStyleBackColor = True
        '
        'rdb_d_Quincenal
        '
        Me.rdb_d_Quincenal.AutoSize = True
        Me.rdb_d_Quincenal.Location = New System.Drawing.Point(181, 0)
        Me.rdb_d_Quincenal.Name = "rdb_d_Quincenal"
        Me.rdb_d_Quincenal.Size = New System.Drawing.Size(255, 17)
        Me.rdb_d_Quincenal.TabIndex = 2
        Me.rdb_d_Quincenal.Text = "Quincenales (Fin de Mes y 15 de cada Mes)"
        Me.rdb_d_Quincenal.UseVisualStyleBackColor = True
        '
        'chkOtrasDeudas
        '
        Me.chkOtrasDeudas.AutoSize = True
        Me.chkOtrasDeudas.Location = New System.Drawing.Point(167, 274)
        Me.chkOtrasDeudas.Name = "chkOtrasDeudas"
        Me.chkOtrasDeudas.Size = New System.Drawing.Size(138, 17)
        Me.chkOtrasDeudas.TabIndex = 12
        Me.chkOtrasDeudas.Tag = "CONCEPTO: Otras Cuentas por Pagar Documentados"
        Me.chkOtrasDeudas.Text = "Otras Cuentas por Pagar"
        Me.chkOtrasDeudas.UseVisualStyleBackColor = True
        '
        'chkOtrosPasivos
        '
        Me.chkOtrosPasivos.AutoSize = True
        Me.chkOtrosPasivos.Location = New System.Drawing.Point(167, 251)
        Me.chkOtrosPasivos.Name = "chkOtrosPasivos"
        Me.chkOtrosPasivos.Size = New System.Drawing.Size(146, 17)
        Me.chkOtrosPasivos.TabIndex = 11
        Me.chkOtrosPasivos.Tag = "CONCEPTO: Otros Pasivos no Arrendados."
        Me.chkOtrosPasivos.Text = "Amortizaciones de Pasivos"
        Me.chkOtrosPasivos.UseVisualStyleBackColor = True
        '
        'chkDividendos
        '
        Me.chkDividendos.AutoSize = True
        Me.chkDividendos.Location = New System.Drawing.Point(167, 228)
        Me.chkDividendos.Name = "chkDividendos"
        Me.chkDividendos.Size = New System.Drawing.Size(151, 17)
        Me.chkDividendos.TabIndex = 10
        Me.chkDividendos.Tag = "CONCEPTO: Entrega de Dividendos a Socios"
        Me.chkDividendos.Text = "Entrega/Pago de Dividendos"
        Me.chkDividendos.UseVisualStyleBackColor = True
        '
        'chkOtroDeposito
        '
        Me.chkOtroDeposito.AutoSize = True
        Me.chkOtroDeposito.Location = New System.Drawing.Point(167, 205)
        Me.chkOtroDeposito.Name = "chkOtroDeposito"
        Me.chkOtroDeposito.Size = New System.Drawing.Size(155, 17)
        Me.chkOtroDeposito.TabIndex = 9
        Me.chkOtroDeposito.Tag = "CONCEPTO: Pago de Otros Depositos en Garantía a Largo Plazo"
        Me.chkOtroDeposito.Text = "Otros Otros Depósitos LP"
        Me.chkOtroDeposito.UseVisualStyleBackColor = True
        '
        'chkOtrasInversiones
        '
        Me.chkOtrasInversiones.AutoSize = True
        Me.chkOtrasInversiones.Location = New System.Drawing.Point(168, 182)
        Me.chkOtrasInversiones.Name = "chkOtrasInversiones"
        Me.chkOtrasInversiones.Size = New System.Drawing.Size(113, 17)
        Me.chkOtrasInversiones.TabIndex = 8
        Me.chkOtrasInversiones.Tag = "CONCEPTO: Otras Inversiones a Largo Plazo"
        Me.chkOtrasInversiones.Text = "Otras Inversiones"
        Me.chkOtrasInversiones.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(3, 64)
        Me.Label8.Name = "Label34"
        Me.Label8.Size = New System.Drawing.Size(160, 15)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Especificos:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(169, 10)
        Me.TextBox1.Name = "txtOtraCuenta"
        Me.TextBox1.Size = New System.Drawing.Size(89, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Tag = "CONCEPTO: Otras Cuentas de Cualquier Tipo. Para DR.."
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(0, 349)
        Me.Label6.Name = "Label9"
        Me.Label6.Size = New System.Drawing.Size(160, 15)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Consulta:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.RadioButton1)
        Me.Panel3.Controls.Add(Me.rdb_Bonos_Normal)
        Me.Panel3.Location = New System.Drawing.Point(292, 16)
        Me.Panel3.Name = "rdbsBonos"
        Me.Panel3.Size = New System.Drawing.Size(200, 40)
        Me.Panel3.TabIndex = 1
        Me.Panel3.Tag = "Capturar Bonos: Con Todos los datos, o Sólo Relevantes."
        Me.Panel3.Visible = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(0, 23)
        Me.RadioButton1.Name = "rdb_Bonos_Todos"
        Me.RadioButton1.Size = New System.Drawing.Size(78, 17)
        Me.RadioButton1.TabIndex = 1
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Con Todos"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'rdb_Bonos_Normal
        '
        Me.rdb_Bonos_Normal.AutoSize = True
        Me.rdb_Bonos_Normal.Location = New System.Drawing.Point(0, 0)
        Me.rdb_Bonos_Normal.Name = "rdb_Bonos_Normal"
        Me.rdb_Bonos_Normal.Size = New System.Drawing.Size(60, 17)
        Me.rdb_Bonos_Normal.TabIndex = 0
        Me.rdb_Bonos_Normal.TabStop = True
        Me.rdb_Bonos_Normal.Text = "Normal"
        Me.rdb_Bonos_Normal.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(2, 322)
        Me.Label5.Name = "Label8"
        Me.Label5.Size = New System.Drawing.Size(160, 15)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Zona Postal:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(167, 346)
        Me.TextBox5.Name = "txtBonos"
        Me.TextBox5.Size = New System.Drawing.Size(95, 20)
        Me.TextBox5.TabIndex = 15
        Me.TextBox5.Tag = "ISR: Retenciones. Ocurren por cada Depósito Generado. Importante llevar un control" & _
    " de las Retenciones y sus  comprobantes. Especificación."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(275, 69)
        Me.Label2.Name = "Label3"
        Me.Label2.Size = New System.Drawing.Size(160, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Especificaciones de la Partida."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label2.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 13)
        Me.Label1.Name = "Label2"
        Me.Label1.Size = New System.Drawing.Size(160, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Folio Fiscal:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(3, 90)
        Me.Label7.Name = "Label33"
        Me.Label7.Size = New System.Drawing.Size(160, 15)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Deudas:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(167, 320)
        Me.TextBox4.Name = "comboDePasivos"
        Me.TextBox4.Size = New System.Drawing.Size(133, 20)
        Me.TextBox4.TabIndex = 14
        Me.TextBox4.Tag = "Datos de Perfil: Fiscal. Amortizaciones generadas a partir de un Pasivo a Largo Pl" & _
    "azo."
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(3, 39)
        Me.Label9.Name = "Label32"
        Me.Label9.Size = New System.Drawing.Size(160, 15)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Nombre:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(169, 36)
        Me.TextBox6.Name = "txtDeudasNombre"
        Me.TextBox6.Size = New System.Drawing.Size(89, 20)
        Me.TextBox6.TabIndex = 2
        Me.TextBox6.Tag = "Total de Pasivos Vigentes a Largo Plazo."
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(169, 87)
        Me.TextBox2.Name = "txtDeudasValor"
        Me.TextBox2.Size = New System.Drawing.Size(89, 20)
        Me.TextBox2.TabIndex = 5
        Me.TextBox2.Tag = "ACTIVO: Funcionario/Socio. Documenta una Deuda a Largo Plazo"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(169, 62)
        Me.TextBox3.Name = "txtPasivosValor"
        Me.TextBox3.Size = New System.Drawing.Size(89, 20)
        Me.TextBox3.TabIndex = 4
        Me.TextBox3.Tag = "Total de Pasivos vigentes hasta una Año."
        '
        '_nuFolio
        '
        Me._nuFolio.Location = New System.Drawing.Point(500, 10)
        Me._nuFolio.Name = "nuFolio"
        Me._nuFolio.Size = New System.Drawing.Size(89, 20)
        Me._nuFolio.TabIndex = 16
        '
        '_rdSerieVacia
        '
        Me._rdSerieVacia.Location = New System.Drawing.Point(500, 36)
        Me._rdSerieVacia.Name = "rdSerieVacia"
        Me._rdSerieVacia.Size = New System.Drawing.Size(150, 17)
        Me._rdSerieVacia.TabIndex = 17
        '
        '_rdSerieSel
        '
        Me._rdSerieSel.Location = New System.Drawing.Point(500, 59)
        Me._rdSerieSel.Name = "rdSerieSel"
        Me._rdSerieSel.Size = New System.Drawing.Size(150, 17)
        Me._rdSerieSel.TabIndex = 18
        '
        '_rdSerieTim
        '
        Me._rdSerieTim.Location = New System.Drawing.Point(500, 82)
        Me._rdSerieTim.Name = "rdSerieTim"
        Me._rdSerieTim.Size = New System.Drawing.Size(150, 17)
        Me._rdSerieTim.TabIndex = 19
        '
        '_btCertificado
        '
        Me._btCertificado.Location = New System.Drawing.Point(340, 182)
        Me._btCertificado.Name = "btCertificado"
        Me._btCertificado.Size = New System.Drawing.Size(157, 23)
        Me._btCertificado.TabIndex = 20
        '
        'Panel8
        '
        Me.Panel8.AutoScroll = True
        Me.Panel8.Controls.Add(Me.Label47)
        Me.Panel8.Controls.Add(Me.ListView1)
        Me.Panel8.Controls.Add(Me.Button3)
        Me.Panel8.Controls.Add(Me.Button4)
        Me.Panel8.Controls.Add(Me.txtActFin)
        Me.Panel8.Controls.Add(Me.lblActFin)
        Me.Panel8.Controls.Add(Me.TextBox9)
        Me.Panel8.Controls.Add(Me.Label12)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel11"
        Me.Panel8.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel8.Size = New System.Drawing.Size(411, 107)
        Me.Panel8.TabIndex = 4
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(3, 63)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(160, 67)
        Me.Label47.TabIndex = 9
        Me.Label47.Text = "Relacionadas:"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(169, 63)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "lstFichas"
        Me.ListView1.Size = New System.Drawing.Size(339, 96)
        Me.ListView1.TabIndex = 2
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 300
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Location = New System.Drawing.Point(514, 85)
        Me.Button3.Name = "cmd_Modificar03"
        Me.Button3.Size = New System.Drawing.Size(27, 23)
        Me.Button3.TabIndex = 4
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.SystemColors.Control
        Me.Button4.Location = New System.Drawing.Point(514, 63)
        Me.Button4.Name = "cmd_Cancelar03"
        Me.Button4.Size = New System.Drawing.Size(27, 23)
        Me.Button4.TabIndex = 3
        Me.Button4.UseVisualStyleBackColor = False
        '
        'txtActFin
        '
        Me.txtActFin.Location = New System.Drawing.Point(168, 37)
        Me.txtActFin.Name = "txtActFin"
        Me.txtActFin.Size = New System.Drawing.Size(95, 20)
        Me.txtActFin.TabIndex = 1
        Me.txtActFin.Tag = "ACTIVO: Final. Se genera en bases a un saldo final para realizar una cuenta de ca" & _
    "ja."
        '
        'lblActFin
        '
        Me.lblActFin.Location = New System.Drawing.Point(3, 39)
        Me.lblActFin.Name = "lblActFin"
        Me.lblActFin.Size = New System.Drawing.Size(160, 14)
        Me.lblActFin.TabIndex = 5
        Me.lblActFin.Text = "Activo Final:"
        Me.lblActFin.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(168, 11)
        Me.TextBox9.Name = "txtActSaldo"
        Me.TextBox9.Size = New System.Drawing.Size(95, 20)
        Me.TextBox9.TabIndex = 0
        Me.TextBox9.Tag = "ACTIVO: Saldo. Fiscal. Se genera en bases a saldos y Cortes que originan el Primer" & _
    " Movimiento fiscal."
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(3, 4)
        Me.Label12.Name = "Label68"
        Me.Label12.Size = New System.Drawing.Size(160, 32)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Activos:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlFichas
        '
        Me.pnlFichas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFichas.Controls.Add(Me.Panel8)
        Me.pnlFichas.Location = New System.Drawing.Point(490, 69)
        Me.pnlFichas.Name = StringResolver.Decode(-2072617860)
        Me.pnlFichas.Size = New System.Drawing.Size(413, 109)
        Me.pnlFichas.TabIndex = 5
        '
        'tlbOpciones
        '
        Me.tlbOpciones.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tlbOpciones.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlbOpciones.Location = New System.Drawing.Point(0, 27)
        Me.tlbOpciones.Name = "tlbOpciones"
        Me.tlbOpciones.ShowItemToolTips = False
        Me.tlbOpciones.Size = New System.Drawing.Size(700, 25)
        Me.tlbOpciones.TabIndex = 6
        '
        'Panel15
        '
        Me.Panel15.AutoSize = True
        Me.Panel15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel15.Controls.Add(Me.Label17)
        Me.Panel15.Controls.Add(Me.lstHistoriaNoobra)
        Me.Panel15.Controls.Add(Me.cmdSelecTodosHistoria)
        Me.Panel15.Controls.Add(Me.cmdQuitaSelecHistoria)
        Me.Panel15.Location = New System.Drawing.Point(38, 418)
        Me.Panel15.Name = StringResolver.Decode(-2072617476)
        Me.Panel15.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel15.Size = New System.Drawing.Size(640, 115)
        Me.Panel15.TabIndex = 7
        Me.Panel15.Visible = False
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(3, 9)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(160, 67)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "Relacionadas:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lstHistoriaNoobra
        '
        Me.lstHistoriaNoobra.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader5})
        Me.lstHistoriaNoobra.FullRowSelect = True
        Me.lstHistoriaNoobra.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstHistoriaNoobra.HideSelection = False
        Me.lstHistoriaNoobra.Location = New System.Drawing.Point(169, 9)
        Me.lstHistoriaNoobra.MultiSelect = False
        Me.lstHistoriaNoobra.Name = "lstHistoriaNoobra"
        Me.lstHistoriaNoobra.Size = New System.Drawing.Size(430, 96)
        Me.lstHistoriaNoobra.TabIndex = 2
        Me.lstHistoriaNoobra.UseCompatibleStateImageBehavior = False
        Me.lstHistoriaNoobra.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Width = 250
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Width = 150
        '
        'cmdSelecTodosHistoria
        '
        Me.cmdSelecTodosHistoria.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelecTodosHistoria.Location = New System.Drawing.Point(603, 31)
        Me.cmdSelecTodosHistoria.Name = "cmdSelecTodosHistoria04"
        Me.cmdSelecTodosHistoria.Size = New System.Drawing.Size(27, 23)
        Me.cmdSelecTodosHistoria.TabIndex = 4
        Me.cmdSelecTodosHistoria.UseVisualStyleBackColor = False
        '
        'cmdQuitaSelecHistoria
        '
        Me.cmdQuitaSelecHistoria.BackColor = System.Drawing.SystemColors.Control
        Me.cmdQuitaSelecHistoria.Location = New System.Drawing.Point(603, 9)
        Me.cmdQuitaSelecHistoria.Name = "cmdQuitaSelecHistoria04"
        Me.cmdQuitaSelecHistoria.Size = New System.Drawing.Size(27, 23)
        Me.cmdQuitaSelecHistoria.TabIndex = 3
        Me.cmdQuitaSelecHistoria.UseVisualStyleBackColor = False
        '
        'Panel17
        '
        Me.Panel17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel17.Controls.Add(Me.ocx_HTML_II)
        Me.Panel17.Controls.Add(Me.pnlUsuarioCFD)
        Me.Panel17.Location = New System.Drawing.Point(517, 249)
        Me.Panel17.Name = StringResolver.Decode(-2072639967)
        Me.Panel17.Padding = New System.Windows.Forms.Padding(10)
        Me.Panel17.Size = New System.Drawing.Size(456, 100)
        Me.Panel17.TabIndex = 8
        '
        'ocx_HTML_II
        '
        Me.ocx_HTML_II.CodigoHTMLBin = Nothing
        Me.ocx_HTML_II.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ocx_HTML_II.Location = New System.Drawing.Point(10, 43)
        Me.ocx_HTML_II.Name = "ocx_HTML_II"
        Me.ocx_HTML_II.Size = New System.Drawing.Size(434, 45)
        Me.ocx_HTML_II.TabIndex = 1
        Me.ocx_HTML_II.TipoMensaje = CType(0, Byte)
        '
        'pnlUsuarioCFD
        '
        Me.pnlUsuarioCFD.Controls.Add(Me.txtUsuarioCFD)
        Me.pnlUsuarioCFD.Controls.Add(Me.lblUsuarioCFD)
        Me.pnlUsuarioCFD.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUsuarioCFD.Location = New System.Drawing.Point(10, 10)
        Me.pnlUsuarioCFD.Name = "Panel1"
        Me.pnlUsuarioCFD.Size = New System.Drawing.Size(434, 33)
        Me.pnlUsuarioCFD.TabIndex = 0
        '
        'txtUsuarioCFD
        '
        Me.txtUsuarioCFD.Location = New System.Drawing.Point(169, 5)
        Me.txtUsuarioCFD.Name = "txtUsuarioCFD"
        Me.txtUsuarioCFD.Size = New System.Drawing.Size(348, 20)
        Me.txtUsuarioCFD.TabIndex = 0
        Me.txtUsuarioCFD.Tag = "Usuario reconocido por la Entidad Financiera"
        '
        'lblUsuarioCFD
        '
        Me.lblUsuarioCFD.Location = New System.Drawing.Point(3, 8)
        Me.lblUsuarioCFD.Name = "Label12"
        Me.lblUsuarioCFD.Size = New System.Drawing.Size(160, 15)
        Me.lblUsuarioCFD.TabIndex = 0
        Me.lblUsuarioCFD.Text = "Usuario CFD:"
        Me.lblUsuarioCFD.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmFolioFiscal
        '
        Me.ClientSize = New System.Drawing.Size(700, 672)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel17)
        Me.Controls.Add(Me.Panel15)
        Me.Controls.Add(Me.tlbOpciones)
        Me.Controls.Add(Me.pnlFichas)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmFolioFiscal"
        Me.Controls.SetChildIndex(Me.pnlFichas, 0)
        Me.Controls.SetChildIndex(Me.tlbOpciones, 0)
        Me.Controls.SetChildIndex(Me.Panel15, 0)
        Me.Controls.SetChildIndex(Me.Panel17, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.panel_Principal.ResumeLayout(False)
        Me.panel_Principal.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.pnlBanco.ResumeLayout(False)
        Me.pnlConcepto.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel_Subtitulo.ResumeLayout(False)
        Me.Panel_Subtitulo.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.gb_Extra_Agregar.ResumeLayout(False)
        Me.gb_Extra_Agregar.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.pnlFichas.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.pnlUsuarioCFD.ResumeLayout(False)
        Me.pnlUsuarioCFD.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
