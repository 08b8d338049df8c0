' Runs the control's background server work and a nested status checker. SyncScheduleItems waits
' on an AlertWorker filled by the notify worker, then adds or removes one navigation panel per
' returned document. Each Start…Thread method starts a new thread whose Run…Task opens its own
' clsConexion and hands it to one processing routine. All Run…Task methods share _isBusy under
' _busyLock, and one that finds it set returns without doing anything. FilterCache.CheckStatus
' compares a local table with up to three server lists fetched through QueryServer and leaves the
' outcome in _statusCode.
Imports DrataLor
Imports DrataLor.Estructuras
Imports System.Text
Imports System.Threading

Partial Public NotInheritable Class WorkflowControl
    Inherits System.Windows.Forms.UserControl

#Region "Sincronizar Agenda"
    ''' <summary>
    ''' Blocks the caller until the alert worker has loaded, then reconciles panels with its
    ''' records. It returns at once if the notify worker is still running or an earlier AlertWorker
    ''' has not been cleared, so calls never overlap.
    ''' </summary>
    Private Sub SyncScheduleItems()
        If GetNotifyWorker().IsBusy Then
            Return
        End If
        If _alertWorker IsNot Nothing Then
            Return
        End If
        ' Created before RunWorkerAsync so the worker has an object to fill; the loop below
        ' watches its _loadState.
        _alertWorker = New AlertWorker()
        GetNotifyWorker().RunWorkerAsync()
        ' Polls until _loadState leaves 0 or _alertWorker is cleared. Application.DoEvents keeps
        ' UI messages flowing between sleeps of AppGlobals.PollIntervalMs.
        While _alertWorker IsNot Nothing AndAlso _alertWorker._loadState = 0
            Application.DoEvents()
            Thread.Sleep(AppGlobals.PollIntervalMs)
        End While
        ' StepStatus 1 means a panel keyed by the prefix string plus DocumentId must exist, and
        ' any other status removes it. Example: a record with DocumentId 42 and StepStatus 1 adds
        ' the key for "42" if it is absent; the same record later with StepStatus 0 disposes and
        ' removes that panel.
        If _activePanels IsNot Nothing AndAlso _alertWorker IsNot Nothing AndAlso _alertWorker._recordItems IsNot Nothing Then
            For Each registro As ItemRecord In _alertWorker._recordItems
                If registro.StepStatus = 1 Then
                    ' The Contains check keeps Add from failing on a key that is already present
                    ' when a document reappears in a later sync.
                    If Not _activePanels.Contains(StringDecoder.GetString(-943659665) & CStr(registro.DocumentId)) Then
                        Dim entrada As NavigationEntry
                        entrada = New NavigationEntry(0, StringDecoder.GetString(-943659665) & CStr(registro.DocumentId), Me, 0, CType(118, dcTipoObjeto), CType(118, dcTipoObjeto), CType(118, dcTipoObjeto), registro.DocumentTitle, registro.DocumentId, 0)
                        entrada.MostrarFechaProgramacion = Date.MinValue
                        _activePanels.Add(entrada, StringDecoder.GetString(-943659665) & CStr(registro.DocumentId))
                        ' Puts the new panel behind the panels already shown, so the current view
                        ' stays on top.
                        entrada.ContentPanel.SendToBack()
                    End If
                Else
                    If _activePanels.Contains(StringDecoder.GetString(-943659665) & CStr(registro.DocumentId)) Then
                        Dim panel As NavigationEntry
                        panel = CType(_activePanels(StringDecoder.GetString(-943659665) & CStr(registro.DocumentId)), NavigationEntry)
                        ' Disposed before removal because, once the key is removed, nothing here
                        ' still holds the entry to release it.
                        panel.Dispose()
                        panel = Nothing
                        _activePanels.Remove(StringDecoder.GetString(-943659665) & CStr(registro.DocumentId))
                    End If
                End If
            Next
        End If
        ' The worker is disposed and cleared on every path out of the method, which reopens the
        ' guard at the top for the next call.
        If _alertWorker IsNot Nothing Then
            _alertWorker.Dispose()
        End If
        _alertWorker = Nothing
    End Sub
#End Region

#Region "Hilos de Conexion"
    ''' <summary>
    ''' Makes the check-and-set of _isBusy atomic across all Run…Task methods, so two threads cannot
    ''' both see it False and start together.
    ''' </summary>
    Private ReadOnly _busyLock As New Object()

    ''' <summary>
    ''' The thread is not kept, so nothing can join it. As a default foreground thread, it can keep
    ''' the process alive until the task ends.
    ''' </summary>
    Private Sub StartFirstConnectionThread()
        Dim hilo As New Thread(AddressOf RunFirstConnectionTask)
        hilo.Start()
    End Sub

    ''' <summary>
    ''' Pattern shared by all eight Run…Task methods: claim _isBusy, call Iniciar and Conectar, and
    ''' only when Conectar returns 3 apply Seguridad with the license number and edition, then run
    ''' the routine. A Return inside the SyncLock leaves _isBusy untouched, so the task already
    ''' running keeps its claim.
    ''' </summary>
    Private Sub RunFirstConnectionTask()
        SyncLock _busyLock
            If _isBusy Then
                Return
            End If
            _isBusy = True
        End SyncLock
        Try
            ' Using disposes the connection even when the routine throws, before the empty Catch
            ' swallows the exception.
            Using conexion As New clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)
                conexion.Iniciar(StringDecoder.GetString(-943712852), StringDecoder.GetString(-943712925))
                If conexion.Conectar(False, False) = 3 Then
                    conexion.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)
                    ProcessDueSchedules(conexion)
                End If
            End Using
        Catch ex As Exception
        End Try
        ' Runs after success, after a refused connection and after a swallowed exception alike, so
        ' a failed run never leaves the flag set.
        _isBusy = False
    End Sub

    Private Sub StartSecondConnectionThread()
        Dim hilo As New Thread(AddressOf RunSecondConnectionTask)
        hilo.Start()
    End Sub

    ''' <summary>
    ''' Same claim, connect and release sequence as RunFirstConnectionTask, with
    ''' SyncConnectionRecords as the routine.
    ''' </summary>
    Private Sub RunSecondConnectionTask()
        SyncLock _busyLock
            If _isBusy Then
                Return
            End If
            _isBusy = True
        End SyncLock
        Try
            Using conexion As New clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)
                conexion.Iniciar(StringDecoder.GetString(-943712852), StringDecoder.GetString(-943712925))
                If conexion.Conectar(False, False) = 3 Then
                    conexion.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)
                    SyncConnectionRecords(conexion)
                End If
            End Using
        Catch ex As Exception
        End Try
        _isBusy = False
    End Sub

    ''' <summary>
    ''' Stops the timers returned by GetAlertTimer and GetMainTimer; StopSecondaryTimers has the
    ''' same body.
    ''' </summary>
    Private Sub StopPrimaryTimers()
        GetAlertTimer().Stop()
        GetMainTimer().Stop()
    End Sub

    Private Sub StartThirdConnectionThread()
        Dim hilo As New Thread(AddressOf RunThirdConnectionTask)
        hilo.Start()
    End Sub

    ''' <summary>
    ''' Same sequence, with CheckConnectionOrExit as the routine.
    ''' </summary>
    Private Sub RunThirdConnectionTask()
        SyncLock _busyLock
            If _isBusy Then
                Return
            End If
            _isBusy = True
        End SyncLock
        Try
            Using conexion As New clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)
                conexion.Iniciar(StringDecoder.GetString(-943712852), StringDecoder.GetString(-943712925))
                If conexion.Conectar(False, False) = 3 Then
                    conexion.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)
                    CheckConnectionOrExit(conexion)
                End If
            End Using
        Catch ex As Exception
        End Try
        _isBusy = False
    End Sub

    Private Sub StopSecondaryTimers()
        GetAlertTimer().Stop()
        GetMainTimer().Stop()
    End Sub

    Private Sub StartFourthConnectionThread()
        Dim hilo As New Thread(AddressOf RunFourthConnectionTask)
        hilo.Start()
    End Sub

    ''' <summary>
    ''' Two routines share one connection in order: LoadNotifications starts only after
    ''' RefreshTrackedItems returns, and an exception in the first skips the second.
    ''' </summary>
    Private Sub RunFourthConnectionTask()
        SyncLock _busyLock
            If _isBusy Then
                Return
            End If
            _isBusy = True
        End SyncLock
        Try
            Using conexion As New clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)
                conexion.Iniciar(StringDecoder.GetString(-943712852), StringDecoder.GetString(-943712925))
                If conexion.Conectar(False, False) = 3 Then
                    conexion.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)
                    RefreshTrackedItems(conexion)
                    LoadNotifications(conexion)
                End If
            End Using
        Catch ex As Exception
        End Try
        _isBusy = False
    End Sub

    Private Sub StartFifthConnectionThread()
        Dim hilo As New Thread(AddressOf RunFifthConnectionTask)
        hilo.Start()
    End Sub

    ''' <summary>
    ''' Same sequence, with UpdateSchedules as the routine.
    ''' </summary>
    Private Sub RunFifthConnectionTask()
        SyncLock _busyLock
            If _isBusy Then
                Return
            End If
            _isBusy = True
        End SyncLock
        Try
            Using conexion As New clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)
                conexion.Iniciar(StringDecoder.GetString(-943712852), StringDecoder.GetString(-943712925))
                If conexion.Conectar(False, False) = 3 Then
                    conexion.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)
                    UpdateSchedules(conexion)
                End If
            End Using
        Catch ex As Exception
        End Try
        _isBusy = False
    End Sub

    Private Sub StartSixthConnectionThread()
        Dim hilo As New Thread(AddressOf RunSixthConnectionTask)
        hilo.Start()
    End Sub

    ''' <summary>
    ''' Same sequence, with SyncWorkflowItems as the routine.
    ''' </summary>
    Private Sub RunSixthConnectionTask()
        SyncLock _busyLock
            If _isBusy Then
                Return
            End If
            _isBusy = True
        End SyncLock
        Try
            Using conexion As New clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)
                conexion.Iniciar(StringDecoder.GetString(-943712852), StringDecoder.GetString(-943712925))
                If conexion.Conectar(False, False) = 3 Then
                    conexion.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)
                    SyncWorkflowItems(conexion)
                End If
            End Using
        Catch ex As Exception
        End Try
        _isBusy = False
    End Sub

    Private Sub StartSeventhConnectionThread()
        Dim hilo As New Thread(AddressOf RunSeventhConnectionTask)
        hilo.Start()
    End Sub

    ''' <summary>
    ''' Same sequence, with SyncWorkflowPanels as the routine.
    ''' </summary>
    Private Sub RunSeventhConnectionTask()
        SyncLock _busyLock
            If _isBusy Then
                Return
            End If
            _isBusy = True
        End SyncLock
        Try
            Using conexion As New clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)
                conexion.Iniciar(StringDecoder.GetString(-943712852), StringDecoder.GetString(-943712925))
                If conexion.Conectar(False, False) = 3 Then
                    conexion.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)
                    SyncWorkflowPanels(conexion)
                End If
            End Using
        Catch ex As Exception
        End Try
        _isBusy = False
    End Sub

    Private Sub StartEighthConnectionThread()
        Dim hilo As New Thread(AddressOf RunEighthConnectionTask)
        hilo.Start()
    End Sub

    ''' <summary>
    ''' Same sequence, with ScheduleTimeAlerts as the routine.
    ''' </summary>
    Private Sub RunEighthConnectionTask()
        SyncLock _busyLock
            If _isBusy Then
                Return
            End If
            _isBusy = True
        End SyncLock
        Try
            Using conexion As New clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)
                conexion.Iniciar(StringDecoder.GetString(-943712852), StringDecoder.GetString(-943712925))
                If conexion.Conectar(False, False) = 3 Then
                    conexion.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)
                    ScheduleTimeAlerts(conexion)
                End If
            End Using
        Catch ex As Exception
        End Try
        _isBusy = False
    End Sub
#End Region

    Partial Private NotInheritable Class FilterCache
        Implements IDisposable

        ''' <summary>
        ''' Outcome of CheckStatus, one of 1, 2, 3, 112, 113, 114 or 1000. Callers read it after the
        ''' call because the Boolean result alone does not tell these apart.
        ''' </summary>
        Friend _statusCode As Long
        ''' <summary>
        ''' Source for _cipherKey; CheckStatus resets it to the same value before deriving the key.
        ''' </summary>
        Private _baseTicks As Long = 7895423545
        ''' <summary>
        ''' Carries every server call made in QueryServer; disposed at the end of CheckStatus and by
        ''' DisposeCore.
        ''' </summary>
        Private _operations As DrataLor.operaciones.Operaciones
        Private _cipherKey As String
        ''' <summary>
        ''' Filled by LoadCompanyCode from the fourth field of the type 2 server reply.
        ''' </summary>
        Private _companyCode As String
        Public _isDisposed As Boolean = False

        ''' <summary>
        ''' Returns False only with code 2 or 3. Every other exit returns True. When Conectar does
        ''' not return 3, or any exception is swallowed, control falls to the end and yields code
        ''' 1000.
        ''' </summary>
        Public Function CheckStatus() As Boolean
            Dim estados As Collection
            Using conexion As New clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)
                conexion.Iniciar(StringDecoder.GetString(-943712852), StringDecoder.GetString(-943712925))
                If conexion.Conectar(False, False) = 3 Then
                    conexion.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)
                    Try
                        ' The first query is built from the current user ID and fixed numbers. No
                        ' rows, or zero in the read column, ends with code 1 and skips every
                        ' server check.
                        Using tabla As DataTable = conexion.Consultar(StringDecoder.GetString(-943469608) & CStr(LicenseManager.CurrentUser.ID) & StringDecoder.GetString(-943670263) & CStr(112) & StringDecoder.GetString(-943708889) & CStr(12) & StringDecoder.GetString(-943660922) & CStr(CByte(50)) & StringDecoder.GetString(-943660867), True)
                            If tabla.Rows.Count = 0 Then
                                _statusCode = 1
                                Return True
                            End If
                            If CLng(tabla.Rows(0)(StringDecoder.GetString(-943711212))) = 0 Then
                                _statusCode = 1
                                Return True
                            End If
                        End Using

                        _baseTicks = 7895423545
                        ' Oct writes _baseTicks in base 8, Val reads those digits back as a
                        ' decimal number, and Hex formats the result. Because of the reset above,
                        ' the key is the same on every call.
                        _cipherKey = Hex(Val(Oct(_baseTicks)))
                        ' Local entries keyed by the column text after the Replace. Each holds a
                        ' value and a timestamp, matched against field 5 of the server lines
                        ' below.
                        estados = New Collection()

                        Using datos As DataTable = conexion.Consultar(StringDecoder.GetString(-943453106), True)
                            For Each fila As DataRow In datos.Rows
                                Dim estadoFila As CachedStatus = New CachedStatus(CStr(fila(StringDecoder.GetString(-943717035))).Replace(StringDecoder.GetString(-943715399), StringDecoder.GetString(-943624781)), CDate(fila(StringDecoder.GetString(-943716409))))
                                ' Collection.Add throws on a duplicate key, so two rows with the
                                ' same key end in the outer Catch and code 1000.
                                estados.Add(estadoFila, CStr(fila(StringDecoder.GetString(-943717035))).Replace(StringDecoder.GetString(-943715399), StringDecoder.GetString(-943624781)))
                            Next
                        End Using

                        ' A failure in either lookup ends with code 2 before any list is
                        ' requested.
                        If Not LoadServiceUrl() Then
                            _statusCode = 2
                            Return False
                        End If
                        If Not LoadCompanyCode() Then
                            _statusCode = 2
                            Return False
                        End If

                        ' One reply marker gives code 2 and another gives code 3, both returning
                        ' False. The first marker is the same string QueryServer returns when it
                        ' catches an exception, so a failed call also maps to 2.
                        Dim respuesta As String = QueryServer(3, StringDecoder.GetString(-943453042))
                        If respuesta = StringDecoder.GetString(-943453035) Then
                            _statusCode = 2
                            Return False
                        End If
                        If respuesta = StringDecoder.GetString(-943685947) Then
                            _statusCode = 3
                            Return False
                        End If
                        ' Each non-empty line is split into fields: field 5 is the lookup key and
                        ' field 2 a date. A key missing locally gets an empty value, so it always
                        ' counts as changed. The first changed line decides the code by its date's
                        ' age: 25 days ago gives 114, 15 days ago gives 113, and 5 days ago gives
                        ' 112.
                        For Each linea As String In Split(respuesta, StringDecoder.GetString(-943453021))
                            If linea.Length > 0 Then
                                Dim campos As String() = Split(linea, StringDecoder.GetString(-943671128))
                                Dim fecha As Date
                                Dim valor As String
                                If estados.Contains(campos(5)) Then
                                    Dim estado As CachedStatus = CType(estados(campos(5)), CachedStatus)
                                    fecha = estado.Timestamp
                                    valor = estado.Value
                                Else
                                    fecha = Now
                                    valor = String.Empty
                                End If
                                ' Or evaluates both sides, so field 2 is always parsed. A line
                                ' with fewer than six fields or a non-date field 2 throws into the
                                ' outer Catch and ends with code 1000.
                                If Not (fecha = CDate(campos(2))) Or valor = String.Empty Then
                                    If CDate(campos(2)).AddDays(20).Date < Now.Date Then
                                        _statusCode = 114
                                        Return True
                                    End If
                                    If CDate(campos(2)).AddDays(10).Date < Now.Date Then
                                        _statusCode = 113
                                        Return True
                                    End If
                                    _statusCode = 112
                                    Return True
                                End If
                            End If
                        Next

                        respuesta = QueryServer(3, StringDecoder.GetString(-943452995))
                        If respuesta = StringDecoder.GetString(-943453035) Then
                            _statusCode = 2
                            Return False
                        End If
                        If respuesta = StringDecoder.GetString(-943685947) Then
                            _statusCode = 3
                            Return False
                        End If
                        For Each lineaDoc As String In Split(respuesta, StringDecoder.GetString(-943453021))
                            If lineaDoc.Length > 0 Then
                                Dim camposDoc As String() = Split(lineaDoc, StringDecoder.GetString(-943671128))
                                ' Only lines whose lowercased field 5 contains either of two
                                ' substrings are compared; all others are skipped whatever their
                                ' date.
                                If camposDoc(5).ToLower().Contains(StringDecoder.GetString(-943452992)) Or camposDoc(5).ToLower().Contains(StringDecoder.GetString(-943452976)) Then
                                    Dim fechaDoc As Date
                                    Dim valorDoc As String
                                    If estados.Contains(camposDoc(5)) Then
                                        Dim estadoDoc As CachedStatus = CType(estados(camposDoc(5)), CachedStatus)
                                        fechaDoc = estadoDoc.Timestamp
                                        valorDoc = estadoDoc.Value
                                    Else
                                        fechaDoc = Now
                                        valorDoc = String.Empty
                                    End If
                                    If Not (fechaDoc = CDate(camposDoc(2))) Or valorDoc = String.Empty Then
                                        If CDate(camposDoc(2)).AddDays(20).Date < Now.Date Then
                                            _statusCode = 114
                                            Return True
                                        End If
                                        If CDate(camposDoc(2)).AddDays(10).Date < Now.Date Then
                                            _statusCode = 113
                                            Return True
                                        End If
                                        _statusCode = 112
                                        Return True
                                    End If
                                End If
                            End If
                        Next

                        ' The third list is requested only when LicenseManager.AllowReports is
                        ' set, and it follows the same comparison and age rules.
                        If LicenseManager.AllowReports Then
                            respuesta = QueryServer(3, StringDecoder.GetString(-943452946))
                            If respuesta = StringDecoder.GetString(-943453035) Then
                                _statusCode = 2
                                Return False
                            End If
                            If respuesta = StringDecoder.GetString(-943685947) Then
                                _statusCode = 3
                                Return False
                            End If
                            For Each lineaRep As String In Split(respuesta, StringDecoder.GetString(-943453021))
                                If lineaRep.Length > 0 Then
                                    Dim camposRep As String() = Split(lineaRep, StringDecoder.GetString(-943671128))
                                    Dim fechaRep As Date
                                    Dim valorRep As String
                                    If estados.Contains(camposRep(5)) Then
                                        Dim estadoRep As CachedStatus = CType(estados(camposRep(5)), CachedStatus)
                                        fechaRep = estadoRep.Timestamp
                                        valorRep = estadoRep.Value
                                    Else
                                        fechaRep = Now
                                        valorRep = String.Empty
                                    End If
                                    If Not (fechaRep = CDate(camposRep(2))) Or valorRep = String.Empty Then
                                        If CDate(camposRep(2)).AddDays(20).Date < Now.Date Then
                                            _statusCode = 114
                                            Return True
                                        End If
                                        If CDate(camposRep(2)).AddDays(10).Date < Now.Date Then
                                            _statusCode = 113
                                            Return True
                                        End If
                                        _statusCode = 112
                                        Return True
                                    End If
                                End If
                            Next
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End Using
            ' Reached when no line in any list differed from local data, when Conectar did not
            ' return 3, or after a swallowed exception.
            _statusCode = 1000
            _operations.Dispose()
            Return True
        End Function

        ''' <summary>
        ''' Releases _operations only when called with disposing True and the field is set; marks
        ''' the object disposed either way.
        ''' </summary>
        Protected Sub DisposeCore(disposing As Boolean)
            If disposing AndAlso _operations IsNot Nothing Then
                _operations.Dispose()
            End If
            _isDisposed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            DisposeCore(True)
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' Sends request type 2 with an empty payload. Either failure marker returns False;
        ''' otherwise the reply is split with the field separator and field 3 is kept. A reply with
        ''' fewer than four fields throws out of this method.
        ''' </summary>
        Private Function LoadCompanyCode() As Boolean
            Dim campos As String()
            Dim respuesta As String = QueryServer(2, String.Empty)
            If respuesta = StringDecoder.GetString(-943453035) Then
                Return False
            End If
            If respuesta = StringDecoder.GetString(-943685947) Then
                Return False
            End If
            campos = Split(respuesta, StringDecoder.GetString(-943671128))
            _companyCode = campos(3)
            Return True
        End Function

        ''' <summary>
        ''' The payload goes through EncodeText, then UTF-8, then Base64 before Operacion, and the
        ''' reply is undone in reverse order. Any exception on the way, such as a reply that is not
        ''' valid Base64, becomes the failure marker, so callers check a string rather than catch.
        ''' </summary>
        Friend Function QueryServer(tipo As Byte, datos As String) As String
            Dim respuesta As String
            Dim resultado As String
            Try
                datos = Convert.ToBase64String(Encoding.UTF8.GetBytes(EncodeText(datos)))
                respuesta = _operations.Operacion(StringDecoder.GetString(-943452937), tipo, datos)
                respuesta = DecodeText(Encoding.UTF8.GetString(Convert.FromBase64String(respuesta)))
                resultado = respuesta
            Catch ex As Exception
                resultado = StringDecoder.GetString(-943453035)
            End Try
            Return resultado
        End Function
    End Class
End Class
