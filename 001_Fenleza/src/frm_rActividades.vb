' Windows form report that reads activity records from sn_e.actividad and splits them into one tab
' per group, with a summary grid holding one line per tab. Cargar calls CargarListado, which
' builds the toolbar, filter panels, command bar, date selector and grids once, and loads a saved
' report profile (frmPerfil) whose stored values drive the radio panels and commands.
' CargarFiltros runs the report: it reads the profile choices, builds one SQL string, and sends
' each row through AgregarFiltro to a celTotalFiltro tab kept in Lineas, adding its count and time
' to that tab's summary line. TotalesGrupo adds sum lines, CerrarLineas copies the groups into a
' Sistema tab, and times are then turned into text. Lineas and the last-run fields are shared
' across runs, and BorrarPrincipal undoes the setup.
Imports DrataLor
Imports DrataLor.clsGeneral
Imports DrataLor.Estructuras
Partial Public Class frm_rActividades
    Inherits frmDatos
    ''' <summary>
    ''' Switch for the detail grids' column visibility: its items are the captioned columns of a
    ''' sample tab, keyed by column index, and its UnSeleccionado event shows or hides that column
    ''' on every tab.
    ''' </summary>
    Private cmdActividadGrupo As ocxListaComando
    ''' <summary>
    ''' Filter on sn_e.actividad.Estado when mResumirActividades is 0; when it is 1 the command is
    ''' hidden and holds only the current user.
    ''' </summary>
    Private cmdPrincipalBuscarFecha As ocxListaComando
    ''' <summary>
    ''' Filter on sn_e.actividad.Resultado, set up like cmdPrincipalBuscarFecha in both modes.
    ''' </summary>
    Private cmdPrincipalCopiarSaldo As ocxListaComando
    ''' <summary>
    ''' Adds the text of its FiltroSeleccionado(gbMes) to the query.
    ''' </summary>
    Private cmdPrincipalBuscarRangoEmpleados As ocxListaComando
    ''' <summary>
    ''' Filter on sn_e.actividad.Estatus; its items are the six activity type codes loaded by hand
    ''' in CargarListado.
    ''' </summary>
    Private cmdPrincipalBuscarMes As ocxListaComando
    ''' <summary>
    ''' When not every item is chosen, CargarFiltros limits the query to the chosen Elemento values.
    ''' </summary>
    Private cmdActividadTipoActividad As ocxListaComando
    ''' <summary>
    ''' Collection of celTotalFiltro tabs keyed by their Relacion string with spaces turned into
    ''' underscores; indexes start at 1, AgregarFiltro fills it and BorrarListado empties it.
    ''' </summary>
    Private Lineas As Collection
    ''' <summary>
    ''' This field and the next three hold the grouping, date range and client option of the
    ''' previous CargarFiltros run; a change in any of them makes the next run drop every tab
    ''' instead of reusing them.
    ''' </summary>
    Private mUltimaActividad As Int32
    Private mFechaInicial As Date
    Private mFechaFinal As Date
    Private mUltimoResumen As Int32
    ''' <summary>
    ''' Report profile: it stores the radio choices, the client index and the command selections,
    ''' and raises the events this form handles for save state and report changes.
    ''' </summary>
    Private frmPerfil As frmPerfilreporte
    ''' <summary>
    ''' Profile file name handed to frmPerfil.Cargar.
    ''' </summary>
    Private mArchivoReporte As String = "PerfilActividades"
    ''' <summary>
    ''' Copied from Opcion4 in Cargar. At 1 the Estado and Resultado commands are hidden and
    ''' preloaded with the current user, the material button is left out, and the query filters on
    ''' the current user instead of on state and result.
    ''' </summary>
    Private mResumirActividades As Byte = 0
    ''' <summary>
    ''' Single tools window, reused by CargarHerramientas and disposed in BorrarPrincipal.
    ''' </summary>
    Private frmHerramientas As frm_clHerramientas
#Region "Código generado por el Diseñador de Windows Forms "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#End Region
    ''' <summary>
    ''' Order matters: mResumirActividades must be set before CargarListado, which reads it to
    ''' choose buttons and command setup, and frmPerfil only exists after CargarListado, so the
    ''' header label is filled last.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Int64, ByVal mEmpresa As Int64, ByVal Opcion1 As Int64, ByVal Opcion2 As Int64, ByVal Opcion3 As Int64, ByVal Opcion4 As Int64, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        mResumirActividades = CByte(Opcion4)
        CargarListado(0)
        TerminarCarga(False)
        ObtenerPanelCabecera().Height = 65
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)
        'Configurar ocx PerfilReporte
        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), frmPerfil.NombreReporte, 0)
    End Sub
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "rActividades"
        End Get
    End Property
    ''' <summary>
    ''' For tab 1, focus moves to the summary grid; the save button is shown again if it was hidden,
    ''' and then the base handler runs.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Int64, ByRef Cancelar As Boolean)
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(ReportGrid, False)
        End Select
        If Not GuardarVisible Then MostrarGuardar(True)
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub
    ''' <summary>
    ''' Only Tipo 0 does anything. It builds the screen once: tab button, toolbar, filter panels,
    ''' profile, command bar, date selector, grid columns, client box and then the command lists,
    ''' ending with the radio panels hooked to the profile.
    ''' </summary>
    Private Sub CargarListado(ByVal Tipo As Int64)
        Select Case Tipo
            Case 0
                Dim NombrePantalla As String = Nombre
                Dim FichasPantalla As objFichas.Fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(NombrePantalla, FichasPantalla, "Ventas", 1, "Ventas", String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(FichasPantalla)
                AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _datosEmpresa, Empresa, False)
                ' The toolbar is built only while it is empty, so a reload does not add the
                ' buttons twice.
                If Toolbar.Items.Count = 0 Then
                    'Crear Menu de botones
                    AppGlobals.AddToolStripSeparator(Toolbar, "General", String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Toolbar, gbSuperior, 33, gbSuperior, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(String.Empty, Toolbar, "Listado", 14, "Copiar selección", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(Nombre, Toolbar, gbGrupoTabla, 1, gbGrupoCampo, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    ' The material button appears only with either license permission, and only
                    ' when mResumirActividades is 0.
                    If (LicenseManager.HasPermission("{D40}", Empresa) Or LicenseManager.HasPermission("{NETSUITE}", Empresa)) And mResumirActividades = 0 Then
                        AppGlobals.AddToolStripSeparator(Toolbar, "Mostrar", String.Empty)
                        AppGlobals.AddToolStripButton(String.Empty, Toolbar, "Material Utilizado", 23, "Material Utilizado", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    End If
                    AppGlobals.AddToolStripSeparator(Toolbar, "Lista de campos", String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Toolbar, gbTabEdicion, 15, gbTabEdicion, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(Toolbar, gbOrdenInverso, String.Empty)
                    AppGlobals.AddReportMenuItems(Toolbar, AddressOf BarraBotonClick, String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Toolbar, "Eliminar", 31, "Eliminar", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(Toolbar, "Configuración de tablero", String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Toolbar, gbNuevo, 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)
                    AppGlobals.AddToolStripButton(String.Empty, Toolbar, gbGuardarComo, 34, "Salvar toda la Configuración del Tablero", String.Empty, 0, AddressOf BarraBotonClick, gbNuevo, 3)
                    AppGlobals.AddToolStripSeparator(Toolbar, gbAbrir, gbNuevo)
                    AppGlobals.AddToolStripButton(String.Empty, Toolbar, gbGuardar, 6, gbGuardar, String.Empty, 0, AddressOf BarraBotonClick, gbNuevo, 3)
                    AppGlobals.AddToolStripButton(String.Empty, Toolbar, gbOrdenInverso, 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, gbNuevo, 3)
                End If
                ' Moves every panel whose name contains pnlFiltro into MainPanel, hidden, so
                ' lvwComandos_BotonAplicado can find it by name and place it later.
                Dim Ctr As Int32 = 0
                While Ctr <= Controls.Count - 1
                    Dim ctl As Control = Controls(Ctr)
                    If TypeOf ctl Is Panel Then
                        If ctl.Name.Contains("pnlFiltro") Then
                            ctl.BackColor = AppGlobals.ColorPalette.FondoMarco
                            ctl.Parent = MainPanel
                            ctl.Hide()
                            ctl.BringToFront()
                            ' Setting Parent takes the panel out of this form's Controls, so the
                            ' next control slides into the same index; stepping back keeps that
                            ' control from being skipped.
                            Ctr -= 1
                        End If
                    End If
                    Ctr += 1
                End While
                'Cargar Ocx pefiles
                frmPerfil = New frmPerfilreporte
                ' The three profile handlers are removed again in BorrarPrincipal, before the
                ' profile is disposed.
                AddHandler frmPerfil.GeneralHabilitado, AddressOf GeneralHabilitado
                AddHandler frmPerfil.CambiarReporte, AddressOf CambioNombreReporte
                AddHandler frmPerfil.Modificado, AddressOf ModificadoReporte
                frmPerfil.Cargar(mArchivoReporte, Empresa, mResumirActividades)
                ' The profile index is the negated form index; CambioNombreReporte opens new
                ' instances of this form with -Indice.
                frmPerfil.CargarReporte(0 - Indice)
                SearchBox.Cargar(True)
                With CommandBar
                    .Iniciar(My.Application.Info, Empresa, Me.Name, MainPanel, tltAyuda)
                    .AgregarComando("seleccionFecha", 1, 100, String.Empty)
                    cmdPrincipalBuscarFecha = .AgregarComando(AddressOf GeneralHabilitado, "Fecha", 2, Estructuras.tsgTipoSeleccion.Texto, String.Empty, False, frmPerfil, 100, String.Empty, False)
                    cmdPrincipalCopiarSaldo = .AgregarComando(AddressOf GeneralHabilitado, "Copiar", 9, Estructuras.tsgTipoSeleccion.Texto, String.Empty, False, frmPerfil, 120, String.Empty, False)
                    cmdPrincipalBuscarMes = .AgregarComando(AddressOf GeneralHabilitado, "Mes", 3, Estructuras.tsgTipoSeleccion.Numero, String.Empty, False, frmPerfil, 100, String.Empty, False)
                    cmdPrincipalBuscarRangoEmpleados = .AgregarComando(AddressOf GeneralHabilitado, "Empleados", 8, Estructuras.tsgTipoSeleccion.OpcionMultiple, "{Fenleza}RangoEmpleados:" & Estructuras.dcCatalogoEmpleado.Todos, False, frmPerfil, 120, String.Empty, False)
                    .AgregarComando("Resumen", 7, 120, String.Empty)
                    cmdActividadTipoActividad = .AgregarComando(AddressOf GeneralHabilitado, gbFolio, 6, Estructuras.tsgTipoSeleccion.Opcion, String.Empty, False, frmPerfil, 100, String.Empty, False)
                    cmdActividadGrupo = .AgregarComando(AddressOf GeneralHabilitado, "Mensajero", 4, Estructuras.tsgTipoSeleccion.Numero, String.Empty, False, frmPerfil, 100, String.Empty, False)
                    .AgregarComando("Actividad", 5, 120, String.Empty)

                    ' Column visibility follows this command's checks; see
                    ' cmdActividadGrupo_UnSeleccionado.
                    AddHandler cmdActividadGrupo.UnSeleccionado, AddressOf cmdActividadGrupo_UnSeleccionado
                End With
                'Configurar Ocx para buscar fecha
                DateSelector.Iniciar(My.Application.Info, Empresa, frmPerfil, String.Empty, False)
                DateSelector.Cargar(DateSelectorPanel)
                'Configurar Tabs
                ContentTabs.TabPages("gwTabListado").Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "gwTab", 1, String.Empty)
                'Configurar Listados
                AppGlobals.AddGridColumn(Nombre, ReportGrid, gbGrupoTabla, 0, 200, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, ReportGrid, "Consecutivo", 1, 60, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Numero, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, ReportGrid, "Numero de Caja", 7, 80, DataGridViewContentAlignment.BottomCenter, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, ReportGrid, "Anden", 9, 80, DataGridViewContentAlignment.BottomCenter, Estructuras.tvTipoCampo.Texto, 0, String.Empty)

                'Configurar Ocx codigo cliente...
                ClientCode.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, dcTipoObjeto.Empresas, False, False)
                ClientCode.MostrarRazonSocial = True
                ' Needs frmPerfil, created above, to read the stored radio values.
                CargarValoresRadios()
                Lineas = New Collection
                With cmdActividadGrupo
                    'Agrega una linea manual por cada columna con titulo: el indice y el nombre visible
                    .IniciarCargaManual()
                    ' A throwaway tab is made only to read its column list. Each captioned column
                    ' becomes an item keyed by its column index, and BorrarListado(True) then
                    ' removes that tab and empties Lineas before the form is used.
                    Dim Total As Estructuras.celTotalFiltro = AgregarFiltro(gbSuperior, String.Empty)
                    For Each columna As DataGridViewColumn In Total.Filtro.Columns
                        Dim Key As String = columna.HeaderText
                        If Key.Length > 0 Then
                            .AgregarElementoManual(columna.Index, Key, 0)
                        End If
                    Next
                    BorrarListado(True)
                    .TerminarCargaManual()
                End With
                ' Items are keyed by activity type code, with the text that MostrarTipoActividad
                ' gives for each code.
                With cmdPrincipalBuscarMes
                    .IniciarCargaManual()
                    .AgregarElementoManual(1, AppGlobals.Variables.MostrarTipoActividad(1), 0)
                    .AgregarElementoManual(25, AppGlobals.Variables.MostrarTipoActividad(25), 0)
                    .AgregarElementoManual(21, AppGlobals.Variables.MostrarTipoActividad(21), 0)
                    .AgregarElementoManual(20, AppGlobals.Variables.MostrarTipoActividad(20), 0)
                    .AgregarElementoManual(40, AppGlobals.Variables.MostrarTipoActividad(40), 0)
                    .AgregarElementoManual(41, AppGlobals.Variables.MostrarTipoActividad(41), 0)
                    .TerminarCargaManual()
                End With
                OcultarConfig()
                ' In resumed mode the Fecha and Copiar commands are hidden and hold only the
                ' current user, so their selection cannot widen the report.
                If mResumirActividades = 1 Then
                    CommandBar.BotonMostrado("Fecha", False)
                    cmdPrincipalBuscarFecha.IniciarCargaManual()
                    cmdPrincipalBuscarFecha.AgregarElementoManual(LicenseManager.CurrentUser.ID, LicenseManager.CurrentUser.Nombre, 0)
                    cmdPrincipalBuscarFecha.TerminarCargaManual()
                    CommandBar.BotonMostrado("Copiar", False)
                    cmdPrincipalCopiarSaldo.IniciarCargaManual()
                    cmdPrincipalCopiarSaldo.AgregarElementoManual(LicenseManager.CurrentUser.ID, LicenseManager.CurrentUser.Nombre, 0)
                    cmdPrincipalCopiarSaldo.TerminarCargaManual()
                End If
                'Cargar formulario perfiles
                frmPerfil.AgregarEventos(PeriodsPanel)
                frmPerfil.AgregarEventos(SortOrderPanel)
                frmPerfil.AgregarEventos(AmountsPanel)
                frmPerfil.AgregarEventos(ClientOptionsPanel)
                ' Clears the save state after all setup, so loading the screen does not count as
                ' an edit.
                frmPerfil.EstadoGuardar(False)
        End Select
    End Sub
    ''' <summary>
    ''' Runs when another report is opened: each command reloads its selection from the profile
    ''' before the radios are set again.
    ''' </summary>
    Private Sub CargarValoresCondiciones()
        cmdPrincipalBuscarFecha.Recargar()
        cmdPrincipalCopiarSaldo.Recargar()
        cmdActividadGrupo.Recargar()
        cmdPrincipalBuscarMes.Recargar()
        cmdActividadTipoActividad.Recargar()
        DateSelector.Recargar()
        CargarValoresRadios()
    End Sub
    Private Sub CargarValoresRadios()
        'Carrga las opciones seleccionadas del ultimo reporte guardado para identificar cual fue la última.
        For Each ctl As Control In PeriodsPanel.Controls
            If TypeOf (ctl) Is RadioButton Then
                ' A radio is checked when its Tag equals the stored value, which defaults to 1, so
                ' a new profile checks the radio tagged 1. Panels map to keys as stored:
                ' PeriodsPanel to Empleados, SortOrderPanel to Resumir, AmountsPanel to
                ' Actividades and ClientOptionsPanel to Resumen.
                If CInt(frmPerfil.LeerValor("Empleados", 1)) = CInt(ctl.Tag) Then
                    CType(ctl, RadioButton).Checked = True
                End If
            End If
        Next
        For Each ctl As Control In SortOrderPanel.Controls
            If TypeOf (ctl) Is RadioButton Then
                If CInt(frmPerfil.LeerValor("Resumir", 1)) = CInt(ctl.Tag) Then
                    CType(ctl, RadioButton).Checked = True
                End If
            End If
        Next
        For Each ctl As Control In AmountsPanel.Controls
            If TypeOf (ctl) Is RadioButton Then
                If CInt(frmPerfil.LeerValor("Actividades", 1)) = CInt(ctl.Tag) Then
                    CType(ctl, RadioButton).Checked = True
                End If
            End If
        Next
        For Each ctl As Control In ClientOptionsPanel.Controls
            If TypeOf (ctl) Is RadioButton Then
                If CInt(frmPerfil.LeerValor("Resumen", 1)) = CInt(ctl.Tag) Then
                    CType(ctl, RadioButton).Checked = True
                End If
            End If
        Next
        ' The client index defaults to 0 when the profile has none.
        ClientCode.IndiceCliente = CLng(frmPerfil.LeerValor("IndiceCliente", 0))
        ' The save button is hidden for read-only profiles.
        AppGlobals.Functions.BotonVisible(Toolbar, gbGuardar, Not frmPerfil.ModoLectura, False)
    End Sub
    ''' <summary>
    ''' Dispatches toolbar and tab buttons after the base handler. VerLista(True) returns only a
    ''' tab's detail grid, so the Listado, group and material actions do nothing on the summary tab,
    ''' while the copy and print actions use whatever grid the active tab holds.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Int64)
        ' Buttons can still fire while the form is closing; a disposed form ignores them.
        If Me.IsDisposed Then Return
        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            Case gbTabEdicion
                CargarFiltros()
            Case "Listado"
                If VerLista(True) IsNot Nothing Then MostrarHistorial(VerLista(True))
            Case gbImportar
                If VerLista(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(VerLista(False), True, True)
            Case gbImportarNuevo
                If VerLista(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(VerLista(False), False, False)
            Case gbImportarAdd
                If VerLista(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(VerLista(False), False, True)
            Case "Eliminar"
                If VerLista(False) IsNot Nothing Then ImprimirActividad(VerLista(False))
            Case gbSuperior
                ContentTabs.SelectedTab = ContentTabs.TabPages(0)
            Case gbGuardarComo
                frmPerfil.AbrirReporte(Me)
            Case gbGuardar
                frmPerfil.GuardarReporte()
            Case gbOrdenInverso
                frmPerfil.GuardarComo(Me, True)
            Case gbGrupoTabla
                If VerLista(True) IsNot Nothing Then AbrirFicha(VerLista(True))
            Case "Material Utilizado"
                If VerLista(True) IsNot Nothing Then CargarHerramientas(VerLista(True))
        End Select
    End Sub
    ''' <summary>
    ''' Shared by ReportGrid and every tab grid, since AgregarFiltro attaches it. On a detail grid
    ''' (Tag 1) it opens the record; on the summary grid the row Tag holds its group's key in
    ''' Lineas, and the matching tab is selected.
    ''' </summary>
    Private Sub gwListadoPrincipal_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles ReportGrid.CellDoubleClick
        ' A header double-click gives row index -1.
        If e.RowIndex < 0 Then Return
        If CType(VerLista(False).Tag, Byte) = 1 Then
            AbrirFicha(VerLista(False))
        Else
            Dim Relacion As Object = CType(ReportGrid.Rows(e.RowIndex).Tag, String)
            If Not Relacion Is Nothing Then
                Dim mRelacion As String = CType(Relacion, String)
                If mRelacion.Length = 0 Then Return
                ContentTabs.SelectedTab = CType(Lineas.Item(mRelacion), Estructuras.celTotalFiltro).Tab
            End If
        End If
    End Sub
    ''' <summary>
    ''' Also attached to every tab grid by AgregarFiltro.
    ''' </summary>
    Private Sub gwListadoPrincipal_KeyDown(sender As Object, e As KeyEventArgs) Handles ReportGrid.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If VerLista(True) IsNot Nothing Then
                    MostrarHistorial(VerLista(True))
                End If
                ' SuppressKeyPress keeps the grid from moving to the next row after Enter.
                e.SuppressKeyPress = True
        End Select
    End Sub
    ''' <summary>
    ''' Undoes CargarListado: panel hooks and profile events are removed before the profile is
    ''' disposed, the tabs are dropped, and the commands are disposed and released. Skipped when the
    ''' form never finished loading.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        If Not Cargado Then Return
        frmPerfil.QuitarEventos(SortOrderPanel)
        frmPerfil.QuitarEventos(PeriodsPanel)
        frmPerfil.QuitarEventos(ClientOptionsPanel)
        frmPerfil.QuitarEventos(AmountsPanel)
        RemoveHandler frmPerfil.GeneralHabilitado, AddressOf GeneralHabilitado
        RemoveHandler frmPerfil.CambiarReporte, AddressOf CambioNombreReporte
        RemoveHandler frmPerfil.Modificado, AddressOf ModificadoReporte
        frmPerfil.Dispose()
        RemoveHandler cmdActividadGrupo.UnSeleccionado, AddressOf cmdActividadGrupo_UnSeleccionado
        BorrarListado(True)
        cmdPrincipalBuscarFecha.Dispose()
        cmdPrincipalCopiarSaldo.Dispose()
        cmdActividadTipoActividad.Dispose()
        cmdActividadGrupo.Dispose()
        cmdPrincipalBuscarMes.Dispose()
        cmdPrincipalBuscarFecha = Nothing
        cmdPrincipalCopiarSaldo = Nothing
        cmdActividadTipoActividad = Nothing
        cmdActividadGrupo = Nothing
        cmdPrincipalBuscarMes = Nothing
        If frmHerramientas IsNot Nothing Then frmHerramientas.Dispose()
        MyBase.BorrarPrincipal()
    End Sub
    ''' <summary>
    ''' The panel name must be pnlFiltro plus the command name, as moved into MainPanel by
    ''' CargarListado. The panel is selected before its position is read, and CommandBar.Posicion
    ''' gets the panel width so the panel can be placed against its button.
    ''' </summary>
    Private Sub lvwComandos_BotonAplicado(ByVal mNombre As String) Handles CommandBar.BotonAplicado
        Dim Contenido As Control = MainPanel.Controls.Find("pnlFiltro" & mNombre, False)(0)
        Contenido.Select()
        Dim Punto As Point = CommandBar.Posicion(mNombre, Contenido.Width)
        If Contenido IsNot Nothing Then
            Contenido.Location = Punto
            Contenido.Show()
            Contenido.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Escape closes every open filter panel and clears the last shown command; returning True
    ''' marks the key as handled so the base class does not process it.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            Case Keys.Escape
                CerrarFiltroComando(True)
                Return True
            Case Else
                Return MyBase.AplicacionTecla(mControl, keydata)
        End Select
    End Function
    ''' <summary>
    ''' Unlike Escape, this keeps the command bar's last shown item.
    ''' </summary>
    Private Sub lvwComandos_OcultarTodo() Handles CommandBar.OcultarTodo
        CerrarFiltroComando(False)
    End Sub
    Private Sub CerrarFiltroComando(ByVal RecuperarUltimo As Boolean)
        For Each Ctr As Control In MainPanel.Controls
            Dim ctl As Control = Ctr
            If TypeOf ctl Is Panel Then
                'Verificamos que los paneles tengan el prefijo de filtro para evitar cerrar otros paneles.
                If ctl.Name.Contains("pnlFiltro") Then
                    ctl.Hide()
                End If
            End If
        Next
        If RecuperarUltimo Then CommandBar.UltimoMostrado = String.Empty 'Quitamos el seleccionado de la barra.
    End Sub
    ''' <summary>
    ''' Runs the report. It reads the profile choices, drops or resets the tabs, builds one SQL
    ''' string, sends each row to a group tab and adds its count and time to that tab's summary
    ''' line, and then adds totals, the consolidated tab and time text.
    ''' </summary>
    Private Sub CargarFiltros()
        CerrarFiltroComando(True)
        ' Keys as stored in the profile: Actividades drives the subtitle, Empleados the grouping,
        ' Resumen the client filter and Resumir the date period.
        Dim mCliente As Int32 = CInt(frmPerfil.LeerValor("Actividades", 1))
        Dim mActividad As Int32 = CInt(frmPerfil.LeerValor("Empleados", 1))
        Dim mResumen As Int32 = CInt(frmPerfil.LeerValor("Resumen", 1))
        Dim mAcumular As Int32 = CInt(frmPerfil.LeerValor("Resumir", 1))
        '   Cargar cliente
        frmPerfil.GuardarValor("IndiceCliente", ClientCode.IndiceCliente)
        Dim fechainicial As Date = DateSelector.FechaIni
        Dim fechafinal As Date = DateSelector.FechaFin
        ' A change in grouping, date range or client option makes the old tabs useless, so all of
        ' them are removed. Otherwise they are reset and reused, and those left without rows are
        ' dropped by BorrarListado(False) after the row loop.
        If Not mUltimaActividad = mActividad Or Not fechainicial = mFechaInicial Or Not fechafinal = mFechaFinal Or Not mResumen = mUltimoResumen Then
            BorrarListado(True)
        End If
        mUltimaActividad = mActividad
        mFechaInicial = fechainicial
        mFechaFinal = fechafinal
        mUltimoResumen = mResumen
        ' Removes the old sum line from ReportGrid and resets each kept tab before rows are added
        ' again.
        CargarLineas()
        Dim arrSql() As String
        'Agrupado por actividad
        If mActividad <> 1 Then
            ' Every grouping except 1 gets the Sistema tab first. CerrarLineas later finds it
            ' already in Lineas, so Lineas is not changed while CerrarLineas walks it.
            AgregarFiltro("Sistema", AppGlobals.Variables.MostrarSistema(gbEstatus, 54))
        End If

        Select Case mActividad
            ' Tabs are created ahead of the rows in sorted name order, so they appear
            ' alphabetically. Setting Revisado False after AgregarFiltro marks them unused; a row
            ' that later lands in one marks it used again, and BorrarListado(False) removes the
            ' rest.
            Case 3, 9
                Dim Tabla As DataTable = AppGlobals.Connection.Consultar("SELECT Transporte,Nombre,Tipo FROM sn_e.mensajero order by Nombre;", True)
                Try
                    Dim Ids() As String = {}
                    For Each fila As DataRow In Tabla.Rows
                        ' ReDim Preserve grows the array by one, and Ids.Length before the ReDim
                        ' is the new last index.
                        ReDim Preserve Ids(Ids.Length)
                        Ids(Ids.Length - 1) = LicenseManager.DecodeCipherText(CStr(fila.Item("Nombre")))
                    Next
                    Array.Sort(Ids)
                    For Each Nombre As String In Ids
                        Dim vEvento As celTotalFiltro = AgregarFiltro(Nombre, Nombre)
                        vEvento.Revisado = False
                    Next
                Finally
                    ' The table is disposed even if decoding a name throws.
                    If Tabla IsNot Nothing Then Tabla.Dispose()
                End Try
            Case 8
                'Cargamos las actividades de cada empresa.
                Dim Tabla As DataTable = AppGlobals.Connection.Consultar("SELECT distinct Relacion_Primaria from sn_e.actividad where Empresa=" & CStr(Empresa), True)
                Try
                    Dim Ids() As String = {}
                    For Each fila As DataRow In Tabla.Rows
                        ReDim Preserve Ids(Ids.Length)
                        Ids(Ids.Length - 1) = LicenseManager.DecodeCipherText(CStr(fila.Item("Relacion_Primaria")))
                    Next
                    Array.Sort(Ids)
                    For Each Nombre As String In Ids
                        Dim vEvento As celTotalFiltro = AgregarFiltro(Nombre, Nombre)
                        vEvento.Revisado = False
                    Next
                Finally
                    If Tabla IsNot Nothing Then Tabla.Dispose()
                End Try
        End Select

        ' Report title: base text, a suffix for the grouping, then one for the period. Grouping 9
        ' with period 2 gives Ventas por mensajero Mensuales; groupings 1, 4 and 5 add no suffix.
        Dim xvSql As String = "Ventas"
        Select Case mActividad
            Case 2
                xvSql = xvSql & " no planeadas"
            Case 3
                xvSql = xvSql & " no entregadas"
            Case 6
                xvSql = xvSql & " activas"
            Case 7
                xvSql = xvSql & " con carta de instrucción"
            Case 8
                xvSql = xvSql & " por empresa"
            Case 9
                xvSql = xvSql & " por mensajero"
        End Select
        Dim xvSubTitulo As String = String.Empty
        ' Subtitle by client option: 2 for a range, 3 for a group, otherwise empty.
        Select Case mCliente
            Case 2
                xvSubTitulo = " con rango de clientes"
            Case 3
                xvSubTitulo = " con grupo de clientes"
        End Select
        'Filtro para el rango de fechas
        Dim xvSqlDiario As String = String.Empty
        ' Period choice: 1 year, 2 month, 3 day. Periods 1 and 2 compare the year of
        ' Fecha_Entrada, and period 3 compares Fecha_Entrada itself. Any other value leaves the
        ' date condition empty.
        Select Case mAcumular
            Case 1
                xvSql = xvSql & " del Año"
                arrSql = New String() {"Year(sn_e.Actividad.Fecha_Entrada)=", AppGlobals.Functions.FechaMySQL(fechainicial, True), " and Year(sn_e.Actividad.Fecha_Entrada)<=", AppGlobals.Functions.FechaMySQL(fechafinal, True), String.Empty}
                xvSqlDiario = String.Concat(arrSql)
            Case 2
                xvSql = xvSql & " Mensuales"
                arrSql = New String() {"Year(sn_e.Actividad.Fecha_Entrada)>=", AppGlobals.Functions.FechaMySQL(fechainicial, True), " and Year(sn_e.Actividad.Fecha_Entrada)<=", AppGlobals.Functions.FechaMySQL(fechafinal, True), String.Empty}
                xvSqlDiario = String.Concat(arrSql)
            Case 3
                xvSql = xvSql & " Diario"
                arrSql = New String() {"sn_e.Actividad.Fecha_Entrada>=", AppGlobals.Functions.FechaMySQL(fechainicial, True), " and sn_e.Actividad.Fecha_Entrada<=", AppGlobals.Functions.FechaMySQL(fechafinal, True), String.Empty}
                xvSqlDiario = String.Concat(arrSql)
        End Select
        xvSql = xvSql.Replace(", and", "Ventas")
        '
        Dim xvWhere As String = String.Empty
        Dim xvActividades As String = String.Empty
        Dim xvCampoSQL As String = "sn_e.actividad.Tipo"

        ' Client option 2 limits the query to the client code chosen in ClientCode.
        If mResumen = 2 Then
            xvWhere = " and sn_g.cuenta.Codigo_Cliente=" & CStr(ClientCode.IndiceCliente) & String.Empty
        End If
        '   Fin parametrizacion de clientes
        '
        '   Filtro para las actividades
        If Not cmdActividadTipoActividad.Seleccionado(-1) Then
            ' Seleccionado(-1) is true when every type is chosen, so only a partial choice adds
            ' the Elemento list, and xvCampoSQL then names the Elemento field.
            arrSql = New String() {" and sn_e.actividad.Tipo in (", CStr(2), ",", CStr(Empresa), ") and sn_e.actividad.Elemento in (", cmdActividadTipoActividad.FiltroSeleccionado(gbTipoActividad), ")"}
            xvActividades = String.Concat(arrSql)
            xvCampoSQL = "sn_e.actividad.Elemento"
        End If
        '   Fin parametrizacion actividades
        '
        xvCampoSQL = xvCampoSQL.Replace(";", ",")
        ' The default Tipo field adds nothing to the query.
        If xvCampoSQL = "sn_e.actividad.Tipo" Then xvCampoSQL = String.Empty
        'Filtro por Estado
        Dim xvEstado As String = String.Empty
        ' Mode 0 uses the Estado and Resultado commands; mode 1 builds a condition on the current
        ' user ID against Tipo or Relacion_Secundaria.
        If mResumirActividades = 0 Then
            xvEstado = cmdPrincipalBuscarFecha.FiltroSeleccionado("sn_e.actividad.Estado") & cmdPrincipalCopiarSaldo.FiltroSeleccionado("sn_e.actividad.Resultado")
        Else
            'Encontrar el flujo de trabajo de la actividad y agrupar por tipo de flujo
            arrSql = New String() {"sn_e.actividad.Tipo = ", CStr(LicenseManager.CurrentUser.ID), " or sn_e.actividad.Relacion_Secundaria = ", CStr(LicenseManager.CurrentUser.ID), ") and sn_e.actividad.Elemento in ("}
            xvEstado = String.Concat(arrSql)
        End If
        '   Fin parametrizacion estados actividades
        '
        arrSql = New String() {"Select Fecha, Elemento, tipo, 0 as Curso, sn_e.actividad.Fecha_Entrada," _
                                  & "sn_e.actividad.Fecha_Vencimiento, sn_e.actividad.Referencia,sn_e.actividad.Numero," _
                                  & "sn_e.actividad.Estado, sn_e.actividad.Estatus, sn_e.actividad.Transporte," _
                                  & "sn_e.actividad.Observaciones, sn_e.actividad.Tipo_Actividad, sn_e.actividad.Tiempo," _
                                  & "sn_e.actividad.Relacion_Primaria, sn_e.actividad.Relacion_Secundaria," _
                                  & "sn_e.actividad.Recepcion, sn_e.actividad.Num_Entrega, sn_e.actividad.Acumulador,sn_e.actividad.Codigo,sn_e.actividad.Propietario,sn_e.actividad.Indice" _
                                  & " From sn_e.actividad",
                               xvActividades,
                               "sn_e.actividad.Modulo=",
                               CStr(Empresa),
                               xvSqlDiario,
                               String.Empty,
                               xvEstado,
                               cmdPrincipalBuscarRangoEmpleados.FiltroSeleccionado(gbMes),
                               cmdPrincipalBuscarMes.FiltroSeleccionado("sn_e.actividad.Estatus"),
                               String.Empty,
                               xvSubTitulo,
                               ") and sn_e.actividad.Elemento in (",
                               xvWhere,
                               String.Empty,
                               xvCampoSQL,
                               xvSql}
        ' The query is the pieces joined in array order; empty pieces add nothing.
        Dim mConsulta As String = String.Concat(arrSql)
        'Ejecutar Consulta
        Dim Eventos As DataTable
        ' Layout of every grid stays suspended until SuspendListado(2) at the end, so adding many
        ' rows does not redraw the grids each time.
        SuspendListado(1)
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm())
        AppGlobals.Functions.Avanzar()
        AppGlobals.Functions.MostrarMensajeAvance("Preparando consulta!")
        Eventos = AppGlobals.Connection.Consultar(mConsulta, True)
        Try
            AppGlobals.Functions.TerminarProgreso()
            ' Progress uses one step per 200 rows, truncated: 1000 rows give 5 steps and the loop
            ' advances at rows 200, 400, 600, 800 and 1000; fewer than 200 rows give 0 steps.
            AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(Eventos.Rows.Count / 200)), Me.FindForm())
            AppGlobals.Functions.MostrarMensajeAvance("Cargando registros!")
            Dim Contador As Int32 = 0
            For Each fila As DataRow In Eventos.Rows
                Contador += 1
                If Contador Mod 200 = 0 Then AppGlobals.Functions.Avanzar()
                Dim vEvento As celTotalFiltro = Nothing
                ' The title comes from the gbGrupoCampo column and vLinea from Tipo, both decoded.
                Dim vTitulo As String = LicenseManager.DecodeCipherText(CStr(fila.Item(gbGrupoCampo)))
                Dim vLinea As String = LicenseManager.DecodeCipherText(CStr(fila.Item("Tipo")))
                Dim mTipoFlujo As String = String.Empty
                Dim mClases As String = String.Empty
                ' Tiempo is both the value shown in the row and the amount added to the tab's
                ' total time.
                Dim TotalTiempo As Int64 = CLng(fila.Item("Tiempo"))
                Dim xvEstadoAct As String = String.Empty
                Dim mResultado As String = String.Empty
                Dim mTipoActividad As String = AppGlobals.Variables.MostrarTipoActividad(CInt(fila.Item("Tipo_Actividad")))
                '
                If Not fila.IsNull("Elemento") Then mClases = CStr(fila.Item("Elemento"))
                If Not fila.IsNull(gbResultado) Then mResultado = LicenseManager.DecodeCipherText(CStr(fila.Item(gbResultado)))
                If Not fila.IsNull("Tipo") Then
                    mTipoFlujo = LicenseManager.DecodeCipherText(CStr(fila.Item("Tipo")))
                End If
                ' Estado 0 to 3 map to status texts. Any other value leaves the text empty, and
                ' grouping 6 then puts the row in the default tab that AgregarFiltro uses for
                ' empty keys.
                Select Case CByte(fila.Item("Estado"))
                    Case 0
                        xvEstadoAct = AppGlobals.Variables.MostrarSistema(gbEstatus, 50)
                    Case 1
                        xvEstadoAct = AppGlobals.Variables.MostrarSistema(gbEstatus, 49)
                    Case 2
                        xvEstadoAct = AppGlobals.Variables.MostrarSistema(gbEstatus, 60)
                    Case 3
                        xvEstadoAct = AppGlobals.Variables.MostrarSistema(gbEstatus, 61)
                End Select
                ' The grouping picks the tab key and title: 1 a single tab, 2 activity type, 3
                ' Tipo, 4 day, 5 month, 6 status, 7 group plus title, 8 result, 9 flow type.
                Select Case mActividad
                    Case 1
                        vEvento = AgregarFiltro(gbGrupoTabla, AppGlobals.Variables.MostrarSistema(gbEstatus, 36))
                    Case 2
                        vEvento = AgregarFiltro(mTipoActividad, mTipoActividad)
                    Case 3
                        vEvento = AgregarFiltro(vLinea, vLinea)
                    Case 4, 5
                        ' The date column depends on the period: 1 uses Fecha_Entrada, 2
                        ' fecha_vencimiento and 3 Recepcion; another period leaves the default
                        ' Date value.
                        Dim xvDiario As Date = Nothing
                        Select Case mAcumular
                            Case 1 'Anual
                                xvDiario = CDate(fila.Item("Fecha_Entrada"))
                            Case 2 'Mensual
                                xvDiario = CDate(fila.Item("fecha_vencimiento"))
                            Case 3 'Diario
                                xvDiario = CDate(fila.Item("Recepcion"))
                        End Select
                        Select Case mActividad
                            Case 4
                                vEvento = AgregarFiltro(AppGlobals.Functions.Formato(xvDiario, Estructuras.tvTipoCampo.Fecha, 0, True, False), AppGlobals.Functions.Formato(xvDiario, Estructuras.tvTipoCampo.FechaLarga, 0, True, False))
                            Case 5
                                ' The month key is the month followed by the year with no
                                ' separator, so month 3 of year 2020 gives 32020, with the
                                ' MMM-yyyy text as title.
                                vEvento = AgregarFiltro(CStr(xvDiario.Month) & CStr(xvDiario.Year), Format(xvDiario, "MMM-yyyy"))
                        End Select
                    Case 6
                        vEvento = AgregarFiltro(xvEstadoAct, xvEstadoAct)
                    Case 7
                        vEvento = AgregarFiltro(CStr(fila.Item(gbGrupo)) & vTitulo, CStr(fila.Item(gbGrupo)) & " - " & vTitulo)
                    Case 8
                        vEvento = AgregarFiltro(mResultado, mResultado)
                    Case 9
                        vEvento = AgregarFiltro(mTipoFlujo, mTipoFlujo)
                End Select
                ' Adds a row to the tab's grid, fills it from the record, then updates the tab's
                ' line on the summary grid; Consecutivo Tag 1 marks the cells that are later
                ' turned into time text.
                With vEvento
                    'Consolidar
                    .Filtro.RowCount += 1
                    'Seleccionar el columnas de filtros
                    With .Filtro.Rows(.Filtro.Rows.Count - 1).Cells
                        'Agregar información de la tabla
                        .Item(gbGrupo).Tag = 1
                        .Item(gbGrupo).Value = fila.Item(gbGrupo)
                        .Item(gbGrupoCampo).Value = vTitulo
                        .Item(gbGrupoCampo).Tag = CLng(fila.Item("Indice"))
                        .Item(gbActividad).Value = vLinea
                        .Item(gbRecepcion).Value = fila.Item("Fecha_Entrada")
                        .Item(gbPlaneacion).Value = fila.Item("fecha_vencimiento")
                        .Item(gbEntrada).Value = fila.Item("Recepcion")
                        .Item("Consecutivo").Value = TotalTiempo
                        .Item("Consecutivo").Tag = 1
                        .Item(gbCodigo).Value = fila.Item("Referencia")
                        .Item(gbCliente).Value = mClases
                        .Item(gbTipoActividad).Value = mTipoActividad
                        .Item(gbDetalle).Value = xvEstadoAct
                        .Item(gbTipoFlujo).Value = mTipoFlujo
                    End With
                    'Realizar las Sumas
                    With .Linea.Cells
                        ' Summary line: Consecutivo counts records and Numero de Caja adds up
                        ' Tiempo, so two records with 30 and 90 give 2 and 120.
                        .Item("Consecutivo").Value = CInt(.Item("Consecutivo").Value) + 1
                        .Item("Numero de Caja").Value = CLng(.Item("Numero de Caja").Value) + TotalTiempo
                        .Item("Consecutivo").Tag = 1
                    End With
                    'Rescatar la pertenencia del campo fila.Item("Indice")
                    .Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(fila.Item("Acumulador"))
                End With
            Next
        Finally
            ' The table is disposed even if a row fails.
            If Eventos IsNot Nothing Then Eventos.Dispose()
        End Try
        AppGlobals.Functions.TerminarProgreso()
        'Borrar memoria
        BorrarListado(False)
        'Promedio totales
        For Each lpb As DataGridViewRow In ReportGrid.Rows
            ' Average per group: gbCuyaSon is divided by the record count, and rows with a count
            ' of 0 are skipped so nothing is divided by zero.
            If CLng(lpb.Cells("Consecutivo").Value) > 0 Then
                With lpb.Cells
                    .Item(gbCuyaSon).Value = CLng(lpb.Cells(gbCuyaSon).Value) / CLng(lpb.Cells("Consecutivo").Value)
                End With
            End If
        Next
        ' Sums must be taken while the cells still hold numbers, so totals come before the time
        ' formatting below.
        TotalesGrupo()
        ' Grouping 1 has a single tab, so no consolidated tab is built for it.
        If mActividad <> 1 Then CerrarLineas()
        ' In each tab, cells with Consecutivo Tag 1 and each last row (the sum line) show seconds
        ' as minutes text; Val reads the value, so an empty cell gives 0.
        For Each totalFiltro As celTotalFiltro In Lineas
            For Each fila As DataGridViewRow In totalFiltro.Filtro.Rows
                With fila.Cells
                    If CByte(.Item("Consecutivo").Tag) = 1 Or (fila.Index = totalFiltro.Filtro.RowCount - 1) Then
                        .Item("Consecutivo").Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item("Consecutivo").Value)), Estructuras.grTipoTiempo.SegundosMinutos)
                    End If
                End With
            Next
        Next
        ' Summary grid values are shown as hours.
        For Each fila As DataGridViewRow In ReportGrid.Rows
            With fila.Cells
                .Item(gbCuyaSon).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(gbCuyaSon).Value)), Estructuras.grTipoTiempo.SegundosHoras)
                .Item("Consecutivo").Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item("Consecutivo").Value)), Estructuras.grTipoTiempo.SegundosHoras)
            End With
        Next
        ' Resumes layout on all grids at once.
        SuspendListado(2)
    End Sub
    ''' <summary>
    ''' Retorno stays True when there is no selection or the move would go past either end. It
    ''' becomes False only after the row has moved and been shown.
    ''' </summary>
    Private Sub MoverSeleccion(ByVal Direccion As Byte, ByRef Retorno As Boolean)
        'Direccion 1 hacia arriba; 2 hacia abajo
        Retorno = True
        ' Called back by the navigation form opened from MostrarHistorial or AbrirFicha. Any
        ' Direccion other than 1 or 2 keeps the same row and shows it again.
        If VerLista(True) Is Nothing Then Return
        If VerLista(True).SelectedRows.Count = 0 Then Return
        Dim Fila As Int32 = VerLista(True).SelectedRows(0).Index
        Select Case Direccion
            Case 1
                If Fila - 1 < 0 Then Return
                Fila -= 1
            Case 2
                If Fila + 1 > VerLista(True).RowCount - 1 Then Return
                Fila += 1
        End Select
        ' Only the first selected row is cleared, so a single selected row leaves exactly one
        ' selected after the move.
        VerLista(True).SelectedRows(0).Selected = False
        VerLista(True).Rows(Fila).Selected = True
        MostrarHistorial(VerLista(True))
        Retorno = False
    End Sub
    ''' <summary>
    ''' The id is taken from the Actividad column of the selected row; 0 means there is none, and
    ''' nothing opens.
    ''' </summary>
    Private Sub MostrarHistorial(ByVal mLista As DataGridView)
        Dim Pedido As Int64 = AppGlobals.Functions.ItemID(mLista, "Actividad")
        If Pedido = 0 Then Return
        ' MoverSeleccion is passed so the navigation form can step through this grid's rows.
        AppGlobals.OpenFormByName("Navegación", Empresa, Pedido, 2, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, New frmDatos.NavegacionHandler(AddressOf MoverSeleccion), False, 0, 0, 0)
    End Sub
    Private Sub AbrirFicha(ByVal mLista As DataGridView)
        Dim Pedido As Int64 = AppGlobals.Functions.ItemID(mLista, "Actividad")
        Dim mFicha As Int64 = AppGlobals.Functions.ItemID(mLista)
        ' Both the Actividad id and the row id must be nonzero.
        If Pedido = 0 Then Return
        If mFicha = 0 Then Return
        AppGlobals.OpenFormByName("{NETSUITE}", Empresa, Pedido, Pedido, 2, mFicha, 0, Nothing, Nothing, Nothing, Nothing, New frmDatos.NavegacionHandler(AddressOf MoverSeleccion), False, 0, 0, 0)
    End Sub
    ''' <summary>
    ''' Collection indexes start at 1. With mFicha False only tabs whose Revisado is False are
    ''' removed; with True every tab goes and the summary grid rows are cleared as well.
    ''' </summary>
    Private Sub BorrarListado(ByVal mFicha As Boolean)
        Dim Ctr As Int32 = 1
        While Ctr <= Lineas.Count
            Dim Total As celTotalFiltro = CType(Lineas.Item(Ctr), celTotalFiltro)
            If Total.Revisado = False Or mFicha Then
                ' Detaches the handlers AgregarFiltro attached before the tab is disposed.
                RemoveHandler Total.Filtro.CellDoubleClick, AddressOf gwListadoPrincipal_CellDoubleClick
                RemoveHandler Total.Filtro.KeyDown, AddressOf gwListadoPrincipal_KeyDown
                Total.Dispose()
                ' Remove shifts later items down by one, so Ctr steps back to check the same index
                ' again.
                Lineas.Remove(Ctr)
                Ctr -= 1
            End If
            Ctr += 1
        End While
        If mFicha Then
            Lineas.Clear()
            ReportGrid.Rows.Clear()
        End If
        AppGlobals.Functions.LimpiarMemoria()
    End Sub
    ''' <summary>
    ''' Returns the tab for a key, creating it on first use. An empty key or title becomes
    ''' MostrarSistema(gbEstatus, 40), so rows with an empty group share one tab. Spaces in the key
    ''' become underscores, so Mes 1 and Mes_1 share a tab.
    ''' </summary>
    Private Function AgregarFiltro(ByVal Relacion As String, ByVal mTitulo As String) As celTotalFiltro
        If Relacion.Length = 0 Then Relacion = AppGlobals.Variables.MostrarSistema(gbEstatus, 40)
        If mTitulo.Length = 0 Then mTitulo = AppGlobals.Variables.MostrarSistema(gbEstatus, 40)
        Relacion = Relacion.Replace(" "c, "_"c)
        Dim Total As celTotalFiltro
        'Pertenece al filtro
        If Not Lineas.Contains(Relacion.Replace(" "c, "_"c)) Then
            ' New tab placed in ContentTabs and tied to ReportGrid for its summary line.
            Total = New Estructuras.celTotalFiltro(ContentTabs, ReportGrid, Relacion, mTitulo, -1)
            With Total
                'ingresamos el nombre
                .Filtro.Name = "gwListadoPrincipal"
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Mes", 13, 80, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Actividad", 2, 200, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, gbGrupo, 10, 150, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, gbActividad, 3, 150, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, gbTipoFlujo, 14, 150, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, gbPlaneacion, 4, 120, DataGridViewContentAlignment.BottomCenter, Estructuras.tvTipoCampo.FechaHora, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, gbEntrada, 5, 120, DataGridViewContentAlignment.BottomCenter, Estructuras.tvTipoCampo.FechaHora, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, gbRecepcion, 6, 120, DataGridViewContentAlignment.BottomCenter, Estructuras.tvTipoCampo.FechaHora, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, gbCliente, 11, 150, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Numero de Caja", 7, 80, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, gbFicha, 8, 150, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, gbTipoActividad, 12, 100, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                'Eventos
                AddHandler .Filtro.CellDoubleClick, AddressOf gwListadoPrincipal_CellDoubleClick
                AddHandler .Filtro.KeyDown, AddressOf gwListadoPrincipal_KeyDown
                ' Column Tag -1 means always hidden; the command checks below can only show
                ' columns whose Tag is above -1.
                For Each ICl As DataGridViewColumn In .Filtro.Columns
                    If CType(ICl.Tag, Int32) = -1 Then ICl.Visible = False
                Next
                Dim elemento As ListViewItem
                For Each elemento In cmdActividadGrupo.Lista.Items
                    .Filtro.Columns(CType(elemento.Tag, Int32)).Visible = elemento.Checked And CType(.Filtro.Columns(CType(elemento.Tag, Int32)).Tag, Int32) > -1
                Next
            End With
            ' Stored under its key so Lineas.Item(key) finds it, including from the summary grid's
            ' row Tag.
            Lineas.Add(Total, Relacion, Nothing, Nothing)
        Else
            Total = CType(Lineas.Item(Relacion), celTotalFiltro)
        End If
        ' Marks the tab as used in this run, so BorrarListado(False) keeps it.
        Total.Revisado = True
        Return Total
    End Function
    ''' <summary>
    ''' Returns the grid of the active tab, which is its first control. With SuperiorInferior True
    ''' only a grid tagged 1 (a tab's detail grid) is returned; otherwise any grid. Returns Nothing
    ''' when the tab has no controls.
    ''' </summary>
    Private Function VerLista(ByVal SuperiorInferior As Boolean) As DataGridView
        If ContentTabs.SelectedTab.Controls.Count = 0 Then Return Nothing
        Dim Ctr As Control = ContentTabs.SelectedTab.Controls(0) 'Identificar el listado del tab activo
        If CType(CType(Ctr, DataGridView).Tag, Byte) = 1 Or SuperiorInferior = False Then Return CType(Ctr, DataGridView)
        Return Nothing
    End Function
    ''' <summary>
    ''' Estado 1 suspends; any other value resumes.
    ''' </summary>
    Private Sub SuspendListado(ByVal Estado As Byte)
        'Reanuda o suspende instancias del control
        If Estado = 1 Then ReportGrid.SuspendLayout() Else ReportGrid.ResumeLayout()
        For Each Total As celTotalFiltro In Lineas
            If Estado = 1 Then Total.Filtro.SuspendLayout() Else Total.Filtro.ResumeLayout()
        Next
    End Sub
    ''' <summary>
    ''' The summary grid gets one sum line over Consecutivo, Anden and Numero de Caja, labeled in
    ''' the group column. Each tab except Sistema gets a sum of Numero de Caja labeled in Mes.
    ''' CargarLineas removes the summary sum line before the next run.
    ''' </summary>
    Private Sub TotalesGrupo()
        AppGlobals.Functions.AgregarLineaSuma(ReportGrid, gbGrupoTabla, _datosEmpresa.DecimalImportesVenta)
        Dim XvSql As String() = New String() {"Consecutivo", "Anden", "Numero de Caja"}
        AppGlobals.Functions.ProcesarColumnaSuma(ReportGrid, XvSql, ReportGrid.RowCount - 1, gbGrupoTabla, 0, Nothing)
        For Each Filtro As celTotalFiltro In Lineas
            If Filtro.NombreFiltro <> "Sistema" Then
                AppGlobals.Functions.AgregarLineaSuma(Filtro.Filtro, "Actividad", _datosEmpresa.DecimalImportesVenta)
                XvSql = New String() {"Numero de Caja"}
                AppGlobals.Functions.ProcesarColumnaSuma(Filtro.Filtro, XvSql, Filtro.Filtro.RowCount - 1, "Mes", 0, Nothing)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Prints the active tab's grid with Actividad, gbEntrada and gbTipoActividad as selected
    ''' columns. The title joins the report name, the form text, the date range and the tab caption,
    ''' and Using disposes the printer afterwards.
    ''' </summary>
    Private Sub ImprimirActividad(ByVal mLista As DataGridView)
        Dim Selecion() As String = New String() {"Actividad", gbEntrada, gbTipoActividad}
        Dim Seleccionables() As String = {}
        Dim xvSql As String = frmPerfil.NombreReporte & String.Empty & Text & " Entre el rango de " & DateSelector.RangoFecha & " el grupo de " & CType(mLista.Parent, TabPage).Text
        Using Imp As New GridPrinter(mLista, xvSql, Empresa, True, Selecion, Seleccionables, False)
            Imp.PrintOrPreview(AddressOf GeneralHabilitado, Me)
        End Using
    End Sub
    ''' <summary>
    ''' Drops the last summary row, which is the sum line from the previous TotalesGrupo, then
    ''' resets each tab.
    ''' </summary>
    Private Sub CargarLineas()
        If ReportGrid.RowCount > 0 Then ReportGrid.RowCount -= 1
        For Each Linea As celTotalFiltro In Lineas
            Linea.Reiniciar()
        Next
    End Sub
    ''' <summary>
    ''' Builds the Sistema tab: for each other tab a bold header row with its caption, a copy of its
    ''' rows and a blank row. Two tabs of 3 and 2 rows fill row 0 header, 1-3, 4 blank, 5 header,
    ''' 6-7, 8 blank: 9 rows before the sum line.
    ''' </summary>
    Private Sub CerrarLineas()
        Dim Total As Int32 = 0
        For Each Linea As celTotalFiltro In Lineas
            If Linea.NombreFiltro <> "Sistema" Then
                ' The progress total counts rows without each tab's sum line.
                Total += Linea.Filtro.RowCount - 1
            End If
        Next
        Dim Estilo As New DataGridViewCellStyle
        With Estilo
            .Font = New Font(ReportGrid.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With
        AppGlobals.Functions.IniciarProgreso(1, True, Total, Me.FindForm())
        Dim Consolidado As celTotalFiltro = AgregarFiltro("Sistema", AppGlobals.Variables.MostrarSistema(gbEstatus, 54))
        Dim Fila As Int32 = -1
        For Each Linea As celTotalFiltro In Lineas
            If Linea.NombreFiltro <> "Sistema" Then
                Fila += 1
                ' Grows the grid by one row to hold the header.
                Consolidado.Filtro.RowCount = Fila + 1
                Consolidado.Filtro.Rows(Fila).DefaultCellStyle = Estilo
                With Consolidado.Filtro.Rows(Fila).Cells
                    For Col As Int32 = 0 To Linea.Filtro.ColumnCount - 1
                        .Item(Col).Style = Estilo
                        .Item(Col).Value = String.Empty
                    Next
                    .Item(gbGrupoCampo).Value = Linea.Tab.Text
                End With
                ' Room for all source rows is made at once, before copying.
                Consolidado.Filtro.RowCount += Linea.Filtro.RowCount
                For Each Origen As DataGridViewRow In Linea.Filtro.Rows
                    AppGlobals.Functions.Avanzar()
                    Fila += 1
                    With Consolidado.Filtro.Rows(Fila)
                        .Tag = Origen.Tag
                        For Col As Int32 = 0 To Origen.Cells.Count - 1
                            .Cells(Col).Value = Origen.Cells(Col).Value
                            .Cells(Col).Tag = Origen.Cells(Col).Tag
                        Next
                        ' Only the source tab's sum line keeps its own cell styles.
                        If Origen.Index = Linea.Filtro.RowCount - 1 Then
                            For Col As Int32 = 0 To Origen.Cells.Count - 1
                                .Cells(Col).Style = Origen.Cells(Col).Style
                            Next
                        End If
                    End With
                Next
                ' Blank separator row after each group.
                Fila += 1
                Consolidado.Filtro.RowCount = Fila + 1
            End If
        Next
        AppGlobals.Functions.AgregarLineaSuma(Consolidado.Filtro, "Actividad", _datosEmpresa.DecimalImportesVenta, Estilo)
        ' Sum over all copied rows, with Total passed as the count argument.
        AppGlobals.Functions.ProcesarColumnaSuma(Consolidado.Filtro, New String() {"Numero de Caja"}, Consolidado.Filtro.RowCount - 1, "Mes", Total, Nothing)
        AppGlobals.Functions.TerminarProgreso()
    End Sub
#Region "Interface con otros formularios - Transferir eventos a estos formularios"
    ''' <summary>
    ''' Only the command named Mensajero is handled. IndiceContenido is the column index stored when
    ''' its list was filled, and that column is shown or hidden on every tab.
    ''' </summary>
    Private Sub cmdActividadGrupo_UnSeleccionado(ByVal cmdGrupo As ocxListaComando, ByVal IndiceContenido As Int64, ByVal Estado As Boolean, ByVal Texto As String)
        Select Case cmdGrupo.Name
            Case "Mensajero"
                For Each Total As celTotalFiltro In Lineas
                    With Total.Filtro.Columns(CInt(IndiceContenido))
                        If Not .Visible = Estado Then .Visible = Estado
                    End With
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Enables the save button while the profile reports a change.
    ''' </summary>
    Private Sub ModificadoReporte(ByVal Avanzado As Boolean)
        AppGlobals.Functions.BotonEnabled(Toolbar, gbGuardar, Avanzado)
    End Sub
    ''' <summary>
    ''' With Avanzar False this form takes the new report, refreshes the header label, reloads
    ''' commands and radios, and runs the report when it has a name. With True the report opens in a
    ''' new instance of this form with the negated index.
    ''' </summary>
    Private Sub CambioNombreReporte(ByVal Avanzar As Boolean, ByVal Indice As Int64)
        If Avanzar = False Then
            AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), frmPerfil.NombreReporte, 0)
            CargarValoresCondiciones()
            If Not frmPerfil.NombreReporte = String.Empty Then CargarFiltros()
        Else
            AppGlobals.OpenFormByName("rActividades", Empresa, -Indice, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If
    End Sub
    ''' <summary>
    ''' Lets the search box work on the active tab's grid and this toolbar.
    ''' </summary>
    Private Sub SearchBox_Buscar(ByRef Lista As DataGridView, ByRef Barra As ToolStrip) Handles SearchBox.Buscar
        Lista = VerLista(False)
        Barra = Toolbar
    End Sub
    ''' <summary>
    ''' On tab change: focus its grid, clear the search, show all rows, refresh the scroll bars, and
    ''' scroll to the first visible cell of the selected row.
    ''' </summary>
    Private Sub ContentTabs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContentTabs.Click
        AppGlobals.Functions.DarFoco(ContentTabs.SelectedTab.Controls(0), False)
        SearchBox.Borrar(String.Empty)
        SearchBox.MostrarTodo(VerLista(False))
        With VerLista(False)
            ' Switching the scroll bars off and on makes the grid lay them out again for the newly
            ' shown tab.
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With
        Dim Lista As DataGridView = VerLista(False)
        If Lista.SelectedRows.Count > 0 Then
            For Ctr As Int32 = 0 To Lista.ColumnCount - 1
                If Lista.SelectedRows(0).Cells(Ctr).Visible Then
                    Lista.FirstDisplayedCell = Lista.SelectedRows(0).Cells(Ctr)
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Stores the chosen client as soon as it changes, not only when the report runs.
    ''' </summary>
    Private Sub ClientCode_Modificado(ByVal sender As Object, ByVal Valor As Boolean) Handles ClientCode.Modificado
        frmPerfil.GuardarValor("IndiceCliente", ClientCode.IndiceCliente)
    End Sub
#End Region
    ''' <summary>
    ''' Closing is cancelled when the profile does not confirm; a report with no name is saved
    ''' before the base class closes the form.
    ''' </summary>
    Protected Overrides Sub frmDatos_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If Not frmPerfil.ConfirmarReporte() Then
            e.Cancel = True
            Exit Sub
        End If
        If frmPerfil.NombreReporte.Length = 0 Then frmPerfil.GuardarReporte()

        MyBase.frmDatos_FormClosing(sender, e)
    End Sub
    ''' <summary>
    ''' Only one tools window is kept. An open window is given this grid and brought forward. A
    ''' new window is created only if there is none or it was disposed.
    ''' </summary>
    Private Sub CargarHerramientas(ByVal Lista As DataGridView)
        If frmHerramientas IsNot Nothing AndAlso Not frmHerramientas.IsDisposed Then
            frmHerramientas.Listado("Actividad") = Lista
            frmHerramientas.WindowState = FormWindowState.Normal
            frmHerramientas.Activate()
            frmHerramientas.Show()
            Exit Sub
        End If
        frmHerramientas = New frm_clHerramientas
        With frmHerramientas
            ' The window is loaded before its list is set and shown.
            .Cargar(0, Empresa, 0, 0, 0, 0, dcTipoObjeto.Empresas, Nothing)
            .Listado("Actividad") = Lista
            .Show()
        End With
    End Sub
End Class
