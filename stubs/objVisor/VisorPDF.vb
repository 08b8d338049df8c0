''' <summary>
''' Stand-in for the outside PDF viewer: it shows the file's name, and a click on it opens the file
''' in the system's own viewer. Iniciar only keeps the user name shown beside the file.
''' </summary>
Public Class VisorPDF
    Inherits UserControl

    Private WithEvents lnkArchivo As New LinkLabel With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
    Private mFileName As String = String.Empty
    Private mUsuario As String = String.Empty

    Public Sub New()
        Controls.Add(lnkArchivo)
    End Sub

    Public Sub Iniciar(ByVal Aplicacion As Object, ByVal Usuario As String)
        mUsuario = Usuario
    End Sub

    Public Property FileName As String
        Get
            Return mFileName
        End Get
        Set(ByVal value As String)
            mFileName = value
            lnkArchivo.Text = IO.Path.GetFileName(value) & If(mUsuario.Length > 0, " (" & mUsuario & ")", String.Empty)
        End Set
    End Property

    Private Sub lnkArchivo_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkArchivo.LinkClicked
        If IO.File.Exists(mFileName) Then Process.Start(New ProcessStartInfo(mFileName) With {.UseShellExecute = True})
    End Sub
End Class
