<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEliminacionDatos
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.panPrincipal = New System.Windows.Forms.Panel()
        Me.dgvListadoDatos = New System.Windows.Forms.DataGridView()
        Me.tlsPrincipal = New System.Windows.Forms.ToolStrip()
        Me.Buscador = New DrataLor.ocxBuscar()
        Me.panPrincipal.SuspendLayout()
        CType(Me.dgvListadoDatos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panPrincipal
        '
        Me.panPrincipal.Controls.Add(Me.dgvListadoDatos)
        Me.panPrincipal.Controls.Add(Me.Buscador)
        Me.panPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panPrincipal.Location = New System.Drawing.Point(0, 25)
        Me.panPrincipal.Name = "panPrincipal"
        Me.panPrincipal.Padding = New System.Windows.Forms.Padding(10)
        Me.panPrincipal.Size = New System.Drawing.Size(952, 450)
        Me.panPrincipal.TabIndex = 0
        '
        'dgvListadoDatos
        '
        Me.dgvListadoDatos.AllowUserToAddRows = False
        Me.dgvListadoDatos.AllowUserToDeleteRows = False
        Me.dgvListadoDatos.AllowUserToResizeRows = False
        Me.dgvListadoDatos.BackgroundColor = System.Drawing.Color.White
        Me.dgvListadoDatos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgvListadoDatos.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvListadoDatos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvListadoDatos.ColumnHeadersHeight = 33
        Me.dgvListadoDatos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvListadoDatos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvListadoDatos.EnableHeadersVisualStyles = False
        Me.dgvListadoDatos.Location = New System.Drawing.Point(10, 45)
        Me.dgvListadoDatos.Margin = New System.Windows.Forms.Padding(10)
        Me.dgvListadoDatos.MultiSelect = False
        Me.dgvListadoDatos.Name = "dgvListadoDatos"
        Me.dgvListadoDatos.RowHeadersVisible = False
        Me.dgvListadoDatos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvListadoDatos.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvListadoDatos.RowTemplate.Height = 18
        Me.dgvListadoDatos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvListadoDatos.ShowCellToolTips = False
        Me.dgvListadoDatos.ShowEditingIcon = False
        Me.dgvListadoDatos.Size = New System.Drawing.Size(932, 395)
        Me.dgvListadoDatos.TabIndex = 2
        '
        'tlsPrincipal
        '
        Me.tlsPrincipal.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tlsPrincipal.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tlsPrincipal.Name = "tlsPrincipal"
        Me.tlsPrincipal.ShowItemToolTips = False
        Me.tlsPrincipal.Size = New System.Drawing.Size(952, 25)
        Me.tlsPrincipal.TabIndex = 11
        '
        'Buscador
        '
        Me.Buscador.BackColor = System.Drawing.Color.White
        Me.Buscador.Dock = System.Windows.Forms.DockStyle.Top
        Me.Buscador.Location = New System.Drawing.Point(10, 10)
        Me.Buscador.Name = "Buscador"
        Me.Buscador.Size = New System.Drawing.Size(932, 35)
        Me.Buscador.TabIndex = 23
        Me.Buscador.TabStop = False
        '
        'frmEliminacionDatos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(952, 475)
        Me.Controls.Add(Me.panPrincipal)
        Me.Controls.Add(Me.tlsPrincipal)
        Me.Name = "frmEliminacionDatos"
        Me.Text = "frmEliminacionDatos"
        Me.panPrincipal.ResumeLayout(False)
        CType(Me.dgvListadoDatos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panPrincipal As System.Windows.Forms.Panel
    Friend WithEvents dgvListadoDatos As System.Windows.Forms.DataGridView
    Friend WithEvents tlsPrincipal As System.Windows.Forms.ToolStrip
    Friend WithEvents Buscador As DrataLor.ocxBuscar
End Class
