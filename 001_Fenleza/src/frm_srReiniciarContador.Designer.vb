<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_srReiniciarContador
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tsMenu = New System.Windows.Forms.ToolStrip()
        Me.pnlCaptura = New System.Windows.Forms.Panel()
        Me.CapturaLineas = New objCaptura.Captura()
        Me.lblEncabezadoNombre = New System.Windows.Forms.Label()
        Me.lblEncabezadoTitulo = New System.Windows.Forms.Label()
        Me.dtpFechaHora = New System.Windows.Forms.Button()
        Me.pnlCaptura.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMenu
        '
        Me.tsMenu.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tsMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMenu.Location = New System.Drawing.Point(0, 0)
        Me.tsMenu.Name = "tsMenu"
        Me.tsMenu.ShowItemToolTips = False
        Me.tsMenu.Size = New System.Drawing.Size(649, 25)
        Me.tsMenu.TabIndex = 27
        '
        'pnlCaptura
        '
        Me.pnlCaptura.Controls.Add(Me.dtpFechaHora)
        Me.pnlCaptura.Controls.Add(Me.lblEncabezadoTitulo)
        Me.pnlCaptura.Controls.Add(Me.lblEncabezadoNombre)
        Me.pnlCaptura.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCaptura.Location = New System.Drawing.Point(0, 25)
        Me.pnlCaptura.Name = "pnlCaptura"
        Me.pnlCaptura.Size = New System.Drawing.Size(649, 74)
        Me.pnlCaptura.TabIndex = 28
        '
        'CapturaLineas
        '
        Me.CapturaLineas.BackColor = System.Drawing.SystemColors.Control
        Me.CapturaLineas.Bloqueado = False
        Me.CapturaLineas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CapturaLineas.ColorFondo = System.Drawing.Color.Empty
        Me.CapturaLineas.ColorTitulo = System.Drawing.Color.Empty
        Me.CapturaLineas.ColumnaSeleccionada = 0
        Me.CapturaLineas.Dibujar = False
        Me.CapturaLineas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CapturaLineas.LineaSeleccionada = 0
        Me.CapturaLineas.Location = New System.Drawing.Point(0, 99)
        Me.CapturaLineas.Margin = New System.Windows.Forms.Padding(0)
        Me.CapturaLineas.Name = "CapturaLineas"
        Me.CapturaLineas.NombreColumnaSeleccionada = String.Empty
        Me.CapturaLineas.Size = New System.Drawing.Size(649, 172)
        Me.CapturaLineas.TabIndex = 29
        '
        'lblEncabezadoNombre
        '
        Me.lblEncabezadoNombre.Location = New System.Drawing.Point(12, 9)
        Me.lblEncabezadoNombre.Name = "lblEncabezadoNombre"
        Me.lblEncabezadoNombre.Size = New System.Drawing.Size(400, 37)
        Me.lblEncabezadoNombre.TabIndex = 0
        Me.lblEncabezadoNombre.Text = "Reiniciar contadores de la falla:"
        '
        'lblEncabezadoTitulo
        '
        Me.lblEncabezadoTitulo.AutoSize = True
        Me.lblEncabezadoTitulo.Location = New System.Drawing.Point(12, 46)
        Me.lblEncabezadoTitulo.Name = "lblEncabezadoTitulo"
        Me.lblEncabezadoTitulo.Size = New System.Drawing.Size(135, 13)
        Me.lblEncabezadoTitulo.TabIndex = 1
        Me.lblEncabezadoTitulo.Text = "Fecha y Hora de reinicio:"
        '
        'dtpFechaHora
        '
        Me.dtpFechaHora.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dtpFechaHora.Location = New System.Drawing.Point(153, 41)
        Me.dtpFechaHora.Name = "dtpFechaHora"
        Me.dtpFechaHora.Size = New System.Drawing.Size(220, 22)
        Me.dtpFechaHora.TabIndex = 2
        Me.dtpFechaHora.UseVisualStyleBackColor = False
        '
        'frm_srReiniciarContador
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(649, 271)
        Me.Controls.Add(Me.CapturaLineas)
        Me.Controls.Add(Me.pnlCaptura)
        Me.Controls.Add(Me.tsMenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_srReiniciarContador"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_srReiniciarContador"
        Me.pnlCaptura.ResumeLayout(False)
        Me.pnlCaptura.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMenu As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlCaptura As System.Windows.Forms.Panel
    Friend WithEvents lblEncabezadoNombre As System.Windows.Forms.Label
    Friend WithEvents CapturaLineas As objCaptura.Captura
    Friend WithEvents lblEncabezadoTitulo As System.Windows.Forms.Label
    Friend WithEvents dtpFechaHora As System.Windows.Forms.Button
End Class
