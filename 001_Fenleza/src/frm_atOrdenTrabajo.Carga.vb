' Sets up a data-entry form subclass when it loads and each time the user switches tab. Cargar
' runs the base load and stores the client and related document indexes. It builds the main
' toolbar through BuildToolbar(0), fills the header panel with client data and sets the window
' title. FichaClick handles a tab change: it raises Cargando, prepares that tab and scopes the
' tab's grid panel to this record and the workflow line's client, then lowers the flag and calls
' the base handler.
Imports DrataLor

Partial Public Class frm_atOrdenTrabajo
  Inherits frmDatos

  ''' <summary>
  ''' Controls declared WithEvents; of these, this file's code only touches _descriptionBox, whose
  ''' border FichaClick resets.
  ''' </summary>
  Friend WithEvents _panelCustomerCode As System.Windows.Forms.Panel
  Friend WithEvents _labelCustomerCode As System.Windows.Forms.Label
  Friend WithEvents _contentPanel As System.Windows.Forms.Panel
  Friend WithEvents _descriptionBox As System.Windows.Forms.TextBox
  Friend WithEvents _descriptionLabel As System.Windows.Forms.Label
  Friend WithEvents _clientPanel As System.Windows.Forms.Panel
  Friend WithEvents _codeLookup As ColumnSetupControl
  Friend WithEvents _footerPanel As System.Windows.Forms.Panel
  Friend WithEvents _codeSecondLookup As ColumnSetupControl
  Friend WithEvents _notesPanel As System.Windows.Forms.Panel
  Friend WithEvents _actionPanel As System.Windows.Forms.Panel
  Friend WithEvents _linesPanel As System.Windows.Forms.Panel
  Friend WithEvents _labelA As System.Windows.Forms.Label
  Friend WithEvents _labelB As System.Windows.Forms.Label
  Friend WithEvents _labelC As System.Windows.Forms.Label
  Friend WithEvents _dateLabel As System.Windows.Forms.Label
  Friend WithEvents _panelD As System.Windows.Forms.Panel
  Friend WithEvents _labelE As System.Windows.Forms.Label

  ''' <summary>
  ''' Stores its indexes only after the base load, then builds the toolbar before
  ''' TerminarCarga(False) runs. The header is filled with client data first and hidden afterwards
  ''' for some owner types.
  ''' </summary>
  Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mIndiceCliente As Long, ByVal mIndiceTicket As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
    MyBase.Cargar(mIndice, mEmpresa, mIndiceCliente, mIndiceTicket, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

    _clientIndex = mIndiceCliente
    RelatedDocumentId = mIndiceTicket

    BuildToolbar(0)

    Me.TerminarCarga(False)

    AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 3)

    ' _client and _clientIndex are handed to MostrarDatosCliente, and the same _client then fills
    ' the header child control found by key.
    AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _client, _clientIndex, False, Me.Empresa, 0)
    AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), _client)

    ' Owner types 601, 202, 201 and 211 hide the header panel, even though it was just filled; any
    ' other type leaves it visible.
    Select Case Me.TipoObjetoPropietario
      Case 601, 202, 201, 211
        ObtenerPanelCabecera().Hide()
    End Select

    Me.TituloVentana()
  End Sub

  ''' <summary>
  ''' Cargando stays True while the toolbar, ApplyStep and the per-tab filters run, and is cleared
  ''' before the base FichaClick is called.
  ''' </summary>
  Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
    Cargando = True

    ' For a nonzero index this only marks the tab as prepared; index 0 rebuilds the main toolbar.
    BuildToolbar(IndiceContenido)

    ApplyStep(IndiceContenido)

    Dim CapturaRenglon As Control = ObtenerPanelPrincipal().Controls(StringTable.GetString(-943684137))

    ' Each grid tab gets the company, a per-tab code, the client from _workflowLine (not
    ' _clientIndex), and 602 with this record's Indice. 602 is also the value BuildToolbar passes
    ' to the folio control and LogoTipoObjeto. Indexes not listed here, such as 5, get no extra
    ' setup.
    Select Case IndiceContenido
      Case 1
        GetFolioDocumento().MostrarGuardar(False)
        ' Focus is set only while the form is active. An existing record focuses GetTextBox01(); a
        ' new one calls DarFoco on three controls in turn, ending with GetTextBox06().
        If Me.Activado = True Then
          If Me.Nuevo = False Then
            AppGlobals.Functions.DarFoco(GetTextBox01(), False)
          Else
            AppGlobals.Functions.DarFoco(GetConfirmButton02(), False)
            AppGlobals.Functions.DarFoco(GetCodigoClienteControl(), False)
            AppGlobals.Functions.DarFoco(GetTextBox06(), False)
          End If
        End If
      Case 2
        GetFyHelper01().SetObjectFilters(Me.Empresa, 201, _workflowLine.IndiceCliente, 602, Me.Indice, 602)
        GetFyHelper01().FocusGrid()
      Case 3
        GetFyHelper02().SetObjectFilters(Me.Empresa, 202, _workflowLine.IndiceCliente, 602, Me.Indice, 602)
        ' The button with this key stays visible on tab 3 only when _hasDispatchSelection is True;
        ' tabs 6 and 7 always hide it.
        If Me._hasDispatchSelection = False Then
          AppGlobals.Functions.BotonVisible(GetFyHelper02().GetToolBar(), StringTable.GetString(-943642693), False, True)
        End If
        GetFyHelper02().FocusGrid()
      Case 4
        GetFyHelper03().SetObjectFilters(Me.Empresa, 211, _workflowLine.IndiceCliente, 602, Me.Indice, 602)
        GetFyHelper03().FocusGrid()
      Case 6
        InvoicePanel.SetObjectFilters(Me.Empresa, 204, _workflowLine.IndiceCliente, 602, Me.Indice, 602)
        AppGlobals.Functions.BotonVisible(InvoicePanel.GetToolBar(), StringTable.GetString(-943642693), False, True)
        InvoicePanel.FocusGrid()
      Case 7
        ShipmentPanel.SetObjectFilters(Me.Empresa, 210, _workflowLine.IndiceCliente, 602, Me.Indice, 602)
        AppGlobals.Functions.BotonVisible(ShipmentPanel.GetToolBar(), StringTable.GetString(-943642693), False, True)
        ShipmentPanel.FocusGrid()
    End Select

    Cargando = False

    MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

    ' Runs after the base handler, so this border style replaces any the base call sets on
    ' _descriptionBox.
    _descriptionBox.BorderStyle = BorderStyle.FixedSingle
  End Sub

  ''' <summary>
  ''' Index 0 builds the main toolbar and starts the child controls. Any other index is marked
  ''' prepared on its first call and returns early on every later call.
  ''' </summary>
  Private Sub BuildToolbar(ByVal mIndiceContenido As Long)
    If mIndiceContenido = 0 Then
      BotonGeneral()
      ' Remains False unless the button block below runs and the permission check passes; it is
      ' then passed to AppGlobals.BuildToolbar.
      Dim tienePermiso As Boolean = False
      Dim barra As ToolStrip
      ' These buttons are added only when the first button's key is missing from the strip. Each
      ' addition fetches the strip, changes it and stores it back with SetToolStrip01.
      If Not GetToolStrip01().Items.ContainsKey(StringTable.GetString(-943663910)) Then
        barra = GetToolStrip01()
        AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943671815), String.Empty)
        SetToolStrip01(barra)
        barra = GetToolStrip01()
        AppGlobals.AddToolStripButton(String.Empty, barra, StringTable.GetString(-943663910), 14, StringTable.GetString(-943663214), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
        SetToolStrip01(barra)
        If LicenseManager.HasPermission(StringTable.GetString(-943642697), Me.Empresa) Then
          tienePermiso = True
        End If
        barra = GetToolStrip01()
        AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943639449), String.Empty)
        SetToolStrip01(barra)
        barra = GetToolStrip01()
        AppGlobals.AddToolStripButton(Nombre, barra, StringTable.GetString(-943642667), 3, StringTable.GetString(-943642651), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
        SetToolStrip01(barra)
        barra = GetToolStrip01()
        AppGlobals.AddToolStripButton(Nombre, barra, StringTable.GetString(-943643135), 4, StringTable.GetString(-943661118), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
        SetToolStrip01(barra)
        barra = GetToolStrip01()
        AppGlobals.AddToolStripButton(Nombre, barra, StringTable.GetString(-943643106), 6, StringTable.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
        SetToolStrip01(barra)
        barra = GetToolStrip01()
        AppGlobals.AddToolStripButton(Nombre, barra, StringTable.GetString(-943643100), 2, StringTable.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
        SetToolStrip01(barra)
        barra = GetToolStrip01()
        AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943643082), String.Empty)
        SetToolStrip01(barra)
        barra = GetToolStrip01()
        AppGlobals.AddToolStripButton(Nombre, barra, StringTable.GetString(-943643069), 13, StringTable.GetString(-943692287), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
        SetToolStrip01(barra)
      End If
      Dim fichasBarra As objFichas.Fichas
      ' The single tab button and its config menu entry are added only while the tab bar is empty.
      If ObtenerFichas().TotalBotones = 0 Then
        fichasBarra = ObtenerFichas()
        AppGlobals.AddToolStripButtonFor(Nombre, fichasBarra, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
        EstablecerFichas(fichasBarra)
        AgregarMenuConfig(StringTable.GetString(-943674868), 1)
      End If
      ' Unlike the guarded blocks above, everything from here to the return runs on every call
      ' with index 0.
      Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661079), 2, String.Empty) & StringTable.GetString(-943711179)
      MostrarGuardar(False)
      accBoton.Tag = String.Empty
      GetFolioDocumento().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, 602)
      ' This button's visibility follows a separate license permission for the current company.
      AppGlobals.Functions.BotonVisible(GetToolStrip01(), StringTable.GetString(-943684645), LicenseManager.HasPermission(StringTable.GetString(-943643032), Me.Empresa), True)
      LogoTipoObjeto(602, 2)
      GetPersonalControl().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, 26, True, False)
      ' The last argument passes a permission check, so the client code control starts in a mode
      ' that depends on that license.
      GetCodigoClienteControl().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, 2, True, LicenseManager.HasPermission(StringTable.GetString(-943642999), Me.Empresa))
      barra = GetToolStrip01()
      AppGlobals.AddToolStripButton(String.Empty, barra, StringTable.GetString(-943711057), 17, StringTable.GetString(-943711057), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
      SetToolStrip01(barra)
      ' tienePermiso goes in as the third argument, and BarraBotonClick handles events for the
      ' finished toolbar.
      AppGlobals.BuildToolbar(GetToolStrip01(), True, tienePermiso, True, False, False, True, True, True, New EventHandler(AddressOf BarraBotonClick), True, False)
      MostrarPosponer(GetToolStrip01())
      Return
    End If
    ' BotonPreparado acts as a per-index flag, so the next line runs only on the first call for
    ' that index.
    If ObtenerFichas().BotonPreparado(mIndiceContenido) Then
      Return
    End If
    ObtenerFichas().BotonPreparado(mIndiceContenido) = True
  End Sub
End Class
