<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rFolioFiscal
    Inherits Fenleza.frmDatos

    'Descartar invalidaciones de formulario para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RadDataGridFolios = New System.Windows.Forms.DataGridView
        Me.FechaDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BarraBotones = New System.Windows.Forms.ToolStrip
        Me.Panel1.SuspendLayout()
        CType(Me.RadDataGridFolios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.RadDataGridFolios)
        Me.Panel1.Controls.Add(Me.BarraBotones)
        Me.Panel1.Location = New System.Drawing.Point(49, 71)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(460, 259)
        Me.Panel1.TabIndex = 7
        '
        'RadDataGridFolios
        '
        Me.RadDataGridFolios.AllowUserToAddRows = False
        Me.RadDataGridFolios.AllowUserToDeleteRows = False
        Me.RadDataGridFolios.AllowUserToResizeRows = False
        Me.RadDataGridFolios.BackgroundColor = System.Drawing.Color.White
        Me.RadDataGridFolios.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RadDataGridFolios.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.RadDataGridFolios.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RadDataGridFolios.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.RadDataGridFolios.ColumnHeadersHeight = 33
        Me.RadDataGridFolios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.RadDataGridFolios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FechaDataGridViewTextBoxColumn})
        Me.RadDataGridFolios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadDataGridFolios.EnableHeadersVisualStyles = False
        Me.RadDataGridFolios.Location = New System.Drawing.Point(0, 25)
        Me.RadDataGridFolios.Margin = New System.Windows.Forms.Padding(10)
        Me.RadDataGridFolios.MultiSelect = False
        Me.RadDataGridFolios.Name = "RadDataGridFolios"
        Me.RadDataGridFolios.RowHeadersVisible = False
        Me.RadDataGridFolios.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadDataGridFolios.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.RadDataGridFolios.RowTemplate.Height = 18
        Me.RadDataGridFolios.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.RadDataGridFolios.ShowCellToolTips = False
        Me.RadDataGridFolios.ShowEditingIcon = False
        Me.RadDataGridFolios.Size = New System.Drawing.Size(458, 232)
        Me.RadDataGridFolios.TabIndex = 11
        '
        'FechaDataGridViewTextBoxColumn
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.FechaDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle2
        Me.FechaDataGridViewTextBoxColumn.HeaderText = "Fecha"
        Me.FechaDataGridViewTextBoxColumn.Name = "FechaDataGridViewTextBoxColumn"
        '
        'BarraBotones
        '
        Me.BarraBotones.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.BarraBotones.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BarraBotones.Location = New System.Drawing.Point(0, 0)
        Me.BarraBotones.Name = "BarraBotones"
        Me.BarraBotones.ShowItemToolTips = False
        Me.BarraBotones.Size = New System.Drawing.Size(458, 25)
        Me.BarraBotones.TabIndex = 12
        '
        'frm_rFolioFiscal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frm_rFolioFiscal"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.RadDataGridFolios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadDataGridFolios As System.Windows.Forms.DataGridView
    Friend WithEvents FechaDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BarraBotones As System.Windows.Forms.ToolStrip
End Class
