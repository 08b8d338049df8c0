<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ocxComandos
    Inherits System.Windows.Forms.UserControl

    'UserControl invalida a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    '''Se puede modificar usando el Diseñador de Windows Forms.  
    '''No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Divider = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'Divider
        '
        Me.Divider.AutoSize = True
        Me.Divider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Divider.Dock = System.Windows.Forms.DockStyle.Left
        Me.Divider.Location = New System.Drawing.Point(10, 5)
        Me.Divider.Name = "Panel1"
        Me.Divider.Size = New System.Drawing.Size(2, 25)
        Me.Divider.TabIndex = 0
        '
        'ocxComandos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Divider)
        Me.DoubleBuffered = True
        Me.MinimumSize = New System.Drawing.Size(0, 35)
        Me.Name = "ocxComandos"
        Me.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.Size = New System.Drawing.Size(150, 35)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Divider As System.Windows.Forms.Panel

End Class
