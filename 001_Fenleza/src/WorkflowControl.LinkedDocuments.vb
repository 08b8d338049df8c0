' Drives the workflow side of the control. It creates a linked document from a source line's model
' document through a DocumentEntryForm, starts workflow lines and steps from a pending record, and
' checks sent messages for due or expired states so it can generate activities or clear agenda
' entries. It also rebuilds the incoming-message panel and runs the periodic refresh. The refresh
' tick stops both timers, runs its six refresh calls in a fixed order and restarts only the main
' timer. The methods share state through _activePanels, ActiveKeys, _isActive, _alertLevel,
' _isLoaded and _backgroundJob, and DisposeWorkItems resets the collections to Nothing.
Imports objHerramientasCorreo.Enumeraciones
Imports DrataLor.Estructuras

Partial Public NotInheritable Class WorkflowControl
    Inherits UserControl

#Region "Variables privadas"
#End Region

#Region "Variables publicas"
#End Region

#Region "Funciones privadas"
    'Crear desde documento modelo
    Private Function GenerateLinkedDocument(ByVal lineaOrigen As DrataLor.clsLineaFlujoTrabajo, _
                                            ByVal lineaDestino As DrataLor.clsLineaFlujoTrabajo) As Boolean
        ' mensaje is reused. It first holds the required-field validation text, then the text
        ' returned by ValidateDocument, and it is prefixed before being sent as a warning.
        Dim mensaje As String = String.Empty

        ' Validates the destination step's required fields for its company, step index and client.
        ' The last argument is derived from the source line's model document type and index. Any
        ' non-empty result aborts generation.
        mensaje = AppGlobals.Connection.ValidarCamposRequeridosProceso(lineaDestino.Empresa, dcTipoObjeto.Proceso, lineaDestino.IndicePasoFlujoTrabajo, _
                                                       lineaDestino.IndiceCliente, AppGlobals.Variables.MostrarIndiceDireccionAdicional(AppGlobals.Connection, lineaOrigen.TipoDocumentoModelo, lineaOrigen.IndiceDocumentoModelo))
        If mensaje.Length > 0 Then
            ' The warning goes to a line loaded from the destination's previous model-document
            ' process index, not to either argument line. That line is disposed right after the
            ' warning is sent.
            Dim objLinea As DrataLor.clsLineaFlujoTrabajo = New DrataLor.clsLineaFlujoTrabajo(lineaDestino.IndiceProcesoDocumentoModeloAnterior, AppGlobals.Connection)
            mensaje = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 15) & StringDecoder.GetString(-943712813) & mensaje
            objLinea.GenerarAvisoParaVendedorTecnico(mensaje, DrataLor.Estructuras.flEstadoPaso.Error)
            objLinea.Dispose()
            objLinea = Nothing
            ' An extra statement is run against the source document index only when the source
            ' model document is an order (Pedido). Every other type simply returns False.
            Select Case lineaOrigen.TipoDocumentoModelo
                Case dcTipoObjeto.Pedido
                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943442075) & lineaOrigen.IndiceDocumentoModelo & StringDecoder.GetString(-943703518), False)
            End Select
            Return False
        End If

        ' These values are captured before any lookup because lineaOrigen is re-read after
        ' BuscarTipoDocumentoModeloAnterior. indiceProceso therefore still refers to the original
        ' line when the document is saved.
        Dim indiceProceso As Long = lineaOrigen.IndiceProcesoLineaFlujoTrabajo
        Dim tipoDocumento As dcTipoObjeto = lineaOrigen.TipoDocumentoModelo
        Dim indiceDocumento As Long = lineaOrigen.IndiceDocumentoModelo

        ' Progress text names the destination document type through MostrarTipoObjeto.
        AppGlobals.SetProgressText(StringDecoder.GetString(-943442918) & AppGlobals.Variables.MostrarTipoObjeto(lineaDestino.TipoDocumentoModelo) & StringDecoder.GetString(-943681732))
        Using objDocumento As New DocumentEntryForm
            With objDocumento
                ' Only OrdenProduccion needs its source resolved. Entrega and PedidoDistribucion
                ' just set the form Name, and other destination types keep the form's default
                ' Name.
                Select Case lineaDestino.TipoDocumentoModelo
                    Case dcTipoObjeto.OrdenProduccion
                        .Name = StringDecoder.GetString(-943717149)
                        ' When the source is not a work order, the source is traced back to an
                        ' order (Pedido). If that search fails, False is returned and nothing is
                        ' created.
                        If tipoDocumento <> dcTipoObjeto.OrdenTrabajo Then
                            If Not lineaOrigen.BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.Pedido, True) Then
                                Return False
                            End If
                            tipoDocumento = lineaOrigen.TipoDocumentoModelo
                            indiceDocumento = lineaOrigen.IndiceDocumentoModelo
                        ElseIf tipoDocumento = dcTipoObjeto.OrdenTrabajo Then
                            ' When the source is a work order and the lookup for that order
                            ' returns no rows, the method returns True, so this counts as nothing
                            ' to generate rather than as an error.
                            Using dtOrden As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943442017) & indiceDocumento, True)
                                If dtOrden.Rows.Count = 0 Then
                                    objDocumento.Dispose()
                                    Return True
                                End If
                            End Using
                        End If
                    Case dcTipoObjeto.Entrega
                        .Name = StringDecoder.GetString(-943674845)
                    Case dcTipoObjeto.PedidoDistribucion
                        .Name = StringDecoder.GetString(-943663119)
                End Select
                ' DocumentoEnlace is set before Cargar so the form loads as a linked document.
                ' Cargar receives the destination type, the resolved source index and type, the
                ' client and the destination line.
                .DocumentoEnlace = True
                .Cargar(0, lineaOrigen.Empresa, lineaDestino.TipoDocumentoModelo, indiceDocumento, lineaOrigen.IndiceCliente, tipoDocumento, 0, lineaDestino)

                ' The validation result picks the outcome. SinError saves, CerrarDocumento returns
                ' True without saving, and SinCrearDocumento or any other value sends a warning
                ' and returns False.
                Dim resultado As DrataLor.Estructuras.dcTipoErrorDocumento = .ValidateDocument(1, mensaje)
                Select Case resultado
                    Case DrataLor.Estructuras.dcTipoErrorDocumento.SinError
                        'Actualiza el documento modelo anterior
                        .GuardarDocumento(indiceProceso)
                        ' After saving under the original process index, a statement is run with
                        ' the index of the line that started the model document, read from the
                        ' form's own workflow line.
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943442392) & .LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo & StringDecoder.GetString(-943703518), False)
                    ' SinCrearDocumento and the Case Else branch send the same prefixed warning
                    ' and both return False.
                    Case DrataLor.Estructuras.dcTipoErrorDocumento.SinCrearDocumento
                        Dim objLinea As DrataLor.clsLineaFlujoTrabajo = New DrataLor.clsLineaFlujoTrabajo(lineaDestino.IndiceProcesoDocumentoModeloAnterior, AppGlobals.Connection)
                        mensaje = StringDecoder.GetString(-943442366) & mensaje
                        objLinea.GenerarAvisoParaVendedorTecnico(mensaje, DrataLor.Estructuras.flEstadoPaso.Error)
                        objLinea.Dispose()
                        objLinea = Nothing
                        objDocumento.Dispose()
                        Return False
                    ' A closed document is treated as success, so the caller gets True even though
                    ' nothing was saved.
                    Case DrataLor.Estructuras.dcTipoErrorDocumento.CerrarDocumento
                        objDocumento.Dispose()
                        Return True
                    Case Else
                        Dim objLinea As DrataLor.clsLineaFlujoTrabajo = New DrataLor.clsLineaFlujoTrabajo(lineaDestino.IndiceProcesoDocumentoModeloAnterior, AppGlobals.Connection)
                        mensaje = StringDecoder.GetString(-943442366) & mensaje
                        objLinea.GenerarAvisoParaVendedorTecnico(mensaje, DrataLor.Estructuras.flEstadoPaso.Error)
                        objLinea.Dispose()
                        objLinea = Nothing
                        objDocumento.Dispose()
                        Return False
                End Select
                .Dispose()
            End With
        End Using
        ' Reached after a successful save, or when the destination type has no special case and
        ' validation succeeds.
        Return True
    End Function

    ''' <summary>
    ''' Reads the pending record by indicePendiente and takes the origin index from its first row.
    ''' It builds a line in Objetivos, Selección, Esperando_selección for a production order and
    ''' processes the event document for that origin. It then calls CloseCurrentItem with a second
    ''' argument of False when a row was found and True when none was.
    ''' </summary>
    Private Function CreateWorkflowLine(ByVal indicePendiente As Long) As Boolean
        Using dtDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943442276) & indicePendiente, True)
            If dtDatos.Rows.Count > 0 Then
                With dtDatos.Rows(0)
                    Dim indiceOrigen As Long = .Item(StringDecoder.GetString(-943717296))
                    Dim indiceReferencia As Long = .Item(StringDecoder.GetString(-943716875))

                    Dim objLinea As New DrataLor.clsLineaFlujoTrabajo(indiceOrigen, DrataLor.Estructuras.flFlujoTrabajo.Objetivos, DrataLor.Estructuras.flFase.Selección, _
                        DrataLor.Estructuras.flEtapa.Esperando_selección, DrataLor.Estructuras.dcTipoObjeto.OrdenProduccion, 0, AppGlobals.Connection)
                    ServiceEventProcessor.ProcessEventDocument(indiceOrigen, indicePendiente, Nothing, True, Nothing, True, Nothing, 0, Nothing, AppGlobals.Connection, String.Empty, String.Empty, 0, 0, String.Empty)
                    objLinea.Dispose()
                    objLinea = Nothing
                End With
                CloseCurrentItem(True, False)
            Else
                CloseCurrentItem(True, True)
            End If
        End Using
    End Function

    ''' <summary>
    ''' Same lookup pattern as CreateWorkflowLine, but it asks ServiceEventProcessor to create the
    ''' workflow document for the origin. CloseCurrentItem's second argument is False on success and
    ''' True when the pending record has no row.
    ''' </summary>
    Private Function StartWorkflowStep(ByVal indicePendiente As Long) As Boolean
        Using dtDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943443692) & indicePendiente, True)
            If dtDatos.Rows.Count > 0 Then
                With dtDatos.Rows(0)
                    Dim indiceOrigen As Long = .Item(StringDecoder.GetString(-943717296))
                    ServiceEventProcessor.CreateWorkflowDocument(indiceOrigen, indicePendiente, Nothing, True, False, AppGlobals.Connection)
                    CloseCurrentItem(True, False)
                End With
            Else
                CloseCurrentItem(True, True)
            End If
        End Using
    End Function

    'evento para recibir mensajes de control de pendientes
    Private Sub UpdateSchedules(ByVal conexion As DrataLor.clsConexion)

        ' Runs only while _isActive. An empty result clears the flag, so later calls skip the work
        ' until something sets _isActive again, although the current call still finishes its empty
        ' loop.
        If _isActive Then
            ' Eight parts alternate decoded text with the current user ID, the Mensaje object
            ' type, the Mensaje activity type and the Dirigido relation as a byte. String.Concat
            ' joins them in index order.
            Dim Sql(7) As String
            Sql(0) = StringDecoder.GetString(-943443606)
            Sql(1) = LicenseManager.CurrentUser.ID
            Sql(2) = StringDecoder.GetString(-943709721)
            Sql(3) = CType(dcTipoObjeto.Mensaje, Integer)
            Sql(4) = StringDecoder.GetString(-943709555)
            Sql(5) = CType(dcTipoActividad.Mensaje, Integer)
            Sql(6) = StringDecoder.GetString(-943630674)
            Sql(7) = CType(ajoRelacionMensaje.Dirigido, Byte)
            Using dtMensajes As DataTable = conexion.Consultar(String.Concat(Sql), True)
                With dtMensajes
                    If .Rows.Count = 0 Then
                        _isActive = False
                    End If

                    ' Due dates are compared with the server's clock, not the local machine's.
                    Dim fechaServidor As Date = conexion.HoraServidor

                    For Each dr As DataRow In dtMensajes.Rows

                        ' Only messages in the Enviada state with a positive limit are checked.
                        ' That same limit column is the bound used in the expiry test below.
                        If CType(dr.Item(StringDecoder.GetString(-943696601)), Byte) = rsaRelacionEstadoActividad.Enviada And CType(dr.Item(StringDecoder.GetString(-943714839)), Long) > 0 Then
                            Dim indiceOrigen As Long = dr.Item(StringDecoder.GetString(-943717296))
                            Dim contadorInicial As Long = dr.Item(StringDecoder.GetString(-943716409))
                            Dim contadorEnvio As Long = 0
                            Dim estado As Byte = Constantes.General.Ninguno

                            ' Reads the last send counter for this origin and message. DBNull
                            ' becomes 0, and the embedded text value passes through
                            ' QuoteLiteralText.
                            Using dtUltimoEnvio As DataTable = conexion.Consultar(StringDecoder.GetString(-943443946) & indiceOrigen & StringDecoder.GetString(-943669785) & CType(dcTipoObjeto.Mensaje, Integer) & StringDecoder.GetString(-943630059) & QuoteLiteralText(CStr(dr.Item(StringDecoder.GetString(-943717029)))) & StringDecoder.GetString(-943716401), True)
                                With dtUltimoEnvio.Rows(0)
                                    If .Item(StringDecoder.GetString(-943709531)) Is DBNull.Value Then
                                        contadorEnvio = 0
                                    Else
                                        contadorEnvio = .Item(StringDecoder.GetString(-943709531))
                                    End If
                                End With
                            End Using

                            ' The effective counter is the larger of the two. For example, initial
                            ' 5 and last sent 3 gives 5.
                            If contadorInicial > contadorEnvio Then
                                contadorEnvio = contadorInicial
                            End If

                            ' Vencido when the date minus the day offset is before the server
                            ' date: date 10, offset 3 gives day 7, and on server day 8 that is
                            ' Vencido. Otherwise Expirado when counter plus notice exceeds the
                            ' limit: 5 + 2 = 7 > 6. If neither holds, estado stays Ninguno.
                            If DateAdd(DateInterval.Day, -CType(dr.Item(StringDecoder.GetString(-943716319)), Integer), CType(dr.Item(StringDecoder.GetString(-943703114)), Date)).Date < fechaServidor.Date Then
                                estado = Constantes.General.Vencido
                            ElseIf (contadorEnvio + CType(dr.Item(StringDecoder.GetString(-943716869)), Long)) > CType(dr.Item(StringDecoder.GetString(-943714839)), Long) Then
                                'si expiró el final del contador (último mensaje enviado + el tiempo de aviso)
                                estado = Constantes.General.Expirado
                            End If


                            ' A positive estado leads to the activity check. Otherwise the else
                            ' branch only removes agenda entries.
                            If estado > 0 Then

                                Dim generar As Boolean = False
                                Dim estadoActividad As Byte = estado

                                'Buscar si no lo ha terminado
                                Using dtTerminada As DataTable = conexion.Consultar(StringDecoder.GetString(-943443867) & indiceOrigen & StringDecoder.GetString(-943644780) & CStr(dr.Item(StringDecoder.GetString(-943717056))) _
                                    & StringDecoder.GetString(-943708889) & CType(dcTipoObjeto.Mensaje, Integer) _
                                    & StringDecoder.GetString(-943612650) & CType(rsaRelacionEstadoActividad.Terminada, Byte), True)

                                    ' With no finished activity, one is always generated. With a
                                    ' finished activity, one is generated only for Vencido when
                                    ' that row's column equals 2, so Expirado with a finished
                                    ' activity never generates.
                                    If dtTerminada.Rows.Count > 0 Then
                                        With dtTerminada.Rows(0)
                                            If estado = Constantes.General.Vencido And CType(.Item(StringDecoder.GetString(-943714825)), Byte) = 2 Then
                                                generar = True
                                                estadoActividad = estado
                                            End If
                                        End With
                                    Else
                                        generar = True
                                    End If

                                End Using

                                If generar Then

                                    Dim descripcion As String = String.Empty
                                    ' The Vencido text includes the message date, while the
                                    ' Expirado text includes only the message value.
                                    Select Case estado

                                        Case Constantes.General.Vencido
                                            descripcion = StringDecoder.GetString(-943443805) & CStr(dr.Item(StringDecoder.GetString(-943717029))) & StringDecoder.GetString(-943443735) & CStr(CType(dr.Item(StringDecoder.GetString(-943703114)), Date)) & StringDecoder.GetString(-943624781)
                                        Case Constantes.General.Expirado
                                            descripcion = StringDecoder.GetString(-943443715) & CStr(dr.Item(StringDecoder.GetString(-943717029))) & StringDecoder.GetString(-943624781)
                                    End Select

                                    'Actualizar actividad
                                    conexion.GenerarActividadParametro(indiceOrigen, LicenseManager.CurrentUser.ID, CType(dr.Item(StringDecoder.GetString(-943717056)), Long), dcTipoObjeto.Mensaje, estadoActividad, descripcion, acTipoActividad.Mensaje, -1)
                                End If

                            Else
                                ' For messages that are neither due nor expired, this finds the
                                ' finished activity. Each activity row tied to it for the current
                                ' user is then deleted from the agenda with one BorrarAgenda call
                                ' per row.
                                Using dtTerminada As DataTable = conexion.Consultar(StringDecoder.GetString(-943443166) & indiceOrigen & StringDecoder.GetString(-943644780) & CStr(dr.Item(StringDecoder.GetString(-943717056))) _
                                    & StringDecoder.GetString(-943708889) & CType(dcTipoObjeto.Mensaje, Integer) _
                                    & StringDecoder.GetString(-943612650) & CType(rsaRelacionEstadoActividad.Terminada, Byte), True)
                                    If dtTerminada.Rows.Count > 0 Then

                                        Using objActividades As DataTable = conexion.Consultar(StringDecoder.GetString(-943456311) & CType(dtTerminada.Rows(0).Item(StringDecoder.GetString(-943717056)), Long) & StringDecoder.GetString(-943669785) _
                                            & CType(dcTipoObjeto.Actividad, Integer) & StringDecoder.GetString(-943664463) & LicenseManager.CurrentUser.ID, True)

                                            For Each drAgenda As DataRow In objActividades.Rows
                                                conexion.BorrarAgenda(CType(drAgenda.Item(StringDecoder.GetString(-943717056)), Long), dcTipoObjeto.Agenda)
                                            Next
                                        End Using

                                    End If
                                End Using
                            End If
                        End If

                    Next
                    ' Leaves the sub once every message row has been handled.
                    Return

                End With
            End Using

        End If

    End Sub

    'Duplica las comillas simples de un texto que se incluye dentro de un literal de consulta
    Private Shared Function QuoteLiteralText(ByVal texto As String) As String
        ' Nothing becomes an empty string. Otherwise each single quote is doubled, so it's becomes
        ' it''s.
        If texto Is Nothing Then Return String.Empty
        Return texto.Replace("'", "''")
    End Function

    'Inicializa las consultas de cada sección
    Private Sub OnRefreshTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshTimer.Tick
        ' While the application is stopped, the tick returns before touching either timer.
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Return

        ' Both timers are stopped so neither fires while the queries below run. Only the main
        ' timer is restarted at the end, so the refresh timer stays stopped after this tick.
        GetRefreshTimer().Stop()
        GetMainTimer().Stop()

        'Consulta los datos
        RefreshTrackedItems(AppGlobals.Connection)
        ' These refreshes run in this fixed order on the same connection, and the incoming-message
        ' panel is rebuilt by SyncWorkflowItems before the pending and panel syncs.
        LoadNotifications(AppGlobals.Connection)
        SyncWorkflowItems(AppGlobals.Connection)
        RefreshPendingItems()
        SyncWorkflowPanels(AppGlobals.Connection)
        SyncScheduleItems()


        'Inicia el hilo
        GetMainTimer().Start()
    End Sub

    'Actualizar los pendientes en el principal
    Private Sub RefreshPendingItems()
        ' The agenda form is refreshed only when it exists, is not disposed and is visible.
        If AppGlobals.MainForm.AgendaForm IsNot Nothing AndAlso (Not AppGlobals.MainForm.AgendaForm.IsDisposed) AndAlso AppGlobals.MainForm.AgendaForm.Visible Then
            AppGlobals.MainForm.AgendaForm.ActualizarPendientes(True)
        End If
    End Sub
#End Region

#Region "Funciones publicas"
    ''' <summary>
    ''' Stops monitoring before disposing anything. It then disposes each panel and reminder and
    ''' sets both collections to Nothing, after which ApplyFilterMode returns early.
    ''' </summary>
    Public Sub DisposeWorkItems()
        StopMonitoring()

        For Each objSeccion As NavigationEntry In _activePanels
            objSeccion.Dispose()
        Next
        _activePanels.Clear()
        _activePanels = Nothing

        For Each objSeccion As ReminderItem In ActiveKeys
            objSeccion.Dispose()
        Next
        ActiveKeys.Clear()
        ActiveKeys = Nothing

        IsInitialized = False
    End Sub

    ''' <summary>
    ''' Checks each notification row the user holds any of four permissions on. A positive
    ''' pending-message count on any one of them is enough to show the single incoming-message
    ''' panel, and no such count removes it.
    ''' </summary>
    Public Sub SyncWorkflowItems(ByVal conexion As DrataLor.clsConexion)

        Dim tieneMensajes As Boolean = False
        Using objNotificaciones As DataTable = conexion.Consultar(StringDecoder.GetString(-943443103), True)

            For Each drNotificacion As DataRow In objNotificaciones.Rows

                'Buscar si tiene permisos
                If LicenseManager.HasPermission(StringDecoder.GetString(-943672119), CType(drNotificacion.Item(StringDecoder.GetString(-943717056)), Long)) _
                Or LicenseManager.HasPermission(StringDecoder.GetString(-943672110), CType(drNotificacion.Item(StringDecoder.GetString(-943717056)), Long)) _
                Or LicenseManager.HasPermission(StringDecoder.GetString(-943672080), CType(drNotificacion.Item(StringDecoder.GetString(-943717056)), Long)) _
                Or LicenseManager.HasPermission(StringDecoder.GetString(-943671535), CType(drNotificacion.Item(StringDecoder.GetString(-943717056)), Long)) Then

                Else
                    Continue For
                End If

                'Buscar si tiene mensajes pendientes
                Using dtMensajes As DataTable = (conexion.Consultar(StringDecoder.GetString(-943443046) & CType(drNotificacion.Item(StringDecoder.GetString(-943717056)), Long) & StringDecoder.GetString(-943668685), True))
                    With dtMensajes
                        ' Reads only the first row, expecting the count query to return exactly
                        ' one row.
                        If CType(.Rows(0).Item(StringDecoder.GetString(-943711212)), Long) > 0 Then
                            tieneMensajes = True
                        End If
                    End With
                End Using

            Next

        End Using


        If tieneMensajes Then
            ' The panel is keyed by one fixed key, so repeated calls never add it twice.
            If Not _activePanels.Contains(StringDecoder.GetString(-943672199)) Then

                ' MensajeEntrante is passed for all three type arguments. The date display is
                ' cleared and the panel's content is sent behind the others.
                Dim objNuevaSeccion As NavigationEntry = New NavigationEntry(0, StringDecoder.GetString(-943672199), Me, 0, dcTipoObjeto.MensajeEntrante, dcTipoObjeto.MensajeEntrante, _
                                  dcTipoObjeto.MensajeEntrante, String.Empty, 0, 0)
                objNuevaSeccion.MostrarFechaProgramacion = Nothing
                _activePanels.Add(objNuevaSeccion, StringDecoder.GetString(-943672199), Nothing, Nothing)
                objNuevaSeccion.ContentPanel.SendToBack()
            End If
        Else
            If _activePanels.Contains(StringDecoder.GetString(-943672199)) Then

                ' The panel is disposed before it is removed from the collection.
                Dim objSeccion As NavigationEntry = _activePanels(StringDecoder.GetString(-943672199))
                objSeccion.Dispose()
                objSeccion = Nothing
                _activePanels.Remove(StringDecoder.GetString(-943672199))
            End If

        End If
    End Sub

    Public Sub ApplyFilterMode(ByVal modo As Byte)

        ' The mode is stored even when the panels are already disposed, so it still applies if
        ' they are rebuilt.
        _alertLevel = modo

        If _activePanels Is Nothing Then Return

        ' Each panel recalculates its own visibility from the new mode. Mode 1 also clears every
        ' tooltip.
        For Each objSeccion As NavigationEntry In _activePanels
            objSeccion.RefreshVisibility()
        Next

        If modo = 1 Then
            GetToolTip().RemoveAll()
        End If
    End Sub

    Private Sub OnWorkerDoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles PrintWorker.DoWork
        ' _isLoaded is False while the print worker runs and is set True again in
        ' OnWorkerCompleted. The result is the PrintDocument of the PrintJob argument.
        _isLoaded = False
        e.Result = CType(e.Argument, PrintJob).PrintDocument
    End Sub

    Private Sub OnWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles PrintWorker.RunWorkerCompleted
        _isLoaded = True
    End Sub

    'Inicia el hilo para actualizar un pendiente
    Private Sub OnJobDoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles _refreshWorker.DoWork
        ' A new BackgroundJob is created on each run, and e.Result is set only when it is not
        ' already Completed. OnJobCompleted disposes it and clears the shared field.
        _backgroundJob = New BackgroundJob(Me)
        If Not _backgroundJob.Completed Then
            e.Result = _backgroundJob.ProcessRotations
        End If
    End Sub

    'Termina el hilo para actualizar pendientes
    Private Sub OnJobCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _refreshWorker.RunWorkerCompleted
        _backgroundJob.Dispose()
        _backgroundJob = Nothing
    End Sub
#End Region

#Region "Propiedades publicas"
    Public ReadOnly Property Nombre As String
        Get
            ' Always returns the same decoded text.
            Return StringDecoder.GetString(-943443005)
        End Get
    End Property
#End Region

End Class
