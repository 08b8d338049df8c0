<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocumentListControl
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgLista = New System.Windows.Forms.DataGridView()
        Me.dgColumnaNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsHerramientas = New System.Windows.Forms.ToolStrip()
        Me.tmrCarga = New System.Windows.Forms.Timer(Me.components)
        Me.buscador = New DrataLor.ocxBuscar()
        Me.pnlFecha = New System.Windows.Forms.Panel()
        Me.selFecha = New DrataLor.ocxSeleccionFecha()
        Me.comandos = New DrataLor.ocxComandos()
        CType(Me.dgLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFecha.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgLista
        '
        Me.dgLista.AllowUserToAddRows = False
        Me.dgLista.AllowUserToDeleteRows = False
        Me.dgLista.AllowUserToResizeRows = False
        Me.dgLista.BackgroundColor = System.Drawing.Color.White
        Me.dgLista.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgLista.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgLista.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgLista.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgLista.ColumnHeadersHeight = 33
        Me.dgLista.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgLista.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgColumnaNombre})
        Me.dgLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgLista.EnableHeadersVisualStyles = False
        Me.dgLista.Location = New System.Drawing.Point(0, 95)
        Me.dgLista.Margin = New System.Windows.Forms.Padding(10)
        Me.dgLista.MultiSelect = False
        Me.dgLista.Name = StringDecoder.GetString(-943671930)
        Me.dgLista.RowHeadersVisible = False
        Me.dgLista.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle12.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgLista.RowsDefaultCellStyle = DataGridViewCellStyle12
        Me.dgLista.RowTemplate.Height = 18
        Me.dgLista.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgLista.ShowCellToolTips = False
        Me.dgLista.ShowEditingIcon = False
        Me.dgLista.Size = New System.Drawing.Size(685, 287)
        Me.dgLista.TabIndex = 0
        '
        'dgColumnaNombre
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgColumnaNombre.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgColumnaNombre.HeaderText = StringDecoder.GetString(-943666596)
        Me.dgColumnaNombre.Name = StringDecoder.GetString(-943713624)
        '
        'tsHerramientas
        '
        Me.tsHerramientas.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tsHerramientas.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHerramientas.Location = New System.Drawing.Point(0, 0)
        Me.tsHerramientas.Name = StringDecoder.GetString(-943681590)
        Me.tsHerramientas.ShowItemToolTips = False
        Me.tsHerramientas.Size = New System.Drawing.Size(685, 25)
        Me.tsHerramientas.TabIndex = 12
        '
        'buscador
        '
        Me.buscador.BackColor = System.Drawing.Color.White
        Me.buscador.Dock = System.Windows.Forms.DockStyle.Top
        Me.buscador.Location = New System.Drawing.Point(0, 60)
        Me.buscador.Name = StringDecoder.GetString(-943671880)
        Me.buscador.Size = New System.Drawing.Size(685, 35)
        Me.buscador.TabIndex = 1
        '
        'pnlFecha
        '
        Me.pnlFecha.Controls.Add(Me.selFecha)
        Me.pnlFecha.Location = New System.Drawing.Point(220, 70)
        Me.pnlFecha.Name = StringDecoder.GetString(-943587211)
        Me.pnlFecha.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlFecha.Size = New System.Drawing.Size(245, 243)
        Me.pnlFecha.TabIndex = 23
        Me.pnlFecha.Visible = False
        '
        'selFecha
        '
        Me.selFecha.AutoSize = True
        Me.selFecha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.selFecha.Location = New System.Drawing.Point(3, 3)
        Me.selFecha.Name = StringDecoder.GetString(-943587173)
        Me.selFecha.Size = New System.Drawing.Size(239, 237)
        Me.selFecha.TabIndex = 0
        '
        'comandos
        '
        Me.comandos.BackColor = System.Drawing.Color.White
        Me.comandos.Dock = System.Windows.Forms.DockStyle.Top
        Me.comandos.Location = New System.Drawing.Point(0, 25)
        Me.comandos.MaximumSize = New System.Drawing.Size(0, 35)
        Me.comandos.MinimumSize = New System.Drawing.Size(0, 35)
        Me.comandos.Name = StringDecoder.GetString(-943597793)
        Me.comandos.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.comandos.Size = New System.Drawing.Size(685, 35)
        Me.comandos.TabIndex = 24
        Me.comandos.TabStop = False
        '
        'DocumentListControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlFecha)
        Me.Controls.Add(Me.dgLista)
        Me.Controls.Add(Me.buscador)
        Me.Controls.Add(Me.comandos)
        Me.Controls.Add(Me.tsHerramientas)
        Me.Name = StringDecoder.GetString(-943472688)
        Me.Size = New System.Drawing.Size(685, 382)
        CType(Me.dgLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFecha.ResumeLayout(False)
        Me.pnlFecha.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgLista As System.Windows.Forms.DataGridView
    Friend WithEvents dgColumnaNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsHerramientas As System.Windows.Forms.ToolStrip
    Friend WithEvents tmrCarga As System.Windows.Forms.Timer
    Friend WithEvents buscador As DrataLor.ocxBuscar
    Friend WithEvents pnlFecha As System.Windows.Forms.Panel
    Friend WithEvents selFecha As DrataLor.ocxSeleccionFecha
    Friend WithEvents comandos As DrataLor.ocxComandos
End Class
