Namespace Estructuras
    ''' <summary>
    ''' A file attached to a mail: its name, its bytes as a stream and its MIME type, which is the
    ''' one given or else the one of its kind of content.
    ''' </summary>
    Public Class celArchivoAdjunto
        Implements IDisposable

        Public Nombre As String
        Public Contenido As IO.MemoryStream
        Public TipoMIME As String

        Public Sub New(ByVal mNombre As String, ByVal mContenido As Byte(), ByVal mTipo As grTipoContenido, ByVal mTipoMIME As String)
            Nombre = mNombre
            Contenido = New IO.MemoryStream(mContenido)
            If mTipoMIME.Length > 0 Then
                TipoMIME = mTipoMIME
            Else
                Select Case mTipo
                    Case grTipoContenido.PDF : TipoMIME = Net.Mime.MediaTypeNames.Application.Pdf
                    Case grTipoContenido.PNG : TipoMIME = "image/png"
                    Case grTipoContenido.XML : TipoMIME = Net.Mime.MediaTypeNames.Text.Xml
                    Case Else : TipoMIME = Net.Mime.MediaTypeNames.Application.Octet
                End Select
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Contenido.Dispose()
        End Sub
    End Class
End Namespace
