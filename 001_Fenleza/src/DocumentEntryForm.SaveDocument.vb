' Saves a customer sales document entered in this form. For a new document it first reserves a
' series and folio, then fills the fiscal complement and writes the header row, an optional
' complement row, each included capture line with its taxes and serial, lot and customs rows. It
' then runs the inventory, receivable, workflow and contract-agenda steps that depend on the saved
' ids. One server timestamp drives every date written in the save, and Indice, read back from the
' header once it is stored, keys every later row and call. Filters on series, physical warehouse
' or address let one call save only part of the captured lines. The result is False only when
' folio selection or installment generation fails; every other path returns True.
Imports DrataLor.Estructuras

Friend NotInheritable Partial Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Guarda el documento con su encabezado, complemento fiscal, partidas, impuestos, series y lotes
    ''' </summary>
    Private Function SaveDocument(ByVal indiceBoton As Long, ByVal serieFolio As String, ByVal indiceAlmacen As Long, ByVal indiceDireccion As Long, ByVal incluirSinAsignar As Boolean, ByVal procesarFlujo As Boolean) As Boolean
        ' Read once from the server so the header, lines, stock movements, charges and events of
        ' one save all carry the same timestamp.
        Dim fechaServidor As Date
        ' Becomes True as soon as one included line is not a service. It later chooses the
        ' workflow step, service tickets versus serial-lot registration, and the final status
        ' value written for the document.
        Dim hayProductos As Boolean
        ' Set when an order line redoes its stock reservation; on an existing document it triggers
        ' the order-fill workflow after the lines are saved.
        Dim reservoActualizada As Boolean
        ' Tells ProcessWorkflowStep whether the originating document must also be updated; it is
        ' computed only for new documents.
        Dim actualizarOrigen As Boolean
        ' Row variables are reused across the steps below, and several are reset to Nothing once
        ' their table has been saved.
        Dim filaDocumento As DataRow
        Dim filaComplemento As DataRow
        Dim filaPartida As DataRow
        Dim filaSerie As DataRow
        Dim filaOrigen As DataRow
        Dim filaEvento As DataRow
        Dim filasExistentes() As DataRow
        Dim partida As celPartida
        ' Set to 0 or 1 for each capture line to tell whether this call saves it.
        Dim incluir As Byte
        ' esNueva means the line had no stored row yet. reubicada and revertida track an order
        ' line whose negative ID was undone, so it can be reserved again after it is saved.
        Dim esNueva As Boolean
        Dim reubicada As Boolean
        Dim revertida As Boolean
        ' Series rows are written only when this is True.
        Dim actualizarSeries As Boolean
        ' Pending quantity of an existing line row, recomputed from the change in quantity and
        ' kept at zero or above.
        Dim cantidadPendiente As Decimal
        ' Quantity re-reserved after a warehouse or series change, taken from the stored quantity
        ' and unit count.
        Dim cantidadReservada As Decimal
        ' Total units of a new line, found by multiplying its quantity by its unit count.
        Dim cantidadTotal As Decimal
        ' Quantity still pending on the origin movement row after this line's quantity is
        ' subtracted.
        Dim pendienteOrigen As Decimal
        ' Per-unit cost handed to AgregarExistencia for returned lines.
        Dim costoUnitario As Decimal
        ' A new collection is created for each returned line and handed to AgregarExistencia; this
        ' method does not read it afterwards.
        Dim identificadores As Collection

        ' When the form button is not in modifying mode there is nothing to save, so the call
        ' reports success without touching the database.
        If Not ObtenerFichas().BotonModificando(indiceBoton) Then
            Return True
        End If

        ' Only button 1 performs the save. Any other index goes straight to the order-tracker
        ' cleanup and returns True.
        Select Case indiceBoton
            Case 1
                fechaServidor = AppGlobals.Connection.HoraServidor()
                hayProductos = False

                ' For a new document, folios are proposed until GuardarCodigoEntidad accepts the
                ' series and folio; an existing document skips the loop. If the folio dialog
                ' returns False, the whole save stops before any row is written.
                Do While Nuevo
                    ' The folio is picked in one of three ways. This sentinel series value reloads
                    ' a fresh folio on the control's current series before the automatic folio is
                    ' shown. A non-empty series is passed through as given, and an empty one uses
                    ' the control's default.
                    If serieFolio = StringDecoder.GetString(-943499670) Then
                        GetDocumentFolioControl().CargarNuevo(False, String.Empty, GetDocumentFolioControl().Serie)
                        If Not GetDocumentFolioControl().MostrarFolioAutomatico(False, String.Empty, String.Empty) Then
                            Return False
                        End If
                    ElseIf serieFolio.Length > 0 Then
                        If Not GetDocumentFolioControl().MostrarFolioAutomatico(False, String.Empty, serieFolio) Then
                            Return False
                        End If
                    Else
                        If Not GetDocumentFolioControl().MostrarFolioAutomatico(False, String.Empty, String.Empty) Then
                            Return False
                        End If
                    End If

                    ' Registration succeeded, so the chosen folio is kept. The per-customer values
                    ' below are written only on this path, and then the loop exits.
                    If AppGlobals.Connection.GuardarCodigoEntidad(_objectType, Empresa, GetDocumentFolioControl().Serie, GetDocumentFolioControl().Folio) Then
                        Select Case _objectType
                            Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                                ' Stores the concept and, when present, the issuer account and
                                ' bank under keys ending in the customer index, so each customer
                                ' keeps its own saved defaults. This step is limited by a fixed
                                ' calendar cutoff checked against the local clock.
                                If GetConceptDocument().IndiceConceptoDocumento > 0 And Now.Date < New Date(2018, 1, 1) Then
                                    AppGlobals.WriteKeyValue(StringDecoder.GetString(-943501297) & CStr(GetCustomerCodeControl().IndiceCliente), GetConceptDocument().IndiceConceptoDocumento)
                                    If _fiscalComplement IsNot Nothing AndAlso _fiscalComplement.CuentaEmisor IsNot Nothing Then
                                        AppGlobals.WriteKeyValue(StringDecoder.GetString(-943501292) & CStr(GetCustomerCodeControl().IndiceCliente), _fiscalComplement.CuentaEmisor)
                                        AppGlobals.WriteKeyValue(StringDecoder.GetString(-943501250) & CStr(GetCustomerCodeControl().IndiceCliente), _fiscalComplement.BancoEmisor)
                                    End If
                                End If
                                ' The fiscal use code is remembered per customer for quotes,
                                ' orders and invoices alike; the catalog control's code is
                                ' remembered only when it is not empty.
                                AppGlobals.WriteKeyValue(StringDecoder.GetString(-943590270) & CStr(GetCustomerCodeControl().IndiceCliente), GetFiscalCatalog().CodigoFiscal)
                                If GetCatalogControl().CodigoFiscal.Length > 0 Then
                                    AppGlobals.WriteKeyValue(StringDecoder.GetString(-943501223) & CStr(GetCustomerCodeControl().IndiceCliente), GetCatalogControl().CodigoFiscal)
                                End If
                            ' Customer returns keep the fiscal use under a separate per-customer
                            ' key.
                            Case dcTipoObjeto.DevolucionCliente
                                AppGlobals.WriteKeyValue(StringDecoder.GetString(-943501215) & CStr(GetCustomerCodeControl().IndiceCliente), GetFiscalCatalog().CodigoFiscal)
                        End Select
                        Exit Do
                    End If

                    ' Registration failed. These two statements run before the loop proposes
                    ' another folio, and the loop has no retry limit.
                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
                Loop

                ' Fills the fiscal complement from the form controls according to the document
                ' type. The complement is also read for every type further down, so
                ' _fiscalComplement must be set before this method runs.
                Select Case _objectType
                    Case dcTipoObjeto.Factura
                        ' For an invoice, the use code and payment method come from the controls,
                        ' and the payment form then depends on the method and the subtype.
                        _fiscalComplement.UsoCFDI = GetFiscalCatalog().CodigoFiscal
                        _fiscalComplement.MetodoPago = GetPaymentFormControl().MetodoPago
                        _fiscalComplement.Configurado = True
                        ' This branch applies when the method equals the value compared here and
                        ' the document has a retention subtype or _objectSubType 2. The payment
                        ' form then comes from the catalog control, and issuer bank, account and
                        ' RFC are cleared whenever the concept code does not need customer payment
                        ' data.
                        If _fiscalComplement.MetodoPago = StringDecoder.GetString(-943703077) And (HasRetentionSubtype() Or _objectSubType = 2) Then
                            _fiscalComplement.FormaPago = GetCatalogControl().CodigoFiscal
                            If Not clsComplementoFiscal.RequierePagoCliente(GetConceptDocument().Codigo) Then
                                _fiscalComplement.BancoEmisor = String.Empty
                                _fiscalComplement.CuentaEmisor = String.Empty
                                _fiscalComplement.RFCEmisor = String.Empty
                            End If
                        ElseIf GetPaymentFormControl().TipoFormaPago = 2 And GetDocumentFolioControl().TipoFolio = 6 Then
                            _fiscalComplement.FormaPago = StringDecoder.GetString(-943501183)
                            _fiscalComplement.CuentaEmisor = String.Empty
                        Else
                            If Not clsComplementoFiscal.RequierePagoCliente(GetConceptDocument().Codigo) Then
                                _fiscalComplement.BancoEmisor = String.Empty
                                _fiscalComplement.CuentaEmisor = String.Empty
                                _fiscalComplement.RFCEmisor = String.Empty
                            End If
                            _fiscalComplement.FormaPago = GetConceptDocument().Codigo
                        End If
                    Case dcTipoObjeto.DevolucionCliente
                        ' A return keeps its current payment form only if the fiscal catalog
                        ' lookup returns something for it; otherwise it falls back to the fixed
                        ' form also used for invoices above. The method is forced to the same
                        ' value the invoice branch compares against.
                        If DrataLor.clsIdiomas.MostrarCatalogoFiscal(AppGlobals.Connection, StringDecoder.GetString(-943693368), _fiscalComplement.FormaPago, String.Empty, False).Length = 0 Then
                            _fiscalComplement.FormaPago = StringDecoder.GetString(-943501183)
                        End If
                        _fiscalComplement.UsoCFDI = GetFiscalCatalog().CodigoFiscal
                        _fiscalComplement.MetodoPago = StringDecoder.GetString(-943703077)
                        _fiscalComplement.Configurado = True
                    ' Quotes and orders use the concept code as the payment form, and the catalog
                    ' control's code replaces it when either retention subtype applies.
                    Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido
                        _fiscalComplement.Configurado = True
                        _fiscalComplement.FormaPago = GetConceptDocument().Codigo
                        _fiscalComplement.UsoCFDI = GetFiscalCatalog().CodigoFiscal
                        If HasOtherRetentionSubtype() Or HasRetentionSubtype() Then
                            _fiscalComplement.FormaPago = GetCatalogControl().CodigoFiscal
                        End If
                End Select

                Select Case GetDocumentFolioControl().TipoFolio
                End Select

                ' This applies to every document type: when the payment form equals this value,
                ' both the form and the issuer account are blanked before the complement string is
                ' built.
                If _fiscalComplement.FormaPago = StringDecoder.GetString(-943714695) Then
                    _fiscalComplement.CuentaEmisor = String.Empty
                    _fiscalComplement.FormaPago = String.Empty
                End If

                'Encabezado del documento
                Using tablaDocumento As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943659660) & CStr(Indice), StringDecoder.GetString(-943681577), True, True)
                    ' A new document gets a fresh row. Defaults are applied right after the row is
                    ' added, so the explicit assignments that follow take precedence over them.
                    If Nuevo Then
                        filaDocumento = tablaDocumento.NewRow()
                        tablaDocumento.Rows.Add(filaDocumento)
                        AppGlobals.Connection.ValoresPredeterminados(tablaDocumento, filaDocumento)
                        filaDocumento(StringDecoder.GetString(-943717296)) = Empresa
                        filaDocumento(StringDecoder.GetString(-943716875)) = GetCustomerCodeControl().IndiceCliente
                        filaDocumento(StringDecoder.GetString(-943716869)) = dcTipoObjeto.Cliente
                        filaDocumento(StringDecoder.GetString(-943717850)) = _objectType
                        filaDocumento(StringDecoder.GetString(-943715989)) = GetDocumentFolioControl().Serie
                        filaDocumento(StringDecoder.GetString(-943715995)) = GetDocumentFolioControl().Folio
                        ' The same server timestamp is stored three ways: the full value, the date
                        ' only and the formatted text.
                        filaDocumento(StringDecoder.GetString(-943706937)) = fechaServidor
                        filaDocumento(StringDecoder.GetString(-943714849)) = fechaServidor.Date
                        filaDocumento(StringDecoder.GetString(-943714839)) = AppGlobals.FormatDateText(fechaServidor)
                        ' Header amounts are converted by the display exchange rate and rounded to
                        ' 6 decimals. For example, a total of 100.50 at a rate of 17.25 is stored
                        ' as 1733.625000.
                        filaDocumento(StringDecoder.GetString(-943703060)) = GetCurrencyDisplayControl().IndiceMoneda(0)
                        filaDocumento(StringDecoder.GetString(-943717442)) = GetCurrencyDisplayControl().TipoCambio
                        ' At creation this amount column is filled only for invoices, and for
                        ' returns whose ObjectSubType is not 203.
                        Select Case _objectType
                            Case dcTipoObjeto.Factura
                                filaDocumento(StringDecoder.GetString(-943703114)) = Decimal.Round(DocumentTotal * GetCurrencyDisplayControl().TipoCambio, 6)
                            Case dcTipoObjeto.DevolucionCliente
                                If ObjectSubType <> 203 Then
                                    filaDocumento(StringDecoder.GetString(-943703114)) = Decimal.Round(DocumentTotal * GetCurrencyDisplayControl().TipoCambio, 6)
                                End If
                        End Select
                        ' Quotes and orders start as pending and every other type is applied at
                        ' once; the state is also pushed to the folio control.
                        Select Case _objectType
                            Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido
                                filaDocumento(StringDecoder.GetString(-943704759)) = dcEstadoDocumento.Pendiente
                                _documentState = dcEstadoDocumento.Pendiente
                            Case Else
                                filaDocumento(StringDecoder.GetString(-943704759)) = dcEstadoDocumento.Aplicado
                                _documentState = dcEstadoDocumento.Aplicado
                        End Select
                        GetDocumentFolioControl().EstadoDocumento(_documentState, Date.MinValue)
                        filaDocumento(StringDecoder.GetString(-943677366)) = fechaServidor.Date
                        filaDocumento(StringDecoder.GetString(-943677372)) = fechaServidor.Date
                        ' These two columns take the _numberFour and _objectTypeThird pair, or
                        ' AgreedPriceId and ObjectSubType when _numberFour is zero or less.
                        If _numberFour > 0 Then
                            filaDocumento(StringDecoder.GetString(-943676471)) = _numberFour
                            filaDocumento(StringDecoder.GetString(-943704769)) = _objectTypeThird
                        Else
                            filaDocumento(StringDecoder.GetString(-943676471)) = AgreedPriceId
                            filaDocumento(StringDecoder.GetString(-943704769)) = ObjectSubType
                        End If
                        filaDocumento(StringDecoder.GetString(-943694072)) = GetDocumentFolioControl().IndiceFolio
                        ' The record is attributed to the logged-in user by default; a non-zero
                        ' _counterEight replaces both the id and the name with _counterEight and
                        ' _title.
                        If _counterEight = 0 Then
                            filaDocumento(StringDecoder.GetString(-943694078)) = LicenseManager.CurrentUser.ID
                            filaDocumento(StringDecoder.GetString(-943686608)) = LicenseManager.CurrentUser.Nombre
                        Else
                            filaDocumento(StringDecoder.GetString(-943694078)) = _counterEight
                            filaDocumento(StringDecoder.GetString(-943686608)) = _title
                        End If
                        ' Folio types 2 through 6 take their time from HoraCentro for that folio
                        ' type, moved back five minutes; other folio types use the server
                        ' timestamp.
                        Select Case GetDocumentFolioControl().TipoFolio
                            Case 2, 3, 4, 5, 6
                                filaDocumento(StringDecoder.GetString(-943717819)) = AppGlobals.Connection.HoraCentro(GetDocumentFolioControl().TipoFolio).AddMinutes(-5)
                            Case Else
                                filaDocumento(StringDecoder.GetString(-943717819)) = fechaServidor
                        End Select
                        ' A type-3 credit on a document with no source and _objectSubType 0
                        ' switches _objectSubType to PresupuestoArrendamiento before it is stored,
                        ' and every later subtype check in this method sees the new value.
                        If GetPaymentFormControl().TipoCredito = 3 And SourceDocumentId = 0 And _objectSubType = 0 Then
                            _objectSubType = dcSubTipoObjeto.PresupuestoArrendamiento
                        End If
                        filaDocumento(StringDecoder.GetString(-943714562)) = _objectSubType
                        filaDocumento(StringDecoder.GetString(-943699129)) = ContextKeyTwo
                        filaDocumento(StringDecoder.GetString(-943536550)) = ContextKeySix
                        filaDocumento(StringDecoder.GetString(-943636990)) = ContextKeyThree
                        filaDocumento(StringDecoder.GetString(-943636718)) = ContextKeyFive
                        ' The source document takes precedence over ReferenceIndex; when neither
                        ' is above zero the column keeps its default.
                        If SourceDocumentId > 0 Then
                            filaDocumento(StringDecoder.GetString(-943594596)) = SourceDocumentId
                        ElseIf ReferenceIndex > 0 Then
                            filaDocumento(StringDecoder.GetString(-943594596)) = ReferenceIndex
                        End If
                        ' The two series tags are written only for special series.
                        If IsSpecialSeries() Then
                            filaDocumento(StringDecoder.GetString(-943685829)) = GetSeriesFirstTagControl().Tag
                            filaDocumento(StringDecoder.GetString(-943685808)) = GetSeriesSecondTagControl().Tag
                        End If
                    Else
                        ' When editing, the first returned row is used, so the existing document
                        ' must still be found by Indice.
                        filaDocumento = tablaDocumento.Rows(0)
                    End If

                    ' Fields from here on are refreshed on every save, new or existing. An
                    ' indiceDireccion below 1 falls back to the customer control's address.
                    If indiceDireccion < 1 Then
                        filaDocumento(StringDecoder.GetString(-943700982)) = GetCustomerCodeControl().IndiceDireccion
                    Else
                        filaDocumento(StringDecoder.GetString(-943700982)) = indiceDireccion
                    End If
                    filaDocumento(StringDecoder.GetString(-943715876)) = GetPaymentFormControl().LeyendaFormaPago
                    filaDocumento(StringDecoder.GetString(-943703066)) = GetDocumentConceptControl().IndiceConceptoDocumento
                    filaDocumento(StringDecoder.GetString(-943714825)) = Decimal.Round(_principalAmount * GetCurrencyDisplayControl().TipoCambio, 6)
                    filaDocumento(StringDecoder.GetString(-943715327)) = Decimal.Round(DocumentTotal * GetCurrencyDisplayControl().TipoCambio, 6)
                    filaDocumento(StringDecoder.GetString(-943685348)) = GetPaymentFormControl().IndiceFormaPago
                    ' Without a payment form, the form type and credit type are stored as 0
                    ' instead of whatever the control still holds.
                    If GetPaymentFormControl().IndiceFormaPago = 0 Then
                        filaDocumento(StringDecoder.GetString(-943714639)) = 0
                        filaDocumento(StringDecoder.GetString(-943714649)) = 0
                    Else
                        filaDocumento(StringDecoder.GetString(-943714639)) = GetPaymentFormControl().TipoFormaPago
                        filaDocumento(StringDecoder.GetString(-943714649)) = GetPaymentFormControl().TipoCredito
                    End If
                    filaDocumento(StringDecoder.GetString(-943716328)) = Decimal.Round(_discount * GetCurrencyDisplayControl().TipoCambio, 6)
                    ' Each tax gets its own percentage column, named by a fixed prefix followed by
                    ' the tax's Base.
                    For Each impuesto As celImpuesto In _impuestos
                        filaDocumento(StringDecoder.GetString(-943677335) & impuesto.Base) = impuesto.Porcentaje
                    Next
                    filaDocumento(StringDecoder.GetString(-943699405)) = GetPersonalControl().IndicePersonal
                    filaDocumento(StringDecoder.GetString(-943506011)) = GetSecondPersonalControl().IndicePersonal
                    filaDocumento(StringDecoder.GetString(-943677317)) = GetClientCode().IndiceCliente
                    filaDocumento(StringDecoder.GetString(-943506005)) = CLng(GetButton01().Tag)
                    filaDocumento(StringDecoder.GetString(-943510001)) = _discountAmount
                    filaDocumento(StringDecoder.GetString(-943509991)) = _rateTwo
                    filaDocumento(StringDecoder.GetString(-943603601)) = GetConceptDocument().IndiceConceptoDocumento
                    ' The serialized fiscal complement is stored only for these four document
                    ' types and only once Configurado is set.
                    Select Case _objectType
                        Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura, dcTipoObjeto.DevolucionCliente
                            If _fiscalComplement IsNot Nothing AndAlso _fiscalComplement.Configurado Then
                                filaDocumento(StringDecoder.GetString(-943714727)) = clsComplementoFiscal.ObtenerCadena(_fiscalComplement)
                            End If
                    End Select
                    ' Fields bound to the window are copied into the table before it is saved.
                    ' Indice is read back only after Guardar, so a new row yields its generated
                    ' id, which every following step depends on.
                    AppGlobals.Connection.GuardarCamposVentana(Me, Campos, tablaDocumento, StringDecoder.GetString(-943654285), False)
                    AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                    Indice = CLng(filaDocumento(StringDecoder.GetString(-943717056)))
                    ' The notes are attached once the document id is known.
                    AppGlobals.Connection.GuardarObservaciones(_objectType, Indice, GetObservationsControl().Text)
                    filaDocumento = Nothing
                End Using

                'Complemento del documento
                If _complementType.Contenido Then
                    ' Writes the single complement row for Indice: a new row with defaults is
                    ' created when none exists, otherwise the first row is overwritten.
                    Using tablaComplemento As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943501160) & CStr(Indice), StringDecoder.GetString(-943681577), True, True)
                        filaComplemento = Nothing
                        If tablaComplemento.Rows.Count = 0 Then
                            filaComplemento = tablaComplemento.NewRow()
                            tablaComplemento.Rows.Add(filaComplemento)
                            AppGlobals.Connection.ValoresPredeterminados(tablaComplemento, filaComplemento)
                            filaComplemento(StringDecoder.GetString(-943717296)) = Indice
                        Else
                            filaComplemento = tablaComplemento.Rows(0)
                        End If
                        ' Retention amounts are converted by the exchange rate and rounded to 6
                        ' decimals, overwriting the values on the complement objects in memory.
                        If _retentionComplement IsNot Nothing Then
                            For indicePartida As Integer = 0 To _retentionComplement.Partidas.Count - 1
                                _retentionComplement.Partidas(indicePartida).RetencionIVA = Decimal.Round(_retentionComplement.Partidas(indicePartida).RetencionIVA * GetCurrencyDisplayControl().TipoCambio, 6)
                            Next
                        End If
                        ' The complement row stores the serialized complement type.
                        filaComplemento(StringDecoder.GetString(-943717029)) = clsTipoComplemento.ObtenerCadena(_complementType)
                        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                    End Using
                End If

                ' Both flags start False, and only the line loop below can raise them.
                reservoActualizada = False
                _flagTwo = False

                'Partidas del documento
                Using impuestosDocumento As New clsImpuestosDocumento(AppGlobals.Connection, Indice)
                    ' Tax totals are rebuilt from the lines saved in this call and written once
                    ' after the loop.
                    impuestosDocumento.Reiniciar()
                    Using tablaPartidas As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943654260) & CStr(Indice), StringDecoder.GetString(-943681577), True, True)
                        ' Lines are saved in capture order, and each is matched to its stored row
                        ' by linea.ID.
                        For Each linea As objCaptura.Captura.capLinea In GetCapturaControl().Lineas
                            partida = CType(linea.Objeto, celPartida)
                            incluir = 0

                            ' New invoices with _objectSubType 0 or 11 filter lines by series. A
                            ' line is included when its series equals serieFolio and it is
                            ' visible, when serieFolio is empty, or when it is hidden and
                            ' incluirSinAsignar is set. When this branch applies, the other
                            ' filters are not tried.
                            If Nuevo And _objectType = dcTipoObjeto.Factura And (_objectSubType = 0 Or _objectSubType = 11) Then
                                If linea.Objeto IsNot Nothing AndAlso (CType(linea.Objeto, celPartida).Serie = serieFolio And Not CType(linea.Objeto, celPartida).Visible = 0 Or serieFolio.Length = 0 Or CType(linea.Objeto, celPartida).Visible = 0 And incluirSinAsignar) Then
                                    incluir = 1
                                End If
                            ElseIf indiceAlmacen = 0 And indiceDireccion = 0 Then
                                incluir = 1
                            ElseIf indiceAlmacen > 0 AndAlso (partida.IndiceAlmacenFisico = indiceAlmacen Or incluirSinAsignar And partida.IndiceAlmacenFisico = 0) Then
                                incluir = 1
                            ElseIf indiceDireccion = -1 And partida.IndiceDireccion = 0 Or partida.IndiceDireccion = indiceDireccion Then
                                incluir = 1
                            End If

                            If incluir = 1 Then
                                esNueva = False
                                reubicada = False
                                revertida = False
                                ' The filter expression ends with the line id; when nothing
                                ' matches, the line has never been stored.
                                filasExistentes = tablaPartidas.Select(StringDecoder.GetString(-943692633) & CStr(linea.ID))
                                If filasExistentes.Length = 0 Then
                                    esNueva = True
                                    ' The identity columns of a line are written only when its row
                                    ' is created: product, unit, price currency, origin document
                                    ' and movement, tax percentages, and serial or lot handling.
                                    ' Later saves leave them as stored.
                                    filaPartida = tablaPartidas.NewRow()
                                    tablaPartidas.Rows.Add(filaPartida)
                                    AppGlobals.Connection.ValoresPredeterminados(tablaPartidas, filaPartida)
                                    filaPartida(StringDecoder.GetString(-943717296)) = Indice
                                    filaPartida(StringDecoder.GetString(-943716875)) = partida.IndiceProducto
                                    filaPartida(StringDecoder.GetString(-943699609)) = partida.IndiceGrupoCompatible
                                    filaPartida(StringDecoder.GetString(-943700982)) = partida.IndiceProducto_FactorUnidad
                                    filaPartida(StringDecoder.GetString(-943662848)) = partida.IndiceTipoUnidad
                                    filaPartida(StringDecoder.GetString(-943717558)) = partida.IndiceFactorUnidad
                                    filaPartida(StringDecoder.GetString(-943718184)) = partida.TipoProducto
                                    filaPartida(StringDecoder.GetString(-943689321)) = partida.IndiceMonedaPrecio
                                    filaPartida(StringDecoder.GetString(-943716319)) = partida.TipoCambioPrecio
                                    filaPartida(StringDecoder.GetString(-943654200)) = partida.IndiceDocumentoOrigen
                                    filaPartida(StringDecoder.GetString(-943656568)) = partida.IndiceMovimientoOrigen
                                    For Each impuesto As celImpuesto In _impuestos
                                        ' Tax percentages are looked up in the line's array at the
                                        ' tax's Numero minus one.
                                        filaPartida(StringDecoder.GetString(-943677335) & impuesto.Base) = partida.ImpuestoPorcentaje(impuesto.Numero - 1)
                                    Next
                                    filaPartida(StringDecoder.GetString(-943704759)) = linea.Valor(StringDecoder.GetString(-943661138))
                                    filaPartida(StringDecoder.GetString(-943715301)) = partida.Visible
                                    filaPartida(StringDecoder.GetString(-943706937)) = linea.Valor(StringDecoder.GetString(-943692747))
                                    ' A new line starts with this flag at 1. Existing lines
                                    ' recompute the same flag from their pending quantity.
                                    filaPartida(StringDecoder.GetString(-943700917)) = 1
                                    filaPartida(StringDecoder.GetString(-943704795)) = partida.ManejaNumeroSerie
                                    filaPartida(StringDecoder.GetString(-943704769)) = partida.ManejaPedimento
                                    filaPartida(StringDecoder.GetString(-943715924)) = partida.ManejaLote
                                    filaPartida(StringDecoder.GetString(-943665947)) = partida.ManejaUbicacion
                                    ' Shipping orders start as not processed in stock, remissions
                                    ' and returns start as processed, and other types keep the
                                    ' line's own value.
                                    Select Case _objectType
                                        Case dcTipoObjeto.OrdenEmbarque
                                            filaPartida(StringDecoder.GetString(-943694227)) = 0
                                        Case dcTipoObjeto.Remision, dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido
                                            filaPartida(StringDecoder.GetString(-943694227)) = 1
                                        Case Else
                                            filaPartida(StringDecoder.GetString(-943694227)) = partida.AlmacenProcesado
                                    End Select
                                    ' The discount text is copied, with a given substring removed,
                                    ' only when the line has a unit-factor product or has no
                                    ' observation text.
                                    If partida.IndiceProducto_FactorUnidad > 0 Or CStr(linea.Valor(StringDecoder.GetString(-943654078))).Length = 0 Then
                                        filaPartida(StringDecoder.GetString(-943716328)) = CStr(linea.Valor(StringDecoder.GetString(-943661157))).Replace(StringDecoder.GetString(-943712813), String.Empty)
                                    End If
                                    filaPartida(StringDecoder.GetString(-943715876)) = linea.Valor(StringDecoder.GetString(-943707827))
                                    filaPartida(StringDecoder.GetString(-943694233)) = partida.TipoComisionInteres
                                    ' For object type 201 the warehouse is stored only when the
                                    ' user has the named permission; every other type stores it.
                                    If Not _objectType = 201 Or LicenseManager.HasPermission(StringDecoder.GetString(-943598997), Empresa) And _objectType = 201 Then
                                        filaPartida(StringDecoder.GetString(-943714588)) = partida.IndiceAlmacen
                                    End If
                                    filaPartida(StringDecoder.GetString(-943499799)) = partida.IndiceCondicionContrato
                                    filaPartida(StringDecoder.GetString(-943676471)) = partida.IndiceEventoAplicado
                                    filaPartida(StringDecoder.GetString(-943522518)) = partida.IndiceServicioNumeroSerie
                                    filaPartida(StringDecoder.GetString(-943687693)) = partida.Volumen
                                    filaPartida(StringDecoder.GetString(-943687676)) = partida.CadenaCompras
                                    If IsSpecialSeries() Then
                                        ' Packs two line values into one byte: the first value,
                                        ' plus 2 when the second value is 1. For example, 1 and 1
                                        ' store 3, 0 and 1 store 2, and 1 and 0 store 1.
                                        filaPartida(StringDecoder.GetString(-943694197)) = CByte(linea.Valor(StringDecoder.GetString(-943499779))) + CByte(IIf(CByte(linea.Valor(StringDecoder.GetString(-943500287))) = 1, 2, 0))
                                    End If
                                Else
                                    ' For an existing line, the pending quantity moves by the
                                    ' change in quantity, using the stored quantity before that
                                    ' column is overwritten below. For example, pending 4, stored
                                    ' 10 and new 7 give 4 + (7 − 10) = 1, while a new quantity of
                                    ' 5 gives −1, which is set to 0.
                                    filaPartida = filasExistentes(0)
                                    cantidadPendiente = CDec(filaPartida(StringDecoder.GetString(-943715876))) + (CDec(linea.Valor(StringDecoder.GetString(-943707827))) - CDec(filaPartida(StringDecoder.GetString(-943717442))))
                                    If cantidadPendiente < 0 Then
                                        cantidadPendiente = 0
                                    End If
                                    filaPartida(StringDecoder.GetString(-943715876)) = Decimal.Round(cantidadPendiente, 6)
                                    ' The flag follows the pending quantity: it is 1 while
                                    ' anything remains and 0 otherwise.
                                    If cantidadPendiente > 0 Then
                                        filaPartida(StringDecoder.GetString(-943700917)) = 1
                                    Else
                                        filaPartida(StringDecoder.GetString(-943700917)) = 0
                                    End If
                                End If

                                ' These four columns are refreshed on every save of the line.
                                filaPartida(StringDecoder.GetString(-943706931)) = partida.CodigoFiscal
                                filaPartida(StringDecoder.GetString(-943714562)) = partida.UnidadFiscal
                                filaPartida(StringDecoder.GetString(-943640417)) = partida.IndiceDireccion
                                filaPartida(StringDecoder.GetString(-943499805)) = partida.TipoContador
                                ' Series rows are written for new lines only, unless one of the
                                ' order branches below forces them.
                                actualizarSeries = esNueva

                                Select Case _objectType
                                    Case dcTipoObjeto.Pedido
                                        ' An existing order line moved to another warehouse: its
                                        ' old reservation (stored quantity times units, read
                                        ' before both are overwritten) is reserved again in the
                                        ' new warehouse, but only when UndoInboundLots succeeds
                                        ' for the line. The stored warehouse is then updated and
                                        ' the series rows are rewritten.
                                        If Not esNueva And Indice > 0 And Not CLng(filaPartida(StringDecoder.GetString(-943714588))) = partida.IndiceAlmacen Then
                                            cantidadReservada = CDec(filaPartida(StringDecoder.GetString(-943717442))) * CDec(filaPartida(StringDecoder.GetString(-943714849)))
                                            If UndoInboundLots(linea.ID) Then
                                                AppGlobals.Connection.ApartarExistencia(_objectType, Empresa, partida.IndiceAlmacen, Indice, partida.IndiceProducto, GetCustomerCodeControl().IndiceCliente, linea.ID, cantidadReservada, partida.Existencia, partida.ColeccionSerieLotePedimento, fechaServidor, 0, Decimal.Zero, Decimal.Zero, Nothing, 0, Decimal.Zero, Date.MinValue, 0)
                                                reservoActualizada = True
                                            End If
                                            filaPartida(StringDecoder.GetString(-943714588)) = partida.IndiceAlmacen
                                            actualizarSeries = True
                                        ElseIf esNueva And Indice > 0 And linea.ID < 0 Then
                                            revertida = UndoInboundLots(-linea.ID)
                                            linea.ID = 0
                                            reubicada = True
                                        ElseIf partida.ManejaNumeroSerie = 1 And partida.ActualizarSeries Then
                                            cantidadReservada = CDec(filaPartida(StringDecoder.GetString(-943717442))) * CDec(filaPartida(StringDecoder.GetString(-943714849)))
                                            If UndoInboundLots(linea.ID) Then
                                                AppGlobals.Connection.ApartarExistencia(_objectType, Empresa, partida.IndiceAlmacen, Indice, partida.IndiceProducto, GetCustomerCodeControl().IndiceCliente, linea.ID, cantidadReservada, partida.Existencia, partida.ColeccionSerieLotePedimento, fechaServidor, 0, Decimal.Zero, Decimal.Zero, Nothing, 0, Decimal.Zero, Date.MinValue, 0)
                                                reservoActualizada = True
                                            End If
                                            actualizarSeries = True
                                            partida.ActualizarSeries = False
                                        End If
                                End Select

                                ' The discount criterion is set for _objectSubType 0, 11 and 1 on
                                ' quotes, orders and invoices. It comes from GetDiscountId when
                                ' there is no agreed price, and from the line otherwise.
                                If _objectSubType = 0 Or _objectSubType = 11 Or _objectSubType = 1 Then
                                    Select Case _objectType
                                        Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                                            If AgreedPriceId = 0 Then
                                                filaPartida(StringDecoder.GetString(-943699579)) = GetDiscountId(CDec(linea.Valor(StringDecoder.GetString(-943603841))), partida.IndiceClasificacion, partida, CDec(linea.Valor(StringDecoder.GetString(-943655350))))
                                            Else
                                                filaPartida(StringDecoder.GetString(-943699579)) = partida.IndiceCriterioDescuento
                                            End If
                                    End Select
                                End If

                                ' Quantity and units are overwritten only here, after the pending
                                ' and reservation calculations above have used the stored values.
                                filaPartida(StringDecoder.GetString(-943714849)) = partida.CantidadUnidades
                                filaPartida(StringDecoder.GetString(-943714845)) = partida.ImpuestoIndependiente
                                ' Each tax amount is stored converted and rounded. The document
                                ' tax accumulator receives the row's percentage together with the
                                ' unconverted amount.
                                For Each impuesto As celImpuesto In _impuestos
                                    filaPartida(StringDecoder.GetString(-943677344) & impuesto.Base) = Decimal.Round(CDec(linea.Valor(StringDecoder.GetString(-943707745) & CStr(impuesto.Numero))) * GetCurrencyDisplayControl().TipoCambio, 6)
                                    impuestosDocumento.AgregarImpuesto(impuesto.Numero, CDec(filaPartida(StringDecoder.GetString(-943677335) & impuesto.Base)), CDec(linea.Valor(StringDecoder.GetString(-943707745) & CStr(impuesto.Numero))))
                                Next
                                ' The quantity is rounded but not converted. The money columns
                                ' that follow are multiplied by the exchange rate, except one
                                ' column that is copied from the line as is.
                                filaPartida(StringDecoder.GetString(-943717442)) = Decimal.Round(CDec(linea.Valor(StringDecoder.GetString(-943707827))), 6)
                                filaPartida(StringDecoder.GetString(-943714819)) = Decimal.Round(CDec(linea.Valor(StringDecoder.GetString(-943655350))) * GetCurrencyDisplayControl().TipoCambio, 6)
                                filaPartida(StringDecoder.GetString(-943714825)) = Decimal.Round(CDec(linea.Valor(StringDecoder.GetString(-943605289))) * GetCurrencyDisplayControl().TipoCambio, 6)
                                filaPartida(StringDecoder.GetString(-943715327)) = Decimal.Round(CDec(linea.Valor(StringDecoder.GetString(-943706520))) * GetCurrencyDisplayControl().TipoCambio, 6)
                                filaPartida(StringDecoder.GetString(-943703114)) = linea.Valor(StringDecoder.GetString(-943603841))
                                filaPartida(StringDecoder.GetString(-943704649)) = Decimal.Round(CDec(linea.Valor(StringDecoder.GetString(-943706536))) * GetCurrencyDisplayControl().TipoCambio, 6)
                                ' Sales types record the line's current cost, and returns record
                                ' the captured cost converted by the exchange rate; other types
                                ' leave the column untouched.
                                Select Case _objectType
                                    Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Remision, dcTipoObjeto.Factura, dcTipoObjeto.OrdenEmbarque
                                        filaPartida(StringDecoder.GetString(-943677366)) = partida.CostoActual
                                    Case dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido
                                        filaPartida(StringDecoder.GetString(-943677366)) = Decimal.Round(CDec(linea.Valor(StringDecoder.GetString(-943681066))) * GetCurrencyDisplayControl().TipoCambio, 6)
                                End Select
                                ' Lines are saved one at a time so the generated id can be read
                                ' back into linea.ID, which the notes, series rows and stock calls
                                ' below all need.
                                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), False)
                                linea.ID = CLng(filaPartida(StringDecoder.GetString(-943717056)))
                                AppGlobals.Connection.GuardarObservaciones(dcTipoObjeto.PartidaDocumento, linea.ID, CStr(linea.Valor(StringDecoder.GetString(-943654078))))
                                ' Any line that is not a service marks the document as having
                                ' products.
                                If partida.TipoProducto <> dcTipoObjeto.Servicio Then
                                    hayProductos = True
                                End If

                                'Series, lotes y pedimentos
                                If actualizarSeries AndAlso (partida.ManejaNumeroSerie = 1 Or partida.ManejaLote = 1 Or partida.ManejaPedimento = 1) Then
                                    Using tablaSeries As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943665921), StringDecoder.GetString(-943665387), True, True)
                                        For Each serieLote As celSerieLotePedimento In partida.ColeccionSerieLotePedimento
                                            filaSerie = tablaSeries.NewRow()
                                            tablaSeries.Rows.Add(filaSerie)
                                            AppGlobals.Connection.ValoresPredeterminados(tablaSeries, filaSerie)
                                            filaSerie(StringDecoder.GetString(-943717296)) = Indice
                                            filaSerie(StringDecoder.GetString(-943716875)) = linea.ID
                                            filaSerie(StringDecoder.GetString(-943716409)) = serieLote.NumeroSerie
                                            filaSerie(StringDecoder.GetString(-943717850)) = serieLote.NumeroLote
                                            filaSerie(StringDecoder.GetString(-943715989)) = serieLote.FechaCaducidad
                                            filaSerie(StringDecoder.GetString(-943718184)) = serieLote.FechaCaducidad.Date
                                            filaSerie(StringDecoder.GetString(-943714849)) = serieLote.FechaFabricacion
                                            filaSerie(StringDecoder.GetString(-943714839)) = serieLote.FechaFabricacion.Date
                                            filaSerie(StringDecoder.GetString(-943714845)) = serieLote.NumeroPedimento
                                            filaSerie(StringDecoder.GetString(-943717442)) = serieLote.Aduana
                                            filaSerie(StringDecoder.GetString(-943714819)) = serieLote.FechaPedimento
                                            filaSerie(StringDecoder.GetString(-943714825)) = serieLote.FechaPedimento.Date
                                            filaSerie(StringDecoder.GetString(-943715327)) = serieLote.TipoCambio
                                            filaSerie(StringDecoder.GetString(-943715301)) = serieLote.NumeroAduana
                                            filaSerie(StringDecoder.GetString(-943706937)) = serieLote.Cantidad
                                            filaSerie(StringDecoder.GetString(-943665355)) = serieLote.IndiceMovimientoEntrada
                                            filaSerie(StringDecoder.GetString(-943704759)) = serieLote.NumeroIdentificador.Identificador
                                            filaSerie(StringDecoder.GetString(-943665329)) = serieLote.NumeroIdentificador.IndiceUbicacion
                                            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943665387), False)
                                            serieLote.Indice = CLng(filaSerie(StringDecoder.GetString(-943717056)))
                                        Next
                                        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943665387), True)
                                    End Using
                                    ' Invoices and shipping orders with ObjectSubType 202 also
                                    ' record the lots missing from the origin movement.
                                    Select Case _objectType
                                        Case dcTipoObjeto.Factura, dcTipoObjeto.OrdenEmbarque
                                            If ObjectSubType = 202 Then
                                                DocumentOperations.SaveMissingLots(partida.ColeccionSerieLotePedimento, partida.IndiceDocumentoOrigen, partida.IndiceMovimientoOrigen)
                                            End If
                                    End Select
                                End If

                                ' Stock, origin and event updates run only for lines created in
                                ' this save, so saving the document again does not repeat them.
                                If esNueva Then
                                    ' Total units of the line are its quantity times its unit
                                    ' count; for example, 3 × 12 = 36.
                                    cantidadTotal = CDec(filaPartida(StringDecoder.GetString(-943717442))) * CDec(filaPartida(StringDecoder.GetString(-943714849)))
                                    ' With an agreed price, the origin movement's pending quantity
                                    ' is reduced by this line's quantity, and a remainder of 0.1
                                    ' or less closes it. For example, pending 5 minus 4.95 leaves
                                    ' 0.05, which is stored as 0 with the flag cleared.
                                    If AgreedPriceId > 0 And Not _objectType = dcTipoObjeto.Cotizacion And Not ObjectSubType = 602 Then
                                        If CLng(filaPartida(StringDecoder.GetString(-943656568))) > 0 Then
                                            Using tablaOrigen As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943605751) & CStr(filaPartida(StringDecoder.GetString(-943656568))), StringDecoder.GetString(-943605703), True, True)
                                                If tablaOrigen.Rows.Count > 0 Then
                                                    filaOrigen = tablaOrigen.Rows(0)
                                                    pendienteOrigen = CDec(filaOrigen(StringDecoder.GetString(-943715876))) - CDec(filaPartida(StringDecoder.GetString(-943717442)))
                                                    If pendienteOrigen <= 0.1D Then
                                                        filaOrigen(StringDecoder.GetString(-943700917)) = 0
                                                        pendienteOrigen = 0
                                                    End If
                                                    filaOrigen(StringDecoder.GetString(-943715876)) = Decimal.Round(pendienteOrigen, 6)
                                                    filaOrigen = Nothing
                                                End If
                                                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943605703), True)
                                            End Using
                                            ' After the origin row is saved, a status statement
                                            ' with the value 3 runs against the line's origin
                                            ' document.
                                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943590437) & CStr(CByte(3)) & StringDecoder.GetString(-943703865) & CStr(filaPartida(StringDecoder.GetString(-943654200))) & StringDecoder.GetString(-943703518), False)
                                        End If
                                        ' Product lines on invoices with ObjectSubType 202 reserve
                                        ' stock against the origin movement, passing the line's
                                        ' serial flag.
                                        If partida.TipoProducto = dcTipoObjeto.Producto Then
                                            Select Case _objectType
                                                Case dcTipoObjeto.Factura
                                                    If ObjectSubType = 202 Then
                                                        AppGlobals.Connection.ApartarExistencia(_objectType, Empresa, partida.IndiceAlmacen, Indice, partida.IndiceProducto, GetCustomerCodeControl().IndiceCliente, linea.ID, cantidadTotal, partida.Existencia, partida.ColeccionSerieLotePedimento, fechaServidor, partida.IndiceMovimientoOrigen, cantidadTotal, Decimal.Zero, Nothing, partida.ManejaNumeroSerie, Decimal.Zero, Date.MinValue, 0)
                                                    End If
                                            End Select
                                        End If
                                    End If

                                    If partida.TipoProducto = dcTipoObjeto.Producto Then
                                        Select Case _objectType
                                            ' Remissions and returns move stock once per line.
                                            ' AlmacenProcesado is then set to 1 so the same
                                            ' captured line is not moved again.
                                            Case dcTipoObjeto.Remision, dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido
                                                If partida.AlmacenProcesado = 0 Then
                                                    identificadores = New Collection()
                                                    Select Case _objectType
                                                        Case dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido
                                                            ' The unit cost of a return is the stored cost
                                                            ' divided by the units column, with a minimum of
                                                            ' zero; for example, 120 / 12 = 10. A units value of
                                                            ' zero raises a division-by-zero exception.
                                                            costoUnitario = CDec(filaPartida(StringDecoder.GetString(-943677366))) / CDec(filaPartida(StringDecoder.GetString(-943714849)))
                                                            If costoUnitario < 0 Then
                                                                costoUnitario = 0
                                                            End If
                                                            AppGlobals.Connection.AgregarExistencia(Indice, GetDocumentConceptControl().IndiceConceptoDocumento, partida.IndiceProducto, partida.IndiceAlmacen, costoUnitario, cantidadTotal, linea.ID, fechaServidor, _objectType, partida.ColeccionSerieLotePedimento, partida.ManejaUbicacion, identificadores, Empresa, False, False, True)
                                                        Case dcTipoObjeto.Remision
                                                            ' Remissions pass the line's origin movement to
                                                            ' ApplyStockMovement.
                                                            ApplyStockMovement(partida, linea.ID, cantidadTotal, fechaServidor, CLng(filaPartida(StringDecoder.GetString(-943656568))))
                                                    End Select
                                                    partida.AlmacenProcesado = 1
                                                End If
                                            Case dcTipoObjeto.Pedido
                                                ' An order line whose negative ID was undone
                                                ' successfully gets its stock reserved again for the
                                                ' full line.
                                                If reubicada And revertida Then
                                                    AppGlobals.Connection.ApartarExistencia(_objectType, Empresa, partida.IndiceAlmacen, Indice, partida.IndiceProducto, GetCustomerCodeControl().IndiceCliente, linea.ID, cantidadTotal, partida.Existencia, partida.ColeccionSerieLotePedimento, fechaServidor, 0, Decimal.Zero, Decimal.Zero, Nothing, 0, Decimal.Zero, Date.MinValue, 0)
                                                    reservoActualizada = True
                                                End If
                                            Case dcTipoObjeto.Factura
                                                ' Invoices other than ObjectSubType 202 reserve the
                                                ' line's stock, passing -1 as the origin movement.
                                                If ObjectSubType <> 202 Then
                                                    AppGlobals.Connection.ApartarExistencia(_objectType, Empresa, partida.IndiceAlmacen, Indice, partida.IndiceProducto, GetCustomerCodeControl().IndiceCliente, linea.ID, cantidadTotal, partida.Existencia, partida.ColeccionSerieLotePedimento, fechaServidor, -1, cantidadTotal, Decimal.Zero, Nothing, 0, Decimal.Zero, Date.MinValue, 0)
                                                End If
                                        End Select
                                    End If

                                    ' A line tied to an applied event marks that event as done
                                    ' once, stamping the server time, and removes its agenda
                                    ' entry; an event that is already marked is left unchanged.
                                    If CLng(filaPartida(StringDecoder.GetString(-943676471))) > 0 Then
                                        Using tablaEvento As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943501116) & CStr(CLng(filaPartida(StringDecoder.GetString(-943676471)))), StringDecoder.GetString(-943522141), True, True)
                                            If tablaEvento.Rows.Count > 0 Then
                                                filaEvento = tablaEvento.Rows(0)
                                                If CByte(filaEvento(StringDecoder.GetString(-943714825))) = 0 Then
                                                    filaEvento(StringDecoder.GetString(-943714825)) = 1
                                                    filaEvento(StringDecoder.GetString(-943714845)) = fechaServidor
                                                    filaEvento(StringDecoder.GetString(-943717442)) = fechaServidor.Date
                                                    filaEvento(StringDecoder.GetString(-943714819)) = AppGlobals.FormatDateText(fechaServidor)
                                                    filaEvento(StringDecoder.GetString(-943716328)) = 1
                                                    AppGlobals.Connection.BorrarAgenda(CLng(filaPartida(StringDecoder.GetString(-943676471))), dcTipoObjeto.EventoPedidoServicio)
                                                End If
                                                filaEvento = Nothing
                                            End If
                                            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943522141), True)
                                        End Using
                                    End If

                                    ' Returns with location-managed products raise _flagTwo when
                                    ' _flagThree is set.
                                    Select Case _objectType
                                        Case dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido
                                            If partida.ManejaUbicacion = 1 And _flagThree Then
                                                _flagTwo = True
                                            End If
                                    End Select
                                End If
                                filaPartida = Nothing
                            End If
                        Next

                        ' The per-line saves are completed here. ProcesarEliminados then handles
                        ' the rows whose capture lines were removed, and finally the accumulated
                        ' taxes are stored and pushed to the document header.
                        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                        AppGlobals.Connection.ProcesarEliminados(GetCapturaControl(), tablaPartidas, StringDecoder.GetString(-943659605), StringDecoder.GetString(-943717056))
                        impuestosDocumento.Guardar(Indice, GetCurrencyDisplayControl().TipoCambio)
                        impuestosDocumento.ActualizarDocumento(False, GetCurrencyDisplayControl().TipoCambio)
                    End Using
                End Using

                ' The follow-up steps below run only for new documents.
                If Nuevo Then
                    actualizarOrigen = False
                    ' For an agreed-price document with no explicit source, the agreed-price
                    ' document gets status value 1 when the pending query returns no rows or a
                    ' zero count.
                    If AgreedPriceId > 0 And SourceDocumentId = 0 Then
                        Using tablaPendientes As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943605625) & CStr(AgreedPriceId) & StringDecoder.GetString(-943605550) & CStr(5), True)
                            If tablaPendientes.Rows.Count > 0 Then
                                If CLng(tablaPendientes.Rows(0)(StringDecoder.GetString(-943711212))) = 0 Then
                                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943605520) & CStr(CByte(1)) & StringDecoder.GetString(-943703865) & CStr(AgreedPriceId) & StringDecoder.GetString(-943703518), False)
                                End If
                            Else
                                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943605520) & CStr(CByte(1)) & StringDecoder.GetString(-943703865) & CStr(AgreedPriceId) & StringDecoder.GetString(-943703518), False)
                            End If
                        End Using

                        ' Quotes set status 3 on the agreed-price document. Orders, remissions and
                        ' invoices mark the origin for the workflow when the second pending query
                        ' is empty or returns zero, and shipping orders always do.
                        Select Case _objectType
                            Case dcTipoObjeto.Cotizacion
                                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943590437) & CStr(CByte(3)) & StringDecoder.GetString(-943703865) & CStr(AgreedPriceId) & StringDecoder.GetString(-943703518), False)
                            Case dcTipoObjeto.Pedido, dcTipoObjeto.Remision, dcTipoObjeto.Factura
                                Using tablaPartidasPendientes As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943605625) & CStr(AgreedPriceId) & StringDecoder.GetString(-943605310), True)
                                    If tablaPartidasPendientes.Rows.Count > 0 Then
                                        If CLng(tablaPartidasPendientes.Rows(0)(StringDecoder.GetString(-943711212))) = 0 Then
                                            actualizarOrigen = True
                                        End If
                                    Else
                                        actualizarOrigen = True
                                    End If
                                End Using
                            Case dcTipoObjeto.OrdenEmbarque
                                actualizarOrigen = True
                        End Select
                    ElseIf SourceDocumentId > 0 Then
                        actualizarOrigen = True
                    End If

                    Select Case _objectType
                        Case dcTipoObjeto.Factura
                            ' An invoice with a positive total charges the document itself; a zero
                            ' or negative total runs a statement on Indice instead.
                            If DocumentTotal > 0 Then
                                AppGlobals.Connection.AgregarCargo(Indice, Indice, _objectType, DocumentTotal * GetCurrencyDisplayControl().TipoCambio, fechaServidor, _objectType, fechaServidor, Empresa, True)
                            Else
                                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943677222) & CStr(Indice) & StringDecoder.GetString(-943703518), False)
                            End If
                        Case dcTipoObjeto.OrdenEmbarque
                            ' Shipping orders with ObjectSubType 202 or 204 run the fill statement
                            ' on the agreed-price document when the query returns no rows or a
                            ' zero count.
                            If ObjectSubType = 202 Or ObjectSubType = 204 Then
                                Using tablaSurtido As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943500520) & CStr(AgreedPriceId) & StringDecoder.GetString(-943605310), True)
                                    If tablaSurtido.Rows.Count > 0 Then
                                        If CLng(tablaSurtido.Rows(0)(StringDecoder.GetString(-943711212))) = 0 Then
                                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943500460) & CStr(AgreedPriceId) & StringDecoder.GetString(-943703518), False)
                                        End If
                                    Else
                                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943500460) & CStr(AgreedPriceId) & StringDecoder.GetString(-943703518), False)
                                    End If
                                End Using
                            End If
                    End Select

                    ' The workflow step runs after the document and lines are stored, and before
                    ' the receivable steps.
                    ProcessWorkflowStep(actualizarOrigen, procesarFlujo, hayProductos)

                    ' An invoice with a positive total and payment form type 1 charges the
                    ' customer and runs a follow-up statement; any other form type generates
                    ' installments. A False from GenerateInstallments ends the method with False
                    ' even though the document and lines are already written.
                    Select Case _objectType
                        Case dcTipoObjeto.Factura
                            If DocumentTotal > 0 Then
                                If GetPaymentFormControl().TipoFormaPago = 1 Then
                                    AppGlobals.Connection.AgregarCargo(Indice, GetCustomerCodeControl().IndiceCliente, dcTipoObjeto.Cliente, DocumentTotal * GetCurrencyDisplayControl().TipoCambio, fechaServidor, _objectType, fechaServidor, Empresa, True)
                                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943676657) & CStr(Indice) & StringDecoder.GetString(-943703518), False)
                                ElseIf Not GenerateInstallments() Then
                                    Return False
                                End If
                            End If
                        Case dcTipoObjeto.DevolucionCliente
                            ' Returns other than ObjectSubType 203 register a payment when
                            ' _objectSubType is one of the listed values.
                            If ObjectSubType <> 203 Then
                                Select Case _objectSubType
                                    Case 0, 1, 2, 4, 6, 9, 11
                                        RegistrarPago(fechaServidor)
                                End Select
                            End If
                    End Select

                    'Programación de los eventos del contrato de origen
                    If SourceDocumentId > 0 Then
                        ' Walks every contract of the source document, every condition of each
                        ' contract, and every event of each condition. Each event not yet marked
                        ' done is put on the agenda for the customer at the event's date.
                        Using tablaContratos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943593259) & CStr(SourceDocumentId) & StringDecoder.GetString(-943660867), True)
                            For Each filaContrato As DataRow In tablaContratos.Rows
                                Using tablaCondiciones As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943500402) & CStr(CLng(filaContrato(StringDecoder.GetString(-943717056)))) & StringDecoder.GetString(-943660867), True)
                                    For Each filaCondicion As DataRow In tablaCondiciones.Rows
                                        Using tablaEventos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943500352) & CStr(CLng(filaCondicion(StringDecoder.GetString(-943717056)))), True)
                                            For Each filaEventoProgramado As DataRow In tablaEventos.Rows
                                                If CByte(filaEventoProgramado(StringDecoder.GetString(-943714825))) = 0 Then
                                                    ' Event types 2, 6 and 7 schedule order-service
                                                    ' entries, and types 1 and 8 schedule ticket
                                                    ' entries. Type 3 uses a ticket when the condition's
                                                    ' flag is 1 and an order-service entry otherwise;
                                                    ' other types are not scheduled.
                                                    Select Case CType(CByte(filaEventoProgramado(StringDecoder.GetString(-943717029))), srTipoEvento)
                                                        Case 2, 6, 7
                                                            AppGlobals.Connection.ProgramarAgenda(Empresa, CLng(filaEventoProgramado(StringDecoder.GetString(-943717056))), dcTipoObjeto.EventoPedidoServicio, CDate(filaEventoProgramado(StringDecoder.GetString(-943718184))), String.Empty, String.Empty, 2, dcTipoObjeto.EventoPedidoServicio, dcTipoObjeto.EventoPedidoServicio, GetCustomerCodeControl().IndiceCliente)
                                                        Case 1
                                                            AppGlobals.Connection.ProgramarAgenda(Empresa, CLng(filaEventoProgramado(StringDecoder.GetString(-943717056))), dcTipoObjeto.EventoTicketServicio, CDate(filaEventoProgramado(StringDecoder.GetString(-943718184))), String.Empty, String.Empty, 2, dcTipoObjeto.EventoTicketServicio, dcTipoObjeto.EventoTicketServicio, GetCustomerCodeControl().IndiceCliente)
                                                        Case 3
                                                            If CByte(filaCondicion(StringDecoder.GetString(-943718184))) = 1 Then
                                                                AppGlobals.Connection.ProgramarAgenda(Empresa, CLng(filaEventoProgramado(StringDecoder.GetString(-943717056))), dcTipoObjeto.EventoTicketServicio, CDate(filaEventoProgramado(StringDecoder.GetString(-943718184))), String.Empty, String.Empty, 2, dcTipoObjeto.EventoTicketServicio, dcTipoObjeto.EventoTicketServicio, GetCustomerCodeControl().IndiceCliente)
                                                            Else
                                                                AppGlobals.Connection.ProgramarAgenda(Empresa, CLng(filaEventoProgramado(StringDecoder.GetString(-943717056))), dcTipoObjeto.EventoPedidoServicio, CDate(filaEventoProgramado(StringDecoder.GetString(-943718184))), String.Empty, String.Empty, 2, dcTipoObjeto.EventoPedidoServicio, dcTipoObjeto.EventoPedidoServicio, GetCustomerCodeControl().IndiceCliente)
                                                            End If
                                                        Case 8
                                                            AppGlobals.Connection.ProgramarAgenda(Empresa, CLng(filaEventoProgramado(StringDecoder.GetString(-943717056))), dcTipoObjeto.EventoTicketServicio, CDate(filaEventoProgramado(StringDecoder.GetString(-943718184))), String.Empty, String.Empty, 2, dcTipoObjeto.EventoTicketServicio, dcTipoObjeto.EventoTicketServicio, GetCustomerCodeControl().IndiceCliente)
                                                    End Select
                                                End If
                                            Next
                                        End Using
                                    Next
                                End Using
                            Next
                        End Using
                        ' After the scheduling, the source document gets status value 8.
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943515298) & CStr(CByte(8)) & StringDecoder.GetString(-943703865) & CStr(SourceDocumentId) & StringDecoder.GetString(-943703518), False)
                    End If

                    ' Invoices without products create service tickets. Special-series shipping
                    ' orders of the Partes subtype register their serial lots, but only when they
                    ' have products.
                    If _objectType = dcTipoObjeto.Factura And Not hayProductos Then
                        CreateServiceTickets()
                    ElseIf AppGlobals.Connection.SerieEspecial AndAlso _objectType = dcTipoObjeto.OrdenEmbarque AndAlso SubTipoObjeto = dcSubTipoObjeto.Partes Then
                        If hayProductos Then
                            RegisterSerialLots()
                        End If
                    End If
                ElseIf reservoActualizada Then
                    LineaFlujoTrabajo.SurtirPedido(False)
                    AppGlobals.Connection.ProcesarFlujoTrabajoPedidosPorExistencia(New Long() {Indice})
                End If

                ' The movement log is replaced on every save made through button 1, whether the
                ' document is new or existing.
                DocumentOperations.ReplaceMovementLog(fechaServidor, ContextKeyTwo, _objectType, Indice, ContextKeySix)

                ' Final status on the document: 0 when it has products or is an order or a quote,
                ' and 1 otherwise.
                If hayProductos Or (_objectType = dcTipoObjeto.Pedido Or _objectType = dcTipoObjeto.Cotizacion) Then
                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943605520) & CStr(CByte(0)) & StringDecoder.GetString(-943703865) & CStr(Indice) & StringDecoder.GetString(-943703518), False)
                Else
                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943605520) & CStr(CByte(1)) & StringDecoder.GetString(-943703865) & CStr(Indice) & StringDecoder.GetString(-943703518), False)
                End If
        End Select

        ' Existing orders dispose of the named trackers after any button's save, once the
        ' modifying check at the top has passed.
        If _objectType = dcTipoObjeto.Pedido And Indice > 0 And Not Nuevo Then
            AppGlobals.DisposeTrackersNamed(StringDecoder.GetString(-943581786))
        End If

        ' Reached by every path that has not already returned False.
        Return True
    End Function

End Class
