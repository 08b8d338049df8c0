Partial Class frm_rDetalleVentas
    Inherits Fenleza.frmDatos

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelCabecera = New System.Windows.Forms.Panel()
        Me.PanelFiltros = New System.Windows.Forms.Panel()
        Me.PanelOrden = New System.Windows.Forms.Panel()
        Me.RadioIncluyeAnuladas = New System.Windows.Forms.RadioButton()
        Me.RadioAgrupaAnio = New System.Windows.Forms.RadioButton()
        Me.RadioAgrupaMes = New System.Windows.Forms.RadioButton()
        Me.RadioAgrupaDia = New System.Windows.Forms.RadioButton()
        Me.RadioMoneda = New System.Windows.Forms.RadioButton()
        Me.RadioVendedor = New System.Windows.Forms.RadioButton()
        Me.RadioEstadoAnulado = New System.Windows.Forms.RadioButton()
        Me.RadioOrdenFecha = New System.Windows.Forms.RadioButton()
        Me.RadioOrdenCliente = New System.Windows.Forms.RadioButton()
        Me.RadioOrdenImporte = New System.Windows.Forms.RadioButton()
        Me.RadioEstadoPagado = New System.Windows.Forms.RadioButton()
        Me.RadioEstadoPendiente = New System.Windows.Forms.RadioButton()
        Me.RadioFormatoResumen = New System.Windows.Forms.RadioButton()
        Me.RadioFormatoDetalle = New System.Windows.Forms.RadioButton()
        Me.LabelEtiqueta = New System.Windows.Forms.Label()
        Me.PanelOpciones = New System.Windows.Forms.Panel()
        Me.RadioTodas = New System.Windows.Forms.RadioButton()
        Me.RadioUnaFecha = New System.Windows.Forms.RadioButton()
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.PanelBotones = New System.Windows.Forms.Panel()
        Me.TabsDetalle = New System.Windows.Forms.TabControl()
        Me.TabPageDetalle = New System.Windows.Forms.TabPage()
        Me.GridVentas = New System.Windows.Forms.DataGridView()
        Me.BuscadorVentas = New DrataLor.ocxBuscar()
        Me.ComandosSecundarios = New DrataLor.ocxComandos()
        Me.ComandosPrincipales = New DrataLor.ocxComandos()
        Me.BarraHerramientas = New System.Windows.Forms.ToolStrip()
        Me.PanelFecha = New System.Windows.Forms.Panel()
        Me.SelectorFecha = New DrataLor.ocxSeleccionFecha()
        Me.PanelResumen = New System.Windows.Forms.Panel()
        Me.PanelCliente = New System.Windows.Forms.Panel()
        Me.SelectorCliente = New DrataLor.ocxCodigoCliente()
        Me.PanelTipoObjeto = New System.Windows.Forms.Panel()
        Me.RadioTipoUno = New System.Windows.Forms.RadioButton()
        Me.RadioTipoDos = New System.Windows.Forms.RadioButton()
        Me.PanelCabecera.SuspendLayout()
        Me.PanelFiltros.SuspendLayout()
        Me.PanelOrden.SuspendLayout()
        Me.PanelOpciones.SuspendLayout()
        Me.PanelBotones.SuspendLayout()
        Me.TabsDetalle.SuspendLayout()
        Me.TabPageDetalle.SuspendLayout()
        CType(Me.GridVentas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFecha.SuspendLayout()
        Me.PanelResumen.SuspendLayout()
        Me.PanelCliente.SuspendLayout()
        Me.PanelTipoObjeto.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.PanelCabecera.Controls.Add(Me.PanelFiltros)
        Me.PanelCabecera.Location = New System.Drawing.Point(477, 55)
        Me.PanelCabecera.Name = "Panel1"
        Me.PanelCabecera.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelCabecera.Size = New System.Drawing.Size(260, 300)
        Me.PanelCabecera.TabIndex = 32
        '
        'Panel2
        '
        Me.PanelFiltros.AutoScroll = True
        Me.PanelFiltros.BackColor = System.Drawing.Color.White
        Me.PanelFiltros.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelFiltros.Controls.Add(Me.PanelOrden)
        Me.PanelFiltros.Controls.Add(Me.PanelOpciones)
        Me.PanelFiltros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFiltros.Location = New System.Drawing.Point(3, 3)
        Me.PanelFiltros.Name = "Panel2"
        Me.PanelFiltros.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFiltros.Size = New System.Drawing.Size(254, 294)
        Me.PanelFiltros.TabIndex = 3
        '
        'Panel4
        '
        Me.PanelOrden.AutoSize = True
        Me.PanelOrden.Controls.Add(Me.RadioIncluyeAnuladas)
        Me.PanelOrden.Controls.Add(Me.RadioAgrupaAnio)
        Me.PanelOrden.Controls.Add(Me.RadioAgrupaMes)
        Me.PanelOrden.Controls.Add(Me.RadioAgrupaDia)
        Me.PanelOrden.Controls.Add(Me.RadioMoneda)
        Me.PanelOrden.Controls.Add(Me.RadioVendedor)
        Me.PanelOrden.Controls.Add(Me.RadioEstadoAnulado)
        Me.PanelOrden.Controls.Add(Me.RadioOrdenFecha)
        Me.PanelOrden.Controls.Add(Me.RadioOrdenCliente)
        Me.PanelOrden.Controls.Add(Me.RadioOrdenImporte)
        Me.PanelOrden.Controls.Add(Me.RadioEstadoPagado)
        Me.PanelOrden.Controls.Add(Me.RadioEstadoPendiente)
        Me.PanelOrden.Controls.Add(Me.RadioFormatoResumen)
        Me.PanelOrden.Controls.Add(Me.RadioFormatoDetalle)
        Me.PanelOrden.Controls.Add(Me.LabelEtiqueta)
        Me.PanelOrden.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOrden.Location = New System.Drawing.Point(5, 65)
        Me.PanelOrden.Name = "Panel4"
        Me.PanelOrden.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelOrden.Size = New System.Drawing.Size(225, 264)
        Me.PanelOrden.TabIndex = 11
        Me.PanelOrden.Tag = "ORDEN"
        '
        'rbAlmacen
        '
        Me.RadioIncluyeAnuladas.AutoSize = True
        Me.RadioIncluyeAnuladas.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioIncluyeAnuladas.Location = New System.Drawing.Point(0, 237)
        Me.RadioIncluyeAnuladas.Name = "rbAlmacen"
        Me.RadioIncluyeAnuladas.Size = New System.Drawing.Size(225, 17)
        Me.RadioIncluyeAnuladas.TabIndex = 22
        Me.RadioIncluyeAnuladas.TabStop = True
        Me.RadioIncluyeAnuladas.Tag = "MODELO"
        Me.RadioIncluyeAnuladas.Text = "ALMACEN"
        Me.RadioIncluyeAnuladas.UseVisualStyleBackColor = True
        '
        'rbCobrador
        '
        Me.RadioAgrupaAnio.AutoSize = True
        Me.RadioAgrupaAnio.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioAgrupaAnio.Location = New System.Drawing.Point(0, 220)
        Me.RadioAgrupaAnio.Name = "rbCobrador"
        Me.RadioAgrupaAnio.Size = New System.Drawing.Size(225, 17)
        Me.RadioAgrupaAnio.TabIndex = 21
        Me.RadioAgrupaAnio.TabStop = True
        Me.RadioAgrupaAnio.Tag = "MODELO"
        Me.RadioAgrupaAnio.Text = "COBRADOR"
        Me.RadioAgrupaAnio.UseVisualStyleBackColor = True
        '
        'rbFechaCaptura
        '
        Me.RadioAgrupaMes.AutoSize = True
        Me.RadioAgrupaMes.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioAgrupaMes.Location = New System.Drawing.Point(0, 203)
        Me.RadioAgrupaMes.Name = "rbFechaCaptura"
        Me.RadioAgrupaMes.Size = New System.Drawing.Size(225, 17)
        Me.RadioAgrupaMes.TabIndex = 20
        Me.RadioAgrupaMes.TabStop = True
        Me.RadioAgrupaMes.Tag = "MODELO"
        Me.RadioAgrupaMes.Text = "FECHA DE CAPTURA"
        Me.RadioAgrupaMes.UseVisualStyleBackColor = True
        '
        'rbFolio
        '
        Me.RadioAgrupaDia.AutoSize = True
        Me.RadioAgrupaDia.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioAgrupaDia.Location = New System.Drawing.Point(0, 186)
        Me.RadioAgrupaDia.Name = "rbFolio"
        Me.RadioAgrupaDia.Size = New System.Drawing.Size(225, 17)
        Me.RadioAgrupaDia.TabIndex = 19
        Me.RadioAgrupaDia.TabStop = True
        Me.RadioAgrupaDia.Tag = "MODELO"
        Me.RadioAgrupaDia.Text = "FOLIO DEL DOCUMENTO"
        Me.RadioAgrupaDia.UseVisualStyleBackColor = True
        '
        'rbFechaPedido
        '
        Me.RadioMoneda.AutoSize = True
        Me.RadioMoneda.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioMoneda.Location = New System.Drawing.Point(0, 169)
        Me.RadioMoneda.Name = "rbFechaPedido"
        Me.RadioMoneda.Size = New System.Drawing.Size(225, 17)
        Me.RadioMoneda.TabIndex = 18
        Me.RadioMoneda.TabStop = True
        Me.RadioMoneda.Tag = "MODELO"
        Me.RadioMoneda.Text = "FECHA DEL PEDIDO (DE CORTE)"
        Me.RadioMoneda.UseVisualStyleBackColor = True
        '
        'rbKilos
        '
        Me.RadioVendedor.AutoSize = True
        Me.RadioVendedor.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioVendedor.Location = New System.Drawing.Point(0, 152)
        Me.RadioVendedor.Name = "rbKilos"
        Me.RadioVendedor.Size = New System.Drawing.Size(225, 17)
        Me.RadioVendedor.TabIndex = 17
        Me.RadioVendedor.TabStop = True
        Me.RadioVendedor.Tag = "KILOS"
        Me.RadioVendedor.Text = "KILOGRAMOS"
        Me.RadioVendedor.UseVisualStyleBackColor = True
        '
        'rbModelo
        '
        Me.RadioEstadoAnulado.AutoSize = True
        Me.RadioEstadoAnulado.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEstadoAnulado.Location = New System.Drawing.Point(0, 135)
        Me.RadioEstadoAnulado.Name = "rbModelo"
        Me.RadioEstadoAnulado.Size = New System.Drawing.Size(225, 17)
        Me.RadioEstadoAnulado.TabIndex = 2
        Me.RadioEstadoAnulado.TabStop = True
        Me.RadioEstadoAnulado.Tag = "MODELO"
        Me.RadioEstadoAnulado.Text = "MODELO"
        Me.RadioEstadoAnulado.UseVisualStyleBackColor = True
        '
        'rbCondicion
        '
        Me.RadioOrdenFecha.AutoSize = True
        Me.RadioOrdenFecha.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOrdenFecha.Location = New System.Drawing.Point(0, 118)
        Me.RadioOrdenFecha.Name = "rbCondicion"
        Me.RadioOrdenFecha.Size = New System.Drawing.Size(225, 17)
        Me.RadioOrdenFecha.TabIndex = 16
        Me.RadioOrdenFecha.TabStop = True
        Me.RadioOrdenFecha.Tag = "MODELO"
        Me.RadioOrdenFecha.Text = "CONDICION COMERCIAL"
        Me.RadioOrdenFecha.UseVisualStyleBackColor = True
        '
        'rbDescuentos
        '
        Me.RadioOrdenCliente.AutoSize = True
        Me.RadioOrdenCliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOrdenCliente.Location = New System.Drawing.Point(0, 101)
        Me.RadioOrdenCliente.Name = "rbDescuentos"
        Me.RadioOrdenCliente.Size = New System.Drawing.Size(225, 17)
        Me.RadioOrdenCliente.TabIndex = 15
        Me.RadioOrdenCliente.TabStop = True
        Me.RadioOrdenCliente.Tag = "MODELO"
        Me.RadioOrdenCliente.Text = "DESCUENTOS"
        Me.RadioOrdenCliente.UseVisualStyleBackColor = True
        '
        'rbCliente
        '
        Me.RadioOrdenImporte.AutoSize = True
        Me.RadioOrdenImporte.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOrdenImporte.Location = New System.Drawing.Point(0, 84)
        Me.RadioOrdenImporte.Name = "rbCliente"
        Me.RadioOrdenImporte.Size = New System.Drawing.Size(225, 17)
        Me.RadioOrdenImporte.TabIndex = 12
        Me.RadioOrdenImporte.TabStop = True
        Me.RadioOrdenImporte.Tag = "CLIENTE"
        Me.RadioOrdenImporte.Text = "CLIENTE"
        Me.RadioOrdenImporte.UseVisualStyleBackColor = True
        '
        'rbColorEstilo
        '
        Me.RadioEstadoPagado.AutoSize = True
        Me.RadioEstadoPagado.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEstadoPagado.Location = New System.Drawing.Point(0, 67)
        Me.RadioEstadoPagado.Name = "rbColorEstilo"
        Me.RadioEstadoPagado.Size = New System.Drawing.Size(225, 17)
        Me.RadioEstadoPagado.TabIndex = 11
        Me.RadioEstadoPagado.TabStop = True
        Me.RadioEstadoPagado.Tag = "COLOR Y/O ESTILO"
        Me.RadioEstadoPagado.Text = "COLOR Y/O ESTILO"
        Me.RadioEstadoPagado.UseVisualStyleBackColor = True
        '
        'rbTalla
        '
        Me.RadioEstadoPendiente.AutoSize = True
        Me.RadioEstadoPendiente.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEstadoPendiente.Location = New System.Drawing.Point(0, 50)
        Me.RadioEstadoPendiente.Name = "rbTalla"
        Me.RadioEstadoPendiente.Size = New System.Drawing.Size(225, 17)
        Me.RadioEstadoPendiente.TabIndex = 3
        Me.RadioEstadoPendiente.TabStop = True
        Me.RadioEstadoPendiente.Tag = "TALLA"
        Me.RadioEstadoPendiente.Text = "TALLA"
        Me.RadioEstadoPendiente.UseVisualStyleBackColor = True
        '
        'rbCantidad
        '
        Me.RadioFormatoResumen.AutoSize = True
        Me.RadioFormatoResumen.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFormatoResumen.Location = New System.Drawing.Point(0, 33)
        Me.RadioFormatoResumen.Name = "rbCantidad"
        Me.RadioFormatoResumen.Size = New System.Drawing.Size(225, 17)
        Me.RadioFormatoResumen.TabIndex = 1
        Me.RadioFormatoResumen.TabStop = True
        Me.RadioFormatoResumen.Tag = "MODELO"
        Me.RadioFormatoResumen.Text = "CANTIDAD"
        Me.RadioFormatoResumen.UseVisualStyleBackColor = True
        '
        'rbMontoNeto
        '
        Me.RadioFormatoDetalle.AutoSize = True
        Me.RadioFormatoDetalle.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFormatoDetalle.Location = New System.Drawing.Point(0, 16)
        Me.RadioFormatoDetalle.Name = "rbMontoNeto"
        Me.RadioFormatoDetalle.Size = New System.Drawing.Size(225, 17)
        Me.RadioFormatoDetalle.TabIndex = 0
        Me.RadioFormatoDetalle.TabStop = True
        Me.RadioFormatoDetalle.Tag = "MONTO_NETO"
        Me.RadioFormatoDetalle.Text = "MONTO NETO"
        Me.RadioFormatoDetalle.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.LabelEtiqueta.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelEtiqueta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEtiqueta.Location = New System.Drawing.Point(0, 0)
        Me.LabelEtiqueta.Name = "Label5"
        Me.LabelEtiqueta.Size = New System.Drawing.Size(225, 16)
        Me.LabelEtiqueta.TabIndex = 10
        Me.LabelEtiqueta.Text = "ORDENAR POR:"
        '
        'Panel12
        '
        Me.PanelOpciones.AutoSize = True
        Me.PanelOpciones.Controls.Add(Me.RadioTodas)
        Me.PanelOpciones.Controls.Add(Me.RadioUnaFecha)
        Me.PanelOpciones.Controls.Add(Me.LabelTitulo)
        Me.PanelOpciones.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOpciones.Location = New System.Drawing.Point(5, 5)
        Me.PanelOpciones.Name = "Panel12"
        Me.PanelOpciones.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelOpciones.Size = New System.Drawing.Size(225, 60)
        Me.PanelOpciones.TabIndex = 1
        Me.PanelOpciones.Tag = "AGRUPAR"
        '
        'rbCodigoCliente
        '
        Me.RadioTodas.AutoSize = True
        Me.RadioTodas.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioTodas.Location = New System.Drawing.Point(0, 33)
        Me.RadioTodas.Name = "rbCodigoCliente"
        Me.RadioTodas.Size = New System.Drawing.Size(225, 17)
        Me.RadioTodas.TabIndex = 2
        Me.RadioTodas.TabStop = True
        Me.RadioTodas.Tag = "MODELO"
        Me.RadioTodas.Text = "CODIGO DEL CLIENTE"
        Me.RadioTodas.UseVisualStyleBackColor = True
        '
        'rbRazonSocial
        '
        Me.RadioUnaFecha.AutoSize = True
        Me.RadioUnaFecha.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioUnaFecha.Location = New System.Drawing.Point(0, 16)
        Me.RadioUnaFecha.Name = "rbRazonSocial"
        Me.RadioUnaFecha.Size = New System.Drawing.Size(225, 17)
        Me.RadioUnaFecha.TabIndex = 0
        Me.RadioUnaFecha.TabStop = True
        Me.RadioUnaFecha.Tag = "MONTO_NETO"
        Me.RadioUnaFecha.Text = "NOMBRE DEL CLIENTE"
        Me.RadioUnaFecha.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.LabelTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.Location = New System.Drawing.Point(0, 0)
        Me.LabelTitulo.Name = "Label6"
        Me.LabelTitulo.Size = New System.Drawing.Size(225, 16)
        Me.LabelTitulo.TabIndex = 10
        Me.LabelTitulo.Text = "AGRUPAR POR:"
        '
        'Panel7
        '
        Me.PanelBotones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelBotones.Controls.Add(Me.TabsDetalle)
        Me.PanelBotones.Controls.Add(Me.BuscadorVentas)
        Me.PanelBotones.Controls.Add(Me.ComandosSecundarios)
        Me.PanelBotones.Controls.Add(Me.ComandosPrincipales)
        Me.PanelBotones.Controls.Add(Me.BarraHerramientas)
        Me.PanelBotones.Location = New System.Drawing.Point(52, 91)
        Me.PanelBotones.Name = "Panel7"
        Me.PanelBotones.Size = New System.Drawing.Size(364, 255)
        Me.PanelBotones.TabIndex = 30
        '
        'TabControl1
        '
        Me.TabsDetalle.Controls.Add(Me.TabPageDetalle)
        Me.TabsDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabsDetalle.Location = New System.Drawing.Point(0, 130)
        Me.TabsDetalle.Name = "TabControl1"
        Me.TabsDetalle.SelectedIndex = 0
        Me.TabsDetalle.Size = New System.Drawing.Size(362, 123)
        Me.TabsDetalle.TabIndex = 20
        '
        'tbCorreo
        '
        Me.TabPageDetalle.Controls.Add(Me.GridVentas)
        Me.TabPageDetalle.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDetalle.Name = "tbCorreo"
        Me.TabPageDetalle.Size = New System.Drawing.Size(354, 97)
        Me.TabPageDetalle.TabIndex = 1
        Me.TabPageDetalle.Text = "CORREO"
        Me.TabPageDetalle.UseVisualStyleBackColor = True
        '
        'dgvCorreos
        '
        Me.GridVentas.AllowUserToAddRows = False
        Me.GridVentas.AllowUserToDeleteRows = False
        Me.GridVentas.AllowUserToResizeRows = False
        Me.GridVentas.BackgroundColor = System.Drawing.Color.White
        Me.GridVentas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridVentas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.GridVentas.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridVentas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridVentas.ColumnHeadersHeight = 33
        Me.GridVentas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridVentas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridVentas.EnableHeadersVisualStyles = False
        Me.GridVentas.Location = New System.Drawing.Point(0, 0)
        Me.GridVentas.Margin = New System.Windows.Forms.Padding(10)
        Me.GridVentas.Name = "dgvCorreos"
        Me.GridVentas.RowHeadersVisible = False
        Me.GridVentas.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridVentas.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GridVentas.RowTemplate.Height = 18
        Me.GridVentas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridVentas.ShowCellToolTips = False
        Me.GridVentas.ShowEditingIcon = False
        Me.GridVentas.Size = New System.Drawing.Size(354, 97)
        Me.GridVentas.TabIndex = 0
        Me.GridVentas.Tag = "CORREOS_DEST"
        '
        'bscProducto
        '
        Me.BuscadorVentas.BackColor = System.Drawing.Color.White
        Me.BuscadorVentas.Dock = System.Windows.Forms.DockStyle.Top
        Me.BuscadorVentas.Location = New System.Drawing.Point(0, 95)
        Me.BuscadorVentas.Name = "bscProducto"
        Me.BuscadorVentas.Size = New System.Drawing.Size(362, 35)
        Me.BuscadorVentas.TabIndex = 22
        Me.BuscadorVentas.TabStop = False
        '
        'ocxOrden
        '
        Me.ComandosSecundarios.BackColor = System.Drawing.Color.White
        Me.ComandosSecundarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.ComandosSecundarios.Location = New System.Drawing.Point(0, 60)
        Me.ComandosSecundarios.MaximumSize = New System.Drawing.Size(0, 35)
        Me.ComandosSecundarios.MinimumSize = New System.Drawing.Size(0, 35)
        Me.ComandosSecundarios.Name = "ocxOrden"
        Me.ComandosSecundarios.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.ComandosSecundarios.Size = New System.Drawing.Size(362, 35)
        Me.ComandosSecundarios.TabIndex = 21
        Me.ComandosSecundarios.TabStop = False
        '
        'ocxDestinatarios
        '
        Me.ComandosPrincipales.BackColor = System.Drawing.Color.White
        Me.ComandosPrincipales.Dock = System.Windows.Forms.DockStyle.Top
        Me.ComandosPrincipales.Location = New System.Drawing.Point(0, 25)
        Me.ComandosPrincipales.MaximumSize = New System.Drawing.Size(0, 35)
        Me.ComandosPrincipales.MinimumSize = New System.Drawing.Size(0, 35)
        Me.ComandosPrincipales.Name = "ocxDestinatarios"
        Me.ComandosPrincipales.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.ComandosPrincipales.Size = New System.Drawing.Size(362, 35)
        Me.ComandosPrincipales.TabIndex = 1
        Me.ComandosPrincipales.TabStop = False
        '
        'Toolstrip1
        '
        Me.BarraHerramientas.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.BarraHerramientas.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BarraHerramientas.Location = New System.Drawing.Point(0, 0)
        Me.BarraHerramientas.Name = "Toolstrip1"
        Me.BarraHerramientas.ShowItemToolTips = False
        Me.BarraHerramientas.Size = New System.Drawing.Size(362, 25)
        Me.BarraHerramientas.TabIndex = 19
        '
        'Panel5
        '
        Me.PanelFecha.Controls.Add(Me.SelectorFecha)
        Me.PanelFecha.Location = New System.Drawing.Point(768, 22)
        Me.PanelFecha.Name = "Panel5"
        Me.PanelFecha.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelFecha.Size = New System.Drawing.Size(245, 243)
        Me.PanelFecha.TabIndex = 31
        Me.PanelFecha.Visible = False
        '
        'ocxFecha
        '
        Me.SelectorFecha.AutoSize = True
        Me.SelectorFecha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectorFecha.FechaIni = New Date(2014, 9, 25, 17, 26, 52, 624)
        Me.SelectorFecha.Location = New System.Drawing.Point(3, 3)
        Me.SelectorFecha.Name = "ocxFecha"
        Me.SelectorFecha.Size = New System.Drawing.Size(239, 237)
        Me.SelectorFecha.TabIndex = 0
        Me.SelectorFecha.TipoFecha = CType(0, Byte)
        '
        'Panel6
        '
        Me.PanelResumen.Controls.Add(Me.PanelCliente)
        Me.PanelResumen.Location = New System.Drawing.Point(183, 361)
        Me.PanelResumen.Name = "Panel6"
        Me.PanelResumen.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelResumen.Size = New System.Drawing.Size(347, 82)
        Me.PanelResumen.TabIndex = 33
        '
        'Panel3
        '
        Me.PanelCliente.AutoSize = True
        Me.PanelCliente.BackColor = System.Drawing.Color.White
        Me.PanelCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCliente.Controls.Add(Me.SelectorCliente)
        Me.PanelCliente.Controls.Add(Me.PanelTipoObjeto)
        Me.PanelCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCliente.Location = New System.Drawing.Point(3, 3)
        Me.PanelCliente.Name = "Panel3"
        Me.PanelCliente.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelCliente.Size = New System.Drawing.Size(341, 76)
        Me.PanelCliente.TabIndex = 3
        Me.PanelCliente.Tag = "TODOS LOS CLIENTES"
        '
        'bscCliente
        '
        Me.SelectorCliente.AutoScroll = True
        Me.SelectorCliente.BackColor = System.Drawing.SystemColors.Window
        Me.SelectorCliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.SelectorCliente.IndiceCliente = CType(0, Long)
        Me.SelectorCliente.IndiceDireccion = CType(0, Long)
        Me.SelectorCliente.Location = New System.Drawing.Point(5, 49)
        Me.SelectorCliente.MostrarDireccion = False
        Me.SelectorCliente.Name = "bscCliente"
        Me.SelectorCliente.Size = New System.Drawing.Size(296, 20)
        Me.SelectorCliente.TabIndex = 1
        '
        'Panel11
        '
        Me.PanelTipoObjeto.AutoSize = True
        Me.PanelTipoObjeto.Controls.Add(Me.RadioTipoUno)
        Me.PanelTipoObjeto.Controls.Add(Me.RadioTipoDos)
        Me.PanelTipoObjeto.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTipoObjeto.Location = New System.Drawing.Point(5, 5)
        Me.PanelTipoObjeto.Name = "Panel11"
        Me.PanelTipoObjeto.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelTipoObjeto.Size = New System.Drawing.Size(329, 44)
        Me.PanelTipoObjeto.TabIndex = 0
        Me.PanelTipoObjeto.Tag = "TODOS LOS CLIENTES"
        '
        'rbCodigoNO
        '
        Me.RadioTipoUno.AutoSize = True
        Me.RadioTipoUno.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioTipoUno.Location = New System.Drawing.Point(0, 17)
        Me.RadioTipoUno.Name = "rbCodigoNO"
        Me.RadioTipoUno.Size = New System.Drawing.Size(329, 17)
        Me.RadioTipoUno.TabIndex = 1
        Me.RadioTipoUno.TabStop = True
        Me.RadioTipoUno.Tag = "MODELO"
        Me.RadioTipoUno.Text = "UN SOLO CLIENTE"
        Me.RadioTipoUno.UseVisualStyleBackColor = True
        '
        'rbCodigoSI
        '
        Me.RadioTipoDos.AutoSize = True
        Me.RadioTipoDos.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioTipoDos.Location = New System.Drawing.Point(0, 0)
        Me.RadioTipoDos.Name = "rbCodigoSI"
        Me.RadioTipoDos.Size = New System.Drawing.Size(329, 17)
        Me.RadioTipoDos.TabIndex = 0
        Me.RadioTipoDos.TabStop = True
        Me.RadioTipoDos.Tag = "MONTO_NETO"
        Me.RadioTipoDos.Text = "TODOS LOS CLIENTES"
        Me.RadioTipoDos.UseVisualStyleBackColor = True
        '
        'frm_rDetalleVentas
        '
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.PanelResumen)
        Me.Controls.Add(Me.PanelCabecera)
        Me.Controls.Add(Me.PanelBotones)
        Me.Controls.Add(Me.PanelFecha)
        Me.Name = "frm_rDetalleVentas"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.PanelFecha, 0)
        Me.Controls.SetChildIndex(Me.PanelBotones, 0)
        Me.Controls.SetChildIndex(Me.PanelCabecera, 0)
        Me.Controls.SetChildIndex(Me.PanelResumen, 0)
        Me.PanelCabecera.ResumeLayout(False)
        Me.PanelFiltros.ResumeLayout(False)
        Me.PanelFiltros.PerformLayout()
        Me.PanelOrden.ResumeLayout(False)
        Me.PanelOrden.PerformLayout()
        Me.PanelOpciones.ResumeLayout(False)
        Me.PanelOpciones.PerformLayout()
        Me.PanelBotones.ResumeLayout(False)
        Me.PanelBotones.PerformLayout()
        Me.TabsDetalle.ResumeLayout(False)
        Me.TabPageDetalle.ResumeLayout(False)
        CType(Me.GridVentas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFecha.ResumeLayout(False)
        Me.PanelFecha.PerformLayout()
        Me.PanelResumen.ResumeLayout(False)
        Me.PanelResumen.PerformLayout()
        Me.PanelCliente.ResumeLayout(False)
        Me.PanelCliente.PerformLayout()
        Me.PanelTipoObjeto.ResumeLayout(False)
        Me.PanelTipoObjeto.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
