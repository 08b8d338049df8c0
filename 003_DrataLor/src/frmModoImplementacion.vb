''' <summary>
''' Lets the user choose between individual and bulk mode: the individual button sets the dialog
''' result to Cancel and the bulk button sets it to OK.
''' </summary>
Public Class frmModoImplementacion

	Private Sub btIndividual_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btIndividual.Click
		DialogResult = Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub btMasivo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btMasivo.Click
		DialogResult = Windows.Forms.DialogResult.OK
	End Sub

End Class
