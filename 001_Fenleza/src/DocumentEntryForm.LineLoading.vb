' Builds one capture-grid line from a product, warehouse and quantity, and returns that line, or
' Nothing when the product is rejected. CargarLinea may first add a grid row. It then reads a
' single product row from the connection and attaches a fresh celPartida to the line. That partida
' is filled with fiscal, unit, price, cost, tax and stock data, and the line's cells and their
' editability are set according to the form's document type and subtype. Recipe and component
' products run extra queries and touch shared form state: InterestRate, the payment form,
' PaymentFormChanged and the grid's selected column. The method ends with RefreshLineCells, and
' for new lines it also calls RecalculateLineTaxes.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos
#Region "Impuestos"

    ''' <summary>
    ''' Returns Nothing when mIndiceProducto is 0 or when a quotation rule rejects the product. When
    ''' mNueva is False, the caller's line by is reused, but its Objeto is still replaced by a new
    ''' celPartida. mIndiceFactorUnidad selects a unit factor; 0 means the product's basic unit.
    ''' mOmitirNuevaLinea suppresses the trailing blank row after a component is expanded.
    ''' </summary>
    Public Function CargarLinea(ByVal mIndiceProducto As Long, ByVal mIndiceAlmacen As Long, ByVal mCantidad As Decimal, ByVal by As objCaptura.Captura.capLinea, ByVal mNueva As Boolean, ByVal mIndiceFactorUnidad As Long, ByVal mOmitirNuevaLinea As Boolean, ByVal mPosicion As Integer) As objCaptura.Captura.capLinea
        ' This check runs before any grid row is added, so an empty product leaves the grid
        ' untouched.
        If mIndiceProducto = 0 Then Return Nothing
        If mNueva Then
            ' A position above -1 inserts the row at that index; any other value passes 0 as the
            ' position.
            If mPosicion > -1 Then
                by = GetCapturaControl().AgregarLinea(0, False, Nothing, False, mPosicion)
            Else
                by = GetCapturaControl().AgregarLinea(0, False, Nothing, False, 0)
            End If
        End If
        ' The partida is created fresh on every call, so none of its values carry over from an
        ' earlier load of the same line.
        by.Objeto = New celPartida
        Dim partida As celPartida = CType(by.Objeto, celPartida)

        ' The query text is built by concatenating the warehouse, the form's customer index and
        ' the product index. Only Rows(0) is read, so an empty result throws instead of returning
        ' Nothing.
        Using tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943503508) & CByte(1) & StringDecoder.GetString(-943609967) & mIndiceAlmacen & StringDecoder.GetString(-943504607) & GetCustomerCodeControl().IndiceCliente & StringDecoder.GetString(-943504529) & 116 & StringDecoder.GetString(-943504431) & mIndiceProducto, True)
            With tabla.Rows(0)
                Select Case _objectType
                    Case dcTipoObjeto.Cotizacion
                        ' In a quotation, every existing line whose quote format is above 0 is
                        ' compared with the product's format. If the product's format is also
                        ' above 0 and the two differ, the method shows a message and returns
                        ' Nothing.
                        For Each lineaCaptura As objCaptura.Captura.capLinea In GetCapturaControl().Lineas
                            If (lineaCaptura.Objeto IsNot Nothing And CLng(.Item(StringDecoder.GetString(-943699405))) > 0) AndAlso
                                CType(lineaCaptura.Objeto, celPartida).IndiceFormatoCotizacion <> CLng(.Item(StringDecoder.GetString(-943699405))) AndAlso
                                CType(lineaCaptura.Objeto, celPartida).IndiceFormatoCotizacion > 0 Then
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 28, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                Return Nothing
                            End If
                        Next
                End Select
                ' A component product in a quotation is checked against a date column, comparing
                ' dates only. An item whose date is today still passes; one dated yesterday is
                ' rejected.
                If _objectType = dcTipoObjeto.Cotizacion AndAlso CType(.Item(StringDecoder.GetString(-943673052)), dcTipoObjeto) = dcTipoObjeto.Componente Then
                    If CDate(.Item(StringDecoder.GetString(-943699119))).Date < Now.Date Then
                        Dim mensajeMostrado As Boolean = False
                        If Not mensajeMostrado Then
                            mensajeMostrado = True
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 37, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        End If
                        ' The line at by.Index is removed before returning, whether it was just
                        ' added or was passed in by the caller.
                        GetCapturaControl().EliminarLinea(by.Index, False)
                        Return Nothing
                    End If
                End If
                ' Each of these fields falls back to a second column when the preferred column is
                ' null.
                If Not .IsNull(StringDecoder.GetString(-943550012)) Then partida.CodigoFiscal = .Item(StringDecoder.GetString(-943550012)) Else partida.CodigoFiscal = .Item(StringDecoder.GetString(-943715924))
                If Not .IsNull(StringDecoder.GetString(-943497682)) Then partida.UnidadFiscal = .Item(StringDecoder.GetString(-943497682)) Else partida.UnidadFiscal = .Item(StringDecoder.GetString(-943694197))
                partida.PermitirPrecioNegativo = .Item(StringDecoder.GetString(-943504759))
                partida.UnidadEntera = .Item(StringDecoder.GetString(-943660562))
                partida.IndiceProducto_FactorUnidad = .Item(StringDecoder.GetString(-943662401))
                partida.IndiceTipoUnidad = .Item(StringDecoder.GetString(-943662383))
                partida.TipoProducto = .Item(StringDecoder.GetString(-943673052))
                partida.IndiceClasificacion = .Item(StringDecoder.GetString(-943626931))
                partida.CantidadUnidades = .Item(StringDecoder.GetString(-943662943))
                ' A zero unit count is replaced by 1, because price, cost and displayed stock are
                ' all multiplied or divided by this count.
                If partida.CantidadUnidades = 0 Then partida.CantidadUnidades = 1
                partida.ImpuestoIndependiente = .Item(StringDecoder.GetString(-943660687))
                partida.IndiceMonedaPrecio = .Item(StringDecoder.GetString(-943509954))
                partida.TipoCambioPrecio = .Item(StringDecoder.GetString(-943600198))
                partida.IndiceMovimientoOrigen = 0
                partida.IndiceDocumentoOrigen = 0
                partida.MetodoCosteo = .Item(StringDecoder.GetString(-943715327))
                ' The contract condition and serial-service indices come from the form's context
                ' keys rather than from the product row.
                partida.IndiceCondicionContrato = ContextKeyOne
                partida.IndiceServicioNumeroSerie = ContextKeyFour
                If Not .IsNull(StringDecoder.GetString(-943662362)) Then partida.IndiceFactorUnidad = .Item(StringDecoder.GetString(-943662362))
                partida.AlmacenProcesado = 0
                partida.Visible = 1
                partida.ManejaNumeroSerie = .Item(StringDecoder.GetString(-943660643))
                partida.ManejaPedimento = .Item(StringDecoder.GetString(-943660625))
                partida.ManejaLote = .Item(StringDecoder.GetString(-943660619))
                partida.ManejaUbicacion = .Item(StringDecoder.GetString(-943610309))
                partida.IndiceProducto = .Item(StringDecoder.GetString(-943667967))
                ' When the compatible-group column is null, the product's own index is used. The
                ' later check compares this group with IndiceProducto to choose the grid cell's
                ' editability.
                If Not .IsNull(StringDecoder.GetString(-943660715)) Then
                    partida.IndiceGrupoCompatible = .Item(StringDecoder.GetString(-943660715))
                Else
                    partida.IndiceGrupoCompatible = .Item(StringDecoder.GetString(-943667967))
                End If
                partida.Margen = .Item(StringDecoder.GetString(-943704759))
                partida.MinimoMargen = .Item(StringDecoder.GetString(-943687729))
                partida.Serie = .Item(StringDecoder.GetString(-943717819))
                partida.IndiceDireccion = 0
                Dim precio As Decimal = 0
                ' Service subtypes always start with a zero price. Other subtypes convert the
                ' stored price into the display currency: price × TipoCambioPrecio ÷ display
                ' TipoCambio, for example 100 × 20 ÷ 1 = 2000.
                If _objectSubType = dcSubTipoObjeto.Servicio Then
                    precio = 0
                Else
                    precio = (CDec(.Item(StringDecoder.GetString(-943714582))) * partida.TipoCambioPrecio) / GetCurrencyDisplayControl().TipoCambio
                End If
                ' A percentage above 0 and up to 100 lowers the price only when negative prices
                ' are not allowed. For example, 10 applied to 2000 gives 1800. The
                ' non-short-circuit And means the percentage column is converted even when that
                ' flag is set.
                If Not .IsNull(StringDecoder.GetString(-943504748)) AndAlso CDec(.Item(StringDecoder.GetString(-943504748))) > 0 AndAlso CDec(.Item(StringDecoder.GetString(-943504748))) <= 100 And partida.PermitirPrecioNegativo = 0 Then
                    precio -= precio * (CDec(.Item(StringDecoder.GetString(-943504748))) / 100)
                End If
                ' The unit price is stored on the partida, and the amount cell below is set to
                ' this price times CantidadUnidades.
                partida.Precio = precio
                partida.IndiceFormatoCotizacion = .Item(StringDecoder.GetString(-943699405))
                ' Sales orders and invoices always allow price changes on the partida. The amount
                ' cell's editability is decided separately, from the row's own flag.
                Select Case _objectType
                    Case dcTipoObjeto.OrdenVenta, dcTipoObjeto.Factura
                        partida.PermitirCambiarPrecio = 1
                    Case Else
                        partida.PermitirCambiarPrecio = .Item(StringDecoder.GetString(-943695329))
                End Select
                ' Each tax in _impuestos writes its percentage into slot Numero - 1, so tax number
                ' 1 fills slot 0. Products with independent tax read a per-tax column named from
                ' the tax's Base, using 0 when that column is null. All other products take the
                ' form-level percentage.
                For Each impuesto As celImpuesto In _impuestos
                    If partida.ImpuestoIndependiente = 1 Then
                        If .Item(StringDecoder.GetString(-943629538) & impuesto.Base) IsNot DBNull.Value Then
                            partida.ImpuestoPorcentaje(impuesto.Numero - 1) = .Item(StringDecoder.GetString(-943629538) & impuesto.Base)
                        Else
                            partida.ImpuestoPorcentaje(impuesto.Numero - 1) = 0
                        End If
                    Else
                        partida.ImpuestoPorcentaje(impuesto.Numero - 1) = impuesto.Porcentaje
                    End If
                    ' The tax amount cell for each tax number is reset to 0 so that
                    ' RecalculateLineTaxes starts from zero.
                    by.Valor(StringDecoder.GetString(-943707745) & impuesto.Numero) = 0D
                Next
                ' The description cell is locked, then receives its value from the product row.
                by.CeldaEditable(StringDecoder.GetString(-943692747)) = objCaptura.Captura.celEditable.NoEditable
                Select Case _objectType
                    Case dcTipoObjeto.Cotizacion, dcTipoObjeto.OrdenVenta, dcTipoObjeto.Factura
                        ' A product that belongs to a different compatible group gets a combined
                        ' cell; one that is its own group gets a read-only cell.
                        If partida.IndiceGrupoCompatible <> partida.IndiceProducto Then
                            by.CeldaEditable(StringDecoder.GetString(-943512682)) = objCaptura.Captura.celEditable.Combinada
                        Else
                            by.CeldaEditable(StringDecoder.GetString(-943512682)) = objCaptura.Captura.celEditable.SoloLectura
                        End If
                End Select
                by.Valor(StringDecoder.GetString(-943692747)) = .Item(StringDecoder.GetString(-943697091))
                Select Case _objectType
                    Case dcTipoObjeto.Cotizacion, dcTipoObjeto.OrdenVenta, dcTipoObjeto.Factura
                        by.Valor(StringDecoder.GetString(-943512682)) = String.Empty
                End Select
                by.Valor(StringDecoder.GetString(-943661157)) = .Item(StringDecoder.GetString(-943705571))
                by.Valor(StringDecoder.GetString(-943707827)) = mCantidad
                by.Valor(StringDecoder.GetString(-943605289)) = 0D
                by.Valor(StringDecoder.GetString(-943655350)) = partida.Precio * partida.CantidadUnidades
                ' When the row's flag equals 1, the unit cell is locked. Either way, the unit
                ' cell's extra value is set to -1, and its text is the unit code or empty.
                If CLng(.Item(StringDecoder.GetString(-943667948))) = 1 Then
                    by.CeldaEditable(StringDecoder.GetString(-943661138)) = objCaptura.Captura.celEditable.NoEditable
                End If
                If Not .IsNull(StringDecoder.GetString(-943662815)) Then
                    by.Valor(StringDecoder.GetString(-943661138)) = .Item(StringDecoder.GetString(-943662815))
                    by.Adicional(StringDecoder.GetString(-943661138)) = -1
                Else
                    by.Valor(StringDecoder.GetString(-943661138)) = String.Empty
                    by.Adicional(StringDecoder.GetString(-943661138)) = -1
                End If
                ' Unit-price quotation and order types keep the amount cell's default editability;
                ' every other type follows the row's price-change flag.
                Select Case _objectType
                    Case dcTipoObjeto.CotizacionPreciosUnitarios, dcTipoObjeto.OrdenVentaPreciosUnitarios
                    Case Else
                        If CByte(.Item(StringDecoder.GetString(-943695329))) = 1 Then
                            by.CeldaEditable(StringDecoder.GetString(-943655350)) = objCaptura.Captura.celEditable.Editable
                        Else
                            by.CeldaEditable(StringDecoder.GetString(-943655350)) = objCaptura.Captura.celEditable.NoEditable
                        End If
                End Select
                ' The costing method picks which cost column is multiplied by CantidadUnidades. A
                ' zero result falls back to another column. The cost is then raised to at least a
                ' floor column times the units: a cost of 5 against a floor of 6 with 10 units
                ' gives 60.
                If Not .IsNull(StringDecoder.GetString(-943660557)) Then
                    Select Case partida.MetodoCosteo
                        Case prMetodoCosteo.PrecioPromedio, prMetodoCosteo.PrecioUltimaCompra
                            partida.CostoActual = CDec(.Item(StringDecoder.GetString(-943661051))) * partida.CantidadUnidades
                        Case prMetodoCosteo.PEPSConstantes_ID, prMetodoCosteo.PEPSFecha_ID
                            partida.CostoActual = CDec(.Item(StringDecoder.GetString(-943661035))) * partida.CantidadUnidades
                        Case prMetodoCosteo.UEPS_ID
                            partida.CostoActual = CDec(.Item(StringDecoder.GetString(-943660999))) * partida.CantidadUnidades
                        Case prMetodoCosteo.CostoEstandar, prMetodoCosteo.CostoPromedio
                            partida.CostoActual = CDec(.Item(StringDecoder.GetString(-943660557))) * partida.CantidadUnidades
                    End Select
                    If partida.CostoActual = 0 Then
                        partida.CostoActual = CDec(.Item(StringDecoder.GetString(-943661035))) * partida.CantidadUnidades
                    End If
                    If partida.CostoActual < CDec(.Item(StringDecoder.GetString(-943661051))) * partida.CantidadUnidades Then
                        partida.CostoActual = CDec(.Item(StringDecoder.GetString(-943661051))) * partida.CantidadUnidades
                    End If
                Else
                    Select Case partida.MetodoCosteo
                        Case prMetodoCosteo.PrecioPromedio, prMetodoCosteo.PrecioUltimaCompra
                            partida.CostoActual = CDec(.Item(StringDecoder.GetString(-943661051))) * partida.CantidadUnidades
                    End Select
                End If
                ' Unit-price documents show the cost converted into the display currency by
                ' dividing by TipoCambio.
                Select Case _objectType
                    Case dcTipoObjeto.CotizacionPreciosUnitarios, dcTipoObjeto.OrdenVentaPreciosUnitarios
                        by.Valor(StringDecoder.GetString(-943681066)) = partida.CostoActual / GetCurrencyDisplayControl().TipoCambio
                End Select
                by.Valor(StringDecoder.GetString(-943706520)) = 0D
                by.Valor(StringDecoder.GetString(-943654078)) = String.Empty
                by.Valor(StringDecoder.GetString(-943603841)) = 0D
                by.Valor(StringDecoder.GetString(-943706536)) = 0D
                ' Lines that allow negative prices have both of these cells kept at 0 and locked.
                If partida.PermitirPrecioNegativo = 1 Then
                    by.Valor(StringDecoder.GetString(-943603841)) = 0D
                    by.Valor(StringDecoder.GetString(-943706536)) = 0D
                    by.CeldaEditable(StringDecoder.GetString(-943603841)) = objCaptura.Captura.celEditable.NoEditable
                    by.CeldaEditable(StringDecoder.GetString(-943706536)) = objCaptura.Captura.celEditable.NoEditable
                End If
                ' For the special series, these two cells are zeroed.
                If IsSpecialSeries() Then
                    by.Valor(StringDecoder.GetString(-943499779)) = 0
                    by.Valor(StringDecoder.GetString(-943500287)) = 0
                End If
                ' A recipe reads its interest rate, payment form and observations from a second
                ' single-row query. It sets the form's payment form, hides the visibility panel
                ' and clears PaymentFormChanged. It then fixes and locks the quantity at 1, locks
                ' the amount cell, and recalculates this line's taxes and the series totals
                ' immediately.
                Select Case partida.TipoProducto
                    Case dcTipoObjeto.Receta
                        Dim indiceFormaPago As Long
                        Using tablaReceta As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943504707) & CLng(.Item(StringDecoder.GetString(-943667967))) & StringDecoder.GetString(-943666717) & dcTipoObjeto.Receta & StringDecoder.GetString(-943682064) & Empresa, True)
                            With tablaReceta.Rows(0)
                                InterestRate = CDec(.Item(StringDecoder.GetString(-943716328)))
                                Dim indiceReceta As Long = CLng(.Item(StringDecoder.GetString(-943717056)))
                                indiceFormaPago = CLng(.Item(StringDecoder.GetString(-943685348)))
                                by.Valor(StringDecoder.GetString(-943654078)) = AppGlobals.Connection.LeerObservaciones(CType(.Item(StringDecoder.GetString(-943717850)), dcTipoObjeto), indiceReceta)
                            End With
                        End Using
                        GetPaymentFormControl().IndiceFormaPago = indiceFormaPago
                        GetVisibilityPanel().Visible = False
                        PaymentFormChanged = False
                        by.Valor(StringDecoder.GetString(-943707827)) = 1
                        by.CeldaEditable(StringDecoder.GetString(-943707827)) = objCaptura.Captura.celEditable.NoEditable
                        by.CeldaEditable(StringDecoder.GetString(-943655350)) = objCaptura.Captura.celEditable.NoEditable
                        RecalculateLineTaxes(by.Index)
                        SumLinesBySerie(String.Empty, False, 0)
                    ' A component selects grid column 1 and expands its item lines through
                    ' LoadItemLines. The partida is then hidden when a count query over the
                    ' component's index returns 0.
                    Case dcTipoObjeto.Componente
                        GetCapturaControl().ColumnaSeleccionada = 1
                        Dim indiceComponente As Long
                        Using tablaComponente As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666779) & CLng(.Item(StringDecoder.GetString(-943667967))) & StringDecoder.GetString(-943666717) & dcTipoObjeto.Componente & StringDecoder.GetString(-943682064) & Empresa, True)
                            With tablaComponente.Rows(0)
                                indiceComponente = CLng(.Item(StringDecoder.GetString(-943717056)))
                            End With
                        End Using
                        LoadItemLines(by, by.Index)
                        Using tablaConteo As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943502072) & indiceComponente & StringDecoder.GetString(-943502009), True)
                            If CLng(tablaConteo.Rows(0).Item(StringDecoder.GetString(-943711212))) = 0 Then
                                partida.Visible = 0
                            End If
                        End Using
                        ' Unless the caller suppresses it, a blank row is appended after the
                        ' expanded component and the grid is redrawn.
                        If Not mOmitirNuevaLinea Then
                            GetCapturaControl().AgregarLinea(0, False, Nothing, False, 0)
                            GetCapturaControl().Dibujar = True
                        End If
                End Select
                ' Outside quotations, the series-tracking cell is cleared. It becomes read-only
                ' when the product tracks none of serial number, customs entry or lot.
                If _objectType <> dcTipoObjeto.Cotizacion Then
                    by.Valor(StringDecoder.GetString(-943692287)) = String.Empty
                    If partida.ManejaNumeroSerie = 0 And partida.ManejaPedimento = 0 And partida.ManejaLote = 0 Then
                        by.CeldaEditable(StringDecoder.GetString(-943692287)) = objCaptura.Captura.celEditable.SoloLectura
                    End If
                End If
            End With
        End Using
        ' VB evaluates And before Or, so this block runs for every new line, and for existing
        ' lines only when a positive factor differs from the one just read.
        If mIndiceFactorUnidad <> partida.IndiceProducto_FactorUnidad And mIndiceFactorUnidad > 0 Or mNueva Then
            Dim indiceFactor As Long = 0
            Dim codigoUnidad As String = String.Empty
            Dim cantidadUnidades As Decimal = 0
            ' Factor 0 uses the product's basic unit with a count of 1. A factor whose lookup
            ' returns 0 falls back to the same basic unit.
            If mIndiceFactorUnidad = 0 Then
                partida.IndiceProducto_FactorUnidad = AppGlobals.Variables.MostrarProducto_FactorUnidadBasica(AppGlobals.Connection, partida.IndiceProducto, codigoUnidad, indiceFactor)
                cantidadUnidades = 1
            Else
                partida.IndiceProducto_FactorUnidad = AppGlobals.Variables.MostrarProducto_FactorUnidad(AppGlobals.Connection, mIndiceFactorUnidad, codigoUnidad, indiceFactor, cantidadUnidades)
                If partida.IndiceProducto_FactorUnidad = 0 Then
                    partida.IndiceProducto_FactorUnidad = AppGlobals.Variables.MostrarProducto_FactorUnidadBasica(AppGlobals.Connection, partida.IndiceProducto, codigoUnidad, indiceFactor)
                    cantidadUnidades = 1
                End If
            End If
            partida.IndiceFactorUnidad = indiceFactor
            ' IndiceAlmacen is taken from mIndiceAlmacen only inside this block. That guarantees a
            ' value for new lines, which read it back when the warehouse cell is filled.
            partida.IndiceAlmacen = mIndiceAlmacen
            partida.CantidadUnidades = cantidadUnidades
            by.Valor(StringDecoder.GetString(-943661138)) = codigoUnidad
            by.Adicional(StringDecoder.GetString(-943661138)) = -1
        End If
        ' This block runs only for plain products, and only when the document is not a quotation
        ' or the company holds the named permission.
        If (_objectType <> dcTipoObjeto.Cotizacion Or LicenseManager.HasPermission(StringDecoder.GetString(-943598997), Empresa)) And partida.TipoProducto = dcTipoObjeto.Producto Then
            Dim serie As String = String.Empty
            ' Existing lines resolve the warehouse again: a forced warehouse wins; otherwise the
            ' product's main warehouse is looked up, which also returns its code and series.
            If Not mNueva Then
                Dim codigoAlmacen As String = String.Empty
                If _indiceAlmacenForzado > 0 Then
                    codigoAlmacen = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, _indiceAlmacenForzado, String.Empty)
                    partida.IndiceAlmacen = _indiceAlmacenForzado
                Else
                    partida.IndiceAlmacen = AppGlobals.Variables.MostrarProducto_AlmacenPrincipal(AppGlobals.Connection, partida.IndiceProducto, partida.IndiceClasificacion, GetPersonalControl().IndicePersonal, codigoAlmacen, serie)
                End If
                ' The user's work-group indices are joined into a list inside the query text. A
                ' count above 0 keeps the warehouse code. Otherwise the cell is cleared and
                ' IndiceAlmacen is reset to 0.
                Dim grupos As String = StringDecoder.GetString(-943672130)
                For Each indiceGrupo As Long In LicenseManager.CurrentUser.IndicesGrupoTrabajo
                    grupos &= StringDecoder.GetString(-943717017) & indiceGrupo
                Next
                grupos &= StringDecoder.GetString(-943695351)
                Using tablaPermisos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943660981) & partida.IndiceAlmacen & StringDecoder.GetString(-943670263) & 4 & StringDecoder.GetString(-943708889) & 13 & StringDecoder.GetString(-943660922) & CByte(49) & StringDecoder.GetString(-943660888) & grupos & StringDecoder.GetString(-943660867), True)
                    If CLng(tablaPermisos.Rows(0).Item(StringDecoder.GetString(-943711212))) > 0 Then
                        by.Valor(StringDecoder.GetString(-943669230)) = codigoAlmacen
                        by.Adicional(StringDecoder.GetString(-943669230)) = -1
                    Else
                        by.Valor(StringDecoder.GetString(-943669230)) = String.Empty
                        by.Adicional(StringDecoder.GetString(-943669230)) = 0
                        partida.IndiceAlmacen = 0
                    End If
                End Using
            Else
                ' New lines show the code of the warehouse passed in, and refresh the unit-price
                ' cost cell here as well.
                by.Valor(StringDecoder.GetString(-943669230)) = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, partida.IndiceAlmacen, serie)
                by.Adicional(StringDecoder.GetString(-943669230)) = -1
                Select Case _objectType
                    Case dcTipoObjeto.CotizacionPreciosUnitarios, dcTipoObjeto.OrdenVentaPreciosUnitarios
                        by.Valor(StringDecoder.GetString(-943681066)) = partida.CostoActual / GetCurrencyDisplayControl().TipoCambio
                End Select
            End If
            ' The warehouse's series is used only when the product row supplied none.
            If partida.Serie.Length = 0 Then
                partida.Serie = serie
            End If
            ' For quotation, order, delivery, invoice and debit-note types, reserved quantity is
            ' subtracted from stock.
            partida.Existencia = AppGlobals.Connection.VerificarExistencia(partida.IndiceProducto, partida.IndiceAlmacen)
            Select Case _objectType
                Case dcTipoObjeto.Cotizacion, dcTipoObjeto.OrdenVenta, dcTipoObjeto.Remision, dcTipoObjeto.Factura, dcTipoObjeto.NotaCargo
                    partida.Existencia -= AppGlobals.Connection.VerificarApartados(partida.IndiceProducto, partida.IndiceAlmacen)
            End Select
            ' Stock is shown in sale units: 24 in stock with 12 units per sale unit shows 2.
            If _objectType <> dcTipoObjeto.Cotizacion Then
                by.Valor(StringDecoder.GetString(-943678879)) = partida.Existencia / partida.CantidadUnidades
            End If
            ' With VB precedence, the warehouse cell becomes read-only white when there is no
            ' subtype, or for a sales order with the first permission, or for a quotation with the
            ' second permission.
            If _objectSubType = dcSubTipoObjeto.Ninguno Or _objectType = dcTipoObjeto.OrdenVenta And
                    LicenseManager.HasPermission(StringDecoder.GetString(-943497677), Empresa) Or
                    LicenseManager.HasPermission(StringDecoder.GetString(-943598997), Empresa) And _objectType = dcTipoObjeto.Cotizacion Then
                by.CeldaEditable(StringDecoder.GetString(-943669230)) = objCaptura.Captura.celEditable.SoloLecturaBlanco
            End If
        End If
        ' Any line still without a series receives a fixed default series.
        If partida.Serie.Length = 0 Then
            partida.Serie = StringDecoder.GetString(-943499670)
        End If
        ' The cells are redrawn from the finished partida. Taxes are recalculated only for new
        ' lines, because reused lines are left for the caller to total.
        RefreshLineCells(by)
        If mNueva Then RecalculateLineTaxes(by.Index)
        Return by
    End Function

#End Region
End Class
