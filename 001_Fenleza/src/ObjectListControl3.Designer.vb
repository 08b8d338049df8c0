<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ObjectListControl3
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.colCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabMain = New System.Windows.Forms.DataGridView()
        Me.tabMenu = New System.Windows.Forms.ToolStrip()
        Me.Timer_Scroll = New System.Windows.Forms.Timer(Me.components)
        Me.pnlPie = New System.Windows.Forms.Panel()
        Me.pnlDerechaPie = New System.Windows.Forms.Panel()
        Me.lblTotalRegistros = New System.Windows.Forms.Label()
        Me.lblRegistros_Titulo = New System.Windows.Forms.Label()
        Me.ocxBuscar = New DrataLor.ocxBuscar()
        Me.ocxComandos = New DrataLor.ocxComandos()
        Me.pnlAbajo = New System.Windows.Forms.Panel()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPie.SuspendLayout()
        Me.pnlDerechaPie.SuspendLayout()
        Me.SuspendLayout()
        '
        'colCliente
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colCliente.DefaultCellStyle = DataGridViewCellStyle6
        Me.colCliente.HeaderText = "Cliente 0"
        Me.colCliente.Name = "colCliente"
        '
        'tabMain
        '
        Me.tabMain.AllowUserToAddRows = False
        Me.tabMain.AllowUserToDeleteRows = False
        Me.tabMain.AllowUserToResizeRows = False
        Me.tabMain.BackgroundColor = System.Drawing.Color.White
        Me.tabMain.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tabMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.tabMain.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tabMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.tabMain.ColumnHeadersHeight = 33
        Me.tabMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.tabMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCliente})
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.EnableHeadersVisualStyles = False
        Me.tabMain.Location = New System.Drawing.Point(0, 100)
        Me.tabMain.Margin = New System.Windows.Forms.Padding(10)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.RowHeadersVisible = False
        Me.tabMain.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabMain.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.tabMain.RowTemplate.Height = 18
        Me.tabMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.tabMain.ShowCellToolTips = False
        Me.tabMain.ShowEditingIcon = False
        Me.tabMain.Size = New System.Drawing.Size(651, 326)
        Me.tabMain.StandardTab = True
        Me.tabMain.TabIndex = 0
        '
        'tabMenu
        '
        Me.tabMenu.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tabMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tabMenu.Location = New System.Drawing.Point(0, 0)
        Me.tabMenu.Name = "tabMenu"
        Me.tabMenu.ShowItemToolTips = False
        Me.tabMenu.Size = New System.Drawing.Size(651, 25)
        Me.tabMenu.TabIndex = 3
        '
        'pnlPie
        '
        Me.pnlPie.AutoSize = True
        Me.pnlPie.Controls.Add(Me.pnlDerechaPie)
        Me.pnlPie.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPie.Location = New System.Drawing.Point(0, 427)
        Me.pnlPie.Name = "pnlPie"
        Me.pnlPie.Size = New System.Drawing.Size(651, 25)
        Me.pnlPie.TabIndex = 16
        '
        'pnlDerechaPie
        '
        Me.pnlDerechaPie.Controls.Add(Me.lblTotalRegistros)
        Me.pnlDerechaPie.Controls.Add(Me.lblRegistros_Titulo)
        Me.pnlDerechaPie.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlDerechaPie.Location = New System.Drawing.Point(0, 0)
        Me.pnlDerechaPie.Name = "pnlDerechaPie"
        Me.pnlDerechaPie.Size = New System.Drawing.Size(651, 25)
        Me.pnlDerechaPie.TabIndex = 5
        '
        'lblTotalRegistros
        '
        Me.lblTotalRegistros.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTotalRegistros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalRegistros.Location = New System.Drawing.Point(122, 0)
        Me.lblTotalRegistros.Name = "lblTotalRegistros"
        Me.lblTotalRegistros.Size = New System.Drawing.Size(90, 25)
        Me.lblTotalRegistros.TabIndex = 7
        Me.lblTotalRegistros.Text = "0"
        Me.lblTotalRegistros.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRegistros_Titulo
        '
        Me.lblRegistros_Titulo.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblRegistros_Titulo.Location = New System.Drawing.Point(0, 0)
        Me.lblRegistros_Titulo.Name = "lblRegistros_Titulo"
        Me.lblRegistros_Titulo.Size = New System.Drawing.Size(122, 25)
        Me.lblRegistros_Titulo.TabIndex = 4
        Me.lblRegistros_Titulo.Text = "Registros encontrados:"
        Me.lblRegistros_Titulo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ocxBuscar
        '
        Me.ocxBuscar.BackColor = System.Drawing.Color.White
        Me.ocxBuscar.Dock = System.Windows.Forms.DockStyle.Top
        Me.ocxBuscar.Location = New System.Drawing.Point(0, 60)
        Me.ocxBuscar.Name = "ocxBuscar"
        Me.ocxBuscar.Size = New System.Drawing.Size(651, 40)
        Me.ocxBuscar.TabIndex = 1
        '
        'ocxComandos
        '
        Me.ocxComandos.BackColor = System.Drawing.Color.White
        Me.ocxComandos.Dock = System.Windows.Forms.DockStyle.Top
        Me.ocxComandos.Location = New System.Drawing.Point(0, 25)
        Me.ocxComandos.MaximumSize = New System.Drawing.Size(0, 35)
        Me.ocxComandos.MinimumSize = New System.Drawing.Size(0, 35)
        Me.ocxComandos.Name = "ocxComandos"
        Me.ocxComandos.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.ocxComandos.Size = New System.Drawing.Size(651, 35)
        Me.ocxComandos.TabIndex = 2
        Me.ocxComandos.TabStop = False
        '
        'pnlAbajo
        '
        Me.pnlAbajo.BackColor = System.Drawing.Color.Black
        Me.pnlAbajo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlAbajo.Location = New System.Drawing.Point(0, 426)
        Me.pnlAbajo.Name = "pnlAbajo"
        Me.pnlAbajo.Size = New System.Drawing.Size(651, 1)
        Me.pnlAbajo.TabIndex = 40
        '
        'ObjectListControl3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.pnlAbajo)
        Me.Controls.Add(Me.ocxBuscar)
        Me.Controls.Add(Me.pnlPie)
        Me.Controls.Add(Me.ocxComandos)
        Me.Controls.Add(Me.tabMenu)
        Me.DoubleBuffered = True
        Me.Name = "ObjectListControl3"
        Me.Size = New System.Drawing.Size(651, 452)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPie.ResumeLayout(False)
        Me.pnlDerechaPie.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents colCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tabMain As System.Windows.Forms.DataGridView
    Friend WithEvents tabMenu As System.Windows.Forms.ToolStrip
    Friend WithEvents Timer_Scroll As System.Windows.Forms.Timer
    Friend WithEvents ocxComandos As DrataLor.ocxComandos
    Friend WithEvents pnlPie As Panel
    Friend WithEvents pnlDerechaPie As Panel
    Friend WithEvents lblTotalRegistros As Label
    Friend WithEvents lblRegistros_Titulo As Label
    Friend WithEvents ocxBuscar As DrataLor.ocxBuscar
    Friend WithEvents pnlAbajo As Panel
End Class
