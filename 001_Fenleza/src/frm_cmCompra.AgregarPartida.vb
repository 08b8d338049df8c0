' Builds and maintains the product lines of a purchase capture grid. AgregarPartida fills a line
' and its attached celPartida from a product query, and HandleLineAction reacts to commands raised
' on a line when a product, a unit or a warehouse is chosen. Display values go into the line's
' named cells, while the celPartida keeps the hidden figures that later calculations read: unit
' count, costing method, stock and warehouse. The form field _lastRecordId carries the last
' warehouse picked on a line so new manual lines default to it, and _taxes decides which tax slots
' and cells each line gets. IniciarTerminarPartidas brackets batches of AgregarPartida calls,
' turning drawing off first and back on afterwards with a totals pass.
Imports DrataLor
Imports DrataLor.Estructuras
Imports DrataLor.Estructuras.dcTipoObjeto
Imports DrataLor.Estructuras.prMetodoCosteo
Imports objCaptura.Captura

Partial Public Class frm_cmCompra
    Inherits frmDatos

    ''' <summary>
    ''' Returns the line that ends up holding the product; with AutoLinea this can be an earlier
    ''' line that absorbed the new quantity instead of the one just created.
    ''' </summary>
    Public Function AgregarPartida(ByVal IndiceIndiceProducto As Long, ByVal IndiceAlmacen As Long, ByVal Cantidad As Decimal, ByVal Linea As capLinea, ByVal AutoLinea As Boolean) As capLinea
        ' A zero product index returns Nothing without touching the grid, so callers must accept a
        ' Nothing result.
        If IndiceIndiceProducto = 0 Then Return Nothing

        ' With AutoLinea the Linea argument is ignored and a fresh line is appended; otherwise the
        ' caller's line is reused.
        If AutoLinea Then Linea = GetCaptureControl().AgregarLinea(0, False, Nothing, False, 0)

        ' Any previous celPartida on the line is replaced, so all hidden state is rebuilt from the
        ' query below.
        Linea.Objeto = New celPartida
        With CType(Linea.Objeto, celPartida)
            Dim Producto As DataRow
            Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943605051) & 1 & StringTable.GetString(-943609967) & IndiceAlmacen & StringTable.GetString(-943659284) & 116 & StringTable.GetString(-943660751) & IndiceIndiceProducto, True)
                ' Rows(0) expects the query to return at least one row; an empty result raises an
                ' exception rather than returning Nothing.
                Producto = Tabla.Rows(0)

                .UnidadEntera = Producto.Item(StringTable.GetString(-943660562))
                .IndiceProducto_FactorUnidad = Producto.Item(StringTable.GetString(-943662401))
                .IndiceTipoUnidad = Producto.Item(StringTable.GetString(-943662383))
                .TipoProducto = Producto.Item(StringTable.GetString(-943673052))

                .CantidadUnidades = Producto.Item("pr.NumeroUnidades")
                .ImpuestoIndependiente = Producto.Item("pr.ImpuestoIndependiente")
                .MetodoCosteo = Producto.Item("pr.MetodoCosteo")

                .IndiceMovimientoOrigen = 0
                .IndiceDocumentoOrigen = 0
                .AlmacenProcesado = 0

                .ManejaNumeroSerie = Producto.Item("pr.ManejaNumeroSerie")
                .ManejaPedimento = Producto.Item("pr.ManejaPedimento")
                .ManejaLote = Producto.Item("pr.ManejaLote")
                .IndiceFactorUnidad = Producto.Item("pr.IndiceFactorUnidad")
                .IndiceProducto = Producto.Item("pr.IndiceProducto")
                ' With no grouping value the product is its own compatibility group.
                If Producto.IsNull("Agrupador") Then
                    .IndiceGrupoCompatible = Producto.Item("pr.IndiceProducto")
                Else
                    .IndiceGrupoCompatible = Producto.Item("Agrupador")
                End If
                .ManejaUbicacion = Producto.Item("pr.ManejaUbicacion")
                ' Each configured tax fills slot Numero - 1, so tax numbers start at 1;
                ' independent-tax products read the rate from the ImpuestoBase column matching the
                ' tax's base, or 0 when it is null, while others take the tax's general rate.
                ' Example: tax 2 with base 3 reads ImpuestoBase3 into slot 1.
                For Each Impuesto As celImpuesto In _taxes
                    If .ImpuestoIndependiente = 1 Then
                        If Producto.IsNull("ImpuestoBase" & CStr(Impuesto.Base)) = False Then
                            .ImpuestoPorcentaje(Impuesto.Numero - 1) = Producto.Item("ImpuestoBase" & CStr(Impuesto.Base))
                        Else
                            .ImpuestoPorcentaje(Impuesto.Numero - 1) = 0
                        End If
                    Else
                        .ImpuestoPorcentaje(Impuesto.Numero - 1) = Impuesto.Porcentaje
                    End If

                    ' Tax amounts start at zero and are filled in later by the line calculation.
                    Linea.Valor("Impuesto" & CStr(Impuesto.Numero)) = 0D
                Next

                Linea.CeldaEditable("Descripcion") = 0
                Linea.Valor("Descripcion") = Producto.Item("pr.Descripcion")

                Linea.Valor("IndiceProducto_FactorUnidad") = Producto.Item("pr.IndiceProducto_FactorUnidad")
                Linea.Valor("Referencia") = Producto.Item("pr.Referencia")

                Linea.Adicional("Referencia") = True
                ' A product whose state index is 1 gets a locked reference cell.
                If CLng(Producto.Item("pr.IndiceEstado")) = 1 Then Linea.CeldaEditable("Referencia") = 0

                Linea.Valor("Cantidad") = Cantidad

                Linea.Valor("Importe") = 0D
                Linea.Valor("Impuestos") = 0D
                Linea.Valor("SubTotal") = 0D
                Linea.Valor("Total") = 0D

                Linea.Valor("NumeroSerieA") = String.Empty

                ' When the first cost column is present, the costing method picks which cost
                ' column to use, always multiplied by the unit count: an average cost of 12.5 with
                ' NumeroUnidades 6 gives CostoActual 75. When it is null, only last cost and
                ' standard price get a cost, and the other methods keep CostoActual at its
                ' default.
                If Producto.IsNull(StringTable.GetString(-943660557)) = False Then
                    Select Case .MetodoCosteo
                        Case prMetodoCosteo.UltimoCosto, prMetodoCosteo.PrecioEstándar
                            .CostoActual = Producto.Item("pr.CostoUnitario") * .CantidadUnidades
                        Case prMetodoCosteo.PEPS, prMetodoCosteo.UEPS
                            .CostoActual = Producto.Item("pr.CostoPromedio") * .CantidadUnidades
                        Case prMetodoCosteo.CostoPromedioConImpuestos
                            .CostoActual = Producto.Item("pr.CostoUnitarioPromedioConImpuestos") * .CantidadUnidades
                        Case prMetodoCosteo.CostoPromedio, prMetodoCosteo.CostoPromedioSinImpuestos
                            .CostoActual = Producto.Item(StringTable.GetString(-943660557)) * .CantidadUnidades
                    End Select
                Else
                    Select Case .MetodoCosteo
                        Case prMetodoCosteo.PrecioEstándar, prMetodoCosteo.UltimoCosto
                            .CostoActual = Producto.Item("pr.CostoUnitario") * .CantidadUnidades
                    End Select
                End If

                Linea.Valor("Vinculo") = 0D

                ' Outside devEntradaSinMovimiento, a product that tracks none of serial numbers,
                ' customs entries or lots gets partial editability on this cell.
                If (_objectType <> devEntradaSinMovimiento) AndAlso .ManejaNumeroSerie = 0 And .ManejaPedimento = 0 And .ManejaLote = 0 Then Linea.CeldaEditable(StringTable.GetString(-943692287)) = celEditable.Parcial
            End Using
        End With

        With CType(Linea.Objeto, celPartida)
            ' Warehouse, stock and cost link are set only for items of type Producto; other types
            ' keep the values set above.
            If .TipoProducto = dcTipoObjeto.Producto Then
                ' Manual lines and lines without a warehouse take the last warehouse chosen on any
                ' line, or the product's main warehouse, which also returns its name through the
                ' optional argument.
                If (AutoLinea = False) Or (IndiceAlmacen = 0) Then
                    Dim NombreAlmacen As String = ""
                    If _lastRecordId > 0 Then
                        NombreAlmacen = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, _lastRecordId)
                        .IndiceAlmacen = _lastRecordId
                    Else
                        .IndiceAlmacen = AppGlobals.Variables.MostrarProducto_AlmacenPrincipal(AppGlobals.Connection, .IndiceProducto, , , NombreAlmacen)
                    End If

                    ' The user's work-group indexes are appended as a comma list and closed with a
                    ' parenthesis so they can be spliced into the query below.
                    Dim Trigger1GruposTrabajo As String = StringTable.GetString(-943672130)
                    For Each IndiceGrupoTrabajo As Long In LicenseManager.CurrentUser.IndicesGrupoTrabajo
                        Trigger1GruposTrabajo &= "," & CStr(IndiceGrupoTrabajo)
                    Next
                    Trigger1GruposTrabajo &= ")"

                    Linea.CeldaEditable("Almacen") = 3

                    Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943660981) & .IndiceAlmacen & _
                                                                                StringTable.GetString(-943670263) & 4 & _
                                                                                StringTable.GetString(-943708889) & 13 & _
                                                                                StringTable.GetString(-943660922) & 49 & _
                                                                                StringTable.GetString(-943660888) & Trigger1GruposTrabajo & _
                                                                                StringTable.GetString(-943660867), True)
                        ' A positive count in the first row keeps the warehouse and shows its
                        ' name; zero clears the cell and resets IndiceAlmacen to 0, so stock below
                        ' is read for warehouse 0.
                        If CLng(Tabla.Rows(0).Item(StringTable.GetString(-943711212))) > 0 Then
                            Linea.Valor("Almacen") = NombreAlmacen
                            Linea.Adicional("Almacen") = True
                        Else
                            Linea.Valor("Almacen") = String.Empty
                            Linea.Adicional("Almacen") = 0
                            .IndiceAlmacen = 0
                        End If
                    End Using
                Else
                    ' Automatic lines with a given warehouse switch to the product's basic unit,
                    ' whose unit count is stored in IndiceFactorUnidad and whose group name
                    ' replaces the reference.
                    Dim NumeroUnidadesBasica As Long = 0
                    Dim NombreRubroProducto As String = String.Empty
                    .IndiceProducto_FactorUnidad = AppGlobals.Variables.MostrarProducto_FactorUnidadBasica(AppGlobals.Connection, .IndiceProducto, NombreRubroProducto, NumeroUnidadesBasica)
                    .IndiceFactorUnidad = NumeroUnidadesBasica

                    .IndiceAlmacen = IndiceAlmacen
                    ' CostoActual is already scaled by the unit count read from the product row, so
                    ' only the currency conversion is applied.
                    Linea.Valor("Vinculo") = .CostoActual / GetCurrencyControl().TipoCambio
                    Linea.Valor("Referencia") = NombreRubroProducto
                    Linea.Adicional("Referencia") = True

                    Linea.Valor("Almacen") = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, IndiceAlmacen)
                    Linea.Adicional("Almacen") = True

                    Linea.CeldaEditable("Referencia") = 0

                    ' The unit count is forced to 1 only after Vinculo is computed, so
                    ' CalcularLinea then works in basic units; the warehouse cell is locked after
                    ' the calculation.
                    .CantidadUnidades = 1
                    CalcularLinea(Linea.Index)

                    Linea.CeldaEditable("Almacen") = 0
                End If

                ' For devEntradaSinDocumento, reserved stock is subtracted: 40 on hand minus 10
                ' reserved with a unit count of 6 shows 30 / 6 = 5 in NumeroSerieB.
                .Existencia = AppGlobals.Connection.VerificarExistencia(.IndiceProducto, .IndiceAlmacen)
                If _objectType = devEntradaSinDocumento Then .Existencia -= AppGlobals.Connection.VerificarApartados(.IndiceProducto, .IndiceAlmacen)

                Linea.Valor("NumeroSerieB") = .Existencia / .CantidadUnidades

            End If
        End With

        ' An automatic line matching an earlier line on product, unit and warehouse is deleted and
        ' its quantity added to the first such line: an existing 3 plus a new 2 gives 5, and that
        ' earlier line is returned.
        If AutoLinea Then
            For Each Linea_ As capLinea In GetCaptureControl().Lineas
                If Linea_.Index <> Linea.Index Then
                    With CType(Linea_.Objeto, celPartida)
                        If (.IndiceProducto_FactorUnidad = CType(Linea.Objeto, celPartida).IndiceProducto_FactorUnidad) And (.IndiceProducto = CType(Linea.Objeto, celPartida).IndiceProducto) And (.IndiceAlmacen = CType(Linea.Objeto, celPartida).IndiceAlmacen) Then
                            GetCaptureControl().EliminarLinea(Linea.Index, False)
                            Linea_.Valor("Cantidad") = CDec(Linea_.Valor("Cantidad")) + Cantidad
                            Return Linea_
                        End If
                    End With
                End If
            Next Linea_
        End If
        Return Linea
    End Function

    '---

    Public Sub IniciarTerminarPartidas(ByVal Valor As Boolean)
        If Valor Then
            GetCaptureControl().Dibujar = False
        Else
            GetCaptureControl().Dibujar = True
            AccumulateTotals()
        End If
    End Sub

    '---

    Private Sub HandleLineAction(ByVal Numero As Long, ByVal Comando As Integer, ByVal Datos As Collection, ByRef Cancelar As Boolean)
        Dim Partida As celPartida
        Dim Producto As DataRow
        Dim dv As celValores = Datos(1)
        Dim Impuesto As celImpuesto
        Dim NumeroLinea As Integer = CInt(Numero)
        Dim Linea As capLinea = GetCaptureControl().Lineas(NumeroLinea)

        Select Case Comando
            ' A product was chosen: the current line is refilled with warehouse 0 and quantity 0,
            ' so the warehouse comes from _lastRecordId or the product's main warehouse; the first
            ' line of the grid also refreshes the button states.
            Case 1
                AgregarPartida(dv.Indice, 0, 0, GetCaptureControl().Lineas(NumeroLinea), False)
                If GetCaptureControl().TotalLineas() = 1 Then
                    UpdateButtonStates()
                End If
            ' A unit was chosen: unit data and amounts are reset for the new unit, while
            ' CostoActual and Existencia are reused from the line's current state instead of being
            ' read again.
            Case 2
                Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943662713) & dv.Indice, True)
                    Partida = Linea.Objeto
                    Producto = Tabla.Rows(0)

                    Partida.IndiceFactorUnidad = Producto.Item("pu.IndiceFactorUnidad")
                    Partida.IndiceProducto_FactorUnidad = dv.Indice
                    Partida.CantidadUnidades = Producto.Item("pr.NumeroUnidades")

                    For Each Impuesto In _taxes
                        GetCaptureControl().Valor("Impuesto" & CStr(Impuesto.Numero), NumeroLinea) = 0D
                    Next

                    Linea.Valor("Descripcion") = Producto.Item("pr.Descripcion")
                    Linea.Valor("Referencia") = dv.ColN(1)
                    Linea.Adicional("Referencia") = True

                    Linea.Valor("Cantidad") = 0D
                    Linea.Valor("Importe") = 0D
                    Linea.Valor("Total") = 0D
                    Linea.Valor("Impuestos") = 0D
                    Linea.Valor("Vinculo") = Partida.CostoActual * Partida.CantidadUnidades / GetCurrencyControl().TipoCambio
                    Linea.Valor("NumeroSerieB") = Partida.Existencia / Partida.CantidadUnidades
                End Using
                AccumulateTotals()
            ' A warehouse was chosen: stock is reread for it, with reserved stock subtracted for
            ' devEntradaSinDocumento, and it is remembered in _lastRecordId as the default for
            ' later lines.
            Case 4
                Partida = Linea.Objeto

                Dim AlmacenAnterior As Long = Partida.IndiceAlmacen
                Partida.IndiceAlmacen = dv.Indice
                Partida.Existencia = AppGlobals.Connection.VerificarExistencia(Partida.IndiceProducto, Partida.IndiceAlmacen)
                If _objectType = devEntradaSinDocumento Then Partida.Existencia -= AppGlobals.Connection.VerificarApartados(Partida.IndiceProducto, Partida.IndiceAlmacen)

                Linea.Valor("Almacen") = dv.ColN(1)
                Linea.Valor("NumeroSerieB") = Partida.Existencia / Partida.CantidadUnidades
                Linea.Adicional("Almacen") = True

                _lastRecordId = Partida.IndiceAlmacen

                ' Per-warehouse costing methods start from 0 so that a warehouse without a cost
                ' row ends with zero cost, not the previous warehouse's cost.
                Select Case Partida.MetodoCosteo
                    Case prMetodoCosteo.PEPS, prMetodoCosteo.UEPS, prMetodoCosteo.CostoPromedio, prMetodoCosteo.CostoPromedioSinImpuestos, prMetodoCosteo.CostoPromedioConImpuestos
                        Partida.CostoActual = 0
                End Select

                ' Cost, line and totals are recomputed only when the warehouse actually changed or
                ' Vinculo is zero; reselecting the same warehouse leaves a nonzero Vinculo
                ' untouched.
                If (AlmacenAnterior = dv.Indice) = False Or CDec(Linea.Valor("Vinculo")) = 0 Then
                    Select Case Partida.MetodoCosteo
                        Case prMetodoCosteo.PEPS, prMetodoCosteo.UEPS, prMetodoCosteo.CostoPromedio, prMetodoCosteo.CostoPromedioSinImpuestos, prMetodoCosteo.CostoPromedioConImpuestos
                            ' The methods with a cost per warehouse read that warehouse's cost here.
                            Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943610299) & Partida.IndiceProducto & StringTable.GetString(-943660436) & Partida.IndiceAlmacen & ")", True)
                                ' With no row, or a null first cost column, CostoActual stays at 0
                                ' for these methods.
                                If Tabla.Rows.Count > 0 Then
                                    Producto = Tabla.Rows(0)
                                    If Producto.IsNull(StringTable.GetString(-943660557)) = False Then
                                        Select Case Partida.MetodoCosteo
                                            Case prMetodoCosteo.PEPS, prMetodoCosteo.UEPS
                                                Partida.CostoActual = Producto.Item("pr.CostoPromedio") * Partida.CantidadUnidades
                                            Case prMetodoCosteo.CostoPromedioConImpuestos
                                                Partida.CostoActual = Producto.Item("pr.CostoUnitarioPromedioConImpuestos") * Partida.CantidadUnidades
                                            Case prMetodoCosteo.CostoPromedio, prMetodoCosteo.CostoPromedioSinImpuestos
                                                Partida.CostoActual = Producto.Item(StringTable.GetString(-943660557)) * Partida.CantidadUnidades
                                        End Select
                                    End If
                                End If
                            End Using
                    End Select

                    ' Vinculo is cost in document currency: CostoActual 75 with TipoCambio 20
                    ' gives 3.75, after which the line and the form totals are recalculated.
                    Linea.Valor("Vinculo") = Partida.CostoActual / GetCurrencyControl().TipoCambio

                    CalcularLinea(Linea.Index)
                    AccumulateTotals()
                End If
            ' Command 3 and any unlisted command do nothing on the line.
            Case 3
        End Select

        Linea = Nothing
        dv = Nothing
    End Sub
End Class
