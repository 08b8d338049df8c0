' Drives the shipments report form's grid actions: opening the record behind a row, building one
' filter tab per name, adding sum lines, printing and resetting. Filter tabs live in _filterTabs
' under their underscored name. EnsureFilterTab creates or reuses a tab and marks it Revisado, and
' RemoveFilterTabs(False) later disposes only the tabs left unmarked. Forms opened through
' OpenOwnerRecord and OpenItemByType receive MoveSelection as a callback, so they can step to the
' previous or next row of the active marked grid. Each such step reopens that row through
' OpenItemByType.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public Class frm_rEmbarques : Inherits frmDatos

#Region "Miembros"

#End Region

#Region "Menu"

    ''' <summary>
    ''' Reads the id from the RVID column of the selected row and opens Ver_Remision with the
    ''' literal 202 and TipoObjetoPropietario. It also passes MoveSelection so the opened form can
    ''' move through the rows.
    ''' </summary>
    Private Sub OpenOwnerRecord(ByVal grid As DataGridView)
        If grid.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim id As Long = Functions.ItemID(grid, "RVID")
        ' Functions.ItemID returning 0 is treated as "no record", so nothing opens.
        If id = 0 Then
            Exit Sub
        End If

        OpenFormByName("Ver_Remision", Empresa, id, 202, 0, 0, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, AddressOf MoveSelection, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' The id comes from the Folio~EMBARQUE column, which EnsureFilterTab adds only when
    ''' Connection.SerieEspecial is on and the type is not a credit note. No navigation callback is
    ''' passed, so Ver_Embarque cannot step through rows.
    ''' </summary>
    Private Sub OpenNewRecord(ByVal grid As DataGridView)
        If grid.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim id As Long = Functions.ItemID(grid, "Folio~EMBARQUE")
        If id = 0 Then
            Exit Sub
        End If

        OpenFormByName("Ver_Embarque", Empresa, id, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Unlike the other openers, this does not check SelectedRows first, and it reads the id
    ''' through ItemID's default column. It is also the method MoveSelection calls after changing
    ''' the selection.
    ''' </summary>
    Private Sub OpenItemByType(ByVal grid As DataGridView)
        Dim tipo As dcTipoObjeto
        Dim id As Long = Functions.ItemID(grid)
        If id = 0 Then
            Exit Sub
        End If

        ' The Long id is concatenated straight into the query. Rows(0) needs the header row to
        ' exist, because a result with no rows makes the index access throw.
        Using dt As DataTable = Connection.Consultar("select tipo from Datos_Factura_Encabezado where ID=" & id, True)
            With dt.Rows(0)
                tipo = CType(.Item("tipo"), dcTipoObjeto)
            End With
        End Using
        ' Each case passes tipo itself as the object type along with MoveSelection. A tipo other
        ' than these three opens nothing.
        Select Case tipo
            Case dcTipoObjeto.frFacturaDirectos
                OpenFormByName("Ver_Factura", Empresa, id, tipo, 0, 0, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, AddressOf MoveSelection, False, 0, 0, 0)

            Case dcTipoObjeto.frFacturaGlobal
                OpenFormByName("Ver_Factura_Global", Empresa, id, tipo, 0, 0, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, AddressOf MoveSelection, False, 0, 0, 0)

            Case dcTipoObjeto.frNotaDeCredito
                OpenFormByName("Ver_NotaCredito", Empresa, id, tipo, 0, 0, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, AddressOf MoveSelection, False, 0, 0, 0)
        End Select
    End Sub

    ''' <summary>
    ''' direccion = 1 moves to the previous row and direccion = 2 to the next; any other value reselects the same
    ''' row and reopens it.
    ''' </summary>
    Private Sub MoveSelection(ByVal direccion As Byte, ByRef cancelado As Boolean)
        ' cancelado stays True on every early exit, whether there is no taggable grid, no selection or the
        ' move hits an edge; it becomes False only after a row was opened.
        cancelado = True
        ' Every GetActiveGrid(True) call re-reads the selected tab, and it yields Nothing unless
        ' that tab's grid has Tag 1.
        If GetActiveGrid(True) Is Nothing Then
            Exit Sub
        End If
        If GetActiveGrid(True).SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim fila As Integer
        ' Only the first selected row counts. For example, with fila = 0 and direccion = 1 the
        ' method exits and cancelado stays True.
        fila = GetActiveGrid(True).SelectedRows(0).Index
        Select Case direccion
            Case 1
                If fila - 1 < 0 Then
                    Exit Sub
                End If
                fila -= 1
            Case 2
                ' RowCount - 1 is the last index: with 10 rows, fila = 9 cannot move forward.
                If fila + 1 > GetActiveGrid(True).RowCount - 1 Then
                    Exit Sub
                End If
                fila += 1
        End Select
        ' The old row is deselected before the new one is selected, so the two are not left
        ' selected together.
        GetActiveGrid(True).SelectedRows(0).Selected = False
        GetActiveGrid(True).Rows(fila).Selected = True
        OpenItemByType(GetActiveGrid(True))
        cancelado = False
    End Sub

    ''' <summary>
    ''' Opens Ver_Nota_Interna for the Folio_Remision value, using this form's _objectType. No
    ''' navigation callback is passed.
    ''' </summary>
    Private Sub OpenRecordOfType(ByVal grid As DataGridView)
        Dim id As Long = Functions.ItemID(grid, "Folio_Remision")
        If id = 0 Then
            Exit Sub
        End If

        OpenFormByName("Ver_Nota_Interna", Empresa, id, _objectType, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

#End Region

#Region "Columnas calculadas"

    ''' <summary>
    ''' n starts at 1 and runs up to Count. After a Remove it is stepped back, so the same index,
    ''' which now holds the next tab, is checked again. Example: with tabs A, B and C and only B
    ''' unmarked, n = 2 removes B, drops to 1, then rises to 2 and reaches C.
    ''' </summary>
    Private Sub RemoveFilterTabs(ByVal todos As Boolean)
        Dim totalFiltro As celTotalFiltro

        Dim n As Integer = 1
        While n <= _filterTabs.Count
            totalFiltro = _filterTabs.Item(n)
            ' When todos is True every tab is disposed; otherwise only tabs not marked Revisado since
            ' the last pass, so tabs touched by EnsureFilterTab survive.
            If Not totalFiltro.Revisado Or todos Then
                With totalFiltro
                    ' These are the two handlers EnsureFilterTab attaches; they are detached
                    ' before Dispose.
                    RemoveHandler .Filtro.CellDoubleClick, AddressOf OnGridCellClick
                    RemoveHandler .Filtro.KeyDown, AddressOf OnEnterKey
                    .Dispose()
                End With
                _filterTabs.Remove(n)
                n -= 1
            End If
            n += 1
        End While
        ' Only a full removal also empties the collection and the shipments grid's rows.
        If todos Then
            _filterTabs.Clear()
            GetShipmentsGrid().Rows.Clear()
        End If
        Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' Returns the tab stored under the underscored name, building it first if it is missing.
    ''' Either way it sets Revisado, which protects the tab from the next RemoveFilterTabs(False).
    ''' </summary>
    Private Function EnsureFilterTab(ByVal nombreFiltro As String, ByVal titulo As String, ByVal tipoObjeto As Estructuras.dcTipoObjeto) As celTotalFiltro
        ' Empty tab names fall back to the same system caption for both nombreFiltro and titulo.
        If nombreFiltro.Length = 0 Then
            nombreFiltro = Variables.MostrarSistema("Factura", 40)
        End If
        If titulo.Length = 0 Then
            titulo = Variables.MostrarSistema("Factura", 40)
        End If

        nombreFiltro = nombreFiltro.Replace(" "c, "_"c)
        Dim celTotal As celTotalFiltro
        ' nombreFiltro already has spaces replaced, so names differing only by space versus underscore share
        ' one tab, and this key must match the one used in Add.
        If Not _filterTabs.Contains(nombreFiltro.Replace(" "c, "_"c)) Then

            ' The new tab gets the shared tab control, the shipments grid, the key name, the title
            ' and -1.
            celTotal = New celTotalFiltro(GetTabControl(), GetShipmentsGrid(), nombreFiltro, titulo, -1)
            With celTotal
                ' This grid name is temporary and is replaced by nombreFiltro once the columns and
                ' Tags are set.
                .Filtro.Name = "dg_Calculada~"
                ' Each call passes the form's Nombre, the grid, a column name, a numeric position
                ' and optionally width, alignment, field type and decimals. Amount columns take
                ' their decimals from _datosEmpresa's price or amount settings, while the column
                ' built from StringDecoder.GetString(-943558000) uses a fixed 2.
                AddGridColumn(Nombre, .Filtro, "Artículo", 2, 80)
                AddGridColumn(Nombre, .Filtro, "Descripción", 3, 80)
                AddGridColumn(Nombre, .Filtro, "Folio_Remision", 1, 200)
                AddGridColumn(Nombre, .Filtro, "Serie_Remision", 21, 100)
                AddGridColumn(Nombre, .Filtro, "Cantidad", 12, 90, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.tvtInteger)
                AddGridColumn(Nombre, .Filtro, "Precio_Pactado_Remision", 17)
                AddGridColumn(Nombre, .Filtro, "Cantidad_Pedida_Fecha", 24)
                AddGridColumn(Nombre, .Filtro, "Abonado_Cliente", 13, , DataGridViewContentAlignment.BottomLeft)
                AddGridColumn(Nombre, .Filtro, "Cargo_Cliente", 14, , DataGridViewContentAlignment.BottomLeft)
                AddGridColumn(Nombre, .Filtro, "Saldo_Cliente", 15, , DataGridViewContentAlignment.BottomLeft)
                AddGridColumn(Nombre, .Filtro, "Precio_Pactado_Factura", 18, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.tvtImporte, _datosEmpresa.DecimalPreciosVenta)
                AddGridColumn(Nombre, .Filtro, "Cantidad_Pedida", 19, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.tvtImporte, _datosEmpresa.DecimalImportesVenta)
                AddGridColumn(Nombre, .Filtro, "Cantidad_Devuelta", 11, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.tvtImporte, _datosEmpresa.DecimalImportesVenta)
                AddGridColumn(Nombre, .Filtro, "Existencias_Giradas", 16, , DataGridViewContentAlignment.BottomLeft)
                AddGridColumn(Nombre, .Filtro, "Salidas", 20, , DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.tvtFecha)
                AddGridColumn(Nombre, .Filtro, "Entradas", 22, , DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.tvtFecha)

                AddGridColumn(Nombre, .Filtro, "RVID", 26, 80)
                AddGridColumn(Nombre, .Filtro, "Llegada_Embarque", 27, , DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.tvtFecha)
                AddGridColumn(Nombre, .Filtro, "Cantidad_Regimen", 25, 100, DataGridViewContentAlignment.MiddleCenter)

                AddGridColumn(Nombre, .Filtro, "Almacen_Regimen", 33, , DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.tvtFecha)
                AddGridColumn(Nombre, .Filtro, "Pedimento", 32, 100, DataGridViewContentAlignment.MiddleCenter)
                AddGridColumn(Nombre, .Filtro, "Año", 31, 80)
                AddGridColumn(Nombre, .Filtro, "Observaciones_Pedimento", 29, 200)
                AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943558000), 18, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.tvtImporte, 2)

                ' These four columns are added only under SerieEspecial for non-credit-note types.
                ' Folio~EMBARQUE, which OpenNewRecord reads, exists only in that case.
                If Connection.SerieEspecial Then
                    If tipoObjeto <> dcTipoObjeto.frNotaDeCredito Then
                        AddGridColumn(Nombre, .Filtro, "Almacén~UBICACION", 34, 150, , Estructuras.tvTipoCampo.tvtLargo)
                        AddGridColumn(Nombre, .Filtro, "Almacén~EMBARQUE", 35, 150, , Estructuras.tvTipoCampo.tvtLargo)
                        AddGridColumn(Nombre, .Filtro, "Nombre~EMBARQUE", 37, 100)
                        AddGridColumn(Nombre, .Filtro, "Folio~EMBARQUE", 36, 120)
                    End If

                End If

                ' A Tag of -1 marks a column as hidden for this object type. Columns whose Tag is
                ' never set give CInt(Nothing) = 0 and stay visible.
                Select Case tipoObjeto
                    Case dcTipoObjeto.frFacturaDirectos
                        .Filtro.Columns("Cantidad_Pedida_Fecha").Tag = -1
                        .Filtro.Columns("Almacen_Regimen").Tag = -1
                    Case dcTipoObjeto.frNotaDeCredito
                        .Filtro.Columns("Existencias_Giradas").Tag = -1
                        .Filtro.Columns("Salidas").Tag = -1
                        .Filtro.Columns(StringDecoder.GetString(-943561544)).Tag = -1
                        .Filtro.Columns("Cantidad_Pedida").Tag = -1
                        .Filtro.Columns("Cantidad_Devuelta").Tag = -1
                        .Filtro.Columns("Cantidad_Pedida_Fecha").Tag = -1
                        .Filtro.Columns(StringDecoder.GetString(-943561521)).Tag = -1
                        .Filtro.Columns(StringDecoder.GetString(-943561620)).Tag = -1
                        .Filtro.Columns(StringDecoder.GetString(-943561602)).Tag = -1
                        .Filtro.Columns(StringDecoder.GetString(-943680899)).Tag = -1
                        .Filtro.Columns(StringDecoder.GetString(-943561387)).Tag = -1
                        .Filtro.Columns(StringDecoder.GetString(-943561493)).Tag = -1
                        .Filtro.Columns("Pedimento").Tag = -1
                    Case Else
                        .Filtro.Columns("Precio_Pactado_Factura").Tag = -1
                        .Filtro.Columns("Cantidad_Pedida").Tag = -1
                        .Filtro.Columns("Cantidad_Devuelta").Tag = -1
                        .Filtro.Columns("Existencias_Giradas").Tag = -1
                        .Filtro.Columns("Salidas").Tag = -1
                        .Filtro.Columns("Entradas").Tag = -1
                End Select


                .Filtro.Name = nombreFiltro
                AddHandler .Filtro.CellDoubleClick, AddressOf OnGridCellClick
                AddHandler .Filtro.KeyDown, AddressOf OnEnterKey

                ' Hides the -1 columns before the user's column choices are applied.
                For Each columna As System.Windows.Forms.DataGridViewColumn In .Filtro.Columns
                    If CInt(columna.Tag) = -1 Then
                        columna.Visible = False
                    End If
                Next

                ' Each list item's Tag is a column index. A column shows only when its item is
                ' checked and its own Tag is above -1. For example, a checked Salidas item under
                ' Case Else gives True And (-1 > -1), which is False, so the column stays hidden.
                For Each it As ListViewItem In _commandListF.Lista.Items
                    .Filtro.Columns(CInt(it.Tag)).Visible = it.Checked And CInt(.Filtro.Columns(CInt(it.Tag)).Tag) > -1
                Next
            End With

            ' The key matches the one used by Contains and Item, so later calls with the same name
            ' reuse this tab.
            _filterTabs.Add(celTotal, nombreFiltro, , )
        Else
            celTotal = _filterTabs.Item(nombreFiltro)
        End If
        celTotal.Revisado = True
        Return celTotal
    End Function

    ''' <summary>
    ''' The first control of the selected tab is cast to DataGridView, so a different control type
    ''' there makes CType throw. Exit Function and the unmatched branch both return Nothing.
    ''' </summary>
    Private Function GetActiveGrid(ByVal soloMarcado As Boolean) As DataGridView
        If GetTabControl().SelectedTab.Controls.Count = 0 Then
            Exit Function
        End If
        Dim grid As DataGridView
        grid = CType(GetTabControl().SelectedTab.Controls.Item(0), DataGridView)
        ' With soloMarcado True, only a grid whose Tag is 1 is returned; otherwise the result is Nothing, as
        ' it is when the tab holds no controls.
        If (CByte(grid.Tag) = 1) Or Not soloMarcado Then
            GetActiveGrid = grid
        End If
    End Function

    ''' <summary>
    ''' modo = 1 suspends layout and any other value resumes it, so calls must come in pairs.
    ''' </summary>
    Private Sub SetTabsLayout(ByVal modo As Byte)
        ' The same mode is applied to the shipments grid and to every filter tab's grid.
        Dim cel As celTotalFiltro
        If modo = 1 Then
            GetShipmentsGrid().SuspendLayout()
        Else
            GetShipmentsGrid().ResumeLayout()
        End If
        For Each cel In _filterTabs
            If modo = 1 Then
                cel.Filtro.SuspendLayout()
            Else
                cel.Filtro.ResumeLayout()
            End If
        Next
    End Sub

    ''' <summary>
    ''' For each handled type, a sum line is appended to the shipments grid (label column "##") and
    ''' to every filter tab (label column Folio_Remision). The listed columns are then totalled into
    ''' that line, addressed as RowCount - 1, the row just added. Types not listed add nothing.
    ''' </summary>
    Private Sub AddSummaryRows(ByVal tipoObjeto As Estructuras.dcTipoObjeto)
        Dim cel As celTotalFiltro
        Select Case tipoObjeto
            Case Estructuras.dcTipoObjeto.frFacturaGlobal
                Dim celdas() As String = {"Cantidad_Devuelta", "Cantidad_Regimen", StringDecoder.GetString(-943558044), "Pedimento", StringDecoder.GetString(-943558013), StringDecoder.GetString(-943558000)}
                ' For global invoices the shipments grid's sum line uses 0 decimals, whereas the
                ' other two cases use DecimalImportesVenta.
                Functions.AgregarLineaSuma(GetShipmentsGrid(), "##", 0)
                Functions.ProcesarColumnaSuma(GetShipmentsGrid(), celdas, GetShipmentsGrid().RowCount - 1, "##", 0, Nothing)

                For Each cel In _filterTabs
                    Functions.AgregarLineaSuma(cel.Filtro, "Folio_Remision", _datosEmpresa.DecimalImportesVenta)
                    ' The tab grids total a shorter column list than the shipments grid, and their
                    ' label column is Artículo.
                    celdas = New String() {"Cantidad_Devuelta", "Cantidad_Regimen", "Pedimento", StringDecoder.GetString(-943558000)}
                    Functions.ProcesarColumnaSuma(cel.Filtro, celdas, cel.Filtro.RowCount - 1, "Artículo", 0, Nothing)
                Next
            Case Estructuras.dcTipoObjeto.frNotaDeCredito
                Dim celdas() As String = {"Cantidad_Devuelta", "Precio_Pactado_Factura", "Cantidad_Regimen", StringDecoder.GetString(-943558044)}
                Functions.AgregarLineaSuma(GetShipmentsGrid(), "##", _datosEmpresa.DecimalImportesVenta)
                Functions.ProcesarColumnaSuma(GetShipmentsGrid(), celdas, GetShipmentsGrid().RowCount - 1, "##", 0, Nothing)
                For Each cel In _filterTabs
                    Functions.AgregarLineaSuma(cel.Filtro, "Folio_Remision", _datosEmpresa.DecimalImportesVenta)
                    celdas = New String() {"Cantidad_Devuelta", "Precio_Pactado_Factura", "Cantidad_Regimen"}
                    Functions.ProcesarColumnaSuma(cel.Filtro, celdas, cel.Filtro.RowCount - 1, "Artículo", 0, Nothing)
                Next

            Case Estructuras.dcTipoObjeto.frFacturaDirectos
                Dim celdas() As String = {"Cantidad_Devuelta", "Cantidad_Pedida", "Precio_Pactado_Factura", "Cantidad_Regimen", StringDecoder.GetString(-943558044), "Pedimento", StringDecoder.GetString(-943558013), StringDecoder.GetString(-943558000)}
                Functions.AgregarLineaSuma(GetShipmentsGrid(), "##", _datosEmpresa.DecimalImportesVenta)
                Functions.ProcesarColumnaSuma(GetShipmentsGrid(), celdas, GetShipmentsGrid().RowCount - 1, "##", 0, Nothing)
                For Each cel In _filterTabs
                    Functions.AgregarLineaSuma(cel.Filtro, "Folio_Remision", _datosEmpresa.DecimalImportesVenta)
                    celdas = New String() {"Cantidad_Devuelta", "Cantidad_Pedida", "Precio_Pactado_Factura", "Cantidad_Regimen", "Pedimento", StringDecoder.GetString(-943558000)}
                    Functions.ProcesarColumnaSuma(cel.Filtro, celdas, cel.Filtro.RowCount - 1, "Artículo", 0, Nothing)
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Builds a GridPrinter for the given grid, passing Folio_Remision in the first name array and
    ''' GeneralHabilitado as the callback used by PrintOrPreview. Using disposes the printer
    ''' afterwards.
    ''' </summary>
    Private Sub PrintReport(ByVal grid As DataGridView)
        ' grid.Parent must be a TabPage or the cast throws; the title joins profile name, form text,
        ' date range and tab text.
        Using impresion As New GridPrinter(grid, _reportProfile.NombreReporte & " " & Text & " " & GetDateRangeSelector().RangoFecha & " " & CType(grid.Parent, TabPage).Text, Empresa, True, New String() {"Folio_Remision"}, New String() {}, False)
            With impresion
                .PrintOrPreview(AddressOf GeneralHabilitado, Me)
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Removes the last row of the shipments grid, the position where AddSummaryRows appends its
    ''' sum line, then calls Reiniciar on each filter tab. An empty grid is left untouched.
    ''' </summary>
    Private Sub ResetAllFilters()
        Dim c As celTotalFiltro
        If GetShipmentsGrid().RowCount > 0 Then
            With GetShipmentsGrid()
                .RowCount -= 1
            End With
        End If
        For Each c In _filterTabs
            c.Reiniciar()
        Next
    End Sub

    ''' <summary>
    ''' When abrirFicha is False, the header panel shows the report profile name and the lists are
    ''' refreshed. The shipment grid is reloaded only if a profile name is set. Otherwise
    ''' Ver_NotaInterna is opened with the index negated, so indiceReporte 5 is passed as -5.
    ''' </summary>
    Private Sub HandleReportResult(ByVal abrirFicha As Boolean, ByVal indiceReporte As Long)
        If abrirFicha = False Then
            SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), _reportProfile.NombreReporte, 0)
            RefreshLists()
            If _reportProfile.NombreReporte <> String.Empty Then
                RefreshShipmentGrid()
            End If
        Else
            OpenFormByName("Ver_NotaInterna", Empresa, -indiceReporte, Me._objectType, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables only the toolbar button named Embarque.
    ''' </summary>
    Private Sub SetToolbarEnabled(ByVal habilitar As Boolean)
        Functions.BotonEnabled(GetToolStrip(), "Embarque", habilitar)
    End Sub

    ''' <summary>
    ''' Answers the search control's Buscar event through the ByRef arguments. The grid is taken
    ''' regardless of its Tag, so unmarked grids are searchable too.
    ''' </summary>
    Private Sub GetActiveControls(ByRef grid As DataGridView, ByRef barra As ToolStrip) Handles scBuscar.Buscar
        grid = GetActiveGrid(False)
        barra = GetToolStrip()
    End Sub

#End Region

#Region "Eventos"

    ''' <summary>
    ''' On a tab click, this focuses the tab's first control, clears the search and shows every row
    ''' of the newly active grid.
    ''' </summary>
    Private Sub OnTabChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabConsulta.Click
        Dim grid As DataGridView

        Functions.DarFoco(GetTabControl().SelectedTab.Controls(0), False)
        GetGridSearch().Borrar(String.Empty)
        GetGridSearch().MostrarTodo(GetActiveGrid(False))

        With GetActiveGrid(False)
            ' Switching ScrollBars to None and back to Both makes the grid rebuild its scroll bars
            ' for the newly shown tab.
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With

        grid = GetActiveGrid(False)
        If grid.SelectedRows.Count > 0 Then
            ' FirstDisplayedCell must be a visible cell, since setting a hidden one throws. The
            ' loop therefore scrolls to the first visible cell of the selected row.
            For cl As Integer = 0 To grid.ColumnCount - 1
                If grid.SelectedRows(0).Cells(cl).Visible Then
                    grid.FirstDisplayedCell = grid.SelectedRows(0).Cells(cl)
                    Exit For
                End If
            Next
        End If
    End Sub

#End Region

End Class
