Imports System.ComponentModel
Imports objFichas

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_rProductoPendiente
    Inherits Fenleza.frmDatos

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As IContainer

    Friend WithEvents pnlProductoPendiente As System.Windows.Forms.Panel
    Friend WithEvents FichaPEND As InventoryMovementControl

    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.pnlProductoPendiente = New System.Windows.Forms.Panel
        Me.FichaPEND = New InventoryMovementControl

        Me.pnlProductoPendiente.SuspendLayout()
        Me.SuspendLayout()

        Me.pnlProductoPendiente.BorderStyle = BorderStyle.FixedSingle
        Me.pnlProductoPendiente.Controls.Add(Me.FichaPEND)
        Me.pnlProductoPendiente.Location = New System.Drawing.Point(306, 141)
        Me.pnlProductoPendiente.Name = "pnlProductoPendiente"
        Me.pnlProductoPendiente.Size = New System.Drawing.Size(200, 100)
        Me.pnlProductoPendiente.TabIndex = 7

        Me.FichaPEND.BackColor = System.Drawing.Color.White
        Me.FichaPEND.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FichaPEND.Location = New System.Drawing.Point(0, 0)
        Me.FichaPEND.Name = "FichaPEND"
        Me.FichaPEND.Size = New System.Drawing.Size(198, 98)
        Me.FichaPEND.TabIndex = 0

        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.pnlProductoPendiente)
        Me.Name = "frm_rProductoPendiente"
        Me.Controls.SetChildIndex(Me.pnlProductoPendiente, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.pnlProductoPendiente.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
