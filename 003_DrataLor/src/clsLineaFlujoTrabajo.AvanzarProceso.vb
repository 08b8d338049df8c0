' Advances one workflow step of a document. After early exits for unprocessed steps and for steps
' already authorized or suspended, a first Select on the document type works out the timing
' section or the flags that control the activity walk; for client charge documents it shifts dates
' onto the client's working days and picks a preventive, active or moratory section. The activity
' walk then looks up this step's activities by Indice1, and the first one that stops it is saved
' as the current step, which ends the call. If nothing stops the walk, a second Select on the same
' document type registers an authorized step, clears the schedule or triggers related documents,
' and returns either SiguienteDocumentoModelo or Terminado. Client charge documents may jump back
' to the first Select with the reference date one day later, and both passes share
' _currentSection, TipoActividad, intFechaProgramacion and the server time, which is read once.
Partial Public Class clsLineaFlujoTrabajo
    Implements IDisposable

    Public Function AvanzarProceso(ByVal PermitirProgramar As Boolean, _
                                   ByVal intFechaProgramacion As Date, _
                                   Optional ByVal CambiarFechaActual As Boolean = False, _
                                   Optional ByVal mIndiceUsuarioProgramado As Long = 0, _
                                   Optional ByVal SinTodoAutorizado As Boolean = False, _
                                   Optional ByVal SinDespachar As Boolean = False) As Estructuras.flAvance
        ' A step whose PasoProcesado is 0 has nothing to advance. The activity walk below sets
        ' PasoProcesado to 0 itself, so calling again on the same object right after it returns
        ' SinAvance.
        If Me.PasoProcesado = 0 Then
            Return DrataLor.Estructuras.flAvance.SinAvance
        End If
        ' Price authorization activities count as finished whatever the document type or dates.
        Select Case TipoActividad
            Case Estructuras.acTipoActividad.AutorizarPrecio
                Return DrataLor.Estructuras.flAvance.Terminado
        End Select
        ' Steps whose resolved state is already Autorizado or Suspendido end here, before any
        ' query or scheduling runs.
        Select Case Me.ResolveStepState()
            Case Estructuras.flEstadoPaso.Autorizado, Estructuras.flEstadoPaso.Suspendido
                Return DrataLor.Estructuras.flAvance.Terminado
        End Select
        ' mcpcAdelantarFecha starts False and is set True only by the client charge branch of the
        ' second Select before it jumps back. While it is True, the section checks use
        ' dteFechaReferencia in place of the computed preventive, scheduled or moratory date.
        Dim mcpcAdelantarFecha As Boolean = False
        ' The time part is dropped so the reference date compares cleanly with the date-only
        ' values built below.
        Dim dteFechaReferencia As Date = intFechaProgramacion.Date
        Dim booterminado As Boolean = False
        ' The server time is read once, so every comparison and the final PosponerActividad check
        ' in this call use the same instant.
        Dim dteHoraServidor As Date = intConexion.HoraServidor
        ' Set only for invoices whose fixed step has no user. While it is True, the activity walk
        ' skips Autorizacion activities.
        Dim booSinPasoAutorizadoPrevio As Boolean = False
        Dim lngIndiceTicketAsignado As Long
        Dim drFechaProgramacion As Date
        Dim drCliente As DataRow
        Dim drPasoModelo As DataRow
        Dim FechaPreventiva As Date
        Dim FechaMoratoria As Date
        Dim udtSeccionVieja As Estructuras.tsSeccion
        Dim lngIndiceActividadSiguiente As Long
        Dim mcpcDetenerProceso As Boolean
        Dim TipoActividadServicio As Estructuras.acTipoActividad
        Dim drActividadSiguiente As DataRow
        Dim booGoAutorizadosOrdenTrabajo As Boolean
        Dim clsLFT As clsLineaFlujoTrabajo

        ' First pass: decide, per document type, the timing section or the flags that control the
        ' activity walk. Only the client charge case and Case Else assign _currentSection; the
        ' other cases leave it as it was.
        Select Case TipoDocumentoModelo
            Case Estructuras.dcTipoObjeto.DocumentoCargoCliente
' Target of the GoTo at the end of the client charge branch of the second Select. Each pass
' reloads the document and recomputes the dates from scratch; only dteFechaReferencia and
' mcpcAdelantarFecha carry over from the previous pass.
Jump:
                Dim dtuFechaDeposito As DataTable = intConexion.Consultar("SELECT * FROM dcdocumentocliente WHERE IndiceDocumento = " & _
                                                                          CStr(IndiceDocumentoModelo), True)
                Try
                    Dim drDocumentoCliente As DataRow = dtuFechaDeposito.Rows(0)
                    With drDocumentoCliente
                        ' The caller's date is replaced by the document's own Fecha, so from here
                        ' on intFechaProgramacion follows the document rather than the argument.
                        drFechaProgramacion = CDate(.Item("Fecha"))
                        intFechaProgramacion = drFechaProgramacion.Date
                        ' Both column names are decoded at run time. When the first column equals
                        ' 208 and the second equals 1, earlier processes are closed as authorized
                        ' and nothing is scheduled.
                        If CInt(.Item(ResourceStringDecoder.GetString(1884949261))) = 208 AndAlso CByte(.Item(ResourceStringDecoder.GetString(1884954649))) = 1 Then
                            DesactivarProcesosAnteriores(Estructuras.flEstadoPaso.Autorizado)
                            Return Estructuras.flAvance.Terminado
                        End If
                    End With
                Finally
                    ' The Finally also runs on the Terminado return above, so the table is
                    ' disposed on both paths.
                    dtuFechaDeposito.Dispose()
                End Try
                ' The client row and the step-model row are read with Rows(0) and no count check,
                ' so both queries are expected to return a row. The nested Try blocks dispose each
                ' table even when a later read throws.
                Dim dtCliente As DataTable = intConexion.Consultar("SELECT * " & _
                                                                  "FROM dcCliente " & _
                                                                  "WHERE IndiceEmpresa = " & CStr(IndiceCliente), True)
                Try
                    drCliente = dtCliente.Rows(0)
                    Dim dtDocumentoModelo As DataTable = intConexion.Consultar("SELECT * " & _
                                                                                  "FROM mrpasoflujotrabajo " & _
                                                                                  "WHERE IndicePasoFlujoTrabajo = " & CStr(IndicePasoFlujoTrabajo), True)
                    Try
                        drPasoModelo = dtDocumentoModelo.Rows(0)
                        Dim lngHoy As Byte = 0


                        ' Checks whether the client has at least one working day among LaborDia01
                        ' to LaborDia07. Without this guard, the While below would never end for a
                        ' client whose flags are all 0.
                        For d As Integer = 1 To 7
                            If CByte(drCliente.Item("LaborDia0" & CStr(d))) = 1 Then
                                lngHoy = 1
                                Exit For
                            End If
                        Next


                        If lngHoy = 1 Then


                            ' DayOfWeek runs from 0 (Sunday) to 6, so adding 1 maps Sunday to
                            ' LaborDia01 and Saturday to LaborDia07. The date moves forward one
                            ' day at a time until it reaches a working day. For example, a
                            ' Saturday with LaborDia07 = 0, LaborDia01 = 0 and LaborDia02 = 1
                            ' moves to Monday.
                            While CByte(drCliente.Item("LaborDia0" & CStr(intFechaProgramacion.DayOfWeek + 1))) = 0
                                intFechaProgramacion = intFechaProgramacion.AddDays(1)
                            End While
                        End If

                        ' The preventive date is the scheduled date minus DiasActividadPreventiva.
                        ' The moratory date is the scheduled date plus DiasActividadMoratoria. For
                        ' example, a schedule on the 10th with 3 and 5 days gives the 7th and the
                        ' 15th.
                        drFechaProgramacion = DateAdd(DateInterval.Day, -CInt(drPasoModelo.Item("DiasActividadPreventiva")), intFechaProgramacion)
                        FechaPreventiva = drFechaProgramacion.Date

                        ' The moratory date is not shifted to a working day; only the scheduled
                        ' and preventive dates are.
                        drFechaProgramacion = DateAdd(DateInterval.Day, CInt(drPasoModelo.Item("DiasActividadMoratoria")), intFechaProgramacion)
                        FechaMoratoria = drFechaProgramacion.Date

                        ' Repeats the all-days check, because the backward While loop below also
                        ' needs the guard to terminate.
                        lngHoy = 0
                        For d As Integer = 1 To 7
                            If CByte(drCliente.Item("LaborDia0" & CStr(d))) = 1 Then
                                lngHoy = 1
                                Exit For
                            End If
                        Next

                        If lngHoy = 1 Then
                            ' Unlike the scheduled date, the preventive date moves backward. A
                            ' preventive date on a non-working day therefore lands on the last
                            ' working day before it.
                            While CByte(drCliente.Item("LaborDia0" & CStr(FechaPreventiva.DayOfWeek + 1))) = 0
                                FechaPreventiva = FechaPreventiva.AddDays(-1)
                            End While
                        End If

                        ' Kept so the code below can detect whether the section changed during
                        ' this pass.
                        udtSeccionVieja = _currentSection

                        ' A step still in ActividadEjecutarPaso, with the server date before both
                        ' the preventive and the scheduled dates, becomes preventive and is
                        ' scheduled on the preventive date. The following ElseIf picks active when
                        ' the server date runs from the scheduled date up to the day before the
                        ' moratory date, or when the step was already preventive, or already
                        ' active and not yet late. The last ElseIf picks moratory once the
                        ' moratory date is reached. And and Or here evaluate all their operands.
                        If dteHoraServidor.Date < FechaPreventiva.Date And dteHoraServidor.Date < intFechaProgramacion.Date And _currentSection = Estructuras.tsSeccion.ActividadEjecutarPaso Then

                            _currentSection = Estructuras.tsSeccion.ActividadPreventiva

                            ' When the date is being advanced, the reference date replaces the
                            ' preventive date before it becomes the schedule.
                            If mcpcAdelantarFecha = True Then
                                FechaPreventiva = dteFechaReferencia.Date
                            End If

                            intFechaProgramacion = FechaPreventiva.Date

                        ElseIf (dteHoraServidor.Date >= intFechaProgramacion.Date And dteHoraServidor.Date < FechaMoratoria.Date) Or _currentSection = Estructuras.tsSeccion.ActividadPreventiva Or (_currentSection = Estructuras.tsSeccion.ActividadActiva And dteHoraServidor.Date < FechaMoratoria.Date) Then

                            ' Moving to active keeps the document's scheduled date unless the date
                            ' is being advanced.
                            _currentSection = Estructuras.tsSeccion.ActividadActiva
                            If mcpcAdelantarFecha = True Then
                                intFechaProgramacion = dteFechaReferencia.Date
                            End If

                        ElseIf dteHoraServidor.Date >= FechaMoratoria.Date Then
                            ' Late steps are scheduled on the moratory date, or on the reference
                            ' date when advancing.
                            _currentSection = Estructuras.tsSeccion.ActividadMoratoria
                            If mcpcAdelantarFecha = True Then
                                FechaMoratoria = dteFechaReferencia.Date
                            End If
                            intFechaProgramacion = FechaMoratoria.Date
                        End If



                        ' Any case the three branches leave in ActividadEjecutarPaso also falls to
                        ' moratory. For example, with preventive on the 7th, scheduled on the
                        ' 10th, moratory on the 15th and a server date of the 8th, no branch
                        ' matches and the step is scheduled on the 15th.
                        If _currentSection = Estructuras.tsSeccion.ActividadEjecutarPaso Then
                            _currentSection = Estructuras.tsSeccion.ActividadMoratoria
                            If mcpcAdelantarFecha = True Then
                                FechaMoratoria = dteFechaReferencia.Date
                            End If
                            intFechaProgramacion = FechaMoratoria.Date

                        End If

                        ' A section change resets TipoActividad, so the activity walk restarts at
                        ' Indice1 = 1 instead of continuing after the current activity.
                        If _currentSection <> udtSeccionVieja Then
                            TipoActividad = 0
                        End If

                        ' Filters 11 and 9 together with the section value select this step's
                        ' pending activities for the section. The same filters recur in the later
                        ' dcActividad queries.
                        If _currentSection = Estructuras.tsSeccion.ActividadPreventiva Then
                            Dim dtConsulta As DataTable = intConexion.Consultar("SELECT * " & _
                                                                                    "FROM dcActividad " & _
                                                                                    "WHERE IndiceTriggerEvento = " & CStr(IndicePasoFlujoTrabajo) & _
                                                                                    " AND TipoTriggerEvento = " & CStr(11) & _
                                                                                    " AND TipoDocumento = " & CStr(9) & _
                                                                                    " AND TipoActividadObjeto = " & CStr(_currentSection) & _
                                                                                    " AND Estatus = 0", True)
                            Try
                                ' Only the first pending row is checked. When it has no user
                                ' (IndiceUsuario 0), the preventive section is skipped and the
                                ' step moves to active.
                                If CLng(dtConsulta.Rows(0).Item("IndiceUsuario")) = 0 Then
                                    _currentSection = Estructuras.tsSeccion.ActividadActiva
                                    ' The step takes dteFechaReferencia even when not advancing;
                                    ' on a first pass that is the caller's date without its time.
                                    intFechaProgramacion = dteFechaReferencia
                                End If
                            Finally
                                dtConsulta.Dispose()
                            End Try
                        End If

                        ' This check runs after the preventive one, so a single pass can cascade
                        ' from preventive to active to moratory.
                        If _currentSection = Estructuras.tsSeccion.ActividadActiva Then
                            Dim dtConsulta As DataTable = intConexion.Consultar("SELECT * " & _
                                                        "FROM dcActividad " & _
                                                        "WHERE IndiceTriggerEvento = " & CStr(IndicePasoFlujoTrabajo) & _
                                                        " AND TipoTriggerEvento = " & CStr(11) & _
                                                        " AND TipoDocumento = " & CStr(9) & _
                                                        " AND TipoActividadObjeto = " & CStr(_currentSection) & _
                                                        " AND Estatus = 0", True)

                            Try
                                ' An active section whose first pending activity has no user moves
                                ' to moratory and is scheduled on the moratory date.
                                If CLng(dtConsulta.Rows(0).Item("IndiceUsuario")) = 0 Then
                                    _currentSection = Estructuras.tsSeccion.ActividadMoratoria
                                    intFechaProgramacion = FechaMoratoria
                                End If
                            Finally
                                dtConsulta.Dispose()
                            End Try
                        End If

                    Finally
                        dtDocumentoModelo.Dispose()
                    End Try
                Finally
                    dtCliente.Dispose()
                End Try


            ' For both work orders and tickets, the ticket table is read with the document index.
            ' CambiarFlujoTrabajo = 1 sets booterminado, which skips the activity walk and goes
            ' straight to the second Select.
            Case Estructuras.dcTipoObjeto.OrdenTrabajo, Estructuras.dcTipoObjeto.TicketAtencion


                Dim dtOrdenEmbarque As DataTable = intConexion.Consultar("SELECT * FROM TK_TicketAtencion " & _
                                                                         "WHERE IndiceTicketAtencion = " & CStr(Me.IndiceDocumentoModelo), True)
                Try
                    If dtOrdenEmbarque.Rows.Count > 0 Then
                        If CByte(dtOrdenEmbarque.Rows(0).Item("CambiarFlujoTrabajo")) = 1 Then
                            booterminado = True
                        End If
                    End If
                Finally
                    dtOrdenEmbarque.Dispose()
                End Try

            ' Shipment orders dispatched by ticket (DespacharPorTicket greater than 0) also skip
            ' the activity walk. An empty result leaves booterminado False.
            Case Estructuras.dcTipoObjeto.OrdenEmbarque
                Dim dtOrdenEmbarque As DataTable = intConexion.Consultar("SELECT * FROM DespachoOrdenEmbarque " & _
                                     "WHERE IndiceOrdenEmbarque = " & CStr(Me.IndiceDocumentoModelo), True)
                Try
                    If dtOrdenEmbarque.Rows.Count > 0 Then
                        If CByte(dtOrdenEmbarque.Rows(0).Item("DespacharPorTicket")) > 0 Then
                            booterminado = True
                        End If
                    End If
                Finally
                    dtOrdenEmbarque.Dispose()
                End Try
            ' Invoices look up one fixed workflow step (model type 5, phase 37, stage 211, step
            ' 17) by the document index. The Factura case of the second Select repeats the same
            ' lookup.
            Case Estructuras.dcTipoObjeto.Factura
                Dim dtPasoEntrega As DataTable = intConexion.Consultar("SELECT * FROM mrpasoflujotrabajo " & _
                                                              "WHERE IndicePasoFlujoTrabajo = " & CStr(IndiceDocumentoModelo) & _
                                                                                    " AND TipoDocumentoModelo = " & CStr(5) & _
                                                                                    " AND NumeroFase = " & CStr(37) & _
                                                                                    " AND NumeroEtapa = " & CStr(211) & _
                                                              " AND IndicePaso = 17", True)
                Try
                    ' No user on that step means there is no prior authorized step, and the walk
                    ' then skips Autorizacion activities.
                    If CLng(dtPasoEntrega.Rows(0).Item("IndiceUsuario")) = 0 Then
                        booSinPasoAutorizadoPrevio = True
                    End If
                Finally
                    dtPasoEntrega.Dispose()
                End Try
            ' Other document types run their activities in the plain ActividadEjecutarPaso
            ' section.
            Case Else
                _currentSection = Estructuras.tsSeccion.ActividadEjecutarPaso
        End Select

#Region "Actividad need"
        ' Activity walk: finds the next activity of this step and section by Indice1. If one stops
        ' the walk, it is saved and the method returns without reaching the second Select.
        If booterminado = False Then
            ' With no current activity type, including right after a section change, numbering
            ' starts at 1.
            If Me.TipoActividad = 0 Then
                lngIndiceActividadSiguiente = 1
            Else
                'Comprobar si ya existe actividad con Indice1 presente
                Dim dtExisteActividad1 As DataTable = intConexion.Consultar("SELECT * FROM DcActividad " & _
                                                                                "WHERE IndiceTriggerEvento = " & CStr(IndicePasoFlujoTrabajo) & _
                                                                                " AND TipoTriggerEvento = " & CStr(11) & _
                                                                                " AND TipoDocumento = " & CStr(9) & _
                                                                                " AND TipoActividadObjeto = " & CStr(_currentSection) & _
                                                                                " AND IndiceActividadMaestro = " & CStr(IndiceActividad), True)
                Try
                    If dtExisteActividad1.Rows.Count > 0 Then
                        Dim drActividadActual As DataRow = dtExisteActividad1.Rows(0)
                        ' The walk starts after the activity whose IndiceActividadMaestro is the
                        ' current IndiceActividad. For example, if that row has IndiceActividad 4,
                        ' the walk starts at Indice1 5; with no such row it starts at 1.
                        lngIndiceActividadSiguiente = CLng(drActividadActual.Item("IndiceActividad")) + 1
                        drActividadActual = Nothing
                    Else
                        lngIndiceActividadSiguiente = 1
                    End If
                Finally
                    dtExisteActividad1.Dispose()
                End Try
            End If
            mcpcDetenerProceso = False
            ' Each pass queries one Indice1 value. The loop ends either by returning from inside
            ' or by Exit Do when a number has no activity, so an activity is reachable only if
            ' every number before it, from the start value, is present.
            Do Until mcpcDetenerProceso = True
                Dim dtExisteNextActividad As DataTable = intConexion.Consultar("SELECT * FROM DcActividad " & _
                                                                           "WHERE IndiceTriggerEvento = " & CStr(IndicePasoFlujoTrabajo) & _
                                                                            " AND TipoTriggerEvento = " & CStr(11) & _
                                                                            " AND TipoDocumento = " & CStr(9) & _
                                                                            " AND TipoActividadObjeto = " & CStr(_currentSection) & _
                                                                            " AND Indice1 = " & CStr(lngIndiceActividadSiguiente), True)
                Try
                    If dtExisteNextActividad.Rows.Count > 0 Then
                        drActividadSiguiente = dtExisteNextActividad.Rows(0)
                        ' The stored TipoActividad id is resolved to the enumeration through
                        ' DataQueries before the decision.
                        TipoActividadServicio = DataQueries.GetActivityTypeById(intConexion, CLng(drActividadSiguiente.Item("TipoActividad")))
                        Select Case TipoActividadServicio
                            ' Autorizacion activities stop the walk only when
                            ' booSinPasoAutorizadoPrevio is False. Every other activity type stops
                            ' it at once.
                            Case Estructuras.acTipoActividad.Autorizacion
                                If booSinPasoAutorizadoPrevio = False Then

                                    mcpcDetenerProceso = True
                                End If
                            Case Else
                                mcpcDetenerProceso = True
                        End Select
                        If mcpcDetenerProceso = True Then
                            ' Stopping makes the found activity current: its type and
                            ' IndiceActividad are taken, the state and PasoProcesado are reset,
                            ' and the pending flag is raised.
                            Me.TipoActividad = TipoActividadServicio
                            ' The step is concluded first, unless it is the document model's
                            ' starting line.
                            If Me.IndiceProcesoLineaFlujoTrabajo <> Me.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo Then
                                Me.ConcluirPaso(True)
                            End If
                            Me.IndiceActividad = CLng(drActividadSiguiente.Item("IndiceActividad"))
                            Me.Estado = DrataLor.Estructuras.flEstadoPaso.SinEstado
                            Me.PasoProcesado = 0
                            _activityPending = True
                            ' The current record index is kept in IndiceRegistroAnterior before
                            ' IndiceProcesoLineaFlujoTrabajo is set to 0 for SaveCurrentStep.
                            Me.IndiceRegistroAnterior = Me.IndiceProcesoLineaFlujoTrabajo
                            Me.IndiceProcesoLineaFlujoTrabajo = 0
                            ' PermitirProgramar is used only by this call.
                            Me.SaveCurrentStep(PermitirProgramar, intFechaProgramacion, Me.Estado, Me.PasoProcesado, mIndiceUsuarioProgramado)
                            ' The comparison includes the time. A date-only schedule for today is
                            ' midnight, which is earlier than the server time, so it returns
                            ' SiguienteActividad; PosponerActividad needs a schedule after the
                            ' current server instant.
                            If intFechaProgramacion > dteHoraServidor Then
                                Return DrataLor.Estructuras.flAvance.PosponerActividad
                            Else
                                Return DrataLor.Estructuras.flAvance.SiguienteActividad
                            End If
                        End If
                        ' A skipped Autorizacion activity moves the walk to the next number.
                        lngIndiceActividadSiguiente += 1
                    Else
                        ' A missing number ends the walk, and control passes to the second Select.
                        Exit Do
                    End If
                Finally
                    dtExisteNextActividad.Dispose()
                End Try
            Loop
        End If
#End Region

        Select Case TipoDocumentoModelo

#Region "Cuenta cliente"
            ' Client charge: checks the first pending activity of the section reached. With no
            ' user on it, a moratory step loses its schedule and finishes, while a preventive or
            ' active step is registered as authorized and passes to the next document model.
            Case Estructuras.dcTipoObjeto.DocumentoCargoCliente
                Dim dtActividadesPendientesDocumentoCliente As DataTable = intConexion.Consultar("SELECT * " & _
                                                                                    "FROM dcActividad " & _
                                                                                    "WHERE IndiceTriggerEvento = " & CStr(IndicePasoFlujoTrabajo) & _
                                                                                    " AND TipoTriggerEvento = " & CStr(11) & _
                                                                                    " AND TipoDocumento = " & CStr(9) & _
                                                                                    " AND TipoActividadObjeto = " & CStr(_currentSection) & _
                                                                                    " AND Estatus = 0", True)
                Try
                    If CLng(dtActividadesPendientesDocumentoCliente.Rows(0).Item("IndiceUsuario")) = 0 Then
                        If _currentSection = Estructuras.tsSeccion.ActividadMoratoria Then
                            QuitarProgramacion()
                            Return Estructuras.flAvance.Terminado
                        Else
                            RegisterAuthorizedStep(intFechaProgramacion, False, False, 0)
                            Return Estructuras.flAvance.SiguienteDocumentoModelo
                        End If
                    Else
                        ' Otherwise the whole first pass is repeated one day later. TipoActividad
                        ' is cleared so the walk restarts at 1, advancing is switched on, and the
                        ' reference date becomes the schedule plus one day; for example, the 10th
                        ' gives the 11th.
                        TipoActividad = 0

                        mcpcAdelantarFecha = True
                        drFechaProgramacion = intFechaProgramacion.AddDays(1)

                        dteFechaReferencia = drFechaProgramacion.Date
                    End If
                Finally
                    dtActividadesPendientesDocumentoCliente.Dispose()
                End Try
                ' Jumps back to Jump in the first Select. The repeats continue until this check
                ' finds a pending activity without a user or the activity walk returns.
                GoTo Jump
#End Region
#Region "Factura"
            ' Invoice: the fixed step from the first pass is read again. Without a user, the step
            ' is registered with the caller's CambiarFechaActual and the third argument True,
            ' earlier processes are closed as authorized, and the flow finishes.
            Case Estructuras.dcTipoObjeto.Factura
                Dim dtActividadesPendientes As DataTable = intConexion.Consultar("SELECT * FROM mrpasoflujotrabajo " & _
                                   "WHERE IndicePasoFlujoTrabajo = " & CStr(IndiceDocumentoModelo) & _
                                                                         " AND TipoDocumentoModelo = " & CStr(5) & _
                                                                         " AND NumeroFase = " & CStr(37) & _
                                                                         " AND NumeroEtapa = " & CStr(211) & _
                                                                         " AND IndicePaso = 17", True)
                Try
                    If CLng(dtActividadesPendientes.Rows(0).Item("IndiceUsuario")) = 0 Then
                        RegisterAuthorizedStep(intFechaProgramacion, CambiarFechaActual, True, 0)
                        DesactivarProcesosAnteriores(Estructuras.flEstadoPaso.Autorizado)
                        Return Estructuras.flAvance.Terminado
                    End If
                Finally
                    dtActividadesPendientes.Dispose()
                End Try

                ' With a user on the fixed step, the step is registered plainly and the flow moves
                ' to the next document model.
                RegisterAuthorizedStep(intFechaProgramacion, False, False, 0)
                Return Estructuras.flAvance.SiguienteDocumentoModelo
#End Region
#Region "Orden embarque"
            ' Shipment order: here Rows(0) is read without the count check used in the first pass.
            Case Estructuras.dcTipoObjeto.OrdenEmbarque
                Dim dtOrdenEmbargue As DataTable = intConexion.Consultar("SELECT * FROM DespachoOrdenEmbarque " & _
                                                                         "WHERE IndiceOrdenEmbarque = " & CStr(IndiceDocumentoModelo), True)
                Try
                    With dtOrdenEmbargue.Rows(0)
                        ' Orders not dispatched by ticket are registered on the date taken from a
                        ' decoded column; dispatched ones only have their schedule removed.
                        If CByte(.Item("DespacharPorTicket")) = 0 Then
                            RegisterAuthorizedStep(CDate(dtOrdenEmbargue.Rows(0).Item(ResourceStringDecoder.GetString(1884974455))), False, False, 0)
                        Else
                            QuitarProgramacion()
                        End If
                    End With
                Finally
                    dtOrdenEmbargue.Dispose()
                End Try
                ' Both shipment-order paths move to the next document model.
                Return Estructuras.flAvance.SiguienteDocumentoModelo
#End Region
#Region "Cliente"
            ' Client: closes earlier processes, advances the flow to a LaborVenta document, saves
            ' a Revisado step, then registers the authorized step with the caller's scheduled
            ' user.
            Case Estructuras.dcTipoObjeto.Cliente
                'Modificar el estado del paso al terminar el proceso de alta
                DesactivarProcesosAnteriores(Estructuras.flEstadoPaso.Autorizado)
                AvanzarDocumento(FlujoTrabajo, 1, 2, Estructuras.dcTipoObjeto.LaborVenta)
                ' Cleared before GuardarPaso and RegisterAuthorizedStep run, so both see no
                ' starting line for the document model.
                Me.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
                Me.GuardarPaso(IndiceDocumentoModelo, intFechaProgramacion, 0, DrataLor.Estructuras.flEstadoPaso.Revisado, 1, String.Empty, False, False, mIndiceUsuarioProgramado, True, False, True)
                RegisterAuthorizedStep(intFechaProgramacion, False, False, mIndiceUsuarioProgramado)

                Return Estructuras.flAvance.SiguienteDocumentoModelo
#End Region


            ' Sales labour is registered with the caller's scheduled user, where most other cases
            ' pass 0.
            Case Estructuras.dcTipoObjeto.LaborVenta

                RegisterAuthorizedStep(intFechaProgramacion, False, False, mIndiceUsuarioProgramado)
                Return Estructuras.flAvance.SiguienteDocumentoModelo

            ' Sales conclusion: when SiguienteEstado is 1, a contract document is created from
            ' IndicePresupuesto and the step is registered with the third argument True.
            ' Otherwise, or when the request row is missing, it is registered with False. Both
            ' paths go to the next document model.
            Case Estructuras.dcTipoObjeto.ConclusionVentas
                Dim dtVentaConslusion As DataTable = intConexion.Consultar("SELECT * FROM ve_solicitudconclusionventas " & _
                                                                         "WHERE IndiceSolicitudConclusionVentas = " & CStr(IndiceDocumentoModelo), True)
                Try
                    If dtVentaConslusion.Rows.Count > 0 Then
                        With dtVentaConslusion.Rows(0)
                            If CLng(.Item("SiguienteEstado")) = 1 Then
                                CreateContractDocument(CLng(.Item("IndicePresupuesto")))
                                RegisterAuthorizedStep(intFechaProgramacion, CambiarFechaActual, True, 0)
                                Return Estructuras.flAvance.SiguienteDocumentoModelo
                            End If
                        End With
                    End If
                Finally
                    dtVentaConslusion.Dispose()
                End Try

                RegisterAuthorizedStep(intFechaProgramacion, CambiarFechaActual, False, 0)

                Return Estructuras.flAvance.SiguienteDocumentoModelo

            ' Order: a missing row clears the schedule and finishes.
            Case Estructuras.dcTipoObjeto.Pedido
                Dim dtPedido As DataTable = intConexion.Consultar("SELECT * FROM dcpedido " & _
                                                                  "WHERE IndiceDocumento = " & CStr(IndiceDocumentoModelo), True)
                Try
                    ' AndAlso means SurtirPedido(False) runs only for orders whose
                    ' FacturacionTicket is not 1. If it returns False, or FacturacionTicket is 1,
                    ' the schedule is removed and the flow finishes.
                    If dtPedido.Rows.Count > 0 Then
                        'Si el pedido no fue revisado
                        If CByte(dtPedido.Rows(0).Item("FacturacionTicket")) <> 1 AndAlso SurtirPedido(False) = True Then

                            ' Only customer-service flows with TipoVentanilla 3 or 5 check the
                            ' fixed invoicing step.
                            If Me.FlujoTrabajo = Estructuras.flFlujoTrabajo.AtencionCliente Then
                                Select Case CType(CLng(dtPedido.Rows(0).Item("TipoVentanilla")), Estructuras.dcSubTipoObjeto)
                                    Case 3, 5
                                        Dim dtActividadesPendientes4 As DataTable = intConexion.Consultar("SELECT * FROM mrpasoflujotrabajo " & _
                                                                                               "WHERE IndicePasoFlujoTrabajo = " & CStr(IndiceDocumentoModelo) & _
                                                                                                                                     " AND TipoDocumentoModelo = " & CStr(5) & _
                                                                                                                                     " AND NumeroFase = " & CStr(37) & _
                                                                                                                                     " AND NumeroEtapa = " & CStr(211) & _
                                                                                                                                     " AND IndicePaso = 17", True)
                                        Try
                                            ' With no user on that step, the step is registered
                                            ' with True, earlier processes are closed,
                                            ' ProcesarOrden runs and the flow finishes.
                                            If CLng(dtActividadesPendientes4.Rows(0).Item("IndiceUsuario")) = 0 Then
                                                RegisterAuthorizedStep(intFechaProgramacion, CambiarFechaActual, True, 0)
                                                DesactivarProcesosAnteriores(Estructuras.flEstadoPaso.Autorizado)
                                                ProcesarOrden()

                                                Return Estructuras.flAvance.Terminado
                                            End If
                                        Finally
                                            dtActividadesPendientes4.Dispose()
                                        End Try

                                End Select
                            End If
                            ' Every other supplied order, including TipoVentanilla 3 or 5 when the
                            ' fixed step has a user, registers plainly and moves to the next
                            ' document model.
                            RegisterAuthorizedStep(intFechaProgramacion, CambiarFechaActual, False, 0)
                            Return Estructuras.flAvance.SiguienteDocumentoModelo
                        Else

                            QuitarProgramacion()

                            Return Estructuras.flAvance.Terminado

                        End If
                    Else
                        QuitarProgramacion()
                        Return Estructuras.flAvance.Terminado
                    End If
                Finally
                    dtPedido.Dispose()
                End Try


            ' Purchase order: Rows(0) is expected to exist. FacturacionTicket = 1 removes the
            ' schedule and finishes.
            Case Estructuras.dcTipoObjeto.OrdenCompra
                Dim dtOrdenCompra As DataTable = intConexion.Consultar("SELECT * FROM dcordencompra " & _
                                                                  "WHERE IndiceDocumento = " & CStr(IndiceDocumentoModelo), True)
                Try
                    'Verificar si el OrdenCompra ya fue revisado
                    If CByte(dtOrdenCompra.Rows(0).Item("FacturacionTicket")) <> 1 Then

                        Dim dtNextDate As Date = CDate(dtOrdenCompra.Rows(0).Item("FechaSugerida"))
                        ' The suggested date is never earlier than today's server date. For
                        ' example, a FechaSugerida of yesterday becomes today at midnight, while a
                        ' future date is kept with its time.
                        If dtNextDate.Date < dteHoraServidor.Date Then
                            dtNextDate = dteHoraServidor.Date
                        End If
                        RegisterAuthorizedStep(dtNextDate, False, False, 0)

                        Return Estructuras.flAvance.SiguienteDocumentoModelo
                    Else
                        'Si el OrdenCompra ya fue revisado
                        QuitarProgramacion()
                        Return Estructuras.flAvance.Terminado
                    End If

                Finally
                    dtOrdenCompra.Dispose()
                End Try


            ' Ticket: unless the caller passed SinDespachar, a successful DespacharTicketAtencion
            ' ends the flow before any registration.
            Case Estructuras.dcTipoObjeto.TicketAtencion
                If SinDespachar = False Then
                    Dim dtTicketDespacho As DataTable = intConexion.Consultar("SELECT * FROM tk_TicketAtencion " & _
                                              "WHERE IndiceTicketAtencion = " & CStr(IndiceDocumentoModelo), True)
                    Try
                        If DespacharTicketAtencion(IndiceDocumentoModelo, True) Then

                            Return Estructuras.flAvance.Terminado
                        End If
                    Finally
                        dtTicketDespacho.Dispose()
                    End Try
                End If
                Dim dtGetIndicesServicio As DataTable
                dtGetIndicesServicio = intConexion.Consultar("SELECT * FROM tk_ticketatencion " & _
                                                    "WHERE IndiceTicketAtencion = " & CStr(IndiceDocumentoModelo), True)
                Try
                    With dtGetIndicesServicio.Rows(0)


                        ' Tickets with FacturacionTicket = 1, or with TipoVentanilla 14, are
                        ' registered with the third argument True and finish. Other tickets
                        ' register plainly and go on to the next document model.
                        If CByte(dtGetIndicesServicio.Rows(0).Item("FacturacionTicket")) = 1 Then
                            RegisterAuthorizedStep(intFechaProgramacion, False, True, 0)
                            Return Estructuras.flAvance.Terminado
                        Else

                            If CLng(.Item("TipoVentanilla")) = 14 Then
                                RegisterAuthorizedStep(intFechaProgramacion, False, True, 0)
                                Return Estructuras.flAvance.Terminado
                            Else
                                RegisterAuthorizedStep(intFechaProgramacion, False, False, 0)
                                Return Estructuras.flAvance.SiguienteDocumentoModelo

                            End If
                        End If
                    End With
                Finally
                    dtGetIndicesServicio.Dispose()
                End Try


            ' Work-order conclusion: registers the step first, then decides whether the
            ' originating ticket can be concluded.
            Case Estructuras.dcTipoObjeto.ConclusionOrdenTrabajo

                RegisterAuthorizedStep(intFechaProgramacion, False, False, 0)
                Dim dtOrdenTrabajo3 As DataTable = intConexion.Consultar("SELECT * FROM dcordentrabajo " & _
                                                                        "WHERE IndiceDocumento = " & CStr(IndiceDocumentoModelo), True)
                Try
                    ' The work order's IndiceDocumentoOrigen is taken as the ticket index.
                    ' booGoAutorizadosOrdenTrabajo starts True, and any failed check below sets it
                    ' False.
                    lngIndiceTicketAsignado = CLng(dtOrdenTrabajo3.Rows(0).Item("IndiceDocumentoOrigen"))
                    booGoAutorizadosOrdenTrabajo = True
                    Dim dtTicket3 As DataTable = intConexion.Consultar("SELECT * " & _
                                        "FROM tk_ticketatencion " & _
                                        "WHERE IndiceTicketAtencion = " & CStr(lngIndiceTicketAsignado), True)
                    Try
                        With dtTicket3.Rows(0)
                            ' Or evaluates both columns; the ticket blocks conclusion when either
                            ' FacturacionTicket or ProcesoTerminado is 0.
                            If CByte(.Item("FacturacionTicket")) = 0 Or CByte(.Item("ProcesoTerminado")) = 0 Then
                                booGoAutorizadosOrdenTrabajo = False
                            End If
                        End With

                    Finally
                        dtTicket3.Dispose()
                    End Try

                    If booGoAutorizadosOrdenTrabajo = True Then
                        ' The related-lines query is built from decoded fragments with 602 and 603
                        ' placed between them.
                        Dim dtLineasFlujoRLTK As DataTable = intConexion.Consultar("SELECT IndiceProcesoLineaFlujoTrabajo " & _
                                                                                   "FROM TK_TicketburoRelacionado " & _
                                                                                   "WHERE IndiceTicketBuro = " & CStr(lngIndiceTicketAsignado) & _
                                                                                   ResourceStringDecoder.GetString(1884974015) & CStr(602) & _
                                                                                   ResourceStringDecoder.GetString(1884949069) & CStr(603) & _
                                                                                   ResourceStringDecoder.GetString(1884953069), True)
                        Try
                            For Each drPasosRelacionados3 As DataRow In dtLineasFlujoRLTK.Rows
                                ' A related row of type 602 blocks conclusion when either of two
                                ' decoded flags is 0 and the second flag is below 2. For example,
                                ' flags 1 and 0 block it, while flags 0 and 2 do not.
                                If CInt(drPasosRelacionados3.Item(ResourceStringDecoder.GetString(1884949261))) = 602 And _
                                   ((CByte(drPasosRelacionados3.Item(ResourceStringDecoder.GetString(1884967707))) = 0 Or CByte(drPasosRelacionados3.Item(ResourceStringDecoder.GetString(1884974647))) = 0) And _
                                    CByte(drPasosRelacionados3.Item(ResourceStringDecoder.GetString(1884974647))) < 2) Then
                                    booGoAutorizadosOrdenTrabajo = False
                                    Exit For
                                End If
                                ' Each row that passes is loaded as its own workflow line, and a
                                ' Revisado or SinEstado state blocks conclusion. The object is
                                ' disposed on both paths, so none is left open when the loop
                                ' exits.
                                clsLFT = New clsLineaFlujoTrabajo(IndiceLineaFlujoTrabajo, _
                                                                  CLng(drPasosRelacionados3.Item(ResourceStringDecoder.GetString(1884948574))), _
                                                                  CType(CInt(drPasosRelacionados3.Item(ResourceStringDecoder.GetString(1884949261))), Estructuras.dcTipoObjeto), _
                                                                  intConexion)
                                If clsLFT.Estado = Estructuras.flEstadoPaso.Revisado Or clsLFT.Estado = Estructuras.flEstadoPaso.SinEstado Then
                                    booGoAutorizadosOrdenTrabajo = False
                                    clsLFT.Dispose()
                                    Exit For
                                End If
                                clsLFT.Dispose()
                            Next
                        Finally
                            dtLineasFlujoRLTK.Dispose()
                        End Try
                    End If

#Region "GoAutorizados"
                    ' SinTodoAutorizado lets the caller skip ticket conclusion even when every
                    ' check passed.
                    If booGoAutorizadosOrdenTrabajo = True And SinTodoAutorizado = False Then
                        Dim lftGoAutorizados As New clsLineaFlujoTrabajo(Me.IndiceLineaFlujoTrabajo, lngIndiceTicketAsignado, Estructuras.dcTipoObjeto.TicketAtencion, intConexion)
                        ' An Autorizado step at server time is saved on the ticket's line only
                        ' when the line has a process. AvanzarDocumento to
                        ' ConclusionTicketAtencion runs either way.
                        If lftGoAutorizados.SinProceso = False Then


                            lftGoAutorizados.GuardarPaso(0, dteHoraServidor, 0, DrataLor.Estructuras.flEstadoPaso.Autorizado, 1, String.Empty, True, True, 0, False, False, True)
                        End If


                        lftGoAutorizados.AvanzarDocumento(Estructuras.dcTipoObjeto.ConclusionTicketAtencion)
                        ' ConcludeTicket runs only when the ticket's line reports ConcluirTicket
                        ' after advancing.
                        If lftGoAutorizados.ConcluirTicket = True Then
                            ConcludeTicket(lftGoAutorizados, lngIndiceTicketAsignado)
                        End If

                        lftGoAutorizados.Dispose()
                        lftGoAutorizados = Nothing
                    End If
#End Region

                Finally

                    dtOrdenTrabajo3.Dispose()
                End Try
                ' Reached whether or not the ticket was concluded.
                Return Estructuras.flAvance.Terminado


            ' These document types, and the supplier returns and purchases below, only register an
            ' authorized step and finish.
            Case Estructuras.dcTipoObjeto.Cotizacion, Estructuras.dcTipoObjeto.PresupuestoDocumento, Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.DevolucionProductoIncluido, Estructuras.dcTipoObjeto.DocumentoAbonoCliente, Estructuras.dcTipoObjeto.Entrega
                RegisterAuthorizedStep(intFechaProgramacion, False, False, 0)

                Return Estructuras.flAvance.Terminado
            Case Estructuras.dcTipoObjeto.DevolucionProveedor

                RegisterAuthorizedStep(intFechaProgramacion, False, False, 0)


                Return Estructuras.flAvance.Terminado

            ' Work order: unless SinDespachar is set, DespacharOrdenTrabajo runs before
            ' registration, and its result is not checked.
            Case Estructuras.dcTipoObjeto.OrdenTrabajo
                If SinDespachar = False Then
                    Dim dtOrdenTrabajo As DataTable = intConexion.Consultar("SELECT * FROM dcordentrabajo " & _
                                                                        "WHERE IndiceDocumento = " & CStr(IndiceDocumentoModelo), True)
                    Try
                        DespacharOrdenTrabajo(IndiceDocumentoModelo, True, 0, 0)


                    Finally
                        dtOrdenTrabajo.Dispose()
                    End Try
                End If
                ' Both the schedule query and the date column come from decoded strings. The step
                ' is registered on that date and the flow finishes.
                Dim dtProgramacionOrdenTrabajo As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884973971) & CStr(IndiceDocumentoModelo), True)
                Try
                    RegisterAuthorizedStep(CDate(dtProgramacionOrdenTrabajo.Rows(0).Item(ResourceStringDecoder.GetString(1884973946))), False, False, 0)
                    Return Estructuras.flAvance.Terminado
                Finally
                    dtProgramacionOrdenTrabajo.Dispose()
                End Try
            Case Estructuras.dcTipoObjeto.Compra
                RegisterAuthorizedStep(intFechaProgramacion, False, False, 0)

                Return Estructuras.flAvance.Terminado
            Case Estructuras.dcTipoObjeto.Contrato
                Dim dtContrato As DataTable = intConexion.Consultar("SELECT * FROM contrato " & _
                                                                        "WHERE IndiceContrato = " & CStr(IndiceDocumentoModelo), True)
                Try
                    ' Contract: EstadoDocumento 5 or 2 saves an Autorizado step through
                    ' GuardarPaso, without RegisterAuthorizedStep. States 3 and 4, and every other
                    ' state, register with the caller's CambiarFechaActual. All paths go to the
                    ' next document model.
                    Select Case CByte(dtContrato.Rows(0).Item("EstadoDocumento"))
                        Case 5, 2
                            GuardarPaso(0, intFechaProgramacion, 0, DrataLor.Estructuras.flEstadoPaso.Autorizado, 1, String.Empty, True, True, 0, False, False, True)

                        Case 3, 4
                            RegisterAuthorizedStep(intFechaProgramacion, CambiarFechaActual, False, 0)
                        Case Else
                            RegisterAuthorizedStep(intFechaProgramacion, CambiarFechaActual, False, 0)
                    End Select
                    Return Estructuras.flAvance.SiguienteDocumentoModelo
                Finally
                    dtContrato.Dispose()
                End Try

            ' Ticket conclusion: here the document index is read as a process-line index.
            Case Estructuras.dcTipoObjeto.ConclusionTicketAtencion
                Dim dtPolizaRhv As DataTable = intConexion.Consultar("SELECT * FROM mrprocesolineaflujotrabajo " & _
                                                                    "WHERE IndiceProcesoLineaFlujoTrabajo = " & CStr(IndiceDocumentoModelo), True)
                Try
                    If dtPolizaRhv.Rows.Count > 0 Then
                        With dtPolizaRhv.Rows(0)
                            ' A line in state 10 or 4 with SubTipoDocumentoModelo 1 gets an agenda
                            ' entry of type PedidoTicketExcedente.
                            If (CByte(.Item("Estado")) = 10 Or CByte(.Item("Estado")) = 4) And CByte(.Item("SubTipoDocumentoModelo")) = 1 Then
                                ' The agenda date is FechaProgramacion, but never earlier than the
                                ' server time.
                                Dim dteSiguienteFecha As Date = CDate(.Item("FechaProgramacion"))
                                If dteSiguienteFecha < dteHoraServidor Then
                                    dteSiguienteFecha = dteHoraServidor
                                End If
                                ' Loads the users that ProgramarAgenda receives through
                                ' UsuariosProgramados, so it must run first.
                                CargarUsuariosProgramados(0, 0)
                                intConexion.ProgramarAgenda(Empresa, IndiceDocumentoModelo, DrataLor.Estructuras.dcTipoObjeto.PedidoTicketExcedente, dteSiguienteFecha, UsuariosProgramados, EtiquetaAgenda, 2, Estructuras.dcTipoObjeto.ConclusionTicketAtencion, Estructuras.dcTipoObjeto.EventoPedidoServicio, IndiceCliente)
                            End If
                        End With
                    End If
                Finally
                    dtPolizaRhv.Dispose()
                End Try
                ' Registration happens whether or not the agenda entry was created.
                RegisterAuthorizedStep(intFechaProgramacion, CambiarFechaActual, False, 0)


                Return Estructuras.flAvance.SiguienteDocumentoModelo

            ' Any other document type registers with the caller's CambiarFechaActual and moves to
            ' the next document model.
            Case Else
                RegisterAuthorizedStep(intFechaProgramacion, CambiarFechaActual, False, 0)

                Return Estructuras.flAvance.SiguienteDocumentoModelo
        End Select
    End Function


End Class
