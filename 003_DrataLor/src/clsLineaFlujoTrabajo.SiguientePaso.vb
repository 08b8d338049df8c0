' Works out which document a workflow step leads to next and schedules that step on the agenda.
' ScheduleNextStep picks the next document type from the activity type or from
' VerificarSiguienteDocumento, then chooses a step value of 1 or 2. VerificarSiguienteDocumento
' maps the model document type to its successor, reading rows for the model document over the
' shared intConexion when the answer depends on stored data. Both methods read the instance's
' state (PasoProcesado, Estado, TipoActividad, TipoDocumentoModelo, IndiceDocumentoModelo), so
' that state must be loaded first.
Imports DrataLor.Estructuras

Partial Public Class clsLineaFlujoTrabajo
    Implements IDisposable

    ''' <summary>
    ''' Sends one agenda entry through intConexion.ProgramarAgenda. The entry carries both the model
    ''' type and the chosen next type, plus a step value: 2 unless something below lowers it to 1.
    ''' </summary>
    Private Sub ScheduleNextStep()
        Dim intPaso As Byte = 2
        Dim objTipoDocumento As dcTipoObjeto

        ' After a processed step, the successor comes from VerificarSiguienteDocumento. The three
        ' activity types listed below then replace it with their own object type and force step 1.
        If PasoProcesado = 1 Then
            objTipoDocumento = VerificarSiguienteDocumento()

            Select Case TipoActividad
                Case acTipoActividad.AutorizarPrecio : objTipoDocumento = dcTipoObjeto.AutorizarPrecio : intPaso = 1
                Case acTipoActividad.Seguimiento : objTipoDocumento = dcTipoObjeto.Seguimiento : intPaso = 1
                Case acTipoActividad.AlertaProductividad : objTipoDocumento = dcTipoObjeto.AlertaProductividad : intPaso = 1
            End Select

        Else
            ' Otherwise the activity type maps directly to its object type. Unlisted activity
            ' types fall back to the model document's own type.
            Select Case TipoActividad
                Case acTipoActividad.Seguimiento : objTipoDocumento = dcTipoObjeto.Seguimiento
                Case acTipoActividad.MensajeCorreoAutomatico : objTipoDocumento = dcTipoObjeto.MensajeCorreoAutomatico
                Case acTipoActividad.MensajeSMSAutomatico : objTipoDocumento = dcTipoObjeto.MensajeSMSAutomatico
                Case acTipoActividad.Autorizacion : objTipoDocumento = dcTipoObjeto.Autorizacion
                Case acTipoActividad.AdquirirDocumentos : objTipoDocumento = dcTipoObjeto.AdquirirDocumento
                Case acTipoActividad.ImpresionDocumento : objTipoDocumento = dcTipoObjeto.ImpresionDocumento
                Case acTipoActividad.AlertaProductividad : objTipoDocumento = dcTipoObjeto.AlertaProductividad
                Case Else : objTipoDocumento = TipoDocumentoModelo
            End Select
        End If

        ' Only a zero activity type is checked here, and the step is set by document group. Sales,
        ' warehouse and purchase types are advanced on a fresh line, and any other type gets step
        ' 1. Example: a Factura model in state Autorizado with PasoProcesado 1 gives
        ' OrdenEmbarque, which is advanced at stage Recepcion. If that line reports
        ' ProcesoAutomatico, the step stays 2.
        If TipoActividad = 0 Then
            Select Case objTipoDocumento
                Case dcTipoObjeto.Pedido, dcTipoObjeto.Factura  'VENTA
                    ' The temporary line shares this line's process index and connection. It is
                    ' used only to advance the document and read ProcesoAutomatico, and is
                    ' disposed right after.
                    Dim objLinea As clsLineaFlujoTrabajo = New clsLineaFlujoTrabajo(IndiceProcesoLineaFlujoTrabajo, intConexion)
                    objLinea.AvanzarDocumento(flFlujoTrabajo.Ventas, flFase.Ejecucion, flEtapa.Venta, objTipoDocumento)

                    If objLinea.ProcesoAutomatico Then
                        intPaso = 2
                    Else
                        intPaso = 1
                    End If

                    objLinea.Dispose()
                    objLinea = Nothing

                Case dcTipoObjeto.OrdenEmbarque, dcTipoObjeto.Entrega, dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido  'ALMACEN
                    Dim objLinea As clsLineaFlujoTrabajo = New clsLineaFlujoTrabajo(IndiceProcesoLineaFlujoTrabajo, intConexion)
                    objLinea.AvanzarDocumento(flFlujoTrabajo.Ventas, flFase.Ejecucion, flEtapa.Recepcion, objTipoDocumento)

                    If objLinea.ProcesoAutomatico Then
                        intPaso = 2
                    Else
                        intPaso = 1
                    End If

                    objLinea.Dispose()
                    objLinea = Nothing

                Case dcTipoObjeto.Compra, dcTipoObjeto.OrdenCompra, dcTipoObjeto.DevolucionProveedor  'COMPRA
                    Dim objLinea As clsLineaFlujoTrabajo = New clsLineaFlujoTrabajo(IndiceProcesoLineaFlujoTrabajo, intConexion)
                    objLinea.AvanzarDocumento(flFlujoTrabajo.CuentasPorPagar, flFase.Ejecucion, flEtapa.EntradaBienes, objTipoDocumento)

                    If objLinea.ProcesoAutomatico Then
                        intPaso = 2
                    Else
                        intPaso = 1
                    End If

                    objLinea.Dispose()
                    objLinea = Nothing

                Case Else
                    intPaso = 1
            End Select
        End If

        intConexion.ProgramarAgenda(Empresa, IndiceProcesoLineaFlujoTrabajo, dcTipoObjeto.PasoFlujoTrabajo, FechaProgramacion, UsuariosProgramados, EtiquetaAgenda, intPaso, TipoDocumentoModelo, objTipoDocumento, IndiceCliente)
    End Sub

    ''' <summary>
    ''' Returns the model type unchanged unless the step is Autorizado or Suspendido and
    ''' PasoProcesado is 1. Some types map directly, while others are decided by querying the model
    ''' document by IndiceDocumentoModelo.
    ''' </summary>
    Public Function VerificarSiguienteDocumento() As dcTipoObjeto
        Dim objDocumento As dcTipoObjeto

        If ((Estado = flEstadoPaso.Autorizado Or Estado = flEstadoPaso.Suspendido) And PasoProcesado = 1) = False Then
            VerificarSiguienteDocumento = TipoDocumentoModelo
            Exit Function
        End If

        Select Case TipoDocumentoModelo
            Case dcTipoObjeto.ConclusionVentas : VerificarSiguienteDocumento = dcTipoObjeto.Pedido : Exit Function
            Case dcTipoObjeto.Pedido
                ' Expects at least one row. The first row's numeric column picks the branch: 3 or
                ' 5 gives MovimientoAlmacen, 2 inspects the lines, and anything else gives
                ' Factura.
                Using dtDatos As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884967301) & IndiceDocumentoModelo, True)
                    Select Case CLng(dtDatos.Rows(0).Item(ResourceStringDecoder.GetString(1884967180)))
                        Case 3, 5
                            objDocumento = dcTipoObjeto.MovimientoAlmacen

                        Case 2
                            ' blnAprobada starts from a nullable header flag (true only when it
                            ' equals 1). blnTerminada starts true, so an order whose lines all
                            ' skip the checks below counts as finished.
                            Dim blnAprobada As Boolean = False
                            Dim blnTerminada As Boolean = True
                            Dim drwRow As DataRow

                            drwRow = dtDatos.Rows(0)
                            If drwRow.IsNull(ResourceStringDecoder.GetString(1884968844)) = False Then
                                blnAprobada = CByte(drwRow.Item(ResourceStringDecoder.GetString(1884968844))) = 1
                            End If
                            drwRow = Nothing

                            Using dtPartidas As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884967190) & IndiceDocumentoModelo, True)
                                ' Only lines whose first flag is 1 are checked. A counted line
                                ' whose code is not 5 clears blnTerminada. A code-5 line clears
                                ' blnTerminada when its third flag is 1, and clears blnAprobada
                                ' when that flag is nonzero.
                                For Each drwPartida As DataRow In dtPartidas.Rows
                                    If CByte(drwPartida.Item(ResourceStringDecoder.GetString(1884968281))) = 1 Then
                                        If CInt(drwPartida.Item(ResourceStringDecoder.GetString(1884948660))) = 5 Then
                                            If CByte(drwPartida.Item(ResourceStringDecoder.GetString(1884957554))) = 1 Then blnTerminada = False
                                            If Not CByte(drwPartida.Item(ResourceStringDecoder.GetString(1884957554))) = 0 And blnAprobada Then blnAprobada = False
                                        Else
                                            blnTerminada = False
                                        End If
                                    End If
                                Next
                            End Using

                            ' Example: with a null header flag and no counted lines, blnTerminada
                            ' stays true and blnAprobada false, so the result is OrdenEmbarque.
                            ' With the header flag at 1 and those same lines, the result is
                            ' Factura.
                            If blnTerminada = True And blnAprobada = False Then
                                objDocumento = dcTipoObjeto.OrdenEmbarque
                            Else
                                objDocumento = dcTipoObjeto.Factura
                            End If

                        Case Else
                            objDocumento = dcTipoObjeto.Factura

                    End Select
                End Using

            Case dcTipoObjeto.Factura : Return dcTipoObjeto.OrdenEmbarque
            Case dcTipoObjeto.TicketAtencion
                Using dtDatos As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884974763) & dcTipoObjeto.TicketAtencion & ResourceStringDecoder.GetString(1884974658) & IndiceDocumentoModelo, True)
                    ' Both columns are converted because And does not short-circuit. The ticket
                    ' moves to its conclusion only when the flag is 1 and the count is above zero.
                    If CByte(dtDatos.Rows(0).Item(ResourceStringDecoder.GetString(1884974647))) = 1 And CLng(dtDatos.Rows(0).Item(ResourceStringDecoder.GetString(1884974593))) > 0 Then
                        objDocumento = dcTipoObjeto.ConclusionTicketAtencion
                    Else
                        objDocumento = TipoDocumentoModelo
                    End If
                End Using

            Case dcTipoObjeto.Cliente : Return dcTipoObjeto.LaborVenta
            Case dcTipoObjeto.LaborVenta
                Using dtDatos As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884974612) & IndiceDocumentoModelo, True)
                    ' The byte column is read as a workflow value, and
                    ' DataQueries.ToObjectTypeFromWorkflow turns it into the object type.
                    objDocumento = DataQueries.ToObjectTypeFromWorkflow(CType(CByte(dtDatos.Rows(0).Item(ResourceStringDecoder.GetString(1884957520))), flFlujoTrabajo))
                End Using

            Case dcTipoObjeto.OrdenTrabajo
                Using dtDatos As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884967732) & IndiceDocumentoModelo, True)
                    ' A flag of 1 moves the work order to its conclusion. Otherwise the model type
                    ' is kept.
                    If CByte(dtDatos.Rows(0).Item(ResourceStringDecoder.GetString(1884967707))) = 1 Then
                        objDocumento = dcTipoObjeto.ConclusionOrdenTrabajo
                    Else
                        objDocumento = TipoDocumentoModelo
                    End If
                End Using

            Case dcTipoObjeto.Contrato
                Using dtDatos As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884975099) & IndiceDocumentoModelo, True)
                    ' The stored byte is compared with dcEstadoDocumento.Autorizado. Only an
                    ' authorized contract leads to an order.
                    If CByte(dtDatos.Rows(0).Item(ResourceStringDecoder.GetString(1884955010))) = dcEstadoDocumento.Autorizado Then
                        objDocumento = dcTipoObjeto.Pedido
                    Else
                        objDocumento = TipoDocumentoModelo
                    End If
                End Using

            Case dcTipoObjeto.OrdenCompra : Return dcTipoObjeto.Compra
            Case dcTipoObjeto.OrdenEmbarque
                Using dtDatos As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884967141) & IndiceDocumentoModelo, True)
                    ' A flag of 1 turns the shipment order into a delivery. Otherwise the model
                    ' type is kept.
                    If CByte(dtDatos.Rows(0).Item(ResourceStringDecoder.GetString(1884967116))) = 1 Then
                        objDocumento = dcTipoObjeto.Entrega
                    Else
                        objDocumento = TipoDocumentoModelo
                    End If
                End Using

            Case Else : Return TipoDocumentoModelo
        End Select

        ' Reached only from the query-based cases, each of which assigns objDocumento on every
        ' path. The direct mappings return early.
        Return objDocumento
    End Function

End Class
