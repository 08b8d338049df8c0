<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_flCambiarRepresentante
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlSolicitud = New System.Windows.Forms.Panel()
        Me.txtResolucion = New System.Windows.Forms.TextBox()
        Me.lblResolucion = New System.Windows.Forms.Label()
        Me.lblSolicitante = New System.Windows.Forms.Label()
        Me.pnlFicha = New System.Windows.Forms.Panel()
        Me.tsFicha = New System.Windows.Forms.ToolStrip()
        Me.ocxSolicitante = New DrataLor.ocxPersonal()
        Me.pnlSolicitud.SuspendLayout()
        Me.pnlFicha.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSolicitud
        '
        Me.pnlSolicitud.AutoSize = True
        Me.pnlSolicitud.Controls.Add(Me.ocxSolicitante)
        Me.pnlSolicitud.Controls.Add(Me.txtResolucion)
        Me.pnlSolicitud.Controls.Add(Me.lblResolucion)
        Me.pnlSolicitud.Controls.Add(Me.lblSolicitante)
        Me.pnlSolicitud.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSolicitud.Location = New System.Drawing.Point(0, 25)
        Me.pnlSolicitud.Name = "pnlSolicitud"
        Me.pnlSolicitud.Size = New System.Drawing.Size(607, 142)
        Me.pnlSolicitud.TabIndex = 0
        '
        'txtResolucion
        '
        Me.txtResolucion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResolucion.Location = New System.Drawing.Point(0, 55)
        Me.txtResolucion.MaxLength = 500
        Me.txtResolucion.Multiline = True
        Me.txtResolucion.Name = "txtResolucion"
        Me.txtResolucion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtResolucion.Size = New System.Drawing.Size(603, 81)
        Me.txtResolucion.TabIndex = 1
        '
        'lblResolucion
        '
        Me.lblResolucion.AutoSize = True
        Me.lblResolucion.Location = New System.Drawing.Point(26, 12)
        Me.lblResolucion.Name = "lblResolucion"
        Me.lblResolucion.Size = New System.Drawing.Size(127, 13)
        Me.lblResolucion.TabIndex = 0
        Me.lblResolucion.Text = "Motivo del cambio"
        '
        'lblSolicitante
        '
        Me.lblSolicitante.AutoSize = True
        Me.lblSolicitante.Location = New System.Drawing.Point(9, 39)
        Me.lblSolicitante.Name = "lblSolicitante"
        Me.lblSolicitante.Size = New System.Drawing.Size(68, 13)
        Me.lblSolicitante.TabIndex = 0
        Me.lblSolicitante.Text = "Solicitante"
        '
        'pnlFicha
        '
        Me.pnlFicha.Controls.Add(Me.pnlSolicitud)
        Me.pnlFicha.Controls.Add(Me.tsFicha)
        Me.pnlFicha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFicha.Location = New System.Drawing.Point(10, 10)
        Me.pnlFicha.Name = "pnlFicha"
        Me.pnlFicha.Size = New System.Drawing.Size(607, 167)
        Me.pnlFicha.TabIndex = 2
        '
        'tsFicha
        '
        Me.tsFicha.AccessibleName = String.Empty
        Me.tsFicha.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tsFicha.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsFicha.Location = New System.Drawing.Point(0, 0)
        Me.tsFicha.Name = "tsFicha"
        Me.tsFicha.ShowItemToolTips = False
        Me.tsFicha.Size = New System.Drawing.Size(607, 25)
        Me.tsFicha.TabIndex = 5
        '
        'ocxSolicitante
        '
        Me.ocxSolicitante.BackColor = System.Drawing.Color.Transparent
        Me.ocxSolicitante.IndicePersonal = 0
        Me.ocxSolicitante.Location = New System.Drawing.Point(161, 9)
        Me.ocxSolicitante.Name = "ocxSolicitante"
        Me.ocxSolicitante.Size = New System.Drawing.Size(93, 20)
        Me.ocxSolicitante.TabIndex = 0
        '
        'frm_flCambiarRepresentante
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(627, 187)
        Me.Controls.Add(Me.pnlFicha)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_flCambiarRepresentante"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_flCambiarRepresentante"
        Me.pnlSolicitud.ResumeLayout(False)
        Me.pnlSolicitud.PerformLayout()
        Me.pnlFicha.ResumeLayout(False)
        Me.pnlFicha.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlSolicitud As System.Windows.Forms.Panel
    Friend WithEvents txtResolucion As System.Windows.Forms.TextBox
    Friend WithEvents lblResolucion As System.Windows.Forms.Label
    Friend WithEvents lblSolicitante As System.Windows.Forms.Label
    Friend WithEvents pnlFicha As System.Windows.Forms.Panel
    Friend WithEvents tsFicha As System.Windows.Forms.ToolStrip
    Friend WithEvents ocxSolicitante As DrataLor.ocxPersonal
End Class
