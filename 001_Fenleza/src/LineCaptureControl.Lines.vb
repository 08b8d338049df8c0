' Handles the events of the line-capture grid `capPartidas`, where each line carries a
' `celPartida` object. The selection buttons open `AppGlobals.General.SeleccionGeneral` with a
' filter or a list of choices built for the column, and the chosen items come back through
' `OnItemsSelected`. Applied fields, edits and removals re-sync the row and pass the text of
' `GetTextBox03` to `RecordChangedEvent`. `CreateLineFromRecord` fills a line from a product query
' after asking the owning form about series conflicts. Unidad and Almacen selections and the
' quantity rules need the line's `celPartida`, so they do nothing or cancel until that object is
' set.
Imports DrataLor.Estructuras

Partial Public NotInheritable Class LineCaptureControl
    Inherits UserControl


    ''' <summary>
    ''' Runs when a cell button on `capPartidas` is pressed. It builds the column-specific filter or
    ''' choice list and opens the selection dialog. Any `celValores` it collected are disposed
    ''' before it returns.
    ''' </summary>
    Private Sub ApplySelection(ByVal Captura As objCaptura.Captura, ByVal Campo As String, ByVal Linea As Integer, ByVal ValorNavegacion As Object, ByRef Cancel As Boolean, ByRef BloquearOperaciones As Boolean, ByVal CambiosPorSeries As Boolean) Handles capPartidas.BotonAplicado
        'SELECCIONES ESPECIALES PARA EL DOCUMENTO
        Dim v_cadenaValores As String
        Dim v_IndiceChar As Long
        Dim v_LineaSeleccionada As objCaptura.Captura.capLinea
        Dim v_CeldaSeleccionada As objCaptura.Captura.capColumna
        Dim v_IndiceSelected As Long
        Dim v_Seleccionados As Collection


        'VALIDAR LOS CAMPOS QUE CADA DOCUMENTO SELECCIONA
        If Not Campo = "Producto" And Not Campo = "Serie" And Not Campo = "Numero" Then
            If Captura.Objeto(Linea) Is Nothing Then Cancel = True : Exit Sub
        End If

        'ASIGNAR DEPENDIENDO EL CAMPO
        Dim v_Partida As celPartida = Captura.Objeto(Linea)
        ' Only the Serie and Numero branches fill this collection. It is handed to the dialog as
        ' the list of choices and emptied at the end of the method.
        v_Seleccionados = New Collection
        ':::::::::::::::::::::::::::::::::::::::::::::::
        Select Case Campo
            Case "Producto"
                'VALIDAR ANTES DE LA SELECCION DEL PRODUCTO
                If Captura.Valor("Serie", Linea) Is Nothing OrElse CStr(Captura.Valor("Serie", Linea)).Length = 0 Then Cancel = True : Exit Sub
                If Captura.Adicional("Numero", Linea) = 0 Then Cancel = True : Exit Sub

                If ValorNavegacion Is Nothing Then ValorNavegacion = String.Empty

                ' The product filter joins the literal 5 with a decoded suffix. Each branch passes
                ' a different constant, 3 to 7, in the argument after `True`.
                AppGlobals.General.SeleccionGeneral(AddressOf SetGeneralEnabled, tsgTipoSeleccion.Productos, _ownerId, Linea, 0, AddressOf OnItemsSelected, True, 3, "Productos.flag_HabilitadoVentas=" & 5 & StringDecoder.GetString(-943695351), Nothing, 0, Cancel, CStr(ValorNavegacion), String.Empty, FindForm(), Nothing, False)

            Case "Unidad"

                ' Filters the alternate units by the line's product index and passes the line's
                ' current unit factor index where the Producto case passes 0.
                AppGlobals.General.SeleccionGeneral(AddressOf SetGeneralEnabled, tsgTipoSeleccion.UnidadesAlternas, _ownerId, Linea, v_Partida.IndiceFactorUnidad, AddressOf OnItemsSelected, True, 4, "Unidades.icUnidadesAlternas_Input=" & v_Partida.IndiceProducto, Nothing, 0, Cancel, CStr(ValorNavegacion), String.Empty, FindForm(), Nothing, False)

            Case "Almacen"
                ' The warehouse filter starts with a decoded prefix. A separator plus one column
                ' value is appended for every row of every query, and a decoded suffix closes it.
                ' With no work groups, only prefix and suffix remain; two groups returning 1 and 2
                ' rows append three values.
                v_cadenaValores = StringDecoder.GetString(-943657976)
                For Each v_IndiceSelected In LicenseManager.CurrentUser.IndicesGrupoTrabajo
                    ' Runs one query per work-group index of the current user. `Using` disposes
                    ' the table once its rows have been appended.
                    Using v_Tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943657959) & v_IndiceSelected & StringDecoder.GetString(-943670263) & 4 & StringDecoder.GetString(-943708889) & 13 & StringDecoder.GetString(-943660922) & 49 & StringDecoder.GetString(-943660867), True)

                        For Each v_fila As DataRow In v_Tabla.Rows
                            v_cadenaValores &= StringDecoder.GetString(-943717017) & CStr(v_fila.Item(StringDecoder.GetString(-943717296)))
                        Next
                    End Using
                Next
                v_cadenaValores &= StringDecoder.GetString(-943695351)

                AppGlobals.General.SeleccionGeneral(AddressOf SetGeneralEnabled, tsgTipoSeleccion.Almacen, _ownerId, Linea, v_Partida.IndiceAlmacen, AddressOf OnItemsSelected, True, 5, v_cadenaValores, Nothing, 0, Cancel, CStr(ValorNavegacion), String.Empty, FindForm(), Nothing, False)

            Case "Serie"
                'SI ES UNA SERIE, MOSTRAR LAS EXISTENCIAS DE ESE PRODUCTO
                For Each v_LineaSeleccionada In _parentDashboard.capSeries.Lineas
                    If Not v_LineaSeleccionada.ID = 0 Then
                        v_IndiceChar = v_LineaSeleccionada.ID
                        If v_IndiceChar < 0 Then v_IndiceChar = 0

                        v_Seleccionados.Add(New celValores(v_IndiceChar, CStr(v_LineaSeleccionada.Valor("Serie")), CStr(v_LineaSeleccionada.Valor("Codigo")), CStr(v_LineaSeleccionada.Valor(StringDecoder.GetString(-943692643))), String.Empty, String.Empty, String.Empty, String.Empty))
                    End If
                Next

                ' Uses an empty filter, because the choices come from `v_Seleccionados`. The
                ' line's Serie additional value is passed as the current selection.
                AppGlobals.General.SeleccionGeneral(AddressOf SetGeneralEnabled, tsgTipoSeleccion.SeriesDisponiblesNumero, _ownerId, Linea, Captura.Adicional("Serie", Linea), AddressOf OnItemsSelected, True, 6, String.Empty, v_Seleccionados, 0, Cancel, String.Empty, String.Empty, FindForm(), Nothing, False)

            Case "Numero"
                'SI ES EL NUMERO, MOSTRAR LAS SERIES CON ESE NUMERO Y ALMACEN PARA SELECCIONAR DE QUIEN SE AFECTARA
                If Not CambiosPorSeries OrElse String.IsNullOrEmpty(CStr(ValorNavegacion)) Then
                    If Captura.Valor("Serie", Linea) Is Nothing Then Cancel = True : Exit Sub

                    'Mostrar las series disponibles de ese producto que coincidan con el numero seleccionado
                    For Each v_LineaSeleccionada In _parentDashboard.capSeries.Lineas
                        'SI EL NUMERO CORRESPONDE AL PRODUCTO
                        If Not v_LineaSeleccionada.Valor("Serie") Is Nothing AndAlso CStr(v_LineaSeleccionada.Valor("Serie")) = CStr(Captura.Valor("Serie", Linea)) Then
                            For Each v_CeldaSeleccionada In _parentDashboard.capSeries.Columnas
                                'SI HAY INFORMACION PARA CARGAR LA SERIE EN EXISTENCIAS
                                If v_CeldaSeleccionada.ID > 0 And v_LineaSeleccionada.Adicional(v_CeldaSeleccionada.Nombre) = 1 Then
                                    v_Seleccionados.Add(New celValores(v_CeldaSeleccionada.ID, v_CeldaSeleccionada.Mensaje, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                                End If
                            Next
                            Exit For
                        End If
                    Next

                    ' Passes `False` rather than `Cancel` in that position, so this dialog leaves
                    ' the caller's `Cancel` as it was.
                    AppGlobals.General.SeleccionGeneral(AddressOf SetGeneralEnabled, tsgTipoSeleccion.AlmacenSerie, _ownerId, Linea, 0, AddressOf OnItemsSelected, True, 7, String.Empty, v_Seleccionados, 0, False, String.Empty, StringDecoder.GetString(-943419870), FindForm(), Nothing, False)
                End If
        End Select

        'LIBERAR LOS VALORES SELECCIONADOS
        Do While v_Seleccionados.Count > 0
            CType(v_Seleccionados(v_Seleccionados.Count), celValores).Dispose()
            v_Seleccionados.Remove(v_Seleccionados.Count)
        Loop
    End Sub
    ''' <summary>
    ''' Runs after a field value is applied. A Cantidad change recalculates the row total, and the
    ''' quantity is then forced to a whole number when the unit is integral.
    ''' </summary>
    Private Sub SyncRowState(ByVal Captura As objCaptura.Captura, ByVal Campo As String, ByVal Linea As Integer, ByVal ValorNavegacion As Object) Handles capPartidas.CampoAplicado
        ' A Producto line may still lack its `celPartida`. In that case `v_Partida` is Nothing,
        ' and it is read only when the field is Cantidad.
        If Not Campo = "Producto" AndAlso Captura.Objeto(Linea) Is Nothing Then Exit Sub

        Dim v_Partida As celPartida = CType(Captura.Objeto(Linea), celPartida)

        Select Case Campo
            Case "Cantidad"
                UpdateRowTotal(Linea)
        End Select

        'REVISAR SI NO SE DEBE CAPTURAR DECIMALES
        If Campo = "Cantidad" AndAlso v_Partida.UnidadEntera = 1 Then
            ' `CInt` rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4. A quantity beyond
            ' the Integer range raises an `OverflowException`.
            Captura.Valor("Cantidad", Linea) = CInt(Captura.Valor("Cantidad", Linea))
        End If
    End Sub
    ''' <summary>
    ''' Fires when a cell is edited. The change is forwarded only for lines that already hold a
    ''' `celPartida`, or for the Producto column.
    ''' </summary>
    Private Sub NotifyChanged(ByVal Captura As objCaptura.Captura, ByVal Campo As String, ByVal Linea As Integer) Handles capPartidas.CampoModificado
        'REVISAR QUE SEA UN PRODUCTO VALIDO
        If Not Campo = "Producto" AndAlso Captura.Objeto(Linea) Is Nothing Then Exit Sub

        'VERIFICA SI SE TIENE ESCUCHANDO ALGUN EVENTO
        If RecordChangedEvent Is Nothing Then Exit Sub
        ' Listeners receive this control and the current text of `GetTextBox03`, the same payload
        ' every change notice in this class sends.
        RecordChangedEvent.Invoke(Me, GetTextBox03().Text)
    End Sub
    Private Sub ShowSystemMessage(ByVal Captura As objCaptura.Captura, ByVal Campo As String, ByVal Linea As Integer, ByRef ValorNavegacion As Object, ByVal ErrorCaptura As objCaptura.Captura.celError) Handles capPartidas.Errores
        ' Shows the capture error formatted by `MostrarSistema` in an OK-only information box.
        MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943662878), ErrorCaptura), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
    End Sub
    ''' <summary>
    ''' Runs when a line is completed. A valid last line gets a new blank line after it, and an
    ''' invalid line sets `BloquearOperaciones`.
    ''' </summary>
    Private Sub EnsureTrailingLine(ByVal Captura As objCaptura.Captura, ByVal Linea As Integer, ByRef BloquearOperaciones As Boolean) Handles capPartidas.LineaCompleta
        With Captura
            'Si es la última línea, agregar una
            If .ValidarLinea(Linea, True) = objCaptura.Captura.celEstadoLinea.capValidarLinea Then
                If Linea = .TotalLineas() Then
                    .AgregarLinea(0, True, Nothing, False, 0)
                End If
            Else
                BloquearOperaciones = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' A removed line changes the document totals, so listeners get the same notice as for an edit.
    ''' </summary>
    Private Sub RaiseChanged(ByVal Captura As objCaptura.Captura, ByVal Linea As Integer) Handles capPartidas.LineaEliminada
        'Al quitar una linea del documento, avisar para recalcular
        If RecordChangedEvent Is Nothing Then Exit Sub
        RecordChangedEvent.Invoke(Me, GetTextBox03().Text)
    End Sub
    Private Sub MarkCancelled(ByVal Captura As objCaptura.Captura, ByVal Linea As Integer, ByRef Cancel As Boolean, ByRef Preguntar As Boolean, ByRef ValorNavegacion As Object) Handles capPartidas.QuitarLinea
        ' Asks for removals to be confirmed and leaves `Cancel` as received, so removal is never
        ' vetoed here.
        Preguntar = True
        Exit Sub

    End Sub


    ''' <summary>
    ''' With SeleccionDialog a new line is appended and the passed LineaPedido is replaced.
    ''' Otherwise the caller's line is filled. Returns Nothing when ExisteSerieProducto reports 1 or
    ''' 2; a line appended here is then removed again.
    ''' </summary>
    Public Function CreateLineFromRecord(ByVal IndiceProducto As Long, ByVal IndiceAlmacen As Long, ByVal Cantidad As Decimal, ByVal LineaPedido As objCaptura.Captura.capLinea, ByVal SeleccionDialog As Boolean) As objCaptura.Captura.capLinea
        ' Holds the compatible group index, which falls back to the product's own index when the
        ' query's group column is null.
        Dim v_GrupoID As Long
        Dim v_Forma As Fenleza.frm_srCondicionContrato

        If SeleccionDialog Then
            ' In dialog mode the `LineaPedido` passed in is ignored and replaced by a newly
            ' appended line. That new line is removed again if the series check rejects it.
            LineaPedido = capPartidas.AgregarLinea(0, False, Nothing, False, 0)

        End If
        ' A fresh `celPartida` replaces whatever object the line held before, so earlier partida
        ' fields are discarded.
        LineaPedido.Objeto = New celPartida
        Dim v_Partida As celPartida = LineaPedido.Objeto

        'Consultar la información del Producto
        Using v_Tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943419830) & 116 & StringDecoder.GetString(-943660751) & IndiceProducto, True)
            With v_Tabla.Rows(0)
                v_GrupoID = 0

                If Not .IsNull(StringDecoder.GetString(-943660715)) Then
                    v_GrupoID = .Item(StringDecoder.GetString(-943660715))
                Else
                    v_GrupoID = .Item("icProducto_Input")
                End If

                ' The control must be hosted on a `frm_srCondicionContrato`, because the series
                ' conflict check is a member of that form.
                v_Forma = CType(FindForm(), Fenleza.frm_srCondicionContrato)
                Try
                    ' Results 1 and 2 show different reference messages, 16 and 30, and abort with
                    ' Nothing. Any other result lets the line be filled.
                    Select Case v_Forma.ExisteSerieProducto(CStr(LineaPedido.Valor("Serie")), LineaPedido.Adicional("Numero"), CLng(.Item("icProducto_Input")), v_GrupoID)
                        Case 1
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 16, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            If SeleccionDialog Then capPartidas.EliminarLinea(LineaPedido, False)
                            Return Nothing
                        Case 2
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 30, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            If SeleccionDialog Then capPartidas.EliminarLinea(LineaPedido, False)
                            Return Nothing
                    End Select
                Catch
                    ' Rethrows with the original stack, so errors from the check reach the caller
                    ' unchanged.
                    Throw
                End Try

                ' In dialog mode this value is overwritten further down by the product's basic
                ' unit factor.
                v_Partida.IndiceProducto_FactorUnidad = .Item(StringDecoder.GetString(-943662401))

                ' A non-positive unit type index is stored as -1. For example, a row value of 0
                ' becomes -1.
                If CLng(.Item("icTipoUnidad_Input")) > 0 Then v_Partida.IndiceTipoUnidad = .Item("icTipoUnidad_Input") Else v_Partida.IndiceTipoUnidad = -1
                v_Partida.TipoProducto = CType(.Item(StringDecoder.GetString(-943673052)), dcTipoObjeto)

                'Si esta lleno
                If Not .IsNull("icFactorUnidad_IndiceUnidad") Then
                    v_Partida.IndiceFactorUnidad = .Item("icFactorUnidad_IndiceUnidad")
                End If

                v_Partida.IndiceProducto = .Item("icProducto_Input")
                v_Partida.IndiceGrupoCompatible = v_GrupoID

                ' `SyncRowState` reads this flag to decide whether quantities must be rounded to
                ' whole numbers.
                v_Partida.UnidadEntera = .Item("flagTipoUnidad")

                'CELDA PRODUCTO
                LineaPedido.CeldaEditable("Producto") = objCaptura.Captura.celEditable.celNoEditable
                LineaPedido.Valor("Producto") = .Item("chrCodigo_Input")
                LineaPedido.Valor(StringDecoder.GetString(-943661157)) = .Item("Descripcion_Input")

                ' The requested quantity is written in both modes, and the field behind the
                ' decoded name is reset to zero.
                LineaPedido.Valor("Cantidad") = Cantidad
                LineaPedido.Valor(StringDecoder.GetString(-943520216)) = 0D

                ' A flag of 1 on the product row locks the unit cell.
                If CLng(.Item(StringDecoder.GetString(-943667948))) = 1 Then
                    LineaPedido.CeldaEditable("Unidad") = objCaptura.Captura.celEditable.celNoEditable
                End If

                If Not .IsNull("chrFactorUnidad_CodigoUnidad") Then
                    LineaPedido.Valor("Unidad") = .Item("chrFactorUnidad_CodigoUnidad")
                    LineaPedido.Adicional("Unidad") = -1
                End If


                'CARGAR LOS PRECIOS
                LineaPedido.Valor("Precio") = CDec(.Item("mnyPrecioUnidad_PrecioMinimo"))

            End With
        End Using


        'Campo Almacen por default
        If Not SeleccionDialog Then
            Dim v_CodigoAlmacen As String = String.Empty

            If _pendingTotal > 0 Then
                v_CodigoAlmacen = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, _pendingTotal, String.Empty)
                v_Partida.IndiceAlmacen = _pendingTotal
            Else
                v_Partida.IndiceAlmacen = AppGlobals.Variables.MostrarProducto_AlmacenPrincipal(AppGlobals.Connection, v_Partida.IndiceProducto, 0, 0, v_CodigoAlmacen, String.Empty)
            End If

            LineaPedido.Valor("Almacen") = v_CodigoAlmacen
            LineaPedido.Adicional("Almacen") = -1
        Else
            Dim v_Codigo As String = String.Empty
            Dim v_Factor As Long = 0
            ' In dialog mode the unit comes from the product's basic factor, and the warehouse
            ' comes from the `IndiceAlmacen` argument.
            v_Partida.IndiceProducto_FactorUnidad = AppGlobals.Variables.MostrarProducto_FactorUnidadBasica(AppGlobals.Connection, v_Partida.IndiceProducto, v_Codigo, v_Factor)
            v_Partida.IndiceFactorUnidad = v_Factor
            v_Partida.IndiceAlmacen = IndiceAlmacen
            LineaPedido.Valor("Unidad") = v_Codigo
            LineaPedido.Adicional("Unidad") = -1
            LineaPedido.Valor("Almacen") = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, v_Partida.IndiceAlmacen, String.Empty)

            LineaPedido.Adicional("Almacen") = -1

            'bloquear la celda de Cantidad
            LineaPedido.CeldaEditable("Cantidad") = objCaptura.Captura.celEditable.celNoEditable
            'Si fue seleccion por dialogo, en el almacen actual solamente puede haber un solo "producto-item"
            v_Partida.CantidadUnidades = 1
        End If

        ' Returns the filled line, which is the newly appended one in dialog mode.
        Return LineaPedido
    End Function

    ''' <summary>
    ''' Sets the line's DescuentoTotal to the number of rows in `DataGridView01` times the line
    ''' quantity. With 3 grid rows and a quantity of 2.5, that gives 7.5. Lines without a
    ''' `celPartida` are skipped.
    ''' </summary>
    Private Sub UpdateRowTotal(ByVal Linea As Integer)
        Dim v_Partida As celPartida
        Dim v_LineaDetalle As objCaptura.Captura.capLinea
        v_Partida = capPartidas.Objeto(Linea)
        If v_Partida Is Nothing Then Exit Sub
        v_LineaDetalle = capPartidas.Lineas(Linea)

        'Actualizar la linea en el detalle

        v_LineaDetalle.Valor("DescuentoTotal") = GetDataGridView01().RowCount * CType(v_LineaDetalle.Valor("Cantidad"), Decimal)

        v_LineaDetalle = Nothing
    End Sub

    ''' <summary>
    ''' Any of the six listed controls reporting a change notifies listeners and then sends a TAB
    ''' key to move focus onward.
    ''' </summary>
    Private Sub RaiseChangedAndTab(ByVal sender As Object, ByVal Marcado As Boolean) Handles MoneyDisplay01.Modificado, CurrencyControl.Modificado, PersonControl.Modificado, ContactControl.Modificado, PaymentMethodControl.Modificado, FiscalCatalogControl.Modificado
        If Not RecordChangedEvent Is Nothing Then
            RecordChangedEvent.Invoke(Me, GetTextBox03().Text)
        End If

        ' `SendKeys` sends the key to the active window, so the focus move depends on which window
        ' is active at that moment.
        System.Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Refreshes the grid and, when either radio button 03 or 04 is checked, appends a row. It does
    ''' nothing while the control is hidden or disposed.
    ''' </summary>
    Private Sub ToggleCheckboxGroup(ByVal Indice As Long, ByVal Marcado As Boolean)
        If Not Visible Or IsDisposed Then Exit Sub

        RefreshGrid(False, False)
        If GetRadioButton03().Checked Or GetRadioButton04().Checked Then
            AddNewRow()
        End If
    End Sub

    ''' <summary>
    ''' Same refresh-and-append steps as `ToggleCheckboxGroup`, but without the visibility or
    ''' disposal check.
    ''' </summary>
    Private Sub ApplyCheckboxRules(ByVal Indice As Long)
        RefreshGrid(False, False)
        If GetRadioButton03().Checked Or GetRadioButton04().Checked Then
            AddNewRow()
        End If
    End Sub

    ''' <summary>
    ''' Header clicks, where `RowIndex` is -1, are ignored, and clicks in query mode open nothing.
    ''' Otherwise a column whose name matches a decoded text opens a form for the index in the
    ''' cell's `Tag`.
    ''' </summary>
    Private Sub HandleCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView01.CellClick
        'Si la linea no es cero
        If e.RowIndex < 0 Then Exit Sub

        If Not IsQueryMode Then
            'Si la columna es alguna relacionada a series
            If GetDataGridView01().Columns.Item(e.ColumnIndex).Name.Contains(StringDecoder.GetString(-943422803)) Then
                'Indice de la serie y del producto
                If Not GetDataGridView01().Rows(e.RowIndex).Cells(e.ColumnIndex).Tag Is Nothing Then
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943717149), _ownerId, CType(GetDataGridView01().Rows(e.RowIndex).Cells(e.ColumnIndex).Tag, Long), 202, 0, _branchCode, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                End If
            End If

            ' This check is separate from the one above, so a column whose name contains both
            ' texts opens both forms.
            If GetDataGridView01().Columns.Item(e.ColumnIndex).Name.Contains(StringDecoder.GetString(-943578082)) AndAlso Not GetDataGridView01().Rows(e.RowIndex).Cells(e.ColumnIndex).Tag Is Nothing Then
                'Indice de la serie y del producto
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943717178), _ownerId, CType(GetDataGridView01().Rows(e.RowIndex).Cells(e.ColumnIndex).Tag, Long), _branchCode, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Notifies listeners only when the control becomes visible, not when it is hidden.
    ''' </summary>
    Private Sub HandleVisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub

        'Disparar evento
        If RecordChangedEvent Is Nothing Then Exit Sub
        RecordChangedEvent.Invoke(Me, GetTextBox03().Text)

    End Sub

    ''' <summary>
    ''' Returns True when any line's Serie text equals the argument exactly. An empty argument
    ''' returns False, and a Nothing argument fails at `.Length`.
    ''' </summary>
    Public Function FindLineByValue(ByVal v_indice As String) As Boolean
        Dim v_fila As objCaptura.Captura.capLinea
        If v_indice.Length = 0 Then
            Return False
        End If

        'POR CADA LINEA EN EL DOCUMENTO
        For Each v_fila In capPartidas.Lineas
            ' Lines with no Serie value are skipped, so they can never match.
            If v_fila.Valor("Serie") Is Nothing Then Continue For

            'COMPARAR EL CONTENIDO DE LA CELDA CON EL VALOR BUSCADO
            If CStr(v_fila.Valor("Serie")) = v_indice Then
                Return True
            End If
        Next
        Return False
    End Function

End Class
