''' <summary>
''' Dialog that closes with OK only when the text box equals a string from StringResolver.Decode;
''' otherwise it shows a message and stays open, while Cancel always closes it.
''' </summary>
Public Class frmAddendaContra

    Private Sub frmAddendaContra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reuses the home form's icon.
        Me.Icon = FormManager.Home.Icon
    End Sub

    Private Sub bAddendaCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bAddendaCancela.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub bAddendaOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bAddendaOK.Click
        If Me.tAddenda.Text = StringResolver.Decode(-2072624955) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            ' DialogResult stays unset here, so the dialog remains open for another entry.
            MsgBox(StringResolver.Decode(-2072624348), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
        End If
    End Sub
End Class
