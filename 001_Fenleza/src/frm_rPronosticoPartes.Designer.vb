<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_rPronosticoPartes
    Inherits frmDatos

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents PanelCliente As System.Windows.Forms.Panel
    Friend WithEvents PanelDatosCliente As System.Windows.Forms.Panel
    Friend WithEvents ocxCliente As DrataLor.ocxCodigoCliente
    Friend WithEvents PanelOpcionesTipo As System.Windows.Forms.Panel
    Friend WithEvents RadioOpcionA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpcionB As System.Windows.Forms.RadioButton
    Friend WithEvents PanelFiltros As System.Windows.Forms.Panel
    Friend WithEvents PanelFiltrosInterior As System.Windows.Forms.Panel
    Friend WithEvents PanelPeriodos As System.Windows.Forms.Panel
    Friend WithEvents RadioPeriodoUno As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPeriodoDos As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPeriodoTres As System.Windows.Forms.RadioButton
    Friend WithEvents EtiquetaPeriodos As System.Windows.Forms.Label
    Friend WithEvents PanelAgrupacion As System.Windows.Forms.Panel
    Friend WithEvents RadioAgrupacionUno As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAgrupacionDos As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAgrupacionTres As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAgrupacionCuatro As System.Windows.Forms.RadioButton
    Friend WithEvents EtiquetaAgrupacion As System.Windows.Forms.Label
    Friend WithEvents PanelSeleccionFecha As System.Windows.Forms.Panel
    Friend WithEvents SeleccionFecha As DrataLor.ocxSeleccionFecha
    Friend WithEvents PanelInferior As System.Windows.Forms.Panel
    Friend WithEvents TabPrincipal As System.Windows.Forms.TabControl
    Friend WithEvents TabPaginaDatos As System.Windows.Forms.TabPage
    Friend WithEvents GridResultados As System.Windows.Forms.DataGridView
    Friend WithEvents Buscador As DrataLor.ocxBuscar
    Friend WithEvents ComandosPrincipal As DrataLor.ocxComandos
    Friend WithEvents ComandosSecundario As DrataLor.ocxComandos
    Friend WithEvents BarraHerramientas As System.Windows.Forms.ToolStrip
    Friend WithEvents RadioFormatoUno As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFormatoDos As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFormatoTres As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFormatoCuatro As System.Windows.Forms.RadioButton

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim cldResumen As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dts As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelCliente = New System.Windows.Forms.Panel()
        Me.PanelDatosCliente = New System.Windows.Forms.Panel()
        Me.ocxCliente = New DrataLor.ocxCodigoCliente()
        Me.PanelOpcionesTipo = New System.Windows.Forms.Panel()
        Me.RadioOpcionA = New System.Windows.Forms.RadioButton()
        Me.RadioOpcionB = New System.Windows.Forms.RadioButton()
        Me.PanelFiltros = New System.Windows.Forms.Panel()
        Me.PanelFiltrosInterior = New System.Windows.Forms.Panel()
        Me.PanelPeriodos = New System.Windows.Forms.Panel()
        Me.RadioFormatoUno = New System.Windows.Forms.RadioButton()
        Me.RadioFormatoDos = New System.Windows.Forms.RadioButton()
        Me.RadioFormatoTres = New System.Windows.Forms.RadioButton()
        Me.RadioFormatoCuatro = New System.Windows.Forms.RadioButton()
        Me.RadioPeriodoUno = New System.Windows.Forms.RadioButton()
        Me.RadioPeriodoDos = New System.Windows.Forms.RadioButton()
        Me.RadioPeriodoTres = New System.Windows.Forms.RadioButton()
        Me.EtiquetaPeriodos = New System.Windows.Forms.Label()
        Me.PanelAgrupacion = New System.Windows.Forms.Panel()
        Me.RadioAgrupacionDos = New System.Windows.Forms.RadioButton()
        Me.RadioAgrupacionTres = New System.Windows.Forms.RadioButton()
        Me.RadioAgrupacionCuatro = New System.Windows.Forms.RadioButton()
        Me.RadioAgrupacionUno = New System.Windows.Forms.RadioButton()
        Me.EtiquetaAgrupacion = New System.Windows.Forms.Label()
        Me.PanelSeleccionFecha = New System.Windows.Forms.Panel()
        Me.SeleccionFecha = New DrataLor.ocxSeleccionFecha()
        Me.PanelInferior = New System.Windows.Forms.Panel()
        Me.TabPrincipal = New System.Windows.Forms.TabControl()
        Me.TabPaginaDatos = New System.Windows.Forms.TabPage()
        Me.GridResultados = New System.Windows.Forms.DataGridView()
        Me.Buscador = New DrataLor.ocxBuscar()
        Me.ComandosPrincipal = New DrataLor.ocxComandos()
        Me.ComandosSecundario = New DrataLor.ocxComandos()
        Me.BarraHerramientas = New System.Windows.Forms.ToolStrip()
        Me.PanelCliente.SuspendLayout()
        Me.PanelDatosCliente.SuspendLayout()
        Me.PanelOpcionesTipo.SuspendLayout()
        Me.PanelFiltros.SuspendLayout()
        Me.PanelFiltrosInterior.SuspendLayout()
        Me.PanelPeriodos.SuspendLayout()
        Me.PanelAgrupacion.SuspendLayout()
        Me.PanelSeleccionFecha.SuspendLayout()
        Me.PanelInferior.SuspendLayout()
        Me.TabPrincipal.SuspendLayout()
        Me.TabPaginaDatos.SuspendLayout()
        CType(Me.GridResultados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelCliente
        '
        Me.PanelCliente.Controls.Add(Me.PanelDatosCliente)
        Me.PanelCliente.Location = New System.Drawing.Point(448, 327)
        Me.PanelCliente.Name = StringTable.GetString(-943585474)
        Me.PanelCliente.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelCliente.Size = New System.Drawing.Size(347, 82)
        Me.PanelCliente.TabIndex = 33
        '
        'PanelDatosCliente
        '
        Me.PanelDatosCliente.AutoSize = True
        Me.PanelDatosCliente.BackColor = System.Drawing.Color.White
        Me.PanelDatosCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelDatosCliente.Controls.Add(Me.ocxCliente)
        Me.PanelDatosCliente.Controls.Add(Me.PanelOpcionesTipo)
        Me.PanelDatosCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDatosCliente.Location = New System.Drawing.Point(3, 3)
        Me.PanelDatosCliente.Name = StringTable.GetString(-943585455)
        Me.PanelDatosCliente.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelDatosCliente.Size = New System.Drawing.Size(341, 76)
        Me.PanelDatosCliente.TabIndex = 3
        '
        'ocxCliente
        '
        Me.ocxCliente.AutoScroll = True
        Me.ocxCliente.BackColor = System.Drawing.SystemColors.Window
        Me.ocxCliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.ocxCliente.IndiceCliente = CType(0, Long)
        Me.ocxCliente.IndiceDireccion = CType(0, Long)
        Me.ocxCliente.Location = New System.Drawing.Point(5, 57)
        Me.ocxCliente.MostrarDireccion = False
        Me.ocxCliente.Name = StringTable.GetString(-943654538)
        Me.ocxCliente.Size = New System.Drawing.Size(296, 22)
        Me.ocxCliente.TabIndex = 1
        '
        'PanelOpcionesTipo
        '
        Me.PanelOpcionesTipo.AutoSize = True
        Me.PanelOpcionesTipo.Controls.Add(Me.RadioOpcionA)
        Me.PanelOpcionesTipo.Controls.Add(Me.RadioOpcionB)
        Me.PanelOpcionesTipo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOpcionesTipo.Location = New System.Drawing.Point(5, 5)
        Me.PanelOpcionesTipo.Name = StringTable.GetString(-943585416)
        Me.PanelOpcionesTipo.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelOpcionesTipo.Size = New System.Drawing.Size(329, 52)
        Me.PanelOpcionesTipo.TabIndex = 0
        Me.PanelOpcionesTipo.Tag = StringTable.GetString(-943585393)
        '
        'RadioOpcionA
        '
        Me.RadioOpcionA.AutoSize = True
        Me.RadioOpcionA.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcionA.Location = New System.Drawing.Point(0, 21)
        Me.RadioOpcionA.Name = StringTable.GetString(-943585385)
        Me.RadioOpcionA.Size = New System.Drawing.Size(329, 21)
        Me.RadioOpcionA.TabIndex = 1
        Me.RadioOpcionA.TabStop = True
        Me.RadioOpcionA.Tag = StringTable.GetString(-943598407)
        Me.RadioOpcionA.Text = StringTable.GetString(-943585358)
        Me.RadioOpcionA.UseVisualStyleBackColor = True
        '
        'RadioOpcionB
        '
        Me.RadioOpcionB.AutoSize = True
        Me.RadioOpcionB.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOpcionB.Location = New System.Drawing.Point(0, 0)
        Me.RadioOpcionB.Name = StringTable.GetString(-943585328)
        Me.RadioOpcionB.Size = New System.Drawing.Size(329, 21)
        Me.RadioOpcionB.TabIndex = 0
        Me.RadioOpcionB.TabStop = True
        Me.RadioOpcionB.Tag = StringTable.GetString(-943702969)
        Me.RadioOpcionB.Text = StringTable.GetString(-943598359)
        Me.RadioOpcionB.UseVisualStyleBackColor = True
        '
        'PanelFiltros
        '
        Me.PanelFiltros.Controls.Add(Me.PanelFiltrosInterior)
        Me.PanelFiltros.Location = New System.Drawing.Point(226, 8)
        Me.PanelFiltros.Name = StringTable.GetString(-943598537)
        Me.PanelFiltros.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelFiltros.Size = New System.Drawing.Size(260, 300)
        Me.PanelFiltros.TabIndex = 31
        '
        'PanelFiltrosInterior
        '
        Me.PanelFiltrosInterior.AutoScroll = True
        Me.PanelFiltrosInterior.BackColor = System.Drawing.Color.White
        Me.PanelFiltrosInterior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelFiltrosInterior.Controls.Add(Me.PanelPeriodos)
        Me.PanelFiltrosInterior.Controls.Add(Me.PanelAgrupacion)
        Me.PanelFiltrosInterior.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFiltrosInterior.Location = New System.Drawing.Point(3, 3)
        Me.PanelFiltrosInterior.Name = StringTable.GetString(-943598497)
        Me.PanelFiltrosInterior.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFiltrosInterior.Size = New System.Drawing.Size(254, 294)
        Me.PanelFiltrosInterior.TabIndex = 3
        '
        'PanelPeriodos
        '
        Me.PanelPeriodos.AutoSize = True
        Me.PanelPeriodos.Controls.Add(Me.RadioFormatoUno)
        Me.PanelPeriodos.Controls.Add(Me.RadioFormatoDos)
        Me.PanelPeriodos.Controls.Add(Me.RadioFormatoTres)
        Me.PanelPeriodos.Controls.Add(Me.RadioFormatoCuatro)
        Me.PanelPeriodos.Controls.Add(Me.RadioPeriodoUno)
        Me.PanelPeriodos.Controls.Add(Me.RadioPeriodoDos)
        Me.PanelPeriodos.Controls.Add(Me.RadioPeriodoTres)
        Me.PanelPeriodos.Controls.Add(Me.EtiquetaPeriodos)
        Me.PanelPeriodos.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelPeriodos.Location = New System.Drawing.Point(5, 115)
        Me.PanelPeriodos.Name = StringTable.GetString(-943585281)
        Me.PanelPeriodos.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelPeriodos.Size = New System.Drawing.Size(242, 173)
        Me.PanelPeriodos.TabIndex = 1
        Me.PanelPeriodos.Tag = StringTable.GetString(-943585778)
        '
        'RadioFormatoUno
        '
        Me.RadioFormatoUno.AutoSize = True
        Me.RadioFormatoUno.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFormatoUno.Location = New System.Drawing.Point(0, 142)
        Me.RadioFormatoUno.Name = StringTable.GetString(-943585666)
        Me.RadioFormatoUno.Size = New System.Drawing.Size(242, 21)
        Me.RadioFormatoUno.TabIndex = 6
        Me.RadioFormatoUno.TabStop = True
        Me.RadioFormatoUno.Tag = StringTable.GetString(-943585661)
        Me.RadioFormatoUno.Text = StringTable.GetString(-943544657)
        Me.RadioFormatoUno.UseVisualStyleBackColor = True
        '
        'RadioFormatoDos
        '
        Me.RadioFormatoDos.AutoSize = True
        Me.RadioFormatoDos.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFormatoDos.Location = New System.Drawing.Point(0, 121)
        Me.RadioFormatoDos.Name = StringTable.GetString(-943585637)
        Me.RadioFormatoDos.Size = New System.Drawing.Size(242, 21)
        Me.RadioFormatoDos.TabIndex = 5
        Me.RadioFormatoDos.TabStop = True
        Me.RadioFormatoDos.Tag = StringTable.GetString(-943624215)
        Me.RadioFormatoDos.Text = StringTable.GetString(-943557681)
        Me.RadioFormatoDos.UseVisualStyleBackColor = True
        '
        'RadioFormatoTres
        '
        Me.RadioFormatoTres.AutoSize = True
        Me.RadioFormatoTres.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFormatoTres.Location = New System.Drawing.Point(0, 100)
        Me.RadioFormatoTres.Name = StringTable.GetString(-943585616)
        Me.RadioFormatoTres.Size = New System.Drawing.Size(242, 21)
        Me.RadioFormatoTres.TabIndex = 4
        Me.RadioFormatoTres.TabStop = True
        Me.RadioFormatoTres.Tag = StringTable.GetString(-943585595)
        Me.RadioFormatoTres.Text = StringTable.GetString(-943639282)
        Me.RadioFormatoTres.UseVisualStyleBackColor = True
        '
        'RadioFormatoCuatro
        '
        Me.RadioFormatoCuatro.AutoSize = True
        Me.RadioFormatoCuatro.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFormatoCuatro.Location = New System.Drawing.Point(0, 79)
        Me.RadioFormatoCuatro.Name = StringTable.GetString(-943585577)
        Me.RadioFormatoCuatro.Size = New System.Drawing.Size(242, 21)
        Me.RadioFormatoCuatro.TabIndex = 3
        Me.RadioFormatoCuatro.TabStop = True
        Me.RadioFormatoCuatro.Tag = StringTable.GetString(-943598475)
        Me.RadioFormatoCuatro.Text = StringTable.GetString(-943642792)
        Me.RadioFormatoCuatro.UseVisualStyleBackColor = True
        '
        'RadioPeriodoUno
        '
        Me.RadioPeriodoUno.AutoSize = True
        Me.RadioPeriodoUno.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioPeriodoUno.Location = New System.Drawing.Point(0, 58)
        Me.RadioPeriodoUno.Name = StringTable.GetString(-943585683)
        Me.RadioPeriodoUno.Size = New System.Drawing.Size(242, 21)
        Me.RadioPeriodoUno.TabIndex = 2
        Me.RadioPeriodoUno.TabStop = True
        Me.RadioPeriodoUno.Tag = StringTable.GetString(-943598433)
        Me.RadioPeriodoUno.Text = StringTable.GetString(-943585571)
        Me.RadioPeriodoUno.UseVisualStyleBackColor = True
        '
        'RadioPeriodoDos
        '
        Me.RadioPeriodoDos.AutoSize = True
        Me.RadioPeriodoDos.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioPeriodoDos.Location = New System.Drawing.Point(0, 37)
        Me.RadioPeriodoDos.Name = StringTable.GetString(-943585544)
        Me.RadioPeriodoDos.Size = New System.Drawing.Size(242, 21)
        Me.RadioPeriodoDos.TabIndex = 1
        Me.RadioPeriodoDos.TabStop = True
        Me.RadioPeriodoDos.Tag = StringTable.GetString(-943598407)
        Me.RadioPeriodoDos.Text = StringTable.GetString(-943692250)
        Me.RadioPeriodoDos.UseVisualStyleBackColor = True
        '
        'RadioPeriodoTres
        '
        Me.RadioPeriodoTres.AutoSize = True
        Me.RadioPeriodoTres.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioPeriodoTres.Location = New System.Drawing.Point(0, 16)
        Me.RadioPeriodoTres.Name = StringTable.GetString(-943587056)
        Me.RadioPeriodoTres.Size = New System.Drawing.Size(242, 21)
        Me.RadioPeriodoTres.TabIndex = 0
        Me.RadioPeriodoTres.TabStop = True
        Me.RadioPeriodoTres.Tag = StringTable.GetString(-943702969)
        Me.RadioPeriodoTres.Text = StringTable.GetString(-943587035)
        Me.RadioPeriodoTres.UseVisualStyleBackColor = True
        '
        'EtiquetaPeriodos
        '
        Me.EtiquetaPeriodos.Dock = System.Windows.Forms.DockStyle.Top
        Me.EtiquetaPeriodos.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetaPeriodos.Location = New System.Drawing.Point(0, 0)
        Me.EtiquetaPeriodos.Name = StringTable.GetString(-943676299)
        Me.EtiquetaPeriodos.Size = New System.Drawing.Size(242, 16)
        Me.EtiquetaPeriodos.TabIndex = 10
        Me.EtiquetaPeriodos.Text = StringTable.GetString(-943586999)
        '
        'PanelAgrupacion
        '
        Me.PanelAgrupacion.AutoSize = True
        Me.PanelAgrupacion.Controls.Add(Me.RadioAgrupacionDos)
        Me.PanelAgrupacion.Controls.Add(Me.RadioAgrupacionTres)
        Me.PanelAgrupacion.Controls.Add(Me.RadioAgrupacionCuatro)
        Me.PanelAgrupacion.Controls.Add(Me.RadioAgrupacionUno)
        Me.PanelAgrupacion.Controls.Add(Me.EtiquetaAgrupacion)
        Me.PanelAgrupacion.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelAgrupacion.Location = New System.Drawing.Point(5, 5)
        Me.PanelAgrupacion.Name = StringTable.GetString(-943572931)
        Me.PanelAgrupacion.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelAgrupacion.Size = New System.Drawing.Size(242, 110)
        Me.PanelAgrupacion.TabIndex = 0
        Me.PanelAgrupacion.Tag = StringTable.GetString(-943572923)
        '
        'RadioAgrupacionDos
        '
        Me.RadioAgrupacionDos.AutoSize = True
        Me.RadioAgrupacionDos.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioAgrupacionDos.Location = New System.Drawing.Point(0, 79)
        Me.RadioAgrupacionDos.Name = StringTable.GetString(-943546050)
        Me.RadioAgrupacionDos.Size = New System.Drawing.Size(242, 21)
        Me.RadioAgrupacionDos.TabIndex = 3
        Me.RadioAgrupacionDos.TabStop = True
        Me.RadioAgrupacionDos.Tag = StringTable.GetString(-943598475)
        Me.RadioAgrupacionDos.Text = StringTable.GetString(-943639126)
        Me.RadioAgrupacionDos.UseVisualStyleBackColor = True
        '
        'RadioAgrupacionTres
        '
        Me.RadioAgrupacionTres.AutoSize = True
        Me.RadioAgrupacionTres.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioAgrupacionTres.Location = New System.Drawing.Point(0, 58)
        Me.RadioAgrupacionTres.Name = StringTable.GetString(-943545975)
        Me.RadioAgrupacionTres.Size = New System.Drawing.Size(242, 21)
        Me.RadioAgrupacionTres.TabIndex = 2
        Me.RadioAgrupacionTres.TabStop = True
        Me.RadioAgrupacionTres.Tag = StringTable.GetString(-943598433)
        Me.RadioAgrupacionTres.Text = StringTable.GetString(-943545932)
        Me.RadioAgrupacionTres.UseVisualStyleBackColor = True
        '
        'RadioAgrupacionCuatro
        '
        Me.RadioAgrupacionCuatro.AutoSize = True
        Me.RadioAgrupacionCuatro.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioAgrupacionCuatro.Location = New System.Drawing.Point(0, 37)
        Me.RadioAgrupacionCuatro.Name = StringTable.GetString(-943572888)
        Me.RadioAgrupacionCuatro.Size = New System.Drawing.Size(242, 21)
        Me.RadioAgrupacionCuatro.TabIndex = 1
        Me.RadioAgrupacionCuatro.TabStop = True
        Me.RadioAgrupacionCuatro.Tag = StringTable.GetString(-943598407)
        Me.RadioAgrupacionCuatro.Text = StringTable.GetString(-943534874)
        Me.RadioAgrupacionCuatro.UseVisualStyleBackColor = True
        '
        'RadioAgrupacionUno
        '
        Me.RadioAgrupacionUno.AutoSize = True
        Me.RadioAgrupacionUno.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioAgrupacionUno.Location = New System.Drawing.Point(0, 16)
        Me.RadioAgrupacionUno.Name = StringTable.GetString(-943572877)
        Me.RadioAgrupacionUno.Size = New System.Drawing.Size(242, 21)
        Me.RadioAgrupacionUno.TabIndex = 0
        Me.RadioAgrupacionUno.TabStop = True
        Me.RadioAgrupacionUno.Tag = StringTable.GetString(-943702969)
        Me.RadioAgrupacionUno.Text = StringTable.GetString(-943534324)
        Me.RadioAgrupacionUno.UseVisualStyleBackColor = True
        '
        'EtiquetaAgrupacion
        '
        Me.EtiquetaAgrupacion.Dock = System.Windows.Forms.DockStyle.Top
        Me.EtiquetaAgrupacion.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetaAgrupacion.Location = New System.Drawing.Point(0, 0)
        Me.EtiquetaAgrupacion.Name = StringTable.GetString(-943667754)
        Me.EtiquetaAgrupacion.Size = New System.Drawing.Size(242, 16)
        Me.EtiquetaAgrupacion.TabIndex = 10
        Me.EtiquetaAgrupacion.Text = StringTable.GetString(-943587298)
        '
        'PanelSeleccionFecha
        '
        Me.PanelSeleccionFecha.Controls.Add(Me.SeleccionFecha)
        Me.PanelSeleccionFecha.Location = New System.Drawing.Point(528, 28)
        Me.PanelSeleccionFecha.Name = StringTable.GetString(-943587211)
        Me.PanelSeleccionFecha.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelSeleccionFecha.Size = New System.Drawing.Size(245, 243)
        Me.PanelSeleccionFecha.TabIndex = 32
        Me.PanelSeleccionFecha.Visible = False
        '
        'SeleccionFecha
        '
        Me.SeleccionFecha.AutoSize = True
        Me.SeleccionFecha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SeleccionFecha.FechaIni = New Date(2019, 3, 11, 23, 14, 27, 996)
        Me.SeleccionFecha.Location = New System.Drawing.Point(3, 3)
        Me.SeleccionFecha.Name = StringTable.GetString(-943587173)
        Me.SeleccionFecha.Size = New System.Drawing.Size(239, 237)
        Me.SeleccionFecha.TabIndex = 0
        Me.SeleccionFecha.TipoFecha = CType(0, Byte)
        '
        'PanelInferior
        '
        Me.PanelInferior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelInferior.Controls.Add(Me.TabPrincipal)
        Me.PanelInferior.Controls.Add(Me.Buscador)
        Me.PanelInferior.Controls.Add(Me.ComandosPrincipal)
        Me.PanelInferior.Controls.Add(Me.ComandosSecundario)
        Me.PanelInferior.Controls.Add(Me.BarraHerramientas)
        Me.PanelInferior.Location = New System.Drawing.Point(4, 201)
        Me.PanelInferior.Name = StringTable.GetString(-943684543)
        Me.PanelInferior.Size = New System.Drawing.Size(364, 255)
        Me.PanelInferior.TabIndex = 30
        '
        'TabPrincipal
        '
        Me.TabPrincipal.Controls.Add(Me.TabPaginaDatos)
        Me.TabPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPrincipal.Location = New System.Drawing.Point(0, 130)
        Me.TabPrincipal.Name = StringTable.GetString(-943586072)
        Me.TabPrincipal.SelectedIndex = 0
        Me.TabPrincipal.Size = New System.Drawing.Size(362, 123)
        Me.TabPrincipal.TabIndex = 0
        '
        'TabPaginaDatos
        '
        Me.TabPaginaDatos.Controls.Add(Me.GridResultados)
        Me.TabPaginaDatos.Location = New System.Drawing.Point(4, 25)
        Me.TabPaginaDatos.Name = StringTable.GetString(-943586056)
        Me.TabPaginaDatos.Size = New System.Drawing.Size(354, 94)
        Me.TabPaginaDatos.TabIndex = 1
        Me.TabPaginaDatos.Text = StringTable.GetString(-943585536)
        Me.TabPaginaDatos.UseVisualStyleBackColor = True
        '
        'GridResultados
        '
        Me.GridResultados.AllowUserToAddRows = False
        Me.GridResultados.AllowUserToDeleteRows = False
        Me.GridResultados.AllowUserToResizeRows = False
        Me.GridResultados.BackgroundColor = System.Drawing.Color.White
        Me.GridResultados.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridResultados.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.GridResultados.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        cldResumen.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        cldResumen.BackColor = System.Drawing.SystemColors.Control
        cldResumen.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cldResumen.ForeColor = System.Drawing.SystemColors.WindowText
        cldResumen.SelectionBackColor = System.Drawing.SystemColors.Highlight
        cldResumen.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        cldResumen.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridResultados.ColumnHeadersDefaultCellStyle = cldResumen
        Me.GridResultados.ColumnHeadersHeight = 33
        Me.GridResultados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridResultados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridResultados.EnableHeadersVisualStyles = False
        Me.GridResultados.Location = New System.Drawing.Point(0, 0)
        Me.GridResultados.Margin = New System.Windows.Forms.Padding(10)
        Me.GridResultados.Name = StringTable.GetString(-943585506)
        Me.GridResultados.RowHeadersVisible = False
        Me.GridResultados.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        dts.Font = New System.Drawing.Font(StringTable.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridResultados.RowsDefaultCellStyle = dts
        Me.GridResultados.RowTemplate.Height = 18
        Me.GridResultados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridResultados.ShowCellToolTips = False
        Me.GridResultados.ShowEditingIcon = False
        Me.GridResultados.Size = New System.Drawing.Size(354, 94)
        Me.GridResultados.TabIndex = 0
        Me.GridResultados.Tag = StringTable.GetString(-943711661)
        '
        'Buscador
        '
        Me.Buscador.BackColor = System.Drawing.Color.White
        Me.Buscador.Dock = System.Windows.Forms.DockStyle.Top
        Me.Buscador.Location = New System.Drawing.Point(0, 95)
        Me.Buscador.Name = StringTable.GetString(-943671880)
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
        Me.ComandosPrincipal.Name = StringTable.GetString(-943572832)
        Me.ComandosPrincipal.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.ComandosPrincipal.Size = New System.Drawing.Size(362, 35)
        Me.ComandosPrincipal.TabIndex = 20
        Me.ComandosPrincipal.TabStop = False
        '
        'ComandosSecundario
        '
        Me.ComandosSecundario.BackColor = System.Drawing.Color.White
        Me.ComandosSecundario.Dock = System.Windows.Forms.DockStyle.Top
        Me.ComandosSecundario.Location = New System.Drawing.Point(0, 25)
        Me.ComandosSecundario.MaximumSize = New System.Drawing.Size(0, 35)
        Me.ComandosSecundario.MinimumSize = New System.Drawing.Size(0, 35)
        Me.ComandosSecundario.Name = StringTable.GetString(-943585490)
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
        Me.BarraHerramientas.Name = StringTable.GetString(-943681590)
        Me.BarraHerramientas.ShowItemToolTips = False
        Me.BarraHerramientas.Size = New System.Drawing.Size(362, 25)
        Me.BarraHerramientas.TabIndex = 19
        '
        'frm_rPronosticoPartes
        '
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.PanelCliente)
        Me.Controls.Add(Me.PanelFiltros)
        Me.Controls.Add(Me.PanelSeleccionFecha)
        Me.Controls.Add(Me.PanelInferior)
        Me.Name = StringTable.GetString(-943534296)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.PanelInferior, 0)
        Me.Controls.SetChildIndex(Me.PanelSeleccionFecha, 0)
        Me.Controls.SetChildIndex(Me.PanelFiltros, 0)
        Me.Controls.SetChildIndex(Me.PanelCliente, 0)
        Me.PanelCliente.ResumeLayout(False)
        Me.PanelCliente.PerformLayout()
        Me.PanelDatosCliente.ResumeLayout(False)
        Me.PanelDatosCliente.PerformLayout()
        Me.PanelOpcionesTipo.ResumeLayout(False)
        Me.PanelOpcionesTipo.PerformLayout()
        Me.PanelFiltros.ResumeLayout(False)
        Me.PanelFiltrosInterior.ResumeLayout(False)
        Me.PanelFiltrosInterior.PerformLayout()
        Me.PanelPeriodos.ResumeLayout(False)
        Me.PanelPeriodos.PerformLayout()
        Me.PanelAgrupacion.ResumeLayout(False)
        Me.PanelAgrupacion.PerformLayout()
        Me.PanelSeleccionFecha.ResumeLayout(False)
        Me.PanelSeleccionFecha.PerformLayout()
        Me.PanelInferior.ResumeLayout(False)
        Me.PanelInferior.PerformLayout()
        Me.TabPrincipal.ResumeLayout(False)
        Me.TabPaginaDatos.ResumeLayout(False)
        CType(Me.GridResultados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
