' Builds the sales-detail report screen on its first load and keeps its controls in step with the
' saved report profile. LoadReportView does the work in order. It sets the caption and subtype for
' plain or remission sales and fills the toolbar once. It moves marked panels into the button
' panel, then creates the report profile and hooks its events. It registers the filter commands,
' adds the grid columns (including one per sales tax), and fills the salesman and column-total
' lists by hand. The _reportProfile object it creates is the shared state: commands, date selector
' and radio panels all receive or read it. So RefreshCommands and SyncRadioSelections only work
' after LoadReportView has run with Modo 0.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objFichas
Partial Public Class frm_rDetalleVentas : Inherits frmDatos

#Region " Métodos para refrescamiento "
    ''' <summary>
    ''' The whole body sits under Modo = 0; any other value returns without touching the form. The
    ''' order of steps matters: _reportProfile must exist before the commands and the date selector
    ''' are started with it, and before SyncRadioSelections reads from it.
    ''' </summary>
    Private Sub LoadReportView(ByVal Modo As Long)
        If Modo = 0 Then
            ' Only these two object types are handled here. For any other _objectType, the
            ' subtype, the title and the caption keep their earlier values. The type-specific
            ' toolbar buttons, CurrencyFilter and ClientFilter are also set only for these two
            ' types.
            Select Case _objectType
                Case dcTipoObjeto.Ventas
                    _objectSubtype = dcTipoObjeto.VentasDetalle
                    ' The title is two table strings joined around the numeric value of the detail
                    ' subtype.
                    _currentTitle = StringTable.GetString(-943576576) & dcTipoObjeto.VentasDetalle & StringTable.GetString(-943576549)
                    Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661079), 1, "")
                Case dcTipoObjeto.VentasRemision
                    _objectSubtype = dcTipoObjeto.VentasRemisionDetalle
                    _currentTitle = StringTable.GetString(-943576576) & dcTipoObjeto.VentasRemisionDetalle & StringTable.GetString(-943576549)
                    Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661079), 2, "")
                    ' For remissions the pending-state and salesman radio buttons are hidden; the
                    ' salesman and personnel commands are hidden later as well.
                    GetRadioEstadoPendiente().Hide() : GetRadioVendedor().Hide()
            End Select
            ' The tab set is read, given one extra button and written back, so the button is
            ' committed to the form before the toolbar work starts.
            Dim fichasActuales As Fichas = ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Nombre, fichasActuales, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), "", 1, Nothing, Nothing, 1)
            EstablecerFichas(fichasActuales)
            ' The toolbar is filled only while it is empty, so a second call with Modo 0 on the
            ' same form does not add the buttons twice. Each addition below follows the same
            ' pattern: fetch the toolbar, add one item, store it back with SetBarraHerramientas,
            ' and fetch it again before the next item.
            If GetBarraHerramientas().Items.Count = 0 Then
                Dim barra As ToolStrip = GetBarraHerramientas()
                AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943663200), "")
                SetBarraHerramientas(barra)
                barra = GetBarraHerramientas()
                AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943587137), 33, StringTable.GetString(-943587137), "", 0, AddressOf BarraBotonClick, "", 1)
                SetBarraHerramientas(barra)
                ' The same button key gets a different image index and tooltip per object type: 14
                ' with one tooltip for sales, 42 with another for remissions.
                Select Case _objectType
                    Case dcTipoObjeto.Ventas
                        barra = GetBarraHerramientas()
                        AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943663910), 14, StringTable.GetString(-943663214), "", 0, AddressOf BarraBotonClick, "", 1)
                        SetBarraHerramientas(barra)
                    Case dcTipoObjeto.VentasRemision
                        barra = GetBarraHerramientas()
                        AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943663910), 42, StringTable.GetString(-943645498), "", 0, AddressOf BarraBotonClick, "", 1)
                        SetBarraHerramientas(barra)
                End Select
                barra = GetBarraHerramientas()
                AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943639449), "")
                SetBarraHerramientas(barra)
                barra = GetBarraHerramientas()
                AppGlobals.AddToolStripButton(Nombre, barra, StringTable.GetString(-943563326), 1, StringTable.GetString(-943671854), "", 0, AddressOf BarraBotonClick, "", 1)
                SetBarraHerramientas(barra)
                If _objectType = dcTipoObjeto.Ventas Then
                    ' Both sales-only buttons are gated by the same permission string against
                    ' Empresa, and the check is evaluated separately for each.
                    If LicenseManager.HasPermission(StringTable.GetString(-943563305), Empresa) Then
                        barra = GetBarraHerramientas()
                        AppGlobals.AddToolStripButton(Nombre, barra, StringTable.GetString(-943563763), 2, "", "", 0, AddressOf BarraBotonClick, "", 1)
                        SetBarraHerramientas(barra)
                    End If
                    If LicenseManager.HasPermission(StringTable.GetString(-943563305), Empresa) Then
                        barra = GetBarraHerramientas()
                        AppGlobals.AddToolStripButton(Nombre, barra, StringTable.GetString(-943563755), 4, "", "", 0, AddressOf BarraBotonClick, "", 1)
                        SetBarraHerramientas(barra)
                    End If
                End If
                barra = GetBarraHerramientas()
                AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943682002), "")
                SetBarraHerramientas(barra)
                barra = GetBarraHerramientas()
                AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943648226), 15, StringTable.GetString(-943648226), "", 0, AddressOf BarraBotonClick, "", 1)
                SetBarraHerramientas(barra)
                barra = GetBarraHerramientas()
                AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943671815), "")
                SetBarraHerramientas(barra)
                ' Report menu items are added through a single call rather than the
                ' fetch-add-store pattern.
                AppGlobals.AddReportMenuItems(GetBarraHerramientas(), AddressOf BarraBotonClick, "")
                barra = GetBarraHerramientas()
                AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943657894), 31, StringTable.GetString(-943657894), "", 0, AddressOf BarraBotonClick, "", 1)
                SetBarraHerramientas(barra)
                barra = GetBarraHerramientas()
                AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943587117), "")
                SetBarraHerramientas(barra)
                barra = GetBarraHerramientas()
                ' This button has no click handler and passes 2 as its last argument. The next
                ' three items pass this button's key as their parent argument and 3 as their last
                ' argument.
                AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943587102), 51, "", "", 0, Nothing, "", 2)
                SetBarraHerramientas(barra)
                barra = GetBarraHerramientas()
                AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943587085), 34, StringTable.GetString(-943682526), "", 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                SetBarraHerramientas(barra)
                barra = GetBarraHerramientas()
                AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943586556), StringTable.GetString(-943587102))
                SetBarraHerramientas(barra)
                barra = GetBarraHerramientas()
                AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943586538), 6, StringTable.GetString(-943681577), "", 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                SetBarraHerramientas(barra)
                barra = GetBarraHerramientas()
                AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943586499), 35, "", "", 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                SetBarraHerramientas(barra)
            End If
            ' A manual index loop is used because setting Parent removes the control from
            ' Me.Controls and shifts later controls down one place. Decrementing i makes the same
            ' index be checked again. For example, with Controls holding [A, matching panel, B],
            ' moving the panel at index 1 puts B at index 1, and i goes 1 to 0 to 1 so B is still
            ' examined.
            Dim i As Integer = 0
            While i <= Me.Controls.Count - 1
                Dim ctl As Control = Me.Controls(i)
                If TypeOf ctl Is Panel AndAlso ctl.Name.Contains(StringTable.GetString(-943599054)) Then
                    ctl.BackColor = AppGlobals.ColorPalette.FondoMarco
                    ctl.Parent = GetPanelBotones()
                    ctl.Hide()
                    ctl.BringToFront()
                    i -= 1
                End If
                i += 1
            End While
            ' The profile is loaded under a key made from _profilePrefix plus the integer object
            ' type, so sales and remission details keep separate saved settings. Its three events
            ' drive GeneralHabilitado, ApplyReportAction and SetToolbarButtonEnabled.
            _reportProfile = New frmPerfilreporte()
            AddHandler _reportProfile.GeneralHabilitado, AddressOf GeneralHabilitado
            AddHandler _reportProfile.CambiarReporte, AddressOf ApplyReportAction
            AddHandler _reportProfile.Modificado, AddressOf SetToolbarButtonEnabled
            _reportProfile.Cargar(_profilePrefix & CInt(_objectType), Empresa, NivelOpcion)
            ' The report is loaded by the negated Indice.
            _reportProfile.CargarReporte(-Indice)
            GetBuscadorVentas().Cargar(True)
            With GetComandosPrincipales()
                .Iniciar(My.Application.Info, Empresa, Nombre, GetPanelBotones(), tltAyuda)
                .AgregarComando(StringTable.GetString(-943587173), 2, 100, "")
                Select Case _objectType
                    Case dcTipoObjeto.Ventas
                        ' The currency command's text argument embeds 208 for sales and 306 for
                        ' remissions between two table strings. Every filter command here is built
                        ' with _reportProfile, which it receives at creation.
                        CurrencyFilter = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943702744), 1, tsgTipoSeleccion.Monedas, StringTable.GetString(-943563715) & 208 & StringTable.GetString(-943718069), False, _reportProfile, 100, "", False)
                    Case dcTipoObjeto.VentasRemision
                        CurrencyFilter = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943702744), 1, tsgTipoSeleccion.Monedas, StringTable.GetString(-943563715) & 306 & StringTable.GetString(-943718069), False, _reportProfile, 100, "", False)
                End Select
                DocumentFilter = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943563700), 9, tsgTipoSeleccion.Documentos, "", False, _reportProfile, 100, "", False)
                ' The command kept in _printCommandList uses the Personal selection type and width
                ' 150. When NivelOpcion is 1 it is refilled by hand with just the current user.
                _printCommandList = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943579069), 3, tsgTipoSeleccion.Personal, StringTable.GetString(-943579050), True, _reportProfile, 150, "", False)
                ' The command kept in _closeCommandList has no selection source of its own; it is
                ' filled by hand below with grid column headers. Unselecting an entry in it raises
                ' UnSeleccionado, which runs ApplyColumnVisibility.
                _closeCommandList = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943586388), 12, tsgTipoSeleccion.Ninguna, "", False, _reportProfile, 100, "", False)
                .AgregarComando(StringTable.GetString(-943597642), 7, 120, "")
                AddHandler Me._closeCommandList.UnSeleccionado, AddressOf ApplyColumnVisibility
            End With
            With GetComandosSecundarios()
                .Iniciar(My.Application.Info, Empresa, Nombre, GetPanelBotones(), tltAyuda)
                ' The salesman command is the only one created without a GeneralHabilitado
                ' callback; its entries come from the query loaded by hand further down.
                SalesmanFilter = .AgregarComando(Nothing, StringTable.GetString(-943563683), 10, tsgTipoSeleccion.Ninguna, "", False, _reportProfile, 120, "", False)
                ' The last argument is True only when the company data has TecnicoAlmacen = 1.
                ProductFilter = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943669230), 13, tsgTipoSeleccion.Productos, "", True, _reportProfile, 100, "", _datosEmpresa.TecnicoAlmacen = 1)
                BranchFilter = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943622084), 4, tsgTipoSeleccion.Clasificaciones, StringTable.GetString(-943655258), True, _reportProfile, 120, "", False)
                LineFilter = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943667858), 5, tsgTipoSeleccion.Clasificaciones, StringTable.GetString(-943655224), True, _reportProfile, 100, "", False)
                ZoneFilter = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943578991), 6, tsgTipoSeleccion.Clasificaciones, StringTable.GetString(-943655206), True, _reportProfile, 100, "", False)
                .AgregarComando(StringTable.GetString(-943585393), 11, 120, "")
                Select Case _objectType
                    Case dcTipoObjeto.Ventas
                        ClientFilter = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943620765), 8, tsgTipoSeleccion.Clientes, "", False, _reportProfile, 100, "", False)
                    Case dcTipoObjeto.VentasRemision
                        ClientFilter = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943620765), 8, tsgTipoSeleccion.ClientesRemision, "", False, _reportProfile, 100, "", False)
                End Select
            End With
            GetPanelFecha().BackColor = AppGlobals.ColorPalette.FondoMarco
            ' Iniciar receives the profile before Cargar places the selector in the date panel.
            GetSelectorFecha().Iniciar(My.Application.Info, Empresa, _reportProfile, "", False)
            GetSelectorFecha().Cargar(GetPanelFecha())
            ' Sales taxes are loaded into a fresh Collection on each run, and each tax becomes one
            ' grid column. Column order is: the fixed columns, then one column per tax, then the
            ' total-type column, then the four sales-only columns. With two configured taxes the
            ' grid gets 5 + 2 columns for remissions and 9 + 2 for sales.
            _taxes = New Collection()
            AppGlobals.Connection.CargarImpuestos(_taxes, Empresa, imImpuestos.Ventas, 0, dcTipoObjeto.Productos, "", "", False)
            GetTabsDetalle().TabPages(StringTable.GetString(-943586056)).Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943586072), 1, "")
            Dim grid As DataGridView = GetGridVentas()
            AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943586371), 0, 200, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Texto, 0, "")
            SetGridVentas(grid)
            grid = GetGridVentas()
            AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943702302), 6, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, _datosEmpresa.DecimalImportesVenta, "")
            SetGridVentas(grid)
            grid = GetGridVentas()
            AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943681066), 7, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, _datosEmpresa.DecimalImportesVenta, "")
            SetGridVentas(grid)
            grid = GetGridVentas()
            AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943706536), 8, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, _datosEmpresa.DecimalImportesVenta, "")
            SetGridVentas(grid)
            For Each impuesto As celImpuesto In _taxes
                grid = GetGridVentas()
                ' Each tax column's name is a table string followed by the tax number, and the tax
                ' name is passed as the last argument.
                AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943707745) & impuesto.Numero, 0, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, _datosEmpresa.DecimalImportesVenta, impuesto.Nombre)
                SetGridVentas(grid)
            Next
            grid = GetGridVentas()
            AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943706520), 11, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, _datosEmpresa.DecimalImportesVenta, "")
            SetGridVentas(grid)
            If _objectType = dcTipoObjeto.Ventas Then
                grid = GetGridVentas()
                AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943706549), 21, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, _datosEmpresa.DecimalImportesVenta, "")
                SetGridVentas(grid)
                grid = GetGridVentas()
                AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943563680), 15, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, _datosEmpresa.DecimalImportesVenta, "")
                SetGridVentas(grid)
                grid = GetGridVentas()
                AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943563649), 16, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Porcentaje, _datosEmpresa.DecimalImportesVenta, "")
                SetGridVentas(grid)
                grid = GetGridVentas()
                AppGlobals.AddGridColumn(Nombre, grid, StringTable.GetString(-943563635), 17, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, _datosEmpresa.DecimalImportesVenta, "")
                SetGridVentas(grid)
            End If
            ' Or evaluates both sides. The first column is hidden at option level 1 or for
            ' remissions; the other two are hidden only when the object is plain sales.
            If NivelOpcion = 1 Or _objectType = dcTipoObjeto.VentasRemision Then
                GetGridVentas().Columns(StringTable.GetString(-943678907)).Visible = False
                If _objectType = dcTipoObjeto.Ventas Then
                    GetGridVentas().Columns(StringTable.GetString(-943563622)).Visible = False
                    GetGridVentas().Columns(StringTable.GetString(-943563607)).Visible = False
                End If
            End If
            GetSelectorClientes().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _objectType, False, False)
            GetSelectorClientes().MostrarRazonSocial = True
            ' Rows from the per-company query are turned into grouped entries. A leading group and
            ' an element with id -1 are added first. Each distinct classification value then opens
            ' a group the first time it appears, tracked by key in clasificaciones. Every row then
            ' adds an element with its id, its name and its classification. For example, rows with
            ' classifications 3, 3 and 5 give two new groups and three elements.
            Using tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943563609) & Empresa, True)
                With Me.SalesmanFilter
                    .IniciarCargaManual()
                    .AgregarGrupoManual(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 36), StringTable.GetString(-943563555))
                    .AgregarElementoManual(-1, AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 36), -1)
                    Dim clasificaciones As Collection = New Collection()
                    For Each fila As DataRow In tabla.Rows
                        ' VB Collection.Contains checks by key, so the classification is stored
                        ' under its string form and tested the same way.
                        If Not clasificaciones.Contains(CStr(fila(StringTable.GetString(-943716875)))) Then
                            Dim indiceClasificacion As Long = CLng(fila(StringTable.GetString(-943716875)))
                            clasificaciones.Add(indiceClasificacion, CStr(fila(StringTable.GetString(-943716875))))
                            .AgregarGrupoManual(AppGlobals.Variables.MostrarNombreClasificacion(AppGlobals.Connection, CLng(fila(StringTable.GetString(-943716875)))), StringTable.GetString(-943563561) & CStr(fila(StringTable.GetString(-943716875))))
                        End If
                        .AgregarElementoManual(CLng(fila(StringTable.GetString(-943717056))), CStr(fila(StringTable.GetString(-943716409))), CLng(fila(StringTable.GetString(-943716875))))
                    Next
                    clasificaciones.Clear()
                    .TerminarCargaManual()
                End With
            End Using
            ' Radios are set from the profile before the total-column list is built.
            SyncRadioSelections()
            ' FilterTotals starts empty on each load.
            FilterTotals = New Collection()
            With Me._closeCommandList
                .IniciarCargaManual()
                ' A total filter is created only so its columns can be listed. A column is offered
                ' when its Tag is Nothing or not -1 and its header text is not empty. Its grid
                ' index becomes the element id. OrElse keeps CLng from running on a Nothing Tag.
                ' RemoveTotalFilters(True) runs before the load is closed.
                Dim totalFiltro As celTotalFiltro = CreateTotalFilter(StringTable.GetString(-943587137), "")
                For Each columna As DataGridViewColumn In totalFiltro.Filtro.Columns
                    If columna.Tag Is Nothing OrElse CLng(columna.Tag) <> -1 Then
                        Dim encabezado As String = columna.HeaderText
                        If encabezado.Length > 0 Then
                            .AgregarElementoManual(columna.Index, encabezado, 0)
                        End If
                    End If
                Next
                RemoveTotalFilters(True)
                .TerminarCargaManual()
            End With
            ' For remissions the personnel and salesman command buttons are hidden.
            If _objectType = dcTipoObjeto.VentasRemision Then
                GetComandosPrincipales().BotonMostrado(StringTable.GetString(-943579069), False)
                GetComandosSecundarios().BotonMostrado(StringTable.GetString(-943563683), False)
            End If
            ' At option level 1 the personnel button is hidden and its list holds only the current
            ' user's personnel index for Empresa. The two permission-gated toolbar buttons are
            ' also hidden.
            If NivelOpcion = 1 Then
                GetComandosPrincipales().BotonMostrado(StringTable.GetString(-943579069), False)
                _printCommandList.IniciarCargaManual()
                _printCommandList.AgregarElementoManual(LicenseManager.CurrentUser.IndicePersonal(Empresa), LicenseManager.CurrentUser.Nombre, 0)
                _printCommandList.TerminarCargaManual()
                AppGlobals.Functions.BotonVisible(GetBarraHerramientas(), StringTable.GetString(-943563763), False, True)
                AppGlobals.Functions.BotonVisible(GetBarraHerramientas(), StringTable.GetString(-943563755), False, True)
            End If
            ' The profile receives the three radio panels so it can follow their changes.
            ' EstadoGuardar(False) comes last, after every control has been loaded from the
            ' profile.
            _reportProfile.AgregarEventos(GetPanelOrden())
            _reportProfile.AgregarEventos(GetPanelOpciones())
            _reportProfile.AgregarEventos(GetPanelTipoObjeto())
            _reportProfile.EstadoGuardar(False)
        End If
    End Sub

    ''' <summary>
    ''' Reloads every filter command and the date selector from their profile values, then re-checks
    ''' the radios. It uses fields assigned only by LoadReportView with Modo 0, so it must not run
    ''' before that.
    ''' </summary>
    Private Sub RefreshCommands()
        Me.CurrencyFilter.Recargar()
        Me.DocumentFilter.Recargar()
        Me._printCommandList.Recargar()
        Me._closeCommandList.Recargar()
        Me.SalesmanFilter.Recargar()
        Me.BranchFilter.Recargar()
        Me.ProductFilter.Recargar()
        Me.LineFilter.Recargar()
        Me.ZoneFilter.Recargar()
        Me.ClientFilter.Recargar()
        GetSelectorFecha().Recargar()
        SyncRadioSelections()
    End Sub

    ''' <summary>
    ''' For each of the three radio panels, the radio whose numeric Tag equals the stored profile
    ''' value (default 1) is checked. For example, a stored 2 checks the radio tagged 2. If no Tag
    ''' matches, the panel's current selection stays. Every RadioButton's Tag must convert with
    ''' CInt.
    ''' </summary>
    Private Sub SyncRadioSelections()
        For Each objCtrl As Control In GetPanelOrden().Controls
            If TypeOf objCtrl Is RadioButton Then
                If CInt(Me._reportProfile.LeerValor(StringTable.GetString(-943585778), 1)) = CInt(objCtrl.Tag) Then
                    CType(objCtrl, RadioButton).Checked = True
                End If
            End If
        Next

        For Each objCtrl As Control In GetPanelOpciones().Controls
            If TypeOf objCtrl Is RadioButton Then
                If CInt(Me._reportProfile.LeerValor(StringTable.GetString(-943587267), 1)) = CInt(objCtrl.Tag) Then
                    CType(objCtrl, RadioButton).Checked = True
                End If
            End If
        Next

        For Each objCtrl As Control In GetPanelTipoObjeto().Controls
            If TypeOf objCtrl Is RadioButton Then
                ' The type panel reads the same table string that labels the secondary command
                ' added before the client filter.
                If CInt(Me._reportProfile.LeerValor(StringTable.GetString(-943585393), 1)) = CInt(objCtrl.Tag) Then
                    CType(objCtrl, RadioButton).Checked = True
                End If
            End If
        Next

        ' The client selector gets the stored client index, with 0 when none is saved.
        GetSelectorClientes().IndiceCliente = CLng(Me._reportProfile.LeerValor(StringTable.GetString(-943586348), 0))
        ' This toolbar button is shown only when the profile is not in read-only mode, so
        ' SyncRadioSelections also updates it after every reload.
        AppGlobals.Functions.BotonVisible(GetBarraHerramientas(), StringTable.GetString(-943586538), Not Me._reportProfile.ModoLectura, False)
    End Sub


#End Region


End Class
