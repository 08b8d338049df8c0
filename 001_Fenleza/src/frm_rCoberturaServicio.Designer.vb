<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rCoberturaServicio
    Inherits Fenleza.frmDatos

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

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelFechas = New System.Windows.Forms.Panel()
        Me.SelectorFechas = New DrataLor.ocxSeleccionFecha()
        Me.PanelFiltros = New System.Windows.Forms.Panel()
        Me.PanelContenidoFiltros = New System.Windows.Forms.Panel()
        Me.PanelOpcionesReporte = New System.Windows.Forms.Panel()
        Me.RadioOpcion6 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcion5 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcion4 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcion3 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcion2 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcion1 = New System.Windows.Forms.RadioButton()
        Me.EtiquetaOpciones = New System.Windows.Forms.Label()
        Me.panelEstadoDocumento = New System.Windows.Forms.Panel()
        Me.RadioFecha2 = New System.Windows.Forms.RadioButton()
        Me.RadioFecha1 = New System.Windows.Forms.RadioButton()
        Me.EtiquetaFechas = New System.Windows.Forms.Label()
        Me.PanelCliente = New System.Windows.Forms.Panel()
        Me.PanelContenidoCliente = New System.Windows.Forms.Panel()
        Me.SelectorCliente = New DrataLor.ocxCodigoCliente()
        Me.PanelOpcionesCliente = New System.Windows.Forms.Panel()
        Me.RadioOpcionCliente2 = New System.Windows.Forms.RadioButton()
        Me.RadioOpcionCliente1 = New System.Windows.Forms.RadioButton()
        Me.PanelPrincipal = New System.Windows.Forms.Panel()
        Me.PestanasReporte = New System.Windows.Forms.TabControl()
        Me.PestanaDatos = New System.Windows.Forms.TabPage()
        Me.GridDatos = New System.Windows.Forms.DataGridView()
        Me.Buscador = New DrataLor.ocxBuscar()
        Me.ComandosPrincipales = New DrataLor.ocxComandos()
        Me.ComandosSecundarios = New DrataLor.ocxComandos()
        Me.BarraHerramientas = New System.Windows.Forms.ToolStrip()
        Me.PanelFechas.SuspendLayout()
        Me.PanelFiltros.SuspendLayout()
        Me.PanelContenidoFiltros.SuspendLayout()
        Me.PanelOpcionesReporte.SuspendLayout()
        Me.panelEstadoDocumento.SuspendLayout()
        Me.PanelCliente.SuspendLayout()
        Me.PanelContenidoCliente.SuspendLayout()
        Me.PanelOpcionesCliente.SuspendLayout()
        Me.PanelPrincipal.SuspendLayout()
        Me.PestanasReporte.SuspendLayout()
        Me.PestanaDatos.SuspendLayout()
        CType(Me.GridDatos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelFechas
        '
        Me.PanelFechas.Controls.Add(Me.SelectorFechas)
        Me.PanelFechas.Location = New System.Drawing.Point(174, 91)
        Me.PanelFechas.Name = "Panel1"
        Me.PanelFechas.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelFechas.Size = New System.Drawing.Size(245, 243)
        Me.PanelFechas.TabIndex = 40
        Me.PanelFechas.Visible = False
        '
        'SelectorFechas
        '
        Me.SelectorFechas.AutoSize = True
        Me.SelectorFechas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectorFechas.FechaIni = New Date(2020, 10, 7, 16, 15, 42, 447)
        Me.SelectorFechas.Location = New System.Drawing.Point(3, 3)
        Me.SelectorFechas.Name = "OcxSeleccionFecha1"
        Me.SelectorFechas.Size = New System.Drawing.Size(239, 237)
        Me.SelectorFechas.TabIndex = 0
        Me.SelectorFechas.TipoFecha = CType(0, Byte)
        '
        'PanelFiltros
        '
        Me.PanelFiltros.Controls.Add(Me.PanelContenidoFiltros)
        Me.PanelFiltros.Location = New System.Drawing.Point(434, 126)
        Me.PanelFiltros.Name = "PanelEstado"
        Me.PanelFiltros.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelFiltros.Size = New System.Drawing.Size(260, 300)
        Me.PanelFiltros.TabIndex = 39
        '
        'PanelContenidoFiltros
        '
        Me.PanelContenidoFiltros.AutoScroll = True
        Me.PanelContenidoFiltros.BackColor = System.Drawing.Color.White
        Me.PanelContenidoFiltros.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelContenidoFiltros.Controls.Add(Me.PanelOpcionesReporte)
        Me.PanelContenidoFiltros.Controls.Add(Me.panelEstadoDocumento)
        Me.PanelContenidoFiltros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelContenidoFiltros.Location = New System.Drawing.Point(3, 3)
        Me.PanelContenidoFiltros.Name = "panelFechas"
        Me.PanelContenidoFiltros.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelContenidoFiltros.Size = New System.Drawing.Size(254, 294)
        Me.PanelContenidoFiltros.TabIndex = 3
        '
        'PanelOpcionesReporte
        '
        Me.PanelOpcionesReporte.AutoSize = True
        Me.PanelOpcionesReporte.Controls.Add(Me.RadioOpcion6)
        Me.PanelOpcionesReporte.Controls.Add(Me.RadioOpcion5)
        Me.PanelOpcionesReporte.Controls.Add(Me.RadioOpcion4)
        Me.PanelOpcionesReporte.Controls.Add(Me.RadioOpcion3)
        Me.PanelOpcionesReporte.Controls.Add(Me.RadioOpcion2)
        Me.PanelOpcionesReporte.Controls.Add(Me.RadioOpcion1)
        Me.PanelOpcionesReporte.Controls.Add(Me.EtiquetaOpciones)
        Me.PanelOpcionesReporte.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOpcionesReporte.Location = New System.Drawing.Point(5, 65)
        Me.PanelOpcionesReporte.Name = "panelTipoEstado"
        Me.PanelOpcionesReporte.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelOpcionesReporte.Size = New System.Drawing.Size(242, 128)
        Me.PanelOpcionesReporte.TabIndex = 2
        Me.PanelOpcionesReporte.Tag = StringDecoder.GetString(-943585778)
        '
        'RadioOpcion6
        '
        Me.RadioOpcion6.AutoSize = True
        Me.RadioOpcion6.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion6.Location = New System.Drawing.Point(0, 101)
        Me.RadioOpcion6.Name = "rbnSoloContabilizados"
        Me.RadioOpcion6.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion6.TabIndex = 5
        Me.RadioOpcion6.TabStop = True
        Me.RadioOpcion6.Tag = StringDecoder.GetString(-943624215)
        Me.RadioOpcion6.Text = "Solo contabilizados"
        Me.RadioOpcion6.UseVisualStyleBackColor = True
        '
        'RadioOpcion5
        '
        Me.RadioOpcion5.AutoSize = True
        Me.RadioOpcion5.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion5.Location = New System.Drawing.Point(0, 84)
        Me.RadioOpcion5.Name = "rbnSoloNoContabilizados"
        Me.RadioOpcion5.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion5.TabIndex = 4
        Me.RadioOpcion5.TabStop = True
        Me.RadioOpcion5.Tag = StringDecoder.GetString(-943585595)
        Me.RadioOpcion5.Text = "Solo no contabilizados"
        Me.RadioOpcion5.UseVisualStyleBackColor = True
        '
        'RadioOpcion4
        '
        Me.RadioOpcion4.AutoSize = True
        Me.RadioOpcion4.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion4.Location = New System.Drawing.Point(0, 67)
        Me.RadioOpcion4.Name = "rbnContabilizadoTodos"
        Me.RadioOpcion4.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion4.TabIndex = 3
        Me.RadioOpcion4.TabStop = True
        Me.RadioOpcion4.Tag = StringDecoder.GetString(-943598475)
        Me.RadioOpcion4.Text = "Contabilizados y no contabilizados"
        Me.RadioOpcion4.UseVisualStyleBackColor = True
        '
        'RadioOpcion3
        '
        Me.RadioOpcion3.AutoSize = True
        Me.RadioOpcion3.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion3.Location = New System.Drawing.Point(0, 50)
        Me.RadioOpcion3.Name = "rbnSoloNoImprimidos"
        Me.RadioOpcion3.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion3.TabIndex = 2
        Me.RadioOpcion3.TabStop = True
        Me.RadioOpcion3.Tag = StringDecoder.GetString(-943598433)
        Me.RadioOpcion3.Text = "Solo no impresos"
        Me.RadioOpcion3.UseVisualStyleBackColor = True
        '
        'RadioOpcion2
        '
        Me.RadioOpcion2.AutoSize = True
        Me.RadioOpcion2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion2.Location = New System.Drawing.Point(0, 33)
        Me.RadioOpcion2.Name = "rbnSoloImprimidos"
        Me.RadioOpcion2.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion2.TabIndex = 1
        Me.RadioOpcion2.TabStop = True
        Me.RadioOpcion2.Tag = StringDecoder.GetString(-943598407)
        Me.RadioOpcion2.Text = "Solo impresos"
        Me.RadioOpcion2.UseVisualStyleBackColor = True
        '
        'RadioOpcion1
        '
        Me.RadioOpcion1.AutoSize = True
        Me.RadioOpcion1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcion1.Location = New System.Drawing.Point(0, 16)
        Me.RadioOpcion1.Name = "rbnImpresoTodos"
        Me.RadioOpcion1.Size = New System.Drawing.Size(242, 17)
        Me.RadioOpcion1.TabIndex = 0
        Me.RadioOpcion1.TabStop = True
        Me.RadioOpcion1.Tag = StringDecoder.GetString(-943702969)
        Me.RadioOpcion1.Text = "Impresos y no impresos"
        Me.RadioOpcion1.UseVisualStyleBackColor = True
        '
        'EtiquetaOpciones
        '
        Me.EtiquetaOpciones.Dock = System.Windows.Forms.DockStyle.Top
        Me.EtiquetaOpciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetaOpciones.Location = New System.Drawing.Point(0, 0)
        Me.EtiquetaOpciones.Name = "lblPeriodo"
        Me.EtiquetaOpciones.Size = New System.Drawing.Size(242, 16)
        Me.EtiquetaOpciones.TabIndex = 10
        Me.EtiquetaOpciones.Text = "Estado del documento"
        '
        'panelEstadoDocumento
        '
        Me.panelEstadoDocumento.AutoSize = True
        Me.panelEstadoDocumento.Controls.Add(Me.RadioFecha2)
        Me.panelEstadoDocumento.Controls.Add(Me.RadioFecha1)
        Me.panelEstadoDocumento.Controls.Add(Me.EtiquetaFechas)
        Me.panelEstadoDocumento.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelEstadoDocumento.Location = New System.Drawing.Point(5, 5)
        Me.panelEstadoDocumento.Name = "panelEstadoDocumento"
        Me.panelEstadoDocumento.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.panelEstadoDocumento.Size = New System.Drawing.Size(242, 60)
        Me.panelEstadoDocumento.TabIndex = 1
        Me.panelEstadoDocumento.Tag = StringDecoder.GetString(-943572923)
        '
        'RadioFecha2
        '
        Me.RadioFecha2.AutoSize = True
        Me.RadioFecha2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFecha2.Location = New System.Drawing.Point(0, 33)
        Me.RadioFecha2.Name = "rbnSoloNoAnulados"
        Me.RadioFecha2.Size = New System.Drawing.Size(242, 17)
        Me.RadioFecha2.TabIndex = 1
        Me.RadioFecha2.TabStop = True
        Me.RadioFecha2.Tag = StringDecoder.GetString(-943598407)
        Me.RadioFecha2.Text = "No anulados"
        Me.RadioFecha2.UseVisualStyleBackColor = True
        '
        'RadioFecha1
        '
        Me.RadioFecha1.AutoSize = True
        Me.RadioFecha1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFecha1.Location = New System.Drawing.Point(0, 16)
        Me.RadioFecha1.Name = "rbnSoloAnulados"
        Me.RadioFecha1.Size = New System.Drawing.Size(242, 17)
        Me.RadioFecha1.TabIndex = 0
        Me.RadioFecha1.TabStop = True
        Me.RadioFecha1.Tag = StringDecoder.GetString(-943702969)
        Me.RadioFecha1.Text = "No anulados y anulados"
        Me.RadioFecha1.UseVisualStyleBackColor = True
        '
        'EtiquetaFechas
        '
        Me.EtiquetaFechas.Dock = System.Windows.Forms.DockStyle.Top
        Me.EtiquetaFechas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetaFechas.Location = New System.Drawing.Point(0, 0)
        Me.EtiquetaFechas.Name = "lblEstado"
        Me.EtiquetaFechas.Size = New System.Drawing.Size(242, 16)
        Me.EtiquetaFechas.TabIndex = 10
        Me.EtiquetaFechas.Text = "Estado del documento"
        '
        'PanelCliente
        '
        Me.PanelCliente.Controls.Add(Me.PanelContenidoCliente)
        Me.PanelCliente.Location = New System.Drawing.Point(425, 38)
        Me.PanelCliente.Name = "panelCliente"
        Me.PanelCliente.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelCliente.Size = New System.Drawing.Size(347, 82)
        Me.PanelCliente.TabIndex = 38
        '
        'PanelContenidoCliente
        '
        Me.PanelContenidoCliente.AutoSize = True
        Me.PanelContenidoCliente.BackColor = System.Drawing.Color.White
        Me.PanelContenidoCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelContenidoCliente.Controls.Add(Me.SelectorCliente)
        Me.PanelContenidoCliente.Controls.Add(Me.PanelOpcionesCliente)
        Me.PanelContenidoCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelContenidoCliente.Location = New System.Drawing.Point(3, 3)
        Me.PanelContenidoCliente.Name = "Panel7"
        Me.PanelContenidoCliente.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelContenidoCliente.Size = New System.Drawing.Size(341, 76)
        Me.PanelContenidoCliente.TabIndex = 3
        '
        'SelectorCliente
        '
        Me.SelectorCliente.AutoScroll = True
        Me.SelectorCliente.BackColor = System.Drawing.SystemColors.Window
        Me.SelectorCliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.SelectorCliente.IndiceCliente = CType(0, Long)
        Me.SelectorCliente.IndiceDireccion = CType(0, Long)
        Me.SelectorCliente.Location = New System.Drawing.Point(5, 49)
        Me.SelectorCliente.MostrarDireccion = False
        Me.SelectorCliente.Name = "ocxFiltroCliente"
        Me.SelectorCliente.Size = New System.Drawing.Size(296, 20)
        Me.SelectorCliente.TabIndex = 1
        '
        'PanelOpcionesCliente
        '
        Me.PanelOpcionesCliente.AutoSize = True
        Me.PanelOpcionesCliente.Controls.Add(Me.RadioOpcionCliente2)
        Me.PanelOpcionesCliente.Controls.Add(Me.RadioOpcionCliente1)
        Me.PanelOpcionesCliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOpcionesCliente.Location = New System.Drawing.Point(5, 5)
        Me.PanelOpcionesCliente.Name = "Panel12"
        Me.PanelOpcionesCliente.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelOpcionesCliente.Size = New System.Drawing.Size(329, 44)
        Me.PanelOpcionesCliente.TabIndex = 0
        Me.PanelOpcionesCliente.Tag = StringDecoder.GetString(-943585393)
        '
        'RadioOpcionCliente2
        '
        Me.RadioOpcionCliente2.AutoSize = True
        Me.RadioOpcionCliente2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcionCliente2.Location = New System.Drawing.Point(0, 17)
        Me.RadioOpcionCliente2.Name = "rbnMostrarDireccion"
        Me.RadioOpcionCliente2.Size = New System.Drawing.Size(329, 17)
        Me.RadioOpcionCliente2.TabIndex = 1
        Me.RadioOpcionCliente2.TabStop = True
        Me.RadioOpcionCliente2.Tag = StringDecoder.GetString(-943598407)
        Me.RadioOpcionCliente2.Text = "Agrupar por cliente y dirección"
        Me.RadioOpcionCliente2.UseVisualStyleBackColor = True
        '
        'RadioOpcionCliente1
        '
        Me.RadioOpcionCliente1.AutoSize = True
        Me.RadioOpcionCliente1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcionCliente1.Location = New System.Drawing.Point(0, 0)
        Me.RadioOpcionCliente1.Name = "rbnNoMostrarDireccion"
        Me.RadioOpcionCliente1.Size = New System.Drawing.Size(329, 17)
        Me.RadioOpcionCliente1.TabIndex = 0
        Me.RadioOpcionCliente1.TabStop = True
        Me.RadioOpcionCliente1.Tag = StringDecoder.GetString(-943702969)
        Me.RadioOpcionCliente1.Text = "Agrupar solo por cliente"
        Me.RadioOpcionCliente1.UseVisualStyleBackColor = True
        '
        'PanelPrincipal
        '
        Me.PanelPrincipal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelPrincipal.Controls.Add(Me.PestanasReporte)
        Me.PanelPrincipal.Controls.Add(Me.Buscador)
        Me.PanelPrincipal.Controls.Add(Me.ComandosPrincipales)
        Me.PanelPrincipal.Controls.Add(Me.ComandosSecundarios)
        Me.PanelPrincipal.Controls.Add(Me.BarraHerramientas)
        Me.PanelPrincipal.Location = New System.Drawing.Point(26, 127)
        Me.PanelPrincipal.Name = "panelOrigen"
        Me.PanelPrincipal.Size = New System.Drawing.Size(364, 255)
        Me.PanelPrincipal.TabIndex = 37
        '
        'PestanasReporte
        '
        Me.PestanasReporte.Controls.Add(Me.PestanaDatos)
        Me.PestanasReporte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PestanasReporte.Location = New System.Drawing.Point(0, 130)
        Me.PestanasReporte.Name = "tcaMasFiltros"
        Me.PestanasReporte.SelectedIndex = 0
        Me.PestanasReporte.Size = New System.Drawing.Size(362, 123)
        Me.PestanasReporte.TabIndex = 0
        '
        'PestanaDatos
        '
        Me.PestanaDatos.Controls.Add(Me.GridDatos)
        Me.PestanaDatos.Location = New System.Drawing.Point(4, 22)
        Me.PestanaDatos.Name = "tbpMasFiltros1"
        Me.PestanaDatos.Size = New System.Drawing.Size(354, 97)
        Me.PestanaDatos.TabIndex = 1
        Me.PestanaDatos.Text = "MÁS FILTROS"
        Me.PestanaDatos.UseVisualStyleBackColor = True
        '
        'GridDatos
        '
        Me.GridDatos.AllowUserToAddRows = False
        Me.GridDatos.AllowUserToDeleteRows = False
        Me.GridDatos.AllowUserToResizeRows = False
        Me.GridDatos.BackgroundColor = System.Drawing.Color.White
        Me.GridDatos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridDatos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.GridDatos.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridDatos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridDatos.ColumnHeadersHeight = 33
        Me.GridDatos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridDatos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridDatos.EnableHeadersVisualStyles = False
        Me.GridDatos.Location = New System.Drawing.Point(0, 0)
        Me.GridDatos.Margin = New System.Windows.Forms.Padding(10)
        Me.GridDatos.Name = "grdMasFiltros"
        Me.GridDatos.RowHeadersVisible = False
        Me.GridDatos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridDatos.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GridDatos.RowTemplate.Height = 18
        Me.GridDatos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridDatos.ShowCellToolTips = False
        Me.GridDatos.ShowEditingIcon = False
        Me.GridDatos.Size = New System.Drawing.Size(354, 97)
        Me.GridDatos.TabIndex = 0
        Me.GridDatos.Tag = StringDecoder.GetString(-943711661)
        '
        'Buscador
        '
        Me.Buscador.BackColor = System.Drawing.Color.White
        Me.Buscador.Dock = System.Windows.Forms.DockStyle.Top
        Me.Buscador.Location = New System.Drawing.Point(0, 95)
        Me.Buscador.Name = "OcxBuscar1"
        Me.Buscador.Size = New System.Drawing.Size(362, 35)
        Me.Buscador.TabIndex = 22
        Me.Buscador.TabStop = False
        '
        'ComandosPrincipales
        '
        Me.ComandosPrincipales.BackColor = System.Drawing.Color.White
        Me.ComandosPrincipales.Dock = System.Windows.Forms.DockStyle.Top
        Me.ComandosPrincipales.Location = New System.Drawing.Point(0, 60)
        Me.ComandosPrincipales.MaximumSize = New System.Drawing.Size(0, 35)
        Me.ComandosPrincipales.MinimumSize = New System.Drawing.Size(0, 35)
        Me.ComandosPrincipales.Name = "ocxComandos2"
        Me.ComandosPrincipales.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.ComandosPrincipales.Size = New System.Drawing.Size(362, 35)
        Me.ComandosPrincipales.TabIndex = 23
        Me.ComandosPrincipales.TabStop = False
        '
        'ComandosSecundarios
        '
        Me.ComandosSecundarios.BackColor = System.Drawing.Color.White
        Me.ComandosSecundarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.ComandosSecundarios.Location = New System.Drawing.Point(0, 25)
        Me.ComandosSecundarios.MaximumSize = New System.Drawing.Size(0, 35)
        Me.ComandosSecundarios.MinimumSize = New System.Drawing.Size(0, 35)
        Me.ComandosSecundarios.Name = "ocxComandos1"
        Me.ComandosSecundarios.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.ComandosSecundarios.Size = New System.Drawing.Size(362, 35)
        Me.ComandosSecundarios.TabIndex = 1
        Me.ComandosSecundarios.TabStop = False
        '
        'BarraHerramientas
        '
        Me.BarraHerramientas.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.BarraHerramientas.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BarraHerramientas.Location = New System.Drawing.Point(0, 0)
        Me.BarraHerramientas.Name = "TlsPosComandos_Ficha1"
        Me.BarraHerramientas.ShowItemToolTips = False
        Me.BarraHerramientas.Size = New System.Drawing.Size(362, 25)
        Me.BarraHerramientas.TabIndex = 19
        '
        'frm_rCoberturaServicio
        '
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.PanelFechas)
        Me.Controls.Add(Me.PanelFiltros)
        Me.Controls.Add(Me.PanelCliente)
        Me.Controls.Add(Me.PanelPrincipal)
        Me.Name = "frm_rCoberturaServicio"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.PanelPrincipal, 0)
        Me.Controls.SetChildIndex(Me.PanelCliente, 0)
        Me.Controls.SetChildIndex(Me.PanelFiltros, 0)
        Me.Controls.SetChildIndex(Me.PanelFechas, 0)
        Me.PanelFechas.ResumeLayout(False)
        Me.PanelFechas.PerformLayout()
        Me.PanelFiltros.ResumeLayout(False)
        Me.PanelContenidoFiltros.ResumeLayout(False)
        Me.PanelContenidoFiltros.PerformLayout()
        Me.PanelOpcionesReporte.ResumeLayout(False)
        Me.PanelOpcionesReporte.PerformLayout()
        Me.panelEstadoDocumento.ResumeLayout(False)
        Me.panelEstadoDocumento.PerformLayout()
        Me.PanelCliente.ResumeLayout(False)
        Me.PanelCliente.PerformLayout()
        Me.PanelContenidoCliente.ResumeLayout(False)
        Me.PanelContenidoCliente.PerformLayout()
        Me.PanelOpcionesCliente.ResumeLayout(False)
        Me.PanelOpcionesCliente.PerformLayout()
        Me.PanelPrincipal.ResumeLayout(False)
        Me.PanelPrincipal.PerformLayout()
        Me.PestanasReporte.ResumeLayout(False)
        Me.PestanaDatos.ResumeLayout(False)
        CType(Me.GridDatos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelFechas As System.Windows.Forms.Panel
    Friend WithEvents SelectorFechas As DrataLor.ocxSeleccionFecha
    Friend WithEvents PanelFiltros As System.Windows.Forms.Panel
    Friend WithEvents PanelContenidoFiltros As System.Windows.Forms.Panel
    Friend WithEvents PanelOpcionesReporte As System.Windows.Forms.Panel
    Friend WithEvents RadioOpcion6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcion5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcion4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcion3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcion2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcion1 As System.Windows.Forms.RadioButton
    Friend WithEvents EtiquetaOpciones As System.Windows.Forms.Label
    Friend WithEvents panelEstadoDocumento As System.Windows.Forms.Panel
    Friend WithEvents RadioFecha2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFecha1 As System.Windows.Forms.RadioButton
    Friend WithEvents EtiquetaFechas As System.Windows.Forms.Label
    Friend WithEvents PanelCliente As System.Windows.Forms.Panel
    Friend WithEvents PanelContenidoCliente As System.Windows.Forms.Panel
    Friend WithEvents SelectorCliente As DrataLor.ocxCodigoCliente
    Friend WithEvents PanelOpcionesCliente As System.Windows.Forms.Panel
    Friend WithEvents RadioOpcionCliente1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcionCliente2 As System.Windows.Forms.RadioButton
    Friend WithEvents PanelPrincipal As System.Windows.Forms.Panel
    Friend WithEvents PestanasReporte As System.Windows.Forms.TabControl
    Friend WithEvents PestanaDatos As System.Windows.Forms.TabPage
    Friend WithEvents GridDatos As System.Windows.Forms.DataGridView
    Friend WithEvents Buscador As DrataLor.ocxBuscar
    Friend WithEvents ComandosPrincipales As DrataLor.ocxComandos
    Friend WithEvents ComandosSecundarios As DrataLor.ocxComandos
    Friend WithEvents BarraHerramientas As System.Windows.Forms.ToolStrip
End Class
