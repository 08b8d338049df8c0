<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rExistenciaMinima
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
        Me.atbTexto1 = New ContentCard
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'atbTexto1
        '
        Me.atbTexto1.BackColor = System.Drawing.Color.White
        Me.atbTexto1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.atbTexto1.Location = New System.Drawing.Point(0, 0)
        Me.atbTexto1.Name = "atbTexto1"
        Me.atbTexto1.Size = New System.Drawing.Size(295, 202)
        Me.atbTexto1.TabIndex = 7
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.atbTexto1)
        Me.Panel1.Location = New System.Drawing.Point(295, 76)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(297, 204)
        Me.Panel1.TabIndex = 8
        '
        'frm_rExistenciaMinima
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frm_rExistenciaMinima"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents atbTexto1 As ContentCard
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
