<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_flActividadGeneral
    Inherits frmDatos

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnl_principal = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'pnl_principal
        '
        Me.pnl_principal.AutoScroll = True
        Me.pnl_principal.BackColor = System.Drawing.Color.White
        Me.pnl_principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_principal.Location = New System.Drawing.Point(0, 13)
        Me.pnl_principal.Name = StringDecoder.GetString(-943684543)
        Me.pnl_principal.Padding = New System.Windows.Forms.Padding(10)
        Me.pnl_principal.Size = New System.Drawing.Size(798, 452)
        Me.pnl_principal.TabIndex = 7
        '
        'frm_flActividadGeneral
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.pnl_principal)
        Me.Name = "frm_flActividadGeneral"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.pnl_principal, 0)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnl_principal As System.Windows.Forms.Panel

End Class
