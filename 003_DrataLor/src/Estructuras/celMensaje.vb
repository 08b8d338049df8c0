Namespace Estructuras
    ''' <summary>
    ''' One screen message of the catalogue loaded by clsIdiomas: where it goes (container, object,
    ''' index), the field it describes and the text and tooltip in the session's language.
    ''' </summary>
    Public Class celMensaje
        Implements IDisposable

        Public NombreContenedor As String = String.Empty
        Public NombreObjeto As String = String.Empty
        Public IndiceObjeto As Integer
        Public Tabla As String = String.Empty
        Public Campo As String = String.Empty
        Public TipoCampo As tvTipoCampo
        Public Longitud As Integer
        Public IndiceContenedor As Integer
        Public Requerido As Byte
        Public ID As Long
        Public Mensaje As String = String.Empty
        Public tltMensaje As String = String.Empty
        Public Referencia As String = String.Empty

        Public Sub Dispose() Implements IDisposable.Dispose
            GC.SuppressFinalize(Me)
        End Sub
    End Class
End Namespace
