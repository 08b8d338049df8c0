' Handles each line of a movement document's capture grid. It fills a line's location and unit
' cost from database queries, opens pickers or popup panels when a cell is activated, checks
' entered values, and recomputes line and document totals. Each grid line keeps a celPartida in
' its Objeto slot, and every handler reads and updates that object. HandleCellAction sends picker
' results back through ProcessLineAction. OnCellChanged recomputes the changed line's total before
' summing the document total. _objectType switches behaviour between AlmEntrada, AlmSalida and
' AlmTraspaso documents.
Imports DrataLor.Estructuras
Imports objCaptura.Captura

Partial Public Class frm_alMovimiento
  Inherits frmDatos

  ''' <summary>
  ''' Stores the chosen location on the line, then sets CostoActual from the movement rows for this
  ''' product and location: the costing method picks a row and column, and the value is multiplied
  ''' by CantidadUnidades. For example, PEPSv with 12.5 in the last row and CantidadUnidades 2 gives
  ''' 25. When no rows come back, a product query supplies the cost instead.
  ''' </summary>
  Private Sub UpdateLineCost(ByVal indiceUbicacion As Long, ByVal linea As Integer)
    With GetCaptureInput().Lineas(linea)
      ' Valor holds the text shown by MostrarUbicacion and Adicional keeps the numeric index;
      ' HandleCellAction later reads this Adicional to preselect the location picker.
      .Valor(StringDecoder.GetString(-943654059)) = AppGlobals.Variables.MostrarUbicacion(AppGlobals.Connection, indiceUbicacion)
      .Adicional(StringDecoder.GetString(-943654059)) = indiceUbicacion

      ' CType throws InvalidCastException if Objeto holds another type; if it holds Nothing, the
      ' member accesses below fail.
      Dim partida As celPartida = CType(.Objeto, celPartida)

      Using movimientos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943660356) & partida.IndiceProducto & StringDecoder.GetString(-943657515) & indiceUbicacion & StringDecoder.GetString(-943660208), True)
        ' PEPS, UEPS and standard cost read the first row, while PEPSv and UEPSv read the last, so
        ' the row order returned by the query decides the cost.
        If movimientos.Rows.Count > 0 Then
          Dim primeraFila As DataRow = movimientos.Rows(0)
          Dim ultimaFila As DataRow = movimientos.Rows(movimientos.Rows.Count - 1)

          ' A costing method not listed here leaves CostoActual at its previous value.
          Select Case partida.MetodoCosteo
            Case prMetodoCosteo.PEPS, prMetodoCosteo.UEPS
              partida.CostoActual = CDec(primeraFila.Item(StringDecoder.GetString(-943661035))) * partida.CantidadUnidades

            Case prMetodoCosteo.CostoEstandar
              partida.CostoActual = CDec(primeraFila.Item(StringDecoder.GetString(-943678907))) * partida.CantidadUnidades

            Case prMetodoCosteo.PEPSv, prMetodoCosteo.UEPSv
              partida.CostoActual = CDec(ultimaFila.Item(StringDecoder.GetString(-943678907))) * partida.CantidadUnidades

            Case prMetodoCosteo.PromedioGlobal, prMetodoCosteo.PromedioMovimiento
              partida.CostoActual = CDec(primeraFila.Item(StringDecoder.GetString(-943661051))) * partida.CantidadUnidades
          End Select

          ' Existencia becomes the number of rows returned, not a summed quantity, so three rows
          ' give 3; when no rows come back it keeps its previous value.
          partida.Existencia = movimientos.Rows.Count
        Else
          Using producto As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943660430) & partida.IndiceProducto, True)
            ' When neither query returns a row, CostoActual is not changed.
            If producto.Rows.Count > 0 Then
              partida.CostoActual = CDec(producto.Rows(0).Item(StringDecoder.GetString(-943715301))) * partida.CantidadUnidades
            End If
          End Using
        End If
      End Using

      ' On AlmTraspaso, a CostoTraspasoAlmacen setting of 1 or 3 zeroes the cost after any costing
      ' branch; other settings keep the computed cost.
      If Me._objectType = dcTipoObjeto.AlmTraspaso Then
        Select Case _datosEmpresa.CostoTraspasoAlmacen
          Case 1, 3
            partida.CostoActual = 0
        End Select
      End If

      .Valor(StringDecoder.GetString(-943681066)) = partida.CostoActual

      ' Available quantity is stock minus reserved units for the product in the line's warehouse;
      ' the location plays no part.
      Dim disponible As Decimal = CDec(AppGlobals.Connection.VerificarExistencia(partida.IndiceProducto, partida.IndiceAlmacen) - AppGlobals.Connection.VerificarApartados(partida.IndiceProducto, partida.IndiceAlmacen))

      ' Stores the smaller bound. With disponible 10, Existencia 4 and CantidadUnidades 2 it
      ' stores 2; with disponible 3 it stores 3.
      If disponible > partida.Existencia Then
        .Valor(StringDecoder.GetString(-943678879)) = partida.Existencia / partida.CantidadUnidades
      Else
        .Valor(StringDecoder.GetString(-943678879)) = disponible
      End If
    End With
  End Sub

  ''' <summary>
  ''' Runs when a cell is activated and dispatches on the column key. It opens SeleccionGeneral
  ''' pickers with ProcessLineAction as callback and codes 1, 2, 4, 5 and 6, or shows the text panel
  ''' or the serial/lot panel. cancelar and editar are ByRef flags that report back to the grid.
  ''' </summary>
  Private Sub HandleCellAction(ByVal captura As objCaptura.Captura, ByVal columna As String, ByVal linea As Integer, ByVal valor As Object, ByRef cancelar As Boolean, ByRef editar As Boolean, ByVal porTeclado As Boolean)
    ' Only the column that opens the product picker works on a line without a celPartida; any
    ' other column cancels there.
    If columna <> StringDecoder.GetString(-943692747) AndAlso captura.Objeto(linea) Is Nothing Then
      cancelar = True
      Exit Sub
    End If

    With CType(captura.Objeto(linea), celPartida)
      ' Stays empty unless a transfer warehouse case fills one element for the picker to exclude.
      Dim excluidos() As Long = {}

      Select Case columna
        Case StringDecoder.GetString(-943692747)
          If valor Is Nothing Then valor = String.Empty
          AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Producto, Me.Empresa, linea, 0, AddressOf ProcessLineAction, True, 1, StringDecoder.GetString(-943657479) & 5, Nothing, 0, cancelar, valor, String.Empty, Me, Nothing, False)

        Case StringDecoder.GetString(-943661138)
          AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Serie, Me.Empresa, linea, .IndiceFactorUnidad, AddressOf ProcessLineAction, True, 2, StringDecoder.GetString(-943662891) & .IndiceProducto, Nothing, 0, cancelar, valor, String.Empty, Me, Nothing, False)

        Case StringDecoder.GetString(-943654078)
          editar = False

          With GetMainPanel()
            ' Centres the panel over the grid, for example grid Left 100 and Width 600 with panel
            ' Width 200 gives x = 100 + 300 - 100 = 300.
            .Location = New System.Drawing.Point(((captura.Left + (captura.Width / 2)) - (.Width / 2)), ((captura.Top + (captura.Height / 2)) - (.Height / 2)))
            .Visible = True
            GetEntryTextBox().Text = valor
            GetEntryTextBox().ReadOnly = Not GuardarVisible
            GetEntryTextBox().Focus()
          End With

          ' The main grid is disabled so input goes to the panel.
          captura.Enabled = False

        Case StringDecoder.GetString(-943669230)
          ' The filter is a decoded prefix, plus one fragment per row for each of the user's work
          ' groups, plus a closing suffix; with no groups or rows only the prefix and suffix
          ' remain.
          Dim filtro As String = StringDecoder.GetString(-943657976)

          For Each grupo As Long In LicenseManager.CurrentUser.IndicesGrupoTrabajo
            ' Concatenating CByte(49) puts its decimal text "49" into the query.
            Using representantes As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943657959) & grupo & StringDecoder.GetString(-943670263) & dcTipoObjeto.Contacto & StringDecoder.GetString(-943708889) & dcTipoRelacion.Representante & StringDecoder.GetString(-943660922) & CByte(49) & StringDecoder.GetString(-943660867), True)
              For Each fila As DataRow In representantes.Rows
                filtro &= StringDecoder.GetString(-943717017) & fila.Item(StringDecoder.GetString(-943717296))
              Next
            End Using
          Next

          filtro &= StringDecoder.GetString(-943695351)

          ' On a transfer, the warehouse already held in the other warehouse column's Adicional is
          ' excluded, so the picker cannot offer it for both columns.
          If Me._objectType = dcTipoObjeto.AlmTraspaso Then
            ReDim excluidos(0)
            excluidos(0) = captura.Adicional(StringDecoder.GetString(-943654043), linea)

            AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Almacen, Me.Empresa, linea, .IndiceAlmacen, AddressOf ProcessLineAction, True, 4, filtro, Nothing, 0, cancelar, valor, String.Empty, Me, excluidos, _datosEmpresa.TecnicoAlmacen = 1)
          Else
            AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Almacen, Me.Empresa, linea, .IndiceAlmacen, AddressOf ProcessLineAction, True, 4, filtro, Nothing, 0, cancelar, valor, String.Empty, Me, Nothing, _datosEmpresa.TecnicoAlmacen = 1)
          End If

        Case StringDecoder.GetString(-943654043)
          ' With no first warehouse (index 0) nothing opens and cancelar is left as passed in.
          If .IndiceAlmacen = 0 Then Exit Sub
          ReDim excluidos(0)

          excluidos(0) = .IndiceAlmacen

          Dim filtro As String = StringDecoder.GetString(-943657976)

          For Each grupo As Long In LicenseManager.CurrentUser.IndicesGrupoTrabajo
            Using representantes As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943657959) & grupo & StringDecoder.GetString(-943670263) & dcTipoObjeto.Contacto & StringDecoder.GetString(-943708889) & dcTipoRelacion.Representante & StringDecoder.GetString(-943660922) & CByte(49) & StringDecoder.GetString(-943660867), True)
              For Each fila As DataRow In representantes.Rows
                filtro &= StringDecoder.GetString(-943717017) & fila.Item(StringDecoder.GetString(-943717296))
              Next
            End Using
          Next

          filtro &= StringDecoder.GetString(-943695351)

          ' Preselects this column's stored index and excludes the line's first warehouse.
          AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Almacen, Me.Empresa, linea, captura.Adicional(StringDecoder.GetString(-943654043), linea), AddressOf ProcessLineAction, True, 5, filtro, Nothing, 0, cancelar, valor, String.Empty, Me, excluidos, _datosEmpresa.TecnicoAlmacen = 1)

        Case StringDecoder.GetString(-943692287)
          editar = False
          ' Inline editing is turned off because the serial/lot panel takes over.
          PopulateSerialLotLines(linea)

        Case StringDecoder.GetString(-943654059)
          ' Where other cases pass a text filter, this case passes the line's warehouse index in
          ' that argument.
          AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Ubicacion, Me.Empresa, linea, captura.Adicional(StringDecoder.GetString(-943654059), linea), AddressOf ProcessLineAction, True, 6, .IndiceAlmacen, Nothing, 0, cancelar, valor, String.Empty, Me, Nothing, False)
      End Select
    End With
  End Sub

  ''' <summary>
  ''' Shows the serial/lot panel centred over the main grid and rebuilds the second grid from
  ''' ColeccionSerieLotePedimento. On AlmEntrada the collection is first shaped from the line's
  ''' quantity. It then selects an editable column and decides where focus goes.
  ''' </summary>
  Private Sub PopulateSerialLotLines(ByVal linea As Integer)
    Dim partida As celPartida = CType(GetCaptureInput().Objeto(linea), celPartida)

    ConfigureEditableColumns(partida)

    With GetSerialLotPanel()
      .Location = New System.Drawing.Point(((GetCaptureInput().Left + (GetCaptureInput().Width / 2)) - (.Width / 2)), ((GetCaptureInput().Top + (GetCaptureInput().Height / 2)) - (.Height / 2)))
      .Visible = True
    End With

    With GetSecondCaptureInput()
      .Show()
      ' Redraw stays off while lines are cleared and added; both the zero-quantity exit and the
      ' normal path turn it back on.
      .Dibujar = False
      .BorrarLineas(False)

      If Me._objectType = dcTipoObjeto.AlmEntrada Then
        ' A zero quantity turns Dibujar back on, hides the panel and returns.
        If CDec(GetCaptureInput().Valor(StringDecoder.GetString(-943707827), linea)) = 0 Then
          .Dibujar = True
          GetSerialLotPanel().Visible = False
          Exit Sub
        ElseIf partida.ManejaNumeroSerie = 1 Then
          ' Serial-tracked products get entries for the line quantity with 1 each, so a quantity
          ' of 5 means five entries. The loop then disposes and removes entries from the end
          ' (index Count, 1-based) until no more than the quantity remain.
          partida.SerieLotePedimento(CInt(GetCaptureInput().Valor(StringDecoder.GetString(-943707827), linea)), partida.ManejaNumeroSerie, partida.ManejaLote, partida.ManejaPedimento, 1)

          While CInt(GetCaptureInput().Valor(StringDecoder.GetString(-943707827), linea)) < partida.ColeccionSerieLotePedimento.Count
            CType(partida.ColeccionSerieLotePedimento(partida.ColeccionSerieLotePedimento.Count), celSerieLotePedimento).Dispose()
            partida.ColeccionSerieLotePedimento.Remove(partida.ColeccionSerieLotePedimento.Count)
          End While
        Else
          ' Without serial tracking, one entry carries the whole quantity, for example 7.5.
          partida.SerieLotePedimento(1, partida.ManejaNumeroSerie, partida.ManejaLote, partida.ManejaPedimento, CDec(GetCaptureInput().Valor(StringDecoder.GetString(-943707827), linea)))
          partida.SerieLotePedimento(1).Cantidad = CDec(GetCaptureInput().Valor(StringDecoder.GetString(-943707827), linea))
        End If
      End If

      ' Sums entry quantities so focus handling can compare them against the line quantity.
      Dim totalCantidad As Decimal = 0

      For indice As Integer = 1 To partida.ColeccionSerieLotePedimento.Count
        With GetSecondCaptureInput().AgregarLinea(partida.SerieLotePedimento(indice).IndiceMovimientoEntrada, False, Nothing, False, 0)
          totalCantidad += partida.SerieLotePedimento(indice).Cantidad

          .Valor(StringDecoder.GetString(-943654005)) = indice
          .Valor(StringDecoder.GetString(-943707827)) = partida.SerieLotePedimento(indice).Cantidad
          .Valor(StringDecoder.GetString(-943692287)) = partida.SerieLotePedimento(indice).NumeroSerie
          .Valor(StringDecoder.GetString(-943665291)) = partida.SerieLotePedimento(indice).NumeroLote
          .Valor(StringDecoder.GetString(-943654010)) = partida.SerieLotePedimento(indice).FechaFabricacion
          .Valor(StringDecoder.GetString(-943653969)) = partida.SerieLotePedimento(indice).FechaCaducidad
          .Valor(StringDecoder.GetString(-943708156)) = partida.SerieLotePedimento(indice).NumeroPedimento
          .Valor(StringDecoder.GetString(-943653966)) = partida.SerieLotePedimento(indice).FechaPedimento
          .Valor(StringDecoder.GetString(-943665276)) = partida.SerieLotePedimento(indice).Aduana
          .Valor(StringDecoder.GetString(-943705297)) = partida.SerieLotePedimento(indice).TipoCambio
          .Valor(StringDecoder.GetString(-943653927)) = partida.SerieLotePedimento(indice).NumeroAduana

          .Adicional(StringDecoder.GetString(-943654010)) = 1
          .Adicional(StringDecoder.GetString(-943653969)) = 1
          .Adicional(StringDecoder.GetString(-943653966)) = 1
        End With
      Next

      ' Selects the first column editable by cell or by column; if none qualifies,
      ' ColumnaSeleccionada is left unchanged.
      For Each columna As capColumna In GetSecondCaptureInput().Columnas
        If columna.Editable = celEditable.Celda Or columna.Editable = celEditable.Columna Then
          GetSecondCaptureInput().ColumnaSeleccionada = columna.Index

          Exit For
        End If
      Next

      .Dibujar = True
      .Bloqueado = Not GuardarVisible

      If Me._objectType = dcTipoObjeto.AlmEntrada Then
        GetNewButton().Hide()
        GetDeleteButton().Hide()
      End If

      ' AlmEntrada or read-only views focus the grid. Otherwise, a mismatch calls
      ' OpenSerieLoteForm: quantity 10 against entries of 4 and 3 (total 7) does so. A match
      ' focuses the new button.
      If Me._objectType = dcTipoObjeto.AlmEntrada Or Not GuardarVisible Then
        .Select()
      ElseIf totalCantidad <> CDec(GetCaptureInput().Valor(StringDecoder.GetString(-943707827), linea)) Then
        OpenSerieLoteForm()
      Else
        GetNewButton().Select()
      End If
    End With

    ' The main grid stays disabled while the panel is open.
    GetCaptureInput().Enabled = False
  End Sub

  ''' <summary>
  ''' Line total = cost cell times quantity cell, for example 12.5 × 4 = 50; lines without a
  ''' celPartida are skipped.
  ''' </summary>
  Protected Sub CalcularLinea(ByVal Linea As Integer)
    Dim partida As celPartida = CType(GetCaptureInput().Objeto(Linea), celPartida)
    Dim clVT As Decimal = 0

    If partida Is Nothing Then Exit Sub

    With GetCaptureInput().Lineas(Linea)
      clVT = CType(.Valor(StringDecoder.GetString(-943681066)), Decimal) * CType(.Valor(StringDecoder.GetString(-943707827)), Decimal)
      .Valor(StringDecoder.GetString(-943706520)) = clVT
    End With
  End Sub

  ''' <summary>
  ''' Resets the document total and adds every line's total cell, including lines without a
  ''' celPartida, then refreshes the totals display.
  ''' </summary>
  Private Sub SumLineCosts()
    DocumentTotal = 0

    For Each ce As capLinea In GetCaptureInput().Lineas
      Me.DocumentTotal += CDec(ce.Valor(StringDecoder.GetString(-943706520)))
    Next

    MostrarTotales()
  End Sub

  ''' <summary>
  ''' Can rewrite valor or set cancelar to reject an entry, using the same guard on empty lines as
  ''' HandleCellAction.
  ''' </summary>
  Private Sub ValidateCellValue(ByVal captura As objCaptura.Captura, ByVal columna As String, ByVal linea As Integer, ByRef valor As Object, ByRef cancelar As Boolean)
    If columna <> StringDecoder.GetString(-943692747) AndAlso captura.Objeto(linea) Is Nothing Then
      cancelar = True
      Exit Sub
    End If

    Select Case columna
      Case StringDecoder.GetString(-943707827)
        With CType(captura.Objeto(linea), celPartida)
          If .ManejaNumeroSerie = 1 Then
            ' CLng rounds to the nearest even on halves (2.5 becomes 2, 3.5 becomes 4), and values
            ' above 50 are rejected with message 41.
            valor = CLng(valor)
            If CDec(valor) > 50 Then
              Dim lm As String = StringDecoder.GetString(-943717423)
              Dim cod As String = String.Empty

              MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, lm, 41, cod), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
              cancelar = True

              Exit Sub
            End If
          End If
        End With

        Select Case Me._objectType
          ' On AlmSalida and AlmTraspaso, a quantity above the available cell set by
          ' UpdateLineCost is replaced by that cap and flagged; 8 against 5 yields 5.
          Case dcTipoObjeto.AlmSalida, dcTipoObjeto.AlmTraspaso
            If CDec(valor) > CDec(GetCaptureInput().Valor(StringDecoder.GetString(-943678879), linea)) Then
              valor = GetCaptureInput().Valor(StringDecoder.GetString(-943678879), linea)
              cancelar = True
            End If
        End Select

      Case StringDecoder.GetString(-943669230)
        ' Both transfer warehouse columns are compared as text; a match empties the value and
        ' cancels it.
        If Me._objectType = dcTipoObjeto.AlmTraspaso AndAlso CStr(valor) = CStr(captura.Valor(StringDecoder.GetString(-943654043), linea)) Then
          cancelar = True
          valor = String.Empty
        End If

      Case StringDecoder.GetString(-943654043)
        If Me._objectType = dcTipoObjeto.AlmTraspaso AndAlso CStr(valor) = CStr(captura.Valor(StringDecoder.GetString(-943669230), linea)) Then
          cancelar = True
          valor = String.Empty
        End If
    End Select
  End Sub

  ''' <summary>
  ''' For the three columns that feed the line total, it recalculates the line first, so the
  ''' document sum sees the new value. A quantity change can also trim serial entries or round the
  ''' quantity.
  ''' </summary>
  Private Sub OnCellChanged(ByVal captura As objCaptura.Captura, ByVal columna As String, ByVal linea As Integer, ByVal valor As Object)
    If columna <> StringDecoder.GetString(-943692747) AndAlso captura.Objeto(linea) Is Nothing Then Exit Sub

    With CType(captura.Objeto(linea), celPartida)
      Select Case columna
        Case StringDecoder.GetString(-943706536), StringDecoder.GetString(-943681066), StringDecoder.GetString(-943707827)
          CalcularLinea(linea)
          SumLineCosts()
      End Select

      If columna = StringDecoder.GetString(-943707827) Then
        If Me._objectType = dcTipoObjeto.AlmEntrada Then
          ' Only trims entries from the end when the quantity drops; it never adds them.
          While CInt(captura.Valor(StringDecoder.GetString(-943707827), linea)) < .ColeccionSerieLotePedimento.Count
            CType(.ColeccionSerieLotePedimento(.ColeccionSerieLotePedimento.Count), celSerieLotePedimento).Dispose()
            .ColeccionSerieLotePedimento.Remove(.ColeccionSerieLotePedimento.Count)
          End While
        End If

        ' When UnidadEntera is 1, CInt rounds halves to even, so 2.5 is stored as 2.
        If .UnidadEntera = 1 Then
          captura.Valor(StringDecoder.GetString(-943707827), linea) = CInt(captura.Valor(StringDecoder.GetString(-943707827), linea))
        End If
      End If
    End With
  End Sub

  ''' <summary>
  ''' Sets BotonModificando(1) unless the column is not the product-picker column and the line has
  ''' no celPartida.
  ''' </summary>
  Private Sub EnableEditButton(ByVal captura As objCaptura.Captura, ByVal columna As String, ByVal linea As Integer)
    Select Case columna
      Case Is <> StringDecoder.GetString(-943692747)
        With captura
          If .Objeto(linea) Is Nothing Then Exit Sub
        End With
    End Select

    ObtenerFichas().BotonModificando(1) = True
  End Sub
End Class
