''' <summary>
''' Shows error details that SetDetails puts in a text box, copies them to the clipboard on request,
''' and clears _isOpen once the form starts closing.
''' </summary>
Public Class frmError
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Copiar el contenido del mensaje de error en el portapapeles
    ''' </summary>
    Private Sub btnCopiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyButton.Click
        Dim Mensaje As String
        ' Clipboard exceptions are caught and ignored, so a failed copy is silent.
        Try
            Clipboard.Clear()
            Mensaje = DetailsTextBox.Text
            Clipboard.SetText(Mensaje)
        Catch
        End Try
    End Sub

    Friend Sub SetDetails(ByVal Mensaje As String)
        DetailsTextBox.Text = Mensaje
    End Sub

    Friend _isOpen As Boolean = True
    Private Sub frmError_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        _isOpen = False
    End Sub
End Class
