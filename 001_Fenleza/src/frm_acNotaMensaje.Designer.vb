<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_acNotaMensaje
    Inherits Fenleza.frmDatos

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelObjetos = New System.Windows.Forms.Panel
        Me.ctlMsg = New Fenleza.DetailPanel
        Me.PanelObjetos.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelObjetos
        '
        Me.PanelObjetos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelObjetos.Controls.Add(Me.ctlMsg)
        Me.PanelObjetos.Location = New System.Drawing.Point(251, 64)
        Me.PanelObjetos.Name = "PanelObjetos"
        Me.PanelObjetos.Size = New System.Drawing.Size(200, 100)
        Me.PanelObjetos.TabIndex = 9
        '
        'ctlMsg
        '
        Me.ctlMsg.BackColor = System.Drawing.Color.White
        Me.ctlMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlMsg.Location = New System.Drawing.Point(0, 0)
        Me.ctlMsg.Name = "ctlMsg"
        Me.ctlMsg.Size = New System.Drawing.Size(198, 98)
        Me.ctlMsg.TabIndex = 8
        '
        'frm_acNotaMensaje
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 336)
        Me.Controls.Add(Me.PanelObjetos)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MinimizeBox = False
        Me.Name = "frm_acNotaMensaje"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.PanelObjetos, 0)
        Me.PanelObjetos.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelObjetos As System.Windows.Forms.Panel
    Friend WithEvents ctlMsg As Fenleza.DetailPanel
End Class
