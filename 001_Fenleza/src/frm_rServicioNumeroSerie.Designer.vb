<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rServicioNumeroSerie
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelFiltros = New System.Windows.Forms.Panel()
        Me.TabPrincipal = New System.Windows.Forms.TabControl()
        Me.TabListado = New System.Windows.Forms.TabPage()
        Me.DgvListado = New System.Windows.Forms.DataGridView()
        Me.OcxBuscarListado = New DrataLor.ocxBuscar()
        Me.OcxComandosSecundario = New DrataLor.ocxComandos()
        Me.OcxComandosPrincipal = New DrataLor.ocxComandos()
        Me.ToolStripBarra = New System.Windows.Forms.ToolStrip()
        Me.PanelEncabezado = New System.Windows.Forms.Panel()
        Me.PanelDatosCliente = New System.Windows.Forms.Panel()
        Me.OcxCodigoCliente = New DrataLor.ocxCodigoCliente()
        Me.PanelTipoCliente = New System.Windows.Forms.Panel()
        Me.RbOpcionCliente1 = New System.Windows.Forms.RadioButton()
        Me.RbOpcionCliente2 = New System.Windows.Forms.RadioButton()
        Me.PanelOpciones = New System.Windows.Forms.Panel()
        Me.PanelFiltrosReporte = New System.Windows.Forms.Panel()
        Me.PanelOrdenes = New System.Windows.Forms.Panel()
        Me.RbOrden9 = New System.Windows.Forms.RadioButton()
        Me.RbOrden8 = New System.Windows.Forms.RadioButton()
        Me.RbOrden7 = New System.Windows.Forms.RadioButton()
        Me.RbOrden2 = New System.Windows.Forms.RadioButton()
        Me.RbOrden3 = New System.Windows.Forms.RadioButton()
        Me.RbOrden4 = New System.Windows.Forms.RadioButton()
        Me.RbOrden5 = New System.Windows.Forms.RadioButton()
        Me.RbOrden6 = New System.Windows.Forms.RadioButton()
        Me.RbOrden1 = New System.Windows.Forms.RadioButton()
        Me.LblOrden = New System.Windows.Forms.Label()
        Me.PanelGrupoOrden = New System.Windows.Forms.Panel()
        Me.RbGrupo1 = New System.Windows.Forms.RadioButton()
        Me.RbGrupo2 = New System.Windows.Forms.RadioButton()
        Me.RbGrupo3 = New System.Windows.Forms.RadioButton()
        Me.LblGrupo = New System.Windows.Forms.Label()
        Me.PanelOpcionesCheck = New System.Windows.Forms.Panel()
        Me.CheckOpcion1 = New System.Windows.Forms.CheckBox()
        Me.CheckOpcion2 = New System.Windows.Forms.CheckBox()
        Me.LblOpcionesCheck = New System.Windows.Forms.Label()
        Me.PanelFechas = New System.Windows.Forms.Panel()
        Me.OcxSeleccionFecha = New DrataLor.ocxSeleccionFecha()
        Me.RbOrden10 = New System.Windows.Forms.RadioButton()
        Me.PanelFiltros.SuspendLayout()
        Me.TabPrincipal.SuspendLayout()
        Me.TabListado.SuspendLayout()
        CType(Me.DgvListado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEncabezado.SuspendLayout()
        Me.PanelDatosCliente.SuspendLayout()
        Me.PanelTipoCliente.SuspendLayout()
        Me.PanelOpciones.SuspendLayout()
        Me.PanelFiltrosReporte.SuspendLayout()
        Me.PanelOrdenes.SuspendLayout()
        Me.PanelGrupoOrden.SuspendLayout()
        Me.PanelOpcionesCheck.SuspendLayout()
        Me.PanelFechas.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelFiltros
        '
        Me.PanelFiltros.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelFiltros.Controls.Add(Me.TabPrincipal)
        Me.PanelFiltros.Controls.Add(Me.OcxBuscarListado)
        Me.PanelFiltros.Controls.Add(Me.OcxComandosSecundario)
        Me.PanelFiltros.Controls.Add(Me.OcxComandosPrincipal)
        Me.PanelFiltros.Controls.Add(Me.ToolStripBarra)
        Me.PanelFiltros.Location = New System.Drawing.Point(69, 123)
        Me.PanelFiltros.Name = StringDecoder.GetString(-943684543)
        Me.PanelFiltros.Size = New System.Drawing.Size(364, 255)
        Me.PanelFiltros.TabIndex = 31
        '
        'TabPrincipal
        '
        Me.TabPrincipal.Controls.Add(Me.TabListado)
        Me.TabPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPrincipal.Location = New System.Drawing.Point(0, 130)
        Me.TabPrincipal.Name = StringDecoder.GetString(-943586072)
        Me.TabPrincipal.SelectedIndex = 0
        Me.TabPrincipal.Size = New System.Drawing.Size(362, 123)
        Me.TabPrincipal.TabIndex = 0
        '
        'TabListado
        '
        Me.TabListado.Controls.Add(Me.DgvListado)
        Me.TabListado.Location = New System.Drawing.Point(4, 22)
        Me.TabListado.Name = StringDecoder.GetString(-943586056)
        Me.TabListado.Size = New System.Drawing.Size(354, 97)
        Me.TabListado.TabIndex = 1
        Me.TabListado.Text = StringDecoder.GetString(-943585536)
        Me.TabListado.UseVisualStyleBackColor = True
        '
        'DgvListado
        '
        Me.DgvListado.AllowUserToAddRows = False
        Me.DgvListado.AllowUserToDeleteRows = False
        Me.DgvListado.AllowUserToResizeRows = False
        Me.DgvListado.BackgroundColor = System.Drawing.Color.White
        Me.DgvListado.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DgvListado.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.DgvListado.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvListado.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DgvListado.ColumnHeadersHeight = 33
        Me.DgvListado.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DgvListado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgvListado.EnableHeadersVisualStyles = False
        Me.DgvListado.Location = New System.Drawing.Point(0, 0)
        Me.DgvListado.Margin = New System.Windows.Forms.Padding(10)
        Me.DgvListado.Name = StringDecoder.GetString(-943585506)
        Me.DgvListado.RowHeadersVisible = False
        Me.DgvListado.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DgvListado.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DgvListado.RowTemplate.Height = 18
        Me.DgvListado.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvListado.ShowCellToolTips = False
        Me.DgvListado.ShowEditingIcon = False
        Me.DgvListado.Size = New System.Drawing.Size(354, 97)
        Me.DgvListado.TabIndex = 0
        Me.DgvListado.Tag = StringDecoder.GetString(-943711661)
        '
        'OcxBuscarListado
        '
        Me.OcxBuscarListado.BackColor = System.Drawing.Color.White
        Me.OcxBuscarListado.Dock = System.Windows.Forms.DockStyle.Top
        Me.OcxBuscarListado.Location = New System.Drawing.Point(0, 95)
        Me.OcxBuscarListado.Name = StringDecoder.GetString(-943671880)
        Me.OcxBuscarListado.Size = New System.Drawing.Size(362, 35)
        Me.OcxBuscarListado.TabIndex = 22
        Me.OcxBuscarListado.TabStop = False
        '
        'OcxComandosSecundario
        '
        Me.OcxComandosSecundario.BackColor = System.Drawing.Color.White
        Me.OcxComandosSecundario.Dock = System.Windows.Forms.DockStyle.Top
        Me.OcxComandosSecundario.Location = New System.Drawing.Point(0, 60)
        Me.OcxComandosSecundario.MaximumSize = New System.Drawing.Size(0, 35)
        Me.OcxComandosSecundario.MinimumSize = New System.Drawing.Size(0, 35)
        Me.OcxComandosSecundario.Name = StringDecoder.GetString(-943572832)
        Me.OcxComandosSecundario.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.OcxComandosSecundario.Size = New System.Drawing.Size(362, 35)
        Me.OcxComandosSecundario.TabIndex = 23
        Me.OcxComandosSecundario.TabStop = False
        '
        'OcxComandosPrincipal
        '
        Me.OcxComandosPrincipal.BackColor = System.Drawing.Color.White
        Me.OcxComandosPrincipal.Dock = System.Windows.Forms.DockStyle.Top
        Me.OcxComandosPrincipal.Location = New System.Drawing.Point(0, 25)
        Me.OcxComandosPrincipal.MaximumSize = New System.Drawing.Size(0, 35)
        Me.OcxComandosPrincipal.MinimumSize = New System.Drawing.Size(0, 35)
        Me.OcxComandosPrincipal.Name = StringDecoder.GetString(-943585490)
        Me.OcxComandosPrincipal.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.OcxComandosPrincipal.Size = New System.Drawing.Size(362, 35)
        Me.OcxComandosPrincipal.TabIndex = 1
        Me.OcxComandosPrincipal.TabStop = False
        '
        'ToolStripBarra
        '
        Me.ToolStripBarra.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStripBarra.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripBarra.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripBarra.Name = StringDecoder.GetString(-943681590)
        Me.ToolStripBarra.ShowItemToolTips = False
        Me.ToolStripBarra.Size = New System.Drawing.Size(362, 25)
        Me.ToolStripBarra.TabIndex = 19
        '
        'PanelEncabezado
        '
        Me.PanelEncabezado.Controls.Add(Me.PanelDatosCliente)
        Me.PanelEncabezado.Location = New System.Drawing.Point(468, 34)
        Me.PanelEncabezado.Name = StringDecoder.GetString(-943585474)
        Me.PanelEncabezado.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelEncabezado.Size = New System.Drawing.Size(347, 82)
        Me.PanelEncabezado.TabIndex = 34
        '
        'PanelDatosCliente
        '
        Me.PanelDatosCliente.AutoSize = True
        Me.PanelDatosCliente.BackColor = System.Drawing.Color.White
        Me.PanelDatosCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelDatosCliente.Controls.Add(Me.OcxCodigoCliente)
        Me.PanelDatosCliente.Controls.Add(Me.PanelTipoCliente)
        Me.PanelDatosCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDatosCliente.Location = New System.Drawing.Point(3, 3)
        Me.PanelDatosCliente.Name = StringDecoder.GetString(-943585455)
        Me.PanelDatosCliente.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelDatosCliente.Size = New System.Drawing.Size(341, 76)
        Me.PanelDatosCliente.TabIndex = 3
        '
        'OcxCodigoCliente
        '
        Me.OcxCodigoCliente.AutoScroll = True
        Me.OcxCodigoCliente.BackColor = System.Drawing.SystemColors.Window
        Me.OcxCodigoCliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.OcxCodigoCliente.IndiceCliente = CType(0, Long)
        Me.OcxCodigoCliente.IndiceDireccion = CType(0, Long)
        Me.OcxCodigoCliente.Location = New System.Drawing.Point(5, 49)
        Me.OcxCodigoCliente.MostrarDireccion = False
        Me.OcxCodigoCliente.Name = StringDecoder.GetString(-943654538)
        Me.OcxCodigoCliente.Size = New System.Drawing.Size(296, 20)
        Me.OcxCodigoCliente.TabIndex = 1
        '
        'PanelTipoCliente
        '
        Me.PanelTipoCliente.AutoSize = True
        Me.PanelTipoCliente.Controls.Add(Me.RbOpcionCliente1)
        Me.PanelTipoCliente.Controls.Add(Me.RbOpcionCliente2)
        Me.PanelTipoCliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTipoCliente.Location = New System.Drawing.Point(5, 5)
        Me.PanelTipoCliente.Name = StringDecoder.GetString(-943585416)
        Me.PanelTipoCliente.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelTipoCliente.Size = New System.Drawing.Size(329, 44)
        Me.PanelTipoCliente.TabIndex = 0
        Me.PanelTipoCliente.Tag = StringDecoder.GetString(-943585393)
        '
        'RbOpcionCliente1
        '
        Me.RbOpcionCliente1.AutoSize = True
        Me.RbOpcionCliente1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbOpcionCliente1.Location = New System.Drawing.Point(0, 17)
        Me.RbOpcionCliente1.Name = StringDecoder.GetString(-943585385)
        Me.RbOpcionCliente1.Size = New System.Drawing.Size(329, 17)
        Me.RbOpcionCliente1.TabIndex = 1
        Me.RbOpcionCliente1.TabStop = True
        Me.RbOpcionCliente1.Tag = StringDecoder.GetString(-943598407)
        Me.RbOpcionCliente1.Text = StringDecoder.GetString(-943585358)
        Me.RbOpcionCliente1.UseVisualStyleBackColor = True
        '
        'RbOpcionCliente2
        '
        Me.RbOpcionCliente2.AutoSize = True
        Me.RbOpcionCliente2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbOpcionCliente2.Location = New System.Drawing.Point(0, 0)
        Me.RbOpcionCliente2.Name = StringDecoder.GetString(-943585328)
        Me.RbOpcionCliente2.Size = New System.Drawing.Size(329, 17)
        Me.RbOpcionCliente2.TabIndex = 0
        Me.RbOpcionCliente2.TabStop = True
        Me.RbOpcionCliente2.Tag = StringDecoder.GetString(-943702969)
        Me.RbOpcionCliente2.Text = StringDecoder.GetString(-943598359)
        Me.RbOpcionCliente2.UseVisualStyleBackColor = True
        '
        'PanelOpciones
        '
        Me.PanelOpciones.Controls.Add(Me.PanelFiltrosReporte)
        Me.PanelOpciones.Location = New System.Drawing.Point(477, 122)
        Me.PanelOpciones.Name = StringDecoder.GetString(-943598537)
        Me.PanelOpciones.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelOpciones.Size = New System.Drawing.Size(260, 300)
        Me.PanelOpciones.TabIndex = 35
        '
        'PanelFiltrosReporte
        '
        Me.PanelFiltrosReporte.AutoScroll = True
        Me.PanelFiltrosReporte.BackColor = System.Drawing.Color.White
        Me.PanelFiltrosReporte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelFiltrosReporte.Controls.Add(Me.PanelOrdenes)
        Me.PanelFiltrosReporte.Controls.Add(Me.PanelGrupoOrden)
        Me.PanelFiltrosReporte.Controls.Add(Me.PanelOpcionesCheck)
        Me.PanelFiltrosReporte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFiltrosReporte.Location = New System.Drawing.Point(3, 3)
        Me.PanelFiltrosReporte.Name = StringDecoder.GetString(-943598497)
        Me.PanelFiltrosReporte.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFiltrosReporte.Size = New System.Drawing.Size(254, 294)
        Me.PanelFiltrosReporte.TabIndex = 3
        '
        'PanelOrdenes
        '
        Me.PanelOrdenes.AutoSize = True
        Me.PanelOrdenes.Controls.Add(Me.RbOrden10)
        Me.PanelOrdenes.Controls.Add(Me.RbOrden9)
        Me.PanelOrdenes.Controls.Add(Me.RbOrden8)
        Me.PanelOrdenes.Controls.Add(Me.RbOrden7)
        Me.PanelOrdenes.Controls.Add(Me.RbOrden2)
        Me.PanelOrdenes.Controls.Add(Me.RbOrden3)
        Me.PanelOrdenes.Controls.Add(Me.RbOrden4)
        Me.PanelOrdenes.Controls.Add(Me.RbOrden5)
        Me.PanelOrdenes.Controls.Add(Me.RbOrden6)
        Me.PanelOrdenes.Controls.Add(Me.RbOrden1)
        Me.PanelOrdenes.Controls.Add(Me.LblOrden)
        Me.PanelOrdenes.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOrdenes.Location = New System.Drawing.Point(5, 142)
        Me.PanelOrdenes.Name = StringDecoder.GetString(-943585281)
        Me.PanelOrdenes.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelOrdenes.Size = New System.Drawing.Size(225, 196)
        Me.PanelOrdenes.TabIndex = 2
        Me.PanelOrdenes.Tag = StringDecoder.GetString(-943585778)
        '
        'RbOrden9
        '
        Me.RbOrden9.AutoSize = True
        Me.RbOrden9.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbOrden9.Location = New System.Drawing.Point(0, 152)
        Me.RbOrden9.Name = StringDecoder.GetString(-943585735)
        Me.RbOrden9.Size = New System.Drawing.Size(225, 17)
        Me.RbOrden9.TabIndex = 11
        Me.RbOrden9.TabStop = True
        Me.RbOrden9.Tag = StringDecoder.GetString(-943585718)
        Me.RbOrden9.Text = StringDecoder.GetString(-943572494)
        Me.RbOrden9.UseVisualStyleBackColor = True
        '
        'RbOrden8
        '
        Me.RbOrden8.AutoSize = True
        Me.RbOrden8.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbOrden8.Location = New System.Drawing.Point(0, 135)
        Me.RbOrden8.Name = StringDecoder.GetString(-943585764)
        Me.RbOrden8.Size = New System.Drawing.Size(225, 17)
        Me.RbOrden8.TabIndex = 7
        Me.RbOrden8.TabStop = True
        Me.RbOrden8.Tag = StringDecoder.GetString(-943585759)
        Me.RbOrden8.Text = StringDecoder.GetString(-943692385)
        Me.RbOrden8.UseVisualStyleBackColor = True
        '
        'RbOrden7
        '
        Me.RbOrden7.AutoSize = True
        Me.RbOrden7.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbOrden7.Location = New System.Drawing.Point(0, 118)
        Me.RbOrden7.Name = StringDecoder.GetString(-943585666)
        Me.RbOrden7.Size = New System.Drawing.Size(225, 17)
        Me.RbOrden7.TabIndex = 6
        Me.RbOrden7.TabStop = True
        Me.RbOrden7.Tag = StringDecoder.GetString(-943585661)
        Me.RbOrden7.Text = StringDecoder.GetString(-943572502)
        Me.RbOrden7.UseVisualStyleBackColor = True
        '
        'RbOrden2
        '
        Me.RbOrden2.AutoSize = True
        Me.RbOrden2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbOrden2.Location = New System.Drawing.Point(0, 101)
        Me.RbOrden2.Name = StringDecoder.GetString(-943585637)
        Me.RbOrden2.Size = New System.Drawing.Size(225, 17)
        Me.RbOrden2.TabIndex = 5
        Me.RbOrden2.TabStop = True
        Me.RbOrden2.Tag = StringDecoder.GetString(-943624215)
        Me.RbOrden2.Text = StringDecoder.GetString(-943635802)
        Me.RbOrden2.UseVisualStyleBackColor = True
        '
        'RbOrden3
        '
        Me.RbOrden3.AutoSize = True
        Me.RbOrden3.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbOrden3.Location = New System.Drawing.Point(0, 84)
        Me.RbOrden3.Name = StringDecoder.GetString(-943585616)
        Me.RbOrden3.Size = New System.Drawing.Size(225, 17)
        Me.RbOrden3.TabIndex = 4
        Me.RbOrden3.TabStop = True
        Me.RbOrden3.Tag = StringDecoder.GetString(-943585595)
        Me.RbOrden3.Text = StringDecoder.GetString(-943620018)
        Me.RbOrden3.UseVisualStyleBackColor = True
        '
        'RbOrden4
        '
        Me.RbOrden4.AutoSize = True
        Me.RbOrden4.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbOrden4.Location = New System.Drawing.Point(0, 67)
        Me.RbOrden4.Name = StringDecoder.GetString(-943585577)
        Me.RbOrden4.Size = New System.Drawing.Size(225, 17)
        Me.RbOrden4.TabIndex = 3
        Me.RbOrden4.TabStop = True
        Me.RbOrden4.Tag = StringDecoder.GetString(-943598475)
        Me.RbOrden4.Text = StringDecoder.GetString(-943572948)
        Me.RbOrden4.UseVisualStyleBackColor = True
        '
        'RbOrden5
        '
        Me.RbOrden5.AutoSize = True
        Me.RbOrden5.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbOrden5.Location = New System.Drawing.Point(0, 50)
        Me.RbOrden5.Name = StringDecoder.GetString(-943585683)
        Me.RbOrden5.Size = New System.Drawing.Size(225, 17)
        Me.RbOrden5.TabIndex = 2
        Me.RbOrden5.TabStop = True
        Me.RbOrden5.Tag = StringDecoder.GetString(-943598433)
        Me.RbOrden5.Text = StringDecoder.GetString(-943639282)
        Me.RbOrden5.UseVisualStyleBackColor = True
        '
        'RbOrden6
        '
        Me.RbOrden6.AutoSize = True
        Me.RbOrden6.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbOrden6.Location = New System.Drawing.Point(0, 33)
        Me.RbOrden6.Name = StringDecoder.GetString(-943585544)
        Me.RbOrden6.Size = New System.Drawing.Size(225, 17)
        Me.RbOrden6.TabIndex = 1
        Me.RbOrden6.TabStop = True
        Me.RbOrden6.Tag = StringDecoder.GetString(-943598407)
        Me.RbOrden6.Text = StringDecoder.GetString(-943692250)
        Me.RbOrden6.UseVisualStyleBackColor = True
        '
        'RbOrden1
        '
        Me.RbOrden1.AutoSize = True
        Me.RbOrden1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbOrden1.Location = New System.Drawing.Point(0, 16)
        Me.RbOrden1.Name = StringDecoder.GetString(-943587056)
        Me.RbOrden1.Size = New System.Drawing.Size(225, 17)
        Me.RbOrden1.TabIndex = 0
        Me.RbOrden1.TabStop = True
        Me.RbOrden1.Tag = StringDecoder.GetString(-943702969)
        Me.RbOrden1.Text = StringDecoder.GetString(-943587035)
        Me.RbOrden1.UseVisualStyleBackColor = True
        '
        'LblOrden
        '
        Me.LblOrden.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblOrden.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrden.Location = New System.Drawing.Point(0, 0)
        Me.LblOrden.Name = StringDecoder.GetString(-943667754)
        Me.LblOrden.Size = New System.Drawing.Size(225, 16)
        Me.LblOrden.TabIndex = 10
        Me.LblOrden.Text = StringDecoder.GetString(-943586999)
        '
        'PanelGrupoOrden
        '
        Me.PanelGrupoOrden.AutoSize = True
        Me.PanelGrupoOrden.Controls.Add(Me.RbGrupo1)
        Me.PanelGrupoOrden.Controls.Add(Me.RbGrupo2)
        Me.PanelGrupoOrden.Controls.Add(Me.RbGrupo3)
        Me.PanelGrupoOrden.Controls.Add(Me.LblGrupo)
        Me.PanelGrupoOrden.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelGrupoOrden.Location = New System.Drawing.Point(5, 65)
        Me.PanelGrupoOrden.Name = StringDecoder.GetString(-943572931)
        Me.PanelGrupoOrden.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelGrupoOrden.Size = New System.Drawing.Size(225, 77)
        Me.PanelGrupoOrden.TabIndex = 1
        Me.PanelGrupoOrden.Tag = StringDecoder.GetString(-943572923)
        '
        'RbGrupo1
        '
        Me.RbGrupo1.AutoSize = True
        Me.RbGrupo1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbGrupo1.Location = New System.Drawing.Point(0, 50)
        Me.RbGrupo1.Name = StringDecoder.GetString(-943545975)
        Me.RbGrupo1.Size = New System.Drawing.Size(225, 17)
        Me.RbGrupo1.TabIndex = 1
        Me.RbGrupo1.TabStop = True
        Me.RbGrupo1.Tag = StringDecoder.GetString(-943598433)
        Me.RbGrupo1.Text = StringDecoder.GetString(-943657367)
        Me.RbGrupo1.UseVisualStyleBackColor = True
        '
        'RbGrupo2
        '
        Me.RbGrupo2.AutoSize = True
        Me.RbGrupo2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbGrupo2.Location = New System.Drawing.Point(0, 33)
        Me.RbGrupo2.Name = StringDecoder.GetString(-943572888)
        Me.RbGrupo2.Size = New System.Drawing.Size(225, 17)
        Me.RbGrupo2.TabIndex = 0
        Me.RbGrupo2.TabStop = True
        Me.RbGrupo2.Tag = StringDecoder.GetString(-943598407)
        Me.RbGrupo2.Text = StringDecoder.GetString(-943572838)
        Me.RbGrupo2.UseVisualStyleBackColor = True
        '
        'RbGrupo3
        '
        Me.RbGrupo3.AutoSize = True
        Me.RbGrupo3.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbGrupo3.Location = New System.Drawing.Point(0, 16)
        Me.RbGrupo3.Name = StringDecoder.GetString(-943572877)
        Me.RbGrupo3.Size = New System.Drawing.Size(225, 17)
        Me.RbGrupo3.TabIndex = 0
        Me.RbGrupo3.TabStop = True
        Me.RbGrupo3.Tag = StringDecoder.GetString(-943702969)
        Me.RbGrupo3.Text = StringDecoder.GetString(-943529482)
        Me.RbGrupo3.UseVisualStyleBackColor = True
        '
        'LblGrupo
        '
        Me.LblGrupo.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblGrupo.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblGrupo.Location = New System.Drawing.Point(0, 0)
        Me.LblGrupo.Name = StringDecoder.GetString(-943676248)
        Me.LblGrupo.Size = New System.Drawing.Size(225, 16)
        Me.LblGrupo.TabIndex = 10
        Me.LblGrupo.Text = StringDecoder.GetString(-943587298)
        '
        'PanelOpcionesCheck
        '
        Me.PanelOpcionesCheck.AutoSize = True
        Me.PanelOpcionesCheck.Controls.Add(Me.CheckOpcion1)
        Me.PanelOpcionesCheck.Controls.Add(Me.CheckOpcion2)
        Me.PanelOpcionesCheck.Controls.Add(Me.LblOpcionesCheck)
        Me.PanelOpcionesCheck.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOpcionesCheck.Location = New System.Drawing.Point(5, 5)
        Me.PanelOpcionesCheck.Name = StringDecoder.GetString(-943598491)
        Me.PanelOpcionesCheck.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelOpcionesCheck.Size = New System.Drawing.Size(225, 60)
        Me.PanelOpcionesCheck.TabIndex = 6
        Me.PanelOpcionesCheck.Tag = StringDecoder.GetString(-943587267)
        '
        'CheckOpcion1
        '
        Me.CheckOpcion1.AutoSize = True
        Me.CheckOpcion1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckOpcion1.Location = New System.Drawing.Point(0, 33)
        Me.CheckOpcion1.Name = StringDecoder.GetString(-943558779)
        Me.CheckOpcion1.Size = New System.Drawing.Size(225, 17)
        Me.CheckOpcion1.TabIndex = 14
        Me.CheckOpcion1.Tag = StringDecoder.GetString(-943558761)
        Me.CheckOpcion1.Text = StringDecoder.GetString(-943529968)
        Me.CheckOpcion1.UseVisualStyleBackColor = True
        '
        'CheckOpcion2
        '
        Me.CheckOpcion2.AutoSize = True
        Me.CheckOpcion2.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckOpcion2.Location = New System.Drawing.Point(0, 16)
        Me.CheckOpcion2.Name = StringDecoder.GetString(-943559509)
        Me.CheckOpcion2.Size = New System.Drawing.Size(225, 17)
        Me.CheckOpcion2.TabIndex = 13
        Me.CheckOpcion2.Tag = StringDecoder.GetString(-943559491)
        Me.CheckOpcion2.Text = StringDecoder.GetString(-943529906)
        Me.CheckOpcion2.UseVisualStyleBackColor = True
        Me.CheckOpcion2.Visible = False
        '
        'LblOpcionesCheck
        '
        Me.LblOpcionesCheck.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblOpcionesCheck.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOpcionesCheck.Location = New System.Drawing.Point(0, 0)
        Me.LblOpcionesCheck.Name = StringDecoder.GetString(-943676299)
        Me.LblOpcionesCheck.Size = New System.Drawing.Size(225, 16)
        Me.LblOpcionesCheck.TabIndex = 10
        Me.LblOpcionesCheck.Text = StringDecoder.GetString(-943598366)
        '
        'PanelFechas
        '
        Me.PanelFechas.Controls.Add(Me.OcxSeleccionFecha)
        Me.PanelFechas.Location = New System.Drawing.Point(217, 87)
        Me.PanelFechas.Name = StringDecoder.GetString(-943587211)
        Me.PanelFechas.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelFechas.Size = New System.Drawing.Size(245, 243)
        Me.PanelFechas.TabIndex = 36
        Me.PanelFechas.Visible = False
        '
        'OcxSeleccionFecha
        '
        Me.OcxSeleccionFecha.AutoSize = True
        Me.OcxSeleccionFecha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OcxSeleccionFecha.FechaIni = New Date(2016, 12, 22, 10, 58, 13, 512)
        Me.OcxSeleccionFecha.Location = New System.Drawing.Point(3, 3)
        Me.OcxSeleccionFecha.Name = StringDecoder.GetString(-943587173)
        Me.OcxSeleccionFecha.Size = New System.Drawing.Size(239, 237)
        Me.OcxSeleccionFecha.TabIndex = 0
        Me.OcxSeleccionFecha.TipoFecha = CType(0, Byte)
        '
        'RbOrden10
        '
        Me.RbOrden10.AutoSize = True
        Me.RbOrden10.Dock = System.Windows.Forms.DockStyle.Top
        Me.RbOrden10.Location = New System.Drawing.Point(0, 169)
        Me.RbOrden10.Name = StringDecoder.GetString(-943579128)
        Me.RbOrden10.Size = New System.Drawing.Size(225, 17)
        Me.RbOrden10.TabIndex = 12
        Me.RbOrden10.TabStop = True
        Me.RbOrden10.Tag = StringDecoder.GetString(-943598370)
        Me.RbOrden10.Text = StringDecoder.GetString(-943692643)
        Me.RbOrden10.UseVisualStyleBackColor = True
        '
        'frm_rServicioNumeroSerie
        '
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.PanelFechas)
        Me.Controls.Add(Me.PanelOpciones)
        Me.Controls.Add(Me.PanelEncabezado)
        Me.Controls.Add(Me.PanelFiltros)
        Me.Name = StringDecoder.GetString(-943529881)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.PanelFiltros, 0)
        Me.Controls.SetChildIndex(Me.PanelEncabezado, 0)
        Me.Controls.SetChildIndex(Me.PanelOpciones, 0)
        Me.Controls.SetChildIndex(Me.PanelFechas, 0)
        Me.PanelFiltros.ResumeLayout(False)
        Me.PanelFiltros.PerformLayout()
        Me.TabPrincipal.ResumeLayout(False)
        Me.TabListado.ResumeLayout(False)
        CType(Me.DgvListado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEncabezado.ResumeLayout(False)
        Me.PanelEncabezado.PerformLayout()
        Me.PanelDatosCliente.ResumeLayout(False)
        Me.PanelDatosCliente.PerformLayout()
        Me.PanelTipoCliente.ResumeLayout(False)
        Me.PanelTipoCliente.PerformLayout()
        Me.PanelOpciones.ResumeLayout(False)
        Me.PanelFiltrosReporte.ResumeLayout(False)
        Me.PanelFiltrosReporte.PerformLayout()
        Me.PanelOrdenes.ResumeLayout(False)
        Me.PanelOrdenes.PerformLayout()
        Me.PanelGrupoOrden.ResumeLayout(False)
        Me.PanelGrupoOrden.PerformLayout()
        Me.PanelOpcionesCheck.ResumeLayout(False)
        Me.PanelOpcionesCheck.PerformLayout()
        Me.PanelFechas.ResumeLayout(False)
        Me.PanelFechas.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelFiltros As System.Windows.Forms.Panel
    Friend WithEvents TabPrincipal As System.Windows.Forms.TabControl
    Friend WithEvents TabListado As System.Windows.Forms.TabPage
    Friend WithEvents DgvListado As System.Windows.Forms.DataGridView
    Friend WithEvents OcxBuscarListado As DrataLor.ocxBuscar
    Friend WithEvents OcxComandosSecundario As DrataLor.ocxComandos
    Friend WithEvents OcxComandosPrincipal As DrataLor.ocxComandos
    Friend WithEvents ToolStripBarra As System.Windows.Forms.ToolStrip
    Friend WithEvents PanelEncabezado As System.Windows.Forms.Panel
    Friend WithEvents PanelDatosCliente As System.Windows.Forms.Panel
    Friend WithEvents OcxCodigoCliente As DrataLor.ocxCodigoCliente
    Friend WithEvents PanelTipoCliente As System.Windows.Forms.Panel
    Friend WithEvents RbOpcionCliente1 As System.Windows.Forms.RadioButton
    Friend WithEvents RbOpcionCliente2 As System.Windows.Forms.RadioButton
    Friend WithEvents PanelOpciones As System.Windows.Forms.Panel
    Friend WithEvents PanelFiltrosReporte As System.Windows.Forms.Panel
    Friend WithEvents PanelOrdenes As System.Windows.Forms.Panel
    Friend WithEvents RbOrden9 As System.Windows.Forms.RadioButton
    Friend WithEvents RbOrden8 As System.Windows.Forms.RadioButton
    Friend WithEvents RbOrden7 As System.Windows.Forms.RadioButton
    Friend WithEvents RbOrden2 As System.Windows.Forms.RadioButton
    Friend WithEvents RbOrden3 As System.Windows.Forms.RadioButton
    Friend WithEvents RbOrden4 As System.Windows.Forms.RadioButton
    Friend WithEvents RbOrden5 As System.Windows.Forms.RadioButton
    Friend WithEvents RbOrden6 As System.Windows.Forms.RadioButton
    Friend WithEvents RbOrden1 As System.Windows.Forms.RadioButton
    Friend WithEvents LblOrden As System.Windows.Forms.Label
    Friend WithEvents PanelGrupoOrden As System.Windows.Forms.Panel
    Friend WithEvents RbGrupo1 As System.Windows.Forms.RadioButton
    Friend WithEvents RbGrupo2 As System.Windows.Forms.RadioButton
    Friend WithEvents RbGrupo3 As System.Windows.Forms.RadioButton
    Friend WithEvents LblGrupo As System.Windows.Forms.Label
    Friend WithEvents PanelOpcionesCheck As System.Windows.Forms.Panel
    Friend WithEvents CheckOpcion1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckOpcion2 As System.Windows.Forms.CheckBox
    Friend WithEvents LblOpcionesCheck As System.Windows.Forms.Label
    Friend WithEvents PanelFechas As System.Windows.Forms.Panel
    Friend WithEvents OcxSeleccionFecha As DrataLor.ocxSeleccionFecha
    Friend WithEvents RbOrden10 As System.Windows.Forms.RadioButton
End Class
