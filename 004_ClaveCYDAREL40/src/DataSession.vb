Imports MySql.Data.MySqlClient

Partial Friend NotInheritable Class DataSession
    Implements IDisposable
    Partial Private NotInheritable Class TableAdapter
        Implements IDisposable
        Friend _dataSet As DataSet
        Private komando As MySqlCommandBuilder
        Friend _dataAdapter As MySqlDataAdapter
        Private c_iv As Boolean = False
        Private leer_abierto As Boolean = True
        Private contenedor As DataSession
        Friend Sub New(ByVal consulta As String, ByVal ObjetoMySQlConnection As MySqlConnection, ByVal referencia As DataSession)
            contenedor = referencia
            ' The select timeout set below is in seconds, so 3600 allows one hour.
            _dataAdapter = New MySqlDataAdapter(consulta, ObjetoMySQlConnection)
            'MODIFICADO PARA ACTUALIZACION DE TABLAS CON TAMAÑO GRANDE
            _dataAdapter.SelectCommand.CommandTimeout = 3600
            ' Generates the insert, update and delete commands from the select, which must read
            ' one table that has a primary key.
            komando = New MySqlCommandBuilder(_dataAdapter)
            ' Updates match rows by key only, so saving overwrites rows others changed at the same
            ' time instead of raising a concurrency error.
            komando.ConflictOption = ConflictOption.OverwriteChanges
        End Sub
#Region "IDisposable Support"
        Friend Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
    End Class

    Private conexion As MySqlConnection
    Private c_iv As Boolean = False
    Private colecciones As New Collection
    Friend Sub New()
    End Sub

#Region "IDisposable Support"
    Friend Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
