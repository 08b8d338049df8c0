' Expands one line of the capture grid into the stored detail lines of the budget or package it
' points to, inserting each selected movement as a new grid row directly below it. The method
' first resolves the stored product index, then queries that product's detail movements and keeps
' only those that match the source line's product type and the form's object type. For each kept
' movement it builds a celPartida from the movement row and from a second cost query. It then
' fills and locks grid cells, works out warehouse, stock and serial/lot/pedimento entries, and
' finally calls RefreshLineCells and RecalculateLineTaxes for the new row. It reads form state
' (_objectType, ObjectSubType, _objectSubType, _impuestos, Empresa, SourceDocumentId) and advances
' the caller's line counter through noLinea.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' noLinea is ByRef: each inserted row goes at noLinea + 1 and then bumps the counter, so with
    ''' noLinea = 4 and three kept movements the rows land at 5, 6 and 7 and the caller gets back 7.
    ''' </summary>
    Private Sub LoadItemLines(ByVal partida As objCaptura.Captura.capLinea, ByRef noLinea As Integer)
        Dim indProducto As Long = 0
        ' partida.Objeto must already hold a celPartida; CType throws InvalidCastException for any
        ' other object, and a Nothing value fails on the next line.
        Dim partidaOrigen As celPartida = CType(partida.Objeto, celPartida)
        ' Only the template, package and document types yield a product index; every other type
        ' leaves the grid and noLinea untouched.
        Select Case partidaOrigen.TipoProducto
            Case dcTipoObjeto.PresupuestoPlantilla, dcTipoObjeto.Paquete
                ' The lookup is built from the product index, the numeric product type and
                ' Empresa, and only its first row is read; Rows.Item(0) throws when the query
                ' returns no rows.
                Using tablaViaje As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666779) & CStr(partidaOrigen.IndiceProducto) & StringDecoder.GetString(-943666717) & CStr(CInt(partidaOrigen.TipoProducto)) & StringDecoder.GetString(-943682064) & CStr(Empresa), True)
                    With tablaViaje.Rows.Item(0)
                        indProducto = CLng(.Item(StringDecoder.GetString(-943717056)))
                    End With
                End Using
            ' Document lines already carry the index the movement query needs, so no lookup is
            ' made.
            Case dcTipoObjeto.PresupuestoDocumento
                indProducto = partidaOrigen.IndiceProducto
            Case Else
                Exit Sub
        End Select

        AppGlobals.Connection.HoraServidor()
        'Se consultan los movimientos detalle
        Using conMovimientos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943498402) & CStr(116) & StringDecoder.GetString(-943497861) & CStr(indProducto) & StringDecoder.GetString(-943498253), True)
            ' Reused for every kept movement; it always refers to the row inserted in the current
            ' iteration.
            Dim partidaAgregada As objCaptura.Captura.capLinea
            ' Used as a 0/1 flag and reset at the top of each pass, so one row's decision never
            ' carries over to the next.
            Dim agregar As Byte
            For Each rowMovimiento As DataRow In conMovimientos.Rows
                agregar = 0
                Select Case partidaOrigen.TipoProducto
                    Case dcTipoObjeto.PresupuestoDocumento, dcTipoObjeto.PresupuestoPlantilla
                        ' For document and template sources a movement is kept only when its
                        ' product-type column (the one later copied into TipoProducto) equals 5
                        ' and the second column equals 1.
                        If CInt(rowMovimiento.Item(StringDecoder.GetString(-943718184))) = 5 And CByte(rowMovimiento.Item(StringDecoder.GetString(-943694197))) = 1 Then
                            agregar = 1
                        End If
                    Case dcTipoObjeto.Paquete
                        ' For packages the test uses the column later stored in
                        ' TipoComisionInteres: a Cotizacion form keeps only value 3, while other
                        ' forms keep value 0, or keep every row when ObjectSubType is 0.
                        If _objectType = dcTipoObjeto.Cotizacion Then
                            If CByte(rowMovimiento.Item(StringDecoder.GetString(-943694233))) = 3 Then
                                agregar = 1
                            End If
                        Else
                            If CByte(rowMovimiento.Item(StringDecoder.GetString(-943694233))) = 0 Or ObjectSubType = 0 Then
                                agregar = 1
                            End If
                        End If
                End Select
                If agregar = 1 Then
                    ' Inserting at noLinea + 1 rather than at a fixed position keeps the new rows
                    ' in query order, one after another, below the source line.
                    partidaAgregada = GetCapturaControl().AgregarLinea(0, False, Nothing, False, noLinea + 1)
                    noLinea += 1
                    ' A new celPartida is attached before the With block, so every assignment
                    ' below writes into this line's own object.
                    partidaAgregada.Objeto = New celPartida
                    With CType(partidaAgregada.Objeto, celPartida)
                        .IndiceProducto_FactorUnidad = CLng(rowMovimiento.Item(StringDecoder.GetString(-943700982)))
                        .IndiceTipoUnidad = CLng(rowMovimiento.Item(StringDecoder.GetString(-943662848)))
                        .TipoProducto = CInt(rowMovimiento.Item(StringDecoder.GetString(-943718184)))
                        .IndiceProducto = CLng(rowMovimiento.Item(StringDecoder.GetString(-943716875)))
                        ' When the first column is null, the value falls back to a second column
                        ' so IndiceGrupoCompatible is never assigned from DBNull.
                        If rowMovimiento.IsNull(StringDecoder.GetString(-943660715)) = False Then
                            .IndiceGrupoCompatible = CLng(rowMovimiento.Item(StringDecoder.GetString(-943660715)))
                        Else
                            .IndiceGrupoCompatible = CLng(rowMovimiento.Item(StringDecoder.GetString(-943699609)))
                        End If
                        .IndiceAlmacen = CLng(rowMovimiento.Item(StringDecoder.GetString(-943714588)))
                        .IndiceFactorUnidad = CLng(rowMovimiento.Item(StringDecoder.GetString(-943717558)))
                        ' CantidadUnidades is the multiplier for every cost below and the divisor
                        ' for the stock cell further down.
                        .CantidadUnidades = CDec(rowMovimiento.Item(StringDecoder.GetString(-943714849)))
                        .ImpuestoIndependiente = CByte(rowMovimiento.Item(StringDecoder.GetString(-943714845)))
                        .CantidadMaxima = CDec(rowMovimiento.Item(StringDecoder.GetString(-943717442)))
                        .ManejaNumeroSerie = CByte(rowMovimiento.Item(StringDecoder.GetString(-943704795)))
                        .ManejaPedimento = CByte(rowMovimiento.Item(StringDecoder.GetString(-943704769)))
                        .ManejaLote = CByte(rowMovimiento.Item(StringDecoder.GetString(-943715924)))
                        .IndiceCondicionContrato = CLng(rowMovimiento.Item(StringDecoder.GetString(-943499799)))
                        .IndiceServicioNumeroSerie = CLng(rowMovimiento.Item(StringDecoder.GetString(-943522518)))
                        .TipoContador = CLng(rowMovimiento.Item(StringDecoder.GetString(-943499805)))
                        .Volumen = CDec(rowMovimiento.Item(StringDecoder.GetString(-943687693)))
                        .TipoComisionInteres = CByte(rowMovimiento.Item(StringDecoder.GetString(-943694233)))
                        .IndiceDireccion = CLng(rowMovimiento.Item(StringDecoder.GetString(-943640417)))
                        ' Only value 3 sets Visible here; any other value keeps whatever Visible
                        ' the new celPartida already holds.
                        If .TipoComisionInteres = 3 Then
                            .Visible = 1
                        End If
                        ' Each configured tax writes its percentage into the 0-based slot Numero -
                        ' 1 and zeroes the grid column named by the prefix plus Numero. For
                        ' example, tax Numero 2 fills slot 1. The amounts are rebuilt by
                        ' RecalculateLineTaxes at the end.
                        For Each impuesto As celImpuesto In _impuestos
                            .ImpuestoPorcentaje(impuesto.Numero - 1) = impuesto.Porcentaje
                            partidaAgregada.Valor(StringDecoder.GetString(-943707745) & CStr(impuesto.Numero)) = 0D
                        Next
                        'Obtiene el costo del último movimiento del detalle
                        Dim rowCapas As DataRow
                        ' Cost data is keyed on the unit-factor index and the product index just
                        ' read, and only the first row is used; with no rows, all the cost, fiscal
                        ' and flag fields in this block keep their earlier values.
                        Using tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943498727) & CStr(.IndiceFactorUnidad) & StringDecoder.GetString(-943497337) & CStr(.IndiceProducto), True)
                            If tabla.Rows.Count > 0 Then
                                rowCapas = tabla.Rows.Item(0)
                                ' VB's And binds tighter than Or, so this reads (Pedido And
                                ' ObjectSubType > 0) Or ObjectSubType = 0; in those cases the
                                ' three tracking flags taken from the movement row are replaced by
                                ' the cost row's values.
                                If _objectType = dcTipoObjeto.Pedido And ObjectSubType > 0 Or ObjectSubType = 0 Then
                                    .ManejaNumeroSerie = CByte(rowCapas.Item(StringDecoder.GetString(-943715989)))
                                    .ManejaPedimento = CByte(rowCapas.Item(StringDecoder.GetString(-943718184)))
                                    .ManejaLote = CByte(rowCapas.Item(StringDecoder.GetString(-943714849)))
                                End If
                                ' As with the group index, a null column falls back to a second
                                ' column so CodigoFiscal and UnidadFiscal always receive a string.
                                If rowCapas.IsNull(StringDecoder.GetString(-943550012)) = False Then
                                    .CodigoFiscal = CStr(rowCapas.Item(StringDecoder.GetString(-943550012)))
                                Else
                                    .CodigoFiscal = CStr(rowCapas.Item(StringDecoder.GetString(-943715924)))
                                End If
                                If rowCapas.IsNull(StringDecoder.GetString(-943497682)) = False Then
                                    .UnidadFiscal = CStr(rowCapas.Item(StringDecoder.GetString(-943497682)))
                                Else
                                    .UnidadFiscal = CStr(rowCapas.Item(StringDecoder.GetString(-943694197)))
                                End If
                                ' Stored as a Boolean that is true only when the column holds
                                ' exactly 1.
                                .CrearTicketAtencion = CByte(rowCapas.Item(StringDecoder.GetString(-943693843))) = 1
                                .IndiceTipoTicket = CLng(rowCapas.Item(StringDecoder.GetString(-943699144)))
                                .IndiceModelo = CLng(rowCapas.Item(StringDecoder.GetString(-943648100)))
                                .MetodoCosteo = CByte(rowCapas.Item(StringDecoder.GetString(-943715327)))
                                .IndiceClasificacion = CLng(rowCapas.Item(StringDecoder.GetString(-943656568)))
                                .Margen = CDec(rowCapas.Item(StringDecoder.GetString(-943704759)))
                                .MinimoMargen = CByte(rowCapas.Item(StringDecoder.GetString(-943687729)))
                                ' Serie is inherited from the source line, which is why the later
                                ' fallbacks only apply when that line had an empty Serie.
                                .Serie = partidaOrigen.Serie
                                .UnidadEntera = CByte(rowCapas.Item(StringDecoder.GetString(-943604760)))
                                .ManejaUbicacion = CByte(rowCapas.Item(StringDecoder.GetString(-943694223)))
                                ' A non-null value in this column selects the cost column by
                                ' MetodoCosteo and multiplies it by CantidadUnidades to get the
                                ' line total. For example, method 1 with a unit value of 12.5 and
                                ' 4 units gives CostoActual 50. Methods outside 0 to 6 leave
                                ' CostoActual unchanged at this step.
                                If rowCapas.IsNull(StringDecoder.GetString(-943660557)) = False Then
                                    Select Case .MetodoCosteo
                                        Case 0, 6
                                            .CostoActual = CDec(rowCapas.Item(StringDecoder.GetString(-943715301))) * .CantidadUnidades
                                        Case 1, 2
                                            .CostoActual = CDec(rowCapas.Item(StringDecoder.GetString(-943661035))) * .CantidadUnidades
                                        Case 5
                                            .CostoActual = CDec(rowCapas.Item(StringDecoder.GetString(-943660999))) * .CantidadUnidades
                                        Case 3, 4
                                            .CostoActual = CDec(rowCapas.Item(StringDecoder.GetString(-943660557))) * .CantidadUnidades
                                    End Select
                                    ' A zero result falls back to the column used by methods 1 and
                                    ' 2, again multiplied by the unit count.
                                    If .CostoActual = 0 Then
                                        .CostoActual = CDec(rowCapas.Item(StringDecoder.GetString(-943661035))) * .CantidadUnidades
                                    End If
                                    ' The result is compared against the cost row's method-0/6
                                    ' column times the unit count. When it is lower, it is
                                    ' replaced with the movement row's column of the same name
                                    ' times the unit count.
                                    If .CostoActual < CDec(rowCapas.Item(StringDecoder.GetString(-943715301))) * .CantidadUnidades Then
                                        .CostoActual = CDec(rowMovimiento.Item(StringDecoder.GetString(-943715301))) * .CantidadUnidades
                                    End If
                                Else
                                    ' Without that column, only methods 0 and 6 get a cost, and
                                    ' any other method keeps the CostoActual already held.
                                    Select Case .MetodoCosteo
                                        Case 0, 6
                                            .CostoActual = CDec(rowCapas.Item(StringDecoder.GetString(-943715301))) * .CantidadUnidades
                                    End Select
                                End If
                            End If
                        End Using
                        ' The cells set from the movement row here are the ones locked with
                        ' CeldaEditable 0 below, so the user sees them but cannot edit them.
                        partidaAgregada.Valor(StringDecoder.GetString(-943692747)) = rowMovimiento.Item(StringDecoder.GetString(-943706937))
                        Select Case _objectType
                            Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura
                                partidaAgregada.Valor(StringDecoder.GetString(-943512682)) = String.Empty
                        End Select
                        partidaAgregada.Valor(StringDecoder.GetString(-943661157)) = rowMovimiento.Item(StringDecoder.GetString(-943716328))
                        partidaAgregada.Valor(StringDecoder.GetString(-943661138)) = rowMovimiento.Item(StringDecoder.GetString(-943704759))
                        partidaAgregada.Adicional(StringDecoder.GetString(-943661138)) = -1
                        ' The quantity scales with the source line: the movement's CantidadMaxima
                        ' column times the source line's value in the same cell. For example, 2
                        ' per unit with a source quantity of 3 gives 6.
                        partidaAgregada.Valor(StringDecoder.GetString(-943707827)) = CDec(rowMovimiento.Item(StringDecoder.GetString(-943717442))) * CDec(partida.Valor(StringDecoder.GetString(-943707827)))

                        ' Rows whose TipoComisionInteres column is 3 show the negated column
                        ' value, so 15 becomes -15; all other rows show 0.
                        If CByte(rowMovimiento.Item(StringDecoder.GetString(-943694233))) = 3 Then
                            partidaAgregada.Valor(StringDecoder.GetString(-943655350)) = -CDec(rowMovimiento.Item(StringDecoder.GetString(-943715327)))
                        Else
                            partidaAgregada.Valor(StringDecoder.GetString(-943655350)) = 0
                        End If

                        partidaAgregada.Valor(StringDecoder.GetString(-943605289)) = 0D
                        partidaAgregada.Valor(StringDecoder.GetString(-943706520)) = 0D
                        ' Observations are read with code 49 and the movement's row key, the same
                        ' column used for the product lookup and for the reserved-stock queries
                        ' below.
                        partidaAgregada.Valor(StringDecoder.GetString(-943654078)) = AppGlobals.Connection.LeerObservaciones(49, CLng(rowMovimiento.Item(StringDecoder.GetString(-943717056))))
                        partidaAgregada.Valor(StringDecoder.GetString(-943603841)) = 0D
                        partidaAgregada.Valor(StringDecoder.GetString(-943706536)) = 0D
                        partidaAgregada.CeldaEditable(StringDecoder.GetString(-943692747)) = 0
                        partidaAgregada.CeldaEditable(StringDecoder.GetString(-943661138)) = 0
                        partidaAgregada.CeldaEditable(StringDecoder.GetString(-943707827)) = 0
                        partidaAgregada.CeldaEditable(StringDecoder.GetString(-943655350)) = 0
                        partidaAgregada.CeldaEditable(StringDecoder.GetString(-943603841)) = 0
                        partidaAgregada.CeldaEditable(StringDecoder.GetString(-943706536)) = 0
                        ' Any non-zero TipoComisionInteres marks the row visually with the
                        ' palette's commission color.
                        If .TipoComisionInteres > 0 Then
                            partidaAgregada.ColorFondoCelda(StringDecoder.GetString(-943692747)) = AppGlobals.ColorPalette.ColorComision
                        End If
                        ' For object type 201 this block runs only with the permission; for every
                        ' other type it always runs. Lines that skip it keep their Serie and
                        ' warehouse cell untouched.
                        If Not (_objectType = 201) Or LicenseManager.HasPermission(StringDecoder.GetString(-943598997), Empresa) Then
                            If .TipoProducto = dcTipoObjeto.Producto Then
                                ' Precedence makes this _objectSubType = 0, or type 202 with its
                                ' permission, or type 201 with its permission; only then does the
                                ' warehouse cell get editability 3.
                                If _objectSubType = 0 Or _objectType = 202 And LicenseManager.HasPermission(StringDecoder.GetString(-943497677), Empresa) Or LicenseManager.HasPermission(StringDecoder.GetString(-943598997), Empresa) And _objectType = 201 Then
                                    partidaAgregada.CeldaEditable(StringDecoder.GetString(-943669230)) = 3
                                End If
                                'Busca el almacén
                                Dim nombreAlmacen As String = String.Empty
                                ' A movement without a warehouse takes the main warehouse for the
                                ' product, classification and current staff member. The warehouse
                                ' cell is then filled from nombreU, which is declared empty just
                                ' before the call.
                                If CLng(rowMovimiento.Item(StringDecoder.GetString(-943714588))) = 0 Then
                                    Dim nombreU As String = String.Empty
                                    .IndiceAlmacen = AppGlobals.Variables.MostrarProducto_AlmacenPrincipal(AppGlobals.Connection, .IndiceProducto, .IndiceClasificacion, GetPersonalControl().IndicePersonal, nombreU, nombreAlmacen)
                                    partidaAgregada.Valor(StringDecoder.GetString(-943669230)) = nombreU
                                    partidaAgregada.Adicional(StringDecoder.GetString(-943669230)) = -1
                                Else
                                    ' When the movement names a warehouse, the cell shows its code
                                    ' and IndiceAlmacen keeps the value read from the movement
                                    ' row.
                                    partidaAgregada.Valor(StringDecoder.GetString(-943669230)) = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, CLng(rowMovimiento.Item(StringDecoder.GetString(-943714588))), nombreAlmacen)
                                    partidaAgregada.Adicional(StringDecoder.GetString(-943669230)) = -1
                                End If
                                ' The warehouse name becomes the Serie only for visible lines that
                                ' are not type 3 and whose Serie is still empty after inheriting
                                ' the source's.
                                If Not (.TipoComisionInteres = 3) And .Visible = 1 Then
                                    If .Serie.Length = 0 Then
                                        .Serie = nombreAlmacen
                                    End If
                                End If

                                ' Stock depends on the form. Pedido and the return types use
                                ' on-hand minus reserved. Factura does the same only for subtype 0
                                ' and otherwise uses the quantity reserved for this movement.
                                ' OrdenEmbarque always uses the reserved quantity. Other types
                                ' leave Existencia as it was.
                                Select Case _objectType
                                    Case dcTipoObjeto.Pedido, dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido
                                        .Existencia = AppGlobals.Connection.VerificarExistencia(.IndiceProducto, .IndiceAlmacen) - AppGlobals.Connection.VerificarApartados(.IndiceProducto, .IndiceAlmacen)
                                    Case dcTipoObjeto.Factura
                                        If ObjectSubType = 0 Then
                                            .Existencia = AppGlobals.Connection.VerificarExistencia(.IndiceProducto, .IndiceAlmacen) - AppGlobals.Connection.VerificarApartados(.IndiceProducto, .IndiceAlmacen)
                                        Else
                                            .Existencia = AppGlobals.Connection.VerificarApartadosPartida(ObjectSubType, CLng(rowMovimiento.Item(StringDecoder.GetString(-943717056))), False)
                                        End If
                                    Case dcTipoObjeto.OrdenEmbarque
                                        .Existencia = AppGlobals.Connection.VerificarApartadosPartida(ObjectSubType, CLng(rowMovimiento.Item(StringDecoder.GetString(-943717056))), False)
                                End Select
                                If _objectType <> dcTipoObjeto.Cotizacion Then
                                    ' Stock is shown in units of the line's factor: 24 on hand
                                    ' with CantidadUnidades 6 displays 4.
                                    partidaAgregada.Valor(StringDecoder.GetString(-943678879)) = .Existencia / .CantidadUnidades
                                    ' Any one of the three tracking flags sends the line down the
                                    ' serial/lot/pedimento path; untracked lines get an empty cell
                                    ' with editability 5.
                                    If .ManejaNumeroSerie = 1 Or .ManejaLote = 1 Or .ManejaPedimento = 1 Then
                                        ' A Pedido created from a source document takes its
                                        ' entries from that document. Each related row runs a
                                        ' query by warehouse, product and that row's value, and
                                        ' only the first match is added, with quantity 1.
                                        If SourceDocumentId > 0 And _objectType = dcTipoObjeto.Pedido Then
                                            Using tablaTraspaso As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943503962) & CStr(SourceDocumentId) & StringDecoder.GetString(-943630650), True)
                                                For Each rowTablaTraspaso As DataRow In tablaTraspaso.Rows
                                                    Using tablaSerie As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943504248) & CStr(.IndiceAlmacen) & StringDecoder.GetString(-943651240) & CStr(.IndiceProducto) & StringDecoder.GetString(-943668261) & CStr(rowTablaTraspaso.Item(StringDecoder.GetString(-943704707))) & StringDecoder.GetString(-943716401), True)
                                                        If tablaSerie.Rows.Count > 0 Then
                                                            Dim rowSerie As DataRow = tablaSerie.Rows.Item(0)
                                                            .AgregarSerieLotePedimento(CStr(rowSerie.Item(StringDecoder.GetString(-943717029))), CStr(rowSerie.Item(StringDecoder.GetString(-943716409))), CDate(rowSerie.Item(StringDecoder.GetString(-943717850))), CDate(rowSerie.Item(StringDecoder.GetString(-943718184))), CStr(rowSerie.Item(StringDecoder.GetString(-943714839))), CStr(rowSerie.Item(StringDecoder.GetString(-943714845))), CDate(rowSerie.Item(StringDecoder.GetString(-943717442))), CDec(rowSerie.Item(StringDecoder.GetString(-943714825))), CLng(Val(rowSerie.Item(StringDecoder.GetString(-943715327)))), .ManejaNumeroSerie, .ManejaLote, .ManejaPedimento, 1D, 0, CLng(rowSerie.Item(StringDecoder.GetString(-943717056))), 0, 0)
                                                        End If
                                                    End Using
                                                Next
                                                ' The cell holds a fixed marker text when at least
                                                ' one entry was collected, and is empty otherwise.
                                                If .ColeccionSerieLotePedimento.Count > 0 Then
                                                    partidaAgregada.Valor(StringDecoder.GetString(-943692287)) = StringDecoder.GetString(-943659762)
                                                Else
                                                    partidaAgregada.Valor(StringDecoder.GetString(-943692287)) = String.Empty
                                                End If
                                            End Using
                                        Else
                                            ' Otherwise each layer of this movement is checked
                                            ' against the kardex rows for IndiceMovimientoOrigen
                                            ' with a DataTable.Select filter built from three of
                                            ' the layer's columns. Only layers with no match are
                                            ' added, using the layer's own quantity.
                                            Using tableKardex As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943604766) & CStr(.IndiceMovimientoOrigen) & StringDecoder.GetString(-943605131), True)
                                                Using tablaCapas As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943654206) & CStr(rowMovimiento.Item(StringDecoder.GetString(-943717056))), True)
                                                    For Each rowCapa As DataRow In tablaCapas.Rows
                                                        Dim rowsCapas As DataRow() = tableKardex.Select(StringDecoder.GetString(-943605089) & CStr(rowCapa.Item(StringDecoder.GetString(-943716409))) & StringDecoder.GetString(-943605075) & CStr(rowCapa.Item(StringDecoder.GetString(-943717850))) & StringDecoder.GetString(-943605071) & CStr(rowCapa.Item(StringDecoder.GetString(-943714845))) & StringDecoder.GetString(-943716401))
                                                        If rowsCapas.Length = 0 Then
                                                            .AgregarSerieLotePedimento(CStr(rowCapa.Item(StringDecoder.GetString(-943716409))), CStr(rowCapa.Item(StringDecoder.GetString(-943717850))), CDate(rowCapa.Item(StringDecoder.GetString(-943715989))), CDate(rowCapa.Item(StringDecoder.GetString(-943714849))), CStr(rowCapa.Item(StringDecoder.GetString(-943714845))), CStr(rowCapa.Item(StringDecoder.GetString(-943717442))), CDate(rowCapa.Item(StringDecoder.GetString(-943714819))), CDec(rowCapa.Item(StringDecoder.GetString(-943715327))), CLng(Val(rowCapa.Item(StringDecoder.GetString(-943715301)))), .ManejaNumeroSerie, .ManejaLote, .ManejaPedimento, CDec(rowCapa.Item(StringDecoder.GetString(-943706937))), CLng(rowCapa.Item(StringDecoder.GetString(-943717056))), CLng(rowCapa.Item(StringDecoder.GetString(-943665355))), CLng(rowCapa.Item(StringDecoder.GetString(-943704759))), CLng(rowCapa.Item(StringDecoder.GetString(-943665329))))
                                                        End If
                                                    Next
                                                    ' The marker depends on whether any layers exist,
                                                    ' not on how many survived the kardex filter.
                                                    If tablaCapas.Rows.Count > 0 Then
                                                        partidaAgregada.Valor(StringDecoder.GetString(-943692287)) = StringDecoder.GetString(-943659762)
                                                    Else
                                                        partidaAgregada.Valor(StringDecoder.GetString(-943692287)) = String.Empty
                                                    End If
                                                End Using
                                            End Using
                                        End If
                                        ' Tracked lines also lock the quantity cell again after
                                        ' their entries are loaded.
                                        partidaAgregada.CeldaEditable(StringDecoder.GetString(-943707827)) = 0
                                    Else
                                        partidaAgregada.Valor(StringDecoder.GetString(-943692287)) = String.Empty
                                        partidaAgregada.CeldaEditable(StringDecoder.GetString(-943692287)) = 5
                                    End If
                                End If
                            Else
                                ' Lines that are not products get no warehouse, and outside
                                ' Cotizacion their tracking cell is cleared and set to editability
                                ' 5.
                                partidaAgregada.Valor(StringDecoder.GetString(-943669230)) = String.Empty
                                If _objectType <> dcTipoObjeto.Cotizacion Then
                                    partidaAgregada.Valor(StringDecoder.GetString(-943692287)) = String.Empty
                                    partidaAgregada.CeldaEditable(StringDecoder.GetString(-943692287)) = 5
                                End If
                            End If
                            ' A Serie still empty after every earlier source falls back to a fixed
                            ' text.
                            If .Serie.Length = 0 Then
                                .Serie = StringDecoder.GetString(-943499670)
                            End If
                        End If

                        'Aquí se mandan llamar a los eventos que se simularán para que obtengan los impuestos, cantidad, comisiones, etc.
                        RefreshLineCells(partidaAgregada)
                        ' Both calls run inside the loop after all fields and cells of this row
                        ' are set, so each inserted line is complete before the next movement is
                        ' read. RecalculateLineTaxes is addressed by the row's Index, not by the
                        ' row object.
                        RecalculateLineTaxes(partidaAgregada.Index)
                    End With
                End If
            Next
        End Using
    End Sub

End Class
