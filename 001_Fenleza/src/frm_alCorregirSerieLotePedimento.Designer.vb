<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_alCorregirSerieLotePedimento
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnl_Padre = New System.Windows.Forms.Panel()
        Me.cap_Captura = New objCaptura.Captura()
        Me.tol_Botones = New System.Windows.Forms.ToolStrip()
        Me.pnl_Padre.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Padre
        '
        Me.pnl_Padre.Controls.Add(Me.cap_Captura)
        Me.pnl_Padre.Controls.Add(Me.tol_Botones)
        Me.pnl_Padre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Padre.Location = New System.Drawing.Point(10, 10)
        Me.pnl_Padre.Name = "pnl_Padre"
        Me.pnl_Padre.Size = New System.Drawing.Size(533, 303)
        Me.pnl_Padre.TabIndex = 0
        '
        'cap_Captura
        '
        Me.cap_Captura.BackColor = System.Drawing.SystemColors.Control
        Me.cap_Captura.Bloqueado = False
        Me.cap_Captura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cap_Captura.ColorFondo = System.Drawing.Color.Empty
        Me.cap_Captura.ColorTitulo = System.Drawing.Color.Empty
        Me.cap_Captura.ColumnaSeleccionada = 0
        Me.cap_Captura.Dibujar = False
        Me.cap_Captura.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cap_Captura.LineaSeleccionada = 0
        Me.cap_Captura.Location = New System.Drawing.Point(0, 25)
        Me.cap_Captura.Margin = New System.Windows.Forms.Padding(0)
        Me.cap_Captura.Name = "cap_Captura"
        Me.cap_Captura.NombreColumnaSeleccionada = String.Empty
        Me.cap_Captura.Size = New System.Drawing.Size(533, 278)
        Me.cap_Captura.TabIndex = 2
        '
        'tol_Botones
        '
        Me.tol_Botones.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tol_Botones.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tol_Botones.Location = New System.Drawing.Point(0, 0)
        Me.tol_Botones.Name = "tol_Botones"
        Me.tol_Botones.ShowItemToolTips = False
        Me.tol_Botones.Size = New System.Drawing.Size(533, 25)
        Me.tol_Botones.TabIndex = 24
        '
        'frm_alCorregirSerieLotePedimento
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(553, 323)
        Me.Controls.Add(Me.pnl_Padre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_alCorregirSerieLotePedimento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frm_alCorregirSerieLotePedimento"
        Me.pnl_Padre.ResumeLayout(False)
        Me.pnl_Padre.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnl_Padre As System.Windows.Forms.Panel
    Friend WithEvents cap_Captura As objCaptura.Captura
    Friend WithEvents tol_Botones As System.Windows.Forms.ToolStrip

End Class
