<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFlujoTrabajoAtencionCliente
    Inherits ClaveCFG.frmDatos

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelContenedor = New System.Windows.Forms.Panel
        Me.ContenidoPrincipal = New WorkflowView
        Me.PanelContenedor.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelContenedor
        '
        Me.PanelContenedor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelContenedor.Controls.Add(Me.ContenidoPrincipal)
        Me.PanelContenedor.Location = New System.Drawing.Point(280, 10)
        Me.PanelContenedor.Name = StringResolver.Decode(-2072616424)
        Me.PanelContenedor.Size = New System.Drawing.Size(451, 309)
        Me.PanelContenedor.TabIndex = 3
        '
        'ContenidoPrincipal
        '
        Me.ContenidoPrincipal.BackColor = System.Drawing.Color.Transparent
        Me.ContenidoPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContenidoPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.ContenidoPrincipal.Name = "ContenidoPrincipal"
        Me.ContenidoPrincipal.Size = New System.Drawing.Size(449, 307)
        Me.ContenidoPrincipal.TabIndex = 2
        '
        'frmFlujoTrabajoAtencionCliente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(777, 393)
        Me.Controls.Add(Me.PanelContenedor)
        Me.Name = "frmFlujoTrabajoAtencionCliente"
        Me.Controls.SetChildIndex(Me.PanelContenedor, 0)
        Me.PanelContenedor.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelContenedor As System.Windows.Forms.Panel
    Friend WithEvents ContenidoPrincipal As WorkflowView

End Class
