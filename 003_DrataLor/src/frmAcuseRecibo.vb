''' <summary>Shows the SAT acknowledgement of a document (its address), ready to be copied.</summary>
Public Class frmAcuseRecibo
    Inherits Form

    Friend WithEvents txtUrl As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical}
    Private WithEvents btnCerrar As New Button With {.Dock = DockStyle.Bottom, .Text = "OK", .DialogResult = DialogResult.OK}

    Public Sub New()
        Size = New Size(420, 160)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Controls.Add(txtUrl)
        Controls.Add(btnCerrar)
        AcceptButton = btnCerrar
    End Sub
End Class
