' Runs a per-user mail queue in the background. For each stored account row it can send pending
' messages kept in database tables and download new POP3 messages into those tables, one item at a
' time on a single BackgroundWorker. Start opens a private connection and fills a keyed Collection
' of MailQueueItem entries. ProcessNext hands each entry to a MailSendJob or MailDownloadJob
' through Worker_DoWork, and Worker_RunWorkerCompleted then either repeats the current entry or
' moves on. The jobs share the session's counters, connection and three per-user tables, and
' report to the main form through MailQueueItem, which marshals each UI update with Invoke. The
' session disposes itself when the queue runs out, when the connection raises Finalizar, or when
' connecting fails.
Imports System.ComponentModel
Imports System.Threading
Imports DrataLor
Imports DrataLor.Estructuras

Friend NotInheritable Class MailSyncSession
    Implements IDisposable

    ''' <summary>
    ''' A connection of its own, opened in Start. The send and download jobs use it from the worker
    ''' thread, and ReleaseResources disposes it.
    ''' </summary>
    Private _connection As clsConexion
    Private _mailForm As Fenleza.frmCorreo
    ''' <summary>
    ''' A VB Collection, so indexing is 1-based. Keys are each item's _label, which mixes kind and
    ''' row ID, so a row can hold both a send and a download entry.
    ''' </summary>
    Private _queue As Collection
    ''' <summary>
    ''' The 1-based position of the item now running. ProcessNext increments it before use, so it
    ''' starts at 0. Worker_RunWorkerCompleted decrements it to run the same item again.
    ''' </summary>
    Private _queueIndex As Integer = 0

    ''' <summary>
    ''' Holds the most recent job passed to RunWorkerAsync, so only one job of each kind is
    ''' referenced at a time.
    ''' </summary>
    Private _downloadJob As MailSyncSession.MailDownloadJob
    Private _sendJob As MailSyncSession.MailSendJob
    ''' <summary>
    ''' Per-user table names built in the constructor and shared by the purge, send and download
    ''' code.
    ''' </summary>
    Private _controlTable As String
    Private _infoTable As String
    Private _attachmentTable As String

    ''' <summary>
    ''' Set by ReleaseResources before it waits for the worker. Worker_RunWorkerCompleted then
    ''' disposes instead of starting another item.
    ''' </summary>
    Private _stopping As Boolean
    ''' <summary>
    ''' Counters used by send jobs to repeat one queue item. _totalCount comes from the control
    ''' row's Total, and _processedCount counts passes. Worker_RunWorkerCompleted compares them and
    ''' resets both once they meet.
    ''' </summary>
    Private _processedCount As Integer
    Private _totalCount As Integer
    ''' <summary>
    ''' When True, each finished download job deletes the control row whose ID equals its item's
    ''' _requestId.
    ''' </summary>
    Private _deleteControlOnFinish As Boolean

    ''' <summary>
    ''' Raised by either job on any failure and cleared by BeginProcessing. It is never reset in the
    ''' middle of a run, so it reports whether any item failed.
    ''' </summary>
    Public _hasErrors As Boolean
    Public _startDate As Date
    ''' <summary>
    ''' Set only at the end of ReleaseResources, so it turns True once the session has torn itself
    ''' down on any path.
    ''' </summary>
    Public _finished As Boolean = False

    ''' <summary>
    ''' The control-row ID of the message a send job is working on, or 0 between messages.
    ''' GetCurrentMessageId exposes it.
    ''' </summary>
    Public _currentMessageId As Long

    ''' <summary>
    ''' Created in Start only after a successful connect. The handlers are attached with AddHandler,
    ''' not Handles, so ReleaseResources can detach them.
    ''' </summary>
    Private WithEvents _worker As BackgroundWorker

    ''' <summary>
    ''' Builds the per-user table names and creates any of the three tables that is missing. It uses
    ''' the shared AppGlobals.Connection, because _connection is not opened until Start.
    ''' </summary>
    Public Sub New(ByVal startDate As Date)

        ' The user ID is padded to five digits, so user 42 gives the suffix "_00042".
        _controlTable = "HERRAMIENTA_CORREO_CTRLDESC_" & Format(LicenseManager.CurrentUser.ID, "00000")
        _infoTable = "HERRAMIENTA_CORREO_INFODESC_" & Format(LicenseManager.CurrentUser.ID, "00000")
        _attachmentTable = "HERRAMIENTA_CORREO_ADJUNTOS_" & Format(LicenseManager.CurrentUser.ID, "00000")
        _startDate = startDate

        ' A SHOW TABLES LIKE query that returns no rows means the table does not exist yet, and
        ' only then is it created.
        Using dtControl = AppGlobals.Connection.Consultar("SHOW TABLES LIKE '" & _controlTable & "'", True)
            If dtControl.Rows.Count = 0 Then
                CreateControlTable()
            End If
        End Using
        Using dtControl = AppGlobals.Connection.Consultar("SHOW TABLES LIKE '" & _infoTable & "'", True)
            If dtControl.Rows.Count = 0 Then
                CreateInfoTable()
            End If
        End Using
        Using dtControl = AppGlobals.Connection.Consultar("SHOW TABLES LIKE '" & _attachmentTable & "'", True)
            If dtControl.Rows.Count = 0 Then
                CreateAttachmentTable()
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Opens the session's own connection and, only when Conectar returns 3, loads the queue,
    ''' starts the first item and may start the monthly purge. With any other result the session
    ''' disposes itself straight away. nLadoMostrar picks which kinds of items LoadQueue adds.
    ''' </summary>
    Public Sub Start(ByVal mailForm As Fenleza.frmCorreo, ByVal nLadoMostrar As Byte, ByVal deleteControlOnFinish As Boolean)

        _deleteControlOnFinish = deleteControlOnFinish
        ' A fresh clsConexion is used rather than AppGlobals.Connection, because the jobs issue
        ' queries from the worker thread.
        _connection = New clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)
        _connection.Iniciar("CORREO_CONEXION_ENVIODIFERIDOS", "CORREO_SEGURIDAD_ENVIODIFERIDOS")
        _mailForm = mailForm

        ' Every later step assumes a connected _connection, so failure skips everything and goes
        ' to Dispose.
        If _connection.Conectar(False, False) = 3 Then

            ' If the connection raises Finalizar, OnConnectionFinalized disconnects and tears down
            ' the whole session.
            AddHandler _connection.Finalizar, AddressOf OnConnectionFinalized

            _connection.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)

            ' The queue must be filled and the worker created with its handlers attached before
            ' BeginProcessing. ProcessNext reads both at once.
            _queue = New Collection()
            LoadQueue(nLadoMostrar)
            _worker = New System.ComponentModel.BackgroundWorker()

            AddHandler _worker.DoWork, AddressOf Worker_DoWork
            AddHandler _worker.RunWorkerCompleted, AddressOf Worker_RunWorkerCompleted

            ' This starts the first job asynchronously, so Start returns while the worker runs.
            BeginProcessing()

            ' MailParser.Initialized is shared and set before the day check. The purge therefore
            ' runs at most once per process, and only when the first session of the process starts
            ' on the first of a month.
            If Not MailParser.Initialized Then
                MailParser.Initialized = True
                Dim pTask As System.Threading.Thread

                ' PurgeOldEntries opens its own connection, so it can run on a plain thread
                ' alongside the worker.
                If Now.Day = 1 Then
                    pTask = New Thread(AddressOf PurgeOldEntries)
                    pTask.Start()
                End If

            End If

        Else
            ' Conectar did not return 3, so nothing else was created. ReleaseResources skips the
            ' worker and queue cleanup because _connection is already set but _worker is Nothing.
            Me.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Handler for the connection's Finalizar event. Any error from Desconectar is swallowed so
    ''' that Dispose always runs.
    ''' </summary>
    Sub OnConnectionFinalized(ByVal connection As clsConexion)
        Try
            connection.Desconectar()
        Catch ex As Exception
        End Try
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Resets the per-run state and clears the main form's mail error indicator, then starts the
    ''' first queue item.
    ''' </summary>
    Private Sub BeginProcessing()

        _hasErrors = False
        _queueIndex = 0
        _processedCount = 0
        _totalCount = 0
        _stopping = False
        AppGlobals.MainForm.ReportMailError(False, String.Empty)

        ' ProcessNext increments _queueIndex from 0, so the first item it runs is item 1.
        ProcessNext()

    End Sub

    ''' <summary>
    ''' Adds queue items for every activity row of type 12 that belongs to the current user. side 2
    ''' adds a send item, side 1 a download item, and side 3 adds both, send first. Connection
    ''' fields are read through LicenseManager.DecodeCipherText.
    ''' </summary>
    Private Sub LoadQueue(ByVal side As Byte)

        ' Each matching row becomes one account. Its ID is used both as the item identifier and as
        ' _requestId.
        Using dtttl = _connection.Consultar("SELECT ttl.* FROM vktbactividadesttl ttl WHERE TipoActividad=" & CStr(12) & " AND Doctor=" & LicenseManager.CurrentUser.ID, True)
            For Each drFila As DataRow In dtttl.Rows
                ' A send item also takes _recipient from the Descripcion column, which SendMessage
                ' shows in its first status line.
                If side = 2 Or side = 3 Then
                    Dim sendItem As New MailSyncSession.MailQueueItem(Me, CLng(drFila("ID")), 2)
                    With sendItem
                        ._host = LicenseManager.DecodeCipherText(drFila("Asunto"))
                        ._recipient = LicenseManager.DecodeCipherText(drFila("Descripcion"))
                        ._port = drFila("Puerto")
                        ._userName = LicenseManager.DecodeCipherText(drFila("Usuario"))
                        ._password = LicenseManager.DecodeCipherText(drFila("Clave"))
                        ._statusCaption = LicenseManager.DecodeCipherText(drFila("Correo"))
                        ._requestId = drFila("ID")
                        ._deleteAfterDownload = drFila("NoBorrarCorreos")
                        ._useSecureConnection = drFila("UsarTLS")
                    End With
                    ' Collection.Add throws when a key is already present. The kind is part of
                    ' _label, so the two items built from one row never clash.
                    _queue.Add(sendItem, sendItem._label)
                End If
                ' A download item built from the same row gets the key "CORREO_ENV_DIF_1_<ID>"
                ' while the send item gets "CORREO_ENV_DIF_2_<ID>".
                If side = 1 Or side = 3 Then
                    Dim downloadItem As New MailSyncSession.MailQueueItem(Me, CLng(drFila("ID")), 1)
                    With downloadItem
                        ._host = LicenseManager.DecodeCipherText(drFila("Asunto"))
                        ._port = drFila("Puerto")
                        ._userName = LicenseManager.DecodeCipherText(drFila("Usuario"))
                        ._password = LicenseManager.DecodeCipherText(drFila("Clave"))
                        ._statusCaption = LicenseManager.DecodeCipherText(drFila("Correo"))
                        ._requestId = drFila("ID")
                        ._deleteAfterDownload = drFila("NoBorrarCorreos")
                        ._useSecureConnection = drFila("UsarTLS")
                    End With
                    _queue.Add(downloadItem, downloadItem._label)
                End If
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. It dispatches on the type of the job passed to RunWorkerAsync
    ''' and stores that job's Boolean result.
    ''' </summary>
    Private Sub Worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        If TypeOf e.Argument Is MailSyncSession.MailDownloadJob Then
            e.Result = DirectCast(e.Argument, MailSyncSession.MailDownloadJob).Execute()
        End If

        If TypeOf e.Argument Is MailSyncSession.MailSendJob Then
            e.Result = DirectCast(e.Argument, MailSyncSession.MailSendJob).SendMessage()
        End If

    End Sub

    ''' <summary>
    ''' Runs after each job finishes. If the session is stopping it disposes. Otherwise it decides
    ''' whether the same send item needs another pass and then calls ProcessNext.
    ''' </summary>
    Private Sub Worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        If Not _stopping Then
            If _totalCount > 0 Then
                ' Worked case: the control row's Total is 3. After pass 1, 3 > 1, so the index
                ' steps back and ProcessNext runs the same item again. After pass 3, 3 > 3 is
                ' false, so the counters reset and the next item runs.
                If _totalCount > _processedCount Then
                    _queueIndex = _queueIndex - 1
                Else
                    ' Both counters are zeroed so the next send item reads its own Total.
                    _totalCount = 0
                    _processedCount = 0
                End If
            End If
            ProcessNext()
        Else
            ' ReleaseResources set _stopping, so the session is already being torn down and no new
            ' job is started.
            Me.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Advances to the next queue item and starts its job on the worker. When the index passes the
    ''' end of the queue, it hides the form's status and disposes the session.
    ''' </summary>
    Private Sub ProcessNext()

        ' Incremented before the bounds check, so a repeat requested by Worker_RunWorkerCompleted
        ' lands on the same item again.
        _queueIndex = _queueIndex + 1

        ' The form may be Nothing when Start was given none, so each call to it is guarded.
        If _mailForm IsNot Nothing Then
            _mailForm.MostrarEstado(True)
        End If

        If _queueIndex <= _queue.Count Then

            Select Case (DirectCast(_queue.Item(_queueIndex), MailSyncSession.MailQueueItem)._kind)

                Case 1
                    ' Download items whose _useSecureConnection is 100 or more are skipped by
                    ' calling ProcessNext again at once. No worker run happens for them.
                    If DirectCast(_queue.Item(_queueIndex), MailSyncSession.MailQueueItem)._useSecureConnection < 100 Then
                        _downloadJob = New MailSyncSession.MailDownloadJob(Me, DirectCast(_queue.Item(_queueIndex), MailSyncSession.MailQueueItem))
                        _worker.RunWorkerAsync(_downloadJob)
                    Else
                        ProcessNext()
                    End If

                ' Send items are not filtered. Each one starts a MailSendJob.
                Case 2
                    _sendJob = New MailSyncSession.MailSendJob(Me, DirectCast(_queue.Item(_queueIndex), MailSyncSession.MailQueueItem))
                    _worker.RunWorkerAsync(_sendJob)

            End Select

        Else

            If _mailForm IsNot Nothing Then
                _mailForm.MostrarEstado(False)
            End If

            ' Reaching the end of the queue ends the session. ReleaseResources disposes the
            ' worker, the items and the connection.
            Me.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Looks up a screen message by number in the "MENSAJES" group under this class's Nombre. Both
    ''' job classes call it through their own wrappers.
    ''' </summary>
    Private Function GetScreenMessage(ByVal index As Integer) As String

        Dim pme As String = "MENSAJES"
        Dim ex As String = String.Empty

        Return AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, pme, index, ex)

    End Function

    ''' <summary>
    ''' Lets other code see which control row a send job is working on. It returns 0 between
    ''' messages.
    ''' </summary>
    Public Function GetCurrentMessageId() As Long

        Return Me._currentMessageId

    End Function

    ''' <summary>
    ''' Makes ReleaseResources run its cleanup only once, since Dispose is reached from several
    ''' paths.
    ''' </summary>
    Private _disposed As Boolean = False

    ''' <summary>
    ''' Detaches the event handlers and flags stopping. It then waits for a running job to finish,
    ''' pumping messages so the job's Invoke calls to the main form can complete. After that it
    ''' disposes the worker and queue items, then the connection.
    ''' </summary>
    Protected Sub ReleaseResources(ByVal disposing As Boolean)

        If Not _disposed Then

            If Me._connection IsNot Nothing Then
                ' Removing the handler first means a Finalizar raised during cleanup cannot call
                ' back into Dispose.
                RemoveHandler _connection.Finalizar, AddressOf OnConnectionFinalized
                If Me._worker IsNot Nothing Then
                    RemoveHandler _worker.DoWork, AddressOf Worker_DoWork
                    RemoveHandler _worker.RunWorkerCompleted, AddressOf Worker_RunWorkerCompleted
                    ' If a completion handler still runs, it sees _stopping and disposes instead
                    ' of starting another item.
                    _stopping = True
                    ' Sleeping alone would block the UI thread that the job's Invoke calls wait
                    ' on. DoEvents lets those calls run so the worker can finish.
                    Do While _worker.IsBusy = True
                        System.Windows.Forms.Application.DoEvents()
                        System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                    Loop
                    _worker.Dispose()
                    ' Items are disposed and removed from the last one backwards, so each
                    ' Remove(_queue.Count) drops the item just disposed.
                    Do While _queue.Count > 0
                        DirectCast(_queue.Item(_queue.Count), MailSyncSession.MailQueueItem).Dispose()
                        _queue.Remove(_queue.Count)
                    Loop
                End If
                ' Only reached when Start created the connection. A session whose constructor ran
                ' but whose Start was never called has no connection to release.
                _connection.Dispose()
            End If

            _mailForm = Nothing
            _finished = True

        End If

        ' Set outside the If, so a second call to ReleaseResources does nothing.
        _disposed = True

    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.ReleaseResources(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The name used as the screen-message key in GetScreenMessage.
    ''' </summary>
    Public ReadOnly Property Nombre() As String

        Get
            Return "PROCESAMIENTO_CORREO"
        End Get

    End Property

#Region " Métodos privados "

    ''' <summary>
    ''' Creates the per-user control table with an auto-increment BIGINT ID primary key, InnoDB and
    ''' latin1, then adds a unique index xID on ID. The info and attachment tables below are built
    ''' the same way.
    ''' </summary>
    Private Sub CreateControlTable()

        'Generamos la tabla
        Dim sql As String = String.Empty

        sql = "CREATE TABLE " & Me._controlTable & " ("

        sql = sql & "ID BIGINT NOT NULL AUTO_INCREMENT, "
        sql = sql & "PRIMARY KEY (ID) )"

        sql = sql & " ENGINE = InnoDB CHARACTER SET latin1 COLLATE latin1_swedish_ci;"

        AppGlobals.Connection.EjecutarSilencioso(sql)
        AppGlobals.Connection.EjecutarSilencioso("ALTER TABLE " & Me._controlTable & " ADD UNIQUE INDEX xID (ID) ;")

    End Sub

    Private Sub CreateInfoTable()
        'Generamos la tabla
        Dim sql As String = String.Empty

        sql = "CREATE TABLE " & Me._infoTable & " ("

        sql = sql & "ID BIGINT NOT NULL AUTO_INCREMENT, "

        sql = sql & "PRIMARY KEY (ID) )"

        sql = sql & " ENGINE = InnoDB CHARACTER SET latin1 COLLATE latin1_swedish_ci;"

        AppGlobals.Connection.EjecutarSilencioso(sql)
        AppGlobals.Connection.EjecutarSilencioso("ALTER TABLE " & Me._infoTable & " ADD UNIQUE INDEX xID (ID) ;")

    End Sub

    Private Sub CreateAttachmentTable()
        'Generamos la tabla
        Dim sql As String = String.Empty

        sql = "CREATE TABLE " & Me._attachmentTable & " ("

        sql = sql & "ID BIGINT NOT NULL AUTO_INCREMENT, "

        sql = sql & "PRIMARY KEY (ID) )"

        sql = sql & " ENGINE = InnoDB CHARACTER SET latin1 COLLATE latin1_swedish_ci;"

        AppGlobals.Connection.EjecutarSilencioso(sql)
        AppGlobals.Connection.EjecutarSilencioso("ALTER TABLE " & Me._attachmentTable & " ADD UNIQUE INDEX xID (ID) ;")

    End Sub

    ''' <summary>
    ''' Returns the Base64 text of the SHA-1 hash of the text's ASCII bytes. A 20-byte hash always
    ''' gives 28 characters. Execute uses this value as the lookup key that DownloadMessage checks
    ''' against the control table.
    ''' </summary>
    Private Function HashMessage(ByVal text As String) As String
        Dim sha1Provider As System.Security.Cryptography.SHA1CryptoServiceProvider
        Dim textBytes() As Byte

        ' ASCII encoding turns each non-ASCII character into "?", so texts that differ only in
        ' such characters hash the same.
        textBytes = System.Text.Encoding.ASCII.GetBytes(text)
        sha1Provider = New System.Security.Cryptography.SHA1CryptoServiceProvider()

        Call sha1Provider.ComputeHash(textBytes)
        Return Convert.ToBase64String(sha1Provider.Hash)

    End Function

    ''' <summary>
    ''' Runs on its own thread with its own connection. For each control row whose FechaHora is at
    ''' least 15 days old, it deletes that row's info rows and the attachment rows linked to each of
    ''' them.
    ''' </summary>
    Private Sub PurgeOldEntries()

        Using pxy = New clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)
            pxy.Iniciar("CORREO_CONEXION_ENVIODIFERIDOS", "CORREO_SEGURIDAD_ENVIODIFERIDOS")
            ' The purge only runs when Conectar returns 3. Otherwise the thread simply ends,
            ' because the Using block closes the connection.
            If pxy.Conectar(False, False) = 3 Then

                Dim pdr As DataRow
                Dim pdf As Date = Now

                ' The cutoff is now minus 15 days. A run on the first of a month at noon therefore
                ' matches rows dated at or before noon 15 days earlier.
                Using dtEliminados = pxy.Consultar("SELECT * FROM " & Me._controlTable & " WHERE FechaHora <=" & AppGlobals.Functions.FechaHoraMySQL(pdf.AddDays(-15), True), True)

                    For Each pdr In dtEliminados.Rows

                        ' Info rows link to the control row through CorreoID, and attachment rows
                        ' link to info rows the same way.
                        Using dtMarcadores = pxy.Consultar("SELECT * FROM " & Me._infoTable & " WHERE CorreoID=" & CStr(CLng(pdr("ID"))), True)
                            For Each dr As DataRow In dtMarcadores.Rows
                                ' The attachment rows are deleted before their info row, so no
                                ' attachment row is left pointing at a deleted info row.
                                pxy.Ejecutar("DELETE FROM " & Me._attachmentTable & " WHERE CorreoID=" & CStr(CLng(dr("ID"))), False)
                                pxy.Ejecutar("DELETE FROM " & Me._infoTable & " WHERE ID=" & CStr(CLng(dr("ID"))), False)
                            Next
                        End Using

                    Next

                End Using

            End If

        End Using

    End Sub

#End Region

#Region " Clases internas "

    ''' <summary>
    ''' A send job for one queue item. SendMessage runs on the worker thread, and because this is a
    ''' nested class it reads and writes the session's private connection, tables and counters
    ''' directly. Disposing it only sets a flag.
    ''' </summary>
    Private NotInheritable Class MailSendJob
        Implements IDisposable

        Private _session As MailSyncSession
        Private _item As MailSyncSession.MailQueueItem

        Private _disposed As Boolean = False

        Public Sub New(ByVal session As MailSyncSession, ByVal item As MailSyncSession.MailQueueItem)
            _session = session
            _item = item
        End Sub

        ''' <summary>
        ''' Sends one stored message for the item's request. It builds To and display-name arrays
        ''' from the control row's EstadoMarca and may append a pending note from the activity
        ''' table. Attachments are rebuilt from their stored chunks before
        ''' AppGlobals.Functions.EnviarCorreoUnico is called. The control row and progress are
        ''' updated afterwards, and the result is True unless sending failed.
        ''' </summary>
        Public Function SendMessage() As Boolean

            ' Server time, not local time, decides which activity note counts as due today in the
            ' query further down.
            Dim serverTime As DateTime = _session._connection.HoraServidor

            _item.ShowAccount(_item._statusCaption)
            _item.ShowStatus(GetMessage(1) & _item._recipient)

            ' Total is read only on the first pass of a request. A control row with ID equal to
            ' _requestId must exist, since Rows(0) is read without a check.
            If _session._totalCount = 0 Then
                Dim pemt As DataTable = _session._connection.Consultar("SELECT Total FROM " & _session._controlTable & " WHERE ID=" & CStr(_item._requestId), True)
                ' Si agregamos el total del envío ahora podremos decir cuantos correos vamos 
                ' enviando y en la descarga total de mensajes a enviar
                _session._totalCount = pemt.Rows(0).Item("Total")

                ' With a Total of 0, the progress bar gets a maximum of 1 so the later
                ' ShowProgress(1) fills it.
                If _session._totalCount = 0 Then
                    _item.ShowStatus(GetMessage(5))
                    _item.SetTotal(1)
                Else
                    _item.SetTotal(_session._totalCount)
                End If

            End If

            ' Counts this pass. Worker_RunWorkerCompleted compares it with _totalCount to decide
            ' whether the item repeats.
            _session._processedCount += 1

            If _session._totalCount > 0 Then
                _item.ShowStatus(CStr(_session._processedCount) & " " & GetMessage(7) & " " & CStr(_session._totalCount) & " " & GetMessage(6))
            Else
                ' With no Total, the counter goes back to 0 so the completion handler sees 0 and 0
                ' and moves on.
                _session._processedCount = 0
            End If

            ' Cleared first, so GetCurrentMessageId reports 0 whenever no control row is found.
            _session._currentMessageId = 0

            Using dtStatus = _session._connection.Consultar("SELECT * FROM " & _session._controlTable & " WHERE ID=" & CStr(_item._requestId), True)

                If dtStatus.Rows.Count > 0 Then
                    Dim dr As DataRow = dtStatus.Rows(0)
                    Dim pelpc As Integer = dr("EstadoMarca").ToString.IndexOf("{")
                    'Cuando el Correo CC o BCC contengan ":" como el encabezado, el split lo mutilaba, ahora por "?"
                    Dim paCCBCC() As String = Split(dr("EstadoMarca"), "?") ' Los correos se dividen
                    Dim paTo() As String = New String() {} ' Por cada correo To
                    Dim paEMail() As String = New String() {}
                    ' PadreID on the control row gives the activity row whose note may be
                    ' appended, and it is also passed as the first argument to EnviarCorreoUnico.
                    Dim plCorreoID As Long = CLng(dr("PadreID"))
                    _session._currentMessageId = CLng(dr("ID"))
                    Dim pi As Integer = 0

                    ' paTo and paEMail grow in step, with one slot per comma-separated token
                    ' across all "?"-separated groups. They always have the same length.
                    For Each ps As String In paCCBCC

                        Dim paNombre() As String = Split(ps, ",")

                        For Each pt As String In paNombre
                            pt = pt.Trim
                            ' ReDim Preserve grows both arrays by one slot for each token and
                            ' keeps the slots filled so far.
                            ReDim Preserve paEMail(pi)
                            ReDim Preserve paTo(pi)
                            If pt.Contains("<") Then
                                ' For a token like "Name <user@...>", paEMail gets the text before
                                ' the space that precedes "<", with quotes removed. paTo gets the
                                ' part after "<", without the closing ">". When "<" is at position 0 or 1, the
                                ' whole token goes to both arrays.
                                If pt.IndexOf("<") - 1 > 0 Then
                                    ' For the token "Name <a@b>", IndexOf("<") is 5, so paEMail
                                    ' gets Substring(0, 4) = "Name". Because the token contains
                                    ' "@", paTo gets "a@b>" with the ">" trimmed, giving "a@b".
                                    paEMail(pi) = pt.Substring(0, pt.IndexOf("<") - 1).Replace(Chr(34), String.Empty)
                                    If pt.IndexOf("@") > -1 Then
                                        ' Without an "@" the trailing ">" is kept, so "Name <x>"
                                        ' gives the paTo entry "x>".
                                        paTo(pi) = pt.Substring(pt.IndexOf("<") + 1).TrimEnd(">"c)
                                    Else
                                        paTo(pi) = pt.Substring(pt.IndexOf("<") + 1)
                                    End If
                                Else
                                    paEMail(pi) = pt
                                    paTo(pi) = pt
                                End If
                            Else
                                paEMail(pi) = pt
                                paTo(pi) = pt
                            End If

                            pi = pi + 1

                        Next

                    Next

                    ' The stored HTML and plain bodies are the base. A due note is appended to
                    ' both before sending.
                    Dim pHTML As String = dr("MensajeHTML")
                    Dim pTexto As String = dr("MensajePlano")
                    ' Looks for this request's activity row with Estado 3 whose AplicarA equals
                    ' the server's date. Only such a row adds a note.
                    Dim dtHTML As DataTable = _session._connection.Consultar("SELECT * FROM vktbactividadesttl " & _
                                                                 "WHERE Doctor=" & CStr(LicenseManager.CurrentUser.ID) & " AND " & _
                                                                 "TipoActividad=" & CStr(12) & " AND " & _
                                                                 "ID=" & CStr(plCorreoID) & " AND " & _
                                                                 "Estado=" & CStr(CByte(3)) & " AND " & _
                                                                 "AplicarA=" & AppGlobals.Functions.FechaMySQL(serverTime, True), True)

                    ' Only the first matching row is used. Its Nota bytes are loaded into an
                    ' ocxHTML to get the HTML and text versions.
                    If dtHTML.Rows.Count > 0 Then
                        Using phtm = New ocxHTML
                            phtm.Cargar(CType(12, dcTipoObjeto))
                            phtm.ContenidoBin(1) = dtHTML.Rows(0).Item("Nota")
                            pHTML = pHTML & "<br />" & phtm.MensajeHTML

                            ' The plain body gets a line of 50 dashes between the original text
                            ' and the note.
                            pTexto = pTexto & vbCrLf & StrDup(50, "-") & vbCrLf & phtm.MensajeTexto
                        End Using


                        ' After the note is appended, its activity row moves to Estado 4, so the
                        ' same note no longer matches the Estado 3 query.
                        _session._connection.Ejecutar("UPDATE vktbactividadesttl SET Estado=4 WHERE ID=" & CStr(dtHTML.Rows(0).Item("LID")), False)
                    End If

                    ' Holds the rebuilt attachments passed to EnviarCorreoUnico and checked again
                    ' after a successful send.
                    Dim pcColecc As New Collection()

                    Dim dtArchivoAdjunto As DataTable = _session._connection.Consultar("SELECT * FROM " & _session._infoTable & " WHERE CorreoID=" & CStr(CLng(dr("ID"))), True)
                    For Each drAdjunto As DataRow In dtArchivoAdjunto.Rows
                        ' Leemos los bytes del adjunto            

                        Dim cm As New System.IO.MemoryStream()
                        Dim bin As New System.IO.BinaryWriter(cm)

                        ' An attachment's content is the concatenation of its Contenido chunks in
                        ' the order the query returns them. SaveMessage stores content in chunks
                        ' of up to 1,000,000 bytes each.
                        For Each dr2 As DataRow In _session._connection.Consultar("SELECT * FROM " & _session._attachmentTable & " WHERE CorreoID=" & CStr(CLng(drAdjunto("ID"))), True).Rows
                            Dim bytes As Byte() = DirectCast(dr2("Contenido"), Byte())
                            bin.Write(bytes)
                        Next

                        ' Each attachment is built from the info row's Nombre and the joined
                        ' bytes, with content type 3 and an empty last argument.
                        pcColecc.Add(New celArchivoAdjunto(drAdjunto("Nombre"), cm.ToArray, CType(3, grTipoContenido), String.Empty))
                        bin.Close()
                        cm.Close()
                    Next

                    ' Enviamos el correo
                    Dim psErr As String = AppGlobals.Functions.EnviarCorreoUnico(plCorreoID, _item._requestId, paTo, paEMail, dr("Subject"), pTexto, pHTML, _session._connection, True, True, True, pcColecc, False, String.Empty)
                    ' Cleared as soon as sending ends, whatever the outcome.
                    _session._currentMessageId = 0
                    ' EnviarCorreoUnico signals success by returning the exact text "OK". Any
                    ' other text is treated as an error message.
                    If psErr <> "OK" Then
                        _session._hasErrors = True
                        _item.ShowStatus(GetMessage(9))
                        ' On failure, FechaHoraEnvio is set back to NULL, the error goes to the
                        ' main form, and False is returned without updating the progress bar.
                        _session._connection.Ejecutar("UPDATE " & _session._controlTable & " SET FechaHoraEnvio=NULL WHERE ID=" & CStr(CLng(dr("ID"))), False)
                        _item.NotifyError(True, _item._label & vbCrLf & psErr)
                        Return False
                    Else

                        ' Records the sent row's ID on the item, then ReportItem marks it with
                        ' stage 3.
                        _item.ReportMessageId(CLng(dr("ID")))

                        ' On success, FechaHoraSincrono on the sent control row is set to NULL.
                        _session._connection.Ejecutar("UPDATE " & _session._controlTable & " SET FechaHoraSincrono=NULL WHERE ID=" & CStr(CLng(dr("ID"))), False)
                        _item.ReportItem(CLng(dr("ID")), 3)

                        ' Attachments whose name starts with "?" are removed from the database
                        ' after a successful send. Their attachment chunks are deleted first, then
                        ' the first matching info row.
                        For Each adj As celArchivoAdjunto In pcColecc
                            If adj.Nombre.StartsWith("?") Then
                                Using dtArchivoAdjuntoX As DataTable = _session._connection.Consultar("SELECT * FROM " & _session._infoTable & " WHERE CorreoID=" & CStr(CLng(dr("ID"))) & " AND Nombre='" & adj.Nombre.Replace("'", "''") & "'", True)
                                    For Each drAdjunto As DataRow In dtArchivoAdjuntoX.Rows
                                        _session._connection.Ejecutar("DELETE FROM " & _session._attachmentTable & " WHERE CorreoID=" & CStr(CLng(drAdjunto("ID"))), False)
                                    Next

                                    If dtArchivoAdjuntoX.Rows.Count > 0 Then
                                        _session._connection.Ejecutar("DELETE FROM " & _session._infoTable & " WHERE ID=" & CStr(CLng(dtArchivoAdjuntoX.Rows(0).Item("ID"))), False)
                                    End If
                                End Using
                            End If
                        Next

                    End If
                End If
            End Using

            ' With a Total, the bar shows the passes done so far and the last pass sets the final
            ' status. Without one, the bar is filled to its maximum of 1.
            If _session._totalCount > 0 Then
                _item.ShowProgress(_session._processedCount)
                If _session._totalCount <= _session._processedCount Then
                    _item.ShowStatus(GetMessage(10))
                End If
            Else
                _item.ShowProgress(1)
            End If

            Return True

        End Function

        Private Function GetMessage(ByVal index As Integer) As String
            Return _session.GetScreenMessage(index)
        End Function

        ''' <summary>
        ''' Only records that the job was disposed. The job holds nothing that needs freeing.
        ''' </summary>
        Protected Sub ReleaseSendJob(ByVal disposing As Boolean)

            If Not _disposed Then

                _disposed = True

            End If

        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Me.ReleaseSendJob(True)
            System.GC.SuppressFinalize(Me)
        End Sub
    End Class

    ''' <summary>
    ''' One queue entry: an account's connection settings, its kind, which is 1 for download and 2
    ''' for send, and its Collection key. It also relays job progress to the main form. Each UI
    ''' method uses Invoke, so the worker thread waits until the UI thread has applied the change.
    ''' </summary>
    Public NotInheritable Class MailQueueItem
        Implements IDisposable

        Private _disposed As Boolean = False
        Private _owner As MailSyncSession

        ''' <summary>
        ''' Filled by LoadQueue from the decoded activity row. _host comes from the Asunto column,
        ''' _recipient from Descripcion, and the two flags from NoBorrarCorreos and UsarTLS.
        ''' </summary>
        Public _host As String
        Public _recipient As String
        Public _port As Integer

        Public _userName As String
        Public _password As String
        Public _identifier As Long

        ''' <summary>
        ''' The Collection key and the prefix of error texts, built in the constructor as
        ''' "CORREO_ENV_DIF_&lt;kind&gt;_&lt;identifier&gt;".
        ''' </summary>
        Public _label As String

        Public _statusCaption As String

        Public _requestId As Long

        ''' <summary>
        ''' Chooses the job in ProcessNext: 1 runs a MailDownloadJob and 2 a MailSendJob.
        ''' </summary>
        Public _kind As Byte
        ''' <summary>
        ''' The download job deletes server copies only when this equals 1.
        ''' </summary>
        Public _deleteAfterDownload As Byte
        Public _useSecureConnection As Byte

        ''' <summary>
        ''' The label depends only on kind and identifier, so it is fixed for the item's lifetime.
        ''' </summary>
        Public Sub New(ByVal owner As MailSyncSession, ByVal identifier As Long, ByVal kind As Byte)
            _owner = owner
            _kind = kind
            _identifier = identifier
            _label = "CORREO_ENV_DIF_" & CStr(_kind) & "_" & CStr(_identifier)
        End Sub

        Public Sub NotifyStatus(ByVal title As String, ByVal text As String)
            ' Shows a balloon notice on the main form's thread with the given title and text.
            AppGlobals.MainForm.Invoke(New NotifyHandler(AddressOf AppGlobals.ShowBalloonNotice), title, text)
        End Sub

        Public Sub NotifyError(ByVal hasError As Boolean, ByVal text As String)
            ' Passes the error state and text to AppGlobals.ReportEmailError on the main form's
            ' thread.
            AppGlobals.MainForm.Invoke(New ErrorStateHandler(AddressOf AppGlobals.ReportEmailError), hasError, text)
        End Sub

        ' Progress of the queue goes to the main window's status label and progress bar, on its thread.
        Public _lastMessageId As Long
        ''' <summary>
        ''' Updated by ReportItem. SendMessage reports stage 3 for a sent message and SaveMessage
        ''' reports stage 1 for a saved one.
        ''' </summary>
        Public _lastStage As Byte

        Public Sub ShowAccount(ByVal text As String)
            ShowStatus(text)
        End Sub

        ''' <summary>
        ''' Writes the text to the main form's status label. ShowAccount simply calls this.
        ''' </summary>
        Public Sub ShowStatus(ByVal text As String)
            AppGlobals.MainForm.Invoke(New StatusTextHandler(Sub(t) AppGlobals.MainForm.StatusLabel.Text = t), text)
        End Sub

        Public Sub SetTotal(ByVal count As Integer)
            ' Sets the progress bar's maximum and resets its value to 0. Each job calls this
            ' before it reports any progress.
            AppGlobals.MainForm.Invoke(New CountHandler(Sub(n)
                                                            AppGlobals.MainForm.LoadProgress.Maximum = n
                                                            AppGlobals.MainForm.LoadProgress.Value = 0
                                                        End Sub), count)
        End Sub

        Public Sub ShowProgress(ByVal count As Integer)
            ' Clamps to Maximum because setting a ProgressBar value above its maximum throws. Byte
            ' counts in the download job can exceed the total the bar was set to.
            AppGlobals.MainForm.Invoke(New CountHandler(Sub(n) AppGlobals.MainForm.LoadProgress.Value = Math.Min(n, AppGlobals.MainForm.LoadProgress.Maximum)), count)
        End Sub

        Public Sub ReportMessageId(ByVal id As Long)
            _lastMessageId = id
        End Sub

        Public Sub ReportItem(ByVal id As Long, ByVal stage As Byte)
            _lastMessageId = id
            _lastStage = stage
        End Sub


#Region " IDisposable Support "

        ''' <summary>
        ''' Only records that the item was disposed. The item holds nothing that needs freeing.
        ''' </summary>
        Protected Sub ReleaseQueueItem(ByVal disposing As Boolean)

            If Not _disposed Then

                _disposed = True

            End If

        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Me.ReleaseQueueItem(True)
            System.GC.SuppressFinalize(Me)
        End Sub


#End Region

        ''' <summary>
        ''' Delegate types for the Invoke calls above. ShowStatus uses StatusTextHandler, SetTotal
        ''' and ShowProgress use CountHandler, NotifyError uses ErrorStateHandler, and NotifyStatus
        ''' uses NotifyHandler.
        ''' </summary>
        Public Delegate Sub ItemProgressHandler(ByVal id As Long, ByVal stage As Byte)
        Public Delegate Sub StatusTextHandler(ByVal text As String)
        Public Delegate Sub ErrorCodeHandler(ByVal code As Integer)
        Public Delegate Sub CountHandler(ByVal count As Integer)
        Public Delegate Sub MessageTextHandler(ByVal text As String)
        Public Delegate Sub ErrorStateHandler(ByVal hasError As Boolean, ByVal text As String)
        Public Delegate Sub IdHandler(ByVal id As Long)
        Public Delegate Sub NotifyHandler(ByVal title As String, ByVal text As String)

    End Class


#End Region

    ''' <summary>
    ''' A download job for one queue item. Execute connects over POP3, skips or deletes messages the
    ''' control table already knows, and downloads and saves the rest through DownloadMessage and
    ''' SaveMessage. SaveMessage may also register an incoming activity for a referenced patient.
    ''' </summary>
    Public NotInheritable Class MailDownloadJob
        Implements IDisposable

        Private _item As MailSyncSession.MailQueueItem
        Private _session As MailSyncSession
        Public Sub New(ByVal session As MailSyncSession, ByVal item As MailSyncSession.MailQueueItem)
            _session = session
            _item = item
        End Sub

        Private _disposed As Boolean = False
        Protected Sub ReleaseDownloadJob(ByVal disposing As Boolean)

            If Not _disposed Then

                _disposed = True

            End If

        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Me.ReleaseDownloadJob(True)
            System.GC.SuppressFinalize(Me)
        End Sub

#Region " Proceso en segundo plano "

        ''' <summary>
        ''' Message and byte totals from the server. Execute lowers them for messages already
        ''' downloaded, so they describe only the remaining work.
        ''' </summary>
        Private _messageCount As Integer
        Private _totalBytes As Integer

        ''' <summary>
        ''' Running byte total across the messages downloaded in this job. It feeds the progress
        ''' bar, whose maximum is _totalBytes.
        ''' </summary>
        Private _downloadedBytes As Integer
        ''' <summary>
        ''' Set by DownloadMessage when a retrieval fails. Execute reads it to tell a failure apart
        ''' from a message that was already known.
        ''' </summary>
        Private _retrieveFailed As Boolean

        ''' <summary>
        ''' The While loop runs once unless a connection-related exception restarts it with a new
        ''' client. The restart connects, lists and filters again from scratch. Connect or
        ''' statistics failures return False at once. After the loop the client disconnects and, if
        ''' asked, the request's control row is deleted.
        ''' </summary>
        Public Function Execute() As Boolean

            Dim pbResultado As Boolean
            Dim pop3Client As DrataLor.clsPop3

            _item.ShowAccount(_item._statusCaption)
            _item.ShowStatus(GetJobMessage(1) & _item._host)

            While True 'Para poder regresar a conectarse si hay error de conexión

                ' A new client is created on every pass, so a restart after a dropped connection
                ' begins with a clean session.
                pop3Client = New DrataLor.clsPop3
                Try

                    ' The secure option is True only when _useSecureConnection equals 1.
                    pop3Client.Connect(_item._host, _item._userName, _item._password, _item._port, (_item._useSecureConnection = 1), 0)

                    ' Both an unconnected client and a Connect exception report the server's last
                    ' line, set _hasErrors and return False. These paths skip the final Disconnect
                    ' and the control-row delete.
                    If Not pop3Client.IsConnected(False) Then
                        _item.ShowStatus(GetJobMessage(2) & vbCrLf & pop3Client.LastLineRead)
                        _session._hasErrors = True
                        _item.NotifyError(True, _item._label & vbCrLf & pop3Client.LastLineRead)
                        Return False
                    End If

                Catch ex As Exception
                    _item.ShowStatus(GetJobMessage(2) & vbCrLf & pop3Client.LastLineRead)
                    _session._hasErrors = True
                    _item.NotifyError(True, _item._label & vbCrLf & pop3Client.LastLineRead)
                    Return False
                End Try

                Try
                    ' Statistics returns the message count at index 0 and the byte total at index
                    ' 1.
                    Dim miV() As Integer = pop3Client.Statistics()
                    Me._messageCount = miV(0)
                    Me._totalBytes = miV(1)
                Catch ex As Exception
                    _item.ShowStatus(GetJobMessage(2) & vbCrLf & pop3Client.LastLineRead)
                    _session._hasErrors = True
                    _item.NotifyError(True, _item._label & vbCrLf & pop3Client.LastLineRead)
                    Try
                        pop3Client.Disconnect()
                    Catch
                    End Try
                    Return False
                End Try

                ' Starts as success. Only a failed retrieval later sets it to False.
                pbResultado = True

                Dim i As Integer = 0
                Dim x As Integer = 0

                ' With an empty mailbox the Else branch sets the total to 1 so that SetTotal gives
                ' the bar a nonzero maximum.
                If Me._messageCount > 0 Then

                    Dim pUIDL As ArrayList = pop3Client.UIDL()
                    Dim sNextIds As String = String.Empty

                    For i = 0 To pUIDL.Count - 1

                        With DirectCast(pUIDL.Item(i), DrataLor.POP3Message)
                            ' IDs are prefixed with the account's user name, so the same UIDL on
                            ' two accounts gives two different keys.
                            .ID = _item._userName & "_" & .ID
                            sNextIds &= ",'" & .ID.Replace("'", "''") & "'"
                        End With

                    Next

                    ' For user "u" and UIDLs "a1" and "b2", the text is ",'u_a1','u_b2'". Dropping
                    ' the first character leaves a valid IN list.
                    If sNextIds.Length > 0 Then
                        'Quitarle la primera coma
                        sNextIds = sNextIds.Substring(1)
                        'Ver que mensajes YA se descargaron del servidor
                        Using psita As DataTable = _session._connection.Consultar("SELECT Descargado, Borrar, ID FROM " & _session._controlTable & " WHERE ID IN (" & sNextIds & ")", True)
                            Dim drFila() As DataRow
                            'Los mensajes ya descargados
                            Dim pmsg As DrataLor.POP3Message

                            ' Each UIDL entry found in the control table is marked Descargado. If
                            ' the row's Borrar is 1, the message is also deleted from the server
                            ' and its control row removed, and errors there are ignored.
                            For i = 0 To pUIDL.Count - 1
                                pmsg = DirectCast(pUIDL.Item(i), DrataLor.POP3Message)
                                drFila = psita.Select("ID='" & pmsg.ID.Replace("'", "''") & "'")
                                If drFila.Length > 0 Then
                                    If CByte(drFila(0).Item("Borrar")) = 1 Then
                                        Try
                                            pop3Client.Delete(pmsg)
                                            _session._connection.Ejecutar("DELETE FROM " & _session._controlTable & " WHERE ID=" & CStr(CLng(drFila(0).Item("ID"))), False)
                                        Catch ex As Exception
                                        End Try
                                    End If
                                    pmsg.Descargado = True
                                End If
                            Next
                        End Using
                    End If

                    ' List gives the messages with their sizes. Entries already marked Descargado
                    ' are removed from it, and the byte and message totals are reduced to match.
                    Dim Header As ArrayList = pop3Client.List()
                    Dim msg As DrataLor.POP3Message

                    i = 0
                    ' A Do loop is used because Header shrinks while it is walked. After RemoveAt,
                    ' i is decremented and then incremented again, so the entry that moved into
                    ' slot i is examined next.
                    Do While i <= Header.Count - 1

                        msg = DirectCast(Header.Item(i), DrataLor.POP3Message)

                        For x = 0 To pUIDL.Count - 1
                            Dim mm As DrataLor.POP3Message = DirectCast(pUIDL.Item(x), DrataLor.POP3Message)
                            If mm.MailID = msg.MailID Then
                                If mm.Descargado = True Then
                                    Header.RemoveAt(i)
                                    ' hace que el total de archivos a descargar baje
                                    _totalBytes -= msg.ByteCount
                                    Me._messageCount = (Me._messageCount - 1)
                                    i = (i - 1)
                                    Exit For
                                End If
                                ' Messages that are kept take the prefixed UIDL key, which becomes
                                ' Llave and CheckSum in SaveMessage.
                                msg.ID = mm.ID
                            End If
                        Next

                        i += 1
                    Loop

                    If Not Header Is Nothing AndAlso Header.Count > 0 Then

                        Dim iNoDescargados As Integer = 0

                        ' The bar's maximum is the byte total left after the filter, and
                        ' DownloadMessage adds each retrieved message's size to the value.
                        _item.SetTotal(_totalBytes)

                        For i = 0 To Header.Count - 1

                            ' The status counts from 1 against the reduced message count, for
                            ' example "1 ... 4" for the first of four new messages.
                            _item.ShowStatus((CStr(i + 1) & " " & GetJobMessage(7) & " " & CStr(Me._messageCount) & " " & GetJobMessage(6)))

                            msg = DirectCast(Header.Item(i), DrataLor.POP3Message)

                            Try

                                ' Determinamos si el correo ya ha sido leido, para obtener sólo el encabezado
                                msg = pop3Client.GetHeader(msg, 0)

                                ' Hay casos en que el servidor está "pesado" y se cae el mensaje de respuesta
                                If Not msg Is Nothing AndAlso msg.Message <> Nothing Then
                                    ' The header text is hashed, and DownloadMessage looks the
                                    ' hash up as a control-row ID.
                                    Dim pRawID As String = _session.HashMessage(msg.Message)
                                    ' msg is passed ByRef, so after a successful Retrieve it holds
                                    ' the full message, and the code below parses that body.
                                    Dim pNewRawMsg As DrataLor.POP3Message = DownloadMessage(i, pRawID, pop3Client, msg)

                                    ' Nothing together with _retrieveFailed means the retrieval failed.
                                    ' The whole account stops here with a False result, and the
                                    ' remaining messages are not tried.
                                    If pNewRawMsg Is Nothing And _retrieveFailed Then
                                        pbResultado = False
                                        Exit While
                                    End If

                                    ' A returned message with bytes is parsed and saved. If it
                                    ' cannot be parsed, it is deleted from the server without
                                    ' being saved.
                                    If pNewRawMsg IsNot Nothing AndAlso pNewRawMsg.ByteCount > 0 Then 'Descargar el cuerpo completo del mensaje!, esto viene del server, y ya regreso con la actualización de "Descargado"
                                        ' Extraemos el encabezado del mensaje
                                        Dim pMsgID As celMensajeCorreo = MailParser.ParseMessage(msg.Message)
                                        If pMsgID IsNot Nothing Then
                                            ' The size and the prefixed UIDL key are copied onto
                                            ' the parsed message before saving. iNoDescargados
                                            ' counts the parsed messages for the final notice.
                                            pMsgID._ByteCount = msg.ByteCount 'Asignamos el tamaño para calcular información posterior
                                            pMsgID.Llave = msg.ID 'Asigna un identificador único del correo
                                            iNoDescargados = (iNoDescargados + 1) 'Cuenta los correos actualizados

                                            ' The server copy is deleted only when the save
                                            ' succeeded and the item's flag is 1. A failed save
                                            ' leaves the message on the server.
                                            If SaveMessage(pMsgID) And (_item._deleteAfterDownload = 1) Then
                                                Try
                                                    pop3Client.Delete(msg)
                                                Catch
                                                End Try
                                            End If

                                        Else
                                            ' A message that cannot be parsed is deleted from the
                                            ' server whatever the flag says.
                                            Try
                                                pop3Client.Delete(msg)
                                            Catch
                                            End Try
                                        End If
                                    ElseIf (Not msg Is Nothing) And (_item._deleteAfterDownload = 1) Then

                                        ' Covers messages DownloadMessage returned Nothing for
                                        ' without a failure, meaning the hash was already in the
                                        ' control table, as well as messages with zero bytes. They
                                        ' are deleted from the server only when the flag is 1.
                                        Try
                                            pop3Client.Delete(msg)
                                        Catch

                                        End Try

                                    End If
                                Else
                                    ' A missing header or empty header text stops the loop over
                                    ' the remaining messages. The final status and notice still
                                    ' follow.
                                    Exit For
                                End If

                            Catch ex As Exception ' Si hay una excepción es posible que el servidor haya cortado la conexión por inactividad, la cerramos y volvemos a conectarnos
                                ' An exception whose message contains "connection" while the
                                ' client still reports a connection makes the whole While restart
                                ' with a new client. Any other exception is shown in a message box
                                ' and the next message is tried.
                                If ex.Message.Contains("connection") And pop3Client.YaConectado Then
                                    Try
                                        pop3Client.Disconnect()
                                    Catch
                                    End Try
                                    Continue While
                                Else
                                    MsgBox(ex.Message, MsgBoxStyle.Information, "CORREO_SEGURIDAD_ENVIODIFERIDOS")
                                End If
                            End Try

                        Next

                        ' Reached after the message loop. The notice text has its "?" replaced by
                        ' the number of messages parsed in this run.
                        _item.ShowStatus(GetJobMessage(10))

                        _item.NotifyStatus(AppGlobals.Variables.MostrarNotificacion("PREGUNTAESTADO", 10), AppGlobals.Variables.MostrarNotificacion("INFOURLESTADOFINAL", 11).Replace("?", " " & CStr(iNoDescargados) & " "))

                    End If

                Else

                    ' An empty mailbox still calls SetTotal with 1 below, so the bar never gets a
                    ' maximum of 0.
                    Me._totalBytes = 1

                    _item.ShowStatus(GetJobMessage(10))

                    pbResultado = True

                End If

                _item.SetTotal(_totalBytes)

                ' Leaves the loop after one full pass. Only Continue While inside the message loop
                ' repeats it.
                Exit While

            End While

            pop3Client.Disconnect()
            pop3Client = Nothing

            ' With the session flag set, the control row whose ID equals the item's _requestId is
            ' deleted after every run that reaches this point.
            If _session._deleteControlOnFinish Then
                _session._connection.Ejecutar("DELETE FROM " & _session._controlTable & " WHERE ID=" & CStr(_item._requestId), False)
            End If

            Return pbResultado

        End Function

        Public Function GetJobMessage(ByVal index As Integer) As String
            Return _session.GetScreenMessage(index)
        End Function

        ''' <summary>
        ''' Encodes with ASCII, so each non-ASCII character becomes "?".
        ''' </summary>
        Private Function ToAsciiBytes(ByVal s As String) As Byte()
            Return System.Text.Encoding.ASCII.GetBytes(s.ToCharArray())
        End Function

        ''' <summary>
        ''' Returns the retrieved message, or Nothing. Nothing with _retrieveFailed False means the
        ''' hash was already a control-row ID: that row is deleted, along with the server copy, when
        ''' Borrar is 1, and otherwise gets the message's key and size. Nothing with _retrieveFailed
        ''' True means the retrieval failed.
        ''' </summary>
        Private Function DownloadMessage(ByVal index As Integer, ByVal rawId As String, ByVal pop As clsPop3, ByRef message As POP3Message) As POP3Message

            ' The progress handler is attached only for this call and removed in Finally, so
            ' repeated calls never stack handlers.
            AddHandler pop.Descargados, AddressOf OnDownloadProgress
            ' Reset on every call, so a failure flag never carries over to the next message.
            _retrieveFailed = False

            Try

                'Pudieron haberse descargado algunos adjuntos, hay que actualizar al ultimo estado por caso BORRAR 
                ' Cuando el estado es Borrar, se elimina el correo del servidor
                Using dtEstado As DataTable = _session._connection.Consultar("SELECT * FROM " & _session._controlTable & " WHERE ID='" & rawId & "'", True)

                    ' A row found here means the message was seen before. It is never retrieved
                    ' again, and the caller decides on deletion using the item's flag.
                    If dtEstado.Rows.Count > 0 Then

                        Dim drEstado As DataRow = dtEstado.Rows(0)

                        If CByte(drEstado("Borrar")) = 1 Then

                            Try
                                pop.Delete(message)
                                _session._connection.Ejecutar("DELETE FROM " & _session._controlTable & " WHERE ID=" & CStr(CLng(drEstado("ID"))), False)

                            Catch
                            End Try

                        Else

                            ' Stores the current prefixed key and size on the known row so it
                            ' matches what the server holds now.
                            _session._connection.Ejecutar("UPDATE " & _session._controlTable & " SET CheckSum='" & message.ID.Replace("'", "''") & "', ByteCount=" & CStr(message.ByteCount) & " WHERE ID=" & CStr(CLng(drEstado("ID"))), False)

                        End If

                        drEstado = Nothing
                        Return Nothing

                    End If

                End Using

                ' Descargamos el cuerpo completo del mensaje.
                message = pop.Retrieve(message)

                ' A Nothing from Retrieve counts as a failure. The error text sent to the main
                ' form ends with "RETR".
                If message Is Nothing Then
                    _session._hasErrors = True
                    _retrieveFailed = True
                    _item.NotifyError(True, _item._label & vbCrLf & "RETR")
                    Return Nothing
                Else
                    ' The byte total grows only for messages actually retrieved, so the bar ends
                    ' at the sum of their sizes, clamped to its maximum.
                    _downloadedBytes += message.ByteCount
                    _item.ShowProgress(_downloadedBytes)
                    Return message
                End If


            Catch ex As InvalidOperationException

                ' Only InvalidOperationException is caught here. Other exceptions pass up to
                ' Execute, where a connection-related message can restart the loop.
                _item.ShowStatus(GetJobMessage(4) & vbCrLf & Err.ToString())
                _session._hasErrors = True
                _retrieveFailed = True
                _item.NotifyError(True, _item._label & vbCrLf & ex.Message)
                Return Nothing

            Finally
                RemoveHandler pop.Descargados, AddressOf OnDownloadProgress
            End Try

        End Function

        ''' <summary>
        ''' Raised by the client during Retrieve. The bar shows the bytes of earlier messages plus
        ''' the bytes of the current one received so far.
        ''' </summary>
        Private Sub OnDownloadProgress(ByVal bytes As Integer)
            _item.ShowProgress(_downloadedBytes + bytes)
        End Sub

        ''' <summary>
        ''' Saves a parsed message as a new control row, each attachment as an info row, and each
        ''' attachment's content as rows of up to 1,000,000 bytes. Any failed save clears the
        ''' pending rows and returns False. On success it reports stage 1 and checks the subject for
        ''' a patient reference.
        ''' </summary>
        Private Function SaveMessage(ByVal mailMessage As celMensajeCorreo) As Boolean

            Dim pdt As Date

            ' A Date header that cannot be parsed falls back to the local time of saving.
            If IsDate(mailMessage._Date) Then
                pdt = CDate(mailMessage._Date)
            Else
                pdt = Now
            End If

            Dim plResultado As Long

            ' The ID=0 query gives a table to append the new row to. The name "CORREO" is the one
            ' Guardar is called with afterwards.
            Using dtPadre As DataTable = _session._connection.Consultar("SELECT * FROM " & _session._controlTable & " WHERE ID=0", "CORREO", True, True)

                Dim drPadre As DataRow = dtPadre.NewRow
                dtPadre.Rows.Add(drPadre)

                _session._connection.ValoresPredeterminados(dtPadre, drPadre)

                ' Text fields are cut with Mid to fixed lengths. For example, a 300-character
                ' sender keeps its first 255 characters.
                drPadre("Usuario") = -1
                drPadre("Correo") = Mid(mailMessage._From, 1, 255)
                drPadre("Para") = Mid(mailMessage._To, 1, 65500)
                drPadre("FechaHora") = pdt
                drPadre("Fecha") = CDate(drPadre("FechaHora")).Date
                ' The subject is cut to 255 characters, stripped of Chr(1), and passed through a
                ' UTF-8 round trip before it is stored.
                drPadre("Subject") = System.Text.Encoding.UTF8.GetString(System.Text.Encoding.UTF8.GetBytes(Mid(mailMessage._Subject, 1, 255).Replace(Chr(1), String.Empty)))
                drPadre("CC") = Mid(mailMessage._CC, 1, 65500)
                drPadre("BCC") = Mid(mailMessage._BCC, 1, 65500)
                drPadre("Received") = Mid(mailMessage._Received, 1, 500)
                drPadre("MensajePlano") = mailMessage._MensajePlano.Replace(Chr(1), String.Empty) ' Quitamos el control(1) de las cadenas porque son las cadenas que separan los campos en los resultados y el 1 proviene de alguna fuente.
                drPadre("MensajeHTML") = mailMessage._MensajeHTML.Replace(Chr(1), String.Empty) ' Quitamos el control(1) de las cadenas porque son las cadenas que separan los campos en los resultados y el 1 proviene de alguna fuente.
                drPadre("ByteCount") = mailMessage._ByteCount
                drPadre("PadreID") = _item._requestId
                drPadre("CheckSum") = mailMessage.Llave

                ' When Guardar fails, the pending rows are cleared and Guardar is called once more
                ' before False is returned, so no half-built row is left behind.
                If _session._connection.Guardar("CORREO", True) Then
                Else
                    dtPadre.Rows.Clear()
                    _session._connection.Guardar("CORREO", True)
                    Return False
                End If

                ' The new row's ID is read after saving. Every attachment row links to the message
                ' through it.
                plResultado = CLng(drPadre("ID"))

            End Using


            'Recorrer los opjetos adjuntos
            Using dtAjunto As DataTable = _session._connection.Consultar("SELECT * FROM " & _session._infoTable & " WHERE ID=0", "CORREO_ADJUNTO", True, True)

                ' Each attachment is saved as its own info row first, because its content chunks
                ' need that row's new ID as their CorreoID.
                For Each adjunto As celArchivoAdjunto In mailMessage.Adjuntos

                    Dim drAdjunto As DataRow = dtAjunto.NewRow
                    dtAjunto.Rows.Add(drAdjunto)

                    _session._connection.ValoresPredeterminados(dtAjunto, drAdjunto)

                    drAdjunto("CorreoID") = plResultado

                    drAdjunto("Nombre") = Mid(adjunto.Nombre, 1, 255)
                    drAdjunto("TipoMIME") = adjunto.TipoMIME
                    drAdjunto("ByteCount") = adjunto.Contenido.Length

                    If _session._connection.Guardar("CORREO_ADJUNTO", False) Then
                        Dim pcontent As Long = CLng(drAdjunto.Item("ID"))

                        ' The chunk rows are saved under the name "CORREO_CONTENIDO". The content
                        ' stream is read through a BinaryReader by position.
                        Using dtAdjuntoBinario As DataTable = _session._connection.Consultar("SELECT * FROM " & _session._attachmentTable & " WHERE ID=0", "CORREO_CONTENIDO", False, True)

                            Dim pReader As New System.IO.BinaryReader(adjunto.Contenido, System.Text.Encoding.UTF8)

                            Dim plPosicion As Long

                            ' For 2,500,000 bytes the loop starts at 0, 1,000,000 and 2,000,000,
                            ' giving chunks of 1,000,000, 1,000,000 and 500,000 bytes. Empty
                            ' content gives no chunk rows.
                            For plPosicion = 0 To adjunto.Contenido.Length - 1 Step 1000000

                                Dim drAdjuntoBin As DataRow
                                Dim bytes As Byte()
                                Dim nNumBytes As Integer

                                ' A chunk is full size when its last byte still falls inside the
                                ' content. Otherwise it takes only what remains.
                                If plPosicion + 1000000 - 1 <= adjunto.Contenido.Length - 1 Then
                                    nNumBytes = 1000000
                                Else
                                    nNumBytes = CInt(adjunto.Contenido.Length - plPosicion)
                                End If

                                ReDim bytes(nNumBytes - 1)

                                ' The stream is repositioned for each chunk, so reads do not
                                ' depend on where the previous read stopped.
                                pReader.BaseStream.Position = plPosicion
                                bytes = pReader.ReadBytes(nNumBytes)

                                drAdjuntoBin = dtAdjuntoBinario.NewRow
                                dtAdjuntoBinario.Rows.Add(drAdjuntoBin)

                                _session._connection.ValoresPredeterminados(dtAdjuntoBinario, drAdjuntoBin)

                                drAdjuntoBin("CorreoID") = pcontent
                                drAdjuntoBin("Contenido") = bytes

                                ' Each chunk is saved as soon as it is built, so at most one chunk
                                ' waits unsaved at a time.
                                If _session._connection.Guardar("CORREO_CONTENIDO", False) Then
                                Else
                                    dtAdjuntoBinario.Rows.Clear()
                                    _session._connection.Guardar("CORREO_CONTENIDO", True)
                                    Return False
                                End If


                            Next

                            pReader.Close()

                            ' A last Guardar call finishes the content rows of this attachment.
                            If _session._connection.Guardar("CORREO_CONTENIDO", True) Then
                            Else
                                dtAdjuntoBinario.Rows.Clear()
                                _session._connection.Guardar("CORREO_CONTENIDO", True)
                                Return False
                            End If

                        End Using

                    Else
                        dtAjunto.Rows.Clear()
                        _session._connection.Guardar("CORREO_ADJUNTO", True)
                        Return False
                    End If

                Next

                ' A last Guardar call finishes the info rows. Only after it succeeds is the
                ' message reported as saved.
                If _session._connection.Guardar("CORREO_ADJUNTO", True) Then
                Else
                    dtAjunto.Rows.Clear()
                    _session._connection.Guardar("CORREO_ADJUNTO", True)
                    Return False
                End If

            End Using

            ' Stage 1 marks a saved download, while SendMessage reports stage 3.
            _item.ReportItem(plResultado, 1)

            ' Runs only after the message and all attachments were saved, because it needs the new
            ' control row ID.
            ProcessSubjectReference(mailMessage, pdt, plResultado)

            Return True

        End Function

#Region " Post actividad "

        ''' <summary>
        ''' Parses a "[REF:ttt_nnnn]" tag from the subject into a content type and a patient ID.
        ''' Only type 30 with a positive patient ID leads to RegisterIncomingActivity. Parse errors
        ''' are swallowed, leaving the values at 0.
        ''' </summary>
        Private Sub ProcessSubjectReference(ByVal mailMessage As celMensajeCorreo, ByVal receivedDate As Date, ByVal messageId As Long)

            Dim psAsunto As String = mailMessage._Subject
            Dim piPaciente As Long
            Dim pcTipoContenido As dcTipoObjeto = dcTipoObjeto.Ninguno

            If psAsunto.Contains("[REF:") Then

                If psAsunto.Contains("]") Then

                    Try
                        ' For "Re: [REF:030_1234]", this keeps "[REF:030_1234]".
                        Dim psIDS As String = psAsunto.Substring(psAsunto.IndexOf("[REF:"))
                        ' The first "_" is at index 8, so Substring(5, 3) gives "030" and the type
                        ' becomes 30.
                        psIDS = psIDS.Substring(5, psIDS.IndexOf("_") - 5)
                        pcTipoContenido = CType(CInt(Val(psIDS)), dcTipoObjeto)

                        ' The tag is searched again with the type padded to three digits, which
                        ' gives "[REF:030_".
                        psIDS = psAsunto.Substring(psAsunto.IndexOf("[REF:" & Format(CInt(pcTipoContenido), "000") & "_"))
                        ' The "]" is at index 13, so Substring(9, 4) gives "1234" as the patient
                        ' ID.
                        psIDS = psIDS.Substring(9, psIDS.IndexOf("]") - 9)
                        piPaciente = CLng(Val(psIDS))
                    Catch
                    End Try

                End If

            End If

            ' Both values must be positive. A failed parse leaves the patient ID at 0, so nothing
            ' is registered.
            If piPaciente > 0 And pcTipoContenido > 0 Then

                Select Case pcTipoContenido

                    Case CType(30, dcTipoObjeto)

                        RegisterIncomingActivity(piPaciente, receivedDate, mailMessage, messageId)

                End Select

            End If

        End Sub

        ''' <summary>
        ''' Looks up the patient and, if found, inserts a background activity row linked to that
        ''' patient with the message's date and sender. It then writes the patient's doctor and
        ''' user, and the new activity's ID, into the control row of the saved message. A missing
        ''' patient ends the method with nothing written.
        ''' </summary>
        Private Sub RegisterIncomingActivity(ByVal patientId As Long, ByVal receivedDate As Date, ByVal mailMessage As celMensajeCorreo, ByVal messageId As Long)

            Dim pdt As Date = receivedDate
            Dim plDoctor As Long
            Dim plPaciente As Long
            Dim plUsuario As Long
            Dim plCitaPasada As Long
            Dim pdrPac As DataRow
            Dim plError As Long

            Using dtPac As DataTable = _session._connection.Consultar("SELECT * FROM vktbpaciente WHERE ID=" & CStr(patientId), True)

                ' Without a patient row nothing is inserted or updated.
                If dtPac.Rows.Count = 0 Then Exit Sub

                pdrPac = dtPac.Rows(0)

                plDoctor = pdrPac("Doctor")
                plUsuario = pdrPac("Usuario")
                plCitaPasada = pdrPac("CitaPasada")
                plPaciente = pdrPac("ID")
                pdrPac = Nothing

            End Using

            ' The ID=0 query gives a table to append the activity row to, saved under the name
            ' "CORREO_ACTIVIDAD".
            Using dtActividad As DataTable = _session._connection.Consultar("SELECT * FROM vktbactividadesttl WHERE ID=0", "CORREO_ACTIVIDAD", True, True)

                Dim dr As DataRow = dtActividad.NewRow
                dtActividad.Rows.Add(dr)
                _session._connection.ValoresPredeterminados(dtActividad, dr)

                dr("Doctor") = plDoctor
                dr("Usuario") = plUsuario
                dr("Paciente") = patientId
                dr("Descripcion") = CType(30, dcTipoObjeto)
                dr("Concepto") = "MENSAJEENTRANTE"
                dr("Fecha") = pdt
                dr("Hora") = pdt.Date
                ' The sender is cut to 50 characters for NombrePaciente, and the received date is
                ' stored both as a date and as formatted text.
                dr("MedioEnviado") = AppGlobals.FormatDateText(pdt)
                dr("Codificacion") = LicenseManager.CurrentUser.ID
                dr("Nota") = plCitaPasada
                dr("NoBorrarCorreos") = 1
                dr("CitaPaciente") = plPaciente
                dr("NombrePaciente") = Mid(mailMessage._From, 1, 50)
                dr("NombreDoctor") = LicenseManager.CurrentUser.Nombre
                dr("TipoActividad") = CType(21, acTipoActividad)
                dr("Estado") = 1
                dr("SegundoPlano") = 1

                ' The new row's ID is read right after this save and used in the control-row
                ' update below.
                _session._connection.Guardar("CORREO_ACTIVIDAD", True)

                plError = CLng(dr.Item("ID"))
                dr = Nothing

                ' The update targets the control row created by SaveMessage, passed in as
                ' messageId.
                _session._connection.Ejecutar("UPDATE " & _session._controlTable & " SET Concepto=" & CStr(plDoctor) & "," & _
                                "Fecha=" & CStr(plUsuario) & _
                                ",TipoActividad=" & CStr(2) & _
                                ",MedioEnviado=" & CStr(plError) & _
                                ",Estado=" & CStr(8) & _
                                " WHERE ID=" & CStr(messageId), False)

            End Using

        End Sub

#End Region

#End Region

    End Class

End Class
