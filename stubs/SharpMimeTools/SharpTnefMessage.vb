' Stand-in replacement for anmar.SharpMimeTools (outside code no registry serves): only the members
' 001_Fenleza calls. The TNEF (winmail.dat) parsing is handed to the NuGet package MimeKit.

''' <summary>
''' Mensaje TNEF (winmail.dat) leído de un stream; Parse extrae sus adjuntos.
''' </summary>
Public Class SharpTnefMessage

    Private ReadOnly _stream As Stream
    Private _attachments As List(Of SharpAttachment)

    Public Sub New(ByVal input As Stream)
        _stream = input
    End Sub

    ''' <summary>Adjuntos del mensaje; Nothing hasta que Parse lee un TNEF válido.</summary>
    Public ReadOnly Property Attachments As List(Of SharpAttachment)
        Get
            Return _attachments
        End Get
    End Property

    ''' <summary>
    ''' Lee el TNEF con MimeKit. Devuelve False (y Attachments queda en Nothing) si los datos no son TNEF.
    ''' </summary>
    Public Function Parse() As Boolean
        Dim lista As New List(Of SharpAttachment)
        Dim copia As New MemoryStream()
        _stream.CopyTo(copia)
        Try
            Using lector As New TnefReader(New MemoryStream(copia.ToArray()), 0, TnefComplianceMode.Loose)
                If (lector.ComplianceStatus And TnefComplianceStatus.InvalidTnefSignature) <> 0 Then Return False
            End Using
            copia.Position = 0
            Using tnef As New TnefPart() With {.Content = New MimeContent(copia)}
                For Each entidad As MimeEntity In tnef.ConvertToMessage().Attachments
                    Dim datos As New MemoryStream()
                    If TypeOf entidad Is MessagePart Then
                        DirectCast(entidad, MessagePart).Message.WriteTo(datos)
                    ElseIf TypeOf entidad Is MimePart Then
                        DirectCast(entidad, MimePart).Content.DecodeTo(datos)
                    End If
                    datos.Position = 0
                    lista.Add(New SharpAttachment(If(entidad.ContentDisposition?.FileName, entidad.ContentType.Name), datos))
                Next
            End Using
        Catch ex As TnefException
            Return False
        End Try
        _attachments = lista
        Return True
    End Function

    ''' <summary>Libera los streams de los adjuntos.</summary>
    Public Sub Close()
        If _attachments Is Nothing Then Exit Sub
        For Each adjunto As SharpAttachment In _attachments
            adjunto.Stream.Dispose()
        Next
        _attachments = Nothing
    End Sub

End Class
