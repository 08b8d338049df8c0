<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class ObjectListControl4
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'Requerido por el Diseñador de Windows Forms
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Friend WithEvents ToolStrip_Botones As System.Windows.Forms.ToolStrip
    Friend WithEvents DataGridView_Indice As System.Windows.Forms.DataGridView
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim estiloCaracteristica As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim estiloItem As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip_Botones = New System.Windows.Forms.ToolStrip()
        Me.DataGridView_Indice = New System.Windows.Forms.DataGridView()
        CType(Me.DataGridView_Indice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip_Botones
        '
        Me.ToolStrip_Botones.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip_Botones.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_Botones.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip_Botones.Name = "ToolStrip_Botones"
        Me.ToolStrip_Botones.ShowItemToolTips = False
        Me.ToolStrip_Botones.Size = New System.Drawing.Size(674, 25)
        Me.ToolStrip_Botones.TabIndex = 3
        '
        'DataGridView_Indice
        '
        Me.DataGridView_Indice.AllowUserToAddRows = False
        Me.DataGridView_Indice.AllowUserToDeleteRows = False
        Me.DataGridView_Indice.AllowUserToResizeRows = False
        Me.DataGridView_Indice.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView_Indice.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView_Indice.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.DataGridView_Indice.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        estiloCaracteristica.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        estiloCaracteristica.BackColor = System.Drawing.SystemColors.Control
        estiloCaracteristica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        estiloCaracteristica.ForeColor = System.Drawing.SystemColors.WindowText
        estiloCaracteristica.SelectionBackColor = System.Drawing.SystemColors.Highlight
        estiloCaracteristica.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        estiloCaracteristica.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_Indice.ColumnHeadersDefaultCellStyle = estiloCaracteristica
        Me.DataGridView_Indice.ColumnHeadersHeight = 33
        Me.DataGridView_Indice.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView_Indice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_Indice.EnableHeadersVisualStyles = False
        Me.DataGridView_Indice.Location = New System.Drawing.Point(0, 25)
        Me.DataGridView_Indice.Margin = New System.Windows.Forms.Padding(10)
        Me.DataGridView_Indice.MultiSelect = False
        Me.DataGridView_Indice.Name = "DataGridView_Indice"
        Me.DataGridView_Indice.RowHeadersVisible = False
        Me.DataGridView_Indice.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        estiloItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView_Indice.RowsDefaultCellStyle = estiloItem
        Me.DataGridView_Indice.RowTemplate.Height = 18
        Me.DataGridView_Indice.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView_Indice.ShowCellToolTips = False
        Me.DataGridView_Indice.ShowEditingIcon = False
        Me.DataGridView_Indice.Size = New System.Drawing.Size(674, 418)
        Me.DataGridView_Indice.TabIndex = 4
        '
        'ObjectListControl4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.DataGridView_Indice)
        Me.Controls.Add(Me.ToolStrip_Botones)
        Me.DoubleBuffered = True
        Me.Name = "ListadoVertical"
        Me.Size = New System.Drawing.Size(674, 443)
        CType(Me.DataGridView_Indice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
