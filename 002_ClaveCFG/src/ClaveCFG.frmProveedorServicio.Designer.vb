Partial Class frmProveedorServicio
    Inherits ClaveCFG.frmDatos

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents btnMigracionTerminar As System.Windows.Forms.Button
    Friend WithEvents Capture2 As objCaptura.Captura
    Friend WithEvents Capture1 As objCaptura.Captura
    Friend WithEvents CustomerCode3 As DrataLor.ocxCodigoCliente
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblProveedorExtranet As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents lblAUXTodos As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents CustomerCode2 As DrataLor.ocxCodigoCliente
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents chkVariosActivoPredeterminado As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CustomerCode1 As DrataLor.ocxCodigoCliente
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnMigracionTerminar = New System.Windows.Forms.Button
        Me.Capture2 = New objCaptura.Captura
        Me.Capture1 = New objCaptura.Captura
        Me.CustomerCode3 = New DrataLor.ocxCodigoCliente
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblProveedorExtranet = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.lblAUXTodos = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.CustomerCode2 = New DrataLor.ocxCodigoCliente
        Me.Label13 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.chkVariosActivoPredeterminado = New System.Windows.Forms.CheckBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.CustomerCode1 = New DrataLor.ocxCodigoCliente
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 27)
        Me.ToolStrip1.Name = "toolbar"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(842, 25)
        Me.ToolStrip1.TabIndex = 109
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(51, 84)
        Me.Panel1.Name = StringResolver.Decode(-2072616424)
        Me.Panel1.Size = New System.Drawing.Size(696, 240)
        Me.Panel1.TabIndex = 108
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Panel2.Controls.Add(Me.Panel8)
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel7)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "pnlDatosGeneral"
        Me.Panel2.Size = New System.Drawing.Size(694, 238)
        Me.Panel2.TabIndex = 0
        '
        'Panel8
        '
        Me.Panel8.AutoSize = True
        Me.Panel8.Controls.Add(Me.btnMigracionTerminar)
        Me.Panel8.Controls.Add(Me.Capture2)
        Me.Panel8.Controls.Add(Me.Capture1)
        Me.Panel8.Controls.Add(Me.CustomerCode3)
        Me.Panel8.Controls.Add(Me.Label14)
        Me.Panel8.Controls.Add(Me.lblProveedorExtranet)
        Me.Panel8.Controls.Add(Me.Button5)
        Me.Panel8.Controls.Add(Me.lblAUXTodos)
        Me.Panel8.Controls.Add(Me.Label15)
        Me.Panel8.Controls.Add(Me.TextBox8)
        Me.Panel8.Controls.Add(Me.TextBox9)
        Me.Panel8.Controls.Add(Me.Label16)
        Me.Panel8.Controls.Add(Me.TextBox10)
        Me.Panel8.Controls.Add(Me.Label17)
        Me.Panel8.Controls.Add(Me.Label18)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 551)
        Me.Panel8.Name = "pnlMigracionGeneral"
        Me.Panel8.Size = New System.Drawing.Size(677, 395)
        Me.Panel8.TabIndex = 5
        Me.Panel8.Visible = False
        '
        'btnMigracionTerminar
        '
        Me.btnMigracionTerminar.Location = New System.Drawing.Point(180, 156)
        Me.btnMigracionTerminar.Name = "btnMigracionTerminar"
        Me.btnMigracionTerminar.Size = New System.Drawing.Size(318, 24)
        Me.btnMigracionTerminar.TabIndex = 5
        Me.btnMigracionTerminar.Text = "Terminar fin"
        Me.btnMigracionTerminar.UseVisualStyleBackColor = True
        '
        'Capture2
        '
        Me.Capture2.BackColor = System.Drawing.SystemColors.Control
        Me.Capture2.Bloqueado = False
        Me.Capture2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Capture2.ColorFondo = System.Drawing.Color.Empty
        Me.Capture2.ColorTitulo = System.Drawing.Color.Empty
        Me.Capture2.ColumnaSeleccionada = 0
        Me.Capture2.Dibujar = False
        Me.Capture2.LineaSeleccionada = 0
        Me.Capture2.Location = New System.Drawing.Point(180, 294)
        Me.Capture2.Margin = New System.Windows.Forms.Padding(0)
        Me.Capture2.Name = "txtDireccion_SocioExtranet"
        Me.Capture2.NombreColumnaSeleccionada = String.Empty
        Me.Capture2.Size = New System.Drawing.Size(600, 101)
        Me.Capture2.TabIndex = 7
        '
        'Capture1
        '
        Me.Capture1.BackColor = System.Drawing.SystemColors.Control
        Me.Capture1.Bloqueado = False
        Me.Capture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Capture1.ColorFondo = System.Drawing.Color.Empty
        Me.Capture1.ColorTitulo = System.Drawing.Color.Empty
        Me.Capture1.ColumnaSeleccionada = 0
        Me.Capture1.Dibujar = False
        Me.Capture1.LineaSeleccionada = 0
        Me.Capture1.Location = New System.Drawing.Point(180, 183)
        Me.Capture1.Margin = New System.Windows.Forms.Padding(0)
        Me.Capture1.Name = "txtNombre_SocioExtranet"
        Me.Capture1.NombreColumnaSeleccionada = String.Empty
        Me.Capture1.Size = New System.Drawing.Size(600, 101)
        Me.Capture1.TabIndex = 6
        '
        'CustomerCode3
        '
        Me.CustomerCode3.BackColor = System.Drawing.Color.Transparent
        Me.CustomerCode3.IndiceCliente = 0
        Me.CustomerCode3.IndiceDireccion = 0
        Me.CustomerCode3.Location = New System.Drawing.Point(180, 88)
        Me.CustomerCode3.MostrarDireccion = False
        Me.CustomerCode3.Name = "txtCliente_SocioExtranet"
        Me.CustomerCode3.Size = New System.Drawing.Size(296, 20)
        Me.CustomerCode3.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(14, 88)
        Me.Label14.Name = "lblCliente_SocioExtranet"
        Me.Label14.Size = New System.Drawing.Size(160, 49)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Filtro por cliente"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblProveedorExtranet
        '
        Me.lblProveedorExtranet.Location = New System.Drawing.Point(14, 294)
        Me.lblProveedorExtranet.Name = "lblProveedor_SocioExtranet"
        Me.lblProveedorExtranet.Size = New System.Drawing.Size(160, 15)
        Me.lblProveedorExtranet.TabIndex = 17
        Me.lblProveedorExtranet.Text = "Dirección"
        Me.lblProveedorExtranet.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button5.Location = New System.Drawing.Point(180, 131)
        Me.Button5.Name = "btnMigracionEliminar"
        Me.Button5.Size = New System.Drawing.Size(318, 22)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "eliminar"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'lblAUXTodos
        '
        Me.lblAUXTodos.Location = New System.Drawing.Point(14, 183)
        Me.lblAUXTodos.Name = "lblAUXTodos"
        Me.lblAUXTodos.Size = New System.Drawing.Size(160, 15)
        Me.lblAUXTodos.TabIndex = 17
        Me.lblAUXTodos.Text = "Descripción"
        Me.lblAUXTodos.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(14, 136)
        Me.Label15.Name = "lblSeleccionarAgencia"
        Me.Label15.Size = New System.Drawing.Size(160, 15)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "Seleccionar agencia"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(180, 10)
        Me.TextBox8.Name = "txtAUX3"
        Me.TextBox8.Size = New System.Drawing.Size(339, 20)
        Me.TextBox8.TabIndex = 0
        Me.TextBox8.Tag = String.Empty
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(180, 36)
        Me.TextBox9.Name = "txtAUX2"
        Me.TextBox9.Size = New System.Drawing.Size(339, 20)
        Me.TextBox9.TabIndex = 1
        Me.TextBox9.Tag = String.Empty
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(14, 39)
        Me.Label16.Name = "lblCodigoUsuario_SocioExtranet"
        Me.Label16.Size = New System.Drawing.Size(160, 15)
        Me.Label16.TabIndex = 13
        Me.Label16.Text = "Código usuario"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(180, 62)
        Me.TextBox10.Name = "txtCodigoUsuario_SocioExtranet"
        Me.TextBox10.Size = New System.Drawing.Size(339, 20)
        Me.TextBox10.TabIndex = 2
        Me.TextBox10.Tag = String.Empty
        Me.TextBox10.UseSystemPasswordChar = True
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(14, 65)
        Me.Label17.Name = "ocxProveedorTraspasoExtranet"
        Me.Label17.Size = New System.Drawing.Size(160, 15)
        Me.Label17.TabIndex = 13
        Me.Label17.Text = "Contraseña migración"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(14, 13)
        Me.Label18.Name = "lblContrasena_SocioExtranet"
        Me.Label18.Size = New System.Drawing.Size(160, 20)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Contraseña canal"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel6
        '
        Me.Panel6.AutoSize = True
        Me.Panel6.Controls.Add(Me.CustomerCode2)
        Me.Panel6.Controls.Add(Me.Label13)
        Me.Panel6.Controls.Add(Me.Button4)
        Me.Panel6.Controls.Add(Me.Label12)
        Me.Panel6.Controls.Add(Me.TextBox7)
        Me.Panel6.Controls.Add(Me.Label11)
        Me.Panel6.Controls.Add(Me.TextBox5)
        Me.Panel6.Controls.Add(Me.TextBox6)
        Me.Panel6.Controls.Add(Me.Label10)
        Me.Panel6.Controls.Add(Me.TextBox4)
        Me.Panel6.Controls.Add(Me.Label8)
        Me.Panel6.Controls.Add(Me.Label9)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 360)
        Me.Panel6.Name = "pnlTarifas_Modificacion"
        Me.Panel6.Size = New System.Drawing.Size(677, 191)
        Me.Panel6.TabIndex = 4
        Me.Panel6.Visible = False
        '
        'CustomerCode2
        '
        Me.CustomerCode2.BackColor = System.Drawing.Color.Transparent
        Me.CustomerCode2.IndiceCliente = 0
        Me.CustomerCode2.IndiceDireccion = 0
        Me.CustomerCode2.Location = New System.Drawing.Point(180, 142)
        Me.CustomerCode2.MostrarDireccion = False
        Me.CustomerCode2.Name = "txtModificacionTarifaURLAC"
        Me.CustomerCode2.Size = New System.Drawing.Size(296, 20)
        Me.CustomerCode2.TabIndex = 5
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(14, 142)
        Me.Label13.Name = "Label34"
        Me.Label13.Size = New System.Drawing.Size(160, 49)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Filtro por cliente"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button4.Location = New System.Drawing.Point(180, 114)
        Me.Button4.Name = "btnModificacionTarifaCerrar"
        Me.Button4.Size = New System.Drawing.Size(318, 22)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "eliminar"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(14, 119)
        Me.Label12.Name = "lblModificacionTarifaURLAC"
        Me.Label12.Size = New System.Drawing.Size(160, 15)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "Seleccionar agencia"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(180, 88)
        Me.TextBox7.Name = "txtModificacionTarifaURLPrivada"
        Me.TextBox7.Size = New System.Drawing.Size(92, 20)
        Me.TextBox7.TabIndex = 3
        Me.TextBox7.Tag = String.Empty
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(14, 91)
        Me.Label11.Name = "lblModificacionTarifaURLPrivada"
        Me.Label11.Size = New System.Drawing.Size(160, 15)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "Código explotación"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(180, 10)
        Me.TextBox5.Name = "txtModificacionTarifaURLPublica"
        Me.TextBox5.Size = New System.Drawing.Size(339, 20)
        Me.TextBox5.TabIndex = 0
        Me.TextBox5.Tag = String.Empty
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(180, 36)
        Me.TextBox6.Name = "txtModificacionTarifaNombre"
        Me.TextBox6.Size = New System.Drawing.Size(339, 20)
        Me.TextBox6.TabIndex = 1
        Me.TextBox6.Tag = String.Empty
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(14, 39)
        Me.Label10.Name = "lblModificacionTarifaNombre"
        Me.Label10.Size = New System.Drawing.Size(160, 15)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Nombre"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(180, 62)
        Me.TextBox4.Name = "txtModificacionTarifaCodigo"
        Me.TextBox4.Size = New System.Drawing.Size(339, 20)
        Me.TextBox4.TabIndex = 2
        Me.TextBox4.Tag = String.Empty
        Me.TextBox4.UseSystemPasswordChar = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(14, 65)
        Me.Label8.Name = "lblModificacionTarifaClave"
        Me.Label8.Size = New System.Drawing.Size(160, 15)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Contraseña migración"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(14, 13)
        Me.Label9.Name = "lblModificacionTarifaURLPublica"
        Me.Label9.Size = New System.Drawing.Size(160, 20)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "URL visible"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel4
        '
        Me.Panel4.AutoSize = True
        Me.Panel4.Controls.Add(Me.chkVariosActivoPredeterminado)
        Me.Panel4.Controls.Add(Me.TextBox1)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.ListView1)
        Me.Panel4.Controls.Add(Me.Button1)
        Me.Panel4.Controls.Add(Me.Button2)
        Me.Panel4.Controls.Add(Me.CustomerCode1)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 85)
        Me.Panel4.Name = "pnlVarios"
        Me.Panel4.Size = New System.Drawing.Size(677, 275)
        Me.Panel4.TabIndex = 3
        Me.Panel4.Visible = False
        '
        'chkVariosActivoPredeterminado
        '
        Me.chkVariosActivoPredeterminado.AutoSize = True
        Me.chkVariosActivoPredeterminado.Location = New System.Drawing.Point(180, 255)
        Me.chkVariosActivoPredeterminado.Name = "chkVariosActivoPredeterminado"
        Me.chkVariosActivoPredeterminado.Size = New System.Drawing.Size(270, 17)
        Me.chkVariosActivoPredeterminado.TabIndex = 14
        Me.chkVariosActivoPredeterminado.Tag = "CODIGOORIGEN"
        Me.chkVariosActivoPredeterminado.Text = "Entorno activo / Qué se visualiza por defecto"
        Me.chkVariosActivoPredeterminado.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(180, 62)
        Me.TextBox1.Name = "txtVariosCodigo"
        Me.TextBox1.Size = New System.Drawing.Size(339, 20)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Tag = String.Empty
        Me.TextBox1.UseSystemPasswordChar = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(14, 65)
        Me.Label3.Name = "lblVariosCodigo"
        Me.Label3.Size = New System.Drawing.Size(160, 15)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Contraseña migración"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(14, 88)
        Me.Label2.Name = "lblVarios3"
        Me.Label2.Size = New System.Drawing.Size(160, 67)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Ids interfaz BR"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(180, 88)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "lawVarios"
        Me.ListView1.Size = New System.Drawing.Size(339, 161)
        Me.ListView1.TabIndex = 2
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 300
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Location = New System.Drawing.Point(525, 110)
        Me.Button1.Name = "btnVariosModificar01"
        Me.Button1.Size = New System.Drawing.Size(27, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Location = New System.Drawing.Point(525, 88)
        Me.Button2.Name = "btnVariosEliminar01"
        Me.Button2.Size = New System.Drawing.Size(27, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.UseVisualStyleBackColor = False
        '
        'CustomerCode1
        '
        Me.CustomerCode1.BackColor = System.Drawing.Color.Transparent
        Me.CustomerCode1.IndiceCliente = 0
        Me.CustomerCode1.IndiceDireccion = 0
        Me.CustomerCode1.Location = New System.Drawing.Point(180, 13)
        Me.CustomerCode1.MostrarDireccion = False
        Me.CustomerCode1.Name = "CustomerCode1"
        Me.CustomerCode1.Size = New System.Drawing.Size(296, 20)
        Me.CustomerCode1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(14, 13)
        Me.Label1.Name = "lblVarios"
        Me.Label1.Size = New System.Drawing.Size(160, 49)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Entorno actuación"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel7
        '
        Me.Panel7.AutoSize = True
        Me.Panel7.Controls.Add(Me.TextBox2)
        Me.Panel7.Controls.Add(Me.Label4)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 59)
        Me.Panel7.Name = "pnlRecargosFinancieros"
        Me.Panel7.Size = New System.Drawing.Size(677, 26)
        Me.Panel7.TabIndex = 2
        Me.Panel7.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(180, 3)
        Me.TextBox2.Name = "txtRecargosFinancieros"
        Me.TextBox2.Size = New System.Drawing.Size(92, 20)
        Me.TextBox2.TabIndex = 1
        Me.TextBox2.Tag = "tipofinanciero"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(14, 6)
        Me.Label4.Name = "lblRecargosFinancieros"
        Me.Label4.Size = New System.Drawing.Size(160, 15)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Recargos financieros"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel3
        '
        Me.Panel3.AutoSize = True
        Me.Panel3.Controls.Add(Me.Button3)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 29)
        Me.Panel3.Name = "pnlDatosAccesoBancarioBase"
        Me.Panel3.Size = New System.Drawing.Size(677, 30)
        Me.Panel3.TabIndex = 1
        Me.Panel3.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(535, 4)
        Me.Button3.Name = "btnAccesoBancario"
        Me.Button3.Size = New System.Drawing.Size(115, 23)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "acceso bancario"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(177, 9)
        Me.Label5.Name = "lblDatosAccesoBancarioBase"
        Me.Label5.Size = New System.Drawing.Size(135, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "lblDatosAccesoBancarioBase"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(14, 9)
        Me.Label6.Name = "lblDatosAccesoBancarioBase2"
        Me.Label6.Size = New System.Drawing.Size(160, 15)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Datos acceso bancario"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel5
        '
        Me.Panel5.AutoSize = True
        Me.Panel5.Controls.Add(Me.TextBox3)
        Me.Panel5.Controls.Add(Me.Label7)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "pnlTarifas"
        Me.Panel5.Size = New System.Drawing.Size(677, 29)
        Me.Panel5.TabIndex = 0
        Me.Panel5.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(180, 6)
        Me.TextBox3.Name = "btnTarifas_Eliminar"
        Me.TextBox3.Size = New System.Drawing.Size(339, 20)
        Me.TextBox3.TabIndex = 0
        Me.TextBox3.Tag = String.Empty
        Me.TextBox3.UseSystemPasswordChar = True
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(14, 9)
        Me.Label7.Name = "Label35"
        Me.Label7.Size = New System.Drawing.Size(160, 15)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Identificación proveedor"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmProveedorServicio
        '
        Me.ClientSize = New System.Drawing.Size(842, 501)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmProveedorServicio"
        Me.Controls.SetChildIndex(Me.ToolStrip1, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
