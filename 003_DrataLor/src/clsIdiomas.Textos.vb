' Stand-in: the texts and keys these named constants held are missing from this copy. Each holds
' its own name and decodes nothing: as a toolbar key or message key it works as one; as a caption
' it is only its name.
Partial Public Class clsIdiomas
    Public Const mmModificar As String = "mmModificar"
    Public Const mmEliminar As String = "mmEliminar"
    Public Const mmAyuda As String = "mmAyuda"
    Public Const mmContextualInfo As String = "mmContextualInfo"
    Public Const mmLeyendoIC As String = "mmLeyendoIC"
    Public Const Itemstrip_acCrearActividad As String = "Itemstrip_acCrearActividad"
    Public Const Itemstrip_acEliminarActividad As String = "Itemstrip_acEliminarActividad"
    Public Const constRootSeleccioneIdioma As String = "constRootSeleccioneIdioma"

    ''' <summary>The text of the loaded screen message whose ID is Indice; empty when none is loaded.</summary>
    Public Shared Function MensajePantalla(ByVal Indice As Long) As String
        If AppUtilities.Messages Is Nothing Then Return String.Empty
        For Each mMensaje As Estructuras.celMensaje In AppUtilities.Messages
            If mMensaje.ID = Indice Then Return mMensaje.Mensaje
        Next
        Return String.Empty
    End Function
End Class
