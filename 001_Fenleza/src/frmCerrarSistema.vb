''' <summary>
''' Offers a closing choice and stores it in the public Resultado, which the caller reads after the
''' form closes. Cargar reloads its texts through Languages, keyed by Nombre, and then blanks the
''' title.
''' </summary>
Public Class frmCerrarSistema
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deactivate closes the form only after Activated has set this flag.
    ''' </summary>
    Dim bActivo As Boolean = False
    ''' <summary>
    ''' Stays 3 when the form closes through btnVolver or by losing focus.
    ''' </summary>
    Public Resultado As Byte = 3

    '40100 Recargo todos los idiomas
    Public Sub Cargar()
        With AppGlobals.Languages
            .CargarOpcionesVentana(Me, 1, Nombre, False, True, Nothing, False, Nothing)
            Me.Text = String.Empty
        End With
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return "frmCerrarSistema"
        End Get
    End Property

    Private Sub btVolver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVolver.Click
        Me.Close()
    End Sub

    Private Sub btnCerrarSistema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrarSistema.Click
        Resultado = 2
        Me.Close()
    End Sub

    Private Sub btnCerrarCicloReparto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrarCicloReparto.Click
        Resultado = 1
        Me.Close()
    End Sub

    Private Sub frmCerrarSistema_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        bActivo = True
    End Sub

    Private Sub frmCerrarSistema_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        If bActivo Then
            Me.Close()
        End If
    End Sub
End Class
