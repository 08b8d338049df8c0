' Sets up and runs a report form that lists order details. InitializeReport(0) builds the toolbar,
' the filter command bars, the date range, the order grid columns and a report profile that stores
' option choices. The profile's events call back into GeneralHabilitado, RunDocumentAction and
' SetButtonsEnabled. RestoreSelections copies stored profile values back into the radio panels and
' series header, and RefreshAll reloads every filter before doing the same. BotonClick routes
' toolbar names to refresh, open, copy, print and profile actions after the base class has handled
' the click, while the grid handlers open or process the selected row.
Imports DrataLor.Estructuras
Imports objFichas.Fichas
Imports DrataLor

Partial Public Class frm_rDetallePedidos
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' For content index 1, puts focus on a grid, then shows the save button if it is hidden, and
    ''' only then lets the base class handle the tab click.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)

        Select Case IndiceContenido

            Case 1
                ' Se asegura que el foco est⿿ donde pueda entrar
                If GetCurrentGrid(False) Is Nothing Then
                    ' When no grid is current yet, the orders grid takes focus so keyboard input
                    ' still has a target.
                    AppGlobals.Functions.DarFoco(GetGridOrders(), False)
                Else
                    AppGlobals.Functions.DarFoco(GetCurrentGrid(False), False)
                End If

        End Select

        ' Checking GuardarVisible first means MostrarGuardar(True) runs only when the button is
        ' actually hidden.
        If Not GuardarVisible Then
            MostrarGuardar(True)
        End If

        Call MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

    End Sub

    ''' <summary>
    ''' Only Cargar = 0 does anything; any other value leaves the form as it is. Order matters here:
    ''' the controls and panels must exist before the profile loads, and the profile must exist
    ''' before the filter commands and RestoreSelections use it.
    ''' </summary>
    Private Sub InitializeReport(ByVal Cargar As Long)

        Select Case Cargar

            Case 0
                ' Carga inicial del formulario solamente
                Select Case _objectType

                    Case dcTipoObjeto.Clientes
                        ' The order type enum is joined into the filter text as its integer value,
                        ' between "CAP (" and a string-table suffix. The supplier branch below
                        ' builds the same filter with the supplier order type.
                        ExtraFilter = "CAP (" & dcTipoObjeto.PedidosClientes & StringTable.GetString(-943576549)
                        _selectedObjectType = dcTipoObjeto.PedidosClientes
                        Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943661079), 1, String.Empty)
                        ' Customer reports hide only the two state radios, while supplier reports
                        ' hide ten print, date, unit, language, sort, export and search options.
                        GetRadioStateInactive().Hide()
                        GetRadioStateActive().Hide()

                    Case dcTipoObjeto.Proveedores
                        ExtraFilter = "CAP (" & dcTipoObjeto.PedidosProveedores & StringTable.GetString(-943576549)
                        _selectedObjectType = dcTipoObjeto.PedidosProveedores
                        Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943661079), 2, String.Empty)
                        GetRadioPrintDraft().Hide()
                        GetRadioDateWeek().Hide()
                        GetRadioDateToday().Hide()
                        GetRadioUnitKg().Hide()
                        GetRadioLangEnglish().Hide()
                        GetRadioSortAmount().Hide()
                        GetRadioExportCsv().Hide()
                        GetRadioDateMonth().Hide()
                        GetRadioSearchName().Hide()
                        GetRadioLangSpanish().Hide()
                End Select

                ' _currentObjectType is checked apart from _objectType, so CSV export is also
                ' hidden for supplier-type reports whatever the main object type is.
                If _currentObjectType = dcTipoObjeto.TiposProveedor Then
                    GetRadioExportCsv().Hide()
                End If

                ' Tabs are fetched, given one button, and written back. The toolbar code below
                ' repeats this get, add, set pattern for every item.
                Dim lFichas As objFichas.Fichas = ObtenerFichas()
                Call AppGlobals.AddToolStripButtonFor(Me.Nombre, lFichas, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(lFichas)

                Dim lToolStrip As ToolStrip
                ' Toolbar items are added only while the main toolbar is empty, so the buttons are
                ' not added a second time if the toolbar already holds items.
                If GetToolStripMain().Items.Count = 0 Then
                    lToolStrip = GetToolStripMain()
                    Call AppGlobals.AddToolStripSeparator(lToolStrip, StringTable.GetString(-943663200), String.Empty)
                    SetToolStripMain(lToolStrip)

                    lToolStrip = GetToolStripMain()
                    Call AppGlobals.AddToolStripButton(String.Empty, lToolStrip, StringTable.GetString(-943587137), 33, StringTable.GetString(-943587137), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolStripMain(lToolStrip)

                    Select Case _objectType

                        Case dcTipoObjeto.Clientes
                            lToolStrip = GetToolStripMain()
                            ' Customers and suppliers get the same button name with different
                            ' icons and tooltips, so BotonClick handles both through one case that
                            ' calls ViewSelected.
                            Call AppGlobals.AddToolStripButton(String.Empty, lToolStrip, StringTable.GetString(-943663910), 14, "Ficheros Adicionales de Cliente", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                            SetToolStripMain(lToolStrip)

                        Case dcTipoObjeto.Proveedores
                            lToolStrip = GetToolStripMain()
                            Call AppGlobals.AddToolStripButton(String.Empty, lToolStrip, StringTable.GetString(-943663910), 42, "Ficheros Adicionales de Proveedor", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                            SetToolStripMain(lToolStrip)

                    End Select

                    lToolStrip = GetToolStripMain()
                    Call AppGlobals.AddToolStripSeparator(lToolStrip, StringTable.GetString(-943639449), String.Empty)
                    SetToolStripMain(lToolStrip)

                    lToolStrip = GetToolStripMain()
                    ' The "Seguir", "Cambios" and "Correo" names added here are the literal cases
                    ' BotonClick matches, to open the document, refresh the report and print it.
                    Call AppGlobals.AddToolStripButton(Me.Nombre, lToolStrip, "Seguir", 1, "Seguir", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolStripMain(lToolStrip)

                    lToolStrip = GetToolStripMain()
                    Call AppGlobals.AddToolStripSeparator(lToolStrip, StringTable.GetString(-943682002), String.Empty)
                    SetToolStripMain(lToolStrip)

                    lToolStrip = GetToolStripMain()
                    Call AppGlobals.AddToolStripButton(String.Empty, lToolStrip, "Cambios", 15, "Cambios", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolStripMain(lToolStrip)

                    lToolStrip = GetToolStripMain()
                    Call AppGlobals.AddToolStripSeparator(lToolStrip, StringTable.GetString(-943671815), String.Empty)
                    SetToolStripMain(lToolStrip)

                    Call AppGlobals.AddReportMenuItems(GetToolStripMain(), AddressOf BarraBotonClick, String.Empty)

                    lToolStrip = GetToolStripMain()
                    Call AppGlobals.AddToolStripButton(String.Empty, lToolStrip, "Correo", 31, "Correo", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolStripMain(lToolStrip)

                    lToolStrip = GetToolStripMain()
                    Call AppGlobals.AddToolStripSeparator(lToolStrip, StringTable.GetString(-943587117), String.Empty)
                    SetToolStripMain(lToolStrip)

                    lToolStrip = GetToolStripMain()
                    ' This button has no click handler. The next items pass its name and level 3,
                    ' naming it as their owner.
                    Call AppGlobals.AddToolStripButton(String.Empty, lToolStrip, "Relaci⿿n", 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)
                    SetToolStripMain(lToolStrip)

                    lToolStrip = GetToolStripMain()
                    Call AppGlobals.AddToolStripButton(String.Empty, lToolStrip, StringTable.GetString(-943587085), 34, StringTable.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, "Relaci⿿n", 3)
                    SetToolStripMain(lToolStrip)

                    lToolStrip = GetToolStripMain()
                    Call AppGlobals.AddToolStripSeparator(lToolStrip, StringTable.GetString(-943586556), "Relaci⿿n")
                    SetToolStripMain(lToolStrip)

                    lToolStrip = GetToolStripMain()
                    Call AppGlobals.AddToolStripButton(String.Empty, lToolStrip, StringTable.GetString(-943586538), 6, StringTable.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, "Relaci⿿n", 3)
                    SetToolStripMain(lToolStrip)

                    lToolStrip = GetToolStripMain()
                    Call AppGlobals.AddToolStripButton(String.Empty, lToolStrip, StringTable.GetString(-943586499), 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, "Relaci⿿n", 3)
                    SetToolStripMain(lToolStrip)

                End If

                Dim lpControl As Control
                Dim ind As Integer = 0
                ' Setting Parent moves a panel out of Me.Controls, and the later controls shift
                ' down one index. Stepping ind back keeps it on the same slot. For example, with
                ' [A, GrX, B], moving GrX at index 1 puts B at index 1, and B is then checked.
                ' Count is read again on each pass.
                Do While ind <= Me.Controls.Count - 1
                    lpControl = Me.Controls(ind)
                    ' String.Contains is ordinal and case-sensitive, so only panels whose names
                    ' hold "Gr" exactly are moved into the print panel, hidden and brought to the
                    ' front.
                    If (TypeOf lpControl Is Panel AndAlso lpControl.Name.Contains("Gr")) Then
                        lpControl.BackColor = AppGlobals.ColorPalette.FondoMarco
                        lpControl.Parent = GetPanelPrint()
                        lpControl.Hide()
                        lpControl.BringToFront()
                        ind -= 1
                    End If
                    ind += 1
                Loop

                'Carga de reportes necesita que los controles est⿿n creados
                _reportProfile = New frmPerfilreporte
                ' Handlers are attached before Cargar and CargarReporte, so any event those calls
                ' raise already reaches the form.
                AddHandler _reportProfile.GeneralHabilitado, AddressOf GeneralHabilitado
                AddHandler _reportProfile.CambiarReporte, AddressOf RunDocumentAction
                AddHandler _reportProfile.Modificado, AddressOf SetButtonsEnabled
                ' The profile key is _reportKey followed by the integer values of both object
                ' types. For example, types 3 and 12 append "312".
                _reportProfile.Cargar(_reportKey & CType(_objectType, Integer) & CType(_currentObjectType, Integer), Empresa, _compactMode)
                ' The negated form index (0 - Indice) selects the report to load.
                _reportProfile.CargarReporte(0 - Me.Indice)
                GetProfileOptions().Cargar(True)

                With GetCommandsSecondary()
                    .Iniciar(My.Application.Info, Empresa, Me.Nombre, GetPanelPrint(), tltAyuda)
                    .AgregarComando(StringTable.GetString(-943587173), 1, 100, String.Empty)
                    ' ClientFilter is created only for customer types and SalesFilter only for
                    ' supplier types. Otherwise they stay Nothing, which is why later code checks
                    ' them before use.
                    Select Case _currentObjectType
                        Case dcTipoObjeto.TiposCliente
                            ClientFilter = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943579069), 2, tsgTipoSeleccion.ClientesProveedores, StringTable.GetString(-943579050), True, _reportProfile, 150, String.Empty, False)
                        Case dcTipoObjeto.TiposProveedor
                            SalesFilter = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943579036), 10, tsgTipoSeleccion.ClientesProveedores, StringTable.GetString(-943658445), True, _reportProfile, 150, String.Empty, False)

                    End Select
                    SelectionFilter = .AgregarComando(AddressOf GeneralHabilitado, "Pedidos", 9, tsgTipoSeleccion.Pedidos, String.Empty, False, _reportProfile, 100, String.Empty, False)
                    .AgregarComando("Documento", 6, 120, String.Empty)
                    ' Deselecting an item in the order selection filter calls SetColumnVisible.
                    AddHandler SelectionFilter.UnSeleccionado, AddressOf SetColumnVisible
                End With

                With GetCommandsControl()
                    .Iniciar(My.Application.Info, Empresa, Me.Nombre, GetPanelPrint(), tltAyuda)
                    ' The last argument is True only when the company's TecnicoAlmacen equals 1.
                    DateFilter = .AgregarComando(AddressOf GeneralHabilitado, "Agente", 11, tsgTipoSeleccion.Personal, String.Empty, True, _reportProfile, 100, String.Empty, _datosEmpresa.TecnicoAlmacen = 1)
                    StatusFilter = .AgregarComando(AddressOf GeneralHabilitado, "Personal", 3, tsgTipoSeleccion.ClientesProveedores_y_Personal, StringTable.GetString(-943655258), True, _reportProfile, 120, String.Empty, False)
                    TypeFilter = .AgregarComando(AddressOf GeneralHabilitado, "Tipos", 4, tsgTipoSeleccion.ClientesProveedores_y_Personal, StringTable.GetString(-943655224), True, _reportProfile, 100, String.Empty, False)
                    SeriesFilter = .AgregarComando(AddressOf GeneralHabilitado, "Importes", 5, tsgTipoSeleccion.ClientesProveedores_y_Personal, StringTable.GetString(-943655206), True, _reportProfile, 100, String.Empty, False)

                    .AgregarComando("Criterios", 8, 120, String.Empty)

                    ' Customers get the Naves selection type and suppliers get NavesObras. For any
                    ' other object type OrderFilter is not assigned here.
                    Select Case _objectType
                        Case dcTipoObjeto.Clientes
                            OrderFilter = .AgregarComando(AddressOf GeneralHabilitado, "Nave", 7, tsgTipoSeleccion.Naves, String.Empty, False, _reportProfile, 100, String.Empty, False)
                        Case dcTipoObjeto.Proveedores
                            OrderFilter = .AgregarComando(AddressOf GeneralHabilitado, "Nave", 7, tsgTipoSeleccion.NavesObras, String.Empty, False, _reportProfile, 100, String.Empty, False)

                    End Select
                End With

                GetPanelToolbar().BackColor = AppGlobals.ColorPalette.FondoMarco

                ' The date range control shares the report profile and is placed in the toolbar
                ' panel, whose background is set just above.
                GetDateRangeControl().Iniciar(My.Application.Info, Empresa, _reportProfile, String.Empty, False)
                GetDateRangeControl().Cargar(GetPanelToolbar())

                ' Sales taxes for products are loaded into a new collection. Each tax becomes one
                ' grid column further down.
                TaxItems = New Collection
                AppGlobals.Connection.CargarImpuestos(TaxItems, Empresa, imImpuestos.imImpuestosVenta, 0, dcTipoObjeto.Productos, String.Empty, String.Empty, False)

                GetTabMain().TabPages("pgLineas").Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "L⿿neas", 1, String.Empty)

                Dim lGrid As DataGridView
                lGrid = GetGridOrders()
                ' Column order: one whole-number column, then three amount columns using the
                ' company's sales decimals, then one column per tax, then a final amount column.
                Call AppGlobals.AddGridColumn(Me.Nombre, lGrid, StringTable.GetString(-943586371), 0, 200, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero, 0, String.Empty)
                SetGridOrders(lGrid)
                lGrid = GetGridOrders()
                Call AppGlobals.AddGridColumn(Me.Nombre, lGrid, StringTable.GetString(-943702302), 5, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero_Decimales2, _datosEmpresa.DecimalImportesVenta, String.Empty)
                SetGridOrders(lGrid)
                lGrid = GetGridOrders()
                Call AppGlobals.AddGridColumn(Me.Nombre, lGrid, StringTable.GetString(-943681066), 15, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero_Decimales2, _datosEmpresa.DecimalImportesVenta, String.Empty)
                SetGridOrders(lGrid)
                lGrid = GetGridOrders()
                Call AppGlobals.AddGridColumn(Me.Nombre, lGrid, StringTable.GetString(-943706536), 6, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero_Decimales2, _datosEmpresa.DecimalImportesVenta, String.Empty)
                SetGridOrders(lGrid)

                Dim lCel As celImpuesto
                For Each lCel In TaxItems
                    lGrid = GetGridOrders()
                    ' Each tax column name is a string-table prefix plus the tax's Numero, and the
                    ' tax's Nombre is passed as the last argument. For example, taxes numbered 1
                    ' and 2 add two columns ending in "1" and "2" before the last amount column.
                    Call AppGlobals.AddGridColumn(Me.Nombre, lGrid, StringTable.GetString(-943707745) & lCel.Numero, 0, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero_Decimales2, _datosEmpresa.DecimalImportesVenta, lCel.Nombre)
                    SetGridOrders(lGrid)
                Next
                lGrid = GetGridOrders()
                Call AppGlobals.AddGridColumn(Me.Nombre, lGrid, StringTable.GetString(-943706520), 7, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero_Decimales2, _datosEmpresa.DecimalImportesVenta, String.Empty)
                SetGridOrders(lGrid)

                ' Or evaluates both sides without short-circuiting, which is harmless here. The
                ' named column is hidden in compact mode or for supplier reports.
                If _compactMode = 1 Or _objectType = dcTipoObjeto.Proveedores Then
                    GetGridOrders().Columns.Item(StringTable.GetString(-943678907)).Visible = False
                End If

                GetSeriesHeader().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _objectType, False, False)
                GetSeriesHeader().MostrarRazonSocial = True

                ' Runs after the profile is loaded and the radio panels are populated, so stored
                ' choices can be applied.
                RestoreSelections()

                ' _filterTotals starts empty. The selection filter is then filled manually from
                ' the columns of the first filter tab, keyed by column index, between
                ' IniciarCargaManual and TerminarCargaManual, with ClearFilters(True) inside that
                ' bracket.
                _filterTotals = New Collection
                With SelectionFilter
                    .IniciarCargaManual()
                    Dim lColel As celTotalFiltro = AddFilterTab(StringTable.GetString(-943587137), String.Empty)
                    Dim lLocolumn As DataGridViewColumn
                    For Each lLocolumn In lColel.Filtro.Columns
                        ' OrElse keeps CLng from running on a missing Tag. Columns tagged -1 and
                        ' columns with empty headers are left out of the filter.
                        If lLocolumn.Tag Is Nothing OrElse CLng(lLocolumn.Tag) <> -1 Then
                            Dim lnombre As String
                            lnombre = lLocolumn.HeaderText
                            If lnombre.Length > 0 Then Call .AgregarElementoManual(lLocolumn.Index, lnombre, 0)
                        End If
                    Next

                    ClearFilters(True)

                    .TerminarCargaManual()
                End With

                ' Suppliers hide the button whose label matches the ClientFilter command.
                If _objectType = dcTipoObjeto.Proveedores Then
                    GetCommandsSecondary().BotonMostrado(StringTable.GetString(-943579069), False)
                End If

                ' Compact mode hides the client and sales buttons and seeds each filter that
                ' exists with one element: the current user's personnel index for this company and
                ' their name.
                If _compactMode = 1 Then
                    GetCommandsSecondary().BotonMostrado(StringTable.GetString(-943579069), False)
                    GetCommandsSecondary().BotonMostrado(StringTable.GetString(-943579036), False)

                    If Me.ClientFilter IsNot Nothing Then
                        With Me.ClientFilter
                            .IniciarCargaManual()
                            .AgregarElementoManual(LicenseManager.CurrentUser.IndicePersonal(Empresa), LicenseManager.CurrentUser.Nombre, 0)
                            .TerminarCargaManual()
                        End With
                    End If

                    If Me.SalesFilter IsNot Nothing Then
                        With Me.SalesFilter
                            .IniciarCargaManual()
                            .AgregarElementoManual(LicenseManager.CurrentUser.IndicePersonal(Empresa), LicenseManager.CurrentUser.Nombre, 0)
                            .TerminarCargaManual()
                        End With
                    End If
                End If

                ' The profile is hooked to the three radio panels that RestoreSelections fills.
                _reportProfile.AgregarEventos(GetPanelNotes())
                _reportProfile.AgregarEventos(GetPanelDates())
                _reportProfile.AgregarEventos(GetPanelCustomer())

                ' Called last, after all the setup changes, so the profile ends with its save
                ' state off.
                _reportProfile.EstadoGuardar(False)

        End Select

    End Sub

    ''' <summary>
    ''' Optional filters are reloaded only if they were created. The rest are reloaded
    ''' unconditionally, then the date range, and finally the stored selections are applied again so
    ''' the radios match the profile after the reload.
    ''' </summary>
    Private Sub RefreshAll()

        If ClientFilter IsNot Nothing Then
            ClientFilter.Recargar()
        End If
        If SalesFilter IsNot Nothing Then
            SalesFilter.Recargar()
        End If
        SelectionFilter.Recargar()
        StatusFilter.Recargar()
        DateFilter.Recargar()
        TypeFilter.Recargar()
        SeriesFilter.Recargar()
        OrderFilter.Recargar()

        GetDateRangeControl().Recargar()

        Call RestoreSelections()

    End Sub

    ''' <summary>
    ''' In each of the three panels, checks the radio whose integer Tag equals the stored value,
    ''' which defaults to 1. For example, a stored 2 checks the radio tagged "2", and with the
    ''' default AutoCheck the other radios in that panel clear.
    ''' </summary>
    Private Sub RestoreSelections()
        Dim x_control As Control

        For Each x_control In GetPanelNotes().Controls
            If TypeOf x_control Is RadioButton Then
                If CInt(_reportProfile.LeerValor(StringTable.GetString(-943585778), 1)) = CInt(x_control.Tag) Then
                    CType(x_control, RadioButton).Checked = True
                End If
            End If
        Next

        For Each x_control In GetPanelDates().Controls
            If TypeOf x_control Is RadioButton Then
                If CInt(_reportProfile.LeerValor(StringTable.GetString(-943587267), 1)) = CInt(x_control.Tag) Then
                    CType(x_control, RadioButton).Checked = True
                End If
            End If
        Next

        For Each x_control In GetPanelCustomer().Controls
            If TypeOf x_control Is RadioButton Then
                If CInt(_reportProfile.LeerValor("Criterios", 1)) = CInt(x_control.Tag) Then
                    CType(x_control, RadioButton).Checked = True
                End If
            End If
        Next

        ' The series header's customer index comes from the profile, defaulting to 0.
        GetSeriesHeader().IndiceCliente = CLng(_reportProfile.LeerValor(StringTable.GetString(-943586348), 0))

        ' The save button is shown only while the profile is not read-only.
        AppGlobals.Functions.BotonVisible(GetToolStripMain(), StringTable.GetString(-943586538), Not _reportProfile.ModoLectura, False)

    End Sub


    ''' <summary>
    ''' Returns at once on a disposed form. Otherwise the base class handles the click first, then
    ''' the name is matched against the cases below in order, and the first match wins.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)

        If Me.IsDisposed Then Exit Sub

        Call MyBase.BotonClick(mNombre, IndiceContenido)

        Select Case mNombre

            Case "Cambios"
                RefreshReport()

            Case "Seguir"
                ' Open and view use GetCurrentGrid(True), while copy and print use
                ' GetCurrentGrid(False). Each does nothing when that call returns Nothing.
                If GetCurrentGrid(True) IsNot Nothing Then
                    OpenSelectedDocument(GetCurrentGrid(True))
                End If

            Case StringTable.GetString(-943663910)
                If GetCurrentGrid(True) IsNot Nothing Then
                    ViewSelected(GetCurrentGrid(True))
                End If

            ' The three copy cases differ only in the two flags passed to CopiarListado: (True,
            ' True), (False, False) and (False, True).
            Case StringTable.GetString(-943617441)
                If GetCurrentGrid(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(GetCurrentGrid(False), True, True)
                End If

            Case StringTable.GetString(-943617426)
                If GetCurrentGrid(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(GetCurrentGrid(False), False, False)
                End If

            Case StringTable.GetString(-943617411)
                If GetCurrentGrid(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(GetCurrentGrid(False), False, True)
                End If

            Case "Correo"
                If GetCurrentGrid(False) IsNot Nothing Then
                    PrintReport(GetCurrentGrid(False))
                End If

            Case StringTable.GetString(-943587137)
                ' Goes back to the first tab page.
                Me.GetTabMain().SelectedTab = Me.GetTabMain().TabPages.Item(0)

            Case StringTable.GetString(-943587085)
                _reportProfile.AbrirReporte(Me)

            Case StringTable.GetString(-943586538)
                _reportProfile.GuardarReporte()

            Case StringTable.GetString(-943586499)
                _reportProfile.GuardarComo(Me, True)

        End Select

    End Sub

    ''' <summary>
    ''' RowIndex is -1 for header clicks, so those are ignored.
    ''' </summary>
    Private Sub OnGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)

        If e.RowIndex >= 0 Then
            Select Case CType(sender, DataGridView).Columns(e.ColumnIndex).Name
                ' Clicking either of these two columns processes the selected row instead of
                ' opening or navigating.
                Case StringTable.GetString(-943692287), StringTable.GetString(-943692250)
                    Call ProcessSelected(GetCurrentGrid(False))
                Case Else
                    ' A grid tagged 1 opens the clicked document. Otherwise the orders grid row's
                    ' Tag is used as a key into _filterTotals, and that entry's tab is selected.
                    If CByte(GetCurrentGrid(False).Tag) = 1 Then
                        Call OpenSelectedDocument(GetCurrentGrid(False))
                    Else

                        Dim lvkObjectLinea As Object
                        Dim sKey As String

                        lvkObjectLinea = CStr(Me.GetGridOrders().Rows.Item(e.RowIndex).Tag)

                        If lvkObjectLinea IsNot Nothing Then
                            sKey = CStr(lvkObjectLinea)
                            ' A row with an empty key has no tab to go to, so the handler stops.
                            If sKey.Length = 0 Then Exit Sub
                            Me.GetTabMain().SelectedTab = CType(_filterTotals.Item(sKey), celTotalFiltro).Tab
                        End If

                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the selected document. SuppressKeyPress also marks the key as handled, so the
    ''' grid does not move to the next row, and this happens even when no grid is current.
    ''' </summary>
    Private Sub OnGridKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            If GetCurrentGrid(True) IsNot Nothing Then
                Call OpenSelectedDocument(GetCurrentGrid(True))
            End If
            e.SuppressKeyPress = True
        End If
    End Sub

End Class
