<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkflowLinePanel
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents __tmrProcesarDatosEmpresa As System.Windows.Forms.Timer
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container()
Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Me.__tmrProcesarDatosEmpresa = New System.Windows.Forms.Timer(Me.components)
Me.__dgvListado = New System.Windows.Forms.DataGridView()
Me.__colTXT40 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.__tlsHead = New System.Windows.Forms.ToolStrip()
CType(Me.__dgvListado, System.ComponentModel.ISupportInitialize).BeginInit()
Me.SuspendLayout()
'
'__dgvListado
'
Me.__dgvListado.AllowUserToAddRows = false
Me.__dgvListado.AllowUserToDeleteRows = false
Me.__dgvListado.AllowUserToResizeRows = false
Me.__dgvListado.BackgroundColor = System.Drawing.Color.White
Me.__dgvListado.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.__dgvListado.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
Me.__dgvListado.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
Me.__dgvListado.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
Me.__dgvListado.ColumnHeadersHeight = 33
Me.__dgvListado.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
Me.__dgvListado.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.__colTXT40})
Me.__dgvListado.Dock = System.Windows.Forms.DockStyle.Fill
Me.__dgvListado.EnableHeadersVisualStyles = false
Me.__dgvListado.Location = New System.Drawing.Point(0, 25)
Me.__dgvListado.Margin = New System.Windows.Forms.Padding(10)
Me.__dgvListado.MultiSelect = false
Me.__dgvListado.Name = "__dgvListado"
Me.__dgvListado.RowHeadersVisible = false
Me.__dgvListado.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
DataGridViewCellStyle4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.__dgvListado.RowsDefaultCellStyle = DataGridViewCellStyle4
Me.__dgvListado.RowTemplate.Height = 18
Me.__dgvListado.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
Me.__dgvListado.ShowCellToolTips = false
Me.__dgvListado.ShowEditingIcon = false
Me.__dgvListado.Size = New System.Drawing.Size(841, 440)
Me.__dgvListado.TabIndex = 7
'
'__colTXT40
'
DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
Me.__colTXT40.DefaultCellStyle = DataGridViewCellStyle5
Me.__colTXT40.HeaderText = "TXT40"
Me.__colTXT40.Name = "__colTXT40"
'
'__tlsHead
'
Me.__tlsHead.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
Me.__tlsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
Me.__tlsHead.Location = New System.Drawing.Point(0, 0)
Me.__tlsHead.Name = "__tlsHead"
Me.__tlsHead.ShowItemToolTips = false
Me.__tlsHead.Size = New System.Drawing.Size(841, 25)
Me.__tlsHead.TabIndex = 8
'
'es
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
Me.BackColor = System.Drawing.Color.White
Me.Controls.Add(Me.__dgvListado)
Me.Controls.Add(Me.__tlsHead)
Me.Name = "es"
Me.Size = New System.Drawing.Size(841, 465)
CType(Me.__dgvListado, System.ComponentModel.ISupportInitialize).EndInit()
Me.ResumeLayout(false)
Me.PerformLayout

End Sub
    Friend WithEvents __dgvListado As System.Windows.Forms.DataGridView
    Friend WithEvents __colTXT40 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents __tlsHead As System.Windows.Forms.ToolStrip
End Class
