Partial Class ObjectListControl2
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvResultado = New System.Windows.Forms.DataGridView()
        Me.ColID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ts = New System.Windows.Forms.ToolStrip()
        Me.tmr = New System.Windows.Forms.Timer(Me.components)
        Me.ocxBuscar = New DrataLor.ocxBuscar()
        Me.pnlEspacioBotones = New System.Windows.Forms.Panel()
        Me.pnlBarra = New System.Windows.Forms.Panel()
        Me.pnlBarraInferior = New System.Windows.Forms.Panel()
        Me.lblContador = New System.Windows.Forms.Label()
        Me.lblEstado = New System.Windows.Forms.Label()
        CType(Me.dgvResultado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBarra.SuspendLayout()
        Me.pnlBarraInferior.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvResultado
        '
        Me.dgvResultado.AllowUserToAddRows = False
        Me.dgvResultado.AllowUserToDeleteRows = False
        Me.dgvResultado.AllowUserToResizeRows = False
        Me.dgvResultado.BackgroundColor = System.Drawing.Color.White
        Me.dgvResultado.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvResultado.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgvResultado.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResultado.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvResultado.ColumnHeadersHeight = 33
        Me.dgvResultado.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvResultado.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColID})
        Me.dgvResultado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvResultado.EnableHeadersVisualStyles = False
        Me.dgvResultado.Location = New System.Drawing.Point(0, 65)
        Me.dgvResultado.Margin = New System.Windows.Forms.Padding(10)
        Me.dgvResultado.MultiSelect = False
        Me.dgvResultado.Name = "dgvResultado"
        Me.dgvResultado.RowHeadersVisible = False
        Me.dgvResultado.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvResultado.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvResultado.RowTemplate.Height = 18
        Me.dgvResultado.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvResultado.ShowCellToolTips = False
        Me.dgvResultado.ShowEditingIcon = False
        Me.dgvResultado.Size = New System.Drawing.Size(717, 394)
        Me.dgvResultado.TabIndex = 0
        '
        'ColID
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ColID.DefaultCellStyle = DataGridViewCellStyle2
        Me.ColID.HeaderText = "ID"
        Me.ColID.Name = "ColID"
        '
        'ts
        '
        Me.ts.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ts.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ts.Location = New System.Drawing.Point(0, 0)
        Me.ts.Name = "ts"
        Me.ts.ShowItemToolTips = False
        Me.ts.Size = New System.Drawing.Size(717, 25)
        Me.ts.TabIndex = 10
        '
        'ocxBuscar
        '
        Me.ocxBuscar.BackColor = System.Drawing.Color.White
        Me.ocxBuscar.Dock = System.Windows.Forms.DockStyle.Top
        Me.ocxBuscar.Location = New System.Drawing.Point(0, 25)
        Me.ocxBuscar.Name = "ocxBuscar"
        Me.ocxBuscar.Size = New System.Drawing.Size(717, 40)
        Me.ocxBuscar.TabIndex = 11
        '
        'pnlEspacioBotones
        '
        Me.pnlEspacioBotones.BackColor = System.Drawing.Color.Black
        Me.pnlEspacioBotones.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlEspacioBotones.Location = New System.Drawing.Point(0, 459)
        Me.pnlEspacioBotones.Name = "pnlEspacioBotones"
        Me.pnlEspacioBotones.Size = New System.Drawing.Size(717, 1)
        Me.pnlEspacioBotones.TabIndex = 41
        '
        'pnlBarra
        '
        Me.pnlBarra.AutoSize = True
        Me.pnlBarra.Controls.Add(Me.pnlBarraInferior)
        Me.pnlBarra.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBarra.Location = New System.Drawing.Point(0, 460)
        Me.pnlBarra.Name = "pnlBarra"
        Me.pnlBarra.Size = New System.Drawing.Size(717, 25)
        Me.pnlBarra.TabIndex = 42
        '
        'pnlBarraInferior
        '
        Me.pnlBarraInferior.Controls.Add(Me.lblContador)
        Me.pnlBarraInferior.Controls.Add(Me.lblEstado)
        Me.pnlBarraInferior.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBarraInferior.Location = New System.Drawing.Point(0, 0)
        Me.pnlBarraInferior.Name = "pnlBarraInferior"
        Me.pnlBarraInferior.Size = New System.Drawing.Size(717, 25)
        Me.pnlBarraInferior.TabIndex = 5
        '
        'lblContador
        '
        Me.lblContador.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContador.Location = New System.Drawing.Point(122, 0)
        Me.lblContador.Name = "lblContador"
        Me.lblContador.Size = New System.Drawing.Size(90, 25)
        Me.lblContador.TabIndex = 7
        Me.lblContador.Text = "-"
        Me.lblContador.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEstado
        '
        Me.lblEstado.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblEstado.Location = New System.Drawing.Point(0, 0)
        Me.lblEstado.Name = "lblEstado"
        Me.lblEstado.Size = New System.Drawing.Size(122, 25)
        Me.lblEstado.TabIndex = 4
        Me.lblEstado.Text = "0/0"
        Me.lblEstado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ObjectListControl2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.dgvResultado)
        Me.Controls.Add(Me.pnlEspacioBotones)
        Me.Controls.Add(Me.ocxBuscar)
        Me.Controls.Add(Me.ts)
        Me.Controls.Add(Me.pnlBarra)
        Me.Name = "ObjectListControl2"
        Me.Size = New System.Drawing.Size(717, 485)
        CType(Me.dgvResultado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBarra.ResumeLayout(False)
        Me.pnlBarraInferior.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvResultado As System.Windows.Forms.DataGridView
    Friend WithEvents ColID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ts As System.Windows.Forms.ToolStrip
    Friend WithEvents tmr As System.Windows.Forms.Timer
    Friend WithEvents ocxBuscar As DrataLor.ocxBuscar
    Friend WithEvents pnlEspacioBotones As System.Windows.Forms.Panel
    Friend WithEvents pnlBarra As System.Windows.Forms.Panel
    Friend WithEvents pnlBarraInferior As System.Windows.Forms.Panel
    Friend WithEvents lblContador As System.Windows.Forms.Label
    Friend WithEvents lblEstado As System.Windows.Forms.Label

End Class
