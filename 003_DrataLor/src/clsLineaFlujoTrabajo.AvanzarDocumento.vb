' Moves a document's workflow line onto a step row from PasoFlujoTrabajo and decides whether a
' confirmed activity should push the process forward. The three AvanzarDocumento overloads find
' that row by process, phase, stage and company, by an explicit workflow index, or by the index
' already held. Each overload then resets the activity fields, remembers the current line record
' as the previous one, and copies the step's flags. If no row matches, they only set SinProceso.
' RegisterAuthorizedStep and SaveCurrentStep store steps through GuardarPaso, while
' ConfirmarActividad checks the source document before clearing its agenda entry and advancing
' from the remembered record.
Partial Public Class clsLineaFlujoTrabajo
    Implements IDisposable

#Region "Declaraciones"

#End Region
#Region "Procesar Documento"

    ''' <summary>
    ''' The arguments are stored before the query. If no step row matches, FlujoTrabajo, phase,
    ''' stage and TipoDocumentoModelo keep these new values while every row-derived field keeps its
    ''' earlier value.
    ''' </summary>
    Public Sub AvanzarDocumento(ByVal mFlujoTrabajo As flFlujoTrabajo, ByVal mFase As flFase, ByVal mEtapa As flEtapa, ByVal mTipoDocumentoModelo As dcTipoObjeto)
        FlujoTrabajo = mFlujoTrabajo
        _currentPhase = mFase
        _currentStage = mEtapa

        TipoDocumentoModelo = mTipoDocumentoModelo
        ' Cleared on every call so that a True left by an earlier miss does not survive. Only the
        ' Else branch below sets it again.
        Me.SinProceso = False
        ' Filters on document type, company, process, phase and stage. If several rows match, only
        ' the first is read.
        Using dt As DataTable = intConexion.Consultar("Select * From PasoFlujoTrabajo Where TipoDocumentoModelo=" & CInt(TipoDocumentoModelo) & " and Empresa=" & Empresa & " and Proceso=" & CByte(FlujoTrabajo) & " and Fase=" & CByte(_currentPhase) & " and Etapa=" & CByte(_currentStage), True)
            If dt.Rows.Count > 0 Then

                With dt.Rows(0)
                    Me.IndicePasoFlujoTrabajo = .Item("Indice")
                    Me.IndiceFlujoTrabajo = .Item("FlujoTrabajo")

                    ' Zero activity index and type is the combination ConfirmarActividad treats as
                    ' a plain step rather than an activity.
                    Me.IndiceActividad = 0
                    Me.TipoActividad = 0

                    Me.Estado = flEstadoPaso.SinEstado
                    Me.PasoProcesado = 0
                    _activityPending = True
                    ' Must run before IndiceProcesoLineaFlujoTrabajo is zeroed two lines below,
                    ' otherwise the previous record would be saved as 0. ConfirmarActividad later
                    ' restores this value to advance from it.
                    Me.IndiceRegistroAnterior = Me.IndiceProcesoLineaFlujoTrabajo
                    Me.IndiceProcesoDocumentoModeloAnterior = Me.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo

                    Me.IndiceProcesoLineaFlujoTrabajo = 0
                    Me._currentSection = tsSeccion.ActividadEjecutarPaso

                    ' Only a stored 1 gives True; 0, 2 or any other byte gives False. A
                    ' non-numeric or DBNull value makes CByte throw.
                    Me.ProcesoAutomatico = (CByte(.Item("Automatico")) = 1)
                    ' These columns are assigned without explicit conversion, so the property
                    ' types decide how the raw column values are converted.
                    Me.IndiceFormato = .Item("Formato")
                    Me.DiasVencimiento = .Item("DiasVencimiento")
                    Me.PedidoVenta = .Item("PedidoVenta")

                    Me.DespachoAutomatico = (CByte(.Item("DespachoAutomatico")) = 1)
                    Me.PermitirReasignar = (CByte(.Item("PermitirReasignar")) = 1)
                    Me.ConcluirTicket = (CByte(.Item("ConcluirTicket")) = 1)
                    Me.NoApartar = (CByte(.Item("NoApartar")) = 1)
                End With
            Else
                ' The step fields read from the row stay as they were before this call.
                SinProceso = True
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Finds the step by workflow index instead of by process, phase and stage, then reads those
    ''' three values from the row. Formato and DiasVencimiento are read from the same row.
    ''' </summary>
    Public Sub AvanzarDocumento(ByVal mIndiceFlujoTrabajo As Long, ByVal mTipoDocumentoModelo As dcTipoObjeto)

        ' IndiceFlujoTrabajo is set before the query because the filter reads the property rather
        ' than the argument.
        Me.TipoDocumentoModelo = mTipoDocumentoModelo
        Me.IndiceFlujoTrabajo = mIndiceFlujoTrabajo
        Me.SinProceso = False
        ' Unlike the first overload, this filter does not include Empresa.
        Using dt As DataTable = intConexion.Consultar("Select * From PasoFlujoTrabajo Where TipoDocumentoModelo=" & CInt(TipoDocumentoModelo) & " and FlujoTrabajo=" & IndiceFlujoTrabajo, True)
            If dt.Rows.Count > 0 Then

                With dt.Rows(0)
                    Me.FlujoTrabajo = .Item("Proceso")
                    Me._currentPhase = .Item("Fase")
                    Me._currentStage = .Item("Etapa")
                    Me.IndicePasoFlujoTrabajo = .Item("Indice")
                    Me.IndiceActividad = 0
                    Me.TipoActividad = 0

                    Me.Estado = flEstadoPaso.SinEstado
                    Me.PasoProcesado = 0
                    _activityPending = True
                    Me.IndiceRegistroAnterior = Me.IndiceProcesoLineaFlujoTrabajo
                    Me.IndiceProcesoDocumentoModeloAnterior = Me.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo
                    'Cargar Datos
                    Me.IndiceProcesoLineaFlujoTrabajo = 0
                    Me._currentSection = tsSeccion.ActividadEjecutarPaso

                    Me.ProcesoAutomatico = (CByte(.Item("Automatico")) = 1)
                    Me.IndiceFormato = .Item("Formato")
                    Me.DiasVencimiento = .Item("DiasVencimiento")
                    Me.PedidoVenta = .Item("PedidoVenta")


                    Me.DespachoAutomatico = (CByte(.Item("DespachoAutomatico")) = 1)
                    Me.PermitirReasignar = (CByte(.Item("PermitirReasignar")) = 1)
                    Me.ConcluirTicket = (CByte(.Item("ConcluirTicket")) = 1)
                    Me.NoApartar = (CByte(.Item("NoApartar")) = 1)
                End With
            Else
                ' Here the index and document type are already updated, but process, phase, stage
                ' and the flags keep their previous values.
                SinProceso = True
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Filters on the IndiceFlujoTrabajo already held by the instance. Either of the other
    ''' overloads sets it on a match, the first from the row and the second from its argument.
    ''' </summary>
    Public Sub AvanzarDocumento(ByVal mTipoDocumentoModelo As dcTipoObjeto)
        Me.TipoDocumentoModelo = mTipoDocumentoModelo

        Me.SinProceso = False
        ' Whatever value IndiceFlujoTrabajo holds at this point is used as is in the filter.
        Using dt As DataTable = intConexion.Consultar("Select * From PasoFlujoTrabajo Where TipoDocumentoModelo=" & CInt(TipoDocumentoModelo) & " and FlujoTrabajo=" & IndiceFlujoTrabajo, True)
            If dt.Rows.Count > 0 Then

                With dt.Rows(0)
                    Me.FlujoTrabajo = .Item("Proceso")
                    Me._currentPhase = .Item("Fase")
                    Me._currentStage = .Item("Etapa")
                    Me.IndicePasoFlujoTrabajo = .Item("Indice")

                    Me.IndiceActividad = 0
                    Me.TipoActividad = 0

                    Me.Estado = flEstadoPaso.SinEstado
                    Me.PasoProcesado = 0
                    _activityPending = True
                    Me.IndiceRegistroAnterior = Me.IndiceProcesoLineaFlujoTrabajo
                    Me.IndiceProcesoDocumentoModeloAnterior = Me.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo

                    Me.IndiceProcesoLineaFlujoTrabajo = 0
                    Me._currentSection = tsSeccion.ActividadEjecutarPaso

                    Me.ProcesoAutomatico = (CByte(.Item("Automatico")) = 1)
                    Me.IndiceFormato = .Item("Formato")
                    Me.DiasVencimiento = .Item("DiasVencimiento")
                    Me.PedidoVenta = .Item("PedidoVenta")
                    Me.DespachoAutomatico = (CByte(.Item("DespachoAutomatico")) = 1)
                    Me.PermitirReasignar = (CByte(.Item("PermitirReasignar")) = 1)
                    Me.ConcluirTicket = (CByte(.Item("ConcluirTicket")) = 1)
                    Me.NoApartar = (CByte(.Item("NoApartar")) = 1)
                End With
            Else
                SinProceso = True
            End If
        End Using
    End Sub

    Private Sub RegisterAuthorizedStep(ByVal mFechaProgramacion As Date, ByVal Automatico As Boolean, ByVal VerificarDocumentoPara As Boolean, ByVal mIndiceFlujoTrabajo As Long)
        ' Points the line at the record that started the document model, then reloads it. The
        ' check further down reads Estado, PasoProcesado and FechaProgramacion after this reload.
        Me.IndiceProcesoLineaFlujoTrabajo = Me.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo
        CargarProcesoLineaFlujoTrabajo()

        Dim Aviso As Boolean = False
        ' When VerificarDocumentoPara is False, the document type decides the outcome. The listed
        ' types conclude the step and deactivate earlier processes with Aviso False.
        ' PresupuestoDocumento does nothing and also leaves Aviso False. Every other type, for
        ' example Pedido, sets Aviso True.
        If VerificarDocumentoPara = False Then
            Select Case Me.TipoDocumentoModelo
                Case Estructuras.dcTipoObjeto.Entrega, Estructuras.dcTipoObjeto.ConclusionTicketAtencion, Estructuras.dcTipoObjeto.ConclusionOrdenTrabajo, Estructuras.dcTipoObjeto.Cotizacion, Estructuras.dcTipoObjeto.Compra, Estructuras.dcTipoObjeto.Remision, Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.DevolucionProveedor, dcTipoObjeto.DevolucionProductoIncluido
                    Aviso = False
                    ConcluirPaso(True)
                    DesactivarProcesosAnteriores(Estructuras.flEstadoPaso.Autorizado)
                ' Performs the same actions as the case above; it is only listed separately.
                Case Estructuras.dcTipoObjeto.DocumentoAbonoCliente, Estructuras.dcTipoObjeto.DocumentoAbonoProveedor ' Para caso de REMISION(VISOR)
                    Aviso = False
                    ConcluirPaso(True)
                    DesactivarProcesosAnteriores(Estructuras.flEstadoPaso.Autorizado)
                Case Estructuras.dcTipoObjeto.PresupuestoDocumento
                    Aviso = False
                Case Else
                    Aviso = True
            End Select
        Else
            ' With verification requested, the step is concluded without deactivating earlier
            ' processes and no notice is raised.
            ConcluirPaso(True)
            Aviso = False
        End If
        ' The parentheses make the Or apply to the two states only. Example: Estado Suspendido,
        ' PasoProcesado 1 and an equal date skip saving and schedule the next step only when Aviso
        ' is True. Any later date, or PasoProcesado 0, saves a new authorized step instead. The
        ' date comparison includes the time part.
        If (Me.Estado = Estructuras.flEstadoPaso.Autorizado Or Me.Estado = Estructuras.flEstadoPaso.Suspendido) And Me.PasoProcesado = 1 And FechaProgramacion = mFechaProgramacion Then
            If Aviso = True Then
                ScheduleNextStep()
            End If
        Else
            ' Passes 0 as the user, whereas SaveCurrentStep passes the current user's ID. Aviso
            ' fills both notice arguments here.
            GuardarPaso(0, mFechaProgramacion, 0, Estructuras.flEstadoPaso.Autorizado, 1, String.Empty, Aviso, Aviso, mIndiceFlujoTrabajo, Automatico, False, True)
        End If
    End Sub

    Private Sub SaveCurrentStep(ByVal Aviso As Boolean, ByVal mFechaProgramacion As Date, ByVal mEstado As flEstadoPaso, ByVal mPasoProcesado As Byte, ByVal mIndiceFlujoTrabajo As Long)
        ' The second notice argument and the automatic flag are always False here.
        GuardarPaso(0, mFechaProgramacion, SecurityProbe.CurrentUser.ID, mEstado, mPasoProcesado, String.Empty, Aviso, False, mIndiceFlujoTrabajo, False, False, True)
    End Sub


#End Region

#Region "Confirmar Actividad"

    ''' <summary>
    ''' Returns False only when a source-document check finds the document finished or cancelled,
    ''' after deleting the agenda entry of the current line. Otherwise it returns True, and for a
    ''' plain step with VerificarSiguienteDocumento False it runs no query at all.
    ''' </summary>
    Public Function ConfirmarActividad(ByVal VerificarSiguienteDocumento As Boolean) As Boolean
        If Me.IndiceActividad = 0 And Me.TipoActividad = 0 Then ''Es paso
            If VerificarSiguienteDocumento = True Then
                'Si se tiene que verificar documentos para posterior
                Select Case Me.TipoDocumentoModelo
                    ' Pedido and Factura are both looked up in the Pedido table. False requires a
                    ' complete delivery plus an authorized client return whose ClaveFlujoTrabajo
                    ' is above 0.
                    Case dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                        Using dtTemp = intConexion.Consultar("Select * From Pedido Where Indice=" & Me.IndiceDocumentoModelo, True)
                            If dtTemp.Rows.Count > 0 Then
                                If CByte(dtTemp.Rows(0).Item("SurtioCompleto")) = 1 Then
                                    Using dtDevolucion As DataTable = intConexion.Consultar("Select ClaveFlujoTrabajo From DevolucionCliente Where PedidoProveedor=" & Me.IndiceDocumentoModelo & " and Estado = " & CInt(Estructuras.enEstadoDevolucionCliente.Autorizado), True)
                                        ' AndAlso keeps row 0 from being read when no return
                                        ' exists. Only the first matching return is checked.
                                        If dtDevolucion.Rows.Count > 0 AndAlso CLng(dtDevolucion.Rows(0).Item("ClaveFlujoTrabajo")) > 0 Then
                                            intConexion.BorrarAgenda(Me.IndiceProcesoLineaFlujoTrabajo, Estructuras.dcTipoObjeto.PasoFlujoTrabajo)
                                            Return False
                                        End If
                                    End Using
                                End If
                            End If
                        End Using
                    Case dcTipoObjeto.OrdenEmbarque
                        'Si la orden de embarque se surtio completamente;entonces no hay mas actividades de surtir orden de embarque
                        Using dtTemp As DataTable = intConexion.Consultar("Select * From OrdenEmbarque Where Indice=" & Me.IndiceDocumentoModelo, True)
                            If dtTemp.Rows.Count > 0 Then
                                With dtTemp.Rows(0)
                                    ' Either a complete delivery or a cancellation pending
                                    ' authorization ends the activity. Or evaluates both columns,
                                    ' so both must be convertible.
                                    If CByte(.Item("SurtioCompleto")) = 1 Or CByte(.Item("Estado")) = Estructuras.enEstadoOrdenEmbarque.CanceladoPendienteAutorizacion Then
                                        intConexion.BorrarAgenda(Me.IndiceProcesoLineaFlujoTrabajo, Estructuras.dcTipoObjeto.PasoFlujoTrabajo)
                                        Return False
                                    End If
                                End With
                            End If
                        End Using
                    Case dcTipoObjeto.DocumentoCargoCliente
                        'Si el Documento esta cancelado; entonces no hay actividad
                        Using dtTemp As DataTable = intConexion.Consultar("Select * From DocumentoCargoCliente Where Indice=" & Me.IndiceDocumentoModelo, True)
                            If dtTemp.Rows.Count > 0 Then
                                With dtTemp.Rows(0)
                                    If CByte(.Item("Cancelado")) = 1 Then
                                        intConexion.BorrarAgenda(Me.IndiceProcesoLineaFlujoTrabajo, Estructuras.dcTipoObjeto.PasoFlujoTrabajo)
                                        Return False
                                    End If
                                End With
                            End If
                        End Using
                    Case dcTipoObjeto.OrdenTrabajo
                        Using dtTemp As DataTable = intConexion.Consultar("Select * From OrdenTrabajo Where Indice=" & Me.IndiceDocumentoModelo, True)
                            If dtTemp.Rows.Count > 0 Then
                                With dtTemp.Rows(0)
                                    ' Both conditions are needed. A work order flagged Cancelado
                                    ' but in any other state keeps its agenda entry and the
                                    ' function returns True.
                                    If CByte(.Item("Cancelado")) = 1 And CByte(.Item("Estado")) = Estructuras.enEstadoOrdenTrabajo.Cancelado Then
                                        intConexion.BorrarAgenda(Me.IndiceProcesoLineaFlujoTrabajo, Estructuras.dcTipoObjeto.PasoFlujoTrabajo)
                                        Return False
                                    End If
                                End With
                            End If
                        End Using
                End Select
            End If
        Else ''es actividad
            ' An activity type without an activity index, for example type 3 with index 0, is
            ' confirmed at once without advancing anything.
            If Me.IndiceActividad = 0 And Me.TipoActividad > 0 Then
                Return True
            End If

            Select Case Me.TipoActividad
                Case Estructuras.acTipoActividad.Aviso, Estructuras.acTipoActividad.AutorizarPrecio
                    Return True ''el aviso un no hay fase etapa siguiente;entonces no se deben de avanzar los documentos
                Case Else
                    ' Counts notice activities tied to this step, the current section and this
                    ' activity index. Only when there are none does the line advance. A count
                    ' above 255 makes CByte throw.
                    Using dt As DataTable = intConexion.Consultar("Select Count(*) as Existe From Actividad Where PasoFlujoTrabajo=" & Me.IndicePasoFlujoTrabajo & " And TipoActividad=" & CInt(Estructuras.acTipoActividad.Aviso) & " and Asignar=" & CByte(Me._currentSection) & " and Actividad=" & Me.IndiceActividad, True)
                        If CByte(dt.Rows(0).Item("Existe")) = 0 Then
                            ' Server time is captured before any update and is the date handed to
                            ' AvanzarProceso.
                            Dim FechaProceso As Date = intConexion.HoraServidor
                            intConexion.Ejecutar("", False)
                            If Me.PasoProcesado = 0 Then
                                ' Runs only if the in-memory step is unprocessed. Rows dated
                                ' before the database's current date are left unchanged.
                                intConexion.Ejecutar("Update ProcesoLineaFlujoTrabajo set PasoProcesado=1 Where Indice=" & Me.IndiceProcesoLineaFlujoTrabajo & " and Fecha>=current_date ", False)
                            End If
                            ' The agenda entry is deleted while the index still names the current
                            ' line, before it is replaced below.
                            intConexion.BorrarAgenda(Me.IndiceProcesoLineaFlujoTrabajo, Estructuras.dcTipoObjeto.PasoFlujoTrabajo)
                            ' Restores the record saved by AvanzarDocumento and reloads it so that
                            ' AvanzarProceso and ScheduleNextStep work from that record.
                            Me.IndiceProcesoLineaFlujoTrabajo = Me.IndiceRegistroAnterior
                            CargarProcesoLineaFlujoTrabajo()
                            AvanzarProceso(True, FechaProceso, False, 0, False, False)
                            ScheduleNextStep()
                            intConexion.Ejecutar("", False)
                        End If
                    End Using
            End Select
        End If

        Return True
    End Function

#End Region

#Region "ConectionStringMySQLServer"

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' The connection reference is released only when disposing explicitly and _isDirty is
            ' set.
            If Not Me._isDisposed Then
                If disposing Then
                    If _isDirty Then
                        intConexion = Nothing
                    End If
                End If
            End If
            ' Set outside the checks, so after any call, including one with disposing False, later
            ' calls do nothing.
            Me._isDisposed = True
        End Sub

        ' Visual Basic agregó este código para admitir correctamente el patrón IDisposable.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' No cambie este código. Coloque el código de limpieza en el método Dispose(disposing As Boolean).
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region
            End Class
