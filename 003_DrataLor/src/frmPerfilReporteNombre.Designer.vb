<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPerfilReporteNombre
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents tsBarra As System.Windows.Forms.ToolStrip
    Friend WithEvents pnContenido As System.Windows.Forms.Panel
    Friend WithEvents txNombre As System.Windows.Forms.TextBox
    Friend WithEvents lbNombre As System.Windows.Forms.Label
    Friend WithEvents chkPredeterminado As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tsBarra = New System.Windows.Forms.ToolStrip()
        Me.pnContenido = New System.Windows.Forms.Panel()
        Me.chkPredeterminado = New System.Windows.Forms.CheckBox()
        Me.txNombre = New System.Windows.Forms.TextBox()
        Me.lbNombre = New System.Windows.Forms.Label()
        Me.pnContenido.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsBarra
        '
        Me.tsBarra.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tsBarra.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsBarra.Location = New System.Drawing.Point(0, 0)
        Me.tsBarra.Name = "tsBarra"
        Me.tsBarra.ShowItemToolTips = False
        Me.tsBarra.Size = New System.Drawing.Size(479, 25)
        Me.tsBarra.TabIndex = 4
        '
        'pnContenido
        '
        Me.pnContenido.Controls.Add(Me.chkPredeterminado)
        Me.pnContenido.Controls.Add(Me.txNombre)
        Me.pnContenido.Controls.Add(Me.lbNombre)
        Me.pnContenido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnContenido.Location = New System.Drawing.Point(0, 25)
        Me.pnContenido.Name = "pnContenido"
        Me.pnContenido.Size = New System.Drawing.Size(479, 68)
        Me.pnContenido.TabIndex = 5
        '
        'chkPredeterminado
        '
        Me.chkPredeterminado.AutoSize = True
        Me.chkPredeterminado.Location = New System.Drawing.Point(183, 38)
        Me.chkPredeterminado.Name = "chkPredeterminado"
        Me.chkPredeterminado.Size = New System.Drawing.Size(120, 17)
        Me.chkPredeterminado.TabIndex = 2
        Me.chkPredeterminado.Text = ""
        Me.chkPredeterminado.UseVisualStyleBackColor = True
        '
        'txNombre
        '
        Me.txNombre.Location = New System.Drawing.Point(183, 12)
        Me.txNombre.MaxLength = 50
        Me.txNombre.Name = "txNombre"
        Me.txNombre.Size = New System.Drawing.Size(254, 20)
        Me.txNombre.TabIndex = 1
        Me.txNombre.Tag = ""
        '
        'lbNombre
        '
        Me.lbNombre.Location = New System.Drawing.Point(12, 15)
        Me.lbNombre.Name = "lbNombre"
        Me.lbNombre.Size = New System.Drawing.Size(165, 17)
        Me.lbNombre.TabIndex = 0
        Me.lbNombre.Text = ""
        Me.lbNombre.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmPerfilReporteNombre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(479, 93)
        Me.Controls.Add(Me.pnContenido)
        Me.Controls.Add(Me.tsBarra)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPerfilReporteNombre"
        Me.Text = "frmPerfilReporteNombre"
        Me.pnContenido.ResumeLayout(False)
        Me.pnContenido.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
