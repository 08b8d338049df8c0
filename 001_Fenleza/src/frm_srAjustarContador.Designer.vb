<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_srAjustarContador
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlGeneral = New System.Windows.Forms.Panel()
        Me.txtNuevoValor = New System.Windows.Forms.TextBox()
        Me.txtNuevoTitulo = New System.Windows.Forms.TextBox()
        Me.txtValorAnterior = New System.Windows.Forms.TextBox()
        Me.lblTituloAnterior = New System.Windows.Forms.Label()
        Me.lblNuevoValor = New System.Windows.Forms.Label()
        Me.bstrBarra = New System.Windows.Forms.ToolStrip()
        Me.pnlGeneral.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlGeneral
        '
        Me.pnlGeneral.Controls.Add(Me.txtNuevoValor)
        Me.pnlGeneral.Controls.Add(Me.txtNuevoTitulo)
        Me.pnlGeneral.Controls.Add(Me.txtValorAnterior)
        Me.pnlGeneral.Controls.Add(Me.lblTituloAnterior)
        Me.pnlGeneral.Controls.Add(Me.lblNuevoValor)
        Me.pnlGeneral.Controls.Add(Me.bstrBarra)
        Me.pnlGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGeneral.Location = New System.Drawing.Point(10, 10)
        Me.pnlGeneral.Name = "pnlGeneral"
        Me.pnlGeneral.Size = New System.Drawing.Size(360, 105)
        Me.pnlGeneral.TabIndex = 0
        '
        'txtNuevoValor
        '
        Me.txtNuevoValor.Location = New System.Drawing.Point(185, 60)
        Me.txtNuevoValor.Name = "txtNuevoValor"
        Me.txtNuevoValor.Size = New System.Drawing.Size(100, 20)
        Me.txtNuevoValor.TabIndex = 28
        '
        'txtNuevoTitulo
        '
        Me.txtNuevoTitulo.Location = New System.Drawing.Point(185, 60)
        Me.txtNuevoTitulo.Name = "txtNuevoTitulo"
        Me.txtNuevoTitulo.Size = New System.Drawing.Size(100, 20)
        Me.txtNuevoTitulo.TabIndex = 28
        '
        'txtValorAnterior
        '
        Me.txtValorAnterior.Location = New System.Drawing.Point(185, 33)
        Me.txtValorAnterior.Name = "txtValorAnterior"
        Me.txtValorAnterior.ReadOnly = True
        Me.txtValorAnterior.Size = New System.Drawing.Size(100, 20)
        Me.txtValorAnterior.TabIndex = 28
        '
        'lblTituloAnterior
        '
        Me.lblTituloAnterior.Location = New System.Drawing.Point(14, 60)
        Me.lblTituloAnterior.Name = "txtTituloAnterior"
        Me.lblTituloAnterior.Size = New System.Drawing.Size(165, 15)
        Me.lblTituloAnterior.TabIndex = 27
        Me.lblTituloAnterior.Text = "txtTituloAnterior"
        Me.lblTituloAnterior.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNuevoValor
        '
        Me.lblNuevoValor.Location = New System.Drawing.Point(14, 36)
        Me.lblNuevoValor.Name = "lblNuevoValor"
        Me.lblNuevoValor.Size = New System.Drawing.Size(165, 17)
        Me.lblNuevoValor.TabIndex = 27
        Me.lblNuevoValor.Text = "lblNuevoTitulo"
        Me.lblNuevoValor.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'bstrBarra
        '
        Me.bstrBarra.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.bstrBarra.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.bstrBarra.Location = New System.Drawing.Point(0, 0)
        Me.bstrBarra.Name = "bstrBarra"
        Me.bstrBarra.ShowItemToolTips = False
        Me.bstrBarra.Size = New System.Drawing.Size(360, 25)
        Me.bstrBarra.TabIndex = 26
        '
        'frm_srAjustarContador
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(380, 125)
        Me.Controls.Add(Me.pnlGeneral)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_srAjustarContador"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_srAjustarContador"
        Me.pnlGeneral.ResumeLayout(False)
        Me.pnlGeneral.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlGeneral As System.Windows.Forms.Panel
    Friend WithEvents bstrBarra As System.Windows.Forms.ToolStrip
    Friend WithEvents lblTituloAnterior As System.Windows.Forms.Label
    Friend WithEvents lblNuevoValor As System.Windows.Forms.Label
    Friend WithEvents txtValorAnterior As System.Windows.Forms.TextBox
    Friend WithEvents txtNuevoValor As System.Windows.Forms.TextBox
    Friend WithEvents txtNuevoTitulo As System.Windows.Forms.TextBox
End Class
