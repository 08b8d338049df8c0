' Runs the data form for warehouse movement documents, with separate column layouts for entries,
' exits and transfers. Cargar stores the object type and then prepares tab 0, which sets up the
' header inputs, the toolbar and every event subscription. Tab 1 builds its two capture grids
' lazily, the first time the tab is opened. FichaClick holds Cargando at True while a tab is
' prepared and its document loaded, and then refreshes control state through ActualizarBotones.
' ActualizarBotones turns on editing, save visibility and panel visibility depending on
' GuardarVisible, Bloqueado and the selected concept and clients. _objectType is shared by all of
' these methods, so it must be set before any tab is prepared.
Partial Class frm_alMovimiento
    Inherits frmDatos

    ''' <summary>
    ''' The base Cargar runs first, and _objectType is then cast from mTipoDocumento. That
    ''' assignment must come before PrepararFicha(0), because that step passes _objectType to the
    ''' folio and concept inputs and to the window title. LogoTipoObjeto also reads it afterwards.
    ''' </summary>
    Public Overrides Sub Cargar(mIndice As Long, mEmpresa As Long, mTipoDocumento As Long, Opcion2 As Long, Opcion3 As Long, Opcion4 As Long, mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mTipoDocumento, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        _objectType = CType(mTipoDocumento, DrataLor.Estructuras.dcTipoObjeto)
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 7)
        ' Tab 0 preparation is not guarded by BotonPreparado. It does all general setup and
        ' returns before the per-tab branch, so this one call covers the whole header.
        PrepararFicha(0)
        TerminarCarga(False)
        TituloVentana()
        LogoTipoObjeto(_objectType, 1)
    End Sub

    ''' <summary>
    ''' PrepararFicha runs before LoadDocument, so tab 1's grid columns already exist when the
    ''' document is loaded into it. Cargando stays True through both calls and is cleared before the
    ''' base FichaClick is invoked.
    ''' </summary>
    Protected Overrides Sub FichaClick(mBoton As String, IndiceContenido As Long, ByRef Cancelar As Boolean)
        Cargando = True
        PrepararFicha(IndiceContenido)
        LoadDocument(IndiceContenido)
        Select Case IndiceContenido
            Case 1
                ' Focus moves only when the form is Activado. When save is not visible, focus goes
                ' to the capture grid. In save mode it goes to the concept input instead.
                If Activado Then
                    If Not GuardarVisible Then
                        GetCaptureInput().Select()
                    Else
                        GetDocumentConceptInput().DarFoco(False)
                    End If
                End If
                ' Button and editing state is refreshed only for tab 1. Other indexes just prepare
                ' and load.
                ActualizarBotones()
        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    ''' <summary>
    ''' Derives the lock state of the capture grid, the save visibility of every header input, the
    ''' detail and summary panel switch, and the editability of one grid column, all from
    ''' GuardarVisible, Bloqueado, Indice and the current concept and client selections.
    ''' </summary>
    Private Sub ActualizarBotones()
        ' In VB, And binds tighter than Or. The grid is therefore locked when no concept is
        ' chosen, or when both client inputs have index 0 while the concept's RelacionarCliente is
        ' above 0. Neither operator short-circuits, so every getter is evaluated. Example: concept
        ' 5, both clients 0 and RelacionarCliente 1 locks the grid. The same selection with
        ' RelacionarCliente 0 falls through to the Else branch.
        If GetDocumentConceptInput().IndiceConceptoDocumento = 0 Or GetClientCodeInput().IndiceCliente = 0 And GetSecondClientCodeInput().IndiceCliente = 0 And GetDocumentConceptInput().RelacionarCliente > 0 Then
            GetCaptureInput().Bloqueado(Not Bloqueado) = True
        Else
            ' Outside the lock case, the grid is locked exactly when save is not visible.
            GetCaptureInput().Bloqueado(Not Bloqueado) = Not GuardarVisible
            If GuardarVisible And Not Bloqueado Then
                ' In editable save mode, the selection moves to the last line, TotalLineas().
                GetCaptureInput().LineaSeleccionada = GetCaptureInput().TotalLineas()
            End If
        End If
        ' The currency can be changed only in save mode and only while the grid has no lines, or a
        ' single line that ValidarLinea reports as Vacia. AndAlso means ValidarLinea(1, False) is
        ' called only when there is exactly one line. IIf evaluates both branches, but here they
        ' are constants. Example: save mode with 2 lines gives False.
        Dim mostrarMoneda As Boolean = CBool(IIf(GuardarVisible And (GetCaptureInput().TotalLineas() = 0 Or (GetCaptureInput().TotalLineas() = 1 AndAlso GetCaptureInput().ValidarLinea(1, False) = objCaptura.Captura.celEstadoLinea.Vacia)), True, False))
        GetCurrencyDisplay().MostrarGuardar(mostrarMoneda)
        GetClientCodeInput().MostrarGuardar(GuardarVisible, GuardarVisible)
        ' The folio input is offered for saving only in save mode and only while Indice is 0.
        GetDocumentFolioInput().MostrarGuardar(GuardarVisible And Indice = 0)
        GetSecondClientCodeInput().MostrarGuardar(GuardarVisible, GuardarVisible)
        GetDocumentConceptInput().MostrarGuardar(GuardarVisible)
        GetWarehouseInput().MostrarGuardar(GuardarVisible)
        ' RelacionarCliente 1 shows the detail panel and 2 shows the summary panel. Any other
        ' value hides both. Because ConfigurarControles puts the summary panel at the detail
        ' panel's location, at most one of the two is visible in that spot.
        GetDetailPanel().Visible = GetDocumentConceptInput().RelacionarCliente = 1
        GetSummaryPanel().Visible = GetDocumentConceptInput().RelacionarCliente = 2
        CampoTexto.Enabled = GuardarVisible
        ' This column is added as editable in PrepararFicha. Here its editability is switched on
        ' or off to follow save mode on every refresh.
        If GuardarVisible Then
            GetCaptureInput().ColumnaEditable(StringTable.GetString(-943678879)) = objCaptura.Captura.celEditable.Si
        Else
            GetCaptureInput().ColumnaEditable(StringTable.GetString(-943678879)) = objCaptura.Captura.celEditable.No
        End If
    End Sub

    ''' <summary>
    ''' Index 0 performs the form-wide setup and returns. Any other index is built at most once,
    ''' using the BotonPreparado flag kept in the tab strip.
    ''' </summary>
    Private Sub PrepararFicha(IndiceContenido As Long)
        If IndiceContenido = 0 Then
            BotonGeneral()
            ' The tab button is added only when the strip has no buttons, so repeated preparation
            ' does not create a duplicate.
            If ObtenerFichas().TotalBotones = 0 Then
                Dim fichas As objFichas.Fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, fichas, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(fichas)
            End If
            AgregarMenuConfig(StringTable.GetString(-943674868), 1)
            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(StringTable.GetString(-943672299), StringTable.GetString(-943672299), _objectType, String.Empty) & StringTable.GetString(-943711179)
            MostrarGuardar(False)
            ' The exchange rate uses _datosEmpresa.DecimalTipoCambio, not the quantity or amount
            ' decimals.
            GetCurrencyDisplay().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _datosEmpresa.DecimalTipoCambio, False, True)
            ' Both client inputs use the same Iniciar signature. The first is bound to Cliente
            ' objects, the second to Proveedor objects, and the second also gets a general filter.
            GetClientCodeInput().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, DrataLor.Estructuras.dcTipoObjeto.Cliente, True, False)
            GetSecondClientCodeInput().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, DrataLor.Estructuras.dcTipoObjeto.Proveedor, True, False)
            GetSecondClientCodeInput().AplicarFiltroGeneral = StringTable.GetString(-943654133)
            GetDocumentFolioInput().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _objectType)
            GetWarehouseInput().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, DrataLor.Estructuras.dcTipoObjeto.Almacen, True, False)
            ' The concept input is restricted to Movimiento concepts for the current _objectType,
            ' with no owner object type.
            GetDocumentConceptInput().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _objectType, 0, DrataLor.Estructuras.dcTipoConcepto.Movimiento, DrataLor.Estructuras.dcTipoObjeto.Ninguno)
            accBoton.Tag = String.Empty
            ' ConfigurarControles subscribes all grid, input and button events with AddHandler.
            ' AddHandler does not check for existing subscriptions, so every run of this branch
            ' attaches another copy of each handler.
            ConfigurarControles()
            AppGlobals.BuildToolbar(GetMenuToolStrip(), True, True, False, False, True, True, False, True, New EventHandler(AddressOf BarraBotonClick), True, False)
            ' EmpresaValida comes from a license permission check scoped to the current Empresa.
            EmpresaValida = LicenseManager.HasPermission(StringTable.GetString(-943654100), Empresa)
            Return
        End If
        ' Once a tab is prepared, later clicks return here without rebuilding it.
        If ObtenerFichas().BotonPreparado(IndiceContenido) Then
            Return
        End If
        ' The flag is set before the grids are built, so a re-entrant call for the same tab
        ' returns early.
        ObtenerFichas().BotonPreparado(IndiceContenido) = True
        Select Case IndiceContenido
            Case 1
                With GetCaptureInput()
                    ' Iniciar runs only when the grid is not yet Cargado. Columns are added only
                    ' while TotalColumnas is 0, so a grid that has already been built is reused as
                    ' it is.
                    If Not .Cargado Then
                        .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
                    End If
                    If .TotalColumnas() = 0 Then
                        ' Dibujar is turned off while the columns are added and back on
                        ' afterwards, so the grid is not redrawn once per column.
                        .Dibujar = False
                        .AgregarColumna(StringTable.GetString(-943692747), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 1, String.Empty), 150, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.SoloNuevo, 50, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Si, 0)
                        .AgregarColumna(StringTable.GetString(-943661157), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 2, String.Empty), 200, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Si, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Si, 0)
                        .AgregarColumna(StringTable.GetString(-943661138), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 12, String.Empty), 80, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Si, 0, HorizontalAlignment.Center, objCaptura.Captura.celOpcional.Si, 0)
                        .AgregarColumna(StringTable.GetString(-943654078), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 15, String.Empty), 0, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Boton, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.No, 0)
                        ' This column depends on the movement type. EntradaAlmacen adds one column
                        ' using caption reference 11. SalidaAlmacen and TraspasoAlmacen add the
                        ' same key with caption 10, plus one more column. Any other type adds
                        ' nothing here.
                        Select Case _objectType
                            Case DrataLor.Estructuras.dcTipoObjeto.EntradaAlmacen
                                .AgregarColumna(StringTable.GetString(-943669230), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 11, String.Empty), 80, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Si, 0, HorizontalAlignment.Center, objCaptura.Captura.celOpcional.Si, 0)
                            Case DrataLor.Estructuras.dcTipoObjeto.SalidaAlmacen, DrataLor.Estructuras.dcTipoObjeto.TraspasoAlmacen
                                .AgregarColumna(StringTable.GetString(-943669230), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 10, String.Empty), 80, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Si, 0, HorizontalAlignment.Center, objCaptura.Captura.celOpcional.Si, 0)
                                .AgregarColumna(StringTable.GetString(-943654059), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 23, String.Empty), 80, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Si, 0, HorizontalAlignment.Center, objCaptura.Captura.celOpcional.Si, 0)
                        End Select
                        ' The quantity-style columns use the company's DecimalCantidades. The
                        ' column added as SoloModificar must be non-zero (NoCero).
                        .AgregarColumna(StringTable.GetString(-943678879), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 8, String.Empty), 100, objCaptura.Captura.celTipoCampo.Numerico, objCaptura.Captura.celEditable.Si, _datosEmpresa.DecimalCantidades, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Si, 0)
                        .AgregarColumna(StringTable.GetString(-943707827), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 3, String.Empty), 100, objCaptura.Captura.celTipoCampo.Numerico, objCaptura.Captura.celEditable.SoloModificar, _datosEmpresa.DecimalCantidades, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.NoCero, 0)
                        Select Case _objectType
                            Case DrataLor.Estructuras.dcTipoObjeto.TraspasoAlmacen
                                ' Only transfers get this extra column, and it is editable only on
                                ' new lines (SoloNuevo).
                                .AgregarColumna(StringTable.GetString(-943654043), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 11, String.Empty), 80, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.SoloNuevo, 0, HorizontalAlignment.Center, objCaptura.Captura.celOpcional.Si, 0)
                        End Select
                        .AgregarColumna(StringTable.GetString(-943692287), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 17, String.Empty), 32, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Boton, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.No, 0)
                        ' This column always uses 6 decimals and must be positive. The next column
                        ' uses the company's purchase amount decimals.
                        .AgregarColumna(StringTable.GetString(-943681066), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 9, String.Empty), 100, objCaptura.Captura.celTipoCampo.Numerico, objCaptura.Captura.celEditable.SoloModificar, 6, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Positivo, 0)
                        .AgregarColumna(StringTable.GetString(-943706520), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661261), 6, String.Empty), 100, objCaptura.Captura.celTipoCampo.Numerico, objCaptura.Captura.celEditable.Si, _datosEmpresa.DecimalImportesCompra, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Si, 0)
                        ' For exits, the two price-related columns are added as editable and then
                        ' set to read-only, so they are populated but not typed into.
                        Select Case _objectType
                            Case DrataLor.Estructuras.dcTipoObjeto.SalidaAlmacen
                                .ColumnaEditable(StringTable.GetString(-943681066)) = objCaptura.Captura.celEditable.No
                                .ColumnaEditable(StringTable.GetString(-943706520)) = objCaptura.Captura.celEditable.No
                        End Select
                        .Dibujar = True
                    End If
                End With
                ' The second grid follows the same lazy pattern. Only its first, narrow column is
                ' editable, and every other column is read-only.
                With GetSecondCaptureInput()
                    If Not .Cargado Then
                        .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
                    End If
                    If .TotalColumnas() = 0 Then
                        .Dibujar = False
                        .AgregarColumna(StringTable.GetString(-943654005), String.Empty, 30, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Si, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Si, 0)
                        .AgregarColumna(StringTable.GetString(-943692287), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 1, String.Empty), 250, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.No, 50, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Si, 0)
                        .AgregarColumna(StringTable.GetString(-943707827), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 11, String.Empty), 80, objCaptura.Captura.celTipoCampo.Numerico, objCaptura.Captura.celEditable.No, _datosEmpresa.DecimalCantidades, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Si, 0)
                        .AgregarColumna(StringTable.GetString(-943665291), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 2, String.Empty), 100, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.No, 30, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Si, 0)
                        .AgregarColumna(StringTable.GetString(-943654010), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 3, String.Empty), 100, objCaptura.Captura.celTipoCampo.Fecha, objCaptura.Captura.celEditable.No, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Si, 0)
                        .AgregarColumna(StringTable.GetString(-943653969), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 4, String.Empty), 100, objCaptura.Captura.celTipoCampo.Fecha, objCaptura.Captura.celEditable.No, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Si, 0)
                        .AgregarColumna(StringTable.GetString(-943708156), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 5, String.Empty), 130, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.No, 18, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Si, 0)
                        .AgregarColumna(StringTable.GetString(-943653966), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 10, String.Empty), 100, objCaptura.Captura.celTipoCampo.Fecha, objCaptura.Captura.celEditable.No, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Si, 0)
                        .AgregarColumna(StringTable.GetString(-943665276), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 6, String.Empty), 100, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.No, 60, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Si, 0)
                        ' This numeric column uses a fixed 4 decimals.
                        .AgregarColumna(StringTable.GetString(-943705297), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 8, String.Empty), 80, objCaptura.Captura.celTipoCampo.Numerico, objCaptura.Captura.celEditable.No, 4, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Si, 0)
                        .AgregarColumna(StringTable.GetString(-943653927), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943668798), 9, String.Empty), 100, objCaptura.Captura.celTipoCampo.Logico, objCaptura.Captura.celEditable.No, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.NoCero, 0)
                    End If
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Builds the footer totals table, moves the main and secondary panels into the header panel,
    ''' and subscribes every event that the grids, header inputs and buttons raise.
    ''' </summary>
    Private Sub ConfigurarControles()
        Dim tabla As Control = AppGlobals.CreateTwoColumnTable(GetFooterPanel(), 1)
        ' The footer label pair uses the same string id as the last capture grid column.
        AppGlobals.AddLabelPair(tabla, StringTable.GetString(-943706520), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943653910), 2, String.Empty))
        AppGlobals.FitHeaderPanel(GetFooterPanel())
        ' MostrarTotales runs after the footer table exists, so the totals have somewhere to be
        ' shown.
        MostrarTotales()
        GetMainPanel().BackColor = AppGlobals.ColorPalette.FondoMarco
        GetMainPanel().ForeColor = AppGlobals.ColorPalette.TextoMarco
        ' Each panel is reparented into the header and then brought to the front, so it draws
        ' above the header's other children.
        GetMainPanel().Parent = GetHeaderPanel()
        GetMainPanel().BringToFront()
        GetSecondaryPanel().BackColor = AppGlobals.ColorPalette.FondoMarco
        GetSecondaryPanel().ForeColor = AppGlobals.ColorPalette.TextoMarco
        GetSecondaryPanel().Parent = GetHeaderPanel()
        GetSecondaryPanel().BringToFront()
        GetEntryTextBox().BackColor = AppGlobals.ColorPalette.FondoVentana(False)
        ' The summary panel shares the detail panel's location. ActualizarBotones shows at most
        ' one of them.
        GetSummaryPanel().Location = GetDetailPanel().Location
        ObtenerPanelCabecera().Height = 120
        ' The first grid's button, field, line and error events are routed to this form's
        ' handlers.
        AddHandler GetCaptureInput().BotonAplicado, AddressOf HandleCellAction
        AddHandler GetCaptureInput().CampoProcesando, AddressOf ValidateCellValue
        AddHandler GetCaptureInput().CampoAplicado, AddressOf OnCellChanged
        AddHandler GetCaptureInput().CampoModificado, AddressOf EnableEditButton
        AddHandler GetCaptureInput().Errores, AddressOf ShowValidationError
        AddHandler GetCaptureInput().LineaCompleta, AddressOf ValidateLineAndAppend
        AddHandler GetCaptureInput().QuitarLinea, AddressOf ComputeAllowNewLine
        AddHandler GetCaptureInput().LineaEliminada, AddressOf ResetAfterLineChange
        AddHandler GetSecondCaptureInput().BotonAplicado, AddressOf ValidateDateColumn
        AddHandler GetSecondCaptureInput().CampoAplicado, AddressOf FormatEditedValue
        AddHandler GetSecondCaptureInput().QuitarLinea, AddressOf FillRowNumbers
        AddHandler GetSecondCaptureInput().Errores, AddressOf ShowCaptureError
        ' All six header inputs send their Modificado event to the single HandleButtonClick
        ' handler.
        AddHandler GetDocumentConceptInput().Modificado, AddressOf HandleButtonClick
        AddHandler GetClientCodeInput().Modificado, AddressOf HandleButtonClick
        AddHandler GetSecondClientCodeInput().Modificado, AddressOf HandleButtonClick
        AddHandler GetDocumentFolioInput().Modificado, AddressOf HandleButtonClick
        AddHandler GetCurrencyDisplay().Modificado, AddressOf HandleButtonClick
        AddHandler GetWarehouseInput().Modificado, AddressOf HandleButtonClick
        ' The second and third action buttons both go to CancelTextEdit. Only the first one
        ' confirms the text edit.
        AddHandler FirstActionButton.Click, AddressOf ConfirmTextEdit
        AddHandler SecondActionButton.Click, AddressOf CancelTextEdit
        AddHandler ThirdActionButton.Click, AddressOf CancelTextEdit
        ' Only ApplyButton reaches ConfirmSerialEdit. CancelButton and ConfirmButton are both
        ' wired to CancelSerialEdit.
        AddHandler ApplyButton.Click, AddressOf ConfirmSerialEdit
        AddHandler CancelButton.Click, AddressOf CancelSerialEdit
        AddHandler ConfirmButton.Click, AddressOf CancelSerialEdit
        AddHandler GetNewButton().Click, AddressOf OnSerieLoteButtonClick
        AddHandler GetDeleteButton().Click, AddressOf BorrarLineasClick
        ' HideAccessButtonOnShow runs when the Shown event fires, which happens after load.
        AddHandler Me.Shown, AddressOf HideAccessButtonOnShow
    End Sub
End Class
