Imports System.Math
Imports DrataLor.Estructuras

Partial Class frm_rEmbarques
    Inherits frmDatos

#Region "Declaraciones"
    'Botones
#End Region

    ''' <summary>
    ''' Only mOpcion = 0 does any work; any other value returns without changes.
    ''' </summary>
    Private Sub InitializeReport(ByVal mOpcion As Long)
        Dim mFichas As objFichas.Fichas
        Dim i As Integer
        Dim mControl As Control
        Dim mTipo As Integer
        Dim mTotal As celTotalFiltro
        Dim mColumna As DataGridViewColumn
        Dim mTitulo As String
        Dim mBarra As ToolStrip
        Dim mGrid As DataGridView

        Select Case mOpcion
            Case 0
                mFichas = ObtenerFichas()
                ' The ficha button is added to a local copy, which is then written back with
                ' EstablecerFichas so the form sees the change.
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)

                ' The toolbar is built only while it is empty, so running this setup again does
                ' not add duplicate buttons. Each step fetches the strip, adds one item through
                ' AppGlobals and writes the strip back with SetToolStrip.
                If GetToolStrip().Items.Count = 0 Then
                    mBarra = GetToolStrip()
                    AppGlobals.AddToolStripSeparator(mBarra, StringTable.GetString(-943663200), String.Empty)
                    SetToolStrip(mBarra)
                    mBarra = GetToolStrip()
                    AppGlobals.AddToolStripButton(String.Empty, mBarra, StringTable.GetString(-943587137), 33, StringTable.GetString(-943587137), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolStrip(mBarra)
                    mBarra = GetToolStrip()
                    AppGlobals.AddToolStripButton(String.Empty, mBarra, StringTable.GetString(-943663910), 14, StringTable.GetString(-943663214), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolStrip(mBarra)
                    mBarra = GetToolStrip()
                    AppGlobals.AddToolStripSeparator(mBarra, StringTable.GetString(-943639449), String.Empty)
                    SetToolStrip(mBarra)
                    mBarra = GetToolStrip()
                    AppGlobals.AddToolStripButton(Nombre, mBarra, StringTable.GetString(-943671854), 1, StringTable.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolStrip(mBarra)
                    mBarra = GetToolStrip()
                    AppGlobals.AddToolStripButton(Nombre, mBarra, StringTable.GetString(-943558120), 2, StringTable.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolStrip(mBarra)
                    mBarra = GetToolStrip()
                    AppGlobals.AddToolStripSeparator(mBarra, StringTable.GetString(-943682002), String.Empty)
                    SetToolStrip(mBarra)
                    mBarra = GetToolStrip()
                    AppGlobals.AddToolStripButton(String.Empty, mBarra, StringTable.GetString(-943648226), 15, StringTable.GetString(-943648226), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolStrip(mBarra)
                    mBarra = GetToolStrip()
                    AppGlobals.AddToolStripSeparator(mBarra, StringTable.GetString(-943671815), String.Empty)
                    SetToolStrip(mBarra)
                    AppGlobals.AddReportMenuItems(GetToolStrip(), AddressOf BarraBotonClick, String.Empty)
                    mBarra = GetToolStrip()
                    AppGlobals.AddToolStripButton(String.Empty, mBarra, StringTable.GetString(-943657894), 31, StringTable.GetString(-943657894), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolStrip(mBarra)
                    mBarra = GetToolStrip()
                    AppGlobals.AddToolStripSeparator(mBarra, StringTable.GetString(-943587117), String.Empty)
                    SetToolStrip(mBarra)
                    mBarra = GetToolStrip()
                    ' This item has no click handler. The items after it pass its text as their
                    ' parent argument, so they are grouped under it.
                    AppGlobals.AddToolStripButton(String.Empty, mBarra, StringTable.GetString(-943587102), 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)
                    SetToolStrip(mBarra)
                    mBarra = GetToolStrip()
                    AppGlobals.AddToolStripButton(String.Empty, mBarra, StringTable.GetString(-943587085), 34, StringTable.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    SetToolStrip(mBarra)
                    mBarra = GetToolStrip()
                    AppGlobals.AddToolStripSeparator(mBarra, StringTable.GetString(-943586556), StringTable.GetString(-943587102))
                    SetToolStrip(mBarra)
                    mBarra = GetToolStrip()
                    AppGlobals.AddToolStripButton(String.Empty, mBarra, StringTable.GetString(-943586538), 6, StringTable.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    SetToolStrip(mBarra)
                    mBarra = GetToolStrip()
                    AppGlobals.AddToolStripButton(String.Empty, mBarra, StringTable.GetString(-943586499), 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    SetToolStrip(mBarra)
                    ' This extra button is added only when the connection's SerieEspecial flag is
                    ' set. Its click is routed to RefreshConsumables in BotonClick.
                    If AppGlobals.Connection.SerieEspecial Then
                        mBarra = GetToolStrip()
                        AppGlobals.AddToolStripButton(Nombre, mBarra, StringTable.GetString(-943558102), 3, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                        SetToolStrip(mBarra)
                    End If
                End If

                ' Setting Parent removes the panel from Me.Controls and shifts the later controls
                ' down one index. The i -= 1 keeps the loop on the same index, so the next control
                ' is not skipped. Example: if the panel at index 2 moves, the control that was at
                ' index 3 is checked next at index 2.
                i = 0
                Do While i <= Me.Controls.Count - 1
                    mControl = Me.Controls(i)
                    If TypeOf mControl Is Panel AndAlso mControl.Name.Contains(StringTable.GetString(-943599054)) Then
                        mControl.BackColor = AppGlobals.ColorPalette.FondoMarco
                        mControl.Parent = GetResultsPanel()
                        mControl.Hide()
                        mControl.BringToFront()
                        i -= 1
                    End If
                    i += 1
                Loop

                ' The handlers are attached before Cargar and CargarReporte, so any events raised
                ' while the profile loads already reach this form.
                _reportProfile = New DrataLor.frmPerfilreporte
                AddHandler _reportProfile.GeneralHabilitado, AddressOf GeneralHabilitado
                AddHandler _reportProfile.CambiarReporte, AddressOf HandleReportResult
                AddHandler _reportProfile.Modificado, AddressOf SetToolbarEnabled
                _reportProfile.Cargar(_reportCode, Empresa, ReportCode)
                _reportProfile.CargarReporte(-Indice)
                GetReportLoaderControl().Cargar(True)

                With GetSecondCommandsControl()
                    .Iniciar(My.Application.Info, Empresa, Nombre, GetResultsPanel(), tltAyuda)
                    .AgregarComando(StringTable.GetString(-943672299), 9, 150, String.Empty)
                    .AgregarComando(StringTable.GetString(-943587173), 1, 100, String.Empty)
                    .AgregarComando(StringTable.GetString(-943585393), 6, 120, String.Empty)
                    ' _commandListH and _commandListF are kept in fields because RefreshLists
                    ' reloads them and the filter-column setup below fills _commandListF by hand.
                    _commandListH = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943620765), 7, tsgTipoSeleccion.TipoOperacion, String.Empty, False, _reportProfile, 100, String.Empty, False)
                    _commandListF = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943586388), 12, tsgTipoSeleccion.Ninguno, String.Empty, False, _reportProfile, 100, String.Empty, False)
                    .AgregarComando(StringTable.GetString(-943597642), 5, 120, String.Empty)
                    ' When an element is deselected in _commandListF, SetColumnVisibility runs.
                    ' The elements of that list are grid column indexes, added further down.
                    AddHandler _commandListF.UnSeleccionado, AddressOf SetColumnVisibility
                End With

                With GetFirstCommandsControl()
                    .Iniciar(My.Application.Info, Empresa, Nombre, GetResultsPanel(), tltAyuda)
                    _commandListD = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943579069), 2, tsgTipoSeleccion.Personal, StringTable.GetString(-943579050), True, _reportProfile, 150, String.Empty, False)
                    _commandListB = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943558096), 3, tsgTipoSeleccion.Personal, StringTable.GetString(-943558056), True, _reportProfile, 180, String.Empty, False)
                    _clientList = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943579036), 10, tsgTipoSeleccion.Personal, StringTable.GetString(-943658445), True, _reportProfile, 150, String.Empty, False)
                    ' The last argument is True only when the company's TecnicoAlmacen setting
                    ' equals 1.
                    _commandListG = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943669230), 11, tsgTipoSeleccion.Almacen, String.Empty, True, _reportProfile, 100, String.Empty, _datosEmpresa.TecnicoAlmacen = 1)
                    _commandListE = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943622084), 4, tsgTipoSeleccion.Ruta, StringTable.GetString(-943655258), True, _reportProfile, 120, String.Empty, False)
                End With

                ' The date panel takes the palette frame colour and is then handed to the date
                ' range control through Cargar.
                GetDateSelectionPanel().BackColor = AppGlobals.ColorPalette.FondoMarco
                GetDateRangeControl().Iniciar(My.Application.Info, Empresa, _reportProfile, String.Empty, False)
                GetDateRangeControl().Cargar(GetDateSelectionPanel())
                GetFilterTabControl().TabPages(StringTable.GetString(-943586056)).Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943586072), 1, String.Empty)

                ' Columns are added in the same get/add/set pattern as the toolbar. Money columns
                ' take their decimals from company data: the second column uses the sales-price
                ' decimals and the other money columns use the sales-amount decimals.
                mGrid = GetShipmentsGrid()
                AppGlobals.AddGridColumn(Nombre, mGrid, StringTable.GetString(-943586371), 0, 200, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Texto, 0, String.Empty)
                SetShipmentsGrid(mGrid)
                mGrid = GetShipmentsGrid()
                AppGlobals.AddGridColumn(Nombre, mGrid, StringTable.GetString(-943681066), 18, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, _datosEmpresa.DecimalPreciosVenta, String.Empty)
                SetShipmentsGrid(mGrid)
                mGrid = GetShipmentsGrid()
                AppGlobals.AddGridColumn(Nombre, mGrid, StringTable.GetString(-943702302), 19, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, _datosEmpresa.DecimalImportesVenta, String.Empty)
                SetShipmentsGrid(mGrid)
                mGrid = GetShipmentsGrid()
                AppGlobals.AddGridColumn(Nombre, mGrid, StringTable.GetString(-943706520), 11, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, _datosEmpresa.DecimalImportesVenta, String.Empty)
                SetShipmentsGrid(mGrid)
                mGrid = GetShipmentsGrid()
                AppGlobals.AddGridColumn(Nombre, mGrid, StringTable.GetString(-943558058), 25, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                SetShipmentsGrid(mGrid)
                mGrid = GetShipmentsGrid()
                AppGlobals.AddGridColumn(Nombre, mGrid, StringTable.GetString(-943558044), 28, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                SetShipmentsGrid(mGrid)
                mGrid = GetShipmentsGrid()
                AppGlobals.AddGridColumn(Nombre, mGrid, StringTable.GetString(-943558027), 32, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                SetShipmentsGrid(mGrid)
                mGrid = GetShipmentsGrid()
                AppGlobals.AddGridColumn(Nombre, mGrid, StringTable.GetString(-943558013), 28, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                SetShipmentsGrid(mGrid)
                mGrid = GetShipmentsGrid()
                AppGlobals.AddGridColumn(Nombre, mGrid, StringTable.GetString(-943558000), 30, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, _datosEmpresa.DecimalImportesVenta, String.Empty)
                SetShipmentsGrid(mGrid)
                mGrid = GetShipmentsGrid()
                AppGlobals.AddGridColumn(Nombre, mGrid, StringTable.GetString(-943557979), 0, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                SetShipmentsGrid(mGrid)
                ' After all columns are added, one of them is hidden by name.
                GetShipmentsGrid().Columns(StringTable.GetString(-943557944)).Visible = False

                GetCustomerCodeControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _objectType, False, False)
                GetCustomerCodeControl().MostrarRazonSocial = True

                ' The loop scans the values 1 to 1000 and adds a radio only for Factura, Remision
                ' and NotaVenta. The radios are therefore created in ascending numeric order of
                ' those enum values.
                For mTipo = 1 To 1000
                    Select Case mTipo
                        Case dcTipoObjeto.Factura, dcTipoObjeto.Remision, dcTipoObjeto.NotaVenta
                            AddObjectTypeRadio(CType(mTipo, dcTipoObjeto))
                    End Select
                Next
                ' Runs after the footer radios exist, so the profile's stored object type can
                ' check one of them.
                SyncRadioSelections()

                ' _filterTabs is reset before a filter tab is built.
                _filterTabs = New Collection
                ' A Factura filter tab is built only to read its grid headers. Each column with a
                ' non-empty header becomes an element of _commandListF, keyed by the column's
                ' index. The tabs are then removed with RemoveFilterTabs(True) before the manual
                ' load is closed.
                With _commandListF
                    .IniciarCargaManual()
                    mTotal = EnsureFilterTab(StringTable.GetString(-943587137), String.Empty, dcTipoObjeto.Factura)
                    For Each mColumna In mTotal.Filtro.Columns
                        mTitulo = mColumna.HeaderText
                        If mTitulo.Length > 0 Then
                            .AgregarElementoManual(mColumna.Index, mTitulo, 0)
                        End If
                    Next
                    RemoveFilterTabs(True)
                    .TerminarCargaManual()
                End With

                ' For report code 1, the three personnel-type buttons are hidden. Their lists are
                ' loaded by hand with only two entries: the -2 entry and the current user's
                ' personnel index and name for this company.
                If ReportCode = 1 Then
                    GetFirstCommandsControl().BotonMostrado(StringTable.GetString(-943579069), False)
                    _commandListD.IniciarCargaManual()
                    _commandListD.AgregarElementoManual(-2, StringTable.GetString(-943557921), 0)
                    _commandListD.AgregarElementoManual(LicenseManager.CurrentUser.IndicePersonal(Empresa), LicenseManager.CurrentUser.Nombre, 0)
                    _commandListD.TerminarCargaManual()
                    GetFirstCommandsControl().BotonMostrado(StringTable.GetString(-943558096), False)
                    _commandListB.IniciarCargaManual()
                    _commandListB.AgregarElementoManual(-2, StringTable.GetString(-943557921), 0)
                    _commandListB.AgregarElementoManual(LicenseManager.CurrentUser.IndicePersonal(Empresa), LicenseManager.CurrentUser.Nombre, 0)
                    _commandListB.TerminarCargaManual()
                    GetFirstCommandsControl().BotonMostrado(StringTable.GetString(-943579036), False)
                    _clientList.IniciarCargaManual()
                    _clientList.AgregarElementoManual(-2, StringTable.GetString(-943557921), 0)
                    _clientList.AgregarElementoManual(LicenseManager.CurrentUser.IndicePersonal(Empresa), LicenseManager.CurrentUser.Nombre, 0)
                    _clientList.TerminarCargaManual()
                End If

                ' The profile is given the detail, date and footer panels, and its save state is
                ' set to False only after all the setup above has finished.
                _reportProfile.AgregarEventos(GetDetailPanel())
                _reportProfile.AgregarEventos(GetDatePanel())
                _reportProfile.AgregarEventos(GetFooterPanel())
                _reportProfile.EstadoGuardar(False)
        End Select
    End Sub

    ''' <summary>
    ''' Reloads every command list and the date control, then runs SyncRadioSelections, with
    ''' _commandListF reloaded last. It uses fields that InitializeReport(0) creates.
    ''' </summary>
    Private Sub RefreshLists()
        _commandListD.Recargar()
        _commandListB.Recargar()
        _clientList.Recargar()
        _commandListE.Recargar()
        _commandListG.Recargar()
        _commandListH.Recargar()
        GetDateRangeControl().Recargar()
        SyncRadioSelections()
        _commandListF.Recargar()
    End Sub

    ''' <summary>
    ''' The radio's Tag holds the object type as a Long, which SyncRadioSelections compares with the
    ''' value stored in the profile. The name is a fixed prefix followed by the numeric type.
    ''' </summary>
    Private Sub AddObjectTypeRadio(ByVal mTipoObjeto As dcTipoObjeto)
        Dim mRadio As New RadioButton
        mRadio.Dock = DockStyle.Top
        mRadio.Height = 21
        mRadio.BackColor = Color.White
        mRadio.TextAlign = ContentAlignment.BottomLeft
        mRadio.Name = StringTable.GetString(-943694192) & CStr(CInt(mTipoObjeto))
        mRadio.Text = AppGlobals.Variables.MostrarTipoObjeto(mTipoObjeto)
        mRadio.Tag = CLng(mTipoObjeto)
        GetFooterPanel().Controls.Add(mRadio)
        ' Each new top-docked radio is brought to the front after Add, so the radios stack in the
        ' order they are added.
        mRadio.BringToFront()
        ' Every change in the checked state, including checks set from code, runs
        ' UpdateButtonStates.
        AddHandler mRadio.CheckedChanged, AddressOf UpdateButtonStates
    End Sub

    ''' <summary>
    ''' For each of the three panels, the radio whose Tag equals the profile value is checked. The
    ''' defaults are 1 for the detail and date panels and 210 for the footer panel. If no Tag
    ''' matches, the current checks are left as they are.
    ''' </summary>
    Private Sub SyncRadioSelections()
        Dim mControl As Control
        Dim mControlFecha As Control

        For Each mControl In GetDetailPanel().Controls
            If TypeOf mControl Is RadioButton Then
                If CInt(_reportProfile.LeerValor(StringTable.GetString(-943585778), 1)) = CInt(mControl.Tag) Then
                    ' Setting Checked on one radio clears the other radios in the same panel.
                    CType(mControl, RadioButton).Checked = True
                End If
            End If
        Next

        For Each mControlFecha In GetDatePanel().Controls
            If TypeOf mControlFecha Is RadioButton Then
                If CInt(_reportProfile.LeerValor(StringTable.GetString(-943585393), 1)) = CInt(mControlFecha.Tag) Then
                    CType(mControlFecha, RadioButton).Checked = True
                End If
            End If
        Next

        For Each mControlPie As Control In GetFooterPanel().Controls
            If TypeOf mControlPie Is RadioButton AndAlso CInt(_reportProfile.LeerValor(StringTable.GetString(-943672299), 210L)) = CInt(mControlPie.Tag) Then
                CType(mControlPie, RadioButton).Checked = True
            End If
        Next

        ' The profile stores the customer index, with a default of 0.
        GetCustomerCodeControl().IndiceCliente = CLng(_reportProfile.LeerValor(StringTable.GetString(-943586348), 0))
        ' The toolbar button whose click calls GuardarReporte is shown only while the profile is
        ' not in read-only mode.
        AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943586538), Not _reportProfile.ModoLectura, False)
    End Sub

    ''' <summary>
    ''' Does nothing once the form is disposed. Otherwise it runs the base handler first, then
    ''' handles the button by name. Names not listed here are left to the base class.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed Then Exit Sub
        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            Case StringTable.GetString(-943648226)
                RefreshShipmentGrid()
            Case StringTable.GetString(-943671854)
                ' Each open or copy action first checks that GetActiveGrid returns a grid, so a
                ' click with no grid available does nothing. The open actions pass True and the
                ' copy and print actions pass False.
                If GetActiveGrid(True) IsNot Nothing Then
                    OpenItemByType(GetActiveGrid(True))
                End If
            Case StringTable.GetString(-943558120)
                If GetActiveGrid(True) IsNot Nothing Then
                    OpenOwnerRecord(GetActiveGrid(True))
                End If
            Case StringTable.GetString(-943663910)
                If GetActiveGrid(True) IsNot Nothing Then
                    OpenRecordOfType(GetActiveGrid(True))
                End If
            Case StringTable.GetString(-943617441)
                If GetActiveGrid(False) IsNot Nothing Then
                    ' The three copy buttons call the same CopiarListado routine and differ only
                    ' in its two Boolean flags: (True, True), (False, False) and (False, True).
                    AppGlobals.Functions.CopiarListado(GetActiveGrid(False), True, True)
                End If
            Case StringTable.GetString(-943617426)
                If GetActiveGrid(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(GetActiveGrid(False), False, False)
                End If
            Case StringTable.GetString(-943617411)
                If GetActiveGrid(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(GetActiveGrid(False), False, True)
                End If
            Case StringTable.GetString(-943657894)
                If GetActiveGrid(False) IsNot Nothing Then
                    PrintReport(GetActiveGrid(False))
                End If
            Case StringTable.GetString(-943587137)
                ' Switches back to the first filter tab.
                GetFilterTabControl().SelectedTab = GetFilterTabControl().TabPages(0)
            Case StringTable.GetString(-943587085)
                _reportProfile.AbrirReporte(Me)
            Case StringTable.GetString(-943586538)
                _reportProfile.GuardarReporte()
            Case StringTable.GetString(-943586499)
                _reportProfile.GuardarComo(Me, True)
            Case StringTable.GetString(-943558102)
                RefreshConsumables()
        End Select
    End Sub

    ''' <summary>
    ''' Clicks on a header row (RowIndex -1) are ignored. Other clicks are routed by the name of the
    ''' clicked column.
    ''' </summary>
    Private Sub OnGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        If e.RowIndex < 0 Then Exit Sub
        Dim mValor As Object
        Dim mClave As String
        Select Case CType(sender, DataGridView).Columns(e.ColumnIndex).Name
            Case StringTable.GetString(-943557905), StringTable.GetString(-943558058), StringTable.GetString(-943557903)
                OpenOwnerRecord(GetActiveGrid(False))
            Case StringTable.GetString(-943692287), StringTable.GetString(-943692250)
                OpenNewRecord(GetActiveGrid(False))
            Case Else
                ' In other columns, a grid whose Tag is 1 opens the clicked item. Any other grid
                ' uses the shipments row's Tag as a key into _filterTabs and selects that filter
                ' tab. Rows with an empty key do nothing.
                If CByte(GetActiveGrid(False).Tag) = 1 Then
                    OpenItemByType(GetActiveGrid(False))
                Else
                    mValor = CStr(GetShipmentsGrid().Rows(e.RowIndex).Tag)
                    If mValor IsNot Nothing Then
                        mClave = CStr(mValor)
                        If mClave.Length = 0 Then Exit Sub
                        GetFilterTabControl().SelectedTab = CType(_filterTabs(mClave), celTotalFiltro).Tab
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Enter opens the item under the active grid's selection. SuppressKeyPress stops the key from
    ''' reaching the control, so a DataGridView does not also move to the next row.
    ''' </summary>
    Private Sub OnEnterKey(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Return
                If GetActiveGrid(True) IsNot Nothing Then
                    OpenItemByType(GetActiveGrid(True))
                End If
                e.SuppressKeyPress = True
        End Select
    End Sub
End Class
