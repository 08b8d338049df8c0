Namespace Estructuras
    ''' <summary>
    ''' A mail message as the mail parser splits it: headers, bodies, sizes and attachments
    ''' (celArchivoAdjunto). Llave is the message's id on the server.
    ''' </summary>
    Public Class celMensajeCorreo
        Public _From As String = String.Empty
        Public _To As String = String.Empty
        Public _CC As String = String.Empty
        Public _BCC As String = String.Empty
        Public _Subject As String = String.Empty
        Public _Date As String = String.Empty
        Public _Received As String = String.Empty
        Public _Body As String = String.Empty
        Public _TipoContenido As String = String.Empty
        Public _BanderaCuerpo As String = String.Empty
        Public _TipoISO As String = String.Empty
        Public _Codificado As String = String.Empty
        Public _MensajePlano As String = String.Empty
        Public _MensajeHTML As String = String.Empty
        Public _Tamano As Long
        Public _ByteCount As Integer
        Public Llave As String = String.Empty
        Public Adjuntos As New Collection
    End Class
End Namespace
