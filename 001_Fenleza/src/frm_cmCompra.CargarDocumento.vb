' Loads the document shown by this form in one of two ways. A new document starts either blank or
' as a copy of the document in `_documentIndex`. A saved document, identified by `Indice`, is
' opened from its header and detail queries. The header controls, taxes, totals, workflow line,
' toolbar buttons and capture grid are filled from database rows. For an opened document, stored
' amounts are divided by the currency control's `TipoCambio`, so the currency is always set before
' any amount is read. Each tab loads once: the tab's `BotonCargado` flag is checked on entry and
' set at the end, which keeps repeated calls from querying again or adding duplicate lines and
' buttons.
Imports System.Math
Imports DrataLor.Estructuras
Imports objCaptura.Captura


Partial Public Class frm_cmCompra
    Inherits frmDatos

    ''' <summary>
    ''' `IndiceFicha` picks the tab to load. For an opened document, only tab 1 has load logic. For
    ''' a new document, `IndiceFicha` only drives the early exit, and the flags are always written
    ''' for tab 1.
    ''' </summary>
    Private Sub LoadDocument(ByVal IndiceFicha As Long)
        Dim rwE As DataRow
        ' Leaving when the tab is already loaded keeps the grid, the toolbar extras and the
        ' database write-backs below from running a second time for the same tab.
        If ObtenerFichas().BotonCargado(IndiceFicha) Then Exit Sub
        ' The document date is based on the server clock, not the local one.
        ' `hoy.AddYears(-1).Date` keeps the calendar day one year back and sets the time to
        ' midnight.
        Dim hoy As Date = AppGlobals.Connection.HoraServidor
        If Nuevo Then 'NUEVO
            ' A positive `_documentIndex` means the new document is copied from that document.
            ' Zero or a negative value gives a blank document instead.
            If _documentIndex > 0 Then 'Si es copia
                ' The query must return at least one row, because `Rows(0)` throws on an empty
                ' table.
                Using dtCliente As DataTable = _
            AppGlobals.Connection.Consultar(StringTable.GetString(-943603823) & _documentIndex, True)
                    Dim rw As DataRow = dtCliente.Rows(0)
                    'Asignar valores
                    Me.GetCustomerCodeControl().IndiceCliente = rw(StringTable.GetString(-943716875))
                    Me.GetCustomerCodeControl().IndiceDireccion = rw(StringTable.GetString(-943700982))
                    Me.GetPaymentMethodControl().IndiceFormaPago = rw(StringTable.GetString(-943685348))
                    ' The concept index is copied only for `ReciboCompra` and `ReciboVenta`. For
                    ' other types the concept control keeps its current value.
                    If Me._objectType = dcTipoObjeto.ReciboCompra Or Me._objectType = dcTipoObjeto.ReciboVenta Then
                        Me.GetDocumentConceptControl().IndiceConceptoDocumento = rw(StringTable.GetString(-943703066))
                    End If

                    Me.GetCustomerCodeControl().MostrarGuardar(False, False)
                    ' `_documentType` comes from the source row. It then decides how taxes are
                    ' loaded and which type is used to read the observations.
                    _documentType = CInt(rw(StringTable.GetString(-943717850)))
                    ' The exchange rate from the row is passed as the property argument, and the
                    ' currency index is the assigned value.
                    Me.GetCurrencyControl().IndiceMoneda(CDec(rw(StringTable.GetString(-943717442)))) = CLng(rw(StringTable.GetString(-943703060)))
                    ' Taxes are taken from the source row only when the source is a
                    ' `ReciboCompra`. Otherwise `LoadTaxes` gets `Nothing`.
                    If _documentType = dcTipoObjeto.ReciboCompra Then
                        Me.LoadTaxes(dtCliente.Rows(0))
                    Else
                        Me.LoadTaxes(Nothing)
                    End If
                    ' Observations are read for the source document's type and index, so the copy
                    ' carries over the source's text.
                    Me.GetAmountBox().Text = AppGlobals.Connection.LeerObservaciones(_documentType, _documentIndex)
                    LoadObservations(_documentIndex)
                    Me.GetNoteBox().Text = CStr(rw(StringTable.GetString(-943717840)))
                    _documentDate = hoy.AddYears(-1).Date
                    rw = Nothing

                End Using
                ' This runs after the `Using` block, once the customer and address indices above
                ' have been set.
                LoadClientData()
            Else
                ' A blank document clears the customer, currency, payment method and concept by
                ' setting each index to zero.
                Me.LoadTaxes(Nothing)
                _documentType = 0
                Me.GetCustomerCodeControl().IndiceCliente = 0
                Me.GetCurrencyControl().IndiceMoneda(0) = 0
                Me.GetPaymentMethodControl().IndiceFormaPago = 0
                Me.GetDocumentConceptControl().IndiceConceptoDocumento = 0
                _documentDate = hoy.AddYears(-1).Date
            End If
            ' Both labels show the current local time in format 7. Each `Tag` keeps the raw
            ' `Date`, so code that reads it back does not have to parse the text.
            Me.GetLineLabel().Text = AppGlobals.Functions.Formato(Now, 7, 0, True, False)
            Me.GetLineLabel().Tag = Now
            Me.GetTotalLabel().Text = AppGlobals.Functions.Formato(Now, 7, 0, True, False)
            Me.GetTotalLabel().Tag = Now
            Me.GetDocumentFolioControl().CargarNuevo(True, String.Empty, String.Empty)
            Me.ConfigureStep(1)
            ' Tab 1 is flagged as modifying only for a copy, so a copied document starts out with
            ' pending changes.
            ObtenerFichas().BotonModificando(1) = (_documentIndex > 0)
            ObtenerFichas().BotonCargado(1) = True

            ' Totals are zeroed after taxes are loaded. `ReDim _taxAmounts(4)` makes a new zeroed
            ' array with five slots (indices 0 to 4), and this happens before any copied lines are
            ' loaded.
            _subtotal = 0
            _discountAmount = 0
            _total = 0
            ReDim _taxAmounts(4)
            If _documentIndex > 0 Then
                LoadPurchaseLines()
            End If
            ' Every new document, copied or blank, starts in the `Iniciado` status.
            _documentStatus = dcEstadoDocumento.Iniciado
            ' A new workflow line is built when there is none or it has no process. An existing
            ' line with a process is advanced to this object type instead.
            If LineaFlujoTrabajo Is Nothing OrElse LineaFlujoTrabajo.SinProceso Then
                ' The new line uses the customer index already set above, so the customer
                ' assignment has to come first.
                LineaFlujoTrabajo = New DrataLor.clsLineaFlujoTrabajo(Empresa, DrataLor.Estructuras.flFlujoTrabajo.Comprar, DrataLor.Estructuras.flFase.Comprar, flEtapa.Compra, _objectType, GetCustomerCodeControl().IndiceCliente, AppGlobals.Connection)
            ElseIf Not LineaFlujoTrabajo.SinProceso Then
                LineaFlujoTrabajo.AvanzarDocumento(_objectType)
            ElseIf LineaFlujoTrabajo.SinProceso Then

            End If
            Me.GetDocumentFolioControl().EstadoDocumento(_documentStatus, Nothing)

            ' The refresh button is shown only for `ReciboCompra`, and the accept button only for
            ' `ReciboVenta`.
            Me.GetRefreshButton().Visible = (_objectType = dcTipoObjeto.ReciboCompra)
            Me.GetAcceptButton().Visible = (_objectType = dcTipoObjeto.ReciboVenta)

            Me.GetRefreshButton().Tag = Now
            Me.GetRefreshButton().Text = AppGlobals.Functions.Formato(Now, 16, 0, True, False)
            ' For `ReciboVenta` the accept button is left without a date and the payment panel is
            ' shown. All other types stamp the button with the current time and hide the panel.
            Select Case _objectType
                Case dcTipoObjeto.ReciboVenta
                    Me.GetAcceptButton().Tag = Nothing
                    Me.GetAcceptButton().Text = String.Empty
                    Me.GetPaymentPanel().Visible = True
                Case Else
                    Me.GetAcceptButton().Tag = Now
                    Me.GetAcceptButton().Text = AppGlobals.Functions.Formato(Now, 16, 0, True, False)
                    Me.GetPaymentPanel().Visible = False
            End Select
            Select Case _objectType
                Case dcTipoObjeto.ReciboCompra
                    Me.GetLinePanel().Visible = True
                Case Else
                    Me.GetLinePanel().Visible = False
            End Select
            ' The payment selector and both date labels stay hidden until a document is opened.
            ' `MostrarGuardar(True)` is then called.
            Me.GetPaymentSelector().Hide()
            Me.GetLineLabel().Hide()
            Me.GetTotalLabel().Hide()
            Me.MostrarGuardar(True)
        Else
            ' Existing documents are loaded only for tab 1. For other tab indices only the flags
            ' at the end are set.
            Select Case IndiceFicha
                Case 1 'ABRIR
                    Using dtC As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943604222) & Me.Indice, True)
                        ' The window fields are bound from the header table before individual
                        ' values are read from its first row.
                        AppGlobals.Connection.CargarCamposVentana(Me, Campos, dtC, StringTable.GetString(-943654285), False)
                        rwE = dtC.Rows(0)

                        ' When this header column is zero, two toolbar buttons are hidden.
                        If CLng(rwE(StringTable.GetString(-943676471))) = 0 Then
                            AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943639449), False, True)
                            AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943657877), False, True)
                        End If
                        _discountLevel = rwE(StringTable.GetString(-943676874))
                        Me.GetDocumentFolioControl().IndiceFolio = rwE(StringTable.GetString(-943694072))
                        Me.GetDocumentFolioControl().Serie = rwE(StringTable.GetString(-943715989))
                        Me.GetDocumentFolioControl().Folio = rwE(StringTable.GetString(-943715995))

                        ' `EstadoSurtido` is filled only for `ReciboVenta`. The grid colouring
                        ' further down reads it for that same type.
                        Select Case _objectType
                            Case dcTipoObjeto.ReciboVenta
                                Me.GetDocumentFolioControl().EstadoSurtido = CByte(rwE(StringTable.GetString(-943677323)))

                        End Select

                        ' The line label and the accept button's `Tag` share one header date
                        ' column. The total label uses a second date column. Both use format 16,
                        ' where new documents use format 7.
                        Me.GetLineLabel().Text = AppGlobals.Functions.Formato(CDate(rwE(StringTable.GetString(-943706937))), 16, 0, True, False)
                        Me.GetLineLabel().Tag = CDate(rwE(StringTable.GetString(-943706937)))
                        Me.GetTotalLabel().Text = AppGlobals.Functions.Formato(CDate(rwE(StringTable.GetString(-943604006))), 16, 0, True, False)
                        Me.GetTotalLabel().Tag = CDate(rwE(StringTable.GetString(-943604006)))

                        Me.GetAcceptButton().Tag = CDate(rwE(StringTable.GetString(-943706937)))


                        Me.GetCustomerCodeControl().IndiceCliente = rwE(StringTable.GetString(-943716875))
                        Me.GetCustomerCodeControl().IndiceDireccion = rwE(StringTable.GetString(-943700982))
                        ' The currency has to be set before the amounts below are read, because
                        ' each one is divided by `TipoCambio`. For example, a stored 1000 with a
                        ' rate of 20 becomes 50. A rate of zero would make these divisions throw.
                        Me.GetCurrencyControl().IndiceMoneda(CDec(rwE(StringTable.GetString(-943717442)))) = CLng(rwE(StringTable.GetString(-943703060)))
                        Me.GetPaymentMethodControl().IndiceFormaPago = rwE(StringTable.GetString(-943685348))
                        Me.GetDocumentConceptControl().IndiceConceptoDocumento = rwE(StringTable.GetString(-943703066))
                        _subtotal = CDec(rwE(StringTable.GetString(-943714825))) / Me.GetCurrencyControl().TipoCambio
                        _total = CDec(rwE(StringTable.GetString(-943715327))) / Me.GetCurrencyControl().TipoCambio
                        _discountAmount = CDec(rwE(StringTable.GetString(-943716328))) / Me.GetCurrencyControl().TipoCambio
                        Dim verfp As Decimal
                        _extraCharge = 0
                        ' The extra charge is checked only for `ReciboCompra` and
                        ' `ReciboProduccion`. For every other type it stays zero.
                        If _objectType = dcTipoObjeto.ReciboCompra Or _objectType = dcTipoObjeto.ReciboProduccion Then
                            Dim ftp As Byte = Me.GetPaymentMethodControl().TipoFormaPago
                            ' For `ReciboProduccion`, the payment type passed is forced to 0 and
                            ' the returned amount is negated before it is compared.
                            If _objectType = dcTipoObjeto.ReciboProduccion Then ftp = 0
                            verfp = AppGlobals.GetRemainingAmount(AppGlobals.Connection, Empresa, Indice, _objectType, ftp, False)
                            If _objectType = dcTipoObjeto.ReciboProduccion Then verfp = -verfp
                            _extraCharge = CDec(rwE(StringTable.GetString(-943703114))) / Me.GetCurrencyControl().TipoCambio
                            ' The remaining amount can overwrite the stored charge. Below 1, zero
                            ' is written back and the charge is cleared. If it differs from the
                            ' unconverted stored value, that amount is written back and converted.
                            ' With a rate of 1, a stored 500 and a remaining 300 write back 300,
                            ' and `_extraCharge` becomes 300. If the two are equal, the stored
                            ' value divided by the rate is kept.
                            If verfp < 1 Then
                                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943604012) & 0D & StringTable.GetString(-943703865) & Indice & StringTable.GetString(-943703518), False)
                                _extraCharge = 0
                            ElseIf verfp <> CDec(rwE(StringTable.GetString(-943703114))) Then
                                _extraCharge = verfp / Me.GetCurrencyControl().TipoCambio
                                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943604012) & verfp & StringTable.GetString(-943703865) & Indice & StringTable.GetString(-943703518), False)
                            End If
                        End If

                        ' Taxes are loaded from the header row here. The grid loop below relies on
                        ' `_taxes` to know which per-tax columns to read.
                        Me.LoadTaxes(dtC.Rows(0))
                        Me.LoadClientData()


                        ' The status read here controls the toolbar buttons below and which grid
                        ' cells can be edited.
                        _documentStatus = CByte(rwE(StringTable.GetString(-943704759)))
                        ' Any previous workflow line is disposed before it is replaced, so each
                        ' reload leaves only one live instance.
                        If LineaFlujoTrabajo IsNot Nothing Then LineaFlujoTrabajo.Dispose() : LineaFlujoTrabajo = Nothing
                        LineaFlujoTrabajo = New DrataLor.clsLineaFlujoTrabajo(rwE(StringTable.GetString(-943717844)), Indice, _objectType, AppGlobals.Connection)

                        ' With a workflow process, two buttons are hidden and the folio control
                        ' shows the workflow step. Without one, two other buttons are hidden.
                        If Not LineaFlujoTrabajo.SinProceso Then
                            AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943603981), False, True)
                            AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943666681), False, True)
                            Me.GetDocumentFolioControl().EstadoPaso(LineaFlujoTrabajo)

                        Else
                            AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943711057), False, True)
                            AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943710420), False, True)


                        End If
                        Me.GetDocumentFolioControl().EstadoDocumento(_documentStatus, Nothing)
                        ' Both buttons start hidden. For types other than `ReciboCompra` and
                        ' `ReciboProduccion`, they are shown again only while the status is
                        ' `Iniciado` and the permission is granted.
                        Select Case _objectType
                            Case dcTipoObjeto.ReciboCompra, dcTipoObjeto.ReciboProduccion
                                AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943684645), False, True)
                                AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943682002), False, True)

                            Case Else
                                AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943684645), False, True)
                                AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943682002), False, True)
                                If _documentStatus = dcEstadoDocumento.Iniciado AndAlso LicenseManager.HasPermission(StringTable.GetString(-943605490), Empresa) Then
                                    AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943684645), True, True)
                                    AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943682002), True, True)
                                End If
                        End Select

                        ' Whether the document can be cancelled depends on a different permission
                        ' for each receipt type. Any other type cannot be cancelled.
                        Dim cancelarDocumento As Boolean = False
                        Select Case _objectType
                            Case dcTipoObjeto.ReciboVenta
                                cancelarDocumento = LicenseManager.HasPermission(StringTable.GetString(-943605460), Empresa)
                            Case dcTipoObjeto.ReciboCompra
                                cancelarDocumento = LicenseManager.HasPermission(StringTable.GetString(-943605429), Empresa)
                            Case dcTipoObjeto.ReciboProduccion
                                cancelarDocumento = LicenseManager.HasPermission(StringTable.GetString(-943605424), Empresa)
                        End Select
                        ' When this count query returns zero, or the document is `Finalizado`, two
                        ' buttons are hidden and cancelling is denied whatever the permission
                        ' says. The query must return a row.
                        Using dtOt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943605385) & Indice & StringTable.GetString(-943605310), True)
                            If CLng(dtOt.Rows(0).Item(StringTable.GetString(-943711212))) = 0 Or _documentStatus = dcEstadoDocumento.Finalizado Then
                                AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943620364), False, True)
                                AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943603936), False, True)
                                cancelarDocumento = False
                            End If
                        End Using

                        If cancelarDocumento Then
                            Me.MostrarCancelar(Me.GetToolStrip())
                        End If



                        ' Observations are read with `_objectType`, while the copy path uses the
                        ' source's `_documentType`.
                        Me.GetAmountBox().Text = AppGlobals.Connection.LeerObservaciones(_objectType, Indice)
                        LoadObservations(Indice)

                        Me.GetPaymentSelector().Show()

                        ' The selector is set from a header date, the value 15 and a header text
                        ' column.
                        Me.GetPaymentSelector().SetValue(CDate(rwE(StringTable.GetString(-943717819))), 15, CStr(rwE(StringTable.GetString(-943686608))))
                        If _objectType = dcTipoObjeto.ReciboVenta Then
                            Me.GetPaymentPanel().Visible = True
                        Else
                            Me.GetPaymentPanel().Visible = False
                        End If
                        rwE = Nothing

                    End Using
                    ' `_isDirty` is cleared before the line loop, because the loop may set it
                    ' again and the toolbar block after the loop reads it.
                    _isDirty = False
                    Using dtD As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943654260) & Me.Indice, True)
                        ' Drawing is turned off during the bulk insert and turned back on after
                        ' the loop. `BorrarLineas` removes existing lines so that reloading does
                        ' not duplicate them.
                        Me.GetCaptureControl().Dibujar = False
                        Me.GetCaptureControl().BorrarLineas(False)
                        For Each rwD As DataRow In dtD.Rows
                            Dim ln As capLinea
                            Dim lnP As celPartida
                            ' Each grid line is keyed by the detail row's id. `ln.ID` is later
                            ' used for the per-line count query.
                            ln = GetCaptureControl().AgregarLinea(CLng(rwD(StringTable.GetString(-943717056))), False, Nothing, False, 0)
                            ' A new `celPartida` is attached to the line, and the detail row's
                            ' flags and indices are then copied into it.
                            ln.Objeto = New celPartida
                            'Asignar valores
                            lnP = ln.Objeto
                            With lnP
                                lnP.IndiceProducto_FactorUnidad = rwD(StringTable.GetString(-943700982))
                                lnP.IndiceTipoUnidad = rwD(StringTable.GetString(-943662848))
                                lnP.TipoProducto = CInt(rwD(StringTable.GetString(-943718184)))
                                lnP.CantidadUnidades = rwD(StringTable.GetString(-943714849))

                                lnP.ImpuestoIndependiente = rwD(StringTable.GetString(-943714845))
                                lnP.IndiceDocumentoOrigen = rwD(StringTable.GetString(-943654200))
                                lnP.IndiceMovimientoOrigen = rwD(StringTable.GetString(-943656568))
                                lnP.ManejaNumeroSerie = rwD(StringTable.GetString(-943704795))
                                lnP.ManejaPedimento = rwD(StringTable.GetString(-943704769))
                                lnP.ManejaLote = rwD(StringTable.GetString(-943715924))
                                lnP.ManejaUbicacion = rwD(StringTable.GetString(-943665947))
                                lnP.AlmacenProcesado = rwD(StringTable.GetString(-943694227))
                                lnP.IndiceProducto = rwD(StringTable.GetString(-943716875))
                                lnP.IndiceGrupoCompatible = rwD(StringTable.GetString(-943699609))
                                lnP.IndiceFactorUnidad = rwD(StringTable.GetString(-943717558))
                                lnP.IndiceAlmacen = rwD(StringTable.GetString(-943714588))
                                lnP.TipoComisionInteres = rwD(StringTable.GetString(-943694233))
                                lnP.Visible = rwD(StringTable.GetString(-943715301))

                            End With
                            Dim impp As celImpuesto
                            ' For each loaded tax, the percentage goes into slot `Numero - 1` and
                            ' the amount into the grid column ending in `Numero`. Both are read
                            ' from row columns ending in `Base`. For example, a tax with `Numero`
                            ' 2 and `Base` 3 fills slot 1 and grid column "…2" from row columns
                            ' "…3". Only the amount is divided by the rate.
                            For Each impp In _taxes
                                lnP.ImpuestoPorcentaje(impp.Numero - 1) = CDec(rwD(StringTable.GetString(-943677335) & impp.Base))
                                ln.Valor(StringTable.GetString(-943707745) & impp.Numero) = CDec(rwD(StringTable.GetString(-943677344) & impp.Base)) / Me.GetCurrencyControl().TipoCambio
                            Next
                            ln.Valor(StringTable.GetString(-943692747)) = rwD(StringTable.GetString(-943706937))
                            ln.Valor(StringTable.GetString(-943661157)) = rwD(StringTable.GetString(-943716328))
                            ln.Valor(StringTable.GetString(-943661138)) = rwD(StringTable.GetString(-943704759))
                            ' An `Adicional` of -1 is set on the same column just filled above.
                            ln.Adicional(StringTable.GetString(-943661138)) = -1
                            ln.Valor(StringTable.GetString(-943707827)) = rwD(StringTable.GetString(-943717442))
                            ' These amount columns are converted by `TipoCambio`. The columns
                            ' copied just above, and the one from the row's charge column, are
                            ' stored unconverted.
                            ln.Valor(StringTable.GetString(-943681066)) = CDec(rwD(StringTable.GetString(-943714819))) / Me.GetCurrencyControl().TipoCambio
                            ln.Valor(StringTable.GetString(-943605289)) = CDec(rwD(StringTable.GetString(-943714825))) / Me.GetCurrencyControl().TipoCambio
                            ln.Valor(StringTable.GetString(-943706520)) = CDec(rwD(StringTable.GetString(-943715327))) / Me.GetCurrencyControl().TipoCambio
                            ' Line observations are read with the fixed type 49 and the line's id.
                            ln.Valor(StringTable.GetString(-943654078)) = AppGlobals.Connection.LeerObservaciones(49, rwD(StringTable.GetString(-943717056)))

                            ln.Valor(StringTable.GetString(-943706536)) = CDec(rwD(StringTable.GetString(-943704649))) / Me.GetCurrencyControl().TipoCambio
                            ln.Valor(StringTable.GetString(-943603841)) = rwD(StringTable.GetString(-943703114))


                            ln.CeldaEditable(StringTable.GetString(-943692747)) = celEditable.No
                            ln.CeldaEditable(StringTable.GetString(-943661138)) = celEditable.No
                            ' Lines with a positive `TipoComisionInteres` have the first column
                            ' painted in the commission colour.
                            If lnP.TipoComisionInteres > 0 Then
                                ln.ColorFondoCelda(StringTable.GetString(-943692747)) = AppGlobals.ColorPalette.ColorComision
                            End If
                            ' For all three receipt types the warehouse code is shown. The
                            ' `TipoProducto` check below then overwrites that cell, either with
                            ' the code again or with an empty string.
                            Select Case _objectType
                                Case dcTipoObjeto.ReciboVenta, dcTipoObjeto.ReciboCompra, dcTipoObjeto.ReciboProduccion
                                    ln.Valor(StringTable.GetString(-943669230)) = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, lnP.IndiceAlmacen, String.Empty)
                                    ln.Adicional(StringTable.GetString(-943669230)) = -1
                            End Select
                            ' Once the status has moved past `Iniciado`, this column can no longer
                            ' be edited.
                            If _documentStatus <> dcEstadoDocumento.Iniciado Then
                                ln.CeldaEditable(StringTable.GetString(-943707827)) = celEditable.No
                            End If

                            ' For `ReciboProduccion`, the warehouse and amount columns are always
                            ' read-only.
                            If _objectType = dcTipoObjeto.ReciboProduccion Then
                                ln.CeldaEditable(StringTable.GetString(-943669230)) = celEditable.No
                                ln.CeldaEditable(StringTable.GetString(-943681066)) = celEditable.No
                            End If
                            If lnP.TipoProducto = dcTipoObjeto.ProductoCodigo Then
                                ln.Valor(StringTable.GetString(-943669230)) = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, rwD(StringTable.GetString(-943714588)), String.Empty)
                                ln.Adicional(StringTable.GetString(-943669230)) = -1
                                ' Reserved stock is read only for object types Pedido and Factura.
                                If _objectType = dcTipoObjeto.Pedido Or _objectType = dcTipoObjeto.Factura Then
                                    lnP.Existencia = AppGlobals.Connection.VerificarApartadosPartida(_objectType, rwD(StringTable.GetString(-943717056)), False)
                                    ' The reserved quantity is shown per unit. For example, an
                                    ' `Existencia` of 12 with a `CantidadUnidades` of 4 shows 3.
                                    ln.Valor(StringTable.GetString(-943678879)) = lnP.Existencia / lnP.CantidadUnidades
                                End If
                            Else
                                ln.Valor(StringTable.GetString(-943669230)) = String.Empty

                            End If
                            ' Serial, lot and customs-entry detail is loaded for every type except
                            ' `ReciboVenta`. It is loaded only when at least one of the three
                            ' flags equals 1, with one call to `AgregarSerieLotePedimento` per
                            ' returned row.
                            If _objectType <> dcTipoObjeto.ReciboVenta Then
                                If lnP.ManejaNumeroSerie = 1 Or lnP.ManejaLote = 1 Or lnP.ManejaPedimento = 1 Then
                                    Using dtS As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943654206) & CStr(rwD(StringTable.GetString(-943717056))) & StringTable.GetString(-943708855), True)
                                        For Each rwS As DataRow In dtS.Rows
                                            lnP.AgregarSerieLotePedimento(rwS(StringTable.GetString(-943716409)), rwS(StringTable.GetString(-943717850)), rwS(StringTable.GetString(-943715989)), rwS(StringTable.GetString(-943714849)), rwS(StringTable.GetString(-943714845)), rwS(StringTable.GetString(-943717442)), rwS(StringTable.GetString(-943714819)), rwS(StringTable.GetString(-943715327)), Val(rwS(StringTable.GetString(-943715301))), lnP.ManejaNumeroSerie, lnP.ManejaLote, lnP.ManejaPedimento, rwS(StringTable.GetString(-943706937)), rwS(StringTable.GetString(-943717056)), rwS(StringTable.GetString(-943665355)), rwS(StringTable.GetString(-943704759)), rwS(StringTable.GetString(-943665329)))
                                        Next
                                        ' When rows exist, the cell shows a marker text. When none
                                        ' exist, the cell is empty, and it opens a window only if
                                        ' the document is `Finalizado`.
                                        If dtS.Rows.Count > 0 Then
                                            ln.Valor(StringTable.GetString(-943692287)) = StringTable.GetString(-943659762)
                                        Else
                                            ln.Valor(StringTable.GetString(-943692287)) = String.Empty

                                            If _documentStatus = dcEstadoDocumento.Finalizado Then
                                                ln.CeldaEditable(StringTable.GetString(-943692287)) = celEditable.AbrirVentana
                                            End If
                                        End If

                                    End Using
                                Else
                                    ' A line without any of the three flags gets an empty cell
                                    ' that always opens a window.
                                    ln.Valor(StringTable.GetString(-943692287)) = String.Empty
                                    ln.CeldaEditable(StringTable.GetString(-943692287)) = celEditable.AbrirVentana
                                End If
                            End If

                            ' The `Visible` value picks the first column's colour. Values 0 and 1
                            ' colour it only for `ReciboVenta`, based on product type, status and
                            ' `EstadoSurtido`. A value of 2 gives `Gainsboro` and 3 gives `Gray`.
                            ' Any other value leaves the colour as it is.
                            Select Case lnP.Visible
                                Case 0, 1

                                    Select Case _objectType
                                        Case dcTipoObjeto.ReciboVenta
                                            If lnP.TipoProducto = dcTipoObjeto.ProductoCodigo And Not _documentStatus = dcEstadoDocumento.Finalizado _
                                            And Me.GetDocumentFolioControl().EstadoSurtido = dcEstadoSurtido.Iniciado Then
                                                ' For a `ProductoCodigo` line that is not finalized,
                                                ' and whose `EstadoSurtido` is `Iniciado`, a 1 in
                                                ' this column paints the review colour.
                                                If CByte(rwD(StringTable.GetString(-943700917))) = 1 Then
                                                    ln.ColorFondoCelda(StringTable.GetString(-943692747)) = AppGlobals.ColorPalette.ProcesoEnRevision(False)
                                                End If
                                            ElseIf _documentStatus = dcEstadoDocumento.Finalizado Then
                                                ln.ColorFondoCelda(StringTable.GetString(-943692747)) = Color.Gray
                                            End If


                                    End Select
                                Case 2
                                    ln.ColorFondoCelda(StringTable.GetString(-943692747)) = Color.Gainsboro
                                Case 3
                                    ln.ColorFondoCelda(StringTable.GetString(-943692747)) = Color.Gray

                            End Select


                            ' With `_hasPermission`, one count query runs per line. A positive
                            ' count on any line sets `_isDirty`, which adds the extra toolbar
                            ' button after the loop.
                            If _hasPermission Then
                                Using dtCant As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943659760) & ln.ID, True)
                                    If CLng(dtCant.Rows(0)(StringTable.GetString(-943711212))) > 0 Then
                                        Me._isDirty = True
                                    End If
                                End Using
                            End If
                        Next
                        ' Drawing is turned back on only after every line is added, so the grid
                        ' repaints once.
                        Me.GetCaptureControl().Dibujar = True
                    End Using
                    ' The strip is fetched, changed and stored back twice. Fetching it again
                    ' before adding the button makes the button land on the strip that already has
                    ' the separator. The button's clicks go to `BarraBotonClick`.
                    If _isDirty Then
                        Dim bt As ToolStrip
                        bt = Me.GetToolStrip()
                        AppGlobals.AddToolStripSeparator(bt, StringTable.GetString(-943683263), String.Empty)
                        Me.SetToolStrip(bt)
                        bt = Me.GetToolStrip()
                        AppGlobals.AddToolStripButton(Me.Nombre, bt, StringTable.GetString(-943654059), 34, StringTable.GetString(-943654059), String.Empty, 0, AddressOf Me.BarraBotonClick, String.Empty, 1)
                        Me.SetToolStrip(bt)
                    End If
                    ' Notes are shown for the opened document's type and index.
                    AppGlobals.ShowNotesForType(Me, _objectType, Indice)

            End Select
            ' The tab is marked loaded and not modifying, so a second call exits early. Save is
            ' then hidden.
            ObtenerFichas().BotonModificando(IndiceFicha) = False

            ObtenerFichas().BotonCargado(IndiceFicha) = True
            Me.MostrarGuardar(False)
        End If
    End Sub



End Class
