<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ocxMensajeAyuda
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    'Requerido por el Diseñador de Windows Forms
    Friend WithEvents lblContenido As System.Windows.Forms.Label

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblContenido = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblContenido
        '
        Me.lblContenido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblContenido.Location = New System.Drawing.Point(0, 0)
        Me.lblContenido.Name = "lblContenido"
        Me.lblContenido.Size = New System.Drawing.Size(400, 150)
        Me.lblContenido.TabIndex = 1
        Me.lblContenido.Text = "Label1"
        '
        'ocxMensajeAyuda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Controls.Add(Me.lblContenido)
        Me.Name = "ocxMensajeAyuda"
        Me.Size = New System.Drawing.Size(400, 150)
        Me.ResumeLayout(False)

    End Sub

End Class
