' Handles cell actions and totals for the purchase form's main capture grid. HandleCaptureAction
' sends a column action to a selection dialog, the search panel or the lot/serial sub-grid.
' CalcularLinea computes one line's net amount, taxes and total into the grid. AccumulateTotals
' sums those line values into the shared _subtotal, _discountAmount, _taxAmounts and _total fields
' and hands them to WriteTotals for the footer. So CalcularLinea must run on a changed line before
' AccumulateTotals. ValidateQuantity caps a typed quantity before the grid accepts it.
Imports DrataLor.Estructuras
Partial Public Class frm_cmCompra
    Inherits frmDatos

    Private Sub HandleCaptureAction(ByVal ocmCaptura As objCaptura.Captura, ByVal Columna As String, ByVal Linea As Integer, ByVal Valor As Object, ByRef Cancelar As Boolean, ByRef Continuar As Boolean, ByVal Opcion As Boolean)
        'Selecciona una coleccion de series y lotes o pedimentos
        Dim partes() As String
        Dim grupo As Long
        Dim filtro As String

        ' Only the -943692747 column may act on a row with no line object. Its case below reads no
        ' member of the With object, so the With block over Nothing does not fail.
        If Columna <> StringTable.GetString(-943692747) Then
            If ocmCaptura.Objeto(Linea) Is Nothing Then
                Cancelar = True
                Exit Sub
            End If
        End If

        With CType(ocmCaptura.Objeto(Linea), celPartida)
            Select Case Columna
                Case StringTable.GetString(-943692747)

                    If Valor Is Nothing Then Valor = String.Empty
                    ' partes is a String array, so the numbers 5 and 6 are stored as their text
                    ' and String.Concat joins five pieces into the filter passed to
                    ' SeleccionGeneral.
                    ReDim partes(4)
                    partes(0) = StringTable.GetString(-943668973)
                    partes(1) = 5
                    partes(2) = StringTable.GetString(-943668955)
                    partes(3) = 6
                    partes(4) = StringTable.GetString(-943695351)
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.tsgPartidaSerieLotePedimento, Empresa, Linea, 0, AddressOf HandleLineAction, True, 1, String.Concat(partes), Nothing, 0, Cancelar, Valor, String.Empty, Me, Nothing, False)
                Case StringTable.GetString(-943661138)
                    ' The current factor index is passed so the dialog can start on it, and the
                    ' filter is built from the line's product index.
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.tsgPartidaFactorAlmacen, Empresa, Linea, .IndiceFactorUnidad, AddressOf HandleLineAction, True, 2, StringTable.GetString(-943662891) & .IndiceProducto, Nothing, 0, Cancelar, Valor, String.Empty, Me, Nothing, False)

                Case StringTable.GetString(-943654078)
                    ' Continuar = False stops the grid's default handling, because this case opens
                    ' its own floating search panel instead.
                    Continuar = False
                    With GetTopPanel()
                        ' Centres the panel over the grid: half the grid's size minus half the
                        ' panel's, for example Left 100 and Width 400 with a panel 200 wide gives
                        ' X = 100 + 200 - 100 = 200. The Double results are converted to the
                        ' Integer coordinates of Point.
                        .Location = New System.Drawing.Point((ocmCaptura.Left + ocmCaptura.Width / 2) - (.Width / 2), (ocmCaptura.Top + ocmCaptura.Height / 2) - (.Height / 2))
                        .Visible = True
                        GetSearchTextBox().Text = CStr(Valor)
                        ' The search text can be edited only when saving is allowed.
                        GetSearchTextBox().ReadOnly = Not GuardarVisible
                        GetSearchTextBox().Focus()
                    End With
                    ' The grid stays disabled while the panel is shown, and other code has to
                    ' enable it again.
                    ocmCaptura.Enabled = False
                Case StringTable.GetString(-943669230)
                    ' The filter is built from one query per work group of the current user, and
                    ' each returned row appends one more piece. With no groups or no rows, only
                    ' the opening and closing pieces are concatenated.
                    filtro = StringTable.GetString(-943657976)
                    For Each grupo In LicenseManager.CurrentUser.IndicesGrupoTrabajo
                        ReDim partes(8)
                        partes(0) = StringTable.GetString(-943657959)
                        partes(1) = grupo
                        partes(2) = StringTable.GetString(-943670263)
                        partes(3) = 4
                        partes(4) = StringTable.GetString(-943708889)
                        partes(5) = 13
                        partes(6) = StringTable.GetString(-943660922)
                        ' CByte(49) is stored in the String array as the text of its value, like
                        ' the other numeric parts.
                        partes(7) = CByte(49)
                        partes(8) = StringTable.GetString(-943660867)
                        Using tabla As DataTable = AppGlobals.Connection.Consultar(String.Concat(partes), True)
                            For Each fila As DataRow In tabla.Rows
                                filtro = filtro & StringTable.GetString(-943717017) & CStr(fila(StringTable.GetString(-943717296)))
                            Next
                        End Using
                    Next
                    filtro = filtro & StringTable.GetString(-943695351)
                    ' The last argument is True only when the company's TecnicoAlmacen setting
                    ' equals 1.
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.tsgPartidaAlmacen, Empresa, Linea, .IndiceAlmacen, AddressOf HandleLineAction, True, 4, filtro, Nothing, 0, Cancelar, Valor, String.Empty, Me, Nothing, _datosEmpresa.TecnicoAlmacen = 1)
                Case StringTable.GetString(-943692287)
                    Continuar = False
                    ' The lot/serial sub-grid takes over this column, so default handling is
                    ' stopped.
                    PopulateLotSerialLines(Linea)
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Loads the selected line's serial, lot and customs entries into the sub-grid and shows it
    ''' over the main grid. On return orders it first sizes the entry collection to the line
    ''' quantity. At the end the main grid is disabled until the sub-grid is closed elsewhere.
    ''' </summary>
    Private Sub PopulateLotSerialLines(ByVal Linea As Integer)
        Dim partida As celPartida = CType(GetCaptureControl().Objeto(Linea), celPartida)

        SetColumnEditability(partida)
        With GetToolStripPanel()
            .Location = New System.Drawing.Point((GetCaptureControl().Left + GetCaptureControl().Width / 2) - (.Width / 2), (GetCaptureControl().Top + GetCaptureControl().Height / 2) - (.Height / 2))
            .Visible = True
        End With

        With GetLineCaptureControl()
            .Show()
            ' Drawing is suspended while the old lines are cleared and rebuilt, then resumed on
            ' the line near the end of this method or on the early exit below.
            .Dibujar = False
            .BorrarLineas(False)
            If _objectType = dcTipoObjeto.tdoDevolucionCompraJefeVentas Then
                'Si es devolucion se importa una coleccion exacta
                If CDec(GetCaptureControl().Valor(StringTable.GetString(-943707827), Linea)) = 0 Then
                    .Dibujar = True
                    GetToolStripPanel().Visible = False
                    Exit Sub
                End If
                If partida.ManejaNumeroSerie = 1 Then
                    ' For serial-tracked items one entry per unit is requested. The loop then
                    ' removes entries from the end of the 1-based collection until the count
                    ' equals the quantity, disposing each one. For example, quantity 3 with 5
                    ' entries removes entries 5 and 4.
                    partida.SerieLotePedimento(CInt(GetCaptureControl().Valor(StringTable.GetString(-943707827), Linea)), partida.ManejaNumeroSerie, partida.ManejaLote, partida.ManejaPedimento, 1)
                    While CInt(GetCaptureControl().Valor(StringTable.GetString(-943707827), Linea)) < partida.ColeccionSerieLotePedimento.Count
                        CType(partida.ColeccionSerieLotePedimento(partida.ColeccionSerieLotePedimento.Count), celSerieLotePedimento).Dispose()
                        partida.ColeccionSerieLotePedimento.Remove(partida.ColeccionSerieLotePedimento.Count)
                    End While
                Else
                    ' Entries that are not serial-tracked become a single entry carrying the whole
                    ' quantity.
                    partida.SerieLotePedimento(1, partida.ManejaNumeroSerie, partida.ManejaLote, partida.ManejaPedimento, CDec(GetCaptureControl().Valor(StringTable.GetString(-943707827), Linea)))
                    partida.SerieLotePedimento(1).Cantidad = CDec(GetCaptureControl().Valor(StringTable.GetString(-943707827), Linea))
                End If
                ' Scans every grid line from last to first, this line included. The scan fills
                ' only entries whose NumeroAduana is still 0, so the first source found with a
                ' nonzero NumeroAduana, which is the highest-numbered such line, supplies the
                ' customs data. The ManejaPedimento check is on the scanned line, not on this one.
                For t As Integer = GetCaptureControl().TotalLineas To 1 Step -1
                    With CType(GetCaptureControl().Lineas(t), objCaptura.Captura.capLinea)
                        If Not (.Objeto Is Nothing) Then
                            With CType(.Objeto, celPartida)
                                If .ColeccionSerieLotePedimento.Count > 0 Then
                                    If .ManejaPedimento = 1 Then
                                        For j As Integer = 1 To partida.ColeccionSerieLotePedimento.Count
                                            If partida.SerieLotePedimento(j).NumeroAduana = 0 Then
                                                partida.SerieLotePedimento(j).Aduana = .SerieLotePedimento(1).Aduana
                                                partida.SerieLotePedimento(j).FechaPedimento = .SerieLotePedimento(1).FechaPedimento
                                                partida.SerieLotePedimento(j).NumeroAduana = .SerieLotePedimento(1).NumeroAduana
                                                partida.SerieLotePedimento(j).NumeroPedimento = .SerieLotePedimento(1).NumeroPedimento
                                                partida.SerieLotePedimento(j).TipoCambio = .SerieLotePedimento(1).TipoCambio
                                            End If
                                        Next
                                    End If
                                End If
                            End With

                        End If
                    End With
                Next t
            End If
            ' maxCant sums the entry quantities so they can be compared with the line quantity
            ' further down.
            Dim maxCant As Decimal = Decimal.Zero
            For x As Integer = 1 To partida.ColeccionSerieLotePedimento.Count
                ' Each entry becomes one sub-grid row keyed by its inbound movement index. Its
                ' position x is stored so the row can be mapped back to the collection.
                With GetLineCaptureControl().AgregarLinea(partida.SerieLotePedimento(x).IndiceMovimientoEntrada, False, Nothing, False, 0)
                    maxCant += partida.SerieLotePedimento(x).Cantidad
                    .Valor(StringTable.GetString(-943654005)) = x
                    .Valor(StringTable.GetString(-943707827)) = partida.SerieLotePedimento(x).Cantidad
                    .Valor(StringTable.GetString(-943692287)) = partida.SerieLotePedimento(x).NumeroSerie
                    .Valor(StringTable.GetString(-943665291)) = partida.SerieLotePedimento(x).NumeroLote
                    .Valor(StringTable.GetString(-943654010)) = partida.SerieLotePedimento(x).FechaFabricacion
                    .Valor(StringTable.GetString(-943653969)) = partida.SerieLotePedimento(x).FechaCaducidad
                    .Valor(StringTable.GetString(-943708156)) = partida.SerieLotePedimento(x).NumeroPedimento
                    .Valor(StringTable.GetString(-943653966)) = partida.SerieLotePedimento(x).FechaPedimento
                    .Valor(StringTable.GetString(-943665276)) = partida.SerieLotePedimento(x).Aduana
                    .Valor(StringTable.GetString(-943705297)) = partida.SerieLotePedimento(x).TipoCambio
                    .Valor(StringTable.GetString(-943653927)) = partida.SerieLotePedimento(x).NumeroAduana
                    ' Adicional is set to 1 on the same three date columns for every row.
                    .Adicional(StringTable.GetString(-943654010)) = 1
                    .Adicional(StringTable.GetString(-943653969)) = 1
                    .Adicional(StringTable.GetString(-943653966)) = 1
                End With
            Next
            ' Puts the cursor on the first column that is editable or an editable list. If there
            ' is none, the selected column is left unchanged.
            For Each c As objCaptura.Captura.capColumna In GetLineCaptureControl().Columnas
                If (c.Editable = objCaptura.Captura.celEditable.ceEditable) Or (c.Editable = objCaptura.Captura.celEditable.ceListaEditable) Then
                    GetLineCaptureControl().ColumnaSeleccionada = c.Index
                    Exit For
                End If
            Next
            .Dibujar = True
            .Bloqueado = Not GuardarVisible
            ' New and Edit are hidden for existing documents, for return orders, and for the
            ' director invoice type unless the document type is warehouse.
            If Not Nuevo Or _objectType = dcTipoObjeto.tdoDevolucionCompraJefeVentas Or (_objectType = dcTipoObjeto.tdoFacturaPorIngresosDirector _
           And Not (_documentType = dcTipoObjeto.tdoAlmacen)) Then
                GetNewButton().Hide()
                GetEditButton().Hide()
            End If
            ' When the entries total less than the line quantity, the entry form opens at once so
            ' the rest can be captured. For example, entries of 2 on a line of 5 give 2 < 5, so
            ' the form opens.
            If _objectType = dcTipoObjeto.tdoDevolucionCompraJefeVentas Or (Not GuardarVisible) Then
                .Select()
            Else
                If maxCant < CDec(GetCaptureControl().Valor(StringTable.GetString(-943707827), Linea)) Then
                    OpenSerialLotForm()
                Else
                    GetNewButton().Select()
                End If
            End If
        End With
        GetCaptureControl().Enabled = False
    End Sub
    ''' <summary>
    ''' Computes one line's taxable amount, each tax and its total, and writes them back into that
    ''' line's cells. Rows without a line object are skipped.
    ''' </summary>
    Protected Sub CalcularLinea(ByVal Linea As Integer)
        Dim dr As objCaptura.Captura.capLinea
        Dim v As Decimal, vsi As Decimal, vi As Decimal
        Dim part As celPartida
        Dim impi As celImpuesto
        vi = 0 : v = 0 : vsi = 0

        part = CType(GetCaptureControl().Objeto(Linea), celPartida)
        Dim vt As Decimal = 0
        If part Is Nothing Then Exit Sub
        dr = CType(GetCaptureControl().Lineas(Linea), objCaptura.Captura.capLinea)
        ' Net amount = (column -943681066 minus the per-unit amount in -943706536) times the
        ' quantity, which is the column ValidateQuantity caps at CantidadMaxima. For example, (100
        ' - 10) × 3 = 270.
        vsi = (CDec(dr.Valor(StringTable.GetString(-943681066))) - CDec(dr.Valor(StringTable.GetString(-943706536)))) * CDec(dr.Valor(StringTable.GetString(-943707827)))
        'calcula los impuestos de la partida
        For Each impi In _taxes
            ' Lines with their own tax rates read the percentage at position Numero - 1. Other
            ' lines use the form-wide rate of each tax.
            If part.ImpuestoIndependiente = 1 Then
                v = vsi * (part.ImpuestoPorcentaje(impi.Numero - 1) / 100)
            Else
                v = vsi * (impi.Porcentaje / 100)
            End If
            ' Each tax is rounded to the company's sale-amount decimals before it is added, so the
            ' line total is the sum of rounded taxes. For example, 270 at 16% gives 43.20 and a
            ' total of 313.20.
            v = Decimal.Round(v, _datosEmpresa.DecimalImportesVenta)
            vi += v
            dr.Valor(StringTable.GetString(-943707745) & impi.Numero) = v
        Next
        vt = vsi + vi
        dr.Valor(StringTable.GetString(-943605289)) = vsi
        dr.Valor(StringTable.GetString(-943706520)) = vt
        dr = Nothing
    End Sub
    ''' <summary>
    ''' Rebuilds every form-level total from the values already stored in the grid cells, so
    ''' CalcularLinea must have run on the changed lines first.
    ''' </summary>
    Private Sub AccumulateTotals()
        Dim dr As objCaptura.Captura.capLinea, impi As celImpuesto
        _subtotal = 0
        _discountAmount = 0
        _total = 0
        ' A fresh array of five decimals (indexes 0 to 4) is made, so each tax Numero must fall
        ' between 1 and 5.
        _taxAmounts = New Decimal(4) {}
        For Each dr In GetCaptureControl().Lineas
            _subtotal += CDec(dr.Valor(StringTable.GetString(-943605289)))
            ' The discount total multiplies the per-unit amount by the quantity again, because the
            ' line stores no discount extended by quantity.
            _discountAmount += CDec(dr.Valor(StringTable.GetString(-943706536))) * CDec(dr.Valor(StringTable.GetString(-943707827)))
            'suma los impuestos de la partida
            For Each impi In _taxes
                _taxAmounts(impi.Numero - 1) += CDec(dr.Valor(StringTable.GetString(-943707745) & impi.Numero))
            Next
        Next

        'calcula el total de los impuestos
        _total = _subtotal
        For Each impi In _taxes
            _total += _taxAmounts(impi.Numero - 1)
        Next

        ' The summed total is rounded to six places with halves away from zero. The footer display
        ' uses fewer decimals.
        _total = Decimal.Round(_total, 6, MidpointRounding.AwayFromZero)
        Call WriteTotals()
    End Sub
    ''' <summary>
    ''' Formats every shared total into the second footer panel, using the company's sale-amount
    ''' decimals. It then writes the total in words in the currency shown.
    ''' </summary>
    Private Sub WriteTotals()
        AppGlobals.SetFieldText(GetFooterPanel2(), StringTable.GetString(-943658899), Format(Me._discountAmount, StringTable.GetString(-943679844) & _datosEmpresa.DecimalImportesVenta))
        AppGlobals.SetFieldText(GetFooterPanel2(), StringTable.GetString(-943706549), Format(Me._subtotal, StringTable.GetString(-943679844) & _datosEmpresa.DecimalImportesVenta))
        AppGlobals.SetFieldText(GetFooterPanel2(), StringTable.GetString(-943706520), Format(Me._total, StringTable.GetString(-943679844) & _datosEmpresa.DecimalImportesVenta))

        For Each impi As celImpuesto In Me._taxes
            AppGlobals.SetFieldText(GetFooterPanel2(), StringTable.GetString(-943707745) & impi.Numero, Format(Me._taxAmounts(impi.Numero - 1), StringTable.GetString(-943679844) & _datosEmpresa.DecimalImportesVenta))
        Next impi

        Select Case _objectType
            Case dcTipoObjeto.tdoDevolucionCompraJefeVentas, dcTipoObjeto.tdoFacturaPorIngresosDirector
                ' The extra charge field is written only for these two object types and only when
                ' the charge is positive.
                If Me._extraCharge > 0 Then
                    AppGlobals.SetFieldText(GetFooterPanel2(), StringTable.GetString(-943710164), Format(Me._extraCharge, StringTable.GetString(-943679844) & _datosEmpresa.DecimalImportesVenta))
                End If
        End Select
        Dim cmn As DrataLor.ocxMostrarMoneda = GetCurrencyControl()
        ' The amount in words uses the total divided by the exchange rate. It is skipped when the
        ' rate is zero or negative, which avoids dividing by zero, and the label then keeps its
        ' previous text.
        If GetCurrencyControl().TipoCambio > 0 Then GetDateLabel().Text = AppGlobals.Functions.CantidadLetra(Me._total / GetCurrencyControl().TipoCambio, cmn.Singular, cmn.Plural, cmn.Final)
        cmn = Nothing
    End Sub
    ''' <summary>
    ''' Checks a quantity before the grid accepts it. Valor is ByRef, so the capped value replaces
    ''' what the user typed. The same empty-row rule as in HandleCaptureAction applies.
    ''' </summary>
    Private Sub ValidateQuantity(ByVal ocmCaptura As objCaptura.Captura, ByVal Columna As String, ByVal Linea As Integer, ByRef Valor As Object, ByRef Cancelar As Boolean)

        If Columna <> StringTable.GetString(-943692747) Then
            If ocmCaptura.Objeto(Linea) Is Nothing Then
                Cancelar = True
                Exit Sub
            End If
        End If

        Select Case Columna
            Case StringTable.GetString(-943707827)
                With CType(ocmCaptura.Objeto(Linea), celPartida)
                    ' A positive CantidadMaxima caps the value. A maximum of zero means no cap.
                    If .CantidadMaxima > 0.0@ And CDec(Valor) > .CantidadMaxima Then Valor = .CantidadMaxima
                    If .ManejaNumeroSerie = 1 Then
                        ' Serial-tracked quantities are converted to Long, which rounds halves to
                        ' even (2.5 becomes 2). Anything above 50 is refused with a message.
                        Valor = CLng(Valor)
                        If CDec(Valor) > 50 Then
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 41, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            Cancelar = True
                            Exit Sub
                        End If
                    End If
                End With
                Select Case _objectType
                    Case dcTipoObjeto.tdoFacturaPorIngresosDirector
                        ' For director invoices the quantity may not exceed the line's value in
                        ' column -943678879. A larger entry is replaced by that value and the edit
                        ' is also cancelled.
                        If CDec(Valor) > CDec(GetCaptureControl().Valor(StringTable.GetString(-943678879), Linea)) Then
                            Valor = GetCaptureControl().Valor(StringTable.GetString(-943678879), Linea)
                            Cancelar = True
                        End If
                End Select
        End Select
    End Sub
End Class
