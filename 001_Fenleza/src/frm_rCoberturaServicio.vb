' Builds and runs a report over service records for one company, with its options held in a report
' profile (PerfilReporte) that these methods read with LeerValor and write with GuardarValor.
' Cargar calls Carga(0), which must run first: it creates the toolbar, the floating filter panels,
' the selection lists, the profile and the empty Filtros collection that every later method relies
' on. MostrarReporte queries the database with the chosen dates, client, group and type filters,
' works out a state for each row and places the row in a per-group tab grid obtained from
' ObtenerFiltro. GridDatos keeps one line per tab, and an optional summary tab gathers all groups.
' The settings of the last run are kept in fields so that unchanged settings reuse existing tabs,
' while changed settings discard them; BorrarPrincipal releases the profile, lists, tabs and tools
' window.
Imports DrataLor

Public Class frm_rCoberturaServicio
    ''' <summary>
    ''' Each of these selection lists is created in Carga through ComandosSecundarios or
    ''' ComandosPrincipales. BorrarPrincipal disposes each one and sets it to Nothing, so none of
    ''' them may be used after teardown.
    ''' </summary>
    Dim ListaEstados As ocxListaComando
    Dim ListaFiltroGrupo As ocxListaComando
    Dim ListaFiltroTipo As ocxListaComando
    Dim ListaColumnas As ocxListaComando
    ''' <summary>
    ''' Keyed collection of celTotalFiltro, one per result tab, keyed by the cleaned key from
    ''' ObtenerFiltro. Each entry's grid has this form's double-click and key handlers attached, and
    ''' LimpiarFiltros detaches them before disposal.
    ''' </summary>
    Dim Filtros As Collection
    ''' <summary>
    ''' This field and the date, client and date-type fields record the settings of the previous
    ''' MostrarReporte run. When any compared value differs, all tabs are thrown away instead of
    ''' being refilled.
    ''' </summary>
    Dim AgrupacionReporte As Integer
    Dim TipoFechaReporte As Integer
    Dim ClienteReporte As Integer
    ''' <summary>
    ''' Holds the stored report options and raises the GeneralHabilitado, CambiarReporte and
    ''' Modificado events handled here. It is created in Carga and disposed in BorrarPrincipal after
    ''' those handlers are removed.
    ''' </summary>
    Dim PerfilReporte As frmPerfilreporte
    Dim _NombreReporte As String = StringDecoder.GetString(-943572531)
    ''' <summary>
    ''' Filled from a company-scoped query in Carga, one celValores per row with an id and a text.
    ''' Each item is disposed in BorrarPrincipal.
    ''' </summary>
    Dim TrabajosOrigen As Collection
    Dim FechaInicialReporte As Date
    Dim FechaFinalReporte As Date
    ''' <summary>
    ''' A single tools window reused by AbrirHerramientas for as long as it has not been disposed.
    ''' </summary>
    Dim mfrmClases As frm_clHerramientas


    ''' <summary>
    ''' The base setup runs first, then Carga(0) builds everything, and only then does the header
    ''' panel get resized and filled. The header shows PerfilReporte.NombreReporte, and the profile
    ''' does not exist until Carga has created it.
    ''' </summary>
    Public Overrides Sub Cargar(mIndice As Long, mEmpresa As Long, ByVal Opcion1 As Long, Opcion2 As Long, Opcion3 As Long, Opcion4 As Long, ByVal mTipoObjetoPropietario As Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        Call MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        Carga(0)
        Call TerminarCarga(False)
        ObtenerPanelCabecera().Height = 65
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)
        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), PerfilReporte.NombreReporte, 0)
        OcultarConfig()
    End Sub

    Public Overrides ReadOnly Property Nombre As String
        Get
            Return "frm_rCoberturaServicio"
        End Get
    End Property

    ''' <summary>
    ''' Content index 1 moves focus to GridDatos. Every click makes the save button visible if it
    ''' was hidden, then lets the base class handle the click.
    ''' </summary>
    Protected Overrides Sub FichaClick(mBoton As String, IndiceContenido As Long, ByRef Cancelar As Boolean)
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(GridDatos, False)
        End Select
        If Not GuardarVisible Then
            MostrarGuardar(True)
        End If
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    ''' <summary>
    ''' Only index 0 does any work. The order of steps matters: PerfilReporte must exist before the
    ''' lists, which take it as an argument, and before CargarValores. Filtros must also be created
    ''' before the ObtenerFiltro call further down.
    ''' </summary>
    Private Sub Carga(ByVal IndiceContenido As Long)
        Dim mContador As Integer
        Dim mControl As Control
        Select Case IndiceContenido
            Case 0
                Dim mFichas As objFichas.Fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringDecoder.GetString(-943674868), 1, StringDecoder.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
                AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _datosEmpresa, Empresa, False)

                ' The toolbar is built only while it is empty, so a second call does not add
                ' duplicate buttons.
                If BarraHerramientas.Items.Count = 0 Then
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringDecoder.GetString(-943663200), String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringDecoder.GetString(-943587137), 33, StringDecoder.GetString(-943587137), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringDecoder.GetString(-943663910), 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringDecoder.GetString(-943639449), String.Empty)
                    AppGlobals.AddToolStripButton(Nombre, BarraHerramientas, StringDecoder.GetString(-943572769), 1, StringDecoder.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    ' This button and its separator are added only when at least one of the two
                    ' permissions is granted for the company. BotonClick still recognises its name
                    ' either way.
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943618395), Empresa) Or LicenseManager.HasPermission(StringDecoder.GetString(-943618330), Empresa) Then
                        AppGlobals.AddToolStripSeparator(BarraHerramientas, StringDecoder.GetString(-943639449), String.Empty)
                        AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringDecoder.GetString(-943605816), 23, StringDecoder.GetString(-943605816), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    End If
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringDecoder.GetString(-943682002), String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringDecoder.GetString(-943648226), 15, StringDecoder.GetString(-943648226), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringDecoder.GetString(-943671815), String.Empty)
                    AppGlobals.AddReportMenuItems(BarraHerramientas, AddressOf BarraBotonClick, String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringDecoder.GetString(-943657894), 31, StringDecoder.GetString(-943657894), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringDecoder.GetString(-943587117), String.Empty)
                    ' This item gets no handler. The next items pass its name as their last string
                    ' argument together with mode 3, so they are attached to it rather than to the
                    ' bar itself.
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringDecoder.GetString(-943587102), 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringDecoder.GetString(-943587085), 34, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943587102), 3)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringDecoder.GetString(-943586556), StringDecoder.GetString(-943587102))
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringDecoder.GetString(-943586538), 6, StringDecoder.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943587102), 3)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringDecoder.GetString(-943586499), 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943587102), 3)
                End If

                ' Setting Parent takes the panel out of Me.Controls, which shifts the later
                ' controls down by one. The counter is therefore stepped back so that it does not
                ' skip anything. For example, with four controls and a matching panel at index 1,
                ' the control that was at 2 moves to 1 and is checked next.
                mContador = 0
                While mContador <= Me.Controls.Count - 1
                    mControl = Me.Controls(mContador)
                    If TypeOf mControl Is Panel AndAlso mControl.Name.Contains(StringDecoder.GetString(-943599054)) Then
                        mControl.BackColor = AppGlobals.ColorPalette.FondoMarco
                        mControl.Parent = PanelPrincipal
                        mControl.Hide()
                        mControl.BringToFront()
                        mContador -= 1
                    End If
                    mContador += 1
                End While

                TrabajosOrigen = New Collection
                ' Company id is concatenated into the statement. Each row becomes a celValores
                ' with a numeric id and a text, and the other fields are left empty.
                Using mTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943572742) & CStr(Empresa) & StringDecoder.GetString(-943593049), True)
                    For Each mFila As DataRow In mTabla.Rows
                        TrabajosOrigen.Add(New Estructuras.celValores(CLng(mFila(StringDecoder.GetString(-943717056))), CStr(mFila(StringDecoder.GetString(-943717029))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                    Next
                End Using

                ' The handlers are attached before the profile loads, so any event it raises while
                ' loading already reaches this form.
                PerfilReporte = New frmPerfilreporte
                AddHandler PerfilReporte.GeneralHabilitado, AddressOf GeneralHabilitado
                AddHandler PerfilReporte.CambiarReporte, AddressOf PerfilReporte_CambiarReporte
                AddHandler PerfilReporte.Modificado, AddressOf PerfilReporte_Modificado
                PerfilReporte.Cargar(_NombreReporte, Empresa, 0)
                ' The report index arrives negated in Indice, because PerfilReporte_CambiarReporte
                ' opens a new form with -mIndice. Negating it again here restores the profile
                ' index.
                PerfilReporte.CargarReporte(-Indice)

                Buscador.Cargar(True)

                ' Every command name registered here is also the suffix of a floating panel, which
                ' the BotonAplicado handlers find by that prefix plus name.
                With ComandosSecundarios
                    .Iniciar(My.Application.Info, Empresa, Nombre, PanelPrincipal, tltAyuda)
                    .AgregarComando("OcxSeleccionFecha1", 6, 120, String.Empty)
                    ListaFiltroTipo = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943692113), 1, Estructuras.tsgTipoSeleccion.TiposServicio, String.Empty, False, PerfilReporte, 120, String.Empty, False)
                    ListaEstados = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943642622), 2, Estructuras.tsgTipoSeleccion.Ninguno, String.Empty, False, PerfilReporte, 100, String.Empty, False)
                    ListaColumnas = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943586388), 3, Estructuras.tsgTipoSeleccion.Ninguno, String.Empty, False, PerfilReporte, 100, String.Empty, False)
                    .AgregarComando(StringDecoder.GetString(-943597642), 4, 120, String.Empty)
                    ' Unchecking or checking a column in this list changes its visibility in every
                    ' result tab through ListaColumnas_UnSeleccionado.
                    AddHandler ListaColumnas.UnSeleccionado, AddressOf ListaColumnas_UnSeleccionado
                End With

                With ComandosPrincipales
                    .Iniciar(My.Application.Info, Empresa, Me.Name, PanelPrincipal, tltAyuda)
                    .AgregarComando(StringDecoder.GetString(-943585393), 5, 120, String.Empty)
                    ListaFiltroGrupo = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943620765), 7, Estructuras.tsgTipoSeleccion.Grupos, String.Empty, False, PerfilReporte, 100, String.Empty, False)
                End With

                SelectorFechas.Iniciar(My.Application.Info, Empresa, PerfilReporte, String.Empty, False)
                SelectorFechas.Cargar(PanelFechas)

                PestanasReporte.TabPages("tbpMasFiltros1").Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "tcaMasFiltros", 1, String.Empty)
                ' GridDatos has two columns: a text column for the tab titles and an integer
                ' column for the per-tab count that MostrarReporte increments.
                AppGlobals.AddGridColumn(Nombre, GridDatos, StringDecoder.GetString(-943586371), 0, 200, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, GridDatos, StringDecoder.GetString(-943706520), 7, 60, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Entero, 0, String.Empty)

                SelectorCliente.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.Cliente, False, False)
                SelectorCliente.MostrarRazonSocial = True

                ' Copies the stored profile values onto the option radios and the client selector
                ' before the lists are filled.
                CargarValores()

                ' ObtenerFiltro creates a temporary tab only so its column headers can be listed.
                ' LimpiarFiltros(True) then removes it, leaving Filtros empty before the first
                ' run.
                Filtros = New Collection
                With ListaColumnas
                    .IniciarCargaManual()
                    Dim mTotalFiltro As Estructuras.celTotalFiltro = ObtenerFiltro(StringDecoder.GetString(-943587137), String.Empty)
                    For Each mColumna As DataGridViewColumn In mTotalFiltro.Filtro.Columns
                        Dim mTitulo As String = mColumna.HeaderText
                        ' Columns with an empty header are skipped. The column's index becomes the
                        ' list item's id, which ObtenerFiltro and ListaColumnas_UnSeleccionado
                        ' later use directly as a column index in each tab grid.
                        If mTitulo.Length > 0 Then
                            .AgregarElementoManual(mColumna.Index, mTitulo, 0)
                        End If
                    Next
                    LimpiarFiltros(True)
                    .TerminarCargaManual()
                End With

                With ListaEstados
                    .IniciarCargaManual()
                    ' The ids -2, 8, 9 and 10 are the same ids that MostrarReporte checks with
                    ' ListaEstados.Seleccionado when it decides whether a row is shown.
                    .AgregarElementoManual(-2, AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40), 0)
                    .AgregarElementoManual(8, AppGlobals.Variables.MostrarEstadoDocumento(Estructuras.dcEstadoDocumento.Vigente), 0)
                    .AgregarElementoManual(9, AppGlobals.Variables.MostrarEstadoDocumento(Estructuras.dcEstadoDocumento.Vencido), 0)
                    .AgregarElementoManual(10, AppGlobals.Variables.MostrarEstadoDocumento(Estructuras.dcEstadoDocumento.Anulado), 0)
                    .TerminarCargaManual()
                End With

                ' The three option panels are registered with the profile, and the profile is then
                ' set to the not-yet-saved state once loading is complete.
                PerfilReporte.AgregarEventos(PanelOpcionesReporte)
                PerfilReporte.AgregarEventos(PanelOpcionesCliente)
                PerfilReporte.AgregarEventos(panelEstadoDocumento)
                PerfilReporte.EstadoGuardar(False)
        End Select
    End Sub

    ''' <summary>
    ''' Called after a different profile is loaded. It refreshes each list and the date selector
    ''' from the profile, then reapplies the radio and client values.
    ''' </summary>
    Private Sub Recargar()
        ListaFiltroTipo.Recargar()
        ListaEstados.Recargar()
        ListaFiltroGrupo.Recargar()
        ListaColumnas.Recargar()
        SelectorFechas.Recargar()
        CargarValores()
    End Sub

    ''' <summary>
    ''' For each option panel, the radio whose Tag equals the stored value is checked, and the
    ''' stored value defaults to 1. For example, a stored 3 checks the radio tagged 3. If no Tag
    ''' matches, the radios stay as they were.
    ''' </summary>
    Private Sub CargarValores()
        For Each mControl As Control In PanelOpcionesReporte.Controls
            If TypeOf mControl Is RadioButton Then
                If CInt(PerfilReporte.LeerValor(StringDecoder.GetString(-943585778), 1)) = CInt(mControl.Tag) Then
                    CType(mControl, RadioButton).Checked = True
                End If
            End If
        Next
        For Each mControl As Control In panelEstadoDocumento.Controls
            If TypeOf mControl Is RadioButton Then
                If CInt(PerfilReporte.LeerValor(StringDecoder.GetString(-943572923), 1)) = CInt(mControl.Tag) Then
                    CType(mControl, RadioButton).Checked = True
                End If
            End If
        Next
        For Each mControl As Control In PanelOpcionesCliente.Controls
            If TypeOf mControl Is RadioButton AndAlso CInt(PerfilReporte.LeerValor(StringDecoder.GetString(-943585393), 1)) = CInt(mControl.Tag) Then
                CType(mControl, RadioButton).Checked = True
            End If
        Next
        ' The client id defaults to 0 when nothing is stored. The save button is hidden while the
        ' profile is read-only.
        SelectorCliente.IndiceCliente = CLng(PerfilReporte.LeerValor(StringDecoder.GetString(-943586348), 0))
        AppGlobals.Functions.BotonVisible(BarraHerramientas, StringDecoder.GetString(-943586538), Not PerfilReporte.ModoLectura, False)
    End Sub

    ''' <summary>
    ''' Does nothing once the form is disposed, and lets the base class handle the click before
    ''' dispatching on the button name. Commands that need a detail row use ObtenerGridActivo(True),
    ''' which returns Nothing unless the active grid is tagged 1, so they do nothing on other tabs.
    ''' Copy and print accept any grid.
    ''' </summary>
    Protected Overrides Sub BotonClick(mNombre As String, IndiceContenido As Long)
        If Me.IsDisposed Then Return
        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            Case StringDecoder.GetString(-943648226)
                MostrarReporte()
            Case StringDecoder.GetString(-943663910)
                If ObtenerGridActivo(True) IsNot Nothing Then AbrirCliente(ObtenerGridActivo(True))
            Case StringDecoder.GetString(-943572769)
                If ObtenerGridActivo(True) IsNot Nothing Then AbrirDocumento(ObtenerGridActivo(True))
            Case StringDecoder.GetString(-943617441)
                If ObtenerGridActivo(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(ObtenerGridActivo(False), True, True)
            Case StringDecoder.GetString(-943617426)
                If ObtenerGridActivo(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(ObtenerGridActivo(False), False, False)
            Case StringDecoder.GetString(-943617411)
                If ObtenerGridActivo(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(ObtenerGridActivo(False), False, True)
            Case StringDecoder.GetString(-943657894)
                If ObtenerGridActivo(False) IsNot Nothing Then Imprimir(ObtenerGridActivo(False))
            Case StringDecoder.GetString(-943587137)
                PestanasReporte.SelectedTab = PestanasReporte.TabPages(0)
            Case StringDecoder.GetString(-943587085)
                PerfilReporte.AbrirReporte(Me)
            Case StringDecoder.GetString(-943586538)
                PerfilReporte.GuardarReporte()
            Case StringDecoder.GetString(-943586499)
                PerfilReporte.GuardarComo(Me, True)
            Case StringDecoder.GetString(-943605816)
                If ObtenerGridActivo(True) IsNot Nothing Then AbrirHerramientas(ObtenerGridActivo(True))
        End Select
    End Sub

    ''' <summary>
    ''' Shared by GridDatos and every tab grid, because ObtenerFiltro attaches it to each. Header
    ''' clicks have RowIndex -1 and are ignored. It acts on the active tab's grid rather than on
    ''' sender: a grid tagged 1 opens the document, and any other grid reads the row Tag as a
    ''' Filtros key and switches to that tab.
    ''' </summary>
    Private Sub GridDatos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridDatos.CellDoubleClick
        If e.RowIndex < 0 Then Return
        If CByte(ObtenerGridActivo(False).Tag) = 1 Then
            AbrirDocumento(ObtenerGridActivo(False))
        Else
            Dim mTag As Object = CStr(GridDatos.Rows(e.RowIndex).Tag)
            If mTag IsNot Nothing Then
                Dim mClave As String = CStr(mTag)
                ' A row with an empty Tag, such as a total line, has no tab to jump to.
                If mClave.Length = 0 Then Return
                PestanasReporte.SelectedTab = CType(Filtros(mClave), Estructuras.celTotalFiltro).Tab
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the selected document. SuppressKeyPress stops the grid from also moving to the
    ''' next row.
    ''' </summary>
    Private Sub GridDatos_KeyDown(sender As Object, e As KeyEventArgs) Handles GridDatos.KeyDown
        Select Case e.KeyCode
            Case Keys.Return
                If ObtenerGridActivo(True) IsNot Nothing Then AbrirDocumento(ObtenerGridActivo(True))
                e.SuppressKeyPress = True
        End Select
    End Sub

    ''' <summary>
    ''' Does nothing if the form never finished loading. Handlers are detached before the profile
    ''' and lists are disposed, and LimpiarFiltros(True) runs while Filtros and GridDatos still
    ''' exist. The base teardown runs last.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        If Not Cargado Then Return
        PerfilReporte.QuitarEventos(PanelOpcionesReporte)
        PerfilReporte.QuitarEventos(PanelOpcionesCliente)
        PerfilReporte.QuitarEventos(panelEstadoDocumento)
        RemoveHandler PerfilReporte.GeneralHabilitado, AddressOf GeneralHabilitado
        RemoveHandler PerfilReporte.CambiarReporte, AddressOf PerfilReporte_CambiarReporte
        RemoveHandler PerfilReporte.Modificado, AddressOf PerfilReporte_Modificado
        PerfilReporte.Dispose()
        RemoveHandler ListaColumnas.UnSeleccionado, AddressOf ListaColumnas_UnSeleccionado
        LimpiarFiltros(True)
        ListaFiltroTipo.Dispose()
        ListaEstados.Dispose()
        ListaFiltroGrupo.Dispose()
        ListaColumnas.Dispose()
        ListaFiltroTipo = Nothing
        ListaEstados = Nothing
        ListaFiltroGrupo = Nothing
        ListaColumnas = Nothing
        For Each mValor As Estructuras.celValores In TrabajosOrigen
            mValor.Dispose()
        Next
        If mfrmClases IsNot Nothing Then mfrmClases.Dispose()
        MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' The panel is found by prefix plus command name among PanelPrincipal's direct children,
    ''' placed at the position the command reports for its width and brought to the front.
    ''' </summary>
    Private Sub ComandosSecundarios_BotonAplicado(mNombre As String) Handles ComandosSecundarios.BotonAplicado
        Dim mPanel As Control = PanelPrincipal.Controls.Find(StringDecoder.GetString(-943599054) & mNombre, False)(0)
        mPanel.Select()
        Dim mPosicion As Point = ComandosSecundarios.Posicion(mNombre, mPanel.Width)
        If mPanel IsNot Nothing Then
            mPanel.Location = mPosicion
            mPanel.Show()
            mPanel.BringToFront()
        End If
    End Sub

    Private Sub ComandosPrincipales_BotonAplicado(mNombre As String) Handles ComandosPrincipales.BotonAplicado
        Dim mPanel As Control = PanelPrincipal.Controls.Find(StringDecoder.GetString(-943599054) & mNombre, False)(0)
        mPanel.Select()
        Dim mPosicion As Point = ComandosPrincipales.Posicion(mNombre, mPanel.Width)
        If mPanel IsNot Nothing Then
            mPanel.Location = mPosicion
            mPanel.Show()
            mPanel.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Escape hides every floating panel and resets both UltimoMostrado values, so the next click
    ''' on the same command shows its panel again. Returning True consumes the key.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(mControl As Control, keydata As Keys) As Boolean
        Select Case keydata
            Case Keys.Escape
                OcultarPaneles(True)
                Return True
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    ''' <summary>
    ''' Hides the panels but keeps UltimoMostrado, unlike Escape.
    ''' </summary>
    Private Sub Comandos_OcultarTodo() Handles ComandosPrincipales.OcultarTodo, ComandosSecundarios.OcultarTodo
        OcultarPaneles(False)
    End Sub

    ''' <summary>
    ''' Only panels whose name contains the panel prefix are hidden, so ordinary child controls stay
    ''' visible.
    ''' </summary>
    Private Sub OcultarPaneles(ByVal mReiniciar As Boolean)
        For Each mControl As Control In PanelPrincipal.Controls
            If TypeOf mControl Is Panel Then
                If mControl.Name.Contains(StringDecoder.GetString(-943599054)) Then
                    mControl.Hide()
                End If
            End If
        Next
        If mReiniciar Then
            ComandosSecundarios.UltimoMostrado = String.Empty
            ComandosPrincipales.UltimoMostrado = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Reads the current options, decides whether to reuse or discard the tabs, builds and runs the
    ''' query, then places each row in a tab according to the grouping option. When the loop ends,
    ''' tabs that were not used this run are dropped, totals are added and the summary tab is built
    ''' when needed.
    ''' </summary>
    Private Sub MostrarReporte()
        OcultarPaneles(True)
        Dim mOrden As String
        Dim mFiltroSql As String
        Dim mTotalFiltro As Estructuras.celTotalFiltro
        Dim mAgrupacion As Integer = CInt(PerfilReporte.LeerValor(StringDecoder.GetString(-943585778), 1))
        Dim mEstado As Estructuras.dcEstadoDocumento
        Dim mMostrar As Byte
        Dim mServicio As String
        Dim mFechaInicial As Date
        Dim mFechaFinal As Date
        Dim mTipoFecha As Integer
        Dim mCondicionFecha As String
        Dim mTipoCliente As Integer = CInt(PerfilReporte.LeerValor(StringDecoder.GetString(-943585393), 1))
        mTipoFecha = CInt(PerfilReporte.LeerValor(StringDecoder.GetString(-943572923), 1))
        mFechaInicial = SelectorFechas.FechaIni
        mFechaFinal = SelectorFechas.FechaFin

        ' If any setting changed since the last run, all tabs are discarded. For example, changing
        ' only the final date gives a non-zero Date.Compare, so every tab and the GridDatos lines
        ' are rebuilt from scratch.
        If Not Date.Compare(mFechaInicial, FechaInicialReporte) = 0 Or Not Date.Compare(mFechaFinal, FechaFinalReporte) = 0 Or Not AgrupacionReporte = mAgrupacion Or Not mTipoCliente = ClienteReporte Or Not mTipoFecha = TipoFechaReporte Then
            LimpiarFiltros(True)
        End If
        AgrupacionReporte = mAgrupacion
        FechaInicialReporte = mFechaInicial
        FechaFinalReporte = mFechaFinal
        ClienteReporte = mTipoCliente

        ' Existing tabs are reset for refilling. Only the tabs that ObtenerFiltro marks Revisado
        ' again during this run survive the LimpiarFiltros(False) call after the loop.
        ReiniciarFiltros()
        ' For every grouping except 1, the summary tab is requested first. A new summary tab is
        ' therefore added to Filtros before the group tabs, and it is marked Revisado so that it
        ' is kept.
        If mAgrupacion <> 1 Then
            ObtenerFiltro(StringDecoder.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 54))
        End If

        Dim mContador As Integer
        Dim mEstadoTexto, mNombreCliente As String
        Dim mJoin, mCondicionCliente As String
        Dim mIconoVencido As Image
        Dim mFechaAlta, mFechaServicio As Date
        Dim mIconoSinEstado As Image
        Dim mSql As String
        Dim mHorarios As Collection
        Dim mIconoVigente As Image
        ' The server's clock gives the reference day used to classify each row, so the client
        ' machine's date has no effect.
        Dim mHoy As Date = AppGlobals.Connection.HoraServidor()

        mIconoSinEstado = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943584922))
        mIconoVencido = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943572164))
        mIconoVigente = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943572151))

        ' The sort clause grows with the grouping and date-type options so that rows arrive
        ' ordered by group. Grouping 4 adds nothing at this step.
        mOrden = StringDecoder.GetString(-943586752)
        Select Case mAgrupacion
            Case 2
                mOrden &= StringDecoder.GetString(-943572155)
            Case 3
                mOrden &= StringDecoder.GetString(-943572143)
            Case 5
                mOrden &= StringDecoder.GetString(-943586685)
            Case 6
                mOrden &= StringDecoder.GetString(-943689727)
            Case 4
        End Select
        Select Case mTipoFecha
            Case 1
                mOrden &= StringDecoder.GetString(-943572116)
            Case 2
                mOrden &= StringDecoder.GetString(-943572099)
        End Select
        mOrden = mOrden.Replace(StringDecoder.GetString(-943583879), StringDecoder.GetString(-943586752))

        mHorarios = AppGlobals.Functions.IniciarHorariosHabil(AppGlobals.Connection, Empresa, Estructuras.dcTipoObjeto.Ninguno, 0)

        mCondicionCliente = StringDecoder.GetString(-943718069)
        mJoin = StringDecoder.GetString(-943718069)
        ' The client condition is added only for client option 2, using the id chosen in
        ' SelectorCliente.
        If mTipoCliente = 2 Then
            mCondicionCliente = StringDecoder.GetString(-943691163) & CStr(SelectorCliente.IndiceCliente) & StringDecoder.GetString(-943718069)
        End If

        mFiltroSql = StringDecoder.GetString(-943584149)
        ' When the group list does not report -1 as selected, a join built from its selection is
        ' added for company-scoped groups, together with a matching condition.
        If Not ListaFiltroGrupo.Seleccionado(-1) Then
            mJoin = StringDecoder.GetString(-943572095) & 2 & StringDecoder.GetString(-943571996) & CStr(Empresa) & StringDecoder.GetString(-943584243) & ListaFiltroGrupo.FiltroSeleccionado(StringDecoder.GetString(-943572469)) & StringDecoder.GetString(-943584240)
            mFiltroSql &= StringDecoder.GetString(-943572474)
        End If
        If Not ListaFiltroTipo.Seleccionado(-1) Then
            mFiltroSql &= ListaFiltroTipo.FiltroSeleccionado(StringDecoder.GetString(-943572445))
        End If
        mFiltroSql = mFiltroSql.Replace(StringDecoder.GetString(-943572403), StringDecoder.GetString(-943584149))
        ' If neither the group nor the type list added anything, the fragment is dropped entirely.
        If mFiltroSql = StringDecoder.GetString(-943584149) Then mFiltroSql = String.Empty

        mCondicionFecha = String.Empty
        ' Date type 1 and any other value select different date conditions. Both ends of the range
        ' come from SelectorFechas and are formatted by FechaMySQL.
        If mTipoFecha = 1 Then
            mCondicionFecha = StringDecoder.GetString(-943572388) & AppGlobals.Functions.FechaMySQL(mFechaInicial, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(mFechaFinal, True)
        Else
            mCondicionFecha = StringDecoder.GetString(-943572377) & AppGlobals.Functions.FechaMySQL(mFechaInicial, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(mFechaFinal, True)
        End If

        ' The whole statement is assembled by concatenation from the join, company id, client
        ' condition, date condition, list fragments and sort clause.
        mSql = StringDecoder.GetString(-943572338) & mJoin & StringDecoder.GetString(-943572233) & CStr(Empresa) & mCondicionCliente & StringDecoder.GetString(-943577633) & mCondicionFecha & StringDecoder.GetString(-943718069) & mFiltroSql & StringDecoder.GetString(-943718069) & mOrden

        ' Layout of GridDatos and every existing tab is suspended while rows are added.
        ' SuspenderDiseno(2) at the end resumes it, so the two calls must stay paired.
        SuspenderDiseno(1)
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm())
        AppGlobals.Functions.Avanzar()
        AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583660))
        Using mTabla As DataTable = AppGlobals.Connection.Consultar(mSql, True)
            AppGlobals.Functions.TerminarProgreso()
            ' The progress maximum is the row count divided by 200, rounded down, with one step
            ' every 200 rows. For example, 1,050 rows give 5 steps, advanced at rows 200, 400,
            ' 600, 800 and 1,000.
            AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(mTabla.Rows.Count / 200)), Me.FindForm())
            AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583621))
            mContador = 0
            For Each mFila As DataRow In mTabla.Rows
                mContador += 1
                If mContador Mod 200 = 0 Then AppGlobals.Functions.Avanzar()
                mTotalFiltro = Nothing
                ' The name column is passed through DecodeCipherText before it is shown and before
                ' it is used as a grouping key.
                mNombreCliente = LicenseManager.DecodeCipherText(CStr(mFila(StringDecoder.GetString(-943673070))))
                mEstado = Estructuras.dcEstadoDocumento.Ninguno
                mFechaServicio = CDate(mFila(StringDecoder.GetString(-943631114)))
                mFechaAlta = CDate(mFila(StringDecoder.GetString(-943572143)))
                mServicio = String.Empty
                mEstadoTexto = String.Empty
                ' A null service value is replaced by a system text, so the service cell and the
                ' service grouping never receive DBNull.
                If Not mFila.IsNull(StringDecoder.GetString(-943689727)) Then
                    mServicio = CStr(mFila(StringDecoder.GetString(-943689727)))
                Else
                    mServicio = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 31)
                End If

                ' Only the date parts are compared. A service date earlier than the server's
                ' current day makes the row Vencido, and today or later makes it Vigente, whatever
                ' the time of day.
                If Date.Compare(mFechaServicio.Date, mHoy.Date) < 0 Then
                    mEstado = Estructuras.dcEstadoDocumento.Vencido
                Else
                    mEstado = Estructuras.dcEstadoDocumento.Vigente
                End If

                ' A row is kept only when the id for its state is checked in ListaEstados, using
                ' the ids loaded in Carga.
                mMostrar = 0
                Select Case mEstado
                    Case Estructuras.dcEstadoDocumento.Ninguno
                        If ListaEstados.Seleccionado(-2) Then mMostrar = 1
                    Case Estructuras.dcEstadoDocumento.Anulado
                        If ListaEstados.Seleccionado(10) Then mMostrar = 1
                    Case Estructuras.dcEstadoDocumento.Vencido
                        If ListaEstados.Seleccionado(9) Then mMostrar = 1
                    Case Estructuras.dcEstadoDocumento.Vigente
                        If ListaEstados.Seleccionado(8) Then mMostrar = 1
                End Select

                If mMostrar = 1 Then
                    mEstadoTexto = AppGlobals.Variables.MostrarEstadoDocumento(mEstado)
                    ' The grouping decides the tab key and title. Grouping 1 puts everything in
                    ' one tab. For groupings 3 and 4 the key is the month number followed by the
                    ' year with no separator. For grouping 5 the key joins the client code and
                    ' name, so two clients with the same name get separate tabs while showing the
                    ' same title.
                    Select Case mAgrupacion
                        Case 1
                            mTotalFiltro = ObtenerFiltro(StringDecoder.GetString(-943586371), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 36))
                        Case 2
                            mTotalFiltro = ObtenerFiltro(CStr(CByte(mEstado)), mEstadoTexto)
                        Case 3
                            mTotalFiltro = ObtenerFiltro(CStr(mFechaAlta.Month) & CStr(mFechaAlta.Year), Format(mFechaAlta, StringDecoder.GetString(-943583559)))
                        Case 4
                            mTotalFiltro = ObtenerFiltro(CStr(mFechaServicio.Month) & CStr(mFechaServicio.Year), Format(mFechaServicio, StringDecoder.GetString(-943583559)))
                        Case 5
                            mTotalFiltro = ObtenerFiltro(CStr(mFila(StringDecoder.GetString(-943697091))) & mNombreCliente, mNombreCliente)
                        Case 6
                            mTotalFiltro = ObtenerFiltro(mServicio, mServicio)
                    End Select

                    ' A row is appended to the chosen tab's grid by raising RowCount and then
                    ' filling in the last row.
                    With mTotalFiltro
                        .Filtro.RowCount += 1
                        With .Filtro.Rows(.Filtro.Rows.Count - 1).Cells
                            Select Case mEstado
                                Case Estructuras.dcEstadoDocumento.Ninguno
                                    .Item(StringDecoder.GetString(-943686966)).Value = mIconoSinEstado
                                Case Estructuras.dcEstadoDocumento.Anulado
                                    .Item(StringDecoder.GetString(-943686966)).Value = mIconoVencido
                                Case Estructuras.dcEstadoDocumento.Vencido
                                    .Item(StringDecoder.GetString(-943686966)).Value = mIconoVencido
                                Case Estructuras.dcEstadoDocumento.Vigente
                                    .Item(StringDecoder.GetString(-943686966)).Value = mIconoVigente
                            End Select
                            .Item(StringDecoder.GetString(-943673070)).Value = mNombreCliente
                            ' The client cell's Tag keeps an id column from the result row,
                            ' separate from the row Tag set below.
                            .Item(StringDecoder.GetString(-943673070)).Tag = CLng(mFila(StringDecoder.GetString(-943716875)))
                            .Item(StringDecoder.GetString(-943697091)).Value = CStr(mFila(StringDecoder.GetString(-943697091)))
                            .Item("Solo impresos").Value = mEstadoTexto
                            .Item(StringDecoder.GetString(-943584948)).Value = mFechaServicio
                            .Item(StringDecoder.GetString(-943577607)).Value = mFechaAlta
                            .Item(StringDecoder.GetString(-943689727)).Value = mServicio
                            .Item(StringDecoder.GetString(-943689727)).Tag = 1
                        End With
                        ' The tab's Linea row counts one for each row added. For example, three
                        ' rows placed in one tab leave it at 3 more than it held before this run.
                        With .Linea.Cells
                            .Item(StringDecoder.GetString(-943711212)).Value = CInt(.Item(StringDecoder.GetString(-943711212)).Value) + 1
                        End With
                        ' The row Tag keeps the result row's id. AbrirDocumento reads it through
                        ' ItemID when a row is opened.
                        .Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(mFila(StringDecoder.GetString(-943717056)))
                    End With
                End If
            Next
        End Using

        ' Order matters here: tabs not reused are removed first, then totals are added, and the
        ' summary is built only for groupings other than 1. Layout resumes last.
        AppGlobals.Functions.TerminarProgreso()
        LimpiarFiltros(False)
        AgregarTotales()
        If mAgrupacion <> 1 Then
            GenerarResumen()
        End If
        AppGlobals.Functions.TerminarHorariosHabil(mHorarios)
        SuspenderDiseno(2)
    End Sub

    ''' <summary>
    ''' Direction 1 moves up and 2 moves down. mCancelar stays True when there is no detail grid, no
    ''' selection or no row in that direction, for example moving up from row 0. Otherwise the
    ''' selection moves and the new row's document is opened.
    ''' </summary>
    Private Sub MoverSeleccion(ByVal mDireccion As Byte, ByRef mCancelar As Boolean)
        mCancelar = True
        If ObtenerGridActivo(True) Is Nothing Then Return
        If ObtenerGridActivo(True).SelectedRows.Count = 0 Then Return
        Dim mFila As Integer = ObtenerGridActivo(True).SelectedRows(0).Index
        Select Case mDireccion
            Case 1
                If mFila - 1 < 0 Then Return
                mFila -= 1
            Case 2
                If mFila + 1 > ObtenerGridActivo(True).RowCount - 1 Then Return
                mFila += 1
        End Select
        ObtenerGridActivo(True).SelectedRows(0).Selected = False
        ObtenerGridActivo(True).Rows(mFila).Selected = True
        AbrirDocumento(ObtenerGridActivo(True))
        mCancelar = False
    End Sub

    ''' <summary>
    ''' ItemID returning 0 means no usable row, and no form is opened in that case.
    ''' </summary>
    Private Sub AbrirCliente(ByVal mGrid As DataGridView)
        Dim mIndice As Long = AppGlobals.Functions.ItemID(mGrid, StringDecoder.GetString(-943686942))
        If mIndice = 0 Then Return
        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), Empresa, mIndice, 2, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Opens the document form for the selected row's id. An id of 0 opens nothing.
    ''' </summary>
    Private Sub AbrirDocumento(ByVal mGrid As DataGridView)
        Dim mIndice As Long = AppGlobals.Functions.ItemID(mGrid)
        If mIndice = 0 Then Return
        AppGlobals.OpenFormByName(StringDecoder.GetString(-943574408), Empresa, mIndice, 0, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' With mTodos set, every tab is removed and GridDatos is emptied; otherwise only tabs not
    ''' marked Revisado are removed. Removing from the 1-based Collection shifts later items down,
    ''' so the index is stepped back. For example, removing item 2 of 3 makes the old item 3 the new
    ''' item 2, which is checked next.
    ''' </summary>
    Private Sub LimpiarFiltros(ByVal mTodos As Boolean)
        Dim mIndiceFiltro As Integer = 1
        While mIndiceFiltro <= Filtros.Count
            Dim mFiltro As Estructuras.celTotalFiltro = CType(Filtros(mIndiceFiltro), Estructuras.celTotalFiltro)
            If Not mFiltro.Revisado Or mTodos Then
                ' The grid handlers are detached before the tab is disposed, so the grid no longer
                ' holds references to this form's handlers.
                RemoveHandler mFiltro.Filtro.CellDoubleClick, AddressOf GridDatos_CellDoubleClick
                RemoveHandler mFiltro.Filtro.KeyDown, AddressOf GridDatos_KeyDown
                mFiltro.Dispose()
                Filtros.Remove(mIndiceFiltro)
                mIndiceFiltro -= 1
            End If
            mIndiceFiltro += 1
        End While
        If mTodos Then
            Filtros.Clear()
            GridDatos.Rows.Clear()
        End If
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' Returns the existing tab for a key or creates it. An empty key or title is replaced by a
    ''' system text, and spaces become underscores, so "A B" and "A_B" share a tab. Collection keys
    ''' are compared without regard to case, so keys that differ only in case also share a tab.
    ''' </summary>
    Private Function ObtenerFiltro(ByVal mClave As String, ByVal mTitulo As String) As Estructuras.celTotalFiltro
        If mClave.Length = 0 Then mClave = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)
        If mTitulo.Length = 0 Then mTitulo = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)
        mClave = mClave.Replace(" "c, "_"c)
        Dim mTotalFiltro As Estructuras.celTotalFiltro
        If Not Filtros.Contains(mClave.Replace(" "c, "_"c)) Then
            mTotalFiltro = New Estructuras.celTotalFiltro(PestanasReporte, GridDatos, mClave, mTitulo, -1)
            With mTotalFiltro
                .Filtro.Name = "grdMasFiltros"
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943577612), 0, 16, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Imagen, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692747), 1, 80, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943686942), 2, 200, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692113), 6, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Solo impresos", 3, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943578109), 5, 90, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943584948), 4, 90, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
                AddHandler .Filtro.CellDoubleClick, AddressOf GridDatos_CellDoubleClick
                AddHandler .Filtro.KeyDown, AddressOf GridDatos_KeyDown
                ' Columns tagged -1 are always hidden. The loop after this one applies the column
                ' list's check states but never shows a -1 column, because the list item's Tag is
                ' used as the column index.
                For Each mColumna As DataGridViewColumn In .Filtro.Columns
                    If CInt(mColumna.Tag) = -1 Then
                        mColumna.Visible = False
                    End If
                Next
                For Each mElemento As ListViewItem In ListaColumnas.Lista.Items
                    .Filtro.Columns(CInt(mElemento.Tag)).Visible = mElemento.Checked And CInt(.Filtro.Columns(CInt(mElemento.Tag)).Tag) > -1
                Next
            End With
            ' The cleaned key is used again here, so later lookups with the same raw key find this
            ' tab.
            Filtros.Add(mTotalFiltro, mClave)
        Else
            mTotalFiltro = CType(Filtros(mClave), Estructuras.celTotalFiltro)
        End If
        ' Every tab returned, whether new or existing, is marked so that LimpiarFiltros(False)
        ' keeps it after this run.
        mTotalFiltro.Revisado = True
        Return mTotalFiltro
    End Function

    ''' <summary>
    ''' Takes the first control of the selected tab as its grid. It returns Nothing for an empty
    ''' tab, and also when mSoloDetalle is set and the grid's Tag is not 1.
    ''' </summary>
    Private Function ObtenerGridActivo(ByVal mSoloDetalle As Boolean) As DataGridView
        If PestanasReporte.SelectedTab.Controls.Count = 0 Then Return Nothing
        Dim mControl As Control = PestanasReporte.SelectedTab.Controls(0)
        If CByte(CType(mControl, DataGridView).Tag) = 1 Or Not mSoloDetalle Then
            Return CType(mControl, DataGridView)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Mode 1 suspends layout on GridDatos and every tab grid, and any other mode resumes it.
    ''' </summary>
    Private Sub SuspenderDiseno(ByVal mModo As Byte)
        If mModo = 1 Then
            GridDatos.SuspendLayout()
        Else
            GridDatos.ResumeLayout()
        End If
        For Each mTotalFiltro As Estructuras.celTotalFiltro In Filtros
            If mModo = 1 Then
                mTotalFiltro.Filtro.SuspendLayout()
            Else
                mTotalFiltro.Filtro.ResumeLayout()
            End If
        Next
    End Sub

    ''' <summary>
    ''' GridDatos gets a sum line that adds up its count column. Every tab except the summary gets a
    ''' total line keyed on its client column with no columns summed.
    ''' </summary>
    Private Sub AgregarTotales()
        AppGlobals.Functions.AgregarLineaSuma(GridDatos, StringDecoder.GetString(-943586371), 0)
        Dim mColumnas() As String = New String() {StringDecoder.GetString(-943706520)}
        AppGlobals.Functions.ProcesarColumnaSuma(GridDatos, mColumnas, GridDatos.RowCount - 1, StringDecoder.GetString(-943586371), 0, Nothing)
        For Each mTotalFiltro As Estructuras.celTotalFiltro In Filtros
            If mTotalFiltro.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                AppGlobals.Functions.AgregarLineaSuma(mTotalFiltro.Filtro, StringDecoder.GetString(-943686942), 0)
                Dim mSinColumnas() As String = New String() {}
                AppGlobals.Functions.ProcesarColumnaSuma(mTotalFiltro.Filtro, mSinColumnas, mTotalFiltro.Filtro.RowCount - 1, StringDecoder.GetString(-943692113), 0, Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The title joins the profile name, the form text, the current date and time and the tab
    ''' caption. One column is summed in the printout and the icon column is left out.
    ''' </summary>
    Private Sub Imprimir(ByVal mGrid As DataGridView)
        Dim mColumnasSuma() As String = New String() {StringDecoder.GetString(-943686942)}
        Dim mColumnasOcultas() As String = New String() {StringDecoder.GetString(-943577612)}
        Dim mTitulo As String = PerfilReporte.NombreReporte & StringDecoder.GetString(-943718069) & Text & StringDecoder.GetString(-943584916) & AppGlobals.Functions.Formato(Now, Estructuras.tvTipoCampo.FechaHora, 0, True, False) & StringDecoder.GetString(-943711179) & CType(mGrid.Parent, TabPage).Text
        Using mImpresion As New GridPrinter(mGrid, mTitulo, Empresa, True, mColumnasSuma, mColumnasOcultas, False)
            mImpresion.PrintOrPreview(AddressOf GeneralHabilitado, Me)
        End Using
    End Sub

    ''' <summary>
    ''' Removes the last GridDatos row, which AgregarTotales appended on the previous run, so it is
    ''' not counted as a tab line again. Each tab is then reset before refilling.
    ''' </summary>
    Private Sub ReiniciarFiltros()
        If GridDatos.RowCount > 0 Then
            GridDatos.RowCount -= 1
        End If
        For Each mTotalFiltro As Estructuras.celTotalFiltro In Filtros
            mTotalFiltro.Reiniciar()
        Next
    End Sub

    ''' <summary>
    ''' An existing profile refreshes the header, reloads every option and runs the report if the
    ''' profile has a name. A new profile opens another instance of this form with the index
    ''' negated, which Carga negates back.
    ''' </summary>
    Private Sub PerfilReporte_CambiarReporte(ByVal mNuevo As Boolean, ByVal mIndice As Long)
        If Not mNuevo Then
            AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), PerfilReporte.NombreReporte, 0)
            Recargar()
            If PerfilReporte.NombreReporte <> String.Empty Then
                MostrarReporte()
            End If
        Else
            AppGlobals.OpenFormByName("frm_rCoberturaServicio", Empresa, -mIndice, 0, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' The save button is enabled only while the profile has unsaved changes.
    ''' </summary>
    Private Sub PerfilReporte_Modificado(ByVal mModificado As Boolean)
        AppGlobals.Functions.BotonEnabled(BarraHerramientas, StringDecoder.GetString(-943586538), mModificado)
    End Sub

    ''' <summary>
    ''' The search box always works on the grid of the currently selected tab, detail or not.
    ''' </summary>
    Private Sub Buscador_Buscar(ByRef mGrid As DataGridView, ByRef mBarra As ToolStrip) Handles Buscador.Buscar
        mGrid = ObtenerGridActivo(False)
        mBarra = BarraHerramientas
    End Sub

    ''' <summary>
    ''' Focus and the search move to the new tab's grid. Scroll bars are switched off and back on,
    ''' then the grid scrolls to the first visible cell of the selected row so that row is in view.
    ''' </summary>
    Private Sub PestanasReporte_Click(sender As Object, e As EventArgs) Handles PestanasReporte.Click
        AppGlobals.Functions.DarFoco(PestanasReporte.SelectedTab.Controls(0), False)
        Buscador.Borrar(String.Empty)
        Buscador.MostrarTodo(ObtenerGridActivo(False))
        Dim mGrid As DataGridView
        Dim mColumna As Integer
        With ObtenerGridActivo(False)
            .ScrollBars = System.Windows.Forms.ScrollBars.None
            .ScrollBars = System.Windows.Forms.ScrollBars.Both
        End With
        mGrid = ObtenerGridActivo(False)
        If mGrid.SelectedRows.Count > 0 Then
            For mColumna = 0 To mGrid.ColumnCount - 1
                If mGrid.SelectedRows(0).Cells(mColumna).Visible Then
                    mGrid.FirstDisplayedCell = mGrid.SelectedRows(0).Cells(mColumna)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' mIndice is the column index stored as the list item's id in Carga, and the change applies to
    ''' every tab. Grids already in the requested state are skipped. One named column also toggles a
    ''' second column with it.
    ''' </summary>
    Private Sub ListaColumnas_UnSeleccionado(ByVal mLista As ocxListaComando, ByVal mIndice As Long, ByVal mSeleccionado As Boolean, ByVal mTexto As String)
        Select Case mLista.Name
            Case StringDecoder.GetString(-943586388)
                For Each mTotalFiltro As Estructuras.celTotalFiltro In Filtros
                    With mTotalFiltro.Filtro.Columns(CInt(mIndice))
                        If .Visible <> mSeleccionado Then
                            .Visible = mSeleccionado
                            If .Name = StringDecoder.GetString(-943578082) Then
                                mTotalFiltro.Filtro.Columns(StringDecoder.GetString(-943578080)).Visible = mSeleccionado
                            End If
                        End If
                    End With
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the summary tab from every group tab. Each group adds a styled title row, copies of
    ''' all its rows including its total line, and a blank row with an icon. For example, groups of
    ''' 3 and 5 rows, each with a total line, produce 6 + 8 = 14 rows before the final sum line.
    ''' </summary>
    Private Sub GenerarResumen()
        Dim mFila As Integer
        Dim mResumen As Estructuras.celTotalFiltro
        Dim mCelda As Integer
        Dim mColumna, mEstilo As Integer
        Dim mEstiloTitulo As DataGridViewCellStyle
        Dim mTotalLineas As Integer = 0
        ' The progress maximum counts each group's rows minus one, leaving out its total line. In
        ' the example above that is 3 + 5 = 8.
        For Each mFiltro As Estructuras.celTotalFiltro In Filtros
            If mFiltro.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                mTotalLineas = mTotalLineas + (mFiltro.Filtro.RowCount - 1)
            End If
        Next

        Dim mIcono As Image = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943584922))
        mEstiloTitulo = New DataGridViewCellStyle
        Dim mEstiloTotal As New DataGridViewCellStyle
        With mEstiloTitulo
            .Font = New Font(GridDatos.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With
        With mEstiloTotal
            .Font = New Font(GridDatos.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        End With

        AppGlobals.Functions.IniciarProgreso(1, True, mTotalLineas, Me.FindForm())
        mResumen = ObtenerFiltro(StringDecoder.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 54))
        mFila = -1
        For Each mTotalFiltro As Estructuras.celTotalFiltro In Filtros
            If mTotalFiltro.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                mFila += 1
                ' The title row uses the group grid's column count, which matches the summary grid
                ' because ObtenerFiltro gives every tab the same columns.
                mResumen.Filtro.RowCount = mFila + 1
                mResumen.Filtro.Rows(mFila).DefaultCellStyle = mEstiloTitulo
                With mResumen.Filtro.Rows(mFila).Cells
                    For mColumna = 0 To mTotalFiltro.Filtro.ColumnCount - 1
                        .Item(mColumna).Style = mEstiloTitulo
                        .Item(mColumna).Value = String.Empty
                    Next
                    .Item(StringDecoder.GetString(-943673070)).Value = mTotalFiltro.Tab.Text
                    .Item(StringDecoder.GetString(-943686966)).Value = mIcono
                End With
                ' Room for all the group's rows is made at once, and the loop fills them in order
                ' by advancing mFila.
                mResumen.Filtro.RowCount += mTotalFiltro.Filtro.RowCount
                For Each mLineaOrigen As DataGridViewRow In mTotalFiltro.Filtro.Rows
                    AppGlobals.Functions.Avanzar()
                    mFila += 1
                    With mResumen.Filtro.Rows(mFila)
                        .Tag = mLineaOrigen.Tag
                        For mCelda = 0 To mLineaOrigen.Cells.Count - 1
                            .Cells(mCelda).Value = mLineaOrigen.Cells(mCelda).Value
                            .Cells(mCelda).Tag = mLineaOrigen.Cells(mCelda).Tag
                        Next
                        ' Cell styles are copied only for the group's last row, its total line, so
                        ' that line keeps its formatting in the summary.
                        If mLineaOrigen.Index = mTotalFiltro.Filtro.RowCount - 1 Then
                            For mEstilo = 0 To mLineaOrigen.Cells.Count - 1
                                .Cells(mEstilo).Style = mLineaOrigen.Cells(mEstilo).Style
                            Next
                        End If
                    End With
                Next
                mFila += 1
                mResumen.Filtro.RowCount = mFila + 1
                With mResumen.Filtro.Rows(mFila).Cells
                    .Item(StringDecoder.GetString(-943686966)).Value = mIcono
                End With
            End If
        Next
        ' The final sum line uses the company's sales-amount decimals and the title style, and
        ' mTotalLineas is passed to ProcesarColumnaSuma.
        AppGlobals.Functions.AgregarLineaSuma(mResumen.Filtro, StringDecoder.GetString(-943686942), _datosEmpresa.DecimalImportesVenta, mEstiloTitulo)
        Dim mSinColumnas() As String = New String() {}
        AppGlobals.Functions.ProcesarColumnaSuma(mResumen.Filtro, mSinColumnas, mResumen.Filtro.RowCount - 1, StringDecoder.GetString(-943692113), mTotalLineas, Nothing)
        AppGlobals.Functions.TerminarProgreso()
    End Sub

    ''' <summary>
    ''' The chosen client is stored under the same profile key that CargarValores reads back.
    ''' </summary>
    Private Sub SelectorCliente_Modificado(sender As Object, ByVal mModificado As Boolean) Handles SelectorCliente.Modificado
        PerfilReporte.GuardarValor(StringDecoder.GetString(-943586348), SelectorCliente.IndiceCliente)
    End Sub

    ''' <summary>
    ''' If ConfirmarReporte returns False, closing is cancelled. A profile that still has no name is
    ''' saved before the base close handling runs.
    ''' </summary>
    Protected Overrides Sub frmDatos_FormClosing(sender As Object, e As FormClosingEventArgs)
        If Not PerfilReporte.ConfirmarReporte() Then
            e.Cancel = True
            Return
        End If
        If PerfilReporte.NombreReporte.Length = 0 Then
            PerfilReporte.GuardarReporte()
        End If
        MyBase.frmDatos_FormClosing(sender, e)
    End Sub

    ''' <summary>
    ''' If the tools window is still open, it receives the new grid and is restored and brought
    ''' forward instead of being recreated. Otherwise a new window is loaded for clients and given
    ''' the grid before it is shown.
    ''' </summary>
    Private Sub AbrirHerramientas(ByVal mGrid As DataGridView)
        If mfrmClases IsNot Nothing AndAlso Not mfrmClases.IsDisposed Then
            mfrmClases(StringDecoder.GetString(-943686942)) = mGrid
            mfrmClases.WindowState = FormWindowState.Normal
            mfrmClases.Activate()
            mfrmClases.Show()
            Return
        End If
        mfrmClases = New frm_clHerramientas
        mfrmClases.Cargar(0, Empresa, 0, 0, 0, 0, Estructuras.dcTipoObjeto.Cliente, Nothing)
        mfrmClases(StringDecoder.GetString(-943686942)) = mGrid
        mfrmClases.Show()
    End Sub
End Class
