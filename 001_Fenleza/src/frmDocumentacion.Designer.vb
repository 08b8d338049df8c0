<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocumentacion
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ' NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    ' Se puede modificar usando el Diseñador de Windows Forms.  
    ' No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ocxDocumentacion = New DrataLor.ocxDocumentacion()
        Me.SuspendLayout()
        '
        'ocxDocumentacion
        '
        Me.ocxDocumentacion.BotonAgregar = False
        Me.ocxDocumentacion.BotonEliminar = False
        Me.ocxDocumentacion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ocxDocumentacion.LineaSeleccionada = 0
        Me.ocxDocumentacion.Location = New System.Drawing.Point(10, 10)
        Me.ocxDocumentacion.Name = "ocxDocumentacion"
        Me.ocxDocumentacion.Size = New System.Drawing.Size(665, 271)
        Me.ocxDocumentacion.TabIndex = 3
        '
        'frmDocumentacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(685, 291)
        Me.Controls.Add(Me.ocxDocumentacion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDocumentacion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmDocumentacion"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ocxDocumentacion As DrataLor.ocxDocumentacion
End Class
