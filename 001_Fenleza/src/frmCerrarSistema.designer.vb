<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCerrarSistema
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCerrarSistema))
        Me.btnCerrarCicloReparto = New System.Windows.Forms.Button
        Me.btnCerrarSistema = New System.Windows.Forms.Button
        Me.btnVolver = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnCerrarCicloReparto
        '
        Me.btnCerrarCicloReparto.Image = CType(resources.GetObject("btnCerrarCicloReparto.Image"), System.Drawing.Image)
        Me.btnCerrarCicloReparto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrarCicloReparto.Location = New System.Drawing.Point(14, 12)
        Me.btnCerrarCicloReparto.Name = "btnCerrarCicloReparto"
        Me.btnCerrarCicloReparto.Padding = New System.Windows.Forms.Padding(10)
        Me.btnCerrarCicloReparto.Size = New System.Drawing.Size(206, 45)
        Me.btnCerrarCicloReparto.TabIndex = 0
        Me.btnCerrarCicloReparto.Text = "Cerrar el ciclo de reparto"
        Me.btnCerrarCicloReparto.UseVisualStyleBackColor = True
        '
        'btnCerrarSistema
        '
        Me.btnCerrarSistema.Image = CType(resources.GetObject("btnCerrarSistema.Image"), System.Drawing.Image)
        Me.btnCerrarSistema.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrarSistema.Location = New System.Drawing.Point(14, 63)
        Me.btnCerrarSistema.Name = "btnCerrarSistema"
        Me.btnCerrarSistema.Padding = New System.Windows.Forms.Padding(10)
        Me.btnCerrarSistema.Size = New System.Drawing.Size(206, 45)
        Me.btnCerrarSistema.TabIndex = 0
        Me.btnCerrarSistema.Text = "Cerrar el sistema"
        Me.btnCerrarSistema.UseVisualStyleBackColor = True
        '
        'btnVolver
        '
        Me.btnVolver.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnVolver.Image = CType(resources.GetObject("btnVolver.Image"), System.Drawing.Image)
        Me.btnVolver.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVolver.Location = New System.Drawing.Point(14, 114)
        Me.btnVolver.Name = "btnVolver"
        Me.btnVolver.Padding = New System.Windows.Forms.Padding(10)
        Me.btnVolver.Size = New System.Drawing.Size(206, 45)
        Me.btnVolver.TabIndex = 0
        Me.btnVolver.Text = "Volver a Clave 4.0"
        Me.btnVolver.UseVisualStyleBackColor = True
        '
        'frmCerrarSistema
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.btnVolver
        Me.ClientSize = New System.Drawing.Size(237, 171)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnVolver)
        Me.Controls.Add(Me.btnCerrarSistema)
        Me.Controls.Add(Me.btnCerrarCicloReparto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCerrarSistema"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCerrarCicloReparto As System.Windows.Forms.Button
    Friend WithEvents btnCerrarSistema As System.Windows.Forms.Button
    Friend WithEvents btnVolver As System.Windows.Forms.Button
End Class
