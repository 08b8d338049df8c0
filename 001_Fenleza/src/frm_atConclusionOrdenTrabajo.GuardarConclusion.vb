' Saves the conclusion of a work order when the form's first button is pressed, writing a chain of
' related tables in a fixed order. First it secures a series and folio for a new record and reads
' the contract's counter index. Then it inserts or updates the header row and reads back its key
' into Indice. Every later step relies on that key: line items for contract conditions, the
' service order, the source document, the counter, item and material rows, the workflow step, an
' optional generated document and a client rotation check. It finishes by logging an event that
' depends on the object subtype. The steps share the form's state (Nuevo, Indice, ContractId,
' DocumentIndex, ContractConditionIndex and the three time pickers), so reordering them changes
' which keys each write sees.
Imports DrataLor.Estructuras
Imports DrataLor
Imports objCaptura.Captura

Partial Public Class frm_atConclusionOrdenTrabajo
    Inherits frmDatos

#Region " Guardar Modificaciones "

    ''' <summary>
    ''' Returns True when there is nothing to do or everything was written, and False only when
    ''' folio capture is cancelled or CrearDocumento fails. Any Boton value other than 1 falls
    ''' through to True without writing anything.
    ''' </summary>
    Private Function SaveWorkOrderConclusion(ByVal Boton As Long) As Boolean

        ' A button that is not in modifying state counts as a successful save, so the caller can
        ' carry on as if the data were stored.
        If Not ObtenerFichas().BotonModificando(Boton) Then Return True

        ' Stays 0 unless the contract row supplies a value, and is replaced by DefaultCounter
        ' further down when still 0.
        Dim lIndiceCargaEspera As Long

        Select Case Boton

            Case 1 ' Botón Guardar

                'Preguntar Folio
                Do While True
                    ' The loop repeats until a folio is accepted. An existing record leaves on the
                    ' first pass, so only new documents ever get a series and folio.
                    AppGlobals.Connection.HoraServidor()
                    If Not Nuevo Then Exit Do

                    'Capturar Folio
                    If Not GetFolioDocumento().MostrarFolioAutomatico(True, "", "") Then
                        ' Cancelling the folio dialog aborts the whole save before any row has
                        ' been written.
                        Return False
                    End If

                    'Asigna serie y folio
                    If AppGlobals.Connection.GuardarCodigoEntidad(dcTipoObjeto.DocumentoModelo, Empresa, GetFolioDocumento().Serie, GetFolioDocumento().Folio) Then
                        Exit Do
                    Else
                        ' When the series and folio cannot be stored, two commands run and the
                        ' loop asks for a folio again. The loop has no retry limit, so it ends
                        ' only on success or cancel.
                        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943712770), False)
                        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
                    End If
                Loop

                ' Registers the folio only for new records tied to a contract, using the trimmed
                ' text of the fifth text box and the service type index.
                If Nuevo AndAlso ContractId <> 0 Then
                    RegistrarFolio(ContractId, GetTextBox05().Text.Trim, IndiceTipoServicio)
                End If

                'Se obtiene los datos del contrato vigente
                Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943639869) & CStr(ContractId), True)
                    ' With no contract row, both the counter index and ContractConditionIndex keep
                    ' their current values.
                    If dt.Rows.Count > 0 Then
                        With dt.Rows(0)
                            lIndiceCargaEspera = CLng(.Item(StringTable.GetString(-943717558)))
                        End With
                        ' The current condition is looked up only when none is set yet.
                        ' Date.MinValue is passed for both dates.
                        If ContractConditionIndex = 0 Then
                            ContractConditionIndex = AppGlobals.Connection.IndiceCondicionContratoVigente(ContractId, Date.MinValue, Date.MinValue)
                        End If
                    End If
                End Using

                ' Example: a contract row holding 0 (or no row at all) leaves 0 here, so
                ' DefaultCounter is stored as the header's counter index.
                If lIndiceCargaEspera = 0 Then lIndiceCargaEspera = DefaultCounter

                'Guardar  Encabezado
                Dim dr As DataRow
                ' The header is read by its current Indice. A new record gets a fresh row
                ' appended, while an existing record edits the first returned row, which must
                ' exist.
                Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943639809) & CStr(Indice), StringTable.GetString(-943681577), True, True)

                    If Nuevo Then
                        dr = dt.NewRow
                        dt.Rows.Add(dr)
                        ' Defaults are applied immediately after the row is added, so every
                        ' explicit assignment below overrides them.
                        AppGlobals.Connection.ValoresPredeterminados(dt, dr)

                        dr.Item(StringTable.GetString(-943717296)) = Empresa
                        dr.Item(StringTable.GetString(-943716875)) = ClientId
                        dr.Item(StringTable.GetString(-943700982)) = lIndiceCargaEspera
                        dr.Item(StringTable.GetString(-943717850)) = dcTipoObjeto.DocumentoModelo
                        dr.Item(StringTable.GetString(-943715989)) = GetFolioDocumento().Serie
                        dr.Item(StringTable.GetString(-943715995)) = GetFolioDocumento().Folio
                        dr.Item(StringTable.GetString(-943714849)) = dcTipoObjeto.Cliente
                        ' Each moment is stored three ways: the full value, its date part, and the
                        ' text from FormatDateText. The same pattern repeats for each time picker
                        ' below.
                        dr.Item(StringTable.GetString(-943706937)) = ConclusionDate
                        dr.Item(StringTable.GetString(-943716328)) = ConclusionDate.Date
                        dr.Item(StringTable.GetString(-943704759)) = AppGlobals.FormatDateText(ConclusionDate)
                        dr.Item(StringTable.GetString(-943665329)) = LicenseManager.CurrentUser.ID
                        dr.Item(StringTable.GetString(-943704649)) = LicenseManager.CurrentUser.Nombre
                        dr.Item(StringTable.GetString(-943700673)) = GetPersonal().IndicePersonal
                        dr.Item(StringTable.GetString(-943693849)) = CLng(GetButton01().Tag)
                        dr.Item(StringTable.GetString(-943656568)) = IndiceAgente
                        dr.Item(StringTable.GetString(-943656548)) = IndiceDocumentoFlujo
                        dr.Item(StringTable.GetString(-943640443)) = ContractId
                        dr.Item(StringTable.GetString(-943640437)) = IndiceTipoServicio
                        ' A newly created header always starts in Monitoreando state. The source
                        ' document is moved to Concluido further down instead.
                        dr.Item(StringTable.GetString(-943687729)) = dcEstadoDocumento.Monitoreando
                        dr.Item(StringTable.GetString(-943699599)) = Quantity
                        dr.Item(StringTable.GetString(-943704795)) = CombinarFechaHora(GetSeleccionarHora01().Hora)
                        dr.Item(StringTable.GetString(-943693843)) = CombinarFechaHora(GetSeleccionarHora01().Hora).Date
                        dr.Item(StringTable.GetString(-943694227)) = AppGlobals.FormatDateText(CombinarFechaHora(GetSeleccionarHora01().Hora))
                        dr.Item(StringTable.GetString(-943699579)) = DocumentIndex
                        dr.Item(StringTable.GetString(-943699129)) = DocumentIndex
                        dr.Item(StringTable.GetString(-943665947)) = dcTipoObjeto.PresupuestoVentas
                        dr.Item(StringTable.GetString(-943687676)) = GetFolioDocumento().IndiceFolio
                        dr.Item(StringTable.GetString(-943699603)) = ContractIndex
                        dr.Item(StringTable.GetString(-943699609)) = ContractConditionIndex
                        dr.Item(StringTable.GetString(-943706931)) = ObjectSubType
                        dr.Item(StringTable.GetString(-943640417)) = CounterIndex

                    Else
                        dr = dt.Rows(0)
                    End If

                    ' These assignments run for both new and existing headers, so the responsible
                    ' person and the picker times are rewritten on every save.
                    dr.Item(StringTable.GetString(-943689321)) = IndiceResponsable
                    dr.Item(StringTable.GetString(-943715924)) = CombinarFechaHora(GetSeleccionarHora02().Hora)
                    dr.Item(StringTable.GetString(-943694197)) = CombinarFechaHora(GetSeleccionarHora02().Hora).Date
                    dr.Item(StringTable.GetString(-943637230)) = AppGlobals.FormatDateText(CombinarFechaHora(GetSeleccionarHora02().Hora))
                    dr.Item(StringTable.GetString(-943687687)) = CombinarFechaHora(GetSeleccionarHora03().Hora)
                    dr.Item(StringTable.GetString(-943687693)) = CombinarFechaHora(GetSeleccionarHora01().Hora)

                    ' The type, priority and status values come from column 2 of the selected
                    ' combo items, and are written only when the connection reports SerieEspecial.
                    If AppGlobals.Connection.SerieEspecial Then
                        dr.Item(StringTable.GetString(-943640008)) = CType(GetTypeCombo().SelectedItem, celValores).ColN(2)
                        dr.Item(StringTable.GetString(-943640014)) = CType(GetPriorityCombo().SelectedItem, celValores).ColN(2)
                        dr.Item(StringTable.GetString(-943639988)) = CType(GetStatusCombo().SelectedItem, celValores).ColN(2)
                    End If

                    ' Window fields are copied into the table before the save, so they are stored
                    ' in the same Guardar call as the values set above.
                    AppGlobals.Connection.GuardarCamposVentana(Me, Campos, dt, StringTable.GetString(-943639578), False)
                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

                    ' Indice is read back only after Guardar, so a new header's key is available
                    ' to the line items, the document, the materials and the workflow steps that
                    ' follow.
                    Indice = CLng(dr.Item(StringTable.GetString(-943717056)))
                    dr = Nothing
                End Using


                'Guarda la información de las partidas de la hoja de servicio
                If HasConditions And ContractId > 0 Then
                    ' Rows for this contract and header are loaded once, and each captured line is
                    ' then matched against them by its ID.
                    Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943637204) & CStr(ContractId) & StringTable.GetString(-943644780) & CStr(Indice), StringTable.GetString(-943681577), False, True)
                        For Each lx As capLinea In GetCaptura().Lineas
                            Dim ldr As DataRow
                            Dim rows() As DataRow = dt.Select(StringTable.GetString(-943637144) & CStr(lx.ID))
                            ' An unmatched line gets a new row keyed by contract, document, header
                            ' and line ID, stamped with the first picker time and typed as
                            ' Materiales. A matched line reuses only the first row found.
                            If rows.Length = 0 Then
                                ldr = dt.NewRow
                                dt.Rows.Add(ldr)
                                AppGlobals.Connection.ValoresPredeterminados(dt, ldr)

                                ldr.Item(StringTable.GetString(-943717296)) = ContractId
                                ldr.Item(StringTable.GetString(-943716875)) = DocumentIndex
                                ldr.Item(StringTable.GetString(-943700982)) = Indice
                                ldr.Item(StringTable.GetString(-943662848)) = lx.ID
                                ldr.Item(StringTable.GetString(-943718184)) = CombinarFechaHora(GetSeleccionarHora01().Hora)
                                ldr.Item(StringTable.GetString(-943714849)) = CombinarFechaHora(GetSeleccionarHora01().Hora).Date
                                ldr.Item(StringTable.GetString(-943714839)) = AppGlobals.FormatDateText(CombinarFechaHora(GetSeleccionarHora01().Hora))
                                ldr.Item(StringTable.GetString(-943714845)) = srTipoContadorAplicado.Materiales
                            Else
                                ldr = rows(0)
                            End If

                            ' The same line value is written to two columns and a fixed 1 to a
                            ' third, whether the row is new or existing.
                            ldr.Item(StringTable.GetString(-943715989)) = lx.Valor(StringTable.GetString(-943679553))
                            ldr.Item(StringTable.GetString(-943714819)) = lx.Valor(StringTable.GetString(-943679553))
                            ldr.Item(StringTable.GetString(-943696601)) = 1

                            ' Each row is saved before OrdenarContadores runs for that contract
                            ' and line, so the reordering sees the row just written. The final
                            ' Guardar after the loop passes True, unlike this per-line save.
                            AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), False)

                            AppGlobals.Connection.OrdenarContadores(ContractId, lx.ID, srTipoContadorAplicado.Materiales)

                            ldr = Nothing
                        Next

                        AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

                    End Using
                End If


                'Guardar Ordenes de servicio
                If Nuevo Or ReopenRequested Then

                    ' The whole block runs only for a new conclusion or a reopen request. The
                    ' service order row is read by the workflow document index and must exist.
                    Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943637145) & _
                       CStr(IndiceDocumentoFlujo), StringTable.GetString(-943637084), True, True)

                        Dim drOrden As DataRow
                        drOrden = dt.Rows(0)
                        ' Keeps the earliest start. Example: a stored 10:00 and a picker value of
                        ' 09:30 gives 09:30 and links DocumentIndex. A stored 11:00 with a nonzero
                        ' link and a picker value of 11:30 stays unchanged.
                        If CLng(drOrden.Item(StringTable.GetString(-943699573))) = 0 Or CDate(drOrden.Item(StringTable.GetString(-943715924))) > CombinarFechaHora(GetSeleccionarHora02().Hora) Then
                            drOrden.Item(StringTable.GetString(-943715924)) = CombinarFechaHora(GetSeleccionarHora02().Hora)
                            drOrden.Item(StringTable.GetString(-943694197)) = CombinarFechaHora(GetSeleccionarHora02().Hora).Date
                            drOrden.Item(StringTable.GetString(-943637230)) = AppGlobals.FormatDateText(CombinarFechaHora(GetSeleccionarHora02().Hora))
                            drOrden.Item(StringTable.GetString(-943699573)) = DocumentIndex
                        End If
                        ' Keeps the latest end. Example: a stored 15:00 and a picker value of
                        ' 16:00 gives 16:00, while a picker value of 14:00 leaves 15:00.
                        If CDate(drOrden.Item(StringTable.GetString(-943687693))) < CombinarFechaHora(GetSeleccionarHora01().Hora) Then
                            drOrden.Item(StringTable.GetString(-943687693)) = CombinarFechaHora(GetSeleccionarHora01().Hora)
                        End If
                        drOrden = Nothing

                        AppGlobals.Connection.Guardar(StringTable.GetString(-943637084), True)

                    End Using

                    ' The source document is marked Concluido and linked to this header's Indice.
                    ' Its personnel, contract, service type, condition and counter fields are
                    ' filled only when they are still 0, so earlier values survive a reopen.
                    Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943637043) & _
                       CStr(DocumentIndex), StringTable.GetString(-943637440), True, True)

                        Dim drDocumento As DataRow
                        drDocumento = dt.Rows(0)
                        If CLng(drDocumento.Item(StringTable.GetString(-943700673))) = 0 Then
                            drDocumento.Item(StringTable.GetString(-943700673)) = GetPersonal().IndicePersonal
                        End If
                        ' Tag of the first button must hold a value CLng can convert, or the save
                        ' stops with an exception at this point.
                        drDocumento.Item(StringTable.GetString(-943693849)) = CLng(GetButton01().Tag)
                        drDocumento.Item(StringTable.GetString(-943687729)) = dcEstadoDocumento.Concluido
                        drDocumento.Item(StringTable.GetString(-943704795)) = CombinarFechaHora(GetSeleccionarHora01().Hora)
                        drDocumento.Item(StringTable.GetString(-943693843)) = CombinarFechaHora(GetSeleccionarHora01().Hora).Date
                        drDocumento.Item(StringTable.GetString(-943694227)) = AppGlobals.FormatDateText(CombinarFechaHora(GetSeleccionarHora01().Hora))
                        drDocumento.Item(StringTable.GetString(-943715924)) = CombinarFechaHora(GetSeleccionarHora02().Hora)
                        drDocumento.Item(StringTable.GetString(-943694197)) = CombinarFechaHora(GetSeleccionarHora02().Hora).Date
                        drDocumento.Item(StringTable.GetString(-943637230)) = AppGlobals.FormatDateText(CombinarFechaHora(GetSeleccionarHora02().Hora))
                        drDocumento.Item(StringTable.GetString(-943687687)) = CombinarFechaHora(GetSeleccionarHora03().Hora)
                        drDocumento.Item(StringTable.GetString(-943687693)) = CombinarFechaHora(GetSeleccionarHora01().Hora)
                        drDocumento.Item(StringTable.GetString(-943699573)) = Indice
                        If CLng(drDocumento.Item(StringTable.GetString(-943640443))) = 0 Then
                            drDocumento.Item(StringTable.GetString(-943640443)) = ContractId
                        End If
                        If CLng(drDocumento.Item(StringTable.GetString(-943640437))) = 0 Then
                            drDocumento.Item(StringTable.GetString(-943640437)) = IndiceTipoServicio
                        End If
                        If CLng(drDocumento.Item(StringTable.GetString(-943699609))) = 0 Then
                            drDocumento.Item(StringTable.GetString(-943699609)) = ContractConditionIndex
                        End If
                        If CLng(drDocumento.Item(StringTable.GetString(-943700982))) = 0 Then
                            drDocumento.Item(StringTable.GetString(-943700982)) = lIndiceCargaEspera
                        End If
                        ' A fixed 1 is stored together with the first picker time and its date, in
                        ' the same columns used for the counter row below.
                        drDocumento.Item(StringTable.GetString(-943665152)) = 1
                        drDocumento.Item(StringTable.GetString(-943714562)) = CombinarFechaHora(GetSeleccionarHora01().Hora)
                        drDocumento.Item(StringTable.GetString(-943637393)) = CombinarFechaHora(GetSeleccionarHora01().Hora).Date
                        drDocumento = Nothing

                        AppGlobals.Connection.Guardar(StringTable.GetString(-943637440), True)

                    End Using

                    ' The counter row selected by CounterIndex gets the same first picker time and
                    ' date as the document.
                    Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943637383) & _
                       CStr(CounterIndex), StringTable.GetString(-943637335), True, True)

                        Dim drContador As DataRow
                        drContador = dt.Rows(0)
                        drContador.Item(StringTable.GetString(-943714562)) = CombinarFechaHora(GetSeleccionarHora01().Hora)
                        drContador.Item(StringTable.GetString(-943637393)) = CombinarFechaHora(GetSeleccionarHora01().Hora).Date
                        drContador = Nothing

                        AppGlobals.Connection.Guardar(StringTable.GetString(-943637335), True)

                    End Using

                    ' Every item row of DocumentIndex whose code is one of 201, 202, 204, 210 or
                    ' 214 gets the chosen personnel index.
                    Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943637302) & CStr(201) & _
                       StringTable.GetString(-943717017) & CStr(202) & _
                       StringTable.GetString(-943717017) & CStr(204) & _
                       StringTable.GetString(-943717017) & CStr(210) & _
                       StringTable.GetString(-943717017) & CStr(214) & _
                       StringTable.GetString(-943636735) & CStr(DocumentIndex), StringTable.GetString(-943681577), True, True)

                        For Each drPartida As DataRow In dt.Rows
                            drPartida.Item(StringTable.GetString(-943636718)) = GetPersonal().IndicePersonal
                        Next

                        AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                    End Using

                    Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943636692) & CStr(IndiceDocumentoFlujo) & _
                       StringTable.GetString(-943708889) & CStr(602) & StringTable.GetString(-943636616), True)

                        ' When the first returned row holds 0 for the flow index combined with
                        ' code 602, a command runs for the same flow index.
                        If CLng(dt.Rows(0).Item(StringTable.GetString(-943711212))) = 0 Then
                            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943636595) & CStr(IndiceDocumentoFlujo) & StringTable.GetString(-943703518), False)
                        End If
                    End Using

                    ' A new conclusion finishes the current workflow step, passing True only for
                    ' PresupuestoVentas documents. A reopen instead suspends the earlier processes
                    ' of the document-model start line.
                    If Nuevo Then
                        Select Case ObjectType
                            Case dcTipoObjeto.PresupuestoVentas
                                FinalizarPaso(True)
                            Case Else
                                FinalizarPaso(False)
                        End Select

                    Else
                        ' The workflow line object is disposed right after use, so it is not kept
                        ' past this call.
                        Dim aflUnico As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
                        aflUnico.DesactivarProcesosAnteriores(flEstadoPaso.Suspendido)
                        aflUnico.Dispose()
                        aflUnico = Nothing
                    End If

                    ' Only PresupuestoVentas documents create a follow-up document. If that fails,
                    ' the function returns False although every write above has already been
                    ' saved.
                    Select Case ObjectType

                        Case dcTipoObjeto.PresupuestoVentas
                            If Not CrearDocumento(ContractIndex, lIndiceCargaEspera) Then Return False
                    End Select

                    'Se actualizan los materiales con el indice del documento
                    Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943636569) & CStr(201) & _
                       StringTable.GetString(-943717017) & CStr(202) & _
                       StringTable.GetString(-943717017) & CStr(210) & _
                       StringTable.GetString(-943717017) & CStr(204) & _
                       StringTable.GetString(-943636735) & CStr(DocumentIndex), StringTable.GetString(-943636486), True, True)

                        ' Relation rows for codes 201, 202, 210 and 204 of DocumentIndex are
                        ' pointed at the header's Indice. Code 214, which the personnel update
                        ' above includes, is not part of this set.
                        For Each drRelacion As DataRow In dt.Rows
                            drRelacion.Item(StringTable.GetString(-943636990)) = Indice
                        Next

                        AppGlobals.Connection.Guardar(StringTable.GetString(-943636486), True)
                    End Using

                    ' The condition's date and index are read first, and EstadoDocumento then
                    ' decides whether the condition has expired.
                    If ContractConditionIndex > 0 Then
                        Dim fechaCondicion As Date
                        Dim indiceCondicion As Long
                        Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943636964) & CStr(ContractConditionIndex), True)
                            Dim drCondicion As DataRow
                            drCondicion = dt.Rows(0)
                            fechaCondicion = CDate(drCondicion.Item(StringTable.GetString(-943714845)))
                            indiceCondicion = CLng(drCondicion.Item(StringTable.GetString(-943662848)))
                            drCondicion = Nothing
                        End Using

                        ' estado starts as Vigente and is compared after the call, so the client
                        ' rotation is assigned only when the call sets it to Vencido.
                        Dim estado As dcEstadoDocumento = dcEstadoDocumento.Vigente
                        AppGlobals.Variables.EstadoDocumento(AppGlobals.Connection, estado, "", Nothing, Nothing, fechaCondicion, ContractConditionIndex)
                        If estado = dcEstadoDocumento.Vencido Then
                            ' The rotation is recorded under the technical-attention workflow with
                            ' ServicioConcluido, using the condition index read above.
                            ClientRotationService.AsignarRotacionCliente(Empresa, flFlujoTrabajo.AtencionTecnica, grRotacionCliente.ServicioConcluido, ClientId, indiceCondicion, "", AppGlobals.Connection)
                        End If
                    End If

                End If


                'Grabar evento
                Select Case ObjectSubType
                    ' Events are written on every save, not only for new records. A FalloPropio
                    ' conclusion logs a concluded authorization-request activity on the service
                    ' order, with text built from the caption, the first button's text and the
                    ' second picker time.
                    Case dcSubTipoObjeto.FalloPropio
                        Dim solicitante As String
                        solicitante = StringTable.GetString(-943636920) & ConclusionCaption & StringTable.GetString(-943636872) & GetButton01().Text & StringTable.GetString(-943636861) & AppGlobals.Functions.Formato(CombinarFechaHora(GetSeleccionarHora02().Hora), tvTipoCampo.chrHora, 0, True, False)
                        AppGlobals.Connection.CrearEventoProveedorServicio(IndiceDocumentoFlujo, dcTipoObjeto.OrdenServicio, 0, srTipoProceso.SolicitudAutorizaciones, acTipoActividad.Concluyo, solicitante)

                    ' A VisitaInstalacion conclusion logs a partial-percentage activity against
                    ' the PresupuestoVentas document. Any other subtype logs nothing.
                    Case dcSubTipoObjeto.VisitaInstalacion
                        AppGlobals.Connection.CrearEventoProveedorServicio(DocumentIndex, dcTipoObjeto.PresupuestoVentas, 0, srTipoProceso.Documentos, acTipoActividad.PorcentajeParcial, "")
                End Select
        End Select


        ' Reached after a completed save and for every Boton value other than 1.
        Return True

    End Function


#End Region

End Class
