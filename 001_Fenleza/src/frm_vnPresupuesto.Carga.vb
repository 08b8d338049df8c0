' Loads and configures one document form in two modes, chosen by the document type passed to
' Cargar: a budget (Presupuesto) or a print work order (OrdenTrabajoImpresion). Cargar runs the
' base load, records the type and indexes, then calls InitializeFicha(0) for the one-time setup of
' tabs, controls, handlers, taxes and toolbar before the mode-specific header and client work.
' Each later tab selection goes through FichaClick, which prepares that tab lazily through
' InitializeFicha with the tab index, loads it, and sets visibility and editability. FichaClick,
' MostrarGuardar and LoadTaxes each force the date, series and general total boxes back to
' read-only.
Imports System.Windows.Forms
Imports DrataLor

Partial Public Class frm_vnPresupuesto
    Inherits frmDatos

    Friend WithEvents _clientSearch As DateDisplay
    Friend WithEvents _catalogLabel As Label
    Friend WithEvents _catalogPanel As Panel
    ''' <summary>
    ''' Shown on tab 3 only while a payment form is selected; it gets the company's sales decimal
    ''' digits the first time tab 3 is prepared.
    ''' </summary>
    Friend WithEvents _catalogSearch As PaymentSummaryControl
    Friend WithEvents _fiscalCatalogControl As ocxCatalogoFiscal
    Friend WithEvents _fiscalLabel As Label
    ''' <summary>
    ''' Forced to upper case in Cargar and given focus on tab 1 in budget mode.
    ''' </summary>
    Friend WithEvents _documentTextBox As TextBox
    Friend WithEvents _notesLabel As Label


    ''' <summary>
    ''' mTipoDocumento selects the mode, mIndiceDocumentoAnterior is kept as _objectId, and
    ''' mIndiceCliente is used only in print order mode and only when greater than zero.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoDocumento As Long, ByVal mIndiceDocumentoAnterior As Long, ByVal mIndiceCliente As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        ' The base load runs before _objectType is set, so nothing it does can rely on the mode
        ' recorded below.
        MyBase.Cargar(mIndice, mEmpresa, mTipoDocumento, mIndiceDocumentoAnterior, mIndiceCliente, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        _objectType = mTipoDocumento
        _objectId = mIndiceDocumentoAnterior
        ' The loaded index becomes _documentId for a budget or IndiceDocumentoModelo for a print
        ' order; a nonzero IndiceDocumentoModelo later keeps the folio control from showing save
        ' in UpdateSaveState.
        Select Case _objectType
            Case DrataLor.Estructuras.dcTipoObjeto.Presupuesto
                _documentId = Indice
            Case DrataLor.Estructuras.dcTipoObjeto.OrdenTrabajoImpresion
                IndiceDocumentoModelo = Indice
        End Select

        ' Index 0 does the one-time setup, which must happen before TerminarCarga and before the
        ' header panel is built below.
        InitializeFicha(0)
        TerminarCarga(False)

        _documentTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Select Case _objectType
            Case DrataLor.Estructuras.dcTipoObjeto.Presupuesto
                AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 3)
                TituloVentana(GetTextBoxTotal())
                CambiarTitulo(GetTextBoxTotal())
                CambiarTitulo(_documentTextBox)
                ' A new budget starts with one line whose caption comes from the localized message
                ' "1253", with zero amounts, and the first history item is selected.
                If Nuevo Then
                    AddLine(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "1253", 1, String.Empty), String.Empty, 0D, 0, 0, 0D, True, 0, 0, 0)
                    GetHistoryInfo().SelectItem(0, False, False)
                End If
            Case DrataLor.Estructuras.dcTipoObjeto.OrdenTrabajoImpresion
                AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 7)
                If mIndiceCliente > 0 Then
                    GetClientCodeControl().IndiceCliente = mIndiceCliente
                    GetClientCodeControl().MostrarGuardar(False, True)
                    ' If the client data cannot be shown the form is disposed and loading stops,
                    ' so no client details or starting line are added.
                    If Not ShowClientData() Then Dispose() : Exit Sub
                    AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _customer, GetClientCodeControl().IndiceCliente, True, Empresa, 0)
                    If Nuevo Then
                        AddLine(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "1253", 1, String.Empty), String.Empty, 0D, 0, 0, 0D, True, 0, 0, 0)
                        GetHistoryInfo().SelectItem(0, False, False)
                    End If
                End If
                ' The client panel is filled in print order mode even when no client index was
                ' passed, using whatever _customer holds at that point.
                AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), _customer)
        End Select

    End Sub

    ''' <summary>
    ''' Cargando stays True from before the tab is prepared until just before the base handler runs.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Cargando = True
        InitializeFicha(IndiceContenido)
        LoadDocument(IndiceContenido)
        Select Case IndiceContenido
            Case 1
                If Activado Then
                    Select Case _objectType
                        Case DrataLor.Estructuras.dcTipoObjeto.Presupuesto
                            AppGlobals.Functions.DarFoco(_documentTextBox, False)
                        Case DrataLor.Estructuras.dcTipoObjeto.OrdenTrabajoImpresion
                            AppGlobals.Functions.DarFoco(GetClientControl(), False)
                    End Select
                End If
                ' Tab 1 refreshes save visibility, then the tax summary, then the totals, and
                ' hides the Anular button that tab 2 shows.
                UpdateSaveState()
                BuildTaxSummary()
                RecalculateTotals()
                AppGlobals.Functions.BotonVisible(GetToolStripActions(), "Anular", False, False)
            Case 2
                ' Add and delete buttons need both save permission and no OcultarBoton; for
                ' example GuardarVisible True with OcultarBoton True leaves each line editable but
                ' without its delete button.
                GetHistoryInfo().AgregarVisible = (GuardarVisible) And (Not OcultarBoton)
                For Each fRD As ButtonListPanel.ListButton In GetHistoryInfo()._buttons
                    ' Each history button's ItemName must name a ProductLinesControl inside the
                    ' actions panel.
                    Dim fRenglon As ProductLinesControl = GetPanelActions().Controls(fRD.ItemName)
                    fRenglon.SetEditingState(GuardarVisible)
                    fRenglon.EliminarVisible = (GuardarVisible) And (Not OcultarBoton)
                    fRenglon = Nothing
                Next
                AppGlobals.Functions.BotonVisible(GetToolStripActions(), ("Anular"), True, False)
            Case 3
                ' An IndiceFormaPago of 0 means no payment form, so the search is hidden;
                ' otherwise amounts are saved before the search is shown and focused.
                If Me.GetPaymentFormControl().IndiceFormaPago = 0 Then
                    Me._catalogSearch.Hide()
                Else
                    Me._catalogSearch.Show()
                    Me.GuardarImportes()
                    AppGlobals.Functions.DarFoco(Me._catalogSearch, False)
                End If
        End Select
        Cargando = False
        ' The three boxes are set read-only after the base handler, so they end read-only whatever
        ' it changes.
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
        GetTextBoxDate().ReadOnly = True
        GetTextBoxSeries().ReadOnly = True
        GetTextBoxGeneralTotal().ReadOnly = True
    End Sub
    Private Sub UpdateSaveState()
        ' The currency control shows save for an editable budget or for any new document; for
        ' example, an existing print order with GuardarVisible True gives False.
        GetCurrencyDisplayControl().MostrarGuardar((GuardarVisible And _objectType = Estructuras.dcTipoObjeto.Presupuesto) Or Nuevo)
        GetCaptureRecord().Bloqueado = True
        ' The folio can be saved only while no model document index is set.
        GetDocumentFolioControl().MostrarGuardar(GuardarVisible And IndiceDocumentoModelo = 0)
        GetPersonalControl().MostrarGuardar(GuardarVisible)
        GetPaymentFormControl().MostrarGuardar(GuardarVisible)
    End Sub

    ''' <summary>
    ''' Index 0 does the full form setup; any other index prepares just that tab, once.
    ''' </summary>
    Private Sub InitializeFicha(ByVal Indice As Long)
        Dim fichas As objFichas.Fichas
        If Indice = 0 Then
            BotonGeneral()
            ' Tab buttons are added only when none exist; each one is a read, add, write-back
            ' through EstablecerFichas, then a menu entry with the same index.
            If ObtenerFichas().TotalBotones = 0 Then
                fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, fichas, "&Recibos", 1, "&Recibos", String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(fichas)
                AgregarMenuConfig("&Recibos", 1)
                fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, fichas, "&Movimientos Bancarios", 2, "&Recibos", String.Empty, 2, Nothing, Nothing, 1)
                EstablecerFichas(fichas)
                AgregarMenuConfig("&Movimientos Bancarios", 2)
                fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, fichas, "&Cuentas por Cobrar", 3, "&Recibos", String.Empty, 3, Nothing, Nothing, 1)
                EstablecerFichas(fichas)
                AgregarMenuConfig("&Cuentas por Cobrar", 3)
            End If
            Select Case _objectType
                Case Estructuras.dcTipoObjeto.Presupuesto
                    TituloVentana()
                    GetPanelPeriod().Show()
                    GetPanelSummary().Hide()
                Case Estructuras.dcTipoObjeto.OrdenTrabajoImpresion
                    GetClientCodeControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.Personal, False, LicenseManager.HasPermission("IndicePrClientes", Empresa))
                    GetDocumentFolioControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _objectType)
                    GetPersonalControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.Cuentas, True, False)
                    GetPanelPeriod().Hide()
                    GetPanelSummary().Show()
                    GetPanelStatus().Hide()
            End Select
            GetPaymentFormControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, DrataLor.Estructuras.dcTipoObjeto.OrdenTrabajoImpresion, LicenseManager.CurrentUser.IndicesGrupoTrabajo)
            GetCurrencyDisplayControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _datosEmpresa.DecimalTipoCambio, False, True)
            ' _taxes must exist before LoadTaxes fills it below.
            _taxes = New Collection
            MostrarGuardar(False)
            accBoton.Tag = String.Empty
            ' These AddHandler calls are not guarded, so running index 0 a second time would
            ' attach each handler again.
            AddHandler GetClientCodeControl().Modificado, AddressOf SetControlModified
            AddHandler GetDocumentFolioControl().Modificado, AddressOf SetControlModified
            AddHandler ctlFormaPago.Modificado, AddressOf ActivarModificacion
            AddHandler GetCheckBoxAutoNumber().CheckedChanged, AddressOf ShowSaveButton
            LoadTaxes()
            Dim barra As ToolStrip
            ' Every toolbar addition reads the strip, adds to it and writes it back with
            ' SetToolStripActions; extra buttons are added only in print order mode.
            Select Case _objectType
                Case DrataLor.Estructuras.dcTipoObjeto.OrdenTrabajoImpresion
                    barra = GetToolStripActions()
                    AppGlobals.AddToolStripSeparator(barra, "seleccionar", String.Empty)
                    SetToolStripActions(barra)
                    barra = GetToolStripActions()
                    AppGlobals.AddToolStripButton(String.Empty, barra, "Presupuesto", 14, "Generar Presupuesto",
                                 String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolStripActions(barra)
                    barra = GetToolStripActions()
                    AppGlobals.AddToolStripSeparator(barra, "Orden de Trabajo Impresión Siguente", String.Empty)
                    SetToolStripActions(barra)
                    barra = GetToolStripActions()
                    AppGlobals.AddToolStripButton(Nombre, barra, "Cliente", 4, "Imprimir",
                                 String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolStripActions(barra)
                    barra = GetToolStripActions()
                    AppGlobals.AddToolStripButton(Nombre, barra, "Anular", 8, String.Empty, String.Empty,
                                 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetToolStripActions(barra)
                Case DrataLor.Estructuras.dcTipoObjeto.Presupuesto
                    _fiscalCatalogControl.Iniciar(AppGlobals.Connection, Estructuras.eSegmentoCatalogoContable.Ninguno)
            End Select
            GetLabelStatus().Text = AppGlobals.Variables.MostrarSistema("Cliente", 1)
            GetLabelAccount().Text = AppGlobals.Variables.MostrarSistema("Cliente", 2)
            GetLabelDate().Text = AppGlobals.Variables.MostrarSistema("Cliente", 3)

            If _objectType = Estructuras.dcTipoObjeto.OrdenTrabajoImpresion Then
                barra = GetToolStripActions()
                AppGlobals.AddToolStripSeparator(barra, "Cliente", String.Empty)
                SetToolStripActions(barra)
                barra = GetToolStripActions()
                AppGlobals.AddToolStripButton(String.Empty, barra, "Editar Cliente", 17, "Editar Cliente",
                             String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                SetToolStripActions(barra)

                ' The BuildToolbar flags differ between the two modes, so each mode gets a
                ' different set of standard buttons.
                AppGlobals.BuildToolbar(GetToolStripActions(), True, False, True, False, False, True, False, True, New EventHandler(AddressOf BarraBotonClick), False, False)

            ElseIf _objectType = Estructuras.dcTipoObjeto.Presupuesto Then
                AppGlobals.BuildToolbar(GetToolStripActions(), True, False, False, False, True, False, False, True, New EventHandler(AddressOf BarraBotonClick), False, False)
            End If
        Else
            ' BotonPreparado marks a tab as prepared, so repeated clicks on the same tab skip this
            ' work.
            If ObtenerFichas().BotonPreparado(Indice) Then Exit Sub
            ObtenerFichas().BotonPreparado(Indice) = True
            Select Case Indice
                Case 1
                    With GetCaptureRecord()
                        If Not .Cargado Then .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
                        ' Columns are added only to an empty grid, with drawing paused so it is
                        ' not repainted once per column.
                        If .TotalColumnas() = 0 Then
                            .Dibujar = False
                            .AgregarColumna("Selección", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "1315", 2, String.Empty), 260, 2, 0, 0, HorizontalAlignment.Left, 1, 0)
                            .AgregarColumna("PrecioMostrador", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "1315", 5, String.Empty), 100, 6, 0, _datosEmpresa.DecimalImportesVenta, HorizontalAlignment.Right, 1, 0)
                            .Dibujar = True
                        End If
                    End With
                    ' The history list is loaded once, then the grid panel is sent behind it.
                    If Not GetHistoryInfo()._isReady Then
                        GetHistoryInfo().Dibujar = False
                        GetHistoryInfo().LoadUnnamedGroup(Empresa, Nothing)
                        GetHistoryInfo().Dibujar = True
                        GetPanelGrid().SendToBack()
                    End If
                Case 3
                    _catalogSearch.ApplyDecimalDigits(_datosEmpresa.DecimalImportesVenta)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' The base decides the final save state, and everything below follows that value instead of
    ''' the requested one.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        Valor = MyBase.MostrarGuardar(Valor)
        ' Cliente is visible only outside save mode and only for a user with
        ' PermitirModificarCliente or whose personnel index matches the selected one; for example,
        ' save mode True hides it for everyone.
        AppGlobals.Functions.BotonVisible(GetToolStripActions(), ("Cliente"), (Not Valor) And (LicenseManager.HasPermission("PermitirModificarCliente", Empresa) Or GetPersonalControl().IndicePersonal = LicenseManager.CurrentUser.IndicePersonal(Empresa)), False)
        GetTextBoxDate().ReadOnly = True
        GetTextBoxSeries().ReadOnly = True
        GetTextBoxGeneralTotal().ReadOnly = True
        GetFolioTextBox().ReadOnly = True
        _fiscalCatalogControl.MostrarGuardar(Valor)
        Return Valor
    End Function

    ''' <summary>
    ''' Requires _taxes to have been created, as InitializeFicha does just before calling this.
    ''' </summary>
    Private Sub LoadTaxes()
        AppGlobals.Connection.CargarImpuestos(_taxes, Empresa, DrataLor.Estructuras.imImpuestos.clImpuestosHechos, 0, 15, String.Empty, String.Empty, True)
        BuildTaxSummary()
        ' ReDim without Preserve gives a fresh two-element array, indexes 0 and 1, cleared before
        ' the totals are shown.
        ReDim _taxAmounts(1)
        ShowTotals()
        ' Both modes pass the same arguments, so the logo depends only on _objectType itself.
        Select Case _objectType
            Case DrataLor.Estructuras.dcTipoObjeto.Presupuesto
                LogoTipoObjeto(_objectType, 1)
            Case DrataLor.Estructuras.dcTipoObjeto.OrdenTrabajoImpresion
                LogoTipoObjeto(_objectType, 1)
        End Select
        GetTextBoxDate().ReadOnly = True
        GetTextBoxSeries().ReadOnly = True
        GetTextBoxGeneralTotal().ReadOnly = True
    End Sub
End Class
