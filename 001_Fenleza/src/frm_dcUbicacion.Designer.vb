<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_dcUbicacion
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnl_Contenido = New System.Windows.Forms.Panel()
        Me.Captura1 = New objCaptura.Captura()
        Me.tls_Estandar = New System.Windows.Forms.ToolStrip()
        Me.dgv_Captura = New System.Windows.Forms.DataGridView()
        Me.pnl_Contenido.SuspendLayout()
        CType(Me.dgv_Captura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_Contenido
        '
        Me.pnl_Contenido.Controls.Add(Me.dgv_Captura)
        Me.pnl_Contenido.Controls.Add(Me.Captura1)
        Me.pnl_Contenido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Contenido.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Contenido.Name = "pnl_Contenido"
        Me.pnl_Contenido.Padding = New System.Windows.Forms.Padding(10)
        Me.pnl_Contenido.Size = New System.Drawing.Size(944, 434)
        Me.pnl_Contenido.TabIndex = 24
        '
        'Captura1
        '
        Me.Captura1.BackColor = System.Drawing.SystemColors.Control
        Me.Captura1.Bloqueado = False
        Me.Captura1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Captura1.ColorFondo = System.Drawing.Color.Empty
        Me.Captura1.ColorTitulo = System.Drawing.Color.Empty
        Me.Captura1.ColumnaSeleccionada = 0
        Me.Captura1.Dibujar = False
        Me.Captura1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Captura1.LineaSeleccionada = 0
        Me.Captura1.Location = New System.Drawing.Point(10, 10)
        Me.Captura1.Margin = New System.Windows.Forms.Padding(0)
        Me.Captura1.Name = "Captura1"
        Me.Captura1.NombreColumnaSeleccionada = String.Empty
        Me.Captura1.Size = New System.Drawing.Size(924, 414)
        Me.Captura1.TabIndex = 1
        '
        'tls_Estandar
        '
        Me.tls_Estandar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tls_Estandar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tls_Estandar.Location = New System.Drawing.Point(0, 0)
        Me.tls_Estandar.Name = "tls_Estandar"
        Me.tls_Estandar.ShowItemToolTips = False
        Me.tls_Estandar.Size = New System.Drawing.Size(944, 25)
        Me.tls_Estandar.TabIndex = 25
        '
        'dgv_Captura
        '
        Me.dgv_Captura.AllowUserToAddRows = False
        Me.dgv_Captura.AllowUserToDeleteRows = False
        Me.dgv_Captura.AllowUserToResizeRows = False
        Me.dgv_Captura.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Captura.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv_Captura.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgv_Captura.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Ubuntu Condensed", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Captura.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Captura.ColumnHeadersHeight = 33
        Me.dgv_Captura.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv_Captura.EnableHeadersVisualStyles = False
        Me.dgv_Captura.Location = New System.Drawing.Point(399, 206)
        Me.dgv_Captura.Margin = New System.Windows.Forms.Padding(10)
        Me.dgv_Captura.MultiSelect = False
        Me.dgv_Captura.Name = "dgv_Captura"
        Me.dgv_Captura.RowHeadersVisible = False
        Me.dgv_Captura.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Ubuntu Condensed", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Captura.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgv_Captura.RowTemplate.Height = 18
        Me.dgv_Captura.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Captura.ShowCellToolTips = False
        Me.dgv_Captura.ShowEditingIcon = False
        Me.dgv_Captura.Size = New System.Drawing.Size(266, 112)
        Me.dgv_Captura.StandardTab = True
        Me.dgv_Captura.TabIndex = 26
        Me.dgv_Captura.Visible = False
        '
        'frm_dcUbicacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(944, 459)
        Me.Controls.Add(Me.pnl_Contenido)
        Me.Controls.Add(Me.tls_Estandar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frm_dcUbicacion"
        Me.ShowInTaskbar = False
        Me.Text = "frm_dcUbicacion"
        Me.pnl_Contenido.ResumeLayout(False)
        CType(Me.dgv_Captura, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnl_Contenido As System.Windows.Forms.Panel
    Friend WithEvents Captura1 As objCaptura.Captura
    Friend WithEvents tls_Estandar As System.Windows.Forms.ToolStrip
    Friend WithEvents dgv_Captura As System.Windows.Forms.DataGridView
End Class
