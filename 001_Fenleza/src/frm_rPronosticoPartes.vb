' Builds a grouped report of lines from one database query and lets the user send checked lines to
' a purchase capture form. Cargar runs Prepara(0), which builds the toolbar, the filter command
' lists, the report profile (mReporte) and the summary grid. ClicPrincipal then reads the profile
' options, assembles and runs the query, and spreads the rows over celTotalFiltro groups kept in
' mTablaFiscal, one tab per group. When the grouping is not 1, GenerarPestanias merges every group
' into a totals tab. ClicReportar copies checked rows into frm_cmCompra, and
' DesglozarCapturarPartes writes the saved document back to the source lines when that form saves.
' BorrarPrincipal undoes the handlers and disposals that Prepara set up.
Imports DrataLor

Public Class frm_rPronosticoPartes

    ''' <summary>
    ''' Filter command lists created in Prepara. The FiltroSeleccionado text of the time, client and
    ''' shown lists is spliced into the query in ClicPrincipal.
    ''' </summary>
    Private rgcOpcionTiempos As ocxListaComando
    Private rgcOpcionMostrados As ocxListaComando
    ''' <summary>
    ''' Its items are the group-grid columns, each item tagged with its column index, so checking or
    ''' unchecking one shows or hides that column.
    ''' </summary>
    Private rgcOpcionVarios As ocxListaComando
    Private rgcOpcionCliIndep As ocxListaComando
    ''' <summary>
    ''' When Seleccionado(-1) is False, its selected filter builds an extra fragment of the query.
    ''' </summary>
    Private rgcOpcionMostrarPropuestos As ocxListaComando
    ''' <summary>
    ''' Keyed Collection of celTotalFiltro, one per group. Keys are the group key with spaces turned
    ''' into underscores. Index access is 1-based, and the totals group, when present, sits at index
    ''' 1.
    ''' </summary>
    Private mTablaFiscal As Collection
    ''' <summary>
    ''' This field and the four after it hold the grouping, dates, client type and period type of
    ''' the last run. ClicPrincipal compares them with the current options to decide whether the old
    ''' groups can be kept.
    ''' </summary>
    Private mUltimoFiscal As Integer
    Private mFechaIniLinea As Date
    Private mFechaFinLinea As Date
    Private mTipoFechaLinea As Integer
    Private mTipoReporteLinea As Integer
    ''' <summary>
    ''' Report profile that stores option values (LeerValor/GuardarValor) and raises change events.
    ''' It is created in Prepara and disposed in BorrarPrincipal.
    ''' </summary>
    Private mReporte As frmPerfilreporte
    ''' <summary>
    ''' Format string handed to mReporte.Cargar.
    ''' </summary>
    Private mFormatoMoneda As String = StringTable.GetString(-943534912)
    ''' <summary>
    ''' Filled from the first query in Prepara, where the last row returned wins. It stays 0 if that
    ''' query returns nothing, and it is inserted into the main query.
    ''' </summary>
    Private mReporteDefault As Long
    ''' <summary>
    ''' Passed as the extra argument of one numeric column created in AgregarTotalFiltro.
    ''' </summary>
    Private mNombreReporteDefault As String

    ''' <summary>
    ''' Capture form opened by ClicReportar. It is reused while it is not disposed, brought forward
    ''' by ClicPrincipal(False), and disposed when the profile changes.
    ''' </summary>
    Private mfrmExcel As frm_cmCompra

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Prepara(0) must run before the header is filled, because it creates mReporte, whose
    ''' NombreReporte is shown in the header panel.
    ''' </summary>
    Public Overrides Sub Cargar(mIndice As Long, mEmpresa As Long, Opcion1 As Long, Opcion2 As Long, Opcion3 As Long, Opcion4 As Long, mTipoObjetoPropietario As Estructuras.dcTipoObjeto, mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        Prepara(0)
        TerminarCarga(False)
        ObtenerPanelCabecera().Height = 65
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)
        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), StringTable.GetString(-943628425), mReporte.NombreReporte, 0)
        OcultarConfig()

    End Sub

    ''' <summary>
    ''' Used as the key for toolbar buttons, grid columns and screen messages throughout the form.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre As String
        Get
            Return StringTable.GetString(-943534296)
        End Get
    End Property

    ''' <summary>
    ''' Content index 1 gives focus to the summary grid. The save button is made visible again
    ''' before the base handler runs.
    ''' </summary>
    Protected Overrides Sub FichaClick(mBoton As String, IndiceContenido As Long, ByRef Cancelar As Boolean)

        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(GridResultados, False)
        End Select
        If Not GuardarVisible Then
            MostrarGuardar(True)
        End If

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    ''' <summary>
    ''' Only index 0 does anything; any other value returns without work.
    ''' </summary>
    Private Sub Prepara(ByVal IndiceCargar As Long)
        Dim clTablas As objFichas.Fichas
        Dim NumControles As Integer
        Dim oControl As Control
        Dim fila As DataRow
        Dim cMesesFiltro As Estructuras.celTotalFiltro
        Dim oColumna As DataGridViewColumn
        Dim strTexto As String

        Select Case IndiceCargar
            Case 0
                clTablas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, clTablas, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(clTablas)
                AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _datosEmpresa, Empresa, False)
                ' Buttons are only added when the toolbar is empty, so a second call does not
                ' duplicate them.
                If BarraHerramientas.Items.Count = 0 Then
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringTable.GetString(-943663200), String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943587137), 33, StringTable.GetString(-943587137), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943663910), 14, StringTable.GetString(-943663214), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringTable.GetString(-943639449), String.Empty)
                    AppGlobals.AddToolStripButton(Nombre, BarraHerramientas, StringTable.GetString(-943546286), 5, StringTable.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(Nombre, BarraHerramientas, StringTable.GetString(-943643069), 6, StringTable.GetString(-943692287), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(Nombre, BarraHerramientas, StringTable.GetString(-943558660), 4, StringTable.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    ' The dropdown and its two children, the send-to-capture action and one row
                    ' action, exist only with this permission. AgregarTotalFiltro hides the
                    ' checkbox column under the same check.
                    If LicenseManager.HasPermission(StringTable.GetString(-943534284), Empresa) Then
                        ' A dropdown parent with no handler, at level 2. The level-3 buttons that
                        ' follow name it as their parent.
                        AppGlobals.AddToolStripButton(Nombre, BarraHerramientas, StringTable.GetString(-943620410), 3, StringTable.GetString(-943671854), String.Empty, 0, Nothing, String.Empty, 2)
                        AppGlobals.AddToolStripButton(Nombre, BarraHerramientas, StringTable.GetString(-943534229), 1, StringTable.GetString(-943661118), String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943620410), 3)
                        AppGlobals.AddToolStripButton(Nombre, BarraHerramientas, StringTable.GetString(-943534224), 2, StringTable.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943620410), 3)
                    End If
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringTable.GetString(-943682002), String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943648226), 15, StringTable.GetString(-943648226), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringTable.GetString(-943671815), String.Empty)
                    AppGlobals.AddReportMenuItems(BarraHerramientas, AddressOf BarraBotonClick, String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943657894), 31, StringTable.GetString(-943657894), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringTable.GetString(-943587117), String.Empty)
                    ' A second dropdown group holding the profile open, save and save-as buttons.
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943587102), 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943587085), 34, StringTable.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, StringTable.GetString(-943586556), StringTable.GetString(-943587102))
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943586538), 6, StringTable.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, StringTable.GetString(-943586499), 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                End If

                ' Reparenting a panel to PanelInferior removes it from Me.Controls and shifts the
                ' later controls down one. The index is therefore stepped back so the next control
                ' is not skipped. For example, with a panel at index 1, the control formerly at 2
                ' becomes 1 and is examined next.
                NumControles = 0
                Do While NumControles <= Me.Controls.Count - 1
                    oControl = Me.Controls.Item(NumControles)
                    If TypeOf oControl Is Panel AndAlso oControl.Name.Contains(StringTable.GetString(-943599054)) Then
                        oControl.BackColor = AppGlobals.ColorPalette.FondoMarco
                        oControl.Parent = PanelInferior
                        oControl.Hide()
                        oControl.BringToFront()
                        NumControles -= 1
                    End If
                    NumControles += 1
                Loop

                ' Every row overwrites both fields, so only the last row counts.
                Using occ As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943572742) & Empresa & StringTable.GetString(-943534183), True)
                    For Each fila In occ.Rows
                        mReporteDefault = CLng(fila(StringTable.GetString(-943717056)))
                        mNombreReporteDefault = CStr(fila(StringTable.GetString(-943717029)))
                    Next
                End Using

                ' Handlers are attached before Cargar and CargarReporte run on the profile.
                mReporte = New frmPerfilreporte
                AddHandler mReporte.GeneralHabilitado, AddressOf GeneralHabilitado
                AddHandler mReporte.CambiarReporte, AddressOf ResultadoCambiarReporte
                AddHandler mReporte.Modificado, AddressOf ModificadoReportar
                mReporte.Cargar(mFormatoMoneda, Empresa, 0)
                ' The profile is loaded by the negated form index. ResultadoCambiarReporte uses
                ' the same negation when opening a profile.
                mReporte.CargarReporte(-Indice)
                Buscador.Cargar(True)
                ' The secondary bar holds the time, independent-client and column lists.
                ' UnSeleccionado on the column list toggles grid columns through COMSeleccionado.
                With ComandosSecundario
                    .Iniciar(My.Application.Info, Empresa, Nombre, PanelInferior, tltAyuda)
                    .AgregarComando(StringTable.GetString(-943587173), 4, 100, String.Empty)
                    rgcOpcionTiempos = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943688092), 1, 27, StringTable.GetString(-943658445), True, mReporte, 150, String.Empty, False)
                    rgcOpcionCliIndep = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943692250), 2, 25, String.Empty, True, mReporte, 100, String.Empty, False)
                    rgcOpcionVarios = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943586388), 6, 0, String.Empty, False, mReporte, 100, String.Empty, False)
                    .AgregarComando(StringTable.GetString(-943597642), 5, 120, String.Empty)
                    AddHandler rgcOpcionVarios.UnSeleccionado, AddressOf COMSeleccionado
                End With
                With ComandosPrincipal
                    .Iniciar(My.Application.Info, Empresa, Me.Name, PanelInferior, tltAyuda)
                    rgcOpcionMostrados = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943642174), 3, 56, String.Empty, True, mReporte, 100, String.Empty, False)
                    .AgregarComando(StringTable.GetString(-943585393), 7, 120, String.Empty)
                    rgcOpcionMostrarPropuestos = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943620765), 8, 15, String.Empty, False, mReporte, 100, String.Empty, False)
                End With
                SeleccionFecha.Iniciar(My.Application.Info, Empresa, mReporte, String.Empty, False)
                SeleccionFecha.Cargar(PanelSeleccionFecha)
                ' Only the tab text is set here; its grid gets its two columns below.
                TabPrincipal.TabPages.Item(StringTable.GetString(-943586056)).Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943586072), 1, String.Empty)
                ' The summary grid has a label column and a numeric count column. ClicPrincipal
                ' increments the count column per row, and PonerTotales sums it.
                AppGlobals.AddGridColumn(Nombre, GridResultados, StringTable.GetString(-943586371), 0, 200, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Columna, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, GridResultados, StringTable.GetString(-943706520), 18, 60, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Numero, 0, String.Empty)

                ocxCliente.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.CteProv, False, False)

                ocxCliente.MostrarRazonSocial = True
                ImprimirPerfilDefault()
                ' The collection must exist before AgregarTotalFiltro is first called just below.
                mTablaFiscal = New Collection

                ' A throwaway group is created only to read its column headers. Every non-empty
                ' header other than the checkbox column becomes a list item tagged with the column
                ' index. ActualizarCeldas(True) then disposes that group and clears the summary
                ' grid.
                With rgcOpcionVarios
                    .IniciarCargaManual()
                    cMesesFiltro = AgregarTotalFiltro(StringTable.GetString(-943587137), String.Empty, False)
                    For Each oColumna In cMesesFiltro.Filtro.Columns
                        strTexto = oColumna.HeaderText
                        If strTexto.Length > 0 And strTexto <> StringTable.GetString(-943534146) Then
                            .AgregarElementoManual(oColumna.Index, strTexto, 0)
                        End If
                    Next

                    ActualizarCeldas(True)
                    .TerminarCargaManual()
                End With
                ' The profile listens to these three panels. BorrarPrincipal removes the same
                ' listeners.
                mReporte.AgregarEventos(PanelPeriodos)
                mReporte.AgregarEventos(PanelAgrupacion)
                mReporte.AgregarEventos(PanelOpcionesTipo)

                mReporte.EstadoGuardar(False)
        End Select
    End Sub

    ''' <summary>
    ''' Called after a profile change so every filter list, the date range and the radio buttons
    ''' reflect the newly loaded profile.
    ''' </summary>
    Private Sub PrepararEventosFiltros()
        rgcOpcionTiempos.Recargar()
        rgcOpcionCliIndep.Recargar()
        rgcOpcionVarios.Recargar()
        rgcOpcionMostrados.Recargar()
        rgcOpcionMostrarPropuestos.Recargar()

        SeleccionFecha.Recargar()
        ImprimirPerfilDefault()
    End Sub

    ''' <summary>
    ''' In each panel, the radio button whose Tag equals the stored value is checked. For example, a
    ''' stored grouping of 3 checks the button tagged 3. The numbers after each key are the defaults
    ''' used when nothing is stored.
    ''' </summary>
    Private Sub ImprimirPerfilDefault()
        Dim cControl As Control

        For Each cControl In PanelAgrupacion.Controls
            If TypeOf cControl Is RadioButton Then
                If CInt(mReporte.LeerValor(StringTable.GetString(-943572923), 2)) = CInt(cControl.Tag) Then
                    DirectCast(cControl, RadioButton).Checked = True
                End If
            End If
        Next

        For Each cControl In PanelPeriodos.Controls
            If TypeOf cControl Is RadioButton Then
                If CInt(mReporte.LeerValor(StringTable.GetString(-943585778), 1)) = CInt(cControl.Tag) Then
                    DirectCast(cControl, RadioButton).Checked = True
                End If
            End If
        Next

        For Each cControl In PanelOpcionesTipo.Controls
            If TypeOf cControl Is RadioButton AndAlso CInt(mReporte.LeerValor(StringTable.GetString(-943585393), 1)) = CInt(cControl.Tag) Then
                DirectCast(cControl, RadioButton).Checked = True
            End If
        Next

        ' Restores the client chosen with the independent-client option; ClienteModificado stores
        ' it.
        ocxCliente.IndiceCliente = CLng(mReporte.LeerValor(StringTable.GetString(-943586348), 0))
        ' The save button is hidden when the profile is read-only.
        AppGlobals.Functions.BotonVisible(BarraHerramientas, StringTable.GetString(-943586538), Not mReporte.ModoLectura, False)

    End Sub

    ''' <summary>
    ''' Row actions use AreaDatos(True), so they only work on a detail tab. Copy and print use
    ''' AreaDatos(False), so they also work on the summary tab.
    ''' </summary>
    Protected Overrides Sub BotonClick(mNombre As String, IndiceContenido As Long)
        If Me.IsDisposed Then
            Exit Sub
        End If
        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            Case StringTable.GetString(-943648226)
                ClicPrincipal(False)
            Case StringTable.GetString(-943546286)
                If AreaDatos(True) IsNot Nothing Then
                    ClicAbrir(AreaDatos(True))
                End If
            Case StringTable.GetString(-943558660)
                If AreaDatos(True) IsNot Nothing Then
                    ClicConsultaFoliocre(AreaDatos(True))
                End If
            Case StringTable.GetString(-943643069)
                If AreaDatos(True) IsNot Nothing Then
                    ClicCliente(AreaDatos(True))
                End If
            Case StringTable.GetString(-943534224)
                If AreaDatos(True) IsNot Nothing Then
                    ClicComercializadora(AreaDatos(True))
                End If
            Case StringTable.GetString(-943663910)
                If AreaDatos(True) IsNot Nothing Then
                    ClicFolios(AreaDatos(True))
                End If
            Case StringTable.GetString(-943534229)
                If AreaDatos(True) IsNot Nothing Then
                    ClicReportar(AreaDatos(True))
                End If
            Case StringTable.GetString(-943617441)
                If AreaDatos(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(AreaDatos(False), True, True)
                End If
            Case StringTable.GetString(-943617426)
                If AreaDatos(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(AreaDatos(False), False, False)
                End If
            Case StringTable.GetString(-943617411)
                If AreaDatos(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(AreaDatos(False), False, True)
                End If
            Case StringTable.GetString(-943657894)
                If AreaDatos(False) IsNot Nothing Then
                    ClicImprimir(AreaDatos(False))
                End If
            ' Jumps back to the first tab.
            Case StringTable.GetString(-943587137)
                TabPrincipal.SelectedTab = TabPrincipal.TabPages.Item(0)
            Case StringTable.GetString(-943587085)
                mReporte.AbrirReporte(Me)
            Case StringTable.GetString(-943586538)
                mReporte.GuardarReporte()
            Case StringTable.GetString(-943586499)
                mReporte.GuardarComo(Me, True)
        End Select

    End Sub

    ''' <summary>
    ''' Each row action reads an ID from the selected row through the named column. It does nothing
    ''' when the ID is 0, and otherwise opens a named form for that ID with its own mode number.
    ''' </summary>
    Private Sub ClicFolios(ByVal oListado As DataGridView)
        Dim lCliente As Long = AppGlobals.Functions.ItemID(oListado, StringTable.GetString(-943692747))
        If lCliente = 0 Then
            Exit Sub
        End If
        Call AppGlobals.OpenFormByName(StringTable.GetString(-943669383), Empresa, lCliente, 2, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    Private Sub ClicConsultaFoliocre(ByVal oListado As DataGridView)
        Dim lCliente As Long = AppGlobals.Functions.ItemID(oListado, StringTable.GetString(-943576957))
        If lCliente = 0 Then
            Exit Sub
        End If
        Call AppGlobals.OpenFormByName(StringTable.GetString(-943669363), Empresa, lCliente, 5, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    Private Sub ClicComercializadora(ByVal oListado As DataGridView)
        Dim lCliente As Long = AppGlobals.Functions.ItemID(oListado, StringTable.GetString(-943534085))
        If lCliente = 0 Then
            Exit Sub
        End If
        Call AppGlobals.OpenFormByName(StringTable.GetString(-943664856), Empresa, lCliente, 301, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Unlike the other row actions, this one checks for a selected row before reading the ID.
    ''' </summary>
    Private Sub ClicCliente(ByVal oListado As DataGridView)
        If oListado.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim lCliente As Long = AppGlobals.Functions.ItemID(oListado, StringTable.GetString(-943692287))
        If lCliente = 0 Then
            Exit Sub
        End If
        Call AppGlobals.OpenFormByName(StringTable.GetString(-943669760), Empresa, lCliente, 0, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Passes Navegar so the opened form can ask for the previous or next row of this grid.
    ''' </summary>
    Private Sub ClicAbrir(ByVal oListado As DataGridView)
        Dim lCliente As Long = AppGlobals.Functions.ItemID(oListado, StringTable.GetString(-943693669))
        If lCliente = 0 Then
            Exit Sub
        End If
        Call AppGlobals.OpenFormByName(StringTable.GetString(-943663506), Empresa, lCliente, 0, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, New NavegacionHandler(AddressOf Navegar), False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Cancelar stays True when there is no detail grid, no selection, or the move would leave the
    ''' grid. For example, Direccion 1 on row 0 gives -1 and is refused. A Direccion other than 1 or
    ''' 2 reopens the current row. On success the selection moves and ClicAbrir reopens with the new
    ''' row.
    ''' </summary>
    Private Sub Navegar(ByVal Direccion As Byte, ByRef Cancelar As Boolean)
        Cancelar = True
        If AreaDatos(True) Is Nothing Then
            Exit Sub
        End If
        If AreaDatos(True).SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim intRenglon As Integer = AreaDatos(True).SelectedRows(0).Index
        Select Case Direccion
            Case 1
                If intRenglon - 1 < 0 Then
                    Exit Sub
                End If
                intRenglon -= 1
            Case 2
                If intRenglon + 1 > AreaDatos(True).RowCount - 1 Then
                    Exit Sub
                End If
                intRenglon += 1
        End Select
        AreaDatos(True).SelectedRows(0).Selected = False
        AreaDatos(True).Rows(intRenglon).Selected = True
        ClicAbrir(AreaDatos(True))
        Cancelar = False
    End Sub

    ''' <summary>
    ''' An open capture form is only brought forward; a disposed one is released and a new one is
    ''' built.
    ''' </summary>
    Private Sub ClicReportar(ByVal oListado As DataGridView)
        If mfrmExcel IsNot Nothing AndAlso Not mfrmExcel.IsDisposed Then
            mfrmExcel.Show()
            mfrmExcel.WindowState = FormWindowState.Maximized
            mfrmExcel.Activate()
            Exit Sub
        End If
        If mfrmExcel IsNot Nothing Then
            mfrmExcel.Dispose()
            mfrmExcel = Nothing
        End If
        Dim rw As DataGridViewRow
        Dim oLineaCelda As PurchaseLineTag
        Dim oLinea As objCaptura.Captura.capLinea
        ' Used as a flag: it becomes 1 as soon as one visible, tagged, checked row is found.
        Dim Lineas As Byte = 0
        For Each rw In oListado.Rows
            If Not rw.Tag Is Nothing AndAlso CBool(rw.Cells(StringTable.GetString(-943534129)).Value) And rw.Visible Then
                Lineas = 1
                Exit For
            End If
        Next
        If Lineas = 0 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 1, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
            Exit Sub
        End If

        ' Mode 301 and the GuardadoHandler make DesglozarCapturarPartes run when the capture form
        ' saves.
        mfrmExcel = DirectCast(AppGlobals.OpenFormInstance(0, StringTable.GetString(-943664856), Empresa, 0, 301, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, New GuardadoHandler(AddressOf DesglozarCapturarPartes), Nothing, False, 0, 0, 0), frm_cmCompra)
        ' IniciarTerminarPartidas(True) and (False) bracket the batch of added lines.
        mfrmExcel.IniciarTerminarPartidas(True)

        For Each rw In oListado.Rows
            ' Rows whose checkbox was disabled (Mostrado False) in ClicPrincipal are skipped even
            ' if they somehow hold a True value.
            If Not rw.Tag Is Nothing AndAlso CBool(rw.Cells(StringTable.GetString(-943534129)).Value) And rw.Visible AndAlso DirectCast(rw.Cells(StringTable.GetString(-943534129)), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado Then
                oLineaCelda = DirectCast(rw.Tag, PurchaseLineTag)

                ' Rows sharing a product are merged into one capture line. For example, checked
                ' rows with products 7, 7 and 9 add a line for 7 with quantity 1, raise it to 2
                ' for the second row, and add a line for 9. Each row's tag records the quantity
                ' the line had once that row was counted.
                Dim oNuevo As Boolean = True
                For Each oLinea In mfrmExcel.GetCaptureControl().Lineas
                    With DirectCast(oLinea.Objeto, Estructuras.celPartida)
                        If .IndiceProducto = oLineaCelda.GetProductIndex() Then
                            oLineaCelda.SetCapturaLinea(oLinea)
                            oLineaCelda.SetQuantity(CInt(oLinea.Valor(StringTable.GetString(-943707827))) + 1)
                            oLinea.Valor(StringTable.GetString(-943707827)) = CInt(oLinea.Valor(StringTable.GetString(-943707827))) + 1
                            oNuevo = False
                        End If
                    End With
                Next
                If oNuevo Then
                    oLineaCelda.SetQuantity(1)
                    oLineaCelda.SetCapturaLinea(mfrmExcel.AgregarPartida(AppGlobals.Variables.BuscarIndiceIndiceProducto(AppGlobals.Connection, oLineaCelda.GetProductIndex()), 0, 1D, Nothing, True))
                End If

                oLineaCelda = Nothing
            End If
        Next
        mfrmExcel.IniciarTerminarPartidas(False)
        mfrmExcel.MostrarObservacionesCompra()
    End Sub

    ''' <summary>
    ''' The capture form's save callback receives the new document index. Only checked, visible,
    ''' tagged rows on the current detail grid are considered.
    ''' </summary>
    Private Sub DesglozarCapturarPartes(ByVal IndiceDocumento As Long, ByVal Guardado As Boolean)
        Dim oListado As DataGridViewRow
        Dim oLineaCelda As PurchaseLineTag
        Dim oArea As DataGridView = AreaDatos(True)
        For Each oListado In oArea.Rows
            If Not oListado.Tag Is Nothing AndAlso CBool(oListado.Cells(StringTable.GetString(-943534129)).Value) And oListado.Visible Then
                oLineaCelda = DirectCast(oListado.Tag, PurchaseLineTag)
                ' A row is written back only when its capture line still exists, is not deleted,
                ' and the line's quantity is not above the quantity recorded for that row. For
                ' example, a row recorded at 1 whose line the user raised to 3 is skipped. The
                ' statement links the source line id to the document.
                If Not oLineaCelda.GetCapturaLinea() Is Nothing AndAlso Not oLineaCelda.GetCapturaLinea().Eliminado AndAlso CInt(oLineaCelda.GetCapturaLinea().Valor(StringTable.GetString(-943707827))) <= oLineaCelda.GetQuantity() Then
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943534116) & IndiceDocumento & StringTable.GetString(-943703865) & oLineaCelda.GetSourceLineId(), False)
                End If

                oLineaCelda = Nothing

            End If
        Next
        ' After the write-back the session is reset and the report re-run with Repreguntar True,
        ' so the capture form is not just brought forward again.
        AppGlobals.ResetMainSession()
        ClicPrincipal(True)

    End Sub

    ''' <summary>
    ''' Wired to the summary grid here and to every group grid by AddHandler. Header clicks
    ''' (RowIndex below 0) are ignored.
    ''' </summary>
    Private Sub ListadoDobleClic(sender As Object, e As DataGridViewCellEventArgs) Handles GridResultados.CellDoubleClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        Dim oTag As Object
        Dim strFiltro As String
        Select Case DirectCast(sender, DataGridView).Columns(e.ColumnIndex).Name
            Case StringTable.GetString(-943693669), StringTable.GetString(-943642174)
                ClicAbrir(AreaDatos(False))
            Case StringTable.GetString(-943692250), StringTable.GetString(-943692287)
                ClicCliente(AreaDatos(False))
            Case StringTable.GetString(-943534085)
                ClicComercializadora(AreaDatos(False))
            Case Else
                ' On a detail grid (Tag 1) the row is opened. On the summary grid the row Tag
                ' holds a group key, and the matching group's tab is selected.
                If CByte(AreaDatos(False).Tag) = 1 Then
                    ClicAbrir(AreaDatos(False))
                Else
                    oTag = CStr(GridResultados.Rows(e.RowIndex).Tag)
                    If oTag IsNot Nothing Then
                        strFiltro = CStr(oTag)
                        If strFiltro.Length = 0 Then
                            Exit Sub
                        End If
                        TabPrincipal.SelectedTab = DirectCast(mTablaFiscal(strFiltro), Estructuras.celTotalFiltro).Tab
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Enter opens the row. SuppressKeyPress stops the grid from also moving the selection down a
    ''' row.
    ''' </summary>
    Private Sub TeclasFicha(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles GridResultados.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If AreaDatos(True) IsNot Nothing Then
                    ClicAbrir(AreaDatos(True))
                End If
                e.SuppressKeyPress = True
        End Select
    End Sub

    ''' <summary>
    ''' Does nothing if the form never finished loading. Listeners and handlers are removed before
    ''' mReporte is disposed, and all groups are dropped before the lists that AgregarTotalFiltro
    ''' reads are disposed.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        If Not Cargado Then
            Exit Sub
        End If
        mReporte.QuitarEventos(PanelPeriodos)
        mReporte.QuitarEventos(PanelAgrupacion)
        mReporte.QuitarEventos(PanelOpcionesTipo)
        RemoveHandler mReporte.GeneralHabilitado, AddressOf GeneralHabilitado
        RemoveHandler mReporte.CambiarReporte, AddressOf ResultadoCambiarReporte
        RemoveHandler mReporte.Modificado, AddressOf ModificadoReportar
        mReporte.Dispose()
        RemoveHandler rgcOpcionVarios.UnSeleccionado, AddressOf COMSeleccionado
        ActualizarCeldas(True)
        rgcOpcionTiempos.Dispose()
        rgcOpcionCliIndep.Dispose()
        rgcOpcionMostrados.Dispose()
        rgcOpcionMostrados.Dispose()
        rgcOpcionVarios.Dispose()
        rgcOpcionMostrarPropuestos.Dispose()
        rgcOpcionTiempos = Nothing
        rgcOpcionCliIndep = Nothing
        rgcOpcionVarios = Nothing
        rgcOpcionMostrarPropuestos = Nothing

        MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' Shows the floating panel named with the fixed prefix plus the command name, which Prepara
    ''' moved into PanelInferior. The panel is placed where the command bar reports and brought to
    ''' the front.
    ''' </summary>
    Private Sub ClicComandoMostrados(ByVal mComando As String) Handles ComandosSecundario.BotonAplicado
        Dim Control As Control = PanelInferior.Controls.Find(StringTable.GetString(-943599054) & mComando, False)(0)
        Control.Select()
        Dim oLocalizacion As Point = ComandosSecundario.Posicion(mComando, Control.Width)
        If Not Control Is Nothing Then
            Control.Location = oLocalizacion
            Control.Show()
            Control.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Same as ClicComandoMostrados, but positioned by the primary command bar.
    ''' </summary>
    Private Sub clicCliIndep(ByVal mComando As String) Handles ComandosPrincipal.BotonAplicado
        Dim Control As Control = PanelInferior.Controls.Find(StringTable.GetString(-943599054) & mComando, False)(0)
        Control.Select()
        Dim oLocalizacion As Point = ComandosPrincipal.Posicion(mComando, Control.Width)
        If Not Control Is Nothing Then
            Control.Location = oLocalizacion
            Control.Show()
            Control.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Escape hides every filter panel and clears the last-shown command, and is reported as
    ''' handled.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(mControl As Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            Case Keys.Escape
                CerrarPanelesFiltros(True)
                Return True

        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)

    End Function

    ''' <summary>
    ''' The bars' OcultarTodo event hides the panels but keeps UltimoMostrado.
    ''' </summary>
    Private Sub CerrarPanelesFiltros() Handles ComandosPrincipal.OcultarTodo, ComandosSecundario.OcultarTodo
        CerrarPanelesFiltros(False)

    End Sub

    ''' <summary>
    ''' Only panels whose name holds the filter-panel prefix are hidden. Limpiar also forgets which
    ''' command was last shown.
    ''' </summary>
    Private Sub CerrarPanelesFiltros(ByVal Limpiar As Boolean)
        Dim ctlControl As Control
        For Each ctlControl In PanelInferior.Controls
            If TypeOf ctlControl Is Panel Then
                If ctlControl.Name.Contains(StringTable.GetString(-943599054)) Then
                    ctlControl.Hide()
                End If
            End If
        Next
        If Limpiar Then
            ComandosSecundario.UltimoMostrado = String.Empty
            ComandosPrincipal.UltimoMostrado = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Runs the report. Repreguntar False, from the toolbar, only brings forward a live capture
    ''' form when one exists; True always re-runs.
    ''' </summary>
    Private Sub ClicPrincipal(ByVal Repreguntar As Boolean)
        If Not Repreguntar Then
            If mfrmExcel IsNot Nothing AndAlso Not mfrmExcel.IsDisposed() Then
                mfrmExcel.Show()
                mfrmExcel.WindowState = FormWindowState.Maximized
                mfrmExcel.Activate()
                Exit Sub
            End If
        End If

        CerrarPanelesFiltros(True)

        Dim drFiltro As DataRow
        Dim strCriterio As String
        Dim oCelda As Estructuras.celTotalFiltro
        Dim unsNumeroArea As Integer
        Dim Transportistas() As String
        Dim dtmFechaInicio As Date
        Dim dtmFechaFin As Date
        Dim Fecha As String
        ' The profile supplies the period type, the grouping and the client type; 1 is the default
        ' for each.
        Dim unsNumeroTipoPeriodoPronostico As Integer = CInt(mReporte.LeerValor(StringTable.GetString(-943572923), 1))
        unsNumeroArea = CInt(mReporte.LeerValor(StringTable.GetString(-943585778), 1))
        Dim dtmFechaGrupo As Date
        Dim bytXTipoCliente As Integer = CInt(mReporte.LeerValor(StringTable.GetString(-943585393), 1))
        Dim cliCliente, cliProveedor, cliRegistro As String
        Dim colHorarios As Collection
        Dim intIncrementarProgreso As Integer
        Dim strFolio As String
        Dim mNombreCliente As String
        Dim strProspecto As String
        Dim mMoneda As String
        Dim mDescripcion As String
        Dim strTransportista As String
        Dim strContacto As String
        Dim strCitaPromesa As String
        Dim CadenaSerie As String
        Dim Fila As DataGridViewRow
        Dim FilaA As DataGridViewRow
        Dim oLineaCelda As PurchaseLineTag

        dtmFechaInicio = SeleccionFecha.FechaIni
        dtmFechaFin = SeleccionFecha.FechaFin

        ' Any changed option discards all groups. Otherwise the existing groups are kept, and only
        ' those not reached again this run are dropped by ActualizarCeldas(False) at the end.
        If mUltimoFiscal <> unsNumeroArea Or mTipoReporteLinea <> unsNumeroTipoPeriodoPronostico Or dtmFechaInicio <> mFechaIniLinea Or dtmFechaFin <> mFechaFinLinea Or bytXTipoCliente <> mTipoFechaLinea Then
            ActualizarCeldas(True)
        End If

        mUltimoFiscal = unsNumeroArea
        mFechaIniLinea = dtmFechaInicio
        mFechaFinLinea = dtmFechaFin
        mTipoFechaLinea = bytXTipoCliente
        mTipoReporteLinea = unsNumeroTipoPeriodoPronostico
        ' Removes the previous sum line from the summary grid and resets each kept group before
        ' refilling.
        DesactivarCeldas()

        Fecha = String.Empty

        ' For every grouping but 1, the totals group is created first so it holds index 1.
        ' AgregarTotalFiltro's sorted insert then starts at 2, and GenerarPestanias later fills
        ' this group.
        If unsNumeroArea <> 1 Then
            AgregarTotalFiltro(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54), False)
        End If

        ' The ordering clause gets a grouping-specific part for groupings 2, 4, 6 and 7 only.
        strCriterio = StringTable.GetString(-943586752)

        Select Case unsNumeroArea
            Case 2
                strCriterio &= StringTable.GetString(-943704674)
            Case 4
                strCriterio &= StringTable.GetString(-943545550)
            Case 6
                strCriterio &= StringTable.GetString(-943534579)
            Case 7
                strCriterio &= StringTable.GetString(-943689418)
        End Select

        ' For grouping 5, one group per decoded value is created in sorted order, so the tabs
        ' follow that order. Each is flagged not revisited, so values with no rows in this run are
        ' removed at the end.
        If unsNumeroArea = 5 Then
            Using tblFolios As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943586776) & Empresa & StringTable.GetString(-943605310), True)
                ' ReDim(-1) gives an empty array, and each pass grows it by one. For example,
                ' Length 0 leads to ReDim Preserve (0), then index 0 is filled.
                ReDim Transportistas(-1)
                For Each rw As DataRow In tblFolios.Rows
                    ReDim Preserve Transportistas(Transportistas.Length)
                    Transportistas(Transportistas.Length - 1) = LicenseManager.DecodeCipherText(CStr(rw(StringTable.GetString(-943717035))))
                Next
                Array.Sort(Transportistas)
                For Each strFolioTransportista As String In Transportistas
                    oCelda = AgregarTotalFiltro(strFolioTransportista, strFolioTransportista, False)
                    oCelda.Revisado = False
                Next
            End Using
        End If

        ' Period types 1 to 4 each pick a date column filter and an ordering part. Any other value
        ' leaves Fecha empty, so no date range is applied.
        Select Case unsNumeroTipoPeriodoPronostico
            Case 1
                Fecha = StringTable.GetString(-943534567) & AppGlobals.Functions.FechaMySQL(dtmFechaInicio, True) & StringTable.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(dtmFechaFin, True)
                strCriterio &= StringTable.GetString(-943534560)
            Case 2
                Fecha = StringTable.GetString(-943534530) & AppGlobals.Functions.FechaMySQL(dtmFechaInicio, True) & StringTable.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(dtmFechaFin, True)
                strCriterio &= StringTable.GetString(-943534560)
            Case 3
                Fecha = StringTable.GetString(-943534489) & AppGlobals.Functions.FechaMySQL(dtmFechaInicio, True) & StringTable.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(dtmFechaFin, True)
                strCriterio &= StringTable.GetString(-943534450)
            Case 4
                Fecha = StringTable.GetString(-943534436) & AppGlobals.Functions.FechaMySQL(dtmFechaInicio, True) & StringTable.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(dtmFechaFin, True)
                strCriterio &= StringTable.GetString(-943534425)
        End Select

        strCriterio = strCriterio.Replace(StringTable.GetString(-943583879), StringTable.GetString(-943586752))

        cliCliente = StringTable.GetString(-943718069)
        cliProveedor = StringTable.GetString(-943718069)
        cliRegistro = StringTable.GetString(-943718069)

        ' Client type 2 restricts the query to the client chosen in ocxCliente; other types keep
        ' the filler fragment.
        If bytXTipoCliente = 2 Then
            cliCliente = StringTable.GetString(-943691163) & ocxCliente.IndiceCliente & StringTable.GetString(-943718069)
        End If

        If Not rgcOpcionMostrarPropuestos.Seleccionado(-1) Then
            Dim partesFiltro(6) As String
            partesFiltro(0) = StringTable.GetString(-943534411)
            partesFiltro(1) = CStr(2)
            partesFiltro(2) = StringTable.GetString(-943542834)
            partesFiltro(3) = CStr(Empresa)
            partesFiltro(4) = StringTable.GetString(-943584243)
            partesFiltro(5) = rgcOpcionMostrarPropuestos.FiltroSeleccionado(StringTable.GetString(-943542807))
            partesFiltro(6) = StringTable.GetString(-943584240)
            cliProveedor = String.Concat(partesFiltro)
            cliRegistro = StringTable.GetString(-943584197)
        End If

        ' Opened here and released by TerminarHorariosHabil at the end of the method.
        colHorarios = AppGlobals.Functions.IniciarHorariosHabil(AppGlobals.Connection, Empresa, Estructuras.dcTipoObjeto.Ninguno, 0)

        ' The query is the 15 pieces joined in this fixed order; the filter lists return their
        ' selected criteria as text.
        Dim orsSQL(14) As String
        orsSQL(0) = StringTable.GetString(-943535816)
        orsSQL(1) = cliProveedor
        orsSQL(2) = StringTable.GetString(-943536081)
        orsSQL(3) = CStr(mReporteDefault)
        orsSQL(4) = StringTable.GetString(-943535119)
        orsSQL(5) = CStr(Empresa)
        orsSQL(6) = StringTable.GetString(-943718069)
        orsSQL(7) = Fecha
        orsSQL(8) = StringTable.GetString(-943584243)
        orsSQL(9) = rgcOpcionTiempos.FiltroSeleccionado(StringTable.GetString(-943545089))
        orsSQL(10) = rgcOpcionCliIndep.FiltroSeleccionado(StringTable.GetString(-943535434))
        orsSQL(11) = rgcOpcionMostrados.FiltroSeleccionado(StringTable.GetString(-943535422))
        orsSQL(12) = cliCliente
        orsSQL(13) = cliRegistro
        orsSQL(14) = strCriterio

        Dim strSQL As String = String.Concat(orsSQL)

        ' Layout is suspended on every grid during the fill and resumed by ActualizarCriterios(2)
        ' at the end.
        ActualizarCriterios(1)
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm())
        AppGlobals.Functions.Avanzar()
        AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583660))
        Using tbsTabla As DataTable = AppGlobals.Connection.Consultar(strSQL, True)

            AppGlobals.Functions.TerminarProgreso()
            ' The bar gets one step per 200 rows. For example, 1,050 rows give Int(5.25) = 5
            ' steps, advanced at rows 200, 400, 600, 800 and 1,000.
            AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(tbsTabla.Rows.Count / 200)), Me.FindForm())

            AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583621))

            intIncrementarProgreso = 0
            For Each drFiltro In tbsTabla.Rows
                intIncrementarProgreso += 1
                If intIncrementarProgreso Mod 200 = 0 Then
                    AppGlobals.Functions.Avanzar()
                End If
                oCelda = Nothing

                strFolio = LicenseManager.DecodeCipherText(CStr(drFiltro(StringTable.GetString(-943673070))))
                mNombreCliente = CStr(drFiltro(StringTable.GetString(-943692250)))
                strProspecto = CStr(drFiltro(StringTable.GetString(-943704707)))
                mMoneda = CStr(drFiltro(StringTable.GetString(-943545550)))
                mDescripcion = CStr(drFiltro(StringTable.GetString(-943689418)))
                strTransportista = LicenseManager.DecodeCipherText(CStr(drFiltro(StringTable.GetString(-943535394))))
                strContacto = CStr(drFiltro(StringTable.GetString(-943564242)))
                ' The display text comes from the language table at the row's numeric value plus
                ' 10.
                strCitaPromesa = AppGlobals.Languages.MensajePantallaReferencia(StringTable.GetString(-943628228), StringTable.GetString(-943631156), CInt(drFiltro(StringTable.GetString(-943687729))) + 10, String.Empty)

                ' A non-empty CadenaSerie joins two columns when the second is not null. It marks
                ' the row as unavailable for capture.
                CadenaSerie = String.Empty
                If Not drFiltro.IsNull(StringTable.GetString(-943535390)) Then
                    CadenaSerie = CStr(drFiltro(StringTable.GetString(-943535372))) & CStr(drFiltro(StringTable.GetString(-943535390)))
                End If

                ' Chooses the row's group. Grouping 1 puts everything in one group. Grouping 3
                ' keys by month number followed by year digits of the date column that matches the
                ' period type, titled with a formatted date. The other groupings key by a text
                ' value.
                Select Case unsNumeroArea
                    Case 1
                        oCelda = AgregarTotalFiltro(StringTable.GetString(-943586371), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 36), False)
                    Case 2
                        oCelda = AgregarTotalFiltro(mNombreCliente, mNombreCliente, False)
                    Case 3
                        dtmFechaGrupo = Nothing
                        Select Case unsNumeroTipoPeriodoPronostico
                            Case 1
                                dtmFechaGrupo = CDate(drFiltro(StringTable.GetString(-943717850))).Date
                            Case 2
                                dtmFechaGrupo = CDate(drFiltro(StringTable.GetString(-943524602)))
                            Case 3
                                dtmFechaGrupo = CDate(drFiltro(StringTable.GetString(-943561476)))
                            Case 4
                                dtmFechaGrupo = CDate(drFiltro(StringTable.GetString(-943631150)))
                        End Select
                        oCelda = AgregarTotalFiltro(dtmFechaGrupo.Month & dtmFechaGrupo.Year, Format(dtmFechaGrupo, StringTable.GetString(-943583559)), False)
                    Case 4
                        oCelda = AgregarTotalFiltro(mMoneda, mMoneda, False)
                    Case 5
                        oCelda = AgregarTotalFiltro(strTransportista, strTransportista, False)
                    Case 6
                        oCelda = AgregarTotalFiltro(strCitaPromesa, strCitaPromesa, False)
                    Case 7
                        oCelda = AgregarTotalFiltro(mDescripcion, mDescripcion, False)
                End Select

                With oCelda
                    ' Appends one row to the group grid and fills it. Rows without a serie start
                    ' checked; rows with one start unchecked with the checkbox hidden.
                    .Filtro.RowCount += 1

                    Fila = .Filtro.Rows.Item(.Filtro.Rows.Count - 1)
                    With Fila.Cells
                        If CadenaSerie.Length = 0 Then
                            .Item(StringTable.GetString(-943534129)).Value = True
                        Else
                            .Item(StringTable.GetString(-943534129)).Value = False
                            DirectCast(.Item(StringTable.GetString(-943534129)), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado = False
                        End If
                        .Item(StringTable.GetString(-943686466)).Value = CStr(drFiltro(StringTable.GetString(-943705970))) & CStr(drFiltro(StringTable.GetString(-943705958)))
                        .Item(StringTable.GetString(-943686466)).Tag = CLng(drFiltro(StringTable.GetString(-943656604)))
                        .Item(StringTable.GetString(-943673070)).Value = strFolio
                        .Item(StringTable.GetString(-943704674)).Value = mNombreCliente
                        .Item(StringTable.GetString(-943704707)).Value = strProspecto
                        .Item(StringTable.GetString(-943704707)).Tag = CLng(drFiltro(StringTable.GetString(-943703060)))
                        .Item(StringTable.GetString(-943697091)).Value = CStr(drFiltro(StringTable.GetString(-943697091)))
                        .Item(StringTable.GetString(-943697091)).Tag = CLng(drFiltro(StringTable.GetString(-943616018)))
                        .Item(StringTable.GetString(-943705427)).Value = strCitaPromesa
                        .Item(StringTable.GetString(-943545550)).Value = mMoneda
                        .Item(StringTable.GetString(-943689418)).Value = mDescripcion
                        .Item(StringTable.GetString(-943524563)).Value = strTransportista
                        .Item(StringTable.GetString(-943564242)).Value = strContacto
                        .Item(StringTable.GetString(-943673015)).Value = drFiltro(StringTable.GetString(-943673015))
                        .Item(StringTable.GetString(-943673015)).Tag = CLng(drFiltro(StringTable.GetString(-943700982)))
                        .Item(StringTable.GetString(-943672996)).Value = drFiltro(StringTable.GetString(-943672996))
                        .Item(StringTable.GetString(-943524559)).Value = drFiltro(StringTable.GetString(-943717850))
                        .Item(StringTable.GetString(-943524540)).Value = drFiltro(StringTable.GetString(-943714849))
                        .Item(StringTable.GetString(-943524526)).Value = drFiltro(StringTable.GetString(-943714839))
                        .Item(StringTable.GetString(-943643392)).Value = drFiltro(StringTable.GetString(-943524497))
                        .Item(StringTable.GetString(-943524602)).Value = drFiltro(StringTable.GetString(-943524602))
                        .Item(StringTable.GetString(-943534085)).Value = CadenaSerie
                        .Item(StringTable.GetString(-943534085)).Tag = CLng(drFiltro(StringTable.GetString(-943698694)))
                    End With
                    ' Linea is the group's row in the summary grid; its count column rises by one
                    ' per row, so three rows give 3.
                    With .Linea.Cells
                        .Item(StringTable.GetString(-943711212)).Value = CInt(.Item(StringTable.GetString(-943711212)).Value) + 1
                    End With

                    ' The tag carries the source line id and product index that ClicReportar and
                    ' DesglozarCapturarPartes need.
                    FilaA = .Filtro.Rows.Item(.Filtro.RowCount - 1)
                    oLineaCelda = New PurchaseLineTag
                    oLineaCelda.SetSourceLineId(CLng(drFiltro(StringTable.GetString(-943717056))))
                    oLineaCelda.SetProductIndex(CLng(drFiltro(StringTable.GetString(-943700982))))
                    FilaA.Tag = oLineaCelda
                End With

            Next
        End Using

        AppGlobals.Functions.TerminarProgreso()
        ' Drops groups not revisited in this run, such as carriers with no rows.
        ActualizarCeldas(False)

        PonerTotales()

        If unsNumeroArea <> 1 Then
            GenerarPestanias()
        End If

        AppGlobals.Functions.TerminarHorariosHabil(colHorarios)

        ActualizarCriterios(2)

    End Sub

    Private Sub ActualizarCeldas(ByVal Todo As Boolean)
        Dim intCelda As Integer = 1
        Do While intCelda <= mTablaFiscal.Count
            Dim oCelda As Estructuras.celTotalFiltro = DirectCast(mTablaFiscal(intCelda), Estructuras.celTotalFiltro)
            If Not oCelda.Revisado Or Todo Then
                RemoveHandler oCelda.Filtro.CellDoubleClick, AddressOf ListadoDobleClic
                RemoveHandler oCelda.Filtro.KeyDown, AddressOf TeclasFicha
                oCelda.Dispose()
                mTablaFiscal.Remove(intCelda)
                intCelda -= 1
            End If
            intCelda += 1
        Loop
        If Todo Then
            mTablaFiscal.Clear()
            GridResultados.Rows.Clear()
        End If
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' Returns the group for Clave, creating it on first use, and marks it revisited. Empty key or
    ''' title becomes a system text, and spaces in the key become underscores, so "North Zone"
    ''' becomes "North_Zone".
    ''' </summary>
    Private Function AgregarTotalFiltro(ByVal Clave As String, ByVal Titulo As String, ByVal Ordenar As Boolean) As Estructuras.celTotalFiltro
        Dim oCelda As Estructuras.celTotalFiltro
        Dim oElemento As ListViewItem
        If Clave.Length = 0 Then
            Clave = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 40)
        End If
        If Titulo.Length = 0 Then
            Titulo = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 40)
        End If
        Clave = Clave.Replace(" "c, "_"c)
        If Not mTablaFiscal.Contains(Clave.Replace(" "c, "_"c)) Then
            Dim intIndice As Integer
            Dim intPosicion As Integer = -1
            ' With Ordenar True, the new group goes before the first group from index 2 on whose
            ' name sorts after the key. For example, with names B then D at indexes 2 and 3, key C
            ' gets position 3. The totals group is never moved, and -1 appends.
            If Clave <> StringTable.GetString(-943586312) And Ordenar Then
                For intIndice = 2 To mTablaFiscal.Count
                    If DirectCast(mTablaFiscal(intIndice), Estructuras.celTotalFiltro).NombreFiltro.CompareTo(Clave) > 0 And DirectCast(mTablaFiscal(intIndice), Estructuras.celTotalFiltro).NombreFiltro <> StringTable.GetString(-943586312) Then
                        intPosicion = intIndice
                        Exit For
                    End If
                Next
            End If
            oCelda = New Estructuras.celTotalFiltro(TabPrincipal, GridResultados, Clave, Titulo, intPosicion)
            With oCelda
                .Filtro.Name = StringTable.GetString(-943585506)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943534146), 0, 20, DataGridViewContentAlignment.MiddleRight, 17, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943693669), 1, 60, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Columna, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692747), 2, 80, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Columna, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943686942), 3, 200, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Columna, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692250), 4, 100, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Columna, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692287), 5, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Columna, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943642174), 6, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Columna, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692423), 8, 80, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Columna, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692050), 11, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Columna, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943564050), 16, 50, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Columna, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943535394), 7, 150, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Columna, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943576957), 9, 120, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Columna, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943661157), 17, 150, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Columna, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943524559), 10, 130, DataGridViewContentAlignment.MiddleCenter, 13, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943524481), 12, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Numero, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943679553), 0, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Numero, 0, mNombreReporteDefault)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943622109), 14, 60, DataGridViewContentAlignment.MiddleCenter, 3, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943524467), 15, 90, DataGridViewContentAlignment.MiddleCenter, 7, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943534085), 19, 60, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Columna, 0, String.Empty)
                ' Without the permission that also gates the send-to-capture button, the checkbox
                ' column is hidden.
                If Not LicenseManager.HasPermission(StringTable.GetString(-943534284), Empresa) Then
                    .Filtro.Columns(StringTable.GetString(-943534146)).Visible = False
                End If
                AddHandler .Filtro.CellDoubleClick, AddressOf ListadoDobleClic
                AddHandler .Filtro.KeyDown, AddressOf TeclasFicha
                ' Columns tagged -1 are always hidden. The column list then decides the rest, and
                ' it can never reveal a -1 column.
                For Each oColumna As DataGridViewColumn In .Filtro.Columns
                    If CInt(oColumna.Tag) = -1 Then
                        oColumna.Visible = False
                    End If
                Next
                For Each oElemento In rgcOpcionVarios.Lista.Items
                    .Filtro.Columns(CInt(oElemento.Tag)).Visible = oElemento.Checked And CInt(.Filtro.Columns(CInt(oElemento.Tag)).Tag) > -1
                Next
            End With
            If intPosicion = -1 Then
                mTablaFiscal.Add(oCelda, Clave)
            Else
                ' The third argument of Collection.Add is Before, so the group is inserted ahead
                ' of the one found above.
                mTablaFiscal.Add(oCelda, Clave, intPosicion)
            End If
        Else
            oCelda = DirectCast(mTablaFiscal(Clave), Estructuras.celTotalFiltro)
        End If
        oCelda.Revisado = True
        Return oCelda
    End Function

    ''' <summary>
    ''' Takes the first control of the selected tab as its grid. It returns Nothing for an empty
    ''' tab, or when SoloFicha asks for a detail grid and the grid's Tag is not 1.
    ''' </summary>
    Private Function AreaDatos(ByVal SoloFicha As Boolean) As DataGridView
        If TabPrincipal.SelectedTab.Controls.Count = 0 Then
            Return Nothing
        End If
        Dim oControl As Control = TabPrincipal.SelectedTab.Controls(0)
        If CByte(DirectCast(oControl, DataGridView).Tag) = 1 Or Not SoloFicha Then
            Return DirectCast(oControl, DataGridView)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' State 1 suspends layout on the summary grid and every group grid; any other value resumes
    ''' them.
    ''' </summary>
    Private Sub ActualizarCriterios(ByVal Estado As Byte)
        If Estado = 1 Then
            GridResultados.SuspendLayout()
        Else
            GridResultados.ResumeLayout()
        End If
        For Each oCelda As Estructuras.celTotalFiltro In mTablaFiscal
            If Estado = 1 Then
                oCelda.Filtro.SuspendLayout()
            Else
                oCelda.Filtro.ResumeLayout()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sums the count column into a new last row of the summary grid, then adds a sum line to each
    ''' group except the totals group.
    ''' </summary>
    Private Sub PonerTotales()
        Dim strColumnas As String() = {StringTable.GetString(-943706520)}
        AppGlobals.Functions.AgregarLineaSuma(GridResultados, StringTable.GetString(-943586371), 0)
        AppGlobals.Functions.ProcesarColumnaSuma(GridResultados, strColumnas, GridResultados.RowCount - 1, StringTable.GetString(-943586371), 0, Nothing)
        For Each oCelda As Estructuras.celTotalFiltro In mTablaFiscal
            If oCelda.NombreFiltro <> StringTable.GetString(-943586312) Then
                AppGlobals.Functions.AgregarLineaSuma(oCelda.Filtro, StringTable.GetString(-943686942), 0)
                Dim strColumnasFiltro As String() = New String() {}
                AppGlobals.Functions.ProcesarColumnaSuma(oCelda.Filtro, strColumnasFiltro, oCelda.Filtro.RowCount - 1, StringTable.GetString(-943686942), 0, Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The title joins the profile name, the form text, the current time and the tab text. The
    ''' checkbox column is left out of the print, and the printer is disposed after preview or
    ''' print.
    ''' </summary>
    Private Sub ClicImprimir(ByVal oListado As DataGridView)
        Dim strSumar As String() = {StringTable.GetString(-943686942)}
        Dim strOcultar As String() = {StringTable.GetString(-943534146)}
        Dim strTitulo As String = mReporte.NombreReporte & StringTable.GetString(-943718069) & Text & StringTable.GetString(-943584916) & AppGlobals.Functions.Formato(Now, 15, 0, True, False) & StringTable.GetString(-943711179) & DirectCast(oListado.Parent, TabPage).Text
        Using oImpresion As New GridPrinter(oListado, strTitulo, Empresa, True, strSumar, strOcultar, False)
            oImpresion.PrintOrPreview(AddressOf GeneralHabilitado, Me)
        End Using
    End Sub

    ''' <summary>
    ''' Removes the summary grid's last row, the sum line PonerTotales added on the previous run,
    ''' and resets every group.
    ''' </summary>
    Private Sub DesactivarCeldas()
        If GridResultados.RowCount > 0 Then
            GridResultados.RowCount -= 1
        End If
        For Each oCelda As Estructuras.celTotalFiltro In mTablaFiscal
            oCelda.Reiniciar()
        Next
    End Sub

    ''' <summary>
    ''' Indice is the column index stored as the item tag in Prepara, so the same column is shown or
    ''' hidden in every group grid.
    ''' </summary>
    Private Sub COMSeleccionado(ByVal oLista As ocxListaComando, ByVal Indice As Long, ByVal Seleccionado As Boolean, ByVal Texto As String)
        Select Case oLista.Name
            Case StringTable.GetString(-943586388)
                For Each oCelda As Estructuras.celTotalFiltro In mTablaFiscal
                    With oCelda.Filtro.Columns(CInt(Indice))
                        If .Visible <> Seleccionado Then
                            .Visible = Seleccionado
                        End If
                    End With
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Abrir False means a profile was loaded: the header, filters and radio buttons are refreshed,
    ''' the capture form is discarded, and the report re-runs if the profile has a name. Abrir True
    ''' opens the named form for the negated index.
    ''' </summary>
    Private Sub ResultadoCambiarReporte(ByVal Abrir As Boolean, ByVal IndiceReporte As Long)
        If Not Abrir Then
            AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), StringTable.GetString(-943628425), mReporte.NombreReporte, 0)
            PrepararEventosFiltros()
            If mfrmExcel IsNot Nothing Then
                mfrmExcel.Dispose()
            End If
            mfrmExcel = Nothing
            If mReporte.NombreReporte <> String.Empty Then
                ClicPrincipal(True)
            End If
        Else
            Call AppGlobals.OpenFormByName(StringTable.GetString(-943546296), Empresa, -IndiceReporte, 0, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' The save button is enabled only while the profile has unsaved changes.
    ''' </summary>
    Private Sub ModificadoReportar(ByVal HayCambios As Boolean)

        AppGlobals.Functions.BotonEnabled(BarraHerramientas, StringTable.GetString(-943586538), HayCambios)

    End Sub

    ''' <summary>
    ''' The search box always works on the grid of the current tab.
    ''' </summary>
    Private Sub BuscadorBuscar(ByRef Listado As DataGridView, ByRef Barra As ToolStrip) Handles Buscador.Buscar
        Listado = AreaDatos(False)
        Barra = BarraHerramientas
    End Sub

    ''' <summary>
    ''' Resets the search to show every row and resets the scroll bars. It then scrolls to the
    ''' selected row's first visible cell, since FirstDisplayedCell needs a visible cell.
    ''' </summary>
    Private Sub PestaniasClick(sender As Object, e As EventArgs) Handles TabPrincipal.Click
        AppGlobals.Functions.DarFoco(TabPrincipal.SelectedTab.Controls(0), False)
        Buscador.Borrar(String.Empty)
        Buscador.MostrarTodo(AreaDatos(False))
        Dim oListado As DataGridView
        Dim intColumna As Integer
        With AreaDatos(False)
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With
        oListado = AreaDatos(False)
        If oListado.SelectedRows.Count > 0 Then
            For intColumna = 0 To oListado.ColumnCount - 1
                If oListado.SelectedRows(0).Cells(intColumna).Visible Then
                    oListado.FirstDisplayedCell = oListado.SelectedRows(0).Cells(intColumna)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the totals tab from every other group. Each group gives a heading row with its tab
    ''' text, then all its rows, its sum line included, then a blank row. For example, groups of 3
    ''' and 2 rows fill rows 0 to 4 and 5 to 8, and a final sum line follows. intTotalRenglones
    ''' excludes each group's sum line.
    ''' </summary>
    Private Sub GenerarPestanias()
        Dim intRenglon As Integer
        Dim oTotales As Estructuras.celTotalFiltro
        Dim intCelda As Integer
        Dim FilaDestino As DataGridViewRow
        Dim FilaOrigen As DataGridViewRow
        Dim oCelda As Estructuras.celTotalFiltro
        Dim intEstilo As Integer
        Dim intColumna As Integer
        Dim estTitulo As DataGridViewCellStyle
        Dim intTotalRenglones As Integer = 0

        For Each oCelda In mTablaFiscal
            If oCelda.NombreFiltro <> StringTable.GetString(-943586312) Then
                intTotalRenglones += oCelda.Filtro.RowCount - 1
            End If
        Next

        estTitulo = New DataGridViewCellStyle
        With estTitulo
            .Font = New Font(GridResultados.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With

        AppGlobals.Functions.IniciarProgreso(1, True, intTotalRenglones, Me.FindForm())
        ' The totals group already exists from ClicPrincipal, so this lookup returns it and marks
        ' it revisited.
        oTotales = AgregarTotalFiltro(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54), False)
        intRenglon = -1
        For Each oCelda In mTablaFiscal
            If oCelda.NombreFiltro <> StringTable.GetString(-943586312) Then
                intRenglon += 1
                oTotales.Filtro.RowCount = intRenglon + 1
                oTotales.Filtro.Rows(intRenglon).DefaultCellStyle = estTitulo
                With oTotales.Filtro.Rows(intRenglon).Cells
                    .Item(StringTable.GetString(-943673070)).Value = oCelda.Tab.Text
                    .Item(StringTable.GetString(-943534129)).Value = False
                    DirectCast(.Item(StringTable.GetString(-943534129)), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado = False
                    For intColumna = 0 To oCelda.Filtro.ColumnCount - 1
                        .Item(intColumna).Style = estTitulo
                    Next
                End With
                oTotales.Filtro.RowCount += oCelda.Filtro.RowCount
                For Each FilaOrigen In oCelda.Filtro.Rows
                    AppGlobals.Functions.Avanzar()
                    intRenglon += 1
                    FilaDestino = oTotales.Filtro.Rows(intRenglon)
                    ' Values, tags and checkbox state are copied, so ClicReportar and
                    ' ListadoDobleClic can act on totals-tab rows too.
                    FilaDestino.Tag = FilaOrigen.Tag
                    For intCelda = 0 To FilaOrigen.Cells.Count - 1
                        FilaDestino.Cells(intCelda).Value = FilaOrigen.Cells(intCelda).Value
                        FilaDestino.Cells(intCelda).Tag = FilaOrigen.Cells(intCelda).Tag
                        If TypeOf FilaDestino.Cells(intCelda) Is Estructuras.DataGridViewDisableCheckBoxCell Then
                            DirectCast(FilaDestino.Cells(intCelda), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado = DirectCast(FilaOrigen.Cells(intCelda), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado
                        End If
                    Next
                    ' The group's last row is its sum line, so its styles are copied and its
                    ' checkbox is switched off.
                    If FilaOrigen.Index = oCelda.Filtro.RowCount - 1 Then
                        For intEstilo = 0 To FilaOrigen.Cells.Count - 1
                            FilaDestino.Cells(intEstilo).Style = FilaOrigen.Cells(intEstilo).Style
                        Next
                        Try
                            FilaDestino.Cells(StringTable.GetString(-943534129)).Value = False
                            DirectCast(FilaDestino.Cells(StringTable.GetString(-943534129)), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado = False
                        Catch ex As Exception
                        End Try
                    End If
                    FilaDestino = Nothing
                Next
                ' A blank row with a disabled checkbox separates this group from the next one.
                intRenglon += 1
                oTotales.Filtro.RowCount = intRenglon + 1
                With oTotales.Filtro.Rows(intRenglon).Cells
                    .Item(StringTable.GetString(-943534129)).Value = False
                    DirectCast(.Item(StringTable.GetString(-943534129)), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado = False
                End With
            End If
        Next
        ' The final sum line uses the company's sale-amount decimals and the heading style.
        AppGlobals.Functions.AgregarLineaSuma(oTotales.Filtro, StringTable.GetString(-943686942), _datosEmpresa.DecimalImportesVenta, estTitulo)
        Dim strColumnas As String() = New String() {}
        AppGlobals.Functions.ProcesarColumnaSuma(oTotales.Filtro, strColumnas, oTotales.Filtro.RowCount - 1, StringTable.GetString(-943686942), intTotalRenglones, Nothing)
        AppGlobals.Functions.TerminarProgreso()
    End Sub

    ''' <summary>
    ''' Stores the chosen client in the profile; ImprimirPerfilDefault puts it back.
    ''' </summary>
    Private Sub ClienteModificado(ByVal sender As Object, ByVal Modificado As Boolean) Handles ocxCliente.Modificado
        mReporte.GuardarValor(StringTable.GetString(-943586348), Me.ocxCliente.IndiceCliente)

    End Sub

    ''' <summary>
    ''' Closing is cancelled when the profile does not confirm. A profile without a name is saved
    ''' before the base close runs.
    ''' </summary>
    Protected Overrides Sub frmDatos_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        If Not mReporte.ConfirmarReporte() Then
            e.Cancel = True
            Exit Sub
        End If

        If mReporte.NombreReporte.Length = 0 Then
            mReporte.GuardarReporte()
        End If
        MyBase.frmDatos_FormClosing(sender, e)
    End Sub

    ''' <summary>
    ''' Row tag for result rows. ClicPrincipal sets the source line id and product index.
    ''' ClicReportar sets the capture line and the recorded quantity, and DesglozarCapturarPartes
    ''' reads all four.
    ''' </summary>
    Private NotInheritable Class PurchaseLineTag
        Private mProductIndex As Long
        Private mCapturaLinea As objCaptura.Captura.capLinea
        Private mSourceLineId As Long
        Private mQuantity As Integer

        Public Sub New()
            Dim oListado As Long = 0

            SetProductIndex(oListado)
            SetCapturaLinea(Nothing)
            SetSourceLineId(0)
            SetQuantity(0)
        End Sub

        Friend Function GetProductIndex() As Long
            Return mProductIndex
        End Function

        Friend Sub SetProductIndex(ByVal x As Long)
            mProductIndex = x
        End Sub

        Friend Function GetCapturaLinea() As objCaptura.Captura.capLinea
            Return mCapturaLinea
        End Function

        Friend Sub SetCapturaLinea(ByVal x As objCaptura.Captura.capLinea)
            mCapturaLinea = x
        End Sub

        Friend Function GetSourceLineId() As Long
            Return mSourceLineId
        End Function

        Friend Sub SetSourceLineId(ByVal x As Long)
            mSourceLineId = x
        End Sub

        ''' <summary>
        ''' Quantity of the linked capture line once this row had been counted; the write-back
        ''' compares the line's final quantity against it.
        ''' </summary>
        Friend Function GetQuantity() As Integer
            Return mQuantity
        End Function

        Friend Sub SetQuantity(ByVal x As Integer)
            mQuantity = x
        End Sub

    End Class

End Class
