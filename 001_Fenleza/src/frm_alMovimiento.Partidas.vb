' Builds and maintains the item lines of an inventory movement capture grid, where the movement
' kind in _objectType decides how cost and stock are handled. AgregarPartida attaches a new
' celPartida to a line, fills it from a product query, and sets the line's cells, cost, warehouse
' and stock. ProcessLineAction routes grid events to those steps: adding a product, changing the
' unit, choosing a warehouse, choosing a transfer warehouse, or changing cost.
' _currentWarehouseIndex is shared between them: it is written when a warehouse is chosen and read
' when the next manual line is added. IniciarTerminarPartidas brackets bulk insertion, suspending
' redraw first and then locking the form, redrawing and summing line costs.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura.Captura

Partial Public Class frm_alMovimiento
    Inherits frmDatos

#Region "Enviar"

    ''' <summary>
    ''' Returns the filled line, or Nothing when no product index is given. With AutoLinea the
    ''' passed Linea is replaced by a newly appended one, so callers may pass Nothing, and the line
    ''' is locked to the given warehouse and basic unit. Without AutoLinea the warehouse comes from
    ''' the form state and the IndiceAlmacen argument is used only in the product query.
    ''' </summary>
    Public Function AgregarPartida(ByVal IndiceIndiceProducto As Long, ByVal IndiceAlmacen As Long, ByVal Cantidad As Decimal, ByVal Linea As capLinea, ByVal AutoLinea As Boolean) As capLinea
        If IndiceIndiceProducto = 0 Then Return Nothing
        ' The appended line replaces the argument, so everything below writes to the new line.
        If AutoLinea = True Then Linea = GetCaptureInput().AgregarLinea(0, False, Nothing, False, 0)
        ' Every later step, and every other handler in this class, reads the product data back by
        ' casting Linea.Objeto to celPartida, so the object must be set before any cell is filled.
        Linea.Objeto = New celPartida
        AppGlobals.Connection.HoraServidor()
        With CType(Linea.Objeto, celPartida)
            'Agregar Partida
            Using Prd As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943659600) & CStr(IIf(Me._objectType = dcTipoObjeto.Producto_Entradas_Compra, StringTable.GetString(-943659013), StringTable.GetString(-943659017))) & StringTable.GetString(-943659517) & IndiceAlmacen & StringTable.GetString(-943659284) & 116 & StringTable.GetString(-943660751) & IndiceIndiceProducto, True)
                Dim Dr As DataRow = Prd.Rows(0)
                .IndiceProducto = Dr(StringTable.GetString(-943667967))
                ' When the group column is null the product's own index is used as its compatible
                ' group, so the field is always filled from the row.
                If Dr.IsNull(StringTable.GetString(-943660715)) = False Then
                    .IndiceGrupoCompatible = Dr(StringTable.GetString(-943660715))
                Else
                    .IndiceGrupoCompatible = Dr(StringTable.GetString(-943667967))
                End If
                .IndiceProducto_FactorUnidad = Dr(StringTable.GetString(-943662401))
                .IndiceTipoUnidad = Dr(StringTable.GetString(-943662383))
                .TipoProducto = Dr(StringTable.GetString(-943673052))
                .CantidadUnidades = Dr(StringTable.GetString(-943662943))
                .ImpuestoIndependiente = Dr(StringTable.GetString(-943660687))
                .MetodoCosteo = Dr(StringTable.GetString(-943715327))
                .ManejaNumeroSerie = Dr(StringTable.GetString(-943660643))
                .ManejaPedimento = Dr(StringTable.GetString(-943660625))
                .ManejaLote = Dr(StringTable.GetString(-943660619))
                .ManejaUbicacion = Dr(StringTable.GetString(-943660604))
                ' Each new line starts with AlmacenProcesado at 0.
                .AlmacenProcesado = 0
                .IndiceFactorUnidad = Dr(StringTable.GetString(-943662362))
                .UnidadEntera = Dr(StringTable.GetString(-943660562))

                ' The first cell is locked and filled from the query, so the product cannot be
                ' retyped on an existing line.
                Linea.CeldaEditable(StringTable.GetString(-943692747)) = celEditable.Bloqueada
                Linea.Valor(StringTable.GetString(-943692747)) = Dr(StringTable.GetString(-943697091))
                Linea.Valor(StringTable.GetString(-943661157)) = Dr(StringTable.GetString(-943705571))
                Linea.Valor(StringTable.GetString(-943661138)) = Dr(StringTable.GetString(-943662815))
                ' In this class an Adicional of -1 goes with a filled cell value and 0 goes with a
                ' cleared one, as in the warehouse branch below.
                Linea.Adicional(StringTable.GetString(-943661138)) = -1

                ' When this column equals 1 the unit cell is locked, so the line keeps the unit
                ' read from the row.
                If CLng(Dr(StringTable.GetString(-943667948))) = 1 Then
                    Linea.CeldaEditable(StringTable.GetString(-943661138)) = celEditable.Bloqueada
                End If

                ' The quantity passed in is shown, while two text cells and one numeric cell start
                ' empty or at zero.
                Linea.Valor(StringTable.GetString(-943707827)) = Cantidad
                Linea.Valor(StringTable.GetString(-943654078)) = String.Empty
                Linea.Valor(StringTable.GetString(-943692287)) = String.Empty

                Linea.Valor(StringTable.GetString(-943706520)) = 0D

                'Mostrar Costo
                If Dr.IsNull(StringTable.GetString(-943660557)) = False Then
                    Select Case .MetodoCosteo
                        Case prMetodoCosteo.Costo_Promedio_Mensual, prMetodoCosteo.Indefinido
                            .CostoActual = CDec(Dr(StringTable.GetString(-943661051))) * .CantidadUnidades
                        Case prMetodoCosteo.PEPS, prMetodoCosteo.UEPS
                            .CostoActual = CDec(Dr(StringTable.GetString(-943661035))) * .CantidadUnidades
                        Case prMetodoCosteo.Costo_Especifico
                            .CostoActual = CDec(Dr(StringTable.GetString(-943660999))) * .CantidadUnidades
                        Case prMetodoCosteo.Costo_Promedio_Acumulado, prMetodoCosteo.Costo_Promedio_Integral
                            .CostoActual = CDec(Dr(StringTable.GetString(-943660557))) * .CantidadUnidades
                    End Select
                Else
                    Select Case .MetodoCosteo
                        Case prMetodoCosteo.Costo_Promedio_Mensual, prMetodoCosteo.Indefinido
                            .CostoActual = CDec(Dr(StringTable.GetString(-943661051))) * .CantidadUnidades
                    End Select
                End If
                ' For transfers out, company policies 1 and 3 set the cost to zero; policy 2 keeps
                ' the computed cost.
                If Me._objectType = dcTipoObjeto.Producto_Salidas_Traspaso Then
                    Select Case _datosEmpresa.CostoTraspasoAlmacen
                        Case 1, 3
                            .CostoActual = 0
                    End Select
                End If
                Linea.Valor(StringTable.GetString(-943681066)) = .CostoActual
            End Using
            'Asignar Almacen
            If AutoLinea = False Then
                Dim RetVal As String = String.Empty
                If Me._currentWarehouseIndex > 0 Then
                    RetVal = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, Me._currentWarehouseIndex, String.Empty)
                    .IndiceAlmacen = Me._currentWarehouseIndex
                Else
                    .IndiceAlmacen = AppGlobals.Variables.MostrarProducto_AlmacenPrincipal(AppGlobals.Connection, .IndiceProducto, 0, 0, RetVal, String.Empty)
                End If

                ' The list is a prefix, then a separator and index for each of the current user's
                ' work groups, then a suffix; a user with no groups gets only the prefix and
                ' suffix.
                Dim Grupos As String = StringTable.GetString(-943672130)
                For Each Gp As Long In LicenseManager.CurrentUser.IndicesGrupoTrabajo
                    Grupos &= StringTable.GetString(-943717017) & Gp
                Next
                Grupos &= StringTable.GetString(-943695351)

                Linea.CeldaEditable(StringTable.GetString(-943669230)) = celEditable.Mostrar
                ' Besides the warehouse index and the group list, the query embeds fixed numbers
                ' as they stand.
                Dim Query As String = StringTable.GetString(-943660981) & .IndiceAlmacen & StringTable.GetString(-943670263) & 4 & StringTable.GetString(-943708889) & 13 & StringTable.GetString(-943660922) & CByte(49) & StringTable.GetString(-943660888) & Grupos & StringTable.GetString(-943660867)

                Using tmp As DataTable = AppGlobals.Connection.Consultar(Query, True)
                    ' A result above zero keeps the warehouse code and index; otherwise the
                    ' warehouse cell is cleared and IndiceAlmacen becomes 0, and stock below is
                    ' read for warehouse 0.
                    If CLng(tmp.Rows(0)(StringTable.GetString(-943711212))) > 0 Then
                        Linea.Valor(StringTable.GetString(-943669230)) = RetVal
                        Linea.Adicional(StringTable.GetString(-943669230)) = -1
                    Else
                        Linea.Valor(StringTable.GetString(-943669230)) = String.Empty
                        Linea.Adicional(StringTable.GetString(-943669230)) = 0
                        .IndiceAlmacen = 0
                    End If
                End Using
            Else
                ' Automatic lines are reset to the product's basic unit and the given warehouse,
                ' and both cells are locked.
                Dim IndiceProductoFU As Long = 0
                Dim Unidad As String = String.Empty
                .IndiceProducto_FactorUnidad = AppGlobals.Variables.MostrarProducto_FactorUnidadBasica(AppGlobals.Connection, .IndiceProducto, Unidad, IndiceProductoFU)
                .IndiceFactorUnidad = IndiceProductoFU
                .IndiceAlmacen = IndiceAlmacen
                If Me._objectType <> dcTipoObjeto.Producto_Salidas_Traspaso Then Linea.Valor(StringTable.GetString(-943681066)) = .CostoActual
                Linea.Valor(StringTable.GetString(-943661138)) = Unidad
                Linea.Adicional(StringTable.GetString(-943661138)) = -1
                Linea.Valor(StringTable.GetString(-943669230)) = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, IndiceAlmacen, String.Empty)
                Linea.Adicional(StringTable.GetString(-943669230)) = -1

                Linea.CeldaEditable(StringTable.GetString(-943661138)) = celEditable.Bloqueada
                Linea.CeldaEditable(StringTable.GetString(-943669230)) = celEditable.Bloqueada
                ' CantidadUnidades becomes 1 after the cost has already been multiplied above, so
                ' the stock shown at the end is not divided by a larger factor.
                .CantidadUnidades = 1
                'Una vez insertada la partida en el formulario, se calcula el monto
                CalcularLinea(Linea.Index)
            End If
            ' Stock is read for whichever warehouse the branch above ended with.
            .Existencia = AppGlobals.Connection.VerificarExistencia(.IndiceProducto, .IndiceAlmacen)
            ' The tracking cell is hidden only when serial, customs and lot tracking are all off.
            If .ManejaNumeroSerie = 0 And .ManejaPedimento = 0 And .ManejaLote = 0 Then
                Linea.CeldaEditable(StringTable.GetString(-943692287)) = celEditable.Oculta
            End If

            ' Only exits of products with location tracking and no serial tracking check
            ' locations. When the location total differs from stock, the location cell is locked;
            ' when they match it is shown. A null total leaves the cell as it was.
            If .ManejaUbicacion = 1 And .ManejaNumeroSerie = 0 Then
                Select Case Me._objectType
                    Case dcTipoObjeto.Producto_Salidas_Almacen, dcTipoObjeto.Producto_Salidas_Traspaso
                        Using UE As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943660861) & .IndiceAlmacen & StringTable.GetString(-943695374) & .IndiceProducto & StringTable.GetString(-943660208), True)
                            Dim Ubicacion As DataRow = UE.Rows(0)
                            If Ubicacion.IsNull(StringTable.GetString(-943711212)) = False Then
                                If CDec(Ubicacion.Item(StringTable.GetString(-943711212))) <> .Existencia Then
                                    Linea.CeldaEditable(StringTable.GetString(-943654059)) = celEditable.Bloqueada
                                Else
                                    Linea.CeldaEditable(StringTable.GetString(-943654059)) = celEditable.Mostrar
                                End If
                            End If
                            Ubicacion = Nothing
                        End Using
                End Select
            End If
            ' Exits subtract reserved quantities, so the stock shown is what is still free to
            ' move.
            Select Case Me._objectType
                Case dcTipoObjeto.Producto_Salidas_Almacen, dcTipoObjeto.Producto_Salidas_Traspaso
                    .Existencia -= AppGlobals.Connection.VerificarApartados(.IndiceProducto, .IndiceAlmacen)
            End Select
            ' Stock is shown in the line's unit: 24 base units with CantidadUnidades 12 shows 2.
            Linea.Valor(StringTable.GetString(-943678879)) = .Existencia / .CantidadUnidades
        End With
        Return Linea
    End Function

    '-->Metodo que se llama despues de asignar las partidas
    Public Sub IniciarTerminarPartidas(ByVal Valor As Boolean)
        If Valor = True Then
            GetCaptureInput().Dibujar = False
        Else
            Me.Bloqueado = True
            GetCaptureInput().Dibujar = True
            Me.SumLineCosts()
        End If
    End Sub

    ''' <summary>
    ''' Fills the transfer warehouse cell with its code and keeps the warehouse index in Adicional.
    ''' Cost is recomputed only for products without location tracking, for products with serial
    ''' tracking, or for transfers under policy 3. Auto then clears the line's own warehouse so it
    ''' must be chosen again.
    ''' </summary>
    Public Sub AsignarAlmacenTraspaso(ByVal mIndiceAlmacen As Long, ByVal intLinea As Integer, ByVal Auto As Boolean)
        Dim Linea As capLinea = GetCaptureInput().Lineas(intLinea)
        Linea.Valor(StringTable.GetString(-943654043)) = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, mIndiceAlmacen, String.Empty)
        Linea.Adicional(StringTable.GetString(-943654043)) = mIndiceAlmacen
        Dim Obj As celPartida = Linea.Objeto
        If Obj.ManejaUbicacion = 0 Or Obj.ManejaNumeroSerie = 1 Or (Me._objectType = dcTipoObjeto.Producto_Salidas_Traspaso And _datosEmpresa.CostoTraspasoAlmacen = 3) Then
            'Buscamos el Costo del almacen anterior, para en dado caso de sea Costo de traspaso anterior, nos quedamos con el costo anterior
            Dim CAN As Decimal = Obj.CostoActual
            Using RetVal As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943660185) & Obj.IndiceProducto & StringTable.GetString(-943660436) & mIndiceAlmacen & StringTable.GetString(-943695351), True)
                ' When the product has no row for this warehouse, a product-only query supplies a
                ' fallback cost column times CantidadUnidades; if that is empty too, the cost
                ' stays unchanged.
                If RetVal.Rows.Count > 0 Then
                    With RetVal.Rows(0)
                        If .IsNull(StringTable.GetString(-943660557)) = False Then
                            Select Case Obj.MetodoCosteo
                                Case prMetodoCosteo.PEPS, prMetodoCosteo.UEPS
                                    Obj.CostoActual = CDec(.Item(StringTable.GetString(-943661035))) * Obj.CantidadUnidades
                                Case prMetodoCosteo.Costo_Especifico
                                    Obj.CostoActual = CDec(.Item(StringTable.GetString(-943660999))) * Obj.CantidadUnidades
                                Case prMetodoCosteo.Costo_Promedio_Acumulado, prMetodoCosteo.Costo_Promedio_Integral
                                    Obj.CostoActual = CDec(.Item(StringTable.GetString(-943660557))) * Obj.CantidadUnidades
                                Case prMetodoCosteo.Costo_Promedio_Mensual, prMetodoCosteo.Indefinido
                                    Obj.CostoActual = CDec(.Item(StringTable.GetString(-943661051))) * Obj.CantidadUnidades
                            End Select
                        End If
                    End With
                Else
                    Using tmp As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943660430) & Obj.IndiceProducto, True)
                        If tmp.Rows.Count > 0 Then Obj.CostoActual = CDec(tmp.Rows(0)(StringTable.GetString(-943715301))) * Obj.CantidadUnidades
                    End Using
                End If
            End Using
            Select Case _datosEmpresa.CostoTraspasoAlmacen
                Case 1, 2
                    Obj.CostoActual = CAN
            End Select
            Linea.Valor(StringTable.GetString(-943681066)) = Obj.CostoActual
        End If
        ' Automatic assignment locks the transfer warehouse, clears the line's own warehouse cell
        ' and its Adicional, reopens that cell for editing, and zeroes the stock both on screen
        ' and in the object.
        If Auto = True Then
            Linea.CeldaEditable(StringTable.GetString(-943654043)) = celEditable.Bloqueada
            Linea.Valor(StringTable.GetString(-943669230)) = String.Empty
            Linea.Adicional(StringTable.GetString(-943669230)) = 0
            Linea.CeldaEditable(StringTable.GetString(-943669230)) = celEditable.Mostrar
            Linea.Valor(StringTable.GetString(-943678879)) = 0
            Obj.Existencia = 0
        End If
        Linea = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Valores(1) carries the selected record, and its Indice is read per event: a product for
    ''' EnterCuadro, a unit factor for CambioValor, and a warehouse for Alineado and
    ''' AlmacenTraspaso; for CambioCosto it goes to UpdateLineCost unchanged. NuevaLinea is never
    ''' set here, and Buscar does nothing.
    ''' </summary>
    Private Sub ProcessLineAction(ByVal IndiceLinea As Long, ByVal Evento As Int32, ByVal Valores As Collection, ByRef NuevaLinea As Boolean)
        Dim mValores As celValores = Valores(1)
        Dim Linea As capLinea = GetCaptureInput().Lineas(IndiceLinea)
        Select Case Evento
            Case Mensaje.EnterCuadro
                'Nueva partida
                AgregarPartida(mValores.Indice, 0, 0, GetCaptureInput().Lineas(IndiceLinea), False)
                ' Buttons are refreshed when the grid holds exactly one line.
                If GetCaptureInput().TotalLineas = 1 Then ActualizarBotones()
            Case Mensaje.CambioValor
                'Cambio el control de cantidad
                Dim Obj As celPartida
                Dim dr As DataRow
                ' The selected unit factor's row supplies the new factor index and
                ' CantidadUnidades, and the old CantidadUnidades is kept so the cost can be
                ' rescaled.
                Using vr As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943662713) & mValores.Indice, True)
                    Obj = Linea.Objeto
                    dr = vr.Rows(0)
                    Obj.IndiceFactorUnidad = dr(StringTable.GetString(-943716875))
                    Obj.IndiceProducto_FactorUnidad = mValores.Indice
                    Dim CantidadAnterior As Decimal = Obj.CantidadUnidades
                    Obj.CantidadUnidades = dr(StringTable.GetString(-943662943))

                    'Poner en la captura del costo el costo del producto con factor unidad y multiplicado por la cantidad
                    Linea.Valor(StringTable.GetString(-943692747)) = dr(StringTable.GetString(-943697091))
                    Linea.Valor(StringTable.GetString(-943661138)) = mValores.ColN(1)
                    Linea.Adicional(StringTable.GetString(-943661138)) = -1
                    ' Changing the unit resets the quantity and one other numeric cell to zero.
                    Linea.Valor(StringTable.GetString(-943707827)) = 0D
                    Linea.Valor(StringTable.GetString(-943706520)) = 0D
                    ' Only purchase entries rescale cost to the new unit: a cost of 120 at
                    ' CantidadUnidades 12 becomes 120 / 12 * 6 = 60 at CantidadUnidades 6.
                    If Me._objectType = dcTipoObjeto.Producto_Entradas_Compra Then
                        If Me._objectType <> dcTipoObjeto.Producto_Salidas_Traspaso Then
                            Obj.CostoActual = Obj.CostoActual / CantidadAnterior * Obj.CantidadUnidades
                            Linea.Valor(StringTable.GetString(-943681066)) = Obj.CostoActual
                        End If
                    End If
                    ' Stock is shown again in the new unit, as in AgregarPartida.
                    Linea.Valor(StringTable.GetString(-943678879)) = Obj.Existencia / Obj.CantidadUnidades
                End Using
                ' Totals are summed again because the line's cost may have changed.
                SumLineCosts()
            Case Mensaje.Alineado
                Dim Obj As celPartida = Linea.Objeto
                AppGlobals.Connection.HoraServidor()
                ' The chosen warehouse is stored on the line and in _currentWarehouseIndex, so the
                ' next line added manually defaults to it.
                Obj.IndiceAlmacen = mValores.Indice
                Linea.Valor(StringTable.GetString(-943669230)) = mValores.ColN(1)
                Linea.Adicional(StringTable.GetString(-943669230)) = -1
                ' Changing the warehouse of a transfer while the form is not locked clears the
                ' transfer warehouse, which must then be picked again.
                If (Me._objectType = dcTipoObjeto.Producto_Salidas_Traspaso And Me.Bloqueado = False) Then
                    Linea.Valor(StringTable.GetString(-943654043)) = String.Empty
                    Linea.Adicional(StringTable.GetString(-943654043)) = 0
                End If

                'Mostrar precio especial
                Me._currentWarehouseIndex = Obj.IndiceAlmacen
                ' Cost is re-read for purchase entries, for exits of products without location
                ' tracking or with serial tracking, and for transfers under policy 2. It uses the
                ' same per-method lookup and product-only fallback as AsignarAlmacenTraspaso.
                If Me._objectType = dcTipoObjeto.Producto_Entradas_Compra Or (Me._objectType = dcTipoObjeto.Producto_Salidas_Almacen And (Obj.ManejaUbicacion = 0 Or Obj.ManejaNumeroSerie = 1)) Or (Me._objectType = dcTipoObjeto.Producto_Salidas_Traspaso And _datosEmpresa.CostoTraspasoAlmacen = 2) Then
                    Using rs As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943660185) & Obj.IndiceProducto & StringTable.GetString(-943660436) & Obj.IndiceAlmacen & StringTable.GetString(-943695351), True)
                        If rs.Rows.Count > 0 Then
                            With rs.Rows(0)
                                If .IsNull(StringTable.GetString(-943660557)) = False Then
                                    Select Case Obj.MetodoCosteo
                                        Case prMetodoCosteo.PEPS, prMetodoCosteo.UEPS
                                            Obj.CostoActual = CDec(.Item(StringTable.GetString(-943661035))) * Obj.CantidadUnidades
                                        Case prMetodoCosteo.Costo_Especifico
                                            Obj.CostoActual = CDec(.Item(StringTable.GetString(-943660999))) * Obj.CantidadUnidades
                                        Case prMetodoCosteo.Costo_Promedio_Acumulado, prMetodoCosteo.Costo_Promedio_Integral
                                            Obj.CostoActual = CDec(.Item(StringTable.GetString(-943660557))) * Obj.CantidadUnidades
                                        Case prMetodoCosteo.Costo_Promedio_Mensual, prMetodoCosteo.Indefinido
                                            Obj.CostoActual = CDec(.Item(StringTable.GetString(-943661051))) * Obj.CantidadUnidades
                                    End Select
                                End If
                            End With
                        Else
                            Using rn As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943660430) & Obj.IndiceProducto, True)
                                If rn.Rows.Count > 0 Then Obj.CostoActual = CDec(rn.Rows(0)(StringTable.GetString(-943715301))) * Obj.CantidadUnidades
                            End Using
                        End If
                    End Using
                    If Me._objectType = dcTipoObjeto.Producto_Salidas_Traspaso Then
                        Select Case _datosEmpresa.CostoTraspasoAlmacen
                            Case 1, 3
                                Obj.CostoActual = 0
                        End Select
                    End If
                    Linea.Valor(StringTable.GetString(-943681066)) = Obj.CostoActual
                End If
                ' Stock, location check and reserved quantities are recomputed for the new
                ' warehouse with the same steps that close AgregarPartida.
                Obj.Existencia = AppGlobals.Connection.VerificarExistencia(Obj.IndiceProducto, Obj.IndiceAlmacen)
                If Obj.ManejaUbicacion = 1 And Obj.ManejaNumeroSerie = 0 Then
                    Select Case Me._objectType
                        Case dcTipoObjeto.Producto_Salidas_Almacen, dcTipoObjeto.Producto_Salidas_Traspaso
                            Using UE As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943660861) & Obj.IndiceAlmacen & StringTable.GetString(-943695374) & Obj.IndiceProducto & StringTable.GetString(-943660373), True)
                                With UE.Rows(0)
                                    If .IsNull(StringTable.GetString(-943711212)) = False Then
                                        If CDec(.Item(StringTable.GetString(-943711212))) <> Obj.Existencia Then
                                            Linea.CeldaEditable(StringTable.GetString(-943654059)) = celEditable.Bloqueada
                                        Else
                                            Linea.CeldaEditable(StringTable.GetString(-943654059)) = celEditable.Mostrar
                                        End If
                                    End If
                                End With
                            End Using
                    End Select
                End If
                Select Case Me._objectType
                    Case dcTipoObjeto.Producto_Salidas_Almacen, dcTipoObjeto.Producto_Salidas_Traspaso
                        Obj.Existencia -= AppGlobals.Connection.VerificarApartados(Obj.IndiceProducto, Obj.IndiceAlmacen)
                End Select
                ' The stock cell shows the free stock in the line's unit, as in AgregarPartida.
                Linea.Valor(StringTable.GetString(-943678879)) = Obj.Existencia / Obj.CantidadUnidades
            Case Mensaje.AlmacenTraspaso
                ' The event's index is the transfer warehouse; with Auto False the line's own
                ' warehouse and stock are kept.
                AsignarAlmacenTraspaso(mValores.Indice, IndiceLinea, False)
            Case Mensaje.CambioCosto
                UpdateLineCost(mValores.Indice, IndiceLinea)
            Case Mensaje.Buscar
        End Select
        Linea = Nothing
        mValores = Nothing
    End Sub

End Class
