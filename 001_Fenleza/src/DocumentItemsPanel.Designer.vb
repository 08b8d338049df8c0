<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocumentItemsPanel
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgElementos = New System.Windows.Forms.DataGridView()
        Me.gcCodigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsLista = New System.Windows.Forms.ToolStrip()
        Me.tmProceso = New System.Windows.Forms.Timer(Me.components)
        CType(Me.dgElementos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgElementos
        '
        Me.dgElementos.AllowUserToAddRows = False
        Me.dgElementos.AllowUserToDeleteRows = False
        Me.dgElementos.AllowUserToResizeRows = False
        Me.dgElementos.BackgroundColor = System.Drawing.Color.White
        Me.dgElementos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgElementos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgElementos.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgElementos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgElementos.ColumnHeadersHeight = 33
        Me.dgElementos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgElementos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.gcCodigo})
        Me.dgElementos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgElementos.EnableHeadersVisualStyles = False
        Me.dgElementos.Location = New System.Drawing.Point(0, 25)
        Me.dgElementos.Margin = New System.Windows.Forms.Padding(10)
        Me.dgElementos.MultiSelect = False
        Me.dgElementos.Name = StringDecoder.GetString(-943671930)
        Me.dgElementos.RowHeadersVisible = False
        Me.dgElementos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle7.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgElementos.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgElementos.RowTemplate.Height = 18
        Me.dgElementos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgElementos.ShowCellToolTips = False
        Me.dgElementos.ShowEditingIcon = False
        Me.dgElementos.Size = New System.Drawing.Size(951, 519)
        Me.dgElementos.TabIndex = 11
        '
        'gcCodigo
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.gcCodigo.DefaultCellStyle = DataGridViewCellStyle8
        Me.gcCodigo.HeaderText = StringDecoder.GetString(-943666596)
        Me.gcCodigo.Name = StringDecoder.GetString(-943713624)
        '
        'tsLista
        '
        Me.tsLista.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tsLista.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsLista.Location = New System.Drawing.Point(0, 0)
        Me.tsLista.Name = StringDecoder.GetString(-943475067)
        Me.tsLista.ShowItemToolTips = False
        Me.tsLista.Size = New System.Drawing.Size(951, 25)
        Me.tsLista.TabIndex = 12
        '
        'DocumentItemsPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.dgElementos)
        Me.Controls.Add(Me.tsLista)
        Me.Name = StringDecoder.GetString(-943520662)
        Me.Size = New System.Drawing.Size(951, 544)
        CType(Me.dgElementos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgElementos As System.Windows.Forms.DataGridView
    Friend WithEvents gcCodigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsLista As System.Windows.Forms.ToolStrip
    Friend WithEvents tmProceso As System.Windows.Forms.Timer

End Class
