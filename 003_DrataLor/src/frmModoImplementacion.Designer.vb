<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModoImplementacion
	Inherits System.Windows.Forms.Form

	Private components As System.ComponentModel.IContainer
	Friend WithEvents lbLeyenda As System.Windows.Forms.Label
	Friend WithEvents btIndividual As System.Windows.Forms.Button
	Friend WithEvents btMasivo As System.Windows.Forms.Button

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.lbLeyenda = New System.Windows.Forms.Label()
		Me.btIndividual = New System.Windows.Forms.Button()
		Me.btMasivo = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'lbLeyenda
		'
		Me.lbLeyenda.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbLeyenda.Location = New System.Drawing.Point(13, 10)
		Me.lbLeyenda.Name = "lbLeyenda"
		Me.lbLeyenda.Size = New System.Drawing.Size(386, 48)
		Me.lbLeyenda.TabIndex = 5
		Me.lbLeyenda.Text = "Seleccione el modo en el que se realizará el ingreso de las fichas de ADN:"
		'
		'btIndividual
		'
		Me.btIndividual.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.btIndividual.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btIndividual.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btIndividual.Location = New System.Drawing.Point(98, 90)
		Me.btIndividual.Name = "btIndividual"
		Me.btIndividual.Size = New System.Drawing.Size(188, 61)
		Me.btIndividual.TabIndex = 0
		Me.btIndividual.TabStop = False
		Me.btIndividual.Text = "Individual"
		Me.btIndividual.UseVisualStyleBackColor = False
		'
		'btMasivo
		'
		Me.btMasivo.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.btMasivo.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btMasivo.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btMasivo.Location = New System.Drawing.Point(292, 90)
		Me.btMasivo.Name = "btMasivo"
		Me.btMasivo.Size = New System.Drawing.Size(188, 61)
		Me.btMasivo.TabIndex = 1
		Me.btMasivo.TabStop = False
		Me.btMasivo.Text = "Masivo"
		Me.btMasivo.UseVisualStyleBackColor = False
		'
		'frmModoImplementacion
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(588, 185)
		Me.ControlBox = false
		Me.Controls.Add(Me.btMasivo)
		Me.Controls.Add(Me.btIndividual)
		Me.Controls.Add(Me.lbLeyenda)
		Me.Enabled = false
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = false
		Me.MinimizeBox = false
		Me.Name = "frmModoImplementacion"
		Me.Padding = New System.Windows.Forms.Padding(10)
		Me.ShowInTaskbar = false
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Modo de operación"
		Me.ResumeLayout(false)

End Sub

End Class
