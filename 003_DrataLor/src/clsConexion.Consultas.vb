Imports System.Text
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports System.Windows.Forms

Partial Public Class clsConexion
    Implements IDisposable

    Private Function FillDataTable(ByVal mComando As String, ByVal mConsultarPermisos As Boolean) As DataTable
        Dim intCantidadIntentos As Byte
        If _connection Is Nothing Then
            Halt()
            Return Nothing
        End If
        While True
            Dim mDataAdapter As MySqlDataAdapter = New MySqlDataAdapter(mComando, _connection)
            mDataAdapter.SelectCommand.CommandTimeout = TiempoEspera
            Dim mDataSet As DataSet = New DataSet
            Try
                mDataAdapter.Fill(mDataSet)
                Return mDataSet.Tables(0)
            Catch err As MySqlException
                ' While ShowMessages is set, every MySqlException is retried after 300 ms with
                ' no limit on attempts.
                If AppUtilities.ShowMessages Then
                    Thread.Sleep(300)
                    Continue While
                End If
                ' A deadlock is retried only outside a transaction. The one-second wait pumps
                ' window messages so the form stays responsive.
                If err.Message.ToLower.Contains("the process was terminated due to a deadlock situation") And Not ProcesoTransaccion Then
                    Dim mHora As DateTime = Now()
                    While mHora.AddSeconds(1) > Now()
                        Application.DoEvents()
                    End While
                    Continue While
                Else
                    If mConsultarPermisos Then
                        intCantidadIntentos = 0
                        If err.Message.ToLower.Contains("the command has been cancelled by the user") Then
                            intCantidadIntentos = 1
                        End If
                        If err.Message.ToLower.Contains("the command has been cancelled by server request") Then
                            intCantidadIntentos = 1
                        End If
                        If err.Message.ToLower.Contains("the connection is closed") Then
                            intCantidadIntentos = 1
                        End If
                        ' intCantidadIntentos acts as a flag for cancelled or
                        ' closed-connection errors. A closed connection is reopened first. If
                        ' it is still open, the query is run again at once.
                        If intCantidadIntentos = 1 And Not ProcesoTransaccion Then
                            If Not _connection.State = ConnectionState.Open Then
                                If ReintentarConexion() Then
                                    Continue While
                                Else
                                    Throw New Exception(err.Number & ResourceStringDecoder.GetString(1884948380) & err.Message, err)
                                End If
                            Else
                                Continue While
                            End If
                        End If
                    End If
                    ' With mConsultarPermisos set, any error that reaches here is thrown.
                    ' Otherwise Finalizar is raised and Nothing is returned.
                    If mConsultarPermisos Then
                        Throw New Exception(err.Number & ResourceStringDecoder.GetString(1884948380) & err.Message, err)
                    Else
                        RaiseEvent Finalizar(Me)
                        Return Nothing
                    End If
                End If
            Catch ex As Exception When _connection.State = ConnectionState.Open
                ' Other exceptions are retried only while the connection is open, with no
                ' limit. With it closed, they reach the caller.
                Continue While
            Finally
                mDataSet.Dispose()
                mDataAdapter.Dispose()
            End Try
        End While
    End Function
    Private Sub ReservedStub()

    End Sub


    ''' <summary>
    '''     El método Consultar retorna un DataTable que contiene el resultado de la sentencia que se le pase por parámetro, 
    '''     y la conexión a la cual está ligado el recordset continúa disponible para ejecutar más consultas o actualizaciones.
    '''     NOTA: Tenga cuidado al utilizar este método, en MySQL no se permiten conexiones paralelas ASP.NET no permite compartir la
    '''     misma conexión entre dos páginas diferente.
    ''' </summary>
    ''' <param name="mCadena">Corresponde a la sentencia SQL que recuperará la información</param>
    ''' <param name="mNombreConsulta">Cadena que se usa como clave para identificar la consulta que se ejecuta. Si la consulta anterior con esta clave no fué terminada con 
    ''' el método cerrar (el cual se usa para liberar los recursos del sistema y cerrar recordsets abiertos), la consulta se reinicializará para poder ejecutar la nueva sentencia SQL.</param>
    '''<param name="DevolverID">Si es TRUE, indica que el método debe de devolver el identity causado por la última sentencia de inserción ejecutada en la base de datos.</param>
    '''<param name="mMostrarMensaje">Determina si se muestran los mensajes de error en pantalla</param>
    ''' <returns>Retorna un DataTable con el resultado de la consulta</returns>
    Public Function Consultar(ByVal mCadena As String, ByVal mNombreConsulta As String, Optional ByVal DevolverID As Boolean = True, Optional ByVal mMostrarMensaje As Boolean = True) As DataTable
        Dim mDataTable As DataTable = QueryNamed(mCadena, mNombreConsulta, DevolverID, mMostrarMensaje)
        If mDataTable Is Nothing Then
            RaiseEvent Finalizar(Me)
        End If
        Return mDataTable
    End Function
    Private Function QueryNamed(ByVal mCadena As String, ByVal mNombreConsulta As String, ByVal DevolverID As Boolean, ByVal mMostrarMensaje As Boolean) As DataTable
        Dim mDataTable As DataTable

        If _connection Is Nothing Then
            Halt()
            Return Nothing
        End If

        Dim mSQLServerRS As CachedTableSet = New CachedTableSet(mCadena, _connection, Me)
        'Verificamos si ya existe el RS con el mNombreConsulta, si existe lo eliminamos para poder reemplazarlo con el nuevo.
        If _queryCollection.Contains(mNombreConsulta) Then
            ' Collection keys compare without regard to case, so names differing only in case
            ' replace each other.
            CType(_queryCollection.Item(mNombreConsulta), CachedTableSet).Dispose()
            _queryCollection.Remove(mNombreConsulta)
        End If
        mSQLServerRS.Description = mNombreConsulta
        ' The entry is registered before it is filled, so the name stays in the collection
        ' even when FillTable returns Nothing.
        _queryCollection.Add(mSQLServerRS, mNombreConsulta, Nothing, Nothing)
        mSQLServerRS = Nothing
        mDataTable = CType(_queryCollection.Item(mNombreConsulta), CachedTableSet).FillTable(mMostrarMensaje, DevolverID)
        Return mDataTable

    End Function

    ''' <summary>
    '''     El método guardar actualiza los datos de un recordset que esta abierto y disponible dentro del objeto de conexión, 
    '''     el método sólo está disponible si se ha efectuado una llamada al método Consultar, anterior a la utilización de este, 
    '''     este método actualiza los datos en la base de datos.
    ''' </summary>
    ''' <param name="mNombreConsulta">Corresponde al nombre de la consulta, esta debe de existir en la coleccion para poder editar la información.</param>
    ''' <param name="Terminar">TRUE si queremos liberar los recursos ocupados por el recordset, FALSE si queremos dejarlo abierto para que se puedan hacer más operaciones sobre el.</param>
    ''' <returns>TRUE en éxito</returns>
    ''' <remarks>Se usa por ejemplo cuando queremos modificar el contenido de un registro obtenido mediante el método Consultar, primero puede modificar los campos a gusto del usuario, y posteriormente llamar al método Guardar para actualizar los datos en la BBDD.</remarks>
    Public Function Guardar(ByVal mNombreConsulta As String, Optional ByVal Terminar As Boolean = True) As Boolean
        Dim GuardarBool As Integer = ResolveSave(mNombreConsulta, Terminar)
        ' 0 means there was no connection and raises Finalizar. 1 is success. 2 is a failed
        ' save without the event. Any other value also returns False.
        Select Case GuardarBool
            Case 0
                RaiseEvent Finalizar(Me)
                Return False
            Case 1
                Return True
            Case 2
                Return False
        End Select
    End Function
    Private Function ResolveSave(ByVal mNombreConsulta As String, ByVal Terminar As Boolean) As Byte
        'Si la conexion no esta definida retornamos falso.
        If _connection Is Nothing Then
            Return 0
        End If

        Dim mGuardarStatus As Byte
        ' Collection.Item throws ArgumentException when no query with this name was opened
        ' through Consultar.
        mGuardarStatus = CType(_queryCollection.Item(mNombreConsulta), CachedTableSet).SaveChanges()
        If Not mGuardarStatus = 1 Then
            Return mGuardarStatus
        End If
        ' The result set is released and removed only after a successful save. On failure it
        ' stays open under its name.
        If Terminar Then
            CType(_queryCollection.Item(mNombreConsulta), CachedTableSet).Dispose()
            _queryCollection.Remove(mNombreConsulta)
        End If
        Return mGuardarStatus
    End Function

    ''' <summary>
    '''     Procedimiento que se usa para ejecutar o manda una orden sobre el motor de base de datos. 
    '''     Este tipo de ejecución no retorna ningun registro ni información por parte de MySQL, 
    '''     por tal motivo se usa para ejecutar procedimientos almacenados en los cuales no se desea 
    '''     ninguna respuesta por parte de MySQL, y que sólo se usan para realizar alguna acción como el borrar un archivo, o ejecutar un comando dentro del SO.
    '''     NOTA: Tenga cuidado al utilizar este método, en MySQL no se permiten conexiones paralelas 
    '''     ASP.NET no permite compartir la misma conexión entre dos páginas diferente.
    ''' </summary>
    ''' <param name="mComando">Corresponde a la sentencia SQL que se pretende ejecutar</param>
    ''' <param name="mInsertar">Determina si el sistema debe de devolver el identity despues de la inserción a MySQL</param>
    ''' <returns>Valor identity de MySQL despues de una inserción forzada</returns>
    Public Function Ejecutar(ByVal mComando As String, Optional ByVal mInsertar As Boolean = False) As Long

        Dim lngidentity As Long
        lngidentity = ExecuteCommand(mComando, mInsertar)
        ' On -1 Finalizar is raised and the function ends with the Long default, 0, the same
        ' value as a plain successful command.
        If lngidentity = -1 Then
            RaiseEvent Finalizar(Me)
        Else
            Return lngidentity
        End If

    End Function
    Private Function ExecuteCommand(ByVal mComando As String, ByVal mInsertar As Boolean) As Long
        Dim intCantidadIntentos As Byte
        Dim lngidentity As Long
        If _connection Is Nothing Then
            Halt()
            Return -1
        End If

        Dim mComandoSQL As MySqlCommand
        mComandoSQL = Nothing
        Dim mEjecutado As Boolean

        Dim mHoraPing As DateTime
        Try
            While True
                Try
                    If mComando.ToLower.StartsWith("update") Then
                        If _connection.Ping = False Then
                            ReintentarConexion()
                        End If
                        Dim mHora As DateTime = Now()
                        mHoraPing = mHora
                        ' This waits up to 5 seconds for another update's transaction to end.
                        ' Each pass sleeps TiempoEspera milliseconds, so with TiempoEspera =
                        ' 30 it checks about every 30 ms.
                        While mHoraPing.AddSeconds(5) >= Now() And ProcesoTransaccion = True
                            System.Threading.Thread.Sleep(TiempoEspera)
                        End While
                        ' The flag is set and the cache cleared before the statement runs, so
                        ' a failed update still leaves ProcesoTransaccion True. While it is
                        ' True, reconnects and deadlock retries are skipped.
                        ProcesoTransaccion = True
                        ClearTableCache()
                    ElseIf mComando.ToLower.StartsWith("commit") Then
                        ' Commit and rollback clear the flag before the statement itself runs.
                        ProcesoTransaccion = False
                        ReleaseTableCache(False)
                    ElseIf mComando.ToLower.StartsWith("rollback") Then
                        ProcesoTransaccion = False
                        ReleaseTableCache(True)
                    End If

                    mComandoSQL = New MySqlCommand(mComando, _connection)
                    ' TiempoEspera is in seconds here and in milliseconds in the wait loop
                    ' above. With TiempoEspera = 30 the command timeout is 60 seconds.
                    mComandoSQL.CommandTimeout = TiempoEspera * 2
                    mComandoSQL.ExecuteNonQuery()
                    mEjecutado = True
                    lngidentity = 0

                    If mInsertar Then
                        ' @@identity is read on the same connection, so it belongs to the
                        ' insert just run. No rows gives -1.
                        Dim mDataTable As DataTable = Me.FillDataTable("SELECT @@identity", True)
                        Try
                            If mDataTable.Rows.Count > 0 Then
                                lngidentity = CType(mDataTable.Rows(0).Item("@@identity"), Long)
                            Else
                                lngidentity = -1
                            End If
                        Finally
                            If Not mDataTable Is Nothing Then
                                mDataTable.Dispose()
                            End If
                        End Try
                    Else
                        lngidentity = 0
                    End If


                    Return lngidentity

                Catch err As MySqlException
                    ' As in FillDataTable, ShowMessages turns every MySqlException into an
                    ' unlimited retry.
                    If AppUtilities.ShowMessages Then
                        Thread.Sleep(300)
                        Continue While
                    End If
                    intCantidadIntentos = 0
                    If err.Message.ToLower.Contains("the command has been cancelled by the user") Then
                        intCantidadIntentos = 1
                    End If
                    If err.Message.ToLower.Contains("the command has been cancelled by server request") Then
                        intCantidadIntentos = 1
                    End If
                    If err.Message.ToLower.Contains("the connection is closed") Then
                        intCantidadIntentos = 1
                    End If
                    ' Here the cancelled and closed-connection errors are checked before
                    ' deadlocks, the reverse of FillDataTable.
                    If intCantidadIntentos = 1 And Not ProcesoTransaccion Then
                        If Not _connection.State = ConnectionState.Open Then
                            If ReintentarConexion() Then
                                Continue While
                            Else
                                Throw New Exception(err.Number & ResourceStringDecoder.GetString(1884948380) & err.Message, err)
                            End If
                        Else
                            Continue While
                        End If
                    End If
                    If err.Message.ToLower.Contains("the process was terminated due to a deadlock situation") And Not ProcesoTransaccion Then
                        Dim mHora As DateTime = Now()
                        While mHora.AddSeconds(1) > Now()
                            Application.DoEvents()
                        End While
                        Continue While
                    End If
                    Throw New Exception(err.Number & ResourceStringDecoder.GetString(1884948380) & err.Message, err)
                Catch ex As Exception When _connection.State = ConnectionState.Open And Not mEjecutado
                    ' Only exceptions whose message contains this resource text are thrown,
                    ' with the message only. Any other exception while the connection is open
                    ' and before the command has run runs the command again.
                    If ex.Message.Contains(ResourceStringDecoder.GetString(1884954382)) Then
                        Throw New Exception(ex.Message)
                    End If
                End Try
            End While
        Finally
            If Not mComandoSQL Is Nothing Then
                mComandoSQL.Dispose()
            End If
        End Try

    End Function

    Public Function EjecutarSilencioso(ByVal mComando As String) As Integer
        Return ExecuteQuietly(mComando)
    End Function
    Private Function ExecuteQuietly(ByVal mComando As String) As Integer

        'Si la conexion no esta definida retornamos falso.
        If _connection Is Nothing Then
            Halt()
            ' False converts to 0 in this Integer function, the same value returned on
            ' success.
            Return False
        End If

        'Creamos un nuevo comando para ejecutar la orden.
        Dim mComandoSQL As MySqlCommand = New MySqlCommand(mComando, _connection)
        mComandoSQL.CommandTimeout = TiempoEspera * 2
        Try
            If mComando.ToLower.StartsWith("update") Then
                ProcesoTransaccion = True
            ElseIf mComando.ToLower.StartsWith("commit") Then
                ProcesoTransaccion = False
            ElseIf mComando.ToLower.StartsWith("rollback") Then
                ProcesoTransaccion = False
            End If

            ' This replaces the timeout set above, so quiet commands always get 600 seconds.
            mComandoSQL.CommandTimeout = 600
            mComandoSQL.ExecuteNonQuery()
            Return 0
        Catch ex As MySqlException
            ' Returns the Err.Number the runtime set for the caught exception. Exceptions
            ' other than MySqlException reach the caller. Unlike Ejecutar there is no retry.
            Return Err.Number
        Finally
            mComandoSQL.Dispose()
        End Try

    End Function

    Public Function LeerLlave(ByVal mNombre As String, ByVal mValorDefault As Object) As Object
        Return AppUtilities.GetSettingValue(mNombre, mValorDefault)
    End Function

    Public Sub GuardarLlave(ByVal mNombre As String, ByVal mValorDefault As Object)
        AppUtilities.SetSettingValue(mNombre, mValorDefault)
    End Sub


    Private Function ReadRecord(ByVal Archivo As String, ByVal Indice As Long, ByVal Valor As Object) As Object
        Dim Registro As String
        Dim TipoValor As String
        ' File number 1 is fixed, so this fails if another file is open under number 1. Each
        ' record is 400 characters: a 40-character key, a 10-character type tag, then the
        ' value.
        FileOpen(1, AppUtilities.ReportFolder + ResourceStringDecoder.GetString(1884953836), OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 400)
        While Not EOF(1)
            Registro = StrDup(400, ResourceStringDecoder.GetString(1884948380))
            FileGet(1, Registro, -1, True)
            ' Seek(1) has already moved past the record just read, so Seek(1) - 1 is that
            ' record's number. WriteRecord scrambles with the same number, so a record can
            ' only be read back from the slot it was written to.
            Registro = Encoding.ASCII.GetString(SecurityProbe.UnscrambleBytes(Convert.FromBase64String(Registro.Trim()), Seek(1) - 1))
            ' The key is Archivo followed by Indice, so Archivo "A" with Indice 12 and Archivo
            ' "A1" with Indice 2 both give "A12" and share one record.
            If Registro.Substring(0, 40).Trim = Archivo & CStr(Indice) Then
                FileClose(1)
                TipoValor = Registro.Substring(40, 10).Trim()
                If TipoValor = ResourceStringDecoder.GetString(1884953851) Then
                    Return Registro.Substring(50).Trim()
                End If
                If TipoValor = ResourceStringDecoder.GetString(1884953800) Then
                    Return CLng(Registro.Substring(50).Trim())
                End If
                If TipoValor = ResourceStringDecoder.GetString(1884953811) Then
                    Return CULng(Registro.Substring(50).Trim())
                End If
                If TipoValor = ResourceStringDecoder.GetString(1884953823) Then
                    Return CDbl(Registro.Substring(50).Trim())
                End If
                If TipoValor = ResourceStringDecoder.GetString(1884953772) Then
                    ' CStr in WriteRecord and CDate here both use the current culture, so a
                    ' date written under one culture may not parse under another.
                    Return CDate(Registro.Substring(50).Trim())
                End If
                If TipoValor = ResourceStringDecoder.GetString(1884953783) Then
                    Return CByte(Registro.Substring(50).Trim())
                End If
                If TipoValor = ResourceStringDecoder.GetString(1884953730) Then
                    Return CInt(Registro.Substring(50).Trim())
                End If
                If TipoValor = ResourceStringDecoder.GetString(1884953744) Then
                    Return CUInt(Registro.Substring(50).Trim())
                End If
                If TipoValor = ResourceStringDecoder.GetString(1884953759) Then
                    Return CSng(Registro.Substring(50).Trim())
                End If
                If TipoValor = ResourceStringDecoder.GetString(1884953811) Then
                    Return CULng(Registro.Substring(50).Trim())
                End If
            End If
        End While
        FileClose(1)
        ' Valor is returned unchanged when no record matches the key.
        Return Valor
    End Function

    Private Sub WriteRecord(ByVal Archivo As String, ByVal Indice As Long, ByVal Valor As Object)
        Dim Registro As String
        FileOpen(1, AppUtilities.ReportFolder + ResourceStringDecoder.GetString(1884953836), OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 400)
        ' The default slot is one past the last record, which appends. For example, a
        ' 4000-byte file holds 10 records, so a new key is written to record 11.
        Dim ControlArchivo As Long = CLng((LOF(1) / 400)) + 1
        While Not EOF(1)
            Dim Temp As String = StrDup(400, ResourceStringDecoder.GetString(1884948380))
            FileGet(1, Temp, -1, True)
            Temp = Encoding.ASCII.GetString(SecurityProbe.UnscrambleBytes(Convert.FromBase64String(Temp.Trim()), Seek(1) - 1))
            If Temp.Substring(0, 40).Trim = Archivo & CStr(Indice) Then
                ControlArchivo = Seek(1) - 1
                Exit While
            End If
        End While
        Registro = (Archivo & CStr(Indice) & StrDup(40, ResourceStringDecoder.GetString(1884948380))).Substring(0, 40)
        ' Each tag must be exactly 10 characters so that the value starts at offset 50, where
        ' ReadRecord expects it. A type not listed adds no tag.
        If TypeOf (Valor) Is String Then
            Registro = Registro & ResourceStringDecoder.GetString(1884953708)
        ElseIf TypeOf (Valor) Is Long Then
            Registro = Registro & ResourceStringDecoder.GetString(1884953725)
        ElseIf TypeOf (Valor) Is Double Then
            Registro = Registro & ResourceStringDecoder.GetString(1884953678)
        ElseIf TypeOf (Valor) Is Date Then
            Registro = Registro & ResourceStringDecoder.GetString(1884953695)
        ElseIf TypeOf (Valor) Is Byte Then
            Registro = Registro & ResourceStringDecoder.GetString(1884953648)
        ElseIf TypeOf (Valor) Is Integer Then
            Registro = Registro & ResourceStringDecoder.GetString(1884953601)
        ElseIf TypeOf (Valor) Is Single Then
            Registro = Registro & ResourceStringDecoder.GetString(1884953618)
        ElseIf TypeOf (Valor) Is UInteger Then
            Registro = Registro & ResourceStringDecoder.GetString(1884954083)
        ElseIf TypeOf (Valor) Is ULong Then
            Registro = Registro & ResourceStringDecoder.GetString(1884954100)
        End If

        ' Values longer than 250 characters are cut to 250. Characters outside ASCII become
        ' '?' when encoded.
        Registro = Registro & (CStr(Valor) & StrDup(250, ResourceStringDecoder.GetString(1884948380))).Substring(0, 250)
        ' 40 + 10 + 250 = 300 ASCII bytes, and 300 bytes encode to exactly 400 Base64
        ' characters, the record length. The pad and cut keep every write to one record.
        Registro = (Convert.ToBase64String(SecurityProbe.ScrambleBytes(Encoding.ASCII.GetBytes(Registro), ControlArchivo)) & StrDup(400, ResourceStringDecoder.GetString(1884948380))).Substring(0, 400)
        FilePut(1, Registro, ControlArchivo, True)
        FileClose(1)
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            ' Only the general connection owns _focusTracker and disposes it.
            If _isGeneralConnection Then
                _focusTracker.Dispose()
            End If
            Desconectar()
        End If
        ' Set on every call, so later calls to Dispose do nothing.
        Me._disposed = True
    End Sub


    Public Sub CargarCamposVentana(ByVal Objeto As Control, ByRef Campos As Collection, ByVal mDatos As DataTable, ByVal mTabla As String, Optional ByVal mDescifrar As Boolean = False)
        Me.LoadControlValues(Objeto, Campos, mDatos, mTabla, mDescifrar)
    End Sub

End Class
