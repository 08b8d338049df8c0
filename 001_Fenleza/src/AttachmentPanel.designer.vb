Partial Friend NotInheritable Class AttachmentPanel
    Inherits System.Windows.Forms.UserControl

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Components = New System.ComponentModel.Container()
        Me.txt_destinatario_enviar = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_mensaje_enviar_correos = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_asunto_enviar_correos = New System.Windows.Forms.TextBox()
        Me.pnl_etiquetas_menu_enviar_correos = New System.Windows.Forms.Panel()
        Me.pnl_datos_mensaje_enviar = New System.Windows.Forms.Panel()
        Me.pnl_datos_destinatarios = New System.Windows.Forms.Panel()
        Me.lvw_direcciones_envio_correo_email = New System.Windows.Forms.ListView()
        Me.ColumnHeaderCorreo = New System.Windows.Forms.ColumnHeader()
        Me.ResultsColumn = New System.Windows.Forms.ColumnHeader()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btn_eliminar_direcccion_correo_a_enviar_email = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btn_agregar_direccion_correo_a_enviar_email = New System.Windows.Forms.Button()
        Me.pnl_panel_mensaje_enviar = New System.Windows.Forms.Panel()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.txt_html_mensaje_correo_a_enviar = New DrataLor.ocxHTML()
        Me.txt_texto_mensaje_correo_a_enviar = New System.Windows.Forms.TextBox()
        Me.pnl_botones_enviar_correo_email = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.NumberLabel = New System.Windows.Forms.Label()
        Me.CopyPanel = New System.Windows.Forms.Panel()
        Me.CopyBox = New System.Windows.Forms.TextBox()
        Me.tmr_aviso_pdf_correo = New System.Windows.Forms.Timer(Me.Components)
        Me.pnl_datos_cfdi_enviar_correo = New System.Windows.Forms.Panel()
        Me.pnl_datos_clientes = New System.Windows.Forms.Panel()
        Me.pnl_datos_cliente_secundario = New System.Windows.Forms.Panel()
        Me.ocx_cliente_secundario = New DrataLor.ocxCodigoCliente()
        Me.lbl_cliente_secundario = New System.Windows.Forms.Label()
        Me.pnl_datos_cliente_principal = New System.Windows.Forms.Panel()
        Me.ocx_cliente_principal = New DrataLor.ocxCodigoCliente()
        Me.lbl_cliente_principal = New System.Windows.Forms.Label()
        Me.pnl_datos_empresa = New System.Windows.Forms.Panel()
        Me.btn_empresa = New System.Windows.Forms.Button()
        Me.lbl_empresa = New System.Windows.Forms.Label()
        Me.pnl_datos_archivos = New System.Windows.Forms.Panel()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.SearchBox = New System.Windows.Forms.TextBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ListPanel = New System.Windows.Forms.Panel()
        Me.lvw_archivos = New System.Windows.Forms.ListView()
        Me.ColumnHeaderArchivo = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderDescripcion = New System.Windows.Forms.ColumnHeader()
        Me.lbl_archivos = New System.Windows.Forms.Label()
        Me.btn_agregar_archivo = New System.Windows.Forms.Button()
        Me.btn_eliminar_archivo = New System.Windows.Forms.Button()
        Me.tls_titulo = New System.Windows.Forms.ToolStrip()
        Me.tmr_seleccion = New System.Windows.Forms.Timer(Me.Components)
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.FilterAllRadio = New System.Windows.Forms.RadioButton()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.FilterActiveRadio = New System.Windows.Forms.RadioButton()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.FilterInactiveRadio = New System.Windows.Forms.RadioButton()
        Me.NavigationPanel = New System.Windows.Forms.Panel()
        Me.LoadWorker = New System.ComponentModel.BackgroundWorker()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.Components)
        Me.pnl_etiquetas_menu_enviar_correos.SuspendLayout()
        Me.pnl_datos_mensaje_enviar.SuspendLayout()
        Me.pnl_datos_destinatarios.SuspendLayout()
        Me.pnl_panel_mensaje_enviar.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.pnl_botones_enviar_correo_email.SuspendLayout()
        Me.pnl_datos_cfdi_enviar_correo.SuspendLayout()
        Me.pnl_datos_clientes.SuspendLayout()
        Me.pnl_datos_cliente_secundario.SuspendLayout()
        Me.pnl_datos_cliente_principal.SuspendLayout()
        Me.pnl_datos_empresa.SuspendLayout()
        Me.pnl_datos_archivos.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt_destinatario_enviar
        '
        Me.txt_destinatario_enviar.Location = New System.Drawing.Point(164, 3)
        Me.txt_destinatario_enviar.Name = "txt_destinatario_enviar"
        Me.txt_destinatario_enviar.Size = New System.Drawing.Size(440, 20)
        Me.txt_destinatario_enviar.TabIndex = 0
        Me.txt_destinatario_enviar.Tag = String.Empty
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(-2, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 15)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Destinatario a Enviar*:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(-2, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 15)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Asunto de Envío*:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txt_mensaje_enviar_correos
        '
        Me.txt_mensaje_enviar_correos.Location = New System.Drawing.Point(164, 3)
        Me.txt_mensaje_enviar_correos.MaxLength = 255
        Me.txt_mensaje_enviar_correos.Name = "txt_mensaje_enviar_correos"
        Me.txt_mensaje_enviar_correos.Size = New System.Drawing.Size(543, 20)
        Me.txt_mensaje_enviar_correos.TabIndex = 0
        Me.txt_mensaje_enviar_correos.Tag = String.Empty
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(-2, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(160, 15)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Mensaje breve*:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txt_asunto_enviar_correos
        '
        Me.txt_asunto_enviar_correos.Location = New System.Drawing.Point(164, 3)
        Me.txt_asunto_enviar_correos.Multiline = True
        Me.txt_asunto_enviar_correos.Name = "txt_asunto_enviar_correos"
        Me.txt_asunto_enviar_correos.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_asunto_enviar_correos.Size = New System.Drawing.Size(542, 40)
        Me.txt_asunto_enviar_correos.TabIndex = 0
        Me.txt_asunto_enviar_correos.Tag = String.Empty
        '
        'pnl_etiquetas_menu_enviar_correos
        '
        Me.pnl_etiquetas_menu_enviar_correos.AutoSize = True
        Me.pnl_etiquetas_menu_enviar_correos.Controls.Add(Me.txt_asunto_enviar_correos)
        Me.pnl_etiquetas_menu_enviar_correos.Controls.Add(Me.Label9)
        Me.pnl_etiquetas_menu_enviar_correos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_etiquetas_menu_enviar_correos.Location = New System.Drawing.Point(0, 276)
        Me.pnl_etiquetas_menu_enviar_correos.Name = "pnl_etiquetas_menu_enviar_correos"
        Me.pnl_etiquetas_menu_enviar_correos.Size = New System.Drawing.Size(918, 46)
        Me.pnl_etiquetas_menu_enviar_correos.TabIndex = 5
        '
        'pnl_datos_mensaje_enviar
        '
        Me.pnl_datos_mensaje_enviar.AutoSize = True
        Me.pnl_datos_mensaje_enviar.Controls.Add(Me.txt_mensaje_enviar_correos)
        Me.pnl_datos_mensaje_enviar.Controls.Add(Me.Label7)
        Me.pnl_datos_mensaje_enviar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_datos_mensaje_enviar.Location = New System.Drawing.Point(0, 322)
        Me.pnl_datos_mensaje_enviar.Name = "pnl_datos_mensaje_enviar"
        Me.pnl_datos_mensaje_enviar.Size = New System.Drawing.Size(918, 26)
        Me.pnl_datos_mensaje_enviar.TabIndex = 6
        '
        'pnl_datos_destinatarios
        '
        Me.pnl_datos_destinatarios.Controls.Add(Me.lvw_direcciones_envio_correo_email)
        Me.pnl_datos_destinatarios.Controls.Add(Me.Label10)
        Me.pnl_datos_destinatarios.Controls.Add(Me.Button2)
        Me.pnl_datos_destinatarios.Controls.Add(Me.Button1)
        Me.pnl_datos_destinatarios.Controls.Add(Me.btn_eliminar_direcccion_correo_a_enviar_email)
        Me.pnl_datos_destinatarios.Controls.Add(Me.Button3)
        Me.pnl_datos_destinatarios.Controls.Add(Me.btn_agregar_direccion_correo_a_enviar_email)
        Me.pnl_datos_destinatarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_datos_destinatarios.Location = New System.Drawing.Point(0, 348)
        Me.pnl_datos_destinatarios.Name = "pnl_datos_destinatarios"
        Me.pnl_datos_destinatarios.Size = New System.Drawing.Size(918, 60)
        Me.pnl_datos_destinatarios.TabIndex = 7
        '
        'lvw_direcciones_envio_correo_email
        '
        Me.lvw_direcciones_envio_correo_email.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvw_direcciones_envio_correo_email.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderCorreo, Me.ResultsColumn})
        Me.lvw_direcciones_envio_correo_email.FullRowSelect = True
        Me.lvw_direcciones_envio_correo_email.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvw_direcciones_envio_correo_email.HideSelection = False
        Me.lvw_direcciones_envio_correo_email.Location = New System.Drawing.Point(164, 3)
        Me.lvw_direcciones_envio_correo_email.Name = "lvw_direcciones_envio_correo_email"
        Me.lvw_direcciones_envio_correo_email.Size = New System.Drawing.Size(543, 52)
        Me.lvw_direcciones_envio_correo_email.TabIndex = 0
        Me.lvw_direcciones_envio_correo_email.UseCompatibleStateImageBehavior = False
        Me.lvw_direcciones_envio_correo_email.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderCorreo
        '
        Me.ColumnHeaderCorreo.Width = 300
        '
        'ResultsColumn
        '
        Me.ResultsColumn.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ResultsColumn.Width = 100
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(-2, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(160, 15)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Direcciones de Envio*:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button2.Location = New System.Drawing.Point(712, 29)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(27, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button1.Location = New System.Drawing.Point(712, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(27, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btn_eliminar_direcccion_correo_a_enviar_email
        '
        Me.btn_eliminar_direcccion_correo_a_enviar_email.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_eliminar_direcccion_correo_a_enviar_email.Location = New System.Drawing.Point(712, 3)
        Me.btn_eliminar_direcccion_correo_a_enviar_email.Name = "btn_eliminar_direcccion_correo_a_enviar_email"
        Me.btn_eliminar_direcccion_correo_a_enviar_email.Size = New System.Drawing.Size(27, 23)
        Me.btn_eliminar_direcccion_correo_a_enviar_email.TabIndex = 3
        Me.btn_eliminar_direcccion_correo_a_enviar_email.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button3.Location = New System.Drawing.Point(712, 29)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(27, 23)
        Me.Button3.TabIndex = 4
        Me.Button3.UseVisualStyleBackColor = False
        '
        'btn_agregar_direccion_correo_a_enviar_email
        '
        Me.btn_agregar_direccion_correo_a_enviar_email.AutoSize = True
        Me.btn_agregar_direccion_correo_a_enviar_email.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_agregar_direccion_correo_a_enviar_email.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_agregar_direccion_correo_a_enviar_email.Location = New System.Drawing.Point(745, 3)
        Me.btn_agregar_direccion_correo_a_enviar_email.Name = "btn_agregar_direccion_correo_a_enviar_email"
        Me.btn_agregar_direccion_correo_a_enviar_email.Size = New System.Drawing.Size(86, 23)
        Me.btn_agregar_direccion_correo_a_enviar_email.TabIndex = 5
        Me.btn_agregar_direccion_correo_a_enviar_email.Text = "Agregar"
        Me.btn_agregar_direccion_correo_a_enviar_email.UseVisualStyleBackColor = False
        '
        'pnl_panel_mensaje_enviar
        '
        Me.pnl_panel_mensaje_enviar.Controls.Add(Me.ContentPanel)
        Me.pnl_panel_mensaje_enviar.Controls.Add(Me.txt_html_mensaje_correo_a_enviar)
        Me.pnl_panel_mensaje_enviar.Controls.Add(Me.txt_texto_mensaje_correo_a_enviar)
        Me.pnl_panel_mensaje_enviar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_panel_mensaje_enviar.Location = New System.Drawing.Point(0, 408)
        Me.pnl_panel_mensaje_enviar.Name = "pnl_panel_mensaje_enviar"
        Me.pnl_panel_mensaje_enviar.Padding = New System.Windows.Forms.Padding(10)
        Me.pnl_panel_mensaje_enviar.Size = New System.Drawing.Size(918, 253)
        Me.pnl_panel_mensaje_enviar.TabIndex = 0
        '
        'ContentPanel
        '
        Me.ContentPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ContentPanel.Controls.Add(Me.WebBrowser1)
        Me.ContentPanel.Location = New System.Drawing.Point(49, 52)
        Me.ContentPanel.Name = "pnl_cuerpo_mensaje_enviar_correo_email"
        Me.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.ContentPanel.TabIndex = 9
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AllowNavigation = False
        Me.WebBrowser1.AllowWebBrowserDrop = False
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(198, 98)
        Me.WebBrowser1.TabIndex = 0
        '
        'txt_html_mensaje_correo_a_enviar
        '
        Me.txt_html_mensaje_correo_a_enviar.CodigoHTMLBin = Nothing
        Me.txt_html_mensaje_correo_a_enviar.Location = New System.Drawing.Point(679, 61)
        Me.txt_html_mensaje_correo_a_enviar.Name = "txt_html_mensaje_correo_a_enviar"
        Me.txt_html_mensaje_correo_a_enviar.Size = New System.Drawing.Size(895, 469)
        Me.txt_html_mensaje_correo_a_enviar.TabIndex = 7
        Me.txt_html_mensaje_correo_a_enviar.TipoMensaje = CType(0, Byte)
        '
        'txt_texto_mensaje_correo_a_enviar
        '
        Me.txt_texto_mensaje_correo_a_enviar.BackColor = System.Drawing.Color.White
        Me.txt_texto_mensaje_correo_a_enviar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_texto_mensaje_correo_a_enviar.Location = New System.Drawing.Point(355, 20)
        Me.txt_texto_mensaje_correo_a_enviar.Multiline = True
        Me.txt_texto_mensaje_correo_a_enviar.Name = "txt_texto_mensaje_correo_a_enviar"
        Me.txt_texto_mensaje_correo_a_enviar.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_texto_mensaje_correo_a_enviar.Size = New System.Drawing.Size(284, 116)
        Me.txt_texto_mensaje_correo_a_enviar.TabIndex = 8
        '
        'pnl_botones_enviar_correo_email
        '
        Me.pnl_botones_enviar_correo_email.Controls.Add(Me.Label18)
        Me.pnl_botones_enviar_correo_email.Controls.Add(Me.Label8)
        Me.pnl_botones_enviar_correo_email.Controls.Add(Me.CancelButton)
        Me.pnl_botones_enviar_correo_email.Controls.Add(Me.TypeLabel)
        Me.pnl_botones_enviar_correo_email.Controls.Add(Me.NumberLabel)
        Me.pnl_botones_enviar_correo_email.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_botones_enviar_correo_email.Location = New System.Drawing.Point(0, 25)
        Me.pnl_botones_enviar_correo_email.Name = "pnl_botones_enviar_correo_email"
        Me.pnl_botones_enviar_correo_email.Size = New System.Drawing.Size(918, 28)
        Me.pnl_botones_enviar_correo_email.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(161, 8)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(75, 13)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "CFDI Asociado"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(-3, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 15)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Archivos Soporte:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(712, 3)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 2
        '
        'TypeLabel
        '
        Me.TypeLabel.AutoSize = True
        Me.TypeLabel.Location = New System.Drawing.Point(250, 8)
        Me.TypeLabel.Name = "TypeLabel"
        Me.TypeLabel.TabIndex = 3
        '
        'NumberLabel
        '
        Me.NumberLabel.AutoSize = True
        Me.NumberLabel.Location = New System.Drawing.Point(550, 8)
        Me.NumberLabel.Name = "NumberLabel"
        Me.NumberLabel.TabIndex = 4
        '
        'CopyPanel
        '
        Me.CopyPanel.AutoSize = True
        Me.CopyPanel.Controls.Add(Me.CopyBox)
        Me.CopyPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CopyPanel.Name = "CopyPanel"
        Me.CopyPanel.Size = New System.Drawing.Size(918, 26)
        Me.CopyPanel.TabIndex = 8
        Me.CopyPanel.Visible = False
        '
        'CopyBox
        '
        Me.CopyBox.Location = New System.Drawing.Point(164, 3)
        Me.CopyBox.Name = "CopyBox"
        Me.CopyBox.Size = New System.Drawing.Size(543, 20)
        Me.CopyBox.TabIndex = 0
        '
        'tmr_aviso_pdf_correo
        '
        Me.tmr_aviso_pdf_correo.Interval = 1000
        '
        'pnl_datos_cfdi_enviar_correo
        '
        Me.pnl_datos_cfdi_enviar_correo.AutoSize = True
        Me.pnl_datos_cfdi_enviar_correo.Controls.Add(Me.txt_destinatario_enviar)
        Me.pnl_datos_cfdi_enviar_correo.Controls.Add(Me.Label6)
        Me.pnl_datos_cfdi_enviar_correo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_datos_cfdi_enviar_correo.Location = New System.Drawing.Point(0, 172)
        Me.pnl_datos_cfdi_enviar_correo.Name = "pnl_datos_cfdi_enviar_correo"
        Me.pnl_datos_cfdi_enviar_correo.Size = New System.Drawing.Size(918, 26)
        Me.pnl_datos_cfdi_enviar_correo.TabIndex = 3
        '
        'pnl_datos_clientes
        '
        Me.pnl_datos_clientes.AutoSize = True
        Me.pnl_datos_clientes.Controls.Add(Me.pnl_datos_cliente_secundario)
        Me.pnl_datos_clientes.Controls.Add(Me.pnl_datos_cliente_principal)
        Me.pnl_datos_clientes.Controls.Add(Me.pnl_datos_empresa)
        Me.pnl_datos_clientes.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_datos_clientes.Location = New System.Drawing.Point(0, 92)
        Me.pnl_datos_clientes.Name = "pnl_datos_clientes"
        Me.pnl_datos_clientes.Size = New System.Drawing.Size(918, 80)
        Me.pnl_datos_clientes.TabIndex = 2
        '
        'pnl_datos_cliente_secundario
        '
        Me.pnl_datos_cliente_secundario.AutoSize = True
        Me.pnl_datos_cliente_secundario.Controls.Add(Me.ocx_cliente_secundario)
        Me.pnl_datos_cliente_secundario.Controls.Add(Me.lbl_cliente_secundario)
        Me.pnl_datos_cliente_secundario.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_datos_cliente_secundario.Location = New System.Drawing.Point(0, 54)
        Me.pnl_datos_cliente_secundario.Name = "pnl_datos_cliente_secundario"
        Me.pnl_datos_cliente_secundario.Size = New System.Drawing.Size(918, 26)
        Me.pnl_datos_cliente_secundario.TabIndex = 2
        '
        'ocx_cliente_secundario
        '
        Me.ocx_cliente_secundario.AutoScroll = True
        Me.ocx_cliente_secundario.BackColor = System.Drawing.SystemColors.Window
        Me.ocx_cliente_secundario.IndiceCliente = 0L
        Me.ocx_cliente_secundario.IndiceDireccion = 0L
        Me.ocx_cliente_secundario.Location = New System.Drawing.Point(164, 3)
        Me.ocx_cliente_secundario.MostrarDireccion = False
        Me.ocx_cliente_secundario.Name = "ocx_cliente_secundario"
        Me.ocx_cliente_secundario.Size = New System.Drawing.Size(620, 20)
        Me.ocx_cliente_secundario.TabIndex = 1
        '
        'lbl_cliente_secundario
        '
        Me.lbl_cliente_secundario.Location = New System.Drawing.Point(-3, 7)
        Me.lbl_cliente_secundario.Name = "lbl_cliente_secundario"
        Me.lbl_cliente_secundario.Size = New System.Drawing.Size(160, 15)
        Me.lbl_cliente_secundario.TabIndex = 1
        Me.lbl_cliente_secundario.Text = ""
        Me.lbl_cliente_secundario.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnl_datos_cliente_principal
        '
        Me.pnl_datos_cliente_principal.AutoSize = True
        Me.pnl_datos_cliente_principal.Controls.Add(Me.ocx_cliente_principal)
        Me.pnl_datos_cliente_principal.Controls.Add(Me.lbl_cliente_principal)
        Me.pnl_datos_cliente_principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_datos_cliente_principal.Location = New System.Drawing.Point(0, 28)
        Me.pnl_datos_cliente_principal.Name = "pnl_datos_cliente_principal"
        Me.pnl_datos_cliente_principal.Size = New System.Drawing.Size(918, 26)
        Me.pnl_datos_cliente_principal.TabIndex = 1
        '
        'ocx_cliente_principal
        '
        Me.ocx_cliente_principal.AutoScroll = True
        Me.ocx_cliente_principal.BackColor = System.Drawing.SystemColors.Window
        Me.ocx_cliente_principal.IndiceCliente = 0L
        Me.ocx_cliente_principal.IndiceDireccion = 0L
        Me.ocx_cliente_principal.Location = New System.Drawing.Point(164, 3)
        Me.ocx_cliente_principal.MostrarDireccion = False
        Me.ocx_cliente_principal.Name = "ocx_cliente_principal"
        Me.ocx_cliente_principal.Size = New System.Drawing.Size(620, 20)
        Me.ocx_cliente_principal.TabIndex = 1
        '
        'lbl_cliente_principal
        '
        Me.lbl_cliente_principal.Location = New System.Drawing.Point(-3, 7)
        Me.lbl_cliente_principal.Name = "lbl_cliente_principal"
        Me.lbl_cliente_principal.Size = New System.Drawing.Size(160, 15)
        Me.lbl_cliente_principal.TabIndex = 1
        Me.lbl_cliente_principal.Text = ""
        Me.lbl_cliente_principal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnl_datos_empresa
        '
        Me.pnl_datos_empresa.AutoSize = True
        Me.pnl_datos_empresa.Controls.Add(Me.btn_empresa)
        Me.pnl_datos_empresa.Controls.Add(Me.lbl_empresa)
        Me.pnl_datos_empresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_datos_empresa.Location = New System.Drawing.Point(0, 0)
        Me.pnl_datos_empresa.Name = "pnl_datos_empresa"
        Me.pnl_datos_empresa.Size = New System.Drawing.Size(918, 28)
        Me.pnl_datos_empresa.TabIndex = 0
        '
        'btn_empresa
        '
        Me.btn_empresa.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_empresa.Location = New System.Drawing.Point(164, 3)
        Me.btn_empresa.Name = "btn_empresa"
        Me.btn_empresa.Size = New System.Drawing.Size(318, 22)
        Me.btn_empresa.TabIndex = 2
        Me.btn_empresa.UseVisualStyleBackColor = False
        '
        'lbl_empresa
        '
        Me.lbl_empresa.Location = New System.Drawing.Point(-2, 7)
        Me.lbl_empresa.Name = "lbl_empresa"
        Me.lbl_empresa.Size = New System.Drawing.Size(160, 15)
        Me.lbl_empresa.TabIndex = 1
        Me.lbl_empresa.Text = ""
        Me.lbl_empresa.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnl_datos_archivos
        '
        Me.pnl_datos_archivos.AutoSize = True
        Me.pnl_datos_archivos.Controls.Add(Me.FooterPanel)
        Me.pnl_datos_archivos.Controls.Add(Me.ListPanel)
        Me.pnl_datos_archivos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_datos_archivos.Location = New System.Drawing.Point(0, 198)
        Me.pnl_datos_archivos.Name = "pnl_datos_archivos"
        Me.pnl_datos_archivos.Size = New System.Drawing.Size(918, 78)
        Me.pnl_datos_archivos.TabIndex = 4
        '
        'FooterPanel
        '
        Me.FooterPanel.AutoSize = True
        Me.FooterPanel.Controls.Add(Me.SearchBox)
        Me.FooterPanel.Controls.Add(Me.TitleLabel)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FooterPanel.Location = New System.Drawing.Point(0, 52)
        Me.FooterPanel.Name = "FooterPanel"
        Me.FooterPanel.Size = New System.Drawing.Size(918, 26)
        Me.FooterPanel.TabIndex = 2
        '
        'SearchBox
        '
        Me.SearchBox.Location = New System.Drawing.Point(164, 3)
        Me.SearchBox.Name = "SearchBox"
        Me.SearchBox.Size = New System.Drawing.Size(440, 20)
        Me.SearchBox.TabIndex = 0
        Me.SearchBox.Tag = String.Empty
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(-3, 7)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(160, 15)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = ""
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ListPanel
        '
        Me.ListPanel.AutoSize = True
        Me.ListPanel.Controls.Add(Me.lvw_archivos)
        Me.ListPanel.Controls.Add(Me.lbl_archivos)
        Me.ListPanel.Controls.Add(Me.btn_agregar_archivo)
        Me.ListPanel.Controls.Add(Me.btn_eliminar_archivo)
        Me.ListPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListPanel.Location = New System.Drawing.Point(0, 0)
        Me.ListPanel.Name = "ListPanel"
        Me.ListPanel.Size = New System.Drawing.Size(918, 52)
        Me.ListPanel.TabIndex = 1
        '
        'lvw_archivos
        '
        Me.lvw_archivos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderArchivo, Me.ColumnHeaderDescripcion})
        Me.lvw_archivos.FullRowSelect = True
        Me.lvw_archivos.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvw_archivos.HideSelection = False
        Me.lvw_archivos.Location = New System.Drawing.Point(164, 3)
        Me.lvw_archivos.MultiSelect = False
        Me.lvw_archivos.Name = "lvw_archivos"
        Me.lvw_archivos.Size = New System.Drawing.Size(543, 44)
        Me.lvw_archivos.TabIndex = 0
        Me.lvw_archivos.UseCompatibleStateImageBehavior = False
        Me.lvw_archivos.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderArchivo
        '
        Me.ColumnHeaderArchivo.Width = 200
        '
        'ColumnHeaderDescripcion
        '
        Me.ColumnHeaderDescripcion.Width = 300
        '
        'lbl_archivos
        '
        Me.lbl_archivos.Location = New System.Drawing.Point(-3, 7)
        Me.lbl_archivos.Name = "lbl_archivos"
        Me.lbl_archivos.Size = New System.Drawing.Size(160, 15)
        Me.lbl_archivos.TabIndex = 1
        Me.lbl_archivos.Text = ""
        Me.lbl_archivos.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btn_agregar_archivo
        '
        Me.btn_agregar_archivo.BackColor = System.Drawing.SystemColors.Control
        Me.btn_agregar_archivo.Location = New System.Drawing.Point(712, 3)
        Me.btn_agregar_archivo.Name = "btn_agregar_archivo"
        Me.btn_agregar_archivo.Size = New System.Drawing.Size(27, 23)
        Me.btn_agregar_archivo.TabIndex = 1
        Me.btn_agregar_archivo.UseVisualStyleBackColor = False
        '
        'btn_eliminar_archivo
        '
        Me.btn_eliminar_archivo.BackColor = System.Drawing.SystemColors.Control
        Me.btn_eliminar_archivo.Location = New System.Drawing.Point(712, 26)
        Me.btn_eliminar_archivo.Name = "btn_eliminar_archivo"
        Me.btn_eliminar_archivo.Size = New System.Drawing.Size(27, 23)
        Me.btn_eliminar_archivo.TabIndex = 2
        Me.btn_eliminar_archivo.UseVisualStyleBackColor = False
        '
        'tls_titulo
        '
        Me.tls_titulo.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tls_titulo.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tls_titulo.Location = New System.Drawing.Point(0, 0)
        Me.tls_titulo.Name = "tls_titulo"
        Me.tls_titulo.ShowItemToolTips = False
        Me.tls_titulo.Size = New System.Drawing.Size(918, 25)
        Me.tls_titulo.TabIndex = 3
        '
        'tmr_seleccion
        '
        Me.tmr_seleccion.Interval = 250
        '
        'DetailPanel
        '
        Me.DetailPanel.Controls.Add(Me.FilterAllRadio)
        Me.DetailPanel.Controls.Add(Me.ToolbarPanel)
        Me.DetailPanel.Controls.Add(Me.FilterActiveRadio)
        Me.DetailPanel.Controls.Add(Me.StatusPanel)
        Me.DetailPanel.Controls.Add(Me.FilterInactiveRadio)
        Me.DetailPanel.Controls.Add(Me.NavigationPanel)
        Me.DetailPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailPanel.Location = New System.Drawing.Point(0, 53)
        Me.DetailPanel.Name = "DetailPanel"
        Me.DetailPanel.Padding = New System.Windows.Forms.Padding(6)
        Me.DetailPanel.Size = New System.Drawing.Size(918, 39)
        Me.DetailPanel.TabIndex = 1
        '
        'FilterAllRadio
        '
        Me.FilterAllRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.FilterAllRadio.BackColor = System.Drawing.Color.White
        Me.FilterAllRadio.Dock = System.Windows.Forms.DockStyle.Left
        Me.FilterAllRadio.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.FilterAllRadio.FlatAppearance.CheckedBackColor = System.Drawing.Color.Gray
        Me.FilterAllRadio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FilterAllRadio.Location = New System.Drawing.Point(404, 6)
        Me.FilterAllRadio.Name = "rdbFacturas"
        Me.FilterAllRadio.Size = New System.Drawing.Size(212, 27)
        Me.FilterAllRadio.TabIndex = 2
        Me.FilterAllRadio.Text = "Ingresos"
        Me.FilterAllRadio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.FilterAllRadio.UseVisualStyleBackColor = False
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolbarPanel.Location = New System.Drawing.Point(398, 6)
        Me.ToolbarPanel.Name = "pnlSpace"
        Me.ToolbarPanel.Size = New System.Drawing.Size(6, 27)
        Me.ToolbarPanel.TabIndex = 5
        '
        'FilterActiveRadio
        '
        Me.FilterActiveRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.FilterActiveRadio.BackColor = System.Drawing.Color.White
        Me.FilterActiveRadio.Dock = System.Windows.Forms.DockStyle.Left
        Me.FilterActiveRadio.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.FilterActiveRadio.FlatAppearance.CheckedBackColor = System.Drawing.Color.Gray
        Me.FilterActiveRadio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FilterActiveRadio.Location = New System.Drawing.Point(284, 6)
        Me.FilterActiveRadio.Name = "rbdNotasCreditoROtras"
        Me.FilterActiveRadio.Size = New System.Drawing.Size(114, 27)
        Me.FilterActiveRadio.TabIndex = 1
        Me.FilterActiveRadio.Text = "Movimiento de Dinero"
        Me.FilterActiveRadio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.FilterActiveRadio.UseVisualStyleBackColor = False
        '
        'StatusPanel
        '
        Me.StatusPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.StatusPanel.Location = New System.Drawing.Point(278, 6)
        Me.StatusPanel.Name = "Panel5"
        Me.StatusPanel.Size = New System.Drawing.Size(6, 27)
        Me.StatusPanel.TabIndex = 7
        '
        'FilterInactiveRadio
        '
        Me.FilterInactiveRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.FilterInactiveRadio.BackColor = System.Drawing.Color.White
        Me.FilterInactiveRadio.Checked = True
        Me.FilterInactiveRadio.Dock = System.Windows.Forms.DockStyle.Left
        Me.FilterInactiveRadio.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.FilterInactiveRadio.FlatAppearance.CheckedBackColor = System.Drawing.Color.Gray
        Me.FilterInactiveRadio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FilterInactiveRadio.Location = New System.Drawing.Point(164, 6)
        Me.FilterInactiveRadio.Name = "rdcFacturasRelacionadas"
        Me.FilterInactiveRadio.Size = New System.Drawing.Size(114, 27)
        Me.FilterInactiveRadio.TabIndex = 0
        Me.FilterInactiveRadio.TabStop = True
        Me.FilterInactiveRadio.Text = "Egresos"
        Me.FilterInactiveRadio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.FilterInactiveRadio.UseVisualStyleBackColor = False
        '
        'NavigationPanel
        '
        Me.NavigationPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.NavigationPanel.Location = New System.Drawing.Point(6, 6)
        Me.NavigationPanel.Name = "Panel11"
        Me.NavigationPanel.Size = New System.Drawing.Size(158, 27)
        Me.NavigationPanel.TabIndex = 6
        '
        'LoadWorker
        '
        Me.LoadWorker.WorkerSupportsCancellation = True
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 300
        '
        'AttachmentPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnl_panel_mensaje_enviar)
        Me.Controls.Add(Me.CopyPanel)
        Me.Controls.Add(Me.pnl_datos_destinatarios)
        Me.Controls.Add(Me.pnl_datos_mensaje_enviar)
        Me.Controls.Add(Me.pnl_etiquetas_menu_enviar_correos)
        Me.Controls.Add(Me.pnl_datos_archivos)
        Me.Controls.Add(Me.pnl_datos_cfdi_enviar_correo)
        Me.Controls.Add(Me.pnl_datos_clientes)
        Me.Controls.Add(Me.DetailPanel)
        Me.Controls.Add(Me.pnl_botones_enviar_correo_email)
        Me.Controls.Add(Me.tls_titulo)
        Me.Name = "AttachmentPanel"
        Me.Size = New System.Drawing.Size(918, 661)
        Me.pnl_etiquetas_menu_enviar_correos.ResumeLayout(False)
        Me.pnl_etiquetas_menu_enviar_correos.PerformLayout()
        Me.pnl_datos_mensaje_enviar.ResumeLayout(False)
        Me.pnl_datos_mensaje_enviar.PerformLayout()
        Me.pnl_datos_destinatarios.ResumeLayout(False)
        Me.pnl_datos_destinatarios.PerformLayout()
        Me.pnl_panel_mensaje_enviar.ResumeLayout(False)
        Me.pnl_panel_mensaje_enviar.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.pnl_botones_enviar_correo_email.ResumeLayout(False)
        Me.pnl_botones_enviar_correo_email.PerformLayout()
        Me.pnl_datos_cfdi_enviar_correo.ResumeLayout(False)
        Me.pnl_datos_cfdi_enviar_correo.PerformLayout()
        Me.pnl_datos_clientes.ResumeLayout(False)
        Me.pnl_datos_clientes.PerformLayout()
        Me.pnl_datos_cliente_secundario.ResumeLayout(False)
        Me.pnl_datos_cliente_principal.ResumeLayout(False)
        Me.pnl_datos_empresa.ResumeLayout(False)
        Me.pnl_datos_archivos.ResumeLayout(False)
        Me.pnl_datos_archivos.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.FooterPanel.PerformLayout()
        Me.ListPanel.ResumeLayout(False)
        Me.DetailPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
