' Saves a purchase document of type kFacturaCompra, kNotaCreditoCompra or kOrdenCompra (chosen by
' _objectType) from the window's controls. For a new document it first reserves a folio, then
' writes the header row. It then writes one movement row per capture line while building the
' document's tax collection. Last, it runs the steps that apply only to new documents: charges,
' installments or payment, origin updates and workflow notices. The header is saved first because
' the notes, movements, tax collection and charges all key on the Indice read back from that save.
' Nuevo selects the insert or update path throughout, and Indice, _isDirty and the capture lines'
' IDs are updated as side effects.
Imports DrataLor

Partial Public Class frm_cmCompra
    Inherits frmDatos

#Region "Métodos"
    ''' <summary>
    ''' Almacena los datos de la ventana.
    ''' </summary>
    Private Function SaveDocument(ByVal pintIndice As Long) As Boolean
        ' When BotonModificando reports False for pintIndice, nothing is saved and the method
        ' returns True; only index 1 has a save routine.
        If Not ObtenerFichas().BotonModificando(pintIndice) Then Return True
        Select Case pintIndice
            Case 1
                'Guardar documento
                Dim lvarHora As Date = AppGlobals.Connection.HoraServidor
                ' Set True once any saved line has a TipoProducto other than kConcepto; at the end
                ' this decides whether Actualizado is written as 0 or 1.
                Dim blnExistenciaPreviaAutomatica As Boolean = False
                Dim dtmFecha, dtmFechaCompromiso As Date
                'Primeramente obtenemos los valores de la fecha y fecha compromiso
                dtmFecha = CDate(GetRefreshButton().Tag).Date
                dtmFechaCompromiso = CDate(GetAcceptButton().Tag).Date
                ' Only kFacturaCompra keeps the user's date and only kOrdenCompra keeps the
                ' commitment date; the other types take the full server date and time, not just
                ' the date part.
                If _objectType <> Estructuras.dcTipoObjeto.kFacturaCompra Then dtmFecha = lvarHora
                If _objectType <> Estructuras.dcTipoObjeto.kOrdenCompra Then dtmFechaCompromiso = lvarHora

                ' For a new document this loop reserves a folio. If registering the offered serie
                ' and folio fails, both counters are stepped back by one and the loop asks again,
                ' so it repeats until a registration succeeds. If the folio control declines to
                ' show an automatic folio, the save returns False before anything is written.
                Do While Nuevo
                    If GetDocumentFolioControl().MostrarFolioAutomatico(True, "", String.Empty) Then
                        If AppGlobals.Connection.GuardarCodigoEntidad(_objectType, Empresa, GetDocumentFolioControl().Serie, GetDocumentFolioControl().Folio) Then Exit Do
                    Else
                        Return False
                    End If
                    'Al momento de tener error por folios duplicados sustraeremos el último folio para que este sea obtenido nuevamente
                    AppGlobals.Connection.Ejecutar("Update tblControl Set [Folio_Col] = [Folio_Col] - 1 Where [ID_Col] = " & Empresa, False)
                    AppGlobals.Connection.Ejecutar("Update tblCL_Folios Set Folio = Folio - 1 Where ID = " & CLng(GetDocumentFolioControl().IndiceFolio), False)
                Loop

                ' For a new document no row is expected and a fresh one is appended; an existing
                ' document relies on Rows(0) being present.
                Using dtsDocumento As DataTable = AppGlobals.Connection.Consultar("Select * From tblDocumento Where ID_Documento = " & Indice, "Documento", True, True)
                    Dim dr As DataRow
                    If Nuevo Then
                        dr = dtsDocumento.NewRow
                        dtsDocumento.Rows.Add(dr)
                        ' Defaults are applied first so that the explicit assignments below
                        ' override them.
                        AppGlobals.Connection.ValoresPredeterminados(dtsDocumento, dr)
                        dr("ID_Empresa") = Empresa
                        dr("ID_Cliente") = GetCustomerCodeControl().IndiceCliente
                        dr("ID_Direccion") = GetCustomerCodeControl().IndiceDireccion
                        dr("TipoOrigen") = Estructuras.dcTipoObjeto.kClientes
                        dr("TipoObjeto") = _objectType
                        dr("Serie") = GetDocumentFolioControl().Serie
                        dr("Folio") = GetDocumentFolioControl().Folio
                        dr("Fecha") = dtmFecha
                        dr("FechaUltimoCambio") = dtmFechaCompromiso
                        dr("FechaCaptura") = dtmFecha.Date
                        dr("HoraCaptura") = AppGlobals.FormatDateText(dtmFecha)
                        dr("ID_Moneda") = GetCurrencyControl().IndiceMoneda(0D)
                        dr("TipoCambio") = GetCurrencyControl().TipoCambio
                        ' kFacturaCompra and kNotaCreditoCompra start as kEnProceso and
                        ' kOrdenCompra starts as kPendiente, and the folio control shows the same
                        ' state; any other type keeps the default value.
                        Select Case _objectType
                            Case Estructuras.dcTipoObjeto.kFacturaCompra, Estructuras.dcTipoObjeto.kNotaCreditoCompra
                                dr("EstadoDocumento") = Estructuras.dcEstadoDocumento.kEnProceso
                                GetDocumentFolioControl().EstadoDocumento(Estructuras.dcEstadoDocumento.kEnProceso, Date.MinValue)
                            Case Estructuras.dcTipoObjeto.kOrdenCompra
                                dr("EstadoDocumento") = Estructuras.dcEstadoDocumento.kPendiente
                                GetDocumentFolioControl().EstadoDocumento(Estructuras.dcEstadoDocumento.kPendiente, Date.MinValue)
                        End Select
                        Select Case _objectType
                            Case Estructuras.dcTipoObjeto.kFacturaCompra, Estructuras.dcTipoObjeto.kNotaCreditoCompra
                                ' Amounts are stored converted by the exchange rate and rounded to
                                ' six decimals; for example, _total 100 at TipoCambio 17.5 is
                                ' stored as 1750.
                                dr("TotalPesos") = Math.Round(_total * GetCurrencyControl().TipoCambio, 6)
                        End Select
                        dr("FechaAplicacion") = dtmFecha
                        dr("FechaVencimiento") = dtmFecha
                        dr("FechaEntrega") = lvarHora
                        dr("IncluirEnCorte") = _documentIndex
                        dr("Almacen_Manual") = _documentType
                        dr("ID_Folio") = GetDocumentFolioControl().IndiceFolio
                        dr("IDClienteFolio") = LicenseManager.CurrentUser.ID
                        dr("Descripci_Folio") = LicenseManager.CurrentUser.Nombre
                        For Each impuesto As Estructuras.celImpuesto In _taxes
                            ' Tax number 1 is always flagged; a later tax is flagged only when its
                            ' zero-based entry in _taxAmounts (hence Numero - 1) is above zero. Or
                            ' and And evaluate both sides, so _taxAmounts needs an entry for every
                            ' tax number.
                            If impuesto.Numero = 1 Or (impuesto.Numero > 1 And _taxAmounts(impuesto.Numero - 1) > 0) Then
                                dr("ImpuestoIndepend_" & impuesto.Base) = 1
                            End If
                        Next
                    Else
                        ' An edit keeps the identity, folio, dates and origin columns set when the
                        ' document was created, and only refreshes the columns below.
                        dr = dtsDocumento.Rows(0)
                    End If
                    'Las columnas que no tienen valor pero se deben dejar en cero.
                    dr("ID_ConceptoDocumento") = GetDocumentConceptControl().IndiceConceptoDocumento
                    dr("ID_FormaPago") = GetPaymentMethodControl().IndiceFormaPago
                    ' A payment method index of 0 means none is chosen, so its type and credit
                    ' columns are forced to zero instead of being read from the control.
                    If GetPaymentMethodControl().IndiceFormaPago = 0 Then
                        dr("TipoFormaPago") = 0
                        dr("CreditoMercanc") = 0
                    Else
                        dr("TipoFormaPago") = GetPaymentMethodControl().TipoFormaPago
                        dr("CreditoMercanc") = GetPaymentMethodControl().TipoCredito
                    End If
                    dr("SubTotal_Porc") = Math.Round(_subtotal * GetCurrencyControl().TipoCambio, 6)
                    dr("Total") = Math.Round(_total * GetCurrencyControl().TipoCambio, 6)
                    dr("DescuentoMercancias") = Math.Round(_discountAmount * GetCurrencyControl().TipoCambio, 6)
                    For Each impuesto As Estructuras.celImpuesto In _taxes
                        dr("ImpuestoPorcentaje_" & impuesto.Base) = impuesto.Porcentaje
                    Next

                    ' The window's bound fields are copied into the same table first, so a single
                    ' Guardar writes both them and the explicit columns.
                    AppGlobals.Connection.GuardarCamposVentana(Me, Campos, dtsDocumento, "ID_Documento", False)
                    AppGlobals.Connection.Guardar("Documento", True)
                    ' Indice is read back only after the save, so a new document picks up its
                    ' generated ID here, and every later step keys on it.
                    Indice = CLng(dr("ID_Documento"))
                    AppGlobals.Connection.GuardarObservaciones(_objectType, Indice, GetAmountBox().Text)
                    AppGlobals.Connection.GuardarObservaciones(Estructuras.dcTipoObjeto.kPolizas, Indice, GetPolicyNotesControl().Text)

                    dr = Nothing
                End Using

                'Guardar movimientos.
                Dim blnInsertarVacio As Boolean = False
                ' Starts empty and is passed to ApartarExistencia below; the workflow loop for new
                ' invoices iterates whatever IDs it holds.
                Dim lngMovimientosAutomaticos As Long() = New Long() {}
                ' Reset here, and raised again only when a newly inserted line has ManejaUbicacion
                ' = 1.
                _isDirty = False

                'Inicializamos la colección temporal de impuestos del documento
                Using cImpuestos As New Estructuras.clsImpuestosDocumento(AppGlobals.Connection, Indice)
                    ' Clears this document's tax collection, so that its totals are rebuilt only
                    ' from the current capture lines.
                    cImpuestos.Reiniciar()

                    Using dtsMovimientos As DataTable = AppGlobals.Connection.Consultar("Select * From tblMovimiento Where ID_Documento = " & Indice.ToString, "Movimiento", True, True)
                        Dim drMovimiento As DataRow
                        Dim cActualizar As objCaptura.Captura.capLinea
                        For Each cActualizar In GetCaptureControl().Lineas
                            ' A line is matched to an existing movement by the ID stored on the
                            ' capture line; a line that was never saved has no matching row and
                            ' takes the insert branch.
                            Dim drw() As DataRow = dtsMovimientos.Select("ID_Movimiento = " & cActualizar.ID.ToString)
                            Dim oPartida As Estructuras.celPartida = CType(cActualizar.Objeto, Estructuras.celPartida)
                            If drw.Length = 0 Then
                                'No encontro una partida para actualizar!
                                blnInsertarVacio = True
                                drMovimiento = dtsMovimientos.NewRow()
                                dtsMovimientos.Rows.Add(drMovimiento)
                                AppGlobals.Connection.ValoresPredeterminados(dtsMovimientos, drMovimiento)
                                drMovimiento("ID_Documento") = Indice
                                drMovimiento("ID_Producto") = oPartida.IndiceProducto
                                drMovimiento("IDCBarra") = oPartida.IndiceGrupoCompatible
                                drMovimiento("IDFactorUnidad") = oPartida.IndiceProducto_FactorUnidad
                                drMovimiento("ID_Unidad") = oPartida.IndiceTipoUnidad
                                drMovimiento("TipoProducto") = oPartida.TipoProducto
                                drMovimiento("ID_Moneda") = GetCurrencyControl().IndiceMoneda(0D)
                                ' The movement's own TipoCambio and Factor are fixed at 1; the
                                ' converted amounts go into the _Pesos columns below.
                                drMovimiento("TipoCambio") = 1
                                drMovimiento("DocAplicaOrigen") = oPartida.IndiceDocumentoOrigen
                                drMovimiento("AfectadoPorObjeto") = oPartida.IndiceMovimientoOrigen
                                For Each impuesto As Estructuras.celImpuesto In _taxes
                                    drMovimiento("ImpuestoPorcentaje_" & impuesto.Base) = oPartida.ImpuestoPorcentaje(impuesto.Numero - 1)
                                Next
                                drMovimiento("IDFactor") = oPartida.IndiceFactorUnidad
                                drMovimiento("Factor") = 1
                                drMovimiento("FechaSurtido") = cActualizar.Valor("FechaSurtido")
                                drMovimiento("PrecioSinIVASinDscto") = cActualizar.Valor("PrecioSinIVASinDscto")
                                drMovimiento("Asigna") = 1
                                drMovimiento("ManejaSerie") = oPartida.ManejaNumeroSerie
                                drMovimiento("ManejaPedimento") = oPartida.ManejaPedimento
                                drMovimiento("ManejaLote") = oPartida.ManejaLote
                                drMovimiento("ManejaUbicacion") = oPartida.ManejaUbicacion
                                drMovimiento("ProcesadoPorDispositivo") = cActualizar.Valor("UnidadesConDescripcion")
                                drMovimiento("ID_Almacen") = oPartida.IndiceAlmacen
                                drMovimiento("TipoComisionInteres") = oPartida.TipoComisionInteres
                                If _objectType <> Estructuras.dcTipoObjeto.kOrdenCompra Then drMovimiento("ID_InvSerie") = 1
                                If oPartida.ManejaUbicacion = 1 Then
                                    _isDirty = True
                                End If
                            Else
                                'si tiene movimiento origen. cargar datos y restar un valor monetario de lo surtido
                                drMovimiento = drw(0)
                                blnInsertarVacio = False
                                ' On a line saved before, PrecioSinIVASinDscto still holds the
                                ' units from the previous save (it is overwritten below), so the
                                ' pending value shifts by the change in units. For example,
                                ' pending 4, previous 10 and now 12 gives 4 + (12 - 10) = 6; now 5
                                ' gives -1, which is clamped to 0 and clears Asigna.
                                Dim decCantidad As Decimal = CDec(drMovimiento("ProcesadoPorDispositivo")) + (CDec(cActualizar.Valor("UnidadesConDescripcion")) - CDec(drMovimiento("PrecioSinIVASinDscto")))
                                If decCantidad < 0 Then decCantidad = 0
                                drMovimiento("ProcesadoPorDispositivo") = Math.Round(decCantidad, 6)
                                If decCantidad > 0 Then
                                    drMovimiento("Asigna") = 1
                                Else
                                    drMovimiento("Asigna") = 0
                                End If
                            End If
                            drMovimiento("CantidadAsignada") = oPartida.CantidadUnidades
                            drMovimiento("ImpuestoIndepend") = oPartida.ImpuestoIndependiente
                            For Each impuesto As Estructuras.celImpuesto In _taxes
                                drMovimiento("Impuesto_" & impuesto.Base) = Math.Round(CDec(cActualizar.Valor("Impuesto" & impuesto.Numero)) * GetCurrencyControl().TipoCambio, 6)
                                ' The percentage is read from the row, so an existing line keeps
                                ' its stored percentage. The collection receives the amount in
                                ' document currency, while the row column holds it converted.
                                cImpuestos.AgregarImpuesto(impuesto.Numero, CDec(drMovimiento("ImpuestoPorcentaje_" & impuesto.Base)), CDec(cActualizar.Valor("Impuesto" & impuesto.Numero)))
                            Next
                            drMovimiento("PrecioSinIVASinDscto") = Math.Round(CDec(cActualizar.Valor("UnidadesConDescripcion")), 6)
                            drMovimiento("Precio_Pesos") = Math.Round(CDec(cActualizar.Valor("NetoLinea")) * GetCurrencyControl().TipoCambio, 6)
                            ' CantidadUnidades must be nonzero, since Decimal division by zero
                            ' throws. For example, NetoLinea 300 over 3 units at rate 2 gives 200.
                            drMovimiento("PrecioOriginal_Pesos") = Math.Round((CDec(cActualizar.Valor("NetoLinea")) / oPartida.CantidadUnidades) * GetCurrencyControl().TipoCambio, 6)
                            drMovimiento("CostoTotal_Pesos") = Math.Round(CDec(cActualizar.Valor("CostoTotal")) * GetCurrencyControl().TipoCambio, 6)
                            drMovimiento("CostoPromedio_Producto") = Math.Round(CDec(cActualizar.Valor("CostoPromedio")) * GetCurrencyControl().TipoCambio, 6)
                            ' Precio and Impuesto keep the unconverted capture values, unlike the
                            ' _Pesos columns.
                            drMovimiento("Precio") = cActualizar.Valor("NetoLinea")
                            drMovimiento("Impuesto") = cActualizar.Valor("TotalDelImpuesto")
                            drMovimiento("ID_Comision") = Math.Round(CDec(cActualizar.Valor("ComisionInteres")) * GetCurrencyControl().TipoCambio, 6)
                            ' Each line is saved on its own so that its generated ID_Movimiento
                            ' can be read back immediately.
                            AppGlobals.Connection.Guardar("Movimiento", False)
                            ' Storing the ID on the capture line lets the next save find this row
                            ' and take the update branch instead of inserting a duplicate.
                            cActualizar.ID = CLng(drMovimiento("ID_Movimiento"))
                            AppGlobals.Connection.GuardarObservaciones(Estructuras.dcTipoObjeto.kMovimiento, cActualizar.ID, CStr(cActualizar.Valor("GUID")))

                            If oPartida.TipoProducto <> Estructuras.dcTipoObjeto.kConcepto Then blnExistenciaPreviaAutomatica = True
                            ' This flag is True only for a line inserted in this pass, so
                            ' the serial, origin and stock block runs only for new lines.
                            If blnInsertarVacio Then
                                ' Serial, lot and pedimento detail is written for any type except
                                ' kOrdenCompra, and only for products that track at least one of
                                ' the three.
                                If _objectType <> Estructuras.dcTipoObjeto.kOrdenCompra AndAlso (oPartida.ManejaNumeroSerie = 1 Or oPartida.ManejaLote = 1 Or oPartida.ManejaPedimento = 1) Then
                                    'Partida Actualizada - Número de Serie, Pedimento, Lote
                                    Using dtsSeriePedimento As DataTable = AppGlobals.Connection.Consultar("tblMovimientoSeriePedimento", "tblMovimientoSeriePedimento", True, True)
                                        Dim dr As DataRow
                                        For Each csp As Estructuras.celSerieLotePedimento In oPartida.ColeccionSerieLotePedimento
                                            dr = dtsSeriePedimento.NewRow
                                            dtsSeriePedimento.Rows.Add(dr)
                                            AppGlobals.Connection.ValoresPredeterminados(dtsSeriePedimento, dr)
                                            dr("ID_Documento") = Indice
                                            dr("ID_Movimiento") = cActualizar.ID
                                            dr("NumeroSerie") = csp.NumeroSerie
                                            dr("NumeroLote") = csp.NumeroLote
                                            dr("FechaCaducidad") = csp.FechaCaducidad.Date
                                            dr("FechaFabricacion") = csp.FechaFabricacion.Date
                                            dr("Pedimento") = csp.NumeroPedimento
                                            dr("Aduana") = csp.Aduana
                                            dr("FechaPedimento") = csp.FechaPedimento.Date
                                            dr("TipoCambioPedimento") = csp.TipoCambio
                                            dr("NumeroAduana") = csp.NumeroAduana
                                            dr("Cantidad") = csp.Cantidad
                                            dr("ID_MovimientoEntrada") = csp.IndiceMovimientoEntrada
                                            dr("MovEntradaFolio") = csp.NumeroIdentificador.Identificador
                                            dr("ID_Ubicacion") = csp.NumeroIdentificador.IndiceUbicacion
                                            AppGlobals.Connection.Guardar("tblMovimientoSeriePedimento", False)
                                            csp.Indice = CLng(dr("ID"))
                                        Next
                                        AppGlobals.Connection.Guardar("tblMovimientoSeriePedimento", True)
                                    End Using
                                End If
                                ' When the document comes from another one and the line points to
                                ' an origin movement, the origin's pending value drops by this
                                ' line's units. A remainder of 0.1 or less counts as fully
                                ' supplied: 10 minus 9.95 leaves 0.05, which is zeroed and clears
                                ' Asigna. Both lookups rely on the origin rows existing.
                                If _documentIndex > 0 AndAlso CLng(drMovimiento("AfectadoPorObjeto")) > 0 Then
                                    Using dts As DataTable = AppGlobals.Connection.Consultar("Select * From tblMovimiento Where ID_Movimiento = " & CStr(drMovimiento("AfectadoPorObjeto")), "tblMovimiento", True, True)
                                        With dts.Rows(0)
                                            Dim decRestanteAutoSurtido As Decimal = CDec(.Item("ProcesadoPorDispositivo")) - CDec(drMovimiento("PrecioSinIVASinDscto"))
                                            If decRestanteAutoSurtido <= 0.1D Then
                                                .Item("Asigna") = 0
                                                decRestanteAutoSurtido = 0
                                            End If
                                            .Item("ProcesadoPorDispositivo") = Math.Round(decRestanteAutoSurtido, 6)
                                        End With
                                        AppGlobals.Connection.Guardar("tblMovimiento", True)
                                    End Using
                                    Using dts2 As DataTable = AppGlobals.Connection.Consultar("Select * From tblDocumento Where ID_Documento = " & CStr(drMovimiento("DocAplicaOrigen")), "tblDocumento", True, True)
                                        Dim drAplicaOrigenCancelado As DataRow = dts2.Rows(0)
                                        ' The origin document is set back to kEnProceso.
                                        drAplicaOrigenCancelado("EstadoDocumento") = Estructuras.dcEstadoDocumento.kEnProceso
                                        drAplicaOrigenCancelado = Nothing
                                        AppGlobals.Connection.Guardar("tblDocumento", True)
                                    End Using
                                End If

                                ' Only kProducto lines reach the stock code. The first value is
                                ' units times CantidadAsignada, and the second is the converted
                                ' line price per assigned unit: units 2, assigned 5 and
                                ' Precio_Pesos 500 give 10 and 100. CantidadAsignada must be
                                ' nonzero.
                                If oPartida.TipoProducto = Estructuras.dcTipoObjeto.kProducto Then
                                    'Manipular el costo para almacenar el saldo pendiente
                                    Dim dcmCostoNuevo As Decimal = CDec(drMovimiento("PrecioSinIVASinDscto")) * CDec(drMovimiento("CantidadAsignada"))
                                    Dim dcmCantidadPendienteSaldo As Decimal = CDec(drMovimiento("Precio_Pesos")) / CDec(drMovimiento("CantidadAsignada"))
                                    Select Case _objectType
                                        Case Estructuras.dcTipoObjeto.kFacturaCompra, Estructuras.dcTipoObjeto.kNotaCreditoCompra
                                            ' AlmacenProcesado keeps a line from being posted to
                                            ' stock twice; it is set to 1 once the call is made.
                                            If oPartida.AlmacenProcesado = 0 Then
                                                Dim ccError As New Collection
                                                Select Case _objectType
                                                    Case Estructuras.dcTipoObjeto.kFacturaCompra
                                                        ' For kFacturaCompra, a negative per-unit value is
                                                        ' clamped to 0 before stock is added.
                                                        If dcmCantidadPendienteSaldo < 0 Then dcmCantidadPendienteSaldo = 0
                                                        AppGlobals.Connection.AgregarExistencia(Indice, GetDocumentConceptControl().IndiceConceptoDocumento, oPartida.IndiceProducto, oPartida.IndiceAlmacen, dcmCantidadPendienteSaldo, dcmCostoNuevo, cActualizar.ID, lvarHora, _objectType, oPartida.ColeccionSerieLotePedimento, oPartida.ManejaUbicacion, ccError, Empresa, False, False, False)
                                                    Case Estructuras.dcTipoObjeto.kNotaCreditoCompra
                                                        ' A credit note tied to an origin movement removes
                                                        ' stock with that movement's ID, its
                                                        ' PrecioOriginal_Pesos and True flags; without an
                                                        ' origin, those arguments are 0 or False. Both calls
                                                        ' cost by kPEPS.
                                                        If oPartida.IndiceMovimientoOrigen > 0 Then
                                                            AppGlobals.Connection.QuitarExistencia(Indice, GetDocumentConceptControl().IndiceConceptoDocumento, oPartida.IndiceProducto, oPartida.IndiceAlmacen, dcmCostoNuevo, cActualizar.ID, Estructuras.prMetodoCosteo.kPEPS, CDec(cActualizar.Valor("NetoLinea")), _datosEmpresa.ManejoExistenciaNegativa, lvarHora, _objectType, oPartida.ColeccionSerieLotePedimento, ccError, Nothing, Empresa, True, False, 0, False, oPartida.IndiceMovimientoOrigen, False, CDec(drMovimiento("PrecioOriginal_Pesos")), True)
                                                        Else
                                                            AppGlobals.Connection.QuitarExistencia(Indice, GetDocumentConceptControl().IndiceConceptoDocumento, oPartida.IndiceProducto, oPartida.IndiceAlmacen, dcmCostoNuevo, cActualizar.ID, Estructuras.prMetodoCosteo.kPEPS, CDec(cActualizar.Valor("NetoLinea")), _datosEmpresa.ManejoExistenciaNegativa, lvarHora, _objectType, oPartida.ColeccionSerieLotePedimento, ccError, Nothing, Empresa, False, False, 0, False, 0, False, 0D, False)
                                                        End If
                                                End Select
                                                oPartida.AlmacenProcesado = 1
                                            End If
                                    End Select

                                    ' Stock is reserved here only for a kFacturaCompra created
                                    ' from a kOrdenCompra, and this is the only call here that
                                    ' receives lngMovimientosAutomaticos.
                                    If _objectType = Estructuras.dcTipoObjeto.kFacturaCompra AndAlso _documentType = Estructuras.dcTipoObjeto.kOrdenCompra Then AppGlobals.Connection.ApartarExistencia(Estructuras.dcTipoObjeto.kFacturaCompra, Empresa, 0, 0, 0, 0, cActualizar.ID, 0D, dcmCostoNuevo, oPartida.ColeccionSerieLotePedimento, lvarHora, oPartida.IndiceMovimientoOrigen, 0D, 0D, lngMovimientosAutomaticos, 0, dcmCantidadPendienteSaldo, Date.MinValue, 0)
                                End If

                            End If
                            drMovimiento = Nothing
                        Next
                        AppGlobals.Connection.Guardar("Movimiento", True)
                        ' This runs after every line is saved, so the capture lines already carry
                        ' their generated IDs when the control and the movement table are handed
                        ' over.
                        AppGlobals.Connection.ProcesarEliminados(GetCaptureControl(), dtsMovimientos, "ID_Documento", "ID_Movimiento")
                        ' Taxes are written after the loop because the collection holds the totals
                        ' of all lines.
                        cImpuestos.Guardar(Indice, GetCurrencyControl().TipoCambio)
                        cImpuestos.ActualizarDocumento(False, GetCurrencyControl().TipoCambio)
                    End Using
                End Using

                ' The steps below run only when the document was created in this save.
                If Nuevo Then
                    'Algunas rutinas que se deben de ejecutar una sola vez
                    Dim blnNotificarSurtidoCompleto As Boolean = False
                    'Actualizar documento de origen
                    If _documentIndex > 0 Then
                        'si es coactiva o de pedimento no existira consulta
                        Using dtsOrigen As DataTable = AppGlobals.Connection.Consultar("Select Reemplazado From tblCo_Documento Where ID_Documento = " & _documentIndex & " And TipoObjeto = " & 5, True)
                            ' Rows(0) requires the origin row with TipoObjeto 5 to exist. While
                            ' Reemplazado is 0, it is set to 1, and a kFacturaCompra also raises
                            ' the supply notification flag.
                            If CLng(dtsOrigen.Rows(0)("Reemplazado")) = 0 Then
                                If _objectType = Estructuras.dcTipoObjeto.kFacturaCompra Then blnNotificarSurtidoCompleto = True
                                AppGlobals.Connection.Ejecutar("Update tblCO_Documento Set Reemplazado = " & CByte(1) & " Where ID_Documento = " & _documentIndex & " and TipoObjeto = 5", False)
                            End If
                        End Using
                    End If

                    Select Case _objectType
                        Case Estructuras.dcTipoObjeto.kFacturaCompra
                            'Cargo proveedor
                            If _total > 0 Then
                                ' A positive total creates a charge keyed by the document itself,
                                ' at the converted total. A total of zero or less instead deletes
                                ' any tblCP_Cargo row that points to this document.
                                AppGlobals.Connection.AgregarCargo(Indice, Indice, _objectType, _total * GetCurrencyControl().TipoCambio, dtmFecha, _objectType, lvarHora, Empresa, True)
                            Else
                                'Si es Factura de Mercancías no Devueltas y no cargo anticipo se debe borrar el cargo por anticipo
                                AppGlobals.Connection.Ejecutar("Delete From tblCP_Cargo Where ID_Afectado = " & Indice, False)
                            End If

                            Using dtsSurtido As DataTable = AppGlobals.Connection.Consultar("Select * from tblCO_Documento Where ID_Documento = " & _documentIndex & " And TipoObjeto = 5", True)
                                ' The row count check allows for no matching origin row, for
                                ' example when _documentIndex is 0, which leaves the flag
                                ' unchanged.
                                If dtsSurtido.Rows.Count > 0 AndAlso CLng(dtsSurtido.Rows(0)("Reemplazado")) = 0 Then
                                    blnNotificarSurtidoCompleto = True
                                End If
                            End Using
                    End Select

                    ' The workflow step runs after the origin update and before the customer
                    ' charge or installments.
                    AdvanceWorkflow(blnNotificarSurtidoCompleto)

                    Select Case _objectType
                        Case Estructuras.dcTipoObjeto.kFacturaCompra
                            If _total > 0 Then
                                ' TipoFormaPago 1 charges the customer at once and marks the
                                ' document Pagado. Otherwise installments are generated; if that
                                ' fails the method returns False, even though the header and
                                ' movements are already stored.
                                If GetPaymentMethodControl().TipoFormaPago = 1 Then
                                    AppGlobals.Connection.AgregarCargo(Indice, GetCustomerCodeControl().IndiceCliente, Estructuras.dcTipoObjeto.kClientes, _total * GetCurrencyControl().TipoCambio, dtmFecha, _objectType, dtmFecha, Empresa, True)
                                    AppGlobals.Connection.Ejecutar("Update tblDocumento Set Pagado = 1 Where ID_Documento = " & Indice, False)
                                ElseIf Not GenerateInstallments() Then
                                    Return False
                                End If
                            End If
                        Case Estructuras.dcTipoObjeto.kNotaCreditoCompra
                            ' kNotaCreditoCompra registers its payment using the server time read
                            ' at the start.
                            RegisterPayment(lvarHora)
                    End Select

                    If _objectType = Estructuras.dcTipoObjeto.kFacturaCompra Then
                        Dim lngID As Long
                        ' Each movement ID in lngMovimientosAutomaticos gets a workflow line for
                        ' its document. Unless SinProceso is set, a notice naming this document's
                        ' serie and folio and the order's folio is sent, and a linked activity is
                        ' created.
                        For Each lngID In lngMovimientosAutomaticos
                            Using dtsPedido As DataTable = AppGlobals.Connection.Consultar("Select * From tblMovimiento Where ID_Movimiento = " & lngID, True)
                                Dim dr As DataRow = dtsPedido.Rows(0)
                                Dim objFlujo As New clsLineaFlujoTrabajo(CLng(dr("ID_Documento")), lngID, Estructuras.dcTipoObjeto.kPedido, AppGlobals.Connection)
                                If Not objFlujo.SinProceso Then
                                    objFlujo.GenerarAvisoParaVendedorTecnico("El documento " & GetDocumentFolioControl().Serie & CStr(GetDocumentFolioControl().Folio) & " está modificando la partida del pedido " & CStr(dr("Folio")), Estructuras.flEstadoPaso.Cerrado)
                                    objFlujo.GenerarActividadDocumentoEnlazado(Indice, Estructuras.acTipoActividad.kDocumentoPorFacturarEnJuego)
                                End If
                                objFlujo.Dispose()
                                objFlujo = Nothing
                            End Using
                        Next
                        ' All of these movement IDs are then passed together for order workflow
                        ' processing.
                        AppGlobals.Connection.ProcesarFlujoTrabajoPedidosPorExistencia(lngMovimientosAutomaticos)
                    End If
                End If

                ' Actualizado ends as 0 when any saved line was not kConcepto, and as 1 when every
                ' line was kConcepto or there were no lines.
                If blnExistenciaPreviaAutomatica Then
                    AppGlobals.Connection.Ejecutar("Update tblDocumento Set Actualizado = 0 Where ID_Documento = " & Indice, False)
                Else
                    AppGlobals.Connection.Ejecutar("Update tblDocumento Set Actualizado = 1 Where ID_Documento = " & Indice, False)
                End If
        End Select
        ' This is also the result for any pintIndice other than 1.
        Return True
    End Function

#End Region

End Class
