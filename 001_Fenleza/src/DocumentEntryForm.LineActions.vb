' Handles two jobs on the line grid returned by GetCapturaControl(): locking and unlocking it, and
' applying a search result to one of its lines. SetGridState turns drawing off to lock the grid;
' to unlock it, it turns drawing back on, recomputes totals with SumLinesBySerie and shows the
' block. ApplyLineAction takes the first value from a search, and intTipoDesglose chooses what it
' changes on the line: it reloads the line, changes the unit factor, changes the warehouse and
' cost, sets the counter type, swaps in another product, or sets the serial-number service. Both
' methods read or change form-level state such as _objectType, _impuestos, _indiceAlmacenForzado
' and IsModifying. Steps that change many cells turn off Dibujar first and turn it on again before
' totals are summed.
Imports DrataLor.Estructuras

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

#Region "Subrutinas (Privados)"

    ''' <summary>
    ''' When bln is True the grid is only locked. When it is False, IsModifying takes
    ''' blnEstaDesbloqueada, and then Bloqueado is cleared at the index Not blnEstaDesbloqueada, so
    ''' unlocking with True clears Bloqueado(False).
    ''' </summary>
    Public Sub SetGridState(ByVal bln As Boolean, ByVal blnEstaDesbloqueada As Boolean)
        If bln Then
            GetCapturaControl().Dibujar = False
            GetCapturaControl().Bloqueado(True) = True
        Else
            IsModifying = blnEstaDesbloqueada
            GetCapturaControl().Dibujar = True

            ' Totals are recomputed with an empty serie filter before the locked flag is cleared
            ' and the block is shown.
            SumLinesBySerie(String.Empty, False, 0)

            GetCapturaControl().Bloqueado(Not blnEstaDesbloqueada) = False
            GetCapturaControl().MostrarBloque()
        End If
    End Sub


    ''' <summary>
    ''' Uses only the first item of colValoresBusqueda. bytResBusqueda is set to True only when case
    ''' 1 cannot load the line; no other path touches it.
    ''' </summary>
    Private Sub ApplyLineAction(ByVal lngFila As Long, ByVal intTipoDesglose As Integer, ByVal colValoresBusqueda As Collection, ByRef bytResBusqueda As Boolean)
        ' A VB Collection starts at 1, so Item(1) below needs at least one item. An empty search
        ' returns here.
        If colValoresBusqueda.Count = 0 Then Return

        Dim linea As objCaptura.Captura.capLinea
        Dim objValorBusquedaLinea As celValores

        objValorBusquedaLinea = CType(colValoresBusqueda.Item(1), celValores)

        ' Row 0 means no line, and the method leaves before any action runs.
        Select Case CInt(lngFila)
            Case 0
                Exit Sub
            Case Else
                linea = GetCapturaControl().Lineas(CInt(lngFila))
        End Select

        Select Case intTipoDesglose
            Case 1

                ' Reloads the current row from the found index, passing the existing line and no
                ' warehouse or quantity. A Nothing result is reported to the caller through
                ' bytResBusqueda.
                Dim ramPartidaActual = CargarLinea(objValorBusquedaLinea.Indice, 0, 0D, GetCapturaControl().Lineas(CInt(lngFila)), False, 0, False, -1)

                If ramPartidaActual Is Nothing Then
                    bytResBusqueda = True
                    Exit Sub
                End If

                ' Button states are refreshed only when the grid holds exactly one line.
                If GetCapturaControl().TotalLineas = 1 Then
                    RefreshButtonStates()
                End If

            Case 2

                ' Case 2 changes the unit factor. The query is keyed by the found index, and
                ' Rows(0) below expects it to return at least one row.
                Dim dtSerieActual As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943662713) & CStr(objValorBusquedaLinea.Indice), True)

                Using dtSerieActual
                    With CType(linea.Objeto, celPartida)
                        Dim drPartida As DataRow = dtSerieActual.Rows(0)

                        .IndiceProducto_FactorUnidad = objValorBusquedaLinea.Indice
                        .CantidadUnidades = CDec(drPartida.Item(StringDecoder.GetString(-943662943)))
                        .IndiceFactorUnidad = CLng(drPartida.Item(StringDecoder.GetString(-943716875)))

                        ' Each tax cell on this row is named by a prefix plus the tax number, and
                        ' each one is reset to zero.
                        For Each objImpuesto As celImpuesto In _impuestos
                            GetCapturaControl().Valor(StringDecoder.GetString(-943707745) & CStr(objImpuesto.Numero), CInt(lngFila)) = 0D
                        Next objImpuesto

                        linea.Valor(StringDecoder.GetString(-943692747)) = drPartida.Item(StringDecoder.GetString(-943697091))

                        ' Only remissions, layaways and sales orders clear this extra cell.
                        Select Case _objectType
                            Case dcTipoObjeto.Remision, dcTipoObjeto.Apartado, dcTipoObjeto.OrdenVenta
                                linea.Valor(StringDecoder.GetString(-943512682)) = String.Empty
                        End Select

                        linea.Valor(StringDecoder.GetString(-943661138)) = objValorBusquedaLinea.ColN(1)
                        linea.Adicional(StringDecoder.GetString(-943661138)) = CLng(-1)
                        linea.Valor(StringDecoder.GetString(-943707827)) = 0D
                        ' The quantity goes back to zero and the price cell becomes unit price
                        ' times units per factor. For example, Precio 10 with CantidadUnidades 12
                        ' shows 120.
                        linea.Valor(StringDecoder.GetString(-943655350)) = .Precio * .CantidadUnidades
                        linea.Valor(StringDecoder.GetString(-943605289)) = 0D
                        linea.Valor(StringDecoder.GetString(-943706520)) = 0D
                        linea.Valor(StringDecoder.GetString(-943654078)) = String.Empty

                    End With
                End Using

                ' Totals are re-summed so the grid shows the changed price and the cleared taxes.
                SumLinesBySerie(String.Empty, False, 0)

            Case 4 'Almacen
                Dim objPrt As celPartida = CType(linea.Objeto, celPartida)
                If objPrt Is Nothing Then Exit Sub

                With objPrt
                    .IndiceAlmacen = objValorBusquedaLinea.Indice

                    ' Stock is read for this product and warehouse. For layaways, purchase orders,
                    ' sales orders and quotes, reserved stock is subtracted.
                    .Existencia = AppGlobals.Connection.VerificarExistencia(.IndiceProducto, .IndiceAlmacen)
                    If _objectType = dcTipoObjeto.Apartado OrElse _objectType = dcTipoObjeto.OrdenCompra OrElse _objectType = dcTipoObjeto.OrdenVenta OrElse _objectType = dcTipoObjeto.Cotizacion Then
                        .Existencia -= AppGlobals.Connection.VerificarApartados(.IndiceProducto, .IndiceAlmacen)
                    End If

                    linea.Valor(StringDecoder.GetString(-943669230)) = objValorBusquedaLinea.ColN(1)

                    If _objectType <> dcTipoObjeto.Remision Then
                        ' Stock is shown in the line's units. For example, 24 pieces with a factor
                        ' of 12 shows 2. Remissions skip this cell.
                        linea.Valor(StringDecoder.GetString(-943678879)) = .Existencia / .CantidadUnidades
                    End If

                    linea.Adicional(StringDecoder.GetString(-943669230)) = CLng(-1)

                    ' The chosen warehouse is stored before the remission exit, so remissions also
                    ' keep it.
                    _indiceAlmacenForzado = .IndiceAlmacen

                    ' Remissions stop here and skip the serial/lot reload and the cost steps.
                    If _objectType = dcTipoObjeto.Remision Then Exit Sub

                    AppGlobals.Connection.DescargarSerieLotePedimento(.ColeccionSerieLotePedimento)
                    ' This clears a cell on the selected line, not necessarily on lngFila.
                    GetCapturaControl().Valor(StringDecoder.GetString(-943692287), GetCapturaControl().LineaSeleccionada) = String.Empty
                    Select Case .MetodoCosteo
                        Case prMetodoCosteo.CuentasTodosAlmacenes, prMetodoCosteo.CuentasxAlmacen
                            ' The cost is recalculated only for the two account-based costing
                            ' methods. The query joins the product and warehouse indexes into its
                            ' text.
                            Dim dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943660185) & CStr(.IndiceProducto) & StringDecoder.GetString(-943660436) & CStr(.IndiceAlmacen) & StringDecoder.GetString(-943695351), True)
                            Using dt
                                If dt.Rows.Count > 0 Then
                                    Dim dr As DataRow = dt.Rows.Item(0)
                                    ' If this column is null, CostoActual keeps its previous
                                    ' value.
                                    If Not dr.IsNull(StringDecoder.GetString(-943660557)) Then
                                        Select Case .MetodoCosteo
                                            Case prMetodoCosteo.CuentasxAlmacen, prMetodoCosteo.CuentasTodosAlmacenes
                                                ' Cost is a per-unit column times CantidadUnidades.
                                                ' For example, 5 × 12 gives 60.
                                                .CostoActual = CDec(dr.Item(StringDecoder.GetString(-943661035))) * .CantidadUnidades
                                            Case prMetodoCosteo.LIFO
                                                .CostoActual = CDec(dr.Item(StringDecoder.GetString(-943660999))) * .CantidadUnidades
                                            Case prMetodoCosteo.PEPSUEPS, prMetodoCosteo.CostoEstimado
                                                .CostoActual = CDec(dr.Item(StringDecoder.GetString(-943660557))) * .CantidadUnidades
                                        End Select

                                        ' A zero cost falls back to the first column.
                                        If .CostoActual = 0 Then
                                            .CostoActual = CDec(dr.Item(StringDecoder.GetString(-943661035))) * .CantidadUnidades
                                        End If
                                        ' The cost is then raised to at least a floor column times
                                        ' the units. For example, if the floor is 6 and the factor
                                        ' is 12, the cost 60 becomes 72.
                                        If .CostoActual < (CDec(dr.Item(StringDecoder.GetString(-943661051))) * .CantidadUnidades) Then
                                            .CostoActual = CDec(dr.Item(StringDecoder.GetString(-943661051))) * .CantidadUnidades
                                        End If
                                    End If
                                End If
                            End Using
                            Select Case _objectType
                                Case dcTipoObjeto.NotadeCreditodeProveedores, dcTipoObjeto.ComplementodePago
                                    ' For supplier credit notes and payment complements, the cost
                                    ' is shown in the document currency. For example, 72 at a rate
                                    ' of 18 shows 4.
                                    linea.Valor(StringDecoder.GetString(-943681066)) = .CostoActual / GetCurrencyDisplayControl().TipoCambio
                            End Select
                    End Select
                End With

            Case 5
                Dim objPrt As celPartida = CType(linea.Objeto, celPartida)
                If objPrt Is Nothing Then Exit Sub

                ' Case 5 stores the chosen counter type on the line and shows the found text in
                ' its cell.
                linea.Valor(StringDecoder.GetString(-943640565)) = objValorBusquedaLinea.ColN(1)
                linea.Adicional(StringDecoder.GetString(-943640565)) = CLng(-1)
                objPrt.TipoContador = objValorBusquedaLinea.Indice

            Case 6
                ' Case 6 replaces the line with a line for another product, so drawing stays off
                ' while rows are added and removed.
                GetCapturaControl().Dibujar = False

                Dim objPrt As celPartida = CType(linea.Objeto, celPartida)
                If objPrt Is Nothing Then Exit Sub

                Dim prmNuevaPartida As objCaptura.Captura.capLinea = Nothing

                ' The unit factor comes from the fourth column of the search value and scales the
                ' quantity, maximum and price.
                Dim dblFactorUnidad As Decimal = CDec(objValorBusquedaLinea.ColN(4))

                ' A new line is loaded only when the product differs. It goes just after the
                ' current line, with the quantity scaled; for example, 3 × 12 gives 36. If the
                ' product is the same, the line stays Nothing and the branch below exits.
                If objPrt.IndiceProducto <> objValorBusquedaLinea.Indice Then
                    prmNuevaPartida = CargarLinea(AppGlobals.Variables.BuscarIndiceIndiceProducto(AppGlobals.Connection, objValorBusquedaLinea.Indice), objPrt.IndiceAlmacen,
                                        CDec(linea.Valor(StringDecoder.GetString(-943707827))) * dblFactorUnidad, Nothing, True,
                                        CLng(objValorBusquedaLinea.ColN(3)), False, linea.Index + 1)
                End If

                If prmNuevaPartida Is Nothing Then
                    ' Drawing is turned back on before leaving without a change.
                    GetCapturaControl().Dibujar = True
                    Exit Sub
                End If

                ' The new line keeps the old line's origin document and movement, contract, event,
                ' service, ticket and model links.
                With CType(prmNuevaPartida.Objeto, celPartida)

                    .IndiceDocumentoOrigen = objPrt.IndiceDocumentoOrigen
                    .IndiceMovimientoOrigen = objPrt.IndiceMovimientoOrigen

                    .CantidadMaxima = objPrt.CantidadMaxima * dblFactorUnidad

                    .Visible = objPrt.Visible

                    .IndiceCondicionContrato = objPrt.IndiceCondicionContrato

                    .IndiceEventoAplicado = objPrt.IndiceEventoAplicado

                    .IndiceServicioNumeroSerie = objPrt.IndiceServicioNumeroSerie
                    .TipoContador = objPrt.TipoContador

                    .Volumen = objPrt.Volumen
                    .IndiceCriterioDescuento = objPrt.IndiceCriterioDescuento

                    .AlmacenProcesado = objPrt.AlmacenProcesado
                    .CrearTicketAtencion = objPrt.CrearTicketAtencion
                    .IndiceTipoTicket = objPrt.IndiceTipoTicket
                    .IndiceModelo = objPrt.IndiceModelo

                End With

                ' The price is scaled by the same factor, and three other cells are copied as they
                ' are.
                prmNuevaPartida.Valor(StringDecoder.GetString(-943655350)) = CDec(linea.Valor(StringDecoder.GetString(-943655350))) * dblFactorUnidad
                prmNuevaPartida.Valor(StringDecoder.GetString(-943654078)) = linea.Valor(StringDecoder.GetString(-943654078))
                prmNuevaPartida.Valor(StringDecoder.GetString(-943603841)) = linea.Valor(StringDecoder.GetString(-943603841))
                prmNuevaPartida.Valor(StringDecoder.GetString(-943706536)) = linea.Valor(StringDecoder.GetString(-943706536))

                ' On an existing document the new line is restricted. The warehouse becomes
                ' editable only with the permission, quantity, price and two other cells are
                ' locked, and the ID is the old line's ID negated.
                If Nuevo = False Then
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943509900), Empresa) = True Then
                        prmNuevaPartida.CeldaEditable(StringDecoder.GetString(-943669230)) = objCaptura.Captura.celEditable.Enabled 'Ver si tiene Permisos para Cambiar el Almacen
                    End If

                    prmNuevaPartida.CeldaEditable(StringDecoder.GetString(-943707827)) = objCaptura.Captura.celEditable.Disabled 'No puede cambiar la Cantidad
                    prmNuevaPartida.CeldaEditable(StringDecoder.GetString(-943655350)) = objCaptura.Captura.celEditable.Disabled 'No puede cambiar el Precio
                    prmNuevaPartida.CeldaEditable(StringDecoder.GetString(-943706536)) = objCaptura.Captura.celEditable.Disabled
                    prmNuevaPartida.CeldaEditable(StringDecoder.GetString(-943603841)) = objCaptura.Captura.celEditable.Disabled

                    prmNuevaPartida.Valor(StringDecoder.GetString(-943512682)) = StringDecoder.GetString(-943501980)

                    prmNuevaPartida.ID = -linea.ID

                End If

                ' Cells and taxes for the new line are set before the old line is removed. The
                ' selection then follows the new line's index.
                RefreshLineCells(prmNuevaPartida)
                RecalculateLineTaxes(prmNuevaPartida.Index)

                GetCapturaControl().EliminarLinea(linea.Index, False)
                GetCapturaControl().LineaSeleccionada = prmNuevaPartida.Index

                ' Drawing comes back on before the totals are summed.
                GetCapturaControl().Dibujar = True
                SumLinesBySerie(String.Empty, False, 0)

            Case 7 'Servicio con Numero de Serie
                Dim objPrt As celPartida = CType(linea.Objeto, celPartida)
                If objPrt Is Nothing Then Exit Sub

                ' Case 7 links the line to the chosen serial-number service and shows the value
                ' from its second column.
                objPrt.IndiceServicioNumeroSerie = objValorBusquedaLinea.Indice
                linea.Valor(StringDecoder.GetString(-943512647)) = objValorBusquedaLinea.ColN(2)
                linea.Adicional(StringDecoder.GetString(-943512647)) = CLng(-1)

            Case 3
        End Select

        linea = Nothing
        objValorBusquedaLinea = Nothing
    End Sub

#End Region

End Class
