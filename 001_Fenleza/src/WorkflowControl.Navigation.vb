' Works through the queue of pending requests one item at a time. OpenCurrentStep takes the first
' entry of _pendingItems, skips it if another user's station claimed it within the last minute,
' and claims it by setting status 3. It then routes the item by object type to an activity control
' or form, a print job, a workflow helper, or straight back to the queue. The controls it creates
' report back through OnStepCompleted or OnStepCancelled, which release the item through
' CloseCurrentItem and dispose whichever control fields are set. The shared state is
' _pendingItems, _currentItem and _currentLine, plus the five control fields; ProcessCmdKey
' separately lets the arrow keys and Enter walk and open the marked entry in _activePanels.
Imports System.Drawing.Printing
Imports System.Threading

Partial Public NotInheritable Class WorkflowControl
    Inherits System.Windows.Forms.UserControl

#Region "VARIABLES"

#Region "COLECCIONES"
#End Region

#Region "FORMS"
#End Region


#Region "CLASES OBJETO"
#End Region

#Region "EXTERNAS"

#End Region

#End Region

#Region "METODOS"

#Region "PRIVADO"
    ''' <summary>
    ''' Does nothing when the queue is empty. Otherwise it works only on the first entry, and each
    ''' route either hands the item to a control that calls back later or releases it through
    ''' CloseCurrentItem.
    ''' </summary>
    Private Sub OpenCurrentStep()
        Dim dtTable As DataTable
        If _pendingItems.Count > 0 Then
            Dim dtrLinea As DataRow
            ' The server clock is read once, before the lookup, so the 60-second freshness test
            ' below compares server times only and is not thrown off by this machine's clock.
            Dim tFechaServidor As DateTime = AppGlobals.Connection.HoraServidor()

            ' _pendingItems is a 1-based VB Collection, so index 1 is its first entry.
            _currentItem = CType(_pendingItems(1), WorkflowControl.PendingItem)
            ' The LEFT OUTER JOIN keeps the request even when no active (status 1) location row
            ' exists. In that case cn_Ubicacion comes back as DBNull, meaning no station currently
            ' holds the request.
            dtTable = AppGlobals.Connection.Consultar(("SELECT cn_Solicitudes, cn_Citas.cn_Cita, cn_Ubicaciones.cn_Ubicacion, cn_Ubicaciones.cn_FechaHora FROM cn_Solicitudes INNER JOIN cn_Citas ON cn_Solicitudes.cn_IndiceCita= cn_Citas.cn_Indice LEFT OUTER JOIN cn_Ubicaciones ON cn_Solicitudes.cn_Indice = cn_Ubicaciones.cn_IndiceSolicitud AND cn_Ubicaciones.cn_Status = 1 Where cn_Solicitudes.cn_Indice = ") & _currentItem.ObjectId, True)
            Try
                ' With no matching row the item is released with the normal flags.
                ' CloseCurrentItem's update only touches rows at status 3, so nothing changes in
                ' the database unless this station had claimed the row.
                If dtTable.Rows.Count = 0 Then
                    CloseCurrentItem(True, False)
                    Exit Sub
                End If
                dtrLinea = dtTable.Rows(0)
                ' Skips the item when a different user holds it and claimed it less than 60
                ' seconds ago by server time. Example: user 7 claimed it at 10:00:00, the server
                ' now reads 10:00:45 and the current user is 3, so the difference is 45 < 60 and
                ' the item is released. At 10:01:01 the difference is 61 and processing continues.
                If Not IsDBNull(dtrLinea.Item("cn_Ubicacion")) AndAlso (CLng(dtrLinea.Item("cn_Ubicacion")) > 0 And (CLng(dtrLinea.Item("cn_Ubicacion")) <> LicenseManager.CurrentUser.ID And DateDiff(DateInterval.Second, CDate(dtrLinea.Item("cn_FechaHora")), tFechaServidor) < 60)) Then
                    CloseCurrentItem(True, False)
                    Exit Sub
                End If
            Finally
                ' The Finally block disposes the table on both Exit Sub paths inside the Try, as
                ' well as on normal fall-through.
                dtTable.Dispose()
                dtTable = Nothing
            End Try
            ' IsLocked is set below once this control has claimed the item. Returning here keeps a
            ' later call from claiming and dispatching the same item a second time while its first
            ' dispatch is still open.
            If _currentItem.IsLocked Then
                Exit Sub
            End If
            ' The claim: status 3 with this user's ID as the station, applied only while the row
            ' is at status 1 or 2. IsLocked is set whether or not the update matched a row.
            AppGlobals.Connection.Ejecutar(("UPDATE cn_Solicitudes SET cn_Status = 3, cn_Estacion = ") & LicenseManager.CurrentUser.ID & (" WHERE cn_Indice = ") & _currentItem.ObjectId & (" AND (cn_Status = 1 OR cn_Status = 2)"), False)
            _currentItem.IsLocked = True
            Select Case _currentItem.ObjectType
                Case DrataLor.Estructuras.dcTipoObjeto.FolioConfirmacionDespacho
                    ' Any line left from an earlier item is disposed before the field is replaced.
                    If _currentLine IsNot Nothing Then
                        _currentLine.Dispose()
                        _currentLine = Nothing
                    End If
                    _currentLine = New DrataLor.clsLineaFlujoTrabajo(_currentItem.ParentId, AppGlobals.Connection)
                    Dim bAvanzamosProceso As Boolean = True
                    Dim bPrenotaCancelada As Boolean = False
                    ' Checks the state of the line's model document. A missing row means the
                    ' document is gone, so the item is closed with status 5. A status of 1 (or
                    ' cn_DescargasCanceladas = 1) stops the flow without that mark. Model types
                    ' not listed here keep bAvanzamosProceso True.
                    Select Case _currentLine.TipoDocumentoModelo
                        Case DrataLor.Estructuras.dcTipoObjeto.FolioGeneracionCargos, DrataLor.Estructuras.dcTipoObjeto.RegistroChecador, DrataLor.Estructuras.dcTipoObjeto.FolioEntrada
                            Using dtCaptura As DataTable = AppGlobals.Connection.Consultar(("SELECT * FROM cn_EntradasSuministros WHERE cn_Indice = ") & _currentLine.IndiceDocumentoModelo, True)
                                If dtCaptura.Rows.Count = 0 Then
                                    bAvanzamosProceso = False
                                    bPrenotaCancelada = True
                                Else
                                    With dtCaptura.Rows(0)
                                        If CByte(.Item("cn_Status")) = 1 Then
                                            bAvanzamosProceso = False
                                        End If
                                    End With
                                End If
                            End Using
                        ' Product entries use cn_DescargasCanceladas instead of a status column as
                        ' their stop flag.
                        Case DrataLor.Estructuras.dcTipoObjeto.FolioCargaSuministro, DrataLor.Estructuras.dcTipoObjeto.FolioEntradaProducto
                            Using dtCaptura As DataTable = AppGlobals.Connection.Consultar(("SELECT * FROM cn_EntradasProductos WHERE cn_Indice = ") & _currentLine.IndiceDocumentoModelo, True)
                                If dtCaptura.Rows.Count = 0 Then
                                    bAvanzamosProceso = False
                                    bPrenotaCancelada = True
                                Else
                                    With dtCaptura.Rows(0)
                                        If CByte(.Item("cn_DescargasCanceladas")) = 1 Then
                                            bAvanzamosProceso = False
                                        End If
                                    End With
                                End If
                            End Using
                        Case DrataLor.Estructuras.dcTipoObjeto.Workorder
                            Using dtCaptura As DataTable = AppGlobals.Connection.Consultar(("SELECT * FROM cn_Workorders WHERE cn_Indice = ") & _currentLine.IndiceDocumentoModelo, True)
                                If dtCaptura.Rows.Count = 0 Then
                                    bAvanzamosProceso = False
                                    bPrenotaCancelada = True
                                Else
                                    With dtCaptura.Rows(0)
                                        If CByte(.Item("cn_Status")) = 1 Then
                                            bAvanzamosProceso = False
                                        End If
                                    End With
                                End If
                            End Using
                        ' Service-order-type documents live in the cg_ table family, so their
                        ' columns carry the cg_ prefix.
                        Case DrataLor.Estructuras.dcTipoObjeto.FolioOrdenServicio, DrataLor.Estructuras.dcTipoObjeto.FolioNotaCargo, DrataLor.Estructuras.dcTipoObjeto.FolioCargosDescuentos
                            Using dtCaptura As DataTable = AppGlobals.Connection.Consultar(("SELECT * FROM cg_OrdenesServicios WHERE cg_Indice = ") & _currentLine.IndiceDocumentoModelo, True)
                                If dtCaptura.Rows.Count = 0 Then
                                    bAvanzamosProceso = False
                                    bPrenotaCancelada = True
                                Else
                                    With dtCaptura.Rows(0)
                                        If CByte(dtCaptura.Rows(0).Item("cg_Status")) = 1 Then
                                            bAvanzamosProceso = False
                                        End If
                                    End With
                                End If
                            End Using
                    End Select
                    'Verificar si el documento aun no esta cancelado
                    If Not bAvanzamosProceso Then
                        ' When the flow must stop, the process line that started from the model
                        ' document is loaded and its earlier steps are set to Cancelado. The item
                        ' is then closed, with status 5 if the document row was missing and status
                        ' 1 otherwise.
                        Dim olProceso As New DrataLor.clsLineaFlujoTrabajo(_currentLine.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
                        olProceso.DesactivarProcesosAnteriores(DrataLor.Estructuras.flEstadoPaso.Cancelado)
                        olProceso.Dispose()
                        CloseCurrentItem(True, bPrenotaCancelada)
                    Else
                        'Confirmar actividad
                        If Not _currentLine.ConfirmarActividad(True) Then
                            CloseCurrentItem(True, False)
                        ElseIf _currentLine.TipoActividad = DrataLor.Estructuras.acTipoActividad.acCapturaDocumento Then
                            'Caso especial por modelo de captura
                            AdvanceDocumentFlow(_currentLine)
                        Else
                            'ANALIZAR presentación de actividad
                            Select Case _currentLine.TipoActividad
                                ' Each interactive case below follows the same pattern. It sets
                                ' the progress text, creates one control, and wires its completion
                                ' event to OnStepCompleted. The control then stays in its field
                                ' until the callback disposes it.
                                Case DrataLor.Estructuras.acTipoActividad.acPesarEntrada
                                    AppGlobals.SetProgressText((StringDecoder.GetString(-943442457) & AppGlobals.Variables.MostrarTipoActividad(_currentLine.TipoActividad) & StringDecoder.GetString(-943681732)))
                                    _processDialog = New ActivityReviewControl
                                    Dim sFiltro As String = ("cn_objSolicitudes.cn_Indice = " & _currentItem.ObjectId)
                                    AddHandler _processDialog.ReviewChanged, AddressOf OnStepCompleted
                                    _processDialog.InitializeWorkflow(True, _currentLine, DrataLor.Estructuras.dcTipoObjeto.FolioPedidoVenta, 0)
                                    If _pendingItems.Contains(sFiltro) Then
                                        CloseCurrentItem(True, False)
                                    End If
                                ' These activity types get no window from this control. The item
                                ' only shows the progress text and goes back to status 1.
                                Case DrataLor.Estructuras.acTipoActividad.acTimbrarDocumento, DrataLor.Estructuras.acTipoActividad.acConfirmacionFolio, DrataLor.Estructuras.acTipoActividad.acConfirmacionPin
                                    AppGlobals.SetProgressText((StringDecoder.GetString(-943442457) & AppGlobals.Variables.MostrarTipoActividad(_currentLine.TipoActividad) & StringDecoder.GetString(-943681732)))
                                    CloseCurrentItem(True, False)
                                Case DrataLor.Estructuras.acTipoActividad.acProgramarMuestreo
                                    AppGlobals.SetProgressText((StringDecoder.GetString(-943442934) & AppGlobals.Variables.MostrarTipoActividad(_currentLine.TipoActividad) & StringDecoder.GetString(-943681732)))
                                    _activityForm = New ActivityForm
                                    AddHandler _activityForm.EventoCerrandoForma, AddressOf OnStepCompleted
                                    _activityForm.MostrarCancelar = False
                                    _activityForm.ConfigurarMuestreo(True, _currentLine, False, DrataLor.Estructuras.dcTipoObjeto.FolioPedidoVenta)
                                    _activityForm.MostrarFormaMuestreo()
                                Case DrataLor.Estructuras.acTipoActividad.acEditarCorporalCitaTarja
                                    AppGlobals.SetProgressText((StringDecoder.GetString(-943442934) & AppGlobals.Variables.MostrarTipoActividad(_currentLine.TipoActividad) & StringDecoder.GetString(-943681732)))
                                    _refresher = New WorkflowLineControl
                                    AddHandler _refresher.ProcessFinished, AddressOf OnStepCompleted
                                    ' Auto-refresh is turned off before the line loads.
                                    ' UnlockAndStartRefresh then runs as the last step.
                                    _refresher._autoRefreshEnabled = False
                                    _refresher.LoadLine(True, _currentLine, False, DrataLor.Estructuras.dcTipoObjeto.FolioPedidoVenta)
                                    _refresher.UnlockAndStartRefresh()
                                Case DrataLor.Estructuras.acTipoActividad.acSolicitarMuestreo
                                    AppGlobals.SetProgressText((StringDecoder.GetString(-943442918) & AppGlobals.Variables.MostrarTipoActividad(_currentLine.TipoActividad) & StringDecoder.GetString(-943681732)))
                                    _documentForm = New DocumentForm
                                    AddHandler _documentForm.EventoCerrandoForma, AddressOf OnStepCompleted
                                    ' The caption passed in is the model document's type name, a
                                    ' fixed separator and the line's agenda label.
                                    _documentForm.EjecutarDespacho(_currentLine.Empresa, _currentLine.IndiceCliente, _currentLine.IndiceProcesoLineaFlujoTrabajo, DrataLor.Estructuras.dcTipoObjeto.FolioConfirmacionDespacho, _currentLine.IndiceActividad, AppGlobals.Variables.MostrarTipoObjeto(_currentLine.TipoDocumentoModelo) & StringDecoder.GetString(-943718069) & _currentLine.EtiquetaAgenda, 0, _currentLine.TipoDocumentoModelo, DrataLor.Estructuras.dcTipoObjeto.FolioPedidoVenta, _currentLine.IndiceDocumentoModelo, Nothing)
                                    _documentForm.MostrarFormaMuestreo()
                                    AppGlobals.Functions.DarFoco(_documentForm, False)

                                Case DrataLor.Estructuras.acTipoActividad.acSalidaProducto
                                    AppGlobals.SetProgressText((StringDecoder.GetString(-943442901) & AppGlobals.Variables.MostrarTipoActividad(_currentLine.TipoActividad) & StringDecoder.GetString(-943681732)))
                                    ' This view reports through StepChanged, which leads to
                                    ' OnStepCompleted and so saves a step.
                                    _approvalForm = New WorkflowLineView
                                    AddHandler _approvalForm.StepChanged, AddressOf OnStepCompleted
                                    _approvalForm._autoRefresh = False
                                    _approvalForm.LoadWorkflowLine(_currentLine, DrataLor.Estructuras.dcTipoObjeto.FolioPedidoVenta, 0, True)
                                    _approvalForm.SetLocked(True)
                            End Select
                        End If
                    End If
                ' Transfer requests are only released back to status 1.
                Case DrataLor.Estructuras.dcTipoObjeto.FolioSolicitudTraspasos
                    CloseCurrentItem(True, False)
                Case DrataLor.Estructuras.dcTipoObjeto.FolioProduccion
                    AppGlobals.SetProgressText((StringDecoder.GetString(-943442918) & AppGlobals.Variables.MostrarTipoObjeto(_currentItem.ObjectType) & StringDecoder.GetString(-943681732)))
                    ' The item is handed to CreateWorkflowLine with its parent index. This method
                    ' does not close the item on this route.
                    CreateWorkflowLine(_currentItem.ParentId)
                Case DrataLor.Estructuras.dcTipoObjeto.FolioCamionExterior
                    AppGlobals.SetProgressText((StringDecoder.GetString(-943442918) & AppGlobals.Variables.MostrarTipoObjeto(_currentItem.ObjectType) & StringDecoder.GetString(-943681732)))
                    ' The item is handed to StartWorkflowStep with its parent index. Here too the
                    ' item is not closed in this method.
                    StartWorkflowStep(_currentItem.ParentId)
                Case DrataLor.Estructuras.dcTipoObjeto.FolioSalidaProducto
                    AppGlobals.SetProgressText((StringDecoder.GetString(-943442901) & AppGlobals.Variables.MostrarTipoObjeto(_currentItem.ObjectType) & StringDecoder.GetString(-943681732)))
                    If _currentLine IsNot Nothing Then
                        _currentLine.Dispose()
                        _currentLine = Nothing
                    End If
                    Dim dtrResultados As DataRow
                    Dim tSolicitud As Long
                    ' Expects the parent request row to exist, because Rows(0) throws on an empty
                    ' table. The row supplies both the workflow line to load and the request
                    ' number shown by the view.
                    Using dtSolicitud As DataTable = AppGlobals.Connection.Consultar(("SELECT * FROM cn_Solicitudes WHERE cn_Indice = ") & _currentItem.ParentId, True)
                        dtrResultados = dtSolicitud.Rows(0)
                        _currentLine = New DrataLor.clsLineaFlujoTrabajo(CLng(dtrResultados.Item("cn_IndiceFlujoTrabajo")), AppGlobals.Connection)
                        tSolicitud = CLng(dtrResultados("cn_Solicitud"))
                    End Using

                    _approvalForm = New WorkflowLineView
                    ' Unlike the activity case above, this view's Completed event goes to
                    ' OnStepCancelled. Finishing it therefore releases the item and disposes the
                    ' view without saving a step or advancing the line.
                    AddHandler _approvalForm.Completed, AddressOf OnStepCancelled
                    _approvalForm._autoRefresh = False
                    _approvalForm.LoadWorkflowLine(_currentLine, DrataLor.Estructuras.dcTipoObjeto.FolioPedidoVenta, tSolicitud, True)
                    _approvalForm.SetLocked(True)
                Case DrataLor.Estructuras.dcTipoObjeto.FolioImpresionProgramada
                    AppGlobals.SetProgressText(StringDecoder.GetString(-943442883))
                    ' PrintToScheduledPrinter closes the item itself, with status 5.
                    PrintToScheduledPrinter()
                Case DrataLor.Estructuras.dcTipoObjeto.FolioImpresionDocumento
                    AppGlobals.SetProgressText(StringDecoder.GetString(-943442854))
                    ' pbProcesar is True here, so PrintLinkedDocument also closes the item with
                    ' status 5.
                    PrintLinkedDocument(True, _currentItem.ParentId)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Loads the request row. Unless one of its byte columns equals 1, it builds a workflow line
    ''' for the request as a product entry and passes two indexes from the row to
    ''' ServiceEventProcessor.ProcessEventDocument. The table's Rows(0) requires a matching row.
    ''' </summary>
    Private Sub PrintLinkedDocument(ByVal pbProcesar As Boolean, ByVal plIndiceSolicitud As Long)
        Dim olFlujo As DrataLor.clsLineaFlujoTrabajo

        Using dtSolicitud As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943442844) & plIndiceSolicitud, True)
            With dtSolicitud.Rows(0)
                If CByte(.Item(StringDecoder.GetString(-943558498))) <> 1 Then
                    olFlujo = New DrataLor.clsLineaFlujoTrabajo(CLng(.Item(StringDecoder.GetString(-943700953))), plIndiceSolicitud, DrataLor.Estructuras.dcTipoObjeto.FolioEntradaProducto, AppGlobals.Connection)
                    ServiceEventProcessor.ProcessEventDocument(CLng(.Item(StringDecoder.GetString(-943717296))), CLng(.Item(StringDecoder.GetString(-943699603))), Nothing, pbProcesar, olFlujo, False, Nothing, 0, Nothing, AppGlobals.Connection, String.Empty, String.Empty, 0, 0, String.Empty)
                    olFlujo.Dispose()
                End If
            End With
        End Using
        ' Only a processing call closes the item, and it is marked cancelled, which sets status 5
        ' instead of status 1.
        If pbProcesar Then
            CloseCurrentItem(True, True)
        End If
    End Sub

    ''' <summary>
    ''' Prints only when the scheduled printer assigned to the current user exists and one column of
    ''' its row equals this computer's name. Every other case skips printing, but all cases end in
    ''' the same status-5 close.
    ''' </summary>
    Private Sub PrintToScheduledPrinter()
        Dim olFlujo As New DrataLor.clsLineaFlujoTrabajo(_currentItem.ParentId, AppGlobals.Connection)
        olFlujo.CargarUsuariosProgramadosImpresoras()
        If olFlujo.IndiceImpresora(LicenseManager.CurrentUser.ID) > 0 Then
            Using dtImpresora As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943442145) & olFlujo.IndiceImpresora(LicenseManager.CurrentUser.ID), True)
                If dtImpresora.Rows.Count > 0 AndAlso CStr(dtImpresora.Rows(0)(StringDecoder.GetString(-943717035))) = My.Computer.Name Then
                    ' Waits for the print worker to become idle, pumping window messages so the UI
                    ' keeps painting. Do…Loop While runs the body at least once, so there is
                    ' always at least one sleep.
                    Do
                        Application.DoEvents()
                        Thread.Sleep(AppGlobals.PollIntervalMs)
                    Loop While GetPrintWorker().IsBusy
                    ' The job takes the line, a second column of the printer row, and the copy
                    ' count configured for this user. The worker receives it as its argument.
                    Me._printJob = New PrintJob(olFlujo, CStr(dtImpresora.Rows(0)(StringDecoder.GetString(-943717029))), olFlujo.CopiasImpresora(LicenseManager.CurrentUser.ID))
                    GetPrintWorker().RunWorkerAsync(_printJob)
                    ' _isLoaded is cleared before waiting. The loop spins until the flag becomes
                    ' True, and nothing in this method sets it, so the job is disposed only after
                    ' that signal.
                    _isLoaded = False
                    Do While Not _isLoaded
                        Application.DoEvents()
                        Thread.Sleep(AppGlobals.PollIntervalMs)
                    Loop
                    _printJob.Dispose()
                    _printJob = Nothing
                End If
            End Using
        End If
        olFlujo.Dispose()
        olFlujo = Nothing
        ' Runs on every path, including when the user has no printer or the printer belongs to
        ' another machine.
        CloseCurrentItem(True, True)
    End Sub

    ''' <summary>
    ''' Shared completion handler for all five control types. It saves the step with the reported
    ''' result, state and time, advances the line, and releases the item back to status 1. It then
    ''' unhooks and disposes every control field that is set. The save must come before
    ''' AvanzarProceso, which advances from the saved step.
    ''' </summary>
    Private Sub OnStepCompleted(ByVal pbyResultado As Byte, ByRef peEstadoPaso As DrataLor.Estructuras.flEstadoPaso, ByVal ptFechaHora As DateTime, ByVal pbDocumentoCancelado As Boolean)
        _currentLine.GuardarPaso(0, ptFechaHora, LicenseManager.CurrentUser.ID, peEstadoPaso, pbyResultado, String.Empty, pbDocumentoCancelado, False, 0, False, False, True)
        _currentLine.AvanzarProceso(pbDocumentoCancelado, ptFechaHora, False, 0, False, False)
        CloseCurrentItem(True, False)

        If _processDialog IsNot Nothing Then
            RemoveHandler _processDialog.ReviewChanged, AddressOf OnStepCompleted
            _processDialog.Dispose()
            _processDialog = Nothing
        End If

        If _activityForm IsNot Nothing Then
            RemoveHandler _activityForm.EventoCerrandoForma, AddressOf OnStepCompleted
            _activityForm.Dispose()
            _activityForm = Nothing
        End If

        If _refresher IsNot Nothing Then
            RemoveHandler _refresher.ProcessFinished, AddressOf OnStepCompleted
            _refresher.Dispose()
            _refresher = Nothing
        End If

        If _documentForm IsNot Nothing Then
            RemoveHandler _documentForm.EventoCerrandoForma, AddressOf OnStepCompleted
            _documentForm.Dispose()
            _documentForm = Nothing
        End If

        ' Both handlers are removed because _approvalForm may have been wired to either
        ' StepChanged or Completed, depending on the route that created it.
        If _approvalForm IsNot Nothing Then
            RemoveHandler _approvalForm.StepChanged, AddressOf OnStepCompleted
            RemoveHandler _approvalForm.Completed, AddressOf OnStepCancelled
            _approvalForm.Dispose()
            _approvalForm = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Same release and cleanup as OnStepCompleted, but nothing is written to the workflow line.
    ''' The item simply goes back to status 1.
    ''' </summary>
    Private Sub OnStepCancelled()
        CloseCurrentItem(True, False)

        If _processDialog IsNot Nothing Then
            RemoveHandler _processDialog.ReviewChanged, AddressOf OnStepCompleted
            _processDialog.Dispose()
            _processDialog = Nothing
        End If

        If _activityForm IsNot Nothing Then
            RemoveHandler _activityForm.EventoCerrandoForma, AddressOf OnStepCompleted
            _activityForm.Dispose()
            _activityForm = Nothing
        End If

        If _refresher IsNot Nothing Then
            RemoveHandler _refresher.ProcessFinished, AddressOf OnStepCompleted
            _refresher.Dispose()
            _refresher = Nothing
        End If

        If _documentForm IsNot Nothing Then
            RemoveHandler _documentForm.EventoCerrandoForma, AddressOf OnStepCompleted
            _documentForm.Dispose()
            _documentForm = Nothing
        End If

        If _approvalForm IsNot Nothing Then
            RemoveHandler _approvalForm.StepChanged, AddressOf OnStepCompleted
            RemoveHandler _approvalForm.Completed, AddressOf OnStepCancelled
            _approvalForm.Dispose()
            _approvalForm = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Status outcomes: (True, False) resets the row to 1 and clears the station, so it can be
    ''' picked up again. Any call with pbPrenotaCancelada True sets 5. (False, False) leaves the row
    ''' unchanged. Every update matches only rows still at status 3, so a row not claimed by a
    ''' station is never touched. This method can be called when _currentItem is Nothing, and
    ''' ToggleBlink still runs.
    ''' </summary>
    Private Sub CloseCurrentItem(ByVal pbReinsertarSolicitud As Boolean, ByVal pbPrenotaCancelada As Boolean)
        If _currentItem IsNot Nothing Then
            If pbReinsertarSolicitud And Not pbPrenotaCancelada Then
                AppGlobals.Connection.Ejecutar(("UPDATE cn_Solicitudes SET cn_Status = 1, cn_Estacion = 0 WHERE cn_Indice = ") & _currentItem.ObjectId & (" AND cn_Status = 3"), False)
            End If
            If pbPrenotaCancelada Then
                AppGlobals.Connection.Ejecutar(("UPDATE cn_Solicitudes SET cn_Status = 5, cn_Estacion = 0 WHERE cn_Indice = ") & _currentItem.ObjectId & (" AND cn_Status = 3"), False)
            End If
            _currentItem.IsLocked = False
            ' The key must match the "cn_objSolicitudes.cn_Indice = <id>" format that the queue is
            ' keyed by. Otherwise the entry stays queued and OpenCurrentStep takes it again.
            _pendingItems.Remove(("cn_objSolicitudes.cn_Indice = " & _currentItem.ObjectId))
            _currentItem.Dispose()
        End If
        _currentItem = Nothing
        ToggleBlink()
    End Sub

    ''' <summary>
    ''' Does nothing while the application is flagged as stopped. Otherwise it stops this timer, so
    ''' a slow refresh cannot overlap the next tick. It then restarts the main timer rather than
    ''' this one.
    ''' </summary>
    Private Sub OnTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _secondaryTimer.Tick
        If AppGlobals.Connection.GeneralAplicacionDetenida Then
            Exit Sub
        End If
        GetSecondaryTimer().Stop()

        RefreshTrackedItems(AppGlobals.Connection)
        LoadNotifications(AppGlobals.Connection)

        UpdateSchedules(AppGlobals.Connection)
        ScheduleTimeAlerts(AppGlobals.Connection)
        ' BackgroundWorker.RunWorkerAsync throws when the worker is already busy, so a refresh
        ' still running is left to finish.
        If Not GetRefreshWorker().IsBusy Then
            GetRefreshWorker().RunWorkerAsync()
        End If

        ' Server mail is processed only once the application is initialised and the main form's
        ' account is verified.
        If AppGlobals.IsInitialized And AppGlobals.MainForm.AccountVerified Then
            AppGlobals.MainForm.EventoProcesarCorreoServidor(3, False, False)
        End If

        GetMainTimer().Start()
        RunStatusWorker()
    End Sub

    ''' <summary>
    ''' Finds the first marked entry from the top and highlights the entry below it by title.
    ''' Example: with 4 panels and #2 marked, #3 is highlighted. With #4 marked, or no entry marked,
    ''' nothing changes.
    ''' </summary>
    Private Sub SelectNext()
        Dim intIndice As Integer
        Dim intTotalElementos As Integer = _activePanels.Count
        For intIndice = 1 To intTotalElementos
            If CType(_activePanels(intIndice), WorkflowControl.NavigationEntry).IsMarked AndAlso intIndice + 1 <= _activePanels.Count Then
                HighlightNotification(CType(_activePanels(intIndice + 1), WorkflowControl.NavigationEntry).Title)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of SelectNext. It scans from the bottom for the last marked entry and highlights the
    ''' one above it, so marking #1 leaves the selection unchanged.
    ''' </summary>
    Private Sub SelectPrevious()
        Dim intIndice As Integer
        Dim intTotalElementos As Integer = _activePanels.Count
        For intIndice = intTotalElementos To 1 Step -1
            If CType(_activePanels(intIndice), WorkflowControl.NavigationEntry).IsMarked AndAlso intIndice - 1 >= 1 Then
                HighlightNotification(CType(_activePanels(intIndice - 1), WorkflowControl.NavigationEntry).Title)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Handles navigation keys before child controls see them. Returning True consumes the key, so
    ''' Up and Down never move the focus. keyData includes modifier flags, so for example Shift+Down
    ''' does not match and falls through to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef lp_message As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Const WM_KEYDOWN As Integer = &H100
        Const WM_SYSKEYDOWN As Integer = &H104
        Dim intIndice As Integer

        ' A disabled control gets the default key handling.
        If Not Me.Enabled Then
            Return MyBase.ProcessCmdKey(lp_message, keyData)
        End If

        ' 0x100 and 0x104 are the Win32 key-down and system-key-down messages. Key-up and
        ' character messages go straight to the base class.
        If lp_message.Msg = WM_KEYDOWN Or lp_message.Msg = WM_SYSKEYDOWN Then
            Select Case keyData 'Notificaciones Pendientes
                Case Keys.Down
                    SelectNext()
                    Return True
                Case Keys.Up
                    SelectPrevious()
                    Return True
                ' Keys.Enter and Keys.Return are the same value. The last marked entry, found
                ' scanning upward, is opened. If no entry is marked the key falls through to the
                ' base class.
                Case Keys.Enter, Keys.Return
                    If _activePanels IsNot Nothing Then
                        For intIndice = _activePanels.Count To 1 Step -1
                            If CType(_activePanels(intIndice), WorkflowControl.NavigationEntry).IsMarked Then
                                ProcessItemByKey(CType(_activePanels(intIndice), WorkflowControl.NavigationEntry).Title)
                                Return True
                            End If
                        Next
                    End If
            End Select
        End If

        Return MyBase.ProcessCmdKey(lp_message, keyData)
    End Function

    ''' <summary>
    ''' Advances the process line to its next document inside the Suministro flow, operation phase.
    ''' Mapping: CargaSuministro, AsignacionEmbarque and Workorder go to Entrada; RegistroChecador
    ''' goes to GeneracionCargos; GeneracionCargos goes to LiquidacionCargo. Entrada branches on the
    ''' request's subtype below. Other model types are not advanced.
    ''' </summary>
    Private Sub AdvanceDocumentFlow(ByVal poFlujo As DrataLor.clsLineaFlujoTrabajo)
        Dim olFlujo As New DrataLor.clsLineaFlujoTrabajo(poFlujo.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)

        Select Case poFlujo.TipoDocumentoModelo
            Case DrataLor.Estructuras.dcTipoObjeto.FolioCargaSuministro
                olFlujo.AvanzarDocumento(DrataLor.Estructuras.flFlujoTrabajo.Suministro, DrataLor.Estructuras.flFase.Operacion, DrataLor.Estructuras.flEtapa.Primera, DrataLor.Estructuras.dcTipoObjeto.FolioEntrada)

            Case DrataLor.Estructuras.dcTipoObjeto.FolioEntrada
                ' IsNull turns missing values into 0, so a request with no subtype takes the Case
                ' Else branch to RegistroChecador. Rows(0) requires a request linked to this
                ' document.
                Using dtCaptura As DataTable = AppGlobals.Connection.Consultar(("Select IsNull(cn_Indice, 0) AS cn_Indice, IsNull(cn_SubTipo, 0) AS cn_SubTipo, IsNull(cn_Status, 0) AS cn_Status FROM cn_Solicitudes where cn_IndiceFlujoTrabajoProceso = ") & olFlujo.IndiceDocumentoModelo, True)
                    With dtCaptura.Rows(0)
                        Select Case CType(.Item("cn_SubTipo"), DrataLor.Estructuras.dcSubTipoObjeto)
                            Case DrataLor.Estructuras.dcSubTipoObjeto.Suministro, DrataLor.Estructuras.dcSubTipoObjeto.Servicios
                                olFlujo.AvanzarDocumento(DrataLor.Estructuras.flFlujoTrabajo.Suministro, DrataLor.Estructuras.flFase.Operacion, DrataLor.Estructuras.flEtapa.Segunda, DrataLor.Estructuras.dcTipoObjeto.FolioGeneracionCargos)
                            Case Else
                                olFlujo.AvanzarDocumento(DrataLor.Estructuras.flFlujoTrabajo.Suministro, DrataLor.Estructuras.flFase.Operacion, DrataLor.Estructuras.flEtapa.Primera, DrataLor.Estructuras.dcTipoObjeto.RegistroChecador)
                        End Select
                    End With
                End Using

            Case DrataLor.Estructuras.dcTipoObjeto.RegistroChecador
                olFlujo.AvanzarDocumento(DrataLor.Estructuras.flFlujoTrabajo.Suministro, DrataLor.Estructuras.flFase.Operacion, DrataLor.Estructuras.flEtapa.Segunda, DrataLor.Estructuras.dcTipoObjeto.FolioGeneracionCargos)

            Case DrataLor.Estructuras.dcTipoObjeto.FolioGeneracionCargos
                olFlujo.AvanzarDocumento(DrataLor.Estructuras.flFlujoTrabajo.Suministro, DrataLor.Estructuras.flFase.Operacion, DrataLor.Estructuras.flEtapa.Segunda, DrataLor.Estructuras.dcTipoObjeto.FolioLiquidacionCargo)

            Case DrataLor.Estructuras.dcTipoObjeto.FolioAsignacionEmbarque
                olFlujo.AvanzarDocumento(DrataLor.Estructuras.flFlujoTrabajo.Suministro, DrataLor.Estructuras.flFase.Operacion, DrataLor.Estructuras.flEtapa.Primera, DrataLor.Estructuras.dcTipoObjeto.FolioEntrada)

            Case DrataLor.Estructuras.dcTipoObjeto.Workorder
                olFlujo.AvanzarDocumento(DrataLor.Estructuras.flFlujoTrabajo.Suministro, DrataLor.Estructuras.flFase.Operacion, DrataLor.Estructuras.flEtapa.Primera, DrataLor.Estructuras.dcTipoObjeto.FolioEntrada)

        End Select

        ' Only a line with a process that is flagged automatic, and whose model type is Entrada,
        ' RegistroChecador or GeneracionCargos, tries to generate the linked document here.
        If olFlujo IsNot Nothing AndAlso Not olFlujo.SinProceso AndAlso olFlujo.ProcesoAutomatico Then
            Select Case olFlujo.TipoDocumentoModelo
                Case DrataLor.Estructuras.dcTipoObjeto.FolioEntrada, DrataLor.Estructuras.dcTipoObjeto.RegistroChecador, DrataLor.Estructuras.dcTipoObjeto.FolioGeneracionCargos
                    If GenerateLinkedDocument(poFlujo, olFlujo) Then
                        ' On successful generation, listed source types close the item with status
                        ' 5. Example: a source GeneracionCargos is not in this list, so even after
                        ' a successful generation it falls through and closes with status 1.
                        Select Case poFlujo.TipoDocumentoModelo
                            Case DrataLor.Estructuras.dcTipoObjeto.FolioAsignacionEmbarque, DrataLor.Estructuras.dcTipoObjeto.FolioEntrada, DrataLor.Estructuras.dcTipoObjeto.RegistroChecador, DrataLor.Estructuras.dcTipoObjeto.Workorder, DrataLor.Estructuras.dcTipoObjeto.FolioCargaSuministro
                                olFlujo.Dispose()
                                CloseCurrentItem(True, True)
                                Exit Sub
                        End Select
                    End If
            End Select
        End If
        ' The other exit path. olFlujo is disposed exactly once on either path before the item is
        ' released.
        olFlujo.Dispose()
        CloseCurrentItem(True, False)
    End Sub

#End Region

#End Region

End Class
