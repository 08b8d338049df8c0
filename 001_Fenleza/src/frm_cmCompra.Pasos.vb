' Sets up the purchase capture form's tabs, lookup controls, toolbar and grids, and shows or hides
' its toolbar buttons when save mode changes. ConfigureStep with index 0 builds the whole shell:
' tab buttons, caption, lookup controls and a toolbar that depends on the object type and the
' user's permissions. Any other index lazily prepares that tab's content once, tracked by the
' BotonPreparado flag. The toolbar is always edited by fetching it with GetToolStrip, changing it
' and storing it back with SetToolStrip. MostrarGuardar flips the visibility of the action buttons
' that index 0 added.
Imports DrataLor
Imports DrataLor.clsConstante
Imports DrataLor.Estructuras
Imports objFichas
Imports objCaptura
Imports objUbicacion
Imports objContenidos
Partial Public Class frm_cmCompra
    Inherits frmDatos
#Region "Variables Globales"

#End Region
#Region "Procesos Base"

#End Region

#Region "Requeridos por la información"

    ''' <summary>
    ''' Index 0 runs the general setup and exits early; every other index goes through a one-time
    ''' guard and then a Select that fills the grid columns for that tab (only tab 1 has content
    ''' here).
    ''' </summary>
    Private Sub ConfigureStep(ByVal indiceBoton As Long)
        Dim ficha As Fichas
        Dim barra As ToolStrip

        If indiceBoton = 0 Then
            BotonGeneral()
            ' Tab buttons are added only when the tab set is empty, so running step 0 again does
            ' not duplicate tabs. The fetched Fichas value is changed and then written back with
            ' EstablecerFichas, and each tab also gets a matching config menu entry.
            If ObtenerFichas().TotalBotones = 0 Then
                ficha = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, ficha, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(ficha)
                AgregarMenuConfig(StringTable.GetString(-943674868), 1)
                ' A second tab (index 4) is offered only for existing records of type QCompra or
                ' QTarjeta; new records and other types get only tab 1.
                If Not Nuevo Then
                    Select Case _objectType
                        Case DrataLor.Estructuras.dcTipoObjeto.QCompra, DrataLor.Estructuras.dcTipoObjeto.QTarjeta
                            ficha = ObtenerFichas()
                            AppGlobals.AddToolStripButtonFor(Nombre, ficha, StringTable.GetString(-943604721), 4, StringTable.GetString(-943674868), String.Empty, 2, Nothing, Nothing, 1)
                            EstablecerFichas(ficha)
                            AgregarMenuConfig(StringTable.GetString(-943604721), 4)
                    End Select
                End If
            End If
            With Me
                ' The window caption is the language lookup for the object type with a fixed
                ' suffix appended.
                .Text = AppGlobals.Languages.MensajePantallaReferencia(StringTable.GetString(-943672299), StringTable.GetString(-943672299), _objectType) & StringTable.GetString(-943711179)

                ' Puts the form into non-save mode, which also resets the layout, before the
                ' lookups and toolbar are configured.
                MostrarGuardar(False)
                ' Starts a fresh, empty tax collection. Step 1 later creates one grid column per
                ' entry, so tax columns appear only for entries added after this point and before
                ' tab 1 is first prepared.
                _taxes = New Collection
                GetCurrencyControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _datosEmpresa.DecimalTipoCambio, True, True)
                GetCustomerCodeControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, dcTipoObjeto.Impuesto, True, False)
                GetCustomerCodeControl().AplicarFiltroGeneral = StringTable.GetString(-943654133)
                GetDocumentFolioControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _objectType)
                GetPaymentMethodControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, dcTipoObjeto.Impuesto, LicenseManager.CurrentUser.IndicesGrupoTrabajo)
                ' QTarjeta initialises the concept lookup with a different object type and the
                ' Evento concept type; all other types accept every concept type.
                If _objectType = dcTipoObjeto.QTarjeta Then
                    GetDocumentConceptControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, dcTipoObjeto.Observaciones, 0, dcTipoConcepto.Evento, dcTipoObjeto.Ninguno)
                Else
                    GetDocumentConceptControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, dcTipoObjeto.Distancia, 0, dcTipoConcepto.Todos, dcTipoObjeto.Ninguno)
                End If
                ' Clears the tag on accBoton before InitializeControls runs.
                accBoton.Tag = String.Empty
                InitializeControls()
                barra = GetToolStrip()
                AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943671815), String.Empty)
                SetToolStrip(barra)

                barra = GetToolStrip()
                AppGlobals.AddToolStripButton(String.Empty, barra, StringTable.GetString(-943663910), 42, StringTable.GetString(-943645498), String.Empty, 0, AddressOf BarraBotonClick)
                SetToolStrip(barra)
                ' permitido is later passed to BuildToolbar. Cliente, QCompra and QTarjeta each
                ' check their own permission key; QOrdenCliente and any unlisted type leave it
                ' False.
                Dim permitido As Boolean = False
                Select Case _objectType
                    Case DrataLor.Estructuras.dcTipoObjeto.Cliente
                        permitido = LicenseManager.HasPermission(StringTable.GetString(-943604719), Empresa)
                    Case DrataLor.Estructuras.dcTipoObjeto.QCompra
                        permitido = LicenseManager.HasPermission(StringTable.GetString(-943604676), Empresa)
                    Case DrataLor.Estructuras.dcTipoObjeto.QOrdenCliente
                    Case DrataLor.Estructuras.dcTipoObjeto.QTarjeta
                        If LicenseManager.HasPermission(StringTable.GetString(-943604667), Empresa) Then permitido = True
                End Select
                barra = GetToolStrip()
                AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943639449), String.Empty)
                SetToolStrip(barra)
                ' The optional buttons below depend on the object type. The button captions are
                ' the same keys that MostrarGuardar uses later to show or hide them.
                If _objectType = DrataLor.Estructuras.dcTipoObjeto.Cliente AndAlso LicenseManager.HasPermission(StringTable.GetString(-943604616), Empresa) Then
                    barra = GetToolStrip()
                    AppGlobals.AddToolStripButton(Nombre, barra, StringTable.GetString(-943620364), 2, StringTable.GetString(-943661118), String.Empty, 0, AddressOf BarraBotonClick)
                    SetToolStrip(barra)
                End If
                ' This button's key is also tested in MostrarGuardar, which additionally requires
                ' _discountLevel to be 0 before showing it.
                If _objectType = DrataLor.Estructuras.dcTipoObjeto.QTarjeta AndAlso LicenseManager.HasPermission(StringTable.GetString(-943604596), Empresa) Then
                    barra = GetToolStrip()
                    AppGlobals.AddToolStripButton(Nombre, barra, StringTable.GetString(-943604592), 28, StringTable.GetString(-943604574), String.Empty, 0, AddressOf BarraBotonClick)
                    SetToolStrip(barra)
                End If
                If _objectType = DrataLor.Estructuras.dcTipoObjeto.QCompra Then
                    barra = GetToolStrip()
                    AppGlobals.AddToolStripButton(Nombre, barra, StringTable.GetString(-943604574), 5, StringTable.GetString(-943604574), String.Empty, 0, AddressOf BarraBotonClick)
                    SetToolStrip(barra)
                End If

                ' The list accessory is made visible for Cliente, QCompra and QTarjeta only; for
                ' other types its visibility is left unchanged.
                Select Case _objectType
                    Case DrataLor.Estructuras.dcTipoObjeto.Cliente, DrataLor.Estructuras.dcTipoObjeto.QCompra, DrataLor.Estructuras.dcTipoObjeto.QTarjeta
                        accLista.Visible = True
                End Select
                barra = GetToolStrip()
                AppGlobals.AddToolStripButton(Nombre, barra, StringTable.GetString(-943657877), 13, StringTable.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick)
                SetToolStrip(barra)
                ' The second totals panel is hidden for QTarjeta and shown for every other type.
                Select Case _objectType
                    Case DrataLor.Estructuras.dcTipoObjeto.QTarjeta
                        GetTotalsPanel2().Visible = False
                    Case Else
                        GetTotalsPanel2().Visible = True
                End Select
                barra = GetToolStrip()
                AppGlobals.AddToolStripButton(String.Empty, barra, StringTable.GetString(-943711057), 17, StringTable.GetString(-943711057), String.Empty, 0, AddressOf BarraBotonClick)
                SetToolStrip(barra)

                ' Adds the standard toolbar buttons after the custom ones, so the custom buttons
                ' come first. The computed permitido is one of its flags, and clicks are routed to
                ' BarraBotonClick.
                AppGlobals.BuildToolbar(GetToolStrip(), True, permitido, True, False, True, True, False, True, AddressOf BarraBotonClick, False, False)
                Select Case _objectType
                    Case DrataLor.Estructuras.dcTipoObjeto.QCompra, DrataLor.Estructuras.dcTipoObjeto.QTarjeta
                        ' For QCompra and QTarjeta, this extra button is added after the standard
                        ' toolbar, and only when the user holds this permission.
                        If LicenseManager.HasPermission(StringTable.GetString(-943604546), Empresa) Then
                            barra = GetToolStrip()
                            AppGlobals.AddToolStripButton(String.Empty, barra, StringTable.GetString(-943604524), 47, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943681953), 3)
                            SetToolStrip(barra)
                        End If
                End Select

                LogoTipoObjeto(_objectType, 1)

                ' For QCompra with this permission, adds a separator and a button whose tooltip
                ' key matches the Cliente-only button's tooltip key.
                If _objectType = DrataLor.Estructuras.dcTipoObjeto.QCompra AndAlso LicenseManager.HasPermission(StringTable.GetString(-943604484), Empresa) Then
                    barra = GetToolStrip()
                    AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943603938), String.Empty)
                    SetToolStrip(barra)
                    barra = GetToolStrip()
                    AppGlobals.AddToolStripButton(Nombre, barra, StringTable.GetString(-943603936), 4, StringTable.GetString(-943661118), String.Empty, 0, AddressOf BarraBotonClick)
                    SetToolStrip(barra)
                End If

                ' _hasPermission is assigned only for QCompra and QTarjeta; for other types it
                ' keeps whatever value it already had.
                Select Case _objectType
                    Case DrataLor.Estructuras.dcTipoObjeto.QCompra
                        _hasPermission = LicenseManager.HasPermission(StringTable.GetString(-943603919), Empresa)
                    Case DrataLor.Estructuras.dcTipoObjeto.QTarjeta
                        _hasPermission = LicenseManager.HasPermission(StringTable.GetString(-943603879), Empresa)
                End Select
            End With ' Me
            Exit Sub
        End If

        ' Each non-zero index is prepared once. The flag is set before the work runs, so later
        ' calls with the same index return immediately.
        If ObtenerFichas().BotonPreparado(indiceBoton) Then Exit Sub
        ObtenerFichas().BotonPreparado(indiceBoton) = True

        Select Case indiceBoton
            Case 1
                ' Main capture grid. The control is initialised only if it is not loaded yet, and
                ' columns are added only while it has none, so a reused control keeps its existing
                ' layout.
                With GetCaptureControl()
                    If Not .Cargado Then .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
                    If .TotalColumnas = 0 Then
                        ' Drawing is switched off while columns are added and switched back on at
                        ' the end, so the grid renders once with the full column set.
                        .Dibujar = False
                        .AgregarColumna(StringTable.GetString(-943692747), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 1), 150, Captura.celTipoCampo.ctcTexto, Captura.celEditable.cePideAlta, 50)
                        .AgregarColumna(StringTable.GetString(-943661157), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 2), 200, Captura.celTipoCampo.ctcTexto, Captura.celEditable.ceNoPide)
                        .AgregarColumna(StringTable.GetString(-943661138), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 12), 80, Captura.celTipoCampo.ctcTexto, Captura.celEditable.cePideAlta, 0, HorizontalAlignment.Center)

                        .AgregarColumna(StringTable.GetString(-943654078), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 15), 0, Captura.celTipoCampo.ctcTexto, Captura.celEditable.ceNoEditable, 0, HorizontalAlignment.Left, Captura.celOpcional.cosNoMostrar)
                        .AgregarColumna(StringTable.GetString(-943669230), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 7), 80, Captura.celTipoCampo.ctcTexto, Captura.celEditable.ceNoPide, 0, HorizontalAlignment.Center)
                        ' The quantity column is the same field for every type, but its caption
                        ' uses reference 18 for QTarjeta and 8 for Cliente and QCompra.
                        ' QOrdenCliente gets no such column at all.
                        Select Case _objectType
                            Case DrataLor.Estructuras.dcTipoObjeto.QTarjeta
                                .AgregarColumna(StringTable.GetString(-943678879), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 18), 100, Captura.celTipoCampo.ctcNumero, Captura.celEditable.ceNoPide, _datosEmpresa.DecimalCantidades, HorizontalAlignment.Right)
                            Case DrataLor.Estructuras.dcTipoObjeto.Cliente, DrataLor.Estructuras.dcTipoObjeto.QCompra
                                .AgregarColumna(StringTable.GetString(-943678879), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 8), 100, Captura.celTipoCampo.ctcNumero, Captura.celEditable.ceNoPide, _datosEmpresa.DecimalCantidades, HorizontalAlignment.Right)
                        End Select
                        .AgregarColumna(StringTable.GetString(-943707827), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 3), 100, Captura.celTipoCampo.ctcNumero, Captura.celEditable.cePidePlanta, _datosEmpresa.DecimalCantidades, HorizontalAlignment.Right, Captura.celOpcional.cosSoloLectura)
                        ' This hidden column uses the same key as the description column in the
                        ' line grid, and it exists only for QCompra and QTarjeta.
                        Select Case _objectType
                            Case DrataLor.Estructuras.dcTipoObjeto.QCompra, DrataLor.Estructuras.dcTipoObjeto.QTarjeta
                                .AgregarColumna(StringTable.GetString(-943692287), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 17), 32, Captura.celTipoCampo.ctcTexto, Captura.celEditable.ceNoEditable, 0, HorizontalAlignment.Left, Captura.celOpcional.cosNoMostrar)
                        End Select
                        ' These numeric columns use a fixed six decimals, while quantity and
                        ' amount columns follow the company's decimal settings.
                        .AgregarColumna(StringTable.GetString(-943681066), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 9), 100, Captura.celTipoCampo.ctcNumero, Captura.celEditable.cePidePlanta, 6, HorizontalAlignment.Right, Captura.celOpcional.cosNoMostrar)
                        .AgregarColumna(StringTable.GetString(-943603841), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 14), 80, Captura.celTipoCampo.ctcNumero, Captura.celEditable.cePidePlanta, 6, HorizontalAlignment.Right, Captura.celOpcional.cosPedir)

                        .AgregarColumna(StringTable.GetString(-943706536), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 13), 100, Captura.celTipoCampo.ctcNumero, Captura.celEditable.cePidePlanta, 6, HorizontalAlignment.Right, Captura.celOpcional.cosPedir)
                        .AgregarColumna(StringTable.GetString(-943706549), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 5), 100, Captura.celTipoCampo.ctcNumero, Captura.celEditable.ceNoPide, _datosEmpresa.DecimalImportesVenta, HorizontalAlignment.Right)
                        ' Adds one amount column per tax currently in _taxes. Its key is a common
                        ' prefix plus the tax number, so tax 3 gets the prefix followed by 3. The
                        ' caption is the tax name, and the columns sit between the two amount
                        ' columns.
                        For Each pue As celImpuesto In _taxes
                            .AgregarColumna(StringTable.GetString(-943707745) & pue.Numero, pue.Nombre, 100, Captura.celTipoCampo.ctcNumero, Captura.celEditable.ceNoPide, _datosEmpresa.DecimalImportesVenta, HorizontalAlignment.Right)
                        Next pue
                        .AgregarColumna(StringTable.GetString(-943706520), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 6), 100, Captura.celTipoCampo.ctcNumero, Captura.celEditable.ceNoPide, _datosEmpresa.DecimalImportesVenta, HorizontalAlignment.Right)
                        .Dibujar = True
                    End If
                End With ' Captura
                ' Line breakdown grid, set up with the same load and empty-column guards as the
                ' main grid. All of its columns except the first untitled one are asked for during
                ' breakdown entry.
                With GetLineCaptureControl()
                    If Not .Cargado Then .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
                    If .TotalColumnas = 0 Then
                        .Dibujar = False
                        .AgregarColumna(StringTable.GetString(-943654005), String.Empty, 30, Captura.celTipoCampo.ctcTexto, Captura.celEditable.ceNoPide, 0, HorizontalAlignment.Left, Captura.celOpcional.cosNulo)
                        .AgregarColumna(StringTable.GetString(-943692287), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 1), 250, Captura.celTipoCampo.ctcTexto, Captura.celEditable.cePideDesglose, 50)
                        .AgregarColumna(StringTable.GetString(-943707827), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 11), 80, Captura.celTipoCampo.ctcNumero, Captura.celEditable.cePideDesglose, _datosEmpresa.DecimalCantidades, HorizontalAlignment.Right)
                        .AgregarColumna(StringTable.GetString(-943665291), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 2), 100, Captura.celTipoCampo.ctcTexto, Captura.celEditable.cePideDesglose, 30)
                        ' The date columns, and most text columns here, are marked as allowing
                        ' nulls, so breakdown rows can leave them empty.
                        .AgregarColumna(StringTable.GetString(-943654010), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 3), 100, Captura.celTipoCampo.ctcFecha, Captura.celEditable.cePideDesglose, 0, HorizontalAlignment.Left, Captura.celOpcional.cosNulo)
                        .AgregarColumna(StringTable.GetString(-943653969), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 4), 100, Captura.celTipoCampo.ctcFecha, Captura.celEditable.cePideDesglose, 0, HorizontalAlignment.Left, Captura.celOpcional.cosNulo)
                        .AgregarColumna(StringTable.GetString(-943708156), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 5), 130, Captura.celTipoCampo.ctcTexto, Captura.celEditable.cePideDesglose, 18, HorizontalAlignment.Left, Captura.celOpcional.cosNulo)
                        .AgregarColumna(StringTable.GetString(-943653966), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 10), 100, Captura.celTipoCampo.ctcFecha, Captura.celEditable.cePideDesglose, 0, HorizontalAlignment.Left, Captura.celOpcional.cosNulo)
                        .AgregarColumna(StringTable.GetString(-943665276), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 6), 100, Captura.celTipoCampo.ctcTexto, Captura.celEditable.cePideDesglose, 60, HorizontalAlignment.Left, Captura.celOpcional.cosNulo)
                        .AgregarColumna(StringTable.GetString(-943705297), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 8), 80, Captura.celTipoCampo.ctcNumero, Captura.celEditable.cePideDesglose, 4, HorizontalAlignment.Right, Captura.celOpcional.cosNulo)
                        ' The last column is a read-only combo.
                        .AgregarColumna(StringTable.GetString(-943653927), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 9), 100, Captura.celTipoCampo.ctcCombo, Captura.celEditable.cePideDesglose, 0, HorizontalAlignment.Left, Captura.celOpcional.cosSoloLectura)
                        .Dibujar = True
                    End If
                End With ' Desglose
        End Select

    End Sub

    ''' <summary>
    ''' Overrides save-mode display: resets the layout first, lets the base class decide the final
    ''' state, then shows the action buttons only when the form is not in save mode.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        ResetLayout(True, 2)
        ' Valor is replaced by the base result, so the buttons and the return value follow the
        ' state the base class actually chose, not the one requested.
        Valor = MyBase.MostrarGuardar(Valor)
        AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943620364), Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943603936), Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943604574), Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943657877), Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943657894), Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943657825), Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943657866), Not Valor, False)
        ' This button needs both non-save mode and _discountLevel equal to 0. For example, a level
        ' of 1 keeps it hidden even outside save mode.
        AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943604592), Not Valor And _discountLevel = 0, False)
        ' Visible only outside save mode for the Cliente type; for every other type it stays
        ' hidden.
        AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943684645), Not Valor And _objectType = dcTipoObjeto.Cliente, False)
        ' Returns the base class's result unchanged to the caller.
        Return Valor
    End Function
#End Region
End Class
