<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_alDetalleMovimiento
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Lista_MDI As ObjectBrowserControl
    Friend WithEvents pnMDI As System.Windows.Forms.Panel

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento.
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Lista_MDI = New ObjectBrowserControl()
        Me.pnMDI = New System.Windows.Forms.Panel()
        Me.pnMDI.SuspendLayout()
        Me.SuspendLayout()
        '
        'Lista_MDI
        '
        Me.Lista_MDI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lista_MDI.Location = New System.Drawing.Point(0, 0)
        Me.Lista_MDI.Name = "Lista_MDI"
        Me.Lista_MDI.Size = New System.Drawing.Size(772, 450)
        Me.Lista_MDI.TabIndex = 0
        '
        'pnMDI
        '
        Me.pnMDI.BackColor = System.Drawing.Color.White
        Me.pnMDI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnMDI.Controls.Add(Me.Lista_MDI)
        Me.pnMDI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnMDI.Location = New System.Drawing.Point(10, 10)
        Me.pnMDI.Name = "pnMDI"
        Me.pnMDI.Size = New System.Drawing.Size(774, 452)
        Me.pnMDI.TabIndex = 1
        '
        'frm_alDetalleMovimiento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(794, 472)
        Me.Controls.Add(Me.pnMDI)
        Me.MinimizeBox = False
        Me.Name = "frm_alDetalleMovimiento"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.Text = "frm_alDetalleMovimiento"
        Me.pnMDI.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
