' Builds and searches a category tree for the selection form, and turns the user's pick into a
' selection event. LoadTreeNodes fills the tree with category nodes from a query keyed on
' _currentId. LoadChildNodes adds leaf nodes under a given category node, and LoadModelCategories
' replaces the leaf branch with search matches hung under their category nodes. All three build
' node keys the same way, from a category's level and id or from a shared leaf prefix, so Find and
' ContainsKey can locate nodes made by another method. Typing restarts a timer whose tick runs the
' search routine chosen by _selectionType, and Enter in the search box calls ConfirmSelection,
' which reads whichever of tree, list view or grid is visible and raises Seleccionados.
Imports DrataLor.Estructuras

Partial Public Class frmSeleccionGeneral
    Inherits Form

#Region "Propiedades del objeto"

#Region "Declaración de variables"
#End Region

#Region "Métodos"

    ''' <summary>
    ''' Rebuilds the whole tree: it clears every node, adds one root, then hangs each category row
    ''' under the root or under another category found by key. The panels are shown only after the
    ''' load finishes without an exception.
    ''' </summary>
    Private Sub LoadTreeNodes()
        Dim tbCategorias As DataTable
        Dim dRow As DataRow
        Dim TNmodelos As TreeNode
        Dim nodoPadre As String
        Dim referencia As String
        ' The query is built by concatenating _currentId between two fixed fragments, so it
        ' returns the categories for that id.
        tbCategorias = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884983871) & CStr(_currentId) & ResourceStringDecoder.GetString(1884984315), True)
        Try
            GetNavigationTree().BeginUpdate()
            Dim tnPadre As TreeNodeCollection = GetNavigationTree().Nodes
            tnPadre.Clear()
            ' The root key is reused below as the parent key of every top-level category, so these
            ' two values must stay the same.
            tnPadre.Add(CreateTreeNode(ResourceStringDecoder.GetString(1884984195), DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884984206), 1), 0, Color.Black, False))
            nodoPadre = String.Empty
            referencia = String.Empty

            ' Rows are processed in table order, and a child is attached by finding its parent's
            ' key in the tree. A row's parent therefore has to appear earlier in the table, or
            ' Find returns an empty array and indexing it with (0) throws.
            For Each dRow In tbCategorias.Rows
                ' A zero in this column marks a top-level category. Its key is a fixed prefix plus
                ' its id, and it goes straight under the root.
                If CLng(dRow(ResourceStringDecoder.GetString(1884984221))) = 0 Then
                    nodoPadre = ResourceStringDecoder.GetString(1884984195)
                    referencia = ResourceStringDecoder.GetString(1884984167) & CStr(dRow(ResourceStringDecoder.GetString(1884969369)))
                    TNmodelos = CreateTreeNode(referencia, CStr(dRow(ResourceStringDecoder.GetString(1884949251))), CLng(dRow(ResourceStringDecoder.GetString(1884969369))), Color.Black, False)
                    tnPadre(0).Nodes.Add(TNmodelos)
                Else
                    ' The deepest non-zero ancestor column, searched from 5 down to 1, gives the
                    ' direct parent. For example, if column 2 holds 7, columns 3 to 5 hold 0 and
                    ' the row id is 12, the parent key is built from level 2 and 7 and this node's
                    ' key from level 3 and 12.
                    For i As Integer = 5 To 1 Step -1
                        If CLng(dRow(ResourceStringDecoder.GetString(1884984178) & Format(i, ResourceStringDecoder.GetString(1884950046)))) > 0 Then
                            nodoPadre = ResourceStringDecoder.GetString(1884970950) & Format(i, ResourceStringDecoder.GetString(1884950046)) & ResourceStringDecoder.GetString(1884948887) & CStr(CLng(dRow(ResourceStringDecoder.GetString(1884984178) & Format(i, ResourceStringDecoder.GetString(1884950046)))))
                            referencia = ResourceStringDecoder.GetString(1884970950) & Format(i + 1, ResourceStringDecoder.GetString(1884950046)) & ResourceStringDecoder.GetString(1884948887) & CStr(CLng(dRow(ResourceStringDecoder.GetString(1884969369))))
                            Exit For
                        End If
                    Next

                    Dim Nombre As String = CStr(dRow(ResourceStringDecoder.GetString(1884949251)))
                    ' When the byte column is 0, a separator and a message text are appended to
                    ' the displayed name. LoadChildNodes does the same for leaves.
                    If CByte(dRow(ResourceStringDecoder.GetString(1884972686))) = 0 Then Nombre = Nombre & ResourceStringDecoder.GetString(1884948380) & AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884964851), 5, String.Empty)

                    TNmodelos = CreateTreeNode(referencia, Nombre, CLng(dRow(ResourceStringDecoder.GetString(1884969369))), Color.Black, False)
                    ' The search is recursive (True), so the parent may sit at any depth. Only the
                    ' first match is used.
                    GetNavigationTree().Nodes.Find(nodoPadre, True)(0).Nodes.Add(TNmodelos)
                End If

                TNmodelos = Nothing
            Next
            ' Selects and expands the root so that the top-level categories show after loading.
            GetNavigationTree().SelectedNode = GetNavigationTree().Nodes(0)
            GetNavigationTree().SelectedNode.Expand()

            tnPadre = Nothing
            GetNavigationTree().EndUpdate()
        Finally
            If Not tbCategorias Is Nothing Then tbCategorias.Dispose()
            tbCategorias = Nothing
        End Try
        ' The tree panel fills the form and becomes visible only on a successful load. An
        ' exception from the loop skips these lines after Finally disposes the table.
        GetTreePanel().Dock = DockStyle.Fill
        GetTreePanel().Visible = True
        GetTopPanel().Visible = True
    End Sub

    ''' <summary>
    ''' Adds leaf rows under ParentNode by querying on its Tag. Ids in RemovedIds and keys already
    ''' present under ParentNode are skipped, so calling it again on the same node adds no
    ''' duplicates.
    ''' </summary>
    Private Sub LoadChildNodes(ByVal ParentNode As TreeNode)
        Dim tbModelos As DataTable
        Dim dRow As DataRow
        Dim cFiltro As String = String.Empty
        ' ShowInactive picks which filter fragment goes into the query. The rest of the query
        ' stays the same.
        If Not ShowInactive Then
            cFiltro = ResourceStringDecoder.GetString(1884984186)
        Else
            cFiltro = ResourceStringDecoder.GetString(1884984141)
        End If
        ' The five query parts are a fixed prefix, the parent's Tag, a fixed middle, the filter
        ' and a fixed suffix. String.Concat joins them in index order.
        Dim cNoMostrar As String() = New String(4) {}
        With cNoMostrar
            .SetValue(ResourceStringDecoder.GetString(1884984101), 0)
            .SetValue(CStr(ParentNode.Tag), 1)
            .SetValue(ResourceStringDecoder.GetString(1884983933), 2)
            .SetValue(cFiltro, 3)
            .SetValue(ResourceStringDecoder.GetString(1884983535), 4)
        End With
        Try
            tbModelos = AppUtilities.Connection.Consultar(String.Concat(cNoMostrar), True)

            GetNavigationTree().BeginUpdate()

            For Each dRow In tbModelos.Rows
                Dim lMostrar As String
                Dim bMostrar As Byte = 1
                ' The row is hidden if its code matches any id in RemovedIds. ConfirmSelection
                ' adds ids to that array when items are picked, so picked items are not offered
                ' again.
                If Not RemovedIds Is Nothing Then
                    For Each lCodigoFormula As Long In RemovedIds
                        If lCodigoFormula = CLng(dRow(ResourceStringDecoder.GetString(1884948574))) Then bMostrar = 0
                    Next
                End If

                ' The leaf key is the leaf prefix plus the row's code, while the Tag holds a
                ' different id column. ConfirmSelection returns that Tag as Indice.
                If bMostrar = 1 Then
                    ' sólo mostrará el artículo 
                    If ParentNode.Nodes.ContainsKey(ResourceStringDecoder.GetString(1884983861) & CStr(dRow(ResourceStringDecoder.GetString(1884948574)))) = False Then
                        lMostrar = CStr(dRow(ResourceStringDecoder.GetString(1884949251)))
                        If CByte(dRow(ResourceStringDecoder.GetString(1884972686))) = 0 Then lMostrar = lMostrar & ResourceStringDecoder.GetString(1884948380) & AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884964851), 5, String.Empty)
                        ' Leaves are drawn in blue and categories in black.
                        ParentNode.Nodes.Add(CreateTreeNode(ResourceStringDecoder.GetString(1884983861) & CStr(dRow(ResourceStringDecoder.GetString(1884948574))), lMostrar, CLng(dRow(ResourceStringDecoder.GetString(1884969369))), Color.Blue, False))
                    End If
                End If

            Next
            GetNavigationTree().EndUpdate()
            ' Expanding after EndUpdate shows the new children at once.
            ParentNode.Expand()
        Finally
            If Not tbModelos Is Nothing Then tbModelos.Dispose()
            tbModelos = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Searches leaf rows by text and attaches each match under its already-loaded category node,
    ''' expanding the path to it. Any leaf branch left from earlier is removed first.
    ''' </summary>
    Private Sub LoadModelCategories(ByVal Expresion As String)
        Dim dRow As DataRow
        Dim bPrimero As Boolean = True

        Expresion = Expresion.Trim

        ' Backslashes are doubled and single quotes doubled before the text is concatenated into
        ' the query. The text was trimmed just above, so an input of only spaces sends an empty
        ' expression.
        Dim tbModelos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884983503) & Expresion.Replace("\", "\\").Replace("'", "''") & ResourceStringDecoder.GetString(1884983354), True)
        Try
            GetNavigationTree().BeginUpdate()
            ' eliminar la rama de los productos
            BorrarLlave(ResourceStringDecoder.GetString(1884983861))
            ' The category key is rebuilt with the same scheme as LoadTreeNodes, but from a
            ' different id column, so a match lands on the node LoadTreeNodes created for that
            ' category.
            For Each dRow In tbModelos.Rows
                Dim cre_nodo As String = String.Empty
                ' If the row is not top-level and no ancestor column is positive, cre_nodo stays
                ' empty and the row is not placed.
                If CLng(dRow(ResourceStringDecoder.GetString(1884984221))) = 0 Then
                    cre_nodo = ResourceStringDecoder.GetString(1884984167) & CStr(dRow(ResourceStringDecoder.GetString(1884983778)))
                Else
                    For i As Integer = 5 To 1 Step -1
                        If CLng(dRow(ResourceStringDecoder.GetString(1884984178) & Format(i, ResourceStringDecoder.GetString(1884950046)))) > 0 Then
                            cre_nodo = ResourceStringDecoder.GetString(1884970950) & Format(i + 1, ResourceStringDecoder.GetString(1884950046)) & ResourceStringDecoder.GetString(1884948887) & CStr(CLng(dRow(ResourceStringDecoder.GetString(1884983778))))
                            Exit For
                        End If
                    Next
                End If
                Dim TNL As TreeNode = Nothing
                ' Matches whose category node is not in the tree are silently dropped.
                If GetNavigationTree().Nodes.Find(cre_nodo, True).Length > 0 Then
                    TNL = GetNavigationTree().Nodes.Find(cre_nodo, True)(0)
                    Dim ntbNodo As TreeNode = CreateTreeNode(ResourceStringDecoder.GetString(1884983861) & CStr(dRow(ResourceStringDecoder.GetString(1884948574))), CStr(dRow(ResourceStringDecoder.GetString(1884949251))), CLng(dRow(ResourceStringDecoder.GetString(1884969369))), Color.Blue, False)
                    TNL.Nodes.Add(ntbNodo)
                    ' Only the first placed match is selected and scrolled into view. Later
                    ' matches are just added.
                    If bPrimero Then
                        bPrimero = False
                        GetNavigationTree().SelectedNode = ntbNodo
                        ntbNodo.EnsureVisible()
                    End If
                    ' Walks up through Parent until it reaches Nothing above the root, expanding
                    ' every ancestor so the match is reachable.
                    While Not TNL Is Nothing
                        TNL.Expand()
                        TNL = TNL.Parent
                    End While
                End If
            Next
            GetNavigationTree().EndUpdate()
        Finally
            If Not tbModelos Is Nothing Then tbModelos.Dispose()
            tbModelos = Nothing
        End Try
    End Sub

#End Region
#End Region

#Region "Eventos"

    ''' <summary>
    ''' Enter confirms the current pick without leaving the search box. Down moves focus to the list
    ''' view if it is visible, otherwise to the tree.
    ''' </summary>
    Private Sub OnSearchKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles _searchBox.KeyDown
        Select Case e.KeyData
            Case Keys.Enter
                Call ConfirmSelection()
                ' Suppressing the key press stops the TextBox from handling Enter itself once the
                ' selection has been made.
                e.SuppressKeyPress = True
            Case Keys.Down
                If GetListView().Visible Then
                    AppUtilities.StartFocusTimer(GetListView(), False)
                ElseIf GetNavigationTree().Visible Then
                    AppUtilities.StartFocusTimer(GetNavigationTree(), False)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Runs once per pause in typing, because RestartSearchTimer keeps restarting this timer and
    ''' the tick stops it.
    ''' </summary>
    Private Sub RunSearch(ByVal sender As Object, ByVal e As EventArgs) Handles _refreshTimer.Tick
        ' The timer is left running in this case, so the check is repeated on the next tick.
        If AppUtilities.Connection.GeneralAplicacionDetenida Then Exit Sub

        GetRefreshTimer().Stop()
        ' Removes three fixed substrings from the trimmed text before any search routine sees it.
        Dim c As String = GetSearchBox().Text.Trim.Replace(ResourceStringDecoder.GetString(1884948828), String.Empty).Replace(ResourceStringDecoder.GetString(1884960087), String.Empty).Replace(ResourceStringDecoder.GetString(1884954306), String.Empty)

        ' Each selection type has its own search routine. Several types share one routine and
        ' differ only in the argument passed.
        Select Case _selectionType
            Case tsgTipoSeleccion.TipoUnidad
                Call ApplySearchFilter(c)
            Case tsgTipoSeleccion.FactorUnidad
                Call SearchPrimaryGroup(c)
            Case tsgTipoSeleccion.Producto_FactorUnidad
                Call SearchSecondaryGroup(c)
            Case tsgTipoSeleccion.Productos
                Call SearchWithDetails(c)
            Case tsgTipoSeleccion.ProductoCompatible
                Call LoadRowsForCode(c)
            Case tsgTipoSeleccion.Proveedores
                Call BuscarProveedores(c)
            Case tsgTipoSeleccion.Clientes
                Call FillListView(c)
            Case tsgTipoSeleccion.Ninguno
                ' The grid holds only the caller's rows, which FillGrid adds again from row 0.
                GetResultsGrid().RowCount = 0
                Call FillGrid(c)
            Case tsgTipoSeleccion.Usuarios
                Call BuscarTicketUsuarios(c, False)
            Case tsgTipoSeleccion.UsuariosTodo
                Call BuscarTicketUsuarios(c, True)
            Case tsgTipoSeleccion.TipoActividad
                Call BuscarTipoActividad(c, 1)
            Case tsgTipoSeleccion.ConclusionTicketAtencion, tsgTipoSeleccion.ConclusionOrdenTrabajo
                Call BuscarTipoActividad(c, 1)
            Case tsgTipoSeleccion.Monedas
                Call BuscarTipoMoneda(c)
            Case tsgTipoSeleccion.FormaPago
                Call SearchByCode(c)
            Case tsgTipoSeleccion.Almacen_Producto
                Call SearchByKeyword(c)
            Case tsgTipoSeleccion.Almacenes
                Call BuildGroupsAndItems(c)
            Case tsgTipoSeleccion.ConceptoDocumento
                Call LoadSelectionItems(c)
            Case tsgTipoSeleccion.MetodoPago
                Call LoadCategoryItems(c)
            Case tsgTipoSeleccion.ClasificacionClientes
                Call LoadItemsByType(c, dcTipoObjeto.Cliente)
            Case tsgTipoSeleccion.ClasificacionProducto
                Call LoadItemsByType(c, dcTipoObjeto.Producto)
            Case tsgTipoSeleccion.ClasificacionProveedores
                Call LoadItemsByType(c, dcTipoObjeto.Proveedor)
            Case tsgTipoSeleccion.DocumentosPendientes_Cliente
                Call SearchByDate(c)
            Case tsgTipoSeleccion.DocumentosPendientes
                Call SearchItems(c)
            Case tsgTipoSeleccion.FlujosTrabajo
                Call SearchByName2(c)
            Case tsgTipoSeleccion.CuentaCorreo
                Call LoadRowsForSelection(c)
            Case tsgTipoSeleccion.CategoriasModelos
                Call LoadModelCategories(c)
            Case tsgTipoSeleccion.ServicioNumeroSerie
                Call RefreshFilteredList(c, 1)
            Case tsgTipoSeleccion.ServicioNumeroSerie_Adicionales
                Call RefreshFilteredList(c, 2)
            Case tsgTipoSeleccion.Personal
                Call LoadMatchingItems(c)
            Case tsgTipoSeleccion.FormatoImpresion
                Call PopulateGrid(c, 1)
            Case tsgTipoSeleccion.GruposTrabajo
                Call AddMatchingEntries(c)
            Case tsgTipoSeleccion.ProductoCompetencia
                Call FilterRowsById(c)
            Case tsgTipoSeleccion.TipoContacto
                Call LoadSelectionItems(c, 1)
            Case tsgTipoSeleccion.ZonaEstado
                Call LoadZoneItems(c, dcTipoObjeto.ZonaEstado)
            Case tsgTipoSeleccion.ZonaCiudad
                Call LoadZoneItems(c, dcTipoObjeto.ZonaCiudad)
            Case tsgTipoSeleccion.ZonaColonia
                Call LoadZoneItems(c, dcTipoObjeto.ZonaColonia)
            Case tsgTipoSeleccion.TipoContadorNumeroSerie_Adicionales
                Call LoadItemsOrSearch(c, 2)
            Case tsgTipoSeleccion.TipoContadorNumeroSerie_Fijo
                Call LoadItemsOrSearch(c, 1)
            Case tsgTipoSeleccion.TipoCobertura
                Call PopulateGroupsOrGrid(c, 1)
            Case tsgTipoSeleccion.EstadoTicket
                Call AddCodeEntries(c)
            Case tsgTipoSeleccion.EstadoOrden
                Call AddOffsetEntries(c)
            Case tsgTipoSeleccion.TipoTicketAtencion, tsgTipoSeleccion.TipoOrdenTrabajo
                Call FillObjectGrid(c, dcTipoObjeto.TicketAtencion, 1)
            Case tsgTipoSeleccion.TipoPago
                Call AddShortEntries(c)
            Case tsgTipoSeleccion.ActividadesDocumento
                Call LoadSelectionData(c)
            Case tsgTipoSeleccion.ConclusionSeguimiento
                Call BuscarConclusionSeguimiento(c)
            Case tsgTipoSeleccion.Ubicacion
                Call SearchByName(c)
            Case tsgTipoSeleccion.ImpresoraUsuario
                Call InitializeGroups(c)
            Case tsgTipoSeleccion.Direcciones
                Call LoadGridOrFilter(c)
            Case tsgTipoSeleccion.CatalogoFiscal
                Call SearchCatalog(c)
            Case tsgTipoSeleccion.RFCBancos
                Call FilterRowsByName(c)
            ' From here to the end, these selection types have no search routine, so typing
            ' changes nothing for them.
            Case tsgTipoSeleccion.TipoDocumento_Series
            Case tsgTipoSeleccion.TipoContacto_Fijo
            Case tsgTipoSeleccion.ConclusionSeguimiento_Fijo
            Case tsgTipoSeleccion.ConclusionOrdenTrabajo_Fijo
            Case tsgTipoSeleccion.TipoTicketAtencion_Fijo
            Case tsgTipoSeleccion.TipoOrdenTrabajo_Fijo
            Case tsgTipoSeleccion.ConclusionTicketAtencion_Fijo
            Case tsgTipoSeleccion.VentasOrigen
            Case tsgTipoSeleccion.VentasProceso
            Case tsgTipoSeleccion.VentasConclusion
            Case tsgTipoSeleccion.FoliosFiscales
            Case tsgTipoSeleccion.TipoCobertura_Fijo
            Case tsgTipoSeleccion.Empresa
            Case tsgTipoSeleccion.FormatoImpresion_Fijo
            Case tsgTipoSeleccion.DocumentacionEmpresa_Fijo
            Case tsgTipoSeleccion.DocumentacionPersonal_Fijo
            Case tsgTipoSeleccion.DireccionEmpresa
            Case tsgTipoSeleccion.RiesgoPuestoTrabajador
            Case tsgTipoSeleccion.TipoRegimenTrabajador
            Case tsgTipoSeleccion.FormaPagoCliente
        End Select
    End Sub

    ''' <summary>
    ''' Stop then Start resets the interval on each keystroke. The check on _isLoaded keeps text set
    ''' during form setup from starting a search.
    ''' </summary>
    Private Sub RestartSearchTimer(ByVal sender As Object, ByVal e As EventArgs) Handles _searchBox.TextChanged
        If _isLoaded Then
            GetRefreshTimer().Stop()
            GetRefreshTimer().Start()
        End If
    End Sub

    ''' <summary>
    ''' Builds a Collection of celValores from the pick in whichever view is visible, checking tree,
    ''' then list view, then grid, and raises Seleccionados. The form closes afterward only when
    ''' bManejado is still False and CloseOnSelect is True.
    ''' </summary>
    Private Sub ConfirmSelection()
        If GetNavigationTree().Visible Then
            Dim nodo As TreeNode = GetNavigationTree().SelectedNode
            If nodo Is Nothing Then Exit Sub
            ' A Tag of 0 is rejected, and the next check lets only leaf keys through. Substring(0,
            ' 3) throws for a node name shorter than three characters.
            If CLng(nodo.Tag) = 0 Then Exit Sub
            ' el nodo debe de ser hoja y ninguno de los nodos clasificadores
            If nodo.Name.Substring(0, 3) <> ResourceStringDecoder.GetString(1884983861) Then Exit Sub
            Dim dic As New Collection
            Dim celda As New celValores
            With celda
                ' For a tree pick, Valor(2) carries the parent category's Tag, or a fixed string
                ' when the node has no parent.
                .Indice = CLng(nodo.Tag)
                .Valor(1) = nodo.Text
                If Not nodo.Parent Is Nothing Then
                    .Valor(2) = CStr(nodo.Parent.Tag)
                Else
                    .Valor(2) = ResourceStringDecoder.GetString(1884952675)
                End If
            End With
            ' se está seleccionando un elemento
            If Not RemovedIds Is Nothing Then
                ' ReDim Preserve with upper bound Length grows the array by one. For example, a
                ' length of 3 becomes 4 and the new id goes at index 3. The node is then removed
                ' so it cannot be picked twice.
                ReDim Preserve RemovedIds(RemovedIds.Length)
                RemovedIds(RemovedIds.Length - 1) = celda.Indice
                nodo.Parent.Nodes.Remove(nodo)
            End If

            dic.Add(celda)
            celda = Nothing
            Dim bManejado As Boolean = False
            ' The same Collection is cleared after the event returns, so a handler that keeps its
            ' items must copy them during the event.
            RaiseEvent Seleccionados(OwnerId, OwnerControlId, dic, bManejado)
            If bManejado = False Then
                If CloseOnSelect = True Then
                    ' si no está manejado todos los elementos así como si es múltiplee
                    ClosedBySelection = True
                    Me.Close()
                End If
            End If
            dic.Clear()
        ElseIf GetListView().Visible Then
            Dim tabla_lista As ListView = GetListView()
            With tabla_lista
                If .SelectedItems.Count = 0 Then Exit Sub
                Dim dic As New Collection
                Dim m As ListViewItem
                ' Each selected item's Tag is copied field by field into a new celValores, Indice
                ' and Valor(1) to Valor(5), so handlers get copies rather than the list's own Tag
                ' objects.
                For Each m In .SelectedItems
                    Dim celda As New celValores
                    With celda
                        .Indice = CType(m.Tag, celValores).Indice
                        For r As Integer = 1 To 5
                            .Valor(r) = CType(m.Tag, celValores).Valor(r)
                        Next
                    End With
                    dic.Add(celda)
                    celda = Nothing
                Next
                If Not RemovedIds Is Nothing Then
                    Dim i As Integer = 0
                    ' Setting i to -1 after RemoveAt restarts the scan at 0, because removal
                    ' shifts later indexes. For example, with items 1 and 3 selected in five, item
                    ' 1 goes, the scan restarts, the old item 3 now at index 2 goes, and a final
                    ' pass finds nothing left to remove.
                    While i < .Items.Count
                        If .Items(i).Selected Then
                            ReDim Preserve RemovedIds(RemovedIds.Length)
                            RemovedIds(RemovedIds.Length - 1) = CType(.Items(i).Tag, celValores).Indice
                            .Items.RemoveAt(i)
                            i = -1
                        End If
                        i += 1
                    End While
                End If
                Dim bManejado As Boolean = False
                RaiseEvent Seleccionados(OwnerId, OwnerControlId, dic, bManejado)
                If bManejado = False Then
                    If CloseOnSelect = True Then
                        ' si no está manejado todos los elementos así como si es múltiplee
                        ClosedBySelection = True
                        Me.Close()
                    End If
                End If
                dic.Clear()
                ' Selecting the search text lets the next keystroke replace it for a new search.
                GetSearchBox().SelectAll()
            End With
        Else
            ' In the grid, only the first selected row counts. Rows whose Tag is Nothing cannot be
            ' picked.
            If GetResultsGrid().SelectedRows.Count = 0 Then Exit Sub
            If GetResultsGrid().SelectedRows(0).Tag Is Nothing Then Exit Sub
            Dim dic As New Collection
            Dim celda As New celValores
            ' The Tag must be a celValores, or the CType cast throws. The grid pick is not added
            ' to RemovedIds and its row stays in the grid.
            Dim w As celValores = CType(GetResultsGrid().SelectedRows(0).Tag, celValores)
            With celda
                .Indice = w.Indice
                For r As Integer = 1 To 5
                    .Valor(r) = w.Valor(r)
                Next
            End With
            w = Nothing
            dic.Add(celda)
            celda = Nothing
            Dim bManejado As Boolean = False
            RaiseEvent Seleccionados(OwnerId, OwnerControlId, dic, bManejado)
            If bManejado = False Then
                If CloseOnSelect = True Then
                    ' si no está manejado todos los elementos así como si es múltiplee
                    ClosedBySelection = True
                    Me.Close()
                End If
            End If
            dic.Clear()
        End If

    End Sub
#End Region

End Class
