' Shows a panel with a second capture grid that lists the serial, lot and customs entries of one
' row of the main grid, and decides which buttons are visible and which control gets focus. For
' outgoing document types the row's entry collection is trimmed or rebuilt before it is listed.
' Two summing routines pick main-grid rows, either by series or by warehouse and address, and add
' them into the shared fields _principalAmount, _discount, _taxAmounts and DocumentTotal.
' ShowTotals writes those same fields to the footer, so a sum must run before it. ValidateQuantity
' checks or replaces a value typed into a cell before the grid accepts it.
Imports DrataLor
Imports objCaptura

Friend NotInheritable Partial Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Lists the entries of row Linea in the second grid, sets its lock state, buttons and focus,
    ''' and leaves the main grid disabled.
    ''' </summary>
    Private Sub LoadSerialLines(Linea As Integer)
        Dim tdo As Estructuras.celPartida

        ' CType needs the row's object to be a celPartida; any other type throws
        ' InvalidCastException here.
        tdo = CType(Me.GetCapturaControl().Objeto(Linea), Estructuras.celPartida)
        Me.ApplyColumnEditing(tdo)

        With Me.GetSearchPanel()
            ' Centres the panel over the main grid; e.g. grid Left 100 and Width 600 with panel
            ' Width 200 gives 100 + 300 - 100 = 300, and CInt rounds the Double results.
            .Location = New Point(CInt((Me.GetCapturaControl().Left + Me.GetCapturaControl().Width / 2) - (.Width / 2)), CInt((Me.GetCapturaControl().Top + Me.GetCapturaControl().Height / 2) - (.Height / 2)))
            .Visible = True
        End With

        With Me.GetSecondCapturaControl()
            .Show()
            ' Drawing stays off while lines are rebuilt and is turned back on after the loop. An
            ' early exit turns it back on first.
            .Dibujar = False
            ' Clearing first keeps rows from a previously shown line out of the grid.
            .BorrarLineas(False)
            Select Case Me._objectType
                Case Estructuras.dcTipoObjeto.Salida, Estructuras.dcTipoObjeto.TrasladoSalida
                    'Aquí corto y agrego según los datos contenidos en la coleccion iventario series
                    If CDec(Me.GetCapturaControl().Valor(StringDecoder.GetString(-943707827), Linea)) = 0 Then
                        ' A zero quantity hides the panel and leaves; drawing is turned back on first.
                        .Dibujar = True
                        Me.GetSearchPanel().Visible = False
                        Exit Sub
                    End If
                    'Evalua si el artículo maneja numero último de serie.
                    If tdo.ManejaNumeroSerie = 1 Then
                        ' For serial-managed items the row value is taken as an Integer count and
                        ' the per-entry amount is 1; the loop below then cuts the collection to
                        ' that count.
                        tdo.SerieLotePedimento(CInt(Me.GetCapturaControl().Valor(StringDecoder.GetString(-943707827), Linea)), tdo.ManejaNumeroSerie, tdo.ManejaLote, tdo.ManejaPedimento, 1D)
                        'Mientras la cantidad en la coleccion series sea menor que la cantidad Eliminar de la coleccion
                        While CInt(Me.GetCapturaControl().Valor(StringDecoder.GetString(-943707827), Linea)) < tdo.ColeccionSerieLotePedimento.Count
                            ' The collection is 1-based, so index Count is the last entry; e.g. a
                            ' count of 3 with 5 entries disposes and removes entries 5 and then 4.
                            CType(tdo.ColeccionSerieLotePedimento(tdo.ColeccionSerieLotePedimento.Count), Estructuras.celSerieLotePedimento).Dispose()
                            tdo.ColeccionSerieLotePedimento.Remove(tdo.ColeccionSerieLotePedimento.Count)
                        End While
                    Else
                        ' Items without serial numbers keep a single entry, and entry 1 receives
                        ' the whole decimal value as its Cantidad.
                        tdo.SerieLotePedimento(1, tdo.ManejaNumeroSerie, tdo.ManejaLote, tdo.ManejaPedimento, CDec(Me.GetCapturaControl().Valor(StringDecoder.GetString(-943707827), Linea)))
                        tdo.SerieLotePedimento(1).Cantidad = CDec(Me.GetCapturaControl().Valor(StringDecoder.GetString(-943707827), Linea))
                    End If
            End Select
            Dim i As Integer
            Dim l As Captura.capLinea
            Dim c As Captura.capColumna
            Dim cpsdf As Decimal

            ' cpsdf sums the Cantidad of every listed entry and later decides whether the save
            ' button shows and whether the next dialog opens.
            cpsdf = 0
            For i = 1 To tdo.ColeccionSerieLotePedimento.Count
                ' Each row is keyed by the entry's IndiceMovimientoEntrada, and the first decoded
                ' column gets the entry's 1-based position i.
                l = Me.GetSecondCapturaControl().AgregarLinea(tdo.SerieLotePedimento(i).IndiceMovimientoEntrada, False, Nothing, False, 0)
                cpsdf += tdo.SerieLotePedimento(i).Cantidad
                l.Valor(StringDecoder.GetString(-943654005)) = i
                l.Valor(StringDecoder.GetString(-943707827)) = tdo.SerieLotePedimento(i).Cantidad
                l.Valor(StringDecoder.GetString(-943692287)) = tdo.SerieLotePedimento(i).NumeroSerie
                l.Valor(StringDecoder.GetString(-943665291)) = tdo.SerieLotePedimento(i).NumeroLote
                l.Valor(StringDecoder.GetString(-943654010)) = tdo.SerieLotePedimento(i).FechaFabricacion
                l.Valor(StringDecoder.GetString(-943653969)) = tdo.SerieLotePedimento(i).FechaCaducidad
                l.Valor(StringDecoder.GetString(-943708156)) = tdo.SerieLotePedimento(i).NumeroPedimento
                l.Valor(StringDecoder.GetString(-943653966)) = tdo.SerieLotePedimento(i).FechaPedimento
                l.Valor(StringDecoder.GetString(-943665276)) = tdo.SerieLotePedimento(i).Aduana
                l.Valor(StringDecoder.GetString(-943705297)) = tdo.SerieLotePedimento(i).TipoCambio
                l.Valor(StringDecoder.GetString(-943653927)) = tdo.SerieLotePedimento(i).NumeroAduana
                ' The three keys that receive the entry's date fields also get Adicional set to 1.
                l.Adicional(StringDecoder.GetString(-943654010)) = 1
                l.Adicional(StringDecoder.GetString(-943653969)) = 1
                l.Adicional(StringDecoder.GetString(-943653966)) = 1
            Next

            ' Selects the first column whose Editable is Variable or Siempre; when no column
            ' qualifies, the previous selection stays.
            For Each c In Me.GetSecondCapturaControl().Columnas
                If c.Editable = Captura.celEditable.Variable Or c.Editable = Captura.celEditable.Siempre Then
                    Me.GetSecondCapturaControl().ColumnaSeleccionada = c.Index
                    Exit For
                End If
            Next
            .Dibujar = True
            ' The grid is locked when GuardarVisible is False, or when the document is
            ' Devoluciones with subtype Nota.
            .Bloqueado = Not Me.GuardarVisible Or (Me._objectType = Estructuras.dcTipoObjeto.Devoluciones And Me.ObjectSubType = Estructuras.dcTipoObjeto.Nota)
            ' Hides both buttons for existing documents, for Salida and TrasladoSalida, and for
            ' return notes; the next block may show them again.
            If Not Me.Nuevo Or Me._objectType = Estructuras.dcTipoObjeto.Salida Or Me._objectType = Estructuras.dcTipoObjeto.TrasladoSalida Or (Me._objectType = Estructuras.dcTipoObjeto.Devoluciones And Me.ObjectSubType = Estructuras.dcTipoObjeto.Nota) Then
                Me.GetSaveButton().Hide()
                Me.GetExtraButton().Hide()
            End If
            'Hacer visible el botón sólo cuando no esta en modo nuevo y es una Entrada
            If Not Me.Nuevo And Me._objectType = Estructuras.dcTipoObjeto.Entrada And LicenseManager.HasPermission(StringDecoder.GetString(-943509811), Me.Empresa) And Me.GuardarVisible = True Then
                Me.GetExtraButton().Show()
                If cpsdf = 0 Then
                    Me.GetSaveButton().Show()
                End If
            End If

            ' Outgoing, read-only and return-note cases put focus on the second grid. Otherwise,
            ' e.g. with a row value of 10, entries summing to 4 and the save button visible, the
            ' next dialog opens.
            If Me._objectType = Estructuras.dcTipoObjeto.Salida Or Me._objectType = Estructuras.dcTipoObjeto.TrasladoSalida Or Me.GuardarVisible = False Or (Me._objectType = Estructuras.dcTipoObjeto.Devoluciones And Me.ObjectSubType = Estructuras.dcTipoObjeto.Nota) Then
                .Select()
            Else
                If cpsdf < CDec(Me.GetCapturaControl().Valor(StringDecoder.GetString(-943707827), Linea)) And Me.GetSaveButton().Visible = True Then
                    'Selecciona Siguiente
                    Me.OpenSerieLoteDialog()
                Else
                    Me.GetSaveButton().Select()
                End If
            End If
        End With

        ' Nothing in this method turns the main grid back on.
        Me.GetCapturaControl().Enabled = False
    End Sub

    ''' <summary>
    ''' Resets the shared totals and adds each main-grid row whose object matches the series; i is
    ''' not reset and grows by one per included row.
    ''' </summary>
    Private Sub SumLinesBySerie(Serie As String, Directo As Boolean, ByRef i As Integer)
        Dim l As Captura.capLinea

        _principalAmount = 0
        Me._discount = 0
        DocumentTotal = 0
        ' ReDim without Preserve gives two zeroed slots, 0 and 1, and tax number n is stored in
        ' slot n - 1.
        ReDim Me._taxAmounts(1)

        For Each l In Me.GetCapturaControl().Lineas
            If l.Objeto Is Nothing Then Continue For

            ' A row is included when its Serie matches and Visible is nonzero, when Serie is empty
            ' (all rows), or when Visible is 0 and Directo is True.
            If (CType(l.Objeto, Estructuras.celPartida).Serie = Serie And CType(l.Objeto, Estructuras.celPartida).Visible <> 0) Or Serie.Length = 0 Or (CType(l.Objeto, Estructuras.celPartida).Visible = 0 And Directo) Then
                Me._principalAmount += CDec(l.Valor(StringDecoder.GetString(-943605289)))
                ' Each row's product of two decoded fields is rounded away from zero to
                ' DecimalImportesVenta before it is added; e.g. 0.125 × 1 at 2 decimals adds 0.13,
                ' not 0.12.
                Me._discount += Decimal.Round(CDec(l.Valor(StringDecoder.GetString(-943706536))) * CDec(l.Valor(StringDecoder.GetString(-943707827))), _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                '============================================================================================================================
                '   Diseñado para contrarrestar el problema de trabajar doble Impuesto, si se esperaba sólo uno.
                '   Actualizado: Identifica el Prefijo y añade para usarlo cuando suman los totales
                For Each imp As Estructuras.celImpuesto In Me._impuestos
                    ' The column key is the decoded prefix joined to imp.Numero, so each tax reads
                    ' its own column.
                    Me._taxAmounts(imp.Numero - 1) += CDec(l.Valor(StringDecoder.GetString(-943707745) & imp.Numero))
                Next
                '=========================================================================================================================
                i += 1
            End If
        Next
        Me.DocumentTotal = Me._principalAmount
        For Each imp As Estructuras.celImpuesto In Me._impuestos
            Me.DocumentTotal += Me._taxAmounts(imp.Numero - 1)
        Next
        ' Total is principal plus every tax, minus _discountAmount, plus _rateTwo, rounded to 6
        ' places; e.g. 100 + 16 - 5 + 0 = 111.
        Me.DocumentTotal = Decimal.Round(Me.DocumentTotal - Me._discountAmount + Me._rateTwo, 6, MidpointRounding.AwayFromZero)
        ' Only the unfiltered pass refreshes the footer; a filtered pass updates the shared fields
        ' without showing them.
        If Serie.Length = 0 Then
            Me.ShowTotals()
        End If
    End Sub

    ''' <summary>
    ''' Same accumulation as SumLinesBySerie but rows are picked by warehouse and address, and the
    ''' ByRef counter comes third rather than last.
    ''' </summary>
    Private Sub SumLinesByLocation(lBodega As Long, lDireccion As Long, ByRef i As Integer, Directo As Boolean)
        Dim l As Captura.capLinea
        Dim tdo As Estructuras.celPartida
        Dim bcs As Byte

        'Busca las lineas con la bodega seleccionada
        _principalAmount = 0
        Me._discount = 0
        DocumentTotal = 0
        ReDim Me._taxAmounts(1)

        For Each l In Me.GetCapturaControl().Lineas
            If l.Objeto Is Nothing Then Continue For
            tdo = CType(l.Objeto, Estructuras.celPartida)

            bcs = 0
            ' The first true branch decides. Both zero takes every row, and lBodega > 0 takes rows
            ' in that warehouse, plus warehouse 0 when Directo (And binds tighter than Or). A row
            ' that fails the warehouse test still reaches the address test. There lDireccion -1
            ' matches IndiceDireccion 0, and any other value must match exactly.
            If lBodega = 0 And lDireccion = 0 Then
                bcs = 1
                'Si es matriz debe considerar todos sus movimientos
            ElseIf lBodega > 0 AndAlso (tdo.IndiceAlmacenFisico = lBodega Or Directo And tdo.IndiceAlmacenFisico = 0) Then
                bcs = 1
                'Sino, sólo los de esta Bodega y su Direccion.
            ElseIf ((lDireccion = -1) And (tdo.IndiceDireccion = 0)) Or (tdo.IndiceDireccion = lDireccion) Then
                bcs = 1
            End If

            If bcs = 1 Then
                Me._principalAmount += CDec(l.Valor(StringDecoder.GetString(-943605289)))
                Me._discount += Decimal.Round(CDec(l.Valor(StringDecoder.GetString(-943706536))) * CDec(l.Valor(StringDecoder.GetString(-943707827))), _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                For Each imp As Estructuras.celImpuesto In Me._impuestos
                    Me._taxAmounts(imp.Numero - 1) += CDec(l.Valor(StringDecoder.GetString(-943707745) & imp.Numero))
                Next
                i += 1
            End If
        Next
        Me.DocumentTotal = Me._principalAmount
        For Each imp As Estructuras.celImpuesto In Me._impuestos
            Me.DocumentTotal += Me._taxAmounts(imp.Numero - 1)
        Next
        ' Unlike SumLinesBySerie, this routine never calls ShowTotals.
        Me.DocumentTotal = Decimal.Round(Me.DocumentTotal - Me._discountAmount + Me._rateTwo, 6, MidpointRounding.AwayFromZero)
    End Sub

    ''' <summary>
    ''' Formats the shared totals with a decoded format prefix joined to the decimal count; taxes
    ''' are not rounded with Decimal.Round first, so only Format rounds them.
    ''' </summary>
    Private Sub ShowTotals()
        Dim imp As Estructuras.celImpuesto

        '...................................................................Inserta las variables....................
        AppGlobals.SetFieldText(Me.GetFooterPanel(), StringDecoder.GetString(-943658899), Format(Decimal.Round(_discount, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero), StringDecoder.GetString(-943679844) & _datosEmpresa.DecimalImportesVenta))
        AppGlobals.SetFieldText(Me.GetFooterPanel(), StringDecoder.GetString(-943706549), Format(Decimal.Round(_principalAmount, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero), StringDecoder.GetString(-943679844) & _datosEmpresa.DecimalImportesVenta))
        AppGlobals.SetFieldText(Me.GetFooterPanel(), StringDecoder.GetString(-943706520), Format(Decimal.Round(DocumentTotal, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero), StringDecoder.GetString(-943679844) & _datosEmpresa.DecimalImportesVenta))
        For Each imp In _impuestos
            AppGlobals.SetFieldText(Me.GetFooterPanel(), StringDecoder.GetString(-943707745) & CStr(imp.Numero), Format(Me._taxAmounts(imp.Numero - 1), StringDecoder.GetString(-943679844) & _datosEmpresa.DecimalImportesVenta))
        Next
        Select Case _objectType
            Case Estructuras.dcTipoObjeto.Nota, Estructuras.dcTipoObjeto.Salida
                ' The extra amount field is written only for Nota or Salida when _amount is
                ' positive; otherwise it keeps its earlier text.
                If Me._amount > 0 Then
                    AppGlobals.SetFieldText(Me.GetFooterPanel(), StringDecoder.GetString(-943710164), Format(Decimal.Round(_amount, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero), StringDecoder.GetString(-943679844) & _datosEmpresa.DecimalImportesVenta))
                End If
        End Select
        With Me.GetCurrencyDisplayControl()
            ' The amount-in-words label changes only when TipoCambio is positive.
            If Me.GetCurrencyDisplayControl().TipoCambio > 0 Then
                Me.GetLabel05().Text = AppGlobals.Functions.CantidadLetra(Me.DocumentTotal, .Singular, .Plural, .Final)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Cell-edit check: Valor may be replaced through ByRef, and setting Cancelar rejects the edit.
    ''' Rows without an object are rejected unless the field is the one exempt decoded key.
    ''' </summary>
    Private Sub ValidateQuantity(obj As Captura, Campo As String, Fila As Integer, ByRef Valor As Object, ByRef Cancelar As Boolean)
        If Campo <> StringDecoder.GetString(-943692747) AndAlso obj.Objeto(Fila) Is Nothing Then
            Cancelar = True
            Exit Sub
        End If
        Select Case Campo
            Case StringDecoder.GetString(-943707827)
                With DirectCast(obj.Objeto(Fila), Estructuras.celPartida)
                    ' Clamps to CantidadMaxima when it is positive and exceeded, for products,
                    ' rows with Visible other than 1, or a nonzero TipoComisionInteres; e.g. a
                    ' maximum of 5 with 8 entered becomes 5.
                    If .CantidadMaxima > 0 And CDec(Valor) > .CantidadMaxima And (.TipoProducto = Estructuras.dcTipoObjeto.Producto Or .Visible <> 1 Or .TipoComisionInteres <> 0) Then
                        Valor = .CantidadMaxima
                        Cancelar = True
                    End If
                    If .ManejaNumeroSerie = 1 Then
                        ' CLng rounds half to even, so 2.5 becomes 2; above 50 the edit is
                        ' cancelled and Valor keeps the rounded number.
                        Valor = CLng(Valor)
                        If CDec(Valor) > 50 Then
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 48, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Cancelar = True
                            Exit Sub
                        End If
                    End If
                    Select Case Me._objectType
                        Case Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.Nota, Estructuras.dcTipoObjeto.Devoluciones
                            If .TipoProducto = Estructuras.dcTipoObjeto.Producto Then
                                ' When ImpedirExistenciaNegativa is 1 and Valor exceeds the row's
                                ' value under another decoded key, the message shows the row's
                                ' value under a third key. Valor is then reset to that limit, and
                                ' this runs even if the clamp above already cancelled.
                                If CDec(Valor) > CDec(Me.GetCapturaControl().Valor(StringDecoder.GetString(-943678879), Fila)) _
                                     And _datosEmpresa.ImpedirExistenciaNegativa = 1 Then
                                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 3, String.Empty).Replace(StringDecoder.GetString(-943704606), CStr(Me.GetCapturaControl().Valor(StringDecoder.GetString(-943692747), Fila))), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                    Valor = Me.GetCapturaControl().Valor(StringDecoder.GetString(-943678879), Fila)
                                    Cancelar = True
                                End If
                            End If
                    End Select
                End With
        End Select
    End Sub
End Class
