' Records a stock inflow for a product in a warehouse and offers a stock-removal entry point, both
' over MySQL. RegistrarMovimiento first reads the period balance, then writes the movement rows.
' It writes one row per serial/lot entry, or a single row when no entries are given. It links each
' lot detail to its movement and may hand out per-unit identifiers. It ends by rewriting the two
' ttmovcosto balance rows it read at the start. The order of its steps matters: row keys exist
' only after ResolveSave, and the balance indices from LoadPeriodBalance feed both the new rows
' and the closing updates. QuitarExistencia passes its arguments straight to DistributeOutflow.
Imports MySql.Data.MySqlClient

Partial Public Class clsConexion
    Implements IDisposable

    ''' <summary>
    ''' Registers an inflow at costo, and seriesLotes chooses the path. With any entries, each entry
    ''' becomes its own movement row sized by its own Cantidad, and the cantidad argument only feeds
    ''' the closing ttmovcosto updates. With none, one row for cantidad is written. sinExistencia
    ''' gives the non-lot row no stock and limits the closing update to costo_promedio. soloImportes
    ''' keeps the closing update away from the existence columns. The identificadores collection is
    ''' read and, on the lot path, may be cleared and refilled.
    ''' </summary>
    Private Sub RegistrarMovimiento(ByVal idMoneda As Long, ByVal tipoCambio As Long, ByVal idProducto As Long, ByVal idAlmacen As Long, ByVal costo As Decimal, ByVal cantidad As Decimal, ByVal idConcepto As Long,
                   ByVal fecha As Date, ByVal tipoObjeto As Estructuras.dcTipoObjeto, ByVal seriesLotes As Collection, ByVal generaIdentificadores As Byte, ByVal identificadores As Collection,
                   ByVal empresa As Long, ByVal sinExistencia As Boolean, ByVal conservarIdentificador As Boolean, ByVal soloImportes As Boolean)
        Dim serieLote As Estructuras.celSerieLotePedimento
        Dim indiceMovProducto, indiceMovDocumento As Long

        Dim entradasPeriodo, importePeriodo, salidasPeriodo As Decimal, filaPartida, filaMovimiento, filaSerieLote As DataRow, existenciaProducto As Decimal
        Dim existenciaTotal As Decimal = 0
        Dim posicionPartida As Integer, posicionMovimiento As Integer

        salidasPeriodo = 0
        Dim existenciaDocumento As Decimal = 0, indiceSerieLote As Long, identificadoresPartida As String, desplazamientoPartida, contadorPartida As Integer, identificadoresMovimiento As String, desplazamientoMovimiento, contadorMovimiento As Integer
        ' Amount of the whole movement, written to costo_promedio only in the full closing update;
        ' for example, 4 units at 2.5 give 10.
        Dim importeTotal As Decimal = cantidad * costo, existenciaPartida As Integer, identificadorPartida As Estructuras.celNumeroIdentificador, ultimoIdentificadorPartida, existenciaMovimiento, ultimoIdentificadorMovimiento As Integer
        'Obtenemos el costo promedio
        Dim manejaSerieLote As Boolean = seriesLotes.Count > 0
        Dim identificadorMovimiento As Estructuras.celNumeroIdentificador
        Dim saldoDocumento As Decimal = 0
        existenciaProducto = 0

        ' This call is the only thing that sets the two balance row indices, the period outflows
        ' and the starting stock. These values are read below with no other assignment, so the
        ' call must run before anything that uses them.
        LoadPeriodBalance(indiceMovProducto, indiceMovDocumento, idProducto, idAlmacen, fecha, entradasPeriodo, importePeriodo, salidasPeriodo, existenciaTotal, saldoDocumento, empresa)
        ' existenciaProducto keeps the stock before this movement for the rest of the method,
        ' while existenciaTotal is advanced per row below to give a running total.
        existenciaProducto = existenciaTotal
        existenciaDocumento = saldoDocumento

        ' Only this product's row in the warehouse gets this date.
        If Not sinExistencia Then
            ' Skipped when sinExistencia, so a movement without stock leaves this row's
            ' registration date as it was.
            ExecuteCommand("UPDATE tlpromedioproducto SET FechaRegistro='" & AppUtilities.FormatDateTime(fecha, True) & "' WHERE Almacen=" & idAlmacen & " AND Producto=" & idProducto, False)
        End If

        If manejaSerieLote Then
            ' Each entry is handled in full (record, movement row, pedimento link, identifiers)
            ' before the next one starts.
            For Each elemento As Estructuras.celSerieLotePedimento In seriesLotes
                indiceSerieLote = 0
                serieLote = elemento
                ' Looks up an existing serial/lot/pedimento record for the product. Nothing values
                ' become empty strings and are escaped before being placed into the busqLoteSerie
                ' format string.
                Using tablaSerieLote As DataTable = QueryNamed([String].Format(busqLoteSerie, idProducto, MySqlHelper.EscapeString(If(serieLote.NumeroSerie, String.Empty)), MySqlHelper.EscapeString(If(serieLote.NumeroLote, String.Empty)), MySqlHelper.EscapeString(If(serieLote.NumeroPedimento, String.Empty))), Constantes.SerieLote, True, False)
                    ' No match: a new record is built from the entry, storing each of the three
                    ' dates both as a full timestamp and as a date-only copy.
                    If tablaSerieLote.Rows.Count = 0 Then
                        filaSerieLote = tablaSerieLote.NewRow
                        tablaSerieLote.Rows.Add(filaSerieLote)

                        SetColumnDefaults(tablaSerieLote, filaSerieLote)
                        filaSerieLote.Item("idproducto") = idProducto
                        filaSerieLote.Item("serie") = serieLote.NumeroSerie
                        filaSerieLote.Item("lote") = serieLote.NumeroLote
                        filaSerieLote.Item("fechacaducidad") = serieLote.FechaCaducidad
                        filaSerieLote.Item("fecha_caducidad") = serieLote.FechaCaducidad.Date
                        filaSerieLote.Item("fechafabricacion") = serieLote.FechaFabricacion
                        filaSerieLote.Item("fecha_fabricacion") = serieLote.FechaFabricacion.Date
                        filaSerieLote.Item("pedimento") = serieLote.NumeroPedimento
                        filaSerieLote.Item("aduana") = serieLote.Aduana
                        filaSerieLote.Item("fechapedimento") = serieLote.FechaPedimento
                        filaSerieLote.Item("fecha_pedimento") = serieLote.FechaPedimento.Date
                        filaSerieLote.Item("tipocambio") = serieLote.TipoCambio
                        filaSerieLote.Item("dirusuario") = serieLote.NumeroAduana
                        filaSerieLote.Item("moneda") = empresa
                        'Manejo de identificadores pendientes
                        filaSerieLote.Item("oentidad") = serieLote.NumeroIdentificador.Identificador
                        filaSerieLote.Item("oindiceentidad") = serieLote.NumeroIdentificador.IndiceUbicacion
                    Else
                        filaSerieLote = tablaSerieLote.Rows(0)
                        ' On an existing record, conservarIdentificador sets the direction. True
                        ' overwrites the stored identifier with the entry's. False copies the
                        ' stored one into the entry and resets its location index to 0.
                        If conservarIdentificador Then
                            'Manejo de identificadores pendientes
                            filaSerieLote.Item("oentidad") = serieLote.NumeroIdentificador.Identificador
                            filaSerieLote.Item("oindiceentidad") = serieLote.NumeroIdentificador.IndiceUbicacion
                        Else
                            serieLote.NumeroIdentificador.Identificador = filaSerieLote.Item("oentidad")
                            serieLote.NumeroIdentificador.IndiceUbicacion = 0
                        End If
                    End If
                    ' The save must run before indice is read, because a new record only gets its
                    ' key when it is saved; indiceSerieLote then ties the movement row to this
                    ' record.
                    ResolveSave(Constantes.SerieLote, True)
                    indiceSerieLote = filaSerieLote.Item("indice")
                End Using

                'Preparamos la partida
                existenciaPartida = 0
                ' Running total across entries: with a starting stock of 10 and lots of 3 and 2,
                ' the rows get existencia_total 13 and then 15.
                existenciaTotal += serieLote.Cantidad
                'Agregamos el documento
                Using tablaMovimientos As DataTable = QueryNamed(Constantes.DetalleDocumentosSinInventario, Constantes.SerieLote, True, False)
                    ' A fresh row is added for every entry; existing movement rows are never
                    ' reused here.
                    filaPartida = tablaMovimientos.NewRow
                    tablaMovimientos.Rows.Add(filaPartida)
                    filaPartida.Item("idmoneda") = idMoneda
                    filaPartida.Item("tipocambio") = tipoCambio
                    filaPartida.Item("idproducto") = idProducto
                    filaPartida.Item("idalmacen") = idAlmacen
                    filaPartida.Item("costo") = [decimal].Round(costo, 6)
                    filaPartida.Item("cantidad") = [decimal].Round(serieLote.Cantidad, 6)
                    filaPartida.Item("idconcepto") = idConcepto

                    ' A negative starting stock is absorbed by the incoming quantity and clamped
                    ' at zero: at -3, a lot of 5 leaves 2 and a lot of 2 leaves 0.
                    ' existenciaProducto does not change inside the loop, so every entry is
                    ' measured against the same starting stock.
                    If existenciaProducto < 0 Then
                        filaPartida.Item("existencia") = [decimal].Round(serieLote.Cantidad + existenciaProducto, 6)
                        If CDec(filaPartida.Item("existencia")) < 0 Then filaPartida.Item("existencia") = 0D
                    Else
                        filaPartida.Item("existencia") = [decimal].Round(serieLote.Cantidad, 6)
                    End If
                    ' Integer copy of the row's stock; it sets how many identifiers the loop below
                    ' assigns.
                    existenciaPartida = filaPartida.Item("existencia")
                    filaPartida.Item("usuario") = 1
                    filaPartida.Item("indiceproducto") = indiceMovProducto
                    filaPartida.Item("indicedocumento") = indiceMovDocumento
                    filaPartida.Item("fecha") = fecha.Date
                    filaPartida.Item("dirusuario") = AppUtilities.FormatShortDate(fecha)
                    filaPartida.Item("ultimamodificacion") = fecha
                    filaPartida.Item("costoinicialtipo") = tipoObjeto
                    filaPartida.Item("mes") = fecha.Month
                    filaPartida.Item("ejercicio") = fecha.Year
                    ' The row is flagged as computed only when it actually holds stock after the
                    ' offset above.
                    If CDec(filaPartida.Item("existencia")) <= 0 Then
                        filaPartida.Item("almacencalculadoactualizado") = 0
                    Else
                        filaPartida.Item("almacencalculadoactualizado") = 1
                    End If
                    filaPartida.Item("existencia_total") = [decimal].Round(existenciaTotal, 6)
                    filaPartida.Item("indiceserielote") = indiceSerieLote
                    filaPartida.Item("consecutivoincidencia") = 0D
                    filaPartida.Item("indicepartida") = serieLote.Indice
                    ' Saves the movement row so its indice exists for the pedimento link and the
                    ' identifier strings that follow.
                    ResolveSave(Constantes.SerieLote, True)

                    ' Points the pedimento detail at the new movement row and keeps that index on
                    ' the entry as its inbound movement.
                    ExecuteCommand("UPDATE trdetallepedimentos SET indicemovimiento=" & CStr(filaPartida.Item("indice")) & " WHERE indice=" & serieLote.Indice, False)
                    serieLote.IndiceMovimientoEntrada = filaPartida.Item("indice")

                    'Manejo del identificador para que no se pierda del contexto del objeto
                    If generaIdentificadores = Recursos.prGeneraIdentificadores.SiGeneraIdentificadores And Not conservarIdentificador Then
                        ' Last identifier number stored for the company; new numbers continue from
                        ' it.
                        ultimoIdentificadorPartida = ReadLastIdentifier(empresa)
                        posicionPartida = 1
                        desplazamientoPartida = 1
                        ' An entry that already carries an identifier replaces whatever the caller
                        ' put in identificadores, so that identifier goes to the first unit.
                        If serieLote.NumeroIdentificador.Identificador > 0 Then
                            Call identificadores.Clear()
                            identificadores.Add(New Estructuras.celNumeroIdentificador(serieLote.NumeroIdentificador.Identificador, serieLote.NumeroIdentificador.IndiceUbicacion))
                        End If
                        identificadorPartida = New Estructuras.celNumeroIdentificador
                        identificadoresPartida = String.Empty
                        ' One identifier per unit of stock. Positions covered by identificadores
                        ' reuse those entries, and the rest continue from the last stored number.
                        ' With last 100, two supplied entries and stock 4, units three and four
                        ' get 101 and 102. A stock of 0 skips the loop and an empty string is
                        ' saved.
                        For contadorPartida = 1 To existenciaPartida
                            If posicionPartida <= identificadores.Count Then
                                identificadorPartida = CType(identificadores.Item(posicionPartida), Estructuras.celNumeroIdentificador)
                            Else
                                identificadorPartida = New Estructuras.celNumeroIdentificador(ultimoIdentificadorPartida + desplazamientoPartida, 0)
                                desplazamientoPartida += 1
                            End If
                            identificadoresPartida += BuildIdentifierString(empresa, idProducto, identificadorPartida, filaPartida.Item("indice"), idConcepto, 1, 1)
                            ' For serial-managed entries, the pedimento detail and the identifier
                            ' table are rewritten on every unit, so after the loop they hold the
                            ' last unit's identifier.
                            If serieLote.ManejaNumeroSerie = Recursos.prManejaNumeroSerie.SiManeja Then
                                serieLote.NumeroIdentificador = identificadorPartida
                                ExecuteCommand("UPDATE trdetallepedimentos SET rzentidad=" & identificadorPartida.Identificador & ",rzindiceentidad=" & identificadorPartida.IndiceUbicacion & " WHERE indicemovimiento=" & CStr(filaPartida.Item("indice")), False)
                                ExecuteCommand("UPDATE tlidentificadores SET referenciapartida=" & identificadorPartida.Identificador & ",referenciaindice=" & identificadorPartida.IndiceUbicacion & " WHERE referenciaindicepartida=" & serieLote.Indice, False)
                            End If

                            posicionPartida += 1
                        Next
                        GuardarIdentificador(identificadoresPartida)
                        ' Only the last assigned identifier is compared with the stored counter;
                        ' in the example above the counter moves from 100 to 102.
                        If ultimoIdentificadorPartida < identificadorPartida.Identificador Then
                            UpdateLastIdentifier(empresa, identificadorPartida.Identificador)
                        End If
                    End If
                End Using
            Next
        Else
            existenciaMovimiento = 0

            ' No lots: the whole cantidad is one row, and the running total rises by it once.
            existenciaTotal += cantidad

            Using tablaMovimiento As DataTable = QueryNamed(Constantes.DetalleDocumentosSinInventario, Constantes.SerieLote, True, False)
                filaMovimiento = tablaMovimiento.NewRow
                tablaMovimiento.Rows.Add(filaMovimiento)
                filaMovimiento.Item("idmoneda") = idMoneda
                filaMovimiento.Item("tipocambio") = tipoCambio
                filaMovimiento.Item("idproducto") = idProducto
                filaMovimiento.Item("idalmacen") = idAlmacen
                filaMovimiento.Item("costo") = [decimal].Round(costo, 6)
                filaMovimiento.Item("cantidad") = [decimal].Round(cantidad, 6)
                filaMovimiento.Item("idconcepto") = idConcepto

                ' With sinExistencia the row carries no stock, so existenciaMovimiento stays 0 and
                ' the identifier loop below runs no iterations.
                If Not sinExistencia Then
                    If existenciaProducto < 0 Then
                        filaMovimiento.Item("existencia") = [decimal].Round(cantidad + existenciaProducto, 6)
                        If CDec(filaMovimiento.Item("existencia")) < 0 Then filaMovimiento.Item("existencia") = 0D
                    Else
                        filaMovimiento.Item("existencia") = [decimal].Round(cantidad, 6)
                    End If
                    existenciaMovimiento = filaMovimiento.Item("existencia")
                Else
                    filaMovimiento.Item("existencia") = 0D
                End If
                filaMovimiento.Item("usuario") = 1
                filaMovimiento.Item("indiceproducto") = indiceMovProducto
                filaMovimiento.Item("indicedocumento") = indiceMovDocumento
                filaMovimiento.Item("fecha") = fecha.Date
                filaMovimiento.Item("dirusuario") = AppUtilities.FormatShortDate(fecha)
                filaMovimiento.Item("ultimamodificacion") = fecha
                filaMovimiento.Item("costoinicialtipo") = tipoObjeto
                filaMovimiento.Item("mes") = fecha.Month
                filaMovimiento.Item("ejercicio") = fecha.Year
                If Not sinExistencia Then
                    filaMovimiento.Item("almacencalculadoactualizado") = 1
                Else
                    filaMovimiento.Item("almacencalculadoactualizado") = 0
                End If
                filaMovimiento.Item("existencia_total") = [decimal].Round(existenciaTotal, 6)
                filaMovimiento.Item("indiceserielote") = 0
                filaMovimiento.Item("consecutivoincidencia") = 0D
                filaMovimiento.Item("indicepartida") = 0
                ' Saves the row so filaMovimiento's indice is available to the identifier strings.
                ResolveSave(Constantes.SerieLote, True)

                'Manejo del identificador para que no se pierda del contexto del objeto
                If generaIdentificadores = Recursos.prGeneraIdentificadores.SiGeneraIdentificadores And Not conservarIdentificador Then
                    ultimoIdentificadorMovimiento = ReadLastIdentifier(empresa)
                    posicionMovimiento = 1
                    desplazamientoMovimiento = 1
                    identificadorMovimiento = New Estructuras.celNumeroIdentificador
                    identificadoresMovimiento = String.Empty
                    ' Same per-unit assignment as the lot path, but identificadores is used as
                    ' given, with no replacement by a lot's own identifier.
                    For contadorMovimiento = 1 To existenciaMovimiento
                        If posicionMovimiento <= identificadores.Count Then
                            identificadorMovimiento = CType(identificadores.Item(posicionMovimiento), Estructuras.celNumeroIdentificador)
                        Else
                            identificadorMovimiento = New Estructuras.celNumeroIdentificador(ultimoIdentificadorMovimiento + desplazamientoMovimiento, 0)
                            desplazamientoMovimiento += 1
                        End If
                        identificadoresMovimiento += BuildIdentifierString(empresa, idProducto, identificadorMovimiento, filaMovimiento.Item("indice"), idConcepto, 1, 1)
                        posicionMovimiento += 1
                    Next
                    ' Here the counter is advanced before the identifier string is saved, the
                    ' reverse of the lot path.
                    If ultimoIdentificadorMovimiento < identificadorMovimiento.Identificador Then
                        UpdateLastIdentifier(empresa, identificadorMovimiento.Identificador)
                    End If
                    GuardarIdentificador(identificadoresMovimiento)
                End If
            End Using
        End If

        ' Closing update of the two balance rows read at the start. The full case writes the
        ' pre-movement stock (existenciaProducto for the product row, existenciaDocumento for the
        ' document row) into each existence column and several cost columns. It writes costo to
        ' the price and cost columns, cantidad to the amount columns, and importeTotal to
        ' costo_promedio.
        If Not sinExistencia And Not soloImportes Then
            ExecuteCommand("UPDATE ttmovcosto SET almacencalculadoactualizado=1,preciomovimiento=" & costo & ",costomovimiento=" & costo & ",costodocumento=" & costo & ",costosindescuento=" & costo & ",costoinicial=" & costo & ",salidas=" & salidasPeriodo & ",existenciaanterior=" & existenciaProducto & ",existencia=" & existenciaProducto & ",costo_antes_mov_posfechado=" & existenciaProducto & ",existenciaactual=" & existenciaProducto & ",costo_despues_mov_posfechado=" & existenciaProducto & ",costo_promedio=" & importeTotal & ",costo_promedio_actual=" & existenciaProducto & ",importemovimiento=" & cantidad & ",importedocumento=" & cantidad & ",importesindescuento=" & cantidad & ",importe_costo_inicial=" & cantidad & " WHERE indice=" & indiceMovProducto, False)
            ExecuteCommand("UPDATE ttmovcosto SET almacencalculadoactualizado=1,preciomovimiento=" & costo & ",costomovimiento=" & costo & ",costodocumento=" & costo & ",costosindescuento=" & costo & ",costoinicial=" & costo & ",salidas=" & salidasPeriodo & ",existenciaanterior=" & existenciaDocumento & ",existencia=" & existenciaDocumento & ",costo_antes_mov_posfechado=" & existenciaDocumento & ",existenciaactual=" & existenciaDocumento & ",costo_despues_mov_posfechado=" & existenciaDocumento & ",costo_promedio=" & importeTotal & ",costo_promedio_actual=" & existenciaDocumento & ",importemovimiento=" & cantidad & ",importedocumento=" & cantidad & ",importesindescuento=" & cantidad & ",importe_costo_inicial=" & cantidad & " WHERE indice=" & indiceMovDocumento, False)
        ElseIf Not sinExistencia And soloImportes Then
            ' soloImportes leaves the existence columns untouched; the product row is flagged 1
            ' and the document row 2.
            ExecuteCommand("UPDATE ttmovcosto SET almacencalculadoactualizado=1,preciomovimiento=" & costo & ",costomovimiento=" & costo & ",costodocumento=" & costo & ",costosindescuento=" & costo & ",costoinicial=" & costo & ",salidas=" & salidasPeriodo & ",importemovimiento=" & cantidad & ",importedocumento=" & cantidad & ",importesindescuento=" & cantidad & ",importe_costo_inicial=" & cantidad & " WHERE indice=" & indiceMovProducto, False)
            ExecuteCommand("UPDATE ttmovcosto SET almacencalculadoactualizado=2,preciomovimiento=" & costo & ",costomovimiento=" & costo & ",costodocumento=" & costo & ",costosindescuento=" & costo & ",costoinicial=" & costo & ",salidas=" & salidasPeriodo & ",importemovimiento=" & cantidad & ",importedocumento=" & cantidad & ",importesindescuento=" & cantidad & ",importe_costo_inicial=" & cantidad & " WHERE indice=" & indiceMovDocumento, False)
        Else
            ' Reached only when sinExistencia is set: just costo_promedio is written, with
            ' cantidad, on both rows.
            ExecuteCommand("UPDATE ttmovcosto SET costo_promedio=" & cantidad & " WHERE indice=" & indiceMovProducto, False)
            ExecuteCommand("UPDATE ttmovcosto SET costo_promedio=" & cantidad & " WHERE indice=" & indiceMovDocumento, False)
        End If
    End Sub

    ''' <param name="IndiceDocumento">Indice del documento</param>
    Public Function QuitarExistencia(ByVal IndiceDocumento As Long, ByVal IndiceConcepto As Long, ByVal IndiceProducto As Long, ByVal IndiceAlmacen As Long,
                                     ByVal Cantidad As Decimal, ByVal IndicePartida As Long, ByVal MetodoCosteo As Estructuras.prMetodoCosteo,
                                     ByVal CostoFijo As Decimal, ByVal ManejoExistenciaNegativa As Byte, ByVal Fecha As Date, ByVal TipoDocumento As Estructuras.dcTipoObjeto,
                                     ByVal ColeccionSerieLotePedimento As Collection, ByRef NumeroIdentificador As Collection, ByVal IndiceIdentificador() As Long, ByVal Empresa As Long,
                                     ByVal CancelacionDevolucion As Boolean, Optional ByVal SoloMovimiento As Boolean = False, Optional ByVal IndiceUbicacion As Long = 0,
                                     Optional ByVal SinIdentificador As Boolean = False, Optional ByVal IndicePartidaOrigen As Long = 0, Optional ByVal NoProcesarPromedio As Boolean = False,
                                     Optional CostoCancelacion As Decimal = 0, Optional ByVal CancelacionCompra As Boolean = False) As Decimal
        ' Public entry point that hands every argument, including the NumeroIdentificador
        ' collection received by reference and the optionals with their defaults, unchanged and in
        ' the same order to DistributeOutflow, and returns its Decimal as is.
        Return DistributeOutflow(IndiceDocumento, IndiceConcepto, IndiceProducto, IndiceAlmacen, Cantidad, IndicePartida, MetodoCosteo,
                                CostoFijo, ManejoExistenciaNegativa, Fecha, TipoDocumento, ColeccionSerieLotePedimento, NumeroIdentificador,
                                IndiceIdentificador, Empresa, CancelacionDevolucion, SoloMovimiento, IndiceUbicacion, SinIdentificador,
                                IndicePartidaOrigen, NoProcesarPromedio, CostoCancelacion, CancelacionCompra)
    End Function
End Class
