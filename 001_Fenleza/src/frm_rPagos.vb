' Runs a configurable report over the documents of either clients or suppliers, with every option
' kept in a saved report profile (mReporte). Cargar sets the object type and calls
' CargarInterface, which builds the toolbar, the command-bar selection lists, the option panels
' and the summary grid, then restores saved options into the controls. TraerPedidos reads those
' options back from mReporte, builds one SQL query, and spreads the returned rows into per-group
' result tabs (celTotalFiltro) held in mLineas under their group key. After that it fills totals
' and, for most groupings, a combined summary tab. Result state lives in mLineas and the mLast*
' fields, and BorrarPrincipal unhooks and disposes everything CargarInterface created.
Imports DrataLor
Imports objFichas

''' <summary>
''' The form runs in Cliente or Proveedor mode, taken from mTipoObjeto. The filters, toolbar icons,
''' grid columns and detail forms all branch on that mode.
''' </summary>
Public Class frm_rPagos
#Region " Declaraciones "

    ''' <summary>
    ''' Filled by AppGlobals.Connection.CargarImpuestos during CargarInterface and emptied in
    ''' BorrarPrincipal.
    ''' </summary>
    Private mRecibos As Collection
    ''' <summary>
    ''' Selection list whose FiltroSeleccionado fragment is appended to the main query. Its filter
    ''' fragment differs between Cliente and Proveedor mode.
    ''' </summary>
    Private mPagos As ocxListaComando
    ''' <summary>
    ''' Selection list over the document type codes in mFiltroTipos. Its FiltroSeleccionado fragment
    ''' narrows the main query.
    ''' </summary>
    Private mCobros As ocxListaComando
    ''' <summary>
    ''' Series selection list. Its button is hidden in Proveedor mode, but its filter fragment is
    ''' still appended to the query.
    ''' </summary>
    Private mComision As ocxListaComando
    ''' <summary>
    ''' Selection list used to build the group subquery and union in TraerPedidos. That subquery is
    ''' added only when Seleccionado(-1) returns False.
    ''' </summary>
    Private mProductosServicios As ocxListaComando
    ''' <summary>
    ''' Collection of celTotalFiltro result tabs, keyed by group key with spaces turned into
    ''' underscores. The Revisado flag on each item marks whether the current run of TraerPedidos
    ''' touched it.
    ''' </summary>
    Private mLineas As Collection
    ''' <summary>
    ''' The mLast* fields hold the options of the previous TraerPedidos run. Any difference from the
    ''' current options causes all tabs to be discarded instead of reused.
    ''' </summary>
    Private mLastAgrupar As Integer
    Private mLastFechaInicial As Date
    Private mLastFechaFinal As Date
    Private mLastMovimientos As Integer
    Private mLastTipoFecha As Integer
    ''' <summary>
    ''' Set from the mTipoCliente argument in Cargar. Values other than Cliente or Proveedor leave
    ''' mFiltroTipos empty and skip the mode-specific setup.
    ''' </summary>
    Private mTipoObjeto As Estructuras.dcTipoObjeto
    ''' <summary>
    ''' Parenthesised list of document type codes for the current mode, built in CargarInterface. It
    ''' is used both as the mCobros list source and as the movement filter when the movement option
    ''' is 1.
    ''' </summary>
    Private mFiltroTipos As String = String.Empty
    Private mLastCliente As Integer
    ''' <summary>
    ''' Report profile that stores and returns every option, such as grouping, date type and client,
    ''' via LeerValor and GuardarValor. It is created in CargarInterface and must exist before
    ''' Cargar writes its name into the header.
    ''' </summary>
    Private mReporte As frmPerfilreporte
    ''' <summary>
    ''' Column-visibility list. Each entry's Tag is a column index in the tab grids, which Cuenta
    ''' and ColumnaSeleccionada use to show or hide that column.
    ''' </summary>
    Private mColumnas As ocxListaComando
    ''' <summary>
    ''' Joined with the integer value of mTipoObjeto to form the profile key, so client and supplier
    ''' reports are saved under separate keys.
    ''' </summary>
    Private mPrefijoReporte As String = StringTable.GetString(-943537762)

#End Region

    ''' <summary>
    ''' Base loading runs first, then mTipoObjeto is set, because every branch in CargarInterface
    ''' depends on it. The header is filled only after CargarInterface, since it reads
    ''' mReporte.NombreReporte and mReporte is created there.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoCliente As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mTipoCliente, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        mTipoObjeto = CType(mTipoCliente, Estructuras.dcTipoObjeto)
        CargarInterface(0)
        TerminarCarga(False)
        '------------------------------------------------------------------------------------------------------------------------------------------------------
        ObtenerPanelCabecera().Height = 65
        ' The header panel is resized and rebuilt before the report name is written into one of
        ' its child controls.
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)
        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), StringTable.GetString(-943628425), mReporte.NombreReporte, 0)

        OcultarConfig()

    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return StringTable.GetString(-943538096)
        End Get
    End Property

    ''' <summary>
    ''' When the content with index 1 is chosen, focus goes to the current tab's grid, or to the
    ''' summary grid if the tab has no controls. The save button is shown if hidden, and then the
    ''' base handler runs with the same Cancelar flag.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Select Case IndiceContenido
            Case 1
                If tcfLista(False) Is Nothing Then
                    AppGlobals.Functions.DarFoco(GridResultados, False)
                Else
                    AppGlobals.Functions.DarFoco(tcfLista(False), False)
                End If
        End Select

        If GuardarVisible = False Then
            MostrarGuardar(True)
        End If

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    ''' <summary>
    ''' Only mBoton 0 is handled, and it performs the full one-time build of the form. Within it,
    ''' the report profile must be loaded before the command lists, date selector and option
    ''' controls, because all of them read from or register with mReporte.
    ''' </summary>
    Private Sub CargarInterface(ByVal mBoton As Long)
        Select Case mBoton
            Case 0
                Select Case mTipoObjeto
                    Case Estructuras.dcTipoObjeto.Cliente
                        ' String-table fragments wrap nine numeric type codes for Cliente mode and
                        ' eight for Proveedor mode. The codes themselves appear again in
                        ' TraerPedidos, where they choose which amount column a row fills.
                        mFiltroTipos = StringTable.GetString(-943576576) & CStr(209) & StringTable.GetString(-943538077) & CStr(206) & StringTable.GetString(-943538077) & CStr(205) & StringTable.GetString(-943538077) & CStr(208) & StringTable.GetString(-943538077) & CStr(207) & StringTable.GetString(-943538077) & CStr(204) & StringTable.GetString(-943538077) & CStr(216) & StringTable.GetString(-943717017) & CStr(215) & StringTable.GetString(-943717017) & CStr(220) & StringTable.GetString(-943576549)
                        Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661079), 1, String.Empty)
                    Case Estructuras.dcTipoObjeto.Proveedor
                        mFiltroTipos = StringTable.GetString(-943576576) & CStr(307) & StringTable.GetString(-943538077) & CStr(305) & StringTable.GetString(-943538077) & CStr(304) & StringTable.GetString(-943538077) & CStr(306) & StringTable.GetString(-943538077) & CStr(308) & StringTable.GetString(-943538077) & CStr(303) & StringTable.GetString(-943717017) & CStr(310) & StringTable.GetString(-943717017) & CStr(309) & StringTable.GetString(-943576549)
                        Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661079), 2, String.Empty)
                        ' The object-type radio is hidden only in Proveedor mode.
                        RadioTipoObjeto.Hide()
                End Select

                Dim mKey As String = Nombre
                Dim mFicha As Fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(mKey, mFicha, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFicha)
                ' Toolbar items are added only when the toolbar is empty, so a second call does
                ' not duplicate buttons.
                If Me.BarraHerramientas.Items.Count = 0 Then
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringTable.GetString(-943663200), String.Empty)

                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943587137), 33, StringTable.GetString(-943587137), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                    Select Case Me.mTipoObjeto
                        Case Estructuras.dcTipoObjeto.Cliente
                            ' Both modes register the same button key with a different icon and
                            ' caption. BotonClick dispatches on the key, so both modes reach
                            ' AbrirDocumentoRelacionado.
                            AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943663910), 14, StringTable.GetString(-943663214), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                        Case Estructuras.dcTipoObjeto.Proveedor
                            AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943663910), 42, StringTable.GetString(-943645498), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    End Select
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringTable.GetString(-943639449), String.Empty)

                    AppGlobals.AddToolStripButton(Me.Nombre, BarraHerramientas, StringTable.GetString(-943671854), 3, StringTable.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringTable.GetString(-943682002), String.Empty)

                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943648226), 15, StringTable.GetString(-943648226), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringTable.GetString(-943671815), String.Empty)

                    AppGlobals.AddReportMenuItems(BarraHerramientas, AddressOf BarraBotonClick, String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943657894), 31, StringTable.GetString(-943657894), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringTable.GetString(-943587117), String.Empty)

                    ' This level-2 button has no click handler. The level-3 buttons after it pass
                    ' its key, which places them with this button.
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943587102), 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943587085), 34, StringTable.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringTable.GetString(-943586556), StringTable.GetString(-943587102))

                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943586538), 6, StringTable.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943586499), 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                End If

                Dim I As Integer = 0
                Dim mPanel As Control
                Do While I <= Me.Controls.Count - 1
                    mPanel = Me.Controls(I)
                    If TypeOf mPanel Is Panel AndAlso mPanel.Name.Contains(StringTable.GetString(-943599054)) Then
                        mPanel.BackColor = AppGlobals.ColorPalette.FondoMarco
                        mPanel.Parent = Me.PanelFechas
                        mPanel.Hide()
                        mPanel.BringToFront()
                        I -= 1
                    End If
                    I += 1
                Loop

                ' Handlers are attached before Cargar and CargarReporte, so events raised while
                ' the profile loads already reach this form.
                mReporte = New frmPerfilreporte
                AddHandler mReporte.GeneralHabilitado, AddressOf GeneralHabilitado
                AddHandler mReporte.CambiarReporte, AddressOf ReporteCambiado
                AddHandler mReporte.Modificado, AddressOf CambiosEnReporte
                mReporte.Cargar(mPrefijoReporte & CStr(CInt(mTipoObjeto)), Empresa, 0)
                ' The form index is passed negated. ReporteCambiado uses the same negation when it
                ' opens the report form.
                mReporte.CargarReporte(-Indice)
                '----------------------------------------------------------------------------------------------
                '                           COMANDOS
                '----------------------------------------------------------------------------------------------
                Me.Buscador.Cargar(True)
                With Me.ComandosBarra
                    .Iniciar(My.Application.Info, Empresa, Nombre, Me.PanelFechas, Me.tltAyuda)
                    ' Plain commands such as this one, and those with keys -943585393 and
                    ' -943597642, have no selection list. Their panels are shown through
                    ' MostrarPanelComando when the button is applied.
                    .AgregarComando(StringTable.GetString(-943587173), 2, 100, String.Empty)

                    Select Case Me.mTipoObjeto
                        Case Estructuras.dcTipoObjeto.Cliente
                            ' Only the filter fragment differs between modes: two client type
                            ' codes or two supplier type codes.
                            mPagos = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943702744), 1, Estructuras.tsgTipoSeleccion.TabPagina, StringTable.GetString(-943549667) & CStr(209) & StringTable.GetString(-943538077) & CStr(208) & StringTable.GetString(-943576549), False, mReporte, 100, String.Empty, False)

                        Case Estructuras.dcTipoObjeto.Proveedor
                            mPagos = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943702744), 1, Estructuras.tsgTipoSeleccion.TabPagina, StringTable.GetString(-943549667) & CStr(307) & StringTable.GetString(-943538077) & CStr(306) & StringTable.GetString(-943576549), False, mReporte, 100, String.Empty, False)

                    End Select

                    ' The list source is a fixed fragment followed by mFiltroTipos, so this list
                    ' offers exactly the type codes of the current mode.
                    mCobros = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943706484), 7, Estructuras.tsgTipoSeleccion.ListaTiposObjeto, StringTable.GetString(-943538051) & mFiltroTipos, True, mReporte, 100, String.Empty, False)
                    mComision = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943538033), 3, Estructuras.tsgTipoSeleccion.ListaSeries, StringTable.GetString(-943538028), True, mReporte, 150, String.Empty, False)
                    .AgregarComando(StringTable.GetString(-943585393), 4, 120, String.Empty)
                    Select Case Me.mTipoObjeto
                        Case Estructuras.dcTipoObjeto.Cliente
                            ' Cliente mode lists user views and Proveedor mode lists lists. Either
                            ' way the result is stored in mProductosServicios and used by the
                            ' group filter in TraerPedidos.
                            mProductosServicios = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943620765), 6, Estructuras.tsgTipoSeleccion.ListaVistasUsuario, String.Empty, False, mReporte, 100, String.Empty, False)
                        Case Estructuras.dcTipoObjeto.Proveedor
                            mProductosServicios = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943620765), 6, Estructuras.tsgTipoSeleccion.ListaListas, String.Empty, False, mReporte, 100, String.Empty, False)
                    End Select

                    mColumnas = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943586388), 8, Estructuras.tsgTipoSeleccion.ListaConcepto, String.Empty, False, mReporte, 100, String.Empty, False)

                    .AgregarComando(StringTable.GetString(-943597642), 5, 120, String.Empty)

                    ' Toggling an entry in the column list raises UnSeleccionado, and
                    ' ColumnaSeleccionada applies that change to every open tab.
                    AddHandler mColumnas.UnSeleccionado, AddressOf ColumnaSeleccionada

                End With

                '------------------------------------------------------------------------------------------------------------------------------------------------------
                PanelDetalle.BackColor = AppGlobals.ColorPalette.FondoMarco

                ' The date selector is bound to mReporte, so its range is saved and restored with
                ' the profile. TraerPedidos reads FechaIni and FechaFin from it.
                Me.SeleccionFecha.Iniciar(My.Application.Info, Empresa, mReporte, String.Empty, False)
                Me.SeleccionFecha.Cargar(PanelDetalle)

                '------------------------------------------------------------------------------------------------------------------------------------------------------
                mRecibos = New Collection
                AppGlobals.Connection.CargarImpuestos(mRecibos, Empresa, Estructuras.imImpuestos.Causado, 0, Estructuras.dcTipoObjeto.CFDI33, String.Empty, String.Empty, False)

                '------------------------------------------------------------------------------------------------------------------------------------------------------
                TabResultados.TabPages.Item(StringTable.GetString(-943586056)).Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943586072), 1, String.Empty)
                AppGlobals.AddGridColumn(Nombre, GridResultados, StringTable.GetString(-943586371), 0, 200, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, GridResultados, StringTable.GetString(-943537999), 10, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.[Decimal], _datosEmpresa.DecimalImportesVenta, String.Empty)
                AppGlobals.AddGridColumn(Nombre, GridResultados, StringTable.GetString(-943537971), 6, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.[Decimal], _datosEmpresa.DecimalImportesVenta, String.Empty)
                AppGlobals.AddGridColumn(Nombre, GridResultados, StringTable.GetString(-943710164), 11, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.[Decimal], _datosEmpresa.DecimalImportesVenta, String.Empty)

                Me.CodigoCliente.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, mTipoObjeto, False, False)
                Me.CodigoCliente.MostrarRazonSocial = True

                ' Restores the radio buttons, client and checkbox from the profile. CodigoCliente
                ' must already be initialised here because its IndiceCliente is set.
                TerminarCargaImagen()

                '------------------------------------------------------------------------------------------------------------------------------------------------------
                mLineas = New Collection
                ' Cuenta creates a temporary tab only to read its column headers. Each titled
                ' column becomes an entry tagged with its index, and LimpiarItemsFiltro(True) then
                ' disposes that tab so no result tab remains.
                With mColumnas
                    .IniciarCargaManual()
                    Dim mCuenta As Estructuras.celTotalFiltro = Cuenta(StringTable.GetString(-943587137), String.Empty)
                    For Each mColumn As DataGridViewColumn In mCuenta.Filtro.Columns
                        Dim mItem As String = mColumn.HeaderText
                        If mItem.Length > 0 Then
                            .AgregarElementoManual(mColumn.Index, mItem, 0)
                        End If
                    Next
                    LimpiarItemsFiltro(True)
                    .TerminarCargaManual()
                End With

                ' The series command stays registered in Proveedor mode but its button is hidden.
                If mTipoObjeto = Estructuras.dcTipoObjeto.Proveedor Then
                    Me.ComandosBarra.BotonMostrado(StringTable.GetString(-943538033), False)
                End If

                ' Registering the option panels with mReporte lets changes in them mark the report
                ' as modified. EstadoGuardar(False) then starts the form in the unmodified state.
                mReporte.AgregarEventos(PanelTipoFiltro)
                mReporte.AgregarEventos(PanelCliente)
                mReporte.AgregarEventos(PanelOpcionesPrincipal)
                mReporte.AgregarEventos(PanelPagos)
                mReporte.EstadoGuardar(False)
        End Select

    End Sub

    ''' <summary>
    ''' Called after another report profile is loaded. Each list and the date selector reread their
    ''' saved state, then the option controls are reset from the new profile.
    ''' </summary>
    Private Sub RecargarComandos()
        mPagos.Recargar()
        mCobros.Recargar()
        mComision.Recargar()
        mProductosServicios.Recargar()
        SeleccionFecha.Recargar()
        mColumnas.Recargar()
        TerminarCargaImagen()
    End Sub

    ''' <summary>
    ''' In each option panel, the radio whose Tag equals the saved value is checked, using 1 when
    ''' nothing is saved. For example, a saved grouping of 4 checks the radio tagged 4. Every radio
    ''' Tag must convert with CInt.
    ''' </summary>
    Private Sub TerminarCargaImagen()
        Dim mPanel As Control

        '-------------------------------------------------------------------------------------------------------------------------------
        For Each mPanel In PanelTipoFiltro.Controls
            If TypeOf mPanel Is RadioButton Then
                If CInt(Me.mReporte.LeerValor(StringTable.GetString(-943585778), 1)) = CInt(mPanel.Tag) Then
                    CType(mPanel, RadioButton).Checked = True
                End If
            End If
        Next

        '-------------------------------------------------------------------------------------------------------------------------------
        For Each mPanel In PanelOpcionesPrincipal.Controls
            If TypeOf mPanel Is RadioButton Then
                If CInt(Me.mReporte.LeerValor(StringTable.GetString(-943587267), 1)) = CInt(mPanel.Tag) Then
                    CType(mPanel, RadioButton).Checked = True
                End If
            End If
        Next

        '-------------------------------------------------------------------------------------------------------------------------------
        For Each mPanel In PanelPagos.Controls
            If TypeOf mPanel Is RadioButton Then
                If CInt(Me.mReporte.LeerValor(StringTable.GetString(-943572923), 1)) = CInt(mPanel.Tag) Then
                    CType(mPanel, RadioButton).Checked = True
                End If
            End If
        Next

        '-------------------------------------------------------------------------------------------------------------------------------
        For Each mPanel In PanelCliente.Controls
            If TypeOf mPanel Is RadioButton Then
                If CInt(Me.mReporte.LeerValor(StringTable.GetString(-943585393), 1)) = CInt(mPanel.Tag) Then
                    CType(mPanel, RadioButton).Checked = True
                End If
            End If
        Next

        ' A missing client value defaults to 0. A missing checkbox value defaults to 0, which
        ' leaves the box unchecked.
        Me.CodigoCliente.IndiceCliente = CLng(Me.mReporte.LeerValor(StringTable.GetString(-943586348), 0))
        Me.CheckGuardarSaldo.Checked = CByte(Me.mReporte.LeerValor(StringTable.GetString(-943559491), 0)) = 1

        ' The save button is shown only when the profile is not read-only.
        AppGlobals.Functions.BotonVisible(Me.BarraHerramientas, StringTable.GetString(-943586538), Not Me.mReporte.ModoLectura, False)
        ' Runs last so that an active-state radio can force the checkbox on, overriding the value
        ' just restored.
        HabilitarControlesClientes()
    End Sub

    ''' <summary>
    ''' Returns at once if the form is already disposed. Otherwise the base handler runs before the
    ''' button key is matched.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed = True Then Exit Sub

        MyBase.BotonClick(mNombre, IndiceContenido)

        Select Case mNombre
            Case StringTable.GetString(-943648226)
                TraerPedidos()

            ' tcfLista(True) returns a grid only when the current tab holds a detail grid with Tag
            ' 1. On the summary tab, this button and the related-document button do nothing.
            Case StringTable.GetString(-943671854)
                If tcfLista(True) IsNot Nothing Then
                    DetallesCXC(tcfLista(True))
                End If

            Case StringTable.GetString(-943663910)
                If tcfLista(True) IsNot Nothing Then
                    AbrirDocumentoRelacionado(tcfLista(True))
                End If
            ' These three copy buttons differ only in the two flags passed to CopiarListado, and
            ' they work on whatever grid the current tab holds.
            Case StringTable.GetString(-943617441)
                If tcfLista(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(tcfLista(False), True, True)
                End If
            Case StringTable.GetString(-943617426)
                If tcfLista(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(tcfLista(False), False, False)
                End If
            Case StringTable.GetString(-943617411)
                If tcfLista(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(tcfLista(False), False, True)
                End If
            Case StringTable.GetString(-943657894)
                If tcfLista(False) IsNot Nothing Then
                    ImprimirListado(tcfLista(False))
                End If
            ' Switches back to the first tab.
            Case StringTable.GetString(-943587137)
                TabResultados.SelectedTab = TabResultados.TabPages(0)
            Case StringTable.GetString(-943587085)
                mReporte.AbrirReporte(Me)
            Case StringTable.GetString(-943586538)
                mReporte.GuardarReporte()
            Case StringTable.GetString(-943586499)
                mReporte.GuardarComo(Me, True)

        End Select
    End Sub

    ''' <summary>
    ''' A header double-click has RowIndex -1 and is ignored. In a detail grid the row's document is
    ''' opened. In the summary grid the row Tag is a key in mLineas, and the matching group tab is
    ''' selected.
    ''' </summary>
    Private Sub DobleClickEtiquetas(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridResultados.CellDoubleClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        If CByte(tcfLista(False).Tag) = 1 Then
            DetallesCXC(tcfLista(False))
        Else
            Dim mIndiceComando As Object = CStr(GridResultados.Rows(e.RowIndex).Tag)
            If mIndiceComando IsNot Nothing Then
                Dim mName As String = CStr(mIndiceComando)
                If mName.Length = 0 Then Exit Sub

                Me.TabResultados.SelectedTab = CType(mLineas.Item(mName), Estructuras.celTotalFiltro).Tab
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the selected row's document. The key press is suppressed whether or not a detail
    ''' grid is current, so the grid does not move to the next row.
    ''' </summary>
    Private Sub ListaKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridResultados.KeyDown
        If e.KeyCode = Keys.Enter Then
            If tcfLista(True) IsNot Nothing Then
                DetallesCXC(tcfLista(True))
            End If
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Does nothing if the form never finished loading. Panel events and profile handlers are
    ''' removed before mReporte is disposed, and the column handler before mColumnas is disposed, so
    ''' neither raises events into a form being torn down.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        If Cargado = False Then Exit Sub
        mReporte.QuitarEventos(PanelTipoFiltro)
        mReporte.QuitarEventos(PanelCliente)
        mReporte.QuitarEventos(PanelOpcionesPrincipal)
        mReporte.QuitarEventos(PanelPagos)
        RemoveHandler mReporte.GeneralHabilitado, AddressOf GeneralHabilitado
        RemoveHandler mReporte.CambiarReporte, AddressOf ReporteCambiado
        RemoveHandler mReporte.Modificado, AddressOf CambiosEnReporte
        mReporte.Dispose()
        RemoveHandler mColumnas.UnSeleccionado, AddressOf ColumnaSeleccionada
        ' Disposes every result tab, removes their grid handlers and clears the summary grid.
        LimpiarItemsFiltro(True)
        mPagos.Dispose()
        mCobros.Dispose()
        mComision.Dispose()
        mProductosServicios.Dispose()
        mColumnas.Dispose()
        mRecibos.Clear()

        mPagos = Nothing

        mColumnas = Nothing

        mComision = Nothing

        mProductosServicios = Nothing

        mCobros = Nothing
        MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' The panel is found by the selection prefix plus the command name, matching the panels moved
    ''' into PanelFechas by CargarInterface. ComandosBarra computes its position from the panel
    ''' width, then the panel is shown on top.
    ''' </summary>
    Private Sub MostrarPanelComando(ByVal mNombre As String) Handles ComandosBarra.BotonAplicado
        Dim mPanel As Control = PanelFechas.Controls.Find(StringTable.GetString(-943599054) & mNombre, False)(0)
        mPanel.Select()
        Dim mPoint As Point = ComandosBarra.Posicion(mNombre, mPanel.Width)
        If mPanel IsNot Nothing Then
            mPanel.Location = mPoint
            mPanel.Show()
            mPanel.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Escape hides every selection panel and clears the last shown command, and reports the key as
    ''' handled. Any other key goes to the base form.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean

        Select Case keydata
            Case Keys.Escape
                OcultarPanelSeleccion(True)
                Return True
        End Select

        Return MyBase.AplicacionTecla(mControl, keydata)

    End Function

    ''' <summary>
    ''' OcultarTodo from the command bar hides the panels but keeps ComandosBarra.UltimoMostrado.
    ''' </summary>
    Private Sub OcultarParametros() Handles ComandosBarra.OcultarTodo
        OcultarPanelSeleccion(False)
    End Sub

    ''' <summary>
    ''' Only panels whose name contains the selection prefix are hidden. When mReset is True,
    ''' ComandosBarra.UltimoMostrado is also cleared to an empty string.
    ''' </summary>
    Private Sub OcultarPanelSeleccion(ByVal mReset As Boolean)
        Dim mPanel As Control
        For Each mPanel In PanelFechas.Controls
            If TypeOf mPanel Is Panel Then
                If mPanel.Name.Contains(StringTable.GetString(-943599054)) Then
                    mPanel.Hide()
                End If
            End If
        Next
        If mReset Then ComandosBarra.UltimoMostrado = String.Empty
    End Sub

    ''' <summary>
    ''' Reads all options, builds and runs the query, writes each row into its group tab, and then
    ''' computes per-group balances, sum rows and the combined summary. Layout of every grid is
    ''' suspended for the whole fill.
    ''' </summary>
    Private Sub TraerPedidos()

        Dim mFntTotal As Font = New Font(GridResultados.DefaultCellStyle.Font, FontStyle.Bold)
        OcultarPanelSeleccion(True)

        '----------------------------------------------------------------------------------------------
        '                           Comandos
        '----------------------------------------------------------------------------------------------
        Dim mTipoFecha As Integer = CInt(mReporte.LeerValor(StringTable.GetString(-943572923), 1))
        Dim mAgrupar As Integer = CInt(mReporte.LeerValor(StringTable.GetString(-943585778), 1))
        Dim mMovimientos As Integer = CInt(mReporte.LeerValor(StringTable.GetString(-943587267), 1))
        Dim mSeleccionCliente As Integer = CInt(mReporte.LeerValor(StringTable.GetString(-943585393), 1))
        Dim mDesglose As Byte = CByte(mReporte.LeerValor(StringTable.GetString(-943559491), 0))
        'Condicion de la fecha, es traida de un componente visual
        Dim mFechaInicial As Date = SeleccionFecha.FechaIni
        Dim mFechaFinal As Date = SeleccionFecha.FechaFin
        '-----------------------------------------------------------------------------------------------------------------------------------------------------------
        'Limpia el listado si detecta algún cambio.
        If mLastAgrupar <> mAgrupar Or mLastTipoFecha <> mTipoFecha Or mFechaInicial <> mLastFechaInicial Or mFechaFinal <> mLastFechaFinal Or mMovimientos <> mLastMovimientos Or mSeleccionCliente <> mLastCliente Then
            LimpiarItemsFiltro(True)
        End If

        mLastCliente = mSeleccionCliente
        mLastTipoFecha = mTipoFecha
        mLastAgrupar = mAgrupar
        mLastFechaInicial = mFechaInicial
        mLastFechaFinal = mFechaFinal
        mLastAgrupar = mAgrupar
        mLastMovimientos = mMovimientos
        ' Removes the previous total row from the summary grid and resets each tab's totals before
        ' new rows are counted.
        ReiniciarTotales()

        ' For every grouping except 1, the combined summary tab is requested first, so it is the
        ' first entry in mLineas. IconosEstadosPagos fills it at the end.
        If mAgrupar <> 1 Then
            Cuenta(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54))
        End If

        ' For grouping 4, every group name of the company is loaded, decoded and sorted, and a tab
        ' is created for each. This makes the tabs appear in alphabetical order. Revisado is then
        ' set to False, so any group that receives no row is removed at the end.
        Select Case mAgrupar
            Case 4
                Dim mCondicion As String = String.Empty
                Select Case mAgrupar
                    Case 4
                        mCondicion = StringTable.GetString(-943537959)
                End Select
                Using mGrupos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943586776) & CStr(Empresa) & StringTable.GetString(-943619118) & mCondicion, True)
                    Dim mNombres As String() = New String() {}
                    For Each mRow As DataRow In mGrupos.Rows
                        ' The array grows by one slot per row, and the decoded name is stored in
                        ' the new last slot.
                        ReDim Preserve mNombres(mNombres.Length)
                        mNombres(mNombres.Length - 1) = LicenseManager.DecodeCipherText(CStr(mRow(StringTable.GetString(-943717035))))
                    Next
                    Array.Sort(mNombres)
                    For Each mNombreGrupo As String In mNombres
                        Dim mGrupo As Estructuras.celTotalFiltro = Cuenta(mNombreGrupo, mNombreGrupo)
                        mGrupo.Revisado = False
                    Next
                End Using
        End Select

        '------------------------------------------------------------------------------------------------------------------------------------------------------
        '                           Query
        '------------------------------------------------------------------------------------------------------------------------------------------------------
        Dim mOrden As String = StringTable.GetString(-943586752)
        Select Case mAgrupar
            Case 2
                mOrden &= StringTable.GetString(-943716088)
            Case 4
                mOrden &= StringTable.GetString(-943583576)
            Case 5
                mOrden &= StringTable.GetString(-943673070)
            Case 6
                mOrden &= StringTable.GetString(-943549644)
            Case 7
                mOrden &= StringTable.GetString(-943600268)
        End Select

        '------------------------------------------------------------------------------------------------------------------------------------------------------
        '                   Filtros Adicionales por Fecha
        '------------------------------------------------------------------------------------------------------------------------------------------------------
        Dim mFechas As String = String.Empty
        ' Date types 1 and 2 compare plain dates. Types 3 and 4 compare date-times and extend the
        ' end to the last second of the final day: an end of 14:30 becomes .Date at midnight, then
        ' the next midnight, then 23:59:59 of the same day. Type 4 adds one more condition with
        ' value 1.
        Select Case mTipoFecha
            Case 1
                mFechas = StringTable.GetString(-943562991) & AppGlobals.Functions.FechaMySQL(mFechaInicial, True) & StringTable.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(mFechaFinal, True)
                mOrden &= StringTable.GetString(-943537961)

            Case 2
                mFechas = StringTable.GetString(-943537925) & AppGlobals.Functions.FechaMySQL(mFechaInicial, True) & StringTable.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(mFechaFinal, True)
                mOrden &= StringTable.GetString(-943537394)

            Case 3
                mFechas = StringTable.GetString(-943537390) & AppGlobals.Functions.FechaHoraMySQL(mFechaInicial, True) & StringTable.GetString(-943619118) & AppGlobals.Functions.FechaHoraMySQL(mFechaFinal.Date.AddDays(1).AddSeconds(-1), True)
                mOrden &= StringTable.GetString(-943537351)

            Case 4
                mFechas = StringTable.GetString(-943537331) & AppGlobals.Functions.FechaHoraMySQL(mFechaInicial, True) & StringTable.GetString(-943619118) & AppGlobals.Functions.FechaHoraMySQL(mFechaFinal.Date.AddDays(1).AddSeconds(-1), True) & StringTable.GetString(-943709551) & CStr(CByte(1))
                mOrden &= StringTable.GetString(-943537328)
        End Select
        mOrden = mOrden.Replace(StringTable.GetString(-943583879), StringTable.GetString(-943586752))

        ' The client and group filters start as a neutral fragment. The client filter changes only
        ' when the client selection is 2, using CodigoCliente.IndiceCliente.
        Dim mFiltroCliente As String = StringTable.GetString(-943718069)
        Dim mFiltroGrupo As String = StringTable.GetString(-943718069)
        Dim mUnion As String = StringTable.GetString(-943583864)

        If mSeleccionCliente = 2 Then
            mFiltroCliente = StringTable.GetString(-943691163) & CStr(CodigoCliente.IndiceCliente) & StringTable.GetString(-943718069)
        End If

        ' When Seleccionado(-1) is False, a subquery is built from the object type, the company
        ' and the selected entries, and the union fragment is extended.
        If Not mProductosServicios.Seleccionado(-1) Then
            mFiltroGrupo = StringTable.GetString(-943578280) & CStr(CInt(mTipoObjeto)) & StringTable.GetString(-943578181) & CStr(Empresa) & StringTable.GetString(-943584243) & mProductosServicios.FiltroSeleccionado(StringTable.GetString(-943578161)) & StringTable.GetString(-943584240)
            mUnion &= StringTable.GetString(-943578149)
        End If
        ' If the union fragment is still its unextended starting value after the replace, no group
        ' filter was added and the union is dropped.
        mUnion = mUnion.Replace(StringTable.GetString(-943584167), StringTable.GetString(-943584149))
        If mUnion = StringTable.GetString(-943583864) Then
            mUnion = String.Empty
        End If

        ' Option 1 keeps all codes of the mode. Option 2 keeps the subset that fills the first
        ' amount column below: 208, 207, 204 and 215, or 306, 308, 303 and 309. Option 3 keeps the
        ' subset that fills the second amount column. Any other value leaves mTipos empty.
        Dim mTipos As String = String.Empty
        Select Case mMovimientos
            Case 1
                mTipos = mFiltroTipos
            Case 2
                Select Case mTipoObjeto
                    Case Estructuras.dcTipoObjeto.Cliente
                        mTipos = StringTable.GetString(-943576576) & CStr(208) & StringTable.GetString(-943538077) & CStr(207) & StringTable.GetString(-943538077) & CStr(204) & StringTable.GetString(-943538077) & CStr(215) & StringTable.GetString(-943695351)
                    Case Estructuras.dcTipoObjeto.Proveedor
                        mTipos = StringTable.GetString(-943576576) & CStr(306) & StringTable.GetString(-943538077) & CStr(308) & StringTable.GetString(-943538077) & CStr(303) & StringTable.GetString(-943538077) & CStr(309) & StringTable.GetString(-943695351)
                End Select
            Case 3
                Select Case mTipoObjeto
                    Case Estructuras.dcTipoObjeto.Cliente
                        mTipos = StringTable.GetString(-943576576) & CStr(209) & StringTable.GetString(-943538077) & CStr(206) & StringTable.GetString(-943538077) & CStr(205) & StringTable.GetString(-943538077) & CStr(216) & StringTable.GetString(-943717017) & CStr(220) & StringTable.GetString(-943695351)
                    Case Estructuras.dcTipoObjeto.Proveedor
                        mTipos = StringTable.GetString(-943576576) & CStr(307) & StringTable.GetString(-943538077) & CStr(305) & StringTable.GetString(-943538077) & CStr(304) & StringTable.GetString(-943538077) & CStr(310) & StringTable.GetString(-943695351)
                End Select
        End Select

        ' The breakdown option picks one of two conditions built around the values 3 and 1.
        Dim mCondicionDesglose As String = String.Empty
        If mDesglose = 0 Then
            mCondicionDesglose = StringTable.GetString(-943537308) & CStr(CByte(3)) & StringTable.GetString(-943537292)
        Else
            mCondicionDesglose = StringTable.GetString(-943537237) & CStr(CByte(3)) & StringTable.GetString(-943717017) & CStr(CByte(1)) & StringTable.GetString(-943584243)
        End If

        ' The pieces are joined in a fixed order: group subquery, company, types, dates,
        ' breakdown, the three list filters and the client. The union and ORDER fragments come
        ' last, so the order must be kept when a piece is added.
        Dim mQueryPrincipal As String = StringTable.GetString(-943537219) & mFiltroGrupo & StringTable.GetString(-943537462) & CStr(Empresa) & StringTable.GetString(-943671645) & mTipos & StringTable.GetString(-943619118) & mFechas & StringTable.GetString(-943624320) & mCondicionDesglose & mPagos.FiltroSeleccionado(StringTable.GetString(-943564270)) & mCobros.FiltroSeleccionado(StringTable.GetString(-943534647)) & mComision.FiltroSeleccionado(StringTable.GetString(-943578144)) & mFiltroCliente & StringTable.GetString(-943534651) & mUnion & mOrden

        '------------------------------------------------------------------------------------------------------------------------------------------------------
        '                           Consultar
        '------------------------------------------------------------------------------------------------------------------------------------------------------
        EstadoCarga(1)
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm)
        AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583660))
        AppGlobals.Functions.Avanzar()

        Using mDatos As DataTable = AppGlobals.Connection.Consultar(mQueryPrincipal, True)
            AppGlobals.Functions.TerminarProgreso()
            ' The progress steps equal the row count divided by 200 and truncated, with one step
            ' per 200th row. For 1,050 rows that gives Int(5.25) = 5 steps, taken at rows 200,
            ' 400, 600, 800 and 1000.
            AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(mDatos.Rows.Count / 200)), Me.FindForm)
            AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583621))
            Dim mContador As Integer = 0
            '------------------------------------------------------------------------------------------------------------------------------------------------------
            '                           Armar Tabla
            '------------------------------------------------------------------------------------------------------------------------------------------------------
            For Each mRow As DataRow In mDatos.Rows
                mContador += 1
                If mContador Mod 200 = 0 Then AppGlobals.Functions.Avanzar()
                Dim mItem As Estructuras.celTotalFiltro = Nothing
                Dim mNombre As String = LicenseManager.DecodeCipherText(CStr(mRow(StringTable.GetString(-943673070))))
                Dim mGrupo As String = String.Empty
                Dim mTipoDocumento As String = String.Empty
                Dim mSerie As String = String.Empty
                ' A null group stays empty, and Cuenta then files it under the system text 40. A
                ' null document type falls back to the display text of the row's type code, and a
                ' null series stays empty.
                If Not mRow.IsNull(StringTable.GetString(-943583576)) Then
                    mGrupo = LicenseManager.DecodeCipherText(CStr(mRow(StringTable.GetString(-943583576))))
                End If
                If Not mRow.IsNull(StringTable.GetString(-943716088)) Then
                    mTipoDocumento = CStr(mRow(StringTable.GetString(-943716088)))
                Else
                    mTipoDocumento = AppGlobals.Variables.MostrarTipoObjeto(CLng(mRow(StringTable.GetString(-943717850))))
                End If
                If Not mRow.IsNull(StringTable.GetString(-943600268)) Then
                    mSerie = CStr(mRow(StringTable.GetString(-943600268)))
                End If

                ' Grouping chooses the tab key and title. 1 uses one fixed tab; 2 document type; 3
                ' date; 4 group; 5 a code field plus name; 6 type code; 7 series. Grouping 8 keys
                ' by month concatenated with year, so month 3 of a year gives "3" followed by the
                ' four-digit year, and the title is formatted from the date.
                Select Case mAgrupar
                    Case 1
                        mItem = Cuenta(StringTable.GetString(-943586371), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 36))
                    Case 2
                        mItem = Cuenta(mTipoDocumento, mTipoDocumento)
                    Case 3
                        mItem = Cuenta(AppGlobals.Functions.Formato(mRow(StringTable.GetString(-943706937)), Estructuras.tvTipoCampo.Fecha, 0, True, False), AppGlobals.Functions.Formato(mRow(StringTable.GetString(-943706937)), Estructuras.tvTipoCampo.Descripcion, 0, True, False))
                    Case 4
                        mItem = Cuenta(mGrupo, mGrupo)
                    Case 5
                        mItem = Cuenta(CStr(mRow(StringTable.GetString(-943697091))) & mNombre, CStr(mRow(StringTable.GetString(-943697091))) & StringTable.GetString(-943711179) & mNombre)
                    Case 6
                        mItem = Cuenta(CStr(mRow(StringTable.GetString(-943717850))), AppGlobals.Variables.MostrarTipoObjeto(CLng(mRow(StringTable.GetString(-943717850)))))
                    Case 7
                        mItem = Cuenta(mSerie, mSerie)
                    Case 8
                        mItem = Cuenta(CStr(CDate(mRow(StringTable.GetString(-943706937))).Month) & CStr(CDate(mRow(StringTable.GetString(-943706937))).Year), Format(CDate(mRow(StringTable.GetString(-943706937))), StringTable.GetString(-943583559)))
                End Select

                ' Adds one row at the end of the tab's grid and fills its cells by column name.
                ' The column names come from the grids built in Cuenta.
                With mItem
                    .Filtro.RowCount += 1
                    Dim mRow2 As DataGridViewRow = .Filtro.Rows(.Filtro.Rows.Count - 1)
                    With mRow2.Cells
                        ' When a field is empty, the folio cell joins two other fields plus a
                        ' suffix if the flag field is 1. When a count field is above 1, the cell
                        ' adds a separator and another field. Otherwise the first field is used
                        ' alone.
                        If CStr(mRow(StringTable.GetString(-943600277))).Length = 0 Then
                            .Item(StringTable.GetString(-943705958)).Value = CStr(mRow(StringTable.GetString(-943715989))) & CStr(mRow(StringTable.GetString(-943715995))) & CStr(IIf(CByte(mRow(StringTable.GetString(-943704759))) = 1, StringTable.GetString(-943577056), String.Empty))
                        ElseIf CInt(mRow(StringTable.GetString(-943715924))) > 1 Then
                            .Item(StringTable.GetString(-943705958)).Value = CStr(mRow(StringTable.GetString(-943600277))) & StringTable.GetString(-943689454) & CStr(mRow(StringTable.GetString(-943714582)))
                        Else
                            .Item(StringTable.GetString(-943705958)).Value = CStr(mRow(StringTable.GetString(-943600277)))
                        End If

                        ' The cell Tag holds the inverse of the flag field: 0 when the flag is 1,
                        ' otherwise 1. The line-total step below uses the same test to count only
                        ' rows whose flag is not 1.
                        .Item(StringTable.GetString(-943705958)).Tag = CByte(IIf(CByte(mRow(StringTable.GetString(-943704759))) = 1, 0, 1))
                        .Item(StringTable.GetString(-943697091)).Value = mRow(StringTable.GetString(-943697091))
                        .Item(StringTable.GetString(-943673070)).Value = mNombre
                        ' The name cell Tag keeps a numeric id of the row's record, and the type
                        ' cell Tag keeps the numeric type code.
                        .Item(StringTable.GetString(-943673070)).Tag = CLng(mRow(StringTable.GetString(-943616018)))
                        .Item(StringTable.GetString(-943716088)).Value = mTipoDocumento
                        .Item(StringTable.GetString(-943600268)).Value = mSerie
                        .Item(StringTable.GetString(-943705462)).Value = mRow(StringTable.GetString(-943717840))
                        .Item(StringTable.GetString(-943705962)).Value = mRow(StringTable.GetString(-943706937))
                        .Item(StringTable.GetString(-943626180)).Value = AppGlobals.Variables.MostrarTipoObjeto(CLng(mRow(StringTable.GetString(-943717850))))
                        .Item(StringTable.GetString(-943626180)).Tag = CLng(mRow(StringTable.GetString(-943717850)))
                        ' Type codes split rows between two amount columns. These are the same two
                        ' sets that movement options 2 and 3 select. In the first set, a nonzero
                        ' field turns the amount into formatted text between two fragments instead
                        ' of a number, and such amounts are left out of the line total below.
                        Select Case CInt(mRow(StringTable.GetString(-943717850)))
                            Case 204, 207, 208, 215, 303, 306, 308, 309
                                If CInt(mRow(StringTable.GetString(-943639988))) = 0 Then
                                    .Item(StringTable.GetString(-943534615)).Value = mRow(StringTable.GetString(-943715327))
                                Else
                                    .Item(StringTable.GetString(-943534615)).Value = StringTable.GetString(-943615553) & AppGlobals.Functions.Formato(CDec(mRow(StringTable.GetString(-943715327))), Estructuras.tvTipoCampo.[Decimal], 2, True, False) & StringTable.GetString(-943695351)
                                End If

                                .Item(StringTable.GetString(-943596994)).Value = mRow(StringTable.GetString(-943621123))
                                .Item(StringTable.GetString(-943616179)).Value = mRow(StringTable.GetString(-943677366))
                                .Item(StringTable.GetString(-943596559)).Value = mRow(StringTable.GetString(-943677372))
                            Case 205, 206, 209, 216, 220, 304, 305, 307, 310
                                .Item(StringTable.GetString(-943534619)).Value = mRow(StringTable.GetString(-943715327))
                        End Select

                        ' The extra column is filled only for rows whose flag field is 1.
                        If CByte(mRow(StringTable.GetString(-943704759))) = 1 Then
                            .Item(StringTable.GetString(-943534607)).Value = mRow(StringTable.GetString(-943591689))
                        End If

                        .Item(StringTable.GetString(-943547180)).Value = CDec(mRow(StringTable.GetString(-943703114)))
                        .Item(StringTable.GetString(-943535098)).Value = CDate(mRow(StringTable.GetString(-943717819)))
                    End With

                    '----------------Totales de la linea----------------------
                    With .Linea.Cells
                        If CByte(IIf(CByte(mRow(StringTable.GetString(-943704759))) = 1, 0, 1)) = 1 Then
                            Select Case CInt(mRow(StringTable.GetString(-943717850)))
                                Case 208, 306, 207, 204, 303, 308
                                    If CInt(mRow(StringTable.GetString(-943639988))) = 0 Then
                                        .Item(StringTable.GetString(-943534615)).Value = CDec(.Item(StringTable.GetString(-943534615)).Value) + CDec(mRow(StringTable.GetString(-943715327)))
                                    End If
                                Case 209, 307, 206, 305, 205, 304, 220
                                    .Item(StringTable.GetString(-943534619)).Value = CDec(.Item(StringTable.GetString(-943534619)).Value) + CDec(mRow(StringTable.GetString(-943715327)))
                            End Select
                        End If
                    End With
                    ' The row Tag holds the id taken from a row field.
                    .Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(mRow(StringTable.GetString(-943717056)))
                End With
            Next

            AppGlobals.Functions.TerminarProgreso()
        End Using

        '------------------------------------------------------------------------------------------------------------------------------------------------------
        '                           OCULTA COLUMNAS
        '------------------------------------------------------------------------------------------------------------------------------------------------------
        For Each mCuenta As Estructuras.celTotalFiltro In mLineas

            Select Case mMovimientos
                Case 1
                    mCuenta.Filtro.Columns(StringTable.GetString(-943534615)).Visible = True
                    mCuenta.Filtro.Columns(StringTable.GetString(-943534619)).Visible = True
                    mCuenta.Filtro.Columns(StringTable.GetString(-943600268)).Visible = True

                Case 2
                    mCuenta.Filtro.Columns(StringTable.GetString(-943534615)).Visible = True
                    mCuenta.Filtro.Columns(StringTable.GetString(-943534619)).Visible = False
                    mCuenta.Filtro.Columns(StringTable.GetString(-943600268)).Visible = False

                Case 3
                    mCuenta.Filtro.Columns(StringTable.GetString(-943534615)).Visible = False
                    mCuenta.Filtro.Columns(StringTable.GetString(-943534619)).Visible = True
                    mCuenta.Filtro.Columns(StringTable.GetString(-943600268)).Visible = False

            End Select

        Next

        '------------------------------------------------------------------------------------------------------------------------------------------------------
        '                           Ajustes y totales
        '------------------------------------------------------------------------------------------------------------------------------------------------------
        Select Case mMovimientos
            Case 1
                GridResultados.Columns(StringTable.GetString(-943534615)).Visible = True
                GridResultados.Columns(StringTable.GetString(-943534619)).Visible = True
                GridResultados.Columns(StringTable.GetString(-943547180)).Visible = True
            Case 2
                GridResultados.Columns(StringTable.GetString(-943534615)).Visible = True
                GridResultados.Columns(StringTable.GetString(-943534619)).Visible = False
                GridResultados.Columns(StringTable.GetString(-943547180)).Visible = False
            Case 3
                GridResultados.Columns(StringTable.GetString(-943534615)).Visible = False
                GridResultados.Columns(StringTable.GetString(-943534619)).Visible = True
                GridResultados.Columns(StringTable.GetString(-943547180)).Visible = False
        End Select

        ' Each group's balance is the second amount total minus the first. For example, totals of
        ' 500 and 320 give a balance of 180. The summary tab is skipped because it has no totals
        ' of its own.
        For Each mCuenta As Estructuras.celTotalFiltro In mLineas
            If mCuenta.NombreFiltro <> StringTable.GetString(-943586312) Then
                mCuenta.Linea.Cells(StringTable.GetString(-943547180)).Value = CDec(mCuenta.Linea.Cells(StringTable.GetString(-943534619)).Value) - CDec(mCuenta.Linea.Cells(StringTable.GetString(-943534615)).Value)
            End If
        Next

        ' Disposes the tabs left with Revisado False, such as pre-created groups that got no rows,
        ' before the sum rows are added.
        LimpiarItemsFiltro(False)
        AgregarLineasTotales()
        ' The combined summary is built only when grouping is not 1, which matches the condition
        ' under which its tab was created.
        If mAgrupar <> 1 Then
            IconosEstadosPagos()
        End If
        ' For movement 1, each group tab gets one more bold row with every cell blanked, a label
        ' and the difference of the two amount totals. Val turns a blank or missing total into 0
        ' before the subtraction.
        If mMovimientos = 1 Then
            Dim mCellStyleFolio As New DataGridViewCellStyle
            mCellStyleFolio.Alignment = DataGridViewContentAlignment.MiddleRight
            mCellStyleFolio.Font = New Font(GridResultados.DefaultCellStyle.Font, FontStyle.Bold)
            mCellStyleFolio.Format = StringTable.GetString(-943710070)
            For Each mCuenta As Estructuras.celTotalFiltro In mLineas
                If mCuenta.NombreFiltro <> StringTable.GetString(-943586312) Then
                    mCuenta.Filtro.RowCount += 1
                    For Each mColumn As DataGridViewColumn In mCuenta.Filtro.Columns
                        Dim mCell As DataGridViewCell = mCuenta.Filtro.Rows(mCuenta.Filtro.RowCount - 1).Cells(mColumn.Name)
                        mCell.Style = mCellStyleFolio
                        mCell.Value = String.Empty
                        mCell = Nothing
                    Next
                    With mCuenta.Filtro.Rows(mCuenta.Filtro.RowCount - 1).Cells
                        .Item(StringTable.GetString(-943702983)).Value = StringTable.GetString(-943535061)
                        .Item(StringTable.GetString(-943534619)).Value = CDec(Val(mCuenta.Linea.Cells(StringTable.GetString(-943534619)).Value)) - CDec(Val(mCuenta.Linea.Cells(StringTable.GetString(-943534615)).Value))
                    End With
                End If
            Next
        End If

        EstadoCarga(2)

    End Sub

    ''' <summary>
    ''' Reads the record for the selected row's id and opens the form for its type code. Whether the
    ''' related index is zero or positive picks between two form types. WalkInFichaTraspaso is
    ''' passed as the callback so the opened form can step to neighbouring rows.
    ''' </summary>
    Private Sub DetallesCXC(ByVal mGrid As DataGridView)
        Dim mRelacionado As Long
        Dim mTipoRelacionado As Integer
        Dim mDocumento As Long
        Dim mID As Long = AppGlobals.Functions.ItemID(mGrid)
        If mID = 0 Then Exit Sub
        Using mTabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943662008) & CStr(mID), True)
            Dim mServicioRow As DataRow = mTabla.Rows(0)
            mTipoRelacionado = CInt(mServicioRow.Item(StringTable.GetString(-943717850)))
            mRelacionado = CLng(mServicioRow.Item(StringTable.GetString(-943714588)))
            Dim mUltimoCosto As Long = CLng(mServicioRow.Item(StringTable.GetString(-943703066)))
            mDocumento = CLng(mServicioRow.Item(StringTable.GetString(-943716875)))
            mServicioRow = Nothing
        End Using

        ' Type codes 204 and 303 open a different form when the related index is 0, and open the
        ' related form when it is not. The codes 208, 207, 206 and 306, 308, 305 open the related
        ' form only when the related index is above 0.
        Select Case mTipoRelacionado
            Case 204
                If mRelacionado = 0 Then
                    AppGlobals.OpenFormByName(StringTable.GetString(-943674845), Empresa, mID, mTipoRelacionado, 0, mDocumento, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, AddressOf WalkInFichaTraspaso, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringTable.GetString(-943663568), Empresa, mID, 2, mRelacionado, 0, 0, Estructuras.dcTipoObjeto.Cliente, Nothing, Nothing, Nothing, AddressOf WalkInFichaTraspaso, False, 0, 0, 0)
                End If
            Case 208, 207, 206
                If mRelacionado > 0 Then
                    AppGlobals.OpenFormByName(StringTable.GetString(-943663568), Empresa, mID, 2, mRelacionado, mDocumento, 0, Estructuras.dcTipoObjeto.Cliente, Nothing, Nothing, Nothing, AddressOf WalkInFichaTraspaso, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringTable.GetString(-943663528), Empresa, mID, mTipoRelacionado, 0, 0, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, AddressOf WalkInFichaTraspaso, False, 0, 0, 0)
                End If
            Case 209, 216, 215
                AppGlobals.OpenFormByName(StringTable.GetString(-943663528), Empresa, mID, mTipoRelacionado, 0, 0, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, AddressOf WalkInFichaTraspaso, False, 0, 0, 0)
            Case 303
                If mRelacionado = 0 Then
                    AppGlobals.OpenFormByName(StringTable.GetString(-943664848), Empresa, mID, mTipoRelacionado, 0, mDocumento, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, AddressOf WalkInFichaTraspaso, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringTable.GetString(-943664790), Empresa, mID, 3, mRelacionado, 0, 0, Estructuras.dcTipoObjeto.Proveedor, Nothing, Nothing, Nothing, AddressOf WalkInFichaTraspaso, False, 0, 0, 0)
                End If
            Case 306, 308, 305
                If mRelacionado > 0 Then
                    AppGlobals.OpenFormByName(StringTable.GetString(-943664790), Empresa, mID, 3, mRelacionado, 0, 0, Estructuras.dcTipoObjeto.Proveedor, Nothing, Nothing, Nothing, AddressOf WalkInFichaTraspaso, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringTable.GetString(-943663528), Empresa, mID, mTipoRelacionado, 0, 0, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, AddressOf WalkInFichaTraspaso, False, 0, 0, 0)
                End If
            Case 307, 310, 309
                AppGlobals.OpenFormByName(StringTable.GetString(-943663528), Empresa, mID, mTipoRelacionado, 0, 0, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, AddressOf WalkInFichaTraspaso, False, 0, 0, 0)
        End Select
    End Sub

    Private Sub WalkInFichaTraspaso(ByVal mDireccion As Byte, ByRef mCancelado As Boolean)
        ' mCancelado starts True, so every early exit tells the caller that no move happened; it is cleared
        ' only after the next row is opened. mDireccion = 1 moves up, 2 moves down, and any other value
        ' reopens the same row.
        mCancelado = True

        If tcfLista(True) Is Nothing Then Exit Sub
        If tcfLista(True).SelectedRows.Count = 0 Then Exit Sub
        Dim mSelected As Integer = tcfLista(True).SelectedRows(0).Index
        Select Case mDireccion
            Case 1
                If mSelected - 1 < 0 Then Exit Sub
                mSelected = mSelected - 1
            Case 2
                If mSelected + 1 > tcfLista(True).RowCount - 1 Then Exit Sub
                mSelected = mSelected + 1
        End Select
        ' The current row is deselected before the target is selected, so SelectedRows(0) then
        ' refers to the new row when DetallesCXC reads its id.
        tcfLista(True).SelectedRows(0).Selected = False
        tcfLista(True).Rows(mSelected).Selected = True
        DetallesCXC(tcfLista(True))
        mCancelado = False
    End Sub

    ''' <summary>
    ''' The id comes from a named column of the grid, and an id of 0 means there is nothing to open.
    ''' </summary>
    Private Sub AbrirDocumentoRelacionado(ByVal mGrid As DataGridView)
        Dim mID As Long = AppGlobals.Functions.ItemID(mGrid, StringTable.GetString(-943686942))
        If mID = 0 Then Exit Sub
        AppGlobals.OpenFormByName(StringTable.GetString(-943669383), Empresa, mID, 2, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    Private Sub LimpiarItemsFiltro(ByVal todos As Boolean)
        Dim I As Integer = 1
        Do While I <= mLineas.Count
            Dim mItem As Estructuras.celTotalFiltro = CType(mLineas(I), Estructuras.celTotalFiltro)
            If Not mItem.Revisado Or todos Then
                RemoveHandler mItem.Filtro.CellDoubleClick, AddressOf DobleClickEtiquetas
                RemoveHandler mItem.Filtro.KeyDown, AddressOf ListaKeyDown
                mItem.Dispose()
                mLineas.Remove(I)
                I -= 1
            End If
            I += 1
        Loop
        If todos Then
            mLineas.Clear()
            GridResultados.Rows.Clear()
        End If
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' Returns the tab for a key, creating and registering it on first use, and marks it Revisado.
    ''' An empty key or title becomes the system text 40. Spaces become underscores, so the keys "A
    ''' B" and "A_B" share one tab.
    ''' </summary>
    Private Function Cuenta(ByVal mClave As String, ByVal mTitulo As String) As Estructuras.celTotalFiltro
        If mClave.Length = 0 Then
            mClave = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 40)
        End If
        If mTitulo.Length = 0 Then
            mTitulo = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 40)
        End If
        mClave = mClave.Replace(" "c, "_"c)
        Dim mItem As Estructuras.celTotalFiltro
        If Not mLineas.Contains(mClave.Replace(" "c, "_"c)) Then
            mItem = New Estructuras.celTotalFiltro(TabResultados, GridResultados, mClave, mTitulo, -1)
            With mItem
                .Filtro.Name = StringTable.GetString(-943585506)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943691963), 4, 150, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943706135), 2, 80, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692385), 16, 120, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                ' The grid column built here uses display index 3 in Cliente mode and 15 in
                ' Proveedor mode.
                If mTipoObjeto = Estructuras.dcTipoObjeto.Cliente Then
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692747), 3, 80, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                Else
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692747), 15, 80, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                End If
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943686942), 1, 200, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943706139), 17, 90, DataGridViewContentAlignment.BottomCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943535053), 8, 90, DataGridViewContentAlignment.BottomCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943691865), 12, 90, DataGridViewContentAlignment.BottomCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943597222), 13, 90, DataGridViewContentAlignment.BottomCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943535036), 18, 90, DataGridViewContentAlignment.BottomCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943702983), 5, 120, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943706484), 9, 120, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943537999), 10, 100, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.[Decimal], _datosEmpresa.DecimalImportesVenta, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943537971), 6, 100, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.[Decimal], _datosEmpresa.DecimalImportesVenta, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943710164), 7, 100, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.[Decimal], _datosEmpresa.DecimalImportesVenta, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943597157), 14, 90, DataGridViewContentAlignment.BottomCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
                ' Each new tab grid is wired to the same double-click and Enter handlers as the
                ' summary grid. LimpiarItemsFiltro removes these handlers before disposing the
                ' tab.
                AddHandler .Filtro.CellDoubleClick, AddressOf DobleClickEtiquetas
                AddHandler .Filtro.KeyDown, AddressOf ListaKeyDown
                ' Columns tagged -1 start hidden. The column list then shows each listed column
                ' only if its entry is checked and its Tag is above -1, so a column tagged -1 is
                ' never shown from the list.
                For Each mColumna As DataGridViewColumn In .Filtro.Columns
                    If CInt(mColumna.Tag) = -1 Then
                        mColumna.Visible = False
                    End If
                Next
                For Each mElemento As ListViewItem In mColumnas.Lista.Items
                    .Filtro.Columns(CInt(mElemento.Tag)).Visible = mElemento.Checked And CInt(.Filtro.Columns(CInt(mElemento.Tag)).Tag) > -1
                Next
            End With
            mLineas.Add(mItem, mClave)
        Else
            mItem = CType(mLineas(mClave), Estructuras.celTotalFiltro)
        End If
        mItem.Revisado = True
        Return mItem
    End Function

    ''' <summary>
    ''' Returns the first control of the selected tab as a grid, or Nothing if the tab is empty.
    ''' With mSoloDetalle True, Nothing is also returned unless that grid's Tag is 1. The first
    ''' control must be a DataGridView, or the cast throws.
    ''' </summary>
    Private Function tcfLista(ByVal mSoloDetalle As Boolean) As DataGridView
        If TabResultados.SelectedTab.Controls.Count = 0 Then
            Return Nothing
        End If
        Dim mControl As Control = TabResultados.SelectedTab.Controls(0)
        If CByte(CType(mControl, DataGridView).Tag) = 1 Or Not mSoloDetalle Then
            Return CType(mControl, DataGridView)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' State 1 suspends layout and any other value resumes it. The summary grid and every tab in
    ''' mLineas are handled the same way.
    ''' </summary>
    Private Sub EstadoCarga(ByVal mEstado As Byte)
        If mEstado = 1 Then
            GridResultados.SuspendLayout()
        Else
            GridResultados.ResumeLayout()
        End If
        For Each mCuenta As Estructuras.celTotalFiltro In mLineas
            If mEstado = 1 Then
                mCuenta.Filtro.SuspendLayout()
            Else
                mCuenta.Filtro.ResumeLayout()
            End If
        Next
    End Sub

    ''' <summary>
    ''' The summary grid gets a sum row over its three amount columns. Each tab gets a sum row over
    ''' its two amount columns only, labelled in another column.
    ''' </summary>
    Private Sub AgregarLineasTotales()
        AppGlobals.Functions.AgregarLineaSuma(GridResultados, StringTable.GetString(-943586371), _datosEmpresa.DecimalImportesVenta)
        Dim mSumas As String() = New String() {StringTable.GetString(-943537999), StringTable.GetString(-943537971), StringTable.GetString(-943710164)}
        AppGlobals.Functions.ProcesarColumnaSuma(GridResultados, mSumas, GridResultados.RowCount - 1, StringTable.GetString(-943586371), 0, Nothing)
        For Each mCuenta As Estructuras.celTotalFiltro In mLineas
            AppGlobals.Functions.AgregarLineaSuma(mCuenta.Filtro, StringTable.GetString(-943702983), _datosEmpresa.DecimalImportesVenta)
            mSumas = New String() {StringTable.GetString(-943537999), StringTable.GetString(-943537971)}
            AppGlobals.Functions.ProcesarColumnaSuma(mCuenta.Filtro, mSumas, mCuenta.Filtro.RowCount - 1, StringTable.GetString(-943706135), 0, Nothing)
        Next
    End Sub

    ''' <summary>
    ''' The title joins the report name, the form text, the date range and the tab caption. The
    ''' printer is disposed in Finally, so it is released even if printing or preview throws.
    ''' </summary>
    Private Sub ImprimirListado(ByVal mGrid As DataGridView)
        Dim mColumnasImpresion As String() = New String() {StringTable.GetString(-943706484), StringTable.GetString(-943686942)}
        Dim mColumnasVacias As String() = New String() {}
        Dim mTitulo As String = mReporte.NombreReporte & StringTable.GetString(-943718069) & Text & StringTable.GetString(-943584916) & SeleccionFecha.RangoFecha & StringTable.GetString(-943711179) & CType(mGrid.Parent, TabPage).Text
        Dim mImpresion As GridPrinter = New GridPrinter(mGrid, mTitulo, Empresa, True, mColumnasImpresion, mColumnasVacias, False)
        Try
            mImpresion.PrintOrPreview(AddressOf GeneralHabilitado, Me)
        Finally
            CType(mImpresion, IDisposable).Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Drops the summary grid's last row, the sum row added by AgregarLineasTotales, so a new run
    ''' does not count it again. Each tab then resets its own totals.
    ''' </summary>
    Private Sub ReiniciarTotales()
        If GridResultados.RowCount > 0 Then
            GridResultados.RowCount -= 1
        End If
        For Each mCuenta As Estructuras.celTotalFiltro In mLineas
            mCuenta.Reiniciar()
        Next
    End Sub

    ''' <summary>
    ''' The value returned by the base form is also applied to the client selector.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        Valor = MyBase.MostrarGuardar(Valor)
        CodigoCliente.MostrarGuardar(Valor, False)
        Return Valor
    End Function

    ''' <summary>
    ''' When the profile is switched (mAbrir False), the header, lists and options are refreshed and
    ''' the query reruns if the profile has a name. When mAbrir is True, the report form for the
    ''' current mode opens with the negated index.
    ''' </summary>
    Private Sub ReporteCambiado(ByVal mAbrir As Boolean, ByVal mIndiceReporte As Long)
        If Not mAbrir Then
            AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), StringTable.GetString(-943628425), mReporte.NombreReporte, 0)
            RecargarComandos()
            If mReporte.NombreReporte <> String.Empty Then
                TraerPedidos()
            End If
        Else
            Select Case mTipoObjeto
                Case Estructuras.dcTipoObjeto.Cliente
                    AppGlobals.OpenFormByName(StringTable.GetString(-943534995), Empresa, -mIndiceReporte, CInt(mTipoObjeto), 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Case Estructuras.dcTipoObjeto.Proveedor
                    AppGlobals.OpenFormByName(StringTable.GetString(-943534987), Empresa, -mIndiceReporte, CInt(mTipoObjeto), 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The save button is enabled exactly when the profile reports changes.
    ''' </summary>
    Private Sub CambiosEnReporte(ByVal mModificado As Boolean)
        AppGlobals.Functions.BotonEnabled(Me.BarraHerramientas, StringTable.GetString(-943586538), mModificado)
    End Sub

    ''' <summary>
    ''' Points the search box at the current tab's grid and this form's toolbar.
    ''' </summary>
    Private Sub Buscador_Buscar(ByRef mLista As DataGridView, ByRef mBarra As ToolStrip) Handles Buscador.Buscar
        mLista = Me.tcfLista(False)
        mBarra = BarraHerramientas
    End Sub

    ''' <summary>
    ''' Focuses the new tab's grid, clears the search and shows all rows. The scroll bars are
    ''' switched off and on to refresh them, and the view is scrolled to the first visible cell of
    ''' the selected row.
    ''' </summary>
    Private Sub TabResultados_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TabResultados.Click
        AppGlobals.Functions.DarFoco(TabResultados.SelectedTab.Controls(0), False)
        Buscador.Borrar(String.Empty)
        Buscador.MostrarTodo(tcfLista(False))
        With tcfLista(False)
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With
        Dim mLista As DataGridView = tcfLista(False)
        If mLista.SelectedRows.Count > 0 Then
            For I As Integer = 0 To mLista.ColumnCount - 1
                If mLista.SelectedRows(0).Cells(I).Visible Then
                    mLista.FirstDisplayedCell = mLista.SelectedRows(0).Cells(I)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Applies only to the column list, matched by name. The column index from the list is shown or
    ''' hidden in every open tab, and Visible is written only when it differs.
    ''' </summary>
    Private Sub ColumnaSeleccionada(ByVal mLista As ocxListaComando, ByVal mIndice As Long, ByVal mVisible As Boolean, ByVal mTexto As String)
        If mLista.Name = StringTable.GetString(-943586388) Then
            For Each mCuenta As Estructuras.celTotalFiltro In mLineas
                With mCuenta.Filtro.Columns(CInt(mIndice))
                    If .Visible <> mVisible Then
                        .Visible = mVisible
                    End If
                End With
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds the combined summary tab by copying every group tab into it in mLineas order. Each
    ''' group gets a bold title row with its tab caption, then all of its rows, then a blank row. A
    ''' group with 3 data rows and a sum row takes 6 rows.
    ''' </summary>
    Private Sub IconosEstadosPagos()
        Dim mTotal As Integer = 0
        For Each mCuenta As Estructuras.celTotalFiltro In mLineas
            If mCuenta.NombreFiltro <> StringTable.GetString(-943586312) Then
                ' Each tab's last row is its sum row, so RowCount minus 1 counts data rows. This
                ' total sets the progress length and is passed to ProcesarColumnaSuma.
                mTotal += mCuenta.Filtro.RowCount - 1
            End If
        Next

        Dim mIcono As Image = AppGlobals.Functions.IconosEstado.Images(StringTable.GetString(-943584922))
        Dim mEstiloTitulo As New DataGridViewCellStyle
        Dim mEstiloTotal As New DataGridViewCellStyle
        With mEstiloTitulo
            .Font = New Font(GridResultados.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With
        With mEstiloTotal
            .Font = New Font(GridResultados.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        End With

        AppGlobals.Functions.IniciarProgreso(1, True, mTotal, Me.FindForm)
        Dim mResumen As Estructuras.celTotalFiltro = Cuenta(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54))
        Dim mFila As Integer = -1
        For Each mCuenta As Estructuras.celTotalFiltro In mLineas
            If mCuenta.NombreFiltro <> StringTable.GetString(-943586312) Then
                mFila += 1
                mResumen.Filtro.RowCount = mFila + 1
                mResumen.Filtro.Rows(mFila).DefaultCellStyle = mEstiloTitulo
                With mResumen.Filtro.Rows(mFila).Cells
                    For I As Integer = 0 To mCuenta.Filtro.ColumnCount - 1
                        .Item(I).Style = mEstiloTitulo
                        .Item(I).Value = String.Empty
                    Next
                    .Item(StringTable.GetString(-943673070)).Value = mCuenta.Tab.Text
                End With
                mResumen.Filtro.RowCount += mCuenta.Filtro.RowCount
                ' Values and tags are copied for every row. Styles are copied only for the last
                ' row, so the copied sum row keeps its bold look.
                For Each mRow As DataGridViewRow In mCuenta.Filtro.Rows
                    AppGlobals.Functions.Avanzar()
                    mFila += 1
                    With mResumen.Filtro.Rows(mFila)
                        .Tag = mRow.Tag
                        For J As Integer = 0 To mRow.Cells.Count - 1
                            .Cells(J).Value = mRow.Cells(J).Value
                            .Cells(J).Tag = mRow.Cells(J).Tag
                        Next
                        If mRow.Index = mCuenta.Filtro.RowCount - 1 Then
                            For K As Integer = 0 To mRow.Cells.Count - 1
                                .Cells(K).Style = mRow.Cells(K).Style
                            Next
                        End If
                    End With
                Next
                mFila += 1
                mResumen.Filtro.RowCount = mFila + 1
            End If
        Next

        AppGlobals.Functions.AgregarLineaSuma(mResumen.Filtro, StringTable.GetString(-943702983), _datosEmpresa.DecimalImportesVenta, mEstiloTitulo)
        Dim mSumas As String() = New String() {StringTable.GetString(-943537999), StringTable.GetString(-943537971)}
        AppGlobals.Functions.ProcesarColumnaSuma(mResumen.Filtro, mSumas, mResumen.Filtro.RowCount - 1, StringTable.GetString(-943706135), mTotal, Nothing)
        AppGlobals.Functions.TerminarProgreso()
    End Sub

    ''' <summary>
    ''' Saves the chosen client into the profile whenever the selector reports a change.
    ''' </summary>
    Private Sub CodigoCliente_Modificado(ByVal sender As Object, ByVal mModificado As Boolean) Handles CodigoCliente.Modificado
        mReporte.GuardarValor(StringTable.GetString(-943586348), CodigoCliente.IndiceCliente)
    End Sub

    ''' <summary>
    ''' Closing is cancelled when ConfirmarReporte returns False. A profile with an empty name is
    ''' passed to GuardarReporte before the base close runs.
    ''' </summary>
    Protected Overrides Sub frmDatos_FormClosing(sender As Object, e As Windows.Forms.FormClosingEventArgs)
        If Not Me.mReporte.ConfirmarReporte Then
            e.Cancel = True
            Exit Sub
        End If

        If Me.mReporte.NombreReporte.Length = 0 Then
            mReporte.GuardarReporte()
        End If

        MyBase.frmDatos_FormClosing(sender, e)
    End Sub

    Private Sub RadioEstadoActivo_CheckedChanged(sender As Object, e As EventArgs) Handles RadioEstadoActivo.CheckedChanged
        HabilitarControlesClientes()
    End Sub

    ''' <summary>
    ''' When RadioEstadoActivo is checked, CheckGuardarSaldo is forced on and locked. Otherwise it
    ''' is unlocked and keeps its current value.
    ''' </summary>
    Private Sub HabilitarControlesClientes()
        If Me.RadioEstadoActivo.Checked = True Then
            Me.CheckGuardarSaldo.Checked = True
            Me.CheckGuardarSaldo.Enabled = False
        Else
            Me.CheckGuardarSaldo.Enabled = True
        End If
    End Sub

End Class
