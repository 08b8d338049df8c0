' Fills the document entry form for button index 1, either as a new capture (optionally seeded
' from an existing record whose id is in AgreedPriceId) or as an existing capture read by Indice.
' Each path reads a header row through AppGlobals.Connection.Consultar, copies its columns into
' controls and private fields, and derives the object sub-type. It then builds or replaces the
' workflow line (clsLineaFlujoTrabajo), which the later toolbar and permission rules read. The
' existing-capture path also rebuilds the grid one row at a time, attaching a celPartida to each
' line and colouring cells by discount, stock and visibility. ObtenerFichas().BotonCargado
' prevents a second load, and the panel 16 and 18 rules at the end run on every call that gets
' past that guard.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

#Region "Métodos usados internamente por los controles de datos"
    ''' <summary>
    ''' Loads the data behind entry button indiceBoton; only index 1 has loading logic. In
    ''' new-capture mode any other index falls straight through to the final panel rules. In
    ''' existing-capture mode any other index only marks the button loaded and not modifying. The
    ''' method reads _objectType, Nuevo, AgreedPriceId, ObjectSubType and Indice as inputs, so they
    ''' must hold their values before the call.
    ''' </summary>
    Private Sub LoadDocument(ByVal indiceBoton As Long)
        ' Once a button is flagged loaded, the whole method is skipped, including the panel 16 and
        ' 18 rules at the end, so BotonCargado must be cleared before a later call can reload
        ' anything.
        If ObtenerFichas().BotonCargado(indiceBoton) Then Exit Sub

        ' New capture: nothing is read by Indice. An optional source record (AgreedPriceId > 0)
        ' supplies the header values; otherwise the controls are reset to zero.
        If Nuevo Then
            If indiceBoton = 1 Then
                If _objectType = dcTipoObjeto.Factura Then
                    ' Invoices get their folio here with no series. The later folio step skips
                    ' Factura unless the retention sub-type applies, in which case the folio is
                    ' loaded a second time with the series from payment-form slot 7.
                    GetDocumentFolioControl().CargarNuevo(DocumentoEnlace, String.Empty, String.Empty)
                End If

                ' Reset before any seeding so a concept left over from a previous capture does not
                ' survive; the seeded path may overwrite it from the source row.
                GetConceptDocument().IndiceConceptoDocumento = 0

                ' Exchange rate carried over from the source document. It stays 0 when nothing is
                ' seeded and is used near the end of this branch as the IndiceMoneda argument when
                ' the initial currency is reassigned.
                Dim xTipoCambioAnterior As Decimal = 0

                ' lleno el tipo de complemento existente y el complemento asociado
                _complementType = New clsTipoComplemento()
                ' Fresh objects are created first so values from an earlier capture cannot leak.
                ' This also gives the relation step near the end of this branch an object to call
                ' BorrarRelacion or AgregarRelacion on, even when no source record is read.
                _fiscalComplement = New clsComplementoFiscal()

                ' A positive AgreedPriceId means the new capture is seeded from an existing
                ' record; the query prefix depends on ObjectSubType, and the id is appended as
                ' text.
                If AgreedPriceId > 0 Then
                    ' obtengo la lectura del objeto
                    Dim xSql As String = String.Empty

                    ' ObjectSubType still holds the caller's source type here. It is overwritten
                    ' from the row further down, so every test on it before that point sees the
                    ' caller's value. Only type 212 records the id in SourceDocumentId, which the
                    ' Pedido contact lookup needs later.
                    Select Case ObjectSubType
                        Case 212
                            xSql = StringDecoder.GetString(-943512620) & CStr(AgreedPriceId)
                            SourceDocumentId = AgreedPriceId
                        Case 602
                            xSql = StringDecoder.GetString(-943510182) & CStr(AgreedPriceId)
                        Case Else
                            xSql = StringDecoder.GetString(-943510392) & CStr(AgreedPriceId)
                    End Select

                    ' Rows(0) is read without a count check, so the source id must match a row; an
                    ' empty result raises an exception before any control is touched.
                    Using xRs As DataTable = AppGlobals.Connection.Consultar(xSql, True)
                        Dim xRow As DataRow = xRs.Rows(0)

                        ' Discount amount and the second rate are copied straight from the source
                        ' row into fields.
                        _discountAmount = CDec(xRow(StringDecoder.GetString(-943510001)))
                        _rateTwo = CDec(xRow(StringDecoder.GetString(-943509991)))

                        ' vehículo
                        GetVehicleTextBox().Text = CStr(xRow(StringDecoder.GetString(-943717840)))
                        ' ReferenceIndex is copied from the source. The vehicle text just set
                        ' decides, further down, whether Panel11 is shown for types other than
                        ' quote, order and invoice.
                        ReferenceIndex = CLng(xRow(StringDecoder.GetString(-943509997)))
                        ' cargo el ID en el Tag para que el evento del campo cargue el nombre completo
                        GetButton01().Tag = CLng(xRow(StringDecoder.GetString(-943686522)))
                        ' Text is filled here from the same id column through
                        ' MostrarNombreContacto, so Tag and Text agree after loading.
                        GetButton01().Text = AppGlobals.Variables.MostrarNombreContacto(AppGlobals.Connection, CLng(xRow(StringDecoder.GetString(-943686522))))

                        ' The context keys are copied as they are; a positive ContextKeyTwo later
                        ' makes a toolbar button visible.
                        ContextKeyTwo = CLng(xRow(StringDecoder.GetString(-943699129)))
                        ContextKeySix = CLng(xRow(StringDecoder.GetString(-943536550)))
                        ContextKeyThree = CLng(xRow(StringDecoder.GetString(-943636990)))
                        ContextKeyFive = CLng(xRow(StringDecoder.GetString(-943636718)))

                        ' cliente
                        GetCustomerCodeControl().IndiceCliente = CLng(xRow(StringDecoder.GetString(-943716875)))
                        GetCustomerCodeControl().IndiceDireccion = CLng(xRow(StringDecoder.GetString(-943700982)))
                        ' Client and address indexes are both set before MostrarGuardar(False,
                        ' False), so the customer control works with the seeded pair.
                        GetCustomerCodeControl().MostrarGuardar(False, False)

                        ' forma de pago
                        GetPaymentFormControl().IndiceFormaPago = CLng(xRow(StringDecoder.GetString(-943685690)))
                        ' personal
                        GetPersonalControl().IndicePersonal = CLng(xRow(StringDecoder.GetString(-943508317)))

                        ' Derives the private sub-type from the caller's source type. Example:
                        ' source 212 with a payment form whose TipoCredito is 3 gives 2, and any
                        ' other credit type gives 6. Source 602 gives 3 for Pedido and 11 for
                        ' Cotizacion, and leaves the sub-type unchanged for other types.
                        If ObjectSubType = 212 Then
                            If GetPaymentFormControl().TipoCredito = 3 Then
                                _objectSubType = 2
                            Else
                                _objectSubType = 6
                            End If
                        ElseIf ObjectSubType = 602 Then
                            If _objectType = dcTipoObjeto.Pedido Then
                                _objectSubType = 3
                            ElseIf _objectType = dcTipoObjeto.Cotizacion Then
                                _objectSubType = 11
                            End If
                        ElseIf _objectType = dcTipoObjeto.DevolucionProductoIncluido And CLng(xRow(StringDecoder.GetString(-943714562))) = 2 Then
                            ' LineaFlujoTrabajo must be non-null here, because its start process
                            ' index is read; the probe object is disposed right after the search.
                            Dim xProcSinCaptura As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)

                            If Not xProcSinCaptura.BuscarTipoDocumentoModeloAnterior(204, True) Then
                                _objectSubType = 5
                                _objectType = dcTipoObjeto.DevolucionProductoIncluido
                            Else
                                _objectSubType = CType(xRow(StringDecoder.GetString(-943714562)), dcSubTipoObjeto)
                            End If

                            xProcSinCaptura.Dispose()
                        Else
                            ' Default case: the sub-type is taken from the row's column unchanged.
                            _objectSubType = CType(xRow(StringDecoder.GetString(-943714562)), dcSubTipoObjeto)
                        End If

                        ' From here on, ObjectSubType is the type stored in the source row, not
                        ' the caller's. The ORIGEN and MONEDA selections, the column-title rule
                        ' and the tax loading below all test this new value.
                        ObjectSubType = CType(xRow(StringDecoder.GetString(-943717850)), dcTipoObjeto)

                        '*************** ORIGEN ***************
                        Select Case _objectType
                            ' IsModifying is raised only for the listed pairs: Pedido from 201 or
                            ' 212, Factura from 202, and OrdenEmbarque from 202 or 204. Other
                            ' pairs leave it as it was.
                            Case dcTipoObjeto.Pedido
                                If ObjectSubType = 201 Then
                                    IsModifying = True
                                End If

                                If ObjectSubType = 212 Then
                                    IsModifying = True
                                End If

                            Case dcTipoObjeto.Factura
                                If ObjectSubType = 202 Then
                                    IsModifying = True
                                End If

                            Case dcTipoObjeto.OrdenEmbarque
                                If ObjectSubType = 202 Then
                                    IsModifying = True
                                End If

                                If ObjectSubType = 204 Then
                                    IsModifying = True
                                End If

                        End Select

                        '*************** MONEDA ***************
                        Select Case ObjectSubType
                            ' For type 201, the currency is set with the row's rate, but the
                            ' carried rate is then looked up with MostrarTipoCambio by currency id
                            ' instead of taken from the row. Every other type keeps the rate
                            ' stored in the row.
                            Case 201
                                GetCurrencyDisplayControl().IndiceMoneda(CDec(xRow(StringDecoder.GetString(-943717442)))) = CLng(xRow(StringDecoder.GetString(-943509954)))

                                ' obtengo el tipo de cambio en los documentos capturados
                                xTipoCambioAnterior = AppGlobals.Variables.MostrarTipoCambio(AppGlobals.Connection, CLng(xRow(StringDecoder.GetString(-943509954))))
                            Case Else
                                GetCurrencyDisplayControl().IndiceMoneda(CDec(xRow(StringDecoder.GetString(-943717442)))) = CLng(xRow(StringDecoder.GetString(-943509954)))

                                xTipoCambioAnterior = CDec(xRow(StringDecoder.GetString(-943717442)))
                        End Select

                        ' Hiding the visibility panel and clearing PaymentFormChanged also affects
                        ' the panel 16 rule at the end of the method, which reads
                        ' PaymentFormChanged.
                        If _objectType = dcTipoObjeto.PresupuestoDocumento Then
                            GetVisibilityPanel().Visible = False
                            PaymentFormChanged = False
                        End If

                        ' VB And is not short-circuit. One grid column's title is replaced with a
                        ' localized text only when the row type is 202 and the form is not a
                        ' Pedido.
                        If ObjectSubType = 202 And Not _objectType = dcTipoObjeto.Pedido Then
                            GetCapturaControl().TituloColumna(StringDecoder.GetString(-943678879)) = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 19, String.Empty)
                        End If

                        ' The stored amount is divided by the display control's TipoCambio; for
                        ' example, 1160 with TipoCambio 20 gives 58. A zero TipoCambio makes this
                        ' Decimal division throw.
                        _principalAmount = CDec(xRow(StringDecoder.GetString(-943714825))) / GetCurrencyDisplayControl().TipoCambio

                        ' capturador
                        AgreedPriceId = CLng(xRow(StringDecoder.GetString(-943717056)))

                        ' Observations are read with the row's type and the capturer id assigned
                        ' just above, so that assignment must come first.
                        GetObservationsTextBox().Text = AppGlobals.Connection.LeerObservaciones(ObjectSubType, AgreedPriceId)
                        If ContextKeyTwo > 0 Then
                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943639440), True, True)
                        End If

                        ' A byte of 1 checks the box; any other value clears it.
                        GetCheckBox01().Checked = CBool(IIf(CByte(xRow(StringDecoder.GetString(-943714613))) = 1, True, False))

                        Select Case _objectType
                            Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                                ' The complement-type text is parsed only when it is not null.
                                ' Retention complement slot 3 is then read if present; otherwise
                                ' the retention holder is cleared.
                                If Not xRow.IsNull(StringDecoder.GetString(-943714704)) Then

                                    _complementType = clsTipoComplemento.ObtenerObjeto(CStr(xRow(StringDecoder.GetString(-943714704))))

                                    If _complementType.ExisteTipoComplemento(3) Then
                                        _retentionComplement = clsComplementoRetencionIVA6.ObtenerObjeto(_complementType.ObtenerCadenaComplemento(3))
                                    Else
                                        _retentionComplement = Nothing
                                    End If
                                End If

                                ' capturo el concepto de documento
                                GetConceptDocument().IndiceConceptoDocumento = CLng(xRow(StringDecoder.GetString(-943603601)))

                                ' lectura del complemento
                                If Not xRow.IsNull(StringDecoder.GetString(-943509949)) Then
                                    ' Null and empty complement text are both skipped, which
                                    ' leaves the fresh object created at the start of the branch.
                                    If CStr(xRow(StringDecoder.GetString(-943509949))).Length > 0 Then

                                        _fiscalComplement = clsComplementoFiscal.ObtenerObjeto(CStr(xRow(StringDecoder.GetString(-943509949))))

                                        ' borro todas las relaciones previas
                                        _fiscalComplement.BorrarRelacion()

                                        ' A default caption is set first; it is replaced only when
                                        ' the complement carries a non-empty issuer account.
                                        GetFiscalComplementButton().Text = StringDecoder.GetString(-943544565)

                                        If _fiscalComplement.CuentaEmisor IsNot Nothing Then
                                            If _fiscalComplement.CuentaEmisor.Length <> 0 Then
                                                ' When the payment form requires client payment, the
                                                ' caption shows bank and account joined by a
                                                ' separator, and the button is enabled. Otherwise it
                                                ' shows the catalog description of the payment form,
                                                ' and Enabled is left as it was.
                                                If clsComplementoFiscal.RequierePagoCliente(_fiscalComplement.FormaPago) Then
                                                    GetFiscalComplementButton().Text = _fiscalComplement.BancoEmisor & StringDecoder.GetString(-943711179) & _fiscalComplement.CuentaEmisor
                                                    GetFiscalComplementButton().Enabled = True
                                                Else
                                                    GetFiscalComplementButton().Text = clsIdiomas.MostrarCatalogoFiscal(AppGlobals.Connection, StringDecoder.GetString(-943693368), _fiscalComplement.FormaPago, String.Empty, False)
                                                End If
                                            End If
                                        End If

                                        ' Both fiscal code controls are synced to the parsed
                                        ' complement, even when no account caption was set.
                                        GetFiscalCatalog().CodigoFiscal = _fiscalComplement.UsoCFDI
                                        GetCatalogControl().CodigoFiscal = _fiscalComplement.FormaPago

                                    End If
                                End If

                            ' Customer returns take their complement from the earlier 204 model
                            ' document of the current workflow process rather than from the source
                            ' row, and any previous relations on it are cleared.
                            Case dcTipoObjeto.DevolucionCliente
                                Dim xProcSinCaptura As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)

                                If xProcSinCaptura.BuscarTipoDocumentoModeloAnterior(204, True) Then
                                    Using RsAutomatico As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943509921) & CStr(xProcSinCaptura.IndiceDocumentoModelo), True)
                                        ' Unlike the main source query, this lookup checks the row
                                        ' count, so a missing model record simply leaves the fresh
                                        ' complement in place.
                                        If RsAutomatico.Rows.Count > 0 Then
                                            Dim AutomaticoRow As DataRow = RsAutomatico.Rows(0)
                                            If Not AutomaticoRow.IsNull(StringDecoder.GetString(-943714727)) Then

                                                If CStr(AutomaticoRow(StringDecoder.GetString(-943714727))).Length > 0 Then

                                                    _fiscalComplement = clsComplementoFiscal.ObtenerObjeto(CStr(AutomaticoRow(StringDecoder.GetString(-943714727))))

                                                    ' borro todas las relaciones previas
                                                    _fiscalComplement.BorrarRelacion()

                                                End If
                                            End If
                                            AutomaticoRow = Nothing
                                        End If
                                    End Using
                                End If

                                ' The probe line is disposed whether or not the 204 document was
                                ' found.
                                xProcSinCaptura.Dispose()
                        End Select

                        ' Only the local reference is dropped; the table is still open inside the
                        ' Using block, so the tax loading below can still read its first row.
                        xRow = Nothing
                        ' Taxes come from the source row only for types 204 and 210; any other
                        ' type passes Nothing to LoadTaxes.
                        Select Case ObjectSubType
                            Case 204, 210
                                LoadTaxes(xRs.Rows(0))
                            Case Else
                                LoadTaxes(Nothing)
                        End Select

                        Select Case _objectType
                            Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                                ' Sets one grid column's editability code to 5 for quotes, orders
                                ' and invoices; the same value 5 is applied further on to other
                                ' cells, such as the tracking cell when there is nothing to track.
                                GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943512682)) = 5
                        End Select

                        ' Runs last in the seeded block, after currency and client are set. The
                        ' new-capture path passes True and an empty string; the existing path
                        ' passes False and a value from the row.
                        PrepareClientData(True, String.Empty)
                    End Using

                    ' establezco la fecha
                    If IsSpecialSeries() Then
                        ' For the special series, extra grid columns are added and both date
                        ' buttons start at the current time, with Tag holding the DateTime and
                        ' Text its format-7 text.
                        AddGridColumns()
                        GetFirstDateButton().Tag = Now
                        GetFirstDateButton().Text = AppGlobals.Functions.Formato(Now, 7, 0, True, False)
                        GetSecondDateButton().Tag = Now
                        GetSecondDateButton().Text = AppGlobals.Functions.Formato(Now, 7, 0, True, False)
                    End If
                Else
                    ' No source: taxes are loaded without a row, ObjectSubType is set to 0, and
                    ' currency and payment form are reset, so every later test on ObjectSubType in
                    ' this branch sees 0.
                    LoadTaxes(Nothing)
                    ObjectSubType = 0

                    GetCurrencyDisplayControl().IndiceMoneda(0) = 0
                    GetPaymentFormControl().IndiceFormaPago = 0

                    Select Case _objectType
                        ' Quotes and PresupuestoDocumento default the staff member to the current
                        ' user for this Empresa; every other type starts with 0.
                        Case dcTipoObjeto.Cotizacion, dcTipoObjeto.PresupuestoDocumento ' Nota de credito
                            GetPersonalControl().IndicePersonal = LicenseManager.CurrentUser.IndicePersonal(Empresa)
                        Case Else
                            GetPersonalControl().IndicePersonal = 0
                    End Select

                    ' The second staff member, client code and contact Tag are cleared so no
                    ' values from a prior capture remain.
                    GetSecondPersonalControl().IndicePersonal = 0
                    GetClientCode().IndiceCliente = 0
                    GetButton01().Tag = 0

                    If IsSpecialSeries() Then
                        AddGridColumns()
                        GetFirstDateButton().Tag = Now
                        GetFirstDateButton().Text = AppGlobals.Functions.Formato(Now, 7, 0, True, False)
                        GetSecondDateButton().Tag = Now
                        GetSecondDateButton().Text = AppGlobals.Functions.Formato(Now, 7, 0, True, False)
                    End If
                End If

                Select Case _objectType
                    Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura, dcTipoObjeto.DevolucionCliente ' clientes, proveedores, proveedores servicios
                        ' Tag mirrors visibility as a byte, 1 or 0, because the extras-panel rule
                        ' later converts each Tag with CByte instead of reading Visible.
                        GetPanel13().Visible = _isReady
                        GetPanel13().Tag = CByte(IIf(_isReady, 1, 0))
                    Case Else
                        GetPanel13().Visible = False
                        GetPanel13().Tag = 0
                End Select

                ' Reached only when the row's type is 602, since the unseeded path has set
                ' ObjectSubType to 0; the staff member is then forced to the current user.
                If ObjectSubType = 602 Then
                    GetPersonalControl().IndicePersonal = LicenseManager.CurrentUser.IndicePersonal(Empresa)
                End If

                ' asigno la fecha de la captura
                GetLabel09().Text = AppGlobals.Functions.Formato(Now, 7, 0, True, False)
                ' The capture date label keeps the DateTime in Tag and the format-7 text in Text.
                GetLabel09().Tag = Now

                ' With the retention sub-type, the document concept and folio series both come
                ' from payment-form slot 7. Otherwise the concept is 0 and the folio is loaded
                ' without a series, skipping Factura because its folio was loaded at the start.
                If HasRetentionSubtype() Then
                    GetDocumentConceptControl().IndiceConceptoDocumento = GetPaymentFormControl().IndiceConcepto(7)
                    ' asigno el folio de documento
                    GetDocumentFolioControl().CargarNuevo(DocumentoEnlace, String.Empty, GetPaymentFormControl().SerieDocumento(7))
                Else
                    If Not _objectType = dcTipoObjeto.Factura Then
                        GetDocumentFolioControl().CargarNuevo(DocumentoEnlace, String.Empty, String.Empty)
                    End If
                    GetDocumentConceptControl().IndiceConceptoDocumento = 0
                End If

                ' ConfigureButtons runs before the load flags are set and before any lines are
                ' loaded.
                ConfigureButtons(1)

                ' ******************** COMIENZO PARTIDAS ********************

                ' permito que se pueda modificar la captura
                ObtenerFichas().BotonModificando(1) = (AgreedPriceId > 0)
                ' The button is marked loaded here, before the lines load, and marked modifying
                ' only when the capture was seeded.
                ObtenerFichas().BotonCargado(1) = True

                ' Resets the tax total array to two zeroed elements, indexes 0 and 1.
                ReDim _taxAmounts(1)

                ' Seeded captures load their lines through LoadDocumentLines; otherwise the three
                ' totals start at zero.
                If AgreedPriceId > 0 Then
                    ' cargo las partidas de facturación
                    LoadDocumentLines()
                Else
                    _principalAmount = 0
                    _discount = 0
                    DocumentTotal = 0
                End If

                ' A new capture always starts as Pendiente.
                _documentState = dcEstadoDocumento.Pendiente
                ' With no usable workflow line, a new one is created for this client: returns pass
                ' 2 as the fourth argument and every other type passes 1. When a line already
                ' exists, it is advanced according to the document type instead.
                If LineaFlujoTrabajo Is Nothing OrElse LineaFlujoTrabajo.SinProceso Then
                    Select Case _objectType
                        Case dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido
                            LineaFlujoTrabajo = New clsLineaFlujoTrabajo(Empresa, 1, 2, 2, _objectType, GetCustomerCodeControl().IndiceCliente, AppGlobals.Connection)
                        Case Else
                            LineaFlujoTrabajo = New clsLineaFlujoTrabajo(Empresa, 1, 2, 1, _objectType, GetCustomerCodeControl().IndiceCliente, AppGlobals.Connection)
                    End Select
                Else
                    Select Case _objectType
                        Case dcTipoObjeto.Cotizacion
                            LineaFlujoTrabajo.AvanzarDocumento(201)
                        Case dcTipoObjeto.Pedido
                            ' xAvanzar starts at 1 so the generic advance at the end of this case
                            ' runs; branches that have already advanced to 202 set it to 0 to
                            ' avoid a second advance.
                            Dim xAvanzar As Byte = 1

                            ' An order built from type 202 advances straight to 202 and skips the
                            ' generic advance.
                            If _objectType = dcTipoObjeto.Pedido And ObjectSubType = 202 Then
                                LineaFlujoTrabajo.AvanzarDocumento(202)
                                xAvanzar = 0
                            ElseIf _objectSubType = 11 Then
                                ' Sub-type 11 advances to 202 only if a 602 model precedes it.
                                ' When PedidoVenta is not 1, the generic advance also runs, so the
                                ' line is advanced twice.
                                If LineaFlujoTrabajo.BuscarTipoDocumentoModeloAnterior(602, True) Then
                                    LineaFlujoTrabajo.AvanzarDocumento(202)
                                    ' restrinjo el avance del documento solo en pedidos de venta de mostrador
                                    If LineaFlujoTrabajo.PedidoVenta = 1 Then
                                        xAvanzar = 0
                                    End If
                                End If
                            ElseIf LineaFlujoTrabajo.FlujoTrabajo = flFlujoTrabajo.AtencionCliente Then
                                ' In the customer-service flow, the 202 advance is skipped when
                                ' the type is 201 or the model is ConclusionTicketAtencion; in
                                ' those cases the generic advance runs instead.
                                If Not (ObjectSubType = 201 Or LineaFlujoTrabajo.TipoDocumentoModelo = dcTipoObjeto.ConclusionTicketAtencion) Then
                                    LineaFlujoTrabajo.AvanzarDocumento(202)
                                    xAvanzar = 0
                                End If
                            End If
                            If xAvanzar = 1 Then
                                ' Generic advance, with the same 1, 2, 1 arguments used for
                                ' Remision and Factura.
                                LineaFlujoTrabajo.AvanzarDocumento(1, 2, 1, _objectType)
                            End If

                        Case dcTipoObjeto.Remision, dcTipoObjeto.Factura
                            LineaFlujoTrabajo.AvanzarDocumento(1, 2, 1, _objectType)

                        Case dcTipoObjeto.DevolucionCliente, dcTipoObjeto.OrdenEmbarque, dcTipoObjeto.DevolucionProductoIncluido
                            ' Returns and OrdenEmbarque advance with 2 as the third argument,
                            ' matching the value used when a workflow line is created for returns.
                            LineaFlujoTrabajo.AvanzarDocumento(1, 2, 2, _objectType)

                        Case Else
                            ' Any other type is marked as having no process.
                            LineaFlujoTrabajo.SinProceso = True
                    End Select
                End If

                Select Case _objectType
                    Case dcTipoObjeto.Pedido
                        ' All three permissions must be missing before the two buttons are hidden;
                        ' holding any one of them keeps the buttons. Quotes need only one
                        ' permission, and every other type hides the buttons unconditionally.
                        If Not LicenseManager.HasPermission(StringDecoder.GetString(-943509900), Empresa) And Not LicenseManager.HasPermission(StringDecoder.GetString(-943509867), Empresa) And Not LicenseManager.HasPermission(StringDecoder.GetString(-943509811), Empresa) Then
                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943682002), False, True)
                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943684645), False, True)
                        End If
                    Case dcTipoObjeto.Cotizacion
                        If Not LicenseManager.HasPermission(StringDecoder.GetString(-943509780), Empresa) Then
                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943682002), False, True)
                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943684645), False, True)
                        End If
                    Case Else
                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943682002), False, True)
                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943684645), False, True)
                End Select

                ' VB gives And priority over Or, so this reads as (201 and Cotizacion) or (202 and
                ' Pedido). In those cases the capturer id and the type move into _numberFour and
                ' _objectTypeThird, and both originals are cleared, so code after this point sees
                ' ObjectSubType and AgreedPriceId as 0.
                If ObjectSubType = 201 And _objectType = dcTipoObjeto.Cotizacion Or ObjectSubType = 202 And _objectType = dcTipoObjeto.Pedido Then
                    _numberFour = AgreedPriceId
                    _objectTypeThird = ObjectSubType
                    ObjectSubType = 0
                    AgreedPriceId = 0
                End If

                ' A zero sub-type leaves SubTipoObjeto unchanged.
                If _objectSubType <> 0 Then
                    SubTipoObjeto = _objectSubType
                End If

                If _objectType = dcTipoObjeto.Cotizacion Then
                    ' Quotes whose process has an earlier type-30 model (searched with False as
                    ' the second argument) get a different caption on one toolbar item; the probe
                    ' line is disposed either way.
                    Dim xProcPedido As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
                    If xProcPedido.BuscarTipoDocumentoModeloAnterior(30, False) Then
                        GetToolBar().Items(StringDecoder.GetString(-943711011)).Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681590), 29, String.Empty)
                    End If
                    xProcPedido.Dispose()
                    xProcPedido = Nothing
                End If

                ' SourceDocumentId is set in this method only for source type 212. For orders, the
                ' contact on Button01 is replaced with the one stored on the earlier 201 model
                ' record, provided that record is found and its query returns a row.
                If SourceDocumentId > 0 And _objectType = dcTipoObjeto.Pedido Then
                    Dim xProcCartaPorte As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
                    If xProcCartaPorte.BuscarTipoDocumentoModeloAnterior(201, True) Then
                        Using xRsCartaPorte As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943511285) & CStr(xProcCartaPorte.IndiceDocumentoModelo), True)
                            If xRsCartaPorte.Rows.Count > 0 Then
                                GetButton01().Tag = CLng(xRsCartaPorte.Rows(0)(StringDecoder.GetString(-943506005)))
                                GetButton01().Text = AppGlobals.Variables.MostrarNombreContacto(AppGlobals.Connection, CLng(GetButton01().Tag))
                            End If
                        End Using
                    End If
                    xProcCartaPorte.Dispose()
                    xProcCartaPorte = Nothing
                End If

                ' The validation state and Panel11 start hidden, with Tag 0; the rules below may
                ' show Panel11 again.
                GetValidationState().Hide()
                GetPanel11().Hide()
                GetPanel11().Tag = 0

                ' The check box is considered only for sub-types 0 and 11: quotes need a
                ' permission, orders and invoices always show it, and other types keep their
                ' current visibility. Every other sub-type hides it.
                If _objectSubType = 0 Or _objectSubType = 11 Then
                    Select Case _objectType
                        Case dcTipoObjeto.Cotizacion
                            GetCheckBox01().Visible = LicenseManager.HasPermission(StringDecoder.GetString(-943511264), Empresa)
                        Case dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                            GetCheckBox01().Visible = True
                    End Select
                Else
                    GetCheckBox01().Hide()
                End If

                ' Panel11 always shows for quotes, orders and invoices. For other types it shows
                ' only when ObjectSubType is positive and the vehicle text is not empty; with
                ' ObjectSubType 0 it stays hidden from the step above.
                Select Case _objectType
                    Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                        GetPanel11().Show()
                        GetPanel11().Tag = 1
                    Case Else
                        If ObjectSubType > 0 Then
                            If GetVehicleTextBox().Text.Length > 0 Then
                                GetPanel11().Visible = True
                                GetPanel11().Tag = 1
                            Else
                                GetPanel11().Visible = False
                                GetPanel11().Tag = 0
                            End If
                        End If
                End Select

                ' Returns seeded from type 210 relate the fiscal complement to the earlier 204
                ' document, found through the previous record's process, using that document's
                ' amount. Every other case clears the relations, so none are carried over from the
                ' source.
                If ObjectSubType = 210 And _objectType = dcTipoObjeto.DevolucionCliente Then
                    Dim xProcAnterior As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceRegistroAnterior, AppGlobals.Connection)
                    If xProcAnterior.BuscarTipoDocumentoModeloAnterior(204, True) Then
                        Using xRsRelacion As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943511228) & CStr(xProcAnterior.IndiceDocumentoModelo), True)
                            If xRsRelacion.Rows.Count > 0 Then
                                Dim xRowRelacion As DataRow = xRsRelacion.Rows(0)
                                ' AgregarRelacion receives a relation code, the amount column as
                                ' text and the 204 document id; the complement is then marked as
                                ' configured.
                                _fiscalComplement.AgregarRelacion(StringDecoder.GetString(-943511166), CStr(xRowRelacion(StringDecoder.GetString(-943714825))), xProcAnterior.IndiceDocumentoModelo)
                                _fiscalComplement.Configurado = True
                                xRowRelacion = Nothing
                            End If
                        End Using
                    End If
                    xProcAnterior.Dispose()
                Else
                    _fiscalComplement.BorrarRelacion()
                End If

                ' asigno la moneda inicial que es la del documento en si
                GetCurrencyDisplayControl().IndiceMoneda(xTipoCambioAnterior) = GetCurrencyDisplayControl().IndiceMoneda(0)

                ' The extras panel shows when any of the three Tags is 1. Each Tag must hold a
                ' value CByte accepts, which is why the panels above always store 0 or 1.
                GetExtrasPanel().Visible = CByte(GetActionPanel().Tag) = 1 Or CByte(GetPanel11().Tag) = 1 Or CByte(GetPanel13().Tag) = 1

                ' When Panel11 is hidden, Button04 moves to the vehicle box's Left so it fills the
                ' empty space.
                If CByte(GetPanel11().Tag) = 0 Then
                    GetButton04().Left = GetVehicleTextBox().Left
                End If

                GetPanel06().Hide()

                ' New captures end with the save option shown.
                MostrarGuardar(True)
            End If
        Else
            ' Existing capture: header, lines and toolbar are rebuilt from the record whose id is
            ' Indice.
            If indiceBoton = 1 Then ' Carga una captura
                Dim barra As ToolStrip

                _complementType = New clsTipoComplemento()
                _fiscalComplement = New clsComplementoFiscal()

                ' CargarCamposVentana fills the bound fields in Campos from the result before the
                ' manual copying below; the first row must exist.
                Using xRs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943511139) & CStr(Indice), True)
                    AppGlobals.Connection.CargarCamposVentana(Me, Campos, xRs, StringDecoder.GetString(-943654285), False)

                    Dim xRow As DataRow = xRs.Rows(0)

                    ' With complement-type text present, Panel13 is shown for the four listed
                    ' types only when MaxWorkGroups exceeds 14 (for example, 15 shows it and 14
                    ' hides it). With null text it is always hidden.
                    If Not xRow.IsNull(StringDecoder.GetString(-943714704)) Then

                        _complementType = clsTipoComplemento.ObtenerObjeto(CStr(xRow(StringDecoder.GetString(-943714704))))

                        If _complementType.ExisteTipoComplemento(3) Then
                            _retentionComplement = clsComplementoRetencionIVA6.ObtenerObjeto(_complementType.ObtenerCadenaComplemento(3))
                        Else
                            _retentionComplement = Nothing
                        End If

                        Select Case _objectType
                            Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura, dcTipoObjeto.DevolucionCliente
                                GetPanel13().Visible = LicenseManager.MaxWorkGroups > 14
                                GetPanel13().Tag = CByte(IIf(LicenseManager.MaxWorkGroups > 14, 1, 0))
                            Case Else
                                GetPanel13().Visible = False
                                GetPanel13().Tag = 0
                        End Select
                    Else
                        GetPanel13().Visible = False
                        GetPanel13().Tag = 0
                    End If

                    ' The caption follows the same rules as in the seeded path, but the button's
                    ' Enabled state is not changed here.
                    If CStr(xRow(StringDecoder.GetString(-943714727))).Length > 0 Then
                        _fiscalComplement = clsComplementoFiscal.ObtenerObjeto(CStr(xRow(StringDecoder.GetString(-943714727))))
                        GetFiscalComplementButton().Text = StringDecoder.GetString(-943544565)
                        If _fiscalComplement.CuentaEmisor IsNot Nothing Then
                            If _fiscalComplement.CuentaEmisor.Length <> 0 Then
                                If clsComplementoFiscal.RequierePagoCliente(_fiscalComplement.FormaPago) Then
                                    GetFiscalComplementButton().Text = _fiscalComplement.BancoEmisor & StringDecoder.GetString(-943711179) & _fiscalComplement.CuentaEmisor
                                Else
                                    GetFiscalComplementButton().Text = clsIdiomas.MostrarCatalogoFiscal(AppGlobals.Connection, StringDecoder.GetString(-943693368), _fiscalComplement.FormaPago, String.Empty, False)
                                End If
                            End If
                        End If

                        GetFiscalCatalog().CodigoFiscal = _fiscalComplement.UsoCFDI
                        GetCatalogControl().CodigoFiscal = _fiscalComplement.FormaPago
                    End If

                    ' _numberTwo is later compared with the current user's ID to decide cancel
                    ' rights and button visibility.
                    _discountAmount = CDec(xRow(StringDecoder.GetString(-943510001)))
                    _rateTwo = CDec(xRow(StringDecoder.GetString(-943509991)))
                    _editMode = CByte(xRow(StringDecoder.GetString(-943676874)))
                    _numberTwo = CLng(xRow(StringDecoder.GetString(-943694078)))
                    ReferenceIndex = CLng(xRow(StringDecoder.GetString(-943594596)))

                    ContextKeyTwo = CLng(xRow(StringDecoder.GetString(-943699129)))
                    ContextKeySix = CLng(xRow(StringDecoder.GetString(-943536550)))
                    ContextKeyThree = CLng(xRow(StringDecoder.GetString(-943636990)))
                    ContextKeyFive = CLng(xRow(StringDecoder.GetString(-943636718)))

                    ' A zero in this column hides one toolbar button.
                    If CLng(xRow(StringDecoder.GetString(-943676471))) = 0 Then
                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943657877), False, True)
                    End If

                    ' cargo el ID en el Tag para que el evento del campo muestre el nombre completo del operador
                    GetButton01().Tag = CLng(xRow(StringDecoder.GetString(-943506005)))
                    GetButton01().Text = AppGlobals.Variables.MostrarNombreContacto(AppGlobals.Connection, CLng(xRow(StringDecoder.GetString(-943506005))))

                    ' The print button keeps the stored DateTime in Tag and shows it with format
                    ' 15.
                    GetPrintButton().Tag = CDate(xRow(StringDecoder.GetString(-943685829)))
                    GetPrintButton().Text = AppGlobals.Functions.Formato(xRow(StringDecoder.GetString(-943685829)), 15, 0, True, False)

                    ' cargo los datos básicos de la captura en el control de folios
                    GetDocumentFolioControl().IndiceFolio = CLng(xRow(StringDecoder.GetString(-943694072)))
                    GetDocumentFolioControl().Serie = CStr(xRow(StringDecoder.GetString(-943715989)))
                    GetDocumentFolioControl().Folio = CLng(xRow(StringDecoder.GetString(-943715995)))

                    ' The capture date label is filled from the stored date, using format 15.
                    GetLabel09().Text = AppGlobals.Functions.Formato(CDate(xRow(StringDecoder.GetString(-943717819))), 15, 0, True, False)
                    GetLabel09().Tag = CDate(xRow(StringDecoder.GetString(-943717819)))

                    ' cliente
                    GetCustomerCodeControl().IndiceCliente = CLng(xRow(StringDecoder.GetString(-943716875)))
                    GetCustomerCodeControl().IndiceDireccion = CLng(xRow(StringDecoder.GetString(-943700982)))
                    GetCustomerCodeControl().MostrarGuardar(False, False)

                    ' moneda
                    GetCurrencyDisplayControl().IndiceMoneda(CDec(xRow(StringDecoder.GetString(-943717442)))) = CLng(xRow(StringDecoder.GetString(-943703060)))

                    ' formas de pago
                    GetPaymentFormControl().IndiceFormaPago = CLng(xRow(StringDecoder.GetString(-943685348)))

                    ' When no payment form index is stored, a free-text legend from the row is
                    ' shown instead.
                    If CLng(xRow(StringDecoder.GetString(-943685348))) = 0 Then
                        GetPaymentFormControl().LeyendaFormaPago = CStr(xRow(StringDecoder.GetString(-943715876)))
                    End If

                    ' Staff, second staff, client code and responsible person are restored. The
                    ' second staff and client code later decide whether the contact panel and
                    ' Panel08 are hidden.
                    GetPersonalControl().IndicePersonal = CLng(xRow(StringDecoder.GetString(-943699405)))
                    GetSecondPersonalControl().IndicePersonal = CLng(xRow(StringDecoder.GetString(-943506011)))
                    GetClientCode().IndiceCliente = CLng(xRow(StringDecoder.GetString(-943677317)))
                    ' responsable
                    GetPersonalControl2().IndicePersonal = CLng(xRow(StringDecoder.GetString(-943636718)))
                    ' capturo el concepto de documento
                    GetDocumentConceptControl().IndiceConceptoDocumento = CLng(xRow(StringDecoder.GetString(-943703066)))
                    ' A stored concept takes priority. Without one, the outcome depends on whether
                    ' today is before a fixed date. Before it, folio type 4, quotes and orders
                    ' show the not-applicable option with index -2, and other types hide the
                    ' control. On or after it, the control is always hidden.
                    If CLng(xRow(StringDecoder.GetString(-943603601))) > 0 Then
                        GetConceptDocument().IndiceConceptoDocumento = CLng(xRow(StringDecoder.GetString(-943603601)))
                    Else
                        If Now.Date < #1/1/2018# Then
                            If GetDocumentFolioControl().TipoFolio = 4 Then
                                GetConceptDocument().MostrarNoAplica = True
                                GetConceptDocument().IndiceConceptoDocumento = -2
                            ElseIf _objectType = dcTipoObjeto.Cotizacion Or _objectType = dcTipoObjeto.Pedido Then
                                GetConceptDocument().MostrarNoAplica = True
                                GetConceptDocument().IndiceConceptoDocumento = -2
                            Else
                                GetConceptDocument().MostrarNoAplica = False
                                CType(GetConceptDocument(), Control).Visible = False
                            End If
                        Else
                            GetConceptDocument().MostrarNoAplica = False
                            CType(GetConceptDocument(), Control).Visible = False
                        End If
                    End If

                    ' Tag 0 feeds the extras-panel rule near the end, so an action panel hidden
                    ' here cannot keep the extras panel open.
                    If CLng(xRow(StringDecoder.GetString(-943703066))) = 0 Then
                        GetActionPanel().Hide()
                        GetActionPanel().Tag = 0
                    End If

                    ' obtengo la forma de pago del documento origen
                    _objectSubType = CType(xRow(StringDecoder.GetString(-943714562)), dcSubTipoObjeto)

                    ' Totals are divided by the display rate, as in the seeded path; for example,
                    ' a discount of 40 with TipoCambio 20 gives 2. _amount starts at 0.
                    _principalAmount = CDec(xRow(StringDecoder.GetString(-943714825))) / GetCurrencyDisplayControl().TipoCambio
                    DocumentTotal = CDec(xRow(StringDecoder.GetString(-943715327))) / GetCurrencyDisplayControl().TipoCambio
                    _discount = CDec(xRow(StringDecoder.GetString(-943716328))) / GetCurrencyDisplayControl().TipoCambio
                    _amount = 0

                    _documentState = CType(xRow(StringDecoder.GetString(-943704759)), dcEstadoDocumento)

                    ' Registers the stored payment data using a byte, the capture date and an
                    ' amount from the row.
                    RegisterPayment(CByte(xRow(StringDecoder.GetString(-943714639))), CDate(xRow(StringDecoder.GetString(-943717819))), CDec(xRow(StringDecoder.GetString(-943703114))))

                    ' Here taxes always come from the header row; client data then receives the
                    ' stored rate text.
                    LoadTaxes(xRs.Rows(0))
                    PrepareClientData(False, CStr(xRow(StringDecoder.GetString(-943716319))))

                    GetDocumentFolioControl().EstadoDocumento(_documentState, Date.MinValue)

                    Select Case _objectType
                        Case dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                            GetDocumentFolioControl().EstadoSurtido = CByte(xRow(StringDecoder.GetString(-943677323)))
                        Case dcTipoObjeto.OrdenEmbarque
                            ' For OrdenEmbarque the surtido state is the column value plus 2, so 0
                            ' becomes 2 and 1 becomes 3.
                            GetDocumentFolioControl().EstadoSurtido = CByte(CInt(xRow(StringDecoder.GetString(-943561381))) + 2)
                    End Select

                    ' Folio types 4 and 6 load their SAT folio for this Indice.
                    If GetDocumentFolioControl().TipoFolio = 4 Or GetDocumentFolioControl().TipoFolio = 6 Then
                        GetDocumentFolioControl().FolioSAT(Indice)
                    End If

                    ' cargo los datos de la linea de flujo de trabajo
                    If LineaFlujoTrabajo IsNot Nothing Then
                        LineaFlujoTrabajo.Dispose()
                        LineaFlujoTrabajo = Nothing
                    End If
                    LineaFlujoTrabajo = New clsLineaFlujoTrabajo(CLng(xRow(StringDecoder.GetString(-943717844))), Indice, _objectType, AppGlobals.Connection)

                    GetDocumentFolioControl().EstadoPaso(LineaFlujoTrabajo)

                    ' Both buttons start hidden for every type; only the quote and order rules
                    ' further down can show them again.
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943682002), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943684645), False, True)

                    ' Three ids from the earlier type-30 record, filled only for quotes. They stay
                    ' 0 otherwise and are compared with the current user's ID in the button rule
                    ' below.
                    Dim iProcesoAnterior As Long = 0
                    Dim iSerieAnterior As Long = 0
                    Dim iTipoAnterior As Long = 0

                    ' establezco la fecha
                    If IsSpecialSeries() Then
                        ' Special-series dates come from two stored date columns and are shown
                        ' with format 7.
                        AddGridColumns()
                        GetFirstDateButton().Tag = CDate(xRow(StringDecoder.GetString(-943685829)))
                        GetFirstDateButton().Text = AppGlobals.Functions.Formato(CDate(xRow(StringDecoder.GetString(-943685829))), 7, 0, True, False)
                        GetSecondDateButton().Tag = CDate(xRow(StringDecoder.GetString(-943685808)))
                        GetSecondDateButton().Text = AppGlobals.Functions.Formato(CDate(xRow(StringDecoder.GetString(-943685808))), 7, 0, True, False)
                    End If

                    Select Case _objectType
                        Case dcTipoObjeto.Pedido, dcTipoObjeto.Factura, dcTipoObjeto.OrdenEmbarque
                            ' Four toolbar buttons are hidden when the byte column is 1 or the
                            ' line has no process; VB Or evaluates both sides.
                            If CByte(xRow(StringDecoder.GetString(-943694223))) = 1 Or LineaFlujoTrabajo.SinProceso Then
                                AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620569), False, True)
                                AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943513420), False, True)
                                AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620522), False, True)
                                AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620107), False, True)
                            End If
                        Case dcTipoObjeto.Cotizacion
                            ' For quotes with an earlier model process, one button is hidden when
                            ' that process is LaborVenta. When an earlier type-30 record exists,
                            ' it is read: state 1 hides two more buttons; otherwise its process,
                            ' series and type ids are kept, the series id only when its flag
                            ' column is 1.
                            If LineaFlujoTrabajo.IndiceProcesoDocumentoModeloAnterior > 0 Then
                                Dim iProcesoFacturar As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoDocumentoModeloAnterior, AppGlobals.Connection)
                                If Not iProcesoFacturar.SinProceso AndAlso iProcesoFacturar.TipoDocumentoModelo = dcTipoObjeto.LaborVenta Then
                                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620107), False, True)
                                End If

                                If iProcesoFacturar.BuscarTipoDocumentoModeloAnterior(30, False) Then
                                    Using xRsProcAutoPV As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943510783) & CStr(iProcesoFacturar.IndiceDocumentoModelo), True)
                                        ' Rows(0) requires the type-30 record to exist.
                                        Dim xRowProcAutoPV As DataRow = xRsProcAutoPV.Rows(0)

                                        If CByte(xRowProcAutoPV(StringDecoder.GetString(-943704759))) = 1 Then
                                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943711011), False, True)
                                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943661133), False, True)
                                        Else
                                            iProcesoAnterior = CLng(xRowProcAutoPV(StringDecoder.GetString(-943700557)))
                                            If CByte(xRowProcAutoPV(StringDecoder.GetString(-943677366))) = 1 Then
                                                iSerieAnterior = CLng(xRowProcAutoPV(StringDecoder.GetString(-943605856)))
                                            End If
                                            iTipoAnterior = CLng(xRowProcAutoPV(StringDecoder.GetString(-943656574)))
                                        End If
                                        xRowProcAutoPV = Nothing
                                    End Using
                                End If

                                iProcesoFacturar.Dispose()
                            End If
                    End Select

                    If ContextKeyTwo > 0 Then
                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943639440), True, True)
                    End If

                    If _objectType = dcTipoObjeto.OrdenEmbarque Then
                        ShowCustomerData()
                    End If

                    ' Invoices and customer returns show two extra buttons.
                    If _objectType = dcTipoObjeto.Factura Or _objectType = dcTipoObjeto.DevolucionCliente Then
                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943639449), True, True)
                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943589832), True, True)
                    End If

                    ' Modify starts allowed; cancel, validate and link start denied. The type
                    ' rules below can grant cancel or validate, and every later check can only
                    ' withdraw a flag.
                    Dim permiteCancelar As Boolean = False
                    Dim permiteValidar As Boolean = False
                    Dim permiteModificar As Boolean = True
                    Dim permiteEnlazar As Boolean = False

                    Select Case _objectType
                        Case dcTipoObjeto.Cotizacion
                            ' Quotes may be cancelled by permission holders, by the assigned staff
                            ' member, or by the user stored in _numberTwo.
                            permiteCancelar = LicenseManager.HasPermission(StringDecoder.GetString(-943510710), Empresa) Or GetPersonalControl().IndicePersonal = LicenseManager.CurrentUser.IndicePersonal(Empresa) Or _numberTwo = LicenseManager.CurrentUser.ID
                        Case dcTipoObjeto.Pedido
                            permiteCancelar = LicenseManager.HasPermission(StringDecoder.GetString(-943510698), Empresa)
                        Case dcTipoObjeto.Factura
                            permiteCancelar = LicenseManager.HasPermission(StringDecoder.GetString(-943510657), Empresa)
                            permiteEnlazar = False
                        Case dcTipoObjeto.OrdenEmbarque
                            permiteCancelar = LicenseManager.HasPermission(StringDecoder.GetString(-943510649), Empresa)
                            permiteValidar = LicenseManager.HasPermission(StringDecoder.GetString(-943510620), Empresa)
                        Case dcTipoObjeto.DevolucionCliente
                            permiteCancelar = LicenseManager.HasPermission(StringDecoder.GetString(-943510587), Empresa)
                            permiteEnlazar = False
                        Case dcTipoObjeto.DevolucionProductoIncluido
                            permiteCancelar = LicenseManager.HasPermission(StringDecoder.GetString(-943510587), Empresa)
                    End Select

                    ' This button stays visible if the user has either permission, or matches the
                    ' staff member, _numberTwo or any of the three ids from the type-30 record. It
                    ' is hidden only when every test fails.
                    If Not LicenseManager.HasPermission(StringDecoder.GetString(-943510554), Empresa) And Not LicenseManager.HasPermission(StringDecoder.GetString(-943583201), Empresa) And Not GetPersonalControl().IndicePersonal = LicenseManager.CurrentUser.IndicePersonal(Empresa) And Not _numberTwo = LicenseManager.CurrentUser.ID And Not iProcesoAnterior = LicenseManager.CurrentUser.ID And Not iSerieAnterior = LicenseManager.CurrentUser.ID And Not iTipoAnterior = LicenseManager.CurrentUser.ID Then
                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943711011), False, True)
                    End If

                    ' Another button is hidden unless the user is the assigned staff member or
                    ' _numberTwo, or the owner type is 30.
                    If Not (GetPersonalControl().IndicePersonal = LicenseManager.CurrentUser.IndicePersonal(Empresa) Or TipoObjetoPropietario = 30 Or _numberTwo = LicenseManager.CurrentUser.ID) Then
                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943661133), False, True)
                    End If

                    ' The link count is read once for two rules. With And above Or, the first rule
                    ' reads (count 0 and a type outside Pedido, Factura and both return types) or
                    ' cancelled. For example, a quote with count 0 loses all four actions, while
                    ' an order with count 0 keeps them unless it is cancelled.
                    Using xRsEnlaces As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943605385) & CStr(Indice) & StringDecoder.GetString(-943605310), True)
                        If CLng(xRsEnlaces.Rows(0)(StringDecoder.GetString(-943711212))) = 0 And Not _objectType = dcTipoObjeto.Pedido And Not _objectType = dcTipoObjeto.Factura And Not _objectType = dcTipoObjeto.DevolucionCliente And Not _objectType = dcTipoObjeto.DevolucionProductoIncluido Or _documentState = dcEstadoDocumento.Cancelado Then
                            permiteCancelar = False
                            permiteValidar = False
                            permiteModificar = False
                            permiteEnlazar = False
                        End If

                        ' Second rule: (count 0 and not Factura) or cancelled or workflow state 3
                        ' hides five buttons. Otherwise quotes and orders may show the two edit
                        ' buttons again.
                        If CLng(xRsEnlaces.Rows(0)(StringDecoder.GetString(-943711212))) = 0 And Not _objectType = dcTipoObjeto.Factura Or _documentState = dcEstadoDocumento.Cancelado Or LineaFlujoTrabajo.Estado = 3 Then
                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620107), False, True)
                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943711011), False, True)
                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620569), False, True)
                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943513420), False, True)
                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620522), False, True)
                        Else
                            Select Case _objectType
                                Case dcTipoObjeto.Cotizacion
                                    ' Quotes show the two buttons to permission holders, the
                                    ' assigned staff member or _numberTwo, then hide one button
                                    ' again when the invoice-link count is positive.
                                    If LicenseManager.HasPermission(StringDecoder.GetString(-943509780), Empresa) Or GetPersonalControl().IndicePersonal = LicenseManager.CurrentUser.IndicePersonal(Empresa) Or _numberTwo = LicenseManager.CurrentUser.ID Then
                                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943682002), True, True)
                                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943684645), True, True)
                                    End If

                                    Using xRsFacturas As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943511027) & CStr(Indice) & StringDecoder.GetString(-943642018) & CStr(CInt(_objectType)) & StringDecoder.GetString(-943510952) & CStr(CByte(1)), True)
                                        If CLng(xRsFacturas.Rows(0)(StringDecoder.GetString(-943711212))) > 0 Then
                                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943711011), False, True)
                                        End If
                                    End Using
                                Case dcTipoObjeto.Pedido
                                    ' Orders need any of three permissions, a document state other
                                    ' than 1 and a workflow state other than 3. A probe line is
                                    ' advanced to 210 for sub-types 3 and 5, otherwise to 204. The
                                    ' buttons show unless that step is both automatic and in state
                                    ' 2, since Not A Or Not B equals Not (A And B).
                                    If (LicenseManager.HasPermission(StringDecoder.GetString(-943509900), Empresa) Or LicenseManager.HasPermission(StringDecoder.GetString(-943509867), Empresa) Or LicenseManager.HasPermission(StringDecoder.GetString(-943509811), Empresa)) And Not _documentState = 1 And Not LineaFlujoTrabajo.Estado = 3 Then
                                        Dim xProcSalida As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)

                                        Select Case _objectSubType
                                            Case 3, 5
                                                xProcSalida.AvanzarDocumento(1, 2, 2, 210)
                                            Case Else
                                                xProcSalida.AvanzarDocumento(1, 2, 1, 204)
                                        End Select

                                        If Not xProcSalida.ProcesoAutomatico Or Not xProcSalida.Estado = 2 Then
                                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943682002), True, True)
                                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943684645), True, True)
                                        End If

                                        xProcSalida.Dispose()
                                        xProcSalida = Nothing
                                    End If
                            End Select
                        End If

                        ' For OrdenEmbarque and Factura, a query built from Indice and the type
                        ' numbers 205 and 219 is run; any returned row withdraws cancel, and for
                        ' invoices also link.
                        Select Case _objectType
                            Case dcTipoObjeto.OrdenEmbarque
                                Using xRsCobranza As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943593944) & CStr(Indice) & StringDecoder.GetString(-943593898) & CStr(205) & StringDecoder.GetString(-943717017) & CStr(219) & StringDecoder.GetString(-943593862) & CStr(CByte(1)) & StringDecoder.GetString(-943703518), True)
                                    If xRsCobranza.Rows.Count > 0 Then
                                        permiteCancelar = False
                                    End If
                                End Using
                            Case dcTipoObjeto.Factura
                                Using xRsCobranza As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943510931) & CStr(205) & StringDecoder.GetString(-943717017) & CStr(219) & StringDecoder.GetString(-943510802) & CStr(CByte(1)) & StringDecoder.GetString(-943510796) & CStr(Indice) & StringDecoder.GetString(-943703518), True)
                                    If xRsCobranza.Rows.Count > 0 Then
                                        permiteCancelar = False
                                        permiteEnlazar = False
                                    End If
                                End Using
                        End Select
                    End Using

                    ' Unvalidated OrdenEmbarque documents (byte 0) cannot be validated here. Users
                    ' holding a permission, or whose ID wrapped in two fixed delimiter strings
                    ' appears in UsuariosProgramados, get an extra toolbar button.
                    If _objectType = dcTipoObjeto.OrdenEmbarque And permiteModificar Then
                        If CByte(xRow(StringDecoder.GetString(-943561381))) = 0 Then
                            IsValidated = False
                            permiteValidar = False
                            If LineaFlujoTrabajo.UsuariosProgramados.Contains(StringDecoder.GetString(-943689454) & CStr(LicenseManager.CurrentUser.ID) & StringDecoder.GetString(-943683999)) Or LicenseManager.HasPermission(StringDecoder.GetString(-943500006), Empresa) Then
                                ' Each toolbar change reads the strip, passes it to the helper and
                                ' writes it back with SetToolBar. The strip is read again before
                                ' the second addition, so the button goes onto the strip the
                                ' separator was written back to.
                                barra = GetToolBar()
                                AppGlobals.AddToolStripSeparator(barra, StringDecoder.GetString(-943512637), String.Empty)
                                SetToolBar(barra)
                                barra = GetToolBar()
                                AppGlobals.AddToolStripButton(Nombre, barra, StringDecoder.GetString(-943642667), 20, StringDecoder.GetString(-943499974), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                                SetToolBar(barra)
                            End If
                        Else
                            ' Validated documents hide the contact panel and Panel08 when their
                            ' ids are 0.
                            IsValidated = True
                            If GetSecondPersonalControl().IndicePersonal = 0 Then
                                GetContactPanel().Hide()
                            End If
                            If GetClientCode().IndiceCliente = 0 Then
                                GetPanel08().Hide()
                            End If
                        End If
                    Else
                        ' Every other combination hides the same panels by the same id tests;
                        ' OrdenEmbarque without modify rights counts as validated.
                        If _objectType = dcTipoObjeto.OrdenEmbarque Then
                            IsValidated = True
                        End If
                        If GetSecondPersonalControl().IndicePersonal = 0 Then
                            GetContactPanel().Hide()
                        End If
                        If GetClientCode().IndiceCliente = 0 Then
                            GetPanel08().Hide()
                        End If
                    End If

                    If _objectType = dcTipoObjeto.Cotizacion Then
                        ' For quotes, IsValidated is recomputed from the byte column: any value
                        ' above 0 counts as validated.
                        IsValidated = CByte(xRow(StringDecoder.GetString(-943561381))) > 0
                    End If

                    ' Sub-type 1 hides two buttons, then the invoice-link count decides: 0 shows
                    ' one button, and any other value hides it and withdraws cancel, validate and
                    ' link.
                    If _objectSubType = 1 Then
                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943684645), False, True)
                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943661133), False, True)

                        Using xRsFacturas As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943511027) & CStr(Indice) & StringDecoder.GetString(-943642018) & CStr(CInt(_objectType)) & StringDecoder.GetString(-943510952) & CStr(CByte(1)), True)
                            If CLng(xRsFacturas.Rows(0)(StringDecoder.GetString(-943711212))) = 0 Then
                                AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943711011), True, True)
                            Else
                                AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943711011), False, True)
                                permiteCancelar = False
                                permiteValidar = False
                                permiteEnlazar = False
                            End If
                        End Using
                    End If

                    ' This runs after every other cancel rule. When this link count is zero,
                    ' cancel is withdrawn, as the link checks above do for the other actions.
                    Using xRsEnlaces As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943605385) & CStr(Indice), True)
                        If CLng(xRsEnlaces.Rows(0)(StringDecoder.GetString(-943711212))) = 0 Then
                            permiteCancelar = False
                        End If
                    End Using

                    ' Cancel is added to the toolbar only for the six listed types. When cancel is
                    ' denied, orders and invoices set one grid column's editability code to 5.
                    If permiteCancelar Then
                        Select Case _objectType
                            Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura, dcTipoObjeto.DevolucionCliente, dcTipoObjeto.OrdenEmbarque, dcTipoObjeto.DevolucionProductoIncluido
                                MostrarCancelar(GetToolBar())
                        End Select
                    Else
                        Select Case _objectType
                            Case dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                                GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943678879)) = 5
                        End Select
                    End If

                    ' The ContainsKey test keeps a repeated load from adding a second validate
                    ' button; only OrdenEmbarque adds it.
                    If permiteValidar And Not GetToolBar().Items.ContainsKey(StringDecoder.GetString(-943603936)) Then
                        Select Case _objectType
                            Case dcTipoObjeto.OrdenEmbarque
                                barra = GetToolBar()
                                AppGlobals.AddToolStripSeparator(barra, StringDecoder.GetString(-943603938), String.Empty)
                                SetToolBar(barra)
                                barra = GetToolBar()
                                AppGlobals.AddToolStripButton(Nombre, barra, StringDecoder.GetString(-943603936), 4, StringDecoder.GetString(-943661118), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                                SetToolBar(barra)
                        End Select
                    End If

                    ' Existing captures read observations by _objectType and Indice, while the
                    ' seeded path uses the source type and id.
                    GetObservationsTextBox().Text = AppGlobals.Connection.LeerObservaciones(_objectType, Indice)

                    If GetPersonalControl2().IndicePersonal > 0 Then
                        GetPanel02().Show()
                    End If

                    ' The validation state is shown with a stored date, format 15 and a stored
                    ' text.
                    GetValidationState().Show()
                    GetValidationState().SetValue(CDate(xRow(StringDecoder.GetString(-943706937))), 15, CStr(xRow(StringDecoder.GetString(-943686608))))

                    ' Here Panel11 depends only on the vehicle text, whatever the type; its Tag
                    ' again feeds the extras-panel rule.
                    If GetVehicleTextBox().Text.Length > 0 Then
                        GetPanel11().Visible = True
                        GetPanel11().Tag = 1
                    Else
                        GetPanel11().Visible = False
                        GetPanel11().Tag = 0
                    End If

                    ' A surtido button is considered only when the byte column is 0 and the
                    ' sub-type is 0, 3 or 11. Only orders can get the permission, and the link
                    ' rule and anchor-key checks below can still deny it.
                    If CByte(xRow(StringDecoder.GetString(-943677323))) = 0 Then
                        Select Case _objectSubType
                            Case 0, 3, 11
                                Dim permiteSurtir As Boolean = False
                                Select Case _objectType
                                    Case dcTipoObjeto.Pedido
                                        permiteSurtir = LicenseManager.HasPermission(StringDecoder.GetString(-943499943), Empresa)
                                End Select

                                Using xRsEnlaces As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943605385) & CStr(Indice) & StringDecoder.GetString(-943605310), True)
                                    ' Same precedence as the earlier link rule: (count 0 and not
                                    ' Factura) or cancelled.
                                    If CLng(xRsEnlaces.Rows(0)(StringDecoder.GetString(-943711212))) = 0 And Not _objectType = dcTipoObjeto.Factura Or _documentState = dcEstadoDocumento.Cancelado Then
                                        permiteSurtir = False
                                    End If
                                End Using

                                If _objectSubType = 1 Then
                                    Using xRsFacturas As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943511027) & CStr(Indice) & StringDecoder.GetString(-943642018) & CStr(CInt(_objectType)), True)
                                        If CLng(xRsFacturas.Rows(0)(StringDecoder.GetString(-943711212))) <> 0 Then
                                            permiteSurtir = False
                                        End If
                                    End Using
                                End If

                                ' The button is inserted next to an anchor item that must already
                                ' exist. Find with True searches nested items, so a repeated load
                                ' cannot add the button twice.
                                If permiteSurtir AndAlso GetToolBar().Items.ContainsKey(StringDecoder.GetString(-943681953)) AndAlso GetToolBar().Items.Find(StringDecoder.GetString(-943499909), True).Length = 0 Then
                                    barra = GetToolBar()
                                    AppGlobals.AddToolStripSeparator(barra, StringDecoder.GetString(-943499899), StringDecoder.GetString(-943681953))
                                    SetToolBar(barra)
                                    barra = GetToolBar()
                                    AppGlobals.AddToolStripButton(Nombre, barra, StringDecoder.GetString(-943499909), 33, StringDecoder.GetString(-943683305), String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943681953), 3)
                                    SetToolBar(barra)
                                End If
                        End Select
                    End If

                    If _objectType = dcTipoObjeto.Factura Then
                        If permiteEnlazar AndAlso GetToolBar().Items.ContainsKey(StringDecoder.GetString(-943681953)) AndAlso GetToolBar().Items.Find(StringDecoder.GetString(-943499862), True).Length = 0 Then
                            barra = GetToolBar()
                            AppGlobals.AddToolStripSeparator(barra, StringDecoder.GetString(-943499831), StringDecoder.GetString(-943681953))
                            SetToolBar(barra)
                            barra = GetToolBar()
                            AppGlobals.AddToolStripButton(Nombre, barra, StringDecoder.GetString(-943499862), 37, StringDecoder.GetString(-943683305), String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943681953), 3)
                            SetToolBar(barra)
                        End If
                    End If

                    ' Validated, non-cancelled OrdenEmbarque documents show two more buttons.
                    If _objectType = dcTipoObjeto.OrdenEmbarque AndAlso IsValidated AndAlso _documentState <> dcEstadoDocumento.Cancelado Then
                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943512702), True, True)
                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943507127), True, True)
                    End If

                    xRow = Nothing
                End Using

                ' comienzo partidas
                Dim sinProductos As Boolean = True
                _flagTwo = False
                Dim contratos As New Collection()
                Dim almacenesAsignados As Boolean = True
                Dim sinPendientes As Boolean = True

                Using xRsPartidas As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943654260) & CStr(Indice), True)
                    ' Drawing is suspended and existing lines are cleared before the loop, so a
                    ' reload does not duplicate lines; drawing is switched back on after the loop.
                    GetCapturaControl().Dibujar = False
                    GetCapturaControl().BorrarLineas(False)

                    For Each xRowPartida As DataRow In xRsPartidas.Rows
                        ' Each grid line is keyed by the row id and carries a new celPartida in
                        ' Objeto.
                        Dim linea As Captura.capLinea = GetCapturaControl().AgregarLinea(CLng(xRowPartida(StringDecoder.GetString(-943717056))), False, Nothing, False, 0)
                        linea.Objeto = New celPartida()

                        ' For orders in the special series with the ProductoIncluido sub-type, two
                        ' cells receive the stored values minus 1 when those values are positive.
                        ' For example, 3 becomes 2, while 0 leaves the cell unset.
                        If _objectType = dcTipoObjeto.Pedido AndAlso AppGlobals.Connection.SerieEspecial AndAlso SubTipoObjeto = dcSubTipoObjeto.ProductoIncluido Then
                            If CDbl(xRowPartida(StringDecoder.GetString(-943561078))) > 0 Then
                                linea.Valor(StringDecoder.GetString(-943560837)) = CDbl(xRowPartida(StringDecoder.GetString(-943561078))) - 1
                            End If
                            If CDbl(xRowPartida(StringDecoder.GetString(-943676874))) > 0 Then
                                linea.Valor(StringDecoder.GetString(-943560819)) = CDbl(xRowPartida(StringDecoder.GetString(-943676874))) - 1
                            End If
                        End If

                        ' All line attributes are copied from the row; later steps read
                        ' TipoProducto, CantidadUnidades, Visible and the Maneja flags from this
                        ' object.
                        Dim partida As celPartida = CType(linea.Objeto, celPartida)
                        partida.IndiceProducto_FactorUnidad = CLng(xRowPartida(StringDecoder.GetString(-943700982)))
                        partida.IndiceTipoUnidad = CLng(xRowPartida(StringDecoder.GetString(-943662848)))
                        partida.TipoProducto = CType(xRowPartida(StringDecoder.GetString(-943718184)), dcTipoObjeto)
                        partida.CantidadUnidades = CDec(xRowPartida(StringDecoder.GetString(-943714849)))
                        partida.ImpuestoIndependiente = CByte(xRowPartida(StringDecoder.GetString(-943714845)))
                        partida.IndiceMonedaPrecio = CLng(xRowPartida(StringDecoder.GetString(-943689321)))
                        partida.TipoCambioPrecio = CDec(xRowPartida(StringDecoder.GetString(-943716319)))
                        partida.IndiceDocumentoOrigen = CLng(xRowPartida(StringDecoder.GetString(-943654200)))
                        partida.IndiceMovimientoOrigen = CLng(xRowPartida(StringDecoder.GetString(-943656568)))
                        partida.ManejaNumeroSerie = CByte(xRowPartida(StringDecoder.GetString(-943704795)))
                        partida.ManejaUbicacion = CByte(xRowPartida(StringDecoder.GetString(-943665947)))
                        partida.ManejaPedimento = CByte(xRowPartida(StringDecoder.GetString(-943704769)))
                        partida.ManejaLote = CByte(xRowPartida(StringDecoder.GetString(-943715924)))
                        partida.AlmacenProcesado = CByte(xRowPartida(StringDecoder.GetString(-943694227)))
                        partida.Visible = CByte(xRowPartida(StringDecoder.GetString(-943715301)))
                        partida.IndiceProducto = CLng(xRowPartida(StringDecoder.GetString(-943716875)))
                        partida.IndiceGrupoCompatible = CLng(xRowPartida(StringDecoder.GetString(-943699609)))
                        partida.IndiceFactorUnidad = CLng(xRowPartida(StringDecoder.GetString(-943717558)))
                        partida.IndiceAlmacen = CLng(xRowPartida(StringDecoder.GetString(-943714588)))
                        partida.TipoComisionInteres = CByte(xRowPartida(StringDecoder.GetString(-943694233)))
                        partida.IndiceCondicionContrato = CLng(xRowPartida(StringDecoder.GetString(-943499799)))
                        partida.IndiceEventoAplicado = CLng(xRowPartida(StringDecoder.GetString(-943676471)))
                        partida.IndiceServicioNumeroSerie = CLng(xRowPartida(StringDecoder.GetString(-943522518)))
                        partida.TipoContador = CLng(xRowPartida(StringDecoder.GetString(-943499805)))
                        partida.Volumen = CDec(xRowPartida(StringDecoder.GetString(-943687693)))
                        partida.CostoActual = CDec(xRowPartida(StringDecoder.GetString(-943677366)))
                        partida.IndiceCriterioDescuento = CLng(xRowPartida(StringDecoder.GetString(-943699579)))
                        partida.TienePendientes = CByte(xRowPartida(StringDecoder.GetString(-943700917)))

                        ' Each tax in _impuestos fills slot Numero - 1, so tax 1 goes to index 0.
                        ' The row's column names are built from a prefix plus the tax Base, and
                        ' the amount is divided by the display rate.
                        For Each impuesto As celImpuesto In _impuestos
                            partida.ImpuestoPorcentaje(impuesto.Numero - 1) = CDec(xRowPartida(StringDecoder.GetString(-943677335) & impuesto.Base))
                            linea.Valor(StringDecoder.GetString(-943707745) & CStr(impuesto.Numero)) = CDec(xRowPartida(StringDecoder.GetString(-943677344) & impuesto.Base)) / GetCurrencyDisplayControl().TipoCambio
                        Next

                        partida.CodigoFiscal = CStr(xRowPartida(StringDecoder.GetString(-943706931)))
                        partida.UnidadFiscal = CStr(xRowPartida(StringDecoder.GetString(-943714562)))
                        partida.IndiceDireccion = CLng(xRowPartida(StringDecoder.GetString(-943640417)))
                        partida.CantidadMaxima = CDec(xRowPartida(StringDecoder.GetString(-943715876)))

                        ' A product line with any positive maximum quantity marks the document as
                        ' having pending quantities.
                        If partida.CantidadMaxima > 0 And partida.TipoProducto = dcTipoObjeto.Producto Then
                            sinPendientes = False
                        End If

                        ' One stored byte drives two flag cells: 1 sets only the first, 2 only the
                        ' second, 3 both, and any other value neither.
                        If IsSpecialSeries() Then
                            linea.Valor(StringDecoder.GetString(-943499779)) = IIf(CByte(xRowPartida(StringDecoder.GetString(-943694197))) = 1 Or CByte(xRowPartida(StringDecoder.GetString(-943694197))) = 3, 1, 0)
                            linea.Valor(StringDecoder.GetString(-943500287)) = IIf(CByte(xRowPartida(StringDecoder.GetString(-943694197))) = 2 Or CByte(xRowPartida(StringDecoder.GetString(-943694197))) = 3, 1, 0)
                        End If

                        ' The price stays 0 when the product query returns no row.
                        Dim precio As Decimal = 0

                        Using xRsProducto As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943500246) & CStr(CLng(xRowPartida(StringDecoder.GetString(-943716875)))), True)
                            If xRsProducto.Rows.Count > 0 Then
                                Dim xRowProducto As DataRow = xRsProducto.Rows(0)
                                ' Returns keep the price cell's current editability. Other types
                                ' set its code to 2 when the product allows price changes,
                                ' otherwise to 0.
                                Select Case _objectType
                                    Case dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido
                                    Case Else
                                        If CByte(xRowProducto(StringDecoder.GetString(-943695329))) = 1 Then
                                            linea.CeldaEditable(StringDecoder.GetString(-943655350)) = 2
                                        Else
                                            linea.CeldaEditable(StringDecoder.GetString(-943655350)) = 0
                                        End If
                                End Select

                                partida.PermitirPrecioNegativo = CByte(xRowProducto(StringDecoder.GetString(-943704769)))
                                partida.PermitirCambiarPrecio = CByte(xRowProducto(StringDecoder.GetString(-943695329)))
                                partida.IndiceClasificacion = CLng(xRowProducto(StringDecoder.GetString(-943656568)))
                                partida.Margen = CDec(xRowProducto(StringDecoder.GetString(-943704759)))
                                partida.MinimoMargen = CByte(xRowProducto(StringDecoder.GetString(-943687729)))
                                partida.IndiceFormatoCotizacion = CLng(xRowProducto(StringDecoder.GetString(-943699405)))
                                partida.CrearTicketAtencion = CByte(xRowProducto(StringDecoder.GetString(-943693843))) = 1
                                partida.IndiceTipoTicket = CLng(xRowProducto(StringDecoder.GetString(-943699144)))
                                partida.IndiceModelo = CLng(xRowProducto(StringDecoder.GetString(-943648100)))
                                partida.MetodoCosteo = CType(xRowProducto(StringDecoder.GetString(-943715327)), prMetodoCosteo)
                                partida.UnidadEntera = CByte(xRowProducto(StringDecoder.GetString(-943604760)))

                                ' The product price is converted with the line's price rate and
                                ' the display rate; for example, 10 at TipoCambioPrecio 18 with
                                ' display rate 1 gives 180.
                                precio = CDec(xRowProducto(StringDecoder.GetString(-943714582))) * partida.TipoCambioPrecio / GetCurrencyDisplayControl().TipoCambio
                                xRowProducto = Nothing
                            End If
                        End Using

                        ' Quotes whose product does not allow negative prices apply the client's
                        ' discount for the product classification when it is above 0 and at most
                        ' 100; for example, 200 with 15 gives 170. Precio is assigned even when no
                        ' discount is found.
                        If _objectType = dcTipoObjeto.Cotizacion And partida.PermitirPrecioNegativo = 0 Then
                            Dim descuento As Decimal = 0
                            Using xRsDescuento As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943500145) & CStr(GetCustomerCodeControl().IndiceCliente) & StringDecoder.GetString(-943500083) & CStr(partida.IndiceClasificacion), True)
                                If xRsDescuento.Rows.Count > 0 Then
                                    descuento = CDec(xRsDescuento.Rows(0)(StringDecoder.GetString(-943717850)))
                                    If descuento > 0 And descuento <= 100 Then
                                        precio = precio - precio * (descuento / 100)
                                    End If
                                End If
                            End Using
                            partida.Precio = precio
                        End If

                        linea.Valor(StringDecoder.GetString(-943692747)) = xRowPartida(StringDecoder.GetString(-943706937))

                        Select Case _objectType
                            Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                                linea.Valor(StringDecoder.GetString(-943512682)) = String.Empty
                        End Select

                        ' An empty stored description falls back to the line's observations (type
                        ' 49), cut to 255 characters with Mid.
                        If CStr(xRowPartida(StringDecoder.GetString(-943716328))).Length = 0 Then
                            linea.Valor(StringDecoder.GetString(-943661157)) = Mid(AppGlobals.Connection.LeerObservaciones(49, CLng(xRowPartida(StringDecoder.GetString(-943717056)))), 1, 255)
                        Else
                            linea.Valor(StringDecoder.GetString(-943661157)) = xRowPartida(StringDecoder.GetString(-943716328))
                        End If

                        linea.Valor(StringDecoder.GetString(-943661138)) = xRowPartida(StringDecoder.GetString(-943704759))
                        ' Adicional is set to -1 on this cell, as it is on the warehouse cell.
                        linea.Adicional(StringDecoder.GetString(-943661138)) = -1
                        linea.Valor(StringDecoder.GetString(-943707827)) = xRowPartida(StringDecoder.GetString(-943717442))
                        ' Each money cell is divided by the display rate, matching the header
                        ' totals.
                        linea.Valor(StringDecoder.GetString(-943655350)) = CDec(xRowPartida(StringDecoder.GetString(-943714819))) / GetCurrencyDisplayControl().TipoCambio
                        linea.Valor(StringDecoder.GetString(-943605289)) = CDec(xRowPartida(StringDecoder.GetString(-943714825))) / GetCurrencyDisplayControl().TipoCambio
                        linea.Valor(StringDecoder.GetString(-943706520)) = CDec(xRowPartida(StringDecoder.GetString(-943715327))) / GetCurrencyDisplayControl().TipoCambio
                        linea.Valor(StringDecoder.GetString(-943654078)) = AppGlobals.Connection.LeerObservaciones(49, CLng(xRowPartida(StringDecoder.GetString(-943717056))))
                        linea.Valor(StringDecoder.GetString(-943603841)) = xRowPartida(StringDecoder.GetString(-943703114))
                        linea.Valor(StringDecoder.GetString(-943706536)) = CDec(xRowPartida(StringDecoder.GetString(-943704649))) / GetCurrencyDisplayControl().TipoCambio
                        linea.CeldaEditable(StringDecoder.GetString(-943692747)) = 0
                        linea.CeldaEditable(StringDecoder.GetString(-943661138)) = 0

                        If partida.TipoComisionInteres > 0 Then
                            linea.ColorFondoCelda(StringDecoder.GetString(-943692747)) = AppGlobals.ColorPalette.ColorComision
                        End If

                        Select Case _objectType
                            Case dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido
                                ' Returns also show the stored cost, converted by the display
                                ' rate.
                                linea.Valor(StringDecoder.GetString(-943681066)) = CDec(xRowPartida(StringDecoder.GetString(-943677366))) / GetCurrencyDisplayControl().TipoCambio
                        End Select

                        ' And binds tighter than Or, so the warehouse cell is filled for every
                        ' type other than 201, and for 201 only with the permission. Orders and
                        ' invoices then show partida.Existencia divided by units; for example, 12
                        ' with CantidadUnidades 6 gives 2, and CantidadUnidades 0 makes the
                        ' division throw.
                        If Not _objectType = 201 Or LicenseManager.HasPermission(StringDecoder.GetString(-943598997), Empresa) And _objectType = 201 Then
                            If partida.TipoProducto = dcTipoObjeto.Producto Then
                                linea.Valor(StringDecoder.GetString(-943669230)) = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, CLng(xRowPartida(StringDecoder.GetString(-943714588))), String.Empty)
                                linea.Adicional(StringDecoder.GetString(-943669230)) = -1
                                If _objectType = dcTipoObjeto.Pedido Or _objectType = dcTipoObjeto.Factura Then
                                    partida.Existencia = AppGlobals.Connection.VerificarApartadosPartida(_objectType, CLng(xRowPartida(StringDecoder.GetString(-943717056))), False)
                                    linea.Valor(StringDecoder.GetString(-943678879)) = partida.Existencia / partida.CantidadUnidades
                                End If
                                ' A product line with warehouse 0 clears almacenesAsignados.
                                If CLng(xRowPartida(StringDecoder.GetString(-943714588))) = 0 Then
                                    almacenesAsignados = False
                                End If
                            Else
                                linea.Valor(StringDecoder.GetString(-943669230)) = String.Empty
                            End If
                        End If

                        ' Quotes skip serial, lot and pedimento tracking. Tracked lines load every
                        ' stored entry into the celPartida and show a marker text when any entries
                        ' exist.
                        If _objectType <> dcTipoObjeto.Cotizacion Then
                            If partida.ManejaNumeroSerie = 1 Or partida.ManejaLote = 1 Or partida.ManejaPedimento = 1 Then
                                Using xRsSeries As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943654206) & CStr(xRowPartida(StringDecoder.GetString(-943717056))), True)
                                    For Each xRowSerie As DataRow In xRsSeries.Rows
                                        partida.AgregarSerieLotePedimento(CStr(xRowSerie(StringDecoder.GetString(-943716409))), CStr(xRowSerie(StringDecoder.GetString(-943717850))), CDate(xRowSerie(StringDecoder.GetString(-943715989))), CDate(xRowSerie(StringDecoder.GetString(-943714849))), CStr(xRowSerie(StringDecoder.GetString(-943714845))), CStr(xRowSerie(StringDecoder.GetString(-943717442))), CDate(xRowSerie(StringDecoder.GetString(-943714819))), CDec(xRowSerie(StringDecoder.GetString(-943715327))), CLng(Val(xRowSerie(StringDecoder.GetString(-943715301)))), partida.ManejaNumeroSerie, partida.ManejaLote, partida.ManejaPedimento, CDec(xRowSerie(StringDecoder.GetString(-943706937))), CLng(xRowSerie(StringDecoder.GetString(-943717056))), CLng(xRowSerie(StringDecoder.GetString(-943665355))), CLng(xRowSerie(StringDecoder.GetString(-943704759))), CLng(xRowSerie(StringDecoder.GetString(-943665329))))
                                    Next

                                    If xRsSeries.Rows.Count > 0 Then
                                        linea.Valor(StringDecoder.GetString(-943692287)) = StringDecoder.GetString(-943659762)
                                    Else
                                        linea.Valor(StringDecoder.GetString(-943692287)) = String.Empty
                                        ' Cancelled documents with no tracked entries get code 5
                                        ' on the tracking cell.
                                        If _documentState = dcEstadoDocumento.Cancelado Then
                                            linea.CeldaEditable(StringDecoder.GetString(-943692287)) = 5
                                        End If
                                    End If
                                End Using
                            Else
                                ' Untracked lines get an empty tracking cell with code 5.
                                linea.Valor(StringDecoder.GetString(-943692287)) = String.Empty
                                linea.CeldaEditable(StringDecoder.GetString(-943692287)) = 5
                            End If
                        End If

                        ' Budget lines load their cost and count as products. Nuevo is False in
                        ' this branch, so the visibility panel is hidden for every type except
                        ' Cotizacion, and PaymentFormChanged is cleared, which later feeds the
                        ' panel 16 rule.
                        Select Case partida.TipoProducto
                            Case dcTipoObjeto.PresupuestoDocumento, dcTipoObjeto.PresupuestoPlantilla
                                LoadProductCost(partida)
                                If Not _objectType = dcTipoObjeto.Cotizacion Or Nuevo Then
                                    GetVisibilityPanel().Visible = False
                                    PaymentFormChanged = False
                                End If
                                sinProductos = False
                            Case dcTipoObjeto.Producto
                                sinProductos = False
                        End Select

                        ' Discount validation runs only for visible non-commission lines of
                        ' pending documents with sub-type 0, 11 or 1. Results 3, 2 and 4 colour
                        ' the cell as denied, in review or authorised; any other result leaves it
                        ' unchanged.
                        If (partida.TipoComisionInteres = 0 And partida.Visible = 1) AndAlso (_documentState = dcEstadoDocumento.Pendiente And (_objectSubType = 0 Or _objectSubType = 11 Or _objectSubType = 1)) Then
                            Select Case ValidateDiscount(CDec(linea.Valor(StringDecoder.GetString(-943603841))), String.Empty, 0, partida, CDec(linea.Valor(StringDecoder.GetString(-943500053))), CDec(linea.Valor(StringDecoder.GetString(-943706536))))
                                Case 3
                                    linea.ColorFondoCelda(StringDecoder.GetString(-943603841)) = AppGlobals.ColorPalette.ProcesoDenegado(False)
                                Case 2
                                    linea.ColorFondoCelda(StringDecoder.GetString(-943603841)) = AppGlobals.ColorPalette.ProcesoEnRevision(False)
                                Case 4
                                    linea.ColorFondoCelda(StringDecoder.GetString(-943603841)) = AppGlobals.ColorPalette.ProcesoAutorizado(False)
                            End Select
                        End If

                        ' Cells are refreshed after every value above is set and before the
                        ' visibility colours are applied.
                        RefreshLineCells(linea)

                        ' Visibility 0 and 1 colour product lines of non-cancelled orders and
                        ' invoices whose surtido state is 0. An order line whose stock is below
                        ' the quantity cell while the workflow state is 0 or 1 is marked denied;
                        ' otherwise a pending flag marks it in review. Lines of cancelled
                        ' documents turn grey. Values 2 and 3 use fixed greys.
                        Select Case partida.Visible
                            Case 0, 1
                                Select Case _objectType
                                    Case dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                                        If partida.TipoProducto = dcTipoObjeto.Producto And Not _documentState = dcEstadoDocumento.Cancelado And GetDocumentFolioControl().EstadoSurtido = 0 Then
                                            If _objectType = dcTipoObjeto.Pedido And partida.Existencia < CDec(linea.Valor(StringDecoder.GetString(-943707827))) And (LineaFlujoTrabajo.Estado = 1 Or LineaFlujoTrabajo.Estado = 0) Then
                                                linea.ColorFondoCelda(StringDecoder.GetString(-943692747)) = AppGlobals.ColorPalette.ProcesoDenegado(False)
                                            ElseIf CByte(xRowPartida(StringDecoder.GetString(-943700917))) = 1 Then
                                                linea.ColorFondoCelda(StringDecoder.GetString(-943692747)) = AppGlobals.ColorPalette.ProcesoEnRevision(False)
                                            End If
                                        ElseIf _documentState = dcEstadoDocumento.Cancelado Then
                                            linea.ColorFondoCelda(StringDecoder.GetString(-943692747)) = Color.Gray
                                        End If
                                End Select
                            Case 2
                                linea.ColorFondoCelda(StringDecoder.GetString(-943692747)) = Color.Gainsboro
                            Case 3
                                linea.ColorFondoCelda(StringDecoder.GetString(-943692747)) = Color.Gray
                        End Select

                        ' With _flagThree set, each line's ticket count is checked; any positive
                        ' count sets _flagTwo, which adds a toolbar button after the loop.
                        If _flagThree Then
                            Using xRsTickets As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943659760) & CStr(linea.ID), True)
                                If CLng(xRsTickets.Rows(0)(StringDecoder.GetString(-943711212))) > 0 Then
                                    _flagTwo = True
                                End If
                            End Using
                        End If

                        ' The contract text is split on a separator. Each non-empty piece has two
                        ' marker strings removed and must then convert with CLng. The contract's
                        ' note id is added to the Collection under its text key, so duplicates are
                        ' ignored.
                        If CStr(xRowPartida(StringDecoder.GetString(-943687676))).Length > 0 Then
                            Dim contratosPartida() As String = Split(CStr(xRowPartida(StringDecoder.GetString(-943687676))), StringDecoder.GetString(-943715399))
                            For Each contrato As String In contratosPartida
                                If contrato.Length > 0 Then
                                    Dim indiceContrato As Long = CLng(contrato.Replace(StringDecoder.GetString(-943687650), String.Empty).Replace(StringDecoder.GetString(-943689454), String.Empty))
                                    Using xRsContrato As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943687658) & CStr(indiceContrato), True)
                                        If xRsContrato.Rows.Count > 0 Then
                                            Dim indiceNota As Long = CLng(xRsContrato.Rows(0)(StringDecoder.GetString(-943717296)))
                                            If Not contratos.Contains(CStr(indiceNota)) Then
                                                contratos.Add(indiceNota, CStr(indiceNota))
                                            End If
                                        End If
                                    End Using
                                End If
                            Next
                        End If
                    Next

                    ' Orders with no pending product quantities and surtido state 0 run a
                    ' statement through Ejecutar with value 1 for this Indice.
                    If _objectType = dcTipoObjeto.Pedido Then
                        If sinPendientes AndAlso GetDocumentFolioControl().EstadoSurtido = 0 Then
                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943605520) & CStr(CByte(1)) & StringDecoder.GetString(-943703865) & CStr(Indice), False)
                        End If
                    End If

                    ' For type 201 users with the permission, the warehouse column's code is set
                    ' to 5 when any product line has no warehouse.
                    If _objectType = 201 AndAlso LicenseManager.HasPermission(StringDecoder.GetString(-943598997), Empresa) AndAlso Not almacenesAsignados Then
                        GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943669230)) = 5
                    End If

                    ' Drawing resumes once all lines are added.
                    GetCapturaControl().Dibujar = True

                    ' Notes of all collected contracts (observation type 99) are joined with a
                    ' separator; the note box's parent shows only when at least one contract was
                    ' found.
                    Dim notas As String = String.Empty
                    For Each indiceNota As Long In contratos
                        If notas.Length > 0 Then
                            notas &= StringDecoder.GetString(-943712826)
                        End If
                        notas &= AppGlobals.Connection.LeerObservaciones(99, indiceNota)
                    Next

                    GetTextBox01().Text = notas
                    GetTextBox01().Parent.Visible = contratos.Count > 0
                End Using

                ' The tickets button is added once per load, after the loop, because _flagTwo is
                ' reset before the loop starts.
                If _flagTwo Then
                    barra = GetToolBar()
                    AppGlobals.AddToolStripSeparator(barra, StringDecoder.GetString(-943683263), String.Empty)
                    SetToolBar(barra)
                    barra = GetToolBar()
                    AppGlobals.AddToolStripButton(Nombre, barra, StringDecoder.GetString(-943654059), 34, StringDecoder.GetString(-943654059), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolBar(barra)
                End If

                ' Repeated after the lines load, with the same rule that a zero sub-type changes
                ' nothing.
                If _objectSubType <> 0 Then
                    SubTipoObjeto = _objectSubType
                End If

                ' Documents with no product or budget lines hide two buttons.
                If sinProductos Then
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620569), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943513420), False, True)
                End If

                If _objectType = dcTipoObjeto.Cotizacion Then
                    ' Outside the customer-service flow the caption is always changed; inside it,
                    ' only when an earlier type-30 model exists.
                    If LineaFlujoTrabajo.FlujoTrabajo <> flFlujoTrabajo.AtencionCliente Then
                        GetToolBar().Items(StringDecoder.GetString(-943711011)).Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681590), 29, String.Empty)
                    Else
                        Dim xProcPedido As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
                        If xProcPedido.BuscarTipoDocumentoModeloAnterior(30, False) Then
                            GetToolBar().Items(StringDecoder.GetString(-943711011)).Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681590), 29, String.Empty)
                        End If
                        xProcPedido.Dispose()
                        xProcPedido = Nothing
                    End If
                End If

                ' Validated quotes in the customer-service flow hide that button.
                If _objectType = dcTipoObjeto.Cotizacion AndAlso LineaFlujoTrabajo.FlujoTrabajo = flFlujoTrabajo.AtencionCliente AndAlso IsValidated Then
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943711011), False, True)
                End If

                ' Reads as sinProductos, or a surtido state other than 0 and 2, or cancelled; for
                ' example, state 1 hides both buttons.
                If sinProductos Or Not GetDocumentFolioControl().EstadoSurtido = 2 And Not GetDocumentFolioControl().EstadoSurtido = 0 Or _documentState = dcEstadoDocumento.Cancelado Then
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943513371), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943512487), False, True)
                End If

                ' asigno los nombres de las columnas para captura de códigos
                Select Case _objectType
                    Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                        GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943512682)) = 5
                End Select

                ' For sub-types 0 and 11, the check box stays visible when it is checked, and
                ' quotes also show it to permission holders; other sub-types hide it.
                If _objectSubType = 0 Or _objectSubType = 11 Then
                    Select Case _objectType
                        Case dcTipoObjeto.Cotizacion
                            GetCheckBox01().Visible = LicenseManager.HasPermission(StringDecoder.GetString(-943511264), Empresa) Or GetCheckBox01().Checked
                        Case dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                            GetCheckBox01().Visible = GetCheckBox01().Checked
                    End Select
                Else
                    GetCheckBox01().Hide()
                End If

                ' Same extras-panel and Button04 rules as in the new-capture path, using the Tags
                ' set during this load.
                GetExtrasPanel().Visible = CByte(GetActionPanel().Tag) = 1 Or CByte(GetPanel11().Tag) = 1 Or CByte(GetPanel13().Tag) = 1

                If CByte(GetPanel11().Tag) = 0 Then
                    GetButton04().Left = GetVehicleTextBox().Left
                End If

                ' Notes for this type and Indice are shown last, once the form is filled.
                AppGlobals.ShowNotesForType(Me, _objectType, Indice)
            End If

            ' Reached for every button index in existing-capture mode: the button is marked loaded
            ' and not modifying, and the save option is hidden.
            ObtenerFichas().BotonModificando(indiceBoton) = False
            ObtenerFichas().BotonCargado(indiceBoton) = True

            MostrarGuardar(False)
        End If

        ' Panel 16 shows when there is a complement, the payment form has changed, or the document
        ' is a customer return.
        GetPanel16().Visible = _hasComplement Or PaymentFormChanged Or _objectType = dcTipoObjeto.DevolucionCliente

        ' AndAlso binds more loosely than And, so this reads as (no complement and either
        ' retention sub-type), then a payment-method match on the control or, when
        ' _fiscalComplement exists, on the complement. AndAlso skips the complement's method when
        ' it is Nothing.
        GetPanel18().Visible = Not _hasComplement And (HasRetentionSubtype() Or HasOtherRetentionSubtype()) AndAlso (GetPaymentFormControl().MetodoPago = StringDecoder.GetString(-943703077) OrElse (_fiscalComplement IsNot Nothing AndAlso _fiscalComplement.MetodoPago = StringDecoder.GetString(-943703077)))
    End Sub
#End Region

End Class
