<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPersonal
    Inherits ClaveCFG.frmDatos

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnlPrincipal = New System.Windows.Forms.Panel
        Me.pnlAccesos = New System.Windows.Forms.Panel
        Me.pnlDomicilio = New System.Windows.Forms.Panel
        Me.txtDato8 = New System.Windows.Forms.TextBox
        Me.txtDato1 = New System.Windows.Forms.TextBox
        Me.txtCodigoPostal = New System.Windows.Forms.TextBox
        Me.txtDato7 = New System.Windows.Forms.TextBox
        Me.lblCalle = New System.Windows.Forms.Label
        Me.txtEstado = New System.Windows.Forms.TextBox
        Me.lblMunicipio = New System.Windows.Forms.Label
        Me.txtMunicipio = New System.Windows.Forms.TextBox
        Me.lblEstado = New System.Windows.Forms.Label
        Me.txtCalle = New System.Windows.Forms.TextBox
        Me.lblDato7 = New System.Windows.Forms.Label
        Me.txtColonia = New System.Windows.Forms.TextBox
        Me.lblColonia = New System.Windows.Forms.Label
        Me.txtDato6 = New System.Windows.Forms.TextBox
        Me.lblCodigoPostal = New System.Windows.Forms.Label
        Me.txtDato5 = New System.Windows.Forms.TextBox
        Me.lblDato4 = New System.Windows.Forms.Label
        Me.txtDato4 = New System.Windows.Forms.TextBox
        Me.lblDato8 = New System.Windows.Forms.Label
        Me.txtDato3 = New System.Windows.Forms.TextBox
        Me.lblDato5 = New System.Windows.Forms.Label
        Me.txtDato2 = New System.Windows.Forms.TextBox
        Me.lblDato6 = New System.Windows.Forms.Label
        Me.lblDato1 = New System.Windows.Forms.Label
        Me.lblDato3 = New System.Windows.Forms.Label
        Me.lblDato2 = New System.Windows.Forms.Label
        Me.pnlLlenarCombo = New System.Windows.Forms.Panel
        Me.pList = New System.Windows.Forms.ListBox
        Me.pnlDetalles = New System.Windows.Forms.Panel
        Me.pnlGeneral = New System.Windows.Forms.Panel
        Me.cmdFecha = New System.Windows.Forms.Button
        Me.txtClave = New System.Windows.Forms.TextBox
        Me.chkDocumento4 = New System.Windows.Forms.CheckBox
        Me.lblClave = New System.Windows.Forms.Label
        Me.pnlGrupo2 = New System.Windows.Forms.Panel
        Me.rbnGrupo2A = New System.Windows.Forms.RadioButton
        Me.rbnGrupo2B = New System.Windows.Forms.RadioButton
        Me.lblNombre = New System.Windows.Forms.Label
        Me.chkDocumento3 = New System.Windows.Forms.CheckBox
        Me.lblDocumentos = New System.Windows.Forms.Label
        Me.pnlGrupo1 = New System.Windows.Forms.Panel
        Me.rbnGrupo1A = New System.Windows.Forms.RadioButton
        Me.rbnGrupo1B = New System.Windows.Forms.RadioButton
        Me.lblFecha = New System.Windows.Forms.Label
        Me.chkDocumento2 = New System.Windows.Forms.CheckBox
        Me.lblEdadTitulo = New System.Windows.Forms.Label
        Me.lblGrupo1 = New System.Windows.Forms.Label
        Me.chkDocumento1 = New System.Windows.Forms.CheckBox
        Me.lblEdad = New System.Windows.Forms.Label
        Me.lblGrupo2 = New System.Windows.Forms.Label
        Me.txtUsuario = New System.Windows.Forms.TextBox
        Me.txtNombre = New System.Windows.Forms.TextBox
        Me.lblUsuario = New System.Windows.Forms.Label
        Me.cmdUsuario = New System.Windows.Forms.Button
        Me.pnlDocumentacion = New System.Windows.Forms.Panel
        Me.pnlMarcoDocumentos = New System.Windows.Forms.Panel
        Me.pnlDocumentos = New System.Windows.Forms.Panel
        Me.lblTituloDocumentos = New System.Windows.Forms.Label
        Me.txtDocumento4 = New System.Windows.Forms.TextBox
        Me.txtDocumento3 = New System.Windows.Forms.TextBox
        Me.txtDocumento2 = New System.Windows.Forms.TextBox
        Me.txtDocumento1 = New System.Windows.Forms.TextBox
        Me.lblDocumento4 = New System.Windows.Forms.Label
        Me.lblDocumento3 = New System.Windows.Forms.Label
        Me.lblDocumento2 = New System.Windows.Forms.Label
        Me.lblDocumento1 = New System.Windows.Forms.Label
        Me.tsgGrupo = New System.Windows.Forms.ToolStrip
        Me.tmrBusqueda = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button
        Me.pnlPrincipal.SuspendLayout()
        Me.pnlAccesos.SuspendLayout()
        Me.pnlDomicilio.SuspendLayout()
        Me.pnlLlenarCombo.SuspendLayout()
        Me.pnlGeneral.SuspendLayout()
        Me.pnlGrupo2.SuspendLayout()
        Me.pnlGrupo1.SuspendLayout()
        Me.pnlMarcoDocumentos.SuspendLayout()
        Me.pnlDocumentos.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.BackColor = System.Drawing.SystemColors.Control
        Me.pnlPrincipal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrincipal.Controls.Add(Me.pnlAccesos)
        Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPrincipal.Location = New System.Drawing.Point(0, 52)
        Me.pnlPrincipal.Name = StringResolver.Decode(-2072616424)
        Me.pnlPrincipal.Size = New System.Drawing.Size(912, 546)
        Me.pnlPrincipal.TabIndex = 1
        Me.pnlPrincipal.Visible = False
        '
        'pnlAccesos
        '
        Me.pnlAccesos.AutoScroll = True
        Me.pnlAccesos.AutoSize = True
        Me.pnlAccesos.BackColor = System.Drawing.SystemColors.Window
        Me.pnlAccesos.Controls.Add(Me.pnlDomicilio)
        Me.pnlAccesos.Controls.Add(Me.pnlDetalles)
        Me.pnlAccesos.Controls.Add(Me.pnlGeneral)
        Me.pnlAccesos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAccesos.Location = New System.Drawing.Point(0, 0)
        Me.pnlAccesos.Name = StringResolver.Decode(-2072578094)
        Me.pnlAccesos.Size = New System.Drawing.Size(910, 544)
        Me.pnlAccesos.TabIndex = 0
        '
        'pnlDomicilio
        '
        Me.pnlDomicilio.AutoSize = True
        Me.pnlDomicilio.Controls.Add(Me.txtDato8)
        Me.pnlDomicilio.Controls.Add(Me.txtDato1)
        Me.pnlDomicilio.Controls.Add(Me.txtCodigoPostal)
        Me.pnlDomicilio.Controls.Add(Me.txtDato7)
        Me.pnlDomicilio.Controls.Add(Me.lblCalle)
        Me.pnlDomicilio.Controls.Add(Me.txtEstado)
        Me.pnlDomicilio.Controls.Add(Me.lblMunicipio)
        Me.pnlDomicilio.Controls.Add(Me.txtMunicipio)
        Me.pnlDomicilio.Controls.Add(Me.lblEstado)
        Me.pnlDomicilio.Controls.Add(Me.txtCalle)
        Me.pnlDomicilio.Controls.Add(Me.lblDato7)
        Me.pnlDomicilio.Controls.Add(Me.txtColonia)
        Me.pnlDomicilio.Controls.Add(Me.lblColonia)
        Me.pnlDomicilio.Controls.Add(Me.txtDato6)
        Me.pnlDomicilio.Controls.Add(Me.lblCodigoPostal)
        Me.pnlDomicilio.Controls.Add(Me.txtDato5)
        Me.pnlDomicilio.Controls.Add(Me.lblDato4)
        Me.pnlDomicilio.Controls.Add(Me.txtDato4)
        Me.pnlDomicilio.Controls.Add(Me.lblDato8)
        Me.pnlDomicilio.Controls.Add(Me.txtDato3)
        Me.pnlDomicilio.Controls.Add(Me.lblDato5)
        Me.pnlDomicilio.Controls.Add(Me.txtDato2)
        Me.pnlDomicilio.Controls.Add(Me.lblDato6)
        Me.pnlDomicilio.Controls.Add(Me.lblDato1)
        Me.pnlDomicilio.Controls.Add(Me.lblDato3)
        Me.pnlDomicilio.Controls.Add(Me.lblDato2)
        Me.pnlDomicilio.Controls.Add(Me.pnlLlenarCombo)
        Me.pnlDomicilio.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDomicilio.Location = New System.Drawing.Point(0, 244)
        Me.pnlDomicilio.Name = StringResolver.Decode(-2072578105)
        Me.pnlDomicilio.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.pnlDomicilio.Size = New System.Drawing.Size(893, 352)
        Me.pnlDomicilio.TabIndex = 2
        '
        'txtDato8
        '
        Me.txtDato8.Location = New System.Drawing.Point(168, 286)
        Me.txtDato8.Name = StringResolver.Decode(-2072578518)
        Me.txtDato8.Size = New System.Drawing.Size(476, 20)
        Me.txtDato8.TabIndex = 13
        Me.txtDato8.Tag = StringResolver.Decode(-2072578532)
        '
        'txtDato1
        '
        Me.txtDato1.Location = New System.Drawing.Point(168, 0)
        Me.txtDato1.Name = StringResolver.Decode(-2072624876)
        Me.txtDato1.Size = New System.Drawing.Size(129, 20)
        Me.txtDato1.TabIndex = 0
        Me.txtDato1.Tag = StringResolver.Decode(-2072578548)
        '
        'txtCodigoPostal
        '
        Me.txtCodigoPostal.Location = New System.Drawing.Point(168, 130)
        Me.txtCodigoPostal.Name = StringResolver.Decode(-2072578436)
        Me.txtCodigoPostal.Size = New System.Drawing.Size(62, 20)
        Me.txtCodigoPostal.TabIndex = 6
        Me.txtCodigoPostal.Tag = StringResolver.Decode(-2072578450)
        '
        'txtDato7
        '
        Me.txtDato7.Location = New System.Drawing.Point(168, 260)
        Me.txtDato7.Name = StringResolver.Decode(-2072626205)
        Me.txtDato7.Size = New System.Drawing.Size(97, 20)
        Me.txtDato7.TabIndex = 12
        Me.txtDato7.Tag = StringResolver.Decode(-2072578466)
        '
        'lblCalle
        '
        Me.lblCalle.Location = New System.Drawing.Point(2, 236)
        Me.lblCalle.Name = StringResolver.Decode(-2072626545)
        Me.lblCalle.Size = New System.Drawing.Size(160, 15)
        Me.lblCalle.TabIndex = 89
        Me.lblCalle.Text = StringResolver.Decode(-2072626468)
        Me.lblCalle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEstado
        '
        Me.txtEstado.Location = New System.Drawing.Point(168, 156)
        Me.txtEstado.Name = StringResolver.Decode(-2072626303)
        Me.txtEstado.Size = New System.Drawing.Size(246, 20)
        Me.txtEstado.TabIndex = 7
        Me.txtEstado.Tag = StringResolver.Decode(-2072578482)
        '
        'lblMunicipio
        '
        Me.lblMunicipio.Location = New System.Drawing.Point(2, 184)
        Me.lblMunicipio.Name = StringResolver.Decode(-2072626528)
        Me.lblMunicipio.Size = New System.Drawing.Size(160, 15)
        Me.lblMunicipio.TabIndex = 90
        Me.lblMunicipio.Text = StringResolver.Decode(-2072626452)
        Me.lblMunicipio.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtMunicipio
        '
        Me.txtMunicipio.Location = New System.Drawing.Point(168, 182)
        Me.txtMunicipio.Name = StringResolver.Decode(-2072626257)
        Me.txtMunicipio.Size = New System.Drawing.Size(246, 20)
        Me.txtMunicipio.TabIndex = 8
        Me.txtMunicipio.Tag = StringResolver.Decode(-2072578370)
        '
        'lblEstado
        '
        Me.lblEstado.Location = New System.Drawing.Point(2, 158)
        Me.lblEstado.Name = StringResolver.Decode(-2072626596)
        Me.lblEstado.Size = New System.Drawing.Size(160, 15)
        Me.lblEstado.TabIndex = 91
        Me.lblEstado.Text = StringResolver.Decode(-2072626447)
        Me.lblEstado.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCalle
        '
        Me.txtCalle.Location = New System.Drawing.Point(168, 234)
        Me.txtCalle.Name = StringResolver.Decode(-2072626355)
        Me.txtCalle.Size = New System.Drawing.Size(246, 20)
        Me.txtCalle.TabIndex = 10
        Me.txtCalle.Tag = StringResolver.Decode(-2072578386)
        '
        'lblDato7
        '
        Me.lblDato7.Location = New System.Drawing.Point(2, 262)
        Me.lblDato7.Name = StringResolver.Decode(-2072626673)
        Me.lblDato7.Size = New System.Drawing.Size(160, 15)
        Me.lblDato7.TabIndex = 92
        Me.lblDato7.Text = StringResolver.Decode(-2072626542)
        Me.lblDato7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtColonia
        '
        Me.txtColonia.Location = New System.Drawing.Point(168, 208)
        Me.txtColonia.Name = StringResolver.Decode(-2072609712)
        Me.txtColonia.Size = New System.Drawing.Size(246, 20)
        Me.txtColonia.TabIndex = 9
        Me.txtColonia.Tag = StringResolver.Decode(-2072578402)
        '
        'lblColonia
        '
        Me.lblColonia.Location = New System.Drawing.Point(2, 210)
        Me.lblColonia.Name = StringResolver.Decode(-2072609643)
        Me.lblColonia.Size = New System.Drawing.Size(160, 15)
        Me.lblColonia.TabIndex = 88
        Me.lblColonia.Text = StringResolver.Decode(-2072626510)
        Me.lblColonia.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDato6
        '
        Me.txtDato6.Location = New System.Drawing.Point(330, 103)
        Me.txtDato6.Name = StringResolver.Decode(-2072612122)
        Me.txtDato6.Size = New System.Drawing.Size(84, 20)
        Me.txtDato6.TabIndex = 5
        Me.txtDato6.Tag = StringResolver.Decode(-2072578418)
        '
        'lblCodigoPostal
        '
        Me.lblCodigoPostal.Location = New System.Drawing.Point(2, 132)
        Me.lblCodigoPostal.Name = StringResolver.Decode(-2072578306)
        Me.lblCodigoPostal.Size = New System.Drawing.Size(160, 15)
        Me.lblCodigoPostal.TabIndex = 95
        Me.lblCodigoPostal.Text = StringResolver.Decode(-2072626610)
        Me.lblCodigoPostal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDato5
        '
        Me.txtDato5.Location = New System.Drawing.Point(168, 104)
        Me.txtDato5.Name = StringResolver.Decode(-2072611288)
        Me.txtDato5.Size = New System.Drawing.Size(84, 20)
        Me.txtDato5.TabIndex = 4
        Me.txtDato5.Tag = StringResolver.Decode(-2072578336)
        '
        'lblDato4
        '
        Me.lblDato4.Location = New System.Drawing.Point(2, 80)
        Me.lblDato4.Name = StringResolver.Decode(-2072610732)
        Me.lblDato4.Size = New System.Drawing.Size(160, 15)
        Me.lblDato4.TabIndex = 87
        Me.lblDato4.Text = StringResolver.Decode(-2072626592)
        Me.lblDato4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDato4
        '
        Me.txtDato4.Location = New System.Drawing.Point(168, 78)
        Me.txtDato4.Name = StringResolver.Decode(-2072610816)
        Me.txtDato4.Size = New System.Drawing.Size(476, 20)
        Me.txtDato4.TabIndex = 3
        Me.txtDato4.Tag = StringResolver.Decode(-2072578352)
        '
        'lblDato8
        '
        Me.lblDato8.Location = New System.Drawing.Point(2, 288)
        Me.lblDato8.Name = StringResolver.Decode(-2072578368)
        Me.lblDato8.Size = New System.Drawing.Size(160, 15)
        Me.lblDato8.TabIndex = 86
        Me.lblDato8.Text = StringResolver.Decode(-2072626575)
        Me.lblDato8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDato3
        '
        Me.txtDato3.Location = New System.Drawing.Point(168, 52)
        Me.txtDato3.Name = StringResolver.Decode(-2072610986)
        Me.txtDato3.Size = New System.Drawing.Size(202, 20)
        Me.txtDato3.TabIndex = 2
        Me.txtDato3.Tag = StringResolver.Decode(-2072579790)
        '
        'lblDato5
        '
        Me.lblDato5.Location = New System.Drawing.Point(2, 106)
        Me.lblDato5.Name = StringResolver.Decode(-2072611317)
        Me.lblDato5.Size = New System.Drawing.Size(160, 15)
        Me.lblDato5.TabIndex = 85
        Me.lblDato5.Text = StringResolver.Decode(-2072626663)
        Me.lblDato5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDato2
        '
        Me.txtDato2.Location = New System.Drawing.Point(168, 26)
        Me.txtDato2.Name = StringResolver.Decode(-2072624859)
        Me.txtDato2.Size = New System.Drawing.Size(202, 20)
        Me.txtDato2.TabIndex = 1
        Me.txtDato2.Tag = StringResolver.Decode(-2072579806)
        '
        'lblDato6
        '
        Me.lblDato6.AutoSize = True
        Me.lblDato6.Location = New System.Drawing.Point(285, 105)
        Me.lblDato6.Name = StringResolver.Decode(-2072621767)
        Me.lblDato6.Size = New System.Drawing.Size(39, 13)
        Me.lblDato6.TabIndex = 84
        Me.lblDato6.Text = StringResolver.Decode(-2072626648)
        Me.lblDato6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDato1
        '
        Me.lblDato1.Location = New System.Drawing.Point(2, 2)
        Me.lblDato1.Name = StringResolver.Decode(-2072624748)
        Me.lblDato1.Size = New System.Drawing.Size(160, 15)
        Me.lblDato1.TabIndex = 97
        Me.lblDato1.Text = StringResolver.Decode(-2072626626)
        Me.lblDato1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDato3
        '
        Me.lblDato3.Location = New System.Drawing.Point(2, 54)
        Me.lblDato3.Name = StringResolver.Decode(-2072610903)
        Me.lblDato3.Size = New System.Drawing.Size(160, 15)
        Me.lblDato3.TabIndex = 96
        Me.lblDato3.Text = StringResolver.Decode(-2072579822)
        Me.lblDato3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDato2
        '
        Me.lblDato2.Location = New System.Drawing.Point(2, 28)
        Me.lblDato2.Name = StringResolver.Decode(-2072624820)
        Me.lblDato2.Size = New System.Drawing.Size(160, 15)
        Me.lblDato2.TabIndex = 96
        Me.lblDato2.Text = StringResolver.Decode(-2072626235)
        Me.lblDato2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlLlenarCombo
        '
        Me.pnlLlenarCombo.Controls.Add(Me.pList)
        Me.pnlLlenarCombo.Location = New System.Drawing.Point(168, 156)
        Me.pnlLlenarCombo.Name = StringResolver.Decode(-2072627962)
        Me.pnlLlenarCombo.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlLlenarCombo.Size = New System.Drawing.Size(450, 183)
        Me.pnlLlenarCombo.TabIndex = 11
        Me.pnlLlenarCombo.TabStop = True
        Me.pnlLlenarCombo.Visible = False
        '
        'pList
        '
        Me.pList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pList.FormattingEnabled = True
        Me.pList.Location = New System.Drawing.Point(3, 3)
        Me.pList.Name = StringResolver.Decode(-2072627849)
        Me.pList.Size = New System.Drawing.Size(444, 173)
        Me.pList.TabIndex = 15
        '
        'pnlDetalles
        '
        Me.pnlDetalles.AutoSize = True
        Me.pnlDetalles.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDetalles.Location = New System.Drawing.Point(0, 238)
        Me.pnlDetalles.Name = StringResolver.Decode(-2072579728)
        Me.pnlDetalles.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.pnlDetalles.Size = New System.Drawing.Size(893, 6)
        Me.pnlDetalles.TabIndex = 1
        '
        'pnlGeneral
        '
        Me.pnlGeneral.AutoSize = True
        Me.pnlGeneral.Controls.Add(Me.cmdFecha)
        Me.pnlGeneral.Controls.Add(Me.txtClave)
        Me.pnlGeneral.Controls.Add(Me.chkDocumento4)
        Me.pnlGeneral.Controls.Add(Me.lblClave)
        Me.pnlGeneral.Controls.Add(Me.pnlGrupo2)
        Me.pnlGeneral.Controls.Add(Me.lblNombre)
        Me.pnlGeneral.Controls.Add(Me.chkDocumento3)
        Me.pnlGeneral.Controls.Add(Me.lblDocumentos)
        Me.pnlGeneral.Controls.Add(Me.pnlGrupo1)
        Me.pnlGeneral.Controls.Add(Me.lblFecha)
        Me.pnlGeneral.Controls.Add(Me.chkDocumento2)
        Me.pnlGeneral.Controls.Add(Me.lblEdadTitulo)
        Me.pnlGeneral.Controls.Add(Me.lblGrupo1)
        Me.pnlGeneral.Controls.Add(Me.chkDocumento1)
        Me.pnlGeneral.Controls.Add(Me.lblEdad)
        Me.pnlGeneral.Controls.Add(Me.lblGrupo2)
        Me.pnlGeneral.Controls.Add(Me.txtUsuario)
        Me.pnlGeneral.Controls.Add(Me.txtNombre)
        Me.pnlGeneral.Controls.Add(Me.lblUsuario)
        Me.pnlGeneral.Controls.Add(Me.cmdUsuario)
        Me.pnlGeneral.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGeneral.Location = New System.Drawing.Point(0, 0)
        Me.pnlGeneral.Name = StringResolver.Decode(-2072634570)
        Me.pnlGeneral.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.pnlGeneral.Size = New System.Drawing.Size(893, 238)
        Me.pnlGeneral.TabIndex = 0
        '
        'cmdFecha
        '
        Me.cmdFecha.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdFecha.Location = New System.Drawing.Point(168, 133)
        Me.cmdFecha.Name = StringResolver.Decode(-2072579737)
        Me.cmdFecha.Size = New System.Drawing.Size(318, 22)
        Me.cmdFecha.TabIndex = 8
        Me.cmdFecha.UseVisualStyleBackColor = False
        '
        'txtClave
        '
        Me.txtClave.Location = New System.Drawing.Point(169, 9)
        Me.txtClave.Name = StringResolver.Decode(-2072624846)
        Me.txtClave.Size = New System.Drawing.Size(84, 20)
        Me.txtClave.TabIndex = 0
        Me.txtClave.Tag = String.Empty
        '
        'chkDocumento4
        '
        Me.chkDocumento4.AutoSize = True
        Me.chkDocumento4.Location = New System.Drawing.Point(298, 110)
        Me.chkDocumento4.Name = StringResolver.Decode(-2072579756)
        Me.chkDocumento4.Size = New System.Drawing.Size(79, 17)
        Me.chkDocumento4.TabIndex = 7
        Me.chkDocumento4.Tag = StringResolver.Decode(-2072579650)
        Me.chkDocumento4.Text = StringResolver.Decode(-2072576865)
        Me.chkDocumento4.UseVisualStyleBackColor = True
        '
        'lblClave
        '
        Me.lblClave.Location = New System.Drawing.Point(3, 11)
        Me.lblClave.Name = StringResolver.Decode(-2072616362)
        Me.lblClave.Size = New System.Drawing.Size(160, 15)
        Me.lblClave.TabIndex = 0
        Me.lblClave.Text = StringResolver.Decode(-2072579666)
        Me.lblClave.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlGrupo2
        '
        Me.pnlGrupo2.Controls.Add(Me.rbnGrupo2A)
        Me.pnlGrupo2.Controls.Add(Me.rbnGrupo2B)
        Me.pnlGrupo2.Location = New System.Drawing.Point(169, 206)
        Me.pnlGrupo2.Name = StringResolver.Decode(-2072579703)
        Me.pnlGrupo2.Size = New System.Drawing.Size(200, 23)
        Me.pnlGrupo2.TabIndex = 10
        Me.pnlGrupo2.Tag = StringResolver.Decode(-2072579586)
        '
        'rbnGrupo2A
        '
        Me.rbnGrupo2A.AutoSize = True
        Me.rbnGrupo2A.Location = New System.Drawing.Point(75, 3)
        Me.rbnGrupo2A.Name = StringResolver.Decode(-2072579602)
        Me.rbnGrupo2A.Size = New System.Drawing.Size(61, 17)
        Me.rbnGrupo2A.TabIndex = 1
        Me.rbnGrupo2A.TabStop = True
        Me.rbnGrupo2A.Text = StringResolver.Decode(-2072579625)
        Me.rbnGrupo2A.UseVisualStyleBackColor = True
        '
        'rbnGrupo2B
        '
        Me.rbnGrupo2B.AutoSize = True
        Me.rbnGrupo2B.Location = New System.Drawing.Point(0, 3)
        Me.rbnGrupo2B.Name = StringResolver.Decode(-2072579646)
        Me.rbnGrupo2B.Size = New System.Drawing.Size(58, 17)
        Me.rbnGrupo2B.TabIndex = 0
        Me.rbnGrupo2B.TabStop = True
        Me.rbnGrupo2B.Text = StringResolver.Decode(-2072580053)
        Me.rbnGrupo2B.UseVisualStyleBackColor = True
        '
        'lblNombre
        '
        Me.lblNombre.Location = New System.Drawing.Point(3, 64)
        Me.lblNombre.Name = StringResolver.Decode(-2072608979)
        Me.lblNombre.Size = New System.Drawing.Size(160, 15)
        Me.lblNombre.TabIndex = 0
        Me.lblNombre.Text = StringResolver.Decode(-2072616263)
        Me.lblNombre.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkDocumento3
        '
        Me.chkDocumento3.AutoSize = True
        Me.chkDocumento3.Location = New System.Drawing.Point(298, 87)
        Me.chkDocumento3.Name = StringResolver.Decode(-2072580071)
        Me.chkDocumento3.Size = New System.Drawing.Size(71, 17)
        Me.chkDocumento3.TabIndex = 5
        Me.chkDocumento3.Tag = StringResolver.Decode(-2072580093)
        Me.chkDocumento3.Text = StringResolver.Decode(-2072576254)
        Me.chkDocumento3.UseVisualStyleBackColor = True
        '
        'lblDocumentos
        '
        Me.lblDocumentos.Location = New System.Drawing.Point(3, 88)
        Me.lblDocumentos.Name = StringResolver.Decode(-2072609833)
        Me.lblDocumentos.Size = New System.Drawing.Size(160, 15)
        Me.lblDocumentos.TabIndex = 0
        Me.lblDocumentos.Text = StringResolver.Decode(-2072579981)
        Me.lblDocumentos.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlGrupo1
        '
        Me.pnlGrupo1.Controls.Add(Me.rbnGrupo1A)
        Me.pnlGrupo1.Controls.Add(Me.rbnGrupo1B)
        Me.pnlGrupo1.Location = New System.Drawing.Point(169, 180)
        Me.pnlGrupo1.Name = StringResolver.Decode(-2072579993)
        Me.pnlGrupo1.Size = New System.Drawing.Size(200, 23)
        Me.pnlGrupo1.TabIndex = 9
        Me.pnlGrupo1.Tag = StringResolver.Decode(-2072580009)
        '
        'rbnGrupo1A
        '
        Me.rbnGrupo1A.AutoSize = True
        Me.rbnGrupo1A.Location = New System.Drawing.Point(75, 3)
        Me.rbnGrupo1A.Name = StringResolver.Decode(-2072580025)
        Me.rbnGrupo1A.Size = New System.Drawing.Size(51, 17)
        Me.rbnGrupo1A.TabIndex = 1
        Me.rbnGrupo1A.TabStop = True
        Me.rbnGrupo1A.Text = StringResolver.Decode(-2072579913)
        Me.rbnGrupo1A.UseVisualStyleBackColor = True
        '
        'rbnGrupo1B
        '
        Me.rbnGrupo1B.AutoSize = True
        Me.rbnGrupo1B.Location = New System.Drawing.Point(0, 3)
        Me.rbnGrupo1B.Name = StringResolver.Decode(-2072579933)
        Me.rbnGrupo1B.Size = New System.Drawing.Size(62, 17)
        Me.rbnGrupo1B.TabIndex = 0
        Me.rbnGrupo1B.TabStop = True
        Me.rbnGrupo1B.Text = StringResolver.Decode(-2072579949)
        Me.rbnGrupo1B.UseVisualStyleBackColor = True
        '
        'lblFecha
        '
        Me.lblFecha.Location = New System.Drawing.Point(3, 138)
        Me.lblFecha.Name = StringResolver.Decode(-2072579954)
        Me.lblFecha.Size = New System.Drawing.Size(160, 15)
        Me.lblFecha.TabIndex = 96
        Me.lblFecha.Text = StringResolver.Decode(-2072579856)
        Me.lblFecha.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkDocumento2
        '
        Me.chkDocumento2.AutoSize = True
        Me.chkDocumento2.Location = New System.Drawing.Point(168, 110)
        Me.chkDocumento2.Name = StringResolver.Decode(-2072579878)
        Me.chkDocumento2.Size = New System.Drawing.Size(64, 17)
        Me.chkDocumento2.TabIndex = 6
        Me.chkDocumento2.Tag = StringResolver.Decode(-2072579900)
        Me.chkDocumento2.Text = StringResolver.Decode(-2072583524)
        Me.chkDocumento2.UseVisualStyleBackColor = True
        '
        'lblEdadTitulo
        '
        Me.lblEdadTitulo.Location = New System.Drawing.Point(107, 161)
        Me.lblEdadTitulo.Name = StringResolver.Decode(-2072608917)
        Me.lblEdadTitulo.Size = New System.Drawing.Size(53, 15)
        Me.lblEdadTitulo.TabIndex = 96
        Me.lblEdadTitulo.Text = StringResolver.Decode(-2072579276)
        Me.lblEdadTitulo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblGrupo1
        '
        Me.lblGrupo1.Location = New System.Drawing.Point(110, 184)
        Me.lblGrupo1.Name = StringResolver.Decode(-2072611795)
        Me.lblGrupo1.Size = New System.Drawing.Size(53, 15)
        Me.lblGrupo1.TabIndex = 96
        Me.lblGrupo1.Text = StringResolver.Decode(-2072579295)
        Me.lblGrupo1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkDocumento1
        '
        Me.chkDocumento1.AutoSize = True
        Me.chkDocumento1.Location = New System.Drawing.Point(168, 87)
        Me.chkDocumento1.Name = StringResolver.Decode(-2072579300)
        Me.chkDocumento1.Size = New System.Drawing.Size(59, 17)
        Me.chkDocumento1.TabIndex = 4
        Me.chkDocumento1.Tag = StringResolver.Decode(-2072579322)
        Me.chkDocumento1.Text = StringResolver.Decode(-2072579210)
        Me.chkDocumento1.UseVisualStyleBackColor = True
        '
        'lblEdad
        '
        Me.lblEdad.AutoSize = True
        Me.lblEdad.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEdad.Location = New System.Drawing.Point(166, 161)
        Me.lblEdad.Name = StringResolver.Decode(-2072579227)
        Me.lblEdad.Size = New System.Drawing.Size(36, 13)
        Me.lblEdad.TabIndex = 5
        Me.lblEdad.Text = StringResolver.Decode(-2072579276)
        Me.lblEdad.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGrupo2
        '
        Me.lblGrupo2.Location = New System.Drawing.Point(6, 210)
        Me.lblGrupo2.Name = StringResolver.Decode(-2072610840)
        Me.lblGrupo2.Size = New System.Drawing.Size(157, 15)
        Me.lblGrupo2.TabIndex = 96
        Me.lblGrupo2.Text = StringResolver.Decode(-2072579245)
        Me.lblGrupo2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtUsuario
        '
        Me.txtUsuario.Location = New System.Drawing.Point(169, 35)
        Me.txtUsuario.Name = StringResolver.Decode(-2072624674)
        Me.txtUsuario.Size = New System.Drawing.Size(246, 20)
        Me.txtUsuario.TabIndex = 1
        Me.txtUsuario.Tag = String.Empty
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(169, 61)
        Me.txtNombre.Name = StringResolver.Decode(-2072617654)
        Me.txtNombre.Size = New System.Drawing.Size(476, 20)
        Me.txtNombre.TabIndex = 3
        Me.txtNombre.Tag = StringResolver.Decode(-2072579260)
        '
        'lblUsuario
        '
        Me.lblUsuario.Location = New System.Drawing.Point(3, 38)
        Me.lblUsuario.Name = StringResolver.Decode(-2072610768)
        Me.lblUsuario.Size = New System.Drawing.Size(160, 15)
        Me.lblUsuario.TabIndex = 0
        Me.lblUsuario.Text = StringResolver.Decode(-2072625737)
        Me.lblUsuario.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdUsuario
        '
        Me.cmdUsuario.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdUsuario.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdUsuario.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUsuario.Location = New System.Drawing.Point(421, 35)
        Me.cmdUsuario.Name = StringResolver.Decode(-2072611676)
        Me.cmdUsuario.Size = New System.Drawing.Size(21, 20)
        Me.cmdUsuario.TabIndex = 2
        Me.cmdUsuario.TabStop = False
        Me.cmdUsuario.Text = StringResolver.Decode(-2072611691)
        Me.cmdUsuario.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdUsuario.UseVisualStyleBackColor = False
        Me.cmdUsuario.Visible = False
        '
        'pnlDocumentacion
        '
        Me.pnlDocumentacion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDocumentacion.Location = New System.Drawing.Point(775, 256)
        Me.pnlDocumentacion.Name = StringResolver.Decode(-2072617860)
        Me.pnlDocumentacion.Size = New System.Drawing.Size(743, 65)
        Me.pnlDocumentacion.TabIndex = 16
        Me.pnlDocumentacion.Visible = False
        '
        'pnlMarcoDocumentos
        '
        Me.pnlMarcoDocumentos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMarcoDocumentos.Controls.Add(Me.pnlDocumentos)
        Me.pnlMarcoDocumentos.Location = New System.Drawing.Point(808, 61)
        Me.pnlMarcoDocumentos.Name = StringResolver.Decode(-2072639967)
        Me.pnlMarcoDocumentos.Size = New System.Drawing.Size(623, 117)
        Me.pnlMarcoDocumentos.TabIndex = 18
        '
        'pnlDocumentos
        '
        Me.pnlDocumentos.AutoScroll = True
        Me.pnlDocumentos.BackColor = System.Drawing.SystemColors.Window
        Me.pnlDocumentos.Controls.Add(Me.lblTituloDocumentos)
        Me.pnlDocumentos.Controls.Add(Me.txtDocumento4)
        Me.pnlDocumentos.Controls.Add(Me.txtDocumento3)
        Me.pnlDocumentos.Controls.Add(Me.txtDocumento2)
        Me.pnlDocumentos.Controls.Add(Me.txtDocumento1)
        Me.pnlDocumentos.Controls.Add(Me.lblDocumento4)
        Me.pnlDocumentos.Controls.Add(Me.lblDocumento3)
        Me.pnlDocumentos.Controls.Add(Me.lblDocumento2)
        Me.pnlDocumentos.Controls.Add(Me.lblDocumento1)
        Me.pnlDocumentos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDocumentos.Location = New System.Drawing.Point(0, 0)
        Me.pnlDocumentos.Name = StringResolver.Decode(-2072635414)
        Me.pnlDocumentos.Size = New System.Drawing.Size(621, 115)
        Me.pnlDocumentos.TabIndex = 1
        '
        'lblTituloDocumentos
        '
        Me.lblTituloDocumentos.AutoSize = True
        Me.lblTituloDocumentos.Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTituloDocumentos.Location = New System.Drawing.Point(3, 7)
        Me.lblTituloDocumentos.Name = StringResolver.Decode(-2072625868)
        Me.lblTituloDocumentos.Size = New System.Drawing.Size(113, 16)
        Me.lblTituloDocumentos.TabIndex = 98
        Me.lblTituloDocumentos.Text = StringResolver.Decode(-2072579981)
        '
        'txtDocumento4
        '
        Me.txtDocumento4.Location = New System.Drawing.Point(289, 103)
        Me.txtDocumento4.Name = StringResolver.Decode(-2072628360)
        Me.txtDocumento4.Size = New System.Drawing.Size(83, 20)
        Me.txtDocumento4.TabIndex = 5
        Me.txtDocumento4.Tag = String.Empty
        Me.txtDocumento4.Visible = False
        '
        'txtDocumento3
        '
        Me.txtDocumento3.Location = New System.Drawing.Point(289, 77)
        Me.txtDocumento3.Name = StringResolver.Decode(-2072628302)
        Me.txtDocumento3.Size = New System.Drawing.Size(83, 20)
        Me.txtDocumento3.TabIndex = 4
        Me.txtDocumento3.Tag = String.Empty
        Me.txtDocumento3.Visible = False
        '
        'txtDocumento2
        '
        Me.txtDocumento2.Location = New System.Drawing.Point(289, 51)
        Me.txtDocumento2.Name = StringResolver.Decode(-2072579148)
        Me.txtDocumento2.Size = New System.Drawing.Size(83, 20)
        Me.txtDocumento2.TabIndex = 3
        Me.txtDocumento2.Tag = String.Empty
        Me.txtDocumento2.Visible = False
        '
        'txtDocumento1
        '
        Me.txtDocumento1.Location = New System.Drawing.Point(289, 25)
        Me.txtDocumento1.Name = StringResolver.Decode(-2072579162)
        Me.txtDocumento1.Size = New System.Drawing.Size(83, 20)
        Me.txtDocumento1.TabIndex = 2
        Me.txtDocumento1.Tag = String.Empty
        Me.txtDocumento1.Visible = False
        '
        'lblDocumento4
        '
        Me.lblDocumento4.Location = New System.Drawing.Point(126, 105)
        Me.lblDocumento4.Name = StringResolver.Decode(-2072628390)
        Me.lblDocumento4.Size = New System.Drawing.Size(160, 15)
        Me.lblDocumento4.TabIndex = 96
        Me.lblDocumento4.Text = StringResolver.Decode(-2072576865)
        Me.lblDocumento4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDocumento4.Visible = False
        '
        'lblDocumento3
        '
        Me.lblDocumento3.Location = New System.Drawing.Point(126, 79)
        Me.lblDocumento3.Name = StringResolver.Decode(-2072628835)
        Me.lblDocumento3.Size = New System.Drawing.Size(160, 15)
        Me.lblDocumento3.TabIndex = 96
        Me.lblDocumento3.Text = StringResolver.Decode(-2072576254)
        Me.lblDocumento3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDocumento3.Visible = False
        '
        'lblDocumento2
        '
        Me.lblDocumento2.Location = New System.Drawing.Point(123, 53)
        Me.lblDocumento2.Name = StringResolver.Decode(-2072579192)
        Me.lblDocumento2.Size = New System.Drawing.Size(160, 15)
        Me.lblDocumento2.TabIndex = 97
        Me.lblDocumento2.Text = StringResolver.Decode(-2072583524)
        Me.lblDocumento2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDocumento2.Visible = False
        '
        'lblDocumento1
        '
        Me.lblDocumento1.Location = New System.Drawing.Point(123, 28)
        Me.lblDocumento1.Name = StringResolver.Decode(-2072579078)
        Me.lblDocumento1.Size = New System.Drawing.Size(160, 15)
        Me.lblDocumento1.TabIndex = 0
        Me.lblDocumento1.Text = StringResolver.Decode(-2072579210)
        Me.lblDocumento1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDocumento1.Visible = False
        '
        'tsgGrupo
        '
        Me.tsgGrupo.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tsgGrupo.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsgGrupo.Location = New System.Drawing.Point(0, 27)
        Me.tsgGrupo.Name = StringResolver.Decode(-2072621807)
        Me.tsgGrupo.ShowItemToolTips = False
        Me.tsgGrupo.Size = New System.Drawing.Size(912, 25)
        Me.tsgGrupo.TabIndex = 19
        '
        'tmrBusqueda
        '
        Me.tmrBusqueda.Interval = 200
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(454, 57)
        Me.Button1.Name = StringResolver.Decode(-2072624990)
        Me.Button1.Size = New System.Drawing.Size(21, 20)
        Me.Button1.TabIndex = 123
        Me.Button1.TabStop = False
        Me.Button1.Text = StringResolver.Decode(-2072611691)
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'frmPersonal
        '
        Me.ClientSize = New System.Drawing.Size(912, 598)
        Me.Controls.Add(Me.pnlPrincipal)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.tsgGrupo)
        Me.Controls.Add(Me.pnlMarcoDocumentos)
        Me.Controls.Add(Me.pnlDocumentacion)
        Me.MinimumSize = New System.Drawing.Size(900, 38)
        Me.Name = StringResolver.Decode(-2072579092)
        Me.Controls.SetChildIndex(Me.pnlDocumentacion, 0)
        Me.Controls.SetChildIndex(Me.pnlMarcoDocumentos, 0)
        Me.Controls.SetChildIndex(Me.tsgGrupo, 0)
        Me.Controls.SetChildIndex(Me.Button1, 0)
        Me.Controls.SetChildIndex(Me.pnlPrincipal, 0)
        Me.pnlPrincipal.ResumeLayout(False)
        Me.pnlPrincipal.PerformLayout()
        Me.pnlAccesos.ResumeLayout(False)
        Me.pnlAccesos.PerformLayout()
        Me.pnlDomicilio.ResumeLayout(False)
        Me.pnlDomicilio.PerformLayout()
        Me.pnlLlenarCombo.ResumeLayout(False)
        Me.pnlGeneral.ResumeLayout(False)
        Me.pnlGeneral.PerformLayout()
        Me.pnlGrupo2.ResumeLayout(False)
        Me.pnlGrupo2.PerformLayout()
        Me.pnlGrupo1.ResumeLayout(False)
        Me.pnlGrupo1.PerformLayout()
        Me.pnlMarcoDocumentos.ResumeLayout(False)
        Me.pnlDocumentos.ResumeLayout(False)
        Me.pnlDocumentos.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlPrincipal As System.Windows.Forms.Panel
    Friend WithEvents pnlAccesos As System.Windows.Forms.Panel
    Friend WithEvents txtDato1 As System.Windows.Forms.TextBox
    Friend WithEvents txtDato2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDato4 As System.Windows.Forms.TextBox
    Friend WithEvents txtDato6 As System.Windows.Forms.TextBox
    Friend WithEvents txtDato5 As System.Windows.Forms.TextBox
    Friend WithEvents txtColonia As System.Windows.Forms.TextBox
    Friend WithEvents txtCalle As System.Windows.Forms.TextBox
    Friend WithEvents txtMunicipio As System.Windows.Forms.TextBox
    Friend WithEvents txtEstado As System.Windows.Forms.TextBox
    Friend WithEvents txtDato7 As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigoPostal As System.Windows.Forms.TextBox
    Friend WithEvents txtDato8 As System.Windows.Forms.TextBox
    Friend WithEvents lblDato2 As System.Windows.Forms.Label
    Friend WithEvents lblDato1 As System.Windows.Forms.Label
    Friend WithEvents lblDato6 As System.Windows.Forms.Label
    Friend WithEvents lblDato5 As System.Windows.Forms.Label
    Friend WithEvents lblDato8 As System.Windows.Forms.Label
    Friend WithEvents lblDato4 As System.Windows.Forms.Label
    Friend WithEvents lblCodigoPostal As System.Windows.Forms.Label
    Friend WithEvents lblColonia As System.Windows.Forms.Label
    Friend WithEvents lblDato7 As System.Windows.Forms.Label
    Friend WithEvents lblEstado As System.Windows.Forms.Label
    Friend WithEvents lblMunicipio As System.Windows.Forms.Label
    Friend WithEvents lblCalle As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtClave As System.Windows.Forms.TextBox
    Friend WithEvents lblClave As System.Windows.Forms.Label
    Friend WithEvents txtDato3 As System.Windows.Forms.TextBox
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents lblDato3 As System.Windows.Forms.Label
    Friend WithEvents lblEdad As System.Windows.Forms.Label
    Friend WithEvents lblEdadTitulo As System.Windows.Forms.Label
    Friend WithEvents rbnGrupo1A As System.Windows.Forms.RadioButton
    Friend WithEvents rbnGrupo1B As System.Windows.Forms.RadioButton
    Friend WithEvents pnlGrupo1 As System.Windows.Forms.Panel
    Friend WithEvents lblGrupo1 As System.Windows.Forms.Label
    Friend WithEvents pnlDocumentacion As System.Windows.Forms.Panel
    Friend WithEvents pnlMarcoDocumentos As System.Windows.Forms.Panel
    Friend WithEvents pnlDocumentos As System.Windows.Forms.Panel
    Friend WithEvents txtDocumento3 As System.Windows.Forms.TextBox
    Friend WithEvents txtDocumento2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDocumento1 As System.Windows.Forms.TextBox
    Friend WithEvents lblDocumento3 As System.Windows.Forms.Label
    Friend WithEvents lblDocumento2 As System.Windows.Forms.Label
    Friend WithEvents lblDocumento1 As System.Windows.Forms.Label
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents cmdUsuario As System.Windows.Forms.Button
    Friend WithEvents txtDocumento4 As System.Windows.Forms.TextBox
    Friend WithEvents lblDocumento4 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As System.Windows.Forms.TextBox
    Friend WithEvents chkDocumento4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDocumento3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDocumento2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDocumento1 As System.Windows.Forms.CheckBox
    Friend WithEvents tsgGrupo As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdFecha As System.Windows.Forms.Button
    Friend WithEvents pnlLlenarCombo As System.Windows.Forms.Panel
    Friend WithEvents pList As System.Windows.Forms.ListBox
    Friend WithEvents tmrBusqueda As System.Windows.Forms.Timer
    Friend WithEvents lblTituloDocumentos As System.Windows.Forms.Label
    Friend WithEvents pnlGrupo2 As System.Windows.Forms.Panel
    Friend WithEvents rbnGrupo2A As System.Windows.Forms.RadioButton
    Friend WithEvents rbnGrupo2B As System.Windows.Forms.RadioButton
    Friend WithEvents lblGrupo2 As System.Windows.Forms.Label
    Protected WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblDocumentos As System.Windows.Forms.Label
    Friend WithEvents pnlDomicilio As System.Windows.Forms.Panel
    Friend WithEvents pnlDetalles As System.Windows.Forms.Panel
    Friend WithEvents pnlGeneral As System.Windows.Forms.Panel
End Class
