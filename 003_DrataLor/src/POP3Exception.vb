''' <summary>A POP3 server answer other than +OK, or a call made while not connected.</summary>
Public Class POP3Exception
    Inherits ApplicationException

    Public Sub New(ByVal Mensaje As String)
        MyBase.New(Mensaje)
    End Sub
End Class
