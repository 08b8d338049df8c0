' Adds to clsConexion the checks that stop two stations from working on the same record, the
' recording of service-provider events, the lookup of operator names through a web service, and a
' wrapper that fills and saves a DataSet through a MySQL adapter. The lock check compares a row's
' last refresh time in Activos with the server clock. Event creation first finds or creates the
' proveedoresservicios row whose ID the new eventos_disponibles row points to. Operator lookup
' must run InitializeOperations before CallEncryptedOperation, since that call uses the URL set
' there.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports DrataLor.Estructuras
Imports DrataLor.Estructuras.srTipoProceso

Partial Public Class clsConexion
    Implements IDisposable

    ''' <summary>
    ''' Comprueba si el registro especificado en la tabla de control ya se ha establecido como activo, lo que implica que ya se está trabajando sobre él, en cualquier equipo.
    ''' </summary>
    ''' <param name="Indice">Índice del registro a comprobar</param>
    ''' <param name="ComprobarEstacion">Activa el control de la estación para la serie actual. Esta comprobación se hace junto con la de la serie. Si no se activa es como las series que se trabajan en fichas o como las de serie abierta, que
    ''' pueden trabajarse en más de una estación simultáneamente y por mismo usuario o no.</param>
    ''' <returns>Devuelve True si no está en uso o no se comprueba, False si está en uso y se comprueba</returns>
    Public Function ComprobarConexionDuplicada(ByVal Indice As Long, ByVal ComprobarEstacion As Boolean, ByVal ReducirTiempo As Boolean) As Boolean
        'Comprobar si la serie de la portada está en uso por otro usuario
        Dim VenFechaBloq As Date
        Dim tMaxSegs As Integer
        ' The 30-second window is the default and the 5-second one applies when ReducirTiempo is
        ' set. For example, a row refreshed 12 seconds ago counts as in use with 30 but as stale
        ' with 5.
        If Not ReducirTiempo Then tMaxSegs = 30 'Dependiendo del caso, tiempo máximo permitido sin refrescar el registro para considerarlo caducado
        If ReducirTiempo Then tMaxSegs = 5
        Using dtact As DataTable = Consultar("Select * from Activos where ID = " & Indice & " limit 1", True)
            If dtact.Rows.Count > 0 Then
                VenFechaBloq = CDate(dtact.Rows(0).Item("ACT_FH_ACTUALIZACION"))
                ' The window is symmetric, so a timestamp slightly ahead of the server clock also
                ' counts as live. Example with tMaxSegs 30: a refresh at 10:00:00 checked at
                ' 10:00:20 gives 20, which lies between -30 and 30, so the record is taken and
                ' False is returned. Checked at 10:00:30 it gives 30, which is not below 30, so
                ' the lock has expired.
                If DateDiff(DateInterval.Second, VenFechaBloq, HoraServidor()) < tMaxSegs And DateDiff(DateInterval.Second, VenFechaBloq, HoraServidor()) > -tMaxSegs Then
                    ' The <operador> placeholder in the message is replaced with the ACT_USUARIO
                    ' of the locking row.
                    MsgBox(DataQueries.PadStringToLength(DrataLor.k.i(5), 26).Replace("<operador>", dtact.Rows(0).Item("ACT_USUARIO")), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AppUtilities.CurrentUserName)
                    ComprobarConexionDuplicada = False
                    Exit Function
                End If
            End If
        End Using

        'Y si la estación está en uso por el mismo usuario con otra serie
        If AppUtilities.Connection.SerieEspecial = False AndAlso (AppUtilities.CurrentReportTitle.Length > 0 And ComprobarEstacion = True) Then
            ' The second check looks for any live Activos row with the same EFECTO as the current
            ' report title. It runs only when the series is not special, the title is non-empty
            ' and ComprobarEstacion is set. The title is escaped before it is concatenated into
            ' the SQL.
            Using dtact As DataTable = Consultar("Select * from Activos where EFECTO = '" & MySqlHelper.EscapeString(AppUtilities.CurrentReportTitle) & "' limit 1", True)
                If dtact.Rows.Count > 0 Then
                    VenFechaBloq = CDate(dtact.Rows(0).Item("ACT_FH_ACTUALIZACION"))
                    If DateDiff(DateInterval.Second, VenFechaBloq, HoraServidor()) < tMaxSegs And DateDiff(DateInterval.Second, VenFechaBloq, HoraServidor()) > -tMaxSegs Then
                        MsgBox(DataQueries.PadStringToLength(DrataLor.k.i(5), 59), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AppUtilities.CurrentUserName)
                        ComprobarConexionDuplicada = False
                        Exit Function
                    End If
                End If
            End Using
        End If
        ' True is reached when no row matched or every matching row was older than the window.
        Return (True)
    End Function

    ''' <summary>
    ''' CachedTableSet calls this after a database error it does not rethrow, so subscribers to
    ''' Finalizar learn of the failure.
    ''' </summary>
    Friend Sub OnFinalizing(ByVal sender As clsConexion)
        RaiseEvent Finalizar(sender)
    End Sub

    ''' <summary>
    ''' The value n becomes ID_CLIENTE_REMOTO of the event. Depending on TipoProceso, it is a
    ''' proveedoresservicios ID or the object index itself. Any TipoProceso not handled below falls
    ''' through with n = 0, and the event is still inserted.
    ''' </summary>
    Public Sub CrearEventoProveedorServicio(ByVal mIndiceObjeto As Long, ByVal mTipoObjeto As dcTipoObjeto, ByVal mIndiceClienteRemoto As Long, ByVal TipoProceso As srTipoProceso, ByVal mTipoActividad As acTipoActividad, ByVal mMensaje As String)
        Dim n As Long = 0
        Dim mTipoObjetoEvento As dcTipoObjeto = dcTipoObjeto.ObjetoSincronizado
        Select Case TipoProceso


            Case EnviarAProveedor 'Cuando el cliente quiere realizar alguna actividad sobre el objeto, y el proveedor le obliga a validar el proceso antes de permitírselo
                ' Looks for the provider link of this object and remote client with TIPO_CLIENTE
                ' 2. The same name is later passed to ResolveSave.
                Using dtPrSe As DataTable = QueryNamed("Select * from proveedoresservicios where ID_OBJETO = " & mIndiceObjeto & " and TIPO_OBJETO = " & mTipoObjeto & " and ID_CLIENTE_REMOTO = " & mIndiceClienteRemoto & " and TIPO_CLIENTE = 2", "proveedoresservicios", True, False)
                    Dim wrPrSe As DataRow = Nothing
                    If dtPrSe.Rows.Count = 0 Then
                        wrPrSe = dtPrSe.NewRow
                        dtPrSe.Rows.Add(wrPrSe)
                        ' Defaults are applied after the row is added and before the explicit
                        ' values, so the four columns set next override them.
                        SetColumnDefaults(dtPrSe, wrPrSe)
                        wrPrSe.Item("CPS_TIPO_PROV") = srTipoProveedorServicio.Proveedor
                        wrPrSe.Item("ID_OBJETO") = mIndiceObjeto
                        wrPrSe.Item("TIPO_OBJETO") = mTipoObjeto
                        wrPrSe.Item("ID_CLIENTE_REMOTO") = mIndiceClienteRemoto
                    Else
                        wrPrSe = dtPrSe.Rows(0)
                    End If
                    ' Saves even when an existing row was found. ID is read only after the save,
                    ' because a newly added row gets its ID from the insert.
                    ResolveSave("proveedoresservicios", True)
                    n = wrPrSe.Item("ID")
                End Using


            Case EnviarACliente 'Cuando el proveedor informa al cliente que ha validado el proceso. El cliente genera el evento por sí solo
                Using dtPrSe As DataTable = FillDataTable("Select * from proveedoresservicios where ID_OBJETO = " & mIndiceObjeto & " and TIPO_OBJETO = " & mTipoObjeto & " and TIPO_CLIENTE = 1", True)
                    ' Without a TIPO_CLIENTE 1 row the method ends and no event is written.
                    If dtPrSe.Rows.Count = 0 Then Exit Sub
                    n = dtPrSe.Rows(0).Item("ID")
                End Using

            Case EnviarAPortal
                Select Case mTipoObjeto
                    ' For this object type, no provider row is involved. The event carries the
                    ' object's own type instead of ObjetoSincronizado and points straight at the
                    ' object index.
                    Case dcTipoObjeto.ServicioNumeroSerie
                        mTipoObjetoEvento = mTipoObjeto
                        n = mIndiceObjeto

                    Case Else
                        'Comprobar si el proveedor está registrado como portal web, y si no está crearlo
                        Using dtPrSe As DataTable = QueryNamed("Select * from proveedoresservicios where ID_OBJETO = " & mIndiceObjeto & " and TIPO_OBJETO = " & mTipoObjeto & " and TIPO_CLIENTE = 4", "proveedoresservicios", True, False)
                            Dim wrPrSe As DataRow = Nothing
                            If dtPrSe.Rows.Count = 0 Then
                                wrPrSe = dtPrSe.NewRow
                                dtPrSe.Rows.Add(wrPrSe)
                                SetColumnDefaults(dtPrSe, wrPrSe)
                                wrPrSe.Item("CPS_TIPO_PROV") = srTipoProveedorServicio.PortalWeb
                                wrPrSe.Item("ID_OBJETO") = mIndiceObjeto
                                wrPrSe.Item("TIPO_OBJETO") = mTipoObjeto
                            Else
                                wrPrSe = dtPrSe.Rows(0)
                            End If
                            ResolveSave("proveedoresservicios", True)
                            n = wrPrSe.Item("ID")
                        End Using
                End Select


            ' This process only sends a command built from the object index and returns, so no
            ' event row is created.
            Case EnvarAXPPS 'Cuando el visor es el cliente, le solicita al proveedor iniciar la validación del documento
                ExecuteCommand("enviaaxpps &" & mIndiceObjeto & " &9", False)
                Exit Sub
        End Select

        'Cualquier proveedor que quiera enviar algo al cliente al cliente debe ser servidor
        Using dtEvDi As DataTable = QueryNamed("select * from eventos_disponibles where ID = 0", "eventos_disponibles", True, False)
            ' The ID = 0 query supplies the table's columns, and only the row added here is filled
            ' in.
            Dim wrEvDi As DataRow = dtEvDi.NewRow
            dtEvDi.Rows.Add(wrEvDi)
            SetColumnDefaults(dtEvDi, wrEvDi)
            wrEvDi.Item("ID_CLIENTE_REMOTO") = n
            wrEvDi.Item("TIPO_OBJETO") = mTipoObjetoEvento
            wrEvDi.Item("TIPO_PROCESO") = TipoProceso
            ' PAGINA is always 0, and FASE stores the activity type.
            wrEvDi.Item("PAGINA") = 0
            wrEvDi.Item("FASE") = mTipoActividad
            wrEvDi.Item("MENSAJE") = mMensaje
            ResolveSave("eventos_disponibles", True)
        End Using
    End Sub

    Public Sub CerrarEspera()
        Me._focusTracker.Dispose()
    End Sub

    'Funciones privadas
    Private Function FormatParameters(ByVal Raiz As String, ByVal Indice As Integer, ByVal Usuario As Integer, ByVal Caducidad As Long, ByVal Servidor As Integer) As String
        ' Builds a fixed-width key. With Raiz "A", Indice 42, Usuario 7, Caducidad 123 and
        ' Servidor 1, the result is "A000042700000001231". Usuario and Servidor are not padded, so
        ' values of more than one digit change the total length.
        Return Raiz & Strings.Format(Indice, "000000") & Usuario & Strings.Format(Caducidad, "0000000000") & Servidor
    End Function

#Region "Operaciones envío y recepción de datos a servidor"

    Friend Function ResolveCommand(ByVal Id As Long, ByVal Col As String) As String
        ' When the command line starts with "master", the column name is returned unchanged and no
        ' remote lookup happens.
        If Command().StartsWith("master") Then Return Col
        Select Case Col
            Case "USUARIO"
                Return LookupRemoteValue(Id)
            Case Else
                Return Col
        End Select
    End Function

    Private Function LookupRemoteValue(ByVal idUser As Long) As String
        Try
            Dim idUsuario As String = CStr(idUser)
            ' The service URL is set right before the call, and _operations is disposed right
            ' after it. Each lookup therefore goes through this same sequence.
            InitializeOperations()
            Dim mRes As String = CallEncryptedOperation(14, idUsuario)
            _operations.Dispose()
            ' CallEncryptedOperation reports any failure as "Error". A "Sincro" reply is also
            ' turned into "Error" after warning the user, so callers only need to test for
            ' "Error".
            If mRes = "Error" Then
                MsgBox("No se ha podido obtener user del operador", MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                Return mRes
            ElseIf mRes = "Sincro" Then
                MsgBox("Comprobando nombre de operador. Es posible que al enviar la información de la ficha u otro proceso de grabación no haya estado sincronizado el operador con id " & idUsuario, MsgBoxStyle.Information, Nothing)
                Return "Error"
            Else
                Return mRes
            End If
        Catch ex As Exception
            MsgBox("Error al consultar el operador: " & ex.Message, MsgBoxStyle.Information, AppUtilities.CurrentUserName)
            Return "Error"
        End Try
    End Function

    Friend Sub InitializeOperations()
        Dim sPath As String = String.Empty
        ' When wsp.txt exists in the report folder, its first line is used as the service address.
        ' Otherwise a locator service is asked for the address of operaciones.asmx. In both cases
        ' "?WSDL" is appended.
        If Not File.Exists(AppUtilities.ReportFolder + "\wsp.txt") Then
            Dim server As New ServidorActual.Service
            server.Url = "http://www.dratavik.rcp.syrobex.es/webservices/ServidorActual.asmx"
            sPath = server.ServidorActual("operaciones.asmx") + "?WSDL"
            server.Dispose()
        Else
            Dim txArIn() As String = System.IO.File.ReadAllLines(AppUtilities.ReportFolder + "\wsp.txt")
            sPath = (txArIn(0)) + "?WSDL"
        End If
        ' The proxy is created only when none exists, and its URL is replaced on every call.
        If _operations Is Nothing Then _operations = New DrataLor.operaciones.Operaciones()
        _operations.Url = sPath
    End Sub

    Friend Function CallEncryptedOperation(ByVal Operacion As Byte, ByVal tInfo As String) As String
        Dim mOut As String
        Using Est As New RecordFileStore
            ' The same seed is in force for decoding the request and encoding the reply.
            Est.SetSeed(7895423545)
            Try
                ' The input is passed through DecodeText and then sent as Base64 of its UTF-8
                ' bytes. The reply goes through the reverse steps before being encoded again.
                tInfo = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(Est.DecodeText(tInfo)))
                mOut = _operations.Operacion("obtenerOperador", Operacion, tInfo)
                mOut = Est.EncodeText(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(mOut)))
                Return mOut
            Catch
                ' Any exception, from the service or from Base64 decoding, yields "Error". A
                ' genuine reply equal to "Error" cannot be told apart from a failure.
                Return "Error"
            End Try
        End Using
    End Function

#End Region

    Public ReadOnly Property SerieEspecial As Boolean
        Get
            ' This always returns False.
            Return False
        End Get
    End Property

    Friend NotInheritable Class ConnectionInfo
        Public Id As Long = 0
        Public Name As String = String.Empty
    End Class

    Private NotInheritable Class CachedTableSet
        Implements IDisposable

        Private _isDisposed As Boolean = False
        Private _retrieveIdOnInsert As Boolean = True
        Private _commandBuilder As MySqlCommandBuilder
        Private _owner As clsConexion
        Public Data As DataSet
        Public Adapter As MySqlDataAdapter
        Friend Description As String

        ''' <summary>
        ''' The command timeout is twice the owner's TiempoEspera. OverwriteChanges makes the
        ''' generated UPDATE and DELETE statements match rows by key only, so they overwrite values
        ''' changed by others since the fill.
        ''' </summary>
        Public Sub New(ByVal sql As String, ByVal connection As MySqlConnection, ByVal owner As clsConexion)
            _owner = owner
            Adapter = New MySqlDataAdapter(sql, connection)
            Adapter.SelectCommand.CommandTimeout = _owner.TiempoEspera * 2
            _commandBuilder = New MySqlCommandBuilder(Adapter)
            _commandBuilder.ConflictOption = ConflictOption.OverwriteChanges
        End Sub

        ''' <summary>
        ''' Each call replaces Data with a fresh DataSet. On a MySqlException, the error is rethrown
        ''' with its number only when throwOnError is set and the application is not stopping.
        ''' Otherwise Finalizar is raised and Nothing is returned, so callers must test for Nothing.
        ''' </summary>
        Public Function FillTable(ByVal throwOnError As Boolean, ByVal retrieveId As Boolean) As DataTable
            _retrieveIdOnInsert = retrieveId
            Data = New DataSet
            Try
                Adapter.Fill(Data)
                AddHandler Adapter.RowUpdated, AddressOf OnRowUpdated
                Return Data.Tables(0)
            Catch ex As MySqlException
                If Not _owner.GeneralAplicacionDetenida AndAlso throwOnError Then
                    Throw New Exception(ex.Number & " - " & ex.Message, ex)
                End If
                _owner.OnFinalizing(_owner)
                Data = Nothing
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns 1 on success or when there is nothing to save. It returns 2 on a deadlock so the
        ''' caller can retry, and 0 when the application is stopping and Finalizar has been raised.
        ''' </summary>
        Public Function SaveChanges() As Byte
            If Data.Tables.Count > 0 AndAlso Data.Tables(0).Rows.Count > 0 Then
                Try
                    Adapter.Update(Data)
                    Return 1
                Catch ex As MySqlException
                    If ex.Message.ToLower.Contains("deadlock") Then
                        Return 2
                    End If
                    If Not _owner.GeneralAplicacionDetenida Then
                        Throw New Exception(ex.Number & " - " & ex.Message, ex)
                    End If
                    _owner.OnFinalizing(_owner)
                    Return 0
                End Try
            End If
            Return 1
        End Function

        Private Sub OnRowUpdated(ByVal sender As Object, ByVal e As MySqlRowUpdatedEventArgs)
            If e.Status = UpdateStatus.ErrorsOccurred Then
                ' A concurrency violation on one row is ignored, and the update continues with the
                ' remaining rows. That row's change is not applied.
                If e.Errors.Message.ToLower.Contains("concurrency violation") Then
                    e.Status = UpdateStatus.Continue
                End If
            ElseIf _retrieveIdOnInsert AndAlso e.Row.RowState = DataRowState.Added Then
                Using serial As DataTable = _owner.Consultar("SELECT LAST_INSERT_ID() AS ID", True)
                    If serial.Rows.Count > 0 Then
                        e.Row("ID") = CLng(serial.Rows(0).Item("ID"))
                        Return
                    End If
                    MsgBox("No se ha podido recuperar el identificador del registro añadido", MsgBoxStyle.OkOnly, Nothing)
                End Using
            End If
        End Sub

        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            ' The _isDisposed flag makes repeated calls harmless. The handler is removed before
            ' the adapter is disposed.
            If Not _isDisposed Then
                If Data IsNot Nothing Then Data.Dispose()
                Data = Nothing
                RemoveHandler Adapter.RowUpdated, AddressOf OnRowUpdated
                Adapter.Dispose()
                _commandBuilder.Dispose()
                Adapter = Nothing
                _commandBuilder = Nothing
                _owner = Nothing
            End If
            _isDisposed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub
    End Class

    ''' <summary>
    ''' This is the signature of the Finalizar event raised by OnFinalizing.
    ''' </summary>
    Public Delegate Sub FinalizarEventHandler(ByVal sender As clsConexion)

End Class
