''' <summary>
''' Modal dialog for picking a folio from a grid. Accept closes it with OK only when a grid row is
''' selected, Cancel closes it with Cancel, and loading copies the main form's icon.
''' </summary>
Public Class frmSeleccionFolio

    Private Sub CancelFolioButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelFolioButton.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub AcceptFolioButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AcceptFolioButton.Click
        If FolioGrid.SelectedRows.Count = 0 Then Exit Sub
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmSeleccionFolio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = AppGlobals.MainForm.Icon
    End Sub

End Class
