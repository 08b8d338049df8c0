' Fills the purchase capture grid with the pending lines of a source document, and manages the
' side panels that edit a line's observations and its serial, lot and pedimento entries.
' LoadPurchaseLines builds one grid line per qualifying row, with a celPartida object attached,
' then asks CalcularLinea, AccumulateTotals and WriteTotals to compute amounts. ApplyCommand
' writes the panel contents back to the selected line, and ResetLayout hides the panels and
' returns focus to the main grid. BorrarPrincipal disposes the tax and line objects, clears the
' grid and detaches its event handlers before the base cleanup runs.
Imports DrataLor
Imports DrataLor.Estructuras

Imports objCaptura.Captura

Partial Public Class frm_cmCompra
    Inherits frmDatos

    ''' <summary>
    ''' Queries the rows of the document held in _documentIndex and turns each qualifying row into a
    ''' grid line with its own celPartida. Amounts are divided by the currency control's TipoCambio,
    ''' so they appear in the form's currency. Each line is then recalculated, and totals are
    ''' accumulated and written once after the loop.
    ''' </summary>
    Private Sub LoadPurchaseLines()

        Dim PartidaE As celPartida
        Dim capLinea As objCaptura.Captura.capLinea
        Dim RowM As DataRow
        Dim RowsM As IEnumerator
        Dim Autorizado As Boolean
        Dim celImpuestos As celImpuesto

        ' The query text is a decoded prefix followed by the document index, so the result covers
        ' only that one document.
        Using dtConsulta As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943654260) & _documentIndex, True)

            ' Drawing is switched off while lines are cleared and rebuilt, and switched back on
            ' after the totals are written.
            GetCaptureControl().Dibujar = False
            GetCaptureControl().BorrarLineas(False)

            AppGlobals.Connection.HoraServidor()

            RowsM = dtConsulta.Rows.GetEnumerator
            While RowsM.MoveNext

                RowM = RowsM.Current

                Autorizado = False

                ' Only rows whose value in this column is above zero are loaded; a row with 0 or a
                ' negative value is skipped. The same column later becomes CantidadMaxima and
                ' fills a grid cell.
                If CDec(RowM(StringDecoder.GetString(-943715876))) > Decimal.Zero Then
                    Autorizado = True
                End If

                If Autorizado Then

                    capLinea = GetCaptureControl().AgregarLinea(0, False, Nothing, False, 0)

                    ' The new celPartida is attached to the line first and then read back as
                    ' PartidaE, so the fields set below belong to this line's object.
                    capLinea.Objeto = New celPartida

                    PartidaE = capLinea.Objeto

                    PartidaE.IndiceProducto_FactorUnidad = RowM(StringDecoder.GetString(-943700982))
                    PartidaE.IndiceTipoUnidad = RowM(StringDecoder.GetString(-943662848))
                    PartidaE.TipoProducto = RowM(StringDecoder.GetString(-943718184))
                    PartidaE.CantidadUnidades = RowM(StringDecoder.GetString(-943714849))
                    PartidaE.ImpuestoIndependiente = RowM(StringDecoder.GetString(-943714845))
                    PartidaE.CantidadMaxima = RowM(StringDecoder.GetString(-943715876))
                    ' Each line records the document it came from, and the row's movement index
                    ' becomes IndiceMovimientoOrigen; the serial and lot queries below are keyed
                    ' on that same movement.
                    PartidaE.IndiceDocumentoOrigen = _documentIndex
                    PartidaE.IndiceMovimientoOrigen = RowM(StringDecoder.GetString(-943717056))
                    PartidaE.IndiceProducto = RowM(StringDecoder.GetString(-943716875))
                    PartidaE.IndiceGrupoCompatible = RowM(StringDecoder.GetString(-943699609))
                    PartidaE.IndiceAlmacen = RowM(StringDecoder.GetString(-943714588))
                    PartidaE.IndiceFactorUnidad = RowM(StringDecoder.GetString(-943717558))
                    PartidaE.ManejaNumeroSerie = RowM(StringDecoder.GetString(-943704795))
                    PartidaE.ManejaPedimento = RowM(StringDecoder.GetString(-943704769))
                    PartidaE.ManejaLote = RowM(StringDecoder.GetString(-943715924))
                    PartidaE.TipoComisionInteres = RowM(StringDecoder.GetString(-943694233))

                    ' The column names are built by appending each tax's Base (or Numero) to a
                    ' prefix. The percentage slot is Numero - 1, so tax number 1 fills slot 0.
                    For Each celImpuestos In _taxes
                        PartidaE.ImpuestoPorcentaje(celImpuestos.Numero - 1) = RowM(StringDecoder.GetString(-943677335) & celImpuestos.Base)
                        ' A tax amount of 160 with a TipoCambio of 20 shows as 8 in the grid.
                        capLinea.Valor(StringDecoder.GetString(-943707745) & celImpuestos.Numero) = CDec(RowM(StringDecoder.GetString(-943677344) & celImpuestos.Base)) / GetCurrencyControl().TipoCambio
                    Next

                    ' When the product lookup returns no row, UnidadEntera and ManejaUbicacion
                    ' keep whatever values the new celPartida already had.
                    Using dtProducto As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943604835) & PartidaE.IndiceProducto, True)
                        If dtProducto.Rows.Count > 0 Then
                            With dtProducto.Rows(0)
                                PartidaE.UnidadEntera = .Item(StringDecoder.GetString(-943604760))
                                PartidaE.ManejaUbicacion = .Item(StringDecoder.GetString(-943694223))
                            End With
                        End If
                    End Using

                    With capLinea

                        .Valor(StringDecoder.GetString(-943692747)) = RowM(StringDecoder.GetString(-943706937))
                        .Valor(StringDecoder.GetString(-943661157)) = RowM(StringDecoder.GetString(-943716328))
                        .Valor(StringDecoder.GetString(-943661138)) = RowM(StringDecoder.GetString(-943704759))
                        ' The -1 in Adicional is stored beside this cell's value, and the same
                        ' pair is set for the warehouse cell below.
                        .Adicional(StringDecoder.GetString(-943661138)) = -1
                        .Valor(StringDecoder.GetString(-943707827)) = RowM(StringDecoder.GetString(-943715876))
                        .Valor(StringDecoder.GetString(-943681066)) = CDec(RowM(StringDecoder.GetString(-943714819))) / GetCurrencyControl().TipoCambio
                        .Valor(StringDecoder.GetString(-943605289)) = 0D
                        .Valor(StringDecoder.GetString(-943706520)) = 0D
                        ' The observations for this line are read through the origin movement
                        ' index. ApplyCommand case 1 later overwrites this same cell with the
                        ' panel text.
                        .Valor(StringDecoder.GetString(-943654078)) = AppGlobals.Connection.LeerObservaciones(dcTipoObjeto.Documento, RowM(StringDecoder.GetString(-943717056)))
                        .Valor(StringDecoder.GetString(-943603841)) = RowM(StringDecoder.GetString(-943703114))
                        .Valor(StringDecoder.GetString(-943706536)) = CDec(RowM(StringDecoder.GetString(-943704649))) / GetCurrencyControl().TipoCambio

                        .Valor(StringDecoder.GetString(-943669230)) = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, PartidaE.IndiceAlmacen, String.Empty)
                        .Adicional(StringDecoder.GetString(-943669230)) = -1

                        ' These two cells are locked for every loaded line. The cell below is
                        ' coloured only when the row carries a positive TipoComisionInteres.
                        .CeldaEditable(StringDecoder.GetString(-943692747)) = celEditable.NoEditable
                        .CeldaEditable(StringDecoder.GetString(-943661138)) = celEditable.NoEditable

                        If PartidaE.TipoComisionInteres > 0 Then .ColorFondoCelda(StringDecoder.GetString(-943692747)) = AppGlobals.ColorPalette.ColorComision

                        ' The warehouse cell can be edited once when _documentType is 0; for any
                        ' other document type it stays locked.
                        If _documentType = 0 Then
                            .CeldaEditable(StringDecoder.GetString(-943669230)) = celEditable.EditarUnaVez
                        Else
                            .CeldaEditable(StringDecoder.GetString(-943669230)) = celEditable.NoEditable
                        End If

                        ' Only product-type items get a stock figure and serial, lot or pedimento
                        ' handling. Every other type gets an empty, read-only cell in that column.
                        If PartidaE.TipoProducto = dcTipoObjeto.Producto Then

                            PartidaE.Existencia = AppGlobals.Connection.VerificarExistencia(PartidaE.IndiceProducto, PartidaE.IndiceAlmacen)

                            ' In the Bloquear mode, reserved quantity is subtracted from stock, so
                            ' 30 on hand with 6 reserved leaves 24. Three amount and quantity
                            ' cells are also locked.
                            If _objectType = dcTipoObjeto.Bloquear Then

                                PartidaE.Existencia -= AppGlobals.Connection.VerificarApartados(PartidaE.IndiceProducto, PartidaE.IndiceAlmacen)

                                .CeldaEditable(StringDecoder.GetString(-943681066)) = celEditable.NoEditable
                                .CeldaEditable(StringDecoder.GetString(-943706536)) = celEditable.NoEditable
                                .CeldaEditable(StringDecoder.GetString(-943603841)) = celEditable.NoEditable

                            End If

                            ' Stock is shown in line units: 24 base units with CantidadUnidades of
                            ' 12 shows 2.
                            .Valor(StringDecoder.GetString(-943678879)) = PartidaE.Existencia / PartidaE.CantidadUnidades

                            ' The flags are joined with Or, so any one of them being 1 loads the
                            ' origin entries.
                            If CBool(PartidaE.ManejaNumeroSerie = 1 Or PartidaE.ManejaLote = 1 Or PartidaE.ManejaPedimento = 1) Then

                                ' Both queries use the origin movement. dtSerieLote is the filter
                                ' source, and dtPedimento supplies the candidate entries.
                                Using dtSerieLote As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943604766) & PartidaE.IndiceMovimientoOrigen & StringDecoder.GetString(-943605131), True)

                                    Using dtPedimento As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943654206) & CStr(RowM(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943708855), True)

                                        For Each RowSP As DataRow In dtPedimento.Rows

                                            ' The filter is built from three values of the
                                            ' candidate row. A candidate is added only when
                                            ' dtSerieLote has no row matching all three, so
                                            ' entries already recorded there are left out.
                                            If dtSerieLote.Select(StringDecoder.GetString(-943605089) & CStr(RowSP(StringDecoder.GetString(-943716409))) & StringDecoder.GetString(-943605075) & CStr(RowSP(StringDecoder.GetString(-943717850))) & StringDecoder.GetString(-943605071) & CStr(RowSP(StringDecoder.GetString(-943714845))) & StringDecoder.GetString(-943716401)).Length = 0 Then

                                                PartidaE.AgregarSerieLotePedimento(RowSP(StringDecoder.GetString(-943716409)),
                                                                                   RowSP(StringDecoder.GetString(-943717850)),
                                                                                   RowSP(StringDecoder.GetString(-943715989)),
                                                                                   RowSP(StringDecoder.GetString(-943714849)),
                                                                                   RowSP(StringDecoder.GetString(-943714845)),
                                                                                   RowSP(StringDecoder.GetString(-943717442)),
                                                                                   RowSP(StringDecoder.GetString(-943714819)),
                                                                                   RowSP(StringDecoder.GetString(-943715327)),
                                                                                   Val(RowSP(StringDecoder.GetString(-943715301))),
                                                                                   PartidaE.ManejaNumeroSerie,
                                                                                   PartidaE.ManejaLote,
                                                                                   PartidaE.ManejaPedimento,
                                                                                   RowSP(StringDecoder.GetString(-943706937)),
                                                                                   RowSP(StringDecoder.GetString(-943717056)),
                                                                                   RowSP(StringDecoder.GetString(-943665355)),
                                                                                   RowSP(StringDecoder.GetString(-943704759)),
                                                                                   RowSP(StringDecoder.GetString(-943665329)))

                                            End If

                                        Next

                                        ' Every entry collected for this line has its
                                        ' IndiceMovimientoEntrada reset to 0 after loading.
                                        For Each SerieLote As celSerieLotePedimento In PartidaE.ColeccionSerieLotePedimento
                                            SerieLote.IndiceMovimientoEntrada = 0
                                        Next

                                        ' The marker text depends on dtPedimento having any rows,
                                        ' so it is set even if the filter above rejected all of
                                        ' them.
                                        If dtPedimento.Rows.Count > 0 Then
                                            .Valor(StringDecoder.GetString(-943692287)) = StringDecoder.GetString(-943659762)
                                        Else
                                            .Valor(StringDecoder.GetString(-943692287)) = String.Empty
                                        End If

                                    End Using

                                End Using

                            Else

                                ' No serial, lot or pedimento flag is set, so the cell is cleared
                                ' and made read-only.
                                .Valor(StringDecoder.GetString(-943692287)) = String.Empty
                                .CeldaEditable(StringDecoder.GetString(-943692287)) = celEditable.SoloLectura

                            End If

                        Else

                            .Valor(StringDecoder.GetString(-943692287)) = String.Empty
                            .CeldaEditable(StringDecoder.GetString(-943692287)) = celEditable.SoloLectura

                        End If

                    End With

                    ' Each line is calculated as soon as its cells are filled, which keeps the
                    ' per-line values in place before the totals are summed.
                    CalcularLinea(capLinea.Index)

                End If

            End While

            ' Totals are accumulated over all lines first, and only then written out.
            AccumulateTotals()

            WriteTotals()

            GetCaptureControl().Dibujar = True

        End Using

    End Sub


    ''' <summary>
    ''' Releases the form's per-document state and then runs the base cleanup last.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()

        Dim capLinea As objCaptura.Captura.capLinea
        Dim celImpuestos As celImpuesto

        ' The lot chosen in the side panel is forgotten, so a later document cannot reuse it.
        _selectedLot = Nothing

        ' Taxes are taken from the highest position down, and each one is disposed before it is
        ' removed, until the collection is empty.
        While _taxes.Count > 0

            celImpuestos = _taxes.Item(_taxes.Count)
            celImpuestos.Dispose()
            _taxes.Remove(_taxes.Count)

        End While

        _taxes.Clear()

        ' The celPartida objects are disposed while the lines still hold them, because BorrarTodo
        ' clears the lines right after.
        For Each capLinea In GetCaptureControl().Lineas

            If capLinea.Objeto IsNot Nothing Then
                CType(capLinea.Objeto, celPartida).Dispose()
            End If

        Next

        GetCaptureControl().BorrarTodo(False)

        ' Detaching these handlers stops the grid from calling this form's methods once the base
        ' cleanup has run.
        RemoveHandler GetCaptureControl().BotonAplicado, AddressOf HandleCaptureAction
        RemoveHandler GetCaptureControl().CampoProcesando, AddressOf ValidateQuantity
        RemoveHandler GetCaptureControl().CampoAplicado, AddressOf OnCellValueChanged
        RemoveHandler GetCaptureControl().CampoModificado, AddressOf EnableModifyButton
        RemoveHandler GetCaptureControl().Errores, AddressOf ShowCellError
        RemoveHandler GetCaptureControl().LineaCompleta, AddressOf ValidateRowAndAppend
        RemoveHandler GetCaptureControl().QuitarLinea, AddressOf CheckRowCommission
        RemoveHandler GetCaptureControl().LineaEliminada, AddressOf OnLineCountChanged

        MyBase.BorrarPrincipal()

    End Sub

    Private Sub OnHideAccessButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        accBoton.Hide()
    End Sub

    ''' <summary>
    ''' The click handlers only pass a case number on: 1 and 2 to ApplyCommand, and 1 and 2 to
    ''' ResetLayout with column selection.
    ''' </summary>
    Private Sub OnActionOneClick(sender As Object, e As EventArgs)
        ApplyCommand(1)
    End Sub

    Private Sub OnActionTwoClick(ByVal sender As Object, ByVal e As EventArgs)
        ApplyCommand(2)
    End Sub

    ''' <summary>
    ''' Closes the panels and selects the observations column (case 1) or the serial and lot column
    ''' (case 2) without saving anything.
    ''' </summary>
    Private Sub OnShowLayoutClick(ByVal sender As Object, ByVal e As EventArgs)
        ResetLayout(True, 1)
    End Sub

    Private Sub OnCancelClick(ByVal sender As Object, ByVal e As EventArgs)
        ResetLayout(True, 2)
    End Sub

    ''' <summary>
    ''' Case 1 saves the observations panel, and case 2 saves the serial, lot and pedimento panel
    ''' into the selected line.
    ''' </summary>
    Private Sub ApplyCommand(enCaso As Integer)

        Select Case enCaso
            Case 1

                With GetCaptureControl()
                    ' The search box text becomes the selected line's observations. ResetLayout
                    ' with False then moves the grid to the next column.
                    .Valor(StringDecoder.GetString(-943654078), .LineaSeleccionada) = GetSearchTextBox().Text

                    ResetLayout(False, 1)
                End With

                ' The edit state is flagged only when saving is allowed.
                If GuardarVisible Then ObtenerFichas().BotonModificando(1) = True

            ' When GuardarVisible is false, nothing is saved and the panel is simply closed.
            Case 2

                If GuardarVisible Then

                    With GetLineCaptureControl()
                        ' The side grid's pending edit is committed first, so the last typed value
                        ' is also validated.
                        .AplicarUltimoValor()
                        Dim capLineaO As capLinea
                        For Each capLineaO In .Lineas
                            ' Focus goes to the side grid at the first line with errors, and
                            ' the panel stays open.
                            If .ValidarLinea(capLineaO, True) = celEstadoLinea.ConError Then
                                AppGlobals.Functions.DarFoco(GetLineCaptureControl(), False)
                                Exit Sub
                            End If
                        Next
                    End With

                    ' If the side grid's entries fail ValidateSerialLotes, the selected line's
                    ' marker is cleared and the panel stays open.
                    If Not ValidateSerialLotes(0) Then
                        GetCaptureControl().Valor(StringDecoder.GetString(-943692287), GetCaptureControl().LineaSeleccionada) = String.Empty
                        Exit Sub
                    End If

                    ' The marker is set and the line's existing entries are cleared, so the side
                    ' grid fully replaces them instead of adding to them.
                    GetCaptureControl().Valor(StringDecoder.GetString(-943692287), GetCaptureControl().LineaSeleccionada) = StringDecoder.GetString(-943659762)
                    Dim PartidaE As celPartida = GetCaptureControl().Objeto(GetCaptureControl().LineaSeleccionada)

                    PartidaE.LimpiarSerieLotePedimento()

                    For Each capLinea As capLinea In GetLineCaptureControl().Lineas

                        ' One entry is added per side-grid line. The side-grid line's ID is
                        ' passed, and zeros fill the remaining index arguments.
                        PartidaE.AgregarSerieLotePedimento(capLinea.Valor(StringDecoder.GetString(-943692287)),
                                                           capLinea.Valor(StringDecoder.GetString(-943665291)),
                                                           capLinea.Valor(StringDecoder.GetString(-943653969)),
                                                           capLinea.Valor(StringDecoder.GetString(-943654010)),
                                                           capLinea.Valor(StringDecoder.GetString(-943708156)),
                                                           capLinea.Valor(StringDecoder.GetString(-943665276)),
                                                           capLinea.Valor(StringDecoder.GetString(-943653966)),
                                                           capLinea.Valor(StringDecoder.GetString(-943705297)),
                                                           capLinea.Valor(StringDecoder.GetString(-943653927)),
                                                           PartidaE.ManejaNumeroSerie,
                                                           PartidaE.ManejaLote,
                                                           PartidaE.ManejaPedimento,
                                                           capLinea.Valor(StringDecoder.GetString(-943707827)),
                                                           0,
                                                           capLinea.ID,
                                                           0,
                                                           0)

                    Next

                    ' The entry at the last position becomes _selectedLot, and an empty collection
                    ' leaves it unchanged.
                    If PartidaE.ColeccionSerieLotePedimento.Count > 0 Then _selectedLot = PartidaE.SerieLotePedimento(PartidaE.ColeccionSerieLotePedimento.Count)

                End If

                ' This runs after a successful save and also when saving is not allowed.
                ResetLayout(False, 2)

        End Select

    End Sub

    ''' <summary>
    ''' Hides the top panel, the tool strip and the side grid, then gives the main grid back its
    ''' input.
    ''' </summary>
    Private Sub ResetLayout(seleccionarColumna As Boolean, enCaso As Integer)
        With GetCaptureControl()
            GetTopPanel().Visible = False
            GetToolStripPanel().Visible = False
            GetLineCaptureControl().Hide()

            .Enabled = True
            GetCaptureControl().Select()

            ' A column is chosen only when seleccionarColumna is True and enCaso is 1 or 2. Any
            ' other case with True leaves the current column as it is.
            If seleccionarColumna And enCaso = 1 Then .NombreColumnaSeleccionada = StringDecoder.GetString(-943654078)
            If seleccionarColumna And enCaso = 2 Then .NombreColumnaSeleccionada = StringDecoder.GetString(-943692287)

            ' After a save the focus moves on to the next column instead of staying on the edited
            ' one.
            If Not seleccionarColumna Then GetCaptureControl().SiguienteColumna()

        End With

    End Sub

End Class
