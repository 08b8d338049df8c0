' Validates captured sale and inventory lines before they are saved, shows dialogs that block the
' caller by polling until they close, and inserts fiscal, payment-complement and payment or charge
' documents. ValidateLineStock goes through each line of a Captura. It checks the warehouse and
' the serial, lot and customs entries against the catalog, and for some document types it totals
' requested quantity per product and warehouse in StockSummary objects before comparing that total
' with stock. SelectRecordIndex and its callback AsignarIndiceSeleccionado share the module field
' PedidoRecibo, so the callback must have run before SelectRecordIndex reads it. The three Insert
' methods follow one order: reserve a folio, compute taxes into a clsImpuestosDocumento built with
' code 0, save the document row, then save the taxes under the new code.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura

Module DocumentOperations

    ''' <summary>
    ''' Holds the index chosen in the selection dialog. AsignarIndiceSeleccionado writes it, and
    ''' SelectRecordIndex resets it and then returns it, so calls to these two methods must not
    ''' overlap.
    ''' </summary>
    Private PedidoRecibo As Long = 0

    ''' <summary>
    ''' Verifica si alguna de la/las lineas de la captura de inventario tienen algun faltante de existencia 
    ''' para realizar la operación.
    ''' </summary>
    ''' <param name="objCaptura">Captura de productos para verificar su existencia.</param>
    ''' <param name="bytAt">Determina si se debe ajustar automaticamente la existencia del producto a vender faltante.</param>
    ''' <param name="tdOrigen">Tipo de documento que se esta validando.</param>
    ''' <param name="tdActual">Tipo de documento desde el cual se invoca la validación.</param>
    ''' <param name="lngCodigoAlmacenOrigen">Identificador del almacen que va a ser afectado por la operación.</param>
    ''' <param name="dtmFechaCaptura">Fecha a la cual se realiza la verificación de existencia.</param>
    ''' <param name="strPropiedadAsignable">Cuando se encuentra un faltante de existencia se trae el codigo de producto faltante para poner el mensaje en pantalla.</param>
    ''' <returns>Retorna un valor entero en el cual se indica que codigo devolver para regresar a la pantalla que le hablo de este metodo.</returns>
    Public Function ValidateLineStock(ByVal objCaptura As Captura, ByVal bytAt As Byte, ByVal tdOrigen As dcTipoObjeto, ByVal tdActual As _
    dcTipoObjeto, ByVal lngCodigoAlmacenOrigen As Long, ByVal dtmFechaCaptura As DateTime, ByRef strPropiedadAsignable As String) As Byte

        ' Return codes: 0 passes; 5 means a product line has no warehouse; 6 means a
        ' serial-managed line carries more serial quantity than its line quantity; 4 means an
        ' empty serial/lot/customs entry or a quantity total that does not match; 1 means a serial
        ' is already in the catalog for counter sales and sale returns; 2 means an entry is
        ' missing from the catalog or stock is short. Every non-zero code fills
        ' strPropiedadAsignable with the product code, and most paths also select and scroll to
        ' the offending line. Each check returns at once, so the first failing line decides the
        ' result.
        Dim objLineaAux As Captura.capLinea = Nothing
        Dim celLineaProductoAux As celPartida = Nothing
        Dim celLineaProducto As celPartida = Nothing

        ' Keyed by a string built from the product and warehouse indices. Several lines of the
        ' same product in the same warehouse therefore fold into one StockSummary, whose
        ' quantities are summed before the stock comparison.
        Dim colProductosExistenciaNegativa As New Collection
        Dim dcCodigoProductoVerificar As StockSummary
        Dim strLlaveProductoAlmacen As String
        Dim dcCodigoProductoVerificar2 As StockSummary

        ' Remision types skip every check and return 0. Ofertas only requires a warehouse on each
        ' product line and never looks at serials or stock. Every other origin falls through to
        ' the full loop below.
        Select Case tdOrigen
            Case (dcTipoObjeto.RemisionGranDetalle), (dcTipoObjeto.Remision)
                Return 0
            Case (dcTipoObjeto.Ofertas)
                'Caso en el cual no se validan existencias, unicamente el almacen de cada linea
                For Each objLineaAux In objCaptura.Lineas
                    celLineaProductoAux = CType(objLineaAux.Objeto, celPartida)
                    ' Lines whose TipoProducto is not Producto are ignored. Product lines need an
                    ' IndiceAlmacen of 1 or more, otherwise code 5 is returned with that line
                    ' selected.
                    If celLineaProductoAux.TipoProducto = dcTipoObjeto.Producto Then
                        If celLineaProductoAux.IndiceAlmacen < 1 Then
                            objCaptura.LineaSeleccionada = objLineaAux.Index
                            objCaptura.ForzarMostrarLinea(objLineaAux.Index)
                            strPropiedadAsignable = AppGlobals.Variables.MostrarCodigoProducto( _
                                AppGlobals.Connection, celLineaProductoAux.IndiceProducto)
                            Return 5
                        End If
                    End If
                Next

                Return 0
        End Select

        ' First pass. It runs per-line checks that can return early, and it accumulates requested
        ' quantity and line existence per product and warehouse for the shortage pass that
        ' follows.
        For Each objLineaAux In objCaptura.Lineas
            celLineaProductoAux = CType(objLineaAux.Objeto, celPartida)
            ' Both variables point to the same celPartida taken from the line. Changes made
            ' through either one, such as the Existencia updates further down, land on the same
            ' object.
            celLineaProducto = CType(objLineaAux.Objeto, celPartida)

            'Validacion de almacen
            If celLineaProducto.TipoProducto = dcTipoObjeto.Producto Then
                ' An IndiceAlmacen of 0 or less means no warehouse was chosen. The line is
                ' selected and forced into view so the user lands on it when code 5 is reported.
                If celLineaProductoAux.IndiceAlmacen < 1 Then
                    objCaptura.LineaSeleccionada = objLineaAux.Index
                    objCaptura.ForzarMostrarLinea(objLineaAux.Index)
                    strPropiedadAsignable = AppGlobals.Variables.MostrarCodigoProducto( _
                        AppGlobals.Connection, celLineaProductoAux.IndiceProducto)
                    Return 5
                End If
            End If

            'Validacion de Numeros de Serie Lote y Pedimento
            If celLineaProducto.TipoProducto = dcTipoObjeto.Producto And celLineaProducto.AlmacenProcesado = 0 Then
                If celLineaProducto.ManejaNumeroSerie = 1 Or celLineaProducto.ManejaLote = 1 Or _
                celLineaProducto.ManejaPedimento = 1 Then

                    'Se verifica que la cantidad de ese producto traida en numeros de serie no sea mayor a la que se
                    ' reporta en la linea en la que se capturo el producto, de lo contrario se muestra una incidencia.
                    Dim decCantidadNumerosSerieActual As Decimal = 0
                    ' Sums the quantities of all entries attached to the line before any automatic
                    ' assignment, so the ceiling check below sees only what the user captured.
                    For Each celSerieLote As celSerieLotePedimento _
                    In celLineaProducto.ColeccionSerieLotePedimento
                        decCantidadNumerosSerieActual = decCantidadNumerosSerieActual + celSerieLote.Cantidad
                    Next

                    ' Only serial-managed lines are held to this ceiling. For example, a line
                    ' quantity of 2 with serial entries totaling 3 returns 6. Lines that manage
                    ' only lots or customs numbers are not checked here.
                    If celLineaProducto.ManejaNumeroSerie = 1 And decCantidadNumerosSerieActual > CDec(objLineaAux.Valor(StringDecoder.GetString(-943707827))) Then
                        strPropiedadAsignable = AppGlobals.Variables.MostrarCodigoProducto( _
                                AppGlobals.Connection, celLineaProductoAux.IndiceProducto)
                        Return 6
                    End If

                    'Se asignan los numeros de serie detalle a la partida de forma automatica
                    If tdOrigen = dcTipoObjeto.Remision Then
                        ' The dialog is loaded and applied entirely in code; no Show call is made,
                        ' and Using disposes it once AplicarCambios returns.
                        Using frmNSLote As New frm_alSerieLotePedimento
                            frmNSLote.Cargar(lngCodigoAlmacenOrigen, Nothing, _
                            CDec(objLineaAux.Valor(StringDecoder.GetString(-943707827))), _
                            6, _
                            celLineaProductoAux, objCaptura, objLineaAux.Index, tdOrigen)
                            frmNSLote.AplicarAutomatico()
                            frmNSLote.AplicarCambios(True)
                        End Using
                    End If

                    ' Recomputed here, after any automatic assignment, while the entries are
                    ' walked. This total drives the quantity comparison after the loop.
                    Dim decCantidadNumerosSerie As Decimal = 0
                    'Se verifica que haya por lo menos un numero de lote serie o pedimento 
                    For Each celSerieLote As celSerieLotePedimento In celLineaProducto.ColeccionSerieLotePedimento
                        Dim booNumeroAsignadoProducto As Boolean = False

                        decCantidadNumerosSerie += celSerieLote.Cantidad

                        ' An entry with no serial, lot or customs number at all is rejected with 4
                        ' for the sale, return, sales order, outgoing movement and repair order
                        ' types listed. For other origins such an entry falls through to the
                        ' catalog lookup.
                        If celSerieLote.NumeroSerie.Length = 0 And celSerieLote.NumeroLote.Length = 0 _
                        And celSerieLote.NumeroPedimento.Length = 0 Then

                            'SI el movimiento requiere al menos una Serie, Lote o Pedimento se verifica
                            'que por lo menos existe 1 en el Movimiento
                            Select Case tdOrigen
                                Case (dcTipoObjeto.VentaMostrador), (dcTipoObjeto.VentasGranDetalle), _
                                    (dcTipoObjeto.DevolucionVenta), (dcTipoObjeto.DevolucionVentaMostrador), _
                                    (dcTipoObjeto.DevolucionVentasGranDetalle), (dcTipoObjeto.PedidoVenta), _
                                    (dcTipoObjeto.Movimiento_de_Salida), (dcTipoObjeto.OrdenReparacion), _
                                    (dcTipoObjeto.OrdenReparacionGranDetalle)

                                    objCaptura.LineaSeleccionada = objLineaAux.Index
                                    objCaptura.ForzarMostrarLinea(objLineaAux.Index)
                                    strPropiedadAsignable = AppGlobals.Variables.MostrarCodigoProducto( _
                                            AppGlobals.Connection, celLineaProductoAux.IndiceProducto)
                                    Return 4
                            End Select
                        End If

                        'Validacion de Catalogo
                        'Verificar si el NumeroSerieLote y Pedimento se encuentran en el catalogo
                        Dim strSql As String = StringDecoder.GetString(-943668444) & CStr(celLineaProductoAux.IndiceProducto) & _
                                StringDecoder.GetString(-943668261) & EscaparValorSQL(celSerieLote.NumeroSerie) & _
                                StringDecoder.GetString(-943668242) & EscaparValorSQL(celSerieLote.NumeroLote) & _
                                StringDecoder.GetString(-943668236) & EscaparValorSQL(celSerieLote.NumeroPedimento) & _
                                StringDecoder.GetString(-943716401)

                        Using dtbNumeroSerie As DataTable = AppGlobals.Connection.Consultar(strSql, True)
                            ' Any returned row counts as a catalog hit. Only
                            ' booNumeroAsignadoProducto is used by the checks that follow.
                            If dtbNumeroSerie.Rows.Count > 0 Then
                                Dim drNumeroSerie As DataRow = dtbNumeroSerie.Rows(0)
                                Dim decCantidadDisponible As Decimal = CDec(drNumeroSerie(StringDecoder.GetString(-943714839))) - CDec(drNumeroSerie(StringDecoder.GetString(-943716869)))
                                booNumeroAsignadoProducto = True
                                drNumeroSerie = Nothing
                            End If
                        End Using

                        'Se validan caracteristias de la serie, lote y pedimento para determinar si se encuentra
                        'en el catalogo.
                        Select Case tdOrigen
                            ' For counter sales and sale returns, a serial-managed entry that is
                            ' already in the catalog is refused with 1. Entries on lines that do
                            ' not manage serials pass even when found.
                            Case (dcTipoObjeto.VentaMostrador), (dcTipoObjeto.DevolucionVenta), _
                                (dcTipoObjeto.DevolucionVentaMostrador)
                                If booNumeroAsignadoProducto And celLineaProducto.ManejaNumeroSerie = 1 Then
                                    objCaptura.LineaSeleccionada = objLineaAux.Index
                                    objCaptura.ForzarMostrarLinea(objLineaAux.Index)
                                    strPropiedadAsignable = AppGlobals.Variables.MostrarCodigoProducto( _
                                            AppGlobals.Connection, celLineaProductoAux.IndiceProducto)
                                    Return 1
                                End If

                            ' For these order, outgoing and wholesale types the entry must already
                            ' exist in the catalog. The first entry whose lookup returns no rows
                            ' ends the method with 2.
                            Case (dcTipoObjeto.PedidoVenta), (dcTipoObjeto.Movimiento_de_Salida), _
                                (dcTipoObjeto.OrdenReparacion), (dcTipoObjeto.DevolucionVentasGranDetalle), _
                                (dcTipoObjeto.VentasGranDetalle), (dcTipoObjeto.OrdenReparacionGranDetalle)
                                'Si marca error si no existe en el catalogo
                                If Not booNumeroAsignadoProducto Then
                                    objCaptura.LineaSeleccionada = objLineaAux.Index
                                    objCaptura.ForzarMostrarLinea(objLineaAux.Index)
                                    strPropiedadAsignable = AppGlobals.Variables.MostrarCodigoProducto( _
                                            AppGlobals.Connection, celLineaProductoAux.IndiceProducto)
                                    Return 2
                                End If
                        End Select
                    Next

                    'Se valida que la cantidad por la que se esta utilizando el numero de Serie sea la misma
                    'a la que se requiere para que sean equivalentes las cantidades y si es diferente mostrar 
                    'una incidencia.
                    Select Case tdOrigen
                        Case (dcTipoObjeto.VentaMostrador), (dcTipoObjeto.VentasGranDetalle), _
                            (dcTipoObjeto.DevolucionVenta), (dcTipoObjeto.DevolucionVentaMostrador), _
                            (dcTipoObjeto.DevolucionVentasGranDetalle), (dcTipoObjeto.PedidoVenta), _
                            (dcTipoObjeto.Movimiento_de_Salida), (dcTipoObjeto.OrdenReparacion), _
                            (dcTipoObjeto.OrdenReparacionGranDetalle)
                            'Casos en los cuales no se puede sobrepasar la cantidad de series vs la cantidad del producto en la linea
                            If decCantidadNumerosSerie <> CDec(objLineaAux.Valor(StringDecoder.GetString(-943707827))) Then
                                objCaptura.LineaSeleccionada = objLineaAux.Index
                                objCaptura.ForzarMostrarLinea(objLineaAux.Index)
                                strPropiedadAsignable = AppGlobals.Variables.MostrarCodigoProducto( _
                                        AppGlobals.Connection, celLineaProductoAux.IndiceProducto)
                                Return 4
                            End If

                        Case (dcTipoObjeto.Remision)
                            'Caso en el cual unicamente se valida que lo capturado en series no sea mayor
                            'a lo que se requirio para guardar.
                            If decCantidadNumerosSerie > CDec(objLineaAux.Valor(StringDecoder.GetString(-943707827))) Then
                                objCaptura.LineaSeleccionada = objLineaAux.Index
                                objCaptura.ForzarMostrarLinea(objLineaAux.Index)
                                strPropiedadAsignable = AppGlobals.Variables.MostrarCodigoProducto( _
                                        AppGlobals.Connection, celLineaProductoAux.IndiceProducto)
                                Return 4
                            End If
                    End Select
                End If

                'Caso en el cual se va a regularizar la existencia para que se pueda mover algo con 
                'numero de serie que se haya recibido en una fecha anterior pero que no se mostro reflejado
                'en la existencia al momento de registrar el numero de serie
                If (tdOrigen = dcTipoObjeto.PedidoVenta And celLineaProducto.IndiceMovimientoOrigen > 0 _
                Or tdOrigen = dcTipoObjeto.OrdenReparacion And tdActual = dcTipoObjeto.Remision And celLineaProducto.IndiceMovimientoOrigen > 0) _
                AndAlso celLineaProducto.Existencia < CDec(objLineaAux.Valor(StringDecoder.GetString(-943707827))) Then
                    ' Free stock is the warehouse stock minus what is already reserved. Nothing
                    ' happens unless that difference is positive.
                    Dim decExistenciaDisponible As Decimal = AppGlobals.Connection.VerificarExistencia(celLineaProducto.IndiceProducto, _
                        celLineaProducto.IndiceAlmacen) - _
                        AppGlobals.Connection.VerificarApartados(celLineaProducto.IndiceProducto, celLineaProducto.IndiceAlmacen)

                    If decExistenciaDisponible > 0 Then
                        Dim lngCodigoMovimiento As Long = 0
                        ' Resolves the origin movement index to a movement code through a query.
                        ' When no row comes back the code stays 0 and no reservation is made.
                        Using dtbMovimiento As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943491568) & _
                        CStr(celLineaProducto.IndiceMovimientoOrigen), True)
                            If dtbMovimiento.Rows.Count > 0 Then
                                lngCodigoMovimiento = CLng(dtbMovimiento.Rows(0)(StringDecoder.GetString(-943717056)))
                            End If
                        End Using

                        If lngCodigoMovimiento > 0 Then
                            ' Two fixed statements run before and after ApartarExistencia. Between
                            ' them, the free quantity is reserved against the resolved movement in
                            ' the origin warehouse, dated with dtmFechaCaptura and carrying the
                            ' line's serial collection.
                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)

                            AppGlobals.Connection.ApartarExistencia(dcTipoObjeto.VentaMostrador, lngCodigoAlmacenOrigen, 0, 0, _
                            0, 0, 0, 0, decExistenciaDisponible, celLineaProducto.ColeccionSerieLotePedimento, dtmFechaCaptura, _
                            lngCodigoMovimiento, 0, 0, Nothing, 0, 0, DateTime.MinValue, 0)

                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False)

                            ' The line's existence grows by the reserved amount but is capped at
                            ' the line quantity. For example, existence 2, quantity 5 and 4 free
                            ' gives 6, which is trimmed to 5.
                            celLineaProducto.Existencia = celLineaProducto.Existencia + decExistenciaDisponible
                            If celLineaProducto.Existencia > CDec(objLineaAux.Valor(StringDecoder.GetString(-943707827))) Then
                                celLineaProducto.Existencia = CDec(objLineaAux.Valor(StringDecoder.GetString(-943707827)))
                            End If
                        End If
                    End If
                End If

                ' Only these types feed the shortage pass. Other origins that reach this point,
                ' such as counter sales, leave the collection empty, so the second pass does
                ' nothing for them.
                Select Case tdOrigen
                    Case (dcTipoObjeto.PedidoVenta), (dcTipoObjeto.Movimiento_de_Salida), _
                        (dcTipoObjeto.OrdenReparacion), (dcTipoObjeto.DevolucionVentasGranDetalle), _
                        (dcTipoObjeto.VentasGranDetalle), (dcTipoObjeto.OrdenReparacionGranDetalle)

                        ' The key joins the product and warehouse indices with fixed separators,
                        ' so the same product in two warehouses yields two separate entries.
                        strLlaveProductoAlmacen = StringDecoder.GetString(-943708533) & CStr(celLineaProductoAux.IndiceProducto) & _
                            StringDecoder.GetString(-943581656) & CStr(celLineaProductoAux.IndiceAlmacen)

                        dcCodigoProductoVerificar = Nothing
                        ' The first line for a key creates the summary with its quantity and
                        ' existence. OriginMovementIndex starts at 0, so a positive origin index
                        ' on that first line is recorded.
                        If Not colProductosExistenciaNegativa.Contains(strLlaveProductoAlmacen) Then
                            dcCodigoProductoVerificar = New StockSummary

                            dcCodigoProductoVerificar.RequestedQuantity = CDec(objLineaAux.Valor(StringDecoder.GetString(-943707827)))
                            dcCodigoProductoVerificar.WarehouseIndex = celLineaProductoAux.IndiceAlmacen
                            dcCodigoProductoVerificar.ProductIndex = celLineaProductoAux.IndiceProducto
                            dcCodigoProductoVerificar.Existence = celLineaProducto.Existencia
                            If celLineaProducto.IndiceMovimientoOrigen > dcCodigoProductoVerificar.OriginMovementIndex Then
                                dcCodigoProductoVerificar.OriginMovementIndex = celLineaProducto.IndiceMovimientoOrigen
                            End If
                            colProductosExistenciaNegativa.Add(dcCodigoProductoVerificar, strLlaveProductoAlmacen, Nothing, Nothing)
                        Else
                            ' Later lines for the same key add their quantity and existence to the
                            ' stored summary. For example, lines of 3 and 2 with existence 1 each
                            ' become requested 5 and existence 2. The origin index is not updated
                            ' by these later lines.
                            dcCodigoProductoVerificar2 = CType(colProductosExistenciaNegativa(strLlaveProductoAlmacen), StockSummary)
                            dcCodigoProductoVerificar2.RequestedQuantity = dcCodigoProductoVerificar2.RequestedQuantity + CDec(objLineaAux.Valor(StringDecoder.GetString(-943707827)))

                            dcCodigoProductoVerificar2 = CType(colProductosExistenciaNegativa(strLlaveProductoAlmacen), StockSummary)
                            dcCodigoProductoVerificar2.Existence = dcCodigoProductoVerificar2.Existence + celLineaProducto.Existencia
                        End If
                End Select
            End If

            ' Only drops the local reference; the celPartida itself stays attached to the line.
            celLineaProducto = Nothing
        Next

        ' Second pass, in the collection's insertion order. It computes what is available for each
        ' product and warehouse and stops at the first one that falls short.
        For Each dcCodigoProductoVerificar In colProductosExistenciaNegativa
            Dim decCantidadDisponibleIncluyendoLineas As Decimal = 0
            ' Availability depends on the origin. A sales order checked from outside a Remision
            ' uses stock minus reservations. The same order checked from a Remision uses the
            ' summed line existence. A repair order uses raw stock without subtracting
            ' reservations. Every other type uses stock minus reservations.
            Select Case tdOrigen
                Case (dcTipoObjeto.PedidoVenta)
                    If tdActual <> dcTipoObjeto.Remision Then
                        decCantidadDisponibleIncluyendoLineas = AppGlobals.Connection.VerificarExistencia(dcCodigoProductoVerificar.ProductIndex, _
                            dcCodigoProductoVerificar.WarehouseIndex) - AppGlobals.Connection.VerificarApartados(dcCodigoProductoVerificar.ProductIndex, _
                            dcCodigoProductoVerificar.WarehouseIndex)
                    Else
                        decCantidadDisponibleIncluyendoLineas = dcCodigoProductoVerificar.Existence
                    End If
                Case (dcTipoObjeto.OrdenReparacion)
                    decCantidadDisponibleIncluyendoLineas = AppGlobals.Connection.VerificarExistencia(dcCodigoProductoVerificar.ProductIndex, _
                        dcCodigoProductoVerificar.WarehouseIndex)
                Case Else
                    decCantidadDisponibleIncluyendoLineas = AppGlobals.Connection.VerificarExistencia(dcCodigoProductoVerificar.ProductIndex, _
                        dcCodigoProductoVerificar.WarehouseIndex) - _
                        AppGlobals.Connection.VerificarApartados(dcCodigoProductoVerificar.ProductIndex, dcCodigoProductoVerificar.WarehouseIndex)
            End Select

            ' A shortage is reported only when bytAt is 1. With any other value this pass returns
            ' nothing and the method ends with 0. Example: summed existence 2 against requested 5
            ' with bytAt 1 fails.
            If decCantidadDisponibleIncluyendoLineas < dcCodigoProductoVerificar.RequestedQuantity _
            And bytAt = 1 Then
                Dim bytCuentas As Byte = 0

                ' Lines are matched on product index. Each matching line has its Existencia
                ' overwritten with the available quantity and is selected in turn, so the last
                ' match ends up selected. Only the first match, guarded by bytCuentas, has its
                ' cell painted with the denied colour.
                For Each objLineaAux In objCaptura.Lineas
                    celLineaProducto = CType(objLineaAux.Objeto, celPartida)
                    If celLineaProducto.IndiceProducto = dcCodigoProductoVerificar.ProductIndex Then
                        If bytCuentas = 0 Then
                            bytCuentas = 1
                            objCaptura.ColorFondoCelda(StringDecoder.GetString(-943692747), objLineaAux.Index) = AppGlobals.ColorPalette.ProcesoDenegado(False)
                        End If
                        celLineaProducto.Existencia = decCantidadDisponibleIncluyendoLineas
                        objCaptura.LineaSeleccionada = objLineaAux.Index
                        objCaptura.ForzarMostrarLinea(objLineaAux.Index)
                    End If
                Next

                strPropiedadAsignable = AppGlobals.Variables.MostrarCodigoProducto( _
                    AppGlobals.Connection, dcCodigoProductoVerificar.ProductIndex)

                ' Returns the same code 2 as the catalog check, with strPropiedadAsignable holding
                ' the short product's code.
                Return 2
            End If
        Next

        ' No line or product failed any check that applies to the origin type.
        Return 0
    End Function

    ''' <summary>
    ''' Doubles backslashes first and then single quotes, so the value can sit inside a quoted SQL
    ''' literal. For example, ab'c\d becomes ab''c\\d, and an empty string comes back empty.
    ''' </summary>
    Private Function EscaparValorSQL(ByVal strValor As String) As String
        Return Replace(Replace(strValor, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' Metodo que se utiliza para seleccionar el registro relacionado con el recibo a devolver.
    ''' </summary>
    ''' <param name="lngCodigoReciboDevolucion">Codigo de recibo del documento a devolver.</param>
    ''' <returns>El indice del registro seleccionado, -1 si se cancelo la seleccion.</returns>
    Public Function SelectRecordIndex(ByVal guiEvento As clsGeneral.GeneralHabilitadoEventHandler, _
    ByVal lngCodigoDocumento As Long, ByVal lngTipoDocumentoDevolucion As Long, _
    ByVal lngCodigoReciboDevolucion As Long, ByVal frmPadre As System.Windows.Forms.Form) As Long

        ' Reset on every call so that a value left by an earlier selection is not returned when
        ' this call shows no dialog or the callback receives nothing.
        PedidoRecibo = 0

        ' A receipt code of 0 or less skips every lookup and returns 0.
        If lngCodigoReciboDevolucion > 0 Then

            Dim booCancelado As Boolean = False
            Dim strCondicionesSQL As String
            Dim bytMostrar As Byte

            ' The filter for the selection list starts from a fixed fragment. It then gets a value
            ' from the receipt's own row, one more value per related row, and a closing fragment.
            strCondicionesSQL = StringDecoder.GetString(-943491489)

            Using dtbRecibosDevolucion As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943491475) & _
                CStr(lngCodigoReciboDevolucion), True)
                ' Rows(0) assumes the receipt exists; a code with no row raises an exception here
                ' instead of returning.
                Dim drwReciboActual As DataRow = dtbRecibosDevolucion.Rows(0)
                strCondicionesSQL &= CStr(drwReciboActual(StringDecoder.GetString(-943700673)))
                drwReciboActual = Nothing
            End Using

            bytMostrar = 1

            Using dtbRecibos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943638508) & CStr(lngCodigoReciboDevolucion) & _
                StringDecoder.GetString(-943670263) & CStr(52) & StringDecoder.GetString(-943708889) & CStr(94) & _
                StringDecoder.GetString(-943660922) & CStr(CByte(42)) & StringDecoder.GetString(-943660867), True)

                ' Each returned row appends one more value to the filter. With no rows, bytMostrar
                ' drops to 0 and the method returns 0 without opening the dialog.
                For Each drwRecibo As DataRow In dtbRecibos.Rows
                    strCondicionesSQL = strCondicionesSQL & StringDecoder.GetString(-943717017) & CStr(drwRecibo(StringDecoder.GetString(-943716875)))
                Next

                If dtbRecibos.Rows.Count = 0 Then
                    bytMostrar = 0
                End If
            End Using

            strCondicionesSQL &= StringDecoder.GetString(-943695351)

            If bytMostrar = 1 Then
                ' SeleccionGeneral receives the filter and AsignarIndiceSeleccionado as its
                ' callback. booCancelado is checked right after, and PedidoRecibo is returned as
                ' the callback left it, which relies on the callback having run before
                ' SeleccionGeneral returns.
                AppGlobals.General.SeleccionGeneral(guiEvento, tsgTipoSeleccion.ReciboRepartidor, lngCodigoDocumento, lngTipoDocumentoDevolucion, 0, _
                    New clsGeneral.SeleccionadosEventHandler(AddressOf AsignarIndiceSeleccionado), True, 1, strCondicionesSQL, Nothing, 0, _
                    booCancelado, String.Empty, String.Empty, frmPadre, Nothing, False)

                ' -1 marks a cancelled selection. It is distinct from 0, which means nothing was
                ' selected or nothing could be shown.
                If booCancelado Then
                    Return -1
                End If
                Return PedidoRecibo
            End If
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Callback for SeleccionGeneral. It takes only the first selected item (Collection indices
    ''' start at 1) and stores its Indice in PedidoRecibo. An empty collection leaves the 0 set by
    ''' SelectRecordIndex, and booCancelar is not touched.
    ''' </summary>
    Private Sub AsignarIndiceSeleccionado(ByVal lngCodigo As Long, ByVal intTipo As Integer, ByVal colSeleccionados As Collection, ByRef booCancelar As Boolean)
        If colSeleccionados.Count = 0 Then
            Exit Sub
        End If

        Dim celSeleccionado As celValores = CType(colSeleccionados(1), celValores)
        PedidoRecibo = celSeleccionado.Indice
        celSeleccionado = Nothing
    End Sub

    Public Function ShowLocationDialog(ByVal lngCodigo As Long, ByVal lngCodigoUbicacion As Long, ByVal tdTipoDocumento As dcTipoObjeto, _
    ByVal frmPadre As System.Windows.Forms.Form, ByVal booFormaPrincipal As Boolean) As Boolean

        ' The dialog is shown modeless and then waited on. The loop pumps messages with DoEvents
        ' and sleeps PollIntervalMs between checks until Abierto turns false, so this method
        ' returns only after the dialog closes.
        Using frmUbicacion As New frm_dcUbicacion
            frmUbicacion.Cargar(lngCodigo, lngCodigoUbicacion, tdTipoDocumento)

            ' With booFormaPrincipal the main window centres and owns the dialog. Otherwise the
            ' form that contains frmPadre does, which requires frmPadre to be set.
            If booFormaPrincipal Then
                AppGlobals.Functions.CentrarForma(AppGlobals.MainForm, frmUbicacion)
                frmUbicacion.Show(AppGlobals.MainForm)
            Else
                AppGlobals.Functions.CentrarForma(frmPadre.FindForm(), frmUbicacion)
                frmUbicacion.Show(frmPadre.FindForm())
            End If

            Do While frmUbicacion.Abierto
                Application.DoEvents()
                Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
            Loop

            ' Returns True only when the dialog closed without Cancelado. Using disposes the form
            ' on both return paths.
            If Not frmUbicacion.Cancelado Then
                Return True
            End If
        End Using

        Return False
    End Function

    Public Function InsertFiscalDocument(ByVal lngCodigoEmpresa As Long, ByVal lngCodigoCliente As Long, ByVal lngCodigoDocumentoOrigen As Long, _
    ByVal tdTipoDocumentoOrigen As dcTipoObjeto, ByVal strSerie As String, ByVal lngCodigoMoneda As Long, ByVal decTipoCambio As Decimal, _
    ByVal decImporte As Decimal, ByVal objImpuestos As clsImpuestosDocumento, ByVal lngCodigoFormaPago As Long, ByVal lngCodigoRelacion As Long, _
    ByVal lngCodigoDocumentoRelacionado As Long, ByVal intTipoRelacion As Integer, ByVal lngCodigoReferencia As Long, ByVal lngCodigoAdicional As Long, _
    ByVal bytMetodoPago As Byte, ByVal bytUsoComprobante As Byte, ByVal strObservaciones As String, _
    ByVal objComplemento As clsComplementoFiscal) As Long

        ' Creates a fiscal voucher. It reserves the next folio for the series, computes taxes on
        ' decImporte, writes one document row converted by decTipoCambio, and then saves the taxes
        ' under the new code. It returns the new document code, or 0 when the folio lookup gives a
        ' negative number.
        Dim lngFolioActual As Long = 0
        Dim dtmFechaServidor As DateTime
        Dim lngCodigoDocumento As Long
        Dim tfTipoFolio As dcTipoFolio
        Dim lngFolio As Long
        Dim decImpuestos As Decimal

        ' Server time, not the local clock, dates the document. The same value fills the timestamp
        ' field, the date field, the formatted text field and the date-only field further down.
        dtmFechaServidor = AppGlobals.Connection.HoraServidor()
        lngCodigoDocumento = 0

        ' Reads the current folio for the series and adds 1, then tries to reserve it with
        ' GuardarCodigoEntidad. Whenever the reservation returns False, the loop reads the counter
        ' again and retries.
        Do
            lngFolio = AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.ComprobanteFiscal, lngCodigoEmpresa, False, String.Empty, strSerie, _
                lngFolioActual, tfTipoFolio, 0) + 1

            ' A negative folio stops the method with an information message and returns 0 before
            ' any row is written.
            If lngFolio < 0 Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943717432), StringDecoder.GetString(-943681577), 24, String.Empty), _
                    MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Return 0
            End If
        Loop Until AppGlobals.Connection.GuardarCodigoEntidad(dcTipoObjeto.ComprobanteFiscal, lngCodigoEmpresa, strSerie, lngFolio)

        ' The tax object is built with code 0 because the document row does not exist yet. Its
        ' taxes are saved only after Guardar has produced the real code.
        Using objImpuestosDocumento As New clsImpuestosDocumento(AppGlobals.Connection, lngCodigoDocumento)
            objImpuestos.CalcularImpuestosSubDocumento(objImpuestosDocumento, decImporte, decImpuestos, False)

            ' A table is fetched and a new row is added and filled with the connection's default
            ' values. Only the fields set below override those defaults.
            Using dtbDocumento As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943677420), StringDecoder.GetString(-943681577), True, True)
                Dim drwDocumento As DataRow = dtbDocumento.NewRow()
                dtbDocumento.Rows.Add(drwDocumento)
                AppGlobals.Connection.ValoresPredeterminados(dtbDocumento, drwDocumento)

                drwDocumento(StringDecoder.GetString(-943717296)) = lngCodigoEmpresa
                drwDocumento(StringDecoder.GetString(-943716875)) = lngCodigoCliente
                drwDocumento(StringDecoder.GetString(-943716869)) = dcTipoObjeto.Cliente
                drwDocumento(StringDecoder.GetString(-943717850)) = dcTipoObjeto.ComprobanteFiscal
                drwDocumento(StringDecoder.GetString(-943715989)) = strSerie
                drwDocumento(StringDecoder.GetString(-943715995)) = lngFolio
                drwDocumento(StringDecoder.GetString(-943706937)) = dtmFechaServidor
                drwDocumento(StringDecoder.GetString(-943714849)) = dtmFechaServidor.Date
                drwDocumento(StringDecoder.GetString(-943714839)) = AppGlobals.FormatDateText(dtmFechaServidor)
                drwDocumento(StringDecoder.GetString(-943703060)) = lngCodigoMoneda
                drwDocumento(StringDecoder.GetString(-943717442)) = decTipoCambio
                ' Tax and amount are converted with the exchange rate and rounded to 6 decimals.
                ' For example, decImporte 100 at rate 17.5 stores 1750.
                drwDocumento(StringDecoder.GetString(-943714825)) = Decimal.Round(decImpuestos * decTipoCambio, 6)
                drwDocumento(StringDecoder.GetString(-943715327)) = Decimal.Round(decImporte * decTipoCambio, 6)
                drwDocumento(StringDecoder.GetString(-943685348)) = lngCodigoFormaPago
                ' Without a payment form, the payment method and usage fields are stored as 0 and
                ' the passed values are not used.
                If lngCodigoFormaPago = 0 Then
                    drwDocumento(StringDecoder.GetString(-943714639)) = 0
                    drwDocumento(StringDecoder.GetString(-943714649)) = 0
                Else
                    drwDocumento(StringDecoder.GetString(-943714639)) = bytMetodoPago
                    drwDocumento(StringDecoder.GetString(-943714649)) = bytUsoComprobante
                End If
                drwDocumento(StringDecoder.GetString(-943704759)) = dcEstadoDocumento.Aplicado
                drwDocumento(StringDecoder.GetString(-943703066)) = lngCodigoRelacion
                drwDocumento(StringDecoder.GetString(-943714588)) = lngCodigoReferencia
                drwDocumento(StringDecoder.GetString(-943677366)) = dtmFechaServidor.Date
                drwDocumento(StringDecoder.GetString(-943714582)) = intTipoRelacion
                ' This field takes the time that HoraCentro gives for tfTipoFolio, moved back five
                ' minutes.
                drwDocumento(StringDecoder.GetString(-943717819)) = AppGlobals.Connection.HoraCentro(tfTipoFolio).AddMinutes(-5)
                drwDocumento(StringDecoder.GetString(-943700917)) = 1
                drwDocumento(StringDecoder.GetString(-943676874)) = 1
                drwDocumento(StringDecoder.GetString(-943699405)) = lngCodigoDocumentoRelacionado
                drwDocumento(StringDecoder.GetString(-943676471)) = lngCodigoDocumentoOrigen
                drwDocumento(StringDecoder.GetString(-943704769)) = tdTipoDocumentoOrigen
                ' The lngFolioActual value that went through the folio lookup is stored with the
                ' document alongside the new folio.
                drwDocumento(StringDecoder.GetString(-943694072)) = lngFolioActual
                drwDocumento(StringDecoder.GetString(-943694078)) = LicenseManager.CurrentUser.ID
                drwDocumento(StringDecoder.GetString(-943686608)) = LicenseManager.CurrentUser.Nombre
                drwDocumento(StringDecoder.GetString(-943491454)) = lngCodigoAdicional
                ' The complement string is written only when a complement is passed and reports
                ' itself configured; otherwise the field keeps its default.
                If objComplemento IsNot Nothing AndAlso objComplemento.Configurado Then
                    drwDocumento(StringDecoder.GetString(-943714727)) = clsComplementoFiscal.ObtenerCadena(objComplemento)
                End If
                drwDocumento(StringDecoder.GetString(-943708551)) = strObservaciones

                ' Saving assigns the document code, which is read back from the same row. Guardar
                ' must run before that read, and the taxes depend on the code it returns.
                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                lngCodigoDocumento = CLng(drwDocumento(StringDecoder.GetString(-943717056)))
                drwDocumento = Nothing

                ' The taxes are stored under the new code with the same exchange rate, and then
                ' ActualizarDocumento is called with that rate.
                objImpuestosDocumento.Guardar(lngCodigoDocumento, decTipoCambio)
                objImpuestosDocumento.ActualizarDocumento(True, decTipoCambio)
            End Using

            Return lngCodigoDocumento
        End Using
    End Function

    Public Function InsertEntityDocument(ByVal lngCodigoEmpresa As Long, ByVal lngCodigoCliente As Long, ByVal lngCodigoDocumentoOrigen As Long, _
    ByVal strSerie As String, ByVal lngCodigoMoneda As Long, ByVal decTipoCambio As Decimal, ByVal decImporte As Decimal, _
    ByVal objImpuestos As clsImpuestosDocumento, ByVal lngCodigoRelacion As Long, ByVal lngCodigoDocumentoRelacionado As Long, _
    ByVal lngCodigoReferencia As Long, ByVal lngCodigoAdicional As Long, ByVal objComplemento As clsComplementoFiscal, _
    ByRef strFolioCompleto As String) As Long

        ' Follows the same flow as InsertFiscalDocument, with these differences: the folio comes
        ' from the ReciboPago counter; the row is typed ComplementoPago with ReciboPago as origin
        ' type; payment method and usage are written as 0; no remarks are stored; and
        ' strFolioCompleto returns the series and folio joined.
        Dim lngFolioActual As Long = 0
        Dim dtmFechaServidor As DateTime
        Dim lngCodigoDocumento As Long
        Dim tfTipoFolio As dcTipoFolio
        Dim lngFolio As Long
        Dim decImpuestos As Decimal

        dtmFechaServidor = AppGlobals.Connection.HoraServidor()
        lngCodigoDocumento = 0

        ' Same reserve-and-retry loop as the fiscal insert, run against the ReciboPago counter for
        ' the given series.
        Do
            lngFolio = AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.ReciboPago, lngCodigoEmpresa, False, String.Empty, strSerie, _
                lngFolioActual, tfTipoFolio, 0) + 1

            ' A negative folio shows the message and returns 0, leaving strFolioCompleto as the
            ' caller passed it.
            If lngFolio < 0 Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943717432), StringDecoder.GetString(-943681577), 24, String.Empty), _
                    MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Return 0
            End If
        Loop Until AppGlobals.Connection.GuardarCodigoEntidad(dcTipoObjeto.ReciboPago, lngCodigoEmpresa, strSerie, lngFolio)

        Using objImpuestosDocumento As New clsImpuestosDocumento(AppGlobals.Connection, lngCodigoDocumento)
            objImpuestos.CalcularImpuestosSubDocumento(objImpuestosDocumento, decImporte, decImpuestos, False)

            Using dtbDocumento As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943677420), StringDecoder.GetString(-943681577), True, True)
                Dim drwDocumento As DataRow = dtbDocumento.NewRow()
                dtbDocumento.Rows.Add(drwDocumento)
                AppGlobals.Connection.ValoresPredeterminados(dtbDocumento, drwDocumento)

                drwDocumento(StringDecoder.GetString(-943717296)) = lngCodigoEmpresa
                drwDocumento(StringDecoder.GetString(-943716875)) = lngCodigoCliente
                drwDocumento(StringDecoder.GetString(-943716869)) = dcTipoObjeto.Cliente
                drwDocumento(StringDecoder.GetString(-943717850)) = dcTipoObjeto.ComplementoPago
                drwDocumento(StringDecoder.GetString(-943715989)) = strSerie
                drwDocumento(StringDecoder.GetString(-943715995)) = lngFolio
                drwDocumento(StringDecoder.GetString(-943706937)) = dtmFechaServidor
                drwDocumento(StringDecoder.GetString(-943714849)) = dtmFechaServidor.Date
                drwDocumento(StringDecoder.GetString(-943714839)) = AppGlobals.FormatDateText(dtmFechaServidor)
                drwDocumento(StringDecoder.GetString(-943703060)) = lngCodigoMoneda
                drwDocumento(StringDecoder.GetString(-943717442)) = decTipoCambio
                drwDocumento(StringDecoder.GetString(-943714825)) = Decimal.Round(decImpuestos * decTipoCambio, 6)
                drwDocumento(StringDecoder.GetString(-943715327)) = Decimal.Round(decImporte * decTipoCambio, 6)
                drwDocumento(StringDecoder.GetString(-943703066)) = lngCodigoRelacion
                drwDocumento(StringDecoder.GetString(-943714639)) = 0
                drwDocumento(StringDecoder.GetString(-943714649)) = 0
                drwDocumento(StringDecoder.GetString(-943704759)) = dcEstadoDocumento.Aplicado
                drwDocumento(StringDecoder.GetString(-943714588)) = lngCodigoReferencia
                drwDocumento(StringDecoder.GetString(-943677366)) = dtmFechaServidor.Date
                drwDocumento(StringDecoder.GetString(-943717819)) = AppGlobals.Connection.HoraCentro(tfTipoFolio).AddMinutes(-5)
                drwDocumento(StringDecoder.GetString(-943700917)) = 1
                drwDocumento(StringDecoder.GetString(-943676874)) = 1
                drwDocumento(StringDecoder.GetString(-943699405)) = lngCodigoDocumentoRelacionado
                drwDocumento(StringDecoder.GetString(-943676471)) = lngCodigoDocumentoOrigen
                drwDocumento(StringDecoder.GetString(-943704769)) = dcTipoObjeto.ReciboPago
                drwDocumento(StringDecoder.GetString(-943694072)) = lngFolioActual
                drwDocumento(StringDecoder.GetString(-943694078)) = LicenseManager.CurrentUser.ID
                drwDocumento(StringDecoder.GetString(-943686608)) = LicenseManager.CurrentUser.Nombre
                drwDocumento(StringDecoder.GetString(-943491454)) = lngCodigoAdicional
                If objComplemento IsNot Nothing AndAlso objComplemento.Configurado Then
                    drwDocumento(StringDecoder.GetString(-943714727)) = clsComplementoFiscal.ObtenerCadena(objComplemento)
                End If

                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                lngCodigoDocumento = CLng(drwDocumento(StringDecoder.GetString(-943717056)))
                ' Series and folio are read back from the saved row and joined without a
                ' separator, so series A and folio 15 give A15.
                strFolioCompleto = CStr(drwDocumento(StringDecoder.GetString(-943715989))) & CStr(drwDocumento(StringDecoder.GetString(-943715995)))
                drwDocumento = Nothing

                objImpuestosDocumento.Guardar(lngCodigoDocumento, decTipoCambio)
                objImpuestosDocumento.ActualizarDocumento(True, decTipoCambio)
            End Using

            Return lngCodigoDocumento
        End Using
    End Function

    ''' <summary>
    ''' Shows the fiscal vouchers of a document with frmPadre as owner. It blocks with the same
    ''' DoEvents and sleep polling as ShowLocationDialog until the form reports it is closed, and
    ''' returns no result.
    ''' </summary>
    Public Sub ShowFiscalVouchers(ByVal frmPadre As System.Windows.Forms.Form, ByVal lngCodigoEmpresa As Long, ByVal lngCodigoDocumento As Long)
        Using frmComprobantes As New frm_grComprobantesFiscales
            frmComprobantes.Cargar(lngCodigoEmpresa, lngCodigoDocumento)
            AppGlobals.Functions.CentrarForma(frmPadre, frmComprobantes)
            frmComprobantes.Show(frmPadre)

            Do While frmComprobantes.Abierto
                Application.DoEvents()
                Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
            Loop
        End Using
    End Sub

    ''' <summary>
    ''' Does nothing for a movement code of 0 or for any document type other than the four listed.
    ''' For those types it runs two statements built by concatenation. The first uses the document
    ''' code, the date formatted twice through FechaHoraMySQL, and the movement code; the second
    ''' uses the document code and lngCodigoReferencia.
    ''' </summary>
    Public Sub ReplaceMovementLog(ByVal dtmFecha As DateTime, ByVal lngCodigoMovimiento As Long, ByVal tdTipoDocumento As dcTipoObjeto, _
    ByVal lngCodigoDocumento As Long, ByVal lngCodigoReferencia As Long)

        If lngCodigoMovimiento = 0 Then
            Exit Sub
        End If

        Select Case tdTipoDocumento
            Case (dcTipoObjeto.Remision), (dcTipoObjeto.PedidoVenta), (dcTipoObjeto.OrdenReparacion), (dcTipoObjeto.OrdenTraspasoSalida)
                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943491428) & CStr(lngCodigoDocumento) & _
                    StringDecoder.GetString(-943491397) & AppGlobals.Functions.FechaHoraMySQL(dtmFecha, True) & _
                    StringDecoder.GetString(-943491362) & AppGlobals.Functions.FechaHoraMySQL(dtmFecha, True) & _
                    StringDecoder.GetString(-943491358) & CStr(lngCodigoMovimiento) & StringDecoder.GetString(-943703518), False)

                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943492854) & CStr(lngCodigoDocumento) & _
                    StringDecoder.GetString(-943703865) & CStr(lngCodigoReferencia) & StringDecoder.GetString(-943703518), False)
        End Select
    End Sub

    ''' <summary>
    ''' Loads the entries already stored for the line and inserts the passed entries that are not
    ''' among them. Inserts happen only when fewer entries are stored than were passed, so with
    ''' equal or larger counts nothing is written. An entry matches only when its serial, lot and
    ''' customs numbers are all equal.
    ''' </summary>
    Friend Sub SaveMissingLots(ByVal colSerieLotePedimento As Collection, ByVal lngCodigoEmpresa As Long, ByVal lngCodigoPartida As Long)
        Dim colRegistrados As Collection = AppGlobals.Connection.CargarSerieLotePedimento(lngCodigoPartida)

        If colRegistrados.Count < colSerieLotePedimento.Count Then
            For Each celSerieLote As celSerieLotePedimento In colSerieLotePedimento
                Dim bytEncontrado As Byte = 0

                For Each celRegistrado As celSerieLotePedimento In colRegistrados
                    If celSerieLote.NumeroSerie = celRegistrado.NumeroSerie And celSerieLote.NumeroLote = celRegistrado.NumeroLote _
                    And celSerieLote.NumeroPedimento = celRegistrado.NumeroPedimento Then
                        bytEncontrado = 1
                        Exit For
                    End If
                Next

                If bytEncontrado = 0 Then
                    ' Each missing entry gets its own table fetch, a new row filled with defaults
                    ' and then with the entry's values, and its own Guardar call.
                    Using dtbSerieLote As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943665921), StringDecoder.GetString(-943665387), False, True)
                        Dim drwSerieLote As DataRow
                        drwSerieLote = dtbSerieLote.NewRow()
                        drwSerieLote = dtbSerieLote.NewRow()
                        dtbSerieLote.Rows.Add(drwSerieLote)
                        AppGlobals.Connection.ValoresPredeterminados(dtbSerieLote, drwSerieLote)

                        ' Each date is written twice, once as the full value and once as its Date
                        ' part. The quantity is rounded to 6 decimals before it is stored.
                        drwSerieLote(StringDecoder.GetString(-943717296)) = lngCodigoEmpresa
                        drwSerieLote(StringDecoder.GetString(-943716875)) = lngCodigoPartida
                        drwSerieLote(StringDecoder.GetString(-943716409)) = celSerieLote.NumeroSerie
                        drwSerieLote(StringDecoder.GetString(-943717850)) = celSerieLote.NumeroLote
                        drwSerieLote(StringDecoder.GetString(-943715989)) = celSerieLote.FechaCaducidad
                        drwSerieLote(StringDecoder.GetString(-943718184)) = celSerieLote.FechaCaducidad.Date
                        drwSerieLote(StringDecoder.GetString(-943714849)) = celSerieLote.FechaFabricacion
                        drwSerieLote(StringDecoder.GetString(-943714839)) = celSerieLote.FechaFabricacion.Date
                        drwSerieLote(StringDecoder.GetString(-943714845)) = celSerieLote.NumeroPedimento
                        drwSerieLote(StringDecoder.GetString(-943717442)) = celSerieLote.Aduana
                        drwSerieLote(StringDecoder.GetString(-943714819)) = celSerieLote.FechaPedimento
                        drwSerieLote(StringDecoder.GetString(-943714825)) = celSerieLote.FechaPedimento.Date
                        drwSerieLote(StringDecoder.GetString(-943715327)) = celSerieLote.TipoCambio
                        drwSerieLote(StringDecoder.GetString(-943715301)) = celSerieLote.NumeroAduana
                        drwSerieLote(StringDecoder.GetString(-943706937)) = Decimal.Round(celSerieLote.Cantidad, 6)
                        drwSerieLote(StringDecoder.GetString(-943665355)) = celSerieLote.IndiceMovimientoEntrada
                        drwSerieLote(StringDecoder.GetString(-943704759)) = celSerieLote.NumeroIdentificador.Identificador
                        drwSerieLote(StringDecoder.GetString(-943665329)) = celSerieLote.NumeroIdentificador.IndiceUbicacion

                        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943665387), True)
                    End Using
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Removes the taxes included in a gross amount. Percentages are added to 100 to get the gross
    ''' base, and each tax's share of the gross is its percent divided by that total. For example,
    ''' 116 with one 16% tax gives share 16/116 and net 100; 124 with 16% and 8% gives net 124 - 16
    ''' - 8 = 100. Numero indexes a three-slot array, so it must be 0, 1 or 2. Taxes sharing a
    ''' Numero share a slot, so the last factor written is subtracted for each of them. An empty
    ''' collection returns the amount unchanged.
    ''' </summary>
    Friend Function ComputeNetAmount(ByVal decImporte As Decimal, ByVal colImpuestos As Collection) As Decimal
        Dim decNeto As Decimal
        Dim decPorcentajeTotal As Decimal
        Dim decFactores(2) As Decimal

        decPorcentajeTotal = 100D
        decNeto = 0

        For Each celImpuestoActual As celImpuesto In colImpuestos
            decPorcentajeTotal = decPorcentajeTotal + celImpuestoActual.Porcentaje
        Next

        For Each celImpuestoActual As celImpuesto In colImpuestos
            decFactores(celImpuestoActual.Numero) = 100D / decPorcentajeTotal * celImpuestoActual.Porcentaje / 100D
        Next

        decNeto = decImporte
        For Each celImpuestoActual As celImpuesto In colImpuestos
            decNeto = decNeto - decFactores(celImpuestoActual.Numero) * decImporte
        Next

        Return decNeto
    End Function

    ''' <summary>
    ''' Runs one query for the code and returns the code column of the first row. Rows(0) needs at
    ''' least one row, so an unmatched code raises an exception rather than returning 0.
    ''' </summary>
    Friend Function GetEntityIndex(ByVal lngCodigo As Long) As Long
        Using dtbEntidad As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943655173) & CStr(lngCodigo) & _
            StringDecoder.GetString(-943668685), True)
            Return CLng(dtbEntidad.Rows(0)(StringDecoder.GetString(-943717056)))
        End Using
    End Function

    ''' <summary>
    ''' The folio is read again until GuardarCodigoEntidad reserves it. The exchange rate is fixed at 1, so the amounts are
    ''' stored unconverted and rounded to 6 decimals. Every date field uses server time minus five
    ''' minutes.
    ''' </summary>
    Friend Function InsertPaymentDocument(ByVal tdTipoDocumento As dcTipoObjeto, ByVal lngCodigoEmpresa As Long, ByVal objImpuestos As clsImpuestosDocumento, _
    ByVal decImporte As Decimal, ByVal lngCodigoEntidad As Long, ByVal tdTipoEntidad As dcTipoObjeto, ByVal lngCodigoMoneda As Long, _
    ByVal lngCodigoRelacion As Long, ByVal lngCodigoEntidadDestino As Long, ByVal tdTipoEntidadDestino As dcTipoObjeto) As Long

        ' Unlike the fiscal inserts, this method uses no series, the folio loop has no negative
        ' check, Nothing is passed as the folio type, and the taxes are saved and updated with
        ' rate 1.
        Dim lngCodigoDocumento As Long = 0
        Dim lngFolioActual As Long
        Dim decImpuestos As Decimal
        Dim dtmFechaServidor As DateTime = AppGlobals.Connection.HoraServidor()
        Dim dtmFecha As DateTime = dtmFechaServidor.AddMinutes(-5)
        Dim lngFolio As Long

        ' Same reserve-and-retry folio loop as the other inserts, keyed by tdTipoDocumento and an
        ' empty series; it repeats until GuardarCodigoEntidad accepts the number.
        Do
            lngFolio = AppGlobals.Connection.CodigoEntidad(tdTipoDocumento, lngCodigoEmpresa, False, String.Empty, String.Empty, _
                lngFolioActual, Nothing, 0) + 1
        Loop Until AppGlobals.Connection.GuardarCodigoEntidad(tdTipoDocumento, lngCodigoEmpresa, String.Empty, lngFolio)

        ' Built with code 0 like the other inserts. The taxes are saved only once Guardar has
        ' assigned the document code.
        Using objImpuestosDocumento As New clsImpuestosDocumento(AppGlobals.Connection, 0)
            objImpuestos.CalcularImpuestosSubDocumento(objImpuestosDocumento, decImporte, decImpuestos, False)

            Using dtbDocumento As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943677420), StringDecoder.GetString(-943681577), True, True)
                Dim drwDocumento As DataRow = dtbDocumento.NewRow()
                dtbDocumento.Rows.Add(drwDocumento)
                AppGlobals.Connection.ValoresPredeterminados(dtbDocumento, drwDocumento)

                drwDocumento(StringDecoder.GetString(-943717296)) = lngCodigoEmpresa
                drwDocumento(StringDecoder.GetString(-943716875)) = lngCodigoEntidad
                drwDocumento(StringDecoder.GetString(-943716869)) = tdTipoEntidad
                drwDocumento(StringDecoder.GetString(-943717850)) = tdTipoDocumento
                drwDocumento(StringDecoder.GetString(-943715995)) = lngFolio
                drwDocumento(StringDecoder.GetString(-943703060)) = lngCodigoMoneda
                drwDocumento(StringDecoder.GetString(-943717442)) = 1
                drwDocumento(StringDecoder.GetString(-943714825)) = Decimal.Round(decImpuestos, 6)
                drwDocumento(StringDecoder.GetString(-943715327)) = Decimal.Round(decImporte, 6)
                drwDocumento(StringDecoder.GetString(-943706937)) = dtmFecha
                drwDocumento(StringDecoder.GetString(-943714849)) = dtmFecha.Date
                drwDocumento(StringDecoder.GetString(-943714839)) = AppGlobals.FormatDateText(dtmFecha)
                drwDocumento(StringDecoder.GetString(-943704759)) = dcEstadoDocumento.Aplicado
                drwDocumento(StringDecoder.GetString(-943700917)) = 1
                drwDocumento(StringDecoder.GetString(-943717819)) = dtmFecha
                drwDocumento(StringDecoder.GetString(-943676874)) = 1
                drwDocumento(StringDecoder.GetString(-943699405)) = lngCodigoRelacion
                drwDocumento(StringDecoder.GetString(-943676471)) = lngCodigoEntidadDestino
                drwDocumento(StringDecoder.GetString(-943704769)) = tdTipoEntidadDestino
                drwDocumento(StringDecoder.GetString(-943694072)) = lngFolioActual
                drwDocumento(StringDecoder.GetString(-943694078)) = LicenseManager.CurrentUser.ID
                drwDocumento(StringDecoder.GetString(-943686608)) = LicenseManager.CurrentUser.Nombre

                ' Guardar assigns the document code, which the tax save and both ledger calls
                ' below depend on.
                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                lngCodigoDocumento = CLng(drwDocumento(StringDecoder.GetString(-943717056)))

                objImpuestosDocumento.Guardar(lngCodigoDocumento, 1)
                objImpuestosDocumento.ActualizarDocumento(True, 1)
                drwDocumento = Nothing
            End Using
        End Using

        ' For client or supplier payments, a payment entry with the same amount and date is added
        ' for both the source entity and the destination entity. For charge notes, two charge
        ' entries are added the same way. Any other type gets only the document row and its taxes.
        If tdTipoDocumento = dcTipoObjeto.PagoCliente Or tdTipoDocumento = dcTipoObjeto.PagoProveedor Then
            AppGlobals.Connection.AgregarPago(lngCodigoDocumento, lngCodigoEntidad, tdTipoEntidad, decImporte, dtmFecha, tdTipoDocumento, dtmFecha, lngCodigoEmpresa, False)
            AppGlobals.Connection.AgregarPago(lngCodigoDocumento, lngCodigoEntidadDestino, tdTipoEntidadDestino, decImporte, dtmFecha, tdTipoDocumento, dtmFecha, lngCodigoEmpresa, False)
        ElseIf tdTipoDocumento = dcTipoObjeto.NotaCargoCliente Or tdTipoDocumento = dcTipoObjeto.NotaCargoProveedor Then
            AppGlobals.Connection.AgregarCargo(lngCodigoDocumento, lngCodigoEntidad, tdTipoEntidad, decImporte, dtmFecha, tdTipoDocumento, dtmFecha, lngCodigoEmpresa, False)
            AppGlobals.Connection.AgregarCargo(lngCodigoDocumento, lngCodigoEntidadDestino, tdTipoEntidadDestino, decImporte, dtmFecha, tdTipoDocumento, dtmFecha, lngCodigoEmpresa, False)
        End If

        Return lngCodigoDocumento
    End Function

    ''' <summary>
    ''' Per product and warehouse accumulator used only inside ValidateLineStock. RequestedQuantity
    ''' and Existence are sums over the lines that share a key. OriginMovementIndex comes from the
    ''' first line of the key when that index is positive.
    ''' </summary>
    Private NotInheritable Class StockSummary
        Public RequestedQuantity As Decimal
        Public WarehouseIndex As Long
        Public ProductIndex As Long
        Public OriginMovementIndex As Long
        Public Existence As Decimal
    End Class

End Module
