<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecordBrowserControl
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dtgElementos = New System.Windows.Forms.DataGridView()
        Me.dtgcId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsComandos = New System.Windows.Forms.ToolStrip()
        Me.tmrRecarga = New System.Windows.Forms.Timer(Me.components)
        Me.ocxBuscador = New DrataLor.ocxBuscar()
        Me.ctpComandos = New DrataLor.ocxComandos()
        Me.pnlFechas = New System.Windows.Forms.Panel()
        Me.ocxFecha = New DrataLor.ocxSeleccionFecha()
        Me.pnlNumElementos = New System.Windows.Forms.Panel()
        Me.pnlNumElementosDetalle = New System.Windows.Forms.Panel()
        Me.lblNumEltos = New System.Windows.Forms.Label()
        Me.lblTituloNumElementos = New System.Windows.Forms.Label()
        Me.pnlSupInferior = New System.Windows.Forms.Panel()
        Me.pnlNumElementosInf = New System.Windows.Forms.Panel()
        Me.pnlFondoInferior = New System.Windows.Forms.Panel()
        Me.pnlFiltros = New System.Windows.Forms.Panel()
        Me.rdResultados = New System.Windows.Forms.RadioButton()
        Me.rdReal = New System.Windows.Forms.RadioButton()
        Me.rdPorSistema = New System.Windows.Forms.RadioButton()
        Me.rdPorSegmento = New System.Windows.Forms.RadioButton()
        Me.rdPorSerie = New System.Windows.Forms.RadioButton()
        Me.rdActivos = New System.Windows.Forms.RadioButton()
        Me.rdPorPuntoVenta = New System.Windows.Forms.RadioButton()
        Me.lblFiltrosDisponibles = New System.Windows.Forms.Label()
        CType(Me.dtgElementos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFechas.SuspendLayout()
        Me.pnlNumElementos.SuspendLayout()
        Me.pnlNumElementosDetalle.SuspendLayout()
        Me.pnlNumElementosInf.SuspendLayout()
        Me.pnlFondoInferior.SuspendLayout()
        Me.pnlFiltros.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtgElementos
        '
        Me.dtgElementos.AllowUserToAddRows = False
        Me.dtgElementos.AllowUserToDeleteRows = False
        Me.dtgElementos.AllowUserToResizeRows = False
        Me.dtgElementos.BackgroundColor = System.Drawing.Color.White
        Me.dtgElementos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dtgElementos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dtgElementos.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dtgElementos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dtgElementos.ColumnHeadersHeight = 33
        Me.dtgElementos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dtgElementos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dtgcId})
        Me.dtgElementos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtgElementos.EnableHeadersVisualStyles = False
        Me.dtgElementos.Location = New System.Drawing.Point(0, 100)
        Me.dtgElementos.Margin = New System.Windows.Forms.Padding(10)
        Me.dtgElementos.Name = "dtgElementos"
        Me.dtgElementos.RowHeadersVisible = False
        Me.dtgElementos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtgElementos.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dtgElementos.RowTemplate.Height = 18
        Me.dtgElementos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dtgElementos.ShowCellToolTips = False
        Me.dtgElementos.ShowEditingIcon = False
        Me.dtgElementos.Size = New System.Drawing.Size(724, 426)
        Me.dtgElementos.TabIndex = 0
        '
        'dtgcId
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dtgcId.DefaultCellStyle = DataGridViewCellStyle6
        Me.dtgcId.HeaderText = ""
        Me.dtgcId.Name = "dtgcId"
        '
        'tsComandos
        '
        Me.tsComandos.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tsComandos.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsComandos.Location = New System.Drawing.Point(0, 0)
        Me.tsComandos.Name = "tsComandos"
        Me.tsComandos.ShowItemToolTips = False
        Me.tsComandos.Size = New System.Drawing.Size(724, 25)
        Me.tsComandos.TabIndex = 3
        '
        'ocxBuscador
        '
        Me.ocxBuscador.BackColor = System.Drawing.Color.White
        Me.ocxBuscador.Dock = System.Windows.Forms.DockStyle.Top
        Me.ocxBuscador.Location = New System.Drawing.Point(0, 60)
        Me.ocxBuscador.Name = "ocxBuscador"
        Me.ocxBuscador.Size = New System.Drawing.Size(724, 40)
        Me.ocxBuscador.TabIndex = 1
        Me.ocxBuscador.TabStop = False
        '
        'ctpComandos
        '
        Me.ctpComandos.BackColor = System.Drawing.Color.White
        Me.ctpComandos.Dock = System.Windows.Forms.DockStyle.Top
        Me.ctpComandos.Location = New System.Drawing.Point(0, 25)
        Me.ctpComandos.MaximumSize = New System.Drawing.Size(0, 35)
        Me.ctpComandos.MinimumSize = New System.Drawing.Size(0, 35)
        Me.ctpComandos.Name = "ctpComandos"
        Me.ctpComandos.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.ctpComandos.Size = New System.Drawing.Size(724, 35)
        Me.ctpComandos.TabIndex = 2
        Me.ctpComandos.TabStop = False
        '
        'pnlFechas
        '
        Me.pnlFechas.Controls.Add(Me.ocxFecha)
        Me.pnlFechas.Location = New System.Drawing.Point(48, 161)
        Me.pnlFechas.Name = "pnlFechas"
        Me.pnlFechas.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlFechas.Size = New System.Drawing.Size(245, 243)
        Me.pnlFechas.TabIndex = 23
        Me.pnlFechas.Visible = False
        '
        'ocxFecha
        '
        Me.ocxFecha.AutoSize = True
        Me.ocxFecha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ocxFecha.FechaIni = New Date(2012, 11, 28, 20, 44, 4, 263)
        Me.ocxFecha.Location = New System.Drawing.Point(3, 3)
        Me.ocxFecha.Name = "ocxFecha"
        Me.ocxFecha.Size = New System.Drawing.Size(239, 237)
        Me.ocxFecha.TabIndex = 0
        Me.ocxFecha.TipoFecha = CType(0, Byte)
        '
        'pnlNumElementos
        '
        Me.pnlNumElementos.AutoSize = True
        Me.pnlNumElementos.Controls.Add(Me.pnlNumElementosDetalle)
        Me.pnlNumElementos.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlNumElementos.Location = New System.Drawing.Point(0, 527)
        Me.pnlNumElementos.Name = "pnlNumElementos"
        Me.pnlNumElementos.Size = New System.Drawing.Size(724, 25)
        Me.pnlNumElementos.TabIndex = 24
        '
        'pnlNumElementosDetalle
        '
        Me.pnlNumElementosDetalle.Controls.Add(Me.lblNumEltos)
        Me.pnlNumElementosDetalle.Controls.Add(Me.lblTituloNumElementos)
        Me.pnlNumElementosDetalle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlNumElementosDetalle.Location = New System.Drawing.Point(0, 0)
        Me.pnlNumElementosDetalle.Name = "pnlNumElementosDetalle"
        Me.pnlNumElementosDetalle.Size = New System.Drawing.Size(724, 25)
        Me.pnlNumElementosDetalle.TabIndex = 5
        '
        'lblNumEltos
        '
        Me.lblNumEltos.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblNumEltos.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumEltos.Location = New System.Drawing.Point(122, 0)
        Me.lblNumEltos.Name = "lblNumEltos"
        Me.lblNumEltos.Size = New System.Drawing.Size(90, 25)
        Me.lblNumEltos.TabIndex = 7
        Me.lblNumEltos.Text = "720"
        Me.lblNumEltos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTituloNumElementos
        '
        Me.lblTituloNumElementos.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTituloNumElementos.Location = New System.Drawing.Point(0, 0)
        Me.lblTituloNumElementos.Name = "lblTituloNumElementos"
        Me.lblTituloNumElementos.Size = New System.Drawing.Size(122, 25)
        Me.lblTituloNumElementos.TabIndex = 4
        Me.lblTituloNumElementos.Text = "Número de clientes:"
        Me.lblTituloNumElementos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlSupInferior
        '
        Me.pnlSupInferior.BackColor = System.Drawing.Color.Black
        Me.pnlSupInferior.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSupInferior.Location = New System.Drawing.Point(0, 526)
        Me.pnlSupInferior.Name = "pnlSupInferior"
        Me.pnlSupInferior.Size = New System.Drawing.Size(724, 1)
        Me.pnlSupInferior.TabIndex = 42
        '
        'pnlNumElementosInf
        '
        Me.pnlNumElementosInf.Controls.Add(Me.pnlFondoInferior)
        Me.pnlNumElementosInf.Location = New System.Drawing.Point(383, 119)
        Me.pnlNumElementosInf.Name = "pnlNumElementosInf"
        Me.pnlNumElementosInf.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlNumElementosInf.Size = New System.Drawing.Size(260, 300)
        Me.pnlNumElementosInf.TabIndex = 43
        '
        'pnlFondoInferior
        '
        Me.pnlFondoInferior.AutoScroll = True
        Me.pnlFondoInferior.BackColor = System.Drawing.Color.White
        Me.pnlFondoInferior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFondoInferior.Controls.Add(Me.pnlFiltros)
        Me.pnlFondoInferior.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFondoInferior.Location = New System.Drawing.Point(3, 3)
        Me.pnlFondoInferior.Name = "pnlFondoInferior"
        Me.pnlFondoInferior.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.pnlFondoInferior.Size = New System.Drawing.Size(254, 294)
        Me.pnlFondoInferior.TabIndex = 3
        '
        'pnlFiltros
        '
        Me.pnlFiltros.AutoSize = True
        Me.pnlFiltros.Controls.Add(Me.rdResultados)
        Me.pnlFiltros.Controls.Add(Me.rdReal)
        Me.pnlFiltros.Controls.Add(Me.rdPorSistema)
        Me.pnlFiltros.Controls.Add(Me.rdPorSegmento)
        Me.pnlFiltros.Controls.Add(Me.rdPorSerie)
        Me.pnlFiltros.Controls.Add(Me.rdActivos)
        Me.pnlFiltros.Controls.Add(Me.rdPorPuntoVenta)
        Me.pnlFiltros.Controls.Add(Me.lblFiltrosDisponibles)
        Me.pnlFiltros.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFiltros.Location = New System.Drawing.Point(5, 5)
        Me.pnlFiltros.Name = "pnlFiltros"
        Me.pnlFiltros.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.pnlFiltros.Size = New System.Drawing.Size(242, 145)
        Me.pnlFiltros.TabIndex = 0
        '
        'rdResultados
        '
        Me.rdResultados.AutoSize = True
        Me.rdResultados.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdResultados.Location = New System.Drawing.Point(0, 118)
        Me.rdResultados.Name = StringDecoder.GetString(-943613103)
        Me.rdResultados.Size = New System.Drawing.Size(242, 17)
        Me.rdResultados.TabIndex = 6
        Me.rdResultados.TabStop = True
        Me.rdResultados.Tag = StringDecoder.GetString(-943585661)
        Me.rdResultados.Text = StringDecoder.GetString(-943547618)
        Me.rdResultados.UseVisualStyleBackColor = True
        Me.rdResultados.Visible = False
        '
        'rdReal
        '
        Me.rdReal.AutoSize = True
        Me.rdReal.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdReal.Location = New System.Drawing.Point(0, 101)
        Me.rdReal.Name = "rdReal"
        Me.rdReal.Size = New System.Drawing.Size(242, 17)
        Me.rdReal.TabIndex = 5
        Me.rdReal.TabStop = True
        Me.rdReal.Tag = "37"
        Me.rdReal.Text = "Todo"
        Me.rdReal.UseVisualStyleBackColor = True
        Me.rdReal.Visible = False
        '
        'rdPorSistema
        '
        Me.rdPorSistema.AutoSize = True
        Me.rdPorSistema.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdPorSistema.Location = New System.Drawing.Point(0, 84)
        Me.rdPorSistema.Name = "rdPorSistema"
        Me.rdPorSistema.Size = New System.Drawing.Size(242, 17)
        Me.rdPorSistema.TabIndex = 4
        Me.rdPorSistema.TabStop = True
        Me.rdPorSistema.Tag = "13"
        Me.rdPorSistema.Text = "Por sistema"
        Me.rdPorSistema.UseVisualStyleBackColor = True
        Me.rdPorSistema.Visible = False
        '
        'rdPorSegmento
        '
        Me.rdPorSegmento.AutoSize = True
        Me.rdPorSegmento.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdPorSegmento.Location = New System.Drawing.Point(0, 67)
        Me.rdPorSegmento.Name = "rdPorSegmento"
        Me.rdPorSegmento.Size = New System.Drawing.Size(242, 17)
        Me.rdPorSegmento.TabIndex = 3
        Me.rdPorSegmento.TabStop = True
        Me.rdPorSegmento.Tag = "32"
        Me.rdPorSegmento.Text = "Por segmento"
        Me.rdPorSegmento.UseVisualStyleBackColor = True
        Me.rdPorSegmento.Visible = False
        '
        'rdPorSerie
        '
        Me.rdPorSerie.AutoSize = True
        Me.rdPorSerie.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdPorSerie.Location = New System.Drawing.Point(0, 50)
        Me.rdPorSerie.Name = "rdPorSerie"
        Me.rdPorSerie.Size = New System.Drawing.Size(242, 17)
        Me.rdPorSerie.TabIndex = 2
        Me.rdPorSerie.TabStop = True
        Me.rdPorSerie.Tag = "31"
        Me.rdPorSerie.Text = "Por botón"
        Me.rdPorSerie.UseVisualStyleBackColor = True
        Me.rdPorSerie.Visible = False
        '
        'rdActivos
        '
        Me.rdActivos.AutoSize = True
        Me.rdActivos.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdActivos.Location = New System.Drawing.Point(0, 33)
        Me.rdActivos.Name = "rdActivos"
        Me.rdActivos.Size = New System.Drawing.Size(242, 17)
        Me.rdActivos.TabIndex = 1
        Me.rdActivos.TabStop = True
        Me.rdActivos.Tag = "21"
        Me.rdActivos.Text = "Últimos elementos abiertos"
        Me.rdActivos.UseVisualStyleBackColor = True
        Me.rdActivos.Visible = False
        '
        'rdPorPuntoVenta
        '
        Me.rdPorPuntoVenta.AutoSize = True
        Me.rdPorPuntoVenta.Dock = System.Windows.Forms.DockStyle.Top
        Me.rdPorPuntoVenta.Location = New System.Drawing.Point(0, 16)
        Me.rdPorPuntoVenta.Name = "rdPorPuntoVenta"
        Me.rdPorPuntoVenta.Size = New System.Drawing.Size(242, 17)
        Me.rdPorPuntoVenta.TabIndex = 0
        Me.rdPorPuntoVenta.TabStop = True
        Me.rdPorPuntoVenta.Tag = "30"
        Me.rdPorPuntoVenta.Text = "Por punto de venta"
        Me.rdPorPuntoVenta.UseVisualStyleBackColor = True
        '
        'lblFiltrosDisponibles
        '
        Me.lblFiltrosDisponibles.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFiltrosDisponibles.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFiltrosDisponibles.Location = New System.Drawing.Point(0, 0)
        Me.lblFiltrosDisponibles.Name = "lblFiltrosDisponibles"
        Me.lblFiltrosDisponibles.Size = New System.Drawing.Size(242, 16)
        Me.lblFiltrosDisponibles.TabIndex = 10
        Me.lblFiltrosDisponibles.Text = "Filtros disponibles"
        '
        'RecordBrowserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlFechas)
        Me.Controls.Add(Me.pnlNumElementosInf)
        Me.Controls.Add(Me.dtgElementos)
        Me.Controls.Add(Me.pnlSupInferior)
        Me.Controls.Add(Me.pnlNumElementos)
        Me.Controls.Add(Me.ocxBuscador)
        Me.Controls.Add(Me.ctpComandos)
        Me.Controls.Add(Me.tsComandos)
        Me.Name = "RecordBrowserControl"
        Me.Size = New System.Drawing.Size(724, 552)
        CType(Me.dtgElementos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFechas.ResumeLayout(False)
        Me.pnlFechas.PerformLayout()
        Me.pnlNumElementos.ResumeLayout(False)
        Me.pnlNumElementosDetalle.ResumeLayout(False)
        Me.pnlNumElementosInf.ResumeLayout(False)
        Me.pnlFondoInferior.ResumeLayout(False)
        Me.pnlFondoInferior.PerformLayout()
        Me.pnlFiltros.ResumeLayout(False)
        Me.pnlFiltros.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dtgElementos As System.Windows.Forms.DataGridView
    Friend WithEvents dtgcId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsComandos As System.Windows.Forms.ToolStrip
    Friend WithEvents tmrRecarga As System.Windows.Forms.Timer
    Friend WithEvents ocxBuscador As DrataLor.ocxBuscar
    Friend WithEvents ctpComandos As DrataLor.ocxComandos
    Friend WithEvents pnlFechas As System.Windows.Forms.Panel
    Friend WithEvents ocxFecha As DrataLor.ocxSeleccionFecha
    Friend WithEvents pnlNumElementos As System.Windows.Forms.Panel
    Friend WithEvents pnlNumElementosDetalle As System.Windows.Forms.Panel
    Friend WithEvents lblNumEltos As System.Windows.Forms.Label
    Friend WithEvents lblTituloNumElementos As System.Windows.Forms.Label
    Friend WithEvents pnlSupInferior As System.Windows.Forms.Panel
    Friend WithEvents pnlNumElementosInf As System.Windows.Forms.Panel
    Friend WithEvents pnlFondoInferior As System.Windows.Forms.Panel
    Friend WithEvents pnlFiltros As System.Windows.Forms.Panel
    Friend WithEvents rdResultados As System.Windows.Forms.RadioButton
    Friend WithEvents rdReal As System.Windows.Forms.RadioButton
    Friend WithEvents rdPorSistema As System.Windows.Forms.RadioButton
    Friend WithEvents rdPorSegmento As System.Windows.Forms.RadioButton
    Friend WithEvents rdPorSerie As System.Windows.Forms.RadioButton
    Friend WithEvents rdActivos As System.Windows.Forms.RadioButton
    Friend WithEvents rdPorPuntoVenta As System.Windows.Forms.RadioButton
    Friend WithEvents lblFiltrosDisponibles As System.Windows.Forms.Label

End Class
