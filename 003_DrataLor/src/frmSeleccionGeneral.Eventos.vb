' Event handlers for a general-purpose selection form whose contents depend on a selection type.
' Cargar stores the caller's arguments and sets list multi-selection from the close-on-select
' flag. It then configures the columns, runs the loader that matches the selection type and
' pre-selects the requested item. It sets _isLoaded last, which releases the focus logic in the
' Activated handler. The window title set at Load reads fields that Cargar assigns. Closing
' disposes the celValores objects held by the combos, grid rows and list items, and raises
' Cancelar unless ClosedBySelection is set.
Imports DrataLor.Estructuras

Partial Public Class frmSeleccionGeneral
    Inherits System.Windows.Forms.Form

    Private Sub OnToolStripItemClick(sender As Object, e As System.EventArgs)

        ' The clicked item's Name is compared with two decoded resource strings: one match closes
        ' the form and the other runs ConfirmSelection. Any other name does nothing, and a sender
        ' that is not a ToolStripItem makes the cast throw.
        Select Case CType(sender, ToolStripItem).Name
            Case ResourceStringDecoder.GetString(1884975441)
                Me.Close()
            Case ResourceStringDecoder.GetString(1884979435)
                ConfirmSelection()
        End Select

    End Sub

    ''' <summary>
    ''' Runs every time the window is activated. It moves focus to whichever
    ''' view is showing and restarts the filter timer.
    ''' </summary>
    Private Sub OnFormActivated(sender As Object, e As System.EventArgs) Handles Me.Activated

        ' Until Cargar sets _isLoaded at its very end, activation does nothing, so focus is never
        ' moved into views that are still being filled.
        If Not _isLoaded Then Exit Sub

        ' Focus goes to the first visible of list view, results grid and navigation tree, in that
        ' order. An empty list hands focus to the search box instead so the user can type a
        ' filter.
        If GetListView().Visible Then
            If GetListView().Items.Count > 0 Then
                AppUtilities.StartFocusTimer(GetListView(), False)

                ' Setting FocusedItem to the row Cargar pre-selected makes keyboard navigation
                ' start from that row rather than from the top.
                If GetListView().SelectedItems.Count > 0 Then
                    GetListView().FocusedItem = GetListView().SelectedItems(0)
                End If

            Else
                AppUtilities.StartFocusTimer(GetSearchBox(), False)
            End If

        ElseIf GetResultsGrid().Visible Then
            Me.Text = String.Empty
            AppUtilities.StartFocusTimer(GetResultsGrid(), False)
        Else
            AppUtilities.StartFocusTimer(GetNavigationTree(), False)
        End If

        ' The search box is reset to _emptyText, which Cargar takes from mCodigoBuscar, but only
        ' while the top panel is shown.
        If GetTopPanel().Visible Then
            GetSearchBox().Text = _emptyText
        End If

        ' Stopping before starting makes the countdown begin again from the full interval, because
        ' calling Start on a WinForms timer that is already running does not reset it.
        GetFilterTimer().Stop()
        GetFilterTimer().Start()

    End Sub

    ''' <summary>
    ''' The form closes here only when _closeRequested has been set, so such a close waits until the
    ''' window loses activation.
    ''' </summary>
    Private Sub OnDeferredClose(sender As Object, e As System.EventArgs) Handles Me.Deactivate

        If Me._closeRequested Then
            Me.Close()
        End If

    End Sub

    Private Sub OnFormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Placement is saved under the same slot number, 1, that ApplyFormLayout uses at Load.
        UiHelpers.SaveFormPlacement(Me, 1)

        ' The image list is detached before the items are cleared below.
        GetListView().SmallImageList = Nothing

        ' Items are taken from the last index so no removal shifts the ones still pending. Every
        ' combo item must be a celValores, or the cast throws before the item is removed.
        While GetColumnsCombo().Items.Count > 0
            CType(GetColumnsCombo().Items(GetColumnsCombo().Items.Count - 1), celValores).Dispose()
            GetColumnsCombo().Items.RemoveAt(GetColumnsCombo().Items.Count - 1)
        End While

        While GetOrderCombo().Items.Count > 0
            CType(GetOrderCombo().Items(GetOrderCombo().Items.Count - 1), celValores).Dispose()
            GetOrderCombo().Items.RemoveAt(GetOrderCombo().Items.Count - 1)
        End While

        ' Each row's celValores tag is disposed before Rows.Clear drops the rows. Rows whose Tag
        ' is Nothing are skipped.
        For Each mRow As DataGridViewRow In GetResultsGrid().Rows
            If mRow.Tag IsNot Nothing Then
                DirectCast(mRow.Tag, celValores).Dispose()
            End If
        Next

        GetResultsGrid().Rows.Clear()

        ' The same dispose-then-clear step is applied to the list items. Items without a tag are
        ' skipped.
        For Each x As Windows.Forms.ListViewItem In GetListView().Items
            If x.Tag IsNot Nothing Then
                DirectCast(x.Tag, celValores).Dispose()
            End If
        Next

        GetListView().Items.Clear()

        ' Escape, the close item and the deferred close all arrive here without ClosedBySelection,
        ' so each is reported to listeners as Cancelar. Abierto is cleared in every case.
        If Not ClosedBySelection Then
            RaiseEvent Cancelar()
        End If

        Abierto = False

    End Sub

    Private Sub OnKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' KeyData includes modifier keys, so Shift+Escape does not equal Keys.Escape and is
        ' ignored. Only a bare Escape closes the form.
        Select Case e.KeyData

            Case Is = Keys.Escape
                Me.Close()

        End Select

    End Sub

    Private Sub OnFormLoad(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Call UiHelpers.ApplyFormLayout(Me, 1, Nombre, False, True, Nothing, True, Nothing)

        ' An empty _activityFilter (from mTituloColumna) builds the title through a message lookup
        ' keyed by Nombre, a decoded key and the selection type as an integer. Otherwise that text
        ' is used verbatim as the title.
        If _activityFilter.Length = 0 Then
            Me.Text = AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884979453), CInt(_selectionType), String.Empty)
        Else
            Me.Text = _activityFilter
        End If

    End Sub

    ''' <summary>
    ''' Decoded on each read; the result is used as the form's key for layout and for the title
    ''' message.
    ''' </summary>
    Public ReadOnly Property Nombre As String
        Get
            Return ResourceStringDecoder.GetString(1884979402)
        End Get
    End Property

    Public Sub Cargar(mTipoSeleccion As Estructuras.tsgTipoSeleccion, mEmpresa As Long, mIndiceOrigen As Long, Seleccionado As Long, Optional mCerrar As Boolean = True, Optional mIndex As Integer = 0, Optional mFiltroGeneral As String = "", Optional mDecimales As Integer = 0, Optional mTituloColumna As String = "", Optional mCodigoBuscar As String = "", Optional mIndiceSaltar As Long() = Nothing, Optional mMostrarInactivos As Boolean = False, Optional mCatalogo As clsIdiomas.Catalogo = Nothing)

        ' mEmpresa is stored as _currentId, mTituloColumna as _activityFilter, mCodigoBuscar as
        ' _emptyText and mIndiceSaltar as RemovedIds. Handlers elsewhere read these fields by
        ' those names.
        _selectionType = mTipoSeleccion
        _catalog = mCatalogo
        _currentId = mEmpresa
        CloseOnSelect = mCerrar
        OwnerControlId = mIndex
        OwnerId = mIndiceOrigen
        _cityFilter = mFiltroGeneral
        _currencyDecimals = mDecimales
        _activityFilter = mTituloColumna
        _emptyText = mCodigoBuscar
        RemovedIds = mIndiceSaltar
        ShowInactive = mMostrarInactivos

        ' A form that stays open after selection lets the list select several items. One that
        ' closes on select allows a single item.
        If Not CloseOnSelect Then
            GetListView().MultiSelect = True
        Else
            GetListView().MultiSelect = False
        End If

        ' Columns are configured before any loader runs, so loaded rows land in the configured
        ' layout.
        ConfigureColumns()

        ' Every loader that takes text is called with an empty filter. Selection types that share
        ' a loader are told apart by its extra argument, for example TipoTicketAtencion passes 1
        ' and TipoTicketAtencion_Fijo passes 2 to FillObjectGrid. A type not listed loads nothing.
        Select Case _selectionType
            Case tsgTipoSeleccion.Ninguno
                FillGrid(String.Empty)
            Case tsgTipoSeleccion.Usuarios
                LoadUsers(String.Empty, False)
            Case tsgTipoSeleccion.UsuariosTodo
                LoadUsers(String.Empty, True)
            Case tsgTipoSeleccion.GruposTrabajo
                AddMatchingEntries(String.Empty)
            ' These three types share LoadConclusions with mode 1. The _Fijo conclusion types and
            ' the three Ventas types further down use mode 2.
            Case tsgTipoSeleccion.TipoActividad, tsgTipoSeleccion.ConclusionOrdenTrabajo, tsgTipoSeleccion.ConclusionTicketAtencion
                LoadConclusions(String.Empty, 1)
            Case tsgTipoSeleccion.Monedas
                LoadCurrencies(String.Empty)
            Case tsgTipoSeleccion.Proveedores
                LoadSuppliers(String.Empty)
            Case tsgTipoSeleccion.Clientes
                FillListView(String.Empty)
            Case tsgTipoSeleccion.TipoUnidad
                ApplySearchFilter(String.Empty)
            Case tsgTipoSeleccion.FactorUnidad
                SearchPrimaryGroup(String.Empty)
            Case tsgTipoSeleccion.Producto_FactorUnidad
                SearchSecondaryGroup(String.Empty)
            Case tsgTipoSeleccion.Productos
                SearchWithDetails(String.Empty)
            Case tsgTipoSeleccion.ProductoCompatible
                LoadRowsForCode(String.Empty)
            Case tsgTipoSeleccion.FormaPago
                SearchByCode(String.Empty)
            Case tsgTipoSeleccion.Almacen_Producto
                SearchByKeyword(String.Empty)
            Case tsgTipoSeleccion.Almacenes
                BuildGroupsAndItems(String.Empty)
            Case tsgTipoSeleccion.ConceptoDocumento
                LoadSelectionItems(String.Empty)
            Case tsgTipoSeleccion.MetodoPago
                LoadCategoryItems(String.Empty)
            Case tsgTipoSeleccion.ClasificacionClientes
                LoadItemsByType(String.Empty, dcTipoObjeto.Cliente)
            Case tsgTipoSeleccion.ClasificacionProducto
                LoadItemsByType(String.Empty, dcTipoObjeto.Producto)
            Case tsgTipoSeleccion.ClasificacionProveedores
                LoadItemsByType(String.Empty, dcTipoObjeto.Proveedor)
            Case tsgTipoSeleccion.TipoDocumento_Series
                LoadGridSimple()
            Case tsgTipoSeleccion.DocumentosPendientes_Cliente
                SearchByDate(String.Empty)
            Case tsgTipoSeleccion.DocumentosPendientes
                SearchItems(String.Empty)
            Case tsgTipoSeleccion.FlujosTrabajo
                SearchByName2(String.Empty)
            Case tsgTipoSeleccion.TipoContacto_Fijo
                ' LoadSelectionItems is called with no second argument for ConceptoDocumento, and
                ' with 1 or 2 for the two TipoContacto variants.
                LoadSelectionItems(String.Empty, 2)
            Case tsgTipoSeleccion.ConclusionSeguimiento_Fijo, tsgTipoSeleccion.ConclusionOrdenTrabajo_Fijo, tsgTipoSeleccion.ConclusionTicketAtencion_Fijo, tsgTipoSeleccion.VentasOrigen, tsgTipoSeleccion.VentasProceso, tsgTipoSeleccion.VentasConclusion
                LoadConclusions(String.Empty, 2)
            Case tsgTipoSeleccion.ConclusionSeguimiento
                LoadFollowUpConclusions(String.Empty)
            Case tsgTipoSeleccion.CuentaCorreo
                LoadRowsForSelection(String.Empty)
            Case tsgTipoSeleccion.CategoriasModelos
                LoadTreeNodes()
            Case tsgTipoSeleccion.ServicioNumeroSerie
                RefreshFilteredList(String.Empty, 1)
            Case tsgTipoSeleccion.ServicioNumeroSerie_Adicionales
                RefreshFilteredList(String.Empty, 2)
            Case tsgTipoSeleccion.Personal
                LoadMatchingItems(String.Empty)
            Case tsgTipoSeleccion.TipoTicketAtencion_Fijo
                FillObjectGrid(String.Empty, dcTipoObjeto.TicketAtencion, 2)
            Case tsgTipoSeleccion.TipoOrdenTrabajo_Fijo
                FillObjectGrid(String.Empty, dcTipoObjeto.OrdenTrabajo, 2)
            Case tsgTipoSeleccion.TipoTicketAtencion
                FillObjectGrid(String.Empty, dcTipoObjeto.TicketAtencion, 1)
            Case tsgTipoSeleccion.TipoOrdenTrabajo
                FillObjectGrid(String.Empty, dcTipoObjeto.OrdenTrabajo, 1)
            Case tsgTipoSeleccion.FormatoImpresion
                PopulateGrid(String.Empty, 1)
            Case tsgTipoSeleccion.FormatoImpresion_Fijo
                PopulateGrid(String.Empty, 2)
            Case tsgTipoSeleccion.Direcciones
                LoadGridOrFilter(String.Empty)
            Case tsgTipoSeleccion.DireccionEmpresa
                LoadGridRows()
            Case tsgTipoSeleccion.FoliosFiscales
                LoadGridConcatenated()
            Case tsgTipoSeleccion.TipoCobertura_Fijo
                PopulateGroupsOrGrid(String.Empty, 2)
            Case tsgTipoSeleccion.TipoCobertura
                PopulateGroupsOrGrid(String.Empty, 1)
            Case tsgTipoSeleccion.Empresa
                LoadGridRows2()
            Case tsgTipoSeleccion.ProductoCompetencia
                FilterRowsById(String.Empty)
            Case tsgTipoSeleccion.TipoContacto
                LoadSelectionItems(String.Empty, 1)
            Case tsgTipoSeleccion.ZonaEstado
                LoadZoneItems(String.Empty, dcTipoObjeto.ZonaEstado)
            Case tsgTipoSeleccion.ZonaCiudad
                LoadZoneItems(String.Empty, dcTipoObjeto.ZonaCiudad)
            Case tsgTipoSeleccion.ZonaColonia
                LoadZoneItems(String.Empty, dcTipoObjeto.ZonaColonia)
            Case tsgTipoSeleccion.TipoContadorNumeroSerie_Adicionales
                LoadItemsOrSearch(String.Empty, 2)
            Case tsgTipoSeleccion.TipoContadorNumeroSerie_Fijo
                LoadItemsOrSearch(String.Empty, 1)
            Case tsgTipoSeleccion.EstadoTicket
                AddCodeEntries(String.Empty)
            Case tsgTipoSeleccion.EstadoOrden
                AddOffsetEntries(String.Empty)
            Case tsgTipoSeleccion.TipoPago
                AddShortEntries(String.Empty)
            Case tsgTipoSeleccion.DocumentacionEmpresa_Fijo
                LoadGridWithDetails()
            Case tsgTipoSeleccion.ActividadesDocumento
                LoadSelectionData(String.Empty)
            Case tsgTipoSeleccion.Ubicacion
                SearchByName(String.Empty)
            Case tsgTipoSeleccion.DocumentacionPersonal_Fijo
                LoadGridSummary()
            Case tsgTipoSeleccion.ImpresoraUsuario
                InitializeGroups(String.Empty)
            Case tsgTipoSeleccion.CatalogoFiscal
                SearchCatalog(String.Empty)
            Case tsgTipoSeleccion.FormaPagoCliente
                FillGridRows()
            Case tsgTipoSeleccion.RFCBancos
                FilterRowsByName(String.Empty)
        End Select

        GetListView()

        ' Only the first item whose celValores.Indice equals Seleccionado is selected and scrolled
        ' into view, and the loop then stops. If no item matches, nothing is selected. Every list
        ' item needs a celValores tag, because Indice is read from each item until a match is
        ' found.
        For Each mItem As Windows.Forms.ListViewItem In GetListView().Items
            If CType(mItem.Tag, celValores).Indice = Seleccionado Then
                mItem.Selected = True
                mItem.EnsureVisible()
                Exit For
            End If
        Next

        ' The refresh timer is stopped and _isLoaded is set last, so the Activated guard opens
        ' only after loading and pre-selection are complete.
        GetRefreshTimer().Stop()
        _isLoaded = True

    End Sub

End Class
