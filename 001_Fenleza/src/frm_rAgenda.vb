' Builds an agenda report of workflow lines: the user picks a saved report, a grouping profile and
' a date range, and the matching lines are fetched, filtered by the selected users and sorted into
' one tab per group. Cargar runs CargarDatos, which builds the toolbar, the command lists, the
' date selector and the frmPerfilreporte object that the rest of the form reads. ObtenerDatos
' later fills the groups through TotalFiltro, which keeps every group in cltTotalesTabs keyed by
' name. Totales_Visible disposes groups, TotalColumnas adds sum lines and Pasadas copies every
' group into one combined listing. Toolbar clicks reach BotonClick, which reloads, opens, copies,
' exports or suspends the selected lines.
Imports DrataLor.Estructuras
Imports DrataLor
Public Class frm_rAgenda

    ''' <summary>
    ''' Column options list. CargarDatos fills it by hand with one entry per titled column, tagged
    ''' with that column's index, and its checked items decide which columns TotalFiltro and
    ''' ComandoUnSeleccionado show.
    ''' </summary>
    Private ccmReporteFlujoTrabajo As ocxListaComando
    ''' <summary>
    ''' Users list. ObtenerDatos shows a line only if one of its user keys is selected here, or, for
    ''' internal reports, if the line carries one particular decoded key. For read-only reports
    ''' CargarDatos loads it with the current user alone.
    ''' </summary>
    Private ccmdReporte As ocxListaComando
    ''' <summary>
    ''' La coleccion de tabs puede contener uno o mas DataGridView que contiene los datos mostrados en el panel principal
    ''' </summary>
    Private cltTotalesTabs As Collection
    ''' <summary>
    ''' Grouping profile used by the previous ObtenerDatos run; with the next two fields (start and
    ''' end date of that run) it decides whether the next run must dispose every existing group.
    ''' </summary>
    Private clgPlazoUltimo As Integer
    Private CampoUltimo As DateTime
    Private VariableUltimo As DateTime
    ''' <summary>
    ''' Administra la cargar y descarga de las fichas con las definiciones de los reportes los cuales se muestran en la lista grupo de comando correspondiente
    ''' </summary>
    Private ReporteActivo As frmPerfilreporte
    ''' <summary>
    ''' Determina el reporte que se esta mostrando
    ''' </summary>
    Private subReporte As String = "Frm_rAgenda"
    ''' <summary>
    ''' Indica el tipo de reporte que puede ser interno o Publico
    ''' </summary>
    Private clgTipoReporte As Byte = 0
    ''' <summary>
    ''' Lines whose due time lies within 29 seconds of the server time, keyed by a decoded prefix
    ''' plus the line's object index. CrearColeccionRegistros builds it at the start of ObtenerDatos
    ''' and it is set to Nothing at the end, so it exists only during that method.
    ''' </summary>
    Private lineasAgenda As Collection

    ''' <summary>
    ''' Opcion4 becomes the report type: 0 enables the unlock buttons and lines without users, 1
    ''' restricts the view to the current user, and other values get neither. ReporteActivo is
    ''' created inside CargarDatos, so the header update at the end must come after that call.
    ''' </summary>
    Public Overloads Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)

        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        clgTipoReporte = CByte(Opcion4)

        'Carga de datos
        CargarDatos(0)

        TerminarCarga(False)

        'Mostrar Guardar
        ObtenerPanelCabecera().Height = 65
        ' The header panel is made 65 pixels tall before the sidebar panel is built into it and
        ' the report name is written into one of its controls, found by a decoded name.
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)
        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), ReporteActivo.NombreReporte, 0)
    End Sub
    ''' <summary>
    ''' Fixed form name, used as the key for language texts, grid columns and toolbar buttons, and
    ''' by CambioReporte to open another instance of this same form.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "Frm_rAgenda"
        End Get
    End Property
    ''' <summary>
    ''' Content 1 puts focus on the summary grid; the save button is shown if hidden, and the base
    ''' handler runs last with the same Cancelar flag.
    ''' </summary>
    Protected Overloads Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)

        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(dgvDetallado, False)
        End Select

        If GuardarVisible.Equals(False) Then
            MostrarGuardar(True)
        End If

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub
    ''' <summary>
    ''' Builds the whole form; only opcion 0 does anything. Order matters: toolbar, moved panels,
    ''' ReporteActivo (which the command lists and date selector receive), summary columns, then
    ''' cltTotalesTabs, which must exist before TotalFiltro is called for the column template.
    ''' </summary>
    Private Sub CargarDatos(ByVal opcion As Long)

        If opcion = 0 Then

            Dim fichasActuales As objFichas.Fichas = ObtenerFichas()
            ' Adds an Aplicar entry to a copy of the tab set and writes that copy back with
            ' EstablecerFichas.
            AppGlobals.AddToolStripButtonFor(Nombre, fichasActuales, "Aplicar", 1, "Aplicar", String.Empty, 1, Nothing, Nothing, 1)
            EstablecerFichas(fichasActuales)

            'Configurar los datos requeridos para la carga de datos de las validaciones
            AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _datosEmpresa, Empresa, False)

            'Sucesos
            If tlsMenu.Items.Count = 0 Then
                ' The toolbar is built only while it is empty, so a repeated call adds no
                ' duplicate buttons; each button's name is the value BotonClick switches on.
                AppGlobals.AddToolStripSeparator(tlsMenu, StringDecoder.GetString(-943663200), String.Empty)

                'Comandos
                AppGlobals.AddToolStripButton(String.Empty, tlsMenu, "Arch", 33, "Arch", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                'Obtener Datos
                AppGlobals.AddToolStripButton(Nombre, tlsMenu, "Cargar", 2, "Cargar datos", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                'Filtros
                AppGlobals.AddToolStripSeparator(tlsMenu, "Fil", String.Empty)

                'Imprimir
                AppGlobals.AddToolStripButton(String.Empty, tlsMenu, "Imprimir", 15, "Imprimir", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                'Tablas
                AppGlobals.AddToolStripSeparator(tlsMenu, "Tabs", String.Empty)

                AppGlobals.AddReportMenuItems(tlsMenu, AddressOf BarraBotonClick, String.Empty)

                'Copiar a excel
                AppGlobals.AddToolStripButton(String.Empty, tlsMenu, "Excel", 31, "Excel", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                'Reporte
                AppGlobals.AddToolStripSeparator(tlsMenu, StringDecoder.GetString(-943587117), String.Empty)

                AppGlobals.AddToolStripButton(String.Empty, tlsMenu, "Rep", 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)

                'Abrir reporte
                AppGlobals.AddToolStripButton(String.Empty, tlsMenu, "Grabar", 34, "Guardar" & vbCrLf & "Reporte", String.Empty, 0, AddressOf BarraBotonClick, "Rep", 3)

                AppGlobals.AddToolStripSeparator(tlsMenu, StringDecoder.GetString(-943586556), "Rep")

                'Guardar
                AppGlobals.AddToolStripButton(String.Empty, tlsMenu, "GuardarComo", 6, "Guardar" & vbCrLf & "Como", String.Empty, 0, AddressOf BarraBotonClick, "Rep", 3)

                'Guardar como
                AppGlobals.AddToolStripButton(String.Empty, tlsMenu, "Borrar", 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, "Rep", 3)

                ' The unlock and suspend buttons appear only with permission 380 for the company
                ' and a report of type 0; the button named Version runs
                ' CrearDocumentoFlujoTrabajo. And evaluates both sides, so HasPermission is called
                ' for every report type.
                If LicenseManager.HasPermission("380", Empresa) And clgTipoReporte = 0 Then
                    'Desbloqueo
                    AppGlobals.AddToolStripButton(String.Empty, tlsMenu, "Desbloqueo", 23, "Desbloqueo", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 2)

                    'Suspender las lineas seleccionadas
                    AppGlobals.AddToolStripButton(Nombre, tlsMenu, "Version", 3, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, "Desbloqueo", 3)
                End If
            End If

            'Mover los tableros al panel principal
            Dim xCtrl As Integer = 0
            ' Panels whose name contains " Tablero" are moved into pnlPrincipal and hidden;
            ' ComandoBotonAplicado later finds and shows them there by name.
            While xCtrl <= Me.Controls.Count - 1
                Dim ctrlTablero As Control = Me.Controls(xCtrl)
                If TypeOf ctrlTablero Is Panel AndAlso ctrlTablero.Name.Contains(" Tablero") Then
                    ctrlTablero.BackColor = AppGlobals.ColorPalette.FondoMarco
                    ' Changing Parent removes the control from Me.Controls, so every later control
                    ' shifts down one index.
                    ctrlTablero.Parent = pnlPrincipal
                    ctrlTablero.Hide()
                    ctrlTablero.BringToFront()
                    ' Undoes the increment below so the same index is checked again. Example: the
                    ' panel at index 2 is moved, the control formerly at 3 is now at 2, and xCtrl
                    ' goes 2, 1, 2, so that control is not skipped.
                    xCtrl -= 1
                End If
                xCtrl += 1
            End While

            'Cargar explorador de perfiles
            ReporteActivo = New frmPerfilreporte
            ' Handlers are attached before Cargar and CargarReporte so that events raised while
            ' loading already reach this form; BorrarPrincipal removes the same three.
            AddHandler ReporteActivo.GeneralHabilitado, AddressOf GeneralHabilitado
            AddHandler ReporteActivo.CambiarReporte, AddressOf CambioReporte
            AddHandler ReporteActivo.Modificado, AddressOf EstadoModificado

            ReporteActivo.Cargar(subReporte, Empresa, clgTipoReporte)
            ' The form index holds the report index negated: CambioReporte opens a new window with
            ' -Indice, so report 12 arrives here as -12 and is loaded back as 12.
            ReporteActivo.CargarReporte(-Indice)

            'Iniciar el control de busqueda
            With bscFiltro
                .Cargar(True)
            End With

            ' The reports list (multiple selection) and the column options list (single
            ' selection), both bound to ReporteActivo, are kept in ccmdReporte and
            ' ccmReporteFlujoTrabajo, which the rest of the form reads.
            With cmcComandos
                .Iniciar(My.Application.Info, Empresa, Me.Name, pnlPrincipal, tltAyuda)

                'Buscar
                .AgregarComando("Buscar", 1, 100, String.Empty)

                'Reportes
                ccmdReporte = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943586492), 2, tsgTipoSeleccion.Cantidad, String.Empty, False, ReporteActivo, 100, String.Empty, False)

                'Opciones aplicadas
                ccmReporteFlujoTrabajo = .AgregarComando(AddressOf GeneralHabilitado, "Opciones aplicadas", 5, tsgTipoSeleccion.Unica, String.Empty, False, ReporteActivo, 100, String.Empty, False)

                .AgregarComando(StringDecoder.GetString(-943597642), 4, 120, String.Empty)

                ' Only the column options list raises ComandoUnSeleccionado; BorrarPrincipal
                ' removes this handler before the list is disposed.
                AddHandler ccmReporteFlujoTrabajo.UnSeleccionado, AddressOf ComandoUnSeleccionado
            End With

            'Iniciar la seleccion de fechas
            With ocxSeleccionFecha
                ' The date selector is bound to ReporteActivo and drawn in pnlConfigurarFechas;
                ' its FechaIni and FechaFin bound the query in ObtenerDatos.
                .Iniciar(My.Application.Info, Empresa, ReporteActivo, String.Empty, False)
                .Cargar(pnlConfigurarFechas)
            End With

            ' The tab is found by a decoded key, and its caption is taken from the language table
            ' for this form.
            With tabVentas.TabPages(StringDecoder.GetString(-943586056))
                .Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943586072), 1, String.Empty)
            End With

            'Columnas de la tabla de resumen
            AppGlobals.AddGridColumn(Nombre, dgvDetallado, "Descripcion", 0, 200, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Texto, 0, String.Empty)

            ' Summary grid: one row per group, with a description and a date column; TotalColumnas
            ' later adds a sum line over them.
            AppGlobals.AddGridColumn(Nombre, dgvDetallado, "Vencimiento", 1, 60, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Fecha, 0, String.Empty)

            ' Selects the radio button of the stored profile and sets whether GuardarComo is
            ' visible.
            CargaPerfil()

            'Crear el objeto que tendra los totales
            cltTotalesTabs = New Collection

            With ccmReporteFlujoTrabajo
                'Carga manual
                .IniciarCargaManual()

                ' A throwaway group supplies the column headers: every titled column becomes an
                ' option tagged with its index. Totales_Visible(True) below then disposes that
                ' group and clears the summary grid, so cltTotalesTabs starts empty.
                Dim lId As celTotalFiltro = TotalFiltro("Arch", String.Empty)
                Dim lcolColumna As DataGridViewColumn
                Dim lTextoColumna As String

                'Recorrer la lista de columnas
                For Each lcolColumna In lId.Filtro.Columns

                    'Obtener el cabecero de la columna
                    lTextoColumna = lcolColumna.HeaderText

                    ' Untitled columns get no option, so the user cannot toggle them;
                    ' ComandoUnSeleccionado later receives the index stored here.
                    If lTextoColumna.Length > 0 Then
                        'Agregar la nueva columna
                        .AgregarElementoManual(lcolColumna.Index, lTextoColumna, 0)
                    End If
                Next

                Totales_Visible(True)

                .TerminarCargaManual()
            End With

            'Ocultar la configuracion
            OcultarConfig()

            'Si es solo lectura
            If clgTipoReporte = 1 Then
                ' Read-only reports hide the reports command and preload the users list with the
                ' current user only, so the user filter in ObtenerDatos can match no one else.
                cmcComandos.BotonMostrado(StringDecoder.GetString(-943586492), False)

                'Marcar al usuario
                With ccmdReporte
                    .IniciarCargaManual()

                    .AgregarElementoManual(LicenseManager.CurrentUser.ID, LicenseManager.CurrentUser.Nombre, 0)

                    .TerminarCargaManual()
                End With

            End If

            'Agregar los eventos del filtro
            ReporteActivo.AgregarEventos(pnlReportePerfil)

            ReporteActivo.EstadoGuardar(False)

        End If
    End Sub

    ''' <summary>
    ''' Runs after the active report changes: the three report-bound controls reload their stored
    ''' selections, then the profile radio buttons are set again.
    ''' </summary>
    Private Sub ActualizarComandos()
        ccmdReporte.Recargar()
        ccmReporteFlujoTrabajo.Recargar()
        ocxSeleccionFecha.Recargar()

        CargaPerfil()
    End Sub

    ''' <summary>
    ''' Actualiza el panel de criterios
    ''' </summary>
    Private Sub CargaPerfil()

        For Each ctrl As Control In pnlReportePerfil.Controls
            If TypeOf ctrl Is RadioButton Then
                ' The stored Perfil value (default 1) is compared with each radio button's Tag; a
                ' Tag that is not numeric makes CInt throw.
                If CInt(ReporteActivo.LeerValor("Perfil", 1)) = CInt(ctrl.Tag) Then
                    CType(ctrl, RadioButton).Checked = True
                End If
            End If
        Next
        'El reporte no puede ser modificado si proviene como una entrada estandar
        AppGlobals.Functions.BotonVisible(tlsMenu, "GuardarComo", Not ReporteActivo.ModoLectura, False)

    End Sub

    ''' <summary>
    ''' The IsDisposed guard keeps the handlers below away from released controls; the base class
    ''' handles the button name before this form does.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed = True Then
            Exit Sub
        End If

        MyBase.BotonClick(mNombre, IndiceContenido)

        Select Case mNombre
            Case "Imprimir"
                ' The button named Imprimir runs ObtenerDatos, the full data load.
                ObtenerDatos()

            Case "Cargar"
                ' Cargar opens the selected line only when the visible tab holds a grid tagged 1,
                ' as TotalFiltro(True) checks.
                If TotalFiltro(True) IsNot Nothing Then
                    CargarNuevoReporte(TotalFiltro(True))
                End If

            ' The three decoded cases copy the visible grid with CopiarListado, each with a
            ' different pair of flags; TotalFiltro(False) returns the grid of any kind.
            Case StringDecoder.GetString(-943617441)
                If TotalFiltro(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(TotalFiltro(False), True, True)
                End If

            Case StringDecoder.GetString(-943617426)
                If TotalFiltro(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(TotalFiltro(False), False, False)
                End If

            Case StringDecoder.GetString(-943617411)
                If TotalFiltro(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(TotalFiltro(False), False, True)
                End If

            Case "Excel"
                If TotalFiltro(False) IsNot Nothing Then
                    CopiarExcel(TotalFiltro(False))
                End If
            Case "Arch"
                ' Arch switches back to the first tab.
                tabVentas.SelectedTab = tabVentas.TabPages(0)
            Case "Grabar"

                ' Grabar opens a stored report, GuardarComo saves the current one, and Borrar
                ' calls GuardarComo on ReporteActivo with True; the button names differ from the
                ' methods they run.
                ReporteActivo.AbrirReporte(Me)

            Case "GuardarComo"

                ReporteActivo.GuardarReporte()

            Case "Borrar"

                ReporteActivo.GuardarComo(Me, True)

            Case "Version"

                CrearDocumentoFlujoTrabajo()
        End Select
    End Sub

    ''' <summary>
    ''' Shared by the summary grid and every group grid, since TotalFiltro wires the same handler.
    ''' The header row has index -1 and is ignored. The grid read is the one in the selected tab,
    ''' not the sender.
    ''' </summary>
    Private Sub ComandoCellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDetallado.CellDoubleClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        ' Grids tagged 1 hold agenda lines, so the line is opened; otherwise the row Tag is a
        ' group key and that group's tab is brought up.
        If CByte(TotalFiltro(False).Tag) = 1 Then
            CargarNuevoReporte(TotalFiltro(False))
        Else
            ' The key must equal the collection key TotalFiltro stored, with spaces already turned
            ' into underscores; an unknown key makes the Collection lookup throw. An empty key is
            ' ignored.
            Dim con As Object = CStr(dgvDetallado.Rows(e.RowIndex).Tag)
            'Validar si hay un item seleccionado
            If con IsNot Nothing Then
                Dim clv As String = CStr(con)
                If clv.Length = 0 Then Exit Sub

                'Cargar el tab
                tabVentas.SelectedTab = CType(cltTotalesTabs(clv), celTotalFiltro).Tab
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the selected line like a double-click; SuppressKeyPress stops the grid's own
    ''' Enter handling, which would move the selection to the next row.
    ''' </summary>
    Private Sub ComandoKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvDetallado.KeyDown

        'Enter
        Select Case e.KeyCode
            Case Keys.Enter

                If TotalFiltro(True) IsNot Nothing Then
                    CargarNuevoReporte(TotalFiltro(True))
                End If

                e.SuppressKeyPress = True

        End Select
    End Sub
    ''' <summary>
    ''' Skipped when the form never finished loading. Handlers are removed before each object is
    ''' disposed, groups are disposed through Totales_Visible(True), and the base class runs last.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()

        If Cargado.Equals(False) Then
            Exit Sub
        End If

        With ReporteActivo
            .QuitarEventos(pnlReportePerfil)

            RemoveHandler .GeneralHabilitado, AddressOf GeneralHabilitado
            RemoveHandler .CambiarReporte, AddressOf CambioReporte
            RemoveHandler .Modificado, AddressOf EstadoModificado
            .Dispose()
        End With

        'Quitar los eventos agregados en la lista
        RemoveHandler ccmReporteFlujoTrabajo.UnSeleccionado, AddressOf ComandoUnSeleccionado

        'Borrar los totales
        Totales_Visible(True)

        ccmdReporte.Dispose()
        ccmReporteFlujoTrabajo.Dispose()
        ccmdReporte = Nothing
        ccmReporteFlujoTrabajo = Nothing
        MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' Shows the panel named " Tablero" plus the command name at the position cmcComandos computes
    ''' for its width. Find searches only the direct children of pnlPrincipal, where CargarDatos
    ''' moved the panels.
    ''' </summary>
    Private Sub ComandoBotonAplicado(ByVal mNombre As String) Handles cmcComandos.BotonAplicado
        Dim ctlTablero As Control = pnlPrincipal.Controls.Find(" Tablero" & mNombre, False)(0)
        ctlTablero.Select()
        Dim ptPosicion As Point = cmcComandos.Posicion(mNombre, ctlTablero.Width)
        If ctlTablero IsNot Nothing Then
            ctlTablero.Location = ptPosicion
            ctlTablero.Show()
            ctlTablero.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Escape hides every panel and clears the remembered command; returning True marks the key as
    ''' handled, so the base class does not see it. Every other key goes to the base.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata

            Case Keys.Escape
                OcultarTableros(True)

                Return True

        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    Private Sub ComandoOcultarTodo() Handles cmcComandos.OcultarTodo

        ' Unlike Escape, this hides the panels but keeps cmcComandos.UltimoMostrado.
        OcultarTableros(False)
    End Sub

    ''' <summary>
    ''' Oculta todas las capas del panel principal
    ''' </summary>
    ''' <param name="mLimpiar">Indica si se olvida el ultimo comando mostrado</param>
    Private Sub OcultarTableros(ByVal mLimpiar As Boolean)
        'Recorrer los controles en el panel principal
        For Each Ctrl As System.Windows.Forms.Control In pnlPrincipal.Controls
            ' Only panels with " Tablero" in their name are hidden; grids and other controls in
            ' pnlPrincipal stay visible.
            If TypeOf Ctrl Is Panel Then
                If Ctrl.Name.Contains(" Tablero") Then
                    Ctrl.Hide()
                End If
            End If
        Next

        If mLimpiar Then
            cmcComandos.UltimoMostrado = String.Empty
        End If

    End Sub

    ''' <summary>
    ''' Obtiene las lineas de la agenda y las agrupa de acuerdo al perfil seleccionado
    ''' </summary>
    Private Sub ObtenerDatos()
        ' Reload sequence: read the criteria, drop or reset groups, build the short-window line
        ' collection, load user names, run the query, place each shown line in its group, prune
        ' empty groups, add sum lines and, for grouping profiles, build the combined listing.
        OcultarTableros(True)

        ' Perfil selects the grouping: 1 one group, 2 object type, 3 type detail, 4 due day, 5 due
        ' month, 6 all users of a line, 7 the first user found in lineasAgenda, 8 a column value
        ' plus description.
        Dim lintPerfil As Integer = CInt(ReporteActivo.LeerValor("Perfil", 1))
        Dim lfchServidor As DateTime = AppGlobals.Connection.HoraServidor()
        ' Status texts 13 to 16. A line's status value v is shown as entry v-1, so values 1 to 4
        ' are expected. Example: status 3 shows text 15.
        Dim lstrEstados As String() = {AppGlobals.Languages.MensajePantallaReferencia(Nombre, "dgvDatos", 13, String.Empty),
                                       AppGlobals.Languages.MensajePantallaReferencia(Nombre, "dgvDatos", 14, String.Empty),
                                       AppGlobals.Languages.MensajePantallaReferencia(Nombre, "dgvDatos", 15, String.Empty),
                                       AppGlobals.Languages.MensajePantallaReferencia(Nombre, "dgvDatos", 16, String.Empty)}

        Dim lfchInicial As DateTime = ocxSeleccionFecha.FechaIni
        Dim lfchFinal As DateTime = ocxSeleccionFecha.FechaFin

        'Nombres de los flujos de trabajo
        Dim lstrFlujos(15) As String
        ' Names for workflow types 1 to 15, with index 0 left empty; workflow documents use them
        ' as their type detail.
        For lbytFlujo As Byte = 1 To 15
            lstrFlujos(lbytFlujo) = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, CType(lbytFlujo, flFlujoTrabajo))
        Next

        'Si cambiaron los criterios se eliminan los totales anteriores
        If clgPlazoUltimo <> lintPerfil Or lfchInicial <> CampoUltimo Or lfchFinal <> VariableUltimo Then
            ' Changed criteria dispose every group and clear the summary grid. With unchanged
            ' criteria the groups are kept and reset by LimpiarRegistros, so their tabs persist
            ' between reloads.
            Totales_Visible(True)
        End If

        clgPlazoUltimo = lintPerfil
        CampoUltimo = lfchInicial
        VariableUltimo = lfchFinal

        LimpiarRegistros()

        ' Grouping profiles get the combined group created or revived before any line group;
        ' Pasadas refills it later.
        If lintPerfil <> 1 Then
            TotalFiltro(StringDecoder.GetString(-943586312), AppGlobals.Variables.MostrarSistema("Nombre", 54))
        End If

        ' A new collection on each run; CrearColeccionRegistros fills it with the lines due within
        ' 29 seconds of the server time.
        lineasAgenda = New Collection
        CrearColeccionRegistros(lfchServidor)

        ' User names: the name column is decoded in place, and a decoded suffix is added when the
        ' flag column is 0. The responsible lookups below read these edited values.
        Dim ldatNombres As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943585176), True)
        Dim lstrNombres(-1) As String

        For Each lrwNombre As DataRow In ldatNombres.Rows
            If CByte(lrwNombre(StringDecoder.GetString(-943696601))) = 0 Then
                lrwNombre(StringDecoder.GetString(-943717850)) = LicenseManager.DecodeCipherText(CStr(lrwNombre(StringDecoder.GetString(-943717850)))) & StringDecoder.GetString(-943585151)
            Else
                lrwNombre(StringDecoder.GetString(-943717850)) = LicenseManager.DecodeCipherText(CStr(lrwNombre(StringDecoder.GetString(-943717850))))
            End If
            ' The array grows by one per row, so after n rows it holds exactly n names.
            ReDim Preserve lstrNombres(lstrNombres.Length)
            lstrNombres(lstrNombres.Length - 1) = CStr(lrwNombre(StringDecoder.GetString(-943717850)))
        Next

        ' The sorted names are used only by profiles 6 and 7.
        Array.Sort(lstrNombres)

        Select Case lintPerfil
            Case 6, 7
                ' Profiles 6 and 7 create one group per user in alphabetical order, so
                ' cltTotalesTabs and the combined listing follow that order. Revisado is cleared
                ' so a user group that gets no line is disposed after the loop.
                For Each lstrNombre As String In lstrNombres
                    Dim lcelNombre As celTotalFiltro = TotalFiltro(lstrNombre, lstrNombre)
                    lcelNombre.Revisado = False
                Next
        End Select

        ' The ordering text is built from decoded pieces; profiles 2, 3 and 8 add an extra piece,
        ' and a final Replace rewrites one decoded part.
        Dim lstrOrden As String = StringDecoder.GetString(-943586752)
        Select Case lintPerfil
            Case 2
                lstrOrden &= StringDecoder.GetString(-943585133)
            Case 3
                lstrOrden &= StringDecoder.GetString(-943584154)
            Case 8
                lstrOrden &= StringDecoder.GetString(-943586685)
        End Select
        lstrOrden &= StringDecoder.GetString(-943585116)
        lstrOrden = lstrOrden.Replace(StringDecoder.GetString(-943583879), StringDecoder.GetString(-943586752))

        Dim lstrFiltro As String = StringDecoder.GetString(-943583864)
        lstrFiltro = lstrFiltro.Replace(StringDecoder.GetString(-943584167), StringDecoder.GetString(-943584149))
        ' If the Replace left the filter text unchanged, the filter is dropped and the query
        ' carries no extra condition.
        If lstrFiltro = StringDecoder.GetString(-943583864) Then
            lstrFiltro = String.Empty
        End If

        ' The query embeds the start and end dates formatted by FechaMySQL and the company number,
        ' then the filter and ordering text.
        Dim lstrConsulta As String = StringDecoder.GetString(-943585102) & AppGlobals.Functions.FechaMySQL(lfchInicial, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(lfchFinal, True) & StringDecoder.GetString(-943584325) & CStr(Empresa) & StringDecoder.GetString(-943718069) & lstrFiltro & lstrOrden

        ' Layout is suspended on the summary grid and the existing groups during the load;
        ' ModoAjustar(2) resumes it at the end.
        ModoAjustar(1)
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm())
        AppGlobals.Functions.Avanzar()
        AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583660))

        Using ldatLineas As DataTable = AppGlobals.Connection.Consultar(lstrConsulta, True)
            AppGlobals.Functions.TerminarProgreso()
            ' The second progress run counts blocks of 200 rows. Example: 1050 rows give Int(5.25)
            ' = 5 steps, and Avanzar fires at rows 200, 400, 600, 800 and 1000.
            AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(ldatLineas.Rows.Count / 200)), Me.FindForm())
            AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583621))

            Dim lintConteo As Integer = 0
            For Each lrwLinea As DataRow In ldatLineas.Rows
                lintConteo += 1
                If lintConteo Mod 200 = 0 Then
                    AppGlobals.Functions.Avanzar()
                End If

                Dim lcelGrupo As celTotalFiltro = Nothing
                Dim lstrDescripcion As String = LicenseManager.DecodeCipherText(CStr(lrwLinea(StringDecoder.GetString(-943673070))))
                Dim lstrTipo As String = AppGlobals.Variables.MostrarTipoObjeto(CLng(lrwLinea(StringDecoder.GetString(-943714819))))
                Dim lstrTipoDetalle As String = String.Empty
                ' The object type decides the two type texts. Workflow documents take the workflow
                ' name as detail, or the element's type name when that name is empty. Planning
                ' objects are shown under the planning type with their own type as detail. Every
                ' other type uses its own type as detail.
                Dim ltpoObjeto As dcTipoObjeto = CInt(lrwLinea(StringDecoder.GetString(-943717029)))

                Select Case ltpoObjeto
                    Case dcTipoObjeto.DocumentoFlujoTrabajo, dcTipoObjeto.DocumentoFlujoTrabajoModelo
                        lstrTipoDetalle = lstrFlujos(AppGlobals.Variables.TipoObjeto_FlujoTrabajo(CInt(lrwLinea(StringDecoder.GetString(-943714825)))))
                        If String.IsNullOrEmpty(lstrTipoDetalle) Then
                            lstrTipoDetalle = AppGlobals.Variables.MostrarTipoObjeto(CLng(lrwLinea(StringDecoder.GetString(-943714825))))
                        End If
                    Case dcTipoObjeto.Planeacion_De_Objetos_Desglose, dcTipoObjeto.Planeacion_De_Objetos
                        lstrTipo = AppGlobals.Variables.MostrarTipoObjeto(dcTipoObjeto.Planeacion)
                        lstrTipoDetalle = AppGlobals.Variables.MostrarTipoObjeto(CLng(lrwLinea(StringDecoder.GetString(-943717029))))
                    Case Else
                        lstrTipoDetalle = AppGlobals.Variables.MostrarTipoObjeto(CLng(lrwLinea(StringDecoder.GetString(-943717029))))
                End Select

                Dim lstrResponsables As String = String.Empty
                Dim lstrResponsable As String = String.Empty
                Dim lfchVencimiento As DateTime = CDate(lrwLinea(StringDecoder.GetString(-943716409)))
                ' The user key column is split into tokens on a decoded separator.
                Dim lstrClaves As String() = Split(CStr(lrwLinea(StringDecoder.GetString(-943718184))), StringDecoder.GetString(-943715399))
                Dim lbolMostrar As Boolean = False

                For Each lstrClave As String In lstrClaves
                    ' A token counts only if it is non-empty, differs from one decoded marker and
                    ' contains another; both markers are then stripped. A value equal to a third
                    ' decoded value marks a line without users, shown only in internal reports.
                    ' Any other value must be a numeric user id, or CLng throws.
                    If lstrClave.Length > 0 And lstrClave <> StringDecoder.GetString(-943689454) And lstrClave.Contains(StringDecoder.GetString(-943683999)) Then
                        lstrClave = lstrClave.Replace(StringDecoder.GetString(-943683999), String.Empty).Replace(StringDecoder.GetString(-943689454), String.Empty)
                        If lstrClave <> StringDecoder.GetString(-943711661) Then
                            ' A line is shown if any one of its users is selected in the users
                            ' list.
                            If ccmdReporte.Seleccionado(CLng(lstrClave)) Then
                                lbolMostrar = True
                            End If
                            ' lstrResponsable keeps only the first user present in lineasAgenda.
                            ' The id must exist in ldatNombres, since element (0) of an empty
                            ' Select result throws.
                            If lineasAgenda.Contains(StringDecoder.GetString(-943694192) & lstrClave) And lstrResponsable.Length = 0 Then
                                lstrResponsable = CStr(ldatNombres.Select(StringDecoder.GetString(-943692633) & lstrClave)(0)(StringDecoder.GetString(-943717850)))
                            End If
                            ' The names of all users are joined with a decoded separator into
                            ' lstrResponsables, whether or not the line is shown.
                            If lstrResponsables.Length > 0 Then
                                lstrResponsables &= StringDecoder.GetString(-943707007)
                            End If
                            lstrResponsables &= CStr(ldatNombres.Select(StringDecoder.GetString(-943692633) & lstrClave)(0)(StringDecoder.GetString(-943717850)))
                        ElseIf clgTipoReporte = 0 Then
                            lbolMostrar = True
                        End If
                    End If
                Next

                ' Each shown line goes into the group named by the profile; TotalFiltro creates a
                ' missing group and marks it as revised.
                If lbolMostrar Then
                    Select Case lintPerfil
                        Case 1
                            lcelGrupo = TotalFiltro("Descripcion", AppGlobals.Variables.MostrarSistema("Nombre", 36))
                        Case 2
                            lcelGrupo = TotalFiltro(lstrTipo, lstrTipo)
                        Case 3
                            lcelGrupo = TotalFiltro(lstrTipoDetalle, lstrTipoDetalle)
                        Case 4
                            ' Profile 4 keys by the numeric date and titles by the long date, so
                            ' each day is one group.
                            lcelGrupo = TotalFiltro(AppGlobals.Functions.Formato(lfchVencimiento, tvTipoCampo.FechaNumerica, 0, True, False), AppGlobals.Functions.Formato(lfchVencimiento, tvTipoCampo.FechaLarga, 0, True, False))
                        Case 5
                            ' Profile 5 joins month and year without padding: month 3 gives "3"
                            ' followed by the four-digit year, and month 11 gives "11" followed by
                            ' it. The title uses a decoded format.
                            lcelGrupo = TotalFiltro(CStr(lfchVencimiento.Month) & CStr(lfchVencimiento.Year), Format(lfchVencimiento, StringDecoder.GetString(-943583559)))
                        Case 6
                            lcelGrupo = TotalFiltro(lstrResponsables, lstrResponsables)
                        Case 7
                            lcelGrupo = TotalFiltro(lstrResponsable, lstrResponsable)
                        Case 8
                            ' Profile 8 keys by the column value joined directly to the
                            ' description, and titles by the same two parts with a decoded
                            ' separator between them.
                            lcelGrupo = TotalFiltro(CStr(lrwLinea(StringDecoder.GetString(-943697091))) & lstrDescripcion, CStr(lrwLinea(StringDecoder.GetString(-943697091))) & StringDecoder.GetString(-943711179) & lstrDescripcion)
                    End Select

                    With lcelGrupo
                        ' Raising RowCount appends a blank row, which is then taken as the last
                        ' row and filled.
                        .Filtro.RowCount += 1
                        Dim lrenNuevo As DataGridViewRow = .Filtro.Rows(.Filtro.Rows.Count - 1)
                        With lrenNuevo.Cells
                            .Item(StringDecoder.GetString(-943673070)).Value = lstrDescripcion
                            ' The description cell's Tag keeps an id from the line; the next cell
                            ' is tagged 1 and holds the raw column value.
                            .Item(StringDecoder.GetString(-943673070)).Tag = CLng(lrwLinea(StringDecoder.GetString(-943616018)))
                            .Item(StringDecoder.GetString(-943697091)).Tag = 1
                            .Item(StringDecoder.GetString(-943697091)).Value = lrwLinea(StringDecoder.GetString(-943697091))
                            .Item(StringDecoder.GetString(-943584306)).Value = lstrResponsables
                            .Item(StringDecoder.GetString(-943584280)).Value = lstrResponsable
                            .Item(StringDecoder.GetString(-943626180)).Value = lstrTipo
                            .Item(StringDecoder.GetString(-943584259)).Value = lstrTipoDetalle
                            .Item(StringDecoder.GetString(-943705958)).Value = CStr(lrwLinea(StringDecoder.GetString(-943714839)))
                            .Item(StringDecoder.GetString(-943705962)).Value = lfchVencimiento
                            ' The status value minus one indexes lstrEstados, so a value of 0 or
                            ' above 4 falls outside the array.
                            .Item(StringDecoder.GetString(-943584763)).Value = lstrEstados(CByte(lrwLinea(StringDecoder.GetString(-943717442))) - 1)
                        End With
                        With .Linea.Cells
                            ' The group's row in the summary grid counts its lines; an unset cell
                            ' converts to 0, so the first line makes it 1.
                            .Item(StringDecoder.GetString(-943711212)).Value = CInt(.Item(StringDecoder.GetString(-943711212)).Value) + 1
                        End With
                        ' The row Tag holds the line index that CrearDocumentoFlujoTrabajo reads
                        ' back when suspending.
                        .Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(lrwLinea(StringDecoder.GetString(-943717056)))
                    End With
                End If
            Next
        End Using

        AppGlobals.Functions.TerminarProgreso()

        'Los grupos sin renglones se eliminan
        For Each lcelRevisar As celTotalFiltro In cltTotalesTabs
            ' Groups left without rows are flagged here and then disposed by
            ' Totales_Visible(False).
            If lcelRevisar.Filtro.RowCount = 0 Then
                lcelRevisar.Revisado = False
            End If
        Next

        Totales_Visible(False)
        ' Sum lines are added after pruning and before Pasadas, which copies each group's last row
        ' with its style as that group's total.
        TotalColumnas()
        If lintPerfil <> 1 Then
            Pasadas()
        End If

        ' Both lookups are released; lineasAgenda is Nothing again until the next run.
        ldatNombres.Dispose()
        ldatNombres = Nothing
        lineasAgenda.Clear()
        lineasAgenda = Nothing
        ModoAjustar(2)
    End Sub

    ''' <summary>
    ''' Moves the selection in the visible line grid one row up (1) or down (2) and opens the newly
    ''' selected line. canceled is True on entry and becomes False only after a line was opened; no
    ''' grid, no selection, or a move past either end leaves it True.
    ''' </summary>
    Private Sub CargaPerfil(ByVal opcion As Byte, ByRef canceled As Boolean)
        canceled = True

        'Si no hay tabla no se puede cambiar
        If TotalFiltro(True) Is Nothing Then
            Exit Sub
        End If

        'Si no hay ningun renglon seleccionado no aplicara cambio
        If TotalFiltro(True).SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' Plazo is the first selected row, so with multiple selection only that row moves. Any
        ' opcion other than 1 or 2 keeps Plazo, and the same row is selected and opened again.
        Dim Plazo As Integer = TotalFiltro(True).SelectedRows(0).Index

        ' opcion 1 moves up one row and 2 moves down one row. At the first or last row the
        ' selection stays and canceled stays True.
        Select Case opcion
            Case 1
                'Obtener el indice un renglon hacia arriba
                If Plazo - 1 < 0 Then
                    Exit Sub
                End If
                Plazo -= 1
            Case 2
                ' Example: 5 rows with row 4 selected and opcion 2: 4 + 1 > 4, so nothing changes.
                If Plazo + 1 > TotalFiltro(True).RowCount - 1 Then
                    Exit Sub
                End If

                Plazo += 1

        End Select

        'Quitar cualquier seleccion previa
        TotalFiltro(True).SelectedRows(0).Selected = False
        'Seleccionar el renglon anterior o siguiente
        TotalFiltro(True).Rows.Item(Plazo).Selected = True

        CargarNuevoReporte(TotalFiltro(True))

        canceled = False
    End Sub
    ''' <summary>
    ''' Opens the object behind the selected line. The id from ItemID is looked up again in the
    ''' database; 0 or no row does nothing. Status 2 lines, service contracts and sales orders only
    ''' show a message, activities open their form directly, and everything else goes through
    ''' CheckObjectAccess.
    ''' </summary>
    Private Sub CargarNuevoReporte(ByVal Filtro As DataGridView)
        Dim lId As Long = AppGlobals.Functions.ItemID(Filtro)

        If lId = 0 Then
            Exit Sub
        End If

        Using ldatConsulta As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943584727) & CStr(lId), True)

            If ldatConsulta.Rows.Count.Equals(0) Then
                Exit Sub
            End If

            Dim ldatRow As DataRow = ldatConsulta.Rows(0)
            Dim lindObjeto As Long = CLng(ldatRow(StringDecoder.GetString(-943717296)))
            Dim ltpoObjeto As dcTipoObjeto = CInt(ldatRow(StringDecoder.GetString(-943717029)))

            If CByte(ldatRow(StringDecoder.GetString(-943717442))) = 2 Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 2, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub
            End If

            Select Case ltpoObjeto

                Case dcTipoObjeto.Actividad

                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), Empresa, CLng(ldatRow(StringDecoder.GetString(-943685348))), 2, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                    Exit Sub

                Case dcTipoObjeto.DocumentoFlujoTrabajo

                    Dim ltpoElemento As dcTipoObjeto = CInt(ldatRow(StringDecoder.GetString(-943714825)))
                    ' Workflow documents whose element type is fmtDocumentoFlujoTrabajo open only
                    ' if a count query, built with the object index and the number 9, returns a
                    ' non-zero total; otherwise message 1 is shown.
                    If ltpoElemento = dcTipoObjeto.fmtDocumentoFlujoTrabajo Then
                        Using ldatCantidad As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943584682) & CStr(lindObjeto) & StringDecoder.GetString(-943669785) & CStr(9) & StringDecoder.GetString(-943708855), True)
                            If CLng(ldatCantidad.Rows(0)(StringDecoder.GetString(-943711212))) = 0 Then

                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 1, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                Exit Sub

                            End If
                        End Using
                    End If
                Case dcTipoObjeto.Contrato_De_Servicio, dcTipoObjeto.Orden_De_Venta

                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 3, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Exit Sub
            End Select

            ' Other workflow documents and the remaining types reach this call with the line id,
            ' the type and the object index.
            AppGlobals.CheckObjectAccess(Empresa, lId, ltpoObjeto, lindObjeto, True)

        End Using
    End Sub

    ''' <summary>
    ''' Elimina los totales que ya no se muestran
    ''' </summary>
    ''' <param name="mVisible">Indica si se eliminan todos los totales</param>
    Private Sub Totales_Visible(ByVal mVisible As Boolean)

        ' Collection is 1-based and Remove shifts later items down, so i steps back after each
        ' removal. Example: with 3 groups and group 2 removed, i goes 2, 1, 2, and the former
        ' group 3 is checked next.
        Dim i As Integer = 1

        While i <= cltTotalesTabs.Count

            With CType(cltTotalesTabs.Item(i), celTotalFiltro)

                ' mVisible True removes every group; False removes only those with Revisado False.
                ' Handlers are detached before Dispose because TotalFiltro attached them.
                If .Revisado = False Or mVisible Then

                    RemoveHandler .Filtro.CellDoubleClick, AddressOf ComandoCellDoubleClick
                    RemoveHandler .Filtro.KeyDown, AddressOf ComandoKeyDown

                    .Dispose()

                    cltTotalesTabs.Remove(i)

                    'Corregir i
                    i -= 1

                End If
            End With
            i += 1
        End While
        If mVisible Then

            ' The full reset also clears the summary grid, whose rows describe the groups just
            ' removed.
            cltTotalesTabs.Clear()

            dgvDetallado.Rows.Clear()

        End If

        'Liberar objetos almacenados de memoria cache
        AppGlobals.Functions.LimpiarMemoria()

    End Sub

    ''' <summary>
    ''' Obtiene o crea la agrupacion de datos con el nombre indicado
    ''' </summary>
    ''' <param name="NombreTotal">El nombre de la agrupacion de datos</param>
    ''' <param name="nombreColumna">El nombre de la columna que tendra el total</param>
    ''' <returns>Los datos almacenados en el control</returns>
    Private Function TotalFiltro(ByVal NombreTotal As String, ByVal nombreColumna As String) As celTotalFiltro

        ' Empty names fall back to system name 40, so lines without a type or without users share
        ' one group.
        If NombreTotal.Length = 0 Then
            NombreTotal = AppGlobals.Variables.MostrarSistema("Nombre", 40)
        End If
        If nombreColumna.Length = 0 Then
            nombreColumna = AppGlobals.Variables.MostrarSistema("Nombre", 40)
        End If
        ' Spaces become underscores in the collection key only; nombreColumna keeps them. Example:
        ' "Orden de venta" and "Orden_de_venta" map to the same key and share one group.
        NombreTotal = NombreTotal.Replace(" "c, "_"c)

        Dim lId As celTotalFiltro

        If cltTotalesTabs.Contains(NombreTotal.Replace(" "c, "_"c)) = False Then

            'Si la coleccion no contiene el nombre del grupo se debera de agregar
            lId = New celTotalFiltro(tabVentas, dgvDetallado, NombreTotal, nombreColumna, -1)

            ' A new group gets its own grid in tabVentas, linked to the summary grid; the grid is
            ' named dgvDatos, the name ObtenerDatos uses to read the status texts.
            With lId

                .Filtro.Name = "dgvDatos"
                .Filtro.MultiSelect = True

                'Columnas
                AppGlobals.AddGridColumn(Nombre, .Filtro, "cabEmpleado", 9, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                ' The column order fixes the cell indexes that Pasadas copies and that the column
                ' options toggle by index.
                AppGlobals.AddGridColumn(Nombre, .Filtro, "cabDescripcion", 2, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "cabIndiceObjeto", 6, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "cabTipoObjeto", 11, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "cabEstatus", 7, 180, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "cabTipoFlujoTrabajo", 12, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "cabVencimiento", 5, 120, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.HoraMostrandoMinutos, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "cabOrigen", 8, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "cabNumeroDocumentoFlujoTrabajo", 3, 300, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)

                'Agregar los eventos del nuevo datagridview
                AddHandler .Filtro.CellDoubleClick, AddressOf ComandoCellDoubleClick
                ' The same handlers serve the summary grid and every group grid; Totales_Visible
                ' detaches them.
                AddHandler .Filtro.KeyDown, AddressOf ComandoKeyDown

                'Ocultar las columnas que no se muestran
                For Each ColumnaFlujoTrabajo As DataGridViewColumn In .Filtro.Columns
                    ' Columns whose Tag is -1 stay hidden; the sync below cannot show them either,
                    ' since it also requires a Tag above -1.
                    If CInt(ColumnaFlujoTrabajo.Tag) = -1 Then
                        ColumnaFlujoTrabajo.Visible = False
                    End If
                Next

                Dim itmAplicado As ListViewItem
                'Sincronizar con las opciones aplicadas
                For Each itmAplicado In ccmReporteFlujoTrabajo.Lista.Items
                    ' Each option's Tag is a column index; the column is visible only when the
                    ' option is checked, using the list as it stands when the group is created.
                    .Filtro.Columns.Item(CInt(itmAplicado.Tag)).Visible = itmAplicado.Checked And CInt(.Filtro.Columns.Item(CInt(itmAplicado.Tag)).Tag) > -1
                Next

            End With

            cltTotalesTabs.Add(lId, NombreTotal)

        Else
            'Recuperar el elemento de la coleccion
            lId = CType(cltTotalesTabs.Item(NombreTotal), celTotalFiltro)

        End If

        ' Every call, for a new or an existing group, marks the group as revised so ObtenerDatos
        ' keeps it.
        lId.Revisado = True

        Return lId
    End Function
    ''' <summary>
    ''' Obtiene la tabla de la pestaña que esta visible
    ''' </summary>
    ''' <returns>Datos de la pestaña</returns>
    Private Function TotalFiltro(ByVal bAccesoDirecto As Boolean) As DataGridView

        ' A tab with no controls gives Nothing.
        If tabVentas.SelectedTab.Controls.Count = 0 Then
            Return Nothing
        End If

        ' The first control of the selected tab is cast to DataGridView, so each tab must hold its
        ' grid first. With bAccesoDirecto True only a grid tagged 1, a line grid, is returned;
        ' with False any grid is.
        Dim pnlFiltro As Control = tabVentas.SelectedTab.Controls.Item(0)

        'La etiqueta nos sirve como indice para los filtros
        If CByte(CType(pnlFiltro, DataGridView).Tag) = 1 Or bAccesoDirecto = False Then
            Return CType(pnlFiltro, DataGridView)
        End If

        Return Nothing
    End Function
    ''' <summary>
    ''' Mode 1 suspends layout on the summary grid and every group grid, and any other value resumes
    ''' it; calls are meant to come in pairs around a bulk update.
    ''' </summary>
    Private Sub ModoAjustar(ByVal mModo As Byte)
        Dim lclsColumna As celTotalFiltro

        'Mantener suspendido el dibujo hasta que se termina la actualizacion de datos
        If mModo = 1 Then
            dgvDetallado.SuspendLayout()
        Else
            dgvDetallado.ResumeLayout()
        End If

        For Each lclsColumna In cltTotalesTabs
            If mModo = 1 Then
                lclsColumna.Filtro.SuspendLayout()
            Else

                lclsColumna.Filtro.ResumeLayout()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds a sum line to the summary grid, comparing on the Vencimiento column, and to every group
    ''' grid except the combined one, which Pasadas totals itself.
    ''' </summary>
    Private Sub TotalColumnas()
        'Configurar totales
        AppGlobals.Functions.AgregarLineaSuma(dgvDetallado, "Descripcion", 0)

        Dim cComparacion(0) As String
        cComparacion(0) = "Vencimiento"

        ' RowCount - 1 is passed as the index of the sum line just added.
        AppGlobals.Functions.ProcesarColumnaSuma(dgvDetallado, cComparacion, dgvDetallado.RowCount - 1, "Descripcion", 0, Nothing)

        Dim clsColumna As celTotalFiltro

        For Each clsColumna In cltTotalesTabs
            If clsColumna.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                'Configurar totales
                AppGlobals.Functions.AgregarLineaSuma(clsColumna.Filtro, "cabDescripcion", 0)

                Dim cComparacion1(-1) As String
                AppGlobals.Functions.ProcesarColumnaSuma(clsColumna.Filtro, cComparacion1, clsColumna.Filtro.RowCount - 1, "cabEmpleado", 0, Nothing)
            End If

        Next

    End Sub
    ''' <summary>
    ''' Exports the given grid through GridPrinter under a title built from the report name, form
    ''' text, date range and tab caption; the grid's parent must be a TabPage or the CType throws.
    ''' </summary>
    Private Sub CopiarExcel(ByVal Filtro As DataGridView)

        'Obtener los items aplicables
        Dim cnmColumnas As String() = New String() {"cabDescripcion"}
        Dim cnmColumnasExcluidas As String() = New String() {}

        Dim lstrTitulo As String = ReporteActivo.NombreReporte & StringDecoder.GetString(-943718069) & Text & StringDecoder.GetString(-943584916) & ocxSeleccionFecha.RangoFecha & StringDecoder.GetString(-943711179) & CType(Filtro.Parent, TabPage).Text

        Using lclsExcel As New GridPrinter(Filtro, lstrTitulo, Empresa, True, cnmColumnas, cnmColumnasExcluidas, False)
            ' GeneralHabilitado is passed to the printer as a callback.
            lclsExcel.PrintOrPreview(AddressOf GeneralHabilitado, Me)
        End Using
    End Sub
    ''' <summary>
    ''' Drops the final summary row, the index TotalColumnas passed for its sum line, then resets
    ''' each group so ObtenerDatos can refill it.
    ''' </summary>
    Private Sub LimpiarRegistros()

        If dgvDetallado.RowCount > 0 Then
            dgvDetallado.RowCount -= 1
        End If

        'Reiniciar totales
        For Each clsColumna As celTotalFiltro In cltTotalesTabs

            clsColumna.Reiniciar()
        Next

    End Sub
    ''' <summary>
    ''' Shows or hides column lIndice in every group grid when an option changes. The list is
    ''' matched by its Name, which must equal "Opciones aplicadas".
    ''' </summary>
    Private Sub ComandoUnSeleccionado(ByVal lista As DrataLor.ocxListaComando, ByVal lIndice As Long, ByVal lSeleccionado As Boolean, ByVal lNombre As String)

        Dim Contexto As String = lista.Name

        Select Case Contexto

            Case "Opciones aplicadas"

                'Mostrar u ocultar la columna en todas las tablas
                For Each clsRecorrido As celTotalFiltro In cltTotalesTabs

                    'Misma columna
                    With clsRecorrido.Filtro.Columns.Item(CInt(lIndice))
                        If .Visible <> lSeleccionado Then
                            .Visible = lSeleccionado
                        End If
                    End With
                Next

        End Select
    End Sub
    ''' <summary>
    ''' ReporteActivo raises this when another report is chosen. In the same window the header name
    ''' and command lists are refreshed and, if the report has a name, the data is reloaded;
    ''' otherwise a new instance of this form opens with the report index negated, matching
    ''' CargarReporte(-Indice) in CargarDatos.
    ''' </summary>
    Private Sub CambioReporte(ByVal pNuevaVentana As Boolean, ByVal Indice As Long)

        If pNuevaVentana = False Then

            AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), ReporteActivo.NombreReporte, 0)
            ActualizarComandos()
            If ReporteActivo.NombreReporte <> String.Empty Then
                ObtenerDatos()
            End If
        Else
            AppGlobals.OpenFormByName("Frm_rAgenda", Empresa, -Indice, 0, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

        End If

    End Sub
    Private Sub EstadoModificado(ByVal modificado As Boolean)
        ' GuardarComo is enabled exactly while the flag from ReporteActivo's Modificado event is
        ' True.
        AppGlobals.Functions.BotonEnabled(tlsMenu, "GuardarComo", modificado)

    End Sub

    ''' <summary>
    ''' Answers the search control with the visible tab's grid, of any kind, and the toolbar it
    ''' should use.
    ''' </summary>
    Private Sub BuscarDatosTabVentas(ByRef mDataGridView As DataGridView, ByRef mBarraReporte As ToolStrip) Handles bscFiltro.Buscar

        'Obtener la tabla visible
        mDataGridView = TotalFiltro(False)
        mBarraReporte = tlsMenu
    End Sub

    ''' <summary>
    ''' After a tab click: focus its grid, clear the search and show all rows, reset the scroll bars
    ''' so they fit the new grid, and scroll to the first visible cell of the selected row.
    ''' </summary>
    Private Sub txtTabControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabVentas.Click

        AppGlobals.Functions.DarFoco(tabVentas.SelectedTab.Controls.Item(0), False)

        bscFiltro.Borrar(String.Empty)

        bscFiltro.MostrarTodo(TotalFiltro(False))

        'Refrescar las barras de desplazamiento
        With TotalFiltro(False)
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With

        'Pasar a la columna mas cercana visible
        With TotalFiltro(False)

            If .SelectedRows.Count > 0 Then
                Dim ReporteRecorrer As Integer
                For ReporteRecorrer = 0 To .ColumnCount - 1

                    'Validar si la celda es visible
                    If .SelectedRows.Item(0).Cells.Item(ReporteRecorrer).Visible = True Then

                        .FirstDisplayedCell = .SelectedRows.Item(0).Cells.Item(ReporteRecorrer)

                        Exit For

                    End If
                Next

            End If
        End With

    End Sub
    ''' <summary>
    ''' Fills the combined group with every other group in collection order: a styled title row with
    ''' the tab caption, copies of all its rows including its sum line, then a blank separator row.
    ''' A sum line for the whole listing is added last.
    ''' </summary>
    Private Sub Pasadas()

        Dim Total As Integer = 0

        'Primero contar cuantos renglones tendra al final
        For Each clsColumna As celTotalFiltro In cltTotalesTabs
            If clsColumna.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                ' Total counts data rows only, leaving out each group's sum line, and is used both
                ' as the progress length and in ProcesarColumnaSuma.
                Total += clsColumna.Filtro.RowCount - 1
            End If
        Next

        Dim lImagenPasada As Image = AppGlobals.Functions.IconosEstado.Images("repadelante")
        Dim lstlPasada As DataGridViewCellStyle = New DataGridViewCellStyle
        Dim lstlNegrita As DataGridViewCellStyle = New DataGridViewCellStyle

        'Dar formato a las lineas que muestran las pasadas
        With lstlPasada
            .Font = New Font(dgvDetallado.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With
        With lstlNegrita
            .Font = New Font(dgvDetallado.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        End With

        AppGlobals.Functions.IniciarProgreso(1, True, Total, Me.FindForm())

        ' Gets or creates the combined group; its decoded key is what both loops skip.
        Dim Pasada As celTotalFiltro = TotalFiltro(StringDecoder.GetString(-943586312), AppGlobals.Variables.MostrarSistema("Nombre", 54))

        Dim lIndice As Integer = -1

        For Each clsColumna As celTotalFiltro In cltTotalesTabs
            If clsColumna.NombreFiltro <> StringDecoder.GetString(-943586312) Then

                'Renglon de titulo del grupo
                lIndice += 1

                ' The first title row sets RowCount to 1, discarding what the combined grid held
                ' before. Example: a group with 3 lines and its sum line takes index 0 (title), 1
                ' to 4 (copies) and 5 (separator); the next title is 6.
                Pasada.Filtro.RowCount = lIndice + 1

                Pasada.Filtro.Rows(lIndice).DefaultCellStyle = lstlPasada

                With Pasada.Filtro.Rows(lIndice).Cells

                    Dim iConte As Integer
                    ' Cells are cleared across the source's column count; both grids share the
                    ' column set from TotalFiltro.
                    For iConte = 0 To clsColumna.Filtro.ColumnCount - 1
                        .Item(iConte).Style = lstlPasada
                        .Item(iConte).Value = String.Empty
                    Next

                    .Item(StringDecoder.GetString(-943673070)).Value = clsColumna.Tab.Text

                End With

                ' Room for all source rows is added at once, before copying.
                Pasada.Filtro.RowCount += clsColumna.Filtro.RowCount

                Dim itmRenglonFiltroActual As DataGridViewRow
                Dim iConteColumna As Integer
                Dim iConteEstilo As Integer

                For Each itmRenglonFiltroActual In clsColumna.Filtro.Rows

                    'Avanzar la cuenta de progreso
                    AppGlobals.Functions.Avanzar()
                    lIndice += 1

                    With Pasada.Filtro.Rows(lIndice)

                        ' Row and cell Tags are copied, so the combined listing keeps the same
                        ' line indexes as the source grid.
                        .Tag = itmRenglonFiltroActual.Tag

                        'Copiar los valores del renglon
                        For iConteColumna = 0 To itmRenglonFiltroActual.Cells.Count - 1
                            .Cells(iConteColumna).Value = itmRenglonFiltroActual.Cells(iConteColumna).Value
                            .Cells(iConteColumna).Tag = itmRenglonFiltroActual.Cells(iConteColumna).Tag
                        Next

                        'El renglon de totales conserva su estilo
                        If itmRenglonFiltroActual.Index = clsColumna.Filtro.RowCount - 1 Then

                            ' Only the source's last row, its sum line, keeps the source styling;
                            ' the other copies use the grid defaults.
                            For iConteEstilo = 0 To itmRenglonFiltroActual.Cells.Count - 1

                                .Cells(iConteEstilo).Style = itmRenglonFiltroActual.Cells(iConteEstilo).Style

                            Next

                        End If
                    End With

                Next

                lIndice += 1
                ' The separator row is left blank.
                Pasada.Filtro.RowCount = lIndice + 1

                Dim lcelSeparador As DataGridViewCellCollection = Pasada.Filtro.Rows(lIndice).Cells
            End If

        Next

        'Configurar totales para las pasadas
        AppGlobals.Functions.AgregarLineaSuma(Pasada.Filtro, "cabDescripcion", 0, lstlPasada)

        Dim cComparacionPasada(-1) As String

        ' The sum for the combined grid counts on cabEmpleado and passes Total, where the separate
        ' groups pass 0.
        AppGlobals.Functions.ProcesarColumnaSuma(Pasada.Filtro, cComparacionPasada, Pasada.Filtro.RowCount - 1, "cabEmpleado", Total, Nothing)

        AppGlobals.Functions.TerminarProgreso()

    End Sub

    ''' <summary>
    ''' Marca las lineas de la agenda cuyo vencimiento coincide con la hora indicada
    ''' </summary>
    ''' <param name="fctActual">Fecha y hora actual del servidor</param>
    Private Sub CrearColeccionRegistros(ByVal fctActual As Date)
        ' Marks are cleared first; every line found in the window below is marked again, and
        ' unmarked entries are disposed and removed at the end.
        For Each lrgDoc As LinkedItem In lineasAgenda
            lrgDoc.IsMarked = False
        Next
        Dim lrwLn As DataRow
        Dim lnuevo As LinkedItem

        'Iniciar la consulta de datos
        Using dtLineas As DataTable = AppGlobals.Connection.Consultar("SELECT * From ModelosFlujoTrabajoLineasFlujoTrabajo", True)
            ' All workflow lines are read, with no filter, and compared with the server time.
            For Each lrwLn In dtLineas.Rows

                Dim lmtxUpdate As DateTime = CDate(lrwLn(StringDecoder.GetString(-943716409)))

                ' DateDiff in seconds from the due time to the server time must lie strictly
                ' between -30 and 30. Example: server 10:00:00 and due 10:00:20 give -20, kept;
                ' due 09:59:30 gives 30, skipped.
                If DateDiff(DateInterval.Second, lmtxUpdate, fctActual) < 30 And DateDiff(DateInterval.Second, lmtxUpdate, fctActual) > -30 Then
                    ' Keys join a decoded prefix with the object index, the same form ObtenerDatos
                    ' builds when looking up a user; an existing entry is only marked again, so
                    ' duplicates collapse into one.
                    If lineasAgenda.Contains(StringDecoder.GetString(-943694192) & CStr(CLng(lrwLn(StringDecoder.GetString(-943717296))))) = False Then
                        lnuevo = New LinkedItem(CLng(lrwLn(StringDecoder.GetString(-943717296))), CStr(lrwLn(StringDecoder.GetString(-943717850))), lmtxUpdate)
                        lnuevo.IsMarked = True
                        lineasAgenda.Add(lnuevo, StringDecoder.GetString(-943694192) & CStr(CLng(lrwLn(StringDecoder.GetString(-943717296)))))
                    Else
                        CType(lineasAgenda(StringDecoder.GetString(-943694192) & CStr(CLng(lrwLn(StringDecoder.GetString(-943717296))))), LinkedItem).IsMarked = True
                    End If
                    lnuevo = Nothing
                End If

            Next

        End Using

        ' Same 1-based removal walk as Totales_Visible: the index steps back after each Remove.
        Dim lintIndice As Integer = 1
        Dim li As LinkedItem
        While lintIndice <= lineasAgenda.Count
            li = CType(lineasAgenda(lintIndice), LinkedItem)
            If Not li.IsMarked Then
                li.Dispose()
                lineasAgenda.Remove(lintIndice)
                lintIndice -= 1
            End If
            lintIndice += 1
            li = Nothing
        End While
    End Sub

    ''' <summary>
    ''' Holds one line: id, name, due time and the mark used by CrearColeccionRegistros; Dispose
    ''' only records that it ran.
    ''' </summary>
    Private NotInheritable Class LinkedItem : Implements IDisposable
        Public ItemId As Long
        Public ItemName As String
        Public ItemDate As DateTime
        Public IsMarked As Boolean = False

        Private disposedValue As Boolean = False        ' To detect redundant calls

        Public Sub New(ByVal lngidcontenido As Long, ByVal strdescripcion As String, ByVal datvencimiento As DateTime)
            ItemId = lngidcontenido
            ItemName = strdescripcion
            ItemDate = datvencimiento
        End Sub

        ' IDisposable
        Protected Sub Dispose(ByVal disposing As Boolean)
            ' No resources are held; the flag is set whatever disposing is.
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class
#Region "Propiedades generales"
    ''' <summary>
    ''' Closing is cancelled when ConfirmarReporte returns False; a report without a name is saved
    ''' before the base closing logic runs.
    ''' </summary>
    Protected Overrides Sub frmDatos_FormClosing(sender As Object, e As FormClosingEventArgs)
        'Si es un nuevo reporte se obliga a guardar
        If ReporteActivo.ConfirmarReporte() = False Then
            e.Cancel = True
            Exit Sub
        End If

        'Validar que haya un nombre de reporte
        If ReporteActivo.NombreReporte.Length = 0 Then
            ReporteActivo.GuardarReporte()

        End If

        MyBase.frmDatos_FormClosing(sender, e)
    End Sub

#End Region

    ''' <summary>
    ''' Suspende las lineas de flujo de trabajo seleccionadas
    ''' </summary>
    Private Sub CrearDocumentoFlujoTrabajo()

        ' Needs the visible tab to hold a line grid with at least one selected row; the user must
        ' then answer Yes, with No as the default button.
        Dim dgvActual As DataGridView = TotalFiltro(True)

        'Validar que haya una tabla
        If dgvActual Is Nothing Then
            Exit Sub

        End If

        If dgvActual.SelectedRows.Count = 0 Then
            Exit Sub

        End If

        ' The answer is stored in AppGlobals.LastMsgBoxResult, which is shared with the rest of
        ' the application.
        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 4, String.Empty), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
            Exit Sub
        End If

        AppGlobals.Functions.IniciarProgreso(1, True, dgvActual.SelectedRows.Count, Me.FindForm())
        AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943573696))

        ' Layout stays suspended until the marked rows have been removed below.
        dgvActual.SuspendLayout()
        Dim Renglones As Integer
        Dim rlnFlujoTrabajo As DataGridViewRow
        Dim lFTAsignar As clsLineaFlujoTrabajo
        Dim lFTResponsable As clsLineaFlujoTrabajo
        Dim rwLF As DataRow
        Dim artTipoObjeto As dcTipoObjeto
        ' Only selected rows with a positive Tag are processed; rows without a Tag are skipped.
        For Renglones = 0 To dgvActual.Rows.Count - 1
            'Reporta el progreso del proceso
            AppGlobals.Functions.Avanzar()

            'Rescatar la linea del flujo de trabajo
            rlnFlujoTrabajo = dgvActual.Rows(Renglones)

            'Si la linea no esta seleccionada se brincara al siguiente paso
            If rlnFlujoTrabajo.Selected = False Then
                Continue For
            End If

            'Checar que la linea tenga indice
            If rlnFlujoTrabajo.Tag Is Nothing Then
                Continue For
            End If

            ' Tags of 0 or below are skipped, which also skips rows already marked -1000. The
            ' form's own Indice property then takes the row's line index and keeps the last value
            ' after the loop.
            If CLng(rlnFlujoTrabajo.Tag) <= 0 Then
                Continue For
            End If

            'Obtener el numero del indice del flujo de trabajo con respecto
            'al control agenda
            Indice = CLng(rlnFlujoTrabajo.Tag)

            ' Errors inside the block roll back the transaction and skip the row, so COMMIT runs
            ' only if every step succeeded.
            Try
                ' Each row runs in its own transaction, opened and closed with plain statements on
                ' the shared connection.
                AppGlobals.Connection.Ejecutar("BEGIN", False)
                'Obtener datos del objeto
                Using ldatLineaFlujoTrabajo As DataTable = AppGlobals.Connection.Consultar("Select * From ModelosFlujoTrabajoLineasFlujoTrabajo Where IndiceLineaFlujoTrabajo = " & CStr(Indice), True)

                    'Validar que haya datos en la tabla
                    If ldatLineaFlujoTrabajo.Rows.Count.Equals(0) Then
                        AppGlobals.Connection.Ejecutar("ROLLBACK", False)
                        Continue For
                    End If

                    rwLF = ldatLineaFlujoTrabajo.Rows(0)
                    Dim Objeto As Long = CLng(rwLF(StringDecoder.GetString(-943717296)))
                    artTipoObjeto = CInt(rwLF(StringDecoder.GetString(-943717029)))

                    Select Case artTipoObjeto

                        ' For a workflow document, the line's object index loads its origin line,
                        ' whose start-of-model process index loads the line that gets the
                        ' suspension activity.
                        Case dcTipoObjeto.DocumentoFlujoTrabajo
                            ' Desactivamos el flujo de trabajo asociado al objeto titulo
                            Dim lFTOrigen As New clsLineaFlujoTrabajo(CLng(rwLF(StringDecoder.GetString(-943717296))), AppGlobals.Connection)
                            lFTAsignar = New clsLineaFlujoTrabajo(lFTOrigen.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
                            lFTOrigen.Dispose()
                            lFTAsignar.GenerarActividadSuspension()
                            lFTAsignar.Dispose()
                            lFTAsignar = Nothing

                        ' For these related types the line's object index is read as another line
                        ' index; only if that line is a workflow document with a process does its
                        ' start line get a suspension activity. Other types commit with no change.
                        Case dcTipoObjeto.Actividad, dcTipoObjeto.Proceso, dcTipoObjeto.Solicitud_De_Compra, dcTipoObjeto.fmtDocumentoFlujoTrabajo,
                            dcTipoObjeto.Documento_Importacion, dcTipoObjeto.Presupuesto, dcTipoObjeto.Contrato_De_Servicio, dcTipoObjeto.Orden_De_Venta,
                            dcTipoObjeto.Presupuesto_Autorizado
                            ' Desactivamos el flujo de trabajo asociado al objeto relacionado
                            Using ldatObjeto As DataTable = AppGlobals.Connection.Consultar("Select * from ModelosFlujoTrabajoLineasFlujoTrabajo where IndiceLineaFlujoTrabajo = " & CStr(Objeto), True)

                                If ldatObjeto.Rows.Count > 0 Then

                                    Dim rwObjeto As DataRow = ldatObjeto.Rows(0)
                                    Dim linpTipoObjeto As dcTipoObjeto = CInt(rwObjeto(StringDecoder.GetString(-943717029)))
                                    Select Case linpTipoObjeto

                                        Case dcTipoObjeto.DocumentoFlujoTrabajo
                                            Dim lFTOrigenResponsable As New clsLineaFlujoTrabajo(CLng(rwObjeto(StringDecoder.GetString(-943717296))), AppGlobals.Connection)

                                            'Crear una actividad de suspension
                                            If lFTOrigenResponsable.SinProceso = False Then
                                                lFTResponsable = New clsLineaFlujoTrabajo(lFTOrigenResponsable.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
                                                lFTResponsable.GenerarActividadSuspension()
                                                lFTResponsable.Dispose()
                                                lFTResponsable = Nothing

                                            End If
                                            lFTOrigenResponsable.Dispose()

                                    End Select

                                End If

                            End Using

                    End Select

                End Using

                AppGlobals.Connection.Ejecutar("COMMIT", False)

            Catch
                AppGlobals.Connection.Ejecutar("ROLLBACK", False)
                Continue For
            End Try

            ' The status update runs after COMMIT, outside the transaction, and only for rows
            ' whose block did not fail; the row is then tagged -1000.
            AppGlobals.Connection.Ejecutar("UPDATE ModelosFlujoTrabajoLineasFlujoTrabajo set EstadoAprobacion = 6 Where IndiceLineaFlujoTrabajo =" & CStr(Indice), False)

            'marcar el elemento para que sea removido
            rlnFlujoTrabajo.Tag = -1000

        Next

        'Elimina las lineas marcadas
        Dim rlnEliminar As DataGridViewRow
        ' Rows tagged -1000 are removed walking forward, and after each RemoveAt both the index
        ' and the bound j step back. Example: 4 rows with row 1 tagged: it is removed, j becomes
        ' 3, and index 1 is read again, now holding the former row 2.
        Dim j As Integer = dgvActual.Rows.Count
        Dim lintRenglon As Integer = 0
        While lintRenglon <= j - 1
            rlnEliminar = dgvActual.Rows(lintRenglon)
            If rlnEliminar.Tag IsNot Nothing AndAlso CLng(rlnEliminar.Tag) = -1000 Then
                dgvActual.Rows.RemoveAt(lintRenglon)
                j -= 1
                lintRenglon -= 1

            End If
            lintRenglon += 1
        End While
        dgvActual.ResumeLayout()
        AppGlobals.Functions.TerminarProgreso()
        ' Message 5 is shown at the end whatever the outcome of each row.
        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 5, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
    End Sub

End Class
