' Runs a saved-profile quotation report. mPreparar(0) builds the toolbar, the command lists, the
' tax columns and the profile form. obuFiltro_Aplicar turns the profile values and list selections
' into one query and routes each result row to a per-group tab grid kept in mcolCelTotales, where
' every group also sums into its Linea row. PiePagina then adds sum lines, and ResetearTab copies
' every group into one Referencias tab. mPreparar must run before any other method, since the
' others read what it creates; toolbar buttons, double-click and Enter open the client or document
' behind the selected row, and BorrarPrincipal tears everything down.
Imports DrataLor

''' <summary>
''' Cargar, FichaClick, BotonClick and BorrarPrincipal call their frmDatos base versions;
''' AplicacionTecla does so for every key except Escape, and frmDatos_FormClosing does so unless
''' closing is cancelled.
''' </summary>
Public Class frm_rDetalleCotizaciones
    Inherits frmDatos


    ''' <summary>
    ''' Holds one Estructuras.celImpuesto per tax loaded in mPreparar; its order fixes the
    ''' IMP_&lt;Numero&gt; columns of GridDetalle and of every tab grid, and the same loop order is
    ''' reused when summing rows and building the sum-column arrays.
    ''' </summary>
    Private mcolOpciones As Collection 'Impuestos

    ''' <summary>
    ''' Command lists created in mPreparar; the FiltroSeleccionado text of most of them is
    ''' concatenated into the query in obuFiltro_Aplicar, and all of them are disposed and cleared
    ''' in BorrarPrincipal.
    ''' </summary>
    Private obuRepositorio As ocxListaComando
    Private obuEjecutivo As ocxListaComando
    Private obuCliente As ocxListaComando
    Private obuProducto As ocxListaComando
    Private obuSistema As ocxListaComando
    Private obuTipoSolicitud As ocxListaComando
    ''' <summary>
    ''' Unlike the other lists, this one holds grid column indexes rather than records; its
    ''' UnSeleccionado event is routed to CambiaColumna to show or hide that column in every tab.
    ''' </summary>
    Private obuExistencia As ocxListaComando
    Private obuFlujoTrabajo As ocxListaComando
    ''' <summary>
    ''' Keyed by the tab key built in AgregarColumnas (spaces turned to underscores); each entry is
    ''' a celTotalFiltro with its own tab and grid. It is created in mPreparar before the first
    ''' AgregarColumnas call, which reads it and would fail on Nothing otherwise.
    ''' </summary>
    Private mcolCelTotales As Collection
    ''' <summary>
    ''' Bold font shared by the header and total rows built in ResetearTab; created on first use and
    ''' disposed in BorrarPrincipal.
    ''' </summary>
    Private mfntNegrita As Font

    ''' <summary>
    ''' Grouping option (profile key P:115), start date, end date and date option (F:1) of the
    ''' previous run; obuFiltro_Aplicar compares the new values with these and disposes all tabs
    ''' when any of them differs.
    ''' </summary>
    Private mintFiltro As Integer
    Private mdatAntFechaInicio As Date
    Private mdatAntFechaFin As Date
    Private mintAntOpcion2 As Integer
    ''' <summary>
    ''' Profile form that stores every filter value by key (P:..., F:...) and raises
    ''' GeneralHabilitado, CambiarReporte and Modificado; it is disposed in BorrarPrincipal.
    ''' </summary>
    Private mfrmPerfilReporte As frmPerfilreporte
    ''' <summary>
    ''' Indicator passed to mfrmPerfilReporte.Cargar to select the saved profiles of this report.
    ''' </summary>
    Private mstrIndicador As String = "mvwrepoCotizaciones"
    ''' <summary>
    ''' Profile type taken from Opcion4 in Cargar. With 0 the query uses the client and
    ''' representative lists; any other value restricts the query to the current user's personal
    ''' index, and 1 also hides those two lists and preloads them with that user.
    ''' </summary>
    Private mintTipoPerfilReporte As Byte = 0

    ''' <summary>
    ''' The base load runs first, then mPreparar(0) before TerminarCarga, so the profile form
    ''' already exists when the header panel is filled with its NombreReporte. Opcion4 is narrowed
    ''' with CByte, so it must lie between 0 and 255 or the conversion overflows.
    ''' </summary>
    Public Overrides Sub Cargar(mIndice As Long, mEmpresa As Long, mTipoCliente As Long, Opcion2 As Long, Opcion3 As Long, Opcion4 As Long, mTipoObjetoPropietario As Estructuras.dcTipoObjeto, mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mTipoCliente, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        mintTipoPerfilReporte = CByte(Opcion4)
        mPreparar(0)
        Call TerminarCarga(False)

        ObtenerPanelCabecera().Height = 65
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)
        ' The header value shows the profile's report name; CambiarReporte sets it again whenever
        ' a different saved profile is loaded.
        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), mfrmPerfilReporte.NombreReporte, 0)

        OcultarConfig()
    End Sub

    ''' <summary>
    ''' The returned name is passed to AddGridColumn, MensajePantallaReferencia and several toolbar
    ''' buttons, and it is the form name CambiarReporte opens for a new profile.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frm_rDetalleCotizaciones"
        End Get
    End Property

    ''' <summary>
    ''' For content index 1, focus goes to the grid on the selected tab, or to GridDetalle when that
    ''' tab holds no control; the Guardar button is then shown if it was hidden, and only afterwards
    ''' does the base handler run.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        'Da el foco a la rejilla activa
        Select Case IndiceContenido
            Case 1
                If rejillaActiva(False) Is Nothing Then
                    AppGlobals.Functions.DarFoco(GridDetalle, False)
                Else
                    AppGlobals.Functions.DarFoco(rejillaActiva(False), False)
                End If
        End Select

        If Not Me.GuardarVisible Then
            Me.MostrarGuardar(True)
        End If

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    'Prepara el formulario con lo necesario para su uso
    Private Sub mPreparar(ByVal colID As Long)
        ' Only colID 0 does anything. It must run once, before any other method, because it
        ' creates the profile form, the command lists, mcolOpciones and mcolCelTotales that the
        ' rest of the form reads.
        Dim objFicha As objFichas.Fichas
        Dim pos As Integer
        Dim mControl As Control
        Dim objCelTotFil As Estructuras.celTotalFiltro
        Dim mColumna As DataGridViewColumn
        Dim strTitulo As String

        Select Case colID
            Case 0
                'Carga las fichas de los diferentes objetos
                objFicha = ObtenerFichas()
                ' Registers the single "Recibos" tab for this form before EstablecerFichas applies
                ' the set.
                AppGlobals.AddToolStripButtonFor(Nombre, objFicha, "Recibos", 1, "Recibos", String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(objFicha)

                ' Buttons are added only to an empty toolbar, so a repeated call does not
                ' duplicate them. The names given here ("btnActualizar", "Solicitar", "Guardar",
                ' "Configuración" and so on) are the cases BotonClick switches on.
                If BarraHerramientas.Items.Count = 0 Then
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, "", String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, "Capturas", 33, "Capturas", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, "Solicitar", 14, "", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, "", String.Empty)
                    AppGlobals.AddToolStripButton(Nombre, BarraHerramientas, "Cancelación de Solicitud", 1, "Cancelación de Solicitud", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(Nombre, BarraHerramientas, "Cliente", 2, "Cancelación de Solicitud", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, "", String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, "btnActualizar", 15, "btnActualizar", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, "", String.Empty)
                    AppGlobals.AddReportMenuItems(BarraHerramientas, AddressOf BarraBotonClick, String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, "Agrupar", 31, "Agrupar", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, "", String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, "", 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, "Configuración", 34, "", String.Empty, 0, AddressOf BarraBotonClick, "", 3)
                    AppGlobals.AddToolStripSeparator(BarraHerramientas, "", "")
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, "Guardar", 6, "", String.Empty, 0, AddressOf BarraBotonClick, "", 3)
                    AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, "Guardar como...", 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, "", 3)
                End If

                ' Moves every panel whose name contains pnlColumnas from the form into
                ' PanelBusqueda, hidden until its command shows it. Setting Parent takes the
                ' control out of Me.Controls and shifts the later ones down, so pos steps back to
                ' revisit the same index; e.g. with such panels at 3 and 4, moving the one at 3
                ' brings the other to 3, which is checked next.
                pos = 0
                While pos <= Me.Controls.Count - 1
                    mControl = Me.Controls(pos)
                    If TypeOf mControl Is Panel AndAlso mControl.Name.Contains("pnlColumnas") Then
                        mControl.BackColor = AppGlobals.ColorPalette.FondoMarco
                        mControl.Parent = PanelBusqueda
                        mControl.Hide()
                        mControl.BringToFront()
                        pos -= 1
                    End If
                    pos += 1
                End While

                ' The three handlers are attached before Cargar and CargarReporte, so any event
                ' the profile raises while loading already reaches this form; BorrarPrincipal
                ' removes the same three.
                mfrmPerfilReporte = New frmPerfilreporte 'Formulario padre con la barra de perfiles
                AddHandler mfrmPerfilReporte.GeneralHabilitado, AddressOf GeneralHabilitado
                AddHandler mfrmPerfilReporte.CambiarReporte, AddressOf CambiarReporte
                AddHandler mfrmPerfilReporte.Modificado, AddressOf ModificadoPerfil

                mfrmPerfilReporte.Cargar(mstrIndicador, Empresa, mintTipoPerfilReporte)
                ' The report index is passed negated; CambiarReporte opens new instances with 0 -
                ' mIndice, so the two negations cancel and the profile index arrives here
                ' unchanged.
                mfrmPerfilReporte.CargarReporte(0 - Indice)

                Buscador.Cargar(True)

                'Comandos del reporte
                With ComandosSecundario
                    ' Both command bars share PanelBusqueda, where the pnlColumnas panels were
                    ' just moved; MostrarComandosAdicionales and MostrarComandos look their panels
                    ' up there by command name.
                    .Iniciar(My.Application.Info, Empresa, Nombre, PanelBusqueda, tltAyuda)
                    .AgregarComando("ocfSeleccionFechaReporte", 1, 100, String.Empty)

                    ' Each list is bound to mfrmPerfilReporte with a key such as P:1 or P:151;
                    ' those same key strings are the conditions chosen for groupings 4 and 10 in
                    ' obuFiltro_Aplicar.
                    obuRepositorio = .AgregarComando(AddressOf GeneralHabilitado, "Cliente", 2, Estructuras.tsgTipoSeleccion.CLIENTES, "P:1", True, mfrmPerfilReporte, 150, String.Empty, False)
                    obuEjecutivo = .AgregarComando(AddressOf GeneralHabilitado, "Representante de Ventas", 10, Estructuras.tsgTipoSeleccion.CLIENTES, "P:151", True, mfrmPerfilReporte, 150, String.Empty, False)
                    ' Clasificación starts empty and is filled by hand further down from a
                    ' template grid.
                    obuExistencia = .AgregarComando(AddressOf GeneralHabilitado, "Clasificación", 9, Estructuras.tsgTipoSeleccion.NINGUNO, String.Empty, False, mfrmPerfilReporte, 100, String.Empty, False)

                    .AgregarComando("Vistas", 6, 120, String.Empty)
                    AddHandler obuExistencia.UnSeleccionado, AddressOf CambiaColumna
                End With

                'Comandos adicionales
                With ComandosPrincipal
                    .Iniciar(My.Application.Info, Empresa, Nombre, PanelBusqueda, tltAyuda)
                    obuFlujoTrabajo = .AgregarComando(AddressOf GeneralHabilitado, "Flujo de Trabajo a", 11, Estructuras.tsgTipoSeleccion.NINGUNO, String.Empty, True, mfrmPerfilReporte, 100, String.Empty, False)
                    obuCliente = .AgregarComando(AddressOf GeneralHabilitado, "Ventas", 3, Estructuras.tsgTipoSeleccion.TABLAS_PLANAS, "P:10009", True, mfrmPerfilReporte, 120, String.Empty, False)
                    obuProducto = .AgregarComando(AddressOf GeneralHabilitado, "Cotizaciones", 4, Estructuras.tsgTipoSeleccion.TABLAS_PLANAS, "P:10009", True, mfrmPerfilReporte, 100, String.Empty, False)
                    obuSistema = .AgregarComando(AddressOf GeneralHabilitado, "Inventarios", 5, Estructuras.tsgTipoSeleccion.TABLAS_PLANAS, "P:10009", True, mfrmPerfilReporte, 100, String.Empty, False)
                    .AgregarComando("F:1", 8, 120, String.Empty)
                    obuTipoSolicitud = .AgregarComando(AddressOf GeneralHabilitado, "Tipo Solicitud", 7, Estructuras.tsgTipoSeleccion.TIPOS_COMISION, String.Empty, False, mfrmPerfilReporte, 100, String.Empty, False)
                End With

                'Ventana de Filtro de Fechas
                PanelPreferencias.BackColor = AppGlobals.ColorPalette.FondoMarco

                SelectorFechas.Iniciar(My.Application.Info, Empresa, mfrmPerfilReporte, String.Empty, False)
                SelectorFechas.Cargar(PanelPreferencias)

                ' Taxes must be loaded before any grid column is added, because GridDetalle and
                ' every tab grid get one IMP_<Numero> column per entry.
                mcolOpciones = New Collection

                AppGlobals.Connection.CargarImpuestos(mcolOpciones, Empresa, Estructuras.imImpuestos.Todos, 0, Estructuras.dcTipoObjeto.PRODUCTO, String.Empty, String.Empty, False)

                TabPrincipal.TabPages("tbpCaptura").Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "tbcDatos", 1, String.Empty)

                'Columnas de la rejilla del reporte
                AppGlobals.AddGridColumn(Nombre, GridDetalle, "CONCEPTO", 0, 200, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, GridDetalle, "PORCENTAJE_COMISION", 5, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Cantidad, _datosEmpresa.DecimalImportesVenta, String.Empty)
                AppGlobals.AddGridColumn(Nombre, GridDetalle, "COMISION", 6, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Cantidad, _datosEmpresa.DecimalImportesVenta, String.Empty)

                ' The tax columns sit between COMISION and TOTAL, in collection order.
                For Each mImpuesto As Estructuras.celImpuesto In mcolOpciones
                    AppGlobals.AddGridColumn(Nombre, GridDetalle, "IMP_" & mImpuesto.Numero, 0, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Cantidad, _datosEmpresa.DecimalImportesVenta, mImpuesto.Nombre)
                Next

                AppGlobals.AddGridColumn(Nombre, GridDetalle, "TOTAL", 7, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Cantidad, _datosEmpresa.DecimalImportesVenta, String.Empty)

                CtlCodigoCliente.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.CLIENTE, False, False)
                CtlCodigoCliente.MostrarRazonSocial = True

                ' Applies the loaded profile to the option radio buttons and to the client code
                ' control.
                CargaColumnasConTotales()

                'Columnas
                mcolCelTotales = New Collection

                ' Builds a throwaway "Capturas" tab only to read its headers: each column with a
                ' non-empty header becomes a list entry keyed by its column index, and
                ' LimpiaTodo(True) then disposes the template. This works because every grid made
                ' by AgregarColumnas has the same column order, so an index means the same column
                ' in every tab.
                With obuExistencia
                    .IniciarCargaManual()
                    objCelTotFil = AgregarColumnas("Capturas", String.Empty)
                    For Each mColumna In objCelTotFil.Filtro.Columns
                        strTitulo = mColumna.HeaderText
                        If strTitulo.Length > 0 Then
                            .AgregarElementoManual(mColumna.Index, strTitulo, 0)
                        End If
                    Next
                    LimpiaTodo(True)
                    .TerminarCargaManual()
                End With

                ' The workflow list offers 13 fixed workflow types keyed by their flFlujoTrabajo
                ' value; some are labelled through MostrarNombreFlujoTrabajo with the company, the
                ' rest through MostrarFlujoTrabajo.
                With obuFlujoTrabajo
                    .IniciarCargaManual()
                    .AgregarElementoManual(Estructuras.flFlujoTrabajo.COTIZACION, AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, Estructuras.flFlujoTrabajo.COTIZACION), 0)
                    .AgregarElementoManual(Estructuras.flFlujoTrabajo.REQUISICION, AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, Estructuras.flFlujoTrabajo.REQUISICION), 0)
                    .AgregarElementoManual(Estructuras.flFlujoTrabajo.PEDIDO, AppGlobals.Variables.MostrarFlujoTrabajo("Ⓢ", Estructuras.flFlujoTrabajo.PEDIDO), 0)
                    .AgregarElementoManual(Estructuras.flFlujoTrabajo.ORDEN_SURTIDO, AppGlobals.Variables.MostrarFlujoTrabajo("Ⓢ", Estructuras.flFlujoTrabajo.ORDEN_SURTIDO), 0)
                    .AgregarElementoManual(Estructuras.flFlujoTrabajo.PACKING_LIST, AppGlobals.Variables.MostrarFlujoTrabajo("Ⓢ", Estructuras.flFlujoTrabajo.PACKING_LIST), 0)
                    .AgregarElementoManual(Estructuras.flFlujoTrabajo.FACTURA, AppGlobals.Variables.MostrarFlujoTrabajo("Ⓢ", Estructuras.flFlujoTrabajo.FACTURA), 0)
                    .AgregarElementoManual(Estructuras.flFlujoTrabajo.ANTICIPO, AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, Estructuras.flFlujoTrabajo.ANTICIPO), 0)
                    .AgregarElementoManual(Estructuras.flFlujoTrabajo.APLICACION_DE_ANTICIPO, AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, Estructuras.flFlujoTrabajo.APLICACION_DE_ANTICIPO), 0)
                    .AgregarElementoManual(Estructuras.flFlujoTrabajo.CUENTAS_POR_PAGAR, AppGlobals.Variables.MostrarFlujoTrabajo("Ⓢ", Estructuras.flFlujoTrabajo.CUENTAS_POR_PAGAR), 0)
                    .AgregarElementoManual(Estructuras.flFlujoTrabajo.REMISION_VENTA, AppGlobals.Variables.MostrarFlujoTrabajo("Ⓢ", Estructuras.flFlujoTrabajo.REMISION_VENTA), 0)
                    .AgregarElementoManual(Estructuras.flFlujoTrabajo.REMISION_COMPRA, AppGlobals.Variables.MostrarFlujoTrabajo("Ⓢ", Estructuras.flFlujoTrabajo.REMISION_COMPRA), 0)
                    .AgregarElementoManual(Estructuras.flFlujoTrabajo.NOTA_DE_CREDITO, AppGlobals.Variables.MostrarFlujoTrabajo("Ⓢ", Estructuras.flFlujoTrabajo.NOTA_DE_CREDITO), 0)
                    .AgregarElementoManual(Estructuras.flFlujoTrabajo.OTRAS_SOLICITUDES, AppGlobals.Variables.MostrarFlujoTrabajo("Ⓢ", Estructuras.flFlujoTrabajo.OTRAS_SOLICITUDES), 0)
                    .TerminarCargaManual()
                End With

                ' For profile type 1 the client and representative commands are hidden, and each
                ' list holds only the current user, keyed by IndicePersonal for this company.
                If mintTipoPerfilReporte = 1 Then
                    ComandosSecundario.BotonMostrado("Cliente", False)

                    obuRepositorio.IniciarCargaManual()
                    obuRepositorio.AgregarElementoManual(LicenseManager.CurrentUser.IndicePersonal(Empresa), LicenseManager.CurrentUser.Nombre, 0)
                    obuRepositorio.TerminarCargaManual()

                    ComandosSecundario.BotonMostrado("Representante de Ventas", False)

                    obuEjecutivo.IniciarCargaManual()
                    obuEjecutivo.AgregarElementoManual(LicenseManager.CurrentUser.IndicePersonal(Empresa), LicenseManager.CurrentUser.Nombre, 0)
                    obuEjecutivo.TerminarCargaManual()
                End If

                ' Hooks the profile form to both radio panels; BorrarPrincipal calls QuitarEventos
                ' on the same two panels.
                mfrmPerfilReporte.AgregarEventos(PanelOpciones)
                mfrmPerfilReporte.AgregarEventos(panelCabeceraFiltro)
                mfrmPerfilReporte.EstadoGuardar(False)
        End Select
    End Sub

    ''' <summary>
    ''' Used when another saved profile is loaded: every list and the date selector reload from it,
    ''' and CargaColumnasConTotales resets the radio buttons and the client code.
    ''' </summary>
    Private Sub RecargarListados()
        obuRepositorio.Recargar()
        obuEjecutivo.Recargar()
        obuExistencia.Recargar()
        obuCliente.Recargar()
        obuFlujoTrabajo.Recargar()
        obuProducto.Recargar()
        obuSistema.Recargar()
        obuTipoSolicitud.Recargar()

        SelectorFechas.Recargar()
        CargaColumnasConTotales()
    End Sub

    ''' <summary>
    ''' Checks the radio in PanelOpciones whose Tag equals profile value P:115 (default 1) and the
    ''' radio in panelCabeceraFiltro whose Tag equals F:1 (default 1). Every RadioButton Tag must
    ''' convert with CInt; e.g. P:115 = 4 checks the option tagged "4".
    ''' </summary>
    Private Sub CargaColumnasConTotales()
        'Define las opciones existentes en las listas del filtro
        Dim mControl As Control
        For Each mControl In PanelOpciones.Controls
            If TypeOf mControl Is RadioButton Then
                If CInt(mfrmPerfilReporte.LeerValor("P:115", 1)) = CInt(mControl.Tag) Then
                    DirectCast(mControl, RadioButton).Checked = True
                End If
            End If
        Next

        For Each mControlFecha As Control In panelCabeceraFiltro.Controls
            If TypeOf mControlFecha Is RadioButton AndAlso CInt(mfrmPerfilReporte.LeerValor("F:1", 1)) = CInt(mControlFecha.Tag) Then
                DirectCast(mControlFecha, RadioButton).Checked = True
            End If
        Next

        ' Client index from P:64, 0 when unset; date option 2 in obuFiltro_Aplicar filters on it.
        CtlCodigoCliente.IndiceCliente = CLng(mfrmPerfilReporte.LeerValor("P:64", 0))

        'Configura la visual del comando de guardar del form
        AppGlobals.Functions.BotonVisible(BarraHerramientas, "Guardar", Not mfrmPerfilReporte.ModoLectura, False)
    End Sub

#Region "Eventos - Interfaz"
    ''' <summary>
    ''' Nothing happens once the form is disposed; otherwise the base handler runs first and the
    ''' button name then picks the action. Row actions use rejillaActiva(True), which is Nothing
    ''' unless the selected tab shows a grid tagged 1, so on other tabs they are ignored.
    ''' </summary>
    Protected Overrides Sub BotonClick(mNombre As String, IndiceContenido As Long)
        'Si el formulario esta en proceso de eliminarse no responden a ningún botón
        If Me.IsDisposed Then Exit Sub
        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            ' Reruns the whole query with the current profile and list values.
            Case "btnActualizar"
                obuFiltro_Aplicar()

            Case "Cancelación de Solicitud"
                If rejillaActiva(True) IsNot Nothing Then
                    IrCliente(rejillaActiva(True))
                End If

            Case "Solicitar"
                If rejillaActiva(True) IsNot Nothing Then
                    Solicitar(rejillaActiva(True))
                End If

            Case "Copiar Todo"
                If rejillaActiva(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(rejillaActiva(False), True, True)
                End If
            Case "Copiar Filas"
                If rejillaActiva(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(rejillaActiva(False), False, False)
                End If
            Case "Copiar Columnas"
                If rejillaActiva(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(rejillaActiva(False), False, True)
                End If
            ' Agrupar prints or previews the grid of the selected tab, whatever its Tag.
            Case "Agrupar"
                If rejillaActiva(False) IsNot Nothing Then
                    ImprimirReporte(rejillaActiva(False))
                End If
            Case "Capturas"
                'Cambia el tab de la vista activa
                TabPrincipal.SelectedTab = TabPrincipal.TabPages(0)

            Case "Configuración"
                mfrmPerfilReporte.AbrirReporte(Me)

            Case "Guardar"
                mfrmPerfilReporte.GuardarReporte()

            Case "Guardar como..."
                mfrmPerfilReporte.GuardarComo(Me, True)

            Case "Cliente"
                If rejillaActiva(True) IsNot Nothing Then
                    Cliente(rejillaActiva(True))
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Opens the client form for the id in the selected row's Ⓢ column; a zero id ends the call.
    ''' ProcesoCrearInformacionClick is passed as the callback for stepping to the previous or next
    ''' row.
    ''' </summary>
    Private Sub Cliente(ByVal mDataGrid As DataGridView)
        Dim lngcliente As Long

        lngcliente = AppGlobals.Functions.ItemID(mDataGrid, "Ⓢ")

        If lngcliente = 0 Then Exit Sub

        AppGlobals.OpenFormByName("frmClCliente", Empresa, lngcliente, 30, 0, 0, 0, Estructuras.dcTipoObjeto.SIN_SELECCION, Nothing, Nothing, Nothing, AddressOf ProcesoCrearInformacionClick, False, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' Handles GridDetalle and, through AddHandler in AgregarColumnas, every tab grid. Header
    ''' clicks (row -1) are ignored. The decision reads rejillaActiva(False), the grid of the
    ''' selected tab, not sender: on a grid tagged 1 the row's document opens, otherwise the row Tag
    ''' is taken as a key into mcolCelTotales and that group's tab is selected.
    ''' </summary>
    Private Sub dgdCaptura_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridDetalle.CellDoubleClick
        If Not e.RowIndex >= 0 Then Exit Sub

        If CByte(rejillaActiva(False).Tag) = 1 Then
            Call IrCliente(rejillaActiva(False))
        Else
            'Seleccionar Tab perteneciente a la fila en la que se dio doble click
            Dim mKey As String = CStr(GridDetalle.Rows(e.RowIndex).Tag)
            ' A row with no key or an empty key has no tab to jump to.
            If mKey Is Nothing Then Exit Sub
            If mKey.Length = 0 Then Exit Sub

            TabPrincipal.SelectedTab = DirectCast(mcolCelTotales(mKey), Estructuras.celTotalFiltro).Tab
        End If

    End Sub
    ''' <summary>
    ''' Enter acts like a double-click on a row; the key is suppressed so the grid does not also
    ''' apply its own Enter handling.
    ''' </summary>
    Private Sub dgdCaptura_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles GridDetalle.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If rejillaActiva(True) IsNot Nothing Then
                    IrCliente(rejillaActiva(True))
                End If

                e.SuppressKeyPress = True
        End Select

    End Sub

    ''' <summary>
    ''' Runs only for a loaded form. It detaches and disposes everything mPreparar created: the
    ''' profile form and its handlers, the column handler, all tab grids, the bold font and the
    ''' command lists, and then runs the base teardown.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        If Not Me.Cargado Then Exit Sub

        mfrmPerfilReporte.QuitarEventos(PanelOpciones)
        mfrmPerfilReporte.QuitarEventos(panelCabeceraFiltro)
        RemoveHandler mfrmPerfilReporte.GeneralHabilitado, AddressOf GeneralHabilitado
        RemoveHandler mfrmPerfilReporte.CambiarReporte, AddressOf CambiarReporte
        RemoveHandler mfrmPerfilReporte.Modificado, AddressOf ModificadoPerfil
        mfrmPerfilReporte.Dispose()

        RemoveHandler obuExistencia.UnSeleccionado, AddressOf CambiaColumna
        ' Runs while mcolCelTotales still exists, so each tab grid has its handlers detached
        ' before it is disposed.
        LimpiaTodo(True)
        If mfntNegrita IsNot Nothing Then mfntNegrita.Dispose()
        mfntNegrita = Nothing

        If obuRepositorio IsNot Nothing Then obuRepositorio.Dispose()
        If obuEjecutivo IsNot Nothing Then obuEjecutivo.Dispose()
        obuCliente.Dispose()
        obuFlujoTrabajo.Dispose()
        obuProducto.Dispose()
        obuSistema.Dispose()
        obuExistencia.Dispose()

        mcolOpciones.Clear()
        obuTipoSolicitud.Dispose()

        obuExistencia = Nothing
        obuRepositorio = Nothing
        obuEjecutivo = Nothing
        obuCliente = Nothing
        obuFlujoTrabajo = Nothing
        obuProducto = Nothing
        obuSistema = Nothing
        obuTipoSolicitud = Nothing
        MyBase.BorrarPrincipal()

    End Sub

    ''' <summary>
    ''' Shows the pnlColumnas panel of the secondary command just applied, placed by
    ''' ComandosSecundario.Posicion from the panel width. Find searches only PanelBusqueda's direct
    ''' children, which is where mPreparar moved these panels.
    ''' </summary>
    Private Sub MostrarComandosAdicionales(ByVal Nombre As String) Handles ComandosSecundario.BotonAplicado
        Dim objBoton As Control = PanelBusqueda.Controls.Find("pnlColumnas" & Nombre, False)(0)

        'Selecciona el botón para no permitir modificación de controles
        objBoton.Select()

        Dim mPosicion As Point = ComandosSecundario.Posicion(Nombre, objBoton.Width)

        If objBoton IsNot Nothing Then
            objBoton.Location = mPosicion
            objBoton.Show()
            objBoton.BringToFront()
        End If

    End Sub
    ''' <summary>
    ''' Same as MostrarComandosAdicionales, for the main command bar and positioned by
    ''' ComandosPrincipal.
    ''' </summary>
    Private Sub MostrarComandos(ByVal Nombre As String) Handles ComandosPrincipal.BotonAplicado
        Dim objBoton As Control = PanelBusqueda.Controls.Find("pnlColumnas" & Nombre, False)(0)

        'Selecciona el botón para no permitir modificación de controles
        objBoton.Select()

        Dim mPosicion As Point = ComandosPrincipal.Posicion(Nombre, objBoton.Width)

        If objBoton IsNot Nothing Then
            objBoton.Location = mPosicion
            objBoton.Show()
            objBoton.BringToFront()
        End If

    End Sub
    ''' <summary>
    ''' Escape hides every command panel, clears both bars' last shown command and returns True to
    ''' mark the key as handled; any other key goes to the base.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As Control, ByVal keydata As Keys) As Boolean
        Select Case keydata
            Case Keys.Escape
                'Oculta ventanas de componentes
                OcultarComandos(True)
                Return True
            Case Else
                Return MyBase.AplicacionTecla(mControl, keydata)
        End Select
    End Function

    ''' <summary>
    ''' Raised by either command bar; it hides the panels but keeps UltimoMostrado, unlike the
    ''' Escape path.
    ''' </summary>
    Private Sub ocsComandosCaptura_OcultarTodo() Handles ComandosPrincipal.OcultarTodo, ComandosSecundario.OcultarTodo
        OcultarComandos(False)

    End Sub

    ''' <summary>
    ''' Hides every pnlColumnas panel in PanelBusqueda; with mBorrarUltimo both command bars also
    ''' forget the last command shown.
    ''' </summary>
    Private Sub OcultarComandos(ByVal mBorrarUltimo As Boolean)
        Dim objControl As Control

        For Each objControl In PanelBusqueda.Controls
            If TypeOf objControl Is Panel Then
                If objControl.Name.Contains("pnlColumnas") Then
                    objControl.Hide()
                End If
            End If
        Next

        If mBorrarUltimo Then
            Me.ComandosSecundario.UltimoMostrado = String.Empty
            Me.ComandosPrincipal.UltimoMostrado = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Runs the report: reads the grouping option P:115, date option F:1 and date range, builds one
    ''' query from the command lists, routes each row to a group tab and sums it into that tab's
    ''' Linea row. It finishes with sum lines and, for groupings other than 1, the Referencias tab,
    ''' with layout suspended on the grids while rows are added.
    ''' </summary>
    Private Sub obuFiltro_Aplicar()
        OcultarComandos(True)
        'Llama al codigo que regresa las lineas deseadas
        Dim objDataRow As DataRow
        Dim objCelTotFil As Estructuras.celTotalFiltro
        Dim mColumna As String
        Dim mCadenaAgrupar As String
        Dim mSeleccionComunes As String

        ' mvarNumeroFlujo picks the grouping: 1 puts every row in one CONCEPTO tab, and other
        ' values open one tab per distinct row value; e.g. 3 gives one tab per date and 8 one tab
        ' per month.
        Dim mvarNumeroFlujo As Integer = CInt(mfrmPerfilReporte.LeerValor("P:115", 1))
        Dim mOpcionFecha As Integer = CInt(mfrmPerfilReporte.LeerValor("F:1", 1))
        Dim mvarFiltroFechaIni As Date = SelectorFechas.FechaIni
        Dim mvarFiltroFechaFin As Date = SelectorFechas.FechaFin

        'Si el número de seccion es diferente al anterior borra las columnas
        If Not mintFiltro = mvarNumeroFlujo Or Not mvarFiltroFechaIni = mdatAntFechaInicio Or Not mvarFiltroFechaFin = mdatAntFechaFin Or
           Not mOpcionFecha = mintAntOpcion2 Then
            ' A change of grouping, either date or date option disposes every tab and clears
            ' GridDetalle; when all four values match the last run, the existing tabs are kept and
            ' only reset by ResetearColumnas.
            LimpiaTodo(True)
        End If

        mintFiltro = mvarNumeroFlujo
        mdatAntFechaInicio = mvarFiltroFechaIni
        mdatAntFechaFin = mvarFiltroFechaFin


        mintFiltro = mvarNumeroFlujo
        mintAntOpcion2 = mOpcionFecha

        ' Removes the last GridDetalle row, the one PiePagina passed to ProcesarColumnaSuma as
        ' RowCount - 1, and calls Reiniciar on every kept tab.
        ResetearColumnas()

        If Not mvarNumeroFlujo = 1 Then
            'Agrega una columna de las referencias
            AgregarColumnas("Referencias", AppGlobals.Variables.MostrarSistema("Sistema", 54))
        End If

        ' For groupings 4 and 10 the group tabs are created up front from the sorted decoded
        ' client values. Each is marked Revisado = False; AgregarColumnas marks only the tabs that
        ' then receive a row, and LimpiaTodo(False) after the loop removes the rest.
        Select Case mvarNumeroFlujo
            Case 4, 10
                Dim mCondicion As String = String.Empty
                Select Case mvarNumeroFlujo
                    Case 4
                        mCondicion = "P:1"
                    Case 10
                        mCondicion = "P:151"
                    Case 5
                    Case 6
                    Case 7
                    Case 8
                    Case 9
                End Select

                Using dtConsulta As DataTable = AppGlobals.Connection.Consultar("" & Empresa & " AND flu.fechahora<=" & mCondicion, True)
                    ' arrPorAgrupar starts empty (upper bound -1) and grows by one per row through
                    ' ReDim Preserve; e.g. after three rows its length is 3 and the newest value
                    ' sits at index 2.
                    Dim arrPorAgrupar(-1) As String
                    For Each dtRW As DataRow In dtConsulta.Rows
                        ReDim Preserve arrPorAgrupar(arrPorAgrupar.Length)
                        arrPorAgrupar(arrPorAgrupar.Length - 1) = LicenseManager.DecodeCipherText(CStr(dtRW("cliente")))
                    Next
                    Array.Sort(arrPorAgrupar)
                    For Each mDato As String In arrPorAgrupar
                        Dim objColumna As Estructuras.celTotalFiltro = AgregarColumnas(mDato, mDato)
                        objColumna.Revisado = False
                    Next
                End Using

        End Select

        ' mColumna starts with the reference expression and gains one more expression for the
        ' grouping; groupings without a case here, such as 1, 3 or 8, keep only the first.
        mColumna = "CONCAT( 'D:', tra.nombre, ':', flu.expresionreferencia)"

        Select Case mvarNumeroFlujo
            Case 4
                mColumna &= ", 'ORDEN de COMPRA'"
            Case 5
                mColumna &= ", 'COTIZACION'"
            Case 6
                mColumna &= ", 'REQUISICION'"
            Case 9
                mColumna &= ", 'CLASIFICACION'"
            Case 10
                mColumna &= ", 'PEDIDO de VENTA'"
            Case 12
                mColumna &= ", cli.nombre"
            Case 13
                mColumna &= ", pro.nombre"
            Case 14
                mColumna &= ", 'TIPO SOLICITUD'"
            Case 15
                mColumna &= ", 'ESTADO COMISION'"
            Case 16
                mColumna &= ", sli.nombre"
            Case 17
                mColumna &= ", des.nombre"
            Case 18
                mColumna &= ", ren.nombre"
        End Select

        ' "IFu" marks an untouched mCadenaAgrupar: it is extended only when the request-type list
        ' narrows the query, and it is emptied further down if still equal to the marker.
        mCadenaAgrupar = "IFu"
        mColumna &= ""
        mColumna = mColumna.Replace("##ColumnasExtra##", "CONCAT( 'D:', tra.nombre, ':', flu.expresionreferencia)")

        Dim mColumnasSeleccionadas As String = ""
        Dim mFlujoInicial As String = ""

        ' Date option 2 limits the query to the client chosen in CtlCodigoCliente, the value saved
        ' as P:64.
        If mOpcionFecha = 2 Then
            mColumnasSeleccionadas = "AND cli.indice =" & CtlCodigoCliente.IndiceCliente & ""
        End If

        'Validando si se han cambiado las columnas
        If Not obuTipoSolicitud.Seleccionado(-1) Then
            mFlujoInicial = "AND flu.tipoflujo in( " & 2 & "" & Empresa & "" & obuTipoSolicitud.FiltroSeleccionado("") & ")"
            mCadenaAgrupar &= "("""")"
        End If

        mCadenaAgrupar = mCadenaAgrupar.Replace("and ##OpcionRepositorio##", "")

        If mCadenaAgrupar = "IFu" Then mCadenaAgrupar = String.Empty

        mSeleccionComunes = String.Empty
        ' Profile type 0 takes the client and representative filters from their lists, either of
        ' which may add nothing; any other type ignores the lists and sets both cli.indice and
        ' ven.Indice to the current user's personal index for this company.
        If mintTipoPerfilReporte = 0 Then
            If obuRepositorio IsNot Nothing Then mSeleccionComunes = obuRepositorio.FiltroSeleccionado("")
            If obuEjecutivo IsNot Nothing Then mSeleccionComunes &= obuEjecutivo.FiltroSeleccionado("")
        Else
            mSeleccionComunes = " and cli.indice = " & LicenseManager.CurrentUser.IndicePersonal(Empresa) & " and ven.Indice = " & LicenseManager.CurrentUser.IndicePersonal(Empresa) & ""
        End If

        ' Two screen messages: m replaces the reference on OTRAS_SOLICITUDES rows, and mSinR is
        ' the fallback when a row has neither a payment expression nor a revision name.
        Dim m As String = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "dgdCaptura", 23, String.Empty)
        Dim mSinR As String = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "dgdCaptura", 24, String.Empty)
        ' Slot 0 stays empty and slots 1 to 15 hold the workflow names by type number, so
        ' arrTransaccionales(tip) at row time needs a tipoflujo between 0 and 15.
        Dim arrTransaccionales(15) As String
        For pos1 As Byte = 1 To 15
            arrTransaccionales(pos1) = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, pos1)
        Next pos1

        Dim strSQL As String
        ' The conditions are appended in a fixed order: request type, the three table lists, the
        ' workflow list, company, the date range (both ends inclusive, formatted by FechaMySQL),
        ' the common client or representative filter, the single client, the grouping text and the
        ' extra column.
        strSQL = "" & mFlujoInicial & "" & obuCliente.FiltroSeleccionado("") & obuProducto.FiltroSeleccionado("") & obuSistema.FiltroSeleccionado("") & "" &
                 obuFlujoTrabajo.FiltroSeleccionado("") & "" & 217 & "" & Empresa & "" & 201 &
                 " and flu.fechahora >=" & AppGlobals.Functions.FechaMySQL(mvarFiltroFechaIni, True) &
                 " AND flu.fechahora<=" & AppGlobals.Functions.FechaMySQL(mvarFiltroFechaFin, True) &
                 "" & 1 & "" & mSeleccionComunes & mColumnasSeleccionadas & mCadenaAgrupar & mColumna

        ' Suspends layout on GridDetalle and on every tab that exists before any row is added;
        ' mPrepararLectura(2) resumes it at the end.
        mPrepararLectura(1)

        ' Progress runs in two phases: one step around the query, then one step per 200 rows; e.g.
        ' 1,050 rows give a maximum of 5 (Int of 5.25), and Avanzar fires at rows 200, 400, 600,
        ' 800 and 1,000.
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm())
        AppGlobals.Functions.MostrarMensajeAvance("Generando el Reporte")
        AppGlobals.Functions.Avanzar()
        Using dtValores As DataTable = AppGlobals.Connection.Consultar(strSQL, True)

            AppGlobals.Functions.TerminarProgreso()
            AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(dtValores.Rows.Count / 200)), Me.FindForm())
            AppGlobals.Functions.MostrarMensajeAvance("Organizando el Reporte")

            Dim intTotales As Integer = 0

            For Each objDataRow In dtValores.Rows

                intTotales += 1
                If intTotales Mod 200 = 0 Then AppGlobals.Functions.Avanzar()

                objCelTotFil = Nothing
                ' The solicitud, ORDEN de COMPRA and PEDIDO de VENTA values are decoded with
                ' DecodeCipherText; every nullable column falls back to empty text or 0.
                Dim razon As String = LicenseManager.DecodeCipherText(CStr(objDataRow("solicitud")))
                Dim elaborador As String = ""
                Dim factura As String = ""
                Dim pedido As String = ""
                Dim tip As Estructuras.flFlujoTrabajo = objDataRow("tipoflujo")
                Dim numcli As String = ""
                Dim flujorel As Long = 0
                Dim folio As String = ""
                Dim tal As String = ""
                Dim solinv As Decimal = 0
                Dim nomTip As String = String.Empty
                Dim mReferencia As String = ""
                Dim refcliente As String = ""
                Dim caract As String = ""
                Dim sol As String = ""
                Dim impreso As Long = 0
                Dim estadoSurtido As String = AppGlobals.Variables.MostrarEstadoSurtido(CInt(objDataRow("estadosurtido")))

                If Not objDataRow.IsNull(", 'ORDEN de COMPRA'") Then elaborador = LicenseManager.DecodeCipherText(CStr(objDataRow(", 'ORDEN de COMPRA'")))
                If Not objDataRow.IsNull(", 'PEDIDO de VENTA'") Then factura = LicenseManager.DecodeCipherText(CStr(objDataRow(", 'PEDIDO de VENTA'")))
                ' The related-flow index is read only when the REQUISICION column has a value;
                ' otherwise the remision cell's Tag stays 0.
                If Not objDataRow.IsNull(", 'REQUISICION'") Then
                    pedido = objDataRow(", 'REQUISICION'")
                    flujorel = objDataRow("indicerepresentante")
                End If
                If Not objDataRow.IsNull("Nota de Crédito") Then folio = objDataRow("Nota de Crédito")
                If Not objDataRow.IsNull("idtransaccion") Then tal = objDataRow("idtransaccion")
                If Not objDataRow.IsNull("indiceflujo") Then impreso = objDataRow("indiceflujo")
                ' The reference text falls back in order: expresionpago, then Nombre_Revision,
                ' then the mSinR message.
                If Not objDataRow.IsNull("expresionpago") Then
                    mReferencia = objDataRow("expresionpago")
                ElseIf Not objDataRow.IsNull("Nombre_Revision") Then
                    mReferencia = objDataRow("Nombre_Revision")
                Else
                    mReferencia = mSinR
                End If
                If Not objDataRow.IsNull("Nombre_Solicitud") Then caract = objDataRow("Nombre_Solicitud")
                If Not objDataRow.IsNull("Requisición") Then refcliente = objDataRow("Requisición")
                If Not objDataRow.IsNull("Nombre_Ubicacion") Then sol = objDataRow("Nombre_Ubicacion")

                numcli = AppGlobals.Variables.MostrarSubTipoObjeto(CLng(objDataRow("subtipoCliente")))

                ' For OTRAS_SOLICITUDES the type name comes from the row itself and the reference
                ' becomes the message in m; other types take their name from arrTransaccionales.
                If tip = Estructuras.flFlujoTrabajo.OTRAS_SOLICITUDES Then
                    nomTip = objDataRow(", 'TIPO SOLICITUD'")
                    mReferencia = m
                Else
                    nomTip = arrTransaccionales(tip)
                End If
                ' Fetches or creates the tab for this row from a key taken from the row. E.g.
                ' grouping 5 with idtransaccion 120 and solicitud "ABC" uses key "120ABC" with
                ' title "120 - ABC", and grouping 8 with a date in March 2024 uses key "32024"
                ' with the month name as title; an empty key falls back to system text 40.
                Select Case mvarNumeroFlujo
                    Case 1
                        objCelTotFil = AgregarColumnas("CONCEPTO", AppGlobals.Variables.MostrarSistema("Sistema", 36))
                    Case 3
                        objCelTotFil = AgregarColumnas(AppGlobals.Functions.Formato(objDataRow("fechahora"), Estructuras.tvTipoCampo.Fecha, 0, True, False),
                                             AppGlobals.Functions.Formato(objDataRow("fechahora"), Estructuras.tvTipoCampo.FechaLarga, 0, True, False))
                    Case 4
                        objCelTotFil = AgregarColumnas(elaborador, elaborador)
                    Case 5
                        objCelTotFil = AgregarColumnas(CStr(objDataRow("idtransaccion")) & razon, CStr(objDataRow("idtransaccion")) & " - " & razon)
                    Case 6
                        objCelTotFil = AgregarColumnas(pedido, pedido)
                    Case 8
                        objCelTotFil = AgregarColumnas(CDate(objDataRow("fechahora")).Month & CDate(objDataRow("fechahora")).Year, Format(CDate(objDataRow("fechahora")), "MMMM"))
                    Case 9
                        objCelTotFil = AgregarColumnas(CStr(objDataRow(", 'CLASIFICACION'")), CStr(objDataRow(", 'CLASIFICACION'")))
                    Case 10
                        objCelTotFil = AgregarColumnas(factura, factura)
                    Case 12
                        objCelTotFil = AgregarColumnas(folio, folio)
                    Case 13
                        objCelTotFil = AgregarColumnas(tal, tal)
                    Case 14
                        objCelTotFil = AgregarColumnas(nomTip, nomTip)
                    Case 15
                        objCelTotFil = AgregarColumnas(mReferencia, mReferencia)
                    Case 16
                        objCelTotFil = AgregarColumnas(sol, sol)
                    Case 17
                        objCelTotFil = AgregarColumnas(caract, caract)
                    Case 18
                        objCelTotFil = AgregarColumnas(refcliente, refcliente)
                End Select

                ' A row is appended by raising RowCount and then filled by column name; each IMP_
                ' cell adds the row's tax to the cell's current value, which is empty on a new row
                ' and converts to 0.
                With objCelTotFil
                    .Filtro.RowCount += 1
                    Dim mFilaNueva As DataGridViewRow = .Filtro.Rows(.Filtro.Rows.Count - 1)
                    With mFilaNueva.Cells
                        ' The cliente cell joins the client and product indexes and adds a
                        ' trailing * when the price can be edited; e.g. client 15 and product 7
                        ' with sePuedeEditarPrecio = 1 give "157*".
                        .Item("cliente").Value = CStr(objDataRow("indicecliente")) & CStr(objDataRow("indiceproducto")) & CStr(IIf(CByte(objDataRow("sePuedeEditarPrecio")) = 1, "*", String.Empty))
                        .Item("cliente").Tag = CLng(objDataRow("indicedocumento"))
                        .Item("idtransaccion").Value = objDataRow("idtransaccion")
                        .Item("idtransaccion").Tag = 1
                        .Item("solicitud").Value = razon
                        .Item("solicitud").Tag = CLng(objDataRow("indicesolicitud"))
                        .Item(", 'CLASIFICACION'").Value = objDataRow(", 'CLASIFICACION'")
                        .Item("remision de ventas").Value = objDataRow("remision de ventas")
                        .Item("remision de ventas").Tag = flujorel
                        .Item("cantidad").Value = objDataRow("cantidad")
                        .Item("fecha").Value = objDataRow("fechahora")
                        .Item("transaccion").Value = numcli
                        .Item("comision").Value = CDec(objDataRow("comision"))
                        .Item("preciocosto").Value = CDec(objDataRow("preciocosto"))
                        .Item("requisición").Value = CDec(objDataRow("requisición"))
                        .Item(", cli.nombre").Value = folio
                        .Item(", pro.nombre").Value = tal
                        .Item("tipoflujo").Value = nomTip
                        .Item("tipoflujo").Tag = impreso
                        For Each mImpuesto As Estructuras.celImpuesto In mcolOpciones
                            .Item("IMP_" & mImpuesto.Numero).Value = CDec(.Item("IMP_" & mImpuesto.Numero).Value) + CDec(objDataRow("" & mImpuesto.Numero))
                        Next
                        .Item(", 'ORDEN de COMPRA'").Value = elaborador
                        .Item(", 'PEDIDO de VENTA'").Value = factura
                        .Item("expresionpago").Value = mReferencia
                        .Item(", ren.nombre").Value = refcliente
                        .Item(", sli.nombre").Value = sol
                        .Item(", des.nombre").Value = caract
                        .Item("estadoSolicitud").Value = estadoSurtido
                    End With

                    ' The Linea row of the tab entry keeps running totals of comision,
                    ' preciocosto, requisición and each tax; e.g. two rows with comision 10 and 15
                    ' leave 25 there.
                    With .Linea.Cells
                        .Item("comision").Value = CDec(.Item("comision").Value) + CDec(objDataRow("comision"))
                        .Item("preciocosto").Value = CDec(.Item("preciocosto").Value) + CDec(objDataRow("preciocosto"))
                        .Item("requisición").Value = CDec(.Item("requisición").Value) + CDec(objDataRow("requisición"))
                        For Each mImpuesto As Estructuras.celImpuesto In mcolOpciones
                            .Item("IMP_" & mImpuesto.Numero).Value = CDec(.Item("IMP_" & mImpuesto.Numero).Value) + CDec(objDataRow("" & mImpuesto.Numero))
                        Next
                    End With
                    ' The row Tag keeps indicerequisicion; ResetearTab copies it to the matching
                    ' Referencias row.
                    .Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(objDataRow("indicerequisicion"))
                End With
            Next

            AppGlobals.Functions.TerminarProgreso()
        End Using

        ' Removes the tabs whose Revisado flag is still False, such as client tabs created up
        ' front that received no row, and leaves GridDetalle rows in place.
        LimpiaTodo(False)

        PiePagina()
        ' Grouping 1 has a single CONCEPTO tab, so no Referencias tab is built for it.
        If mvarNumeroFlujo <> 1 Then ResetearTab()
        mPrepararLectura(2)

    End Sub

#End Region

#Region "Eventos - Interfaz - Capturas"

    ''' <summary>
    ''' Opens the document behind the selected row. The ID column gives the flow index, the flujo
    ''' table gives its client type and client, and only a RECIBO opens, in the sales invoice form
    ''' with ProcesoCrearInformacionClick for previous and next; other client types open nothing.
    ''' </summary>
    Private Sub IrCliente(ByVal mDataGrid As DataGridView)

        If mDataGrid.SelectedRows.Count = 0 Then Exit Sub

        Dim mItemID As Long = AppGlobals.Functions.ItemID(mDataGrid, "ID")
        If mItemID = 0 Then Exit Sub

        Dim objFila As DataRow
        Dim mTipoObjeto As Estructuras.dcTipoObjeto
        Dim mIndiceCliente As Long

        Using dtConsulta As DataTable = AppGlobals.Connection.Consultar("Select tipoCliente, indiceCliente, indicedireccion From flujo Where indiceFlujo = " & mItemID, True)
            objFila = dtConsulta.Rows(0)
            mTipoObjeto = CType(objFila("tipoCliente"), Estructuras.dcTipoObjeto)
            mIndiceCliente = CLng(objFila("indiceCliente"))
            objFila = Nothing
        End Using

        Select Case mTipoObjeto
            Case Estructuras.dcTipoObjeto.RECIBO
                AppGlobals.OpenFormByName("frmVnFacturaVenta", Empresa, mItemID, mTipoObjeto, 0, mIndiceCliente, 0, Estructuras.dcTipoObjeto.CLIENTE, Nothing, Nothing, Nothing, AddressOf ProcesoCrearInformacionClick, False, 0, 0, 0)
        End Select
    End Sub

    ''' <summary>
    ''' Callback from the opened document form: mDireccion 1 moves the selection up one row and 2
    ''' down one, then the new row's document opens. mCancelar stays True when there is no grid, no
    ''' selection or the move would leave the grid, e.g. direction 1 on row 0; any other direction
    ''' reopens the same row.
    ''' </summary>
    Private Sub ProcesoCrearInformacionClick(ByVal mDireccion As Byte, ByRef mCancelar As Boolean)
        mCancelar = True
        If rejillaActiva(True) Is Nothing Then Exit Sub
        If rejillaActiva(True).SelectedRows.Count = 0 Then Exit Sub

        Dim intFila As Integer = rejillaActiva(True).SelectedRows(0).Index
        Select Case mDireccion
            Case 1
                If intFila - 1 < 0 Then Exit Sub
                intFila -= 1
            Case 2
                If intFila + 1 > rejillaActiva(True).RowCount - 1 Then Exit Sub
                intFila += 1
        End Select
        rejillaActiva(True).SelectedRows(0).Selected = False
        rejillaActiva(True).Rows(intFila).Selected = True
        IrCliente(rejillaActiva(True))
        mCancelar = False
    End Sub

    ''' <summary>
    ''' Opens the client form for the id in the C.H. column, passing 2 where Cliente passes 30 and
    ''' no navigation callback; a zero id opens nothing.
    ''' </summary>
    Private Sub Solicitar(ByVal mDataGrid As DataGridView)
        Dim ItemID As Long = AppGlobals.Functions.ItemID(mDataGrid, "C.H.")
        If ItemID = 0 Then Exit Sub

        AppGlobals.OpenFormByName("frmClCliente", Empresa, ItemID, 2, 0, 0, 0, Estructuras.dcTipoObjeto.NINGUNO, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' With mTodo every tab is disposed and GridDetalle is emptied; without it only tabs whose
    ''' Revisado is False go. The Collection is 1-based and Remove shifts later items down, so pos
    ''' steps back after each removal; e.g. removing item 2 of 4 makes the old item 3 the new item
    ''' 2, which is checked next.
    ''' </summary>
    Private Sub LimpiaTodo(ByVal mTodo As Boolean)
        Dim pos As Integer = 1
        While pos <= mcolCelTotales.Count
            Dim objCelTotFil As Estructuras.celTotalFiltro = DirectCast(mcolCelTotales(pos), Estructuras.celTotalFiltro)
            If Not objCelTotFil.Revisado Or mTodo Then
                RemoveHandler objCelTotFil.Filtro.CellDoubleClick, AddressOf dgdCaptura_CellDoubleClick
                RemoveHandler objCelTotFil.Filtro.KeyDown, AddressOf dgdCaptura_KeyDown
                objCelTotFil.Dispose()
                mcolCelTotales.Remove(pos)
                pos -= 1
            End If
            pos += 1
        End While

        If mTodo Then
            mcolCelTotales.Clear()
            GridDetalle.Rows.Clear()
        End If

        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' Returns the tab for a key, creating it on first use. An empty key or title becomes system
    ''' text 40, and spaces in the key become underscores; e.g. "Zona Norte" gives the key
    ''' "Zona_Norte" while the title keeps the space.
    ''' </summary>
    Private Function AgregarColumnas(ByVal mClave As String, ByVal mTitulo As String) As Estructuras.celTotalFiltro
        If mClave.Length = 0 Then mClave = AppGlobals.Variables.MostrarSistema("Sistema", 40)
        If mTitulo.Length = 0 Then mTitulo = AppGlobals.Variables.MostrarSistema("Sistema", 40)
        mClave = mClave.Replace(" "c, "_"c)

        Dim objCelTotFil As Estructuras.celTotalFiltro

        If Not mcolCelTotales.Contains(mClave.Replace(" "c, "_"c)) Then
            ' A new entry gets its tab and grid from celTotalFiltro. Every grid gets the same
            ' columns in the same order, including one IMP_ column per tax, which keeps the column
            ' indexes stored in the Clasificación list valid for all tabs.
            objCelTotFil = New Estructuras.celTotalFiltro(TabPrincipal, GridDetalle, mClave, mTitulo, -1)
            With objCelTotFil
                ' The grid carries the name "dgdCaptura" while its columns are added and takes the
                ' key as its name once they are in place.
                .Filtro.Name = "dgdCaptura"
                AppGlobals.AddGridColumn(Nombre, .Filtro, "", 3, 80, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "C.H.", 1, 200, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "ID", 2, 80, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "estadoSolicitud", 28, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Ⓢ", 21, 150, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Requisición", 27, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Nombre_Solicitud", 26, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "", 22, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Nombre_Ubicacion", 25, 80, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "", 4, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Cliente", 9, 120, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Representante de Ventas", 10, 120, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "", 11, 120, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "", 12, 150, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "", 14, 80, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.Cantidad, _datosEmpresa.DecimalCantidades, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Aplicación de Anticipo Cliente", 8, 90, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "PORCENTAJE_COMISION", 5, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Cantidad, _datosEmpresa.DecimalImportesVenta, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "COMISION", 6, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Cantidad, _datosEmpresa.DecimalImportesVenta, String.Empty)
                For Each mImpuesto As Estructuras.celImpuesto In mcolOpciones
                    AppGlobals.AddGridColumn(Nombre, .Filtro, "IMP_" & mImpuesto.Numero, 0, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Cantidad, _datosEmpresa.DecimalImportesVenta, mImpuesto.Nombre)
                Next
                AppGlobals.AddGridColumn(Nombre, .Filtro, "TOTAL", 7, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Cantidad, _datosEmpresa.DecimalImportesVenta, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Nota de Crédito", 19, 100, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "idtransaccion", 20, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                .Filtro.Name = mClave
                AddHandler .Filtro.CellDoubleClick, AddressOf dgdCaptura_CellDoubleClick
                AddHandler .Filtro.KeyDown, AddressOf dgdCaptura_KeyDown

                ' Columns tagged -1 always stay hidden; every other column follows the check state
                ' of its Clasificación entry, whose Tag is the column index.
                For Each mColumna As DataGridViewColumn In .Filtro.Columns
                    If CInt(mColumna.Tag) = -1 Then
                        mColumna.Visible = False
                    End If
                Next

                For Each mItem As ListViewItem In obuExistencia.Lista.Items
                    .Filtro.Columns(CInt(mItem.Tag)).Visible = mItem.Checked And CInt(.Filtro.Columns(CInt(mItem.Tag)).Tag) > -1
                Next
            End With
            ' Stored under the key so later rows, and double-clicks on GridDetalle, find the same
            ' tab again.
            mcolCelTotales.Add(objCelTotFil, mClave)
        Else
            objCelTotFil = DirectCast(mcolCelTotales(mClave), Estructuras.celTotalFiltro)
        End If

        ' Every call marks the entry as used in this run; LimpiaTodo(False) keeps only marked
        ' entries.
        objCelTotFil.Revisado = True
        Return objCelTotFil
    End Function

    ''' <summary>
    ''' Returns the selected tab's first control as a DataGridView, or Nothing when the tab holds no
    ''' control. With mSoloCaptura it also returns Nothing unless the grid's Tag converts to 1; e.g.
    ''' a Tag of Nothing converts to 0.
    ''' </summary>
    Private Function rejillaActiva(ByVal mSoloCaptura As Boolean) As DataGridView
        If TabPrincipal.SelectedTab.Controls.Count = 0 Then Return Nothing

        Dim mControl As Control = TabPrincipal.SelectedTab.Controls(0)
        If CByte(DirectCast(mControl, DataGridView).Tag) = 1 Or Not mSoloCaptura Then
            Return DirectCast(mControl, DataGridView)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' 1 suspends layout on GridDetalle and every tab grid, and any other value resumes it, so
    ''' calls come in pairs.
    ''' </summary>
    Private Sub mPrepararLectura(ByVal mOpcion As Byte)
        Dim objCelTotFil As Estructuras.celTotalFiltro

        If mOpcion = 1 Then
            GridDetalle.SuspendLayout()
        Else
            GridDetalle.ResumeLayout()
        End If

        For Each objCelTotFil In mcolCelTotales
            If mOpcion = 1 Then
                objCelTotFil.Filtro.SuspendLayout()
            Else
                objCelTotFil.Filtro.ResumeLayout()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds the sum line to GridDetalle, labelled in CONCEPTO, and to every tab except Referencias,
    ''' labelled in C.H.; ResetearTab gives Referencias its own. The summed columns are the three
    ''' fixed names, an empty name and one IMP_ name per tax; e.g. with two taxes the array holds
    ''' six names.
    ''' </summary>
    Private Sub PiePagina()
        Dim objCelTotFil As Estructuras.celTotalFiltro

        AppGlobals.Functions.AgregarLineaSuma(GridDetalle, "CONCEPTO", _datosEmpresa.DecimalImportesVenta)
        Dim arrColumnas() As String = {"PORCENTAJE_COMISION", "COMISION", "TOTAL", ""}
        For Each mImpuesto As Estructuras.celImpuesto In mcolOpciones
            ReDim Preserve arrColumnas(arrColumnas.Length)
            arrColumnas(arrColumnas.Length - 1) = "IMP_" & mImpuesto.Numero
        Next
        AppGlobals.Functions.ProcesarColumnaSuma(GridDetalle, arrColumnas, GridDetalle.RowCount - 1, "CONCEPTO", 0, Nothing)

        For Each objCelTotFil In mcolCelTotales
            If Not objCelTotFil.NombreFiltro = "Referencias" Then
                AppGlobals.Functions.AgregarLineaSuma(objCelTotFil.Filtro, "C.H.", _datosEmpresa.DecimalImportesVenta)
                Dim arrColumnasFiltro() As String = {"PORCENTAJE_COMISION", "COMISION", "TOTAL", ""}
                For Each mImpuesto As Estructuras.celImpuesto In mcolOpciones
                    ReDim Preserve arrColumnasFiltro(arrColumnasFiltro.Length)
                    arrColumnasFiltro(arrColumnasFiltro.Length - 1) = "IMP_" & mImpuesto.Numero
                Next
                AppGlobals.Functions.ProcesarColumnaSuma(objCelTotFil.Filtro, arrColumnasFiltro, objCelTotFil.Filtro.RowCount - 1, "", 0, Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prints or previews the given grid, titled with the report name, form text, date range and
    ''' tab text; the grid's parent must be a TabPage for the DirectCast to succeed.
    ''' </summary>
    Private Sub ImprimirReporte(ByVal mDataGrid As DataGridView)
        Dim arrColumnasSuma() As String = {"C.H.", "", ""}
        Dim arrColumnasOcultas(-1) As String
        Dim mTitulo As String = mfrmPerfilReporte.NombreReporte & "" & Text & "" & SelectorFechas.RangoFecha & " - " & DirectCast(mDataGrid.Parent, TabPage).Text

        Using objImpresion As New GridPrinter(mDataGrid, mTitulo, Empresa, True, arrColumnasSuma, arrColumnasOcultas, False)
            objImpresion.PrintOrPreview(AddressOf GeneralHabilitado, Me)
        End Using
    End Sub

    ''' <summary>
    ''' Only one GridDetalle row is removed, so at most one sum line is expected at its end.
    ''' </summary>
    Private Sub ResetearColumnas()
        Dim objCelTotFil As Estructuras.celTotalFiltro

        If GridDetalle.RowCount > 0 Then
            GridDetalle.RowCount -= 1
        End If

        For Each objCelTotFil In mcolCelTotales
            objCelTotFil.Reiniciar()
        Next
    End Sub

    ''' <summary>
    ''' Only the Clasificación list is handled: the column at index Clave is shown or hidden in
    ''' every tab to match Seleccion, a column tagged -1 stays hidden, and visibility is written
    ''' only when it changes.
    ''' </summary>
    Private Sub CambiaColumna(ByVal lista As ocxListaComando, ByVal Clave As Long, ByVal Seleccion As Boolean, ByVal Texto As String)
        Dim objCelTotFil As Estructuras.celTotalFiltro

        Select Case lista.Name
            Case "Clasificación"
                For Each objCelTotFil In mcolCelTotales
                    With objCelTotFil.Filtro.Columns(CInt(Clave))
                        If Not .Visible = (Seleccion And CInt(.Tag) > -1) Then
                            .Visible = Seleccion And CInt(.Tag) > -1
                        End If
                    End With
                Next
        End Select

    End Sub
#End Region

    ''' <summary>
    ''' For an existing profile the header shows its name, lists and radios reload from it, and the
    ''' report reruns only when the profile has a name. For a new one a separate instance of this
    ''' form opens with the index negated; e.g. mIndice 7 opens it with -7, and its mPreparar passes
    ''' 0 - (-7) = 7 to CargarReporte.
    ''' </summary>
    Private Sub CambiarReporte(ByVal mNuevo As Boolean, ByVal mIndice As Long)
        If Not mNuevo Then
            AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), mfrmPerfilReporte.NombreReporte, 0)
            RecargarListados()
            If mfrmPerfilReporte.NombreReporte <> String.Empty Then
                obuFiltro_Aplicar()
            End If
        Else
            AppGlobals.OpenFormByName("frm_rDetalleCotizaciones", Empresa, 0 - mIndice, 0, 0, 0, 0, Estructuras.dcTipoObjeto.NINGUNO, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Enables Guardar exactly while the profile reports unsaved changes.
    ''' </summary>
    Private Sub ModificadoPerfil(ByVal mModificado As Boolean)
        AppGlobals.Functions.BotonEnabled(BarraHerramientas, "Guardar", mModificado)
    End Sub

    ''' <summary>
    ''' Gives the search the grid of the selected tab and the toolbar it should work with.
    ''' </summary>
    Private Sub obuFiltro_Buscar(ByRef mDatagridview As System.Windows.Forms.DataGridView, ByRef mToolStrip As System.Windows.Forms.ToolStrip) Handles Buscador.Buscar
        'Asigna la rejilla que tiene el foco 
        mDatagridview = rejillaActiva(False)
        mToolStrip = BarraHerramientas
    End Sub

    ''' <summary>
    ''' On a tab click, focus moves to the tab's first control, the search is cleared and shows all
    ''' rows, and the scrollbars are switched off and back on. If a row is selected, the grid
    ''' scrolls to that row's first visible cell.
    ''' </summary>
    Private Sub TabPrincipal_Click(sender As Object, e As EventArgs) Handles TabPrincipal.Click
        Dim mDataGrid As DataGridView
        Dim intColumna As Integer

        AppGlobals.Functions.DarFoco(TabPrincipal.SelectedTab.Controls(0), False)
        Buscador.Borrar(String.Empty)
        Buscador.MostrarTodo(rejillaActiva(False))

        With rejillaActiva(False)
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With

        mDataGrid = rejillaActiva(False)
        If mDataGrid.SelectedRows.Count > 0 Then
            For intColumna = 0 To mDataGrid.ColumnCount - 1
                If mDataGrid.SelectedRows(0).Cells(intColumna).Visible Then
                    mDataGrid.FirstDisplayedCell = mDataGrid.SelectedRows(0).Cells(intColumna)
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub ResetearTab()
        Dim intFila As Integer
        Dim objReferencias As Estructuras.celTotalFiltro
        Dim objFila As DataGridViewRow
        Dim intCelda As Integer
        Dim arrColumnas() As String
        Dim objCelTotFil As Estructuras.celTotalFiltro
        Dim objEstiloTotal As DataGridViewCellStyle
        Dim intColumna As Integer
        Dim intEstilo As Integer
        Dim intRegistros As Integer = 0

        ' Counts data rows for the progress bar, taking one row off each tab for its sum line and
        ' leaving Referencias out.
        For Each objCelda As Estructuras.celTotalFiltro In mcolCelTotales
            If Not objCelda.NombreFiltro = "Referencias" Then
                intRegistros += objCelda.Filtro.RowCount - 1
            End If
        Next

        objEstiloTotal = New DataGridViewCellStyle
        With objEstiloTotal
            ' The bold font is built once from the column header font and reused on later runs;
            ' BorrarPrincipal disposes it.
            If mfntNegrita Is Nothing Then mfntNegrita = New Font(GridDetalle.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .Font = mfntNegrita
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With

        AppGlobals.Functions.IniciarProgreso(1, True, intRegistros, Me.FindForm())

        ' Referencias already exists here, since obuFiltro_Aplicar adds it for every grouping that
        ' reaches this method, so AgregarColumnas returns it.
        objReferencias = AgregarColumnas("Referencias", AppGlobals.Variables.MostrarSistema("Sistema", 54))
        intFila = -1
        ' Each group tab adds one bold header row naming the tab in the solicitud column, then a
        ' copy of all its rows (values, cell tags and row Tag), then one blank row. E.g. a tab
        ' with 3 data rows and its sum line fills row 0 (header), rows 1 to 4 and row 5 (blank),
        ' and the next tab starts at 6.
        For Each objCelTotFil In mcolCelTotales
            If objCelTotFil.NombreFiltro <> "Referencias" Then
                intFila += 1
                objReferencias.Filtro.RowCount = intFila + 1
                objReferencias.Filtro.Rows(intFila).DefaultCellStyle = objEstiloTotal
                With objReferencias.Filtro.Rows(intFila).Cells
                    For intColumna = 0 To objCelTotFil.Filtro.ColumnCount - 1
                        .Item(intColumna).Style = objEstiloTotal
                        .Item(intColumna).Value = String.Empty
                    Next
                    .Item("solicitud").Value = objCelTotFil.Tab.Text
                End With

                ' Room for all source rows is made in one step before the copy.
                objReferencias.Filtro.RowCount += objCelTotFil.Filtro.RowCount
                For Each objFila In objCelTotFil.Filtro.Rows
                    ' Progress advances for every row except the last one, matching the count
                    ' taken above.
                    If objFila.Index < objCelTotFil.Filtro.RowCount - 1 Then AppGlobals.Functions.Avanzar()
                    intFila += 1
                    With objReferencias.Filtro.Rows(intFila)
                        .Tag = objFila.Tag
                        For intCelda = 0 To objFila.Cells.Count - 1
                            .Cells(intCelda).Value = objFila.Cells(intCelda).Value
                            .Cells(intCelda).Tag = objFila.Cells(intCelda).Tag
                        Next
                        ' Only the copied last row also takes the source cell styles, so the tab's
                        ' sum line keeps its look.
                        If objFila.Index = objCelTotFil.Filtro.RowCount - 1 Then
                            For intEstilo = 0 To objFila.Cells.Count - 1
                                .Cells(intEstilo).Style = objFila.Cells(intEstilo).Style
                            Next
                        End If
                    End With
                Next

                intFila += 1
                objReferencias.Filtro.RowCount = intFila + 1
            End If
        Next

        ' Grand sum line for Referencias in the bold style, over the three fixed columns, the
        ' empty name and every tax column, with intRegistros passed to ProcesarColumnaSuma.
        AppGlobals.Functions.AgregarLineaSuma(objReferencias.Filtro, "C.H.", _datosEmpresa.DecimalImportesVenta, objEstiloTotal)
        arrColumnas = {"PORCENTAJE_COMISION", "COMISION", "TOTAL", ""}
        For Each mImpuesto As Estructuras.celImpuesto In mcolOpciones
            ReDim Preserve arrColumnas(arrColumnas.Length)
            arrColumnas(arrColumnas.Length - 1) = "IMP_" & mImpuesto.Numero
        Next
        AppGlobals.Functions.ProcesarColumnaSuma(objReferencias.Filtro, arrColumnas, objReferencias.Filtro.RowCount - 1, "", intRegistros, Nothing)
        AppGlobals.Functions.TerminarProgreso()
    End Sub

    ''' <summary>
    ''' Saves the chosen client under P:64 as soon as it changes; CargaColumnasConTotales reads it
    ''' back, and date option 2 filters on it.
    ''' </summary>
    Private Sub ocxCodigoCliente_Modificado(ByVal sender As Object, ByVal mModificado As Boolean) Handles CtlCodigoCliente.Modificado
        mfrmPerfilReporte.GuardarValor("P:64", CtlCodigoCliente.IndiceCliente)
    End Sub

    ''' <summary>
    ''' Closing is cancelled when the profile form does not confirm; a report with no name is saved
    ''' before the base closing runs.
    ''' </summary>
    Protected Overrides Sub frmDatos_FormClosing(sender As Object, e As FormClosingEventArgs)
        If Not mfrmPerfilReporte.ConfirmarReporte() Then
            e.Cancel = True
            Exit Sub
        End If
        If mfrmPerfilReporte.NombreReporte.Length = 0 Then
            mfrmPerfilReporte.GuardarReporte()
        End If
        MyBase.frmDatos_FormClosing(sender, e)
    End Sub

End Class
