Partial Class RecordGridControl
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Grilla = New System.Windows.Forms.DataGridView
        Me.lblItems = New System.Windows.Forms.Label
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblItemsCaption = New System.Windows.Forms.Label
        Me.FuncionesVentana = New System.Windows.Forms.ToolStrip
        Me.panStatus = New System.Windows.Forms.Panel
        Me.pnlBarraEstado = New System.Windows.Forms.Panel
        CType(Me.Grilla, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panStatus.SuspendLayout()
        Me.pnlBarraEstado.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grilla
        '
        Me.Grilla.AllowUserToAddRows = False
        Me.Grilla.AllowUserToDeleteRows = False
        Me.Grilla.AllowUserToResizeRows = False
        Me.Grilla.BackgroundColor = System.Drawing.Color.White
        Me.Grilla.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Grilla.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.Grilla.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grilla.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.Grilla.ColumnHeadersHeight = 33
        Me.Grilla.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.Grilla.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grilla.EnableHeadersVisualStyles = False
        Me.Grilla.Location = New System.Drawing.Point(0, 25)
        Me.Grilla.Margin = New System.Windows.Forms.Padding(10)
        Me.Grilla.MultiSelect = False
        Me.Grilla.Name = "Grilla"
        Me.Grilla.RowHeadersVisible = False
        Me.Grilla.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grilla.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.Grilla.RowTemplate.Height = 18
        Me.Grilla.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grilla.ShowCellToolTips = False
        Me.Grilla.ShowEditingIcon = False
        Me.Grilla.Size = New System.Drawing.Size(831, 391)
        Me.Grilla.TabIndex = 41
        '
        'lblItems
        '
        Me.lblItems.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblItems.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItems.Location = New System.Drawing.Point(122, 0)
        Me.lblItems.Name = "lblItems"
        Me.lblItems.Size = New System.Drawing.Size(90, 25)
        Me.lblItems.TabIndex = 7
        Me.lblItems.Text = "0"
        Me.lblItems.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Timer
        '
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 416)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(831, 1)
        Me.Panel2.TabIndex = 44
        '
        'lblItemsCaption
        '
        Me.lblItemsCaption.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblItemsCaption.Location = New System.Drawing.Point(0, 0)
        Me.lblItemsCaption.Name = "lblItemsCaption"
        Me.lblItemsCaption.Size = New System.Drawing.Size(122, 25)
        Me.lblItemsCaption.TabIndex = 4
        Me.lblItemsCaption.Text = "Items mostrados:"
        Me.lblItemsCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FuncionesVentana
        '
        Me.FuncionesVentana.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.FuncionesVentana.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.FuncionesVentana.Location = New System.Drawing.Point(0, 0)
        Me.FuncionesVentana.Name = "FuncionesVentana"
        Me.FuncionesVentana.ShowItemToolTips = False
        Me.FuncionesVentana.Size = New System.Drawing.Size(831, 25)
        Me.FuncionesVentana.TabIndex = 42
        '
        'panStatus
        '
        Me.panStatus.AutoSize = True
        Me.panStatus.Controls.Add(Me.pnlBarraEstado)
        Me.panStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panStatus.Location = New System.Drawing.Point(0, 417)
        Me.panStatus.Name = "panStatus"
        Me.panStatus.Size = New System.Drawing.Size(831, 25)
        Me.panStatus.TabIndex = 43
        '
        'pnlBarraEstado
        '
        Me.pnlBarraEstado.Controls.Add(Me.lblItems)
        Me.pnlBarraEstado.Controls.Add(Me.lblItemsCaption)
        Me.pnlBarraEstado.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBarraEstado.Location = New System.Drawing.Point(0, 0)
        Me.pnlBarraEstado.Name = "pnlBarraEstado"
        Me.pnlBarraEstado.Size = New System.Drawing.Size(831, 25)
        Me.pnlBarraEstado.TabIndex = 5
        '
        'BuscadorDatosMultiples
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Grilla)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.FuncionesVentana)
        Me.Controls.Add(Me.panStatus)
        Me.Name = "BuscadorDatosMultiples"
        Me.Size = New System.Drawing.Size(831, 442)
        CType(Me.Grilla, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panStatus.ResumeLayout(False)
        Me.pnlBarraEstado.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Grilla As System.Windows.Forms.DataGridView
    Friend WithEvents lblItems As System.Windows.Forms.Label
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblItemsCaption As System.Windows.Forms.Label
    Friend WithEvents FuncionesVentana As System.Windows.Forms.ToolStrip
    Friend WithEvents panStatus As System.Windows.Forms.Panel
    Friend WithEvents pnlBarraEstado As System.Windows.Forms.Panel

End Class
