<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class HostPanelControl
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tlsPie = New System.Windows.Forms.ToolStrip()
        Me.pnlInformativo = New System.Windows.Forms.Panel()
        Me.pnlContenidoTarjetas = New System.Windows.Forms.Panel()
        Me.pnlContenedorTarjetas = New System.Windows.Forms.Panel()
        Me.pnlOculto = New System.Windows.Forms.Panel()
        Me.cmbCategorias = New System.Windows.Forms.ComboBox()
        Me.pnlInformativo.SuspendLayout()
        Me.pnlContenidoTarjetas.SuspendLayout()
        Me.pnlOculto.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlsPie
        '
        Me.tlsPie.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tlsPie.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsPie.Location = New System.Drawing.Point(0, 0)
        Me.tlsPie.Name = "tlsPie"
        Me.tlsPie.ShowItemToolTips = False
        Me.tlsPie.Size = New System.Drawing.Size(724, 25)
        Me.tlsPie.TabIndex = 9
        '
        'pnlInformativo
        '
        Me.pnlInformativo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlInformativo.Controls.Add(Me.pnlContenidoTarjetas)
        Me.pnlInformativo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInformativo.Location = New System.Drawing.Point(0, 59)
        Me.pnlInformativo.Name = "pnlInformativo"
        Me.pnlInformativo.Size = New System.Drawing.Size(724, 480)
        Me.pnlInformativo.TabIndex = 10
        '
        'pnlContenidoTarjetas
        '
        Me.pnlContenidoTarjetas.Controls.Add(Me.pnlContenedorTarjetas)
        Me.pnlContenidoTarjetas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContenidoTarjetas.Location = New System.Drawing.Point(0, 0)
        Me.pnlContenidoTarjetas.Name = "pnlContenidoTarjetas"
        Me.pnlContenidoTarjetas.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlContenidoTarjetas.Size = New System.Drawing.Size(724, 480)
        Me.pnlContenidoTarjetas.TabIndex = 4
        '
        'pnlContenedorTarjetas
        '
        Me.pnlContenedorTarjetas.AutoScroll = True
        Me.pnlContenedorTarjetas.BackColor = System.Drawing.Color.White
        Me.pnlContenedorTarjetas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlContenedorTarjetas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContenedorTarjetas.Location = New System.Drawing.Point(10, 10)
        Me.pnlContenedorTarjetas.Name = "pnlContenedorTarjetas"
        Me.pnlContenedorTarjetas.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlContenedorTarjetas.Size = New System.Drawing.Size(704, 460)
        Me.pnlContenedorTarjetas.TabIndex = 7
        '
        'pnlOculto
        '
        Me.pnlOculto.AutoSize = True
        Me.pnlOculto.BackColor = System.Drawing.Color.White
        Me.pnlOculto.Controls.Add(Me.cmbCategorias)
        Me.pnlOculto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOculto.Location = New System.Drawing.Point(0, 25)
        Me.pnlOculto.Name = "pnlOculto"
        Me.pnlOculto.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlOculto.Size = New System.Drawing.Size(724, 34)
        Me.pnlOculto.TabIndex = 11
        Me.pnlOculto.TabStop = True
        '
        'cmbCategorias
        '
        Me.cmbCategorias.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCategorias.FormattingEnabled = True
        Me.cmbCategorias.Location = New System.Drawing.Point(10, 5)
        Me.cmbCategorias.Name = "cmbCategorias"
        Me.cmbCategorias.Size = New System.Drawing.Size(465, 21)
        Me.cmbCategorias.TabIndex = 0
        '
        'CatSelectorDoc
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlInformativo)
        Me.Controls.Add(Me.pnlOculto)
        Me.Controls.Add(Me.tlsPie)
        Me.Name = "CatSelectorDoc"
        Me.Size = New System.Drawing.Size(724, 539)
        Me.pnlInformativo.ResumeLayout(False)
        Me.pnlContenidoTarjetas.ResumeLayout(False)
        Me.pnlOculto.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlsPie As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlInformativo As System.Windows.Forms.Panel
    Friend WithEvents pnlContenidoTarjetas As System.Windows.Forms.Panel
    Friend WithEvents pnlContenedorTarjetas As System.Windows.Forms.Panel
    Friend WithEvents pnlOculto As System.Windows.Forms.Panel
    Friend WithEvents cmbCategorias As System.Windows.Forms.ComboBox

End Class
