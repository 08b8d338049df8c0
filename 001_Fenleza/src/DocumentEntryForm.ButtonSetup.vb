' Sets up the document entry form for the document type in _objectType and for the current user's
' permissions: record tabs, lookup controls, toolbar buttons, header panels and the line-entry
' grids. ConfigureButtons is called with 0 for the one-time setup of the form, and again with a
' tab number to fill that tab's content the first time it is needed. A flag kept in ObtenerFichas
' makes sure each numbered tab is built only once. Every toolbar or tab change uses the same
' cycle: fetch the shared object, pass it to an AppGlobals helper, then store it back with
' SetToolBar or EstablecerFichas. The setup leaves _flagThree, _isReady, PaymentFormChanged and a
' fresh _impuestos collection on the form, and the tab-1 grid later reads _impuestos.
Imports DrataLor

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Boton 0 runs the full form setup. Any other value prepares that tab's content once. Only 1
    ''' and 3 build anything, and other values just set the prepared flag.
    ''' </summary>
    Private Sub ConfigureButtons(ByVal Boton As Long)
        ' Working copy of the form's tab set: taken with ObtenerFichas, changed by an AppGlobals
        ' helper, then written back with EstablecerFichas.
        Dim fchRegistro As objFichas.Fichas
        ' Working copy of the toolbar, fetched again before each addition and stored back right
        ' after so no step works on a stale copy.
        Dim Barra As ToolStrip
        'Si es nuevo configuramos menu superior
        If Boton = 0 Then
            'Preparar Boton Nuevo
            BotonGeneral()
            ' Tabs are registered only while the tab set is still empty, so calling the setup
            ' again does not add the same tabs a second time.
            If ObtenerFichas().TotalBotones = 0 Then
                ' Tab 1 is added for every document type. The same key and number also go to
                ' AgregarMenuConfig so the menu matches the tab.
                fchRegistro = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Me.Nombre, fchRegistro, StringDecoder.GetString(-943674868), 1, StringDecoder.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(fchRegistro)
                Me.AgregarMenuConfig(StringDecoder.GetString(-943674868), 1)
                ' Tab 3 is added only for Cotizacion, Pedido and Factura. Case 3 further down in
                ' the Else branch is the content built for the number 3.
                Select Case _objectType
                    Case Estructuras.dcTipoObjeto.Cotizacion, Estructuras.dcTipoObjeto.Pedido, Estructuras.dcTipoObjeto.Factura
                        fchRegistro = ObtenerFichas()
                        AppGlobals.AddToolStripButtonFor(Me.Nombre, fchRegistro, StringDecoder.GetString(-943715930), 3, StringDecoder.GetString(-943674868), String.Empty, 3, Nothing, Nothing, 1)
                        EstablecerFichas(fchRegistro)
                        Me.AgregarMenuConfig(StringDecoder.GetString(-943715930), 3)
                End Select
                'Comprueba si parte de una Estimacion
                If Me.Nuevo Then
                Else
                    ' The Then branch is empty, so tab 4 is added only when Nuevo is False and the
                    ' type is Factura or DevolucionCliente.
                    Select Case _objectType
                        Case Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.DevolucionCliente
                            fchRegistro = ObtenerFichas()
                            AppGlobals.AddToolStripButtonFor(Me.Nombre, fchRegistro, StringDecoder.GetString(-943604721), 4, StringDecoder.GetString(-943674868), String.Empty, 4, Nothing, Nothing, 1)
                            EstablecerFichas(fchRegistro)
                            Me.AgregarMenuConfig(StringDecoder.GetString(-943604721), 4)
                    End Select
                End If
            End If
            'Formularios heredados, Configuramos los valores adecuados
            '----------------------------------------------------------
            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943672299), StringDecoder.GetString(-943672299), _objectType, String.Empty) & StringDecoder.GetString(-943711179)
            ' Both collections are replaced with empty ones on each setup. The tax columns that
            ' Case 1 builds later come from whatever _impuestos holds when that tab is first
            ' prepared.
            _items = New Collection
            _impuestos = New Collection
            ' Each lookup control gets the shared connection, application info and Empresa, plus
            ' the entity type it searches. The currency control also gets the company's
            ' exchange-rate decimals.
            GetCurrencyDisplayControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _datosEmpresa.DecimalTipoCambio, False, True)
            ' The last argument of the customer lookup depends on a permission check, so the same
            ' control behaves differently for different users.
            GetCustomerCodeControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.Cliente, True, LicenseManager.HasPermission(StringDecoder.GetString(-943642999), Empresa))
            ' The supplier lookup shows the business name and gets a fixed general filter string
            ' before it is used.
            GetClientCode().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.Proveedor, False, False)
            GetClientCode().MostrarRazonSocial = True
            GetClientCode().AplicarFiltroGeneral = StringDecoder.GetString(-943506157)
            GetDocumentFolioControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _objectType)
            GetWorkGroupControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.Cliente, LicenseManager.CurrentUser.IndicesGrupoTrabajo)
            GetPersonalControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.RepresentanteVentas, True, False)
            GetSecondPersonalControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.RepresentanteEmbarques, True, False)
            GetPersonalControl2().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.RepresentanteServicio, True, False)
            ' This concept control is always set up for customer credit documents with the
            ' Aplicacion concept type, whatever the form's own type is.
            GetConceptDocument().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.DocumentoAbonoCliente, 1, Estructuras.dcTipoConcepto.Aplicacion, CType(0, Estructuras.dcTipoObjeto))
            GetFiscalCatalog().Iniciar(AppGlobals.Connection, StringDecoder.GetString(-943693350))
            GetCatalogControl().Iniciar(AppGlobals.Connection, StringDecoder.GetString(-943693368))
            ' The document concept control's target depends on the type. Returns use customer
            ' credit documents with the Devolucion concept. Entrega uses its own type. Factura and
            ' every other type use customer charge documents, and only Factura passes itself as
            ' the final argument instead of 0.
            Select Case _objectType
                Case Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.DevolucionProductoIncluido
                    GetDocumentConceptControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.DocumentoAbonoCliente, 0, Estructuras.dcTipoConcepto.Devolucion, CType(0, Estructuras.dcTipoObjeto))
                Case Estructuras.dcTipoObjeto.Entrega
                    GetDocumentConceptControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.Entrega, 0, Estructuras.dcTipoConcepto.Aplicacion, CType(0, Estructuras.dcTipoObjeto))
                Case Estructuras.dcTipoObjeto.Factura
                    GetDocumentConceptControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.DocumentoCargoCliente, 0, Estructuras.dcTipoConcepto.Aplicacion, Estructuras.dcTipoObjeto.Factura)
                Case Else
                    GetDocumentConceptControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.DocumentoCargoCliente, 0, Estructuras.dcTipoConcepto.Aplicacion, CType(0, Estructuras.dcTipoObjeto))
            End Select
            'Gestion barra herramientas
            '---------------------------------
            accBoton.Tag = String.Empty
            ' Tax capture is set up after _impuestos is recreated above, so it starts from an
            ' empty collection.
            InitializeTaxCapture()
            Barra = GetToolBar()
            ' The first toolbar group starts with a separator followed by the button added next,
            ' which has no form name as its first argument.
            AppGlobals.AddToolStripSeparator(Barra, StringDecoder.GetString(-943671815), String.Empty)
            SetToolBar(Barra)
            Barra = GetToolBar()
            AppGlobals.AddToolStripButton(String.Empty, Barra, StringDecoder.GetString(-943663910), 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolBar(Barra)
            ' Devolucion ends up True only when the user has the permission that matches the
            ' current type. Types not listed keep False. The flag is passed to BuildToolbar below.
            Dim Devolucion As Boolean = False
            Select Case _objectType
                Case Estructuras.dcTipoObjeto.PresupuestoDocumento
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943513152), Empresa) Then Devolucion = True
                Case Estructuras.dcTipoObjeto.Cotizacion
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943513108), Empresa) Then Devolucion = True
                Case Estructuras.dcTipoObjeto.Pedido
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943513592), Empresa) Then Devolucion = True
                Case Estructuras.dcTipoObjeto.Remision
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943513583), Empresa) Then Devolucion = True
                Case Estructuras.dcTipoObjeto.Factura
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943513541), Empresa) Then Devolucion = True
                Case Estructuras.dcTipoObjeto.OrdenEmbarque
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943513533), Empresa) Then Devolucion = True
                Case Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.DevolucionProductoIncluido
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943513504), Empresa) Then Devolucion = True
            End Select
            'Si tiene forma de pago
            Dim FormasPago As Boolean = False
            ' FormasPago can become True only for Factura and DevolucionCliente. It feeds
            ' BuildToolbar and also gates the extra payment button added after it.
            Select Case _objectType
                Case Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.DevolucionCliente
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943590378), Empresa) Then FormasPago = True
            End Select
            'Carga de opciones de configuracion
            Barra = GetToolBar()
            ' This separator is always added, so the key checked with ContainsKey further down is
            ' normally already present.
            AppGlobals.AddToolStripSeparator(Barra, StringDecoder.GetString(-943663200), String.Empty)
            SetToolBar(Barra)
            ' For Cotizacion, button 17 needs a permission, but button 6 is added whether or not
            ' the permission is held.
            If _objectType = Estructuras.dcTipoObjeto.Cotizacion Then
                If LicenseManager.HasPermission(StringDecoder.GetString(-943643334), Empresa) Then
                    Barra = GetToolBar()
                    AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943661133), 17, StringDecoder.GetString(-943661118), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolBar(Barra)
                End If
                Barra = GetToolBar()
                AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943711011), 6, StringDecoder.GetString(-943661118), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                SetToolBar(Barra)
            End If
            'Info de Impuestos actual
            If _objectType = Estructuras.dcTipoObjeto.Pedido Or _objectType = Estructuras.dcTipoObjeto.Remision Then
                If LicenseManager.HasPermission(StringDecoder.GetString(-943513467), Empresa) Then
                    Barra = GetToolBar()
                    AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943620107), 8, StringDecoder.GetString(-943661118), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolBar(Barra)
                End If
                If LicenseManager.HasPermission(StringDecoder.GetString(-943513432), Empresa) Then
                    Barra = GetToolBar()
                    AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943513420), 11, StringDecoder.GetString(-943661118), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolBar(Barra)
                End If
                ' The button keyed here is passed to BotonVisible with False just after being
                ' added, so it stays on the toolbar under its key but starts hidden.
                AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943513420), False, True)
            End If
            ' Factura reuses the permission checked for Pedido/Remision above but adds a different
            ' button key. The button with image 5 is added unconditionally.
            If _objectType = Estructuras.dcTipoObjeto.Factura Then
                If LicenseManager.HasPermission(StringDecoder.GetString(-943513432), Empresa) Then
                    Barra = GetToolBar()
                    AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943620569), 11, StringDecoder.GetString(-943661118), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolBar(Barra)
                End If
                Barra = GetToolBar()
                AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943604574), 5, StringDecoder.GetString(-943604574), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                SetToolBar(Barra)
            End If
            ' DevolucionCliente gets one extra button only when its permission is held.
            If _objectType = Estructuras.dcTipoObjeto.DevolucionCliente Then
                If LicenseManager.HasPermission(StringDecoder.GetString(-943596946), Empresa) Then
                    Barra = GetToolBar()
                    AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943604592), 28, StringDecoder.GetString(-943604574), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolBar(Barra)
                End If
            End If
            ' OrdenEmbarque adds a button behind the same permission that the SerieEspecial
            ' payment block checks again near the end of setup.
            If _objectType = Estructuras.dcTipoObjeto.OrdenEmbarque Then
                If LicenseManager.HasPermission(StringDecoder.GetString(-943513378), Empresa) Then
                    Barra = GetToolBar()
                    AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943620522), 12, StringDecoder.GetString(-943661118), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolBar(Barra)
                End If
            End If
            'Separador contextual Operaciones Entidades
            If _objectType <> Estructuras.dcTipoObjeto.Cotizacion Then
                Barra = GetToolBar()
                AppGlobals.AddToolStripSeparator(Barra, StringDecoder.GetString(-943663200), String.Empty)
                SetToolBar(Barra)
                Barra = GetToolBar()
                AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943657877), 13, StringDecoder.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                SetToolBar(Barra)
            ElseIf LineaFlujoTrabajo IsNot Nothing AndAlso LineaFlujoTrabajo.FlujoTrabajo = Estructuras.flFlujoTrabajo.AtencionCliente Then
                Barra = GetToolBar()
                AppGlobals.AddToolStripSeparator(Barra, StringDecoder.GetString(-943663200), String.Empty)
                SetToolBar(Barra)
                Barra = GetToolBar()
                AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943657877), 13, StringDecoder.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                SetToolBar(Barra)
            End If
            ' Adds the separator under this key only if none is on the toolbar yet, so the buttons
            ' that follow always sit after a separator with this key.
            If Not GetToolBar().Items.ContainsKey(StringDecoder.GetString(-943663200)) Then
                Barra = GetToolBar()
                AppGlobals.AddToolStripSeparator(Barra, StringDecoder.GetString(-943663200), String.Empty)
                SetToolBar(Barra)
            End If
            Barra = GetToolBar()
            AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943639440), 36, StringDecoder.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolBar(Barra)
            Barra = GetToolBar()
            AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943643069), 38, StringDecoder.GetString(-943692287), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolBar(Barra)
            ' Buttons 36 and 38 are always added and then hidden in the next lines, keeping them
            ' reachable by key for later code.
            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943639440), False, True)
            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943643069), False, True)
            '
            If AppGlobals.Connection.SerieEspecial Then
                Barra = GetToolBar()
                AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943519826), 39, StringDecoder.GetString(-943519823), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                SetToolBar(Barra)
                AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943519826), False, True)
            End If
            'Cabecera condicionada
            Select Case _objectType
                ' Return types show the action panel (Tag 1), hide the visibility panel and
                ' Panel04, and set PaymentFormChanged to False.
                Case Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.DevolucionProductoIncluido 'Albaranes
                    GetActionPanel().Visible = True
                    GetActionPanel().Tag = 1
                    GetVisibilityPanel().Visible = False
                    PaymentFormChanged = False
                    GetPanel04().Visible = False
                ' Factura sets only the action panel. The visibility panel, Panel04 and
                ' PaymentFormChanged keep whatever state they already had.
                Case Estructuras.dcTipoObjeto.Factura 'Estimacion
                    GetActionPanel().Visible = True
                    GetActionPanel().Tag = 1
                ' All other types do the opposite of the returns: visibility panel and Panel04
                ' shown, PaymentFormChanged True, action panel hidden with Tag 0.
                Case Else
                    GetVisibilityPanel().Visible = True
                    PaymentFormChanged = True
                    GetPanel04().Visible = True
                    GetActionPanel().Visible = False
                    GetActionPanel().Tag = 0
            End Select
            ' Only OrdenEmbarque shows these three panels here. Other types leave them as they
            ' are.
            If _objectType = Estructuras.dcTipoObjeto.OrdenEmbarque Then
                GetContactPanel().Show()
                GetPanel08().Show()
                GetFilterPanel().Show()
            End If
            Select Case _objectType
                ' Cotizacion, Pedido and OrdenEmbarque get an extra separator and button 27, whose
                ' third argument is empty.
                Case Estructuras.dcTipoObjeto.Cotizacion, Estructuras.dcTipoObjeto.Pedido, Estructuras.dcTipoObjeto.OrdenEmbarque
                    Barra = GetToolBar()
                    AppGlobals.AddToolStripSeparator(Barra, StringDecoder.GetString(-943513371), String.Empty)
                    SetToolBar(Barra)
                    Barra = GetToolBar()
                    AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943512487), 27, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolBar(Barra)
            End Select
            Barra = GetToolBar()
            ' This button goes on for every type and, like the others, routes its click to
            ' BarraBotonClick.
            AppGlobals.AddToolStripButton(String.Empty, Barra, StringDecoder.GetString(-943711057), 17, StringDecoder.GetString(-943711057), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolBar(Barra)
            'Asistentes
            Dim CreaAsistenteValor As Boolean = False
            ' The assistant flag is taken from a permission only for Pedido and Factura. Other
            ' types pass False to BuildToolbar.
            Select Case _objectType
                Case Estructuras.dcTipoObjeto.Pedido
                    CreaAsistenteValor = LicenseManager.HasPermission(StringDecoder.GetString(-943512823), Empresa)
                Case Estructuras.dcTipoObjeto.Factura
                    CreaAsistenteValor = LicenseManager.HasPermission(StringDecoder.GetString(-943512790), Empresa)
            End Select
            ' BuildToolbar gets the permission-based Devolucion, FormasPago and CreaAsistenteValor
            ' flags plus fixed True/False options. It wires clicks to the same BarraBotonClick
            ' handler used by the individual buttons.
            AppGlobals.BuildToolbar(GetToolBar(), True, Devolucion, True, FormasPago, False, True, False, True, New EventHandler(AddressOf BarraBotonClick), False, CreaAsistenteValor)
            ' The payment button needs both FormasPago and a second permission, and it is placed
            ' in the group named by its ninth argument at level 3.
            If FormasPago AndAlso LicenseManager.HasPermission(StringDecoder.GetString(-943590351), Empresa) Then
                Barra = GetToolBar()
                AppGlobals.AddToolStripButton(String.Empty, Barra, StringDecoder.GetString(-943590309), 46, StringDecoder.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943681953), 3)
                SetToolBar(Barra)
            End If
            '
            LogoTipoObjeto(_objectType, 1)
            'Boton ventanas
            Select Case _objectType
                Case Estructuras.dcTipoObjeto.OrdenEmbarque
                    ' _flagThree is set only for OrdenEmbarque and the two return types, each from
                    ' its own permission. OrdenEmbarque also shows the postpone option on the
                    ' toolbar.
                    _flagThree = LicenseManager.HasPermission(StringDecoder.GetString(-943512754), Empresa)
                    MostrarPosponer(GetToolBar())
                Case Estructuras.dcTipoObjeto.DevolucionProductoIncluido, Estructuras.dcTipoObjeto.DevolucionCliente
                    _flagThree = LicenseManager.HasPermission(StringDecoder.GetString(-943512722), Empresa)
            End Select
            Select Case _objectType
                ' Panel 17 is shown for Cotizacion, Pedido, Factura and DevolucionCliente and
                ' hidden for all other types.
                Case Estructuras.dcTipoObjeto.Cotizacion, Estructuras.dcTipoObjeto.Pedido, Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.DevolucionCliente
                    GetPanel17().Visible = True 'Tipo objeto Serie
                Case Else
                    GetPanel17().Visible = False 'Tipo objeto Serie
            End Select
            ' _isReady needs at least one of three permissions and a work-group limit above 14.
            ' For example, MaxWorkGroups of 14 gives False even with all permissions, while 15
            ' with any one permission gives True. Or and And do not short-circuit, so all three
            ' permission checks always run.
            _isReady = (LicenseManager.HasPermission(StringDecoder.GetString(-943508630), Empresa) Or LicenseManager.HasPermission(StringDecoder.GetString(-943508596), Empresa) Or LicenseManager.HasPermission(StringDecoder.GetString(-943508544), Empresa)) And LicenseManager.MaxWorkGroups > 14
            'Gestionamos la barra de herramientas especial para pagos
            If AppGlobals.Connection.SerieEspecial Then
                ' For OrdenEmbarque in special series mode, a grouped separator and button are
                ' added when the permission is held. Both keys are then hidden whether or not they
                ' were added.
                If _objectType = Estructuras.dcTipoObjeto.OrdenEmbarque Then
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943513378), Empresa) Then
                        Barra = GetToolBar()
                        AppGlobals.AddToolStripSeparator(Barra, StringDecoder.GetString(-943512702), StringDecoder.GetString(-943681953))
                        SetToolBar(Barra)
                        Barra = GetToolBar()
                        AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943507127), 0, StringDecoder.GetString(-943507222), StringDecoder.GetString(-943507127), 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943681953), 3)
                        SetToolBar(Barra)
                    End If
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943512702), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943507127), False, True)
                End If
            End If
            ' Setup finishes by calling MostrarGuardar with False.
            MostrarGuardar(False)
            'Fin Nuevo
        Else
            'Preparar Boton Modificar
            'Configurando barra de control y menu superior
            '----------------------
            If ObtenerFichas().BotonPreparado(Boton) Then Exit Sub
            ObtenerFichas().BotonPreparado(Boton) = True
            ' Only tabs 1 and 3 have content here. Any other number just gets marked as prepared.
            Select Case Boton
                Case 1
                    With GetCapturaControl()
                        ' The line grid is started only if not yet loaded. Columns are added only
                        ' while it has none, so they are never added twice.
                        If .Cargado = False Then .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26) 'Flujos Movimientos
                        If .TotalColumnas() = 0 Then
                            ' Dibujar is switched off before the first column and back on after
                            ' the last, around the whole set of AgregarColumna calls.
                            .Dibujar = False
                            ' Each column takes a key, a caption looked up by form name and index,
                            ' a width, field type, editability, a size or decimal count, alignment
                            ' and an optional flag. The calls run in the order the columns are
                            ' added.
                            .AgregarColumna(StringDecoder.GetString(-943692747), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 1, String.Empty), 150, CType(2, objCaptura.Captura.celTipoCampo), CType(3, objCaptura.Captura.celEditable), 50, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0)
                            Select Case _objectType
                                Case Estructuras.dcTipoObjeto.Cotizacion, Estructuras.dcTipoObjeto.Pedido, Estructuras.dcTipoObjeto.Factura
                                    ' The zero-width column is added only for Cotizacion, Pedido
                                    ' and Factura.
                                    .AgregarColumna(StringDecoder.GetString(-943512682), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 24, String.Empty), 0, CType(2, objCaptura.Captura.celTipoCampo), CType(4, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(0, objCaptura.Captura.celOpcional), 0) 'Tallaje
                            End Select
                            .AgregarColumna(StringDecoder.GetString(-943661157), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 2, String.Empty), 200, CType(2, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0) 'Producto Nombre
                            'Columnas para marco de referencia
                            .AgregarColumna(StringDecoder.GetString(-943661138), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 12, String.Empty), 80, CType(2, objCaptura.Captura.celTipoCampo), CType(3, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Center, CType(1, objCaptura.Captura.celOpcional), 0)
                            ' This zero-width column comes after the product and reference columns
                            ' for all types.
                            .AgregarColumna(StringDecoder.GetString(-943654078), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 15, String.Empty), 0, CType(2, objCaptura.Captura.celTipoCampo), CType(4, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(0, objCaptura.Captura.celOpcional), 0) 'Orden Linea
                            ' The requires-series column is always added for the six listed types.
                            ' For Cotizacion it depends on a permission, and other types never get
                            ' it.
                            Select Case _objectType
                                Case Estructuras.dcTipoObjeto.Pedido, Estructuras.dcTipoObjeto.Remision, Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.OrdenEmbarque, Estructuras.dcTipoObjeto.DevolucionProductoIncluido
                                    .AgregarColumna(StringDecoder.GetString(-943669230), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 7, String.Empty), 80, CType(2, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Center, CType(1, objCaptura.Captura.celOpcional), 0) 'Requiere Serie
                                Case Estructuras.dcTipoObjeto.Cotizacion
                                    If LicenseManager.HasPermission(StringDecoder.GetString(-943598997), Empresa) Then
                                        .AgregarColumna(StringDecoder.GetString(-943669230), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 7, String.Empty), 80, CType(2, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Center, CType(1, objCaptura.Captura.celOpcional), 0) 'Requiere Serie
                                    End If
                            End Select
                            ' The pending-quantity column before Cantidad and the unit column
                            ' after it are both left out for Cotizacion.
                            If Not _objectType = Estructuras.dcTipoObjeto.Cotizacion Then
                                .AgregarColumna(StringDecoder.GetString(-943678879), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 18, String.Empty), 80, CType(6, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), _datosEmpresa.DecimalCantidades, HorizontalAlignment.Right, CType(1, objCaptura.Captura.celOpcional), 0) 'Cantidad Pendiente
                            End If
                            .AgregarColumna(StringDecoder.GetString(-943707827), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 3, String.Empty), 80, CType(6, objCaptura.Captura.celTipoCampo), CType(2, objCaptura.Captura.celEditable), _datosEmpresa.DecimalCantidades, HorizontalAlignment.Right, CType(3, objCaptura.Captura.celOpcional), 0) 'Cantidad
                            If Not _objectType = Estructuras.dcTipoObjeto.Cotizacion Then
                                .AgregarColumna(StringDecoder.GetString(-943692287), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 17, String.Empty), 32, CType(2, objCaptura.Captura.celTipoCampo), CType(4, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(0, objCaptura.Captura.celOpcional), 0) 'Un
                            End If
                            ' Return types get a day-price column and an editable total price
                            ' (editable value 2). All other types get only the total price with
                            ' editable value 0.
                            Select Case _objectType
                                Case Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.DevolucionProductoIncluido 'Presupuesto
                                    .AgregarColumna(StringDecoder.GetString(-943681066), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 9, String.Empty), 100, CType(6, objCaptura.Captura.celTipoCampo), CType(2, objCaptura.Captura.celEditable), 6, HorizontalAlignment.Right, CType(0, objCaptura.Captura.celOpcional), 0) 'Precio dia
                                    .AgregarColumna(StringDecoder.GetString(-943655350), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 4, String.Empty), 100, CType(6, objCaptura.Captura.celTipoCampo), CType(2, objCaptura.Captura.celEditable), 6, HorizontalAlignment.Right, CType(0, objCaptura.Captura.celOpcional), 0) 'Precio Total
                                Case Else
                                    .AgregarColumna(StringDecoder.GetString(-943655350), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 4, String.Empty), 100, CType(6, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), 6, HorizontalAlignment.Right, CType(0, objCaptura.Captura.celOpcional), 0) 'Precio Total
                            End Select
                            ' Price and base columns use a fixed 6 decimals, while the sale amount
                            ' columns use the company's DecimalImportesVenta setting.
                            .AgregarColumna(StringDecoder.GetString(-943603841), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 14, String.Empty), 80, CType(6, objCaptura.Captura.celTipoCampo), CType(2, objCaptura.Captura.celEditable), 6, HorizontalAlignment.Right, CType(6, objCaptura.Captura.celOpcional), 0) 'Total Base
                            .AgregarColumna(StringDecoder.GetString(-943706536), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 13, String.Empty), 100, CType(6, objCaptura.Captura.celTipoCampo), CType(2, objCaptura.Captura.celEditable), 6, HorizontalAlignment.Right, CType(6, objCaptura.Captura.celOpcional), 0) 'A precio
                            .AgregarColumna(StringDecoder.GetString(-943706549), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 5, String.Empty), 100, CType(6, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), _datosEmpresa.DecimalImportesVenta, HorizontalAlignment.Right, CType(1, objCaptura.Captura.celOpcional), 0) 'Precio-Venta
                            'Impuestos
                            For Each Impuesto As Estructuras.celImpuesto In _impuestos
                                .AgregarColumna(StringDecoder.GetString(-943707745) & CStr(Impuesto.Numero), Impuesto.Nombre, 100, CType(6, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), 4, HorizontalAlignment.Right, CType(1, objCaptura.Captura.celOpcional), 0)
                            Next
                            '-------
                            .AgregarColumna(StringDecoder.GetString(-943706520), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 6, String.Empty), 100, CType(6, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), _datosEmpresa.DecimalImportesVenta, HorizontalAlignment.Right, CType(1, objCaptura.Captura.celOpcional), 0) 'Total Precio-Venta
                            Select Case _objectType
                                ' These three series columns are added for every type except
                                ' Cotizacion and Remision. After being added, each has its
                                ' editability set to 5 by key.
                                Case Estructuras.dcTipoObjeto.Pedido, Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.OrdenEmbarque, Estructuras.dcTipoObjeto.DevolucionProductoIncluido
                                    GetCapturaControl().AgregarColumna(StringDecoder.GetString(-943512647), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 20, String.Empty), 200, CType(2, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0) 'Serie Informacion
                                    GetCapturaControl().AgregarColumna(StringDecoder.GetString(-943692250), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 21, String.Empty), 180, CType(2, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0) 'Serie Empresa
                                    GetCapturaControl().AgregarColumna(StringDecoder.GetString(-943640565), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 22, String.Empty), 100, CType(2, objCaptura.Captura.celTipoCampo), CType(3, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0) 'Serie Proveedor
                                    GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943512647)) = CType(5, objCaptura.Captura.celEditable)
                                    GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943692250)) = CType(5, objCaptura.Captura.celEditable)
                                    GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943640565)) = CType(5, objCaptura.Captura.celEditable)
                            End Select
                            '-------
                            If AppGlobals.Connection.SerieEspecial Then
                                If _objectType = Estructuras.dcTipoObjeto.Pedido Then
                                    GetCapturaControl().AgregarColumna(StringDecoder.GetString(-943560837), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 27, String.Empty), 80, CType(6, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), 2, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0) 'serie mercancia
                                    GetCapturaControl().AgregarColumna(StringDecoder.GetString(-943560819), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 28, String.Empty), 80, CType(6, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), 2, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0) 'Serie Conexion
                                    GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943560837)) = CType(5, objCaptura.Captura.celEditable)
                                    GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943560819)) = CType(5, objCaptura.Captura.celEditable)
                                End If
                            End If
                            '-------
                            If _objectType = Estructuras.dcTipoObjeto.DevolucionProductoIncluido Then
                                GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943655350)) = CType(5, objCaptura.Captura.celEditable)
                            End If
                            .Dibujar = True
                        End If
                    End With
                    'Creamos las columnas para envios
                    With GetSecondCapturaControl()
                        If .Cargado = False Then .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26) 'Flujos movimientos
                        If .TotalColumnas() = 0 Then
                            .Dibujar = False
                            ' The first column has no caption and a width of 30. Every column in
                            ' this grid is added with editability 5.
                            .AgregarColumna(StringDecoder.GetString(-943654005), String.Empty, 30, CType(2, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0) 'Seleccionada
                            .AgregarColumna(StringDecoder.GetString(-943692287), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943668798), 1, String.Empty), 250, CType(2, objCaptura.Captura.celTipoCampo), CType(5, objCaptura.Captura.celEditable), 50, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0) 'descripcion - material
                            ' Quantities here use the company's DecimalCantidades, the same as
                            ' Cantidad in the line grid.
                            .AgregarColumna(StringDecoder.GetString(-943707827), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943668798), 11, String.Empty), 80, CType(6, objCaptura.Captura.celTipoCampo), CType(5, objCaptura.Captura.celEditable), _datosEmpresa.DecimalCantidades, HorizontalAlignment.Right, CType(1, objCaptura.Captura.celOpcional), 0) 'Cantidad
                            .AgregarColumna(StringDecoder.GetString(-943665291), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943668798), 2, String.Empty), 100, CType(2, objCaptura.Captura.celTipoCampo), CType(5, objCaptura.Captura.celEditable), 30, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0) 'Tipo cubicas - bultos
                            .AgregarColumna(StringDecoder.GetString(-943654010), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943668798), 3, String.Empty), 100, CType(7, objCaptura.Captura.celTipoCampo), CType(5, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0) 'Fecha
                            .AgregarColumna(StringDecoder.GetString(-943653969), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943668798), 4, String.Empty), 100, CType(7, objCaptura.Captura.celTipoCampo), CType(5, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0) 'Fecha entrega
                            .AgregarColumna(StringDecoder.GetString(-943708156), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943668798), 5, String.Empty), 130, CType(2, objCaptura.Captura.celTipoCampo), CType(5, objCaptura.Captura.celEditable), 18, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0) 'tracking
                            .AgregarColumna(StringDecoder.GetString(-943653966), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943668798), 10, String.Empty), 100, CType(7, objCaptura.Captura.celTipoCampo), CType(5, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0) 'Fecha recepcion
                            .AgregarColumna(StringDecoder.GetString(-943665276), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943668798), 6, String.Empty), 100, CType(2, objCaptura.Captura.celTipoCampo), CType(5, objCaptura.Captura.celEditable), 60, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0) 'Lugar
                            .AgregarColumna(StringDecoder.GetString(-943705297), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943668798), 8, String.Empty), 80, CType(6, objCaptura.Captura.celTipoCampo), CType(5, objCaptura.Captura.celEditable), 4, HorizontalAlignment.Right, CType(1, objCaptura.Captura.celOpcional), 0) 'Bultos
                            ' Observaciones is the only column of field type 3, and it uses
                            ' optional value 3.
                            .AgregarColumna(StringDecoder.GetString(-943653927), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943668798), 9, String.Empty), 100, CType(3, objCaptura.Captura.celTipoCampo), CType(5, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(3, objCaptura.Captura.celOpcional), 0) 'Observaciones
                            .Dibujar = True
                        End If
                    End With
                Case 3
                    ' Tab 3 only needs the concept account control set to the company's
                    ' sale-amount decimals.
                    GetConceptAccount().ApplyDecimalDigits(_datosEmpresa.DecimalImportesVenta)
            End Select
            'Fin de Preparando Botones
        End If
    End Sub

End Class
