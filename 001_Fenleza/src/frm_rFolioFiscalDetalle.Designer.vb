<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rFolioFiscalDetalle
    Inherits Fenleza.frmDatos

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.pnlResultado = New System.Windows.Forms.Panel
        Me.grdPolizas = New System.Windows.Forms.DataGridView
        Me.tlsConsulta = New System.Windows.Forms.ToolStrip
        Me.pnlResultado.SuspendLayout()
        CType(Me.grdPolizas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlResultado
        '
        Me.pnlResultado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlResultado.Controls.Add(Me.grdPolizas)
        Me.pnlResultado.Location = New System.Drawing.Point(145, 68)
        Me.pnlResultado.Name = "pnlResultado"
        Me.pnlResultado.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlResultado.Size = New System.Drawing.Size(394, 214)
        Me.pnlResultado.TabIndex = 7
        '
        'grdPolizas
        '
        Me.grdPolizas.AllowUserToAddRows = False
        Me.grdPolizas.AllowUserToDeleteRows = False
        Me.grdPolizas.AllowUserToResizeRows = False
        Me.grdPolizas.BackgroundColor = System.Drawing.Color.White
        Me.grdPolizas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.grdPolizas.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdPolizas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdPolizas.ColumnHeadersHeight = 33
        Me.grdPolizas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdPolizas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPolizas.EnableHeadersVisualStyles = False
        Me.grdPolizas.Location = New System.Drawing.Point(10, 10)
        Me.grdPolizas.Margin = New System.Windows.Forms.Padding(10)
        Me.grdPolizas.Name = "grdPolizas"
        Me.grdPolizas.RowHeadersVisible = False
        Me.grdPolizas.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdPolizas.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdPolizas.RowTemplate.Height = 18
        Me.grdPolizas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdPolizas.ShowCellToolTips = False
        Me.grdPolizas.ShowEditingIcon = False
        Me.grdPolizas.Size = New System.Drawing.Size(372, 192)
        Me.grdPolizas.TabIndex = 10
        '
        'tlsConsulta
        '
        Me.tlsConsulta.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tlsConsulta.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsConsulta.Location = New System.Drawing.Point(0, 13)
        Me.tlsConsulta.Name = "tlsConsulta"
        Me.tlsConsulta.ShowItemToolTips = False
        Me.tlsConsulta.Size = New System.Drawing.Size(798, 25)
        Me.tlsConsulta.TabIndex = 22
        '
        'frm_rFolioFiscalDetalle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.tlsConsulta)
        Me.Controls.Add(Me.pnlResultado)
        Me.Name = "frm_rFolioFiscalDetalle"
        Me.Controls.SetChildIndex(Me.pnlResultado, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.tlsConsulta, 0)
        Me.pnlResultado.ResumeLayout(False)
        CType(Me.grdPolizas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlResultado As System.Windows.Forms.Panel
    Friend WithEvents grdPolizas As System.Windows.Forms.DataGridView
    Friend WithEvents tlsConsulta As System.Windows.Forms.ToolStrip
End Class
