' Records an inventory outflow for one product and warehouse. DistributeOutflow consumes stock
' from entry rows in the order the costing method sets, writes one detail row per consumed entry
' or serial group, and returns the unit cost of what it consumed. A non-empty lot collection, a
' positive location index, or neither of these selects one of three paths, and the location path
' falls back to the plain entry path when too few serial rows exist. Each path then rescans the
' entries still holding stock for a first and last price and sends update commands keyed by the
' warehouse and general cost-record indices loaded at the start. A row's key column is read only
' after ResolveSave has persisted the row, and EscapeLotLiteral escapes lot text before it is
' joined into a query.
Imports MySql.Data
Imports MySql.Data.MySqlClient

Imports DrataLor.Estructuras

Imports System.Management
Imports System.Windows.Forms
Imports System.Data.DataSet
Partial Public Class clsConexion
    Implements IDisposable

    ''' <summary>
    ''' Returns the weighted mean of the entry prices behind the quantity it assigned, rounded to
    ''' six places, or costoFijo for the fixed-cost and service methods. Example: consuming 3 units
    ''' from an entry priced 10 and 2 units from one priced 12 gives importeCosto 30 + 24 = 54 over
    ''' cantidadAsignada 5, so 10.8 is returned. This holds even when an averaging method puts the
    ''' average cost on the detail rows themselves. identificadoresAfectados is emptied on entry and
    ''' is then handed to the identifier steps.
    ''' </summary>
    Private Function DistributeOutflow(ByVal indiceEmpresa As Long, ByVal indiceMovimiento As Long, ByVal indiceProducto As Long, ByVal indiceAlmacen As Long,
                  ByVal cantidad As Decimal,
                  ByVal partida As Long,
                  ByVal metodoCosteo As prMetodoCosteo,
                  ByVal costoFijo As Decimal,
                  ByVal tipoAfectacion As Byte,
                  ByVal fecha As Date,
                  ByVal tipoObjeto As dcTipoObjeto, ByVal seriesLotes As Collection, ByRef identificadoresAfectados As Collection, ByVal indicesIdentificador() As Long, ByVal indiceMovimientoInventario As Long, ByVal usarCostoDocumento As Boolean, ByVal sinAfectarExistencias As Boolean, ByVal indiceUbicacion As Long, ByVal identificadoresCapturados As Boolean, ByVal indiceDocumentoOrigen As Long, ByVal sinRecalcularCostos As Boolean, Optional ByVal costoDocumento As Decimal = 0D, Optional ByVal recalcularPromedios As Boolean = False) As Decimal

        ' A non-empty seriesLotes selects the lot branch. With an empty collection the method goes
        ' to serial-number costing by location or to plain entry costing instead.
        Dim logInsertarIdentificador As Boolean = seriesLotes.Count > 0
        ' Sum of entry price times quantity consumed, over every detail row that drew on a real
        ' entry or serial row. It is divided by cantidadAsignada at CalcularCosto to give the
        ' returned unit cost.
        Dim importeCosto As Decimal = 0D
        Dim costoPromedioAlmacen As Decimal = 0D
        Dim costoPromedio As Decimal = 0D
        Dim ultimoCosto As Decimal = 0D
        Dim existencia As Decimal = 0D
        Dim existenciaGeneral As Decimal = 0D
        Dim existenciaAlmacenInicial As Decimal = 0D
        Dim existenciaGeneralInicial As Decimal = 0D
        ' Quantity placed on detail rows that came from entries or serial rows, summed over all
        ' lots. Remainder rows written when entries run short are not counted, which is why
        ' cantidad - cantidadAsignada measures the shortfall on the plain entry path.
        Dim cantidadAsignada As Decimal = 0D
        Dim importeAlmacen As Decimal = 0D
        Dim importeGeneral As Decimal = 0D
        ' Cost-record keys that arrive through LoadPeriodBalance. Every detail row stores both,
        ' and the closing update commands use them to choose which cost record each command
        ' changes.
        Dim indiceCostoAlmacen As Long
        Dim indiceCostoGeneral As Long

        'Series y lotes:
        Dim cantidadTotalLotes As Decimal
        ' Snapshot of cantidadAsignada taken before each lot, so one lot's assignment can be
        ' separated from the running total. Example: earlier lots assigned 7 and this lot asks for
        ' 5, but its entries cover only 3. The total reaches 10, and the lot's shortfall is 5 -
        ' (10 - 7) = 2.
        Dim cantidadAsignadaPrevia As Decimal
        Dim indiceSerieLote As Long
        Dim drLote As DataRow
        ' Query text for the entries one lot may consume, built in one of three ways further down.
        Dim consultaEntradas As String
        Dim cantidadAnterior As Decimal
        Dim cantidadRestante As Decimal
        Dim cantidadAfectada As Decimal
        ' salir ends the entry loop once the lot is covered. desde, hasta and conteo hold the loop
        ' bounds and step, which the costing method sets so UEPS can walk the entries backwards.
        Dim salir As Boolean
        Dim desde As Integer
        Dim hasta As Integer
        Dim conteo As Integer
        Dim drEntrada As DataRow
        Dim drDetalle As DataRow
        Dim drDetalleExtra As DataRow
        ' First and last positive-stock prices found when the remaining entries are rescanned
        ' after all lots. Both are sent in the update commands.
        Dim primerPrecio As Decimal
        Dim ultimoPrecio As Decimal

        'Numeros de serie:
        Dim consultaSeries As String
        ' Sort fragments appended to the serial query. The costing method picks one, and UEPS
        ' takes a different fragment from the other methods.
        Dim ordenSeries As String
        Dim ordenDocumento As String
        ' cantidadSerie counts the serials gathered for the detail row being built and returns to
        ' zero after each row is written. contador counts every serial taken and stops the loop at
        ' cantidad.
        Dim cantidadSerie As Integer
        Dim contador As Integer
        Dim drSerie As DataRow
        Dim drEntradaSerie As DataRow
        Dim cantidadRestanteSerie As Decimal
        Dim drDetalleSerie As DataRow
        ' Concatenation of the fragments BuildIdentifierString returns for each identifier of one
        ' detail row, passed to GuardarIdentificador in a single call.
        Dim cadenaIdentificadores As String
        Dim drIdentificador As DataRow
        Dim identificador As celNumeroIdentificador
        Dim primerPrecioSerie As Decimal
        Dim ultimoPrecioSerie As Decimal

        'Entradas sin identificadores:
        Dim consultaGeneral As String
        Dim cantidadAnteriorGeneral As Decimal
        ' Quantity still to cover on the plain entry path. It starts at cantidad and falls as each
        ' entry is consumed.
        Dim cantidadPendiente As Decimal
        Dim cantidadAfectadaGeneral As Decimal
        Dim salirGeneral As Boolean
        Dim desdeGeneral As Integer
        Dim hastaGeneral As Integer
        Dim conteoGeneral As Integer
        Dim drEntradaGeneral As DataRow
        Dim drDetalleGeneral As DataRow
        ' Entry rows re-read from the in-memory table through DataTable.Select after consumption,
        ' for the closing price scan of the plain entry path.
        Dim drsOrdenadas() As DataRow
        Dim primerPrecioGeneral As Decimal
        Dim ultimoPrecioGeneral As Decimal
        Dim drDetalleFaltante As DataRow

        ' The variables passed here are the ones the rest of the method reads for the cost-record
        ' keys, the warehouse average, general average and last costs, and the warehouse and
        ' general stock as of fecha. Nothing below reads them before this call.
        LoadPeriodBalance(indiceCostoAlmacen, indiceCostoGeneral, indiceProducto, indiceAlmacen, fecha, costoPromedio, costoPromedioAlmacen, ultimoCosto, existencia, existenciaGeneral, indiceMovimientoInventario)
        ' existencia is lowered with every detail row, so the stock as loaded is copied here
        ' first. The average recalculation at the end divides by the starting stock minus the
        ' whole outflow. Example: a starting warehouse stock of 10 less an outflow of 4 leaves a
        ' divisor of 6.
        existenciaAlmacenInicial = existencia
        existenciaGeneralInicial = existenciaGeneral
        ' The ByRef collection is emptied so that, on return, it holds only identifiers gathered
        ' during this call.
        identificadoresAfectados.Clear()

        ' Lot branch. Each lot in seriesLotes finds or creates its lot row, consumes entries for
        ' its own quantity, and writes a remainder row if the entries do not cover it. The cost
        ' records are updated once, after all lots.
        If logInsertarIdentificador Then
            cantidadTotalLotes = 0D
            For Each lote As celSerieLotePedimento In seriesLotes
                ' Reset before each lot, so the lot's key comes only from its own row, read after
                ' the save below.
                indiceSerieLote = 0
                cantidadAsignadaPrevia = cantidadAsignada
                ' Looks up the lot row by product together with NumeroSerie, NumeroLote and
                ' NumeroPedimento. Each text value passes through EscapeLotLiteral, so quotes or
                ' backslashes in entered numbers are escaped, and a null or empty number is joined
                ' as an empty string.
                Using dtLote As DataTable = QueryNamed(ResourceStringDecoder.GetString(1884957265) & indiceProducto _
                    & ResourceStringDecoder.GetString(1884953421) & EscapeLotLiteral(lote.NumeroSerie) _
                    & ResourceStringDecoder.GetString(1884957197) & EscapeLotLiteral(lote.NumeroLote) _
                    & ResourceStringDecoder.GetString(1884957665) & EscapeLotLiteral(lote.NumeroPedimento) _
                    & ResourceStringDecoder.GetString(1884954306), ResourceStringDecoder.GetString(1884957685), True, False)
                    ' No stored lot matches, so a new row is added and SetColumnDefaults runs on
                    ' it. The lot's own values are copied in only after that, so these assignments
                    ' take precedence over any defaults for the same columns.
                    If dtLote.Rows.Count = 0 Then
                        drLote = dtLote.NewRow
                        dtLote.Rows.Add(drLote)
                        SetColumnDefaults(dtLote, drLote)
                        drLote(ResourceStringDecoder.GetString(1884948637)) = indiceProducto
                        drLote(ResourceStringDecoder.GetString(1884949251)) = lote.NumeroSerie
                        drLote(ResourceStringDecoder.GetString(1884948583)) = lote.NumeroLote
                        ' Each lot date is written twice. It goes once as given, with its time,
                        ' and once truncated to midnight by .Date, into a separate column.
                        drLote(ResourceStringDecoder.GetString(1884949261)) = lote.FechaCaducidad
                        drLote(ResourceStringDecoder.GetString(1884950365)) = lote.FechaCaducidad.Date
                        drLote(ResourceStringDecoder.GetString(1884948660)) = lote.FechaFabricacion
                        drLote(ResourceStringDecoder.GetString(1884948593)) = lote.FechaFabricacion.Date
                        drLote(ResourceStringDecoder.GetString(1884952821)) = lote.NumeroPedimento
                        drLote(ResourceStringDecoder.GetString(1884952096)) = lote.Aduana
                        drLote(ResourceStringDecoder.GetString(1884949425)) = lote.FechaPedimento
                        drLote(ResourceStringDecoder.GetString(1884950311)) = lote.FechaPedimento.Date
                        drLote(ResourceStringDecoder.GetString(1884949403)) = lote.TipoCambio
                        drLote(ResourceStringDecoder.GetString(1884949393)) = lote.NumeroAduana
                        ' The new lot row also records the inventory movement that created it and
                        ' the lot's identifier and location.
                        drLote(ResourceStringDecoder.GetString(1884957638)) = indiceMovimientoInventario
                        drLote(ResourceStringDecoder.GetString(1884957648)) = lote.NumeroIdentificador.Identificador
                        drLote(ResourceStringDecoder.GetString(1884957658)) = lote.NumeroIdentificador.IndiceUbicacion
                    Else
                        ' An existing lot row is reused. Unless the caller already captured
                        ' identifiers, the lot object takes its identifier and location from the
                        ' stored row, so the serial-number command further down sends those stored
                        ' values.
                        drLote = dtLote.Rows(0)
                        If Not identificadoresCapturados Then
                            lote.NumeroIdentificador.Identificador = CLng(drLote(ResourceStringDecoder.GetString(1884957648)))
                            lote.NumeroIdentificador.IndiceUbicacion = CLng(drLote(ResourceStringDecoder.GetString(1884957658)))
                        End If
                    End If
                    ' The lot row is saved before its key column is read into indiceSerieLote,
                    ' which every detail row of this lot stores.
                    ResolveSave(ResourceStringDecoder.GetString(1884957685), True)
                    indiceSerieLote = CLng(drLote(ResourceStringDecoder.GetString(1884948574)))
                    drLote = Nothing
                End Using

                consultaEntradas = String.Empty
                ' The entries to consume are chosen in one of three ways. The lot's known entry
                ' movement is used when present. Otherwise LocalizarIndiceMovimientoEntrada is
                ' asked for one, which is also stored back on the lot. When none is found, all
                ' entries of indiceDocumentoOrigen for this product and warehouse are used.
                If lote.IndiceMovimientoEntrada = 0 Then
                    lote.IndiceMovimientoEntrada = LocalizarIndiceMovimientoEntrada(lote, indiceProducto)
                    If lote.IndiceMovimientoEntrada > 0 Then
                        consultaEntradas = ResourceStringDecoder.GetString(1884957143) & lote.IndiceMovimientoEntrada
                    Else
                        consultaEntradas = ResourceStringDecoder.GetString(1884957078) & indiceDocumentoOrigen _
                            & ResourceStringDecoder.GetString(1884957002) & indiceProducto _
                            & ResourceStringDecoder.GetString(1884950450) & indiceAlmacen _
                            & ResourceStringDecoder.GetString(1884956941)
                    End If
                Else
                    consultaEntradas = ResourceStringDecoder.GetString(1884957143) & lote.IndiceMovimientoEntrada
                End If

                Using dtEntradas As DataTable = QueryNamed(consultaEntradas, ResourceStringDecoder.GetString(1884956352), False, False)
                    cantidadAnterior = 0D
                    ' cantidadRestante starts at this lot's own quantity, not at cantidad, so each
                    ' lot is consumed separately from the others.
                    cantidadRestante = lote.Cantidad
                    cantidadAfectada = 0D
                    salir = False
                    ' UEPS walks the entry rows from last to first with step -1, and every other
                    ' listed method walks them first to last. Any other method value only shows a
                    ' message.
                    Select Case metodoCosteo
                        Case prMetodoCosteo.PEPS, prMetodoCosteo.CostoPromedio, prMetodoCosteo.CostoPromedioAlmacen, prMetodoCosteo.UltimoCosto, prMetodoCosteo.CostoFijo, prMetodoCosteo.Servicio
                            desde = 0
                            hasta = dtEntradas.Rows.Count - 1
                            conteo = 1
                        Case prMetodoCosteo.UEPS
                            desde = dtEntradas.Rows.Count - 1
                            hasta = 0
                            conteo = -1
                        Case Else
                            MsgBox(ResourceStringDecoder.GetString(1884956377))
                    End Select

                    ' Each entry either covers the rest of the lot or is used up. Example: with 6
                    ' needed, an entry holding 4 gives 4 - 6 = -2, so all 4 are taken, the entry
                    ' is zeroed and 2 remain. A next entry holding 5 gives 5 - 2 = 3, so 2 are
                    ' taken, 3 stay on it and the loop stops.
                    For indiceFila As Integer = desde To hasta Step conteo
                        drEntrada = dtEntradas.Rows(indiceFila)
                        cantidadAnterior = CDec(drEntrada(ResourceStringDecoder.GetString(1884952821))) - cantidadRestante
                        ' The 0.1 tolerance lets an entry that exceeds the need by up to 0.1 be
                        ' emptied completely. Example: 6 needed from an entry holding 6.05 gives
                        ' 0.05, so all 6.05 are taken. cantidadRestante becomes -0.05, which is
                        ' below 0.1, and is reset to 0 to end the loop.
                        If cantidadAnterior <= 0.1D Then
                            cantidadRestante -= CDec(drEntrada(ResourceStringDecoder.GetString(1884952821)))
                            cantidadAfectada = CDec(drEntrada(ResourceStringDecoder.GetString(1884952821)))
                            drEntrada(ResourceStringDecoder.GetString(1884952821)) = 0D
                            drEntrada(ResourceStringDecoder.GetString(1884957520)) = 0
                            If cantidadRestante < 0.1D Then
                                cantidadRestante = 0D
                                salir = True
                            End If
                        Else
                            cantidadAfectada = cantidadRestante
                            ' Partial use: the entry keeps its surplus, rounded to six places, and
                            ' is the last entry this lot touches.
                            drEntrada(ResourceStringDecoder.GetString(1884952821)) = Math.Round(cantidadAnterior, 6)
                            salir = True
                        End If

                        ' One detail row per entry touched. It is added to the table at once so
                        ' that, if nothing is taken from this entry, it can be removed again
                        ' before the save.
                        Using dtDetalle As DataTable = QueryNamed(ResourceStringDecoder.GetString(1884957604), ResourceStringDecoder.GetString(1884957685), True, False)
                            drDetalle = dtDetalle.NewRow
                            dtDetalle.Rows.Add(drDetalle)
                            drDetalle(ResourceStringDecoder.GetString(1884948637)) = indiceEmpresa
                            drDetalle(ResourceStringDecoder.GetString(1884947148)) = indiceMovimiento
                            drDetalle(ResourceStringDecoder.GetString(1884957578)) = indiceProducto
                            drDetalle(ResourceStringDecoder.GetString(1884957588)) = indiceAlmacen
                            ' A document cost, when requested, overrides the costing method.
                            ' Otherwise the averaging, fixed-cost and last-cost methods use values
                            ' loaded at the start, while PEPS and UEPS copy the consumed entry's
                            ' own price unrounded.
                            If Not usarCostoDocumento Then
                                Select Case metodoCosteo
                                    Case prMetodoCosteo.CostoPromedioAlmacen
                                        drDetalle(ResourceStringDecoder.GetString(1884950365)) = Math.Round(costoPromedioAlmacen, 6)
                                    Case prMetodoCosteo.CostoPromedio
                                        drDetalle(ResourceStringDecoder.GetString(1884950365)) = Math.Round(costoPromedio, 6)
                                    Case prMetodoCosteo.Servicio, prMetodoCosteo.CostoFijo
                                        drDetalle(ResourceStringDecoder.GetString(1884950365)) = Math.Round(costoFijo, 6)
                                    Case prMetodoCosteo.UEPS, prMetodoCosteo.PEPS
                                        drDetalle(ResourceStringDecoder.GetString(1884950365)) = CDec(drEntrada(ResourceStringDecoder.GetString(1884950365)))
                                    Case prMetodoCosteo.UltimoCosto
                                        drDetalle(ResourceStringDecoder.GetString(1884950365)) = Math.Round(ultimoCosto, 6)
                                End Select
                            Else
                                drDetalle(ResourceStringDecoder.GetString(1884950365)) = Math.Round(costoDocumento, 6)
                            End If
                            ' Quantities and costs written here are rounded to six decimal places,
                            ' as are the surplus and running stock values elsewhere in the method.
                            drDetalle(ResourceStringDecoder.GetString(1884948660)) = Math.Round(cantidadAfectada, 6)
                            drDetalle(ResourceStringDecoder.GetString(1884957598)) = partida
                            drDetalle(ResourceStringDecoder.GetString(1884952821)) = 0
                            drDetalle(ResourceStringDecoder.GetString(1884952096)) = 2
                            drDetalle(ResourceStringDecoder.GetString(1884957762)) = indiceCostoAlmacen
                            drDetalle(ResourceStringDecoder.GetString(1884957544)) = indiceCostoGeneral
                            ' The movement date is stored several ways: as a date, as
                            ' AppUtilities.FormatShortDate text, in full, and as separate month
                            ' and year values.
                            drDetalle(ResourceStringDecoder.GetString(1884949403)) = fecha.Date
                            drDetalle(ResourceStringDecoder.GetString(1884949393)) = AppUtilities.FormatShortDate(fecha)
                            drDetalle(ResourceStringDecoder.GetString(1884957554)) = fecha
                            drDetalle(ResourceStringDecoder.GetString(1884957648)) = tipoObjeto
                            drDetalle(ResourceStringDecoder.GetString(1884957564)) = fecha.Month
                            drDetalle(ResourceStringDecoder.GetString(1884957510)) = fecha.Year
                            drDetalle(ResourceStringDecoder.GetString(1884957520)) = 0
                            ' Running stock after this row. Example: stock 20 before the outflow,
                            ' followed by rows of 4 and 2, stores 16 on the first row and 14 on
                            ' the second, because existencia is lowered right after each row.
                            drDetalle(ResourceStringDecoder.GetString(1884957530)) = Math.Round(existencia - cantidadAfectada, 6)
                            drDetalle(ResourceStringDecoder.GetString(1884957476)) = indiceSerieLote
                            drDetalle(ResourceStringDecoder.GetString(1884957486)) = 0D
                            drDetalle(ResourceStringDecoder.GetString(1884957496)) = lote.Indice
                            existencia -= cantidadAfectada
                            ' The amount uses the entry's price whatever price the detail row
                            ' carries. The returned mean therefore reflects entry prices for every
                            ' method except fixed cost and service.
                            importeCosto += CDec(drEntrada(ResourceStringDecoder.GetString(1884950365))) * cantidadAfectada
                            cantidadAsignada += cantidadAfectada
                            ' Only a row with quantity is saved and linked. An entry holding
                            ' nothing yields a zero row, which is removed, and the table is saved
                            ' without it.
                            If cantidadAfectada > 0 Then
                                ResolveSave(ResourceStringDecoder.GetString(1884957685), True)
                                If lote.IndiceMovimientoEntrada = 0 Then
                                    lote.IndiceMovimientoEntrada = LocalizarIndiceMovimientoEntrada(lote, indiceProducto)
                                End If
                                ' The detail row's key is read after its save. UEPS passes 2 as
                                ' the direction byte and every other method passes 1. The quantity
                                ' is converted with CInt, which rounds to the nearest integer with
                                ' ties to even, so 2.5 becomes 2 and 3.5 becomes 4.
                                LoadIdentifierFragments(CLng(drEntrada(ResourceStringDecoder.GetString(1884948574))), CInt(cantidadAfectada), CByte(IIf(metodoCosteo = prMetodoCosteo.UEPS, 2, 1)), CLng(drDetalle(ResourceStringDecoder.GetString(1884948574))), partida, identificadoresAfectados, Nothing, identificadoresCapturados)
                                ' For a lot that handles serial numbers and has an identifier, a
                                ' command is sent that is built from the identifier, its location
                                ' and the lot's index.
                                If lote.ManejaNumeroSerie = 1 And lote.NumeroIdentificador.Identificador > 0 Then
                                    ExecuteCommand(ResourceStringDecoder.GetString(1884956875) & lote.NumeroIdentificador.Identificador _
                                        & ResourceStringDecoder.GetString(1884956840) & lote.NumeroIdentificador.IndiceUbicacion _
                                        & ResourceStringDecoder.GetString(1884950910) & lote.Indice _
                                        & ResourceStringDecoder.GetString(1884949452), False)
                                End If
                                ' When no entry movement can be found for the lot even after the
                                ' lookup, a command links the new detail row's key to the lot's
                                ' index instead.
                                If lote.IndiceMovimientoEntrada = 0 Then
                                    ExecuteCommand(ResourceStringDecoder.GetString(1884957442) & CLng(drDetalle(ResourceStringDecoder.GetString(1884948574))) _
                                        & ResourceStringDecoder.GetString(1884950910) & lote.Indice _
                                        & ResourceStringDecoder.GetString(1884949452), False)
                                End If
                            Else
                                dtDetalle.Rows.Remove(drDetalle)
                                ResolveSave(ResourceStringDecoder.GetString(1884957685), True)
                            End If
                        End Using
                        ' salir is tested after the row is written, so the last, partly used entry
                        ' still gets its detail row.
                        If salir Then Exit For
                    Next indiceFila

                    ' The entries table is saved once per lot, after all its consumed rows have
                    ' been changed.
                    Guardar(ResourceStringDecoder.GetString(1884956352), True)

                    'Agregamos Nuevo registro si sobra cantidad:
                    If lote.Cantidad - (cantidadAsignada - cantidadAsignadaPrevia) > 0 Then
                        Using dtDetalleExtra As DataTable = QueryNamed(ResourceStringDecoder.GetString(1884957604), ResourceStringDecoder.GetString(1884957685), True, False)
                            drDetalleExtra = dtDetalleExtra.NewRow
                            drDetalleExtra(ResourceStringDecoder.GetString(1884948637)) = indiceEmpresa
                            drDetalleExtra(ResourceStringDecoder.GetString(1884947148)) = indiceMovimiento
                            drDetalleExtra(ResourceStringDecoder.GetString(1884957578)) = indiceProducto
                            drDetalleExtra(ResourceStringDecoder.GetString(1884957588)) = indiceAlmacen
                            drDetalleExtra(ResourceStringDecoder.GetString(1884950365)) = Math.Round(ultimoCosto, 6)
                            ' Same remainder as the test above. Example: a lot of 5 with 3
                            ' assigned from entries writes 5 - 3 = 2 here.
                            drDetalleExtra(ResourceStringDecoder.GetString(1884948660)) = Math.Round(lote.Cantidad - (cantidadAsignada - cantidadAsignadaPrevia), 6)
                            drDetalleExtra(ResourceStringDecoder.GetString(1884957598)) = partida
                            drDetalleExtra(ResourceStringDecoder.GetString(1884952821)) = 0
                            drDetalleExtra(ResourceStringDecoder.GetString(1884952096)) = 2
                            drDetalleExtra(ResourceStringDecoder.GetString(1884957762)) = indiceCostoAlmacen
                            drDetalleExtra(ResourceStringDecoder.GetString(1884957544)) = indiceCostoGeneral
                            drDetalleExtra(ResourceStringDecoder.GetString(1884949403)) = fecha.Date
                            drDetalleExtra(ResourceStringDecoder.GetString(1884949393)) = AppUtilities.FormatShortDate(fecha)
                            drDetalleExtra(ResourceStringDecoder.GetString(1884957554)) = fecha
                            drDetalleExtra(ResourceStringDecoder.GetString(1884957648)) = tipoObjeto
                            drDetalleExtra(ResourceStringDecoder.GetString(1884957564)) = fecha.Month
                            drDetalleExtra(ResourceStringDecoder.GetString(1884957510)) = fecha.Year
                            drDetalleExtra(ResourceStringDecoder.GetString(1884957520)) = 0
                            ' The stored running stock subtracts the remainder, but existencia
                            ' itself is left unchanged for the next lot.
                            drDetalleExtra(ResourceStringDecoder.GetString(1884957530)) = Math.Round(existencia - (lote.Cantidad - (cantidadAsignada - cantidadAsignadaPrevia)), 6)
                            drDetalleExtra(ResourceStringDecoder.GetString(1884957476)) = indiceSerieLote
                            drDetalleExtra(ResourceStringDecoder.GetString(1884957486)) = 0D
                            drDetalleExtra(ResourceStringDecoder.GetString(1884957496)) = lote.Indice
                            ' This row is added to its table only after its columns are set,
                            ' without SetColumnDefaults, and is then saved with Guardar.
                            dtDetalleExtra.Rows.Add(drDetalleExtra)
                            Guardar(ResourceStringDecoder.GetString(1884957685), True)
                        End Using
                    End If
                    ' Adds the requested lot quantity, including any remainder, so the update
                    ' commands send the full requested total rather than the amount the entries
                    ' covered.
                    cantidadTotalLotes += lote.Cantidad
                End Using
            Next lote

            ' Rescans the entries still holding stock after the lots were consumed, in the query's
            ' row order. The amounts sum price times quantity, and the warehouse amount counts
            ' only rows in indiceAlmacen.
            importeAlmacen = 0D
            importeGeneral = 0D
            primerPrecio = 0D
            ultimoPrecio = 0D
            Using dtExistencias As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884956300) & indiceProducto _
                & ResourceStringDecoder.GetString(1884950450) & indiceAlmacen _
                & ResourceStringDecoder.GetString(1884956194), True)
                For Each drExistencia As DataRow In dtExistencias.Rows
                    If CDec(drExistencia(ResourceStringDecoder.GetString(1884952821))) > 0 Then
                        ' The test is primerPrecio = 0, so a leading zero price does not stick.
                        ' Example: stocked rows priced 0, 8 and 11 leave primerPrecio 8 and
                        ' ultimoPrecio 11.
                        If primerPrecio = 0 Then
                            primerPrecio = CDec(drExistencia(ResourceStringDecoder.GetString(1884950365)))
                        End If
                        ultimoPrecio = CDec(drExistencia(ResourceStringDecoder.GetString(1884950365)))
                        If CLng(drExistencia(ResourceStringDecoder.GetString(1884957588))) = indiceAlmacen Then
                            importeAlmacen += CDec(drExistencia(ResourceStringDecoder.GetString(1884950365))) * CDec(drExistencia(ResourceStringDecoder.GetString(1884952821)))
                        End If
                        importeGeneral += CDec(drExistencia(ResourceStringDecoder.GetString(1884950365))) * CDec(drExistencia(ResourceStringDecoder.GetString(1884952821)))
                    End If
                Next
            End Using

            ' Three cases follow. With neither flag set, or with sinRecalcularCostos set, the same
            ' two commands are sent, one per cost record, carrying the lot total and the first and
            ' last prices. With only recalcularPromedios set, new averages are computed and added
            ' to the commands.
            If Not sinRecalcularCostos And Not recalcularPromedios Then
                ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidadTotalLotes _
                    & ResourceStringDecoder.GetString(1884956656) & primerPrecio _
                    & ResourceStringDecoder.GetString(1884956671) & ultimoPrecio _
                    & ResourceStringDecoder.GetString(1884950910) & indiceCostoAlmacen _
                    & ResourceStringDecoder.GetString(1884949452), False)
                ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidadTotalLotes _
                    & ResourceStringDecoder.GetString(1884956656) & primerPrecio _
                    & ResourceStringDecoder.GetString(1884956671) & ultimoPrecio _
                    & ResourceStringDecoder.GetString(1884950910) & indiceCostoGeneral _
                    & ResourceStringDecoder.GetString(1884949452), False)
            ElseIf Not sinRecalcularCostos And recalcularPromedios Then
                ' New average after removing the outflow at the document cost. Example: warehouse
                ' stock 10 at average 12 with 4 leaving at cost 9 gives (-36 + 120) / 6 = 14. The
                ' test uses warehouse stock only, and when nothing would remain the averages are
                ' not sent.
                If existenciaAlmacenInicial - cantidadTotalLotes > 0 Then
                    costoPromedioAlmacen = (-(cantidadTotalLotes * costoDocumento) + existenciaAlmacenInicial * costoPromedioAlmacen) / (existenciaAlmacenInicial - cantidadTotalLotes)
                    ' The general average removes the same amount from the general stock and
                    ' general average.
                    costoPromedio = (-(cantidadTotalLotes * costoDocumento) + existenciaGeneralInicial * costoPromedio) / (existenciaGeneralInicial - cantidadTotalLotes)
                    ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidadTotalLotes _
                        & ResourceStringDecoder.GetString(1884956656) & primerPrecio _
                        & ResourceStringDecoder.GetString(1884956671) & ultimoPrecio _
                        & ResourceStringDecoder.GetString(1884956622) & costoPromedioAlmacen _
                        & ResourceStringDecoder.GetString(1884950910) & indiceCostoAlmacen _
                        & ResourceStringDecoder.GetString(1884949452), False)
                    ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidadTotalLotes _
                        & ResourceStringDecoder.GetString(1884956656) & primerPrecio _
                        & ResourceStringDecoder.GetString(1884956671) & ultimoPrecio _
                        & ResourceStringDecoder.GetString(1884956622) & costoPromedio _
                        & ResourceStringDecoder.GetString(1884950910) & indiceCostoGeneral _
                        & ResourceStringDecoder.GetString(1884949452), False)
                Else
                    ' No warehouse stock would remain, so the plain commands are sent without an
                    ' average.
                    ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidadTotalLotes _
                        & ResourceStringDecoder.GetString(1884956656) & primerPrecio _
                        & ResourceStringDecoder.GetString(1884956671) & ultimoPrecio _
                        & ResourceStringDecoder.GetString(1884950910) & indiceCostoAlmacen _
                        & ResourceStringDecoder.GetString(1884949452), False)
                    ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidadTotalLotes _
                        & ResourceStringDecoder.GetString(1884956656) & primerPrecio _
                        & ResourceStringDecoder.GetString(1884956671) & ultimoPrecio _
                        & ResourceStringDecoder.GetString(1884950910) & indiceCostoGeneral _
                        & ResourceStringDecoder.GetString(1884949452), False)
                End If
            Else
                ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidadTotalLotes _
                    & ResourceStringDecoder.GetString(1884956656) & primerPrecio _
                    & ResourceStringDecoder.GetString(1884956671) & ultimoPrecio _
                    & ResourceStringDecoder.GetString(1884950910) & indiceCostoAlmacen _
                    & ResourceStringDecoder.GetString(1884949452), False)
                ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidadTotalLotes _
                    & ResourceStringDecoder.GetString(1884956656) & primerPrecio _
                    & ResourceStringDecoder.GetString(1884956671) & ultimoPrecio _
                    & ResourceStringDecoder.GetString(1884950910) & indiceCostoGeneral _
                    & ResourceStringDecoder.GetString(1884949452), False)
            End If
        Else
            ' Serial costing by location. Serial rows for the warehouse, product and location are
            ' read in the method's order, and each row stands for one unit.
            If indiceUbicacion > 0 Then
                'Costeo por numeros de serie:
                consultaSeries = String.Empty
                If Not usarCostoDocumento Then
                    ordenSeries = String.Empty
                    Select Case metodoCosteo
                        Case prMetodoCosteo.Servicio, prMetodoCosteo.CostoPromedio, prMetodoCosteo.CostoPromedioAlmacen, prMetodoCosteo.UltimoCosto, prMetodoCosteo.PEPS, prMetodoCosteo.CostoFijo
                            ordenSeries = ResourceStringDecoder.GetString(1884956637)
                        Case prMetodoCosteo.UEPS
                            ordenSeries = ResourceStringDecoder.GetString(1884956550)
                    End Select
                    consultaSeries = ResourceStringDecoder.GetString(1884956537) & indiceAlmacen _
                        & ResourceStringDecoder.GetString(1884952397) & indiceProducto _
                        & ResourceStringDecoder.GetString(1884955861) & indiceUbicacion _
                        & ResourceStringDecoder.GetString(1884955817) & ordenSeries
                Else
                    ordenDocumento = String.Empty
                    Select Case metodoCosteo
                        Case prMetodoCosteo.Servicio, prMetodoCosteo.CostoPromedio, prMetodoCosteo.CostoPromedioAlmacen, prMetodoCosteo.UltimoCosto, prMetodoCosteo.PEPS, prMetodoCosteo.CostoFijo
                            ordenDocumento = ResourceStringDecoder.GetString(1884955839)
                        Case prMetodoCosteo.UEPS
                            ordenDocumento = ResourceStringDecoder.GetString(1884955760)
                    End Select
                    ' With the document cost, the serial query is also limited to
                    ' indiceDocumentoOrigen and uses its own pair of sort fragments.
                    consultaSeries = ResourceStringDecoder.GetString(1884955691) & indiceDocumentoOrigen _
                        & ResourceStringDecoder.GetString(1884956135) & indiceAlmacen _
                        & ResourceStringDecoder.GetString(1884952397) & indiceProducto _
                        & ResourceStringDecoder.GetString(1884955861) & indiceUbicacion _
                        & ResourceStringDecoder.GetString(1884955817) & ordenDocumento
                End If

                Using dtSeries As DataTable = FillDataTable(consultaSeries, True)
                    ' Too few serial rows to cover cantidad sends the outflow to plain entry
                    ' costing. The row count is compared with the Decimal quantity, so 3 rows
                    ' against 3.5 also falls back. The jump comes before indicesIdentificador is
                    ' reset, so the entry path then receives the caller's array.
                    If dtSeries.Rows.Count < cantidad Then GoTo CosteoPorEntradas
                    cantidadSerie = 0
                    contador = 0
                    ' The array is replaced only locally; since it was passed ByVal, the caller
                    ' still holds its own array. It collects the identifier keys for the detail
                    ' row being built.
                    indicesIdentificador = New Long() {}
                    For indiceFilaSerie As Integer = 0 To dtSeries.Rows.Count - 1
                        drSerie = dtSeries.Rows(indiceFilaSerie)
                        cantidadSerie += 1
                        contador += 1
                        ' ReDim Preserve grows the array by one slot per serial row, and the new
                        ' key goes into the last slot.
                        ReDim Preserve indicesIdentificador(indicesIdentificador.Length)
                        indicesIdentificador(indicesIdentificador.Length - 1) = CLng(drSerie(ResourceStringDecoder.GetString(1884956010)))
                        ' Each serial row re-reads its own entry by key and uses Rows(0) of the
                        ' result.
                        Using dtEntradaSerie As DataTable = QueryNamed(ResourceStringDecoder.GetString(1884957143) & CLng(drSerie(ResourceStringDecoder.GetString(1884948574))), ResourceStringDecoder.GetString(1884956352), True, False)
                            cantidadRestanteSerie = 0D
                            drEntradaSerie = dtEntradaSerie.Rows(0)
                            ' Each serial uses one unit of its entry. The same 0.1 tolerance
                            ' applies: an entry holding 1.05 is emptied, since 1.05 - 1 = 0.05.
                            cantidadRestanteSerie = CDec(drEntradaSerie(ResourceStringDecoder.GetString(1884952821))) - 1D
                            If cantidadRestanteSerie <= 0.1D Then
                                ' With sinAfectarExistencias, entry rows keep their quantities,
                                ' although the detail rows, identifiers and returned cost are
                                ' still produced.
                                If Not sinAfectarExistencias Then
                                    drEntradaSerie(ResourceStringDecoder.GetString(1884952821)) = 0D
                                    drEntradaSerie(ResourceStringDecoder.GetString(1884957520)) = 0
                                End If
                            ElseIf Not sinAfectarExistencias Then
                                drEntradaSerie(ResourceStringDecoder.GetString(1884952821)) = Math.Round(cantidadRestanteSerie, 6)
                            End If

                            ' Serials are grouped into one detail row until a break. A break comes
                            ' when the entry is used up, the requested count is reached, the table
                            ' ends, or the next serial row belongs to another entry. Example: rows
                            ' for entries A, A and B with cantidad 3 give a row of 2 for A at the
                            ' second serial and a row of 1 for B at the third.
                            If cantidadRestanteSerie <= 0.1D Or contador = CInt(cantidad) Or indiceFilaSerie = dtSeries.Rows.Count - 1 Or (indiceFilaSerie + 1 < dtSeries.Rows.Count AndAlso CLng(dtSeries.Rows(indiceFilaSerie + 1)(ResourceStringDecoder.GetString(1884948574))) <> CLng(drSerie(ResourceStringDecoder.GetString(1884948574)))) Then
                                Using dtDetalleSerie As DataTable = QueryNamed(ResourceStringDecoder.GetString(1884957604), ResourceStringDecoder.GetString(1884957685), True, False)
                                    drDetalleSerie = dtDetalleSerie.NewRow
                                    dtDetalleSerie.Rows.Add(drDetalleSerie)
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884948637)) = indiceEmpresa
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884947148)) = indiceMovimiento
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884957578)) = indiceProducto
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884957588)) = indiceAlmacen
                                    If Not usarCostoDocumento Then
                                        Select Case metodoCosteo
                                            Case prMetodoCosteo.CostoPromedioAlmacen
                                                drDetalleSerie(ResourceStringDecoder.GetString(1884950365)) = Math.Round(costoPromedioAlmacen, 6)
                                            Case prMetodoCosteo.CostoPromedio
                                                drDetalleSerie(ResourceStringDecoder.GetString(1884950365)) = Math.Round(costoPromedio, 6)
                                            Case prMetodoCosteo.Servicio, prMetodoCosteo.CostoFijo
                                                drDetalleSerie(ResourceStringDecoder.GetString(1884950365)) = Math.Round(costoFijo, 6)
                                            Case prMetodoCosteo.UEPS, prMetodoCosteo.PEPS
                                                ' Under PEPS and UEPS the detail row takes the price
                                                ' of the entry read for the serial that closed the
                                                ' group.
                                                drDetalleSerie(ResourceStringDecoder.GetString(1884950365)) = CDec(drEntradaSerie(ResourceStringDecoder.GetString(1884950365)))
                                            Case prMetodoCosteo.UltimoCosto
                                                drDetalleSerie(ResourceStringDecoder.GetString(1884950365)) = Math.Round(ultimoCosto, 6)
                                        End Select
                                    Else
                                        drDetalleSerie(ResourceStringDecoder.GetString(1884950365)) = Math.Round(costoDocumento, 6)
                                    End If
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884948660)) = Math.Round(CDec(cantidadSerie), 6)
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884957598)) = partida
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884952821)) = 0
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884952096)) = 2
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884957762)) = indiceCostoAlmacen
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884957544)) = indiceCostoGeneral
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884949403)) = fecha.Date
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884949393)) = AppUtilities.FormatShortDate(fecha)
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884957554)) = fecha
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884957648)) = tipoObjeto
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884957564)) = fecha.Month
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884957510)) = fecha.Year
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884957520)) = 0
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884957530)) = Math.Round(existencia - cantidadSerie, 6)
                                    ' The lot columns are 0 on this path, where the lot path
                                    ' writes the lot key and the lot index.
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884957476)) = 0
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884957486)) = 0D
                                    drDetalleSerie(ResourceStringDecoder.GetString(1884957496)) = 0
                                    existencia -= cantidadSerie
                                    cantidadAsignada += cantidadSerie
                                    ' The amount uses that same entry's price times the group
                                    ' size.
                                    importeCosto += CDec(drEntradaSerie(ResourceStringDecoder.GetString(1884950365))) * cantidadSerie
                                    ResolveSave(ResourceStringDecoder.GetString(1884957685), True)
                                    ' Unless the caller captured identifiers, each key gathered
                                    ' for this row is handled in turn. Two columns of its
                                    ' identifier row are set to 0, and the row is wrapped in a
                                    ' celNumeroIdentificador that is added to
                                    ' identificadoresAfectados. Each key also yields a fragment
                                    ' built with the detail row's key. All fragments are stored
                                    ' with one GuardarIdentificador call.
                                    If Not identificadoresCapturados Then
                                        cadenaIdentificadores = String.Empty
                                        For Each indiceIdentificador As Long In indicesIdentificador
                                            Using dtIdentificador As DataTable = QueryNamed(ResourceStringDecoder.GetString(1884955972) & indiceIdentificador, ResourceStringDecoder.GetString(1884955912), True, False)
                                                drIdentificador = dtIdentificador.Rows(0)
                                                drIdentificador(ResourceStringDecoder.GetString(1884949261)) = 0
                                                drIdentificador(ResourceStringDecoder.GetString(1884952821)) = 0
                                                identificador = New celNumeroIdentificador(CLng(drIdentificador(ResourceStringDecoder.GetString(1884949251))), CLng(drIdentificador(ResourceStringDecoder.GetString(1884957598))))
                                                cadenaIdentificadores &= BuildIdentifierString(indiceMovimientoInventario, indiceProducto, identificador, CLng(drDetalleSerie(ResourceStringDecoder.GetString(1884948574))), partida, 2, 1)
                                                identificadoresAfectados.Add(identificador)
                                                drIdentificador = Nothing
                                                ResolveSave(ResourceStringDecoder.GetString(1884955912), True)
                                            End Using
                                        Next
                                        GuardarIdentificador(cadenaIdentificadores)
                                    End If
                                End Using
                                ' Group counters start over for the next detail row.
                                cantidadSerie = 0
                                indicesIdentificador = New Long() {}
                            End If
                            ' The entry table is saved on every serial row, not only at the end of
                            ' a group, before the next serial row reads its entry again.
                            Guardar(ResourceStringDecoder.GetString(1884956352), True)
                        End Using
                        ' contador reaching cantidad ends the loop even when more serial rows
                        ' exist. CInt rounds, so a cantidad of 2.5 stops at 2 serials.
                        If contador >= CInt(cantidad) Then Exit For
                    Next indiceFilaSerie

                    ' Same rescan of remaining stock as the lot branch, feeding this path's first
                    ' and last prices.
                    importeAlmacen = 0D
                    importeGeneral = 0D
                    primerPrecioSerie = 0D
                    ultimoPrecioSerie = 0D
                    Using dtExistenciasSerie As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884956300) & indiceProducto _
                        & ResourceStringDecoder.GetString(1884950450) & indiceAlmacen _
                        & ResourceStringDecoder.GetString(1884956194), True)
                        For Each drExistenciaSerie As DataRow In dtExistenciasSerie.Rows
                            If CDec(drExistenciaSerie(ResourceStringDecoder.GetString(1884952821))) > 0 Then
                                If primerPrecioSerie = 0 Then
                                    primerPrecioSerie = CDec(drExistenciaSerie(ResourceStringDecoder.GetString(1884950365)))
                                End If
                                ultimoPrecioSerie = CDec(drExistenciaSerie(ResourceStringDecoder.GetString(1884950365)))
                                If CLng(drExistenciaSerie(ResourceStringDecoder.GetString(1884957588))) = indiceAlmacen Then
                                    importeAlmacen += CDec(drExistenciaSerie(ResourceStringDecoder.GetString(1884950365))) * CDec(drExistenciaSerie(ResourceStringDecoder.GetString(1884952821)))
                                End If
                                importeGeneral += CDec(drExistenciaSerie(ResourceStringDecoder.GetString(1884950365))) * CDec(drExistenciaSerie(ResourceStringDecoder.GetString(1884952821)))
                            End If
                        Next
                    End Using

                    ' Unlike the lot branch, these commands send cantidad, the requested quantity,
                    ' and not the count of serials used.
                    If Not sinAfectarExistencias Then
                        If Not sinRecalcularCostos And Not recalcularPromedios Then
                            ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                                & ResourceStringDecoder.GetString(1884956656) & primerPrecioSerie _
                                & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioSerie _
                                & ResourceStringDecoder.GetString(1884950910) & indiceCostoAlmacen _
                                & ResourceStringDecoder.GetString(1884949452), False)
                            ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                                & ResourceStringDecoder.GetString(1884956656) & primerPrecioSerie _
                                & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioSerie _
                                & ResourceStringDecoder.GetString(1884950910) & indiceCostoGeneral _
                                & ResourceStringDecoder.GetString(1884949452), False)
                        ElseIf Not sinRecalcularCostos And recalcularPromedios Then
                            If existenciaAlmacenInicial - cantidad > 0 Then
                                costoPromedioAlmacen = (-(cantidad * costoDocumento) + existenciaAlmacenInicial * costoPromedioAlmacen) / (existenciaAlmacenInicial - cantidad)
                                costoPromedio = (-(cantidad * costoDocumento) + existenciaGeneralInicial * costoPromedio) / (existenciaGeneralInicial - cantidad)
                                ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                                    & ResourceStringDecoder.GetString(1884956656) & primerPrecioSerie _
                                    & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioSerie _
                                    & ResourceStringDecoder.GetString(1884956622) & costoPromedioAlmacen _
                                    & ResourceStringDecoder.GetString(1884950910) & indiceCostoAlmacen _
                                    & ResourceStringDecoder.GetString(1884949452), False)
                                ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                                    & ResourceStringDecoder.GetString(1884956656) & primerPrecioSerie _
                                    & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioSerie _
                                    & ResourceStringDecoder.GetString(1884956622) & costoPromedio _
                                    & ResourceStringDecoder.GetString(1884950910) & indiceCostoGeneral _
                                    & ResourceStringDecoder.GetString(1884949452), False)
                            Else
                                ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                                    & ResourceStringDecoder.GetString(1884956656) & primerPrecioSerie _
                                    & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioSerie _
                                    & ResourceStringDecoder.GetString(1884950910) & indiceCostoAlmacen _
                                    & ResourceStringDecoder.GetString(1884949452), False)
                                ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                                    & ResourceStringDecoder.GetString(1884956656) & primerPrecioSerie _
                                    & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioSerie _
                                    & ResourceStringDecoder.GetString(1884950910) & indiceCostoGeneral _
                                    & ResourceStringDecoder.GetString(1884949452), False)
                            End If
                        Else
                            ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                                & ResourceStringDecoder.GetString(1884956656) & primerPrecioSerie _
                                & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioSerie _
                                & ResourceStringDecoder.GetString(1884950910) & indiceCostoAlmacen _
                                & ResourceStringDecoder.GetString(1884949452), False)
                            ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                                & ResourceStringDecoder.GetString(1884956656) & primerPrecioSerie _
                                & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioSerie _
                                & ResourceStringDecoder.GetString(1884950910) & indiceCostoGeneral _
                                & ResourceStringDecoder.GetString(1884949452), False)
                        End If
                    Else
                        ' With sinAfectarExistencias, the commands carry only the quantity and the
                        ' cost-record key, with no prices or averages.
                        ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                            & ResourceStringDecoder.GetString(1884950910) & indiceCostoAlmacen _
                            & ResourceStringDecoder.GetString(1884949452), False)
                        ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                            & ResourceStringDecoder.GetString(1884950910) & indiceCostoGeneral _
                            & ResourceStringDecoder.GetString(1884949452), False)
                    End If
                End Using
                ' Skips the entry path, which runs only when indiceUbicacion is not positive or
                ' too few serial rows were found.
                GoTo CalcularCosto
            End If

' Reached by falling through when indiceUbicacion is not positive, or by the jump when serial rows
' fall short.
CosteoPorEntradas:
            consultaGeneral = String.Empty
            ' Without the document cost, this reads all entries of the product and warehouse, the
            ' same query the branches above use for their stock rescan. With the document cost it
            ' reads only the entries of indiceDocumentoOrigen, the same query the lot branch uses
            ' as its fallback.
            If Not usarCostoDocumento Then
                consultaGeneral = ResourceStringDecoder.GetString(1884956300) & indiceProducto _
                    & ResourceStringDecoder.GetString(1884950450) & indiceAlmacen _
                    & ResourceStringDecoder.GetString(1884956194)
            Else
                consultaGeneral = ResourceStringDecoder.GetString(1884957078) & indiceDocumentoOrigen _
                    & ResourceStringDecoder.GetString(1884957002) & indiceProducto _
                    & ResourceStringDecoder.GetString(1884950450) & indiceAlmacen _
                    & ResourceStringDecoder.GetString(1884956941)
            End If

            Using dtEntradasGeneral As DataTable = QueryNamed(consultaGeneral, ResourceStringDecoder.GetString(1884956352), True, False)
                cantidadAnteriorGeneral = 0D
                ' Starts from the whole cantidad, since there is no per-lot split on this path.
                cantidadPendiente = cantidad
                cantidadAfectadaGeneral = 0D
                salirGeneral = False
                Select Case metodoCosteo
                    Case prMetodoCosteo.PEPS, prMetodoCosteo.CostoPromedio, prMetodoCosteo.CostoPromedioAlmacen, prMetodoCosteo.UltimoCosto, prMetodoCosteo.CostoFijo, prMetodoCosteo.Servicio
                        desdeGeneral = 0
                        hastaGeneral = dtEntradasGeneral.Rows.Count - 1
                        conteoGeneral = 1
                    Case prMetodoCosteo.UEPS
                        desdeGeneral = dtEntradasGeneral.Rows.Count - 1
                        hastaGeneral = 0
                        conteoGeneral = -1
                    Case Else
                        MsgBox(ResourceStringDecoder.GetString(1884956377))
                End Select

                ' Same consumption rule, direction and 0.1 tolerance as the lot branch. The
                ' difference is that with sinAfectarExistencias the entry rows keep their
                ' quantities, while the amounts taken are still computed and written.
                For indiceFilaGeneral As Integer = desdeGeneral To hastaGeneral Step conteoGeneral
                    drEntradaGeneral = dtEntradasGeneral.Rows(indiceFilaGeneral)
                    cantidadAnteriorGeneral = CDec(drEntradaGeneral(ResourceStringDecoder.GetString(1884952821))) - cantidadPendiente
                    If cantidadAnteriorGeneral <= 0.1D Then
                        cantidadPendiente -= CDec(drEntradaGeneral(ResourceStringDecoder.GetString(1884952821)))
                        cantidadAfectadaGeneral = CDec(drEntradaGeneral(ResourceStringDecoder.GetString(1884952821)))
                        If Not sinAfectarExistencias Then
                            drEntradaGeneral(ResourceStringDecoder.GetString(1884952821)) = 0D
                            drEntradaGeneral(ResourceStringDecoder.GetString(1884957520)) = 0
                        End If
                        If cantidadPendiente < 0.1D Then
                            cantidadPendiente = 0D
                            salirGeneral = True
                        End If
                    Else
                        cantidadAfectadaGeneral = cantidadPendiente
                        If Not sinAfectarExistencias Then
                            drEntradaGeneral(ResourceStringDecoder.GetString(1884952821)) = Math.Round(cantidadAnteriorGeneral, 6)
                        End If
                        salirGeneral = True
                    End If

                    Using dtDetalleGeneral As DataTable = QueryNamed(ResourceStringDecoder.GetString(1884957604), ResourceStringDecoder.GetString(1884957685), True, False)
                        drDetalleGeneral = dtDetalleGeneral.NewRow
                        dtDetalleGeneral.Rows.Add(drDetalleGeneral)
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884948637)) = indiceEmpresa
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884947148)) = indiceMovimiento
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884957578)) = indiceProducto
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884957588)) = indiceAlmacen
                        If Not usarCostoDocumento Then
                            Select Case metodoCosteo
                                Case prMetodoCosteo.CostoPromedioAlmacen
                                    drDetalleGeneral(ResourceStringDecoder.GetString(1884950365)) = Math.Round(costoPromedioAlmacen, 6)
                                Case prMetodoCosteo.CostoPromedio
                                    drDetalleGeneral(ResourceStringDecoder.GetString(1884950365)) = Math.Round(costoPromedio, 6)
                                Case prMetodoCosteo.Servicio, prMetodoCosteo.CostoFijo
                                    drDetalleGeneral(ResourceStringDecoder.GetString(1884950365)) = Math.Round(costoFijo, 6)
                                Case prMetodoCosteo.UEPS, prMetodoCosteo.PEPS
                                    drDetalleGeneral(ResourceStringDecoder.GetString(1884950365)) = CDec(drEntradaGeneral(ResourceStringDecoder.GetString(1884950365)))
                                Case prMetodoCosteo.UltimoCosto
                                    drDetalleGeneral(ResourceStringDecoder.GetString(1884950365)) = Math.Round(ultimoCosto, 6)
                            End Select
                        Else
                            drDetalleGeneral(ResourceStringDecoder.GetString(1884950365)) = Math.Round(costoDocumento, 6)
                        End If
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884948660)) = Math.Round(cantidadAfectadaGeneral, 6)
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884957598)) = partida
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884952821)) = 0
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884952096)) = 2
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884957762)) = indiceCostoAlmacen
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884957544)) = indiceCostoGeneral
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884949403)) = fecha.Date
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884949393)) = AppUtilities.FormatShortDate(fecha)
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884957554)) = fecha
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884957648)) = tipoObjeto
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884957564)) = fecha.Month
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884957510)) = fecha.Year
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884957520)) = 0
                        ' Running stock after this row, lowered the same way as in the lot branch.
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884957530)) = Math.Round(existencia - cantidadAfectadaGeneral, 6)
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884957476)) = 0
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884957486)) = 0D
                        drDetalleGeneral(ResourceStringDecoder.GetString(1884957496)) = 0
                        existencia -= cantidadAfectadaGeneral
                        cantidadAsignada += cantidadAfectadaGeneral
                        importeCosto += CDec(drEntradaGeneral(ResourceStringDecoder.GetString(1884950365))) * cantidadAfectadaGeneral
                        If cantidadAfectadaGeneral > 0 Then
                            ResolveSave(ResourceStringDecoder.GetString(1884957685), True)
                            ' Same identifier step as the lot branch, except that this path also
                            ' passes indicesIdentificador.
                            LoadIdentifierFragments(CLng(drEntradaGeneral(ResourceStringDecoder.GetString(1884948574))), CInt(cantidadAfectadaGeneral), CByte(IIf(metodoCosteo = prMetodoCosteo.UEPS, 2, 1)), CLng(drDetalleGeneral(ResourceStringDecoder.GetString(1884948574))), partida, identificadoresAfectados, indicesIdentificador, identificadoresCapturados)
                        Else
                            dtDetalleGeneral.Rows.Remove(drDetalleGeneral)
                            ResolveSave(ResourceStringDecoder.GetString(1884957685), True)
                        End If
                    End Using
                    If salirGeneral Then Exit For
                Next indiceFilaGeneral

                ' Entry changes are saved once, after the loop.
                Guardar(ResourceStringDecoder.GetString(1884956352), True)

                importeAlmacen = 0D
                importeGeneral = 0D
                primerPrecioGeneral = 0D
                ultimoPrecioGeneral = 0D
                ' The closing price scan reads the in-memory entry table through DataTable.Select,
                ' with a filter and a sort order, instead of running a new query. The same
                ' first-nonzero rule for primerPrecioGeneral applies.
                drsOrdenadas = dtEntradasGeneral.Select(ResourceStringDecoder.GetString(1884955366), ResourceStringDecoder.GetString(1884955379))
                For Each drOrdenada As DataRow In drsOrdenadas
                    If CDec(drOrdenada(ResourceStringDecoder.GetString(1884952821))) > 0 Then
                        If primerPrecioGeneral = 0 Then
                            primerPrecioGeneral = CDec(drOrdenada(ResourceStringDecoder.GetString(1884950365)))
                        End If
                        ultimoPrecioGeneral = CDec(drOrdenada(ResourceStringDecoder.GetString(1884950365)))
                        If CLng(drOrdenada(ResourceStringDecoder.GetString(1884957588))) = indiceAlmacen Then
                            importeAlmacen += CDec(drOrdenada(ResourceStringDecoder.GetString(1884950365))) * CDec(drOrdenada(ResourceStringDecoder.GetString(1884952821)))
                        End If
                        importeGeneral += CDec(drOrdenada(ResourceStringDecoder.GetString(1884950365))) * CDec(drOrdenada(ResourceStringDecoder.GetString(1884952821)))
                    End If
                Next

                'Agregamos Nuevo registro si sobra cantidad:
                If cantidad - cantidadAsignada > 0 Then
                    Using dtDetalleFaltante As DataTable = QueryNamed(ResourceStringDecoder.GetString(1884957604), ResourceStringDecoder.GetString(1884957685), False, False)
                        drDetalleFaltante = dtDetalleFaltante.NewRow
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884948637)) = indiceEmpresa
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884947148)) = indiceMovimiento
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884957578)) = indiceProducto
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884957588)) = indiceAlmacen
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884950365)) = Math.Round(ultimoCosto, 6)
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884948660)) = Math.Round(cantidad - cantidadAsignada, 6)
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884957598)) = partida
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884952821)) = 0
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884952096)) = 2
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884957762)) = indiceCostoAlmacen
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884957544)) = indiceCostoGeneral
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884949403)) = fecha.Date
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884949393)) = AppUtilities.FormatShortDate(fecha)
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884957554)) = fecha
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884957648)) = tipoObjeto
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884957564)) = fecha.Month
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884957510)) = fecha.Year
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884957520)) = 0
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884957530)) = Math.Round(existencia - (cantidad - cantidadAsignada), 6)
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884957476)) = 0
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884957486)) = 0D
                        drDetalleFaltante(ResourceStringDecoder.GetString(1884957496)) = 0
                        dtDetalleFaltante.Rows.Add(drDetalleFaltante)
                        Guardar(ResourceStringDecoder.GetString(1884957685), True)
                    End Using
                End If

                ' The update commands follow the same three cases as the lot branch, using
                ' cantidad and this path's first and last prices.
                If Not sinAfectarExistencias Then
                    If Not sinRecalcularCostos And Not recalcularPromedios Then
                        ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                            & ResourceStringDecoder.GetString(1884956656) & primerPrecioGeneral _
                            & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioGeneral _
                            & ResourceStringDecoder.GetString(1884950910) & indiceCostoAlmacen _
                            & ResourceStringDecoder.GetString(1884949452), False)
                        ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                            & ResourceStringDecoder.GetString(1884956656) & primerPrecioGeneral _
                            & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioGeneral _
                            & ResourceStringDecoder.GetString(1884950910) & indiceCostoGeneral _
                            & ResourceStringDecoder.GetString(1884949452), False)
                    ElseIf Not sinRecalcularCostos And recalcularPromedios Then
                        ' Same average formula as the lot branch, with cantidad in place of the
                        ' lot total. Example: general stock 50 at average 10 with 5 leaving at 8
                        ' gives (-40 + 500) / 45, about 10.2222.
                        If existenciaAlmacenInicial - cantidad > 0 Then
                            costoPromedioAlmacen = (-(cantidad * costoDocumento) + existenciaAlmacenInicial * costoPromedioAlmacen) / (existenciaAlmacenInicial - cantidad)
                            costoPromedio = (-(cantidad * costoDocumento) + existenciaGeneralInicial * costoPromedio) / (existenciaGeneralInicial - cantidad)
                            ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                                & ResourceStringDecoder.GetString(1884956656) & primerPrecioGeneral _
                                & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioGeneral _
                                & ResourceStringDecoder.GetString(1884956622) & costoPromedioAlmacen _
                                & ResourceStringDecoder.GetString(1884950910) & indiceCostoAlmacen _
                                & ResourceStringDecoder.GetString(1884949452), False)
                            ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                                & ResourceStringDecoder.GetString(1884956656) & primerPrecioGeneral _
                                & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioGeneral _
                                & ResourceStringDecoder.GetString(1884956622) & costoPromedio _
                                & ResourceStringDecoder.GetString(1884950910) & indiceCostoGeneral _
                                & ResourceStringDecoder.GetString(1884949452), False)
                        Else
                            ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                                & ResourceStringDecoder.GetString(1884956656) & primerPrecioGeneral _
                                & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioGeneral _
                                & ResourceStringDecoder.GetString(1884950910) & indiceCostoAlmacen _
                                & ResourceStringDecoder.GetString(1884949452), False)
                            ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                                & ResourceStringDecoder.GetString(1884956656) & primerPrecioGeneral _
                                & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioGeneral _
                                & ResourceStringDecoder.GetString(1884950910) & indiceCostoGeneral _
                                & ResourceStringDecoder.GetString(1884949452), False)
                        End If
                    Else
                        ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                            & ResourceStringDecoder.GetString(1884956656) & primerPrecioGeneral _
                            & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioGeneral _
                            & ResourceStringDecoder.GetString(1884950910) & indiceCostoAlmacen _
                            & ResourceStringDecoder.GetString(1884949452), False)
                        ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                            & ResourceStringDecoder.GetString(1884956656) & primerPrecioGeneral _
                            & ResourceStringDecoder.GetString(1884956671) & ultimoPrecioGeneral _
                            & ResourceStringDecoder.GetString(1884950910) & indiceCostoGeneral _
                            & ResourceStringDecoder.GetString(1884949452), False)
                    End If
                Else
                    ' With sinAfectarExistencias, only the quantity and the cost-record key are
                    ' sent.
                    ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                        & ResourceStringDecoder.GetString(1884950910) & indiceCostoAlmacen _
                        & ResourceStringDecoder.GetString(1884949452), False)
                    ExecuteCommand(ResourceStringDecoder.GetString(1884956173) & cantidad _
                        & ResourceStringDecoder.GetString(1884950910) & indiceCostoGeneral _
                        & ResourceStringDecoder.GetString(1884949452), False)
                End If
            End Using
        End If

' Every branch ends here, the serial branch by its jump.
CalcularCosto:
        ' Division happens only when something was assigned. An outflow met entirely by remainder
        ' rows therefore returns 0, even under fixed cost or service.
        If cantidadAsignada > 0 Then
            If metodoCosteo = prMetodoCosteo.CostoFijo Or metodoCosteo = prMetodoCosteo.Servicio Then
                importeCosto = Math.Round(costoFijo, 6)
            Else
                importeCosto = Math.Round(importeCosto / cantidadAsignada, 6)
            End If
        End If
        Return importeCosto
    End Function

    ''' <summary>
    ''' Null or empty input becomes an empty string. Anything else goes through
    ''' MySqlHelper.EscapeString, which escapes quotes and backslashes so the value can sit inside a
    ''' quoted SQL literal.
    ''' </summary>
    Private Shared Function EscapeLotLiteral(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Return String.Empty
        Return MySqlHelper.EscapeString(value)
    End Function

End Class
