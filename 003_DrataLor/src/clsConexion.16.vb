Partial Public Class clsConexion

    ''' <summary>
    ''' Closes the connection and forgets its cached queries, as OpenConnection does before it
    ''' opens a new one. Nothing happens when there is no connection.
    ''' </summary>
    Public Sub Desconectar()
        If _connection Is Nothing Then Exit Sub
        If _queryCollection IsNot Nothing Then _queryCollection.Clear()
        RemoveHandler _connection.StateChange, AddressOf OnStateChanged
        Try
            _connection.Close()
        Catch
        End Try
        _connection.Dispose()
        _connection = Nothing
    End Sub
End Class
