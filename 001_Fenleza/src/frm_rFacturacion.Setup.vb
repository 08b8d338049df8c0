' Builds and restores the screen for a billing report whose layout depends on `_objectType`,
' handling `dcoContraRecibo` and `dcoNotaCredito`. `InitializeReport` sets everything up at load
' stage 0: title, toolbar, command bars, date selector, grid columns, type radio buttons and the
' filter list. It wires `_reportProfile` events to the form's handlers. Choices held in
' `_reportProfile` are pushed back onto the screen by `SyncRadioSelections`. That method runs at
' the end of setup and again from `ReloadLists`, which also refreshes every stored command list.
' `ReloadLists` needs the list fields that stage 0 assigns.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public Class frm_rFacturacion
    Inherits frmDatos

    ''' <summary>
    ''' Only `loadStage` 0 does any work; every other value falls through the `Select` and leaves
    ''' the form untouched. The order matters: `_reportProfile` must exist before the command bars,
    ''' date selector and radio sync that take or read it, and the radio buttons must be created
    ''' before `SyncRadioSelections` can check them.
    ''' </summary>
    Private Sub InitializeReport(loadStage As Long)
        Dim fichasActuales As objFichas.Fichas
        Dim toolBar As ToolStrip
        Dim grid As DataGridView
        Dim index As Integer
        Dim childControl As Control
        Dim tax As celImpuesto
        Dim typeIndex As Integer
        Dim filterTotal As celTotalFiltro
        Dim header As String

        Select Case loadStage
            ' For `dcoNotaCredito` the title uses variant 2 of the same screen message, and the
            ' options for all, yearly and print detail are hidden; `dcoContraRecibo` uses variant
            ' 1 and keeps them visible.
            Case 0
                Select Case _objectType
                    Case dcTipoObjeto.dcoContraRecibo
                        Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661079), 1, String.Empty)

                    Case dcTipoObjeto.dcoNotaCredito
                        Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661079), 2, String.Empty)
                        GetOptionAll().Hide()
                        GetOptionYearly().Hide()
                        GetPrintDetail().Hide()
                End Select

                ' The fichas are read, given one extra button, and written back with
                ' `EstablecerFichas`, so the new button only takes effect through that final call.
                fichasActuales = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, fichasActuales, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(fichasActuales)

                ' The toolbar is filled only when it has no items, so a second stage-0 pass does
                ' not add duplicate buttons or separators.
                If GetToolBar().Items.Count = 0 Then
                    ' Each addition follows the same pattern: fetch the toolbar, add one item,
                    ' then store it back with `SetToolBar`. Keep that pairing if items are added
                    ' or reordered.
                    toolBar = GetToolBar()
                    AppGlobals.AddToolStripSeparator(toolBar, StringTable.GetString(-943663200), String.Empty)
                    SetToolBar(toolBar)

                    toolBar = GetToolBar()
                    AppGlobals.AddToolStripButton(String.Empty, toolBar, StringTable.GetString(-943587137), 33, StringTable.GetString(-943587137), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolBar(toolBar)

                    ' The two object types get the same button caption but a different image index
                    ' (14 or 42) and tooltip.
                    Select Case _objectType
                        Case dcTipoObjeto.dcoContraRecibo
                            toolBar = GetToolBar()
                            AppGlobals.AddToolStripButton(String.Empty, toolBar, StringTable.GetString(-943663910), 14, StringTable.GetString(-943663214), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                            SetToolBar(toolBar)
                        Case dcTipoObjeto.dcoNotaCredito
                            toolBar = GetToolBar()
                            AppGlobals.AddToolStripButton(String.Empty, toolBar, StringTable.GetString(-943663910), 42, StringTable.GetString(-943645498), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                            SetToolBar(toolBar)
                    End Select

                    toolBar = GetToolBar()
                    AppGlobals.AddToolStripSeparator(toolBar, StringTable.GetString(-943639449), String.Empty)
                    SetToolBar(toolBar)

                    toolBar = GetToolBar()
                    AppGlobals.AddToolStripButton(Nombre, toolBar, StringTable.GetString(-943671854), 1, StringTable.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolBar(toolBar)

                    ' Only `dcoContraRecibo` gets this second button after the shared one.
                    If _objectType = dcTipoObjeto.dcoContraRecibo Then
                        toolBar = GetToolBar()
                        AppGlobals.AddToolStripButton(Nombre, toolBar, StringTable.GetString(-943590309), 2, StringTable.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                        SetToolBar(toolBar)
                    End If

                    toolBar = GetToolBar()
                    AppGlobals.AddToolStripSeparator(toolBar, StringTable.GetString(-943682002), String.Empty)
                    SetToolBar(toolBar)

                    toolBar = GetToolBar()
                    AppGlobals.AddToolStripButton(String.Empty, toolBar, StringTable.GetString(-943648226), 15, StringTable.GetString(-943648226), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolBar(toolBar)

                    toolBar = GetToolBar()
                    AppGlobals.AddToolStripSeparator(toolBar, StringTable.GetString(-943671815), String.Empty)
                    SetToolBar(toolBar)

                    AppGlobals.AddReportMenuItems(GetToolBar(), AddressOf BarraBotonClick, String.Empty)

                    toolBar = GetToolBar()
                    AppGlobals.AddToolStripButton(String.Empty, toolBar, StringTable.GetString(-943657894), 31, StringTable.GetString(-943657894), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolBar(toolBar)

                    toolBar = GetToolBar()
                    AppGlobals.AddToolStripSeparator(toolBar, StringTable.GetString(-943587117), String.Empty)
                    SetToolBar(toolBar)

                    toolBar = GetToolBar()
                    ' This button has no click handler and uses 2 as its last argument. The three
                    ' items after it pass this button's text string where earlier items pass an
                    ' empty string, and use 3 instead of 1.
                    AppGlobals.AddToolStripButton(String.Empty, toolBar, StringTable.GetString(-943587102), 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)
                    SetToolBar(toolBar)

                    toolBar = GetToolBar()
                    AppGlobals.AddToolStripButton(String.Empty, toolBar, StringTable.GetString(-943587085), 34, StringTable.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    SetToolBar(toolBar)

                    toolBar = GetToolBar()
                    AppGlobals.AddToolStripSeparator(toolBar, StringTable.GetString(-943586556), StringTable.GetString(-943587102))
                    SetToolBar(toolBar)

                    toolBar = GetToolBar()
                    AppGlobals.AddToolStripButton(String.Empty, toolBar, StringTable.GetString(-943586538), 6, StringTable.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    SetToolBar(toolBar)

                    toolBar = GetToolBar()
                    AppGlobals.AddToolStripButton(String.Empty, toolBar, StringTable.GetString(-943586499), 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    SetToolBar(toolBar)
                End If

                ' A manual index loop is used because setting `Parent` moves a panel out of
                ' `Me.Controls`. That shifts the following controls down one slot.
                index = 0
                While index <= Me.Controls.Count - 1
                    childControl = Me.Controls.Item(index)
                    If TypeOf childControl Is Panel AndAlso childControl.Name.Contains(StringTable.GetString(-943599054)) Then
                        childControl.BackColor = AppGlobals.ColorPalette.FondoMarco
                        childControl.Parent = GetMainPanel()
                        childControl.Hide()
                        childControl.BringToFront()
                        ' The moved panel has left the collection, so stepping back one makes the
                        ' `index += 1` below land on the control that slid into this slot. Without
                        ' it, every panel right after a moved one would be skipped. Example:
                        ' panels at 3 and 4; after moving 3, the old 4 sits at 3 and is examined
                        ' next.
                        index -= 1
                    End If
                    index += 1
                End While

                ' Handlers are attached before `Cargar` and `CargarReporte` run, so any of these
                ' events raised while the profile loads already reach the form.
                _reportProfile = New frmPerfilreporte
                AddHandler _reportProfile.GeneralHabilitado, AddressOf GeneralHabilitado
                AddHandler _reportProfile.CambiarReporte, AddressOf RefreshReportState
                AddHandler _reportProfile.Modificado, AddressOf SetToolStripEnabled

                ' The profile key is `_localizedCaption` followed by the numeric object type, so
                ' each report variant keeps its own stored settings.
                _reportProfile.Cargar(_localizedCaption & _objectType, Empresa, 0)
                _reportProfile.CargarReporte(-Indice)

                GetSearchBox().Cargar(True)

                ' The short `AgregarComando` form takes no handler and returns nothing kept. The
                ' long form returns a list stored in a field so `ReloadLists` can call `Recargar`
                ' on it later.
                With GetCommandBar()
                    .Iniciar(My.Application.Info, Empresa, Nombre, GetMainPanel(), tltAyuda)
                    .AgregarComando(StringTable.GetString(-943672299), 11, 150, String.Empty)
                    .AgregarComando(StringTable.GetString(-943587173), 2, 100, String.Empty)

                    Select Case _objectType
                        Case dcTipoObjeto.dcoContraRecibo
                            ' The selection string wraps two numbers between string-table pieces:
                            ' 208 and 209 here, 306 and 307 for `dcoNotaCredito`.
                            _commandListA = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943702744), 1, tsgTipoSeleccion.tsgSerie, StringTable.GetString(-943549667) & 208 & StringTable.GetString(-943549663) & 209 & StringTable.GetString(-943584243), False, _reportProfile, 100, String.Empty, False)

                        Case dcTipoObjeto.dcoNotaCredito
                            _commandListA = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943702744), 1, tsgTipoSeleccion.tsgSerie, StringTable.GetString(-943549667) & 306 & StringTable.GetString(-943549663) & 307 & StringTable.GetString(-943584243), False, _reportProfile, 100, String.Empty, False)
                    End Select

                    .AgregarComando(StringTable.GetString(-943585393), 8, 120, String.Empty)

                    Select Case _objectType
                        Case dcTipoObjeto.dcoContraRecibo
                            ' This field's list filters by `tsgMoneda` for `dcoContraRecibo` and
                            ' by `tsgNotaCredito` for `dcoNotaCredito`.
                            _commandListExtra = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943620765), 9, tsgTipoSeleccion.tsgMoneda, String.Empty, False, _reportProfile, 100, String.Empty, False)
                        Case dcTipoObjeto.dcoNotaCredito
                            _commandListExtra = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943620765), 9, tsgTipoSeleccion.tsgNotaCredito, String.Empty, False, _reportProfile, 100, String.Empty, False)
                    End Select

                    ' `_commandList` uses `tsgNinguno` and is filled by hand further down from the
                    ' filter grid's columns, not from a standard selection type.
                    _commandList = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943586388), 12, tsgTipoSeleccion.tsgNinguno, String.Empty, False, _reportProfile, 100, String.Empty, False)

                    .AgregarComando(StringTable.GetString(-943597642), 7, 120, String.Empty)
                    ' Deselecting an entry in `_commandList` calls `SetColumnVisibility`, tying
                    ' the entries of this list to the report's column visibility.
                    AddHandler _commandList.UnSeleccionado, AddressOf SetColumnVisibility
                End With

                With GetFooterCommands()
                    .Iniciar(My.Application.Info, Empresa, Nombre, GetMainPanel(), tltAyuda)
                    _commandListB = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943579069), 3, tsgTipoSeleccion.tsgListaPrecios, StringTable.GetString(-943579050), True, _reportProfile, 150, String.Empty, False)
                    _commandListH = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943563700), 10, tsgTipoSeleccion.tsgFPago, String.Empty, False, _reportProfile, 100, String.Empty, False)
                    ' The last argument is True only when `_datosEmpresa.TecnicoAlmacen` equals 1;
                    ' every other list here passes False.
                    _commandListD = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943669230), 13, tsgTipoSeleccion.tsgAlmacen, String.Empty, True, _reportProfile, 100, String.Empty, _datosEmpresa.TecnicoAlmacen = 1)

                    ' These three lists share `tsgInterno` and differ only in caption, index, the
                    ' string passed after the type, and width.
                    _commandListC = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943622084), 4, tsgTipoSeleccion.tsgInterno, StringTable.GetString(-943655258), True, _reportProfile, 120, String.Empty, False)
                    _commandListE = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943667858), 5, tsgTipoSeleccion.tsgInterno, StringTable.GetString(-943655224), True, _reportProfile, 100, String.Empty, False)
                    _commandListF = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943578991), 6, tsgTipoSeleccion.tsgInterno, StringTable.GetString(-943655206), True, _reportProfile, 100, String.Empty, False)
                End With

                GetDatePanel().BackColor = AppGlobals.ColorPalette.FondoMarco

                ' `Iniciar` runs before `Cargar(GetDatePanel())`, so the selector knows the
                ' profile before it builds its controls in the panel.
                GetDateSelector().Iniciar(My.Application.Info, Empresa, _reportProfile, String.Empty, False)
                GetDateSelector().Cargar(GetDatePanel())

                ' `_taxList` is filled with the company's VAT taxes for products. It drives one
                ' grid column per tax just below.
                _taxList = New Collection
                AppGlobals.Connection.CargarImpuestos(_taxList, Empresa, imImpuestos.impIVA, 0, dcTipoObjeto.dcoProducto, String.Empty, String.Empty, False)

                Dim productsTab As TabPage
                productsTab = GetReportTabs().TabPages.Item(StringTable.GetString(-943586056))
                productsTab.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943586072), 1, String.Empty)

                ' Columns are added in display order: a text column, three decimal columns, one
                ' column per tax, then two more decimal columns. Each one is a get/add/set round
                ' trip on the grid, like the toolbar.
                grid = GetDataGrid()
                AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943586371), 0, 200, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvtTexto, 0, String.Empty)
                SetDataGrid(grid)
                grid = GetDataGrid()
                AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943702302), 6, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvtDecimal, _datosEmpresa.DecimalImportesVenta, String.Empty)
                SetDataGrid(grid)
                grid = GetDataGrid()
                AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943681066), 7, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvtDecimal, _datosEmpresa.DecimalImportesVenta, String.Empty)
                SetDataGrid(grid)
                grid = GetDataGrid()
                AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943706536), 8, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvtDecimal, _datosEmpresa.DecimalImportesVenta, String.Empty)
                SetDataGrid(grid)

                ' Each tax column's name is a fixed prefix joined with `tax.Numero`, and
                ' `tax.Nombre` is passed as the last argument. Example: a tax with `Numero` 2
                ' yields the prefix followed by "2"; an empty `_taxList` adds no tax columns.
                For Each tax In _taxList
                    grid = GetDataGrid()
                    AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943707745) & tax.Numero, 0, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvtDecimal, _datosEmpresa.DecimalImportesVenta, tax.Nombre)
                    SetDataGrid(grid)
                Next

                grid = GetDataGrid()
                AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943706520), 11, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvtDecimal, _datosEmpresa.DecimalImportesVenta, String.Empty)
                SetDataGrid(grid)

                grid = GetDataGrid()
                AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943710164), 19, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvtDecimal, _datosEmpresa.DecimalImportesVenta, String.Empty)
                SetDataGrid(grid)

                ' The grid column is looked up by name, so a credit-note report hides a column
                ' already added above.
                If _objectType = dcTipoObjeto.dcoNotaCredito Then
                    GetDataGrid().Columns(StringTable.GetString(-943678907)).Visible = False
                End If

                GetCustomerCode().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _objectType, False, False)
                GetCustomerCode().MostrarRazonSocial = True

                ' Every value from 1 to 1000 is tested, but only the listed values for the current
                ' object type become radio buttons, in ascending order. `dcoContraRecibo` gets
                ' seven and `dcoNotaCredito` four.
                For typeIndex = 1 To 1000
                    Select Case _objectType
                        Case dcTipoObjeto.dcoContraRecibo
                            Select Case typeIndex
                                Case 204, 205, 206, 207, 218, 220, 221
                                    AddTypeRadioButton(CType(typeIndex, dcTipoObjeto))
                            End Select
                        Case dcTipoObjeto.dcoNotaCredito
                            Select Case typeIndex
                                Case 303, 304, 305, 308
                                    AddTypeRadioButton(CType(typeIndex, dcTipoObjeto))
                            End Select
                            ' This runs on every loop pass for `dcoNotaCredito`, hiding the footer
                            ' button whose caption also names `_commandListB`.
                            GetFooterCommands().BotonMostrado(StringTable.GetString(-943579069), False)
                    End Select
                Next

                'Es importante agregar 0 para que lo ponga en activo todos los tipos
                AddTypeRadioButton(dcTipoObjeto.dcoIndefinido)

                ' The radio buttons now exist, so the profile's stored choices can be shown as
                ' checked.
                SyncRadioSelections()

                ' `_filterTabs` is reset here. `GetOrCreateFilterTab` uses it to hold filter tabs,
                ' so it must exist before the call below.
                _filterTabs = New Collection

                With _commandList
                    ' `IniciarCargaManual` and `TerminarCargaManual` bracket the hand-added
                    ' entries, and the temporary filter tab is removed inside that bracket.
                    .IniciarCargaManual()

                    ' A filter tab for `dcoFactura` is created only to read its grid's columns;
                    ' those columns become `_commandList`'s entries.
                    filterTotal = GetOrCreateFilterTab(StringTable.GetString(-943587137), String.Empty, dcTipoObjeto.dcoFactura)

                    ' Columns with an empty header are skipped. Each kept column becomes an entry
                    ' keyed by its grid index. Example: a column at index 4 with header "Total"
                    ' adds entry 4 labelled "Total".
                    For Each column As DataGridViewColumn In filterTotal.Filtro.Columns
                        header = column.HeaderText
                        If header.Length > 0 Then
                            .AgregarElementoManual(CLng(column.Index), header, 0)
                        End If
                    Next

                    ' The tab used as a column template is discarded once its columns have been
                    ' copied.
                    RemoveFilterTabs(True)

                    .TerminarCargaManual()
                End With

                ' For credit notes the same caption's button is hidden on the command bar as well
                ' as in the footer.
                If _objectType = dcTipoObjeto.dcoNotaCredito Then
                    GetCommandBar().BotonMostrado(StringTable.GetString(-943579069), False)
                End If

                ' `AgregarEventos` is given the four radio panels that `SyncRadioSelections` reads
                ' from the profile.
                _reportProfile.AgregarEventos(GetLocationPanel())
                _reportProfile.AgregarEventos(GetSearchPanel())
                _reportProfile.AgregarEventos(GetTypePanel())
                _reportProfile.AgregarEventos(GetExportPanel())
                ' Save state is set to False as the last step, after all the loading above has
                ' run.
                _reportProfile.EstadoGuardar(False)
        End Select

    End Sub


    ''' <summary>
    ''' The fields read here are assigned in `InitializeReport` stage 0, which must have run first.
    ''' `SyncRadioSelections` comes last, so radio checks reflect the profile after every list has
    ''' reloaded.
    ''' </summary>
    Private Sub ReloadLists()
        _commandListA.Recargar()
        _commandListH.Recargar()
        _commandListB.Recargar()
        _commandListC.Recargar()
        _commandListD.Recargar()
        _commandListE.Recargar()
        _commandListF.Recargar()
        _commandListExtra.Recargar()
        GetDateSelector().Recargar()
        _commandList.Recargar()
        SyncRadioSelections()
    End Sub

    ''' <summary>
    ''' Called once per listed type and once with `dcoIndefinido`; each call appends one docked
    ''' button to the type panel.
    ''' </summary>
    Private Sub AddTypeRadioButton(objectType As dcTipoObjeto)
        Dim typeOption As New RadioButton

        With typeOption
            .Dock = DockStyle.Top
            .Height = 21
            .BackColor = Color.White
            .TextAlign = ContentAlignment.BottomLeft
            ' Joining the enum to the string in VB uses its numeric value, so the name ends in the
            ' type number, such as "204".
            .Name = StringTable.GetString(-943694192) & objectType

            ' `dcoIndefinido` gets a system caption; every other type shows its type name.
            If objectType = dcTipoObjeto.dcoIndefinido Then
                .Text = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 36)
            Else
                .Text = AppGlobals.Variables.MostrarTipoObjeto(objectType)
            End If

            ' The tag holds the numeric type, which `SyncRadioSelections` compares against the
            ' profile value.
            .Tag = CLng(objectType)

            GetTypePanel().Controls.Add(typeOption)
            ' With top docking, bringing each new button to the front places it below the earlier
            ' ones, so buttons appear in the order added and the `dcoIndefinido` one ends up last.
            .BringToFront()

            ' `CheckedChanged` fires both when a button becomes checked and when it is unchecked,
            ' so `OnTypeRadioClick` sees both changes.
            AddHandler typeOption.CheckedChanged, AddressOf OnTypeRadioClick

        End With

    End Sub

    ''' <summary>
    ''' Each panel's radio buttons are matched against a profile value read with a default. Only
    ''' matches are set to checked; WinForms then unchecks the other radio buttons in the same
    ''' panel. If no tag matches, the panel keeps its current state.
    ''' </summary>
    Private Sub SyncRadioSelections()
        Dim locationControl As Control
        Dim searchControl As Control
        Dim typeControl As Control

        For Each locationControl In GetLocationPanel().Controls
            If TypeOf locationControl Is RadioButton Then
                If CInt(_reportProfile.LeerValor(StringTable.GetString(-943585778), 1)) = CInt(locationControl.Tag) Then

                    ' The location value defaults to 1 when the profile has none stored.
                    DirectCast(locationControl, RadioButton).Checked = True

                End If
            End If

        Next

        For Each searchControl In GetSearchPanel().Controls
            If TypeOf searchControl Is RadioButton Then
                If CInt(_reportProfile.LeerValor(StringTable.GetString(-943585393), 1)) = CInt(searchControl.Tag) Then

                    DirectCast(searchControl, RadioButton).Checked = True

                End If
            End If

        Next

        For Each typeControl In GetTypePanel().Controls
            If TypeOf typeControl Is RadioButton Then
                ' The type key is read twice, with defaults 204 and 303. A stored value makes both
                ' reads equal; with nothing stored, the button tagged 204 or 303 is checked,
                ' whichever exists for this report.
                If CInt(_reportProfile.LeerValor(StringTable.GetString(-943672299), 204L)) = CInt(typeControl.Tag) Or CInt(_reportProfile.LeerValor(StringTable.GetString(-943672299), 303L)) = CInt(typeControl.Tag) Then
                    DirectCast(typeControl, RadioButton).Checked = True
                End If
            End If
        Next

        For Each exportControl As Control In GetExportPanel().Controls
            ' The export value also defaults to 1.
            If TypeOf exportControl Is RadioButton AndAlso CInt(_reportProfile.LeerValor(StringTable.GetString(-943587267), 1)) = CInt(exportControl.Tag) Then
                DirectCast(exportControl, RadioButton).Checked = True
            End If
        Next

        ' The stored customer index defaults to 0.
        GetCustomerCode().IndiceCliente = CLng(_reportProfile.LeerValor(StringTable.GetString(-943586348), 0))

        ' This toolbar button is visible only when the profile is not in read-only mode.
        AppGlobals.Functions.BotonVisible(GetToolBar(), StringTable.GetString(-943586538), Not _reportProfile.ModoLectura, False)

    End Sub

End Class
