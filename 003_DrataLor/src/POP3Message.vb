''' <summary>
''' Holds one mail message as public fields (number, size, flags, text, index), and ToString hands
''' back the stored text.
''' </summary>
Public Class POP3Message

    Public MailID As Integer = 0
    Public ByteCount As Integer = 0
    Public Retrieved As Boolean = False
    Public Message As String = Nothing
    Public ID As String = String.Empty
    Public Descargado As Boolean = False
    ''' <summary>
    ''' Assigning Nothing to a Date gives its default value, not a null.
    ''' </summary>
    Public FechaGuardado As Date = Nothing
    Public IndiceCorreo As Int64 = 0

    ''' <summary>
    ''' Returns Nothing until Message is assigned.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Message
    End Function

End Class
