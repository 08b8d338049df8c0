' Dispatches and closes the work documents of a workflow line, using the shared connection
' intConexion to read and write document headers (stk04), detail lines (STK05) and workflow steps.
' Tables are read under a name such as "Tabla", "TablaDetalle" or "CierreTicket", edited in place,
' and then passed to Guardar under the same name. DespacharTicketAtencion and
' DespacharOrdenTrabajo mark a header as open and authorized, register workflow steps and
' activities, and may create provider events or user notices. ProcesarOrden concludes a work order
' once every linked service flow has reached a closing state. ConcludeTicket creates a conclusion
' document for a ticket, moves the flow onto it and marks the ticket concluded.
Partial Public Class clsLineaFlujoTrabajo

#Region "campos heredados"
    'Campos comunes a todas las clases

    'Campos propios heredados
    ' ''Campos propios en común para todos los documentos (cabecera)

#End Region

#Region "campos implementados de clase completa"
    'Campos propios del documento
    ''Encabezado
    '--Identificadores

    '' linea y paso

#End Region

#Region "campos exclusivos de esta clase"


    ''' <summary>
    ''' Returns False when nothing is dispatched and True otherwise. In VB "=" binds tighter than
    ''' "And", so the skip test reads (Auto And (DespachoAutomatico = False)) Or Autorizado = 1.
    ''' Example: Auto=True with DespachoAutomatico=True and Autorizado=0 dispatches, and so does
    ''' Auto=False with Autorizado=0. The ticket header row must exist, because Rows(0) is read
    ''' without a count check.
    ''' </summary>
    Public Function DespacharTicketAtencion(ByVal mIndiceTicket As Long, ByVal Auto As Boolean) As Boolean
        Dim Drs As DataRow
        Dim Ins As clsLineaFlujoTrabajo = Nothing

        'Hora Despacho
        Dim HoraDespacho As DateTime = intConexion.HoraServidor

        '==Se consultan los datos del ticket para tomar los datos del despacho
        Dim cliente As Long
        ' The header is loaded under the name "Tabla", so the edits made through the With block
        ' below reach the database only through Guardar("Tabla").
        Using Dtp As DataTable = intConexion.Consultar("SELECT * FROM STK04 " & _
                                                     "WHERE Indice_Operacion = " & mIndiceTicket, _
                                                     "Tabla", True, True)
            With Dtp.Rows(0)
                ' This instance supplies DespachoAutomatico for the skip test and the
                ' start-of-model process index that every new work-order line is built from.
                Ins = New clsLineaFlujoTrabajo(CLng(.Item(ResourceStringDecoder.GetString(1884978766))), mIndiceTicket, _
                                                            Estructuras.dcTipoObjeto.TicketAtencion, intConexion)

                'si es automatico y no tiene el campo automatico activo o ya esta autorizado, no lo despachamos.
                If (Auto And Ins.DespachoAutomatico = False) Or (CByte(.Item("Autorizado")) = 1) Then
                    intConexion.Guardar("Tabla", True)
                    Ins.Dispose()
                    ' A False result lets the caller tell a skipped dispatch from a performed one.
                    ' The header was not modified on this path.
                    Return False
                Else
                    '==Se cambia el lugar de la ficha
                    .Item("Fecha_Creado") = HoraDespacho
                    .Item("Fecha_Aplicado") = HoraDespacho.Date
                    .Item("Usuario_Aplico") = AppUtilities.FormatShortDate(HoraDespacho)
                    .Item("Estado") = Estructuras.dcEstadoDocumento.Abierto
                    ' Once this is saved, a second call for the same ticket takes the early-return
                    ' path above, so a ticket is dispatched at most once.
                    .Item("Autorizado") = 1

                    ' The header is saved before any detail line is processed, so the ticket stays
                    ' authorized even if the line loop below stops partway.
                    intConexion.Guardar("Tabla", True)
                    ' The client is read once here and copied into each work-order line created in
                    ' the loop.
                    cliente = CLng(.Item("Cliente"))
                End If
            End With
        End Using

        '==Se pasan todas las lineas del pedido a la orden de trabajo 
        Using Dtlp As DataTable = intConexion.Consultar("SELECT * FROM STK05 WHERE " & _
                                                      "Indice_Operacion = " & mIndiceTicket & ResourceStringDecoder.GetString(1884948619) & _
                                                      602, "TablaDetalle", True, True)
            ' A fresh instance is created per qualifying line and disposed at the end of that
            ' iteration.
            Dim ins2 As clsLineaFlujoTrabajo
            For Each Drs In Dtlp.Rows
                ' Only lines with 0 in this column and Estado other than 1 become work orders.
                ' Other rows are neither moved nor stamped as concluded.
                If CLng(Drs(ResourceStringDecoder.GetString(1884978766))) = 0 And CByte(Drs("Estado")) <> 1 Then
                    'agregamos las lineas a la nueva orden de trabajo

                    ins2 = New clsLineaFlujoTrabajo(Ins.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, intConexion)

                    ' The new line is first moved to the order's Pedido document. Client, document
                    ' index and a cleared start index are then set before GuardarPaso records the
                    ' step as Revisado.
                    ins2.AvanzarDocumento(CLng(Drs("Pedido")), Estructuras.dcTipoObjeto.OrdenTrabajo)
                    ins2.IndiceCliente = cliente
                    ins2.IndiceDocumentoModelo = CLng(Drs("Indice_Documento"))
                    ins2.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
                    ins2.GuardarPaso(CLng(Drs("Indice_Documento")), HoraDespacho, SecurityProbe.CurrentUser.ID, Estructuras.flEstadoPaso.Revisado, 1, CStr(Drs("Código")), True, False, 0, False, False, True)

                    ' The statement links the detail document to the IndiceLineaFlujoTrabajo value
                    ' that ins2 holds after GuardarPaso, so it must stay after that call.
                    intConexion.Ejecutar(ResourceStringDecoder.GetString(1884977839) & ins2.IndiceLineaFlujoTrabajo _
                                         & ResourceStringDecoder.GetString(1884950910) & CLng(Drs("Indice_Documento")) _
                                         & ResourceStringDecoder.GetString(1884949452), False)
                    ' The print task is created before AvanzarProceso moves the new line on, and
                    ' both use the dispatch time.
                    ins2.CrearTareaImpresion()
                    ins2.AvanzarProceso(True, HoraDespacho, False, 0, False, False)

                    'marcamos el pr de cada linea como completado
                    Drs("Fecha_Concluido") = HoraDespacho
                    ' These stamps mirror the header's applied columns. They are only held in the
                    ' row until the single Guardar("TablaDetalle") after the loop.
                    Drs(ResourceStringDecoder.GetString(1884949425)) = HoraDespacho.Date
                    Drs("Usuario_Concluyo") = AppUtilities.FormatShortDate(HoraDespacho)

                    ' Overdue notices are sent only for special series and only when the step's
                    ' Documentos_Vencidos value is above zero.
                    If intConexion.SerieEspecial Then
                        Dim mDias As Integer = 0
                        Using dtr As DataTable = intConexion.Consultar("SELECT * FROM flkPaso_Flujo_Trabajo WHERE Indice_Paso_Flujo_Trabajo = " & ins2.IndicePasoFlujoTrabajo, _
                                                                       True)
                            ' The step row is assumed to exist, because Rows(0) is read directly.
                            mDias = CInt(dtr.Rows(0).Item("Documentos_Vencidos"))
                        End Using

                        If mDias > 0 Then
                            ' The cutoff takes the server date again, not HoraDespacho, and
                            ' subtracts mDias. Example: with mDias=3 the cutoff is midnight three
                            ' days before the current server date.
                            Using dtMensajes As DataTable = intConexion.Consultar("CALL Pr08_Enviar_mensaje(" & CLng(Drs("Cotizacion")) & "," & CLng(Drs("Pedido")) & ",'" & CByte(1) & "','" & _
                                                 AppUtilities.FormatDateTime(intConexion.HoraServidor().Date.AddDays(-mDias), True) & ResourceStringDecoder.GetString(1884948619) & 602 & "'," & mIndiceTicket, True)
                                Dim avisos As New List(Of String)
                                For Each drMensaje As DataRow In dtMensajes.Rows
                                    ' Each returned row adds one text entry made of its Fecha and
                                    ' Código.
                                    avisos.Add(ResourceStringDecoder.GetString(1884978129) & CStr(drMensaje("Fecha")) & CStr(drMensaje("Código")))
                                Next

                                ' Users are queried only when at least one entry exists, so an
                                ' empty result sends nothing.
                                If avisos.Count > 0 Then
                                    Using dtUsuarios As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884967126) & ins2.IndicePasoFlujoTrabajo _
                                                                                          & ResourceStringDecoder.GetString(1884952721) & 11 _
                                                                                          & ResourceStringDecoder.GetString(1884948619) & 12 _
                                                                                          & ResourceStringDecoder.GetString(1884966560) & CByte(47) _
                                                                                          & ResourceStringDecoder.GetString(1884967065), True)
                                        ' Every returned user gets the same message with all
                                        ' entries joined together, addressed by that row's Cliente
                                        ' value.
                                        For Each drUsuario As DataRow In dtUsuarios.Rows
                                            ins2.GenerarAvisoUsuario(ResourceStringDecoder.GetString(1884978142) & Join(avisos.ToArray(), ResourceStringDecoder.GetString(1884949069)), CLng(drUsuario("Cliente")))
                                        Next
                                    End Using
                                End If
                            End Using
                        End If
                    End If


                    ins2.Dispose()
                    ins2 = Nothing

                End If
            Next

            'concluimos todos los pasos que estuvieran pendientes, y cerramos el paso de orden de trabajo
            intConexion.Guardar("TablaDetalle", True)


            ' Rows.Count includes rows skipped by the filter. A ticket whose lines were all
            ' skipped is still marked Autorizado, and only a ticket with no lines at all takes the
            ' other branch.
            If Dtlp.Rows.Count > 0 Then
                Ins.GuardarPaso(0, HoraDespacho, 0, Estructuras.flEstadoPaso.Autorizado, 1, String.Empty,
                                False, False, 0, False, False, True)
            Else
                'Cancela automaticamente sin lineas
                intConexion.Ejecutar(ResourceStringDecoder.GetString(1884978062) & mIndiceTicket & ResourceStringDecoder.GetString(1884949452), False)

            End If
        End Using

        ' The activity is recorded in both branches and uses the dispatch time.
        Ins.GenerarActividadDespachado(Estructuras.acTipoActividad.DespachadoTicketAtencion, HoraDespacho)

        'Finalizamos objeto
        Ins.Dispose()
        Ins = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Gives no result, so the caller cannot see a skipped dispatch. IndiceDireccion is passed
    ''' ByRef and is overwritten only when the order has a quotation; otherwise it keeps the
    ''' caller's value. IndicePersonal fills the service provider only when none is set.
    ''' </summary>
    Public Sub DespacharOrdenTrabajo(ByVal mIndiceOrdenTrabajo As Long, ByVal Auto As Boolean,
                                     Optional ByVal IndicePersonal As Long = 0, Optional ByRef IndiceDireccion As Long = 0)

        'Inicializamos variable 
        Dim Ins As clsLineaFlujoTrabajo = Nothing

        'Hora Despacho
        Dim HoraDespacho As DateTime = intConexion.HoraServidor

        ' The registration date, not the dispatch time, dates the step and the activity recorded
        ' at the end.
        Dim fecha As Date

        'Se consultan los datos del Comprobante Entrada para tomar los datos del pedido
        Using Dtp As DataTable = intConexion.Consultar("SELECT * FROM STK04 " & _
                                                     "WHERE Indice_Operacion = " & mIndiceOrdenTrabajo, _
                                                     "Tabla", True, True)
            With Dtp.Rows(0)

                Ins = New clsLineaFlujoTrabajo(CLng(.Item(ResourceStringDecoder.GetString(1884978766))), mIndiceOrdenTrabajo, _
                                                            Estructuras.dcTipoObjeto.OrdenTrabajo, intConexion)

                ' Same skip rule as for tickets. Exiting here leaves the header unchanged.
                If (Auto And Ins.DespachoAutomatico = False) Or (CByte(.Item("Autorizado")) = 1) Then
                    intConexion.Guardar("Tabla", True)
                    Ins.Dispose()
                    Exit Sub
                End If


                fecha = CDate(.Item("Fecha_Registro"))

                '==Se cambia el Estado de la ficha
                .Item("Fecha_Creado") = HoraDespacho
                .Item("Fecha_Aplicado") = HoraDespacho.Date
                .Item("Usuario_Aplico") = AppUtilities.FormatShortDate(HoraDespacho)
                .Item("Estado") = Estructuras.dcEstadoDocumento.Abierto

                ' An existing provider is kept. With the default IndicePersonal of 0, an empty
                ' provider stays 0.
                If CLng(.Item("Proveedor_Servicio")) = 0 Then .Item("Proveedor_Servicio") = IndicePersonal

                .Item("Autorizado") = 1

                If CLng(.Item("Cotizacion")) > 0 Then

                    ' The quotation's Indicador value is copied into the header and also returned
                    ' through IndiceDireccion. A quotation row is assumed to exist.
                    Using dt As DataTable = intConexion.Consultar("SELECT * FROM stk03 WHERE Indice_Operacion = " & CLng(.Item("Cotizacion")), True)
                        .Item(ResourceStringDecoder.GetString(1884957578)) = CLng(dt.Rows.Item(0).Item("Indicador"))
                        IndiceDireccion = CLng(dt.Rows.Item(0).Item("Indicador"))
                    End Using

                End If

                ' The header is saved before any provider event is created.
                intConexion.Guardar("Tabla", True)

                ' Only Tipo_Operacion values 15 and 17 create an event. Value 16 and any other
                ' value create none.
                Select Case CLng(.Item("Tipo_Operacion"))
                    Case 15

                        'creamos al evento de --enviar a proveedor de servicios para envio a lavado
                        intConexion.CrearEventoProveedorServicio(CLng(.Item("Operacion_Enlace")), _
                                                                 601, _
                                                                 0, _
                                                                 3, _
                                                                 3, _
                                                                 "Origen: " & CLng(.Item("Código")) & ", se pasara a proveedor de servicio el: " & AppUtilities.FormatFieldValue(HoraDespacho, Estructuras.tvTipoCampo.FechaHoraLargo, 0, True, False) & ", por: " & DataQueries.GetRecordCodeOrDefault(intConexion, IndicePersonal))
                    Case 16

                    Case 17
                        intConexion.CrearEventoProveedorServicio(mIndiceOrdenTrabajo, _
                                                          Estructuras.dcTipoObjeto.OrdenTrabajo, _
                                                                  0,
                                                          Estructuras.srTipoProceso.EnviarAPortal, _
                                                          Estructuras.acTipoActividad.DespachadoOrdenTrabajo, _
                                                                  String.Empty)

                End Select
            End With
        End Using

        ' Runs after the Using block closes, with the registration date read earlier and status
        ' Autorizado.
        Ins.GuardarPaso(mIndiceOrdenTrabajo, fecha, 0, Estructuras.flEstadoPaso.Autorizado, 1, String.Empty,
                      True, True, 0, False, False, True)

        Ins.GenerarActividadDespachado(Estructuras.acTipoActividad.DespachadoOrdenTrabajo, fecha)

        'Finalizamos objeto
        Ins.Dispose()
        Ins = Nothing

    End Sub
  
    ''' <summary>
    ''' Works from this instance's start-of-model process index. It concludes the preceding work
    ''' order only when that order's step is Autorizado, its header Estado is 5 or 2, and every
    ''' linked service flow is in a closing state.
    ''' </summary>
    Public Sub ProcesarOrden()

        'hora
        Dim HoraDespacho As DateTime = intConexion.HoraServidor

        ' FlujoDestino is disposed at the end whichever condition fails.
        Dim FlujoDestino As New clsLineaFlujoTrabajo(IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, intConexion)

        If FlujoDestino.BuscarTipoDocumentoModeloAnterior(Estructuras.dcTipoObjeto.OrdenTrabajo, True) Then
            If FlujoDestino.Estado = Estructuras.flEstadoPaso.Autorizado Then
                Using DtD As DataTable = intConexion.Consultar("SELECT * FROM stk04 " _
                                               & "WHERE Indice_operacion = " & FlujoDestino.IndiceDocumentoModelo, True)

                    With DtD.Rows(0)
                        ' Any other header Estado leaves the order untouched.
                        If CByte(.Item("Estado")) = 5 _
                                                       Or CByte(.Item("Estado")) = 2 Then

                            'los procesos extra en la orden de trabajo

                            Dim Estadop As Byte = 1 'concluido
                            Dim Servicio As clsLineaFlujoTrabajo


                            ' Selects service detail lines whose header Tipo_Documento is one of
                            ' four listed values and whose Documento_Entrada is this order, along
                            ' with the linked document's type.
                            Using DTPP As DataTable = intConexion.Consultar(" SELECT st10. * , t.Tipo_Documento , t.Folio" & _
                                           " FROM stk09 st09, stk10 st10, stk04 t" & _
                                           " WHERE" & _
                                           " ( st09.Tipo_Documento" & _
                                           " IN (" & _
                                           201 & ResourceStringDecoder.GetString(1884949069) & _
                                           202 & ResourceStringDecoder.GetString(1884949069) & _
                                           211 & ResourceStringDecoder.GetString(1884949069) & _
                                           204 & _
                                           "))" & _
                                           " AND st10.ID_Cabecera = st09.Indice_Operacion" & _
                                           " AND st10.Documento_Enlace = t.Indice_Operacion" & _
                                           " AND st10.Documento_Entrada = " & FlujoDestino.IndiceDocumentoModelo, True)
                                ' Each service gets its own flow instance, built from the line's
                                ' process index, document and type.
                                For Each Drs As DataRow In DTPP.Rows
                                    'Creamos un flujo
                                    Servicio = New clsLineaFlujoTrabajo(CLng(Drs.Item("ID_Proceso_Linea_Flujo_Trabajo")), CLng(Drs.Item("Indice_Documento")), CType(CInt(Drs.Item("Tipo_Documento")), Estructuras.dcTipoObjeto), intConexion)

                                    ' Autorizado, Suspendido, Cancelado and Declinado count as
                                    ' closed. The first service in any other state sets Estadop to
                                    ' 0 and stops the scan. Example: states Autorizado, Cancelado,
                                    ' Revisado stop at the third service, and nothing is
                                    ' concluded.
                                    If Servicio.Estado <> Estructuras.flEstadoPaso.Autorizado And Servicio.Estado <> Estructuras.flEstadoPaso.Suspendido _
                                           And Servicio.Estado <> Estructuras.flEstadoPaso.Cancelado And Servicio.Estado <> Estructuras.flEstadoPaso.Declinado Then

                                        Servicio.Dispose()
                                        Estadop = 0
                                        Exit For

                                    End If
                                    ' Services that pass the test are disposed here, and the
                                    ' failing one is disposed before the loop exits.
                                    Servicio.Dispose()

                                Next
                            End Using

                            'solo si estado del servicio = 1

                            If Estadop = 1 Then
                                ' Runs also when no service lines exist, since Estadop keeps its
                                ' initial 1.
                                intConexion.Ejecutar("UPDATE stk04 SET Fecha_Concluido = '" & AppUtilities.FormatDateTime(HoraDespacho, True) & ResourceStringDecoder.GetString(1884950910) _
                                                                & FlujoDestino.IndiceDocumentoModelo & ResourceStringDecoder.GetString(1884949452), False)
                                ' The order's step is recorded as Autorizado with the current
                                ' server time.
                                FlujoDestino.GuardarPaso(FlujoDestino.IndiceDocumentoModelo, HoraDespacho, _
                                                           0, Estructuras.flEstadoPaso.Autorizado, 1, String.Empty, True, True, 0, False, False, True)

                            End If


                        End If
                    End With
                End Using
            End If
        End If

        'Finalizamos objeto
        FlujoDestino.Dispose()
        FlujoDestino = Nothing


    End Sub

    ''' <summary>
    ''' Concluye un ticket de atención generando su documento de conclusión y avanzando el flujo de trabajo
    ''' </summary>
    ''' <param name="flujo">Linea de flujo de trabajo del ticket</param>
    ''' <param name="mIndiceTicket">Indice del ticket de atención</param>
    Private Sub ConcludeTicket(ByVal flujo As clsLineaFlujoTrabajo, ByVal mIndiceTicket As Long)
        ' The lookup is built from the flow's current step. With no row the method returns before
        ' anything is created, so nothing changes.
        Dim BuscaTicket As Long = 0
        Using dtBusqueda As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884977578) & flujo.IndicePasoFlujoTrabajo _
                                                              & ResourceStringDecoder.GetString(1884952355) & 11 _
                                                              & ResourceStringDecoder.GetString(1884969173) & 9 _
                                                              & ResourceStringDecoder.GetString(1884968959) & CByte(23) _
                                                              & ResourceStringDecoder.GetString(1884970188), True)
            If dtBusqueda.Rows.Count = 0 Then
                Exit Sub
            End If
            ' The first row's Cliente value links the conclusion document and is written back into
            ' the ticket header.
            BuscaTicket = CLng(dtBusqueda.Rows(0).Item("Cliente"))
        End Using

        Dim tipo_servicio As Long = DataQueries.GetLinkedRecordId(intConexion, Estructuras.dcTipoObjeto.TicketAtencion, mIndiceTicket)
        Dim mIndiceCliente As Long


        Dim Versiones As Boolean = False
        Dim VersionPadre As String = String.Empty
        Dim VersionHermano As String = String.Empty
        Dim vCodigoPredeterminado As Estructuras.dcTipoFolio = 0
        Dim vCodigoNumerador As Long = 0

        ' Takes the code returned by CodigoEntidad plus one. Example: a return of 41 tries 42
        ' first.
        Dim CodigoTicket As Long = intConexion.CodigoEntidad(604,
                       Empresa,
                       Versiones, VersionPadre, VersionHermano, mIndiceCliente, vCodigoPredeterminado, vCodigoNumerador) + 1

        ' A code that GuardarCodigoEntidad does not accept is bumped by one and tried again.
        ' Example: if 42 is refused, 43 is tried next.
        While Not (intConexion.GuardarCodigoEntidad(Estructuras.dcTipoObjeto.ConclusionTicketAtencion,
                Empresa, String.Empty, CodigoTicket))
            CodigoTicket += 1
        End While

        Dim mIndiceCierre As Long


        Dim dr As DataRow

        ' The query is used for its column layout; a new row is added to it, and
        ' ValoresPredeterminados fills its defaults before the fields are set.
        Using DTD As DataTable = intConexion.Consultar("Select * from Stk04 Where Indice_Operacion = 0",
                                                     "CierreTicket", True, True)

            dr = DTD.NewRow
            DTD.Rows.Add(dr)
            intConexion.ValoresPredeterminados(DTD, dr)


            With dr

                'datos de referencia para la vista consola
                .Item("Empresa") = Empresa
                ' Uses this instance's IndiceCliente, not the client of the flow passed in. The
                ' same value is copied to the flow below.
                .Item("Cliente") = IndiceCliente
                .Item(ResourceStringDecoder.GetString(1884957578)) = tipo_servicio
                .Item("Tipo_Documento") = Estructuras.dcTipoObjeto.ConclusionTicketAtencion
                .Item("Fecha") = String.Empty
                .Item("Código") = CodigoTicket

                .Item("Referencia") = Estructuras.dcTipoObjeto.Cliente
                .Item("IDReferencia") = SecurityProbe.CurrentUser.ID
                .Item("NombreReferencia") = SecurityProbe.CurrentUser.Nombre

                ' The conclusion document points to the lookup result and to the ticket. The
                ' ticket is later pointed back to it, giving a two-way link.
                .Item("Operacion_enlace") = BuscaTicket


                .Item("Estado") = Estructuras.dcEstadoDocumento.Aplicado

                .Item("Documento_enlace") = mIndiceTicket

                .Item("Tipo_Origen") = Estructuras.dcTipoObjeto.TicketAtencion
                .Item("Indice_Asociado") = mIndiceCliente

            End With
            intConexion.Guardar("CierreTicket", True)
            ' Indice_Documento is read only after Guardar, from the saved row.
            mIndiceCierre = CLng(dr.Item("Indice_Documento"))
            dr = Nothing
        End Using


        Dim Fecha As DateTime = intConexion.HoraServidor

        'anular los procesos activos del flujo para el objeto inicial
        Dim FL As New clsLineaFlujoTrabajo(flujo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, intConexion)

        'desactivando los pasos de linea del flujo de trabajo
        FL.DesactivarProcesosAnteriores(Estructuras.flEstadoPaso.Autorizado)

        FL.Dispose()
        FL = Nothing

        ' The flow is pointed at the conclusion document and flagged automatic. Its start index is
        ' cleared before GuardarPaso records the step as Revisado with the new code.
        flujo.IndiceCliente = IndiceCliente
        flujo.ProcesoAutomatico = True
        flujo.IndiceDocumentoModelo = mIndiceCierre
        flujo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
        flujo.GuardarPaso(mIndiceCierre, Fecha, SecurityProbe.CurrentUser.ID, Estructuras.flEstadoPaso.Revisado, 1, CStr(CodigoTicket), True, False, 0, False, False, True)

        intConexion.Ejecutar(ResourceStringDecoder.GetString(1884977445) & flujo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo _
                             & ResourceStringDecoder.GetString(1884949452), False)

        ' The conclusion document's detail rows are attached to the flow's current line before the
        ' process advances.
        intConexion.Ejecutar("UPDATE flkDocumento_Detalle SET ID_Paso_Flujo_Trabajo = " & flujo.IndiceLineaFlujoTrabajo _
                             & ResourceStringDecoder.GetString(1884950910) & mIndiceCierre _
                             & ResourceStringDecoder.GetString(1884949452), False)


        flujo.AvanzarProceso(True, Fecha, False, 0, False, False)


        ' The table name "CierreTicket" is reused for the ticket header. The previous table under
        ' that name was released when its Using block ended.
        Using dtpp As DataTable = intConexion.Consultar("SELECT * FROM stk04 WHERE Indice_Operacion = " & mIndiceTicket, "CierreTicket", True, True)
            With dtpp.Rows(0)


                Dim idEvento As Long = CLng(.Item("Operacion_Enlace"))
                ' Estado becomes Concluido, and Documento_enlace now points to the conclusion
                ' document, replacing its earlier value.
                .Item("Documento_enlace") = mIndiceCierre

                .Item("Estado") = Estructuras.dcEstadoDocumento.Concluido
                .Item(ResourceStringDecoder.GetString(1884957476)) = BuscaTicket

                .Item("Fecha_Concluido") = Fecha
                .Item(ResourceStringDecoder.GetString(1884949425)) = Fecha.Date
                .Item("Usuario_Concluyo") = AppUtilities.FormatShortDate(Fecha)


                ' Everything is saved before any provider event is created.
                .Item("Referencia_Cerrada") = 1
                intConexion.Guardar("CierreTicket", True)

                ' Tipo_Operacion values 14 and 15 create an EnviarACliente event and 16 creates an
                ' EnvarAXPPS event. Any other value creates none.
                Select Case CLng(.Item("Tipo_Operacion"))
                    Case 14, 15
                        intConexion.CrearEventoProveedorServicio(mIndiceTicket, Estructuras.dcTipoObjeto.TicketAtencion, 0, _
                                                                                    Estructuras.srTipoProceso.EnviarACliente, _
                                                                                    Nothing, String.Empty)
                    Case 16
                        intConexion.CrearEventoProveedorServicio(mIndiceTicket, Estructuras.dcTipoObjeto.TicketAtencion, 0, _
                                                                                   Estructuras.srTipoProceso.EnvarAXPPS, _
                                                                                   Nothing, String.Empty)
                End Select

            End With
        End Using


    End Sub

    ''' <summary>
    ''' Each call returns a new value built without a DateTimeKind, so its Kind is Unspecified
    ''' rather than Utc.
    ''' </summary>
    Friend Shared Function UnixEpoch() As DateTime
        Dim Origen As New DateTime(1970, 1, 1, 0, 0, 0)
        Return Origen
    End Function

#End Region

#Region "Campos a ocultar en Proveedor de Servicios Inteligente"
    Partial Public Structure celImpresora
        ''' <summary>
        ''' Plain value fields. Because this is a Structure, assignment copies every field instead
        ''' of sharing a reference.
        ''' </summary>
        Dim IndiceImpresora As Long
        Dim Copias As Integer
        Dim IndiceUsuario As Long
    End Structure

#End Region

End Class
