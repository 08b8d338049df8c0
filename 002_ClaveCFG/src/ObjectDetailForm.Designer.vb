<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class ObjectDetailForm
	Inherits BaseForm

	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' Limpiar los recursos que se estén utilizando.
	''' </summary>
	''' <param name="disposing">true si los recursos administrados se deben eliminar; false en caso contrario.</param>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	''' <summary>
	''' Método necesario para admitir el Diseñador. No se puede modificar
	''' el contenido del método con el editor de código.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		components = New System.ComponentModel.Container()
	End Sub

End Class
