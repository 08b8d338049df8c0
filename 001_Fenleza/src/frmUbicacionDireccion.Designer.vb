<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUbicacionDireccion
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents pnvSuperior As System.Windows.Forms.Panel
    Friend WithEvents btnObtenerdireccion As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdCorreccion As System.Windows.Forms.Button
    Friend WithEvents lblViendo As System.Windows.Forms.Label
    Private wb As System.Windows.Forms.WebBrowser

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.pnvSuperior = New System.Windows.Forms.Panel()
        Me.lblViendo = New System.Windows.Forms.Label()
        Me.cmdCorreccion = New System.Windows.Forms.Button()
        Me.btnObtenerdireccion = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnvSuperior.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.White
        Me.btnCancelar.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnCancelar.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gainsboro
        Me.btnCancelar.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gainsboro
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Location = New System.Drawing.Point(2, 2)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 2
        Me.btnCancelar.Text = "Cerrar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'pnvSuperior
        '
        Me.pnvSuperior.AutoSize = True
        Me.pnvSuperior.BackColor = System.Drawing.Color.Gray
        Me.pnvSuperior.Controls.Add(Me.lblViendo)
        Me.pnvSuperior.Controls.Add(Me.cmdCorreccion)
        Me.pnvSuperior.Controls.Add(Me.btnObtenerdireccion)
        Me.pnvSuperior.Controls.Add(Me.btnCancelar)
        Me.pnvSuperior.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnvSuperior.Location = New System.Drawing.Point(0, 0)
        Me.pnvSuperior.Name = "pnvSuperior"
        Me.pnvSuperior.Size = New System.Drawing.Size(658, 28)
        Me.pnvSuperior.TabIndex = 5
        '
        'lblViendo
        '
        Me.lblViendo.AutoSize = True
        Me.lblViendo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblViendo.ForeColor = System.Drawing.Color.White
        Me.lblViendo.Location = New System.Drawing.Point(246, 7)
        Me.lblViendo.Name = "lblViendo"
        Me.lblViendo.Size = New System.Drawing.Size(133, 13)
        Me.lblViendo.TabIndex = 5
        Me.lblViendo.Text = "Obteniendo la dirección..."
        '
        'cmdCorreccion
        '
        Me.cmdCorreccion.BackColor = System.Drawing.Color.White
        Me.cmdCorreccion.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdCorreccion.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gainsboro
        Me.cmdCorreccion.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gainsboro
        Me.cmdCorreccion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCorreccion.Location = New System.Drawing.Point(83, 2)
        Me.cmdCorreccion.Name = "cmdCorreccion"
        Me.cmdCorreccion.Size = New System.Drawing.Size(157, 23)
        Me.cmdCorreccion.TabIndex = 4
        Me.cmdCorreccion.Text = "Corrección de ubicación"
        Me.cmdCorreccion.UseVisualStyleBackColor = False
        '
        'btnObtenerdireccion
        '
        Me.btnObtenerdireccion.BackColor = System.Drawing.Color.White
        Me.btnObtenerdireccion.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnObtenerdireccion.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gainsboro
        Me.btnObtenerdireccion.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gainsboro
        Me.btnObtenerdireccion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnObtenerdireccion.Location = New System.Drawing.Point(580, 2)
        Me.btnObtenerdireccion.Name = "btnObtenerdireccion"
        Me.btnObtenerdireccion.Size = New System.Drawing.Size(75, 23)
        Me.btnObtenerdireccion.TabIndex = 3
        Me.btnObtenerdireccion.Text = "Aceptar"
        Me.btnObtenerdireccion.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'frmUbicacionDireccion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(658, 423)
        Me.Controls.Add(Me.pnvSuperior)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmUbicacionDireccion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Seleccione una dirección"
        Me.pnvSuperior.ResumeLayout(False)
        Me.pnvSuperior.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
