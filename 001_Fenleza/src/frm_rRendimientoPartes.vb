' Builds a grouped results report whose filter choices are stored in and restored from a report
' profile form (frmDiseñoReporte). Cargar builds the toolbar, the floating option panels, the
' filter command bars and the grid columns once, through CrearMemoria. CargarGrid reads the saved
' choices, runs one query and sorts each returned row into a per-group tab. Each group's grid and
' its summary line in GridResultados are kept in ctbDatosExtras and reused while the view, the
' dates and the customer option stay the same. AgregarTotales and MostrarTotales then add sum
' lines and a combined totals group, and grids tagged 1 open the underlying record through
' mAccPrincipal, with next/previous navigation. BorrarPrincipal undoes the event wiring and
' disposes the groups and command lists in a fixed order.
Partial Public Class frm_rRendimientoPartes
    Inherits frmDatos

    ''' <summary>
    ''' Seven filter command lists, all created in CrearMemoria, reloaded by CargarDatoExtra and
    ''' disposed in BorrarPrincipal. Most of them add a fragment to the query text in CargarGrid
    ''' through FiltroSeleccionado, while cnDestinoTodos controls which group columns are shown. A
    ''' new list has to be added in all of these places.
    ''' </summary>
    Private cnSinRevisarTodos As DrataLor.ocxListaComando
    Private cnSerieTodo As DrataLor.ocxListaComando
    Private cnRevisadoTodos As DrataLor.ocxListaComando
    Private cnStatusNO As DrataLor.ocxListaComando
    Private cnDestinoTodos As DrataLor.ocxListaComando
    Private cnStatusREC As DrataLor.ocxListaComando
    Private cnStatusINV As DrataLor.ocxListaComando

    ''' <summary>
    ''' Result groups keyed by group name, with spaces turned into underscores by CrearFiltro. Each
    ''' celTotalFiltro owns a tab, a grid and a summary line (Linea) in GridResultados. This is a
    ''' Microsoft.VisualBasic.Collection, so it is 1-based and its string keys ignore case.
    ''' </summary>
    Private ctbDatosExtras As Collection
    ''' <summary>
    ''' Last view type used by CargarGrid. Together with the two dates and mOpcionCliente it decides
    ''' whether the cached groups survive the next load or are all discarded.
    ''' </summary>
    Private mTipoVista As Integer
    Private mFechaIni As Date 'Para optimizar se deben recargar los datos cuando cambia la fecha
    Private mFechaFin As Date 'Para optimizar se deben recargar los datos cuando cambia la fecha
    ''' <summary>
    ''' Last customer option read by CargarGrid; a different value on the next load discards every
    ''' cached group.
    ''' </summary>
    Private mOpcionCliente As Integer
    ' Para guardar la pantalla
    Private frmDiseñoReporte As DrataLor.frmPerfilreporte
    ''' <summary>
    ''' Profile format key that CrearMemoria passes to frmDiseñoReporte.Cargar.
    ''' </summary>
    Private mFormatoPerfilReporte As String = StringDecoder.GetString(-943524464)

    Public Sub New()
        InitializeComponent() 'Required for Windows Form Designer support
    End Sub

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        ' The base Cargar runs before CrearMemoria, which reads Empresa and Indice while building
        ' the screen.
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        ' Builds the whole screen once; later refreshes go through CargarDatoExtra and CargarGrid
        ' instead of this call.
        CrearMemoria(0)
        TerminarCarga(False)
        ObtenerPanelCabecera().Height = 65

        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)
        ' frmDiseñoReporte only exists after CrearMemoria, so this header update must stay below
        ' it; espCambiarReporte repeats the same call whenever another report is loaded.
        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), Me.frmDiseñoReporte.NombreReporte, 0) 'visualizar reporte
        Me.OcultarConfig()
    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            ' espCambiarReporte passes this same string to OpenFormByName, so a new report opens
            ' under the name this form reports for itself.
            Return StringDecoder.GetString(-943524785)
        End Get
    End Property

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)

        ' Content index 1 gives keyboard focus to the grid on the selected tab; when that tab
        ' holds no grid, focus goes to GridResultados instead.
        Select Case IndiceContenido
            Case 1
                If Me.FiltroActivo(False) Is Nothing Then
                    AppGlobals.Functions.DarFoco(Me.GridResultados, False)
                Else
                    AppGlobals.Functions.DarFoco(Me.FiltroActivo(False), False)
                End If
        End Select

        ' The save area is shown on any tab click if it is not already visible, before the base
        ' handler runs.
        If Not Me.GuardarVisible Then Me.MostrarGuardar(True)
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

    End Sub

    ''' <summary>
    ''' Only option 0 is handled. It wires, in order, the toolbar, the floating option panels, the
    ''' profile form, both command bars, the grid columns and the column chooser. Later steps use
    ''' objects made by earlier ones, such as frmDiseñoReporte in the command bars and
    ''' ctbDatosExtras in CrearFiltro.
    ''' </summary>
    Private Sub CrearMemoria(ByVal mOpcion As Long)
        Dim n As Integer
        Dim c As Control
        Dim mColumna As DrataLor.Estructuras.celTotalFiltro
        Dim mTituloExtraDato As String

        Select Case mOpcion
            Case 0 'Inicial
                Dim mTituloFicha As String = Me.Nombre
                Dim mFichas As objFichas.Fichas = Me.ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(mTituloFicha, mFichas, StringDecoder.GetString(-943674868), 1, StringDecoder.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                Me.EstablecerFichas(mFichas)
                Dim bsMenuBoton As ToolStrip
                ' The toolbar is filled only while it is empty, so a second run adds no duplicate
                ' buttons. Each helper call takes the strip in a local, adds to it, and the result
                ' is assigned back to ToolStripBarra.
                If Me.ToolStripBarra.Items.Count = 0 Then
                    bsMenuBoton = Me.ToolStripBarra
                    AppGlobals.AddToolStripSeparator(bsMenuBoton, StringDecoder.GetString(-943663200), String.Empty)
                    Me.ToolStripBarra = bsMenuBoton

                    Dim mBoton As String = ""
                    bsMenuBoton = Me.ToolStripBarra
                    ' The name string given to each button is the value BotonClick later matches
                    ' in its Select Case, so renaming one requires changing both places.
                    AppGlobals.AddToolStripButton(mBoton, bsMenuBoton, StringDecoder.GetString(-943587137), 33, StringDecoder.GetString(-943587137), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    Me.ToolStripBarra = bsMenuBoton

                    mBoton = ""
                    bsMenuBoton = Me.ToolStripBarra
                    AppGlobals.AddToolStripButton(mBoton, bsMenuBoton, StringDecoder.GetString(-943663910), 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    Me.ToolStripBarra = bsMenuBoton

                    bsMenuBoton = Me.ToolStripBarra
                    AppGlobals.AddToolStripSeparator(bsMenuBoton, StringDecoder.GetString(-943639449), String.Empty)
                    Me.ToolStripBarra = bsMenuBoton

                    bsMenuBoton = Me.ToolStripBarra
                    AppGlobals.AddToolStripButton(Nombre, bsMenuBoton, StringDecoder.GetString(-943671854), 1, StringDecoder.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    Me.ToolStripBarra = bsMenuBoton

                    bsMenuBoton = Me.ToolStripBarra
                    AppGlobals.AddToolStripButton(Nombre, bsMenuBoton, StringDecoder.GetString(-943546286), 2, StringDecoder.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    Me.ToolStripBarra = bsMenuBoton

                    bsMenuBoton = Me.ToolStripBarra
                    AppGlobals.AddToolStripButton(Nombre, bsMenuBoton, StringDecoder.GetString(-943643069), 3, StringDecoder.GetString(-943692287), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    Me.ToolStripBarra = bsMenuBoton

                    bsMenuBoton = Me.ToolStripBarra
                    AppGlobals.AddToolStripSeparator(bsMenuBoton, StringDecoder.GetString(-943682002), String.Empty)
                    Me.ToolStripBarra = bsMenuBoton

                    mBoton = ""
                    bsMenuBoton = Me.ToolStripBarra
                    AppGlobals.AddToolStripButton(mBoton, bsMenuBoton, StringDecoder.GetString(-943648226), 15, StringDecoder.GetString(-943648226), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    Me.ToolStripBarra = bsMenuBoton

                    bsMenuBoton = Me.ToolStripBarra
                    AppGlobals.AddToolStripSeparator(bsMenuBoton, StringDecoder.GetString(-943671815), String.Empty)
                    Me.ToolStripBarra = bsMenuBoton

                    AppGlobals.AddReportMenuItems(Me.ToolStripBarra, AddressOf BarraBotonClick, String.Empty)

                    mBoton = ""
                    bsMenuBoton = Me.ToolStripBarra
                    AppGlobals.AddToolStripButton(mBoton, bsMenuBoton, StringDecoder.GetString(-943657894), 31, StringDecoder.GetString(-943657894), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    Me.ToolStripBarra = bsMenuBoton

                    bsMenuBoton = Me.ToolStripBarra
                    AppGlobals.AddToolStripSeparator(bsMenuBoton, StringDecoder.GetString(-943587117), String.Empty)
                    Me.ToolStripBarra = bsMenuBoton

                    mBoton = ""
                    bsMenuBoton = Me.ToolStripBarra
                    ' Unlike the other buttons, this one gets no click handler and a final
                    ' argument of 2. The following items pass this button's name as an extra
                    ' argument, which ties them to it.
                    AppGlobals.AddToolStripButton(mBoton, bsMenuBoton, StringDecoder.GetString(-943587102), 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)
                    Me.ToolStripBarra = bsMenuBoton

                    mBoton = ""
                    bsMenuBoton = Me.ToolStripBarra
                    AppGlobals.AddToolStripButton(mBoton, bsMenuBoton, StringDecoder.GetString(-943587085), 34, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943587102), 3)
                    Me.ToolStripBarra = bsMenuBoton

                    bsMenuBoton = Me.ToolStripBarra
                    AppGlobals.AddToolStripSeparator(bsMenuBoton, StringDecoder.GetString(-943586556), StringDecoder.GetString(-943587102))
                    Me.ToolStripBarra = bsMenuBoton

                    mBoton = ""
                    bsMenuBoton = Me.ToolStripBarra
                    ' This is the save button that CargarFiltrosAvanzados shows or hides and
                    ' espEstadoModificarDiseñoreporte enables, both by this same name.
                    AppGlobals.AddToolStripButton(mBoton, bsMenuBoton, StringDecoder.GetString(-943586538), 6, StringDecoder.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943587102), 3)
                    Me.ToolStripBarra = bsMenuBoton

                    mBoton = ""
                    bsMenuBoton = Me.ToolStripBarra
                    AppGlobals.AddToolStripButton(mBoton, bsMenuBoton, StringDecoder.GetString(-943586499), 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943587102), 3)
                    Me.ToolStripBarra = bsMenuBoton

                End If

                ' Moves every panel whose name contains the option-panel marker from the form into
                ' PanelResultados. The marker is the same text that espMostrarSeleccion* later
                ' prefixes to a command name.
                n = 0
                Do While n <= Me.Controls.Count - 1
                    c = Me.Controls.Item(n)
                    If TypeOf c Is Panel Then
                        If c.Name.Contains(StringDecoder.GetString(-943599054)) Then
                            c.BackColor = AppGlobals.ColorPalette.FondoMarco
                            c.Parent = Me.PanelResultados
                            c.Hide() 'Se oculta manualmente 
                            c.BringToFront() 'Para que siempre aparezcan en el frente
                            ' Reparenting removes the panel from Me.Controls and shifts the later
                            ' controls down one slot. The decrement keeps n on the same index so
                            ' the next control is not skipped. For example, with [P, X], moving P
                            ' at index 0 leaves X at index 0, and n goes -1 then back to 0.
                            n -= 1
                        End If
                    End If
                    n += 1
                Loop

                Me.frmDiseñoReporte = New DrataLor.frmPerfilreporte
                ' These three handlers and the ones added in the command bars below are removed
                ' again in BorrarPrincipal; adding a handler here means removing it there too.
                AddHandler frmDiseñoReporte.GeneralHabilitado, AddressOf Me.GeneralHabilitado
                AddHandler frmDiseñoReporte.CambiarReporte, AddressOf Me.espCambiarReporte
                AddHandler frmDiseñoReporte.Modificado, AddressOf Me.espEstadoModificarDiseñoreporte
                Me.frmDiseñoReporte.Cargar(Me.mFormatoPerfilReporte, Empresa, 0)
                ' Receives the negated form index. espCambiarReporte opens new instances with
                ' -mIndice, so if Indice holds the value given to Cargar, the sign flips back
                ' here.
                Me.frmDiseñoReporte.CargarReporte(-Indice)

                Me.Buscador.Cargar(True)

                With Me.ComandosSecundarios
                    ' Both command bars are anchored to PanelResultados, the same parent the
                    ' option panels were moved into above.
                    .Iniciar(My.Application.Info, Empresa, Nombre, Me.PanelResultados, tltAyuda)
                    .AgregarComando(StringDecoder.GetString(-943587173), 2, 100, String.Empty)
                    ' AgregarComando overloads that take a handler return the list control, which
                    ' is kept in a field for building the query; the overloads without a handler
                    ' are called only for their effect on the bar.
                    Me.cnRevisadoTodos = .AgregarComando(AddressOf Me.GeneralHabilitado, StringDecoder.GetString(-943579069), 3, DrataLor.Estructuras.tsgTipoSeleccion.Conjunto, StringDecoder.GetString(-943658445), True, Me.frmDiseñoReporte, 150, String.Empty, False)
                    Me.cnDestinoTodos = .AgregarComando(AddressOf Me.GeneralHabilitado, StringDecoder.GetString(-943586388), 10, DrataLor.Estructuras.tsgTipoSeleccion.Ninguno, String.Empty, False, Me.frmDiseñoReporte, 100, String.Empty, False)
                    .AgregarComando(StringDecoder.GetString(-943597642), 7, 120, String.Empty)
                    ' Ticking or unticking an entry in this list shows or hides the matching
                    ' column in every existing group, through espCambiarDatoExtra.
                    AddHandler Me.cnDestinoTodos.UnSeleccionado, AddressOf Me.espCambiarDatoExtra
                End With

                With Me.ComandosPrincipales
                    .Iniciar(My.Application.Info, Empresa, Nombre, Me.PanelResultados, tltAyuda)
                    ' The last argument is True only when the company setting TecnicoAlmacen
                    ' equals 1.
                    Me.cnSinRevisarTodos = .AgregarComando(AddressOf Me.GeneralHabilitado, StringDecoder.GetString(-943669230), 11, DrataLor.Estructuras.tsgTipoSeleccion.Usuario, String.Empty, True, Me.frmDiseñoReporte, 100, String.Empty, _datosEmpresa.TecnicoAlmacen = 1)
                    Me.cnSerieTodo = .AgregarComando(AddressOf Me.GeneralHabilitado, StringDecoder.GetString(-943622084), 4, DrataLor.Estructuras.tsgTipoSeleccion.Opciones, StringDecoder.GetString(-943655258), True, Me.frmDiseñoReporte, 120, String.Empty, False)
                    Me.cnStatusNO = .AgregarComando(AddressOf Me.GeneralHabilitado, StringDecoder.GetString(-943667858), 5, DrataLor.Estructuras.tsgTipoSeleccion.Opciones, StringDecoder.GetString(-943655224), True, Me.frmDiseñoReporte, 100, String.Empty, False)
                    Me.cnStatusREC = .AgregarComando(AddressOf Me.GeneralHabilitado, StringDecoder.GetString(-943578991), 6, DrataLor.Estructuras.tsgTipoSeleccion.Opciones, StringDecoder.GetString(-943655206), True, Me.frmDiseñoReporte, 100, String.Empty, False)
                    .AgregarComando(StringDecoder.GetString(-943585393), 9, 120, String.Empty)
                    Me.cnStatusINV = .AgregarComando(AddressOf Me.GeneralHabilitado, StringDecoder.GetString(-943620765), 8, DrataLor.Estructuras.tsgTipoSeleccion.Almacen, String.Empty, False, Me.frmDiseñoReporte, 100, String.Empty, False)
                End With

                Me.PanelVisor.BackColor = AppGlobals.ColorPalette.FondoMarco

                ' The date selector is tied to the profile form and placed in PanelVisor;
                ' CargarGrid reads its FechaIni and FechaFin on every load.
                Me.SelectorFechas.Iniciar(My.Application.Info, Empresa, Me.frmDiseñoReporte, String.Empty, False)
                Me.SelectorFechas.Cargar(Me.PanelVisor)

                Me.TabControlPrincipal.TabPages(StringDecoder.GetString(-943586056)).Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943586072), 1, String.Empty) 'Nombre listado

                ' Básica
                AppGlobals.AddGridColumn(Nombre, Me.GridResultados, StringDecoder.GetString(-943586371), 0, 200, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)

                ' Columnas fijas
                AppGlobals.AddGridColumn(Nombre, Me.GridResultados, StringDecoder.GetString(-943681066), 5, 100, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.[Decimal], _datosEmpresa.DecimalImportesVenta, String.Empty)
                ' GridResultados holds one line per group plus the sum line that AgregarTotales
                ' adds; these fixed columns do not depend on the view.
                AppGlobals.AddGridColumn(Nombre, Me.GridResultados, StringDecoder.GetString(-943524481), 16, 100, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.[Decimal], 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, Me.GridResultados, StringDecoder.GetString(-943524758), 17, 100, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.[Decimal], 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, Me.GridResultados, StringDecoder.GetString(-943628464), 24, 100, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.[Decimal], 6, String.Empty)

                ' The customer picker supplies IndiceCliente, which CargarGrid puts in the query
                ' when the customer option is 2 and which CustomerCodeControl_Modificado stores in
                ' the profile.
                Me.CustomerCodeControl.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, DrataLor.Estructuras.dcTipoObjeto.Cliente, False, False)
                Me.CustomerCodeControl.MostrarRazonSocial = True

                ' Restores the radio buttons and the customer from the saved profile; it does not
                ' use ctbDatosExtras, which is created only below.
                CargarFiltrosAvanzados()

                ' The collection must exist before the first CrearFiltro call just below, which
                ' reads and adds to it.
                Me.ctbDatosExtras = New Collection
                With Me.cnDestinoTodos
                    .IniciarCargaManual()
                    ' A throwaway group is built only to list the columns of a group grid. Each
                    ' column with a header becomes a manual entry in cnDestinoTodos that carries
                    ' the column's index, which espCambiarDatoExtra later uses to reach the same
                    ' column in every group.
                    mColumna = CrearFiltro(StringDecoder.GetString(-943587137), String.Empty)

                    For Each mDataGridViewColumn As DataGridViewColumn In mColumna.Filtro.Columns
                        mTituloExtraDato = mDataGridViewColumn.HeaderText
                        If mTituloExtraDato.Length > 0 Then
                            .AgregarElementoManual(mDataGridViewColumn.Index, mTituloExtraDato, 0)
                        End If
                    Next
                    ' Disposes the throwaway group and empties the collection and the summary
                    ' grid, so the first CargarGrid starts with no groups.
                    LimpiarMemoria(True)
                    .TerminarCargaManual()
                End With

                ' The three radio panels are handed to the profile form; BorrarPrincipal releases
                ' them with QuitarEventos before the form is disposed.
                Me.frmDiseñoReporte.AgregarEventos(Me.PanelTiposRendimiento)
                Me.frmDiseñoReporte.AgregarEventos(Me.PanelGrupoSecundario)
                Me.frmDiseñoReporte.AgregarEventos(Me.PanelDireccion)
                ' Starts with the save state off, so the screen opens as unmodified.
                Me.frmDiseñoReporte.EstadoGuardar(False)

        End Select

    End Sub

    ''' <summary>
    ''' Refreshes every filter list, the date selector, the radio buttons and the customer from the
    ''' profile after another report has been loaded; espCambiarReporte calls it before rebuilding
    ''' the grid.
    ''' </summary>
    Private Sub CargarDatoExtra()
        With Me
            .cnRevisadoTodos.Recargar()
            .cnDestinoTodos.Recargar()
            .cnSerieTodo.Recargar()
            .cnSinRevisarTodos.Recargar()
            .cnStatusNO.Recargar()
            .cnStatusREC.Recargar()
            .cnStatusINV.Recargar()
            .SelectorFechas.Recargar()
            Me.CargarFiltrosAvanzados()
        End With
    End Sub

    ''' <summary>
    ''' In each panel, the radio button whose numeric Tag equals the stored value is checked, with 1
    ''' as the default when nothing is stored. For example, a stored 3 checks the button tagged 3;
    ''' if no button carries that tag, no button is changed.
    ''' </summary>
    Private Sub CargarFiltrosAvanzados()
        For Each ctRadioControl As Control In Me.PanelTiposRendimiento.Controls
            If TypeOf ctRadioControl Is RadioButton Then
                If CInt(Me.frmDiseñoReporte.LeerValor(StringDecoder.GetString(-943585778), 1)) = CInt(ctRadioControl.Tag) Then
                    CType(ctRadioControl, RadioButton).Checked = True
                End If
            End If
        Next

        For Each ctRadioControl As Control In Me.PanelGrupoSecundario.Controls
            If TypeOf ctRadioControl Is RadioButton Then
                If CInt(Me.frmDiseñoReporte.LeerValor(StringDecoder.GetString(-943587267), 1)) = CInt(ctRadioControl.Tag) Then
                    CType(ctRadioControl, RadioButton).Checked = True
                End If
            End If
        Next

        For Each ctRadioControl As Control In Me.PanelDireccion.Controls
            ' Same rule as the two panels above, with the type test and value test joined by
            ' AndAlso, so the Tag is read only from radio buttons.
            If TypeOf ctRadioControl Is RadioButton AndAlso CInt(Me.frmDiseñoReporte.LeerValor(StringDecoder.GetString(-943585393), 1)) = CInt(ctRadioControl.Tag) Then
                CType(ctRadioControl, RadioButton).Checked = True
            End If
        Next

        ' A missing stored customer gives 0.
        Me.CustomerCodeControl.IndiceCliente = CLng(Me.frmDiseñoReporte.LeerValor(StringDecoder.GetString(-943586348), 0))
        ' The save button is hidden while the profile is read-only and shown otherwise.
        AppGlobals.Functions.BotonVisible(Me.ToolStripBarra, StringDecoder.GetString(-943586538), Not Me.frmDiseñoReporte.ModoLectura, False)
    End Sub

    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' Button events can still arrive after the form is disposed; returning early keeps the
        ' cases below from touching released controls.
        If Me.IsDisposed Then
            Exit Sub
        End If

        ' The base handler runs first for every button, then this form's own actions.
        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            Case StringDecoder.GetString(-943648226)
                CargarGrid()

            ' Actions that open, summarise, configure or delete need a grid tagged 1 and do
            ' nothing on the summary grid. The copy and print actions accept whichever grid the
            ' selected tab shows.
            Case StringDecoder.GetString(-943671854)
                If Me.FiltroActivo(True) Is Nothing Then Exit Sub
                mAccPrincipal(Me.FiltroActivo(True))

            Case StringDecoder.GetString(-943546286)
                If Me.FiltroActivo(True) Is Nothing Then Exit Sub
                mAccMostrarResumen(Me.FiltroActivo(True))

            Case StringDecoder.GetString(-943663910)
                If Me.FiltroActivo(True) Is Nothing Then Exit Sub
                mAccConfigurarPantallaListado(Me.FiltroActivo(True))

            Case StringDecoder.GetString(-943617441)
                If Me.FiltroActivo(False) Is Nothing Then Exit Sub
                ' The three copy buttons differ only in the two flags passed to CopiarListado.
                AppGlobals.Functions.CopiarListado(Me.FiltroActivo(False), True, True)

            Case StringDecoder.GetString(-943617426)
                If Me.FiltroActivo(False) Is Nothing Then Exit Sub
                AppGlobals.Functions.CopiarListado(Me.FiltroActivo(False), False, False)

            Case StringDecoder.GetString(-943617411)
                If Me.FiltroActivo(False) Is Nothing Then Exit Sub
                AppGlobals.Functions.CopiarListado(Me.FiltroActivo(False), False, True)

            Case StringDecoder.GetString(-943657894)
                If Me.FiltroActivo(False) Is Nothing Then Exit Sub
                mAccImprimirPantallaListado(Me.FiltroActivo(False))

            Case StringDecoder.GetString(-943587137)
                ' Returns to the first tab, which holds the summary grid.
                Me.TabControlPrincipal.SelectedTab = Me.TabControlPrincipal.TabPages(0)

            Case StringDecoder.GetString(-943587085)
                ' Open, save and save-as are handed to the profile form; loading a report raises
                ' CambiarReporte, which espCambiarReporte handles.
                Me.frmDiseñoReporte.AbrirReporte(Me)

            Case StringDecoder.GetString(-943586538)
                Me.frmDiseñoReporte.GuardarReporte()

            Case StringDecoder.GetString(-943586499)
                Me.frmDiseñoReporte.GuardarComo(Me, True)

            Case StringDecoder.GetString(-943643069)
                If Me.FiltroActivo(True) Is Nothing Then Exit Sub
                mAccEliminarPerfilReporte(Me.FiltroActivo(True))

        End Select
    End Sub

    ''' <summary>
    ''' Shared by GridResultados and every group grid, since CrearFiltro attaches this handler to
    ''' each new group.
    ''' </summary>
    Private Sub GridResultados_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridResultados.CellDoubleClick
        ' Row index -1 is the header row, so header double-clicks are ignored.
        If e.RowIndex < 0 Then Exit Sub
        ' On a grid tagged 1 the record is opened. On any other grid, the row's Tag is taken as a
        ' ctbDatosExtras key and the matching group's tab is selected.
        If CByte(Me.FiltroActivo(False).Tag) = 1 Then
            mAccPrincipal(Me.FiltroActivo(False))
        Else
            Dim mNombreFiltro As Object = CStr(Me.GridResultados.Rows(e.RowIndex).Tag)
            ' Rows whose Tag is missing or empty, such as the sum line, do nothing.
            If mNombreFiltro Is Nothing Then Exit Sub
            Dim myNombreFiltro As String
            myNombreFiltro = CType(mNombreFiltro, String)
            If myNombreFiltro.Length = 0 Then Exit Sub
            Me.TabControlPrincipal.SelectedTab = CType(Me.ctbDatosExtras.Item(myNombreFiltro), DrataLor.Estructuras.celTotalFiltro).Tab
        End If
    End Sub

    Private Sub GridResultados_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridResultados.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If Me.FiltroActivo(True) IsNot Nothing Then
                    mAccPrincipal(Me.FiltroActivo(True))
                End If
                ' Set on every Enter, even when no record opens, so the grid never also moves the
                ' selection down a row.
                e.SuppressKeyPress = True
        End Select
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        ' Nothing was wired if loading never finished, so there is nothing to undo.
        If Not Cargado Then Exit Sub

        ' Teardown runs in the reverse order of CrearMemoria: panels and profile handlers first,
        ' then the profile form, then the groups, and last the command lists.
        Me.frmDiseñoReporte.QuitarEventos(Me.PanelTiposRendimiento)
        Me.frmDiseñoReporte.QuitarEventos(Me.PanelGrupoSecundario)
        Me.frmDiseñoReporte.QuitarEventos(Me.PanelDireccion)
        RemoveHandler Me.frmDiseñoReporte.GeneralHabilitado, AddressOf Me.GeneralHabilitado
        RemoveHandler Me.frmDiseñoReporte.CambiarReporte, AddressOf Me.espCambiarReporte
        RemoveHandler Me.frmDiseñoReporte.Modificado, AddressOf Me.espEstadoModificarDiseñoreporte
        Me.frmDiseñoReporte.Dispose()
        RemoveHandler Me.cnDestinoTodos.UnSeleccionado, AddressOf Me.espCambiarDatoExtra
        ' Groups are released while cnDestinoTodos still exists, because CrearFiltro and
        ' espCambiarDatoExtra both read it.
        LimpiarMemoria(True)

        Me.cnRevisadoTodos.Dispose()
        Me.cnSerieTodo.Dispose()
        Me.cnSinRevisarTodos.Dispose()
        Me.cnStatusNO.Dispose()
        Me.cnStatusREC.Dispose()
        Me.cnDestinoTodos.Dispose()
        Me.cnStatusINV.Dispose()
        ' The fields are cleared after disposal so nothing later reaches disposed lists through
        ' them.
        Me.cnDestinoTodos = Nothing
        Me.cnRevisadoTodos = Nothing
        Me.cnSerieTodo = Nothing
        Me.cnSinRevisarTodos = Nothing
        Me.cnStatusNO = Nothing
        Me.cnStatusREC = Nothing
        Me.cnStatusINV = Nothing
        MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' Shows the option panel named by the option-panel marker plus the command name. Find with
    ''' searchAllChildren set to False looks only at direct children of PanelResultados, where
    ''' CrearMemoria placed these panels.
    ''' </summary>
    Private Sub espMostrarSeleccionNumerosSerie(ByVal mNombre As String) Handles ComandosSecundarios.BotonAplicado
        Dim mControlRecibido As Control = Me.PanelResultados.Controls.Find(StringDecoder.GetString(-943599054) & mNombre, False)(0)
        mControlRecibido.Select()
        ' Posicion works out where the panel goes from the command name and the panel's width.
        Dim mPunto As Point = Me.ComandosSecundarios.Posicion(mNombre, mControlRecibido.Width)
        If Not mControlRecibido Is Nothing Then
            mControlRecibido.Location = mPunto
            mControlRecibido.Show()
            mControlRecibido.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Same as espMostrarSeleccionNumerosSerie, but positioned by the principal command bar.
    ''' </summary>
    Private Sub espMostrarSeleccionSerie(ByVal mNombre As String) Handles ComandosPrincipales.BotonAplicado
        Dim mControlRecibido As Control = Me.PanelResultados.Controls.Find(StringDecoder.GetString(-943599054) & mNombre, False)(0)
        mControlRecibido.Select()
        Dim mPunto As Point = Me.ComandosPrincipales.Posicion(mNombre, mControlRecibido.Width)
        If Not mControlRecibido Is Nothing Then
            mControlRecibido.Location = mPunto
            mControlRecibido.Show()
            mControlRecibido.BringToFront()
        End If
    End Sub

    Protected Overrides Function AplicacionTecla(ByVal mControl As Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            ' Escape hides every option panel and also resets the last-shown command on both bars.
            ' Returning True marks the key as handled, so the base handler is skipped.
            Case Keys.Escape
                OcultarPanelesOpcion(True)
                Return True
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    ''' <summary>
    ''' Raised by either command bar; hides the panels but keeps each bar's UltimoMostrado.
    ''' </summary>
    Private Sub espOcultarTodo() Handles ComandosPrincipales.OcultarTodo, ComandosSecundarios.OcultarTodo
        OcultarPanelesOpcion(False)
    End Sub

    Private Sub OcultarPanelesOpcion(ByVal ReiniciarUltimoAbierto As Boolean)
        For Each eCtr As Control In Me.PanelResultados.Controls
            If TypeOf eCtr Is Panel Then
                ' Only panels whose name contains the option-panel marker are hidden; other
                ' children of PanelResultados are left alone.
                If eCtr.Name.Contains(StringDecoder.GetString(-943599054)) Then eCtr.Hide()
            End If
        Next

        If ReiniciarUltimoAbierto Then
            Me.ComandosSecundarios.UltimoMostrado = String.Empty
            Me.ComandosPrincipales.UltimoMostrado = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every group from one query. It reads the filters, reuses or discards the cached
    ''' groups, builds the query text, sorts each row into a group and accumulates that group's
    ''' summary line. It then drops groups that received nothing and adds the sum lines and the
    ''' totals group.
    ''' </summary>
    Private Sub CargarGrid()
        OcultarPanelesOpcion(True)

        Dim nDato As DataRow
        Dim mOrden As String
        Dim mFilaCargada As DrataLor.Estructuras.celTotalFiltro
        ' View type, grouping option and customer option are read from the profile, each
        ' defaulting to 1.
        Dim mNumeroItem As Integer = CInt(Me.frmDiseñoReporte.LeerValor(StringDecoder.GetString(-943585778), 1))
        Dim mCondAl As String
        Dim mClaves() As String
        Dim mPendiente As Decimal
        Dim mCondicion As String
        Dim mFilaResultado As DataGridViewRow
        Dim mSerie As String
        Dim mMarca As String
        Dim mFamilia As String
        Dim mAlmacen As String
        Dim mNumeroItemGrupo As Integer = CInt(Me.frmDiseñoReporte.LeerValor(StringDecoder.GetString(-943587267), 1))
        Dim mNumeroItemCliente As Integer = CInt(Me.frmDiseñoReporte.LeerValor(StringDecoder.GetString(-943585393), 1))
        Dim mFechaIni As Date = Me.SelectorFechas.FechaIni
        Dim mFechaFin As Date = Me.SelectorFechas.FechaFin

        'Optimizar recargando datos cuando cambian las fechas
        If Me.mTipoVista <> mNumeroItem Or mFechaIni <> Me.mFechaIni Or mFechaFin <> Me.mFechaFin Or mNumeroItemCliente <> Me.mOpcionCliente Then LimpiarMemoria(True)
        Me.mTipoVista = mNumeroItem
        Me.mFechaIni = mFechaIni
        Me.mFechaFin = mFechaFin
        Me.mTipoVista = mNumeroItem
        Me.mOpcionCliente = mNumeroItemCliente

        ' Removes the previous sum line from the summary grid and resets each cached group before
        ' rows are added again.
        ReiniciarFiltros()

        ' Every view except 1 gets the totals group first. AgregarTotales skips it by name, and
        ' MostrarTotales later fills it.
        If mNumeroItem <> 1 Then CrearFiltro(StringDecoder.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 54))

        mCondicion = String.Empty
        ' Grouping options 1 to 4 each add a condition built from fixed numeric codes; any other
        ' value leaves mCondicion empty and adds no condition.
        Select Case mNumeroItemGrupo
            Case 1
                mCondicion = StringDecoder.GetString(-943524741) & 3L & StringDecoder.GetString(-943717017) & 5L & StringDecoder.GetString(-943717017) & 11L & StringDecoder.GetString(-943584243)
            Case 2
                mCondicion = StringDecoder.GetString(-943524723) & 5L & StringDecoder.GetString(-943718069)
            Case 3
                mCondicion = StringDecoder.GetString(-943524723) & 3L & StringDecoder.GetString(-943718069)
            Case 4
                mCondicion = StringDecoder.GetString(-943524723) & 11L & StringDecoder.GetString(-943718069)
        End Select

        ' CrearFiltro checks the same permission before adding the extra columns, so these two
        ' checks must agree or the cells written below will not exist.
        Dim mPermisoExtra As Boolean = LicenseManager.HasPermission(StringDecoder.GetString(-943524707), Empresa)
        Dim mFiltroClave As DrataLor.Estructuras.celTotalFiltro

        ' For view 4 every key from this query becomes a group in advance, so the tabs appear in
        ' sorted order rather than in row order.
        If mNumeroItem = 4 Then
            Using mRstClaves As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943586776) & Empresa & StringDecoder.GetString(-943605310), True)
                mClaves = New String() {}
                For Each mFilaClave As DataRow In mRstClaves.Rows
                    ' Grows the array by one slot per row, keeping the existing entries.
                    ReDim Preserve mClaves(mClaves.Length)
                    mClaves(mClaves.Length - 1) = LicenseManager.DecodeCipherText(CStr(mFilaClave.Item(StringDecoder.GetString(-943717035))))
                Next
                Array.Sort(mClaves)
                For Each mClave As String In mClaves
                    mFiltroClave = CrearFiltro(mClave, mClave)
                    ' Pre-created groups start unmarked. A group gets marked again only when
                    ' CrearFiltro hands it a row, so LimpiarMemoria(False) later drops keys that
                    ' received none.
                    mFiltroClave.Revisado = False
                Next
            End Using
        End If

        ' The sort text starts from a base and gets a view-specific suffix for views 2, 4, 5, 6,
        ' 8, 9, 10 and 11; views 1, 3 and 7 keep only the base and the common tail.
        mOrden = StringDecoder.GetString(-943586752)
        Select Case mNumeroItem
            Case 2
                mOrden &= StringDecoder.GetString(-943576558)
            Case 4
                mOrden &= StringDecoder.GetString(-943578935)
            Case 5
                mOrden &= StringDecoder.GetString(-943586685)
            Case 6
                mOrden &= StringDecoder.GetString(-943621228)
            Case 8
                mOrden &= StringDecoder.GetString(-943673015)
            Case 9
                mOrden &= StringDecoder.GetString(-943704674)
            Case 10
                mOrden &= StringDecoder.GetString(-943704707)
            Case 11
                mOrden &= StringDecoder.GetString(-943576530)
        End Select

        ' Alcance de Información
        mCondAl = StringDecoder.GetString(-943583864)
        mOrden &= StringDecoder.GetString(-943578294)
        mOrden = mOrden.Replace(StringDecoder.GetString(-943583879), StringDecoder.GetString(-943586752))
        Dim mCustom As String = StringDecoder.GetString(-943718069)
        Dim mFiltroSeleccionado As String = StringDecoder.GetString(-943718069)
        ' Only customer option 2 narrows the query to the customer picked in CustomerCodeControl;
        ' any other option leaves mCustom at its default text.
        If mNumeroItemCliente = 2 Then
            mCustom = StringDecoder.GetString(-943691163) & Me.CustomerCodeControl.IndiceCliente & StringDecoder.GetString(-943718069)
        End If

        ' When cnStatusINV does not have everything selected, a sub-query fragment built from its
        ' selection fills mFiltroSeleccionado and mCondAl gains a clause.
        If Not Me.cnStatusINV.Seleccionado(-1) Then
            mFiltroSeleccionado = StringDecoder.GetString(-943578280) & 2 & StringDecoder.GetString(-943578181) & Empresa & StringDecoder.GetString(-943584243) & Me.cnStatusINV.FiltroSeleccionado(StringDecoder.GetString(-943578161)) & StringDecoder.GetString(-943584240)
            mCondAl &= StringDecoder.GetString(-943578149)
        End If
        mCondAl = mCondAl.Replace(StringDecoder.GetString(-943584167), StringDecoder.GetString(-943584149))

        ' If mCondAl still equals its starting text after the replacement, nothing was added and
        ' it becomes empty.
        If mCondAl = StringDecoder.GetString(-943583864) Then
            mCondAl = String.Empty
        End If

        Dim mCampos As String

        ' The query is one concatenated string. Company, fixed codes, the formatted dates and each
        ' list's FiltroSeleccionado fragment are placed between fixed pieces, followed by the
        ' grouping condition, customer condition, scope clause and sort order.
        mCampos = StringDecoder.GetString(-943524686) & _
                  mFiltroSeleccionado & _
                  StringDecoder.GetString(-943524287) & 210 & _
                  StringDecoder.GetString(-943525837) & 3 & _
                  StringDecoder.GetString(-943525817) & Me.cnSinRevisarTodos.FiltroSeleccionado(StringDecoder.GetString(-943566552)) & _
                  StringDecoder.GetString(-943566556) & Me.cnSerieTodo.FiltroSeleccionado(StringDecoder.GetString(-943575282)) & _
                  Me.cnStatusNO.FiltroSeleccionado(StringDecoder.GetString(-943575270)) & _
                  Me.cnStatusREC.FiltroSeleccionado(StringDecoder.GetString(-943575274)) & _
                  StringDecoder.GetString(-943525053) & Empresa & _
                  StringDecoder.GetString(-943709555) & 210 & _
                  StringDecoder.GetString(-943583985) & AppGlobals.Functions.FechaMySQL(mFechaIni, True) & _
                  StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(mFechaFin, True) & _
                  StringDecoder.GetString(-943624320) & mCondicion & _
                  StringDecoder.GetString(-943549632) & 1 & StringDecoder.GetString(-943718069) & _
                  Me.cnRevisadoTodos.FiltroSeleccionado(StringDecoder.GetString(-943578116)) & _
                  mCustom & _
                  mCondAl & _
                  mOrden

        ' Layout of the summary grid and of every group grid is suspended for the bulk fill and
        ' resumed by SuspenderDiseño(2) at the end.
        SuspenderDiseño(1)

        ' A one-step progress display covers the query itself and is replaced once the rows are
        ' back.
        Call AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm)
        Call AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583660))
        Call AppGlobals.Functions.Avanzar()

        Using mRst As DataTable = AppGlobals.Connection.Consultar(mCampos, True)

            AppGlobals.Functions.TerminarProgreso()
            ' The second progress display has one step per 200 rows, matching the Avanzar below.
            ' For example, 1050 rows give Int(5.25) = 5 steps, advanced at rows 200, 400, 600, 800
            ' and 1000.
            AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(mRst.Rows.Count / 200)), Me.FindForm)
            AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583621))

            Dim mNumRow As Integer = 0
            Dim mPartida As String
            Dim mDescripcion As String
            Dim mDepartamento As String
            Dim mIdDepartamento As Long
            Dim mUsuario As String
            Dim mSubtipo As String
            Dim mLinea As String
            Dim mFolio As String
            Dim mIdFolio As Long
            Dim mProveedor As String
            Dim mIdProveedor As String
            Dim mClaveAlterna As String
            Dim mDatoExtra1 As String
            Dim mDatoExtra2 As String
            Dim mDatoExtra3 As String
            Dim mDatoExtra4 As String
            Dim mDatoExtra5 As String
            Dim mDatoExtra6 As String
            Dim mDatoExtra7 As String
            Dim mObservaciones As String

            For Each nDato In mRst.Rows
                mNumRow += 1
                If mNumRow Mod 200 = 0 Then AppGlobals.Functions.Avanzar()

                ' Cleared per row so a row whose view falls outside the Select Case below is not
                ' added to the previous row's group.
                mFilaCargada = Nothing

                mPartida = LicenseManager.DecodeCipherText(CStr(nDato.Item(StringDecoder.GetString(-943673070))))
                mDescripcion = LicenseManager.DecodeCipherText(CStr(nDato.Item(StringDecoder.GetString(-943631203))))
                ' Every per-row value is reset before reading, so a null column never carries over
                ' the previous row's value.
                mAlmacen = String.Empty
                mDepartamento = String.Empty
                mIdDepartamento = 0
                mUsuario = String.Empty
                mSubtipo = AppGlobals.Variables.MostrarSubTipoObjeto(CLng(nDato.Item(StringDecoder.GetString(-943714562))))
                mMarca = String.Empty
                mFamilia = String.Empty
                mLinea = String.Empty
                mPendiente = 0
                mFolio = String.Empty
                mIdFolio = 0
                mProveedor = String.Empty
                mIdProveedor = String.Empty
                mSerie = String.Empty
                mClaveAlterna = String.Empty
                mDatoExtra1 = String.Empty
                mDatoExtra2 = String.Empty
                mDatoExtra3 = String.Empty
                mDatoExtra4 = String.Empty
                mDatoExtra5 = String.Empty
                mDatoExtra6 = String.Empty
                mDatoExtra7 = String.Empty
                mObservaciones = String.Empty

                ' Each extra field stays empty when its column is null; non-null values pass
                ' through LicenseManager.DecodeCipherText before display.
                If Not nDato.IsNull(StringDecoder.GetString(-943571220)) Then mDatoExtra5 = LicenseManager.DecodeCipherText(CStr(nDato.Item(StringDecoder.GetString(-943571220))))
                If Not nDato.IsNull(StringDecoder.GetString(-943705492)) Then mDatoExtra6 = LicenseManager.DecodeCipherText(CStr(nDato.Item(StringDecoder.GetString(-943705492))))
                If Not nDato.IsNull(StringDecoder.GetString(-943705538)) Then mDatoExtra1 = LicenseManager.DecodeCipherText(CStr(nDato.Item(StringDecoder.GetString(-943705538))))
                If Not nDato.IsNull(StringDecoder.GetString(-943571250)) Then mDatoExtra2 = LicenseManager.DecodeCipherText(CStr(nDato.Item(StringDecoder.GetString(-943571250))))
                If Not nDato.IsNull(StringDecoder.GetString(-943571233)) Then mDatoExtra3 = LicenseManager.DecodeCipherText(CStr(nDato.Item(StringDecoder.GetString(-943571233))))
                If Not nDato.IsNull(StringDecoder.GetString(-943705427)) Then mDatoExtra7 = LicenseManager.DecodeCipherText(CStr(nDato.Item(StringDecoder.GetString(-943705427))))
                If Not nDato.IsNull(StringDecoder.GetString(-943571205)) Then mDatoExtra4 = LicenseManager.DecodeCipherText(CStr(nDato.Item(StringDecoder.GetString(-943571205))))

                If Not nDato.IsNull(StringDecoder.GetString(-943531714)) Then
                    ' Replaces a fixed substring, NUL characters and line feeds so the notes fit
                    ' on one grid line.
                    mObservaciones = CStr(nDato.Item(StringDecoder.GetString(-943531714))).Replace(StringDecoder.GetString(-943712813), StringDecoder.GetString(-943718069)).Replace(ControlChars.NullChar, " "c).Replace(ControlChars.Lf, " "c)
                End If

                If Not nDato.IsNull(StringDecoder.GetString(-943525229)) Then
                    mSerie = CStr(nDato.Item(StringDecoder.GetString(-943525229)))
                Else
                    mSerie = String.Empty
                End If

                If Not nDato.IsNull(StringDecoder.GetString(-943578935)) Then mAlmacen = LicenseManager.DecodeCipherText(CStr(nDato.Item(StringDecoder.GetString(-943579036))))

                If Not nDato.IsNull(StringDecoder.GetString(-943621228)) Then
                    mDepartamento = CStr(nDato.Item(StringDecoder.GetString(-943621228)))
                    mIdDepartamento = CLng(nDato.Item(StringDecoder.GetString(-943576629)))
                End If

                ' A null user is shown as system text 41 instead of an empty cell.
                If Not nDato.IsNull(StringDecoder.GetString(-943545550)) Then
                    mUsuario = CStr(nDato.Item(StringDecoder.GetString(-943545550)))
                Else
                    mUsuario = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 41)
                End If

                If Not nDato.IsNull(StringDecoder.GetString(-943692250)) Then mMarca = CStr(nDato.Item(StringDecoder.GetString(-943692250)))
                If Not nDato.IsNull(StringDecoder.GetString(-943692287)) Then mFamilia = CStr(nDato.Item(StringDecoder.GetString(-943692287)))
                If Not nDato.IsNull(StringDecoder.GetString(-943691464)) Then mLinea = CStr(nDato.Item(StringDecoder.GetString(-943691464)))

                ' The alternate code is shown only when it exists and differs from the main code
                ' column.
                If Not nDato.IsNull(StringDecoder.GetString(-943525201)) AndAlso CStr(nDato.Item(StringDecoder.GetString(-943525201))) <> CStr(nDato.Item(StringDecoder.GetString(-943673015))) Then
                    mClaveAlterna = CStr(nDato.Item(StringDecoder.GetString(-943525201)))
                End If

                ' Pending is A minus B when both are present, A alone when B is null, and a third
                ' column when A is null. For example, A = 10 and B = 4 give 6, and A = 10 with B
                ' null gives 10.
                If Not nDato.IsNull(StringDecoder.GetString(-943525196)) And Not nDato.IsNull(StringDecoder.GetString(-943525157)) Then
                    mPendiente = CDec(nDato.Item(StringDecoder.GetString(-943525196))) - CDec(nDato.Item(StringDecoder.GetString(-943525157)))
                ElseIf Not nDato.IsNull(StringDecoder.GetString(-943525196)) And nDato.IsNull(StringDecoder.GetString(-943525157)) Then
                    mPendiente = CDec(nDato.Item(StringDecoder.GetString(-943525196)))
                ElseIf nDato.IsNull(StringDecoder.GetString(-943525196)) Then
                    mPendiente = CDec(nDato.Item(StringDecoder.GetString(-943525152)))
                End If

                If Not nDato.IsNull(StringDecoder.GetString(-943686466)) Then
                    ' The folio text is a prefix column, the number formatted with a fixed
                    ' pattern, and a suffix added only when the flag column equals 1.
                    mFolio = CStr(nDato.Item(StringDecoder.GetString(-943522551))) & Format(nDato.Item(StringDecoder.GetString(-943686466)), StringDecoder.GetString(-943679834)) & CStr(IIf(CByte(nDato.Item(StringDecoder.GetString(-943561600))) = 1, StringDecoder.GetString(-943577056), String.Empty))
                    mIdFolio = CLng(nDato.Item(StringDecoder.GetString(-943522536)))
                End If

                If Not nDato.IsNull(StringDecoder.GetString(-943634680)) Then
                    mProveedor = CStr(nDato.Item(StringDecoder.GetString(-943635228)))
                    mIdProveedor = CStr(nDato.Item(StringDecoder.GetString(-943634680)))
                End If

                ' Each view from 1 to 11 chooses the group key and tab title for the row.
                ' CrearFiltro replaces an empty key or title with system text 40, so rows with no
                ' value share one group.
                Select Case mNumeroItem
                    Case 1
                        mFilaCargada = CrearFiltro(StringDecoder.GetString(-943586371), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 36))
                    Case 2
                        mFilaCargada = CrearFiltro(mSubtipo, mSubtipo)
                    Case 3
                        mFilaCargada = CrearFiltro(AppGlobals.Functions.Formato(nDato.Item(StringDecoder.GetString(-943706937)), DrataLor.Estructuras.tvTipoCampo.Fecha, 0, True, False), AppGlobals.Functions.Formato(nDato.Item(StringDecoder.GetString(-943706937)), DrataLor.Estructuras.tvTipoCampo.FechaLarga, 0, True, False))
                    Case 4
                        mFilaCargada = CrearFiltro(mAlmacen, mAlmacen)
                    Case 5
                        ' View 5 keys on a code column joined directly to the line number, while
                        ' the title puts a separator between them.
                        mFilaCargada = CrearFiltro(CStr(nDato.Item(StringDecoder.GetString(-943697091))) & mPartida, CStr(nDato.Item(StringDecoder.GetString(-943697091))) & StringDecoder.GetString(-943711179) & mPartida)
                    Case 6
                        mFilaCargada = CrearFiltro(mDepartamento, mDepartamento)
                    Case 7
                        ' View 7 keys on the month number followed by the year with no separator,
                        ' and titles the tab with the date formatted by a fixed pattern.
                        mFilaCargada = Me.CrearFiltro(CDate(nDato.Item(StringDecoder.GetString(-943706937))).Month & CDate(nDato.Item(StringDecoder.GetString(-943706937))).Year, Format(CDate(nDato.Item(StringDecoder.GetString(-943706937))), StringDecoder.GetString(-943583559)))
                    Case 8
                        mFilaCargada = CrearFiltro(CStr(nDato.Item(StringDecoder.GetString(-943673015))), CStr(nDato.Item(StringDecoder.GetString(-943673015))))
                    Case 9
                        mFilaCargada = CrearFiltro(mMarca, mMarca)
                    Case 10
                        mFilaCargada = CrearFiltro(mFamilia, mFamilia)
                    Case 11
                        ' View 11 uses the provider's name as the key and the provider's id as the
                        ' tab title.
                        mFilaCargada = CrearFiltro(mProveedor, mIdProveedor)
                End Select

                With mFilaCargada
                    ' Adds an empty row to the group grid and fills its cells by column name; the
                    ' Tag values keep numeric ids next to the displayed text.
                    .Filtro.RowCount += 1
                    mFilaResultado = .Filtro.Rows(.Filtro.Rows.Count - 1)
                    With mFilaResultado.Cells
                        .Item(StringDecoder.GetString(-943561620)).Value = CStr(nDato.Item(StringDecoder.GetString(-943715989))) & CStr(nDato.Item(StringDecoder.GetString(-943715995))) & CStr(IIf(CByte(nDato.Item(StringDecoder.GetString(-943704759))) = 1, StringDecoder.GetString(-943577056), String.Empty))
                        .Item(StringDecoder.GetString(-943561620)).Tag = CLng(nDato.Item(StringDecoder.GetString(-943577027)))
                        .Item(StringDecoder.GetString(-943697091)).Value = nDato.Item(StringDecoder.GetString(-943697091))
                        .Item(StringDecoder.GetString(-943697091)).Tag = 1
                        .Item(StringDecoder.GetString(-943673070)).Value = mPartida
                        .Item(StringDecoder.GetString(-943631203)).Value = mDescripcion
                        .Item(StringDecoder.GetString(-943673070)).Tag = CLng(nDato.Item(StringDecoder.GetString(-943616018)))
                        .Item(StringDecoder.GetString(-943673015)).Value = nDato.Item(StringDecoder.GetString(-943673015))
                        .Item(StringDecoder.GetString(-943672996)).Value = nDato.Item(StringDecoder.GetString(-943672996))
                        .Item(StringDecoder.GetString(-943672996)).Tag = mIdDepartamento
                        .Item(StringDecoder.GetString(-943525201)).Value = mClaveAlterna
                        .Item(StringDecoder.GetString(-943705962)).Value = nDato.Item(StringDecoder.GetString(-943706937))
                        .Item(StringDecoder.GetString(-943678907)).Value = CDec(nDato.Item(StringDecoder.GetString(-943678907)))
                        .Item(StringDecoder.GetString(-943577021)).Value = mSubtipo
                        .Item(StringDecoder.GetString(-943578935)).Value = mAlmacen
                        .Item(StringDecoder.GetString(-943545550)).Value = mUsuario
                        .Item(StringDecoder.GetString(-943704674)).Value = mMarca
                        .Item(StringDecoder.GetString(-943704707)).Value = mFamilia
                        .Item(StringDecoder.GetString(-943704707)).Tag = CLng(nDato.Item(StringDecoder.GetString(-943522518)))
                        .Item(StringDecoder.GetString(-943691464)).Value = mLinea
                        .Item(StringDecoder.GetString(-943524540)).Value = mPendiente
                        .Item(StringDecoder.GetString(-943686466)).Value = mFolio
                        .Item(StringDecoder.GetString(-943686466)).Tag = mIdFolio
                        .Item(StringDecoder.GetString(-943702986)).Value = nDato.Item(StringDecoder.GetString(-943702986))
                        .Item(StringDecoder.GetString(-943668478)).Value = mProveedor
                        .Item(StringDecoder.GetString(-943550030)).Value = nDato.Item(StringDecoder.GetString(-943550030))
                        ' This column is the row's value column minus pending, after converting
                        ' that value to Long.
                        .Item(StringDecoder.GetString(-943550334)).Value = CLng(nDato.Item(StringDecoder.GetString(-943550030))) - mPendiente
                        ' The unit value is amount divided by pending, and 0 when pending is 0 or
                        ' less. For example, amount 120 and pending 6 give 20.
                        If mPendiente > 0 Then
                            .Item(StringDecoder.GetString(-943634641)).Value = CDec(nDato.Item(StringDecoder.GetString(-943678907))) / mPendiente
                        Else
                            .Item(StringDecoder.GetString(-943634641)).Value = 0
                        End If
                        If mSerie.Length > 0 Then
                            ' The series column is filled only when the row has one.
                            .Item(StringDecoder.GetString(-943522524)).Value = CLng(mSerie)
                        End If
                        .Item(StringDecoder.GetString(-943531031)).Value = mObservaciones
                        ' The extra columns exist only with the permission, so they are written
                        ' only under the same check.
                        If mPermisoExtra Then
                            .Item(StringDecoder.GetString(-943705538)).Value = mDatoExtra1
                            .Item(StringDecoder.GetString(-943571233)).Value = mDatoExtra3
                            .Item(StringDecoder.GetString(-943571250)).Value = mDatoExtra2
                            .Item(StringDecoder.GetString(-943705492)).Value = mDatoExtra6
                            .Item(StringDecoder.GetString(-943571220)).Value = mDatoExtra5
                            .Item(StringDecoder.GetString(-943705427)).Value = mDatoExtra7
                            .Item(StringDecoder.GetString(-943571205)).Value = mDatoExtra4
                        End If
                    End With

                    ' The group's summary line in GridResultados adds up amount, pending and a
                    ' second quantity kept in a cell Tag; the loop after LimpiarMemoria turns
                    ' these into ratios.
                    With .Linea.Cells
                        .Item(StringDecoder.GetString(-943678907)).Value = CDec(.Item(StringDecoder.GetString(-943678907)).Value) + CDec(nDato.Item(StringDecoder.GetString(-943678907)))
                        .Item(StringDecoder.GetString(-943522488)).Tag = CDec(.Item(StringDecoder.GetString(-943522488)).Tag) + CDec(nDato.Item(StringDecoder.GetString(-943702986)))
                        .Item(StringDecoder.GetString(-943524540)).Value = CDec(.Item(StringDecoder.GetString(-943524540)).Value) + mPendiente
                    End With
                    ' The row Tag keeps the record id taken from the query row.
                    .Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(nDato.Item(StringDecoder.GetString(-943717056)))
                End With
            Next

            AppGlobals.Functions.TerminarProgreso()
        End Using

        ' Drops groups that no row touched during this load; with False, the groups that were used
        ' keep their tabs and the summary grid is not cleared.
        LimpiarMemoria(False)

        Dim mCantidad As Integer
        ' For each summary line, the first ratio is pending divided by the quantity kept in the
        ' Tag, or 0 when that quantity is 0. For example, pending 30 over a Tag of 60 gives 0.5.
        For Each mFilaTotal As DataGridViewRow In Me.GridResultados.Rows
            With mFilaTotal.Cells
                If CDec(.Item(StringDecoder.GetString(-943522488)).Tag) <> 0 Then
                    .Item(StringDecoder.GetString(-943522488)).Value = CDec(.Item(StringDecoder.GetString(-943524540)).Value) / CDec(.Item(StringDecoder.GetString(-943522488)).Tag)
                Else
                    .Item(StringDecoder.GetString(-943522488)).Value = 0
                End If
                ' CInt rounds to the nearest whole number, with halves going to the even one, so a
                ' pending of 2.5 becomes 2. The unit value is then amount divided by that count,
                ' or 0 when the count is not positive.
                mCantidad = CInt(mFilaTotal.Cells(StringDecoder.GetString(-943524540)).Value)
                If mCantidad > 0 Then
                    mFilaTotal.Cells(StringDecoder.GetString(-943634641)).Value = CDec(mFilaTotal.Cells(StringDecoder.GetString(-943678907)).Value) / mCantidad
                Else
                    mFilaTotal.Cells(StringDecoder.GetString(-943634641)).Value = 0
                End If
            End With
        Next

        ' Sum lines are added to the summary grid and to every group after the ratios above, so
        ' the sums include the finished values.
        AgregarTotales()
        ' View 1 has a single group, so no combined totals group is built for it.
        If mNumeroItem <> 1 Then MostrarTotales()
        SuspenderDiseño(2)
    End Sub

    ''' <summary>
    ''' Opens the record behind the selected row. ItemID gives 0 when there is nothing to open. The
    ''' record's type and index are looked up by id, and only type 210 opens a form.
    ''' </summary>
    Private Sub mAccPrincipal(ByVal mListado As DataGridView)
        Dim mCodigo As Long = AppGlobals.Functions.ItemID(mListado, StringDecoder.GetString(-943557905))
        If mCodigo = 0 Then Exit Sub

        Dim mIndice As Long
        Dim mTipoObjeto As DrataLor.Estructuras.dcTipoObjeto
        Using mRst As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943662008) & mCodigo, True)
            With mRst.Rows(0)
                mTipoObjeto = CType(.Item(StringDecoder.GetString(-943717850)), DrataLor.Estructuras.dcTipoObjeto)
                mIndice = CType(.Item(StringDecoder.GetString(-943716875)), Long)
                Dim mIndiceSecundario As Long = CLng(.Item(StringDecoder.GetString(-943714588)))
            End With
        End Using

        Select Case mTipoObjeto
            Case 210
                ' NavegarRegistro is passed as the navigation callback, so the opened form can
                ' step to the previous or next row of this grid.
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943663119), Empresa, mCodigo, mTipoObjeto, 0, mIndice, 0, DrataLor.Estructuras.dcTipoObjeto.Cliente, Nothing, Nothing, Nothing, AddressOf NavegarRegistro, False, 0, 0, 0)
        End Select

    End Sub

    ''' <summary>
    ''' Same pattern as mAccPrincipal, keyed on another column; only object type 602 opens a form.
    ''' </summary>
    Private Sub mAccMostrarResumen(ByVal mListado As DataGridView)
        Dim mCodigo As Long = AppGlobals.Functions.ItemID(mListado, StringDecoder.GetString(-943693669))
        If mCodigo = 0 Then Exit Sub

        Dim mIndice As Long
        Dim mTipoObjeto As DrataLor.Estructuras.dcTipoObjeto
        Using mRst As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943522471) & mCodigo, True)
            With mRst.Rows(0)
                mTipoObjeto = CType(.Item(StringDecoder.GetString(-943717850)), DrataLor.Estructuras.dcTipoObjeto)
                mIndice = CType(.Item(StringDecoder.GetString(-943716875)), Long)
            End With
        End Using

        Select Case mTipoObjeto
            Case 602
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943663506), Empresa, mCodigo, mIndice, 0, 0, 0, DrataLor.Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End Select
    End Sub

    ''' <summary>
    ''' Cancelar is set True first, so every early exit cancels. Direction 1 moves up and 2 moves
    ''' down. The selection is cleared after the bounds check, and any other direction reselects
    ''' the same row and opens it again.
    ''' </summary>
    Private Sub NavegarRegistro(ByVal mDireccion As Byte, ByRef Cancelar As Boolean)
        Cancelar = True
        If Me.FiltroActivo(True) Is Nothing Then Exit Sub
        If Me.FiltroActivo(True).SelectedRows.Count = 0 Then Exit Sub

        Dim mFila As Integer = Me.FiltroActivo(True).SelectedRows(0).Index
        Select Case mDireccion
            Case 1
                If mFila - 1 < 0 Then Exit Sub
                mFila -= 1
            Case 2
                If mFila + 1 > Me.FiltroActivo(True).RowCount - 1 Then Exit Sub
                mFila += 1
        End Select
        Me.FiltroActivo(True).SelectedRows(0).Selected = False
        ' mAccPrincipal reads the selected row, so the selection has to move before it is called.
        Me.FiltroActivo(True).Rows(mFila).Selected = True
        mAccPrincipal(Me.FiltroActivo(True))
        Cancelar = False
    End Sub

    ''' <summary>
    ''' Opens a configuration form for the selected row's id with option 2; an id of 0 does nothing.
    ''' </summary>
    Private Sub mAccConfigurarPantallaListado(ByVal mListado As DataGridView)
        Dim mCodigo As Long = AppGlobals.Functions.ItemID(mListado, StringDecoder.GetString(-943686942))
        If mCodigo = 0 Then Exit Sub

        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), Empresa, mCodigo, 2, 0, 0, 0, DrataLor.Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    Private Sub LimpiarMemoria(ByVal Todo As Boolean)
        Dim n As Integer = 1
        Do While n <= Me.ctbDatosExtras.Count
            Dim mFiltro As DrataLor.Estructuras.celTotalFiltro = CType(Me.ctbDatosExtras.Item(n), DrataLor.Estructuras.celTotalFiltro)
            If Not mFiltro.Revisado Or Todo Then
                ' Handlers attached in CrearFiltro are removed before the group is disposed.
                RemoveHandler mFiltro.Filtro.CellDoubleClick, AddressOf GridResultados_CellDoubleClick
                RemoveHandler mFiltro.Filtro.KeyDown, AddressOf GridResultados_KeyDown
                mFiltro.Dispose()
                Me.ctbDatosExtras.Remove(n)
                n -= 1
            End If
            n += 1
        Loop

        ' A full clear also empties the summary grid, since its lines belong to the groups just
        ' released.
        If Todo Then
            Me.ctbDatosExtras.Clear()
            Me.GridResultados.Rows.Clear()
        End If
        ' The global memory cleanup runs after every clear, full or partial.
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' Returns the group for a key, creating it with its tab, grid columns and handlers if it is
    ''' new, and marks it as used in this load. Empty keys and titles become system text 40, and
    ''' spaces in the key become underscores. For example, a key of "North Store" with a matching
    ''' title is stored under "North_Store" while the tab keeps the spaces.
    ''' </summary>
    Private Function CrearFiltro(ByVal mNombre As String, ByVal mTitulo As String) As DrataLor.Estructuras.celTotalFiltro
        If mNombre.Length = 0 Then
            mNombre = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)
        End If
        If mTitulo.Length = 0 Then
            mTitulo = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)
        End If
        mNombre = mNombre.Replace(" "c, "_"c)

        Dim mFiltro As DrataLor.Estructuras.celTotalFiltro
        ' Collection keys ignore case, so keys that differ only in letter case share one group.
        If Not Me.ctbDatosExtras.Contains(mNombre.Replace(" "c, "_"c)) Then
            mFiltro = New DrataLor.Estructuras.celTotalFiltro(Me.TabControlPrincipal, Me.GridResultados, mNombre, mTitulo, -1)
            With mFiltro
                ' The grid gets a fixed name while its columns are added and takes the group key
                ' as its name once they are in place.
                .Filtro.Name = StringDecoder.GetString(-943585506)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692747), 3, 80, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943686942), 1, 200, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692643), 20, 100, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943557905), 2, 60, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943706139), 11, 90, DataGridViewContentAlignment.MiddleCenter, DrataLor.Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943579036), 12, 120, DataGridViewContentAlignment.BottomLeft, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943576957), 13, 120, DataGridViewContentAlignment.BottomLeft, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943661157), 14, 150, DataGridViewContentAlignment.BottomLeft, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943522443), 23, 120, DataGridViewContentAlignment.BottomLeft, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943669230), 19, 80, DataGridViewContentAlignment.BottomCenter, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943707827), 18, 60, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.[Decimal], _datosEmpresa.DecimalCantidades, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943576976), 4, 120, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943681066), 5, 100, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.[Decimal], _datosEmpresa.DecimalImportesVenta, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943693669), 6, 60, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943642174), 15, 120, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692250), 8, 100, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692287), 7, 120, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943640565), 9, 100, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943522406), 22, 100, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.[Decimal], 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943524481), 16, 100, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.[Decimal], 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943655368), 21, 100, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.[Decimal], 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943550334), 33, 100, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.[Decimal], 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943628464), 24, 100, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.[Decimal], 6, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943693229), 32, 200, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                ' The extra-field columns exist only with this permission, matching the check in
                ' CargarGrid that fills them.
                If LicenseManager.HasPermission(StringDecoder.GetString(-943524707), Empresa) Then
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692524), 25, 150, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943572692), 26, 80, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943572675), 27, 80, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692469), 28, 150, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943620018), 29, 150, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692423), 30, 150, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943619999), 31, 80, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
                End If
                .Filtro.Name = mNombre
                AddHandler .Filtro.CellDoubleClick, AddressOf GridResultados_CellDoubleClick
                AddHandler .Filtro.KeyDown, AddressOf GridResultados_KeyDown

                ' Columns tagged -1 are always hidden.
                For Each mColumna As DataGridViewColumn In .Filtro.Columns
                    If CInt(mColumna.Tag) = -1 Then
                        mColumna.Visible = False
                    End If
                Next

                ' Each chooser entry's Tag is a column index, as set in CrearMemoria. A column is
                ' visible only when its entry is ticked and its own Tag is not -1, so new groups
                ' match the current chooser.
                For Each mElemento As ListViewItem In Me.cnDestinoTodos.Lista.Items
                    .Filtro.Columns(CInt(mElemento.Tag)).Visible = mElemento.Checked And CInt(.Filtro.Columns(CInt(mElemento.Tag)).Tag) > -1
                Next
            End With
            ' The group is stored under the key with underscores, the same form that lookups use.
            Me.ctbDatosExtras.Add(mFiltro, mNombre)
        Else
            mFiltro = CType(Me.ctbDatosExtras.Item(mNombre), DrataLor.Estructuras.celTotalFiltro)
        End If
        ' Both new and reused groups are marked, which is what keeps them through
        ' LimpiarMemoria(False).
        mFiltro.Revisado = True
        Return mFiltro
    End Function

    ''' <summary>
    ''' Returns the grid on the selected tab, found as its first control. With SoloPrincipal True
    ''' only a grid tagged 1 is returned; otherwise any grid there is returned.
    ''' </summary>
    Private Function FiltroActivo(ByVal SoloPrincipal As Boolean) As DataGridView
        ' A tab with no controls gives Nothing, which every caller checks before use.
        If Me.TabControlPrincipal.SelectedTab.Controls.Count = 0 Then Return Nothing
        Dim mControl As Control = Me.TabControlPrincipal.SelectedTab.Controls(0)
        If CByte(CType(mControl, DataGridView).Tag) = 1 Or Not SoloPrincipal Then
            Return CType(mControl, DataGridView)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Option 1 suspends layout on the summary grid and every group grid; any other value resumes
    ''' them.
    ''' </summary>
    Private Sub SuspenderDiseño(ByVal mOpcion As Byte)
        If mOpcion = 1 Then
            Me.GridResultados.SuspendLayout()
        Else
            Me.GridResultados.ResumeLayout()
        End If

        For Each mFiltro As DrataLor.Estructuras.celTotalFiltro In Me.ctbDatosExtras
            If mOpcion = 1 Then
                mFiltro.Filtro.SuspendLayout()
            Else
                mFiltro.Filtro.ResumeLayout()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds a sum line to the summary grid and to every group except the totals group, summing two
    ''' fixed columns. The unit value on each sum line is then recomputed from the summed amount and
    ''' an integer count instead of being summed.
    ''' </summary>
    Private Sub AgregarTotales()
        AppGlobals.Functions.AgregarLineaSuma(Me.GridResultados, StringDecoder.GetString(-943586371), _datosEmpresa.DecimalImportesVenta)
        Dim mColumnasSuma() As String = {StringDecoder.GetString(-943681066), StringDecoder.GetString(-943524481)}
        AppGlobals.Functions.ProcesarColumnaSuma(Me.GridResultados, mColumnasSuma, Me.GridResultados.RowCount - 1, StringDecoder.GetString(-943586371), 0, Nothing)

        Dim mFila As DataGridViewRow = Me.GridResultados.Rows(Me.GridResultados.RowCount - 1)
        ' The count is rounded to an integer and written back. Only when it is positive does the
        ' unit cell get bold, right-aligned formatting and amount divided by count. For example,
        ' amount 900 over a count of 30 gives 30.
        If IsNumeric(mFila.Cells(StringDecoder.GetString(-943524540)).Value) Then
            Dim mCantidad As Integer = CInt(mFila.Cells(StringDecoder.GetString(-943524540)).Value)
            mFila.Cells(StringDecoder.GetString(-943524540)).Value = mCantidad
            If mCantidad > 0 Then
                Dim mEstilo As New DataGridViewCellStyle
                mEstilo.Alignment = DataGridViewContentAlignment.MiddleRight
                mEstilo.Font = New Font(Me.GridResultados.DefaultCellStyle.Font, FontStyle.Bold)
                mEstilo.Format = StringDecoder.GetString(-943522386)
                mFila.Cells(StringDecoder.GetString(-943634641)).Style = mEstilo
                mFila.Cells(StringDecoder.GetString(-943634641)).Value = CDec(mFila.Cells(StringDecoder.GetString(-943678907)).Value) / mCantidad
            End If
        End If

        ' The totals group is skipped by name here; it is laid out separately by MostrarTotales.
        For Each mFiltro As DrataLor.Estructuras.celTotalFiltro In Me.ctbDatosExtras
            If mFiltro.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                AppGlobals.Functions.AgregarLineaSuma(mFiltro.Filtro, StringDecoder.GetString(-943686942), _datosEmpresa.DecimalImportesVenta)
                mColumnasSuma = New String() {StringDecoder.GetString(-943681066), StringDecoder.GetString(-943524481)}
                AppGlobals.Functions.ProcesarColumnaSuma(mFiltro.Filtro, mColumnasSuma, mFiltro.Filtro.RowCount - 1, StringDecoder.GetString(-943692747), 0, Nothing)
                Dim mFilaFiltro As DataGridViewRow = mFiltro.Filtro.Rows(mFiltro.Filtro.RowCount - 1)
                Dim mCantidadFiltro As Integer = CInt(mFilaFiltro.Cells(StringDecoder.GetString(-943524540)).Value)
                If mCantidadFiltro > 0 Then
                    Dim mEstiloFiltro As New DataGridViewCellStyle
                    mEstiloFiltro.Alignment = DataGridViewContentAlignment.MiddleRight
                    mEstiloFiltro.Font = New Font(mFiltro.Filtro.DefaultCellStyle.Font, FontStyle.Bold)
                    mEstiloFiltro.Format = StringDecoder.GetString(-943522386)
                    mFilaFiltro.Cells(StringDecoder.GetString(-943634641)).Style = mEstiloFiltro
                    mFilaFiltro.Cells(StringDecoder.GetString(-943634641)).Value = CDec(mFilaFiltro.Cells(StringDecoder.GetString(-943678907)).Value) / mCantidadFiltro
                End If
            End If
        Next
    End Sub

    Private Sub mAccImprimirPantallaListado(ByVal mListado As DataGridView)
        Dim mColumnas() As String = {StringDecoder.GetString(-943686942), StringDecoder.GetString(-943661157), StringDecoder.GetString(-943692287), StringDecoder.GetString(-943524481)}
        Dim mColumnasOcultas() As String = New String() {}
        ' The print title joins the report name, the form text, the selected date range and the
        ' text of the tab that holds the printed grid.
        Dim mTitulo As String = Me.frmDiseñoReporte.NombreReporte & StringDecoder.GetString(-943718069) & Me.Text & StringDecoder.GetString(-943584916) & Me.SelectorFechas.RangoFecha & StringDecoder.GetString(-943711179) & CType(mListado.Parent, TabPage).Text
        Dim mImpresion As New GridPrinter(mListado, mTitulo, Empresa, True, mColumnas, mColumnasOcultas, False)
        Try
            mImpresion.PrintOrPreview(AddressOf GeneralHabilitado, Me)
        Finally
            mImpresion.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the last line of the summary grid, which is the sum line AgregarTotales added on the
    ''' previous load, so sum lines do not pile up. Each cached group is then reset.
    ''' </summary>
    Private Sub ReiniciarFiltros()
        If Me.GridResultados.RowCount > 0 Then
            Me.GridResultados.RowCount -= 1
        End If

        For Each mFiltro As DrataLor.Estructuras.celTotalFiltro In Me.ctbDatosExtras
            mFiltro.Reiniciar()
        Next
    End Sub

    ''' <summary>
    ''' Only events from the destination list are handled. mIndice is the column index stored as the
    ''' entry's Tag, and that column's visibility is set in every group.
    ''' </summary>
    Private Sub espCambiarDatoExtra(ByVal mLista As DrataLor.ocxListaComando, ByVal mIndice As Long, ByVal mSeleccionado As Boolean, ByVal mTexto As String)
        Select Case mLista.Name
            Case StringDecoder.GetString(-943586388)
                For Each mFiltro As DrataLor.Estructuras.celTotalFiltro In Me.ctbDatosExtras
                    With mFiltro.Filtro.Columns(CInt(mIndice))
                        If .Visible <> mSeleccionado Then
                            .Visible = mSeleccionado
                        End If
                    End With
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Shows the detail form modeless and pumps messages until its Abierto turns False, sleeping
    ''' AppGlobals.PollIntervalMs between checks. Afterwards the last row of the grid and of the
    ''' summary grid are removed and AgregarTotales runs again.
    ''' </summary>
    Private Sub MostrarComisiones(ByVal mListado As DataGridView)
        Dim mForma As New frm_rDetalleVentasComision
        Try
            With mForma
                .Cargar(Empresa, mListado)
                AppGlobals.Functions.CentrarForma(Me, mForma)
                .ShowInTaskbar = False
                .Show(Me)
                GeneralHabilitado(False)
                Do While .Abierto
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop
                GeneralHabilitado(True)
                ' The last rows are the sum lines, so they are removed before AgregarTotales adds
                ' new ones.
                mListado.Rows.Remove(mListado.Rows(mListado.RowCount - 1))
                Me.GridResultados.Rows.Remove(Me.GridResultados.Rows(Me.GridResultados.RowCount - 1))
                AgregarTotales()
            End With
        Finally
            mForma.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same wait-and-refresh pattern as MostrarComisiones, for the selected row only; nothing
    ''' happens without a selection.
    ''' </summary>
    Private Sub ModificarComision(ByVal mListado As DataGridView)
        If mListado.SelectedRows.Count = 0 Then Exit Sub

        Using mForma As New frm_rDetalleVentasModificarComision
            With mForma
                .Cargar(Empresa, mListado.SelectedRows(0))
                AppGlobals.Functions.CentrarForma(Me, mForma)
                .ShowInTaskbar = False
                .Show(Me)
                GeneralHabilitado(False)
                Do While .Abierto
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop
                GeneralHabilitado(True)
                mListado.Rows.Remove(mListado.Rows(mListado.RowCount - 1))
                Me.GridResultados.Rows.Remove(Me.GridResultados.Rows(Me.GridResultados.RowCount - 1))
                AgregarTotales()
            End With
        End Using
    End Sub

    ''' <summary>
    ''' When an existing report is loaded, the header name, the filters and, if the report has a
    ''' name, the grid are refreshed. When Nuevo is True, another form is opened under this form's
    ''' own name with the negated index instead.
    ''' </summary>
    Private Sub espCambiarReporte(ByVal Nuevo As Boolean, ByVal mIndice As Long)
        If Not Nuevo Then
            AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), Me.frmDiseñoReporte.NombreReporte, 0)
            CargarDatoExtra()
            If Me.frmDiseñoReporte.NombreReporte <> String.Empty Then
                CargarGrid()
            End If
        Else
            AppGlobals.OpenFormByName(StringDecoder.GetString(-943524785), Empresa, -mIndice, 0, 0, 0, 0, DrataLor.Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If
    End Sub

    Private Sub espEstadoModificarDiseñoreporte(ByVal Valor As Boolean)
        ' The save button is enabled whenever the profile reports a change, and disabled when it
        ' reports none.
        AppGlobals.Functions.BotonEnabled(Me.ToolStripBarra, StringDecoder.GetString(-943586538), Valor)
    End Sub

    ''' <summary>
    ''' Gives the search box whichever grid the selected tab shows, together with the toolbar it
    ''' works with.
    ''' </summary>
    Private Sub Buscador_Buscar(ByRef mListado As DataGridView, ByRef mBarra As ToolStrip) Handles Buscador.Buscar
        mListado = Me.FiltroActivo(False)
        mBarra = Me.ToolStripBarra
    End Sub

    Private Sub TabControlPrincipal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControlPrincipal.Click
        ' Switching tabs clears the search text and shows all rows of the newly active grid.
        AppGlobals.Functions.DarFoco(Me.TabControlPrincipal.SelectedTab.Controls(0), False)
        Me.Buscador.Borrar(String.Empty)
        Me.Buscador.MostrarTodo(Me.FiltroActivo(False))

        With Me.FiltroActivo(False)
            ' Setting ScrollBars to None and back to Both makes the grid rebuild its scroll bars
            ' for the newly shown tab.
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With

        Dim mListado As DataGridView = Me.FiltroActivo(False)
        If mListado.SelectedRows.Count > 0 Then
            ' FirstDisplayedCell rejects a cell in a hidden column, so the first visible cell of
            ' the selected row is used to scroll it into view.
            For n As Integer = 0 To mListado.ColumnCount - 1
                If mListado.SelectedRows(0).Cells(n).Visible Then
                    mListado.FirstDisplayedCell = mListado.SelectedRows(0).Cells(n)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills the totals group with every other group in turn. Each group gets a styled title row
    ''' carrying its tab text, then a copy of all its rows including its sum line, then a blank
    ''' spacer row. A final sum line closes the totals grid.
    ''' </summary>
    Private Sub MostrarTotales()
        Dim mTotalFilas As Integer = 0
        For Each mFiltro As DrataLor.Estructuras.celTotalFiltro In Me.ctbDatosExtras
            If mFiltro.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                ' Each group contributes its row count minus its sum line to the progress maximum
                ' and to the count given to ProcesarColumnaSuma.
                mTotalFilas += mFiltro.Filtro.RowCount - 1
            End If
        Next

        Dim mEstiloTitulo As DataGridViewCellStyle = New DataGridViewCellStyle
        Dim mEstiloTotal As New DataGridViewCellStyle
        With mEstiloTitulo
            .Font = New Font(Me.GridResultados.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With
        With mEstiloTotal
            .Font = New Font(Me.GridResultados.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        End With

        AppGlobals.Functions.IniciarProgreso(1, True, mTotalFilas, Me.FindForm)
        ' The group already exists from CargarGrid, so this call reuses it and marks it as used.
        Dim mTotales As DrataLor.Estructuras.celTotalFiltro = CrearFiltro(StringDecoder.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 54))
        Dim mFila As Integer = -1

        For Each mFiltro As DrataLor.Estructuras.celTotalFiltro In Me.ctbDatosExtras
            If mFiltro.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                mFila += 1
                ' mFila tracks the last written row. For example, a group with 3 data rows plus a
                ' sum line puts its title at 0, copies into 1 to 4 and leaves 5 blank; the next
                ' group's title lands at 6.
                mTotales.Filtro.RowCount = mFila + 1
                mTotales.Filtro.Rows(mFila).DefaultCellStyle = mEstiloTitulo
                With mTotales.Filtro.Rows(mFila).Cells
                    For n As Integer = 0 To mFiltro.Filtro.ColumnCount - 1
                        .Item(n).Style = mEstiloTitulo
                        .Item(n).Value = String.Empty
                    Next
                    .Item(StringDecoder.GetString(-943673070)).Value = mFiltro.Tab.Text
                End With

                mTotales.Filtro.RowCount += mFiltro.Filtro.RowCount
                For Each mFilaOrigen As DataGridViewRow In mFiltro.Filtro.Rows
                    AppGlobals.Functions.Avanzar()
                    mFila += 1
                    With mTotales.Filtro.Rows(mFila)
                        .Tag = mFilaOrigen.Tag
                        For c As Integer = 0 To mFilaOrigen.Cells.Count - 1
                            .Cells(c).Value = mFilaOrigen.Cells(c).Value
                            .Cells(c).Tag = mFilaOrigen.Cells(c).Tag
                        Next
                        ' Only the copied sum line keeps its source cell styles; the other copied
                        ' rows take the totals grid's default style.
                        If mFilaOrigen.Index = mFiltro.Filtro.RowCount - 1 Then
                            For c As Integer = 0 To mFilaOrigen.Cells.Count - 1
                                .Cells(c).Style = mFilaOrigen.Cells(c).Style
                            Next
                        End If
                    End With
                Next

                mFila += 1
                mTotales.Filtro.RowCount = mFila + 1
            End If
        Next

        ' The final sum line uses the title style so it stands out from the copied rows.
        AppGlobals.Functions.AgregarLineaSuma(mTotales.Filtro, StringDecoder.GetString(-943686942), _datosEmpresa.DecimalImportesVenta, mEstiloTitulo)
        Dim mColumnasSuma() As String = {StringDecoder.GetString(-943681066), StringDecoder.GetString(-943524481)}
        AppGlobals.Functions.ProcesarColumnaSuma(mTotales.Filtro, mColumnasSuma, mTotales.Filtro.RowCount - 1, StringDecoder.GetString(-943692747), mTotalFilas, Nothing)
        AppGlobals.Functions.TerminarProgreso()
    End Sub

    Private Sub CustomerCodeControl_Modificado(ByVal sender As Object, ByVal e As Boolean) Handles CustomerCodeControl.Modificado
        ' Saves the chosen customer into the profile, where CargarFiltrosAvanzados reads it back.
        Me.frmDiseñoReporte.GuardarValor(StringDecoder.GetString(-943586348), Me.CustomerCodeControl.IndiceCliente)
    End Sub

    Protected Overrides Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Closing is cancelled when the profile form does not confirm, for example when pending
        ' changes are not resolved.
        If Not Me.frmDiseñoReporte.ConfirmarReporte() Then
            e.Cancel = True
            Exit Sub
        End If
        ' A profile with no name is saved on close before the base closing logic runs.
        If Me.frmDiseñoReporte.NombreReporte.Length = 0 Then
            Me.frmDiseñoReporte.GuardarReporte()
        End If
        MyBase.frmDatos_FormClosing(sender, e)
    End Sub

    ''' <summary>
    ''' Opens a form with the selected row's id taken from one column; without a selection or with
    ''' an id of 0 nothing happens.
    ''' </summary>
    Private Sub mAccEliminarPerfilReporte(ByVal mListado As DataGridView)
        If mListado.SelectedRows.Count = 0 Then Exit Sub

        Dim mCodigo As Long = AppGlobals.Functions.ItemID(mListado, StringDecoder.GetString(-943692287))
        If mCodigo = 0 Then Exit Sub

        Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943669760), Empresa, mCodigo, 0, 0, 0, 0, DrataLor.Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

End Class
