<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rDetalleCotizaciones
    Inherits frmDatos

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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelCliente = New System.Windows.Forms.Panel()
        Me.PanelContenidoCliente = New System.Windows.Forms.Panel()
        Me.CtlCodigoCliente = New DrataLor.ocxCodigoCliente()
        Me.panelCabeceraFiltro = New System.Windows.Forms.Panel()
        Me.RadioDireccion1 = New System.Windows.Forms.RadioButton()
        Me.RadioDireccion2 = New System.Windows.Forms.RadioButton()
        Me.PanelFiltros = New System.Windows.Forms.Panel()
        Me.PanelFiltrosInterior = New System.Windows.Forms.Panel()
        Me.PanelOpciones = New System.Windows.Forms.Panel()
        Me.RadioFiltro5 = New System.Windows.Forms.RadioButton()
        Me.RadioFiltro1 = New System.Windows.Forms.RadioButton()
        Me.RadioFiltro3 = New System.Windows.Forms.RadioButton()
        Me.RadioFiltro4 = New System.Windows.Forms.RadioButton()
        Me.RadioFiltro2 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcion1 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcion2 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcion3 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcion4 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcion5 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcion6 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcion7 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcion8 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcion9 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcion10 = New System.Windows.Forms.RadioButton()
        Me.LblTitulo = New System.Windows.Forms.Label()
        Me.PanelBusqueda = New System.Windows.Forms.Panel()
        Me.TabPrincipal = New System.Windows.Forms.TabControl()
        Me.PaginaDetalle = New System.Windows.Forms.TabPage()
        Me.GridDetalle = New System.Windows.Forms.DataGridView()
        Me.Buscador = New DrataLor.ocxBuscar()
        Me.ComandosPrincipal = New DrataLor.ocxComandos()
        Me.ComandosSecundario = New DrataLor.ocxComandos()
        Me.BarraHerramientas = New System.Windows.Forms.ToolStrip()
        Me.PanelPreferencias = New System.Windows.Forms.Panel()
        Me.SelectorFechas = New DrataLor.ocxSeleccionFecha()
        Me.PanelCliente.SuspendLayout()
        Me.PanelContenidoCliente.SuspendLayout()
        Me.panelCabeceraFiltro.SuspendLayout()
        Me.PanelFiltros.SuspendLayout()
        Me.PanelFiltrosInterior.SuspendLayout()
        Me.PanelOpciones.SuspendLayout()
        Me.PanelBusqueda.SuspendLayout()
        Me.TabPrincipal.SuspendLayout()
        Me.PaginaDetalle.SuspendLayout()
        CType(Me.GridDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPreferencias.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelCliente
        '
        Me.PanelCliente.Controls.Add(Me.PanelContenidoCliente)
        Me.PanelCliente.Location = New System.Drawing.Point(232, 362)
        Me.PanelCliente.Name = "pnlCabeceraCaptura"
        Me.PanelCliente.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelCliente.Size = New System.Drawing.Size(347, 82)
        Me.PanelCliente.TabIndex = 41
        '
        'PanelContenidoCliente
        '
        Me.PanelContenidoCliente.AutoSize = True
        Me.PanelContenidoCliente.BackColor = System.Drawing.Color.White
        Me.PanelContenidoCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelContenidoCliente.Controls.Add(Me.CtlCodigoCliente)
        Me.PanelContenidoCliente.Controls.Add(Me.panelCabeceraFiltro)
        Me.PanelContenidoCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelContenidoCliente.Location = New System.Drawing.Point(3, 3)
        Me.PanelContenidoCliente.Name = "pnlCabeceraFiltro"
        Me.PanelContenidoCliente.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelContenidoCliente.Size = New System.Drawing.Size(341, 76)
        Me.PanelContenidoCliente.TabIndex = 3
        '
        'CtlCodigoCliente
        '
        Me.CtlCodigoCliente.AutoScroll = True
        Me.CtlCodigoCliente.BackColor = System.Drawing.SystemColors.Window
        Me.CtlCodigoCliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.CtlCodigoCliente.IndiceCliente = CType(0, Long)
        Me.CtlCodigoCliente.IndiceDireccion = CType(0, Long)
        Me.CtlCodigoCliente.Location = New System.Drawing.Point(5, 49)
        Me.CtlCodigoCliente.Name = "ocxCodigoCliente"
        Me.CtlCodigoCliente.Size = New System.Drawing.Size(620, 20)
        Me.CtlCodigoCliente.TabIndex = 1
        '
        'panelCabeceraFiltro
        '
        Me.panelCabeceraFiltro.AutoSize = True
        Me.panelCabeceraFiltro.Controls.Add(Me.RadioDireccion1)
        Me.panelCabeceraFiltro.Controls.Add(Me.RadioDireccion2)
        Me.panelCabeceraFiltro.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelCabeceraFiltro.Location = New System.Drawing.Point(5, 5)
        Me.panelCabeceraFiltro.Name = "panelCabeceraFiltro"
        Me.panelCabeceraFiltro.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.panelCabeceraFiltro.Size = New System.Drawing.Size(329, 44)
        Me.panelCabeceraFiltro.TabIndex = 0
        Me.panelCabeceraFiltro.Tag = "F:1"
        '
        'RadioDireccion1
        '
        Me.RadioDireccion1.AutoSize = True
        Me.RadioDireccion1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioDireccion1.Location = New System.Drawing.Point(0, 17)
        Me.RadioDireccion1.Name = "optFechaImpresion"
        Me.RadioDireccion1.Size = New System.Drawing.Size(329, 17)
        Me.RadioDireccion1.TabIndex = 1
        Me.RadioDireccion1.TabStop = True
        Me.RadioDireccion1.Tag = "P:40"
        Me.RadioDireccion1.Text = "Aplicar a Fecha de Impresión"
        Me.RadioDireccion1.UseVisualStyleBackColor = True
        '
        'RadioDireccion2
        '
        Me.RadioDireccion2.AutoSize = True
        Me.RadioDireccion2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioDireccion2.Location = New System.Drawing.Point(0, 0)
        Me.RadioDireccion2.Name = "optFechaAutorizacion"
        Me.RadioDireccion2.Size = New System.Drawing.Size(329, 17)
        Me.RadioDireccion2.TabIndex = 0
        Me.RadioDireccion2.TabStop = True
        Me.RadioDireccion2.Tag = "P:41"
        Me.RadioDireccion2.Text = "Aplicar a Fecha de Autorización"
        Me.RadioDireccion2.UseVisualStyleBackColor = True
        '
        'PanelFiltros
        '
        Me.PanelFiltros.Controls.Add(Me.PanelFiltrosInterior)
        Me.PanelFiltros.Location = New System.Drawing.Point(526, 56)
        Me.PanelFiltros.Name = ""
        Me.PanelFiltros.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelFiltros.Size = New System.Drawing.Size(260, 300)
        Me.PanelFiltros.TabIndex = 40
        '
        'PanelFiltrosInterior
        '
        Me.PanelFiltrosInterior.AutoScroll = True
        Me.PanelFiltrosInterior.BackColor = System.Drawing.Color.White
        Me.PanelFiltrosInterior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelFiltrosInterior.Controls.Add(Me.PanelOpciones)
        Me.PanelFiltrosInterior.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFiltrosInterior.Location = New System.Drawing.Point(3, 3)
        Me.PanelFiltrosInterior.Name = ""
        Me.PanelFiltrosInterior.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFiltrosInterior.Size = New System.Drawing.Size(254, 294)
        Me.PanelFiltrosInterior.TabIndex = 3
        '
        'PanelOpciones
        '
        Me.PanelOpciones.AutoSize = True
        Me.PanelOpciones.Controls.Add(Me.RadioFiltro5)
        Me.PanelOpciones.Controls.Add(Me.RadioFiltro1)
        Me.PanelOpciones.Controls.Add(Me.RadioFiltro3)
        Me.PanelOpciones.Controls.Add(Me.RadioFiltro4)
        Me.PanelOpciones.Controls.Add(Me.RadioFiltro2)
        Me.PanelOpciones.Controls.Add(Me.RadioOpcion1)
        Me.PanelOpciones.Controls.Add(Me.RadioOpcion2)
        Me.PanelOpciones.Controls.Add(Me.RadioOpcion3)
        Me.PanelOpciones.Controls.Add(Me.RadioOpcion4)
        Me.PanelOpciones.Controls.Add(Me.RadioOpcion5)
        Me.PanelOpciones.Controls.Add(Me.RadioOpcion6)
        Me.PanelOpciones.Controls.Add(Me.RadioOpcion7)
        Me.PanelOpciones.Controls.Add(Me.RadioOpcion8)
        Me.PanelOpciones.Controls.Add(Me.RadioOpcion9)
        Me.PanelOpciones.Controls.Add(Me.RadioOpcion10)
        Me.PanelOpciones.Controls.Add(Me.LblTitulo)
        Me.PanelOpciones.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOpciones.Location = New System.Drawing.Point(5, 5)
        Me.PanelOpciones.Name = ""
        Me.PanelOpciones.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelOpciones.Size = New System.Drawing.Size(242, 281)
        Me.PanelOpciones.TabIndex = 11
        Me.PanelOpciones.Tag = "P:115"
        '
        'RadioFiltro5
        '
        Me.RadioFiltro5.AutoSize = True
        Me.RadioFiltro5.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFiltro5.Location = New System.Drawing.Point(0, 254)
        Me.RadioFiltro5.Name = "rdvLF9"
        Me.RadioFiltro5.Size = New System.Drawing.Size(242, 17)
        Me.RadioFiltro5.TabIndex = 19
        Me.RadioFiltro5.TabStop = True
        Me.RadioFiltro5.Tag = "P:145"
        Me.RadioFiltro5.Text = "Ninguno"
        Me.RadioFiltro5.UseVisualStyleBackColor = True
        '
        'RadioFiltro1
        '
        Me.RadioFiltro1.AutoSize = True
        Me.RadioFiltro1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFiltro1.Location = New System.Drawing.Point(0, 237)
        Me.RadioFiltro1.Name = "rdvLF10"
        Me.RadioFiltro1.Size = New System.Drawing.Size(242, 17)
        Me.RadioFiltro1.TabIndex = 15
        Me.RadioFiltro1.TabStop = True
        Me.RadioFiltro1.Tag = "P:76"
        Me.RadioFiltro1.Text = "Factura"
        Me.RadioFiltro1.UseVisualStyleBackColor = True
        '
        'RadioFiltro3
        '
        Me.RadioFiltro3.AutoSize = True
        Me.RadioFiltro3.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFiltro3.Location = New System.Drawing.Point(0, 220)
        Me.RadioFiltro3.Name = "rdvLF11"
        Me.RadioFiltro3.Size = New System.Drawing.Size(242, 17)
        Me.RadioFiltro3.TabIndex = 17
        Me.RadioFiltro3.TabStop = True
        Me.RadioFiltro3.Tag = "P:76"
        Me.RadioFiltro3.Text = "Pedido"
        Me.RadioFiltro3.UseVisualStyleBackColor = True
        '
        'RadioFiltro4
        '
        Me.RadioFiltro4.AutoSize = True
        Me.RadioFiltro4.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFiltro4.Location = New System.Drawing.Point(0, 203)
        Me.RadioFiltro4.Name = "rdvLF12"
        Me.RadioFiltro4.Size = New System.Drawing.Size(242, 17)
        Me.RadioFiltro4.TabIndex = 18
        Me.RadioFiltro4.TabStop = True
        Me.RadioFiltro4.Tag = "P:77"
        Me.RadioFiltro4.Text = "Requisición"
        Me.RadioFiltro4.UseVisualStyleBackColor = True
        '
        'RadioFiltro2
        '
        Me.RadioFiltro2.AutoSize = True
        Me.RadioFiltro2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFiltro2.Location = New System.Drawing.Point(0, 186)
        Me.RadioFiltro2.Name = "rdvLF13"
        Me.RadioFiltro2.Size = New System.Drawing.Size(242, 17)
        Me.RadioFiltro2.TabIndex = 14
        Me.RadioFiltro2.TabStop = True
        Me.RadioFiltro2.Tag = "P:183"
        Me.RadioFiltro2.Text = "Remisión de Venta"
        Me.RadioFiltro2.UseVisualStyleBackColor = True
        '
        'RadioOpcion1
        '
        Me.RadioOpcion1.AutoSize = True
        Me.RadioOpcion1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion1.Location = New System.Drawing.Point(0, 169)
        Me.RadioOpcion1.Name = "rdvLF8"
        Me.RadioOpcion1.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion1.TabIndex = 13
        Me.RadioOpcion1.TabStop = True
        Me.RadioOpcion1.Tag = "P:184"
        Me.RadioOpcion1.Text = "Remisión de Compra"
        Me.RadioOpcion1.UseVisualStyleBackColor = True
        '
        'RadioOpcion2
        '
        Me.RadioOpcion2.AutoSize = True
        Me.RadioOpcion2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion2.Location = New System.Drawing.Point(0, 152)
        Me.RadioOpcion2.Name = "rdvLF7"
        Me.RadioOpcion2.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion2.TabIndex = 12
        Me.RadioOpcion2.TabStop = True
        Me.RadioOpcion2.Tag = "P:182"
        Me.RadioOpcion2.Text = "Nota de Crédito"
        Me.RadioOpcion2.UseVisualStyleBackColor = True
        '
        'RadioOpcion3
        '
        Me.RadioOpcion3.AutoSize = True
        Me.RadioOpcion3.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion3.Location = New System.Drawing.Point(0, 135)
        Me.RadioOpcion3.Name = "rdvLF6"
        Me.RadioOpcion3.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion3.TabIndex = 9
        Me.RadioOpcion3.TabStop = True
        Me.RadioOpcion3.Tag = "P:149"
        Me.RadioOpcion3.Text = "Estado de Cuenta"
        Me.RadioOpcion3.UseVisualStyleBackColor = True
        '
        'RadioOpcion4
        '
        Me.RadioOpcion4.AutoSize = True
        Me.RadioOpcion4.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion4.Location = New System.Drawing.Point(0, 118)
        Me.RadioOpcion4.Name = "rdvLF5"
        Me.RadioOpcion4.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion4.TabIndex = 8
        Me.RadioOpcion4.TabStop = True
        Me.RadioOpcion4.Tag = "P:79"
        Me.RadioOpcion4.Text = "Cotización"
        Me.RadioOpcion4.UseVisualStyleBackColor = True
        '
        'RadioOpcion5
        '
        Me.RadioOpcion5.AutoSize = True
        Me.RadioOpcion5.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion5.Location = New System.Drawing.Point(0, 101)
        Me.RadioOpcion5.Name = "rdvLF4"
        Me.RadioOpcion5.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion5.TabIndex = 7
        Me.RadioOpcion5.TabStop = True
        Me.RadioOpcion5.Tag = "P:115"
        Me.RadioOpcion5.Text = "Anticipo de Cliente"
        Me.RadioOpcion5.UseVisualStyleBackColor = True
        '
        'RadioOpcion6
        '
        Me.RadioOpcion6.AutoSize = True
        Me.RadioOpcion6.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion6.Location = New System.Drawing.Point(0, 84)
        Me.RadioOpcion6.Name = "rdvLF3"
        Me.RadioOpcion6.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion6.TabIndex = 6
        Me.RadioOpcion6.TabStop = True
        Me.RadioOpcion6.Tag = "P:138"
        Me.RadioOpcion6.Text = "Aplicación de Anticipo Cliente"
        Me.RadioOpcion6.UseVisualStyleBackColor = True
        '
        'RadioOpcion7
        '
        Me.RadioOpcion7.AutoSize = True
        Me.RadioOpcion7.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion7.Location = New System.Drawing.Point(0, 67)
        Me.RadioOpcion7.Name = "rdvLF0"
        Me.RadioOpcion7.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion7.TabIndex = 5
        Me.RadioOpcion7.TabStop = True
        Me.RadioOpcion7.Tag = "F:14"
        Me.RadioOpcion7.Text = "Egresos y Compras"
        Me.RadioOpcion7.UseVisualStyleBackColor = True
        '
        'RadioOpcion8
        '
        Me.RadioOpcion8.AutoSize = True
        Me.RadioOpcion8.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion8.Location = New System.Drawing.Point(0, 50)
        Me.RadioOpcion8.Name = "rdvLF14"
        Me.RadioOpcion8.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion8.TabIndex = 3
        Me.RadioOpcion8.TabStop = True
        Me.RadioOpcion8.Tag = "F:1"
        Me.RadioOpcion8.Text = "Ventas y Requisiciones"
        Me.RadioOpcion8.UseVisualStyleBackColor = True
        '
        'RadioOpcion9
        '
        Me.RadioOpcion9.AutoSize = True
        Me.RadioOpcion9.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion9.Location = New System.Drawing.Point(0, 33)
        Me.RadioOpcion9.Name = "rdvLF15"
        Me.RadioOpcion9.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion9.TabIndex = 2
        Me.RadioOpcion9.TabStop = True
        Me.RadioOpcion9.Tag = "F:4"
        Me.RadioOpcion9.Text = "Inventarios"
        Me.RadioOpcion9.UseVisualStyleBackColor = True
        '
        'RadioOpcion10
        '
        Me.RadioOpcion10.AutoSize = True
        Me.RadioOpcion10.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion10.Location = New System.Drawing.Point(0, 16)
        Me.RadioOpcion10.Name = "rdvLF1"
        Me.RadioOpcion10.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion10.TabIndex = 0
        Me.RadioOpcion10.TabStop = True
        Me.RadioOpcion10.Tag = "P:41"
        Me.RadioOpcion10.Text = "Cuentas por Pagar y Recibos"
        Me.RadioOpcion10.UseVisualStyleBackColor = True
        '
        'LblTitulo
        '
        Me.LblTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblTitulo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitulo.Location = New System.Drawing.Point(0, 0)
        Me.LblTitulo.Name = "rdvLF2"
        Me.LblTitulo.Size = New System.Drawing.Size(242, 16)
        Me.LblTitulo.TabIndex = 10
        Me.LblTitulo.Text = "Relacionar el filtro para el siguiente flujo de trabajo:"
        '
        'PanelBusqueda
        '
        Me.PanelBusqueda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelBusqueda.Controls.Add(Me.TabPrincipal)
        Me.PanelBusqueda.Controls.Add(Me.Buscador)
        Me.PanelBusqueda.Controls.Add(Me.ComandosPrincipal)
        Me.PanelBusqueda.Controls.Add(Me.ComandosSecundario)
        Me.PanelBusqueda.Controls.Add(Me.BarraHerramientas)
        Me.PanelBusqueda.Location = New System.Drawing.Point(101, 92)
        Me.PanelBusqueda.Name = ""
        Me.PanelBusqueda.Size = New System.Drawing.Size(364, 255)
        Me.PanelBusqueda.TabIndex = 38
        '
        'TabPrincipal
        '
        Me.TabPrincipal.Controls.Add(Me.PaginaDetalle)
        Me.TabPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPrincipal.Location = New System.Drawing.Point(0, 130)
        Me.TabPrincipal.Name = "tbcDatos"
        Me.TabPrincipal.SelectedIndex = 0
        Me.TabPrincipal.Size = New System.Drawing.Size(362, 123)
        Me.TabPrincipal.TabIndex = 20
        '
        'PaginaDetalle
        '
        Me.PaginaDetalle.Controls.Add(Me.GridDetalle)
        Me.PaginaDetalle.Location = New System.Drawing.Point(4, 22)
        Me.PaginaDetalle.Name = "tbpCaptura"
        Me.PaginaDetalle.Size = New System.Drawing.Size(354, 97)
        Me.PaginaDetalle.TabIndex = 1
        Me.PaginaDetalle.Text = "tbpCaptura"
        Me.PaginaDetalle.UseVisualStyleBackColor = True
        '
        'GridDetalle
        '
        Me.GridDetalle.AllowUserToAddRows = False
        Me.GridDetalle.AllowUserToDeleteRows = False
        Me.GridDetalle.AllowUserToResizeRows = False
        Me.GridDetalle.BackgroundColor = System.Drawing.Color.White
        Me.GridDetalle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridDetalle.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.GridDetalle.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridDetalle.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridDetalle.ColumnHeadersHeight = 33
        Me.GridDetalle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridDetalle.EnableHeadersVisualStyles = False
        Me.GridDetalle.Location = New System.Drawing.Point(0, 0)
        Me.GridDetalle.Margin = New System.Windows.Forms.Padding(10)
        Me.GridDetalle.Name = "dgdCaptura"
        Me.GridDetalle.RowHeadersVisible = False
        Me.GridDetalle.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridDetalle.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GridDetalle.RowTemplate.Height = 18
        Me.GridDetalle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridDetalle.ShowCellToolTips = False
        Me.GridDetalle.ShowEditingIcon = False
        Me.GridDetalle.Size = New System.Drawing.Size(354, 97)
        Me.GridDetalle.TabIndex = 0
        Me.GridDetalle.Tag = "S:C:2"
        '
        'Buscador
        '
        Me.Buscador.BackColor = System.Drawing.Color.White
        Me.Buscador.Dock = System.Windows.Forms.DockStyle.Top
        Me.Buscador.Location = New System.Drawing.Point(0, 95)
        Me.Buscador.Name = "obuFiltroCaptura"
        Me.Buscador.Size = New System.Drawing.Size(362, 35)
        Me.Buscador.TabIndex = 22
        Me.Buscador.TabStop = False
        '
        'ComandosPrincipal
        '
        Me.ComandosPrincipal.BackColor = System.Drawing.Color.White
        Me.ComandosPrincipal.Dock = System.Windows.Forms.DockStyle.Top
        Me.ComandosPrincipal.Location = New System.Drawing.Point(0, 60)
        Me.ComandosPrincipal.MaximumSize = New System.Drawing.Size(0, 35)
        Me.ComandosPrincipal.MinimumSize = New System.Drawing.Size(0, 35)
        Me.ComandosPrincipal.Name = "ocsComandosCaptura"
        Me.ComandosPrincipal.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.ComandosPrincipal.Size = New System.Drawing.Size(362, 35)
        Me.ComandosPrincipal.TabIndex = 21
        Me.ComandosPrincipal.TabStop = False
        '
        'ComandosSecundario
        '
        Me.ComandosSecundario.BackColor = System.Drawing.Color.White
        Me.ComandosSecundario.Dock = System.Windows.Forms.DockStyle.Top
        Me.ComandosSecundario.Location = New System.Drawing.Point(0, 25)
        Me.ComandosSecundario.MaximumSize = New System.Drawing.Size(0, 35)
        Me.ComandosSecundario.MinimumSize = New System.Drawing.Size(0, 35)
        Me.ComandosSecundario.Name = "ocsComandosReportes"
        Me.ComandosSecundario.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.ComandosSecundario.Size = New System.Drawing.Size(362, 35)
        Me.ComandosSecundario.TabIndex = 1
        Me.ComandosSecundario.TabStop = False
        '
        'BarraHerramientas
        '
        Me.BarraHerramientas.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.BarraHerramientas.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BarraHerramientas.Location = New System.Drawing.Point(0, 0)
        Me.BarraHerramientas.Name = "stpComandosRepo"
        Me.BarraHerramientas.ShowItemToolTips = False
        Me.BarraHerramientas.Size = New System.Drawing.Size(362, 25)
        Me.BarraHerramientas.TabIndex = 19
        '
        'PanelPreferencias
        '
        Me.PanelPreferencias.Controls.Add(Me.SelectorFechas)
        Me.PanelPreferencias.Location = New System.Drawing.Point(817, 23)
        Me.PanelPreferencias.Name = "pnlFiltroFechaReporte"
        Me.PanelPreferencias.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelPreferencias.Size = New System.Drawing.Size(245, 243)
        Me.PanelPreferencias.TabIndex = 39
        Me.PanelPreferencias.Visible = False
        '
        'SelectorFechas
        '
        Me.SelectorFechas.AutoSize = True
        Me.SelectorFechas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectorFechas.FechaIni = New Date(2012, 11, 28, 16, 0, 39, 518)
        Me.SelectorFechas.Location = New System.Drawing.Point(3, 3)
        Me.SelectorFechas.Name = "ocfSeleccionFechaReporte"
        Me.SelectorFechas.Size = New System.Drawing.Size(239, 237)
        Me.SelectorFechas.TabIndex = 0
        Me.SelectorFechas.TipoFecha = CType(0, Byte)
        '
        'frm_rDetalleCotizaciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.PanelCliente)
        Me.Controls.Add(Me.PanelFiltros)
        Me.Controls.Add(Me.PanelBusqueda)
        Me.Controls.Add(Me.PanelPreferencias)
        Me.Name = "frm_rDetalleCotizaciones"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.PanelPreferencias, 0)
        Me.Controls.SetChildIndex(Me.PanelBusqueda, 0)
        Me.Controls.SetChildIndex(Me.PanelFiltros, 0)
        Me.Controls.SetChildIndex(Me.PanelCliente, 0)
        Me.PanelCliente.ResumeLayout(False)
        Me.PanelCliente.PerformLayout()
        Me.PanelContenidoCliente.ResumeLayout(False)
        Me.PanelContenidoCliente.PerformLayout()
        Me.panelCabeceraFiltro.ResumeLayout(False)
        Me.panelCabeceraFiltro.PerformLayout()
        Me.PanelFiltros.ResumeLayout(False)
        Me.PanelFiltrosInterior.ResumeLayout(False)
        Me.PanelFiltrosInterior.PerformLayout()
        Me.PanelOpciones.ResumeLayout(False)
        Me.PanelOpciones.PerformLayout()
        Me.PanelBusqueda.ResumeLayout(False)
        Me.PanelBusqueda.PerformLayout()
        Me.TabPrincipal.ResumeLayout(False)
        Me.PaginaDetalle.ResumeLayout(False)
        CType(Me.GridDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPreferencias.ResumeLayout(False)
        Me.PanelPreferencias.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelCliente As System.Windows.Forms.Panel
    Friend WithEvents PanelContenidoCliente As System.Windows.Forms.Panel
    Friend WithEvents CtlCodigoCliente As DrataLor.ocxCodigoCliente
    Friend WithEvents panelCabeceraFiltro As System.Windows.Forms.Panel
    Friend WithEvents RadioDireccion1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDireccion2 As System.Windows.Forms.RadioButton
    Friend WithEvents PanelFiltros As System.Windows.Forms.Panel
    Friend WithEvents PanelFiltrosInterior As System.Windows.Forms.Panel
    Friend WithEvents PanelOpciones As System.Windows.Forms.Panel
    Friend WithEvents RadioOpcion1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcion2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcion3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcion4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcion5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcion6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcion7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcion8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcion9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcion10 As System.Windows.Forms.RadioButton
    Friend WithEvents LblTitulo As System.Windows.Forms.Label
    Friend WithEvents PanelBusqueda As System.Windows.Forms.Panel
    Friend WithEvents TabPrincipal As System.Windows.Forms.TabControl
    Friend WithEvents PaginaDetalle As System.Windows.Forms.TabPage
    Friend WithEvents GridDetalle As System.Windows.Forms.DataGridView
    Friend WithEvents Buscador As DrataLor.ocxBuscar
    Friend WithEvents ComandosPrincipal As DrataLor.ocxComandos
    Friend WithEvents ComandosSecundario As DrataLor.ocxComandos
    Friend WithEvents BarraHerramientas As System.Windows.Forms.ToolStrip
    Friend WithEvents PanelPreferencias As System.Windows.Forms.Panel
    Friend WithEvents SelectorFechas As DrataLor.ocxSeleccionFecha
    Friend WithEvents RadioFiltro1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFiltro2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFiltro3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFiltro4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFiltro5 As System.Windows.Forms.RadioButton
End Class
