<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvisoCierre
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblAviso As System.Windows.Forms.Label
    Friend WithEvents tmCierre As System.Windows.Forms.Timer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblAviso = New System.Windows.Forms.Label
        Me.tmCierre = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblAviso
        '
        Me.lblAviso.Font = New System.Drawing.Font(Global.Fenleza.My.Resources.letras.fuente, 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAviso.Location = New System.Drawing.Point(21, 19)
        Me.lblAviso.Name = "lblAviso"
        Me.lblAviso.Size = New System.Drawing.Size(432, 53)
        Me.lblAviso.TabIndex = 0
        Me.lblAviso.Text = "El sistema Clave 4.0 ha sido apagado perentoriamente y en forma insegura, ponganse" & _
            " en contacto con el personal de Tecnologia"
        Me.lblAviso.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tmCierre
        '
        Me.tmCierre.Enabled = True
        Me.tmCierre.Interval = 6000
        '
        'frmAvisoCierre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(489, 86)
        Me.Controls.Add(Me.lblAviso)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAvisoCierre"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Clave 4.0"
        Me.ResumeLayout(False)

    End Sub

End Class
