Partial Public Class frm_srServicioNumeroSerie
    Inherits frmDatos

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim columnHeaderStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim columnHeaderStyle2 As System.Windows.Forms.DataGridViewCellStyle
        Dim gridMargin As System.Windows.Forms.Padding
        Dim rowStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        columnHeaderStyle2 = New System.Windows.Forms.DataGridViewCellStyle()
        Dim rowStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        SetMainPanel(New System.Windows.Forms.Panel())
        SetSecondaryPanel(New System.Windows.Forms.Panel())
        SetCommandPanel(New System.Windows.Forms.Panel())
        SetEnableCheckBox(New System.Windows.Forms.CheckBox())
        SetDateLabel(New System.Windows.Forms.Label())
        SetQuantityBox(New System.Windows.Forms.TextBox())
        SetQuantityLabel2(New System.Windows.Forms.Label())
        SetDescriptionBox(New System.Windows.Forms.TextBox())
        SetCustomerLabel2(New System.Windows.Forms.Label())
        SetCaptureControl(New objCaptura.Captura())
        SetReceiptBox(New System.Windows.Forms.TextBox())
        SetReceiptLabel(New System.Windows.Forms.Label())
        SetShippingAddressLabel(New System.Windows.Forms.Label())
        SetValidationBox(New System.Windows.Forms.TextBox())
        SetNotesTextBox(New System.Windows.Forms.TextBox())
        SetTotalLabel(New System.Windows.Forms.Label())
        SetNotesBox(New System.Windows.Forms.TextBox())
        SetNotesLabel(New System.Windows.Forms.Label())
        SetSupervisorControl(New DrataLor.ocxPersonal())
        SetPersonalControl(New DrataLor.ocxPersonal())
        SetButtonPanel(New System.Windows.Forms.Panel())
        SetContactPanel(New System.Windows.Forms.Panel())
        SetCustomerLabel(New System.Windows.Forms.Label())
        SetServiceLabel(New System.Windows.Forms.Label())
        SetContactNameLabel(New System.Windows.Forms.Label())
        SetQuantityLabel(New System.Windows.Forms.Label())
        SetDetailsPanel(New System.Windows.Forms.Panel())
        SetCodeLabel(New System.Windows.Forms.Label())
        SetItemsGrid(New System.Windows.Forms.DataGridView())
        SetNoteLabel(New System.Windows.Forms.Label())
        SetExpiryLabel(New System.Windows.Forms.Label())
        SetCustomerCodeControl(New DrataLor.ocxCodigoCliente())
        SetSupervisorLabel(New System.Windows.Forms.Label())
        SetDescriptionLabel2(New System.Windows.Forms.Label())
        SetReferenceBox(New System.Windows.Forms.TextBox())
        SetReferenceLabel(New System.Windows.Forms.Label())
        SetSerialNumberBox(New System.Windows.Forms.TextBox())
        SetTitleLabel(New System.Windows.Forms.Label())
        SetInputBox(New System.Windows.Forms.TextBox())
        SetStatusLabel2(New System.Windows.Forms.Label())
        SetTitleLabel2(New System.Windows.Forms.Label())
        SetSerialNumberTextBox(New System.Windows.Forms.TextBox())
        SetDescriptionLabel(New System.Windows.Forms.Label())
        SetBrandLabel(New System.Windows.Forms.Label())
        SetModelLabel(New System.Windows.Forms.Label())
        SetCustomerCodeTextBox(New System.Windows.Forms.TextBox())
        SetCustomerNameTextBox(New System.Windows.Forms.TextBox())
        SetReferenceLabel2(New System.Windows.Forms.Label())
        SetFooterPanel(New System.Windows.Forms.Panel())
        SetProfile(New RecordBrowserControl())
        SetToolbarPanel(New System.Windows.Forms.Panel())
        ToolbarPanel2 = New System.Windows.Forms.Panel()
        SetAvailableScheduleControl(New DrataLor.ocxHorarioHabil())
        SetActionToolStrip(New System.Windows.Forms.ToolStrip())
        SetFilterPanel(New System.Windows.Forms.Panel())
        SetInfoProvider(New DocumentItemsPanel())
        SetContainerPanel(New System.Windows.Forms.Panel())
        SetDetailGrid(New System.Windows.Forms.DataGridView())
        SetSidePanel(New System.Windows.Forms.Panel())
        SetDataSource(New DocumentLinesPanel())
        SetBottomPanel(New System.Windows.Forms.Panel())
        SetValueSource(New ColumnSetupControl())
        SetMainPanel2(New System.Windows.Forms.Panel())
        capPartidas = New objCaptura.Captura()
        SetStatusLabel(New System.Windows.Forms.Label())
        SetToolStrip(New System.Windows.Forms.ToolStrip())
        SetSupervisorPanel(New System.Windows.Forms.Panel())
        SetSelectionSource(New CounterView())
        GetMainPanel2().SuspendLayout()
        GetSecondaryPanel().SuspendLayout()
        GetCommandPanel().SuspendLayout()
        GetButtonPanel().SuspendLayout()
        GetToolbarPanel().SuspendLayout()
        GetDetailsPanel().SuspendLayout()
        CType(GetItemsGrid(), System.ComponentModel.ISupportInitialize).BeginInit()
        GetFooterPanel().SuspendLayout()
        GetToolbarPanel2().SuspendLayout()
        GetFilterPanel().SuspendLayout()
        GetContainerPanel().SuspendLayout()
        CType(GetDetailGrid(), System.ComponentModel.ISupportInitialize).BeginInit()
        GetSidePanel().SuspendLayout()
        GetBottomPanel().SuspendLayout()
        GetMainPanel().SuspendLayout()
        GetSupervisorPanel().SuspendLayout()
        SuspendLayout()
        '
        'pnlDatos
        '
        GetMainPanel2().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetMainPanel2().Controls.Add(GetSecondaryPanel())
        GetMainPanel2().Location = New System.Drawing.Point(56, 95)
        GetMainPanel2().Name = StringDecoder.GetString(-943684543)
        GetMainPanel2().Size = New System.Drawing.Size(839, 419)
        GetMainPanel2().TabIndex = 7
        '
        'pnlEncabezado
        '
        GetSecondaryPanel().AutoScroll = True
        GetSecondaryPanel().BackColor = System.Drawing.SystemColors.Window
        GetSecondaryPanel().Controls.Add(GetCommandPanel())
        GetSecondaryPanel().Controls.Add(GetReceiptBox())
        GetSecondaryPanel().Controls.Add(GetReceiptLabel())
        GetSecondaryPanel().Controls.Add(GetShippingAddressLabel())
        GetSecondaryPanel().Controls.Add(GetValidationBox())
        GetSecondaryPanel().Controls.Add(GetNotesTextBox())
        GetSecondaryPanel().Controls.Add(GetTotalLabel())
        GetSecondaryPanel().Controls.Add(GetNotesBox())
        GetSecondaryPanel().Controls.Add(GetNotesLabel())
        GetSecondaryPanel().Controls.Add(GetSupervisorControl())
        GetSecondaryPanel().Controls.Add(GetPersonalControl())
        GetSecondaryPanel().Controls.Add(GetButtonPanel())
        GetSecondaryPanel().Controls.Add(GetItemsGrid())
        GetSecondaryPanel().Controls.Add(GetNoteLabel())
        GetSecondaryPanel().Controls.Add(GetExpiryLabel())
        GetSecondaryPanel().Controls.Add(GetCustomerCodeControl())
        GetSecondaryPanel().Controls.Add(GetSupervisorLabel())
        GetSecondaryPanel().Controls.Add(GetDescriptionLabel2())
        GetSecondaryPanel().Controls.Add(GetReferenceBox())
        GetSecondaryPanel().Controls.Add(GetReferenceLabel())
        GetSecondaryPanel().Controls.Add(GetSerialNumberBox())
        GetSecondaryPanel().Controls.Add(GetTitleLabel())
        GetSecondaryPanel().Controls.Add(GetInputBox())
        GetSecondaryPanel().Controls.Add(GetStatusLabel2())
        GetSecondaryPanel().Controls.Add(GetTitleLabel2())
        GetSecondaryPanel().Controls.Add(GetSerialNumberTextBox())
        GetSecondaryPanel().Controls.Add(GetDescriptionLabel())
        GetSecondaryPanel().Controls.Add(GetBrandLabel())
        GetSecondaryPanel().Controls.Add(GetModelLabel())
        GetSecondaryPanel().Controls.Add(GetCustomerCodeTextBox())
        GetSecondaryPanel().Controls.Add(GetCustomerNameTextBox())
        GetSecondaryPanel().Controls.Add(GetReferenceLabel2())
        GetSecondaryPanel().Dock = System.Windows.Forms.DockStyle.Fill
        GetSecondaryPanel().Location = New System.Drawing.Point(0, 0)
        GetSecondaryPanel().Name = "pnlEncabezado"
        GetSecondaryPanel().Size = New System.Drawing.Size(837, 417)
        GetSecondaryPanel().TabIndex = 1
        '
        'pnlNumeroSerie
        '
        GetCommandPanel().Controls.Add(GetEnableCheckBox())
        GetCommandPanel().Controls.Add(GetSerialNumbersLabel())
        GetCommandPanel().Controls.Add(GetQuantityBox())
        GetCommandPanel().Controls.Add(GetQuantityLabel2())
        GetCommandPanel().Controls.Add(GetDescriptionBox())
        GetCommandPanel().Controls.Add(GetCustomerLabel())
        GetCommandPanel().Controls.Add(GetCaptureControl())
        GetCommandPanel().Location = New System.Drawing.Point(3, 513)
        GetCommandPanel().Name = "pnlNumeroSerie"
        GetCommandPanel().Size = New System.Drawing.Size(740, 300)
        GetCommandPanel().TabIndex = 14
        '
        'chkConstancia
        '
        GetEnableCheckBox().AutoSize = True
        GetEnableCheckBox().Location = New System.Drawing.Point(166, 0)
        GetEnableCheckBox().Name = "chkConstancia"
        GetEnableCheckBox().Size = New System.Drawing.Size(273, 17)
        GetEnableCheckBox().TabIndex = 9
        GetEnableCheckBox().Tag = "boolean"
        GetEnableCheckBox().Text = "Se elaboró constancia de recepción de equipo"
        GetEnableCheckBox().UseVisualStyleBackColor = True
        '
        'lblNumeroSerie
        '
        GetSerialNumbersLabel().Location = New System.Drawing.Point(0, 22)
        GetSerialNumbersLabel().Name = "lblNumeroSerie"
        GetSerialNumbersLabel().Size = New System.Drawing.Size(160, 15)
        GetSerialNumbersLabel().TabIndex = 115
        GetSerialNumbersLabel().Text = "Números de serie"
        GetSerialNumbersLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNumeroSerie
        '
        GetQuantityBox().Location = New System.Drawing.Point(166, 19)
        GetQuantityBox().Multiline = True
        GetQuantityBox().Name = "txtNumeroSerie"
        GetQuantityBox().ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        GetQuantityBox().Size = New System.Drawing.Size(442, 73)
        GetQuantityBox().TabIndex = 1
        GetQuantityBox().Tag = "texto,ObservacionesCallCenter"
        '
        'lblSucursal
        '
        GetQuantityLabel2().Location = New System.Drawing.Point(0, 101)
        GetQuantityLabel2().Name = "lblSucursal"
        GetQuantityLabel2().Size = New System.Drawing.Size(160, 15)
        GetQuantityLabel2().TabIndex = 117
        GetQuantityLabel2().Text = "Bodega/Almacén"
        GetQuantityLabel2().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSucursal
        '
        GetDescriptionBox().Location = New System.Drawing.Point(166, 98)
        GetDescriptionBox().Multiline = True
        GetDescriptionBox().Name = "txtSucursal"
        GetDescriptionBox().ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        GetDescriptionBox().Size = New System.Drawing.Size(442, 73)
        GetDescriptionBox().TabIndex = 2
        GetDescriptionBox().Tag = "texto,Observaciones"
        '
        'lblBodega
        '
        GetCustomerLabel().Location = New System.Drawing.Point(0, 177)
        GetCustomerLabel().Name = "lblBodega"
        GetCustomerLabel().Size = New System.Drawing.Size(160, 15)
        GetCustomerLabel().TabIndex = 119
        GetCustomerLabel().Text = "Departamentos"
        GetCustomerLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'capGrupo
        '
        GetCaptureControl().BackColor = System.Drawing.SystemColors.Control
        GetCaptureControl().Bloqueado = False
        GetCaptureControl().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetCaptureControl().ColorFondo = System.Drawing.Color.Empty
        GetCaptureControl().ColorTitulo = System.Drawing.Color.Empty
        GetCaptureControl().ColumnaSeleccionada = 0
        GetCaptureControl().Dibujar = False
        GetCaptureControl().LineaSeleccionada = 0
        GetCaptureControl().Location = New System.Drawing.Point(166, 177)
        GetCaptureControl().Name = "capGrupo"
        GetCaptureControl().NombreColumnaSeleccionada = String.Empty
        GetCaptureControl().Size = New System.Drawing.Size(442, 116)
        GetCaptureControl().TabIndex = 3
        '
        'txtInstrucciones
        '
        GetReceiptBox().Location = New System.Drawing.Point(169, 436)
        GetReceiptBox().Name = "txtInstrucciones"
        GetReceiptBox().Size = New System.Drawing.Size(291, 20)
        GetReceiptBox().TabIndex = 11
        GetReceiptBox().Tag = "texto,Instrucciones"
        '
        'lblGrupo
        '
        GetReceiptLabel().Location = New System.Drawing.Point(6, 437)
        GetReceiptLabel().Name = "lblGrupo"
        GetReceiptLabel().Size = New System.Drawing.Size(157, 16)
        GetReceiptLabel().TabIndex = 126
        GetReceiptLabel().Text = "Instrucciones Particulares"
        GetReceiptLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDireccionEnvio
        '
        GetShippingAddressLabel().Location = New System.Drawing.Point(6, 411)
        GetShippingAddressLabel().Name = "lblDireccionEnvio"
        GetShippingAddressLabel().Size = New System.Drawing.Size(157, 16)
        GetShippingAddressLabel().TabIndex = 124
        GetShippingAddressLabel().Tag = ""
        GetShippingAddressLabel().Text = "Dirección Envio:"
        GetShippingAddressLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPasillo
        '
        GetValidationBox().Location = New System.Drawing.Point(169, 410)
        GetValidationBox().Name = "lblPasillo"
        GetValidationBox().Size = New System.Drawing.Size(291, 20)
        GetValidationBox().TabIndex = 10
        GetValidationBox().Tag = "texto,DireccionFixed"
        '
        'lblAlmacen
        '
        GetNotesTextBox().Location = New System.Drawing.Point(169, 488)
        GetNotesTextBox().Name = "lblAlmacen"
        GetNotesTextBox().Size = New System.Drawing.Size(291, 20)
        GetNotesTextBox().TabIndex = 13
        GetNotesTextBox().Tag = ""
        '
        'lblOrdenCompra
        '
        GetTotalLabel().Location = New System.Drawing.Point(6, 489)
        GetTotalLabel().Name = "lblOrdenCompra"
        GetTotalLabel().Size = New System.Drawing.Size(157, 16)
        GetTotalLabel().TabIndex = 122
        GetTotalLabel().Text = "Orden de Compra:"
        GetTotalLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFechaEntrega
        '
        GetNotesBox().Location = New System.Drawing.Point(169, 462)
        GetNotesBox().Name = "lblFechaEntrega"
        GetNotesBox().Size = New System.Drawing.Size(291, 20)
        GetNotesBox().TabIndex = 12
        GetNotesBox().Tag = "texto, lblFechaEntren"
        '
        'Label1
        '
        GetNotesLabel().Location = New System.Drawing.Point(6, 463)
        GetNotesLabel().Name = "Label1"
        GetNotesLabel().Size = New System.Drawing.Size(157, 16)
        GetNotesLabel().TabIndex = 122
        GetNotesLabel().Text = "Fecha de Entrega"
        GetNotesLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'capCliente
        '
        GetSupervisorControl().BackColor = System.Drawing.Color.Transparent
        GetSupervisorControl().IndicePersonal = CType(0, Long)
        GetSupervisorControl().Location = New System.Drawing.Point(169, 170)
        GetSupervisorControl().Name = "capCliente"
        GetSupervisorControl().Size = New System.Drawing.Size(93, 20)
        GetSupervisorControl().TabIndex = 6
        '
        'personalServicio
        '
        GetPersonalControl().BackColor = System.Drawing.Color.Transparent
        GetPersonalControl().IndicePersonal = CType(0, Long)
        GetPersonalControl().Location = New System.Drawing.Point(169, 144)
        GetPersonalControl().Name = "personalServicio"
        GetPersonalControl().Size = New System.Drawing.Size(93, 20)
        GetPersonalControl().TabIndex = 5
        '
        'pnlContanto
        '
        GetButtonPanel().Controls.Add(GetToolbarPanel())
        GetButtonPanel().Controls.Add(GetDetailsPanel())
        GetButtonPanel().Location = New System.Drawing.Point(501, 43)
        GetButtonPanel().Name = "pnlContanto"
        GetButtonPanel().Size = New System.Drawing.Size(156, 78)
        GetButtonPanel().TabIndex = 121
        '
        'capContacto1
        '
        GetToolbarPanel().AutoSize = True
        GetToolbarPanel().Controls.Add(GetCustomerLabel2())
        GetToolbarPanel().Controls.Add(GetServiceLabel())
        GetToolbarPanel().Controls.Add(GetDateLabel())
        GetToolbarPanel().Controls.Add(GetQuantityLabel())
        GetToolbarPanel().Dock = System.Windows.Forms.DockStyle.Top
        GetToolbarPanel().Location = New System.Drawing.Point(0, 24)
        GetToolbarPanel().Name = "capContacto1"
        GetToolbarPanel().Size = New System.Drawing.Size(156, 70)
        GetToolbarPanel().TabIndex = 122
        '
        'lblPuesto
        '
        GetCustomerLabel2().Dock = System.Windows.Forms.DockStyle.Top
        GetCustomerLabel2().Location = New System.Drawing.Point(0, 54)
        GetCustomerLabel2().Name = "lblPuesto"
        GetCustomerLabel2().Size = New System.Drawing.Size(156, 16)
        GetCustomerLabel2().TabIndex = 123
        GetCustomerLabel2().Text = "Puesto"
        GetCustomerLabel2().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        GetServiceLabel().Dock = System.Windows.Forms.DockStyle.Top
        GetServiceLabel().Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GetServiceLabel().Location = New System.Drawing.Point(0, 39)
        GetServiceLabel().Name = "Label7"
        GetServiceLabel().Size = New System.Drawing.Size(156, 15)
        GetServiceLabel().TabIndex = 125
        GetServiceLabel().Text = "Puesto"
        GetServiceLabel().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNombre
        '
        GetDateLabel().Dock = System.Windows.Forms.DockStyle.Top
        GetDateLabel().Location = New System.Drawing.Point(0, 24)
        GetDateLabel().Name = "lblNombre"
        GetDateLabel().Size = New System.Drawing.Size(156, 15)
        GetDateLabel().TabIndex = 124
        GetDateLabel().Text = "Nombre"
        GetDateLabel().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitulo
        '
        GetQuantityLabel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetQuantityLabel().Dock = System.Windows.Forms.DockStyle.Top
        GetQuantityLabel().Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GetQuantityLabel().Location = New System.Drawing.Point(0, 0)
        GetQuantityLabel().Name = "lblTitulo"
        GetQuantityLabel().Size = New System.Drawing.Size(156, 24)
        GetQuantityLabel().TabIndex = 122
        GetQuantityLabel().Text = "Departamento o Área"
        GetQuantityLabel().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDepartamento
        '
        GetDetailsPanel().AutoSize = True
        GetDetailsPanel().Controls.Add(GetCodeLabel())
        GetDetailsPanel().Dock = System.Windows.Forms.DockStyle.Top
        GetDetailsPanel().Location = New System.Drawing.Point(0, 0)
        GetDetailsPanel().Name = "lblDepartamento"
        GetDetailsPanel().Size = New System.Drawing.Size(156, 24)
        GetDetailsPanel().TabIndex = 123
        '
        'capAreaServicio
        '
        GetCodeLabel().BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        GetCodeLabel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetCodeLabel().Dock = System.Windows.Forms.DockStyle.Top
        GetCodeLabel().Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GetCodeLabel().Location = New System.Drawing.Point(0, 0)
        GetCodeLabel().Name = "capAreaServicio"
        GetCodeLabel().Size = New System.Drawing.Size(156, 24)
        GetCodeLabel().TabIndex = 122
        GetCodeLabel().Text = "Recepción de Equipo"
        GetCodeLabel().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdPresupuestoPartida
        '
        GetItemsGrid().AllowUserToAddRows = False
        GetItemsGrid().AllowUserToDeleteRows = False
        GetItemsGrid().AllowUserToResizeRows = False
        GetItemsGrid().BackgroundColor = System.Drawing.Color.White
        GetItemsGrid().CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        GetItemsGrid().ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        columnHeaderStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        columnHeaderStyle1.BackColor = System.Drawing.SystemColors.Control
        columnHeaderStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        columnHeaderStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        columnHeaderStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        columnHeaderStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        columnHeaderStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        GetItemsGrid().ColumnHeadersDefaultCellStyle = columnHeaderStyle1
        GetItemsGrid().ColumnHeadersHeight = 18
        GetItemsGrid().ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        GetItemsGrid().EnableHeadersVisualStyles = False
        GetItemsGrid().Location = New System.Drawing.Point(169, 249)
        gridMargin = New System.Windows.Forms.Padding(10)
        GetItemsGrid().Margin = gridMargin
        GetItemsGrid().MultiSelect = False
        GetItemsGrid().Name = "grdPresupuestoPartida"
        GetItemsGrid().RowHeadersVisible = False
        GetItemsGrid().RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        rowStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GetItemsGrid().RowsDefaultCellStyle = rowStyle1
        GetItemsGrid().RowTemplate.Height = 18
        GetItemsGrid().SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        GetItemsGrid().ShowCellToolTips = False
        GetItemsGrid().ShowEditingIcon = False
        GetItemsGrid().Size = New System.Drawing.Size(442, 152)
        GetItemsGrid().TabIndex = 9
        '
        'Label3
        '
        GetNoteLabel().Location = New System.Drawing.Point(3, 253)
        GetNoteLabel().Name = "Label3"
        GetNoteLabel().Size = New System.Drawing.Size(160, 15)
        GetNoteLabel().TabIndex = 119
        GetNoteLabel().Text = "Observaciones"
        GetNoteLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblReferencia
        '
        GetExpiryLabel().Location = New System.Drawing.Point(0, 17)
        GetExpiryLabel().Name = "lblReferencia"
        GetExpiryLabel().Size = New System.Drawing.Size(160, 15)
        GetExpiryLabel().TabIndex = 119
        GetExpiryLabel().Text = "Nombre o Razón Social"
        GetExpiryLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'capCodigoCliente
        '
        GetCustomerCodeControl().AutoScroll = True
        GetCustomerCodeControl().BackColor = System.Drawing.SystemColors.Window
        GetCustomerCodeControl().IndiceCliente = CType(0, Long)
        GetCustomerCodeControl().IndiceDireccion = CType(0, Long)
        GetCustomerCodeControl().Location = New System.Drawing.Point(169, 14)
        GetCustomerCodeControl().MostrarDireccion = False
        GetCustomerCodeControl().Name = "capCodigoCliente"
        GetCustomerCodeControl().Size = New System.Drawing.Size(296, 20)
        GetCustomerCodeControl().TabIndex = 0
        '
        'etqCliente
        '
        GetSupervisorLabel().Location = New System.Drawing.Point(3, 173)
        GetSupervisorLabel().Name = "etqCliente"
        GetSupervisorLabel().Size = New System.Drawing.Size(160, 15)
        GetSupervisorLabel().TabIndex = 104
        GetSupervisorLabel().Text = "Solicitante"
        GetSupervisorLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'etqPersonal
        '
        GetDescriptionLabel2().Location = New System.Drawing.Point(3, 147)
        GetDescriptionLabel2().Name = "etqPersonal"
        GetDescriptionLabel2().Size = New System.Drawing.Size(160, 15)
        GetDescriptionLabel2().TabIndex = 104
        GetDescriptionLabel2().Text = "Coordinador Servicio"
        GetDescriptionLabel2().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDocumento
        '
        GetReferenceBox().Location = New System.Drawing.Point(169, 92)
        GetReferenceBox().Name = "txtDocumento"
        GetReferenceBox().Size = New System.Drawing.Size(291, 20)
        GetReferenceBox().TabIndex = 3
        GetReferenceBox().Tag = ""
        '
        'etqCorreo
        '
        GetReferenceLabel().Location = New System.Drawing.Point(6, 93)
        GetReferenceLabel().Name = "etqCorreo"
        GetReferenceLabel().Size = New System.Drawing.Size(157, 16)
        GetReferenceLabel().TabIndex = 103
        GetReferenceLabel().Text = "Documentación:"
        GetReferenceLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCorreo
        '
        GetSerialNumberBox().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetSerialNumberBox().Location = New System.Drawing.Point(169, 118)
        GetSerialNumberBox().Name = "txtCorreo"
        GetSerialNumberBox().Size = New System.Drawing.Size(199, 20)
        GetSerialNumberBox().TabIndex = 4
        GetSerialNumberBox().Tag = "texto,Correo"
        '
        'etqTelefono
        '
        GetTitleLabel().Location = New System.Drawing.Point(3, 121)
        GetTitleLabel().Name = "etqTelefono"
        GetTitleLabel().Size = New System.Drawing.Size(160, 15)
        GetTitleLabel().TabIndex = 0
        GetTitleLabel().Text = "Lugar de Reparación"
        GetTitleLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTelefono
        '
        GetInputBox().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetInputBox().Location = New System.Drawing.Point(169, 66)
        GetInputBox().Name = "txtTelefono"
        GetInputBox().Size = New System.Drawing.Size(291, 20)
        GetInputBox().TabIndex = 2
        GetInputBox().Tag = "texto,Tramita"
        '
        'etqExtension
        '
        GetStatusLabel2().Location = New System.Drawing.Point(3, 69)
        GetStatusLabel2().Name = "etqExtension"
        GetStatusLabel2().Size = New System.Drawing.Size(160, 15)
        GetStatusLabel2().TabIndex = 0
        GetStatusLabel2().Text = "Atención a (Dirigido a)"
        GetStatusLabel2().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFolio
        '
        GetTitleLabel2().Location = New System.Drawing.Point(3, 43)
        GetTitleLabel2().Name = "lblFolio"
        GetTitleLabel2().Size = New System.Drawing.Size(160, 15)
        GetTitleLabel2().TabIndex = 128
        GetTitleLabel2().Text = "Folio"
        GetTitleLabel2().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtFolio
        '
        GetSerialNumberTextBox().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetSerialNumberTextBox().Location = New System.Drawing.Point(169, 40)
        GetSerialNumberTextBox().MaxLength = 20
        GetSerialNumberTextBox().Name = "txtFolio"
        GetSerialNumberTextBox().Size = New System.Drawing.Size(84, 20)
        GetSerialNumberTextBox().TabIndex = 1
        GetSerialNumberTextBox().Tag = "cadena, Folio"
        '
        'lblSolicitado
        '
        GetDescriptionLabel().AutoSize = True
        GetDescriptionLabel().Location = New System.Drawing.Point(234, 225)
        GetDescriptionLabel().Name = "lblSolicitado"
        GetDescriptionLabel().Size = New System.Drawing.Size(33, 13)
        GetDescriptionLabel().TabIndex = 133
        GetDescriptionLabel().Text = "Fecha"
        GetDescriptionLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAutorizo
        '
        GetBrandLabel().AutoSize = True
        GetBrandLabel().Location = New System.Drawing.Point(234, 199)
        GetBrandLabel().Name = "lblAutorizo"
        GetBrandLabel().Size = New System.Drawing.Size(33, 13)
        GetBrandLabel().TabIndex = 134
        GetBrandLabel().Text = "Fecha"
        GetBrandLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'etqNota
        '
        GetModelLabel().Location = New System.Drawing.Point(3, 225)
        GetModelLabel().Name = "etqNota"
        GetModelLabel().Size = New System.Drawing.Size(160, 15)
        GetModelLabel().TabIndex = 130
        GetModelLabel().Text = "Reportado"
        GetModelLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAutorizo
        '
        GetCustomerCodeTextBox().Location = New System.Drawing.Point(169, 196)
        GetCustomerCodeTextBox().Name = "txtAutorizo"
        GetCustomerCodeTextBox().Size = New System.Drawing.Size(59, 20)
        GetCustomerCodeTextBox().TabIndex = 7
        GetCustomerCodeTextBox().Tag = "texto,FechaAutroizacion"
        '
        'txtSolicitado
        '
        GetCustomerNameTextBox().Location = New System.Drawing.Point(169, 222)
        GetCustomerNameTextBox().Name = "txtSolicitado"
        GetCustomerNameTextBox().Size = New System.Drawing.Size(59, 20)
        GetCustomerNameTextBox().TabIndex = 8
        GetCustomerNameTextBox().Tag = "texto,FechaReportado"
        '
        'etqAutorizo
        '
        GetReferenceLabel2().Location = New System.Drawing.Point(3, 199)
        GetReferenceLabel2().Name = "etqAutorizo"
        GetReferenceLabel2().Size = New System.Drawing.Size(160, 15)
        GetReferenceLabel2().TabIndex = 132
        GetReferenceLabel2().Text = "Autorizó"
        GetReferenceLabel2().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlCliente
        '
        GetFooterPanel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetFooterPanel().Controls.Add(GetProfile())
        GetFooterPanel().Location = New System.Drawing.Point(720, 283)
        GetFooterPanel().Name = StringDecoder.GetString(-943684102)
        GetFooterPanel().Size = New System.Drawing.Size(200, 100)
        GetFooterPanel().TabIndex = 8
        '
        'capContacto2
        '
        GetProfile().BackColor = System.Drawing.Color.White
        GetProfile().Dock = System.Windows.Forms.DockStyle.Fill
        GetProfile().Location = New System.Drawing.Point(0, 0)
        GetProfile().Name = "capContacto2"
        GetProfile().Size = New System.Drawing.Size(198, 98)
        GetProfile().TabIndex = 0
        '
        'pnlPersonal
        '
        GetToolbarPanel2().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetToolbarPanel2().Controls.Add(GetAvailableScheduleControl())
        GetToolbarPanel2().Location = New System.Drawing.Point(446, 269)
        GetToolbarPanel2().Name = StringDecoder.GetString(-943684803)
        GetToolbarPanel2().Size = New System.Drawing.Size(200, 100)
        GetToolbarPanel2().TabIndex = 9
        '
        'PxHorarioHabil
        '
        GetAvailableScheduleControl().BackColor = System.Drawing.Color.White
        GetAvailableScheduleControl().Dock = System.Windows.Forms.DockStyle.Fill
        GetAvailableScheduleControl().Location = New System.Drawing.Point(0, 0)
        GetAvailableScheduleControl().Name = "PxHorarioHabil"
        GetAvailableScheduleControl().Size = New System.Drawing.Size(198, 98)
        GetAvailableScheduleControl().TabIndex = 0
        '
        'tlsMantenimiento
        '
        GetActionToolStrip().AccessibleName = String.Empty
        GetActionToolStrip().AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        GetActionToolStrip().GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        GetActionToolStrip().Location = New System.Drawing.Point(0, 13)
        GetActionToolStrip().Name = "tlsMantenimiento"
        GetActionToolStrip().ShowItemToolTips = False
        GetActionToolStrip().Size = New System.Drawing.Size(1017, 25)
        GetActionToolStrip().TabIndex = 22
        '
        'pnlEstado
        '
        GetFilterPanel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetFilterPanel().Controls.Add(GetInfoProvider())
        GetFilterPanel().Location = New System.Drawing.Point(805, 108)
        GetFilterPanel().Name = StringDecoder.GetString(-943684837)
        GetFilterPanel().Size = New System.Drawing.Size(200, 100)
        GetFilterPanel().TabIndex = 23
        '
        'ocxHorarioHabil1
        '
        GetInfoProvider().BackColor = System.Drawing.Color.White
        GetInfoProvider().Dock = System.Windows.Forms.DockStyle.Fill
        GetInfoProvider().Location = New System.Drawing.Point(0, 0)
        GetInfoProvider().Name = "ocxHorarioHabil1"
        GetInfoProvider().Size = New System.Drawing.Size(198, 98)
        GetInfoProvider().TabIndex = 0
        '
        'lblMotivo
        '
        GetContainerPanel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetContainerPanel().Controls.Add(GetDetailGrid())
        GetContainerPanel().Location = New System.Drawing.Point(62, 232)
        GetContainerPanel().Name = StringDecoder.GetString(-943664085)
        GetContainerPanel().Size = New System.Drawing.Size(304, 86)
        GetContainerPanel().TabIndex = 24
        '
        'OcxEmpresa1
        '
        GetDetailGrid().AllowUserToAddRows = False
        GetDetailGrid().AllowUserToDeleteRows = False
        GetDetailGrid().AllowUserToResizeRows = False
        GetDetailGrid().BackgroundColor = System.Drawing.Color.White
        GetDetailGrid().BorderStyle = System.Windows.Forms.BorderStyle.None
        GetDetailGrid().CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        GetDetailGrid().ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        columnHeaderStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        columnHeaderStyle2.BackColor = System.Drawing.SystemColors.Control
        columnHeaderStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        columnHeaderStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        columnHeaderStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        columnHeaderStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        columnHeaderStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        GetDetailGrid().ColumnHeadersDefaultCellStyle = columnHeaderStyle2
        GetDetailGrid().ColumnHeadersHeight = 33
        GetDetailGrid().ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        GetDetailGrid().Dock = System.Windows.Forms.DockStyle.Fill
        GetDetailGrid().EnableHeadersVisualStyles = False
        GetDetailGrid().Location = New System.Drawing.Point(0, 0)
        gridMargin = New System.Windows.Forms.Padding(10)
        GetDetailGrid().Margin = gridMargin
        GetDetailGrid().MultiSelect = False
        GetDetailGrid().Name = "OcxEmpresa1"
        GetDetailGrid().RowHeadersVisible = False
        GetDetailGrid().RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        rowStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GetDetailGrid().RowsDefaultCellStyle = rowStyle2
        GetDetailGrid().RowTemplate.Height = 18
        GetDetailGrid().SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        GetDetailGrid().ShowCellToolTips = False
        GetDetailGrid().ShowEditingIcon = False
        GetDetailGrid().Size = New System.Drawing.Size(302, 84)
        GetDetailGrid().TabIndex = 12
        '
        'pnlGenerales
        '
        GetSidePanel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetSidePanel().Controls.Add(GetDataSource())
        GetSidePanel().Location = New System.Drawing.Point(251, 46)
        GetSidePanel().Name = StringDecoder.GetString(-943664118)
        GetSidePanel().Size = New System.Drawing.Size(510, 168)
        GetSidePanel().TabIndex = 25
        '
        'pnlRelacion1
        '
        GetDataSource().BackColor = System.Drawing.Color.White
        GetDataSource().Dock = System.Windows.Forms.DockStyle.Fill
        GetDataSource().Location = New System.Drawing.Point(0, 0)
        GetDataSource().Name = "pnlRelacion1"
        GetDataSource().Size = New System.Drawing.Size(508, 166)
        GetDataSource().TabIndex = 0
        '
        'pnlTipo
        '
        GetBottomPanel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetBottomPanel().Controls.Add(GetValueSource())
        GetBottomPanel().Controls.Add(GetMainPanel())
        GetBottomPanel().Location = New System.Drawing.Point(670, 41)
        GetBottomPanel().Name = StringDecoder.GetString(-943658884)
        GetBottomPanel().Size = New System.Drawing.Size(200, 282)
        GetBottomPanel().TabIndex = 26
        '
        'lblRecordatorio
        '
        GetValueSource().BackColor = System.Drawing.Color.White
        GetValueSource().Dock = System.Windows.Forms.DockStyle.Fill
        GetValueSource().Location = New System.Drawing.Point(0, 0)
        GetValueSource().Name = "lblRecordatorio"
        GetValueSource().Size = New System.Drawing.Size(198, 44)
        GetValueSource().TabIndex = 0
        '
        'pnlPartidas
        '
        GetMainPanel().Controls.Add(capPartidas)
        GetMainPanel().Controls.Add(GetStatusLabel())
        GetMainPanel().Controls.Add(GetToolStrip())
        GetMainPanel().Dock = System.Windows.Forms.DockStyle.Bottom
        GetMainPanel().Location = New System.Drawing.Point(0, 44)
        GetMainPanel().Name = "pnlPartidas"
        GetMainPanel().Padding = New System.Windows.Forms.Padding(5)
        GetMainPanel().Size = New System.Drawing.Size(198, 236)
        GetMainPanel().TabIndex = 6
        GetMainPanel().Visible = False
        '
        'capPartidas
        '
        capPartidas.BackColor = System.Drawing.SystemColors.Control
        capPartidas.Bloqueado = False
        capPartidas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        capPartidas.ColorFondo = System.Drawing.Color.Empty
        capPartidas.ColorTitulo = System.Drawing.Color.Empty
        capPartidas.ColumnaSeleccionada = 0
        capPartidas.Dibujar = False
        capPartidas.Dock = System.Windows.Forms.DockStyle.Fill
        capPartidas.LineaSeleccionada = 0
        capPartidas.Location = New System.Drawing.Point(5, 52)
        capPartidas.Margin = New System.Windows.Forms.Padding(0)
        capPartidas.Name = "capPartidas"
        capPartidas.NombreColumnaSeleccionada = String.Empty
        capPartidas.Size = New System.Drawing.Size(188, 179)
        capPartidas.TabIndex = 0
        '
        'etqPartidas
        '
        GetStatusLabel().Dock = System.Windows.Forms.DockStyle.Top
        GetStatusLabel().Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GetStatusLabel().Location = New System.Drawing.Point(5, 30)
        GetStatusLabel().Name = "etqPartidas"
        GetStatusLabel().Size = New System.Drawing.Size(188, 22)
        GetStatusLabel().TabIndex = 5
        GetStatusLabel().Text = "Tiempo dedicado"
        GetStatusLabel().Visible = False
        '
        'tlsPartidas
        '
        GetToolStrip().AccessibleName = String.Empty
        GetToolStrip().AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        GetToolStrip().GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        GetToolStrip().Location = New System.Drawing.Point(5, 5)
        GetToolStrip().Name = "tlsPartidas"
        GetToolStrip().ShowItemToolTips = False
        GetToolStrip().Size = New System.Drawing.Size(188, 25)
        GetToolStrip().TabIndex = 23
        '
        'pnlBuscador
        '
        GetSupervisorPanel().Controls.Add(GetValidationSource())
        GetSupervisorPanel().Location = New System.Drawing.Point(829, 2)
        GetSupervisorPanel().Name = StringDecoder.GetString(-943663819)
        GetSupervisorPanel().Size = New System.Drawing.Size(200, 100)
        GetSupervisorPanel().TabIndex = 27
        '
        'PxBuscador
        '
        GetValidationSource().Dock = System.Windows.Forms.DockStyle.Fill
        GetValidationSource().Location = New System.Drawing.Point(0, 0)
        GetValidationSource().Name = "PxBuscador"
        GetValidationSource().Size = New System.Drawing.Size(200, 100)
        GetValidationSource().TabIndex = 0
        '
        'frm_srServicioNumeroSerie
        '
        ClientSize = New System.Drawing.Size(1017, 554)
        Controls.Add(GetBottomPanel())
        Controls.Add(GetSupervisorPanel())
        Controls.Add(GetMainPanel2())
        Controls.Add(GetSidePanel())
        Controls.Add(GetContainerPanel())
        Controls.Add(GetFilterPanel())
        Controls.Add(GetActionToolStrip())
        Controls.Add(GetToolbarPanel2())
        Controls.Add(GetFooterPanel())
        Name = "frm_srServicioNumeroSerie"
        Controls.SetChildIndex(GetFooterPanel(), 0)
        Controls.SetChildIndex(GetToolbarPanel2(), 0)
        Controls.SetChildIndex(GetActionToolStrip(), 0)
        Controls.SetChildIndex(GetFilterPanel(), 0)
        Controls.SetChildIndex(GetContainerPanel(), 0)
        Controls.SetChildIndex(GetSidePanel(), 0)
        Controls.SetChildIndex(GetMainPanel2(), 0)
        Controls.SetChildIndex(GetSupervisorPanel(), 0)
        Controls.SetChildIndex(GetBottomPanel(), 0)
        Controls.SetChildIndex(accBoton, 0)
        GetMainPanel2().ResumeLayout(False)
        GetSecondaryPanel().ResumeLayout(False)
        GetSecondaryPanel().PerformLayout()
        GetCommandPanel().ResumeLayout(False)
        GetCommandPanel().PerformLayout()
        GetButtonPanel().ResumeLayout(False)
        GetButtonPanel().PerformLayout()
        GetToolbarPanel().ResumeLayout(False)
        GetDetailsPanel().ResumeLayout(False)
        CType(GetItemsGrid(), System.ComponentModel.ISupportInitialize).EndInit()
        GetFooterPanel().ResumeLayout(False)
        GetToolbarPanel2().ResumeLayout(False)
        GetFilterPanel().ResumeLayout(False)
        GetContainerPanel().ResumeLayout(False)
        CType(GetDetailGrid(), System.ComponentModel.ISupportInitialize).EndInit()
        GetSidePanel().ResumeLayout(False)
        GetBottomPanel().ResumeLayout(False)
        GetMainPanel().ResumeLayout(False)
        GetMainPanel().PerformLayout()
        GetSupervisorPanel().ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()

    End Sub

End Class
