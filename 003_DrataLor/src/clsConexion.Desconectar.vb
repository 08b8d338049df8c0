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

    ''' <summary>Valor as a quoted SQL text (002's zones name their saved query with it).</summary>
    Public Function CadenaSQL(ByVal Valor As String) As String
        Return "'" & If(Valor, String.Empty).Replace("'", "''") & "'"
    End Function
End Class
