' Builds a report form that lists serial-numbered items with their service contract, plan, status
' and value columns, and splits them across tabs according to the ordering chosen in a saved
' report profile. Loading (Cargar, then bonCargarControl) creates the toolbar, the filter
' commands, the profile object ongPerfil and the value-column list, and it must finish before any
' reload. bonRecargar reads the profile and filters, runs one main query and three lookup queries,
' works out each row's status, and routes the row into a per-key celTotalFiltro grid through
' bonTotalFiltro. It then prunes the unused grids, adds sum lines and, for any ordering other than
' 1, builds a combined summary tab. BorrarPrincipal undoes the event wiring and disposes what
' loading created.
Option Explicit On

Imports DrataLor
Imports DrataLor.Estructuras

Public Class frm_rServicioNumeroSerie
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Filter command lists created in bonCargarControl; they stay Nothing until then and are
    ''' disposed and cleared in BorrarPrincipal, so nothing may touch them before loading or after
    ''' teardown.
    ''' </summary>
    Private cvComandoEstados As ocxListaComando
    Private cvComandoFiltro1 As ocxListaComando
    Private cvComandoFiltro2 As ocxListaComando
    Private cvComandoFiltro4 As ocxListaComando
    Private cvComandoFiltro3 As ocxListaComando
    Private cvComandoColumnas As ocxListaComando

    ''' <summary>
    ''' Keyed collection of celTotalFiltro objects, one per tab. The key is the grouping name with
    ''' spaces turned into underscores by bonTotalFiltro, so a row reaches the same tab on every
    ''' reload as long as its grouping text is the same.
    ''' </summary>
    Private pvTotales As Collection
    ''' <summary>
    ''' These remember the ordering, client type and group option of the previous load so that
    ''' bonRecargar can decide whether the existing tabs can be kept or must be rebuilt. The group
    ''' field is compared against the current group option there.
    ''' </summary>
    Dim cvUltimoRadio As Integer
    Dim cvUltimoTotalVigencia As Integer
    Dim cvUltimoCliente As Integer

    ''' <summary>
    ''' Report profile that stores every option of this form (ordering radios, check boxes, client,
    ''' filter selections) and raises the events wired in bonCargarControl; most reads in this form
    ''' go through its LeerValor with a default value.
    ''' </summary>
    Private ongPerfil As frmPerfilreporte
    ''' <summary>
    ''' Profile key passed to ongPerfil.Cargar, which selects the stored settings that belong to
    ''' this form.
    ''' </summary>
    Private perfilIndicePropio As String = StringDecoder.GetString(-943529513)

    ''' <summary>
    ''' celValores entries loaded once from the database during loading; each one becomes a numeric
    ''' value column in every total grid, and bonRecargar fills those columns by matching the entry
    ''' index in the column name.
    ''' </summary>
    Dim cvListaTotales As Collection
    ''' <summary>
    ''' Date range of the previous load, compared with the date selector's current range in
    ''' bonRecargar.
    ''' </summary>
    Dim cvUltimaCargaTotalesIni As Date
    Dim cvUltimaCargaTotalesFin As Date
    ''' <summary>
    ''' Tools window reused across calls to bonHerramientas and disposed in BorrarPrincipal.
    ''' </summary>
    Dim pvHerramientas As frm_clHerramientas

    ''' <summary>
    ''' Builds the controls through bonCargarControl(0) before the header panel is sized and filled,
    ''' because the header shows ongPerfil.NombreReporte and ongPerfil exists only after that call.
    ''' </summary>
    Public Overrides Sub Cargar(mIndice As Long, mEmpresa As Long, Opcion1 As Long, Opcion2 As Long, Opcion3 As Long, Opcion4 As Long, mTipoObjetoPropietario As Estructuras.dcTipoObjeto, mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        bonCargarControl(0)
        TerminarCarga(False)
        ObtenerPanelCabecera().Height = 65
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)


        'Perfiles
        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), ongPerfil.NombreReporte, 0)

        OcultarConfig()
    End Sub

    ''' <summary>
    ''' Fixed form key; the same key is used when CambiarReporte opens a default report, so that
    ''' branch opens another form of this kind.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Nombre = StringDecoder.GetString(-943529881)
        End Get
    End Property
    ''' <summary>
    ''' Content index 1 is the listing page, so its grid gets focus; the save button is shown on any
    ''' page change before the base class handles the click.
    ''' </summary>
    Protected Overrides Sub FichaClick(mBoton As String, IndiceContenido As Long, ByRef Cancelar As Boolean)
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(DgvListado, False)
        End Select

        If Not GuardarVisible Then MostrarGuardar(True)

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub
    ''' <summary>
    ''' Content index 0 is the only case handled and does all one-time setup in a set order. First
    ''' the toolbar and the options panels are prepared, then the value list, then the profile, the
    ''' filter commands and the grid columns. The column chooser is filled from a throw-away
    ''' template total, and last the profile is told to watch the option panels. The value list must
    ''' exist before the template total is built, and ongPerfil must exist before any command is
    ''' added, because every AgregarComando call receives it.
    ''' </summary>
    Private Sub bonCargarControl(IndiceContenido As Long)
        Dim i As Integer
        Dim mControl As Control
        Dim mFila As DataRow
        Dim mTotal As celTotalFiltro
        Dim mColumn As DataGridViewColumn
        Dim mTexto As String

        Select Case IndiceContenido
            Case 0
                Dim mFichas As objFichas.Fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringDecoder.GetString(-943674868), 1, StringDecoder.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)

                AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _datosEmpresa, Empresa, False)

                'Crear la barra de herramientas
                If ToolStripBarra.Items.Count = 0 Then
                    AppGlobals.AddToolStripSeparator(ToolStripBarra, StringDecoder.GetString(-943663200), String.Empty)

                    AppGlobals.AddToolStripButton(String.Empty, ToolStripBarra, StringDecoder.GetString(-943587137), 33, StringDecoder.GetString(-943587137), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(String.Empty, ToolStripBarra, StringDecoder.GetString(-943663910), 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                    AppGlobals.AddToolStripSeparator(ToolStripBarra, StringDecoder.GetString(-943639449), String.Empty)

                    AppGlobals.AddToolStripButton(Nombre, ToolStripBarra, StringDecoder.GetString(-943529852), 1, StringDecoder.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                    AppGlobals.AddToolStripButton(Nombre, ToolStripBarra, StringDecoder.GetString(-943572769), 2, StringDecoder.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    ' The tools button is added when either of the two permissions is granted for
                    ' the company; without it the tools case in BotonClick is never reached from
                    ' the toolbar.
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943618395), Empresa) Or LicenseManager.HasPermission(StringDecoder.GetString(-943618330), Empresa) Then
                        AppGlobals.AddToolStripSeparator(ToolStripBarra, StringDecoder.GetString(-943639449), String.Empty)
                        AppGlobals.AddToolStripButton(String.Empty, ToolStripBarra, StringDecoder.GetString(-943605816), 23, StringDecoder.GetString(-943605816), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    End If

                    AppGlobals.AddToolStripSeparator(ToolStripBarra, StringDecoder.GetString(-943682002), String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, ToolStripBarra, StringDecoder.GetString(-943648226), 15, StringDecoder.GetString(-943648226), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                    AppGlobals.AddToolStripSeparator(ToolStripBarra, StringDecoder.GetString(-943671815), String.Empty)

                    AppGlobals.AddReportMenuItems(ToolStripBarra, AddressOf BarraBotonClick, String.Empty)

                    AppGlobals.AddToolStripButton(String.Empty, ToolStripBarra, StringDecoder.GetString(-943657894), 31, StringDecoder.GetString(-943657894), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                    AppGlobals.AddToolStripSeparator(ToolStripBarra, StringDecoder.GetString(-943587117), String.Empty)

                    ' The last argument of these calls groups buttons: this button (type 2) has no
                    ' handler. The buttons and separator after it pass its key as their parent,
                    ' which places them under it.
                    AppGlobals.AddToolStripButton(String.Empty, ToolStripBarra, StringDecoder.GetString(-943587102), 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)

                    AppGlobals.AddToolStripButton(String.Empty, ToolStripBarra, StringDecoder.GetString(-943587085), 34, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943587102), 3)

                    AppGlobals.AddToolStripSeparator(ToolStripBarra, StringDecoder.GetString(-943586556), StringDecoder.GetString(-943587102))
                    AppGlobals.AddToolStripButton(String.Empty, ToolStripBarra, StringDecoder.GetString(-943586538), 6, StringDecoder.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943587102), 3)

                    AppGlobals.AddToolStripButton(String.Empty, ToolStripBarra, StringDecoder.GetString(-943586499), 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943587102), 3)
                End If

                'Mover los paneles de opciones al panel de contenidos y ocultarlos
                i = 0
                ' Moving a control to PanelFiltros removes it from Me.Controls, which shifts the
                ' later controls down by one. The index is therefore stepped back so the loop does
                ' not skip one: with panels at 3 and 4, moving 3 brings the old 4 to index 3, and
                ' i returns to 3.
                While i <= Me.Controls.Count - 1
                    mControl = Me.Controls(i)
                    If (TypeOf mControl Is Panel) AndAlso mControl.Name.Contains(StringDecoder.GetString(-943599054)) Then
                        mControl.BackColor = AppGlobals.ColorPalette.FondoMarco
                        mControl.Parent = PanelFiltros
                        mControl.Hide()
                        mControl.BringToFront()
                        i = i - 1
                    End If
                    i = i + 1
                End While

                'Valores de selección filtrado
                cvListaTotales = New Collection

                ' Each row of this query becomes one celValores holding an index and a caption.
                ' bonTotalFiltro later adds one value column per entry, using the caption as
                ' header text and the index as the column Tag.
                Using mTablaFact As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943572742) & Empresa & StringDecoder.GetString(-943593049), True)
                    For Each mFila In mTablaFact.Rows
                        cvListaTotales.Add(New celValores(CLng(mFila(StringDecoder.GetString(-943717056))), CStr(mFila(StringDecoder.GetString(-943717029))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                    Next
                End Using


                'Reportes
                ongPerfil = New DrataLor.frmPerfilreporte
                ' The profile's events are wired before it loads its stored data, so any change it
                ' reports while loading already reaches this form; BorrarPrincipal removes the
                ' same three handlers.
                With ongPerfil
                    AddHandler .GeneralHabilitado, AddressOf GeneralHabilitado
                    AddHandler .CambiarReporte, AddressOf CambiarReporte
                    AddHandler .Modificado, AddressOf PerfilModificado

                    .Cargar(perfilIndicePropio, Empresa, 0)
                    ' The report to load is identified by the negated form index.
                    .CargarReporte(-Indice)

                End With

                OcxBuscarListado.Cargar(True)

                With OcxComandosPrincipal
                    .Iniciar(My.Application.Info, Empresa, Nombre, PanelFiltros, tltAyuda)
                    ' Each filter command is registered with its own key and the profile, so its
                    ' selection is stored in and reloaded from the profile; RecargarComanbdos
                    ' refreshes them after a report change.
                    cvComandoFiltro2 = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943692250), 2, CType(25, tsgTipoSeleccion), String.Empty, False, ongPerfil, 120, String.Empty, True)
                    cvComandoFiltro1 = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943579036), 1, CType(27, tsgTipoSeleccion), StringDecoder.GetString(-943658445), True, ongPerfil, 150, String.Empty, False)
                    cvComandoFiltro3 = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943692113), 3, CType(53, tsgTipoSeleccion), String.Empty, False, ongPerfil, 120, String.Empty, False)
                    ' Column chooser list; its name key matches the case in TotalUnSeleccionado,
                    ' which hides or shows grid columns when an item is unticked or ticked.
                    cvComandoColumnas = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943586388), 6, CType(0, tsgTipoSeleccion), String.Empty, False, ongPerfil, 100, String.Empty, False)
                    .AgregarComando(StringDecoder.GetString(-943597642), 7, 120, String.Empty)
                    AddHandler cvComandoColumnas.UnSeleccionado, AddressOf TotalUnSeleccionado
                End With

                With OcxComandosSecundario
                    .Iniciar(My.Application.Info, Empresa, Me.Name, PanelFiltros, tltAyuda)
                    ' Status filter; its items are added manually below with keys that must match
                    ' the status checks in bonRecargar.
                    cvComandoEstados = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943642622), 5, CType(0, tsgTipoSeleccion), String.Empty, False, ongPerfil, 100, String.Empty, False)
                    .AgregarComando(StringDecoder.GetString(-943587173), 9, 120, String.Empty)
                    .AgregarComando(StringDecoder.GetString(-943585393), 8, 120, String.Empty)
                    cvComandoFiltro4 = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943620765), 4, CType(15, tsgTipoSeleccion), String.Empty, False, ongPerfil, 100, String.Empty, False)
                End With

                'Inicializar los controles de selección de fechas
                OcxSeleccionFecha.Iniciar(My.Application.Info, Empresa, ongPerfil, String.Empty, False)
                OcxSeleccionFecha.Cargar(PanelFechas)


                ' The first tab hosts DgvListado, which lists one line per total and keeps each
                ' line's count in the second column.
                TabPrincipal.TabPages.Item(StringDecoder.GetString(-943586056)).Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943586072), 1, String.Empty)

                AppGlobals.AddGridColumn(Nombre, DgvListado, StringDecoder.GetString(-943586371), 0, 200, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.CadenaListados, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, DgvListado, StringDecoder.GetString(-943706520), 8, 60, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.NumericoCorto, 0, String.Empty)

                OcxCodigoCliente.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, dcTipoObjeto.clientes, False, False)
                OcxCodigoCliente.MostrarRazonSocial = True
                ' Restores the radio buttons, check boxes and client from the profile; it must run
                ' after the client control is started because it sets IndiceCliente.
                CargarOrdenes()

                'Iniciar la colección de valores de filtrado
                pvTotales = New Collection


                'Cargar las columnas que se pueden mostrar
                With cvComandoColumnas
                    .IniciarCargaManual()
                    mTotal = bonTotalFiltro(StringDecoder.GetString(-943587137), String.Empty)
                    For Each mColumn In mTotal.Filtro.Columns
                        mTexto = mColumn.HeaderText
                        If mTexto.Length > 0 Then
                            .AgregarElementoManual(mColumn.Index, mTexto, 0)
                        End If
                    Next
                    bonLimpiarTotales(True)

                    .TerminarCargaManual()
                End With

                'Cargar los estados posibles
                With cvComandoEstados
                    .IniciarCargaManual()

                    .AgregarElementoManual(-2, AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40), 0)

                    .AgregarElementoManual(8, AppGlobals.Variables.MostrarEstadoDocumento(dcEstadoDocumento.de_Abierto), 0)
                    .AgregarElementoManual(9, AppGlobals.Variables.MostrarEstadoDocumento(dcEstadoDocumento.de_Facturado), 0)
                    .AgregarElementoManual(10, AppGlobals.Variables.MostrarEstadoDocumento(dcEstadoDocumento.de_Texto9), 0)

                    .TerminarCargaManual()
                End With


                ' From here on, changes in these panels are recorded by the profile;
                ' BorrarPrincipal removes the same registrations before the profile is disposed.
                ongPerfil.AgregarEventos(PanelOrdenes)
                ongPerfil.AgregarEventos(PanelOpcionesCheck)
                ongPerfil.AgregarEventos(PanelTipoCliente)
                ongPerfil.AgregarEventos(PanelGrupoOrden)

                ' Loading has set values in the profile's controls, so the save state is reset to
                ' avoid the form looking modified right after opening.
                ongPerfil.EstadoGuardar(False)

        End Select


    End Sub

    ''' <summary>
    ''' Used after the profile switches to another report: each command reloads its selection, the
    ''' date selector reloads its range and the radio buttons and check boxes are set again from the
    ''' new report.
    ''' </summary>
    Private Sub RecargarComanbdos()
        cvComandoFiltro2.Recargar()
        cvComandoFiltro1.Recargar()
        cvComandoFiltro3.Recargar()
        cvComandoEstados.Recargar()
        cvComandoFiltro4.Recargar()
        cvComandoColumnas.Recargar()

        OcxSeleccionFecha.Recargar()

        CargarOrdenes()
    End Sub
    ''' <summary>
    ''' Each option group is restored by ticking the radio button whose Tag, converted to an
    ''' integer, equals the stored value. The stored value defaults to 1, so with no saved setting
    ''' the button tagged 1 is chosen. The same profile keys are read again in bonRecargar, so these
    ''' radios and the query always agree.
    ''' </summary>
    Private Sub CargarOrdenes()
        'Cargar las opciones generales de ordenación
        Dim mControl As Control
        For Each mControl In PanelOrdenes.Controls
            If TypeOf mControl Is RadioButton Then
                ' CInt on the Tag requires every radio button in these panels to carry a numeric
                ' Tag.
                If CInt(ongPerfil.LeerValor(StringDecoder.GetString(-943585778), 1)) = CInt(mControl.Tag) Then
                    CType(mControl, RadioButton).Checked = True
                End If
            End If
        Next

        For Each mControl In PanelGrupoOrden.Controls
            If TypeOf mControl Is RadioButton Then
                If CInt(ongPerfil.LeerValor(StringDecoder.GetString(-943572923), 1)) = CInt(mControl.Tag) Then
                    CType(mControl, RadioButton).Checked = True
                End If
            End If
        Next

        For Each mControl In PanelTipoCliente.Controls
            If TypeOf mControl Is RadioButton Then
                If CInt(ongPerfil.LeerValor(StringDecoder.GetString(-943585393), 1)) = CInt(mControl.Tag) Then
                    CType(mControl, RadioButton).Checked = True
                End If
            End If
        Next

        ' Check boxes are stored as 0 or 1, with 0 as the default, so an unsaved option starts
        ' unticked.
        CheckOpcion2.Checked = CByte(ongPerfil.LeerValor(StringDecoder.GetString(-943559491), 0)) = 1
        CheckOpcion1.Checked = CByte(ongPerfil.LeerValor(StringDecoder.GetString(-943558761), 0)) = 1

        'Cargar el cliente 
        OcxCodigoCliente.IndiceCliente = CLng(ongPerfil.LeerValor(StringDecoder.GetString(-943586348), 0))

        'Asignar los permisos más relevantes
        AppGlobals.Functions.BotonVisible(ToolStripBarra, StringDecoder.GetString(-943586538), Not ongPerfil.ModoLectura, False)
        ' The secondary command is enabled only while one of the two group radio buttons is
        ' ticked; RbGrupo_CheckedChanged keeps the same rule when the radios change.
        OcxComandosSecundario.BotonHabilitado(StringDecoder.GetString(-943587173), RbGrupo2.Checked Or RbGrupo1.Checked)

    End Sub
    ''' <summary>
    ''' The disposed check stops a late toolbar event from running against a form that has already
    ''' been torn down. The base class runs first, and then the button key selects the action.
    ''' </summary>
    Protected Overrides Sub BotonClick(mNombre As String, IndiceContenido As Long)
        If Me.IsDisposed Then Exit Sub
        MyBase.BotonClick(mNombre, IndiceContenido)


        Select Case mNombre
            Case StringDecoder.GetString(-943648226)
                bonRecargar()
            Case StringDecoder.GetString(-943529852)
                ' Edit, new, save and tools act only on a grid whose Tag is 1. The copy and
                ' spreadsheet actions accept whatever grid the current tab shows, including the
                ' summary list.
                If bonTotalFiltro(True) IsNot Nothing Then bonEditar(bonTotalFiltro(True))
            Case StringDecoder.GetString(-943663910)
                If bonTotalFiltro(True) IsNot Nothing Then bonNuevaCita(bonTotalFiltro(True))
            Case StringDecoder.GetString(-943572769)
                If bonTotalFiltro(True) IsNot Nothing Then bonGuardar(bonTotalFiltro(True))
            Case StringDecoder.GetString(-943617441)
                ' The three copy keys differ only in the two flags passed to CopiarListado.
                If bonTotalFiltro(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(bonTotalFiltro(False), True, True)
            Case StringDecoder.GetString(-943617426)
                If bonTotalFiltro(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(bonTotalFiltro(False), False, False)
            Case StringDecoder.GetString(-943617411)
                If bonTotalFiltro(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(bonTotalFiltro(False), False, True)
            Case StringDecoder.GetString(-943657894)
                If bonTotalFiltro(False) IsNot Nothing Then bonMostrarExcel(bonTotalFiltro(False))

            Case StringDecoder.GetString(-943587137)
                ' Jumps back to the first tab, which holds DgvListado.
                TabPrincipal.SelectedTab = TabPrincipal.TabPages.Item(0)
            Case StringDecoder.GetString(-943587085)
                ongPerfil.AbrirReporte(Me)
            Case StringDecoder.GetString(-943586538)
                ongPerfil.GuardarReporte()
            Case StringDecoder.GetString(-943586499)
                ongPerfil.GuardarComo(Me, True)

            Case StringDecoder.GetString(-943605816)
                If bonTotalFiltro(True) IsNot Nothing Then bonHerramientas(bonTotalFiltro(True))

        End Select
    End Sub

    ''' <summary>
    ''' This handler serves DgvListado and every total grid, because bonTotalFiltro attaches it to
    ''' each new one. It works on the grid of the selected tab rather than on the sender.
    ''' </summary>
    Private Sub DgvListado_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgvListado.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub

        ' A grid with Tag 1 opens the item editor. Otherwise the clicked row's Tag is a pvTotales
        ' key, and the matching total's tab is selected; rows with an empty Tag do nothing.
        If CByte(bonTotalFiltro(False).Tag) = 1 Then
            bonEditar(bonTotalFiltro(False))
        Else
            Select Case CStr(DgvListado.Rows(e.RowIndex).Tag)
                Case String.Empty
                    Exit Sub
                Case Else
                    TabPrincipal.SelectedTab = CType(pvTotales(CStr(DgvListado.Rows(e.RowIndex).Tag)), celTotalFiltro).Tab
            End Select
        End If

    End Sub
    ''' <summary>
    ''' Enter opens the editor like a double click. The key press is suppressed so the grid does not
    ''' also move its selection down a row.
    ''' </summary>
    Private Sub DgvListado_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DgvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If bonTotalFiltro(True) IsNot Nothing Then bonEditar(bonTotalFiltro(True))
                e.SuppressKeyPress = True
        End Select
    End Sub


    ''' <summary>
    ''' Teardown runs only for a form that finished loading, and its order matters. The profile
    ''' stops watching panels and its handlers are removed before it is disposed, the chooser
    ''' handler is removed before that command is disposed, and the totals are emptied while
    ''' pvTotales still exists. The command fields are set to Nothing so later calls fail at once
    ''' instead of using disposed controls.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        If Not Cargado Then Exit Sub

        'Eventos que se han de quitar ahora para que no estén disponibles mientras se borra...
        ongPerfil.QuitarEventos(PanelOrdenes)
        ongPerfil.QuitarEventos(PanelOpcionesCheck)
        ongPerfil.QuitarEventos(PanelTipoCliente)
        ongPerfil.QuitarEventos(PanelGrupoOrden)

        'Quitar el evento principal
        RemoveHandler ongPerfil.GeneralHabilitado, AddressOf GeneralHabilitado
        RemoveHandler ongPerfil.CambiarReporte, AddressOf CambiarReporte
        RemoveHandler ongPerfil.Modificado, AddressOf PerfilModificado
        ongPerfil.Dispose()


        RemoveHandler cvComandoColumnas.UnSeleccionado, AddressOf TotalUnSeleccionado

        'Vaciar los totales
        bonLimpiarTotales(True)

        'Quitar los comandos de filtrado
        cvComandoFiltro2.Dispose()
        cvComandoFiltro1.Dispose()
        cvComandoFiltro3.Dispose()
        cvComandoEstados.Dispose()
        cvComandoFiltro4.Dispose()
        cvComandoColumnas.Dispose()

        cvComandoFiltro2 = Nothing
        cvComandoFiltro1 = Nothing
        cvComandoFiltro3 = Nothing
        cvComandoEstados = Nothing
        cvComandoFiltro4 = Nothing
        cvComandoColumnas = Nothing


        'Vaciar los valores de filtrado
        Dim mElemento As celValores
        ' The celValores entries are owned by this form and disposed here; cvListaTotales itself
        ' is not rebuilt until the next load.
        For Each mElemento In cvListaTotales
            mElemento.Dispose()
        Next

        If pvHerramientas IsNot Nothing Then pvHerramientas.Dispose()

        MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' A panel named with the filter-panel marker followed by the command key must exist in
    ''' PanelFiltros, because the first match is taken directly. It is then placed at the coordinate
    ''' the command bar gives for a panel of its width, and brought to the front.
    ''' </summary>
    Private Sub OcxComandosPrincipal_BotonAplicado(mClave As String) Handles OcxComandosPrincipal.BotonAplicado
        Dim mControl As Control = PanelFiltros.Controls.Find(StringDecoder.GetString(-943599054) & mClave, False)(0)
        mControl.Select()
        Dim mCoordenada As Point = OcxComandosPrincipal.Posicion(mClave, mControl.Width)
        If mControl IsNot Nothing Then
            mControl.Location = mCoordenada
            mControl.Show()
            mControl.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Same placement rule as the main command bar, using the secondary bar's coordinates.
    ''' </summary>
    Private Sub OcxComandosSecundario_BotonAplicado(mClave As String) Handles OcxComandosSecundario.BotonAplicado
        Dim mControl As Control = PanelFiltros.Controls.Find(StringDecoder.GetString(-943599054) & mClave, False)(0)
        mControl.Select()
        Dim mCoordenada As Point = OcxComandosSecundario.Posicion(mClave, mControl.Width)
        If mControl IsNot Nothing Then
            mControl.Location = mCoordenada
            mControl.Show()
            mControl.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Escape hides every filter panel and resets both command bars' last-shown marker; returning
    ''' True keeps the key from reaching the base class.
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
    ''' Both command bars raise this event; the last-shown marker is kept here, while Escape clears
    ''' it.
    ''' </summary>
    Private Sub OcxComandos_OcultarTodo() Handles OcxComandosPrincipal.OcultarTodo, OcxComandosSecundario.OcultarTodo
        OcultarPaneles(False)
    End Sub

    ''' <summary>
    ''' Hides only panels whose name contains the filter-panel marker, which are the ones moved into
    ''' PanelFiltros during loading; other controls there are left alone.
    ''' </summary>
    Private Sub OcultarPaneles(ByVal mReiniciar As Boolean)
        Dim mControl As Control
        For Each mControl In PanelFiltros.Controls
            If TypeOf mControl Is Panel Then
                If mControl.Name.Contains(StringDecoder.GetString(-943599054)) Then mControl.Hide()
            End If
        Next

        If mReiniciar Then
            OcxComandosPrincipal.UltimoMostrado = String.Empty
            OcxComandosSecundario.UltimoMostrado = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' The reload runs in stages. It reads the options, decides whether the old tabs can stay,
    ''' queries the rows and lookup tables, works out each row's state, and adds each shown row to
    ''' the total chosen by the ordering. It then drops unused totals, adds sum lines, builds the
    ''' summary tab when the ordering is not 1, and resumes grid layout.
    ''' </summary>
    Private Sub bonRecargar()
        OcultarPaneles(True)
        Dim mFila As DataRow
        Dim mOrdenSql As String
        Dim mTotal As celTotalFiltro
        Dim mListaContratos, mListaSeries As String
        Dim mDisponible() As Decimal
        Dim mLimite() As Decimal
        Dim mFiltroExtra As String
        Dim mFilaPlan As DataRow
        Dim mFilaUso As DataRow
        Dim mFilaValor As DataRow
        Dim mFilaGrupo As DataRow
        Dim mNombres() As String
        Dim mNombreGrupo As String
        Dim mTotalGrupo As celTotalFiltro
        Dim mEstado As dcEstadoDocumento
        Dim j As Integer
        Dim mConFecha As Byte
        Dim mMostrar As Byte
        Dim mContrato As Long
        Dim mContador As Integer
        Dim mSerie, mPlan, mArticulo, mAlmacen, mReferencia As String
        Dim mGrupoNombre, mDescripcion, mCantidad, mEstadoTexto, mCombinado As String
        Dim mExtra1, mExtra2, mExtra3, mExtra4, mExtra5, mExtra6, mExtra7 As String
        Dim mFiltroCliente, mFiltroTabla, mConsulta As String
        Dim mFechaIniContrato, mFechaFinContrato, mFechaServidor As Date
        Dim mIconoSinContrato, mIconoVencido As Image
        Dim mDatosExtra As Boolean
        Dim mHorarios As Collection
        Dim mFilasPlan(), mFilasUso(), mFilasValores() As DataRow
        Dim mLinea As DataGridViewRow

        ' These profile keys are the same ones CargarOrdenes uses for the radio buttons and the
        ' check box, with 1 and 0 as defaults.
        Dim mOrden As Integer = CInt(ongPerfil.LeerValor(StringDecoder.GetString(-943585778), 1))
        Dim mTipoCliente As Integer = CInt(ongPerfil.LeerValor(StringDecoder.GetString(-943585393), 1))
        Dim mGrupo As Integer = CInt(ongPerfil.LeerValor(StringDecoder.GetString(-943572923), 1))
        Dim mFechaIni As Date = OcxSeleccionFecha.FechaIni
        Dim mFechaFin As Date = OcxSeleccionFecha.FechaFin
        Dim mSoloConFecha As Byte = CByte(ongPerfil.LeerValor(StringDecoder.GetString(-943558761), 0))

        ' When any of the criteria differs from the previous load, all tabs are discarded so they
        ' are rebuilt in the new grouping. Otherwise they are kept and only emptied below, so the
        ' same tabs persist across reloads.
        If mFechaIni <> cvUltimaCargaTotalesIni Or cvUltimaCargaTotalesFin <> cvUltimaCargaTotalesFin Or cvUltimoRadio <> mOrden Or mTipoCliente <> cvUltimoCliente Or mGrupo <> cvUltimoTotalVigencia Then
            bonLimpiarTotales(True)
        End If

        cvUltimoRadio = mOrden
        cvUltimaCargaTotalesIni = mFechaIni
        cvUltimaCargaTotalesFin = mFechaFin
        cvUltimoCliente = mTipoCliente

        'Vaciar todos los totales
        bonVaciarTotales()

        ' Created first so the summary tab sits ahead of the grouping tabs; bonTotalGeneral fills
        ' it after the loop.
        If mOrden <> 1 Then
            bonTotalFiltro(StringDecoder.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 54))
        End If

        mFechaServidor = AppGlobals.Connection.HoraServidor()
        mIconoSinContrato = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943584922))
        mIconoVencido = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943572164))
        Dim mIconoVigente As Image = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943572151))
        mDatosExtra = LicenseManager.HasPermission(StringDecoder.GetString(-943524707), Empresa)

        ' For ordering 3, one total per group name is created ahead of time, sorted by name so the
        ' tabs appear in alphabetical order. Each is marked not reviewed, so a group that receives
        ' no rows is removed by bonLimpiarTotales(False) at the end, while any group that gets a
        ' row is marked reviewed again by bonTotalFiltro.
        Select Case mOrden
            Case 3
                Using mTablaGrupos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943586776) & Empresa & StringDecoder.GetString(-943605310), True)
                    mNombres = New String() {}
                    For Each mFilaGrupo In mTablaGrupos.Rows
                        ' The array grows by one element per group row before the decoded name is
                        ' stored in the new last slot.
                        ReDim Preserve mNombres(mNombres.Length)
                        mNombres(mNombres.Length - 1) = LicenseManager.DecodeCipherText(CStr(mFilaGrupo(StringDecoder.GetString(-943717035))))
                    Next
                    Array.Sort(mNombres)
                    For Each mNombreGrupo In mNombres
                        mTotalGrupo = bonTotalFiltro(mNombreGrupo, mNombreGrupo)
                        mTotalGrupo.Revisado = False
                    Next
                End Using
        End Select

        ' The ORDER text is a base fragment plus one fragment for orderings 2, 3, 6, 7, 9 and 10,
        ' followed by a common suffix. Ordering 9 picks its fragment by the group option: 3 uses
        ' one fragment and anything else the other. Other orderings get only the base and suffix,
        ' and a final replacement is then applied to the whole text.
        mOrdenSql = StringDecoder.GetString(-943586752)
        Select Case mOrden
            Case 2
                mOrdenSql &= StringDecoder.GetString(-943704674)
            Case 3
                mOrdenSql &= StringDecoder.GetString(-943529819)
            Case 6
                mOrdenSql &= StringDecoder.GetString(-943586685)
            Case 7
                mOrdenSql &= StringDecoder.GetString(-943689727)
            Case 9
                If mGrupo = 3 Then
                    mOrdenSql &= StringDecoder.GetString(-943529807)
                Else
                    mOrdenSql &= StringDecoder.GetString(-943529776)
                End If
            Case 10
                mOrdenSql &= StringDecoder.GetString(-943631203)
        End Select
        mOrdenSql &= StringDecoder.GetString(-943585116)
        mOrdenSql = mOrdenSql.Replace(StringDecoder.GetString(-943583879), StringDecoder.GetString(-943586752))

        ' The working-hours data is started here and released by TerminarHorariosHabil at the end
        ' of the method.
        mHorarios = AppGlobals.Functions.IniciarHorariosHabil(AppGlobals.Connection, Empresa, dcTipoObjeto.Ninguno, 0)

        mFiltroCliente = StringDecoder.GetString(-943718069)
        mFiltroTabla = StringDecoder.GetString(-943718069)
        ' Client type 2 narrows the query to the client selected in OcxCodigoCliente; other types
        ' leave the client filter at its default fragment.
        If mTipoCliente = 2 Then
            mFiltroCliente = StringDecoder.GetString(-943691163) & OcxCodigoCliente.IndiceCliente & StringDecoder.GetString(-943718069)
        End If

        mFiltroExtra = StringDecoder.GetString(-943584149)
        ' Key -1 in these command lists is tested as a separate case; only when it is not selected
        ' is the list's own filter text added. For filter 4 this also swaps the table fragment for
        ' one built from the company and the selected filter.
        If Not cvComandoFiltro4.Seleccionado(-1) Then
            mFiltroTabla = StringDecoder.GetString(-943572095) & 2 & StringDecoder.GetString(-943571996) & Empresa & StringDecoder.GetString(-943584243) & cvComandoFiltro4.FiltroSeleccionado(StringDecoder.GetString(-943572469)) & StringDecoder.GetString(-943584240)
            mFiltroExtra &= StringDecoder.GetString(-943572474)
        End If
        If Not cvComandoFiltro3.Seleccionado(-1) Then
            mFiltroExtra &= cvComandoFiltro3.FiltroSeleccionado(StringDecoder.GetString(-943572445))
        End If
        ' After the extra fragments are joined, one text is replaced, and if all that remains is
        ' the starting fragment the extra filter is dropped entirely.
        mFiltroExtra = mFiltroExtra.Replace(StringDecoder.GetString(-943572403), StringDecoder.GetString(-943584149))
        If mFiltroExtra = StringDecoder.GetString(-943584149) Then
            mFiltroExtra = String.Empty
        End If

        ' The main query is built by concatenation: table fragment, the server date twice,
        ' company, client filter, the two remaining command filters, the extra filter and the
        ' ordering.
        mConsulta = StringDecoder.GetString(-943529735) & mFiltroTabla & StringDecoder.GetString(-943529447) & AppGlobals.Functions.FechaMySQL(mFechaServidor, True) & StringDecoder.GetString(-943526535) & AppGlobals.Functions.FechaMySQL(mFechaServidor, True) & StringDecoder.GetString(-943526516) & Empresa & mFiltroCliente & StringDecoder.GetString(-943577633) & cvComandoFiltro2.FiltroSeleccionado(StringDecoder.GetString(-943540512)) & cvComandoFiltro1.FiltroSeleccionado(StringDecoder.GetString(-943529819)) & mFiltroExtra & StringDecoder.GetString(-943718069) & mOrdenSql

        ' Grid layout is suspended for the whole load and resumed by bonEstadoFiltrado(2) at the
        ' end.
        bonEstadoFiltrado(1)
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm())
        AppGlobals.Functions.Avanzar()
        AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583660))

        Using mTabla As DataTable = AppGlobals.Connection.Consultar(mConsulta, True)
            ' Contract ids from rows with a non-null contract are joined into one list text,
            ' finished by a replacement and a closing fragment. If the result equals a fixed
            ' marker value, a fallback text is used instead, and the series list is built the same
            ' way from every row.
            mListaContratos = StringDecoder.GetString(-943619432)
            For Each mFila In mTabla.Rows
                If Not mFila.IsNull(StringDecoder.GetString(-943526781)) Then
                    mListaContratos = mListaContratos & StringDecoder.GetString(-943717017) & CLng(mFila(StringDecoder.GetString(-943526781)))
                End If
            Next
            mListaContratos = mListaContratos.Replace(StringDecoder.GetString(-943619339), StringDecoder.GetString(-943615553)) & StringDecoder.GetString(-943695351)
            mListaContratos = If(mListaContratos <> StringDecoder.GetString(-943616768), mListaContratos, StringDecoder.GetString(-943526751))

            mListaSeries = StringDecoder.GetString(-943619432)
            For Each mFila In mTabla.Rows
                mListaSeries = mListaSeries & StringDecoder.GetString(-943717017) & CLng(mFila(StringDecoder.GetString(-943717056)))
            Next
            mListaSeries = mListaSeries.Replace(StringDecoder.GetString(-943619339), StringDecoder.GetString(-943615553)) & StringDecoder.GetString(-943695351)
            mListaSeries = If(mListaSeries <> StringDecoder.GetString(-943616768), mListaSeries, StringDecoder.GetString(-943526751))

            ' Plans are fetched by contract list, values by series list and uses by both lists, so
            ' each later per-row lookup is an in-memory Select instead of a query per row.
            Using mTablaPlanes As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943526725) & mListaContratos & StringDecoder.GetString(-943525993), True)
                Using mTablaValores As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943525958) & mListaSeries & StringDecoder.GetString(-943526365), True)
                    Using mTablaUsos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943526277) & mListaContratos & StringDecoder.GetString(-943527675) & mListaSeries & StringDecoder.GetString(-943527638), True)
                        AppGlobals.Functions.TerminarProgreso()
                        ' The progress bar has one step per 200 rows and advances on every 200th
                        ' row; for example, 1,000 rows give 5 steps, advanced at rows 200, 400,
                        ' 600, 800 and 1,000.
                        AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(mTabla.Rows.Count / 200)), Me.FindForm())
                        AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583621))

                        mContador = 0
                        For Each mFila In mTabla.Rows
                            mContador += 1
                            If mContador Mod 200 = 0 Then AppGlobals.Functions.Avanzar()

                            ' Every per-row variable is reset here because they are declared once
                            ' outside the loop. Without the reset, a row missing a column would
                            ' show the previous row's value.
                            mTotal = Nothing
                            mSerie = LicenseManager.DecodeCipherText(CStr(mFila(StringDecoder.GetString(-943673070))))
                            mArticulo = CStr(mFila(StringDecoder.GetString(-943704674)))
                            mGrupoNombre = String.Empty
                            mEstado = CType(0, dcEstadoDocumento)
                            mFechaFinContrato = Nothing
                            mFechaIniContrato = Nothing
                            mContrato = 0
                            mPlan = String.Empty
                            mEstadoTexto = String.Empty
                            mAlmacen = CStr(mFila(StringDecoder.GetString(-943714839)))
                            mReferencia = CStr(mFila(StringDecoder.GetString(-943703114)))
                            mConFecha = 0
                            mDescripcion = String.Empty
                            mCantidad = StringDecoder.GetString(-943598407)
                            mExtra1 = String.Empty
                            mExtra3 = String.Empty
                            mExtra2 = String.Empty
                            mExtra7 = String.Empty
                            mExtra5 = String.Empty
                            mExtra4 = String.Empty
                            mExtra6 = String.Empty
                            mCombinado = String.Empty

                            ' Each optional text column is decoded only when present and otherwise
                            ' stays empty; the quantity keeps its default text when its column is
                            ' null.
                            If Not mFila.IsNull(StringDecoder.GetString(-943578935)) Then
                                mGrupoNombre = LicenseManager.DecodeCipherText(CStr(mFila(StringDecoder.GetString(-943578935))))
                            End If
                            If Not mFila.IsNull(StringDecoder.GetString(-943631203)) Then
                                mDescripcion = LicenseManager.DecodeCipherText(CStr(mFila(StringDecoder.GetString(-943631203))))
                            End If
                            If Not mFila.IsNull(StringDecoder.GetString(-943527579)) Then
                                mCantidad = AppGlobals.Functions.Formato(LicenseManager.DecodeCipherText(CStr(mFila(StringDecoder.GetString(-943527579)))), CType(8, tvTipoCampo), 0, True, False)
                            End If
                            If Not mFila.IsNull(StringDecoder.GetString(-943571220)) Then
                                mCombinado = LicenseManager.DecodeCipherText(CStr(mFila(StringDecoder.GetString(-943705427)))) & StringDecoder.GetString(-943689454) & LicenseManager.DecodeCipherText(CStr(mFila(StringDecoder.GetString(-943571220))))
                                mExtra5 = LicenseManager.DecodeCipherText(CStr(mFila(StringDecoder.GetString(-943571220))))
                            End If
                            ' When the combined text is only the separator, it is cleared so the
                            ' row falls into the empty-key total.
                            If mCombinado = StringDecoder.GetString(-943689454) Then
                                mCombinado = String.Empty
                            End If
                            If Not mFila.IsNull(StringDecoder.GetString(-943705492)) Then
                                mExtra4 = LicenseManager.DecodeCipherText(CStr(mFila(StringDecoder.GetString(-943705492))))
                            End If
                            If Not mFila.IsNull(StringDecoder.GetString(-943705538)) Then
                                mExtra1 = LicenseManager.DecodeCipherText(CStr(mFila(StringDecoder.GetString(-943705538))))
                            End If
                            If Not mFila.IsNull(StringDecoder.GetString(-943571250)) Then
                                mExtra3 = LicenseManager.DecodeCipherText(CStr(mFila(StringDecoder.GetString(-943571250))))
                            End If
                            If Not mFila.IsNull(StringDecoder.GetString(-943571233)) Then
                                mExtra2 = LicenseManager.DecodeCipherText(CStr(mFila(StringDecoder.GetString(-943571233))))
                            End If
                            If Not mFila.IsNull(StringDecoder.GetString(-943705427)) Then
                                mExtra6 = LicenseManager.DecodeCipherText(CStr(mFila(StringDecoder.GetString(-943705427))))
                            End If
                            If Not mFila.IsNull(StringDecoder.GetString(-943571205)) Then
                                mExtra7 = LicenseManager.DecodeCipherText(CStr(mFila(StringDecoder.GetString(-943571205))))
                            End If

                            ' A contract is taken from the first date pair whose tested column is
                            ' present and from the second pair otherwise. In both cases mConFecha
                            ' becomes 1, which drives the date filter, the state and the date
                            ' cells below.
                            If Not mFila.IsNull(StringDecoder.GetString(-943566304)) Then
                                mFechaIniContrato = CDate(mFila(StringDecoder.GetString(-943527542)))
                                mFechaFinContrato = CDate(mFila(StringDecoder.GetString(-943566304)))
                                mContrato = CLng(mFila(StringDecoder.GetString(-943526781)))
                                mConFecha = 1
                            ElseIf Not mFila.IsNull(StringDecoder.GetString(-943566283)) Then
                                mFechaFinContrato = CDate(mFila(StringDecoder.GetString(-943566283)))
                                mFechaIniContrato = CDate(mFila(StringDecoder.GetString(-943527528)))
                                mContrato = CLng(mFila(StringDecoder.GetString(-943526781)))
                                mConFecha = 1
                            End If

                            ' The plan name is used only for rows with a contract; all others show
                            ' system text 31.
                            If Not mFila.IsNull(StringDecoder.GetString(-943689727)) And mConFecha = 1 Then
                                mPlan = CStr(mFila(StringDecoder.GetString(-943689727)))
                            Else
                                mPlan = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 31)
                            End If

                            ' Group option 3 keeps only contracts whose end date lies inside the
                            ' selected range, and option 2 only those whose start date does. Any
                            ' other option applies no date range, and rows without a contract are
                            ' skipped only when the date-only option is 1.
                            If mConFecha = 1 Then
                                If mGrupo = 3 Then
                                    If mFechaFinContrato.Date < mFechaIni.Date Or mFechaFinContrato.Date > mFechaFin.Date Then Continue For
                                ElseIf mGrupo = 2 Then
                                    If mFechaIniContrato.Date < mFechaIni.Date Or mFechaIniContrato.Date > mFechaFin.Date Then Continue For
                                End If

                                ' A contract ending on or after the server's date is open unless
                                ' one of its plan lines is found exhausted; an earlier end date
                                ' gives de_Facturado.
                                If mFechaFinContrato.Date >= mFechaServidor.Date Then
                                    mEstado = dcEstadoDocumento.de_Abierto
                                    mFilasPlan = mTablaPlanes.Select(StringDecoder.GetString(-943645482) & mContrato & StringDecoder.GetString(-943527530) & CLng(mFila(StringDecoder.GetString(-943592901))))
                                    mFilasUso = mTablaUsos.Select(StringDecoder.GetString(-943645482) & CLng(mFila(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943527498) & mContrato)
                                    ' Plan rows are matched by contract and one row column, and
                                    ' uses by series and contract. The two arrays are indexed by
                                    ' the plan's line number minus 1 and grow to the highest line
                                    ' number seen.
                                    mDisponible = New Decimal() {}
                                    mLimite = New Decimal() {}
                                    For Each mFilaPlan In mFilasPlan
                                        ' Growing the arrays sets only the new top slot to -1;
                                        ' slots skipped over keep 0.
                                        If mDisponible.Length < CInt(mFilaPlan(StringDecoder.GetString(-943691464))) Then
                                            ReDim Preserve mDisponible(CInt(mFilaPlan(StringDecoder.GetString(-943691464))) - 1)
                                            ReDim Preserve mLimite(CInt(mFilaPlan(StringDecoder.GetString(-943691464))) - 1)
                                            mDisponible(CInt(mFilaPlan(StringDecoder.GetString(-943691464))) - 1) = -1
                                        End If
                                        mLimite(CInt(mFilaPlan(StringDecoder.GetString(-943691464))) - 1) = CDec(mFilaPlan(StringDecoder.GetString(-943527464)))
                                        ' For each plan line, every matching use with the tested
                                        ' column present adds its quantity, and the plan's amount
                                        ' is then subtracted. For example, start -1, uses 10 and
                                        ' amount 3 give 6; with a limit of 5, 6 is above 0 and 6 +
                                        ' 1 > 5, so the row becomes de_Texto9.
                                        For Each mFilaUso In mFilasUso
                                            If Not mFilaUso.IsNull(StringDecoder.GetString(-943524481)) Then
                                                mDisponible(CInt(mFilaPlan(StringDecoder.GetString(-943691464))) - 1) += CDec(mFilaUso(StringDecoder.GetString(-943524540)))
                                            End If
                                        Next
                                        mDisponible(CInt(mFilaPlan(StringDecoder.GetString(-943691464))) - 1) -= CDec(mFilaPlan(StringDecoder.GetString(-943527465)))
                                    Next
                                    For j = 0 To mDisponible.Length - 1
                                        ' The first line that meets the test decides the state,
                                        ' and the rest are not checked.
                                        If (mDisponible(j) = -1 Or mDisponible(j) > 0) AndAlso mDisponible(j) + 1 > mLimite(j) Then
                                            mEstado = dcEstadoDocumento.de_Texto9
                                            Exit For
                                        End If
                                    Next
                                Else
                                    mEstado = dcEstadoDocumento.de_Facturado
                                End If
                            ElseIf mSoloConFecha = 1 Then
                                Continue For
                            End If

                            ' A row is shown only when the status list has its state's key
                            ' selected: -2 with no contract, 10, 9 or 8 otherwise, matching the
                            ' items added in bonCargarControl.
                            mMostrar = 0
                            Select Case mEstado
                                Case CType(0, dcEstadoDocumento)
                                    If cvComandoEstados.Seleccionado(-2) Then mMostrar = 1
                                Case dcEstadoDocumento.de_Texto9
                                    If cvComandoEstados.Seleccionado(10) Then mMostrar = 1
                                Case dcEstadoDocumento.de_Facturado
                                    If cvComandoEstados.Seleccionado(9) Then mMostrar = 1
                                Case dcEstadoDocumento.de_Abierto
                                    If cvComandoEstados.Seleccionado(8) Then mMostrar = 1
                            End Select

                            If mMostrar = 1 Then
                                mEstadoTexto = AppGlobals.Variables.MostrarEstadoDocumento(mEstado)
                                ' The ordering picks the total key and tab caption. Ordering 6
                                ' prefixes the series with another column, 9 joins month number
                                ' and year of the start or end date according to the group option,
                                ' and 10 joins series and description with different separators
                                ' for key and caption. An empty key, as for ordering 9 without a
                                ' contract, lands in the default-named total.
                                Select Case mOrden
                                    Case 1
                                        mTotal = bonTotalFiltro(StringDecoder.GetString(-943586371), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 36))
                                    Case 2
                                        mTotal = bonTotalFiltro(mArticulo, mArticulo)
                                    Case 3
                                        mTotal = bonTotalFiltro(mGrupoNombre, mGrupoNombre)
                                    Case 4
                                        mTotal = bonTotalFiltro(CStr(CByte(mEstado)), mEstadoTexto)
                                    Case 5
                                        mTotal = bonTotalFiltro(mCombinado, mCombinado)
                                    Case 6
                                        mTotal = bonTotalFiltro(CStr(mFila(StringDecoder.GetString(-943697091))) & mSerie, mSerie)
                                    Case 7
                                        mTotal = bonTotalFiltro(mPlan, mPlan)
                                    Case 8
                                        mTotal = bonTotalFiltro(mAlmacen, mAlmacen)
                                    Case 9
                                        If mConFecha = 1 Then
                                            If mGrupo = 2 Then
                                                mTotal = bonTotalFiltro(CStr(mFechaIniContrato.Month) & CStr(mFechaIniContrato.Year), Format(mFechaIniContrato, StringDecoder.GetString(-943583559)))
                                            Else
                                                mTotal = bonTotalFiltro(CStr(mFechaFinContrato.Month) & CStr(mFechaFinContrato.Year), Format(mFechaFinContrato, StringDecoder.GetString(-943583559)))
                                            End If
                                        Else
                                            mTotal = bonTotalFiltro(String.Empty, String.Empty)
                                        End If
                                    Case 10
                                        mTotal = bonTotalFiltro(mSerie & StringDecoder.GetString(-943718328) & mDescripcion, mSerie & StringDecoder.GetString(-943711179) & mDescripcion)
                                End Select

                                ' A new row is appended to the chosen total's grid and filled by
                                ' column name. The states de_Texto9 and de_Facturado share the
                                ' same icon.
                                With mTotal
                                    .Filtro.RowCount += 1
                                    mLinea = .Filtro.Rows(.Filtro.Rows.Count - 1)
                                    With mLinea.Cells
                                        Select Case mEstado
                                            Case CType(0, dcEstadoDocumento)
                                                .Item(StringDecoder.GetString(-943686966)).Value = mIconoSinContrato
                                            Case dcEstadoDocumento.de_Texto9
                                                .Item(StringDecoder.GetString(-943686966)).Value = mIconoVencido
                                            Case dcEstadoDocumento.de_Facturado
                                                .Item(StringDecoder.GetString(-943686966)).Value = mIconoVencido
                                            Case dcEstadoDocumento.de_Abierto
                                                .Item(StringDecoder.GetString(-943686966)).Value = mIconoVigente
                                        End Select
                                        .Item(StringDecoder.GetString(-943527451)).Value = AppGlobals.Functions.Formato(LicenseManager.DecodeCipherText(CStr(mFila(StringDecoder.GetString(-943527451)))), CType(8, tvTipoCampo), 0, True, False)
                                        .Item(StringDecoder.GetString(-943527579)).Value = mCantidad
                                        ' This cell's Tag of 1 and the series cell's Tag, which
                                        ' holds a row id, are read back by the actions that open
                                        ' related forms.
                                        .Item(StringDecoder.GetString(-943704707)).Value = mFila(StringDecoder.GetString(-943716409))
                                        .Item(StringDecoder.GetString(-943704707)).Tag = 1
                                        .Item(StringDecoder.GetString(-943673070)).Value = mSerie
                                        .Item(StringDecoder.GetString(-943673070)).Tag = CLng(mFila(StringDecoder.GetString(-943716875)))
                                        .Item(StringDecoder.GetString(-943697091)).Value = CStr(mFila(StringDecoder.GetString(-943697091)))
                                        .Item(StringDecoder.GetString(-943704674)).Value = mArticulo
                                        .Item(StringDecoder.GetString(-943578935)).Value = mGrupoNombre
                                        .Item(StringDecoder.GetString(-943705462)).Value = mAlmacen
                                        .Item(StringDecoder.GetString(-943688064)).Value = mReferencia

                                        ' Value rows for this series fill the value columns by
                                        ' column name, built from the prefix and the value index.
                                        ' A failure, such as an index with no matching column, is
                                        ' ignored and the cell is left empty.
                                        mFilasValores = mTablaValores.Select(StringDecoder.GetString(-943645482) & CLng(mFila(StringDecoder.GetString(-943717056))))
                                        For Each mFilaValor In mFilasValores
                                            Try
                                                .Item(StringDecoder.GetString(-943679553) & CLng(mFilaValor(StringDecoder.GetString(-943662848)))).Value = CDec(mFilaValor(StringDecoder.GetString(-943527925)))
                                            Catch ex As Exception
                                            End Try
                                        Next

                                        If mConFecha = 1 Then
                                            .Item(StringDecoder.GetString(-943577607)).Value = mFechaIniContrato
                                            .Item(StringDecoder.GetString(-943584948)).Value = mFechaFinContrato
                                            ' The plan cell's Tag keeps the contract id, or 0 when
                                            ' there is no contract.
                                            .Item(StringDecoder.GetString(-943689727)).Tag = mContrato
                                        Else
                                            .Item(StringDecoder.GetString(-943689727)).Tag = 0
                                        End If
                                        .Item(StringDecoder.GetString(-943689727)).Value = mPlan
                                        .Item(StringDecoder.GetString(-943572948)).Value = mEstadoTexto
                                        .Item(StringDecoder.GetString(-943631203)).Value = mDescripcion

                                        ' The extra cells are written only under the same
                                        ' permission that makes bonTotalFiltro create their
                                        ' columns, so the names always exist when written.
                                        If mDatosExtra Then
                                            .Item(StringDecoder.GetString(-943705538)).Value = mExtra1
                                            .Item(StringDecoder.GetString(-943571233)).Value = mExtra2
                                            .Item(StringDecoder.GetString(-943571250)).Value = mExtra3
                                            .Item(StringDecoder.GetString(-943705492)).Value = mExtra4
                                            .Item(StringDecoder.GetString(-943571220)).Value = mExtra5
                                            .Item(StringDecoder.GetString(-943705427)).Value = mExtra6
                                            .Item(StringDecoder.GetString(-943571205)).Value = mExtra7
                                        End If
                                    End With

                                    ' The total's line in DgvListado keeps a running count of the
                                    ' rows added to it.
                                    With .Linea.Cells
                                        .Item(StringDecoder.GetString(-943711212)).Value = CInt(.Item(StringDecoder.GetString(-943711212)).Value) + 1
                                    End With

                                    ' The row Tag holds the series id, the same column used to
                                    ' build the series list.
                                    .Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(mFila(StringDecoder.GetString(-943717056)))
                                End With
                            End If
                        Next
                    End Using
                End Using
            End Using
        End Using

        AppGlobals.Functions.TerminarProgreso()
        ' Passing False removes only the totals that got no rows during this load, such as
        ' pre-created groups.
        bonLimpiarTotales(False)
        bonLineasSumas()
        If mOrden <> 1 Then
            bonTotalGeneral()
        End If
        AppGlobals.Functions.TerminarHorariosHabil(mHorarios)
        bonEstadoFiltrado(2)
    End Sub

    ''' <summary>
    ''' No selection, or an item id of 0, opens nothing. bonNavegar is passed to the opened form so
    ''' it can move to the previous or next row here.
    ''' </summary>
    Private Sub bonEditar(ByVal Tabla As DataGridView)
        If Tabla.SelectedRows.Count = 0 Then Exit Sub

        Dim mIndice As Long = AppGlobals.Functions.ItemID(Tabla)
        If mIndice = 0 Then Exit Sub

        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669760), Empresa, mIndice, 0, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, AddressOf bonNavegar, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Cancelar starts as True so every early exit tells the caller that no move happened.
    ''' Direction 1 moves up and 2 moves down, stopping at the first or last row, and the editor is
    ''' reopened on the newly selected row.
    ''' </summary>
    Private Sub bonNavegar(ByVal mDireccion As Byte, ByRef Cancelar As Boolean)
        Cancelar = True
        If bonTotalFiltro(True) Is Nothing Then Exit Sub
        If bonTotalFiltro(True).SelectedRows.Count = 0 Then Exit Sub

        Dim mFila As Integer = bonTotalFiltro(True).SelectedRows(0).Index

        Select Case mDireccion
            Case 1
                If mFila - 1 < 0 Then Exit Sub
                mFila = mFila - 1
            Case 2
                If mFila + 1 > bonTotalFiltro(True).RowCount - 1 Then Exit Sub
                mFila = mFila + 1
        End Select

        bonTotalFiltro(True).SelectedRows(0).Selected = False
        bonTotalFiltro(True).Rows(mFila).Selected = True
        bonEditar(bonTotalFiltro(True))
        Cancelar = False
    End Sub

    ''' <summary>
    ''' The item id is taken from a named column; 0 opens nothing, and the form is opened with 2 as
    ''' its first option.
    ''' </summary>
    Private Sub bonNuevaCita(ByVal Tabla As DataGridView)
        Dim mIndice As Long = AppGlobals.Functions.ItemID(Tabla, StringDecoder.GetString(-943686942))
        If mIndice = 0 Then Exit Sub

        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), Empresa, mIndice, 2, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Same pattern as bonNuevaCita, but with a different column and target form.
    ''' </summary>
    Private Sub bonGuardar(ByVal Tabla As DataGridView)
        Dim mIndice As Long = AppGlobals.Functions.ItemID(Tabla, StringDecoder.GetString(-943692113))
        If mIndice = 0 Then Exit Sub

        AppGlobals.OpenFormByName(StringDecoder.GetString(-943574408), Empresa, mIndice, 0, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Walks the 1-based collection and removes totals not reviewed, or every total when mVaciar is
    ''' True. After a removal, i steps back so the item that slid into that position is checked
    ''' next. For example, with three totals and the second unreviewed, removing item 2 brings the
    ''' third to position 2, and i returns to 2. Grid handlers are detached before each dispose.
    ''' </summary>
    Private Sub bonLimpiarTotales(ByVal mVaciar As Boolean)

        Dim i As Integer

        'Desconectar los eventos de los filtros vacíos
        i = 1
        Do While i <= pvTotales.Count
            Dim mTotal As celTotalFiltro = CType(pvTotales.Item(i), celTotalFiltro)
            If Not mTotal.Revisado Or mVaciar Then
                RemoveHandler mTotal.Filtro.CellDoubleClick, AddressOf DgvListado_CellDoubleClick
                RemoveHandler mTotal.Filtro.KeyDown, AddressOf DgvListado_KeyDown

                mTotal.Dispose()
                pvTotales.Remove(i)

                i = i - 1

            End If
            i = i + 1
        Loop

        ' A full clear also empties DgvListado, which holds one line per total.
        If mVaciar Then
            pvTotales.Clear()
            DgvListado.Rows.Clear()
        End If

        AppGlobals.Functions.LimpiarMemoria()

    End Sub

    ''' <summary>
    ''' Returns the total for a key, creating it with its full column set on first use, and always
    ''' marks it reviewed. An empty name or caption is replaced by system text 40. Spaces in the key
    ''' become underscores, so "Grupo A" and "Grupo_A" share one tab.
    ''' </summary>
    Private Function bonTotalFiltro(ByVal mNombreTotal As String, ByVal mValorPestana As String) As celTotalFiltro

        If mNombreTotal.Length = 0 Then mNombreTotal = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)
        If mValorPestana.Length = 0 Then mValorPestana = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)

        mNombreTotal = mNombreTotal.Replace(" "c, "_"c)

        Dim miTotal As celTotalFiltro

        If Not pvTotales.Contains(mNombreTotal.Replace(" "c, "_"c)) Then
            ' New totals share TabPrincipal and DgvListado, so each gets its own tab and its own
            ' line in the summary list.
            miTotal = New celTotalFiltro(TabPrincipal, DgvListado, mNombreTotal, mValorPestana, -1)

            With miTotal
                .Filtro.Name = StringDecoder.GetString(-943585506)

                ' The columns are added in a fixed order that every total repeats. The column
                ' chooser keys and bonTotalGeneral's cell copy both rely on identical positions in
                ' every grid.
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943577612), 0, 16, DataGridViewContentAlignment.NotSet, CType(21, tvTipoCampo), 0, String.Empty)

                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692747), 1, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943686942), 2, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)

                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692250), 3, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692287), 4, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692269), 20, 60, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)

                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692385), 10, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)

                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943579036), 5, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692113), 9, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943572948), 6, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)

                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943578109), 14, 90, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Fecha, 0, String.Empty)

                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943584948), 7, 90, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Fecha, 0, String.Empty)

                Dim mValorFiltro As celValores
                ' One numeric column per loaded value entry, named by the value prefix and index,
                ' with the entry's caption as header and its index as the Tag.
                For Each mValorFiltro In cvListaTotales
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943679553) & mValorFiltro.Indice, 0, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.NumericoCorto, 0, mValorFiltro.ColN(1))
                    .Filtro.Columns(.Filtro.ColumnCount - 1).Tag = mValorFiltro.Indice
                Next

                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692643), 12, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)

                ' The extra columns depend on the same permission bonRecargar checks before
                ' writing them.
                If LicenseManager.HasPermission(StringDecoder.GetString(-943524707), Empresa) Then

                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692524), 15, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943572692), 16, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943572675), 17, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692469), 13, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943620018), 11, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692423), 18, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943619999), 19, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)

                End If
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943619649), 21, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943527906), 22, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.CadenaListados, 0, String.Empty)

                ' Each grid gets the listing handlers; bonLimpiarTotales removes them before the
                ' total is disposed.
                AddHandler .Filtro.CellDoubleClick, AddressOf DgvListado_CellDoubleClick
                AddHandler .Filtro.KeyDown, AddressOf DgvListado_KeyDown


                'Quitar las columnas deshabilitadas
                Dim mColumn As DataGridViewColumn
                ' Columns whose Tag converts to -1 are always hidden. The chooser's ticks then set
                ' visibility by column index, but they never show a -1 column.
                For Each mColumn In .Filtro.Columns
                    If CInt(mColumn.Tag) = -1 Then mColumn.Visible = False
                Next

                'Actualizar las opciones existentes
                Dim mItem As ListViewItem
                For Each mItem In cvComandoColumnas.Lista.Items
                    .Filtro.Columns.Item(CInt(mItem.Tag)).Visible = mItem.Checked And (CInt(.Filtro.Columns.Item(CInt(mItem.Tag)).Tag) > -1)
                Next
            End With
            pvTotales.Add(miTotal, mNombreTotal)

        Else
            miTotal = CType(pvTotales.Item(mNombreTotal), celTotalFiltro)
        End If

        miTotal.Revisado = True
        Return miTotal
    End Function

    ''' <summary>
    ''' Gives the grid of the selected tab, which is always its first control. With mExigirVisible
    ''' True the grid is returned only when its Tag converts to 1; with False it is returned
    ''' regardless, and an empty tab gives Nothing.
    ''' </summary>
    Private Function bonTotalFiltro(ByVal mExigirVisible As Boolean) As DataGridView
        If TabPrincipal.SelectedTab.Controls.Count = 0 Then Return Nothing

        Dim mControl As Control = TabPrincipal.SelectedTab.Controls.Item(0)
        If CByte(CType(mControl, DataGridView).Tag) = 1 Or Not mExigirVisible Then
            Return CType(mControl, DataGridView)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' State 1 suspends layout on DgvListado and on every total grid; any other value resumes it.
    ''' The two calls are used in pairs around a reload.
    ''' </summary>
    Private Sub bonEstadoFiltrado(ByVal mEstado As Byte)
        Dim mTotalFiltro As celTotalFiltro

        If mEstado = 1 Then
            DgvListado.SuspendLayout()
        Else
            DgvListado.ResumeLayout()
        End If


        For Each mTotalFiltro In pvTotales
            If mEstado = 1 Then
                mTotalFiltro.Filtro.SuspendLayout()
            Else
                mTotalFiltro.Filtro.ResumeLayout()
            End If
        Next

    End Sub

    ''' <summary>
    ''' DgvListado sums one column over its rows; every total except the summary gets its own sum
    ''' line.
    ''' </summary>
    Private Sub bonLineasSumas()
        AppGlobals.Functions.AgregarLineaSuma(DgvListado, StringDecoder.GetString(-943586371), 0)

        Dim mTotal As celTotalFiltro
        AppGlobals.Functions.ProcesarColumnaSuma(DgvListado, New String() {StringDecoder.GetString(-943706520)}, DgvListado.RowCount - 1, StringDecoder.GetString(-943586371), 0, Nothing)
        For Each mTotal In pvTotales
            If mTotal.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                AppGlobals.Functions.AgregarLineaSuma(mTotal.Filtro, StringDecoder.GetString(-943686942), 0)
                AppGlobals.Functions.ProcesarColumnaSuma(mTotal.Filtro, New String() {}, mTotal.Filtro.RowCount - 1, StringDecoder.GetString(-943692287), 0, Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The printout's title joins the report name, the form caption, the current time and the tab
    ''' caption. The grid's parent must be a TabPage, and the printer is disposed after printing or
    ''' preview.
    ''' </summary>
    Private Sub bonMostrarExcel(ByVal Tabla As DataGridView)
        Dim mCabecera(0) As String
        mCabecera(0) = StringDecoder.GetString(-943686942)

        Dim mExpandir(0) As String
        mExpandir(0) = StringDecoder.GetString(-943577612)

        Dim mTitulo As String = ongPerfil.NombreReporte & StringDecoder.GetString(-943718069) & Text & StringDecoder.GetString(-943584916) & AppGlobals.Functions.Formato(Now, tvTipoCampo.FechaListados, 0, True, False) & StringDecoder.GetString(-943711179) & CType(Tabla.Parent, TabPage).Text
        Using mExcel As New GridPrinter(Tabla, mTitulo, Empresa, True, mCabecera, mExpandir, False)
            mExcel.PrintOrPreview(AddressOf GeneralHabilitado, Me)
        End Using
    End Sub


    ''' <summary>
    ''' Drops DgvListado's last row when it has any, then resets every total's contents.
    ''' </summary>
    Private Sub bonVaciarTotales()
        If DgvListado.RowCount > 0 Then
            DgvListado.RowCount -= 1
        End If

        'Vaciar todos los totales
        Dim mTotal As celTotalFiltro
        For Each mTotal In pvTotales
            mTotal.Reiniciar()
        Next
    End Sub

    ''' <summary>
    ''' For a non-default report, the header is refreshed and the commands and options are reloaded
    ''' from the profile, and the data is reloaded only if the report has a name. The default branch
    ''' opens another form of this kind for the negated index.
    ''' </summary>
    Private Sub CambiarReporte(ByVal Defecto As Boolean, Indice As Long)
        If Not Defecto Then
            AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), ongPerfil.NombreReporte, 0)

            RecargarComanbdos()
            If ongPerfil.NombreReporte <> String.Empty Then bonRecargar()
        Else
            AppGlobals.OpenFormByName(StringDecoder.GetString(-943529881), Empresa, -Indice, 0, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If
    End Sub
    ''' <summary>
    ''' The save button is enabled only while the profile reports unsaved changes.
    ''' </summary>
    Private Sub PerfilModificado(ByVal Nuevo As Boolean)
        AppGlobals.Functions.BotonEnabled(ToolStripBarra, StringDecoder.GetString(-943586538), Nuevo)
    End Sub

    ''' <summary>
    ''' The search control works on the selected tab's grid whatever its Tag, together with the main
    ''' toolbar.
    ''' </summary>
    Private Sub OcxBuscarListado_Buscar(ByRef mTabla As DataGridView, ByRef mBarra As ToolStrip) Handles OcxBuscarListado.Buscar
        mTabla = bonTotalFiltro(False)
        mBarra = ToolStripBarra
    End Sub
    ''' <summary>
    ''' Resetting ScrollBars to None and back to Both forces the grid to rebuild its scroll bars
    ''' after a tab switch. The grid then scrolls to the first visible cell of the selected row.
    ''' </summary>
    Private Sub TabPrincipal_Click(sender As Object, ByVal e As EventArgs) Handles TabPrincipal.Click
        AppGlobals.Functions.DarFoco(TabPrincipal.SelectedTab.Controls.Item(0), False)

        OcxBuscarListado.Borrar(String.Empty)
        OcxBuscarListado.MostrarTodo(bonTotalFiltro(False))

        With bonTotalFiltro(False)
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With

        Dim mTabla As DataGridView = bonTotalFiltro(False)
        If mTabla.SelectedRows.Count > 0 Then
            Dim mColumna As Integer
            For mColumna = 0 To mTabla.ColumnCount - 1
                If mTabla.SelectedRows.Item(0).Cells(mColumna).Visible Then
                    mTabla.FirstDisplayedCell = mTabla.SelectedRows.Item(0).Cells(mColumna)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only the column chooser is handled. The column at index Key is set visible or hidden in
    ''' every total, and totals already in the desired state are skipped. When the changed column
    ''' has a given name, a second named column follows its visibility.
    ''' </summary>
    Private Sub TotalUnSeleccionado(sender As DrataLor.ocxListaComando, ByVal Key As Long, ByVal Seleccionado As Boolean, ByVal Filtro As String)
        Dim mTotal As celTotalFiltro
        Select Case CType(sender, Control).Name

            Case StringDecoder.GetString(-943586388)
                For Each mTotal In pvTotales
                    With mTotal.Filtro.Columns.Item(CInt(Key))
                        If .Visible = Seleccionado Then Continue For
                        .Visible = Seleccionado
                        If .Name = StringDecoder.GetString(-943578082) Then
                            mTotal.Filtro.Columns.Item(StringDecoder.GetString(-943578080)).Visible = Seleccionado
                        End If
                    End With
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Builds the summary tab from every other total. Each total adds a title row with its tab
    ''' caption and icon, copies of all its rows, and a blank row with the icon. For example, totals
    ''' of 3 and 4 rows give 1+3+1+1+4+1 = 11 rows before the final sum line.
    ''' </summary>
    Private Sub bonTotalGeneral()
        Dim i As Integer
        Dim mResumen As celTotalFiltro
        Dim mFila As DataGridViewRow
        Dim j As Integer
        Dim mTotal As celTotalFiltro
        Dim mCelda, mEstilo As Integer
        Dim mEstiloTitulo As DataGridViewCellStyle
        Dim mLineas As Integer = 0

        ' The progress count excludes each total's sum row, so in the example above it is 2 + 3 =
        ' 5.
        For Each mTotal In pvTotales
            If mTotal.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                mLineas += mTotal.Filtro.RowCount - 1
            End If
        Next

        Dim mIcono As Image = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943584922))
        mEstiloTitulo = New DataGridViewCellStyle
        Dim mEstiloSuma As DataGridViewCellStyle = New DataGridViewCellStyle
        With mEstiloTitulo
            .Font = New Font(DgvListado.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With
        With mEstiloSuma
            .Font = New Font(DgvListado.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        End With

        AppGlobals.Functions.IniciarProgreso(1, True, mLineas, Me.FindForm())
        mResumen = bonTotalFiltro(StringDecoder.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 54))

        i = -1
        For Each mTotal In pvTotales
            If mTotal.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                i = i + 1
                mResumen.Filtro.RowCount = i + 1
                mResumen.Filtro.Rows(i).DefaultCellStyle = mEstiloTitulo
                With mResumen.Filtro.Rows(i).Cells
                    ' The title row's cells are cleared using the source total's column count,
                    ' which matches the summary because all totals share one layout.
                    For mCelda = 0 To mTotal.Filtro.ColumnCount - 1
                        .Item(mCelda).Style = mEstiloTitulo
                        .Item(mCelda).Value = String.Empty
                    Next
                    .Item(StringDecoder.GetString(-943673070)).Value = mTotal.Tab.Text
                    .Item(StringDecoder.GetString(-943686966)).Value = mIcono
                End With

                mResumen.Filtro.RowCount += mTotal.Filtro.RowCount
                For Each mFila In mTotal.Filtro.Rows
                    AppGlobals.Functions.Avanzar()
                    i = i + 1
                    With mResumen.Filtro.Rows(i)
                        .Tag = mFila.Tag
                        For j = 0 To mFila.Cells.Count - 1
                            .Cells(j).Value = mFila.Cells(j).Value
                            .Cells(j).Tag = mFila.Cells(j).Tag
                        Next
                        ' Cell styles are copied only for each total's last row, which is its sum
                        ' line.
                        If mFila.Index = mTotal.Filtro.RowCount - 1 Then
                            For mEstilo = 0 To mFila.Cells.Count - 1
                                .Cells(mEstilo).Style = mFila.Cells(mEstilo).Style
                            Next
                        End If
                    End With
                Next

                i = i + 1
                mResumen.Filtro.RowCount = i + 1
                With mResumen.Filtro.Rows(i).Cells
                    .Item(StringDecoder.GetString(-943686966)).Value = mIcono
                End With
            End If
        Next

        AppGlobals.Functions.AgregarLineaSuma(mResumen.Filtro, StringDecoder.GetString(-943686942), _datosEmpresa.DecimalImportesVenta, mEstiloTitulo)
        AppGlobals.Functions.ProcesarColumnaSuma(mResumen.Filtro, New String() {}, mResumen.Filtro.RowCount - 1, StringDecoder.GetString(-943692287), mLineas, Nothing)
        AppGlobals.Functions.TerminarProgreso()
    End Sub

    ''' <summary>
    ''' The client choice is stored in the profile, and CargarOrdenes reads it back on the next
    ''' report load.
    ''' </summary>
    Private Sub OcxCodigoCliente_Modificado(ByVal sender As Object, e As Boolean) Handles OcxCodigoCliente.Modificado
        ongPerfil.GuardarValor(StringDecoder.GetString(-943586348), OcxCodigoCliente.IndiceCliente)
    End Sub
    ''' <summary>
    ''' Closing is cancelled when the profile does not confirm the report; otherwise a report
    ''' without a name is saved before the base class closes the form.
    ''' </summary>
    Protected Overrides Sub frmDatos_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        If Not ongPerfil.ConfirmarReporte() Then
            e.Cancel = True
            Exit Sub
        End If

        If ongPerfil.NombreReporte.Length = 0 Then ongPerfil.GuardarReporte()
        MyBase.frmDatos_FormClosing(sender, e)
    End Sub

    Private Sub bonHerramientas(ByVal Tabla As DataGridView)
        ' One tools window is reused until it is disposed. Each call passes it the grid.
        If pvHerramientas IsNot Nothing AndAlso Not pvHerramientas.IsDisposed Then
            pvHerramientas(StringDecoder.GetString(-943686942)) = Tabla
            pvHerramientas.WindowState = FormWindowState.Normal
            pvHerramientas.Activate()
            pvHerramientas.Show()
            Exit Sub
        End If

        pvHerramientas = New frm_clHerramientas
        pvHerramientas.Cargar(0, Empresa, 0, 0, 0, 0, dcTipoObjeto.clientes, Nothing)
        pvHerramientas(StringDecoder.GetString(-943686942)) = Tabla
        pvHerramientas.Show()
    End Sub


    Private Sub CheckOpcion2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckOpcion2.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same enabling rule as the end of CargarOrdenes, applied again whenever either group radio
    ''' changes.
    ''' </summary>
    Private Sub RbGrupo_CheckedChanged(sender As Object, e As EventArgs) Handles RbGrupo1.CheckedChanged, RbGrupo2.CheckedChanged
        'Actualizar los comandos aplicables al cambiar la selección
        OcxComandosSecundario.BotonHabilitado(StringDecoder.GetString(-943587173), RbGrupo2.Checked Or RbGrupo1.Checked)
    End Sub

End Class
