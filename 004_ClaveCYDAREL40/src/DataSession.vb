Imports MySql.Data.MySqlClient

Partial Friend NotInheritable Class DataSession
    Implements IDisposable
    Partial Private NotInheritable Class TableAdapter
        Implements IDisposable
        Friend _dataSet As DataSet
        Private komando As MySqlCommandBuilder
        Friend _dataAdapter As MySqlDataAdapter
        Private disposedValue As Boolean = False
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
        Private Sub Dispose(ByVal disposing As Boolean)
            If Not disposedValue AndAlso disposing Then
                komando.Dispose()
                _dataAdapter.Dispose()
                If _dataSet IsNot Nothing Then _dataSet.Dispose()
            End If
            disposedValue = True
        End Sub
        Friend Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
    End Class

    Private conexion As MySqlConnection
    Private disposedValue As Boolean = False
    Private colecciones As New Collection
    Friend Sub New()
    End Sub

    ''' <summary>
    ''' Fills a DataTable from consulta.
    ''' </summary>
    Friend Function QueryTable(ByVal consulta As String) As DataTable
        Dim tabla As New DataTable
        Using lectura As New MySqlDataAdapter(consulta, conexion)
            lectura.SelectCommand.CommandTimeout = 3600
            lectura.Fill(tabla)
        End Using
        Return tabla
    End Function

    ''' <summary>
    ''' Fills a DataTable from consulta. With guardar, the table is kept with an adapter over
    ''' seleccion (one table with a primary key), whose command builder writes the table's changes
    ''' back when QueryTable(seleccion, True) is called.
    ''' </summary>
    Friend Function QueryTable(ByVal consulta As String, ByVal seleccion As String, ByVal guardar As Boolean) As DataTable
        Dim tabla As DataTable = QueryTable(consulta)
        If guardar Then
            If colecciones.Contains(seleccion) Then
                CType(colecciones(seleccion), TableAdapter).Dispose()
                colecciones.Remove(seleccion)
            End If
            Dim adaptador As New TableAdapter(seleccion, conexion, Me)
            adaptador._dataSet = New DataSet
            adaptador._dataSet.Tables.Add(tabla)
            colecciones.Add(adaptador, seleccion)
        End If
        Return tabla
    End Function

    ''' <summary>
    ''' Writes back the added, changed and deleted rows of the table kept under seleccion;
    ''' terminar releases its adapter afterwards.
    ''' </summary>
    Friend Function QueryTable(ByVal seleccion As String, ByVal terminar As Boolean) As DataTable
        Dim adaptador As TableAdapter = CType(colecciones(seleccion), TableAdapter)
        Dim tabla As DataTable = adaptador._dataSet.Tables(0)
        adaptador._dataAdapter.Update(tabla)
        If terminar Then
            adaptador.Dispose()
            colecciones.Remove(seleccion)
        End If
        Return tabla
    End Function

    ''' <summary>
    ''' Runs comando; with insertar it returns the id the command inserted, otherwise 0.
    ''' </summary>
    Friend Function ExecuteCommand(ByVal comando As String, ByVal insertar As Boolean) As Long
        Using orden As New MySqlCommand(comando, conexion)
            orden.CommandTimeout = 3600
            orden.ExecuteNonQuery()
            If insertar Then Return orden.LastInsertedId
        End Using
        Return 0
    End Function

#Region "IDisposable Support"
    Private Sub Dispose(ByVal disposing As Boolean)
        If Not disposedValue AndAlso disposing Then
            For Each adaptador As TableAdapter In colecciones
                adaptador.Dispose()
            Next
            colecciones.Clear()
            If conexion IsNot Nothing Then conexion.Dispose()
        End If
        disposedValue = True
    End Sub

    Friend Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
