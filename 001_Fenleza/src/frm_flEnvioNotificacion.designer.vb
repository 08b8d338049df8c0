<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_flEnvioNotificacion
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tlsBarra = New System.Windows.Forms.ToolStrip()
        Me.pnlTabEncabezado = New System.Windows.Forms.Panel()
        Me.txtMensaje = New System.Windows.Forms.TextBox()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.pnlEncabezado = New System.Windows.Forms.Panel()
        Me.lblListado = New System.Windows.Forms.Label()
        Me.dgvListado = New System.Windows.Forms.DataGridView()
        Me.lblCC = New System.Windows.Forms.Label()
        Me.pnlTabEncabezado.SuspendLayout()
        Me.pnlEncabezado.SuspendLayout()
        CType(Me.dgvListado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlsBarra
        '
        Me.tlsBarra.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tlsBarra.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsBarra.Location = New System.Drawing.Point(10, 10)
        Me.tlsBarra.Name = StringDecoder.GetString(-943681590)
        Me.tlsBarra.ShowItemToolTips = False
        Me.tlsBarra.Size = New System.Drawing.Size(606, 25)
        Me.tlsBarra.TabIndex = 21
        '
        'pnlTabEncabezado
        '
        Me.pnlTabEncabezado.Controls.Add(Me.txtMensaje)
        Me.pnlTabEncabezado.Controls.Add(Me.lblMensaje)
        Me.pnlTabEncabezado.Controls.Add(Me.pnlEncabezado)
        Me.pnlTabEncabezado.Controls.Add(Me.lblCC)
        Me.pnlTabEncabezado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTabEncabezado.Location = New System.Drawing.Point(10, 35)
        Me.pnlTabEncabezado.Name = StringDecoder.GetString(-943681594)
        Me.pnlTabEncabezado.Size = New System.Drawing.Size(606, 255)
        Me.pnlTabEncabezado.TabIndex = 22
        '
        'txtMensaje
        '
        Me.txtMensaje.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMensaje.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtMensaje.Location = New System.Drawing.Point(0, 104)
        Me.txtMensaje.MaxLength = 500
        Me.txtMensaje.Multiline = True
        Me.txtMensaje.Name = StringDecoder.GetString(-943669537)
        Me.txtMensaje.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMensaje.Size = New System.Drawing.Size(606, 138)
        Me.txtMensaje.TabIndex = 1
        '
        'lblMensaje
        '
        Me.lblMensaje.AutoSize = True
        Me.lblMensaje.Location = New System.Drawing.Point(-3, 88)
        Me.lblMensaje.Name = StringDecoder.GetString(-943667754)
        Me.lblMensaje.Size = New System.Drawing.Size(47, 13)
        Me.lblMensaje.TabIndex = 2
        Me.lblMensaje.Text = StringDecoder.GetString(-943710376)
        '
        'pnlEncabezado
        '
        Me.pnlEncabezado.Controls.Add(Me.lblListado)
        Me.pnlEncabezado.Controls.Add(Me.dgvListado)
        Me.pnlEncabezado.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEncabezado.Location = New System.Drawing.Point(0, 0)
        Me.pnlEncabezado.Name = StringDecoder.GetString(-943579770)
        Me.pnlEncabezado.Size = New System.Drawing.Size(606, 74)
        Me.pnlEncabezado.TabIndex = 0
        '
        'lblListado
        '
        Me.lblListado.AutoSize = True
        Me.lblListado.Location = New System.Drawing.Point(3, 6)
        Me.lblListado.Name = StringDecoder.GetString(-943676299)
        Me.lblListado.Size = New System.Drawing.Size(130, 13)
        Me.lblListado.TabIndex = 3
        Me.lblListado.Text = StringDecoder.GetString(-943579736)
        '
        'dgvListado
        '
        Me.dgvListado.AllowUserToAddRows = False
        Me.dgvListado.AllowUserToDeleteRows = False
        Me.dgvListado.AllowUserToResizeRows = False
        Me.dgvListado.BackgroundColor = System.Drawing.Color.White
        Me.dgvListado.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgvListado.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvListado.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvListado.ColumnHeadersHeight = 33
        Me.dgvListado.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvListado.ColumnHeadersVisible = False
        Me.dgvListado.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgvListado.EnableHeadersVisualStyles = False
        Me.dgvListado.Location = New System.Drawing.Point(0, 24)
        Me.dgvListado.Margin = New System.Windows.Forms.Padding(10)
        Me.dgvListado.Name = StringDecoder.GetString(-943671930)
        Me.dgvListado.RowHeadersVisible = False
        Me.dgvListado.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvListado.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvListado.RowTemplate.Height = 18
        Me.dgvListado.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvListado.ShowCellToolTips = False
        Me.dgvListado.ShowEditingIcon = False
        Me.dgvListado.Size = New System.Drawing.Size(606, 50)
        Me.dgvListado.StandardTab = True
        Me.dgvListado.TabIndex = 0
        '
        'lblCC
        '
        Me.lblCC.AutoSize = True
        Me.lblCC.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblCC.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCC.Location = New System.Drawing.Point(0, 242)
        Me.lblCC.Name = StringDecoder.GetString(-943579702)
        Me.lblCC.Size = New System.Drawing.Size(115, 13)
        Me.lblCC.TabIndex = 3
        Me.lblCC.Text = StringDecoder.GetString(-943579693)
        '
        'frm_flEnvioNotificacion
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(626, 300)
        Me.Controls.Add(Me.pnlTabEncabezado)
        Me.Controls.Add(Me.tlsBarra)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.GetString(-943579651)
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = StringDecoder.GetString(-943580133)
        Me.pnlTabEncabezado.ResumeLayout(False)
        Me.pnlTabEncabezado.PerformLayout()
        Me.pnlEncabezado.ResumeLayout(False)
        Me.pnlEncabezado.PerformLayout()
        CType(Me.dgvListado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tlsBarra As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlTabEncabezado As System.Windows.Forms.Panel
    Friend WithEvents pnlEncabezado As System.Windows.Forms.Panel
    Friend WithEvents dgvListado As System.Windows.Forms.DataGridView
    Friend WithEvents txtMensaje As System.Windows.Forms.TextBox
    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents lblListado As System.Windows.Forms.Label
    Friend WithEvents lblCC As System.Windows.Forms.Label
End Class
