Imports DrataLor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_rPagos
    Inherits frmDatos

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelLateral = New System.Windows.Forms.Panel()
        Me.PanelFiltrosLaterales = New System.Windows.Forms.Panel()
        Me.PanelTipoFiltro = New System.Windows.Forms.Panel()
        Me.RadioPeriodoDefault = New System.Windows.Forms.RadioButton()
        Me.RadioPagoTodos = New System.Windows.Forms.RadioButton()
        Me.RadioOrdenFecha = New System.Windows.Forms.RadioButton()
        Me.RadioTipoNuevo = New System.Windows.Forms.RadioButton()
        Me.RadioTipoObjeto = New System.Windows.Forms.RadioButton()
        Me.RadioFormatoPdf = New System.Windows.Forms.RadioButton()
        Me.RadioPeriodoSemana = New System.Windows.Forms.RadioButton()
        Me.RadioPeriodoMes = New System.Windows.Forms.RadioButton()
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.PanelPagos = New System.Windows.Forms.Panel()
        Me.RadioEstadoTodos = New System.Windows.Forms.RadioButton()
        Me.RadioPagoContado = New System.Windows.Forms.RadioButton()
        Me.RadioPagoCredito = New System.Windows.Forms.RadioButton()
        Me.LabelFiltro = New System.Windows.Forms.Label()
        Me.PanelOpcionesPrincipal = New System.Windows.Forms.Panel()
        Me.CheckGuardarSaldo = New System.Windows.Forms.CheckBox()
        Me.RadioFormatoExcel = New System.Windows.Forms.RadioButton()
        Me.RadioAgrupacionA = New System.Windows.Forms.RadioButton()
        Me.RadioAgrupacionB = New System.Windows.Forms.RadioButton()
        Me.LabelAgrupacion = New System.Windows.Forms.Label()
        Me.PanelFechas = New System.Windows.Forms.Panel()
        Me.TabResultados = New System.Windows.Forms.TabControl()
        Me.TabPageListado = New System.Windows.Forms.TabPage()
        Me.GridResultados = New System.Windows.Forms.DataGridView()
        Me.Buscador = New ocxBuscar()
        Me.ComandosBarra = New ocxComandos()
        Me.BarraHerramientas = New System.Windows.Forms.ToolStrip()
        Me.PanelDetalle = New System.Windows.Forms.Panel()
        Me.SeleccionFecha = New ocxSeleccionFecha()
        Me.PanelCentral = New System.Windows.Forms.Panel()
        Me.PanelBusqueda = New System.Windows.Forms.Panel()
        Me.CodigoCliente = New ocxCodigoCliente()
        Me.PanelCliente = New System.Windows.Forms.Panel()
        Me.RadioClienteTodos = New System.Windows.Forms.RadioButton()
        Me.RadioClienteUno = New System.Windows.Forms.RadioButton()
        Me.RadioEstadoActivo = New System.Windows.Forms.RadioButton()
        Me.PanelLateral.SuspendLayout()
        Me.PanelFiltrosLaterales.SuspendLayout()
        Me.PanelTipoFiltro.SuspendLayout()
        Me.PanelPagos.SuspendLayout()
        Me.PanelOpcionesPrincipal.SuspendLayout()
        Me.PanelFechas.SuspendLayout()
        Me.TabResultados.SuspendLayout()
        Me.TabPageListado.SuspendLayout()
        CType(Me.GridResultados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDetalle.SuspendLayout()
        Me.PanelCentral.SuspendLayout()
        Me.PanelBusqueda.SuspendLayout()
        Me.PanelCliente.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelLateral
        '
        Me.PanelLateral.Controls.Add(Me.PanelFiltrosLaterales)
        Me.PanelLateral.Location = New System.Drawing.Point(494, 60)
        Me.PanelLateral.Name = StringTable.GetString(-943598537)
        Me.PanelLateral.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelLateral.Size = New System.Drawing.Size(260, 300)
        Me.PanelLateral.TabIndex = 27
        '
        'PanelFiltrosLaterales
        '
        Me.PanelFiltrosLaterales.AutoScroll = True
        Me.PanelFiltrosLaterales.BackColor = System.Drawing.Color.White
        Me.PanelFiltrosLaterales.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelFiltrosLaterales.Controls.Add(Me.PanelTipoFiltro)
        Me.PanelFiltrosLaterales.Controls.Add(Me.PanelPagos)
        Me.PanelFiltrosLaterales.Controls.Add(Me.PanelOpcionesPrincipal)
        Me.PanelFiltrosLaterales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFiltrosLaterales.Location = New System.Drawing.Point(3, 3)
        Me.PanelFiltrosLaterales.Name = StringTable.GetString(-943598497)
        Me.PanelFiltrosLaterales.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFiltrosLaterales.Size = New System.Drawing.Size(254, 294)
        Me.PanelFiltrosLaterales.TabIndex = 3
        '
        'PanelTipoFiltro
        '
        Me.PanelTipoFiltro.AutoSize = True
        Me.PanelTipoFiltro.Controls.Add(Me.RadioPeriodoDefault)
        Me.PanelTipoFiltro.Controls.Add(Me.RadioPagoTodos)
        Me.PanelTipoFiltro.Controls.Add(Me.RadioOrdenFecha)
        Me.PanelTipoFiltro.Controls.Add(Me.RadioTipoNuevo)
        Me.PanelTipoFiltro.Controls.Add(Me.RadioTipoObjeto)
        Me.PanelTipoFiltro.Controls.Add(Me.RadioFormatoPdf)
        Me.PanelTipoFiltro.Controls.Add(Me.RadioPeriodoSemana)
        Me.PanelTipoFiltro.Controls.Add(Me.RadioPeriodoMes)
        Me.PanelTipoFiltro.Controls.Add(Me.LabelTitulo)
        Me.PanelTipoFiltro.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTipoFiltro.Location = New System.Drawing.Point(5, 193)
        Me.PanelTipoFiltro.Name = StringTable.GetString(-943585281)
        Me.PanelTipoFiltro.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelTipoFiltro.Size = New System.Drawing.Size(225, 162)
        Me.PanelTipoFiltro.TabIndex = 2
        Me.PanelTipoFiltro.Tag = StringTable.GetString(-943585778)
        '
        'RadioPeriodoDefault
        '
        Me.RadioPeriodoDefault.AutoSize = True
        Me.RadioPeriodoDefault.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioPeriodoDefault.Location = New System.Drawing.Point(0, 135)
        Me.RadioPeriodoDefault.Name = StringTable.GetString(-943585683)
        Me.RadioPeriodoDefault.Size = New System.Drawing.Size(225, 17)
        Me.RadioPeriodoDefault.TabIndex = 2
        Me.RadioPeriodoDefault.TabStop = True
        Me.RadioPeriodoDefault.Tag = StringTable.GetString(-943598433)
        Me.RadioPeriodoDefault.Text = StringTable.GetString(-943706139)
        Me.RadioPeriodoDefault.UseVisualStyleBackColor = True
        '
        'RadioPagoTodos
        '
        Me.RadioPagoTodos.AutoSize = True
        Me.RadioPagoTodos.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioPagoTodos.Location = New System.Drawing.Point(0, 118)
        Me.RadioPagoTodos.Name = StringTable.GetString(-943585764)
        Me.RadioPagoTodos.Size = New System.Drawing.Size(225, 17)
        Me.RadioPagoTodos.TabIndex = 18
        Me.RadioPagoTodos.TabStop = True
        Me.RadioPagoTodos.Tag = StringTable.GetString(-943585759)
        Me.RadioPagoTodos.Text = StringTable.GetString(-943585571)
        Me.RadioPagoTodos.UseVisualStyleBackColor = True
        '
        'RadioOrdenFecha
        '
        Me.RadioOrdenFecha.AutoSize = True
        Me.RadioOrdenFecha.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOrdenFecha.Location = New System.Drawing.Point(0, 101)
        Me.RadioOrdenFecha.Name = StringTable.GetString(-943585637)
        Me.RadioOrdenFecha.Size = New System.Drawing.Size(225, 17)
        Me.RadioOrdenFecha.TabIndex = 12
        Me.RadioOrdenFecha.TabStop = True
        Me.RadioOrdenFecha.Tag = StringTable.GetString(-943624215)
        Me.RadioOrdenFecha.Text = StringTable.GetString(-943580824)
        Me.RadioOrdenFecha.UseVisualStyleBackColor = True
        '
        'RadioTipoNuevo
        '
        Me.RadioTipoNuevo.AutoSize = True
        Me.RadioTipoNuevo.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioTipoNuevo.Location = New System.Drawing.Point(0, 84)
        Me.RadioTipoNuevo.Name = StringTable.GetString(-943585616)
        Me.RadioTipoNuevo.Size = New System.Drawing.Size(225, 17)
        Me.RadioTipoNuevo.TabIndex = 11
        Me.RadioTipoNuevo.TabStop = True
        Me.RadioTipoNuevo.Tag = StringTable.GetString(-943585595)
        Me.RadioTipoNuevo.Text = StringTable.GetString(-943635802)
        Me.RadioTipoNuevo.UseVisualStyleBackColor = True
        '
        'RadioTipoObjeto
        '
        Me.RadioTipoObjeto.AutoSize = True
        Me.RadioTipoObjeto.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioTipoObjeto.Location = New System.Drawing.Point(0, 67)
        Me.RadioTipoObjeto.Name = StringTable.GetString(-943585577)
        Me.RadioTipoObjeto.Size = New System.Drawing.Size(225, 17)
        Me.RadioTipoObjeto.TabIndex = 3
        Me.RadioTipoObjeto.TabStop = True
        Me.RadioTipoObjeto.Tag = StringTable.GetString(-943598475)
        Me.RadioTipoObjeto.Text = StringTable.GetString(-943601123)
        Me.RadioTipoObjeto.UseVisualStyleBackColor = True
        '
        'RadioFormatoPdf
        '
        Me.RadioFormatoPdf.AutoSize = True
        Me.RadioFormatoPdf.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFormatoPdf.Location = New System.Drawing.Point(0, 50)
        Me.RadioFormatoPdf.Name = StringTable.GetString(-943585666)
        Me.RadioFormatoPdf.Size = New System.Drawing.Size(225, 17)
        Me.RadioFormatoPdf.TabIndex = 13
        Me.RadioFormatoPdf.TabStop = True
        Me.RadioFormatoPdf.Tag = StringTable.GetString(-943585661)
        Me.RadioFormatoPdf.Text = StringTable.GetString(-943537735)
        Me.RadioFormatoPdf.UseVisualStyleBackColor = True
        '
        'RadioPeriodoSemana
        '
        Me.RadioPeriodoSemana.AutoSize = True
        Me.RadioPeriodoSemana.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioPeriodoSemana.Location = New System.Drawing.Point(0, 33)
        Me.RadioPeriodoSemana.Name = StringTable.GetString(-943585544)
        Me.RadioPeriodoSemana.Size = New System.Drawing.Size(225, 17)
        Me.RadioPeriodoSemana.TabIndex = 1
        Me.RadioPeriodoSemana.TabStop = True
        Me.RadioPeriodoSemana.Tag = StringTable.GetString(-943598407)
        Me.RadioPeriodoSemana.Text = StringTable.GetString(-943702983)
        Me.RadioPeriodoSemana.UseVisualStyleBackColor = True
        '
        'RadioPeriodoMes
        '
        Me.RadioPeriodoMes.AutoSize = True
        Me.RadioPeriodoMes.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioPeriodoMes.Location = New System.Drawing.Point(0, 16)
        Me.RadioPeriodoMes.Name = StringTable.GetString(-943587056)
        Me.RadioPeriodoMes.Size = New System.Drawing.Size(225, 17)
        Me.RadioPeriodoMes.TabIndex = 0
        Me.RadioPeriodoMes.TabStop = True
        Me.RadioPeriodoMes.Tag = StringTable.GetString(-943702969)
        Me.RadioPeriodoMes.Text = StringTable.GetString(-943587035)
        Me.RadioPeriodoMes.UseVisualStyleBackColor = True
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelTitulo.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.Location = New System.Drawing.Point(0, 0)
        Me.LabelTitulo.Name = StringTable.GetString(-943667754)
        Me.LabelTitulo.Size = New System.Drawing.Size(225, 16)
        Me.LabelTitulo.TabIndex = 10
        Me.LabelTitulo.Text = StringTable.GetString(-943586999)
        '
        'PanelPagos
        '
        Me.PanelPagos.AutoSize = True
        Me.PanelPagos.Controls.Add(Me.RadioEstadoActivo)
        Me.PanelPagos.Controls.Add(Me.RadioEstadoTodos)
        Me.PanelPagos.Controls.Add(Me.RadioPagoContado)
        Me.PanelPagos.Controls.Add(Me.RadioPagoCredito)
        Me.PanelPagos.Controls.Add(Me.LabelFiltro)
        Me.PanelPagos.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelPagos.Location = New System.Drawing.Point(5, 99)
        Me.PanelPagos.Name = StringTable.GetString(-943572931)
        Me.PanelPagos.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelPagos.Size = New System.Drawing.Size(225, 94)
        Me.PanelPagos.TabIndex = 1
        Me.PanelPagos.Tag = StringTable.GetString(-943572923)
        '
        'RadioEstadoTodos
        '
        Me.RadioEstadoTodos.AutoSize = True
        Me.RadioEstadoTodos.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEstadoTodos.Location = New System.Drawing.Point(0, 50)
        Me.RadioEstadoTodos.Name = StringTable.GetString(-943545975)
        Me.RadioEstadoTodos.Size = New System.Drawing.Size(225, 17)
        Me.RadioEstadoTodos.TabIndex = 11
        Me.RadioEstadoTodos.TabStop = True
        Me.RadioEstadoTodos.Tag = StringTable.GetString(-943598433)
        Me.RadioEstadoTodos.Text = StringTable.GetString(-943537716)
        Me.RadioEstadoTodos.UseVisualStyleBackColor = True
        '
        'RadioPagoContado
        '
        Me.RadioPagoContado.AutoSize = True
        Me.RadioPagoContado.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioPagoContado.Location = New System.Drawing.Point(0, 33)
        Me.RadioPagoContado.Name = StringTable.GetString(-943572888)
        Me.RadioPagoContado.Size = New System.Drawing.Size(225, 17)
        Me.RadioPagoContado.TabIndex = 1
        Me.RadioPagoContado.TabStop = True
        Me.RadioPagoContado.Tag = StringTable.GetString(-943598407)
        Me.RadioPagoContado.Text = StringTable.GetString(-943642820)
        Me.RadioPagoContado.UseVisualStyleBackColor = True
        '
        'RadioPagoCredito
        '
        Me.RadioPagoCredito.AutoSize = True
        Me.RadioPagoCredito.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioPagoCredito.Location = New System.Drawing.Point(0, 16)
        Me.RadioPagoCredito.Name = StringTable.GetString(-943572877)
        Me.RadioPagoCredito.Size = New System.Drawing.Size(225, 17)
        Me.RadioPagoCredito.TabIndex = 0
        Me.RadioPagoCredito.TabStop = True
        Me.RadioPagoCredito.Tag = StringTable.GetString(-943702969)
        Me.RadioPagoCredito.Text = StringTable.GetString(-943602027)
        Me.RadioPagoCredito.UseVisualStyleBackColor = True
        '
        'LabelFiltro
        '
        Me.LabelFiltro.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelFiltro.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFiltro.Location = New System.Drawing.Point(0, 0)
        Me.LabelFiltro.Name = StringTable.GetString(-943676248)
        Me.LabelFiltro.Size = New System.Drawing.Size(225, 16)
        Me.LabelFiltro.TabIndex = 10
        Me.LabelFiltro.Text = StringTable.GetString(-943587298)
        '
        'PanelOpcionesPrincipal
        '
        Me.PanelOpcionesPrincipal.AutoSize = True
        Me.PanelOpcionesPrincipal.Controls.Add(Me.CheckGuardarSaldo)
        Me.PanelOpcionesPrincipal.Controls.Add(Me.RadioFormatoExcel)
        Me.PanelOpcionesPrincipal.Controls.Add(Me.RadioAgrupacionA)
        Me.PanelOpcionesPrincipal.Controls.Add(Me.RadioAgrupacionB)
        Me.PanelOpcionesPrincipal.Controls.Add(Me.LabelAgrupacion)
        Me.PanelOpcionesPrincipal.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOpcionesPrincipal.Location = New System.Drawing.Point(5, 5)
        Me.PanelOpcionesPrincipal.Name = StringTable.GetString(-943598491)
        Me.PanelOpcionesPrincipal.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelOpcionesPrincipal.Size = New System.Drawing.Size(225, 94)
        Me.PanelOpcionesPrincipal.TabIndex = 0
        Me.PanelOpcionesPrincipal.Tag = StringTable.GetString(-943587267)
        '
        'CheckGuardarSaldo
        '
        Me.CheckGuardarSaldo.AutoSize = True
        Me.CheckGuardarSaldo.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckGuardarSaldo.Location = New System.Drawing.Point(0, 67)
        Me.CheckGuardarSaldo.Name = StringTable.GetString(-943559509)
        Me.CheckGuardarSaldo.Size = New System.Drawing.Size(225, 17)
        Me.CheckGuardarSaldo.TabIndex = 13
        Me.CheckGuardarSaldo.Tag = StringTable.GetString(-943559491)
        Me.CheckGuardarSaldo.Text = StringTable.GetString(-943537707)
        Me.CheckGuardarSaldo.UseVisualStyleBackColor = True
        '
        'RadioFormatoExcel
        '
        Me.RadioFormatoExcel.AutoSize = True
        Me.RadioFormatoExcel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFormatoExcel.Location = New System.Drawing.Point(0, 50)
        Me.RadioFormatoExcel.Name = StringTable.GetString(-943612274)
        Me.RadioFormatoExcel.Size = New System.Drawing.Size(225, 17)
        Me.RadioFormatoExcel.TabIndex = 11
        Me.RadioFormatoExcel.TabStop = True
        Me.RadioFormatoExcel.Tag = StringTable.GetString(-943598433)
        Me.RadioFormatoExcel.Text = StringTable.GetString(-943538163)
        Me.RadioFormatoExcel.UseVisualStyleBackColor = True
        '
        'RadioAgrupacionA
        '
        Me.RadioAgrupacionA.AutoSize = True
        Me.RadioAgrupacionA.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioAgrupacionA.Location = New System.Drawing.Point(0, 33)
        Me.RadioAgrupacionA.Name = StringTable.GetString(-943613619)
        Me.RadioAgrupacionA.Size = New System.Drawing.Size(225, 17)
        Me.RadioAgrupacionA.TabIndex = 1
        Me.RadioAgrupacionA.TabStop = True
        Me.RadioAgrupacionA.Tag = StringTable.GetString(-943598407)
        Me.RadioAgrupacionA.Text = StringTable.GetString(-943538145)
        Me.RadioAgrupacionA.UseVisualStyleBackColor = True
        '
        'RadioAgrupacionB
        '
        Me.RadioAgrupacionB.AutoSize = True
        Me.RadioAgrupacionB.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioAgrupacionB.Location = New System.Drawing.Point(0, 16)
        Me.RadioAgrupacionB.Name = StringTable.GetString(-943613656)
        Me.RadioAgrupacionB.Size = New System.Drawing.Size(225, 17)
        Me.RadioAgrupacionB.TabIndex = 0
        Me.RadioAgrupacionB.TabStop = True
        Me.RadioAgrupacionB.Tag = StringTable.GetString(-943702969)
        Me.RadioAgrupacionB.Text = StringTable.GetString(-943538143)
        Me.RadioAgrupacionB.UseVisualStyleBackColor = True
        '
        'LabelAgrupacion
        '
        Me.LabelAgrupacion.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelAgrupacion.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAgrupacion.Location = New System.Drawing.Point(0, 0)
        Me.LabelAgrupacion.Name = StringTable.GetString(-943676299)
        Me.LabelAgrupacion.Size = New System.Drawing.Size(225, 16)
        Me.LabelAgrupacion.TabIndex = 10
        Me.LabelAgrupacion.Text = StringTable.GetString(-943598366)
        '
        'PanelFechas
        '
        Me.PanelFechas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelFechas.Controls.Add(Me.TabResultados)
        Me.PanelFechas.Controls.Add(Me.Buscador)
        Me.PanelFechas.Controls.Add(Me.ComandosBarra)
        Me.PanelFechas.Controls.Add(Me.BarraHerramientas)
        Me.PanelFechas.Location = New System.Drawing.Point(69, 124)
        Me.PanelFechas.Name = StringTable.GetString(-943684543)
        Me.PanelFechas.Size = New System.Drawing.Size(364, 255)
        Me.PanelFechas.TabIndex = 25
        '
        'TabResultados
        '
        Me.TabResultados.Controls.Add(Me.TabPageListado)
        Me.TabResultados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabResultados.Location = New System.Drawing.Point(0, 95)
        Me.TabResultados.Name = StringTable.GetString(-943586072)
        Me.TabResultados.SelectedIndex = 0
        Me.TabResultados.Size = New System.Drawing.Size(362, 158)
        Me.TabResultados.TabIndex = 20
        '
        'TabPageListado
        '
        Me.TabPageListado.Controls.Add(Me.GridResultados)
        Me.TabPageListado.Location = New System.Drawing.Point(4, 22)
        Me.TabPageListado.Name = StringTable.GetString(-943586056)
        Me.TabPageListado.Size = New System.Drawing.Size(354, 132)
        Me.TabPageListado.TabIndex = 1
        Me.TabPageListado.Text = StringTable.GetString(-943585536)
        Me.TabPageListado.UseVisualStyleBackColor = True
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
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridResultados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridResultados.ColumnHeadersHeight = 33
        Me.GridResultados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridResultados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridResultados.EnableHeadersVisualStyles = False
        Me.GridResultados.Location = New System.Drawing.Point(0, 0)
        Me.GridResultados.Margin = New System.Windows.Forms.Padding(10)
        Me.GridResultados.Name = StringTable.GetString(-943585506)
        Me.GridResultados.RowHeadersVisible = False
        Me.GridResultados.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringTable.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridResultados.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GridResultados.RowTemplate.Height = 18
        Me.GridResultados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridResultados.ShowCellToolTips = False
        Me.GridResultados.ShowEditingIcon = False
        Me.GridResultados.Size = New System.Drawing.Size(354, 132)
        Me.GridResultados.TabIndex = 0
        Me.GridResultados.Tag = StringTable.GetString(-943711661)
        '
        'Buscador
        '
        Me.Buscador.BackColor = System.Drawing.Color.White
        Me.Buscador.Dock = System.Windows.Forms.DockStyle.Top
        Me.Buscador.Location = New System.Drawing.Point(0, 60)
        Me.Buscador.Name = StringTable.GetString(-943671880)
        Me.Buscador.Size = New System.Drawing.Size(362, 35)
        Me.Buscador.TabIndex = 22
        Me.Buscador.TabStop = False
        '
        'ComandosBarra
        '
        Me.ComandosBarra.BackColor = System.Drawing.Color.White
        Me.ComandosBarra.Dock = System.Windows.Forms.DockStyle.Top
        Me.ComandosBarra.Location = New System.Drawing.Point(0, 25)
        Me.ComandosBarra.MaximumSize = New System.Drawing.Size(0, 35)
        Me.ComandosBarra.MinimumSize = New System.Drawing.Size(0, 35)
        Me.ComandosBarra.Name = StringTable.GetString(-943597793)
        Me.ComandosBarra.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.ComandosBarra.Size = New System.Drawing.Size(362, 35)
        Me.ComandosBarra.TabIndex = 1
        Me.ComandosBarra.TabStop = False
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
        'PanelDetalle
        '
        Me.PanelDetalle.Controls.Add(Me.SeleccionFecha)
        Me.PanelDetalle.Location = New System.Drawing.Point(785, 55)
        Me.PanelDetalle.Name = StringTable.GetString(-943587211)
        Me.PanelDetalle.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelDetalle.Size = New System.Drawing.Size(245, 243)
        Me.PanelDetalle.TabIndex = 26
        Me.PanelDetalle.Visible = False
        '
        'SeleccionFecha
        '
        Me.SeleccionFecha.AutoSize = True
        Me.SeleccionFecha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SeleccionFecha.FechaIni = New Date(2017, 1, 18, 13, 54, 47, 711)
        Me.SeleccionFecha.Location = New System.Drawing.Point(3, 3)
        Me.SeleccionFecha.Name = StringTable.GetString(-943587173)
        Me.SeleccionFecha.Size = New System.Drawing.Size(239, 237)
        Me.SeleccionFecha.TabIndex = 0
        Me.SeleccionFecha.TipoFecha = CType(0, Byte)
        '
        'PanelCentral
        '
        Me.PanelCentral.Controls.Add(Me.PanelBusqueda)
        Me.PanelCentral.Location = New System.Drawing.Point(464, 313)
        Me.PanelCentral.Name = StringTable.GetString(-943585474)
        Me.PanelCentral.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelCentral.Size = New System.Drawing.Size(347, 82)
        Me.PanelCentral.TabIndex = 28
        '
        'PanelBusqueda
        '
        Me.PanelBusqueda.AutoSize = True
        Me.PanelBusqueda.BackColor = System.Drawing.Color.White
        Me.PanelBusqueda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelBusqueda.Controls.Add(Me.CodigoCliente)
        Me.PanelBusqueda.Controls.Add(Me.PanelCliente)
        Me.PanelBusqueda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBusqueda.Location = New System.Drawing.Point(3, 3)
        Me.PanelBusqueda.Name = StringTable.GetString(-943585455)
        Me.PanelBusqueda.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelBusqueda.Size = New System.Drawing.Size(341, 76)
        Me.PanelBusqueda.TabIndex = 3
        '
        'CodigoCliente
        '
        Me.CodigoCliente.AutoScroll = True
        Me.CodigoCliente.BackColor = System.Drawing.SystemColors.Window
        Me.CodigoCliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.CodigoCliente.IndiceCliente = CType(0, Long)
        Me.CodigoCliente.IndiceDireccion = CType(0, Long)
        Me.CodigoCliente.Location = New System.Drawing.Point(5, 49)
        Me.CodigoCliente.MostrarDireccion = False
        Me.CodigoCliente.Name = StringTable.GetString(-943654538)
        Me.CodigoCliente.Size = New System.Drawing.Size(296, 20)
        Me.CodigoCliente.TabIndex = 1
        '
        'PanelCliente
        '
        Me.PanelCliente.AutoSize = True
        Me.PanelCliente.Controls.Add(Me.RadioClienteTodos)
        Me.PanelCliente.Controls.Add(Me.RadioClienteUno)
        Me.PanelCliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCliente.Location = New System.Drawing.Point(5, 5)
        Me.PanelCliente.Name = StringTable.GetString(-943585416)
        Me.PanelCliente.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelCliente.Size = New System.Drawing.Size(329, 44)
        Me.PanelCliente.TabIndex = 0
        Me.PanelCliente.Tag = StringTable.GetString(-943585393)
        '
        'RadioClienteTodos
        '
        Me.RadioClienteTodos.AutoSize = True
        Me.RadioClienteTodos.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioClienteTodos.Location = New System.Drawing.Point(0, 17)
        Me.RadioClienteTodos.Name = StringTable.GetString(-943585385)
        Me.RadioClienteTodos.Size = New System.Drawing.Size(329, 17)
        Me.RadioClienteTodos.TabIndex = 1
        Me.RadioClienteTodos.TabStop = True
        Me.RadioClienteTodos.Tag = StringTable.GetString(-943598407)
        Me.RadioClienteTodos.Text = StringTable.GetString(-943585358)
        Me.RadioClienteTodos.UseVisualStyleBackColor = True
        '
        'RadioClienteUno
        '
        Me.RadioClienteUno.AutoSize = True
        Me.RadioClienteUno.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioClienteUno.Location = New System.Drawing.Point(0, 0)
        Me.RadioClienteUno.Name = StringTable.GetString(-943585328)
        Me.RadioClienteUno.Size = New System.Drawing.Size(329, 17)
        Me.RadioClienteUno.TabIndex = 0
        Me.RadioClienteUno.TabStop = True
        Me.RadioClienteUno.Tag = StringTable.GetString(-943702969)
        Me.RadioClienteUno.Text = StringTable.GetString(-943598359)
        Me.RadioClienteUno.UseVisualStyleBackColor = True
        '
        'RadioEstadoActivo
        '
        Me.RadioEstadoActivo.AutoSize = True
        Me.RadioEstadoActivo.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEstadoActivo.Location = New System.Drawing.Point(0, 67)
        Me.RadioEstadoActivo.Name = StringTable.GetString(-943546050)
        Me.RadioEstadoActivo.Size = New System.Drawing.Size(225, 17)
        Me.RadioEstadoActivo.TabIndex = 12
        Me.RadioEstadoActivo.TabStop = True
        Me.RadioEstadoActivo.Tag = StringTable.GetString(-943598475)
        Me.RadioEstadoActivo.Text = StringTable.GetString(-943538121)
        Me.RadioEstadoActivo.UseVisualStyleBackColor = True
        '
        'frm_rPagos
        '
        Me.ClientSize = New System.Drawing.Size(1065, 465)
        Me.Controls.Add(Me.PanelLateral)
        Me.Controls.Add(Me.PanelCentral)
        Me.Controls.Add(Me.PanelFechas)
        Me.Controls.Add(Me.PanelDetalle)
        Me.Name = StringTable.GetString(-943538096)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.PanelDetalle, 0)
        Me.Controls.SetChildIndex(Me.PanelFechas, 0)
        Me.Controls.SetChildIndex(Me.PanelCentral, 0)
        Me.Controls.SetChildIndex(Me.PanelLateral, 0)
        Me.PanelLateral.ResumeLayout(False)
        Me.PanelFiltrosLaterales.ResumeLayout(False)
        Me.PanelFiltrosLaterales.PerformLayout()
        Me.PanelTipoFiltro.ResumeLayout(False)
        Me.PanelTipoFiltro.PerformLayout()
        Me.PanelPagos.ResumeLayout(False)
        Me.PanelPagos.PerformLayout()
        Me.PanelOpcionesPrincipal.ResumeLayout(False)
        Me.PanelOpcionesPrincipal.PerformLayout()
        Me.PanelFechas.ResumeLayout(False)
        Me.PanelFechas.PerformLayout()
        Me.TabResultados.ResumeLayout(False)
        Me.TabPageListado.ResumeLayout(False)
        CType(Me.GridResultados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDetalle.ResumeLayout(False)
        Me.PanelDetalle.PerformLayout()
        Me.PanelCentral.ResumeLayout(False)
        Me.PanelCentral.PerformLayout()
        Me.PanelBusqueda.ResumeLayout(False)
        Me.PanelBusqueda.PerformLayout()
        Me.PanelCliente.ResumeLayout(False)
        Me.PanelCliente.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelLateral As System.Windows.Forms.Panel
    Friend WithEvents PanelFiltrosLaterales As System.Windows.Forms.Panel
    Friend WithEvents PanelTipoFiltro As System.Windows.Forms.Panel
    Friend WithEvents RadioTipoNuevo As System.Windows.Forms.RadioButton
    Friend WithEvents RadioTipoObjeto As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPeriodoDefault As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPeriodoSemana As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPeriodoMes As System.Windows.Forms.RadioButton
    Friend WithEvents LabelTitulo As System.Windows.Forms.Label
    Friend WithEvents PanelFechas As System.Windows.Forms.Panel
    Friend WithEvents TabResultados As System.Windows.Forms.TabControl
    Friend WithEvents TabPageListado As System.Windows.Forms.TabPage
    Friend WithEvents GridResultados As System.Windows.Forms.DataGridView
    Friend WithEvents ComandosBarra As ocxComandos
    Friend WithEvents BarraHerramientas As System.Windows.Forms.ToolStrip
    Friend WithEvents PanelDetalle As System.Windows.Forms.Panel
    Friend WithEvents SeleccionFecha As ocxSeleccionFecha
    Friend WithEvents PanelOpcionesPrincipal As System.Windows.Forms.Panel
    Friend WithEvents RadioAgrupacionA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAgrupacionB As System.Windows.Forms.RadioButton
    Friend WithEvents LabelAgrupacion As System.Windows.Forms.Label
    Friend WithEvents PanelCentral As System.Windows.Forms.Panel
    Friend WithEvents PanelBusqueda As System.Windows.Forms.Panel
    Friend WithEvents RadioClienteTodos As System.Windows.Forms.RadioButton
    Friend WithEvents RadioClienteUno As System.Windows.Forms.RadioButton
    Friend WithEvents PanelCliente As System.Windows.Forms.Panel
    Friend WithEvents CodigoCliente As ocxCodigoCliente
    Friend WithEvents RadioOrdenFecha As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFormatoPdf As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFormatoExcel As System.Windows.Forms.RadioButton
    Friend WithEvents CheckGuardarSaldo As System.Windows.Forms.CheckBox
    Friend WithEvents RadioPagoTodos As System.Windows.Forms.RadioButton
    Friend WithEvents PanelPagos As System.Windows.Forms.Panel
    Friend WithEvents RadioPagoContado As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPagoCredito As System.Windows.Forms.RadioButton
    Friend WithEvents LabelFiltro As System.Windows.Forms.Label
    Friend WithEvents Buscador As ocxBuscar
    Friend WithEvents RadioEstadoTodos As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEstadoActivo As System.Windows.Forms.RadioButton
End Class
