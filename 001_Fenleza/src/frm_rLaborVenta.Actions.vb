' Drives the actions of a labor-sales report form. It builds one grid per filter code on a shared
' tab control, keeps those grids in a keyed collection, adds sum lines, prints and exports, and
' reacts to option and tab changes. GetOrCreateFilter creates or reuses a filter grid and marks it
' Revisado, so that a partial ClearFilters removes only the grids that were not requested.
' OpenItemDetail hands MoveSelection to the detail form as a callback, so that form can step
' through the rows of the current grid. OnPeriodChanged reads the tags of the checked radio
' buttons in two panels before it loads a list or enables searching.
Imports DrataLor.Estructuras
Imports DrataLor.clsGeneral
Imports System.Windows.Forms.DataGridView
Imports System.Windows.Forms

Partial Public Class frm_rLaborVenta
  Inherits frmDatos
  ''' <summary>
  ''' Maps each filter code, with spaces turned into underscores, to a celTotalFiltro that wraps its
  ''' own grid in .Filtro. It is a 1-based Visual Basic Collection, and ClearFilters indexes it on
  ''' that basis.
  ''' </summary>
  Private _totalFilters As Collection

  ''' <summary>
  ''' An item ID of zero means no usable row, so no form opens. Otherwise the detail form named
  ''' after this form is opened, and MoveSelection is passed in so it can request the next or
  ''' previous row.
  ''' </summary>
  Private Sub OpenItemDetail(ByVal grdDatos As DataGridView)
    Dim nMovimiento As Long = AppGlobals.Functions.ItemID(grdDatos)

    If nMovimiento = 0 Then Exit Sub

    AppGlobals.OpenFormByName(Nombre, Empresa, nMovimiento, 30, 0, 0, 0, dcTipoObjeto.Reporte, Nothing, Nothing, Nothing, AddressOf MoveSelection, False, 0, 0, 0)
  End Sub
  ''' <summary>
  ''' Direction 2 moves down one row and direction 1 moves up one row. bFin starts True and is
  ''' cleared only after a row is reselected and reopened, which tells the caller when an edge was
  ''' hit. Example: with 5 rows and row 4 selected, direction 2 tests 4 + 1 &gt; 4 and exits with
  ''' bFin still True. Any other direction keeps the same row but still reopens its detail.
  ''' </summary>
  Private Sub MoveSelection(ByVal nDireccion As Byte, ByRef bFin As Boolean)
    bFin = True
    ' GetCurrentGrid(True) gives Nothing when the selected tab holds no control or when its grid's
    ' Tag is not 1, so such grids cannot be stepped through.
    If GetCurrentGrid(True) Is Nothing = True Then Exit Sub
    If GetCurrentGrid(True).SelectedRows.Count = 0 Then Exit Sub
    Dim nRegistro As Integer = GetCurrentGrid(True).SelectedRows(0).Index

    Select Case nDireccion
      Case 2
        If nRegistro + 1 > GetCurrentGrid(True).RowCount - 1 Then Exit Sub
        nRegistro += 1

      Case 1
        If (nRegistro - 1) < 0 Then Exit Sub
        nRegistro -= 1
    End Select

    ' The old row is deselected first so that only the new row is selected when the detail is
    ' reopened.
    GetCurrentGrid(True).SelectedRows(0).Selected = False
    GetCurrentGrid(True).Rows(nRegistro).Selected = True
    OpenItemDetail(GetCurrentGrid(True))
    bFin = False
  End Sub
  ''' <summary>
  ''' Reads the ID from the "Articulo" column instead of the row's item ID, then opens the "Fenleza"
  ''' form without a navigation callback.
  ''' </summary>
  Private Sub OpenLinkedItem(ByVal grdDatos As DataGridView)
    Dim nMovimiento As Long = AppGlobals.Functions.ItemID(grdDatos, "Articulo")

    If nMovimiento = 0 Then Exit Sub

    AppGlobals.OpenFormByName("Fenleza", Empresa, nMovimiento, 2, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
  End Sub
  ''' <summary>
  ''' With bLimpiarCompleta False, only filters whose Revisado flag is False are detached and
  ''' disposed. With True, every filter is detached and disposed, and the main grid is emptied as
  ''' well.
  ''' </summary>
  Private Sub ClearFilters(ByVal bLimpiarCompleta As Boolean)
    Dim nIndice As Integer = 1

    Do While nIndice <= _totalFilters.Count
      With CType(_totalFilters(nIndice), DrataLor.Estructuras.celTotalFiltro)
        If (.Revisado = False) Or (bLimpiarCompleta = True) Then
          RemoveHandler .Filtro.CellDoubleClick, AddressOf HandleGridCellClick
          RemoveHandler .Filtro.KeyDown, AddressOf HandleEnterKey

          .Dispose()
          _totalFilters.Remove(nIndice)
          ' Removing an item shifts the later ones down by one, so the index steps back to recheck
          ' the same position. Example: with 3 items, removing item 2 makes the old item 3 the new
          ' item 2, and that item is tested next.
          nIndice -= 1
        End If
      End With
      nIndice += 1
    Loop

    If bLimpiarCompleta Then
      _totalFilters.Clear()
      GetDataGridView().Rows.Clear()
    End If

    AppGlobals.Functions.LimpiarMemoria()
  End Sub

  ''' <summary>
  ''' An empty code or name falls back to a system text. Spaces in the code become underscores so
  ''' that lookup and Add use the same key. A new filter gets its grid, columns, event handlers and
  ''' column visibility here, while an existing one is returned as it is. On both paths Revisado is
  ''' set True, so a later partial ClearFilters keeps the filter.
  ''' </summary>
  Private Function GetOrCreateFilter(ByVal sCodigo As String, ByVal sNombreFiltro As String) As DrataLor.Estructuras.celTotalFiltro
    Dim objFiltro As DrataLor.Estructuras.celTotalFiltro
    Dim nIndice As Integer = -1

    If sCodigo.Length = 0 Then sCodigo = AppGlobals.Variables.MostrarSistema(nMostrarTexto, 40)
    If sNombreFiltro.Length = 0 Then sNombreFiltro = AppGlobals.Variables.MostrarSistema(nMostrarTexto, 40)
    sCodigo = sCodigo.Replace(" "c, "_"c)

    If (_totalFilters.Contains(sCodigo.Replace(" "c, "_"c)) = False) Then

      objFiltro = New DrataLor.Estructuras.celTotalFiltro(GetTabControl(), GetDataGridView(), sCodigo, sNombreFiltro, nIndice)

      With objFiltro
        .Filtro.Name = "grdFiltro1"

        'filtro
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Fecha", 18, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Articulo", 1, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Descr Art 1", 5, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Descr Art 2", 6, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Descr Art 3", 28, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Descr Art 4", 29, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Folio", 25, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Clave Precio", 7, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "P Vta", 19, 90, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.ValidaCelda, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Cliente", 8, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "P Pasado", 20, 90, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.ValidaCelda, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Corrida", 9, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Columna 21", 21, 90, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.ValidaCelda, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Aplicacion", 30, 150, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.EnteroLargo, 0, String.Empty)
        ' Only "Unid" and "P U N" take their decimal count from the company's sales-amount
        ' setting. The other Importes columns pass 0.
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Unid", 10, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Importes, _datosEmpresa.DecimalImportesVenta, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "P U N", 23, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Importes, _datosEmpresa.DecimalImportesVenta, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Moneda 1", 11, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Texto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Moneda 2", 12, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Texto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Costo", 13, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Importes, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Margen", 14, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Importes, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Costo Reposicion", 15, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Importes, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "Costo Promedio", 16, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Importes, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "% Iva", 24, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Importes, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, .Filtro, "IEPS", 17, 80, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)

        ' These are the same handlers that ClearFilters detaches before it disposes the filter.
        AddHandler .Filtro.CellDoubleClick, AddressOf HandleGridCellClick
        AddHandler .Filtro.KeyDown, AddressOf HandleEnterKey

        Dim objColumna As DataGridViewColumn
        Dim objLstColumna As ListViewItem

        ' Columns tagged -1 are hidden here, and the And in the next loop keeps them hidden even
        ' when they are checked in the column list.
        For Each objColumna In .Filtro.Columns
          If CInt(objColumna.Tag) = -1 Then objColumna.Visible = False
        Next

        ' Each list item's Tag is the column index, and its check mark gives the user's choice of
        ' visibility for that column.
        For Each objLstColumna In _columnList.Lista.Items
          .Filtro.Columns(CInt(objLstColumna.Tag)).Visible = objLstColumna.Checked And CInt(.Filtro.Columns(CInt(objLstColumna.Tag)).Tag) > -1
        Next
      End With

      _totalFilters.Add(objFiltro, sCodigo)
    Else
      objFiltro = CType(_totalFilters(sCodigo), DrataLor.Estructuras.celTotalFiltro)
    End If
    objFiltro.Revisado = True
    Return objFiltro
  End Function
  ''' <summary>
  ''' Assumes the first control on the selected tab is a DataGridView. When bControlEnabled is True,
  ''' a grid whose Tag is not 1 yields Nothing. When it is False, the grid is returned whatever its
  ''' Tag.
  ''' </summary>
  Private Function GetCurrentGrid(ByVal bControlEnabled As Boolean) As DataGridView
    Dim ctlGrid As Control

    If GetTabControl().SelectedTab.Controls.Count = 0 Then Return Nothing
    ctlGrid = GetTabControl().SelectedTab.Controls.Item(0)

    If CByte(CType(ctlGrid, DataGridView).Tag) = 1 Or bControlEnabled = False Then Return CType(ctlGrid, DataGridView)
    GetCurrentGrid = Nothing
  End Function
  ''' <summary>
  ''' nFuncion 1 suspends layout on the main grid and on every filter grid, and any other value
  ''' resumes it. Calls need to come in pairs so that layout is resumed.
  ''' </summary>
  Private Sub SetLayoutSuspended(ByVal nFuncion As Byte)

    If nFuncion = 1 Then
      GetDataGridView().SuspendLayout()
    Else
      GetDataGridView().ResumeLayout()
    End If

    Dim objCelTotal As DrataLor.Estructuras.celTotalFiltro

    For Each objCelTotal In _totalFilters
      With objCelTotal
        If nFuncion = 1 Then .Filtro.SuspendLayout() Else .Filtro.ResumeLayout()
      End With
    Next objCelTotal
  End Sub
  ''' <summary>
  ''' Adds a sum line to the main grid, keyed on "Fecha", and passes it twelve column names along
  ''' with the index of its last row. Every filter grid except the one named "Labor Venta" then gets
  ''' its own sum line, keyed on "Articulo", with a shorter list of eight names.
  ''' </summary>
  Private Sub AddTotalLines()
    Dim sColumnasTexto() As String

    AppGlobals.Functions.AgregarLineaSuma(GetDataGridView(), "Fecha", _datosEmpresa.DecimalImportesVenta)

    ReDim sColumnasTexto(11)
    sColumnasTexto(0) = "Corrida"
    sColumnasTexto(1) = "Unid"
    sColumnasTexto(2) = "Costo Promedio"
    sColumnasTexto(3) = "Costo"
    sColumnasTexto(4) = "Margen"
    sColumnasTexto(5) = "Costo Reposicion"
    sColumnasTexto(6) = "P Vta"
    sColumnasTexto(7) = "IEPS"
    sColumnasTexto(8) = "IEPS"
    sColumnasTexto(9) = "P U N"
    sColumnasTexto(10) = "% Iva"
    sColumnasTexto(11) = "Cliente"
    AppGlobals.Functions.ProcesarColumnaSuma(GetDataGridView(), sColumnasTexto, GetDataGridView().RowCount - 1, "Fecha", 0, Nothing)

    Dim clTotal As DrataLor.Estructuras.celTotalFiltro

    For Each clTotal In _totalFilters
      With clTotal
        If clTotal.NombreFiltro <> "Labor Venta" Then
          AppGlobals.Functions.AgregarLineaSuma(CType(clTotal.Filtro, DataGridView), "Articulo", _datosEmpresa.DecimalImportesVenta)

          ReDim sColumnasTexto(7)
          sColumnasTexto(0) = "Costo Promedio"
          sColumnasTexto(1) = "Unid"
          sColumnasTexto(2) = "Costo"
          sColumnasTexto(3) = "Margen"
          sColumnasTexto(4) = "Costo Reposicion"
          sColumnasTexto(5) = "IEPS"
          sColumnasTexto(6) = "P U N"
          sColumnasTexto(7) = "% Iva"
          AppGlobals.Functions.ProcesarColumnaSuma(CType(clTotal.Filtro, DataGridView), sColumnasTexto, CType(clTotal.Filtro, DataGridView).RowCount - 1, "Fecha", 0, Nothing)
        End If
      End With
    Next
  End Sub
  ''' <summary>
  ''' The title joins the report name, the form caption, the date range and the caption of the
  ''' grid's tab, so the grid's parent must be a TabPage. sColumnas and sLineasSuma are passed
  ''' unchanged to GridPrinter.
  ''' </summary>
  Private Sub PrintReport(ByVal grdGrid As DataGridView)
    Dim objRep As GridPrinter
    Dim sColumnas() As String
    Dim sLineasSuma() As String

    ReDim sColumnas(5)
    sColumnas(0) = "Articulo"
    sColumnas(1) = "P Vta"
    sColumnas(2) = "P Pasado"
    sColumnas(3) = "Columna 21"
    sColumnas(4) = "Moneda 2"
    sColumnas(5) = "Aplicacion"

    ReDim sLineasSuma(0)
    sLineasSuma(0) = "Descr Art 2"

    Dim sHerramienta As String = _reportProfile.NombreReporte & " de " & Me.Text & " del " & GetDateSelection().RangoFecha & ". " & CType(CType(grdGrid.Parent, TabPage), TabPage).Text

    objRep = New GridPrinter(grdGrid, sHerramienta, Empresa, True, sColumnas, sLineasSuma, False)

    Try
      ' The printer is disposed in Finally, even when printing or preview throws.
      objRep.PrintOrPreview(AddressOf GeneralHabilitado, Me)
    Finally
      objRep.Dispose()
    End Try

  End Sub
  ''' <summary>
  ''' Lowers the main grid's RowCount by one when it has rows, which drops its last row, and then
  ''' calls Reiniciar on each filter.
  ''' </summary>
  Private Sub ResetTotals()
    If GetDataGridView().RowCount > 0 Then GetDataGridView().RowCount -= 1

    Dim objCelTotal As celTotalFiltro
    For Each objCelTotal In _totalFilters
      With objCelTotal
        .Reiniciar()
      End With
    Next objCelTotal
  End Sub
  ''' <summary>
  ''' Acts only for the list named "lstClientesVisibles", applying the checked state of column
  ''' nColumna to that column in every filter grid.
  ''' </summary>
  Private Sub SetColumnVisible(ByVal objListaComando As DrataLor.ocxListaComando, ByVal nColumna As Long, ByVal bMarcado As Boolean, ByVal sClave As String)
    Select Case objListaComando.Name
      Case "lstClientesVisibles"
        Dim objFiltro As DrataLor.Estructuras.celTotalFiltro
        Dim objColumna As DataGridViewColumn

        For Each objFiltro In _totalFilters
          With objFiltro
            objColumna = .Filtro.Columns(CInt(nColumna))

            ' This parses as (Visible = bMarcado) = False, so the column is changed only when its
            ' state differs from bMarcado.
            If objColumna.Visible = bMarcado = False Then objColumna.Visible = bMarcado
          End With

          objColumna = Nothing
        Next objFiltro

    End Select

  End Sub
  ''' <summary>
  ''' Unchecking a radio button also raises CheckedChanged, so that event is ignored and only the
  ''' newly checked button is handled.
  ''' </summary>
  Private Sub OnPeriodChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ToggleOption.CheckedChanged, RadioButton04.CheckedChanged, RadioButton05.CheckedChanged, RadioButton06.CheckedChanged
    Dim nIndice As Integer
    Dim nOpcion As Integer = 0
    Dim ctlOpcion As Control

    If CType(sender, RadioButton).Checked = False Then Exit Sub

    For Each ctlOpcion In GetPanel12().Controls
      With ctlOpcion
        If TypeOf ctlOpcion Is RadioButton Then
          If CType(ctlOpcion, RadioButton).Checked Then
            nOpcion = CInt(.Tag)
            ' The checked option's caption becomes the label of the "Cliente" command.
            GetCommands02().Etiqueta("Cliente") = CType(ctlOpcion, RadioButton).Text
          End If
        End If
      End With
    Next

    nIndice = 0

    For Each ctlOpcion In GetPanel10().Controls
      With ctlOpcion
        If TypeOf ctlOpcion Is RadioButton Then
          If CType(ctlOpcion, RadioButton).Checked Then nIndice = CInt(.Tag)
        End If
      End With
    Next

    ' Both panels need a checked button with a nonzero tag. Example: option tag 2 with period tag
    ' 3 loads "LaborVenta_Lista_Tipo_3".
    If (nOpcion = 0 Or nIndice = 0) Then
      Exit Sub
    Else
      GetCommands02().BotonHabilitado("Cliente", True)
      GetCommands02().BotonHabilitado("Buscar", True)
      GetOptionsPanel().Enabled = True
    End If

    Select Case nOpcion
      Case 1
        _clerkList.Cargar("LaborVenta_Lista_Producto_" & nIndice, False, False)
      Case 2
        _clerkList.Cargar("LaborVenta_Lista_Tipo_" & nIndice, False, False)
      Case 3
        _clerkList.Cargar("LaborVenta_Lista_Grupo_" & nIndice, False, False)
      ' Option 4 loads no list and disables again the commands and the panel that were enabled
      ' just above.
      Case 4
        GetCommands02().BotonHabilitado("Cliente", False)
        GetCommands02().BotonHabilitado("Buscar", False)
        GetOptionsPanel().Enabled = False
    End Select
  End Sub
  ''' <summary>
  ''' When bAccionTipo is False, the report name is written to the header panel, the commands are
  ''' refreshed, and the report is loaded if the name is not empty. When it is True, the
  ''' "Contenidos" form opens with the report number negated.
  ''' </summary>
  Private Sub ExportReport(ByVal bAccionTipo As Boolean, ByVal nReporte As Long)
    If bAccionTipo = False Then
      AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), _reportProfile.NombreReporte, 0)

      ' generar
      RefreshCommands()

      If (_reportProfile.NombreReporte <> String.Empty) Then LoadLaborSalesReport()

    Else
      AppGlobals.OpenFormByName("Contenidos", Empresa, -nReporte, 0, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End If
  End Sub
  ''' <summary>
  ''' Toggles the quick-print button on the toolbar.
  ''' </summary>
  Private Sub SetToolbarEnabled(ByVal bEnabled As Boolean)
    AppGlobals.Functions.BotonEnabled(GetToolStrip(), "Imprimir rapida", bEnabled)
  End Sub
  ''' <summary>
  ''' Answers the search control's Buscar event through ByRef arguments. The grid is returned
  ''' whatever its Tag, because bControlEnabled is False.
  ''' </summary>
  Private Sub GetGridAndToolbar(ByRef r As DataGridView, ByRef cd As ToolStrip) Handles SearchControl.Buscar
    r = GetCurrentGrid(False)
    cd = GetToolStrip()
  End Sub
  ''' <summary>
  ''' On a tab click, focus moves to the tab's first control, the search text is cleared, and all
  ''' rows of the grid are shown again.
  ''' </summary>
  Private Sub RefreshGrid(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl.Click
    AppGlobals.Functions.DarFoco(GetTabControl().SelectedTab.Controls(0), False)
    GetSearchControl().Borrar(String.Empty)
    GetSearchControl().MostrarTodo(GetCurrentGrid(False))

    ' desplazar a la derecha
    With GetCurrentGrid(False)
      ' Switching the scroll bars off and back on makes the grid rebuild them for the tab that is
      ' now showing.
      .ScrollBars = System.Windows.Forms.ScrollBars.None
      .ScrollBars = System.Windows.Forms.ScrollBars.Both
    End With

    With GetCurrentGrid(False)
      If .SelectedRows.Count > 0 Then
        Dim nColumna As Integer

        ' FirstDisplayedCell accepts only a visible cell, so the loop picks the first visible
        ' column of the selected row.
        For nColumna = 0 To .ColumnCount - 1
          If .SelectedRows(0).Cells.Item(nColumna).Visible Then
            .FirstDisplayedCell = .SelectedRows(0).Cells.Item(nColumna)
            Exit For
          End If
        Next nColumna
      End If
    End With
  End Sub
End Class
