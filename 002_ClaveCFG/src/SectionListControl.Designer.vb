<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class SectionListControl
	Inherits System.Windows.Forms.UserControl

	Friend WithEvents MainPanel As System.Windows.Forms.Panel

#Region " Código generado por el Diseñador de Windows Forms "

	'Requerido por el Diseñador de Windows Forms
	Private components As System.ComponentModel.IContainer

	'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
	'Se puede modificar usando el Diseñador de Windows Forms.  
	'No lo modifique con el editor de código.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.MainPanel = New System.Windows.Forms.Panel()
		Me.SuspendLayout()
		'
		'MainPanel
		'
		Me.MainPanel.BackColor = System.Drawing.Color.White
		Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.MainPanel.Location = New System.Drawing.Point(0, 0)
		Me.MainPanel.Name = "pnlOpciones"
		Me.MainPanel.Size = New System.Drawing.Size(240, 461)
		Me.MainPanel.TabIndex = 0
		'
		'frmConfig
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.White
		Me.Controls.Add(Me.MainPanel)
		Me.DoubleBuffered = True
		Me.Name = "frmConfig"
		Me.Size = New System.Drawing.Size(240, 461)
		Me.ResumeLayout(False)

	End Sub
#End Region

End Class
