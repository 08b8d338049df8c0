' Builds a report on workflow process documents: it lists the documents of one object type over a
' date range and splits them into one tab per group, with counts and times. FiltrosSql(0), called
' from Cargar, builds the toolbar, the option panels, the command lists, the object-type radio
' buttons and the report profile mPerfil. All of these must exist before anything reads them.
' ActualizarReporte reads the saved choices from mPerfil and runs one query. It files each row
' into a celTotalFiltro tab held in mColTotales, adds sums, a "Resumen" tab and hours:minutes
' text. BorrarPrincipal undoes the event wiring and disposes what FiltrosSql created.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public Class frm_rDocumentosProceso

#Region " Declaraciones "

    ''' <summary>
    ''' Command lists created by AgregarComando in FiltrosSql. In ActualizarReporte, mListaEstados
    ''' adds the estado filter, mListaCaracteristicas the characteristics filter, and mListaCarpetas
    ''' or mListaProyectos the folder join. mListaAgrupacion only controls which columns the group
    ''' tabs show. The captions passed to AgregarComando do not describe these roles, so go by the
    ''' code that reads each list.
    ''' </summary>
    Private mListaAgrupacion As ocxListaComando
    Private mListaCaracteristicas As ocxListaComando
    Private mListaEstados As ocxListaComando
    Private mListaCarpetas As ocxListaComando
    Private mListaProyectos As ocxListaComando

    ''' <summary>
    ''' One celTotalFiltro per group tab, keyed by the group text with spaces turned into
    ''' underscores. It is a VB Collection, so it is 1-based, which the index loop in LimpiarTotales
    ''' relies on.
    ''' </summary>
    Private mColTotales As Collection
    ''' <summary>
    ''' mTipoAgrupacion, mAgrupacion, the two dates and mTipoObjetoActual hold the parameters of the
    ''' last run. ActualizarReporte compares them with the new values to decide whether the old tabs
    ''' can be reused.
    ''' </summary>
    Private mTipoAgrupacion As Integer 'Index del tipo de agrupacion
    Private mAgrupacion As Integer 'Index de la agrupacion
    Private mFechaInicio As Date 'Fecha inicio
    Private mFechaFin As Date 'Fecha fin
    Private mTipoObjetoActual As dcTipoObjeto

    ''' <summary>
    ''' Report profile. It stores the choices read with LeerValor under the keys "EJECOL" (grouping
    ''' type), "2062" (date grouping) and "OT" (object type). It also raises the events the form
    ''' handles in the Otros region.
    ''' </summary>
    Private mPerfil As frmPerfilreporte
    ''' <summary>
    ''' Report name handed to mPerfil.Cargar. It selects which saved reports the profile works with.
    ''' </summary>
    Private mReporte As String = "Documentos del proceso"

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Entry point when the form is opened. The report index arrives in mIndice, and FiltrosSql
    ''' later passes its negative to mPerfil.CargarReporte.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, _
                                ByVal mEmpresa As Long, _
                                ByVal Opcion1 As Long, _
                                ByVal Opcion2 As Long, _
                                ByVal Opcion3 As Long, _
                                ByVal Opcion4 As Long, _
                                ByVal mTipoObjetoPropietario As dcTipoObjeto, _
                                ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)

        ' Runs before FiltrosSql, which reads Me.Empresa and Me.Indice.
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        '-----------------------------------------------------------------------------------*
        'Inicialización genérica
        FiltrosSql(0)

        TerminarCarga(False)

        'Reducir el tamano del panel de configuraciones
        Me.ObtenerPanelCabecera().Height = 65

        'Mostrar el icono de reportes
        AppGlobals.BuildSidebarPanel(Me.ObtenerPanelCabecera(), 1)

        ' Shows the current report name in the header panel. This only works after FiltrosSql(0)
        ' has created mPerfil. Perfil_CambiarReporte repeats the same call when the profile
        ' switches reports.
        AppGlobals.SetPanelValue(Me.ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), mPerfil.NombreReporte, 0)

    End Sub

#End Region

#Region " Configuración del usuario "

    ''' <summary>
    ''' This name keys the toolbar buttons, grid captions and language lookups.
    ''' Perfil_CambiarReporte uses the same literal to open another copy of this form, so the two
    ''' must stay identical.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frm_rDocumentosProceso"
        End Get
    End Property

#End Region

#Region " Filtrar al hacer escribir en la ficha "

    ''' <summary>
    ''' Content index 1 is the "Filtros" tab added in FiltrosSql. Clicking it gives focus to the
    ''' grid of the selected tab, or to ResultGrid when that tab has no grid. The save button is
    ''' shown before the base handler runs.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Select Case IndiceContenido
            Case 1 'Filtros
                If Me.FiltroActual(False) Is Nothing Then
                    AppGlobals.Functions.DarFoco(Me.ResultGrid, False)
                Else
                    AppGlobals.Functions.DarFoco(Me.FiltroActual(False), False)
                End If
        End Select

        If Me.GuardarVisible = False Then
            MostrarGuardar(True)
        End If

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

    End Sub

#End Region

#Region " Iniciar "

    ''' <summary>
    ''' Only For2 = 0 (start-up) does anything; any other value is a no-op. The order inside
    ''' matters: the panels are moved before commands refer to them, and mPerfil exists before the
    ''' command lists and the date control receive it. The radio buttons exist before LeerSeleccion
    ''' checks them, and mColTotales is created before ObtenerTotal is called.
    ''' </summary>
    Private Sub FiltrosSql(ByVal For2 As Long)

        Select Case For2

            Case 0 'Al iniciar

                Dim mNombre As String

                mNombre = Me.Nombre
                Dim mObjetosPropietarios As objFichas.Fichas = Me.ObtenerFichas()
                ' Registers the "Filtros" tab with content index 1, the value FichaClick switches
                ' on.
                AppGlobals.AddToolStripButtonFor(mNombre, mObjetosPropietarios, "Filtros", 1, "Filtros", String.Empty, 1, Nothing, Nothing, 1)

                Me.EstablecerFichas(mObjetosPropietarios)

                '-----------------------------------------------------------------------------------*
                'Dibujar los botones del menú superior
                If Me.ToolBar.Items.Count = 0 Then

                    ' Buttons are added only while the toolbar is still empty, so a second pass
                    ' does not duplicate them. The button names ("Configurar", "Preliminar",
                    ' "Lista", "Guardar" and so on) are the strings BotonClick selects on.
                    AppGlobals.AddToolStripSeparator(Me.ToolBar, "Ayuda", String.Empty)

                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolBar, "Lista", 33, "Lista", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolBar, "Imprimir", 14, "Imprimir listado", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                    'Archivo
                    AppGlobals.AddToolStripSeparator(Me.ToolBar, "Archivo", String.Empty)

                    AppGlobals.AddToolStripButton(Me.Nombre, Me.ToolBar, "Preliminar", 1, "Preliminar", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                    'Separador
                    AppGlobals.AddToolStripSeparator(Me.ToolBar, "Separador", String.Empty)

                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolBar, "Configurar", 15, "Configurar", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                    AppGlobals.AddToolStripSeparator(Me.ToolBar, "Separador2", String.Empty)

                    AppGlobals.AddReportMenuItems(Me.ToolBar, AddressOf BarraBotonClick, String.Empty)

                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolBar, "Exportar...", 31, "Exportar...", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                    AppGlobals.AddToolStripSeparator(Me.ToolBar, "Separador3", String.Empty)

                    'Título
                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolBar, "Totales", 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)

                    ' The last three buttons carry "Totales" as their parent group. LeerSeleccion
                    ' later shows or hides "Guardar", and Perfil_Modificado enables or disables
                    ' it.
                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolBar, "Filtrar", 34, "Buscar", String.Empty, 0, AddressOf BarraBotonClick, "Totales", 3) 'Seleccionar filtro

                    AppGlobals.AddToolStripSeparator(Me.ToolBar, "Separador4", "Totales")

                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolBar, "Guardar", 6, "Guardar reporte", String.Empty, 0, AddressOf BarraBotonClick, "Totales", 3)

                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolBar, "Guardar como", 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, "Totales", 3)
                End If

                Dim mControl As Control
                Dim I As Integer = 0

                ' Moves every Panel whose name contains "pnl" into MainPanel and hides it.
                ' Changing Parent removes the panel from Me.Controls and shifts the later controls
                ' down one index. I -= 1 followed by I += 1 therefore re-reads the same index.
                ' Example: with panels at indexes 2 and 3, moving index 2 brings the old index 3
                ' to 2, which is examined next.
                Do While I <= Me.Controls.Count - 1
                    mControl = Me.Controls.Item(I)
                    If TypeOf mControl Is Panel Then
                        If mControl.Name.Contains("pnl") Then
                            mControl.BackColor = AppGlobals.ColorPalette.FondoMarco
                            mControl.Parent = Me.MainPanel
                            mControl.Hide()
                            mControl.BringToFront()
                            I -= 1
                        End If
                    End If
                    I += 1
                Loop

                ' The handlers are attached before the profile loads, so changes to the report
                ' reach Perfil_CambiarReporte and Perfil_Modificado.
                mPerfil = New frmPerfilreporte
                AddHandler mPerfil.GeneralHabilitado, AddressOf GeneralHabilitado
                AddHandler mPerfil.CambiarReporte, AddressOf Perfil_CambiarReporte
                AddHandler mPerfil.Modificado, AddressOf Perfil_Modificado
                Call mPerfil.Cargar(Me.mReporte, Me.Empresa, 0)

                ' Passes the negated form index. Perfil_CambiarReporte opens a new form with
                ' -mIndice, so the sign cancels out. Example: a switch to report 5 opens the form
                ' with index -5, and -(-5) loads report 5 here.
                Call mPerfil.CargarReporte(-Me.Indice)

                Me.SearchControl.Cargar(True)

                Dim mUltimaPosicion As ocxComandos

                ' Builds the command bar. Each command name matches a panel called "pnl" plus that
                ' name, which Comandos_BotonAplicado looks up in MainPanel. For example, the "OT"
                ' command shows pnlOT. The lists receive mPerfil so their selections are saved
                ' with the report.
                mUltimaPosicion = Me.CommandsControl
                mUltimaPosicion.Iniciar(My.Application.Info, Me.Empresa, Me.Nombre, Me.MainPanel, Me.tltAyuda)
                mUltimaPosicion.AgregarComando("OT", 2, 150, String.Empty)
                Me.mListaCaracteristicas = mUltimaPosicion.AgregarComando(AddressOf GeneralHabilitado, "Actualizar", 3, tsgTipoSeleccion.Caracteristicas, "1", True, mPerfil, 100, String.Empty, False)
                mUltimaPosicion.AgregarComando("Fechas", 1, 120, String.Empty)
                Me.mListaEstados = mUltimaPosicion.AgregarComando(AddressOf GeneralHabilitado, "Mostrar totales en", 5, tsgTipoSeleccion.Estados, String.Empty, True, mPerfil, 100, String.Empty, False)
                Me.mListaCarpetas = mUltimaPosicion.AgregarComando(AddressOf GeneralHabilitado, "Redondear totales a...", 6, tsgTipoSeleccion.Carpetas, String.Empty, False, mPerfil, 150, String.Empty, False)
                Me.mListaProyectos = mUltimaPosicion.AgregarComando(AddressOf GeneralHabilitado, "Mostrar días trabajados", 8, tsgTipoSeleccion.Proyectos, String.Empty, False, mPerfil, 150, String.Empty, False)
                Me.mListaAgrupacion = mUltimaPosicion.AgregarComando(AddressOf GeneralHabilitado, "Elementos de agrupación", 7, tsgTipoSeleccion.Ninguno, String.Empty, False, mPerfil, 100, String.Empty, False)
                mUltimaPosicion.AgregarComando("Opciones", 4, 120, String.Empty)

                ' Unticking or ticking a grouping element shows or hides that column on every
                ' existing tab (see Comando_UnSeleccionado).
                AddHandler mListaAgrupacion.UnSeleccionado, AddressOf Comando_UnSeleccionado

                mUltimaPosicion = Nothing

                Me.DatePanel.BackColor = AppGlobals.ColorPalette.FondoMarco

                ' Supplies FechaIni and FechaFin to ActualizarReporte and RangoFecha to the export
                ' title. It receives mPerfil so the range is stored with the report.
                Call Me.DateRangeControl.Iniciar(My.Application.Info, Me.Empresa, mPerfil, String.Empty, False)
                Call Me.DateRangeControl.Cargar(Me.DatePanel)

                Me.MainTabs.TabPages.Item("ListingTab").Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "MainTabs", 1, String.Empty)

                ' ResultGrid is the overview grid with one row per group. After the query,
                ' ActualizarReporte reads and rewrites its cells named ColumnaNumerica4,
                ' ColumnaNumerica5, ColumnaNumerica7, ColumnaTiempo1 and ColumnaTiempo2.
                AppGlobals.AddGridColumn(Me.Nombre, Me.ResultGrid, "Elemento de agrupación", 0, 200, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Texto, 0, String.Empty)

                AppGlobals.AddGridColumn(Me.Nombre, Me.ResultGrid, "Agrupación", 10, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)

                AppGlobals.AddGridColumn(Me.Nombre, Me.ResultGrid, "Inicio", 12, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)

                AppGlobals.AddGridColumn(Me.Nombre, Me.ResultGrid, "Fin", 11, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)

                AppGlobals.AddGridColumn(Me.Nombre, Me.ResultGrid, "Estado", 12, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)

                AppGlobals.AddGridColumn(Me.Nombre, Me.ResultGrid, "Número de documentos", 1, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numerico, 0, String.Empty)

                Dim mTipoObjeto As dcTipoObjeto

                ' Walks enum values 1 to 1000 and adds a radio button only for the listed object
                ' types. A value outside the enum's defined members just falls through the Select.
                ' Because each new Dock=Top radio is brought to the front, it docks after the
                ' earlier ones, so the list reads top to bottom in ascending enum value.
                For J As Integer = 1 To 1000
                    mTipoObjeto = CType(J, dcTipoObjeto)

                    Select Case mTipoObjeto
                        'Agregar los objetos que hacen uso del flujo de trabajo
                        Case dcTipoObjeto.Documento, _
                             dcTipoObjeto.CAPCreditoVenta, _
                             dcTipoObjeto.InvGeneral, _
                             dcTipoObjeto.InvAL, _
                             dcTipoObjeto.Prestamo, _
                             dcTipoObjeto.PortalDocumento, _
                             dcTipoObjeto.ProgramacionOrigen, _
                             dcTipoObjeto.ProgramacionDestino, _
                             dcTipoObjeto.ProgramacionAuxiliar, _
                             dcTipoObjeto.Flujo_de_trabajo, _
                             dcTipoObjeto.ListadoMaterialesProducto, _
                             dcTipoObjeto.ListadoMaterialProductoFinanzas, _
                             dcTipoObjeto.CostOPCargoAbono, _
                             dcTipoObjeto.ListadoMaterialesComposicion, _
                             dcTipoObjeto.ProyectoFlujoTrabajo, _
                             dcTipoObjeto.Proyecto, _
                             dcTipoObjeto.ProyectoActividad
                            Call AgregarTipoObjeto(CType(J, dcTipoObjeto))
                    End Select
                Next

                ' Checks the radio buttons saved in the profile. A radio that changes state fires
                ' TipoObjeto_CheckedChanged, which sets the form title and which command buttons
                ' are shown.
                Me.LeerSeleccion()

                'Restaurar la selección de los datos para la agrupación de totales
                Me.mColTotales = New Collection

                ' Fills the grouping list from the columns of a throwaway InvAL tab. ObtenerTotal
                ' builds the full column set, and each column with a header becomes an item keyed
                ' by its column index. ObtenerTotal and Comando_UnSeleccionado later use that
                ' index to find the column. LimpiarTotales(True) then discards the throwaway tab
                ' and clears ResultGrid.
                With Me.mListaAgrupacion

                    .IniciarCargaManual()

                    Dim mTotales As celTotalFiltro = Me.ObtenerTotal("Lista" _
                                                                , String.Empty _
                                                                , dcTipoObjeto.InvAL)

                    For Each mColumna As DataGridViewColumn In mTotales.Filtro.Columns
                        Dim mSeleccionado As String

                        mSeleccionado = mColumna.HeaderText
                        If mSeleccionado.Length > 0 Then
                            Call .AgregarElementoManual(mColumna.Index, mSeleccionado, 0)
                        End If
                    Next

                    Me.LimpiarTotales(True)

                    .TerminarCargaManual()

                End With

                Me.OcultarConfig()

                ' The profile watches these three radio panels, presumably so choices made there
                ' are recorded. BorrarPrincipal detaches them with QuitarEventos.
                mPerfil.AgregarEventos(Me.FilterListPanel)

                mPerfil.AgregarEventos(Me.GroupPanel)

                mPerfil.AgregarEventos(Me.TypePanel)

                Call mPerfil.EstadoGuardar(False)

        End Select

    End Sub

    ''' <summary>
    ''' Called after the profile switches reports. Every list and the date range reload their state
    ''' from mPerfil, then LeerSeleccion re-checks the radio buttons to match.
    ''' </summary>
    Private Sub RecargarComandos()

        Call Me.mListaAgrupacion.Recargar()

        Call Me.mListaEstados.Recargar()

        Call Me.mListaCaracteristicas.Recargar()

        Call Me.mListaCarpetas.Recargar()

        Call Me.mListaProyectos.Recargar()

        Call Me.DateRangeControl.Recargar()

        Call Me.LeerSeleccion()

    End Sub

    ''' <summary>
    ''' Each radio's Tag is compared with the saved value. "EJECOL" selects the grouping type in
    ''' GroupPanel, "2062" the date grouping in TypePanel, and "OT" the object type in
    ''' FilterListPanel, defaulting to Documento. The other two default to 1. A saved value with no
    ''' matching Tag leaves the panel's current check unchanged.
    ''' </summary>
    Private Sub LeerSeleccion()
        For Each mControl As Control In Me.GroupPanel.Controls
            If TypeOf mControl Is RadioButton Then
                If CInt(mPerfil.LeerValor("EJECOL", 1)) = CInt(mControl.Tag) Then
                    CType(mControl, RadioButton).Checked = True
                End If
            End If
        Next

        For Each mControl As Control In Me.TypePanel.Controls
            If TypeOf mControl Is RadioButton Then
                If CInt(mPerfil.LeerValor("2062", 1)) = CInt(mControl.Tag) Then
                    CType(mControl, RadioButton).Checked = True
                End If
            End If
        Next

        For Each mControl As Control In Me.FilterListPanel.Controls

            If TypeOf mControl Is RadioButton Then
                If CInt(mPerfil.LeerValor("OT", CLng(dcTipoObjeto.Documento))) = CInt(mControl.Tag) Then
                    CType(mControl, RadioButton).Checked = True
                End If
            End If
        Next

        ' Called directly because the radio may already be checked, in which case no
        ' CheckedChanged fires and the characteristics would not reload.
        Me.CargarCaracteristicas()

        ' "Guardar" is visible only when the profile is not read-only.
        Call AppGlobals.Functions.BotonVisible(Me.ToolBar, "Guardar", mPerfil.ModoLectura = False, False)

    End Sub

    ''' <summary>
    ''' Creates one radio button for an object type. Its Tag holds the enum as Long, which
    ''' LeerSeleccion, CargarCaracteristicas and TipoObjeto_CheckedChanged read back. The name is
    ''' "mRadio" followed by the numeric value.
    ''' </summary>
    Private Sub AgregarTipoObjeto(ByVal ObjetoTrabajo As dcTipoObjeto)

        Dim mRadio As New RadioButton
        With mRadio
            .Dock = DockStyle.Top
            .Height = 21
            .BackColor = Color.White
            .TextAlign = ContentAlignment.BottomLeft
            .Name = "mRadio" & ObjetoTrabajo
            .Text = AppGlobals.Variables.MostrarTipoObjeto(ObjetoTrabajo)
            .Tag = CLng(ObjetoTrabajo)

            Call Me.FilterListPanel.Controls.Add(mRadio)

            .BringToFront()

            AddHandler .CheckedChanged, AddressOf TipoObjeto_CheckedChanged

        End With

    End Sub

#End Region

#Region " Botones "

    ''' <summary>
    ''' Does nothing once the form is disposed, and runs the base handler before its own cases.
    ''' "Preliminar" and "Imprimir" use FiltroActual(True), so they act only on detail grids whose
    ''' Tag is 1. The copy and export actions use FiltroActual(False) and work on any tab.
    ''' "Configurar" runs the report.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)

        If Me.IsDisposed Then Exit Sub

        MyBase.BotonClick(mNombre, IndiceContenido)

        Select Case mNombre
            Case "Configurar"
                Call Me.ActualizarReporte()
            Case "Preliminar"
                If Me.FiltroActual(True) IsNot Nothing Then
                    Call Me.AbrirSeleccionado(Me.FiltroActual(True))
                End If

            Case "Imprimir"
                If Me.FiltroActual(True) IsNot Nothing Then
                    Call Me.ImprimirListado(Me.FiltroActual(True))
                End If

            Case "Copiar grupo"
                If Me.FiltroActual(False) IsNot Nothing Then
                    Call AppGlobals.Functions.CopiarListado(Me.FiltroActual(False), True, True)
                End If

            Case "Copiar todo"
                If Me.FiltroActual(False) IsNot Nothing Then
                    Call AppGlobals.Functions.CopiarListado(Me.FiltroActual(False), False, False)
                End If

            Case "Copiar todo sin pergaminos"
                If Me.FiltroActual(False) IsNot Nothing Then
                    Call AppGlobals.Functions.CopiarListado(Me.FiltroActual(False), False, True)
                End If

            Case "Exportar..."
                If Me.FiltroActual(False) IsNot Nothing Then
                    Call Me.Exportar(Me.FiltroActual(False))
                End If

            Case "Lista"
                ' "Lista" returns to the first tab.
                Me.MainTabs.SelectedTab = Me.MainTabs.TabPages.Item(0)

            Case "Filtrar"
                mPerfil.AbrirReporte(Me)

            Case "Guardar"
                mPerfil.GuardarReporte()

            Case "Guardar como"
                mPerfil.GuardarComo(Me, True)

        End Select

    End Sub

    ''' <summary>
    ''' Handles both ResultGrid and every tab grid, because ObtenerTotal attaches this handler to
    ''' each grid it creates. Header clicks (RowIndex -1) are ignored. On a detail grid (Tag 1) it
    ''' opens the record. On the overview, the row Tag is used as a key into mColTotales, and the
    ''' tab for that group is selected. An empty key does nothing.
    ''' </summary>
    Private Sub Filtro_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ResultGrid.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub

        If CByte(Me.FiltroActual(False).Tag) = 1 Then
            Call Me.AbrirSeleccionado(Me.FiltroActual(False))

        Else
            Dim mTotal As Object

            mTotal = CStr(Me.ResultGrid.Rows(e.RowIndex).Tag)
            If mTotal Is Nothing Then Exit Sub

            Dim mLlave As String

            mLlave = CStr(mTotal)
            If mLlave.Length = 0 Then Exit Sub

            Me.MainTabs.SelectedTab = CType(Me.mColTotales.Item(mLlave), celTotalFiltro).Tab

        End If

    End Sub

    ''' <summary>
    ''' Enter opens the selected record on detail grids. SuppressKeyPress stops the grid from also
    ''' moving down a row.
    ''' </summary>
    Private Sub Filtro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ResultGrid.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                If Me.FiltroActual(True) IsNot Nothing Then
                    Call Me.AbrirSeleccionado(Me.FiltroActual(True))
                End If

                e.SuppressKeyPress = True
                Exit Sub

        End Select

    End Sub

#End Region

#Region " Empieza la destruccion "

    ''' <summary>
    ''' Skipped if the form never finished loading. The profile's panel hooks and events are removed
    ''' before mPerfil is disposed. The grouping handler is removed before mListaAgrupacion is
    ''' disposed. LimpiarTotales(True) disposes every group tab and detaches its handlers before the
    ''' lists go away.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        If Not Cargado Then Exit Sub

        '----------------------------------------------------------------------------------------------------------*
        'Detener el objeto de reportes
        Call mPerfil.QuitarEventos(Me.GroupPanel)
        Call mPerfil.QuitarEventos(Me.TypePanel)
        Call mPerfil.QuitarEventos(Me.FilterListPanel)

        RemoveHandler mPerfil.GeneralHabilitado, AddressOf GeneralHabilitado
        RemoveHandler mPerfil.CambiarReporte, AddressOf Perfil_CambiarReporte
        RemoveHandler mPerfil.Modificado, AddressOf Perfil_Modificado

        ' Every child of FilterListPanel is iterated as a RadioButton, because AgregarTipoObjeto
        ' puts only radios there.
        For Each mRadio As RadioButton In Me.FilterListPanel.Controls
            With mRadio
                RemoveHandler .CheckedChanged, AddressOf TipoObjeto_CheckedChanged
            End With
        Next

        Call AppGlobals.Functions.DescargarObjetos(Me.FilterListPanel)
        Me.mPerfil.Dispose()

        RemoveHandler Me.mListaAgrupacion.UnSeleccionado, AddressOf Comando_UnSeleccionado

        Call Me.LimpiarTotales(True)

        Me.mListaEstados.Dispose()
        Me.mListaCaracteristicas.Dispose()
        Me.mListaAgrupacion.Dispose()
        Me.mListaCarpetas.Dispose()
        Me.mListaProyectos.Dispose()

        Me.mListaEstados = Nothing
        Me.mListaCaracteristicas = Nothing
        Me.mListaCarpetas = Nothing
        Me.mListaProyectos = Nothing
        Me.mListaAgrupacion = Nothing

        MyBase.BorrarPrincipal()

    End Sub

#End Region

#Region " Terminar control "

    ''' <summary>
    ''' Shows the option panel for a clicked command. The panel is named "pnl" plus the command name
    ''' and was moved into MainPanel by FiltrosSql. The command bar computes its position from the
    ''' command and the panel's width.
    ''' </summary>
    Private Sub Comandos_BotonAplicado(ByVal mBoton As String) Handles CommandsControl.BotonAplicado

        Dim mControls As Control() = Me.MainPanel.Controls.Find("pnl" & mBoton, False)
        Dim mControl As Control
        Dim mPuntoJunto As Point

        mControl = mControls(0)
        mControl.Select()
        mPuntoJunto = Me.CommandsControl.Posicion(mBoton, mControl.Width)
        If mControl IsNot Nothing Then
            mControl.Location = mPuntoJunto
            mControl.Show()
            mControl.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Escape hides every option panel and clears the command bar's last-shown marker. Returning
    ''' True keeps the key from reaching the base handler; other keys go to the base.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean

        Select Case keydata
            Case System.Windows.Forms.Keys.Escape
                Me.OcultarPaneles(True)
                Return True

        End Select

        Return MyBase.AplicacionTecla(mControl, keydata)

    End Function

    ''' <summary>
    ''' The command bar's hide-all request hides the panels but keeps its last-shown marker.
    ''' </summary>
    Private Sub Comandos_OcultarTodo() Handles CommandsControl.OcultarTodo
        Me.OcultarPaneles(False)
    End Sub

    ''' <summary>
    ''' Hiding does not change Controls, so a For Each is enough here, unlike the index loop in
    ''' FiltrosSql. With IniciarBarra True, UltimoMostrado is cleared as well.
    ''' </summary>
    Private Sub OcultarPaneles(ByVal IniciarBarra As Boolean)

        Dim mControl As Control

        For Each mControl In Me.MainPanel.Controls
            If TypeOf mControl Is Panel Then
                If mControl.Name.Contains("pnl") Then
                    mControl.Hide()
                End If
            End If
        Next

        If IniciarBarra Then
            Me.CommandsControl.UltimoMostrado = String.Empty
        End If

    End Sub

#End Region

#Region " Hacer búsqueda "

    ''' <summary>
    ''' Runs the report. It reads the choices, decides whether old tabs can be reused, and builds
    ''' and runs one SQL query. Each row goes into its group tab while the group's Linea accumulates
    ''' a count and two times in seconds. It then drops unused tabs, computes averages, adds sum
    ''' lines and the Resumen tab, and turns seconds into hours:minutes text.
    ''' </summary>
    Private Sub ActualizarReporte() 'Lanza la busqueda de registros

        Call Me.OcultarPaneles(True)

        Dim ReporteTipoAgrupacion As Integer
        Dim ReporteAgrupacion As Integer
        Dim ReporteTipoObjeto As dcTipoObjeto
        Dim ReporteFechaInicial As DateTime
        Dim ReporteFechaFinal As DateTime

        ' "2062" is the date grouping (2 = year, 3 = year and month). "EJECOL" is the grouping
        ' type, 1 to 9, used by the Select below. "OT" is the object type.
        ReporteAgrupacion = CInt(mPerfil.LeerValor("2062", 1))
        ReporteTipoAgrupacion = CInt(mPerfil.LeerValor("EJECOL", 1))
        ReporteTipoObjeto = CType(mPerfil.LeerValor("OT", dcTipoObjeto.Documento), dcTipoObjeto)
        ReporteFechaInicial = Me.DateRangeControl.FechaIni
        ReporteFechaFinal = Me.DateRangeControl.FechaFin

        '-----------------------------------------------*
        'Limpiar los filtros para redibujarlos
        If (Me.mTipoAgrupacion = ReporteTipoAgrupacion) = False Or _
            (ReporteFechaInicial = Me.mFechaInicio) = False Or _
            (ReporteFechaFinal = Me.mFechaFin) = False Or _
            (ReporteTipoObjeto = Me.mTipoObjetoActual) = False Or _
            (ReporteAgrupacion = Me.mAgrupacion) = False Then

            ' If any parameter changed, all tabs are dropped. Otherwise they are kept and reset by
            ' ReiniciarTotales, so a group seen again reuses its tab. ObtenerTotal sets Revisado
            ' on each tab it returns, and LimpiarTotales(False) after the load removes the tabs
            ' left with Revisado False.
            Call Me.LimpiarTotales(True)

        End If

        Me.mTipoAgrupacion = ReporteTipoAgrupacion
        Me.mFechaInicio = ReporteFechaInicial
        Me.mFechaFin = ReporteFechaFinal

        Me.mTipoAgrupacion = ReporteTipoAgrupacion
        Me.mAgrupacion = ReporteAgrupacion
        Me.mTipoObjetoActual = ReporteTipoObjeto

        '-----------------------------------------------*
        'Mostrar en la consulta de totales
        Call Me.ReiniciarTotales()

        ' For every grouping except 1, the Resumen tab is requested here, before any group tab is
        ' created. AgregarResumen later fetches it by the same key.
        If ReporteTipoAgrupacion <> 1 Then
            Me.ObtenerTotal("Resumen", AppGlobals.Variables.MostrarSistema("Grupo de excepciones", 54), ReporteTipoObjeto)
        End If

        ' Adds the grouping column to the SELECT fragment. Grouping types 1, 4 and 6 add nothing,
        ' and the Replace turns the leftover "SELECT , " into "SELECT ". Example: type 2 gives
        ' "SELECT FlujoTrabajo, ", while type 4 gives "SELECT ".
        Dim mSelectFecha As String = "SELECT "

        Select Case ReporteTipoAgrupacion
            Case 2
                mSelectFecha = mSelectFecha & "FlujoTrabajo"

            Case 3
                mSelectFecha = mSelectFecha & "TipoObjeto"

            Case 4
                mSelectFecha = mSelectFecha & String.Empty

            Case 5
                mSelectFecha = mSelectFecha & "Empresa"

            Case 6
                mSelectFecha = mSelectFecha & String.Empty

            Case 7
                mSelectFecha = mSelectFecha & "EstadoPaso"

            Case 8
                mSelectFecha = mSelectFecha & "TipoActividad"

            Case 9
                mSelectFecha = mSelectFecha & "Nombre"

        End Select

        mSelectFecha = mSelectFecha & ", "

        mSelectFecha = mSelectFecha.Replace("SELECT , ", "SELECT ")

        'Agregar el filtro a la consulta de agrupamiento
        Dim mWhereSeleccionado As String

        mWhereSeleccionado = String.Empty

        ' Builds the state filter only when Seleccionado(-1) is False. Each checked item's Tag
        ' becomes an estado term, with backslashes and single quotes doubled, and the terms are
        ' joined with OR. Example: tags A and B give " AND ( estado = 'A'  OR estado = 'B'  ) ".
        If Me.mListaEstados.Seleccionado(-1) = False Then
            For Each mListado As System.Windows.Forms.ListViewItem In Me.mListaEstados.Lista.Items

                If mListado.Checked Then
                    If mWhereSeleccionado.Length > 0 Then
                        mWhereSeleccionado = mWhereSeleccionado & " OR "
                    End If

                    mWhereSeleccionado = mWhereSeleccionado & "estado = '" & CStr(mListado.Tag).Replace("\", "\\").Replace("'", "''") & "' "

                End If
            Next

            'El array de estados seleccionado en lista
            If mWhereSeleccionado.Length > 0 Then
                mWhereSeleccionado = " AND ( " & mWhereSeleccionado & " ) " & vbCrLf
            End If
        End If

        '----------------------------------------------------------------------------------------*
        'Agrupamiento de fecha
        Dim mCalculo As String = String.Empty

        ' Date grouping 2 adds the year and 3 adds year and month joined as text. Any other value
        ' adds nothing.
        Select Case ReporteAgrupacion
            Case 2 'Y
                mCalculo = vbCrLf & " , YEAR (Fecha) "
            Case 3 'M
                mCalculo = vbCrLf & " , CONCAT( YEAR (Fecha) , Month(Fecha) ) "

        End Select

        Dim mJoinCarpeta As String
        Dim mWhere As String

        ' mWhere starts from the placeholder " AND ( 1 = 1 ) " and is blanked when nothing is
        ' appended. For project types the folder join takes its selection from mListaProyectos,
        ' for all others from mListaCarpetas. Both joins use the same subquery text and the folder
        ' type 2.
        mJoinCarpeta = " "
        mWhere = " AND ( 1 = 1 ) "

        Select Case ReporteTipoObjeto
            Case dcTipoObjeto.Proyecto, dcTipoObjeto.ProyectoFlujoTrabajo, dcTipoObjeto.ProyectoActividad
                If Me.mListaProyectos.Seleccionado(-1) = False Then
                    mJoinCarpeta = " INNER JOIN ( SELECT Objeto FROM hfcarpetasobjetos WHERE TipoCarpeta = " & 2 & _
                                   " AND Empresa = " & Empresa & _
                                   " ) " & vbCrLf & _
                                   Me.mListaProyectos.FiltroSeleccionado("Carpeta") & _
                                   " ) AS FiltroCarpetas ON FiltroCarpetas.Objeto = hfTraeExcepciones.Objeto "
                    mWhere = mWhere & " AND NOT FiltroCarpetas.Objeto IS NULL "
                End If

            Case Else
                If Me.mListaCarpetas.Seleccionado(-1) = False Then
                    mJoinCarpeta = " INNER JOIN ( SELECT Objeto FROM hfcarpetasobjetos WHERE TipoCarpeta = " & 2 & _
                                   " AND Empresa = " & Empresa & _
                                   " ) " & vbCrLf & _
                                   Me.mListaCarpetas.FiltroSeleccionado("Carpeta") & _
                                   " ) AS FiltroCarpetas ON FiltroCarpetas.Objeto = hfTraeExcepciones.Objeto "
                    mWhere = mWhere & " AND NOT FiltroCarpetas.Objeto IS NULL "
                End If

        End Select

        If Me.mListaCaracteristicas.Seleccionado(-1) = False Then
            mWhere = mWhere & Me.mListaCaracteristicas.FiltroSeleccionado("FL.V.1078")
        End If

        ' Collapses the "AND ( (((" sequence that arises when the characteristics fragment follows
        ' the placeholder.
        mWhere = mWhere.Replace("AND ( (((", "AND ((")

        If mWhere = " AND ( 1 = 1 ) " Then
            mWhere = String.Empty
        End If

        Dim mJoin As String = String.Empty

        ' The query differs only in which table supplies the date and company. Documents and
        ' projects use hfObjetos; origin and destination schedules use hfProgramacion, limited to
        ' TipoOrigen 601. Auxiliary schedules use hfProgramacion.EmpresaAuxiliar, workflows and
        ' CAPCreditoVenta use hfflujostrabajo, and Incidencia filters on hfTraeExcepciones.Fecha.
        ' Every branch excludes TipoPaso 11. An object type not listed leaves mJoin empty.
        Select Case ReporteTipoObjeto

            Case dcTipoObjeto.Documento, _
                 dcTipoObjeto.InvGeneral, _
                 dcTipoObjeto.InvAL, _
                 dcTipoObjeto.Prestamo, _
                 dcTipoObjeto.PortalDocumento, _
                 dcTipoObjeto.ListadoMaterialProductoFinanzas, _
                 dcTipoObjeto.ListadoMaterialesProducto, _
                 dcTipoObjeto.ListadoMaterialesComposicion, _
                 dcTipoObjeto.CostOPCargoAbono, _
                 dcTipoObjeto.Proyecto, _
                 dcTipoObjeto.ProyectoFlujoTrabajo, _
                 dcTipoObjeto.ProyectoActividad

                mJoin = "SELECT hfTraeExcepciones.* FROM hfTraeExcepciones " & _
                        mJoinCarpeta & _
                        " INNER JOIN hfObjetos ON hfObjetos.Objeto = hfTraeExcepciones.Objeto WHERE hfTraeExcepciones.TipoPaso <> " & 11 & _
                        " AND hfObjetos.Fecha BETWEEN " & AppGlobals.Functions.FechaMySQL(ReporteFechaInicial, True) & _
                        " AND " & AppGlobals.Functions.FechaMySQL(ReporteFechaFinal, True) & _
                        " AND hfObjetos.Empresa = " & Empresa & _
                        " AND hfTraeExcepciones.TipoObjeto = " & CInt(ReporteTipoObjeto) & _
                        " ORDER BY hfTraeExcepciones.Fecha " & _
                        mCalculo & _
                        " ) " & vbCrLf & _
                        mWhereSeleccionado & _
                        mWhere & _
                        mSelectFecha

            Case dcTipoObjeto.ProgramacionOrigen, dcTipoObjeto.ProgramacionDestino
                mJoin = "SELECT hfTraeExcepciones.* FROM hfTraeExcepciones " & _
                        mJoinCarpeta & _
                        " INNER JOIN hfProgramacion ON hfProgramacion.Objeto = hfTraeExcepciones.Objeto WHERE hfTraeExcepciones.TipoPaso <> " & 11 & _
                        " AND hfProgramacion.Fecha BETWEEN " & AppGlobals.Functions.FechaMySQL(ReporteFechaInicial, True) & _
                        " AND " & AppGlobals.Functions.FechaMySQL(ReporteFechaFinal, True) & _
                        " AND hfProgramacion.TipoOrigen = " & 601 & _
                        " AND hfProgramacion.Empresa = " & Empresa & _
                        " AND hfTraeExcepciones.TipoObjeto = " & CInt(ReporteTipoObjeto) & _
                        " ORDER BY hfTraeExcepciones.Fecha " & _
                        mCalculo & _
                        " ) " & vbCrLf & _
                        mWhereSeleccionado & _
                        mWhere & _
                        mSelectFecha

            Case dcTipoObjeto.ProgramacionAuxiliar
                mJoin = "SELECT hfTraeExcepciones.* FROM hfTraeExcepciones " & _
                        mJoinCarpeta & _
                        " INNER JOIN hfProgramacion ON hfProgramacion.Objeto = hfTraeExcepciones.Objeto WHERE hfTraeExcepciones.TipoPaso <> " & 11 & _
                        " AND hfProgramacion.Fecha BETWEEN " & AppGlobals.Functions.FechaMySQL(ReporteFechaInicial, True) & _
                        " AND " & AppGlobals.Functions.FechaMySQL(ReporteFechaFinal, True) & _
                        " AND hfProgramacion.EmpresaAuxiliar = " & Empresa & _
                        " AND hfTraeExcepciones.TipoObjeto = " & CInt(ReporteTipoObjeto) & _
                        " ORDER BY hfTraeExcepciones.Fecha " & _
                        mCalculo & _
                        " ) " & vbCrLf & _
                        mWhereSeleccionado & _
                        mWhere & _
                        mSelectFecha

            Case dcTipoObjeto.Flujo_de_trabajo, dcTipoObjeto.CAPCreditoVenta
                mJoin = "SELECT hfTraeExcepciones.* FROM hfTraeExcepciones " & _
                        mJoinCarpeta & _
                        " INNER JOIN hfflujostrabajo ON hfflujostrabajo.Objeto = hfTraeExcepciones.Objeto WHERE hfTraeExcepciones.TipoPaso <> " & 11 & _
                        " AND hfflujostrabajo.Fecha BETWEEN " & AppGlobals.Functions.FechaMySQL(ReporteFechaInicial, True) & _
                        " AND " & AppGlobals.Functions.FechaMySQL(ReporteFechaFinal, True) & _
                        " AND hfflujostrabajo.Empresa = " & Empresa & _
                        " AND hfTraeExcepciones.TipoObjeto = " & CInt(ReporteTipoObjeto) & _
                        " ORDER BY hfTraeExcepciones.Fecha " & _
                        mCalculo & _
                        " ) " & vbCrLf & _
                        mWhereSeleccionado & _
                        mWhere & _
                        mSelectFecha

            Case dcTipoObjeto.Incidencia
                mJoin = "SELECT hfTraeExcepciones.* FROM hfTraeExcepciones " & _
                        mJoinCarpeta & _
                        " INNER JOIN hfObjetos ON hfObjetos.Objeto = hfTraeExcepciones.Objeto WHERE hfTraeExcepciones.TipoPaso <> " & 11 & _
                        " AND hfTraeExcepciones.Fecha BETWEEN " & AppGlobals.Functions.FechaMySQL(ReporteFechaInicial, True) & _
                        " AND " & AppGlobals.Functions.FechaMySQL(ReporteFechaFinal, True) & _
                        " AND hfObjetos.Empresa = " & Empresa & _
                        " AND hfTraeExcepciones.TipoObjeto = " & CInt(ReporteTipoObjeto) & _
                        " ORDER BY hfTraeExcepciones.Fecha " & _
                        mCalculo & _
                        " ) " & vbCrLf & _
                        mWhereSeleccionado & _
                        mWhere & _
                        mSelectFecha

        End Select

        ' Layout is suspended on ResultGrid and every existing tab while rows are added.
        ' SuspenderDiseno(2) at the end resumes it.
        Call Me.SuspenderDiseno(1)

        'Pasar todo el score de la consulta mandar al proceso de carga
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm)
        AppGlobals.Functions.MostrarMensajeAvance("Leyendo información, esto puede tardar varios minutos")
        AppGlobals.Functions.Avanzar()

        ' Progress is first a single step while the query runs. It is then restarted with one step
        ' per 200 rows. Example: 1,050 rows give Int(5.25) = 5 steps, advanced at rows 200, 400,
        ' 600, 800 and 1,000.
        Using mTable As DataTable = AppGlobals.Connection.Consultar(mJoin, True)

            AppGlobals.Functions.TerminarProgreso()
            AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(mTable.Rows.Count / 200)), Me.FindForm)
            AppGlobals.Functions.MostrarMensajeAvance("Cargando estadísticas")

            Dim mConteo As Integer = 0
            For Each mRow As DataRow In mTable.Rows
                mConteo = mConteo + 1
                If mConteo Mod 200 = 0 Then
                    AppGlobals.Functions.Avanzar()
                End If

                Dim mTotal As celTotalFiltro = Nothing
                Dim mFechaEstado As String
                Dim mCarpeta As String
                Dim mFlujoTrabajo As String
                Dim mEstado As String
                Dim mDescripcionPaso As String
                Dim mTiempo As Long
                Dim mTiempoTrabajado As Long
                Dim mTipoActividad As String
                Dim mNota As String

                ' The stored FechaEstado text goes through LicenseManager.DecodeCipherText before
                ' it is used in the type-5 group key and in the FechaEstado cell.
                mFechaEstado = LicenseManager.DecodeCipherText(CStr(mRow("FechaEstado")))
                mCarpeta = String.Empty
                mFlujoTrabajo = String.Empty
                mEstado = String.Empty
                mDescripcionPaso = AppGlobals.Variables.MostrarEstadoPaso(CInt(mRow("Nombre")))
                mTiempo = CLng(mRow("ColumnaNumerica4"))
                mTiempoTrabajado = 0
                mTipoActividad = String.Empty
                mNota = String.Empty

                ' EstadoPaso 0 and any other value pick two different system texts (43 and 44).
                ' That text fills the state cell and is the key for grouping type 7.
                If CByte(mRow("EstadoPaso")) = 0 Then
                    mEstado = AppGlobals.Variables.MostrarSistema("Grupo de excepciones", 43)
                Else
                    mEstado = AppGlobals.Variables.MostrarSistema("Grupo de excepciones", 44)
                End If

                ' A null TipoObjeto falls back to the display name of the chosen object type. A
                ' null FlujoTrabajo falls back to system text 40, the same text ObtenerTotal uses
                ' for an empty key.
                If mRow.IsNull("TipoObjeto") = False Then
                    mCarpeta = CStr(mRow("TipoObjeto"))
                Else
                    mCarpeta = AppGlobals.Variables.MostrarTipoObjeto(ReporteTipoObjeto)
                End If

                If mRow.IsNull("FlujoTrabajo") = False Then
                    mFlujoTrabajo = CStr(mRow("FlujoTrabajo"))
                Else
                    mFlujoTrabajo = AppGlobals.Variables.MostrarSistema("Grupo de excepciones", 40)
                End If

                If mRow.IsNull("TipoActividad") = False Then
                    mTipoActividad = AppGlobals.Variables.MostrarTipoActividad(CInt(mRow("TipoActividad")))
                End If

                If mRow.IsNull("PasoNota") = False Then
                    ' Line breaks and null characters in the note become spaces so the note sits
                    ' on one grid line.
                    mNota = CStr(mRow("PasoNota")).Replace(vbCrLf, " ").Replace(ControlChars.NullChar, " "c).Replace(ControlChars.Lf, " "c)
                End If

                ' Picks the group tab. Each case passes a key and a title. Type 1 puts everything
                ' in one tab. Type 4 keys by date and titles with date and time. Type 5 keys by
                ' object name plus FechaEstado and titles them joined by " | ". Type 6 keys by
                ' month then year, so March 2024 gives "32024", and titles with the month name.
                Select Case ReporteTipoAgrupacion

                    Case 1
                        mTotal = Me.ObtenerTotal("Elemento de agrupación" _
                                         , AppGlobals.Variables.MostrarSistema("Grupo de excepciones", 36) _
                                         , ReporteTipoObjeto)

                    Case 2
                        mTotal = Me.ObtenerTotal(mFlujoTrabajo, mFlujoTrabajo, ReporteTipoObjeto)

                    Case 3
                        mTotal = Me.ObtenerTotal(mCarpeta, mCarpeta, ReporteTipoObjeto)

                    Case 4
                        mTotal = Me.ObtenerTotal(AppGlobals.Functions.Formato(mRow("Fecha"), tvTipoCampo.Fecha, 0, True, False), AppGlobals.Functions.Formato(mRow("Fecha"), tvTipoCampo.FechaHora, 0, True, False), ReporteTipoObjeto)

                    Case 5
                        mTotal = Me.ObtenerTotal(CStr(mRow("NombreObjeto")) & mFechaEstado _
                                                       , CStr(mRow("NombreObjeto")) & " | " & mFechaEstado _
                                                       , ReporteTipoObjeto)

                    Case 6
                        mTotal = Me.ObtenerTotal(CDate(mRow("Fecha")).Month & CDate(mRow("Fecha")).Year _
                                                       , Format(CDate(mRow("Fecha")), "MMMM") _
                                                       , ReporteTipoObjeto)

                    Case 7
                        mTotal = Me.ObtenerTotal(mEstado, mEstado, ReporteTipoObjeto)

                    Case 8
                        mTotal = Me.ObtenerTotal(mTipoActividad, mTipoActividad, ReporteTipoObjeto)

                    Case 9
                        mTotal = Me.ObtenerTotal(mDescripcionPaso, mDescripcionPaso, ReporteTipoObjeto)

                End Select

                With mTotal

                    ' Grows the group's grid by one row and fills it by column name.
                    .Filtro.RowCount = .Filtro.RowCount + 1

                    With .Filtro.Rows(.Filtro.Rows.Count - 1).Cells
                        ' The first cell joins Contador, the formatted ColumnaCaracteristica91
                        ' date and " (productivo) " when ColumnaTexto12 is 1. This same text is
                        ' stripped from the note below.
                        .Item("ColumnaCaracteristica91").Value = CStr(mRow("Contador")) & Format(mRow("ColumnaCaracteristica91"), "dd/MM/yyyy HH:mm") & CStr(IIf(CByte(mRow("ColumnaTexto12")) = 1, " (productivo) ", String.Empty))
                        .Item("ColumnaCaracteristica91").Tag = 1
                        .Item("NombreObjeto").Value = mRow("NombreObjeto")
                        .Item("FechaEstado").Value = mFechaEstado
                        .Item("FechaEstado").Tag = CLng(mRow("ColumnaNumerica6"))
                        .Item("ColumnaFecha1").Value = mRow("Fecha")
                        .Item("TipoObjeto").Value = mCarpeta
                        .Item("FlujoTrabajo").Value = mFlujoTrabajo
                        .Item("ColumnaTexto21").Value = mEstado
                        .Item("ColumnaTexto22").Value = mDescripcionPaso

                        Select Case ReporteTipoObjeto
                            Case dcTipoObjeto.Documento, _
                                 dcTipoObjeto.InvGeneral, _
                                 dcTipoObjeto.InvAL, _
                                 dcTipoObjeto.Prestamo
                                .Item("ColumnaNumerica5").Value = CDec(mRow("ColumnaNumerica5"))
                        End Select

                        ' Tag 1 on ColumnaNumerica4 marks a detail row. The formatting loop after
                        ' the load uses it to pick which rows to convert to hours:minutes.
                        .Item("ColumnaNumerica4").Value = mTiempo
                        .Item("ColumnaNumerica4").Tag = 1

                        ' Worked time is the seconds from ColumnaTiempo4 to ColumnaTiempo3,
                        ' floored at 0. Without ColumnaTiempo3 it equals ColumnaNumerica4.
                        ' Example: 09:00 to 09:30 gives 1800; a reversed pair gives -1800, stored
                        ' as 0.
                        If mRow.IsNull("ColumnaTiempo3") = False Then
                            mTiempoTrabajado = DateDiff(DateInterval.Second _
                                   , CDate(mRow("ColumnaTiempo4")) _
                                   , CDate(mRow("ColumnaTiempo3")))

                            If mTiempoTrabajado < 0 Then
                                mTiempoTrabajado = 0
                            End If

                        Else
                            mTiempoTrabajado = mTiempo

                        End If

                        .Item("ColumnaNumerica7").Value = mTiempoTrabajado
                        .Item("ColumnaCaracteristica92").Value = AppGlobals.Variables.MostrarTipoObjeto(CLng(mRow("TipoEstado")))
                        .Item("TipoActividad").Value = mTipoActividad
                        .Item("PasoNota").Value = mNota.Replace(CStr(.Item("ColumnaCaracteristica91").Value), String.Empty)

                    End With

                    ' Each row adds 1 to the group's count and its seconds to both time totals.
                    ' Example: two rows of 600 and 900 seconds leave a count of 2 and a total of
                    ' 1500.
                    With .Linea.Cells
                        .Item("ColumnaNumerica5").Value = CInt(.Item("ColumnaNumerica5").Value) + 1
                        .Item("ColumnaNumerica4").Value = CLng(.Item("ColumnaNumerica4").Value) + mTiempo
                        .Item("ColumnaNumerica7").Value = CLng(.Item("ColumnaNumerica7").Value) + mTiempoTrabajado
                    End With

                    ' The record ID is kept as the row Tag.
                    .Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(mRow("ID"))

                End With

            Next
        End Using

        '2do pase de tiempos
        AppGlobals.Functions.TerminarProgreso()

        ' Removes the tabs no row reached during this run, that is, those whose Revisado is still
        ' False.
        Call Me.LimpiarTotales(False)

        'Agrupar las sumas y tomar los tiempos y promedios de documentos procesados y pendientes
        For Each mRow As DataGridViewRow In Me.ResultGrid.Rows
            ' Averages are computed only for rows with a count above zero, which avoids dividing
            ' by zero. Example: 1500 seconds over 2 documents gives 750 per document in
            ' ColumnaTiempo1.
            If CLng(mRow.Cells.Item("ColumnaNumerica5").Value) > 0 Then
                With mRow.Cells
                    .Item("ColumnaTiempo1").Value = CLng(mRow.Cells.Item("ColumnaNumerica4").Value) / CLng(mRow.Cells.Item("ColumnaNumerica5").Value)
                    .Item("ColumnaTiempo2").Value = CLng(mRow.Cells.Item("ColumnaNumerica7").Value) / CLng(mRow.Cells.Item("ColumnaNumerica5").Value)

                End With
            End If
        Next

        ' Sum lines are added before AgregarResumen, so each group's grid ends with its sum line
        ' when the summary copies it.
        Call Me.AgregarSumas()

        'Agregar las hojas separadas por grupo (exc. General)
        If ReporteTipoAgrupacion <> 1 Then
            Call Me.AgregarResumen(ReporteTipoObjeto)
        End If

        ' Converts seconds to hours:minutes on detail rows (Tag 1) and on each grid's last row,
        ' the sum line. Rows copied into Resumen keep their Tags, so its detail rows are converted
        ' too, while its header and blank rows are left alone.
        For Each mTotal As celTotalFiltro In Me.mColTotales
            For Each mFila As DataGridViewRow In mTotal.Filtro.Rows
                With mFila.Cells
                    If CByte(.Item("ColumnaNumerica4").Tag) = 1 Or mFila.Index = mTotal.Filtro.RowCount - 1 Then
                        .Item("ColumnaNumerica4").Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item("ColumnaNumerica4").Value)), grTipoTiempo.Horas_Minutos)
                        .Item("ColumnaNumerica7").Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item("ColumnaNumerica7").Value)), grTipoTiempo.Horas_Minutos)
                    End If

                End With

            Next

        Next

        ' All overview rows are converted, including both averages.
        For Each mRow As DataGridViewRow In Me.ResultGrid.Rows
            With mRow.Cells
                .Item("ColumnaNumerica4").Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item("ColumnaNumerica4").Value)), grTipoTiempo.Horas_Minutos)

                .Item("ColumnaNumerica7").Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item("ColumnaNumerica7").Value)), grTipoTiempo.Horas_Minutos)

                .Item("ColumnaTiempo1").Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item("ColumnaTiempo1").Value)), grTipoTiempo.Horas_Minutos)

                .Item("ColumnaTiempo2").Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item("ColumnaTiempo2").Value)), grTipoTiempo.Horas_Minutos)

            End With

        Next

        Call Me.SuspenderDiseno(2)

    End Sub

    ''' <summary>
    ''' Opens the record whose ID the grid reports. An ID of 0, or no matching hfObjetos row, does
    ''' nothing. Otherwise the object, index and type build the workflow line that is opened.
    ''' </summary>
    Private Sub AbrirSeleccionado(ByVal mFiltro As DataGridView)

        Dim mCarpetaEmpresaSeleccionado As Long

        mCarpetaEmpresaSeleccionado = AppGlobals.Functions.ItemID(mFiltro)
        If mCarpetaEmpresaSeleccionado = 0 Then Exit Sub

        Using mTable As DataTable = AppGlobals.Connection.Consultar("SELECT Objeto, Indice, Tipo FROM hfObjetos WHERE Objeto = " & mCarpetaEmpresaSeleccionado, True)

            Dim mRow As DataRow

            If mTable.Rows.Count = 0 Then Exit Sub

            mRow = mTable.Rows.Item(0)

            Call Me.AbrirFlujoTrabajo(New clsLineaFlujoTrabajo(CLng(mRow("Objeto")), _
                                                               CLng(mRow("Indice")), _
                                                               CType(mRow("Tipo"), dcTipoObjeto), _
                                                               AppGlobals.Connection))
            mRow = Nothing

        End Using
    End Sub

    ''' <summary>
    ''' mIr 1 moves up one row and 2 moves down, then opens the new row. Procesar stays True when
    ''' there is no grid, no selection, or the move would pass the first or last row. Example: with
    ''' row 0 selected and mIr 1, it exits with Procesar True. Only after opening does it become
    ''' False.
    ''' </summary>
    Private Sub Navegar(ByVal mIr As Byte, ByRef Procesar As Boolean)
        Procesar = True

        If Me.FiltroActual(True) Is Nothing Then Exit Sub
        If Me.FiltroActual(True).SelectedRows.Count = 0 Then Exit Sub

        Dim mIndiceManejadoras As Integer

        mIndiceManejadoras = Me.FiltroActual(True).SelectedRows.Item(0).Index

        Select Case mIr
            Case 1
                If mIndiceManejadoras - 1 < 0 Then Exit Sub
                mIndiceManejadoras = mIndiceManejadoras - 1

            Case 2
                If mIndiceManejadoras + 1 > Me.FiltroActual(True).RowCount - 1 Then Exit Sub
                mIndiceManejadoras = mIndiceManejadoras + 1

        End Select

        Me.FiltroActual(True).SelectedRows(0).Selected = False
        Me.FiltroActual(True).Rows(mIndiceManejadoras).Selected = True

        Me.AbrirSeleccionado(Me.FiltroActual(True))

        Procesar = False

    End Sub

    ''' <summary>
    ''' Reads the ID from column "ColumnaTexto4" instead of the default. An ID of 0 does nothing;
    ''' otherwise the "ListadoPrograma" form opens for it.
    ''' </summary>
    Private Sub ImprimirListado(ByVal mFiltro As DataGridView)

        Dim mCarpetaEmpresaSeleccionado As Long

        mCarpetaEmpresaSeleccionado = AppGlobals.Functions.ItemID(mFiltro, "ColumnaTexto4")
        If mCarpetaEmpresaSeleccionado = 0 Then Exit Sub
        AppGlobals.OpenFormByName("ListadoPrograma", Empresa, mCarpetaEmpresaSeleccionado, 2, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub

#End Region

#Region " Configuración de totales "

    ''' <summary>
    ''' With mBorrarNoRevisados False, only tabs whose Revisado is False are removed; with True, all
    ''' are removed. After Remove the later items shift down, so I - 1 then I + 1 re-reads the same
    ''' position. Example: with three tabs and the second one unrevised, position 2 is then checked
    ''' again and now holds the old third tab. True also clears the collection and ResultGrid.
    ''' </summary>
    Private Sub LimpiarTotales(ByVal mBorrarNoRevisados As Boolean)

        Dim I As Integer = 1

        Do While I <= Me.mColTotales.Count
            Dim mCelTotales As celTotalFiltro

            mCelTotales = CType(Me.mColTotales(I), celTotalFiltro)

            If mCelTotales.Revisado = False Or mBorrarNoRevisados Then
                RemoveHandler mCelTotales.Filtro.CellDoubleClick, AddressOf Filtro_CellDoubleClick
                RemoveHandler mCelTotales.Filtro.KeyDown, AddressOf Filtro_KeyDown
                mCelTotales.Dispose()

                Me.mColTotales.Remove(I)

                I = I - 1

            End If

            I = I + 1
        Loop

        If mBorrarNoRevisados Then
            Call Me.mColTotales.Clear()
            Call Me.ResultGrid.Rows.Clear()
        End If

        AppGlobals.Functions.LimpiarMemoria()

    End Sub

    ''' <summary>
    ''' Returns the tab for a group, creating it on first use. An empty key or title becomes system
    ''' text 40, and spaces in the key become underscores ("Flujo A" gives "Flujo_A"). A new tab
    ''' gets the full column set; "Número de documentos" is hidden (Tag -1) for object types outside
    ''' the first list. Columns not ticked in the grouping list are hidden too. Both new and
    ''' existing tabs are marked Revisado.
    ''' </summary>
    Private Function ObtenerTotal(ByVal mSeleccion As String, ByVal mNombre As String, ByVal mTipoObjeto As dcTipoObjeto) As celTotalFiltro

        If mSeleccion.Length = 0 Then
            mSeleccion = AppGlobals.Variables.MostrarSistema("Grupo de excepciones", 40)
        End If

        If mNombre.Length = 0 Then
            mNombre = AppGlobals.Variables.MostrarSistema("Grupo de excepciones", 40)
        End If

        mSeleccion = mSeleccion.Replace(" "c, "_"c)

        Dim mTotales As celTotalFiltro

        If Me.mColTotales.Contains(mSeleccion.Replace(" "c, "_"c)) = False Then
            mTotales = New celTotalFiltro(Me.MainTabs _
                                               , Me.ResultGrid _
                                               , mSeleccion, mNombre, -1)

            With mTotales
                .Filtro.Name = "ResultGrid"

                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "ColumnaTexto1", 2, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                Select Case mTipoObjeto
                    Case dcTipoObjeto.Proyecto, _
                         dcTipoObjeto.ProyectoFlujoTrabajo, _
                         dcTipoObjeto.ProyectoActividad
                        AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "ColumnaTexto2", 16, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                    Case Else
                        AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "ColumnaTexto2", 3, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                End Select

                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "ColumnaTexto4", 4, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "ColumnaFecha", 5, 90, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Fecha, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "Número de documentos", 6, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numerico, _datosEmpresa.DecimalImportesVenta, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "Carpeta (empresa)", 7, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "Tipo de documento", 8, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "ColumnaTexto21", 9, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "Fase", 17, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "Actividad", 14, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "ColumnaTexto8", 15, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "Agrupación", 10, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "Fin", 11, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "ColumnaCarpeta", 13, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)

                Select Case mTipoObjeto
                    Case dcTipoObjeto.Documento, _
                         dcTipoObjeto.InvGeneral, _
                         dcTipoObjeto.InvAL, _
                         dcTipoObjeto.Prestamo, _
                         dcTipoObjeto.ListadoMaterialProductoFinanzas, _
                         dcTipoObjeto.ListadoMaterialesProducto, _
                         dcTipoObjeto.ProyectoFlujoTrabajo, _
                         dcTipoObjeto.ProyectoActividad, _
                         dcTipoObjeto.Proyecto, _
                         dcTipoObjeto.CostOPCargoAbono, _
                         dcTipoObjeto.ListadoMaterialesComposicion, _
                         dcTipoObjeto.CostOPCargo, _
                         dcTipoObjeto.CostOPAbono

                    Case Else
                        .Filtro.Columns.Item("Número de documentos").Tag = -1

                End Select

                .Filtro.Name = mSeleccion

                AddHandler .Filtro.CellDoubleClick, AddressOf Filtro_CellDoubleClick
                AddHandler .Filtro.KeyDown, AddressOf Filtro_KeyDown

                For Each mColumna As DataGridViewColumn In .Filtro.Columns
                    If CInt(mColumna.Tag) = -1 Then
                        mColumna.Visible = False
                    End If
                Next

                For Each mCol As ListViewItem In Me.mListaAgrupacion.Lista.Items
                    .Filtro.Columns.Item(CInt(mCol.Tag)).Visible = mCol.Checked And CInt(.Filtro.Columns.Item(CInt(mCol.Tag)).Tag) > -1
                Next

            End With

            Me.mColTotales.Add(mTotales, mSeleccion, Nothing, Nothing)

        Else
            mTotales = CType(Me.mColTotales.Item(mSeleccion), celTotalFiltro)

        End If

        mTotales.Revisado = True

        Return mTotales

    End Function

#End Region

#Region " Encontrar tabla de información seleccionada "

    ''' <summary>
    ''' Returns the first control of the selected tab as a grid, or Nothing when the tab is empty.
    ''' With sVacio True, only grids whose Tag is 1 (detail grids) are returned.
    ''' </summary>
    Private Function FiltroActual(ByVal sVacio As Boolean) As DataGridView

        If Me.MainTabs.SelectedTab.Controls.Count = 0 Then Return Nothing

        Dim mControl As Control

        mControl = Me.MainTabs.SelectedTab.Controls.Item(0)

        If CByte(DirectCast(mControl, DataGridView).Tag) = 1 Or sVacio = False Then
            Return DirectCast(mControl, DataGridView)
        Else
            Return Nothing

        End If
    End Function

    ''' <summary>
    ''' 1 suspends layout on ResultGrid and every tab grid; any other value resumes it.
    ''' </summary>
    Private Sub SuspenderDiseno(ByVal Iniciar_Terminar As Byte)

        If Iniciar_Terminar = 1 Then
            Me.ResultGrid.SuspendLayout()

        Else
            Me.ResultGrid.ResumeLayout()

        End If

        Dim mTotal As celTotalFiltro

        For Each mTotal In Me.mColTotales

            With mTotal
                If Iniciar_Terminar = 1 Then
                    .Filtro.SuspendLayout()

                Else
                    .Filtro.ResumeLayout()

                End If

            End With

        Next

    End Sub

#End Region

#Region " Totales "

    ''' <summary>
    ''' Appends a sum line to ResultGrid and to every tab except Resumen. The listed columns are
    ''' copied into that line. After this, each grid's last row is its sum line, which the time
    ''' formatting in ActualizarReporte and the bolding in AgregarResumen rely on.
    ''' </summary>
    Private Sub AgregarSumas()

        AppGlobals.Functions.AgregarLineaSuma(Me.ResultGrid, "Elemento de agrupación", 0)

        Dim mACopiar As String()

        mACopiar = New String() {"Agrupación", "Inicio", "Fin", "Estado"}

        Dim mTotal As celTotalFiltro

        AppGlobals.Functions.ProcesarColumnaSuma(Me.ResultGrid, mACopiar, Me.ResultGrid.RowCount - 1, _
                                   "Elemento de agrupación", 0, Nothing)

        For Each mTotal In Me.mColTotales

            If mTotal.NombreFiltro <> "Resumen" Then
                AppGlobals.Functions.AgregarLineaSuma(mTotal.Filtro, "ColumnaTexto4", 0)

                mACopiar = New String() {"Agrupación", "Fin"}
                AppGlobals.Functions.ProcesarColumnaSuma(mTotal.Filtro, mACopiar, mTotal.Filtro.RowCount - 1, _
                                           "ColumnaTexto1", 0, Nothing)

            End If

        Next

    End Sub

    Private Sub Exportar(ByVal mFiltro As DataGridView)
        Dim mColumnas As String()
        Dim mOculto As String()

        mColumnas = New String() {"ColumnaTexto4"}
        mOculto = New String() {}

        ' The title joins the report name, the form text, the date range and the tab caption, for
        ' example "Name Text / range | Tab". The grid must sit directly on a TabPage, and the
        ' printer is disposed by the Using.
        Using mExportador As New GridPrinter(mFiltro, mPerfil.NombreReporte & " " & _
                                             Me.Text & " / " & _
                                             Me.DateRangeControl.RangoFecha & " | " & _
                                             CType(mFiltro.Parent, TabPage).Text, _
                                                  Me.Empresa, True, mColumnas, mOculto, False)

            Call mExportador.PrintOrPreview(AddressOf GeneralHabilitado, Me)

        End Using

    End Sub

    ''' <summary>
    ''' Removes the last overview row (the sum line from the previous run), then resets each tab so
    ''' it can be refilled.
    ''' </summary>
    Private Sub ReiniciarTotales()

        If Me.ResultGrid.RowCount > 0 Then
            Me.ResultGrid.RowCount = Me.ResultGrid.RowCount - 1
        End If

        For Each mTotales As celTotalFiltro In Me.mColTotales
            With mTotales
                Call .Reiniciar()
            End With
        Next

    End Sub

#End Region

#Region " Otros "

    ''' <summary>
    ''' With mBorrar False, it refreshes the header, reloads the lists and radios from the profile,
    ''' and reruns the report when it has a name. With mBorrar True, it opens a fresh form with
    ''' -mIndice, which FiltrosSql negates back when loading.
    ''' </summary>
    Private Sub Perfil_CambiarReporte(ByVal mBorrar As Boolean, ByVal mIndice As Long)
        If mBorrar = False Then
            AppGlobals.SetPanelValue(Me.ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), mPerfil.NombreReporte, 0)
            Call RecargarComandos()

            If mPerfil.NombreReporte <> String.Empty Then
                Call ActualizarReporte()
            End If
        Else
            AppGlobals.OpenFormByName("frm_rDocumentosProceso", Empresa, -mIndice, 0, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' "Guardar" is enabled only while the profile reports unsaved changes.
    ''' </summary>
    Private Sub Perfil_Modificado(ByVal mActivar As Boolean)
        AppGlobals.Functions.BotonEnabled(Me.ToolBar, "Guardar", mActivar)
    End Sub

    ''' <summary>
    ''' Runs on both transitions of a radio. Characteristics reload only for the newly checked one,
    ''' but the title and the shown commands follow whichever radio raised the event. Project types
    ''' show "Mostrar días trabajados" and hide "Redondear totales a..."; all other types do the
    ''' reverse.
    ''' </summary>
    Private Sub TipoObjeto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If CType(sender, RadioButton).Checked Then
            Me.CargarCaracteristicas()
        End If

        Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Objetos", 0, String.Empty) & _
                        " - " & CType(sender, Control).Text

        Select Case CInt(CType(sender, Control).Tag)
            Case dcTipoObjeto.Proyecto, dcTipoObjeto.ProyectoFlujoTrabajo, dcTipoObjeto.ProyectoActividad
                Me.CommandsControl.BotonMostrado("Redondear totales a...", False)
                Me.CommandsControl.BotonMostrado("Mostrar días trabajados", True)

            Case Else
                Me.CommandsControl.BotonMostrado("Redondear totales a...", True)
                Me.CommandsControl.BotonMostrado("Mostrar días trabajados", False)

        End Select

    End Sub

    ''' <summary>
    ''' Uses the Tag of the checked radio, or Ninguno if none is checked. The enum's numeric value
    ''' is passed as a string to load that type's characteristics.
    ''' </summary>
    Private Sub CargarCaracteristicas()

        Dim mTipoObjeto As dcTipoObjeto = dcTipoObjeto.Ninguno

        For Each mControl As Control In Me.FilterListPanel.Controls
            If TypeOf mControl Is RadioButton Then
                If DirectCast(mControl, RadioButton).Checked Then
                    mTipoObjeto = CType(mControl.Tag, dcTipoObjeto)
                End If
            End If
        Next

        Call Me.mListaCaracteristicas.Cargar(CStr(mTipoObjeto), True, False)

    End Sub

#End Region

#Region " Sincronizar con la ficha seleccionada "

    ''' <summary>
    ''' Hands the search control the current tab's grid and the toolbar through ByRef arguments.
    ''' </summary>
    Private Sub Busqueda_Buscar(ByRef mFiltro As System.Windows.Forms.DataGridView, _
                                ByRef mBarra As System.Windows.Forms.ToolStrip) Handles SearchControl.Buscar

        mFiltro = Me.FiltroActual(False)
        mBarra = Me.ToolBar
    End Sub

    ''' <summary>
    ''' Focuses the new tab's grid and resets the search to show all of its rows. The scroll bars
    ''' are switched off and on. Then the grid scrolls to the selected row, using its first visible
    ''' cell, because FirstDisplayedCell accepts only a visible cell.
    ''' </summary>
    Private Sub MainTabs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainTabs.Click

        AppGlobals.Functions.DarFoco(Me.MainTabs.SelectedTab.Controls.Item(0), False)

        Me.SearchControl.Borrar(String.Empty)
        Me.SearchControl.MostrarTodo(Me.FiltroActual(False))

        With Me.FiltroActual(False)
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With

        'Mover el foco a la fila seleccionada
        Dim mFiltro As DataGridView

        mFiltro = Me.FiltroActual(False)
        If mFiltro.SelectedRows.Count > 0 Then
            For I As Integer = 0 To mFiltro.ColumnCount - 1
                If mFiltro.SelectedRows(0).Cells.Item(I).Visible Then
                    mFiltro.FirstDisplayedCell = mFiltro.SelectedRows(0).Cells.Item(I)
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Only the grouping list is handled. mElemento is the column index. The test parses as
    ''' (.Visible = Seleccionado) = False, so only columns whose visibility differs from the tick
    ''' are changed. Columns tagged -1 stay hidden.
    ''' </summary>
    Private Sub Comando_UnSeleccionado(ByVal mObjeto As ocxListaComando, ByVal mElemento As Long, ByVal Seleccionado As Boolean, ByVal NombreElemento As String)

        Select Case mObjeto.Name
            Case "Elementos de agrupación"
                For Each mTotal As celTotalFiltro In Me.mColTotales
                    With mTotal
                        With .Filtro.Columns(CInt(mElemento))
                            If .Visible = Seleccionado = False Then
                                .Visible = Seleccionado And CInt(.Tag) > -1
                            End If

                        End With
                    End With
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Builds the Resumen tab. mMaximoFilas counts each group's rows minus its sum line and sizes
    ''' the progress bar. Each group contributes a bold header row with its tab caption, then copies
    ''' of all its rows with values and Tags, then one blank row; the copied sum line keeps its
    ''' style. Example: groups of 3 and 2 rows give header 0, copies 1–3, blank 4, header 5, copies
    ''' 6–7, blank 8, then the final sum line.
    ''' </summary>
    Private Sub AgregarResumen(ByVal mTipoObjeto As dcTipoObjeto)

        Dim TotalHrs As celTotalFiltro

        Dim mMaximoFilas As Integer = 0

        'Sacar todas las filas
        For Each mCelda As celTotalFiltro In Me.mColTotales
            If mCelda.NombreFiltro <> "Resumen" Then
                mMaximoFilas = mMaximoFilas + (mCelda.Filtro.RowCount - 1)
            End If
        Next

        Dim mIconsoDepartamento As System.Drawing.Image
        mIconsoDepartamento = AppGlobals.Functions.IconosEstado.Images.Item("Total")

        Dim mEstiloCabecera As DataGridViewCellStyle
        Dim mEstiloCabecerillas As DataGridViewCellStyle

        mEstiloCabecera = New DataGridViewCellStyle
        mEstiloCabecerillas = New DataGridViewCellStyle

        With mEstiloCabecera
            .Font = New Font(Me.ResultGrid.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal

        End With

        With mEstiloCabecerillas
            .Font = New Font(Me.ResultGrid.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)

        End With

        AppGlobals.Functions.IniciarProgreso(1, True, mMaximoFilas, Me.FindForm)

        'Agregar la hoja de resumen
        TotalHrs = Me.ObtenerTotal("Resumen", AppGlobals.Variables.MostrarSistema("Grupo de excepciones", 54), mTipoObjeto)

        Dim mCont As Integer = -1
        Dim mIndex As Integer
        Dim mCell2 As Integer
        Dim mCell3 As Integer
        Dim mCeldasBoton As DataGridViewCellCollection

        For Each mCeldas As celTotalFiltro In Me.mColTotales
            If mCeldas.NombreFiltro <> "Resumen" Then
                mCont = mCont + 1

                TotalHrs.Filtro.RowCount = mCont + 1
                TotalHrs.Filtro.Rows.Item(mCont).DefaultCellStyle = mEstiloCabecera

                With TotalHrs.Filtro.Rows.Item(mCont).Cells
                    .Item("FechaEstado").Value = mCeldas.Tab.Text

                    For mIndex = 0 To mCeldas.Filtro.ColumnCount - 1
                        .Item(mIndex).Style = mEstiloCabecera
                    Next mIndex

                End With

                TotalHrs.Filtro.RowCount = TotalHrs.Filtro.RowCount + mCeldas.Filtro.RowCount

                For Each mRowTotal As DataGridViewRow In mCeldas.Filtro.Rows
                    AppGlobals.Functions.Avanzar()

                    'Pintar las cabeceras del resumen
                    mCont = mCont + 1

                    With TotalHrs.Filtro.Rows.Item(mCont)
                        .Tag = mRowTotal.Tag

                        'Pasar todos los valores del resumen
                        For mCell2 = 0 To mRowTotal.Cells.Count - 1
                            .Cells.Item(mCell2).Value = mRowTotal.Cells.Item(mCell2).Value
                            .Cells.Item(mCell2).Tag = mRowTotal.Cells.Item(mCell2).Tag
                        Next

                        'Pintar en negrillas
                        If mRowTotal.Index = mCeldas.Filtro.RowCount - 1 Then
                            For mCell3 = 0 To mRowTotal.Cells.Count - 1
                                .Cells.Item(mCell3).Style = mRowTotal.Cells.Item(mCell3).Style
                            Next

                        End If
                    End With
                Next

                '-----*
                'Separar el grupo

                mCont = mCont + 1

                TotalHrs.Filtro.RowCount = mCont + 1
                mCeldasBoton = TotalHrs.Filtro.Rows.Item(mCont).Cells

            End If

        Next

        AppGlobals.Functions.AgregarLineaSuma(TotalHrs.Filtro, "ColumnaTexto4", _datosEmpresa.DecimalImportesVenta, mEstiloCabecera)

        Dim mAcopiar As String()

        mAcopiar = New String() {"Agrupación", "Fin"}

        AppGlobals.Functions.ProcesarColumnaSuma(TotalHrs.Filtro, mAcopiar, TotalHrs.Filtro.RowCount - 1, _
                                   "ColumnaTexto1", mMaximoFilas, Nothing)

        AppGlobals.Functions.TerminarProgreso()

    End Sub

#End Region

#Region " Validaciones "

    ''' <summary>
    ''' Closing is cancelled when the profile does not confirm the report. A report without a name
    ''' is saved before the base handler runs.
    ''' </summary>
    Protected Overrides Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If mPerfil.ConfirmarReporte() = False Then
            e.Cancel = True
            Exit Sub
        End If

        If mPerfil.NombreReporte.Length = 0 Then
            mPerfil.GuardarReporte()
        End If

        MyBase.frmDatos_FormClosing(sender, e)

    End Sub

#End Region

End Class
