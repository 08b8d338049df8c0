Imports DrataLor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_clDocumentacionGeneral
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.dgw_Datos = New System.Windows.Forms.DataGridView
        Me.ocxDocumentacion1 = New DrataLor.ocxDocumentacion
        CType(Me.dgw_Datos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(856, 25)
        Me.ToolStrip1.TabIndex = 25
        '
        'dgw_Datos
        '
        Me.dgw_Datos.AllowUserToAddRows = False
        Me.dgw_Datos.AllowUserToDeleteRows = False
        Me.dgw_Datos.AllowUserToResizeRows = False
        Me.dgw_Datos.BackgroundColor = System.Drawing.Color.White
        Me.dgw_Datos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgw_Datos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgw_Datos.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgw_Datos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgw_Datos.ColumnHeadersHeight = 33
        Me.dgw_Datos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgw_Datos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgw_Datos.EnableHeadersVisualStyles = False
        Me.dgw_Datos.Location = New System.Drawing.Point(0, 25)
        Me.dgw_Datos.Margin = New System.Windows.Forms.Padding(10)
        Me.dgw_Datos.Name = "dgw_Datos"
        Me.dgw_Datos.RowHeadersVisible = False
        Me.dgw_Datos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgw_Datos.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgw_Datos.RowTemplate.Height = 18
        Me.dgw_Datos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgw_Datos.ShowCellToolTips = False
        Me.dgw_Datos.ShowEditingIcon = False
        Me.dgw_Datos.Size = New System.Drawing.Size(856, 466)
        Me.dgw_Datos.StandardTab = True
        Me.dgw_Datos.TabIndex = 26
        '
        'ocxDocumentacion1
        '
        Me.ocxDocumentacion1.BotonAgregar = False
        Me.ocxDocumentacion1.BotonEliminar = False
        Me.ocxDocumentacion1.LineaSeleccionada = CType(0, Short)
        Me.ocxDocumentacion1.Location = New System.Drawing.Point(174, 166)
        Me.ocxDocumentacion1.Name = "ocxDocumentacion1"
        Me.ocxDocumentacion1.Size = New System.Drawing.Size(218, 169)
        Me.ocxDocumentacion1.TabIndex = 27
        Me.ocxDocumentacion1.Visible = False
        '
        'frm_clDocumentacionGeneral
        '
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(856, 491)
        Me.Controls.Add(Me.ocxDocumentacion1)
        Me.Controls.Add(Me.dgw_Datos)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_clDocumentacionGeneral"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_clDocumentacionGeneral"
        CType(Me.dgw_Datos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents dgw_Datos As System.Windows.Forms.DataGridView
    Friend WithEvents ocxDocumentacion1 As DrataLor.ocxDocumentacion
End Class
