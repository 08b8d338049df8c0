' Loads the lines of the document-entry grid, choosing the source by ObjectSubType. It can build
' one fixed line from an agreed-price record, copy another document's lines through CargarLinea,
' or rebuild lines from stored movement rows. Each path turns off GetCapturaControl().Dibujar,
' adds capLinea rows that carry a celPartida in Objeto, and then runs RecalculateLineTaxes and
' SumLinesBySerie so the totals match what was loaded. Form state such as _impuestos, _objectType,
' AgreedPriceId and the display exchange rate decides which cells are filled, converted or locked,
' and the movement path also writes corrections back to the database while it reads.
Imports DrataLor.Estructuras
Imports objCaptura.Captura

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' The grid is filled in one pass; each branch ends by restoring Dibujar, except the 602
    ''' branch, which never touches the grid.
    ''' </summary>
    Private Sub LoadDocumentLines()
        ' 211 builds a single line from the agreed-price row, 602 loads nothing, and every other
        ' value goes either to the copy path or to the movement path below.
        Select Case ObjectSubType
            Case 211
                ' The agreed-price query is read only through Rows(0), so an empty result throws
                ' IndexOutOfRangeException before any line is added, although Dibujar has already
                ' been set to False by then.
                Using precioPactado As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943659660) & AgreedPriceId, True)
                    GetCapturaControl().Dibujar = False
                    ' The grid is cleared before the single line is added, so only this line is
                    ' left once the 211 branch ends.
                    GetCapturaControl().BorrarLineas(False)
                    Dim fila As DataRow = precioPactado.Rows(0)
                    Dim linea As capLinea = GetCapturaControl().AgregarLinea(0, False, Nothing, False, 0)
                    linea.Objeto = New celPartida
                    Dim partida As celPartida = CType(linea.Objeto, celPartida)
                    ' The line stands for one whole unit of the agreed price: unit indexes are 0,
                    ' CantidadUnidades is 1 and CantidadMaxima is 1, so unit-based divisions
                    ' elsewhere work on 1.
                    partida.IndiceProducto_FactorUnidad = 0
                    partida.IndiceTipoUnidad = 0
                    partida.TipoProducto = dcTipoObjeto.PresupuestoDocumento
                    partida.CantidadUnidades = 1
                    ' The price currency comes from the agreed-price row, and its exchange rate is
                    ' then looked up through MostrarTipoCambio rather than read from the row.
                    partida.IndiceMonedaPrecio = CLng(fila(StringDecoder.GetString(-943703060)))
                    partida.TipoCambioPrecio = AppGlobals.Variables.MostrarTipoCambio(AppGlobals.Connection, partida.IndiceMonedaPrecio)
                    partida.CantidadMaxima = 1
                    ' The product and the compatible group both point at AgreedPriceId, so the
                    ' line refers to the agreed-price record itself rather than to a catalogue
                    ' product.
                    partida.IndiceProducto = AgreedPriceId
                    partida.IndiceGrupoCompatible = AgreedPriceId
                    ' Tax numbers start at 1 while ImpuestoPorcentaje starts at 0, so tax Numero 2
                    ' writes slot 1 and the cell whose name ends in "2"; the tax amount cells
                    ' start at 0 until RecalculateLineTaxes runs at the end of this branch.
                    For Each impuesto As celImpuesto In _impuestos
                        partida.ImpuestoPorcentaje(impuesto.Numero - 1) = impuesto.Porcentaje
                        linea.Valor(StringDecoder.GetString(-943707745) & impuesto.Numero) = 0D
                    Next
                    partida.Visible = 1
                    ' The fiscal code and fiscal unit come from the current workflow step
                    ' (LineaFlujoTrabajo.IndicePasoFlujoTrabajo), not from a product, and Rows(0)
                    ' again requires that step query to return a row.
                    Using datosPaso As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943500738) & LineaFlujoTrabajo.IndicePasoFlujoTrabajo, True)
                        With datosPaso.Rows(0)
                            partida.CodigoFiscal = CStr(.Item(StringDecoder.GetString(-943693839)))
                            partida.UnidadFiscal = CStr(.Item(StringDecoder.GetString(-943700943)))
                        End With
                    End Using
                    ' The description joins the display name of object type 211, a separator
                    ' string and two fields of the agreed-price row, written in that order with no
                    ' space added between the two fields.
                    linea.Valor(StringDecoder.GetString(-943692747)) = AppGlobals.Variables.MostrarTipoObjeto(211) & StringDecoder.GetString(-943718328) & CStr(fila(StringDecoder.GetString(-943715989))) & CStr(fila(StringDecoder.GetString(-943715995)))
                    ' Only quotations, orders and invoices get this cell set to an empty string;
                    ' for other object types it keeps whatever AgregarLinea gave it.
                    Select Case _objectType
                        Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                            linea.Valor(StringDecoder.GetString(-943512682)) = String.Empty
                    End Select
                    ' Mid with start 1 and length 255 keeps at most the first 255 characters of
                    ' the observations, so a 300-character note is shortened to 255 and a
                    ' 40-character one is unchanged.
                    linea.Valor(StringDecoder.GetString(-943661157)) = Mid(AppGlobals.Connection.LeerObservaciones(ObjectSubType, CLng(fila(StringDecoder.GetString(-943717056)))), 1, 255)
                    linea.Valor(StringDecoder.GetString(-943661138)) = String.Empty
                    linea.Adicional(StringDecoder.GetString(-943661138)) = -1
                    linea.Valor(StringDecoder.GetString(-943707827)) = 1
                    ' The price is copied from the agreed-price row as it is, without the division
                    ' by the display exchange rate that the movement path applies to its prices.
                    linea.Valor(StringDecoder.GetString(-943655350)) = CDec(fila(StringDecoder.GetString(-943714825)))
                    linea.Valor(StringDecoder.GetString(-943605289)) = 0D
                    linea.Valor(StringDecoder.GetString(-943706520)) = 0D
                    linea.Valor(StringDecoder.GetString(-943603841)) = 0D
                    linea.Valor(StringDecoder.GetString(-943706536)) = 0D
                    linea.Valor(StringDecoder.GetString(-943654078)) = String.Empty
                    ' VB evaluates And before Or and comparison before Not, so this is true when
                    ' _objectType is not 201, or when it is 201 and the permission is granted for
                    ' Empresa.
                    If Not _objectType = 201 Or LicenseManager.HasPermission(StringDecoder.GetString(-943598997), Empresa) And _objectType = 201 Then
                        linea.Valor(StringDecoder.GetString(-943669230)) = String.Empty
                    End If
                    ' All six CeldaEditable calls on this line use 0, the same value the movement
                    ' path gives to its description and remark cells.
                    linea.CeldaEditable(StringDecoder.GetString(-943692747)) = 0
                    linea.CeldaEditable(StringDecoder.GetString(-943661138)) = 0
                    linea.CeldaEditable(StringDecoder.GetString(-943655350)) = 0
                    linea.CeldaEditable(StringDecoder.GetString(-943707827)) = 0
                    linea.CeldaEditable(StringDecoder.GetString(-943603841)) = 0
                    linea.CeldaEditable(StringDecoder.GetString(-943706536)) = 0
                    ' InterestRate is taken from the agreed-price row before the tax, serie and
                    ' total calls below run.
                    InterestRate = CDec(fila(StringDecoder.GetString(-943716328)))
                    ' The calls run in a fixed order: taxes for this line first, then
                    ' SumLinesBySerie with an empty serie, then ShowTotals, and drawing is
                    ' switched back on last.
                    RecalculateLineTaxes(linea.Index)
                    SumLinesBySerie(String.Empty, False, 0)
                    ShowTotals()
                    GetCapturaControl().Dibujar = True
                End Using
            ' No branch body: for subtype 602 the grid, Dibujar and the totals are all left as
            ' they were.
            Case 602
            Case Else
                GetCapturaControl().Dibujar = False
                ' Copying lines from a 201 source into a quotation does not call BorrarLineas, so
                ' copied lines are added after any lines already in the grid.
                If ObjectSubType = 201 And _objectType = dcTipoObjeto.Cotizacion Then
                    ' SetGridState(True, True) wraps the load and is undone with (False, False)
                    ' after Dibujar is restored.
                    SetGridState(True, True)
                    GetCapturaControl().Dibujar = False
                    GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943512682)) = 4
                    Using partidas As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943500694) & AgreedPriceId & StringDecoder.GetString(-943500615), True)
                        For Each filaPartida As DataRow In partidas.Rows
                            Dim lineaNueva As capLinea = GetCapturaControl().AgregarLinea(0, False, Nothing, False, 0)
                            Dim lineaCargada As capLinea = Nothing
                            ' With the permission, the row's warehouse index is passed to
                            ' CargarLinea; without it, 0 is passed in its place, while the
                            ' product, quantity and unit-factor arguments are the same in both
                            ' calls.
                            If LicenseManager.HasPermission(StringDecoder.GetString(-943598997), Empresa) Then
                                ' The row's product index is first translated with
                                ' BuscarIndiceIndiceProducto before being handed to CargarLinea.
                                lineaCargada = CargarLinea(AppGlobals.Variables.BuscarIndiceIndiceProducto(AppGlobals.Connection, CLng(filaPartida(StringDecoder.GetString(-943716875)))), CLng(filaPartida(StringDecoder.GetString(-943714588))), CDec(filaPartida(StringDecoder.GetString(-943717442))), lineaNueva, False, CLng(filaPartida(StringDecoder.GetString(-943700982))), True, -1)
                            Else
                                lineaCargada = CargarLinea(AppGlobals.Variables.BuscarIndiceIndiceProducto(AppGlobals.Connection, CLng(filaPartida(StringDecoder.GetString(-943716875)))), 0, CDec(filaPartida(StringDecoder.GetString(-943717442))), lineaNueva, False, CLng(filaPartida(StringDecoder.GetString(-943700982))), True, -1)
                            End If
                            ' When CargarLinea returns Nothing, the empty line added by
                            ' AgregarLinea stays in the grid, but its taxes are not recalculated.
                            If lineaCargada IsNot Nothing Then
                                RecalculateLineTaxes(lineaNueva.Index)
                            End If
                        Next
                    End Using
                    GetCapturaControl().Dibujar = True
                    SetGridState(False, False)
                    ' This path sums by serie but does not call ShowTotals, unlike the other two
                    ' paths.
                    SumLinesBySerie(String.Empty, False, 0)
                Else
                    AppGlobals.Connection.HoraServidor()
                    ' The flag stays True unless at least one shown line is a budget or a product;
                    ' if it is still True after the loop, two toolbar buttons are hidden.
                    Dim ocultarBotones As Boolean = True
                    ' The movement query is built from the literal 116 and AgreedPriceId, and the
                    ' grid is cleared only after that query has returned.
                    Using movimientos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943500602) & 116 & StringDecoder.GetString(-943497861) & AgreedPriceId, True)
                        GetCapturaControl().BorrarLineas(False)
                        For Each movimiento As DataRow In movimientos.Rows
                            ' When one amount column is larger than another, the in-memory row is
                            ' lowered to match and an update is run for that movement id; for
                            ' example 5 against 3 becomes 3, and the shown-or-skipped check below
                            ' then uses the lowered 3.
                            If CDec(movimiento(StringDecoder.GetString(-943715876))) > CDec(movimiento(StringDecoder.GetString(-943717442))) Then
                                movimiento(StringDecoder.GetString(-943715876)) = movimiento(StringDecoder.GetString(-943717442))
                                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943497826) & CLng(movimiento(StringDecoder.GetString(-943717056))), False)
                            End If
                            ' Rows whose amount, after that correction, is zero or negative add no
                            ' grid line and cause no further queries or updates.
                            Dim mostrar As Boolean = CDec(movimiento(StringDecoder.GetString(-943715876))) > 0
                            If mostrar Then
                                Dim lineaMovimiento As capLinea = GetCapturaControl().AgregarLinea(0, False, Nothing, False, 0)
                                lineaMovimiento.Objeto = New celPartida
                                Dim partida As celPartida = CType(lineaMovimiento.Objeto, celPartida)
                                partida.IndiceProducto_FactorUnidad = CLng(movimiento(StringDecoder.GetString(-943700982)))
                                partida.IndiceTipoUnidad = CLng(movimiento(StringDecoder.GetString(-943662848)))
                                partida.TipoProducto = CType(movimiento(StringDecoder.GetString(-943718184)), dcTipoObjeto)
                                partida.CantidadUnidades = CDec(movimiento(StringDecoder.GetString(-943714849)))
                                ' A stored unit count of zero is replaced by 1 and an update is
                                ' run for the movement, which keeps CantidadUnidades non-zero for
                                ' the cost products and the stock division further down.
                                If partida.CantidadUnidades = 0 Then
                                    partida.CantidadUnidades = 1
                                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943497782) & CLng(movimiento(StringDecoder.GetString(-943717056))), False)
                                End If
                                partida.ImpuestoIndependiente = CByte(movimiento(StringDecoder.GetString(-943714845)))
                                partida.IndiceMonedaPrecio = CLng(movimiento(StringDecoder.GetString(-943689321)))
                                partida.TipoCambioPrecio = CDec(movimiento(StringDecoder.GetString(-943716319)))
                                partida.CantidadMaxima = CDec(movimiento(StringDecoder.GetString(-943715876)))
                                partida.Visible = CByte(movimiento(StringDecoder.GetString(-943715301)))
                                ' The origin document and movement are recorded only when the line
                                ' comes from a document of another type, that is when _objectType
                                ' differs from ObjectSubType.
                                If _objectType <> ObjectSubType Then
                                    partida.IndiceDocumentoOrigen = AgreedPriceId
                                    partida.IndiceMovimientoOrigen = CLng(movimiento(StringDecoder.GetString(-943717056)))
                                End If
                                partida.ManejaNumeroSerie = CByte(movimiento(StringDecoder.GetString(-943704795)))
                                partida.ManejaPedimento = CByte(movimiento(StringDecoder.GetString(-943704769)))
                                partida.ManejaLote = CByte(movimiento(StringDecoder.GetString(-943715924)))
                                partida.IndiceProducto = CLng(movimiento(StringDecoder.GetString(-943716875)))
                                ' The compatible group is read from a second column when the first
                                ' one is DBNull.
                                If Not movimiento.IsNull(StringDecoder.GetString(-943660715)) Then
                                    partida.IndiceGrupoCompatible = CLng(movimiento(StringDecoder.GetString(-943660715)))
                                Else
                                    partida.IndiceGrupoCompatible = CLng(movimiento(StringDecoder.GetString(-943699609)))
                                End If
                                partida.IndiceFactorUnidad = CLng(movimiento(StringDecoder.GetString(-943717558)))
                                partida.IndiceAlmacen = CLng(movimiento(StringDecoder.GetString(-943714588)))
                                partida.TipoComisionInteres = CByte(movimiento(StringDecoder.GetString(-943694233)))
                                partida.IndiceCondicionContrato = CLng(movimiento(StringDecoder.GetString(-943499799)))
                                partida.IndiceEventoAplicado = CLng(movimiento(StringDecoder.GetString(-943676471)))
                                partida.IndiceServicioNumeroSerie = CLng(movimiento(StringDecoder.GetString(-943522518)))
                                partida.TipoContador = CLng(movimiento(StringDecoder.GetString(-943499805)))
                                partida.Volumen = CDec(movimiento(StringDecoder.GetString(-943687693)))
                                partida.IndiceCriterioDescuento = CLng(movimiento(StringDecoder.GetString(-943699579)))
                                partida.IndiceDireccion = CLng(movimiento(StringDecoder.GetString(-943640417)))
                                ' CadenaCompras is read only for lines copied from subtype 202 or
                                ' 204 into another type.
                                If _objectType <> ObjectSubType Then
                                    Select Case ObjectSubType
                                        Case 202, 204
                                            partida.CadenaCompras = CStr(movimiento(StringDecoder.GetString(-943687676)))
                                    End Select
                                End If
                                Select Case _objectType
                                    Case dcTipoObjeto.Remision, dcTipoObjeto.Factura, dcTipoObjeto.OrdenEmbarque
                                        partida.AlmacenProcesado = CByte(movimiento(StringDecoder.GetString(-943694227)))
                                End Select
                                ' Each tax's percentage and amount columns are named by prefix
                                ' plus impuesto.Base, and the amount is divided by the display
                                ' exchange rate; 116 at a rate of 20 shows as 5.8.
                                For Each impuesto As celImpuesto In _impuestos
                                    partida.ImpuestoPorcentaje(impuesto.Numero - 1) = CDec(movimiento(StringDecoder.GetString(-943677335) & impuesto.Base))
                                    lineaMovimiento.Valor(StringDecoder.GetString(-943707745) & impuesto.Numero) = CDec(movimiento(StringDecoder.GetString(-943677344) & impuesto.Base)) / GetCurrencyDisplayControl().TipoCambio
                                Next
                                ' The product is looked up by unit factor and product index; when
                                ' no row comes back, none of the fiscal, costing or product fields
                                ' below are set and the line keeps the defaults of a new
                                ' celPartida.
                                Using productos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943497756) & partida.IndiceFactorUnidad & StringDecoder.GetString(-943497337) & partida.IndiceProducto, True)
                                    If productos.Rows.Count > 0 Then
                                        With productos.Rows(0)
                                            ' For orders with a positive subtype, the serial,
                                            ' customs and lot flags are overwritten from the
                                            ' product row, replacing the values just read from the
                                            ' movement.
                                            If _objectType = dcTipoObjeto.Pedido And ObjectSubType > 0 Then
                                                partida.ManejaNumeroSerie = CByte(.Item(StringDecoder.GetString(-943715989)))
                                                partida.ManejaPedimento = CByte(.Item(StringDecoder.GetString(-943718184)))
                                                partida.ManejaLote = CByte(.Item(StringDecoder.GetString(-943714849)))
                                            End If
                                            ' Both fiscal fields fall back to a second product
                                            ' column when the first one is DBNull.
                                            If Not .IsNull(StringDecoder.GetString(-943550012)) Then
                                                partida.CodigoFiscal = CStr(.Item(StringDecoder.GetString(-943550012)))
                                            Else
                                                partida.CodigoFiscal = CStr(.Item(StringDecoder.GetString(-943715924)))
                                            End If
                                            If Not .IsNull(StringDecoder.GetString(-943497682)) Then
                                                partida.UnidadFiscal = CStr(.Item(StringDecoder.GetString(-943497682)))
                                            Else
                                                partida.UnidadFiscal = CStr(.Item(StringDecoder.GetString(-943694197)))
                                            End If
                                            ' CrearTicketAtencion is True only when the product
                                            ' column equals exactly 1.
                                            partida.CrearTicketAtencion = CByte(.Item(StringDecoder.GetString(-943693843))) = 1
                                            partida.IndiceTipoTicket = CLng(.Item(StringDecoder.GetString(-943699144)))
                                            partida.IndiceModelo = CLng(.Item(StringDecoder.GetString(-943648100)))
                                            partida.MetodoCosteo = CType(.Item(StringDecoder.GetString(-943715327)), prMetodoCosteo)
                                            partida.IndiceClasificacion = CLng(.Item(StringDecoder.GetString(-943656568)))
                                            partida.Margen = CDec(.Item(StringDecoder.GetString(-943704759)))
                                            partida.MinimoMargen = CByte(.Item(StringDecoder.GetString(-943687729)))
                                            partida.Serie = CStr(.Item(StringDecoder.GetString(-943717819)))
                                            partida.UnidadEntera = CByte(.Item(StringDecoder.GetString(-943604760)))
                                            partida.ManejaUbicacion = CByte(.Item(StringDecoder.GetString(-943694223)))
                                            ' When the checked cost column is not null,
                                            ' MetodoCosteo 0 or 6, 1 or 2, 5, and 3 or 4 each pick
                                            ' a different unit-cost column multiplied by
                                            ' CantidadUnidades, and any other method leaves
                                            ' CostoActual unchanged.
                                            If Not .IsNull(StringDecoder.GetString(-943660557)) Then
                                                Select Case partida.MetodoCosteo
                                                    Case 0, 6
                                                        partida.CostoActual = CDec(.Item(StringDecoder.GetString(-943715301))) * partida.CantidadUnidades
                                                    Case 1, 2
                                                        partida.CostoActual = CDec(.Item(StringDecoder.GetString(-943661035))) * partida.CantidadUnidades
                                                    Case 5
                                                        partida.CostoActual = CDec(.Item(StringDecoder.GetString(-943660999))) * partida.CantidadUnidades
                                                    Case 3, 4
                                                        partida.CostoActual = CDec(.Item(StringDecoder.GetString(-943660557))) * partida.CantidadUnidades
                                                End Select
                                                ' A zero cost falls back to the column used for
                                                ' methods 1 and 2, again scaled by CantidadUnidades.
                                                If partida.CostoActual = 0 Then
                                                    partida.CostoActual = CDec(.Item(StringDecoder.GetString(-943661035))) * partida.CantidadUnidades
                                                End If
                                                ' The cost is never left below the movement's unit
                                                ' value times CantidadUnidades; for example method 3
                                                ' with unit cost 10 and 2 units gives 20, but a
                                                ' movement value of 12 raises it to 24.
                                                If partida.CostoActual < CDec(movimiento(StringDecoder.GetString(-943715301))) * partida.CantidadUnidades Then
                                                    partida.CostoActual = CDec(movimiento(StringDecoder.GetString(-943715301))) * partida.CantidadUnidades
                                                End If
                                            Else
                                                ' When the checked cost column is null, only methods
                                                ' 0 and 6 get a cost; every other method keeps the
                                                ' previous CostoActual.
                                                Select Case partida.MetodoCosteo
                                                    Case 0, 6
                                                        partida.CostoActual = CDec(.Item(StringDecoder.GetString(-943715301))) * partida.CantidadUnidades
                                                End Select
                                            End If
                                        End With
                                    End If
                                End Using
                                lineaMovimiento.Valor(StringDecoder.GetString(-943692747)) = movimiento(StringDecoder.GetString(-943706937))
                                Select Case _objectType
                                    Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                                        lineaMovimiento.Valor(StringDecoder.GetString(-943512682)) = String.Empty
                                End Select
                                ' Unlike the agreed-price line, the movement's remark is copied
                                ' here without being cut to 255 characters.
                                lineaMovimiento.Valor(StringDecoder.GetString(-943661157)) = movimiento(StringDecoder.GetString(-943716328))
                                lineaMovimiento.Valor(StringDecoder.GetString(-943661138)) = movimiento(StringDecoder.GetString(-943704759))
                                lineaMovimiento.Adicional(StringDecoder.GetString(-943661138)) = -1
                                lineaMovimiento.Valor(StringDecoder.GetString(-943707827)) = movimiento(StringDecoder.GetString(-943715876))
                                ' Stored prices are divided by the display exchange rate, so 500
                                ' at a rate of 20 shows as 25.
                                lineaMovimiento.Valor(StringDecoder.GetString(-943655350)) = CDec(movimiento(StringDecoder.GetString(-943714819))) / GetCurrencyDisplayControl().TipoCambio
                                lineaMovimiento.Valor(StringDecoder.GetString(-943605289)) = 0D
                                lineaMovimiento.Valor(StringDecoder.GetString(-943706520)) = 0D
                                ' The line notes are read with the fixed observation type 49 and
                                ' the movement id.
                                lineaMovimiento.Valor(StringDecoder.GetString(-943654078)) = AppGlobals.Connection.LeerObservaciones(49, CLng(movimiento(StringDecoder.GetString(-943717056))))
                                lineaMovimiento.Valor(StringDecoder.GetString(-943603841)) = movimiento(StringDecoder.GetString(-943703114))
                                lineaMovimiento.Valor(StringDecoder.GetString(-943706536)) = CDec(movimiento(StringDecoder.GetString(-943704649))) / GetCurrencyDisplayControl().TipoCambio
                                lineaMovimiento.Valor(StringDecoder.GetString(-943669230)) = String.Empty
                                lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943692747)) = 0
                                lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943661138)) = 0
                                ' Any positive TipoComisionInteres marks the description cell with
                                ' ColorComision.
                                If partida.TipoComisionInteres > 0 Then
                                    lineaMovimiento.ColorFondoCelda(StringDecoder.GetString(-943692747)) = AppGlobals.ColorPalette.ColorComision
                                End If
                                ' Same test as in the agreed-price branch: true for any type other
                                ' than 201, or for 201 with the permission granted.
                                If Not _objectType = 201 Or LicenseManager.HasPermission(StringDecoder.GetString(-943598997), Empresa) And _objectType = 201 Then
                                    If partida.TipoProducto = dcTipoObjeto.Producto Then
                                        Dim serieAlmacen As String = String.Empty
                                        ' A movement without a warehouse (0) takes the product's
                                        ' main warehouse for the current staff member;
                                        ' codigoAlmacen and serieAlmacen are passed to that call
                                        ' and then fill the warehouse cell and, below, the line's
                                        ' Serie.
                                        If CLng(movimiento(StringDecoder.GetString(-943714588))) = 0 Then
                                            Dim codigoAlmacen As String = String.Empty
                                            partida.IndiceAlmacen = AppGlobals.Variables.MostrarProducto_AlmacenPrincipal(AppGlobals.Connection, partida.IndiceProducto, partida.IndiceClasificacion, GetPersonalControl().IndicePersonal, codigoAlmacen, serieAlmacen)
                                            lineaMovimiento.Valor(StringDecoder.GetString(-943669230)) = codigoAlmacen
                                            lineaMovimiento.Adicional(StringDecoder.GetString(-943669230)) = -1
                                        Else
                                            lineaMovimiento.Valor(StringDecoder.GetString(-943669230)) = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, CLng(movimiento(StringDecoder.GetString(-943714588))), serieAlmacen)
                                            lineaMovimiento.Adicional(StringDecoder.GetString(-943669230)) = -1
                                        End If
                                        ' The warehouse serie is used only when the commission
                                        ' type is not 3, the line is visible and the product gave
                                        ' no serie.
                                        If Not partida.TipoComisionInteres = 3 And partida.Visible = 1 AndAlso partida.Serie.Length = 0 Then
                                            partida.Serie = serieAlmacen
                                        End If
                                        ' Orders and returns show stock minus reservations for the
                                        ' product and warehouse, invoices and shipping orders show
                                        ' the reservations of this movement, and other types keep
                                        ' the previous Existencia.
                                        Select Case _objectType
                                            Case dcTipoObjeto.Pedido, dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido
                                                partida.Existencia = AppGlobals.Connection.VerificarExistencia(partida.IndiceProducto, partida.IndiceAlmacen) - AppGlobals.Connection.VerificarApartados(partida.IndiceProducto, partida.IndiceAlmacen)
                                            Case dcTipoObjeto.Factura, dcTipoObjeto.OrdenEmbarque
                                                partida.Existencia = AppGlobals.Connection.VerificarApartadosPartida(ObjectSubType, CLng(movimiento(StringDecoder.GetString(-943717056))), False)
                                        End Select
                                        If _objectType <> dcTipoObjeto.Cotizacion Then
                                            ' Stock is shown in the line's unit, for example 24
                                            ' pieces at 12 per unit shows 2; quotations skip this
                                            ' and all series handling.
                                            lineaMovimiento.Valor(StringDecoder.GetString(-943678879)) = partida.Existencia / partida.CantidadUnidades
                                            If partida.ManejaNumeroSerie = 1 Or partida.ManejaLote = 1 Or partida.ManejaPedimento = 1 Then
                                                ' Only the lot or serial rows of this movement that
                                                ' have no match, by three key fields, among the rows
                                                ' already assigned to the origin movement are added
                                                ' to the line.
                                                Using seriesAsignadas As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943604766) & partida.IndiceMovimientoOrigen & StringDecoder.GetString(-943605131), True)
                                                    Using series As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943654206) & CStr(movimiento(StringDecoder.GetString(-943717056))), True)
                                                        For Each filaSerie As DataRow In series.Rows
                                                            Dim filas() As DataRow = seriesAsignadas.Select(StringDecoder.GetString(-943605089) & CStr(filaSerie(StringDecoder.GetString(-943716409))) & StringDecoder.GetString(-943605075) & CStr(filaSerie(StringDecoder.GetString(-943717850))) & StringDecoder.GetString(-943605071) & CStr(filaSerie(StringDecoder.GetString(-943714845))) & StringDecoder.GetString(-943716401))
                                                            If filas.Length = 0 Then
                                                                partida.AgregarSerieLotePedimento(CStr(filaSerie(StringDecoder.GetString(-943716409))), CStr(filaSerie(StringDecoder.GetString(-943717850))), CDate(filaSerie(StringDecoder.GetString(-943715989))), CDate(filaSerie(StringDecoder.GetString(-943714849))), CStr(filaSerie(StringDecoder.GetString(-943714845))), CStr(filaSerie(StringDecoder.GetString(-943717442))), CDate(filaSerie(StringDecoder.GetString(-943714819))), CDec(filaSerie(StringDecoder.GetString(-943715327))), CLng(Val(filaSerie(StringDecoder.GetString(-943715301)))), partida.ManejaNumeroSerie, partida.ManejaLote, partida.ManejaPedimento, CDec(filaSerie(StringDecoder.GetString(-943706937))), CLng(filaSerie(StringDecoder.GetString(-943717056))), CLng(filaSerie(StringDecoder.GetString(-943665355))), CLng(filaSerie(StringDecoder.GetString(-943704759))), CLng(filaSerie(StringDecoder.GetString(-943665329))))
                                                            End If
                                                        Next
                                                        ' The marker cell gets a fixed text when this
                                                        ' movement has any serial or lot rows, even if all
                                                        ' of them were filtered out above, and is empty
                                                        ' otherwise.
                                                        If series.Rows.Count > 0 Then
                                                            lineaMovimiento.Valor(StringDecoder.GetString(-943692287)) = StringDecoder.GetString(-943659762)
                                                        Else
                                                            lineaMovimiento.Valor(StringDecoder.GetString(-943692287)) = String.Empty
                                                        End If
                                                    End Using
                                                End Using
                                                Select Case _objectType
                                                    Case dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido
                                                        lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943707827)) = 0
                                                End Select
                                            Else
                                                ' Lines without serial, lot or customs tracking get
                                                ' that cell emptied and CeldaEditable set to 5.
                                                lineaMovimiento.Valor(StringDecoder.GetString(-943692287)) = String.Empty
                                                lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943692287)) = 5
                                            End If
                                        End If
                                    Else
                                        ' Non-product lines get no warehouse; outside quotations
                                        ' their series cell is also emptied and set to 5.
                                        lineaMovimiento.Valor(StringDecoder.GetString(-943669230)) = String.Empty
                                        If _objectType <> dcTipoObjeto.Cotizacion Then
                                            lineaMovimiento.Valor(StringDecoder.GetString(-943692287)) = String.Empty
                                            lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943692287)) = 5
                                        End If
                                    End If
                                End If
                                ' A line that still has no serie after the product and warehouse
                                ' steps gets a fixed default serie string.
                                If partida.Serie.Length = 0 Then
                                    partida.Serie = StringDecoder.GetString(-943499670)
                                End If
                                ' Budget lines load their cost and lock the price column for the
                                ' whole grid, except on shipping orders; both budget and product
                                ' lines clear the flag that hides the toolbar buttons.
                                Select Case partida.TipoProducto
                                    Case dcTipoObjeto.PresupuestoDocumento, dcTipoObjeto.PresupuestoPlantilla
                                        LoadProductCost(partida)
                                        ' Because Not applies only to the comparison, the panel is
                                        ' hidden for any non-quotation, and also for a quotation
                                        ' when Nuevo is True.
                                        If Not _objectType = dcTipoObjeto.Cotizacion Or Nuevo Then
                                            GetVisibilityPanel().Visible = False
                                            PaymentFormChanged = False
                                        End If
                                        If _objectType <> dcTipoObjeto.OrdenEmbarque Then
                                            GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943655350)) = 0
                                            Select Case _objectType
                                                Case dcTipoObjeto.Pedido, dcTipoObjeto.Remision, dcTipoObjeto.Factura
                                                    lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943707827)) = 0
                                                    lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943655350)) = 0
                                            End Select
                                        End If
                                        ocultarBotones = False
                                    Case dcTipoObjeto.Producto
                                        ocultarBotones = False
                                End Select
                                ' Lines derived from another document type are locked by target
                                ' type: quantity and price for orders, price for invoices and
                                ' shipping orders, and quantity as well when the source is 203 or
                                ' 204.
                                If _objectType <> ObjectSubType Then
                                    Select Case _objectType
                                        Case dcTipoObjeto.Factura
                                            If ObjectSubType = 203 Then
                                                lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943707827)) = 0
                                            End If
                                            lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943655350)) = 0
                                        Case dcTipoObjeto.Pedido
                                            lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943707827)) = 0
                                            lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943655350)) = 0
                                        Case dcTipoObjeto.OrdenEmbarque
                                            If ObjectSubType = 204 Then
                                                lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943707827)) = 0
                                            End If
                                            lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943655350)) = 0
                                        Case dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido
                                            ' Returns show a converted amount, set partida.Precio
                                            ' from the converted price, lock two cells, lock the
                                            ' amount cell when an agreed price exists, and give
                                            ' product lines warehouse editability 3.
                                            lineaMovimiento.Valor(StringDecoder.GetString(-943681066)) = CDec(movimiento(StringDecoder.GetString(-943677366))) / GetCurrencyDisplayControl().TipoCambio
                                            lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943706536)) = 0
                                            lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943603841)) = 0
                                            partida.Precio = CDec(movimiento(StringDecoder.GetString(-943714819))) / GetCurrencyDisplayControl().TipoCambio
                                            If AgreedPriceId > 0 Then
                                                lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943681066)) = 0
                                            End If
                                            If partida.TipoProducto = dcTipoObjeto.Producto Then
                                                lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943669230)) = 3
                                            End If
                                    End Select
                                Else
                                    ' Evaluated as (_objectSubType is 0, or type 202 with its
                                    ' permission, or type 201 with the other permission) and
                                    ' TipoProducto is 5; only then does the warehouse cell get 3.
                                    If (_objectSubType = 0 Or _objectType = 202 And LicenseManager.HasPermission(StringDecoder.GetString(-943497677), Empresa) Or LicenseManager.HasPermission(StringDecoder.GetString(-943598997), Empresa) And _objectType = 201) AndAlso partida.TipoProducto = 5 Then
                                        lineaMovimiento.CeldaEditable(StringDecoder.GetString(-943669230)) = 3
                                    End If
                                    ' SetContext runs once for every shown line, each time with
                                    ' that line's contract condition and serial service, while the
                                    ' other four arguments come from the form.
                                    SetContext(partida.IndiceCondicionContrato, ContextKeyTwo, ContextKeyThree, partida.IndiceServicioNumeroSerie, ContextKeyFive, ContextKeySix)
                                End If
                                ' Cells are refreshed before the line's taxes are recalculated.
                                RefreshLineCells(lineaMovimiento)
                                RecalculateLineTaxes(lineaMovimiento.Index)
                            End If
                        Next
                    End Using
                    If ocultarBotones Then
                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620569), False, True)
                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943513420), False, True)
                    End If
                    ' After loading from another type, orders sum by serie, build payment lines
                    ' and refresh; invoices refresh unless the source is 202, and the final sum
                    ' and totals below run for every case.
                    If _objectType <> ObjectSubType Then
                        Select Case _objectType
                            Case dcTipoObjeto.Pedido
                                SumLinesBySerie(String.Empty, False, 0)
                                BuildPaymentLines()
                                RefreshLines()
                            Case dcTipoObjeto.Factura
                                If ObjectSubType <> 202 Then
                                    RefreshLines()
                                End If
                        End Select
                    End If
                    SumLinesBySerie(String.Empty, False, 0)
                    ShowTotals()
                    GetCapturaControl().Dibujar = True
                End If
        End Select
    End Sub
End Class
