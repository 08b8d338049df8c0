' Stand-in replacement for anmar.SharpMimeTools (outside code no registry serves): only the members
' 001_Fenleza calls. The TNEF parsing that fills it is handed to the NuGet package MimeKit.

''' <summary>
''' Adjunto extraído de un mensaje TNEF: nombre de archivo y contenido ya decodificado.
''' </summary>
Public Class SharpAttachment

    Public ReadOnly Property Name As String
    Public ReadOnly Property Stream As Stream

    Friend Sub New(ByVal nombre As String, ByVal contenido As Stream)
        Name = nombre
        Stream = contenido
    End Sub

End Class
