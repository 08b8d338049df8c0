<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_acAccionSeguimiento
    Inherits Fenleza.frmDatos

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
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.RecordCard = New Fenleza.ActivityDetailControl()
        Me.DetailPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailPanel
        '
        Me.DetailPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailPanel.Controls.Add(Me.RecordCard)
        Me.DetailPanel.Location = New System.Drawing.Point(314, 41)
        Me.DetailPanel.Name = "Panel1"
        Me.DetailPanel.Size = New System.Drawing.Size(332, 207)
        Me.DetailPanel.TabIndex = 15
        '
        'RecordCard
        '
        Me.RecordCard.BackColor = System.Drawing.SystemColors.Window
        Me.RecordCard.DiasCierre = 0
        Me.RecordCard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecordCard.Location = New System.Drawing.Point(0, 0)
        Me.RecordCard.Name = "DatosContactoTareaSeguimiento1"
        Me.RecordCard.Observaciones = String.Empty
        Me.RecordCard.Size = New System.Drawing.Size(330, 205)
        Me.RecordCard.TabIndex = 0
        Me.RecordCard.UsuarioProgramado = CType(0, Long)
        '
        'frm_acAccionSeguimiento
        '
        Me.ClientSize = New System.Drawing.Size(794, 539)
        Me.Controls.Add(Me.DetailPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frm_acAccionSeguimiento"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.DetailPanel, 0)
        Me.DetailPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents RecordCard As Fenleza.ActivityDetailControl
End Class
