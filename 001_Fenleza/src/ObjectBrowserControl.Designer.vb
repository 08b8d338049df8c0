<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ObjectBrowserControl
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dtgListado As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tbMenu As System.Windows.Forms.ToolStrip
    Friend WithEvents tmrActualizador As System.Windows.Forms.Timer
    Friend WithEvents ocxCMD As DrataLor.ocxComandos
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlContOpciones As System.Windows.Forms.Panel
    Friend WithEvents pnlOcultable As System.Windows.Forms.Panel

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.dtgListado = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tbMenu = New System.Windows.Forms.ToolStrip
        Me.tmrActualizador = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.pnlContOpciones = New System.Windows.Forms.Panel
        Me.ocxCMD = New DrataLor.ocxComandos
        Me.pnlOcultable = New System.Windows.Forms.Panel
        CType(Me.dtgListado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.pnlOcultable.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtgListado
        '
        Me.dtgListado.AllowUserToAddRows = False
        Me.dtgListado.AllowUserToDeleteRows = False
        Me.dtgListado.AllowUserToResizeRows = False
        Me.dtgListado.BackgroundColor = System.Drawing.Color.White
        Me.dtgListado.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dtgListado.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dtgListado.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dtgListado.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dtgListado.ColumnHeadersHeight = 33
        Me.dtgListado.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dtgListado.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
        Me.dtgListado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtgListado.EnableHeadersVisualStyles = False
        Me.dtgListado.Location = New System.Drawing.Point(0, 60)
        Me.dtgListado.Margin = New System.Windows.Forms.Padding(10)
        Me.dtgListado.Name = "dtgListado"
        Me.dtgListado.RowHeadersVisible = False
        Me.dtgListado.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtgListado.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dtgListado.RowTemplate.Height = 18
        Me.dtgListado.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dtgListado.ShowCellToolTips = False
        Me.dtgListado.ShowEditingIcon = False
        Me.dtgListado.Size = New System.Drawing.Size(989, 493)
        Me.dtgListado.TabIndex = 3
        '
        'Column1
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        '
        'tbMenu
        '
        Me.tbMenu.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tbMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tbMenu.Location = New System.Drawing.Point(0, 0)
        Me.tbMenu.Name = "tbMenu"
        Me.tbMenu.ShowItemToolTips = False
        Me.tbMenu.Size = New System.Drawing.Size(989, 25)
        Me.tbMenu.TabIndex = 4
        '
        'tmrActualizador
        '
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pnlContOpciones)
        Me.Panel2.Location = New System.Drawing.Point(94, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel2.Size = New System.Drawing.Size(260, 300)
        Me.Panel2.TabIndex = 23
        '
        'pnlContOpciones
        '
        Me.pnlContOpciones.AutoScroll = True
        Me.pnlContOpciones.BackColor = System.Drawing.Color.White
        Me.pnlContOpciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlContOpciones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContOpciones.Location = New System.Drawing.Point(3, 3)
        Me.pnlContOpciones.Name = "pnlContOpciones"
        Me.pnlContOpciones.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.pnlContOpciones.Size = New System.Drawing.Size(254, 294)
        Me.pnlContOpciones.TabIndex = 3
        '
        'ocxCMD
        '
        Me.ocxCMD.BackColor = System.Drawing.Color.White
        Me.ocxCMD.Dock = System.Windows.Forms.DockStyle.Top
        Me.ocxCMD.Location = New System.Drawing.Point(0, 25)
        Me.ocxCMD.MaximumSize = New System.Drawing.Size(0, 35)
        Me.ocxCMD.MinimumSize = New System.Drawing.Size(0, 35)
        Me.ocxCMD.Name = "ocxCMD"
        Me.ocxCMD.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.ocxCMD.Size = New System.Drawing.Size(989, 35)
        Me.ocxCMD.TabIndex = 5
        Me.ocxCMD.TabStop = False
        '
        'pnlOcultable
        '
        Me.pnlOcultable.Controls.Add(Me.Panel2)
        Me.pnlOcultable.Location = New System.Drawing.Point(166, 66)
        Me.pnlOcultable.Name = "pnlOcultable"
        Me.pnlOcultable.Size = New System.Drawing.Size(659, 393)
        Me.pnlOcultable.TabIndex = 24
        Me.pnlOcultable.Visible = False
        '
        'ObjectBrowserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlOcultable)
        Me.Controls.Add(Me.dtgListado)
        Me.Controls.Add(Me.ocxCMD)
        Me.Controls.Add(Me.tbMenu)
        Me.Name = "ObjectBrowserControl"
        Me.Size = New System.Drawing.Size(989, 553)
        CType(Me.dtgListado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.pnlOcultable.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
