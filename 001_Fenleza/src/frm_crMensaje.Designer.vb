<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_crMensaje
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
        Me.PN_Fondo = New System.Windows.Forms.Panel()
        Me.ucFrmCorreo = New AttachmentPanel()
        Me.PN_Fondo.SuspendLayout()
        Me.SuspendLayout()
        '
        'PN_Fondo
        '
        Me.PN_Fondo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PN_Fondo.Controls.Add(Me.ucFrmCorreo)
        Me.PN_Fondo.Location = New System.Drawing.Point(160, 195)
        Me.PN_Fondo.Name = StringDecoder.GetString(-943684543)
        Me.PN_Fondo.Size = New System.Drawing.Size(478, 203)
        Me.PN_Fondo.TabIndex = 7
        '
        'ucFrmCorreo
        '
        Me.ucFrmCorreo.BackColor = System.Drawing.Color.White
        Me.ucFrmCorreo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucFrmCorreo.Location = New System.Drawing.Point(10, 10)
        Me.ucFrmCorreo.Name = "ucFrmCorreo"
        Me.ucFrmCorreo.Size = New System.Drawing.Size(456, 181)
        Me.ucFrmCorreo.TabIndex = 0
        '
        'frm_crMensaje
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.PN_Fondo)
        Me.Name = "frm_crMensaje"
        Me.Controls.SetChildIndex(Me.PN_Fondo, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.PN_Fondo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PN_Fondo As System.Windows.Forms.Panel
    Friend WithEvents ucFrmCorreo As AttachmentPanel
End Class
