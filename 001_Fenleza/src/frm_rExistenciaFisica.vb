' Builds a grouped quantity and cost listing. The user sets options through command lists and
' report-profile controls; AplicarFiltro builds and runs one query and places each result row into
' a grid sheet for its group, which ConsultarAOC creates on first use. Sheets live in
' dicColumnasTipo, keyed by group value, and LimpiarMemoriaFiltro is the only place that disposes
' them. A frmPerfilreporte instance holds the saved option values the filter reads, and its events
' refresh the lists, rerun the filter or enable saving. Cargar_Principal must run before any
' filtering because it creates the profile, the command lists and the collection, and
' BorrarPrincipal tears them down in reverse.
Imports DrataLor
Imports DrataLor.Estructuras
Public Class frm_rExistenciaFisica
    Inherits frmDatos

    ''' <summary>
    ''' Command lists that AplicarFiltro reads through Seleccionado and FiltroSeleccionado; they are
    ''' created in Cargar_Principal, so they are Nothing before it runs and after BorrarPrincipal.
    ''' </summary>
    Private ocxListadoDigital As ocxListaComando
    Private ocxOrdenadoPor As ocxListaComando
    Private ocxPresentacionInv As ocxListaComando
    Private ocxMostrar As ocxListaComando
    ''' <summary>
    ''' ocxMostrar is the exception: its items are column indexes of a sheet grid, and checking or
    ''' unchecking one shows or hides that column.
    ''' </summary>
    Private ocxColumnas As ocxListaComando

    ''' <summary>
    ''' Group sheets (celTotalFiltro) keyed by the group key with spaces turned into underscores;
    ''' ConsultarAOC adds to it and LimpiarMemoriaFiltro removes from it.
    ''' </summary>
    Private dicColumnasTipo As Collection
    ''' <summary>
    ''' The grouping type and breakdown flag used by the previous AplicarFiltro run; the sheets are
    ''' rebuilt whenever either one changes.
    ''' </summary>
    Private mAgrupadoAnterior As Integer
    Private mDesgloseAnterior As Integer
    Private mPerfilReportes As frmPerfilreporte
    ''' <summary>
    ''' Module key handed to mPerfilReportes.Cargar, which selects the set of saved profiles this
    ''' form works with.
    ''' </summary>
    Private cModulo As String = StringDecoder.GetString(-943559565)
    Sub New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs the base load first so Indice and Empresa are set, then builds the form with
    ''' Cargar_Principal(0), finishes loading and fills the header panel with the current profile's
    ''' report name.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa,
                            Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        Cargar_Principal(0)
        TerminarCarga(False)
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)
        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), mPerfilReportes.NombreReporte, 0)
        ObtenerPanelCabecera().Height = 65

        OcultarConfig()
    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frm_rExistenciaFisica"
        End Get
    End Property

    ''' <summary>
    ''' Tab 1 puts focus on dtgFiltro; any tab click also brings back the save command if it was
    ''' hidden, before the base class handles the click.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Select Case IndiceContenido
            Case 1 : AppGlobals.Functions.DarFoco(dtgFiltro, False)
        End Select
        If Not GuardarVisible Then
            MostrarGuardar(True)
        End If
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    ''' <summary>
    ''' One-time setup. It builds the toolbar, moves the option panels into pnlFiltros, creates the
    ''' report profile, adds the command lists and the first grid's columns, and fills the column
    ''' list of ocxMostrar from a temporary sheet. Any value other than 0 does nothing.
    ''' </summary>
    Private Sub Cargar_Principal(ByVal IndicePrincipal As Long)
        If IndicePrincipal <> 0 Then Exit Sub

        Dim mFichas As objFichas.Fichas = ObtenerFichas()
        AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringDecoder.GetString(-943674868), 1, StringDecoder.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
        EstablecerFichas(mFichas)
        AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _datosEmpresa, Empresa, False)

        'menu
        If tlsComandosLimpiar.Items.Count = 0 Then
            AppGlobals.AddToolStripSeparator(tlsComandosLimpiar, StringDecoder.GetString(-943663200), String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, tlsComandosLimpiar, StringDecoder.GetString(-943587137), 33, StringDecoder.GetString(-943587137), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            AppGlobals.AddToolStripButton(Nombre, tlsComandosLimpiar, StringDecoder.GetString(-943558660), 1, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            AppGlobals.AddToolStripSeparator(tlsComandosLimpiar, StringDecoder.GetString(-943682002), String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, tlsComandosLimpiar, StringDecoder.GetString(-943648226), 15, StringDecoder.GetString(-943648226), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            AppGlobals.AddToolStripSeparator(tlsComandosLimpiar, StringDecoder.GetString(-943671815), String.Empty)
            AppGlobals.AddReportMenuItems(tlsComandosLimpiar, AddressOf BarraBotonClick, String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, tlsComandosLimpiar, StringDecoder.GetString(-943657894), 31, StringDecoder.GetString(-943657894), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 2)
            AppGlobals.AddToolStripButton(Nombre, tlsComandosLimpiar, StringDecoder.GetString(-943559168), 3, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943657894), 3)
            AppGlobals.AddToolStripButton(Nombre, tlsComandosLimpiar, StringDecoder.GetString(-943559146), 2, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943657894), 3)
            AppGlobals.AddToolStripSeparator(tlsComandosLimpiar, StringDecoder.GetString(-943587117), String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, tlsComandosLimpiar, StringDecoder.GetString(-943587102), 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)
            AppGlobals.AddToolStripButton(String.Empty, tlsComandosLimpiar, StringDecoder.GetString(-943587085), 34, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943587102), 3)
            AppGlobals.AddToolStripSeparator(tlsComandosLimpiar, StringDecoder.GetString(-943586556), StringDecoder.GetString(-943587102))
            AppGlobals.AddToolStripButton(String.Empty, tlsComandosLimpiar, StringDecoder.GetString(-943586538), 6, StringDecoder.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943587102), 3)
            AppGlobals.AddToolStripButton(String.Empty, tlsComandosLimpiar, StringDecoder.GetString(-943586499), 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943587102), 3)
        End If

        ' Reparenting a panel to pnlFiltros takes it out of Me.Controls and shifts later controls
        ' down one slot. Decrementing mPosicion makes the loop look at the same index again. For
        ' example, after the panel at 3 moves, the control that was at 4 is now at 3.
        Dim mPosicion As Integer = 0, mControl As Control
        Do While mPosicion <= Me.Controls.Count - 1
            mControl = Me.Controls(mPosicion)
            If TypeOf mControl Is Panel AndAlso mControl.Name.Contains(StringDecoder.GetString(-943599054)) Then
                mControl.BackColor = AppGlobals.ColorPalette.FondoMarco
                mControl.Parent = pnlFiltros
                mControl.Hide()
                mControl.BringToFront()
                mPosicion -= 1
            End If
            mPosicion += 1
        Loop

        'perfil de reportes
        mPerfilReportes = New frmPerfilreporte
        AddHandler mPerfilReportes.GeneralHabilitado, AddressOf GeneralHabilitado
        AddHandler mPerfilReportes.CambiarReporte, AddressOf NuevoPerfilDeCambio
        AddHandler mPerfilReportes.Modificado, AddressOf CambiarModificado
        mPerfilReportes.Cargar(cModulo, Empresa, 0)
        ' The index is negated here. NuevoPerfilDeCambio opens a new form with -mIndice, so a
        ' profile 12 arrives as Indice -12 and loads as 12.
        mPerfilReportes.CargarReporte(-Indice)

        'lista de busqueda
        ocxBuscar1.Cargar(True)

        'comandos
        Dim TextoEtiquetaPermisos As String = String.Empty
        ' When the company's TecnicoAlmacen value is 0, the first command list gets a label text;
        ' otherwise its label stays empty.
        If _datosEmpresa.TecnicoAlmacen = 0 Then
            TextoEtiquetaPermisos = StringDecoder.GetString(-943596136)
        End If

        With ocxComandos1
            .Iniciar(My.Application.Info, Empresa, Me.Name, pnlFiltros, tltAyuda)

            ' Each list is registered with GeneralHabilitado as its enable callback and with
            ' mPerfilReportes, which the shown code uses to persist the chosen values. The numbers
            ' 1 to 6 are the command positions that AplicarTecla later uses to find the matching
            ' panel.
            ocxListadoDigital = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943559107), 1, Estructuras.tsgTipoSeleccion.OrdenCompraVenta, TextoEtiquetaPermisos, False, mPerfilReportes, 100, String.Empty, True)
            ocxOrdenadoPor = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943622084), 2, Estructuras.tsgTipoSeleccion.OrdenMovimientoPrecio, StringDecoder.GetString(-943655258), True, mPerfilReportes, 120, String.Empty, False)
            ocxPresentacionInv = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943667858), 3, Estructuras.tsgTipoSeleccion.OrdenMovimientoPrecio, StringDecoder.GetString(-943655224), True, mPerfilReportes, 100, String.Empty, False)
            ocxColumnas = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943578991), 4, Estructuras.tsgTipoSeleccion.OrdenMovimientoPrecio, StringDecoder.GetString(-943655206), True, mPerfilReportes, 100, String.Empty, False)
            ocxMostrar = .AgregarComando(AddressOf GeneralHabilitado, StringDecoder.GetString(-943586388), 6, Estructuras.tsgTipoSeleccion.Sin, String.Empty, False, mPerfilReportes, 100, String.Empty, False)
            .AgregarComando(StringDecoder.GetString(-943597642), 5, 120, String.Empty)

            ' Column show/hide changes from ocxMostrar reach MostrarDetalle; BorrarPrincipal
            ' removes this handler.
            AddHandler ocxMostrar.UnSeleccionado, AddressOf MostrarDetalle
        End With

        'pestanas
        Me.tbcFiltros.TabPages("tbpFiltro").Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "tbcFiltros", 1, String.Empty)

        'manipulacion grid filtro
        AppGlobals.AddGridColumn(Nombre, dtgFiltro, StringDecoder.GetString(-943586371), 0, 350, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.Texto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, dtgFiltro, StringDecoder.GetString(-943681066), 8, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numerico, _datosEmpresa.DecimalCostosCompra, String.Empty)

        ' Syncs the radio buttons and checkboxes with the profile values before the first filter
        ' runs.
        Call MostrarDetalleSeleccionado()

        ' The collection must exist before ConsultarAOC runs below, since that method stores the
        ' temporary sheet in it.
        dicColumnasTipo = New Collection
        'agregar iniciador manual de la lista
        With ocxMostrar
            .IniciarCargaManual()
            ' Creates a throwaway sheet only to read its column layout. Each visible column with a
            ' header becomes an ocxMostrar item whose value is the column index. The sheet is then
            ' disposed by LimpiarMemoriaFiltro(True).
            Dim dtTotales As celTotalFiltro = ConsultarAOC(StringDecoder.GetString(-943587137),
                                               String.Empty, False, 0)
            Dim lmItem As String
            For Each lmColumn As DataGridViewColumn In dtTotales.Filtro.Columns
                If lmColumn.Visible Then
                    lmItem = lmColumn.HeaderText
                    If lmItem.Length > 0 Then
                        .AgregarElementoManual(lmColumn.Index, lmItem, 0)
                    End If
                End If
            Next
            Call LimpiarMemoriaFiltro(True)
            .TerminarCargaManual()
        End With

        ' The profile watches the controls in both panels so that edits mark the report as
        ' modified; saving starts disabled.
        mPerfilReportes.AgregarEventos(Me.pnlContenedor)
        mPerfilReportes.AgregarEventos(Me.pnlControles)
        mPerfilReportes.EstadoGuardar(False)
    End Sub

    ''' <summary>
    ''' Reloads every command list from the profile, then repeats the control sync, so all visible
    ''' options match the newly loaded profile.
    ''' </summary>
    Private Sub Refrescar_Listas()
        ocxOrdenadoPor.Recargar()
        ocxPresentacionInv.Recargar()
        ocxColumnas.Recargar()
        ocxMostrar.Recargar()
        ocxListadoDigital.Recargar()
        MostrarDetalleSeleccionado()
    End Sub

    ''' <summary>
    ''' The radio button whose Tag equals the stored grouping type (default 1) is checked. Radios
    ''' with other tags are left as they are.
    ''' </summary>
    Private Sub MostrarDetalleSeleccionado()
        Dim mControl As Control = Nothing

        'radio buttons
        For Each mControl In Me.pnlContenedor.Controls
            If TypeOf mControl Is RadioButton Then
                If CInt(mPerfilReportes.LeerValor(StringDecoder.GetString(-943585778), 1)) = CInt(mControl.Tag) Then
                    CType(mControl, RadioButton).Checked = True
                End If
            End If
        Next

        'checkboxes
        chkPermitirPreciosContables.Checked = False

        ' Both checkboxes are true only when the stored byte is exactly 1; a missing value reads
        ' as 0 and leaves them unchecked.
        chkDesglose_De_Costos.Checked = CByte(mPerfilReportes.LeerValor(StringDecoder.GetString(-943558761), 0)) = 1
        chkConPedidosPendientes.Checked = CByte(mPerfilReportes.LeerValor(StringDecoder.GetString(-943558852), 0)) = 1

        ' The save button is hidden when the profile is read-only.
        AppGlobals.Functions.BotonVisible(tlsComandosLimpiar, StringDecoder.GetString(-943586538), Not mPerfilReportes.ModoLectura, False)

    End Sub

    ''' <summary>
    ''' Dispatches toolbar commands by button name after the base class handles them. Commands that
    ''' act on a grid get it from dtgActivo: opening a detail needs a detail grid (Tag 1), while
    ''' copy, print and report accept any grid.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' A click that arrives after the form is disposed is ignored.
        If Me.IsDisposed Then Exit Sub

        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            Case StringDecoder.GetString(-943648226)
                Call AplicarFiltro()
            Case StringDecoder.GetString(-943558660)
                If dtgActivo(True) IsNot Nothing Then AbrirDetalle(dtgActivo(True))
            Case StringDecoder.GetString(-943617441)
                If dtgActivo(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(dtgActivo(False), True, True)
            Case StringDecoder.GetString(-943617426)
                If dtgActivo(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(dtgActivo(False), False, False)
            Case StringDecoder.GetString(-943617411)
                If dtgActivo(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(dtgActivo(False), False, True)
            Case StringDecoder.GetString(-943559168)
                If dtgActivo(False) IsNot Nothing Then ImprimirDetalle(dtgActivo(False))
            Case StringDecoder.GetString(-943559146)
                If dtgActivo(False) IsNot Nothing Then exportarDetalle(dtgActivo(False))

            Case StringDecoder.GetString(-943587137)  'filtros
                tbcFiltros.SelectedTab = tbcFiltros.TabPages(0)

            Case StringDecoder.GetString(-943587085)
                mPerfilReportes.AbrirReporte(Me)
            Case StringDecoder.GetString(-943586538)
                mPerfilReportes.GuardarReporte()
            Case StringDecoder.GetString(-943586499)
                mPerfilReportes.GuardarComo(Me, True)
        End Select

    End Sub

    ''' <summary>
    ''' On a detail grid (Tag 1) a double-click opens the row's record. On any other grid the row
    ''' Tag holds a sheet key, and the matching sheet's tab is selected. Header clicks (row -1) are
    ''' ignored.
    ''' </summary>
    Private Sub DobleClickDetalle(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgFiltro.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub

        If CByte(dtgActivo(False).Tag) = 1 Then
            AbrirDetalle(dtgActivo(False))

        Else
            Dim lmSheetID As Object = CStr(dtgFiltro.Rows(e.RowIndex).Tag)
            If lmSheetID Is Nothing Then Exit Sub
            Dim lmClave As String = CStr(lmSheetID)
            If lmClave.Length = 0 Then Exit Sub

            ' The key must match a key in dicColumnasTipo; the stored object's Tab is the tab page
            ' that holds that sheet.
            Me.tbcFiltros.SelectedTab = CType(dicColumnasTipo.Item(lmClave), celTotalFiltro).Tab

        End If

    End Sub

    ''' <summary>
    ''' Makes Enter on a sheet grid open the selected record, like a double-click. Suppressing the
    ''' key stops the grid from moving to the next row.
    ''' </summary>
    Private Sub DobleClickDetPedido(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'habilitar enter en los listados
        If e.KeyCode = Keys.Enter Then
            If dtgActivo(True) IsNot Nothing Then AbrirDetalle(dtgActivo(True))
            e.SuppressKeyPress = True
        End If

    End Sub

    ''' <summary>
    ''' Tear-down mirrors Cargar_Principal. Profile events and control watchers are removed before
    ''' the profile is disposed, and the ocxMostrar handler is removed before the list is disposed.
    ''' It does nothing if the form never finished loading.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        If Not Cargado Then Exit Sub

        mPerfilReportes.QuitarEventos(Me.pnlContenedor)
        mPerfilReportes.QuitarEventos(Me.pnlControles)
        RemoveHandler mPerfilReportes.GeneralHabilitado, AddressOf GeneralHabilitado
        RemoveHandler mPerfilReportes.CambiarReporte, AddressOf NuevoPerfilDeCambio
        RemoveHandler mPerfilReportes.Modificado, AddressOf CambiarModificado
        mPerfilReportes.Dispose()
        RemoveHandler ocxMostrar.UnSeleccionado, AddressOf MostrarDetalle

        ' Disposes every sheet and detaches its grid handlers before the command lists they refer
        ' to go away.
        Call LimpiarMemoriaFiltro(True)

        ocxOrdenadoPor.Dispose()
        ocxPresentacionInv.Dispose()
        ocxColumnas.Dispose()
        ocxMostrar.Dispose()
        ocxListadoDigital.Dispose()

        ocxOrdenadoPor = Nothing
        ocxPresentacionInv = Nothing
        ocxColumnas = Nothing
        ocxMostrar = Nothing
        ocxListadoDigital = Nothing

        MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' Raised when a command button is used: it finds the option panel whose name is the shared
    ''' prefix plus the command key, places it where ocxComandos1 says for that width, and shows it
    ''' above the other controls.
    ''' </summary>
    Private Sub AplicarTecla(ByVal mControl As String) Handles ocxComandos1.BotonAplicado
        Dim objControl() As Control, mObjeto As Control = Nothing
        objControl = pnlFiltros.Controls.Find(StringDecoder.GetString(-943599054) & mControl, False)
        mObjeto = objControl(0)


        mObjeto.Select()

        Dim mLeft As Point = ocxComandos1.Posicion(mControl, mObjeto.Width)

        If Not mObjeto Is Nothing Then
            mObjeto.Location = mLeft
            mObjeto.Show()
            mObjeto.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Escape hides every option panel and clears the last-shown command; returning True marks the
    ''' key as handled so the base class never sees it.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            Case System.Windows.Forms.Keys.Escape
                Call OcultarControles(True)
                Return True
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    ''' <summary>
    ''' Hides the option panels but keeps ocxComandos1.UltimoMostrado.
    ''' </summary>
    Private Sub OcultarcontrolesRapido() Handles ocxComandos1.OcultarTodo
        Call OcultarControles(False)
    End Sub


    ''' <summary>
    ''' Hides each panel in pnlFiltros whose name contains the option-panel prefix. Only when
    ''' mPerfil is True does it also clear the last-shown command.
    ''' </summary>
    Private Sub OcultarControles(ByVal mPerfil As Boolean)
        Dim mControl As Control = Nothing
        For Each mControl In pnlFiltros.Controls
            If TypeOf mControl Is Panel Then
                If mControl.Name.Contains(StringDecoder.GetString(-943599054)) Then mControl.Hide()
            End If
        Next

        If mPerfil Then ocxComandos1.UltimoMostrado = String.Empty

    End Sub

    ''' <summary>
    ''' Runs the report. It reads grouping and breakdown options from the profile, builds one query
    ''' from fixed text pieces and the lists' filter fragments, and routes each result row to its
    ''' group's sheet. Then it trims each sheet, adds sum lines and, for grouped views, builds the
    ''' summary sheet. Layout is suspended for the whole load and resumed at the end.
    ''' </summary>
    Private Sub AplicarFiltro()
        Call OcultarControles(True)

        Dim dr As DataRow, lsCondicion As String, lmDesglose As Byte
        Dim curCantidad As Decimal, lsOrden As String, lsRango As String
        Dim lmTotales As celTotalFiltro
        ' Grouping type 1 puts every row on a single sheet, 2 groups by quantity range, and 3 to 7
        ' group by a text column of the row.
        Dim TipoAgrupado As Int32 = CInt(mPerfilReportes.LeerValor(StringDecoder.GetString(-943585778), 1))
        Dim lsAgrupado3 As String, lsAgrupado4 As String, lsAgrupado5 As String, lsAgrupado6 As String, lsAgrupado7 As String
        Dim lsSeleccion As String, lsOrigen As String, lsAdicional As String
        Dim lmContador As Integer
        Dim curCostoTotal As Decimal, curCantidadBase As Decimal, curCantidadPrevia As Decimal, curCantidadFisica As Decimal
        Dim lsColumnas1 As String, lsColumnas2 As String, lsConsulta As String
        Dim lmOpcion As Byte = CByte(mPerfilReportes.LeerValor(StringDecoder.GetString(-943558761), 0))
        lmDesglose = CByte(mPerfilReportes.LeerValor(StringDecoder.GetString(-943558852), 0))
        'En caso de que cambien el tipo de detalle las columnas serán diferentes en número y tipo, por lo 
        'tanto hay que eliminar las columnas dinámicas y al momento de realizar un nuevo filtro se cargaran 
        'las columnas con los tipos necesarios.
        If mAgrupadoAnterior <> TipoAgrupado Or mDesgloseAnterior <> lmDesglose Then
            Call LimpiarMemoriaFiltro(True)
        End If
        mAgrupadoAnterior = TipoAgrupado
        mDesgloseAnterior = lmDesglose
        Call LimpiarMemoriaFiltro(True)

        ' For grouped views the summary sheet is created before any group sheet, so it is the
        ' first entry in dicColumnasTipo; ConstruirResumen fills it later.
        If TipoAgrupado <> 1 Then
            Call ConsultarAOC(StringDecoder.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 54), lmDesglose = 0, 0)
        End If

        lsOrden = StringDecoder.GetString(-943586752)
        ' Only groupings 2 and 3 add an extra ordering piece; every other type uses only the
        ' common start and end pieces.
        Select Case TipoAgrupado
            Case 2
                lsOrden &= StringDecoder.GetString(-943559091)
            Case 3
                lsOrden &= StringDecoder.GetString(-943621228)
        End Select
        lsOrden &= StringDecoder.GetString(-943559039)
        lsOrden = lsOrden.Replace(StringDecoder.GetString(-943583879), StringDecoder.GetString(-943586752))

        lsColumnas2 = String.Empty
        lsColumnas1 = String.Empty
        lsOrigen = String.Empty
        If Not ocxListadoDigital.Seleccionado(-1) Then
            lsColumnas1 = ocxListadoDigital.FiltroSeleccionado(StringDecoder.GetString(-943559005))
        End If
        lsColumnas1 = StringDecoder.GetString(-943558978)
        lsColumnas2 = StringDecoder.GetString(-943558957)
        lsSeleccion = String.Empty
        lsAdicional = String.Empty
        ' The breakdown flag chooses between two source/select pairs. Only the non-breakdown form
        ' adds the extra fragment lsAdicional.
        If lmDesglose = 1 Then
            lsOrigen = StringDecoder.GetString(-943560410)
            lsSeleccion = StringDecoder.GetString(-943560355)
            lsAdicional = String.Empty
        Else
            lsOrigen = StringDecoder.GetString(-943560300)
            lsSeleccion = StringDecoder.GetString(-943560209)
            lsAdicional = StringDecoder.GetString(-943560631)
        End If

        ' lsCondicion starts from a fixed prefix, and a connector is added before each later part
        ' only if something was already appended. With option 1 and breakdown 1 the result is
        ' prefix, option part, connector, breakdown part. If nothing was added, the condition is
        ' emptied so no bare prefix reaches the query.
        lsCondicion = StringDecoder.GetString(-943583864)
        If lmOpcion = 1 Then
            lsCondicion &= StringDecoder.GetString(-943560512)
        End If
        If lmDesglose = 1 Then
            If lsCondicion <> StringDecoder.GetString(-943583864) Then
                lsCondicion &= StringDecoder.GetString(-943619118)
            End If
            lsCondicion &= StringDecoder.GetString(-943559895)
        End If
        If ocxListadoDigital.Seleccionado(-1) Then
            If lsCondicion <> StringDecoder.GetString(-943583864) Then
                lsCondicion &= StringDecoder.GetString(-943619118)
            End If
            lsCondicion &= StringDecoder.GetString(-943559848)
        End If
        If lsCondicion = StringDecoder.GetString(-943583864) Then
            lsCondicion = String.Empty
        End If

        ' Empresa and the constant 5 are placed into the text. The three list fragments are
        ' appended in order, before the source, condition and ordering pieces.
        lsConsulta = StringDecoder.GetString(-943559837) & lsSeleccion & StringDecoder.GetString(-943549121) & lsColumnas1 &
                     StringDecoder.GetString(-943549382) & ocxListadoDigital.FiltroSeleccionado(StringDecoder.GetString(-943549195)) &
                     StringDecoder.GetString(-943548671) & lsColumnas2 & StringDecoder.GetString(-943548573) & lsAdicional &
                     StringDecoder.GetString(-943548810) & CStr(Empresa) & StringDecoder.GetString(-943548730) & CStr(5) &
                     StringDecoder.GetString(-943577633) & ocxOrdenadoPor.FiltroSeleccionado(StringDecoder.GetString(-943548694)) &
                     ocxPresentacionInv.FiltroSeleccionado(StringDecoder.GetString(-943548698)) &
                     ocxColumnas.FiltroSeleccionado(StringDecoder.GetString(-943548686)) & lsOrigen & lsCondicion & lsOrden

        ' Suspends layout on dtgFiltro and every sheet; it must be paired with
        ' SuspenderListados(2) at the end.
        SuspenderListados(1)
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm())
        AppGlobals.Functions.Avanzar()
        AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583660))
        Using dt As DataTable = AppGlobals.Connection.Consultar(lsConsulta, True)
            AppGlobals.Functions.TerminarProgreso()
            ' The progress bar advances once per 200 rows. For 450 rows that is Int(2.25) = 2
            ' steps, taken at rows 200 and 400.
            AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(dt.Rows.Count / 200)), Me.FindForm())
            AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583621))
            lmContador = 0
            For Each dr In dt.Rows
                lmContador += 1
                If lmContador Mod 200 = 0 Then
                    AppGlobals.Functions.Avanzar()
                End If
                ' All per-row values are reset, so a null column in this row never carries over
                ' the previous row's value; null text becomes empty and null numbers become 0.
                lmTotales = Nothing
                lsAgrupado3 = String.Empty
                lsAgrupado6 = String.Empty
                lsAgrupado7 = String.Empty
                curCantidad = 0
                curCantidadPrevia = 0
                curCantidadFisica = 0
                curCantidadBase = 0
                Dim curPedido As Decimal = 0
                curCostoTotal = 0
                lsAgrupado4 = String.Empty
                lsAgrupado5 = String.Empty
                Dim curValorExtra As Decimal = 0

                If Not dr.IsNull(StringDecoder.GetString(-943678923)) Then
                    lsAgrupado4 = CStr(dr(StringDecoder.GetString(-943678923)))
                End If
                If Not dr.IsNull(StringDecoder.GetString(-943668478)) Then
                    lsAgrupado5 = CStr(dr(StringDecoder.GetString(-943668478)))
                End If
                If Not dr.IsNull(StringDecoder.GetString(-943621228)) Then
                    lsAgrupado3 = CStr(dr(StringDecoder.GetString(-943621228)))
                End If
                If Not dr.IsNull(StringDecoder.GetString(-943550194)) Then
                    lsAgrupado6 = CStr(dr(StringDecoder.GetString(-943550194)))
                End If
                If Not dr.IsNull(StringDecoder.GetString(-943550178)) Then
                    lsAgrupado7 = CStr(dr(StringDecoder.GetString(-943550178)))
                End If
                If Not dr.IsNull(StringDecoder.GetString(-943651388)) Then
                    curCantidadPrevia = CDec(dr(StringDecoder.GetString(-943651388)))
                End If
                If Not dr.IsNull(StringDecoder.GetString(-943651350)) Then
                    curCantidadBase = CDec(dr(StringDecoder.GetString(-943651350)))
                End If
                If Not dr.IsNull(StringDecoder.GetString(-943651338)) Then
                    curCantidadFisica = CDec(dr(StringDecoder.GetString(-943651338)))
                End If
                If Not dr.IsNull(StringDecoder.GetString(-943550173)) Then
                    curValorExtra = CDec(dr(StringDecoder.GetString(-943550173)))
                End If

                ' Chooses the quantity shown. Breakdown mode always uses the base quantity.
                ' Otherwise a negative previous quantity wins; then a flag column of 0 means base;
                ' then a positive physical quantity; else base. For example, previous 5, flag 1
                ' and physical 0 give the base quantity.
                If lmDesglose = 1 Then
                    curCantidad = curCantidadBase
                ElseIf curCantidadPrevia < 0 Then
                    curCantidad = curCantidadPrevia
                ElseIf CByte(dr(StringDecoder.GetString(-943694223))) = 0 Then
                    curCantidad = curCantidadBase
                ElseIf curCantidadFisica > 0 Then
                    curCantidad = curCantidadFisica
                Else
                    curCantidad = curCantidadBase
                End If

                If Not dr.IsNull(StringDecoder.GetString(-943648223)) Then
                    curPedido = CDec(dr(StringDecoder.GetString(-943648223)))
                End If
                If Not dr.IsNull(StringDecoder.GetString(-943681066)) Then
                    curCostoTotal = CDec(dr(StringDecoder.GetString(-943681066)))
                End If

                ' Picks or creates the sheet for this row. Each new sheet gets dt.Rows.Count
                ' preallocated rows, so a sheet can hold every row of the result.
                Select Case TipoAgrupado
                    Case 1
                        lmTotales = ConsultarAOC(StringDecoder.GetString(-943586371), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 36), lmDesglose = 0, dt.Rows.Count)
                    Case 2
                        lsRango = String.Empty
                        ' Select Case takes the first matching branch and ranges include both
                        ' ends. So 0 goes to the first bucket, 10 to "0 To 10", 50 to "10 To 50",
                        ' 500 to "100 To 500", 500.5 to "Is > 500", and only negatives reach "Is <
                        ' 0".
                        Select Case curCantidad
                            Case 0
                                lsRango = StringDecoder.GetString(-943550136)
                            Case 0 To 10
                                lsRango = StringDecoder.GetString(-943550113)
                            Case 10 To 50
                                lsRango = StringDecoder.GetString(-943550102)
                            Case 50 To 100
                                lsRango = StringDecoder.GetString(-943550088)
                            Case 100 To 500
                                lsRango = StringDecoder.GetString(-943550071)
                            Case Is > 500
                                lsRango = StringDecoder.GetString(-943550055)
                            Case Is < 0
                                lsRango = StringDecoder.GetString(-943550040)
                        End Select
                        lmTotales = ConsultarAOC(lsRango, lsRango, lmDesglose = 0, dt.Rows.Count)
                    Case 3
                        lmTotales = ConsultarAOC(lsAgrupado3, lsAgrupado3, lmDesglose = 0, dt.Rows.Count)
                    Case 4
                        lmTotales = ConsultarAOC(lsAgrupado4, lsAgrupado4, lmDesglose = 0, dt.Rows.Count)
                    Case 5
                        lmTotales = ConsultarAOC(lsAgrupado5, lsAgrupado5, lmDesglose = 0, dt.Rows.Count)
                    Case 6
                        lmTotales = ConsultarAOC(lsAgrupado6, lsAgrupado6, lmDesglose = 0, dt.Rows.Count)
                    Case 7
                        lmTotales = ConsultarAOC(lsAgrupado7, lsAgrupado7, lmDesglose = 0, dt.Rows.Count)
                End Select

                ' Cont is the last used row index of the sheet. It is incremented before writing,
                ' and RowCount is raised if it is still too small.
                With lmTotales
                    .Cont += 1
                    If .Filtro.RowCount < .Cont Then
                        .Filtro.RowCount = .Cont
                    End If
                    With .Filtro.Rows(.Cont).Cells
                        .Item(StringDecoder.GetString(-943651822)).Value = curCantidad
                        .Item(StringDecoder.GetString(-943550030)).Value = dr(StringDecoder.GetString(-943700943))
                        .Item(StringDecoder.GetString(-943550012)).Value = dr(StringDecoder.GetString(-943550012))
                        .Item(StringDecoder.GetString(-943697091)).Value = dr(StringDecoder.GetString(-943716409))
                        .Item(StringDecoder.GetString(-943705571)).Value = dr(StringDecoder.GetString(-943717029))
                        .Item(StringDecoder.GetString(-943678895)).Value = curPedido
                        ' Two text cells get a six-character run of one repeated character from
                        ' the decoder.
                        .Item(StringDecoder.GetString(-943549975)).Value = StrDup(6, StringDecoder.GetString(-943716936))
                        .Item(StringDecoder.GetString(-943678833)).Value = StrDup(6, StringDecoder.GetString(-943716936))
                        .Item(StringDecoder.GetString(-943702945)).Value = dr(StringDecoder.GetString(-943651803))
                        ' The cost cell starts at 0, so a price type not listed below, or a null
                        ' price column, leaves the row at zero cost.
                        .Item(StringDecoder.GetString(-943678907)).Value = 0D
                        .Item(StringDecoder.GetString(-943692287)).Value = dr(StringDecoder.GetString(-943692287))
                        .Item(StringDecoder.GetString(-943550173)).Value = curValorExtra

                        ' The price type picks which price column to use. Cost is that unit price
                        ' times the chosen quantity: unit 2.5 and quantity 4 give 10. Types 0 and
                        ' 6 read their column without a null check.
                        Select Case CByte(dr(StringDecoder.GetString(-943715327)))
                            Case 0, 6
                                .Item(StringDecoder.GetString(-943678907)).Value = CDec(dr(StringDecoder.GetString(-943715301))) * curCantidad
                                .Item(StringDecoder.GetString(-943549980)).Value = CDec(dr(StringDecoder.GetString(-943715301)))
                            Case 1
                                If Not dr.IsNull(StringDecoder.GetString(-943549962)) Then
                                    .Item(StringDecoder.GetString(-943678907)).Value = CDec(dr(StringDecoder.GetString(-943549962))) * curCantidad
                                    .Item(StringDecoder.GetString(-943549980)).Value = CDec(dr(StringDecoder.GetString(-943549962)))
                                End If
                            Case 2
                                If Not dr.IsNull(StringDecoder.GetString(-943550435)) Then
                                    .Item(StringDecoder.GetString(-943678907)).Value = CDec(dr(StringDecoder.GetString(-943550435))) * curCantidad
                                    .Item(StringDecoder.GetString(-943549980)).Value = CDec(dr(StringDecoder.GetString(-943550435)))
                                End If
                            Case 5
                                If Not dr.IsNull(StringDecoder.GetString(-943550432)) Then
                                    .Item(StringDecoder.GetString(-943678907)).Value = CDec(dr(StringDecoder.GetString(-943550432))) * curCantidad
                                    .Item(StringDecoder.GetString(-943549980)).Value = CDec(dr(StringDecoder.GetString(-943550432)))
                                End If
                            Case 3, 4
                                If Not dr.IsNull(StringDecoder.GetString(-943550411)) Then
                                    .Item(StringDecoder.GetString(-943678907)).Value = CDec(dr(StringDecoder.GetString(-943550411))) * curCantidad
                                    .Item(StringDecoder.GetString(-943549980)).Value = CDec(dr(StringDecoder.GetString(-943550411)))
                                End If
                        End Select

                        ' Negative costs are clamped to 0, both in the cell and in the running
                        ' total. For example, quantity -3 at unit price 2 gives -6, which is
                        ' stored as 0.
                        curCostoTotal = CDec(.Item(StringDecoder.GetString(-943678907)).Value)
                        If curCostoTotal < 0 Then
                            curCostoTotal = 0
                            .Item(StringDecoder.GetString(-943678907)).Value = 0D
                        End If
                        ' Tag 1 on the cost cell sets it apart from cells written elsewhere.
                        .Item(StringDecoder.GetString(-943678907)).Tag = 1
                        .Item(StringDecoder.GetString(-943678923)).Value = lsAgrupado4
                        .Item(StringDecoder.GetString(-943668478)).Value = lsAgrupado5
                    End With
                    ' Adds the row's clamped cost to the sheet's Linea total, so the total equals
                    ' the sum of the cost cells written.
                    With .Linea.Cells
                        .Item(StringDecoder.GetString(-943678907)).Value = CDec(.Item(StringDecoder.GetString(-943678907)).Value) + curCostoTotal
                    End With
                    ' The row Tag keeps the record id as a Long; opening a detail and copying into
                    ' the summary both carry it along.
                    .Filtro.Rows(.Cont).Tag = CLng(dr(StringDecoder.GetString(-943717056)))
                End With
            Next
            AppGlobals.Functions.TerminarProgreso()
        End Using

        ' Drops any sheet that no row touched in this run (its Revisado flag is not set); sheets
        ' used here were flagged by ConsultarAOC.
        Call LimpiarMemoriaFiltro(False)

        ' Trims the preallocated rows down to the Cont + 1 rows actually written. A sheet with
        ' Cont below 0 keeps its RowCount.
        For Each lmHoja As celTotalFiltro In dicColumnasTipo
            If lmHoja.Cont >= 0 Then
                lmHoja.Filtro.RowCount = lmHoja.Cont + 1
            End If
        Next

        ' Sum lines are added before the summary is built, so ConstruirResumen copies each sheet
        ' together with its sum row.
        Call AgregarSumas()
        If TipoAgrupado <> 1 Then
            Call ConstruirResumen(lmDesglose = 0)
        End If
        SuspenderListados(2)
    End Sub

    ''' <summary>
    ''' Opens the record behind the grid's current item. An id of 0 means no valid selection, and
    ''' nothing opens. ProcesarConsultar is passed so the opened form can move to the previous or
    ''' next row.
    ''' </summary>
    Private Sub AbrirDetalle(ByVal A_grid As DataGridView)

        Dim mSheetID As Long = AppGlobals.Functions.ItemID(A_grid)

        If mSheetID = 0 Then Exit Sub

        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669363), Empresa, mSheetID, 5, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, AddressOf ProcesarConsultar, False, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' Callback from the detail form. Type 1 moves the selection up and 2 moves it down, then
    ''' reopens. mCancelar stays True when there is no detail grid, no selected row, or the move
    ''' would leave the grid. For example, with 5 rows and row 4 selected, "next" stops because 5
    ''' &gt; 4. Other types reopen the current row.
    ''' </summary>
    Private Sub ProcesarConsultar(ByVal mTipoConsultar As Byte, ByRef mCancelar As Boolean)
        mCancelar = True
        If dtgActivo(True) Is Nothing Then Exit Sub
        If dtgActivo(True).SelectedRows.Count = 0 Then Exit Sub

        Dim mIndice As Integer = dtgActivo(True).SelectedRows(0).Index

        Select Case mTipoConsultar
            Case 1 'anterior
                If mIndice - 1 < 0 Then Exit Sub
                mIndice -= 1
            Case 2 'siguiente
                If mIndice + 1 > dtgActivo(True).RowCount - 1 Then Exit Sub
                mIndice += 1
        End Select
        dtgActivo(True).SelectedRows(0).Selected = False
        dtgActivo(True).Rows(mIndice).Selected = True
        AbrirDetalle(dtgActivo(True))
        mCancelar = False
    End Sub

    ''' <summary>
    ''' VB Collections are 1-based and shift down on Remove, so i is stepped back to recheck the
    ''' same slot. With mTodos False only sheets whose Revisado flag is not set are removed. With
    ''' mTodos True every sheet goes and dtgFiltro is emptied too. Grid handlers are removed before
    ''' each dispose.
    ''' </summary>
    Private Sub LimpiarMemoriaFiltro(ByVal mTodos As Boolean)
        Dim i As Integer = 1
        Do While i <= dicColumnasTipo.Count
            Dim lmHoja As celTotalFiltro = CType(dicColumnasTipo(i), celTotalFiltro)
            If Not lmHoja.Revisado Or mTodos Then
                RemoveHandler lmHoja.Filtro.CellDoubleClick, AddressOf DobleClickDetalle
                RemoveHandler lmHoja.Filtro.KeyDown, AddressOf DobleClickDetPedido
                lmHoja.Dispose()
                dicColumnasTipo.Remove(i)
                i -= 1
            End If
            i += 1
        Loop
        If mTodos Then
            dicColumnasTipo.Clear()
            dtgFiltro.Rows.Clear()
        End If
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' Returns the sheet for a group key, creating it on first use. Empty keys and titles fall back
    ''' to a system text, and spaces become underscores, so "Group A" and "Group_A" share one sheet.
    ''' Visual Basic Collection keys also ignore case. Every sheet it returns is flagged Revisado.
    ''' </summary>
    Private Function ConsultarAOC(ByVal mClave As String, ByVal mTitulo As String, ByVal mBasico As Boolean, ByVal mFilas As Integer) As celTotalFiltro
        If mClave.Length = 0 Then
            mClave = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)
        End If
        If mTitulo.Length = 0 Then
            mTitulo = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)
        End If
        mClave = mClave.Replace(" "c, "_"c)

        Dim lmHoja As celTotalFiltro
        If Not dicColumnasTipo.Contains(mClave.Replace(" "c, "_"c)) Then
            ' The new sheet is built with the tab control and dtgFiltro; its grid gets the full
            ' set of columns, and some of them are hidden below.
            lmHoja = New celTotalFiltro(tbcFiltros, dtgFiltro, mClave, mTitulo, -1)
            With lmHoja
                .Filtro.Name = "dtgFiltro"
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692747), 1, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943706398), 2, 300, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943655368), 15, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Entero, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943550394), 14, 60, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943707689), 7, 60, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943669230), 10, 60, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692287), 11, 100, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943654059), 9, 150, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943678879), 3, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numerico, _datosEmpresa.DecimalCantidades, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943550357), 13, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numerico, _datosEmpresa.DecimalCostosCompra, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943681066), 8, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numerico, _datosEmpresa.DecimalCostosCompra, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943648223), 4, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numerico, _datosEmpresa.DecimalCantidades, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943550339), 12, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numerico, _datosEmpresa.DecimalCantidades, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943678864), 5, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numerico, _datosEmpresa.DecimalCantidades, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943550334), 6, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numerico, _datosEmpresa.DecimalCantidades, String.Empty)
                .Filtro.Columns(StringDecoder.GetString(-943678864)).Visible = False
                .Filtro.Columns(StringDecoder.GetString(-943678833)).Visible = False
                .Filtro.Name = mClave
                ' A basic (non-breakdown) sheet hides the extra-value column. A breakdown sheet
                ' hides two text columns instead. A Tag of -1 means "never show".
                If mBasico Then
                    .Filtro.Columns(StringDecoder.GetString(-943550173)).Tag = -1
                Else
                    .Filtro.Columns(StringDecoder.GetString(-943654059)).Tag = -1
                    .Filtro.Columns(StringDecoder.GetString(-943692287)).Tag = -1
                End If
                AddHandler .Filtro.CellDoubleClick, AddressOf DobleClickDetalle
                AddHandler .Filtro.KeyDown, AddressOf DobleClickDetPedido

                For Each lmColumna As DataGridViewColumn In .Filtro.Columns
                    If CInt(lmColumna.Tag) = -1 Then
                        lmColumna.Visible = False
                    End If
                Next
                ' Applies the ocxMostrar checkboxes to the new grid. A column tagged -1 stays
                ' hidden even when its item is checked.
                For Each lmItem As ListViewItem In ocxMostrar.Lista.Items
                    .Filtro.Columns(CInt(lmItem.Tag)).Visible = lmItem.Checked And CInt(.Filtro.Columns(CInt(lmItem.Tag)).Tag) > -1
                Next
                ' Rows are preallocated to mFilas so AplicarFiltro can write by index without
                ' growing the grid per row; a caller passing 0 starts with an empty grid.
                .Filtro.RowCount = mFilas
            End With
            dicColumnasTipo.Add(lmHoja, mClave)
        Else
            lmHoja = CType(dicColumnasTipo(mClave), celTotalFiltro)
        End If
        lmHoja.Revisado = True
        Return lmHoja
    End Function

    ''' <summary>
    ''' Returns the grid on the selected tab, or Nothing when the tab is empty. With mSoloDetalle
    ''' True it returns only a grid whose Tag is 1. The tab's first control must be a DataGridView.
    ''' </summary>
    Private Function dtgActivo(ByVal mSoloDetalle As Boolean) As DataGridView
        If tbcFiltros.SelectedTab.Controls.Count = 0 Then Return Nothing

        Dim mControl As Control = tbcFiltros.SelectedTab.Controls(0)
        If CByte(CType(mControl, DataGridView).Tag) = 1 Or Not mSoloDetalle Then
            Return CType(mControl, DataGridView)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Mode 1 suspends layout on dtgFiltro and every sheet; any other value resumes it. Calls must
    ''' come in pairs so no grid stays suspended.
    ''' </summary>
    Private Sub SuspenderListados(ByVal mModo As Byte)
        Dim lmHoja As celTotalFiltro = Nothing
        If mModo = 1 Then
            dtgFiltro.SuspendLayout()
        Else
            dtgFiltro.ResumeLayout()
        End If
        For Each lmHoja In dicColumnasTipo
            If mModo = 1 Then
                lmHoja.Filtro.SuspendLayout()
            Else
                lmHoja.Filtro.ResumeLayout()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds a sum line on the cost column of dtgFiltro and of every group sheet. The summary sheet
    ''' is skipped because ConstruirResumen adds its own.
    ''' </summary>
    Private Sub AgregarSumas()
        AppGlobals.Functions.AgregarLineaSuma(dtgFiltro, StringDecoder.GetString(-943586371), _datosEmpresa.DecimalImportesVenta)
        AppGlobals.Functions.ProcesarColumnaSuma(dtgFiltro, New String() {StringDecoder.GetString(-943681066)}, dtgFiltro.RowCount - 1, StringDecoder.GetString(-943586371), 0, Nothing)

        For Each lmHoja As celTotalFiltro In dicColumnasTipo
            If lmHoja.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                AppGlobals.Functions.AgregarLineaSuma(lmHoja.Filtro, StringDecoder.GetString(-943706398), _datosEmpresa.DecimalImportesVenta)
                AppGlobals.Functions.ProcesarColumnaSuma(lmHoja.Filtro, New String() {StringDecoder.GetString(-943681066)}, lmHoja.Filtro.RowCount - 1, StringDecoder.GetString(-943681066), 0, Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prints or previews a grid titled with the report name, form text, current time and tab text.
    ''' On a detail grid the two columns hidden when the sheet was created are shown only for the
    ''' print and hidden again afterwards.
    ''' </summary>
    Private Sub ImprimirDetalle(ByVal A_grid As DataGridView)
        Dim lsOcultas As String() = New String() {}
        Dim lsSumas As String() = New String() {}
        Dim lsTitulo As String = mPerfilReportes.NombreReporte & StringDecoder.GetString(-943718069) & Text &
                                 StringDecoder.GetString(-943584916) &
                                 AppGlobals.Functions.Formato(Now, tvTipoCampo.FechaHoraCorta, 0, True, False) &
                                 StringDecoder.GetString(-943711179) & CType(A_grid.Parent, TabPage).Text

        If CByte(A_grid.Tag) = 1 Then
            A_grid.Columns(StringDecoder.GetString(-943678864)).Visible = True
            A_grid.Columns(StringDecoder.GetString(-943678833)).Visible = True
        End If

        Using lmImpresion As New GridPrinter(A_grid, lsTitulo, Empresa, True, lsOcultas, lsSumas, True)
            lmImpresion.PrintOrPreview(AddressOf GeneralHabilitado, Me)
        End Using

        If CByte(A_grid.Tag) = 1 Then
            A_grid.Columns(StringDecoder.GetString(-943678864)).Visible = False
            A_grid.Columns(StringDecoder.GetString(-943678833)).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Sends the grid to ReportPrinter with a title made of report name, form text and tab text;
    ''' unlike printing, it does not change column visibility.
    ''' </summary>
    Private Sub exportarDetalle(ByVal a_grid As DataGridView)
        Dim lsTitulo As String = mPerfilReportes.NombreReporte & StringDecoder.GetString(-943718069) & Text &
                                 StringDecoder.GetString(-943584916) & CType(a_grid.Parent, TabPage).Text

        Using lmReporte As New ReportPrinter(a_grid, lsTitulo, Empresa, True)
            lmReporte.PrintOrPreview(AddressOf GeneralHabilitado, Me)
        End Using
    End Sub

    ''' <summary>
    ''' Drops the last row of dtgFiltro when it has any, then asks each sheet to reset itself.
    ''' </summary>
    Private Sub ReiniciarFiltros()
        Dim lmHoja As celTotalFiltro = Nothing
        If dtgFiltro.RowCount > 0 Then
            dtgFiltro.RowCount -= 1
        End If
        For Each lmHoja In dicColumnasTipo
            lmHoja.Reiniciar()
        Next
    End Sub

    ''' <summary>
    ''' When mNuevo is False the current profile was replaced: the header, lists and controls are
    ''' refreshed, and the filter reruns if the report has a name. When mNuevo is True a new form
    ''' opens with the negated index, which Cargar_Principal negates back.
    ''' </summary>
    Private Sub NuevoPerfilDeCambio(ByVal mNuevo As Boolean, ByVal mIndice As Long)
        If Not mNuevo Then
            AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), mPerfilReportes.NombreReporte, 0)
            Refrescar_Listas()
            If mPerfilReportes.NombreReporte <> String.Empty Then
                Call AplicarFiltro()
            End If
        Else
            AppGlobals.OpenFormByName("frm_rExistenciaFisica", Empresa, -mIndice, 0, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Enables the save button only while the profile reports unsaved changes.
    ''' </summary>
    Private Sub CambiarModificado(ByVal mModificado As Boolean)
        AppGlobals.Functions.BotonEnabled(tlsComandosLimpiar, StringDecoder.GetString(-943586538), mModificado)
    End Sub

    ''' <summary>
    ''' Answers the search control through ByRef: it searches the grid on the current tab, whatever
    ''' its Tag, and uses this toolbar.
    ''' </summary>
    Private Sub BuscarFila(ByRef dtg As DataGridView, ByRef ts As ToolStrip) Handles ocxBuscar1.Buscar
        dtg = dtgActivo(False)
        ts = tlsComandosLimpiar
    End Sub

    ''' <summary>
    ''' On a tab change, focus moves to the new grid and the search is reset to show every row.
    ''' Turning the scrollbars off and on makes the grid recompute them for the newly shown sheet.
    ''' </summary>
    Private Sub ListaComboBusqueda(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbcFiltros.Click
        AppGlobals.Functions.DarFoco(tbcFiltros.SelectedTab.Controls(0), False)
        ocxBuscar1.Borrar(String.Empty)
        ocxBuscar1.MostrarTodo(dtgActivo(False))

        With dtgActivo(False)
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With

        Dim dtg As DataGridView = dtgActivo(False)
        ' Scrolls the selected row into view by making its first visible cell the first displayed
        ' cell; hidden cells cannot be used for this, hence the check.
        If dtg.SelectedRows.Count > 0 Then
            'util cuando se selecciona nueva hoja
            Dim i As Integer
            For i = 0 To dtg.ColumnCount - 1
                If dtg.SelectedRows(0).Cells(i).Visible Then
                    dtg.FirstDisplayedCell = dtg.SelectedRows(0).Cells(i)
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Fills the summary sheet by copying every group sheet in order. Each sheet gets a bold title
    ''' row with its tab text, then its rows with their Tags (the sum row keeps its style), then one
    ''' blank spacer row. The final spacer is trimmed before the summary's own sum line is added.
    ''' </summary>
    Private Sub ConstruirResumen(ByVal mBasico As Boolean)
        ' Rows to copy, not counting each sheet's sum line; also the progress bar's step count. It
        ' is clamped to 0 before sizing.
        Dim lmTotalFilas As Integer = 0
        For Each lmHoja As celTotalFiltro In dicColumnasTipo
            If lmHoja.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                lmTotalFilas += lmHoja.Filtro.RowCount - 1
            End If
        Next

        Dim lmEstiloTitulo As New DataGridViewCellStyle
        Dim lmEstiloSuma As New DataGridViewCellStyle
        With lmEstiloTitulo
            .Font = New Font(dtgFiltro.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With
        With lmEstiloSuma
            .Font = New Font(dtgFiltro.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        End With

        AppGlobals.Functions.IniciarProgreso(1, True, lmTotalFilas, Me.FindForm())
        ' Reuses the summary sheet made at the start of AplicarFiltro (same key), and restarts its
        ' row index at -1 so the first title row lands at 0.
        Dim lmResumen As celTotalFiltro = ConsultarAOC(StringDecoder.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 54), mBasico, 0)
        lmResumen.Cont = -1
        If lmTotalFilas < 0 Then
            lmTotalFilas = 0
        End If
        lmResumen.Filtro.RowCount = lmTotalFilas

        For Each lmHoja As celTotalFiltro In dicColumnasTipo
            If lmHoja.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                lmResumen.Cont += 1
                ' Traced with two sheets of 4 rows each (3 rows plus sum): title at 0, rows 1 to
                ' 4, spacer at 5. Then title at 6, rows 7 to 10, spacer at 11, giving Cont 11 and
                ' RowCount 12.
                If lmResumen.Filtro.RowCount < lmResumen.Cont + 1 Then
                    lmResumen.Filtro.RowCount = lmResumen.Cont + 1
                End If
                lmResumen.Filtro.Rows(lmResumen.Cont).DefaultCellStyle = lmEstiloTitulo
                With lmResumen.Filtro.Rows(lmResumen.Cont).Cells
                    .Item(StringDecoder.GetString(-943705571)).Value = lmHoja.Tab.Text
                    For j As Integer = 0 To lmHoja.Filtro.ColumnCount - 1
                        .Item(j).Style = lmEstiloTitulo
                    Next
                End With
                ' Grows the grid by the whole sheet, sum row included, before copying so
                ' Rows(Cont) always exists.
                lmResumen.Filtro.RowCount += lmHoja.Filtro.RowCount

                For Each lmFila As DataGridViewRow In lmHoja.Filtro.Rows
                    AppGlobals.Functions.Avanzar()
                    lmResumen.Cont += 1
                    With lmResumen.Filtro.Rows(lmResumen.Cont)
                        .Tag = lmFila.Tag
                        For k As Integer = 0 To lmFila.Cells.Count - 1
                            .Cells(k).Value = lmFila.Cells(k).Value
                            .Cells(k).Tag = lmFila.Cells(k).Tag
                        Next
                        If lmFila.Index = lmHoja.Filtro.RowCount - 1 Then
                            For k As Integer = 0 To lmFila.Cells.Count - 1
                                .Cells(k).Style = lmFila.Cells(k).Style
                            Next
                        End If
                    End With
                Next
                lmResumen.Cont += 1
                lmResumen.Filtro.RowCount = lmResumen.Cont + 1
            End If
        Next

        ' Cutting RowCount to Cont removes the last spacer row; in the trace above RowCount
        ' becomes 11, keeping rows 0 to 10.
        If lmResumen.Cont >= 0 Then
            lmResumen.Filtro.RowCount = lmResumen.Cont
        End If
        AppGlobals.Functions.AgregarLineaSuma(lmResumen.Filtro, StringDecoder.GetString(-943706398), _datosEmpresa.DecimalImportesVenta, lmEstiloTitulo)
        AppGlobals.Functions.ProcesarColumnaSuma(lmResumen.Filtro, New String() {StringDecoder.GetString(-943681066)}, lmResumen.Filtro.RowCount - 1, StringDecoder.GetString(-943681066), lmTotalFilas, Nothing)
        AppGlobals.Functions.TerminarProgreso()
    End Sub


    ''' <summary>
    ''' Handles ocxMostrar changes: Indice is the column index stored for the item, and that
    ''' column's visibility is set on every sheet without querying again. Nothing happens unless
    ''' chkConPedidosPendientes is checked.
    ''' </summary>
    Private Sub MostrarDetalle(ByVal mLista As ocxListaComando, ByVal Indice As Long, _
                ByVal mSeleccionado As Boolean, ByVal mFiltro As String)
        Dim lmSheet As celTotalFiltro = Nothing
        Select Case mLista.Name

            Case StringDecoder.GetString(-943586388)
                If Not chkConPedidosPendientes.Checked Then Exit Sub
                'oculta o muestra las columnas  en dicolumnasTipo.- ahorro de procesamiento y de cargar de nuevo datos
                For Each lmSheet In dicColumnasTipo
                    With lmSheet.Filtro.Columns(CInt(Indice))
                        If .Visible <> mSeleccionado Then
                            .Visible = mSeleccionado
                        End If
                    End With
                Next
        End Select

    End Sub

#Region "   Propiedades y Estructura Interna"

    ''' <summary>
    ''' Closing is cancelled if the profile does not confirm. A report that still has no name is
    ''' saved first, then the base close logic runs.
    ''' </summary>
    Protected Overrides Sub frmDatos_FormClosing(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.FormClosingEventArgs)

        If Not mPerfilReportes.ConfirmarReporte Then
            e.Cancel = True
            Exit Sub
        End If

        If mPerfilReportes.NombreReporte.Length = 0 Then
            mPerfilReportes.GuardarReporte()
        End If
        MyBase.frmDatos_FormClosing(sender, e)

    End Sub
#End Region
End Class
