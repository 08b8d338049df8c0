' Hosts an editable grid of product lines (LineGrid) for one parent record and works out subtotal,
' margin and sale price from it. The columns, panels and saved fields depend on the dcTipoObjeto
' passed as Origen. The host calls LoadWindow first to fix the origin and build the layout, then
' LoadLines to fill the grid, SetEditingState to lock or unlock it, and ValidateBeforeSave
' followed by SaveLines to persist. Grid events and the selection callback Seleccionados fill each
' line's celPartida object and its cell values. Changes to quantities, costs, prices, units,
' deleted lines and the option checks end in CalcularSubTotal, which updates the private totals
' and raises TotalsChanged.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura

Partial Public NotInheritable Class ProductLinesControl
  Inherits System.Windows.Forms.UserControl

#Region "Variables Locales"

  ''' <summary>
  ''' Running totals that CalcularSubTotal rebuilds from zero each time; the public Valor*
  ''' properties expose them once IsInitialized is set, and SaveLines writes them to the header row
  ''' rounded to six decimals.
  ''' </summary>
  Private pdblSubTotal As Decimal = 0
  Private pdblMargen As Decimal = 0
  Private pdblPrecioVenta As Decimal = 0
  ''' <summary>
  ''' Holds the editing flag last passed to SetEditingState; EliminarVisible combines it with
  ''' pblnHabilitarEliminar so RemoveButton shows only while editing.
  ''' </summary>
  Private pblnCargando As Boolean = False
  ''' <summary>
  ''' Parent index set by LoadLines or SaveLines; it filters the line query and is written into
  ''' newly created header and line rows.
  ''' </summary>
  Private plngIndiceCliente As Long
  ''' <summary>
  ''' Field descriptors filled by CargarOpcionesVentana; LeaveControl looks entries up by a
  ''' control's Tag, and ReleaseWindow disposes them.
  ''' </summary>
  Private pcolCampos As Collection
  ''' <summary>
  ''' True while LoadWindow runs, so ModificarControl ignores text changes raised during setup.
  ''' </summary>
  Private pblnIniciando As Boolean
  Private pblnCambiosBuscador As Boolean = False
  ''' <summary>
  ''' Re-entrancy guard for ModificarControl: if formatting ProductCodeBox raises the handler again,
  ''' the nested call returns at once.
  ''' </summary>
  Private pblnValidando As Boolean = False
  ''' <summary>
  ''' Document index passed to CustomerSelector.Iniciar and to each SeleccionGeneral call.
  ''' </summary>
  Private psngIndiceDocumento As Long
  Private pcelEmpresa As celEmpresa
  Private pctlImportes As ocxMostrarMoneda
  ''' <summary>
  ''' Margin percentage parsed from ProductCodeBox by CalcularSubTotal and saved by SaveLines into
  ''' the header row.
  ''' </summary>
  Private pdblPorcentajeMargen As Decimal = 0
  Private pblnYaEstaEnLasPrimerasInstrucciones As Boolean
  ''' <summary>
  ''' This field and plngIndiceServicioNumeroSerie come from LoadWindow and are copied into the
  ''' celPartida of each newly selected product (Seleccionados, Tipo 1).
  ''' </summary>
  Private plngIndiceCliente_Credito As Long
  Private plngIndiceServicioNumeroSerie As Long
  ''' <summary>
  ''' Origin type set by LoadWindow; most methods branch on it to choose columns, panels, costing
  ''' and saved fields, so it must be set before the grid is built or filled.
  ''' </summary>
  Private pdcOrigen As dcTipoObjeto
  ''' <summary>
  ''' Set through EliminarVisible; RemoveButton is visible only when this flag and the editing flag
  ''' are both True.
  ''' </summary>
  Private pblnHabilitarEliminar As Boolean = False
#End Region

  ''' <summary>
  ''' Set at the end of the first LoadWindow; later LoadWindow calls only refresh the stored
  ''' arguments, and the totals properties return 0 until it is True.
  ''' </summary>
  Public IsInitialized As Boolean = False
  ''' <summary>
  ''' Key of the header record; a value below 1 makes LoadLines treat the record as new, and
  ''' SaveLines replaces it with the key read back from the saved header row.
  ''' </summary>
  Public OrderIndex As Long

  ''' <summary>
  ''' Shadows the base TextChanged so hosts get this control and the current DescriptionBox text;
  ''' raised for text edits, grid edits, deleted lines, option changes and customer changes.
  ''' </summary>
  Public Shadows Event TextChanged As TextChangedHandler
  Public Event ValidationFailed As ValidationFailedHandler
  Public Event EditingChanged As EditingChangedHandler
  ''' <summary>
  ''' Carries the sale price for Facturas, Empresas and Contratos and the plain subtotal for
  ''' CuentasPorCobrar; CalcularSubTotal never raises it for FacturasGlobales.
  ''' </summary>
  Public Event TotalsChanged As TotalsChangedHandler
  Public Event ActionRequested As ActionRequestedHandler

  Public Sub New()
    ' Turns on double-buffered user painting before the designer controls are created, so the
    ' grid-heavy control redraws without flicker.
    Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
    Me.UpdateStyles()

    InitializeComponent()
  End Sub

  ''' <summary>
  ''' Stores all arguments on every call, but builds the layout and binds handlers only on the first
  ''' call.
  ''' </summary>
  Public Sub LoadWindow(ByVal IndiceDocumento As Long, ByVal celEmpre As celEmpresa, ByVal ctlImportes As ocxMostrarMoneda, ByVal blnEstaEnPrimerasIntrucciones As Boolean, ByVal IndiceClienteCredito As Long, ByVal IndiceServicioNumeroSerie As Long, ByVal Origen As dcTipoObjeto)
    ' Stays True through setup so ModificarControl ignores the text changes caused by clearing and
    ' filling the controls.
    pblnIniciando = True
    psngIndiceDocumento = IndiceDocumento
    pcelEmpresa = celEmpre
    plngIndiceCliente_Credito = IndiceClienteCredito
    plngIndiceServicioNumeroSerie = IndiceServicioNumeroSerie
    pdcOrigen = Origen
    pctlImportes = ctlImportes
    pblnYaEstaEnLasPrimerasInstrucciones = blnEstaEnPrimerasIntrucciones

    ' Column and panel setup runs once; a later call with another Origen updates pdcOrigen, but
    ' the columns built for the first origin stay in place.
    If Not IsInitialized Then
      DoubleBuffered = True
      SuspendLayout()

      'cargamos las opciones del menu
      pcolCampos = New Collection
      ' Loads this window's options into pcolCampos, which LeaveControl and ReleaseWindow rely on
      ' afterwards.
      AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, pcolCampos, True, Nothing)

      'Esto es para iniciar los controles
      AppGlobals.Functions.LimpiarVentana(Me)

      ResumeLayout()

      ' Cleared before the grid and totals are built; handlers are bound only at the end, so this
      ' setup reaches none of the control handlers.
      pblnIniciando = False
      CargarCamposDesglose()
      CargarOpcionesOrigen()
      ' Must follow CargarOpcionesOrigen, because CalcularSubTotal writes into the TotalsPanel
      ' fields that method creates; here it shows zero totals.
      CalcularSubTotal()
      IsInitialized = True

      'eventos para los controles
      AppGlobals.Functions.EnlazarEventosVentana(Me, AddressOf EnterControl, AddressOf LeaveControl, AddressOf ModificarControl, Nothing)
    End If
    pblnIniciando = False
  End Sub

  ''' <summary>
  ''' Builds the grid columns and hides panels according to pdcOrigen, then prepares
  ''' CustomerSelector; the column keys added here are the keys that the load, save and event code
  ''' read and write.
  ''' </summary>
  Private Sub CargarCamposDesglose()
    Dim celTipoObj As dcTipoObjeto

    With LineGrid

      ' Initialises the grid once; Iniciar is skipped if the grid reports it is already loaded.
      If Not .Cargado Then
        .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
      End If

      'Contenido
      If .TotalColumnas = 0 Then
        ' Columns are added only to an empty grid, with drawing paused until the last column is in
        ' place, so a repeat call cannot add duplicates.
        .Dibujar = False

        ' Product column: a read cell, 150 wide, up to 50 characters; LineGrid_BotonAplicado opens
        ' product selection from it, and it is the only column usable on a line that has no
        ' celPartida yet.
        .AgregarColumna(StringDecoder.GetString(-943692747), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 1, String.Empty), 150, Captura.celTipoCampo.TexTBox, Captura.celEditable.CeldaLectura, 50, HorizontalAlignment.Left, Captura.celOpcional.Mostrar, 0)

        celTipoObj = pdcOrigen
        Select Case celTipoObj
          ' Description column: not editable for Facturas, Empresas, Contratos and
          ' FacturasGlobales, but free text up to 255 characters for CuentasPorCobrar.
          Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos, dcTipoObjeto.FacturasGlobales
            .AgregarColumna(StringDecoder.GetString(-943661157), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 2, String.Empty), 260, Captura.celTipoCampo.TexTBox, Captura.celEditable.CeldaNoEditable, 0, HorizontalAlignment.Left, Captura.celOpcional.Mostrar, 0)
          Case dcTipoObjeto.CuentasPorCobrar
            .AgregarColumna(StringDecoder.GetString(-943661157), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 2, String.Empty), 260, Captura.celTipoCampo.TexTBox, Captura.celEditable.CeldaTextoLibre, 255, HorizontalAlignment.Left, Captura.celOpcional.Mostrar, 0)
        End Select

        ' Unit column, a centred read cell; LineGrid_BotonAplicado opens unit-of-measure selection
        ' from it.
        .AgregarColumna(StringDecoder.GetString(-943661138), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 6, String.Empty), 80, Captura.celTipoCampo.TexTBox, Captura.celEditable.CeldaLectura, 0, HorizontalAlignment.Center, Captura.celOpcional.Mostrar, 0)
        celTipoObj = pdcOrigen

        Select Case celTipoObj
          ' Warehouse column for every origin except FacturasGlobales; it is filled only for
          ' products of type Almacenes.
          Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos, dcTipoObjeto.CuentasPorCobrar
            .AgregarColumna(StringDecoder.GetString(-943669230), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 8, String.Empty), 80, Captura.celTipoCampo.TexTBox, Captura.celEditable.CeldaNoEditable, 0, HorizontalAlignment.Center, Captura.celOpcional.Mostrar, 0)
        End Select

        ' Editable numeric column formatted with the company's DecimalCantidades; edits to it
        ' trigger RecalculateLineCost and CalcularSubTotal in LineGrid_CampoAplicado.
        .AgregarColumna(StringDecoder.GetString(-943707827), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 3, String.Empty), 100, Captura.celTipoCampo.Numerico, Captura.celEditable.CeldaTextoLibre, pcelEmpresa.DecimalCantidades, HorizontalAlignment.Right, Captura.celOpcional.Noaplica, 0)

        celTipoObj = pdcOrigen
        Select Case celTipoObj
          ' Facturas, Empresas and Contratos get the cost column with 6 decimals and the Ocultar
          ' option; CuentasPorCobrar instead gets a price column and its warehouse column is
          ' switched to CeldaEditableSinObjeto.
          Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos
            .AgregarColumna(StringDecoder.GetString(-943681066), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 4, String.Empty), 100, Captura.celTipoCampo.Numerico, Captura.celEditable.CeldaTextoLibre, 6, HorizontalAlignment.Right, Captura.celOpcional.Ocultar, 0)
          Case dcTipoObjeto.CuentasPorCobrar
            .ColumnaEditable(StringDecoder.GetString(-943669230)) = Captura.celEditable.CeldaEditableSinObjeto
            .AgregarColumna(StringDecoder.GetString(-943706536), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 9, String.Empty), 100, Captura.celTipoCampo.Numerico, Captura.celEditable.CeldaTextoLibre, 6, HorizontalAlignment.Right, Captura.celOpcional.Mostar0, 0)
        End Select

        celTipoObj = pdcOrigen
        Select Case celTipoObj
          ' All origins except FacturasGlobales get a non-editable amount column using
          ' DecimalImportesVenta decimals; FacturasGlobales instead makes the DecimalCantidades
          ' column CeldaEditableSinObjeto.
          Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos, dcTipoObjeto.CuentasPorCobrar
            .AgregarColumna(StringDecoder.GetString(-943706549), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 5, String.Empty), 100, Captura.celTipoCampo.Numerico, Captura.celEditable.CeldaNoEditable, pcelEmpresa.DecimalImportesVenta, HorizontalAlignment.Right, Captura.celOpcional.Mostrar, 0)
          Case dcTipoObjeto.FacturasGlobales
            .ColumnaEditable(StringDecoder.GetString(-943707827)) = Captura.celEditable.CeldaEditableSinObjeto
        End Select

        .Dibujar = True
      End If

    End With

    celTipoObj = pdcOrigen
    ' Contratos hides the details panel and NoInterestCheck, CuentasPorCobrar hides details and
    ' the product row, and FacturasGlobales hides footer, details and product row.
    Select Case celTipoObj
      Case dcTipoObjeto.Contratos
        DetailsPanel.Hide()
        NoInterestCheck.Hide()
      Case dcTipoObjeto.CuentasPorCobrar, dcTipoObjeto.Contratos
        DetailsPanel.Hide()
        ProductRowPanel.Hide()
      Case dcTipoObjeto.FacturasGlobales
        FooterPanel.Hide()
        DetailsPanel.Hide()
        ProductRowPanel.Hide()
    End Select

    ' Binds the customer picker to the document index and the Clientes object type, with the
    ' address display on and the other two options off; LoadLines later sets its customer and
    ' address directly.
    CustomerSelector.Iniciar(AppGlobals.Connection, My.Application.Info, psngIndiceDocumento, dcTipoObjeto.Clientes, True, False)

    CustomerSelector.MostrarRazonSocial = False
    CustomerSelector.MostrarDireccion = True
    CustomerSelector.MostrarSeleccionCliente = False
  End Sub

  ''' <summary>
  ''' Builds the totals area: three label pairs for Facturas, Empresas and Contratos (the keys
  ''' CalcularSubTotal fills with subtotal, margin and sale price), one pair for CuentasPorCobrar
  ''' (subtotal), and none for FacturasGlobales.
  ''' </summary>
  Private Sub CargarOpcionesOrigen()
    ' FacturasGlobales returns before FitHeaderPanel as well; its footer is already hidden by
    ' CargarCamposDesglose.
    If pdcOrigen = dcTipoObjeto.FacturasGlobales Then Exit Sub
    Dim pnl As Control
    Select Case pdcOrigen
      Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos
        FooterPanel.Size = New Size(110, 110)
        ' The table is created inside TotalsPanel with room for three rows; the local reference is
        ' dropped once the pairs are added.
        pnl = AppGlobals.CreateTwoColumnTable(TotalsPanel, 3)
        AppGlobals.AddLabelPair(pnl, StringDecoder.GetString(-943706549), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943603826), 1, String.Empty))
        AppGlobals.AddLabelPair(pnl, StringDecoder.GetString(-943563680), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943603826), 2, String.Empty))
        AppGlobals.AddLabelPair(pnl, StringDecoder.GetString(-943512443), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943653910), 3, String.Empty))
        pnl = Nothing
      Case dcTipoObjeto.CuentasPorCobrar
        FooterPanel.Size = New Size(110, 110)
        pnl = AppGlobals.CreateTwoColumnTable(TotalsPanel, 1)
        AppGlobals.AddLabelPair(pnl, StringDecoder.GetString(-943706549), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943603826), 7, String.Empty))
        pnl = Nothing
    End Select

    ' Resizes TotalsPanel to fit whatever pairs were added for the origin.
    AppGlobals.FitHeaderPanel(TotalsPanel)
  End Sub

#Region "Propiedades"

  ''' <summary>
  ''' This and the next two properties return 0 before initialization, and afterwards the values
  ''' from the last CalcularSubTotal; for FacturasGlobales they stay 0 because that method exits
  ''' early.
  ''' </summary>
  Public ReadOnly Property ValorSubTotal() As Decimal
    Get
      If Not IsInitialized Then Return 0
      Return pdblSubTotal
    End Get
  End Property

  Public ReadOnly Property ValorMargen() As Decimal
    Get
      If Not IsInitialized Then Return 0
      Return pdblMargen
    End Get
  End Property

  Public ReadOnly Property ValorPrecioVenta() As Decimal
    Get
      If Not IsInitialized Then Return 0
      Return pdblPrecioVenta
    End Get
  End Property

  ''' <summary>
  ''' Reads the check box directly, so it returns its state even for Contratos, where the box is
  ''' hidden.
  ''' </summary>
  Public ReadOnly Property EsNoInteres() As Boolean
    Get
      Return NoInterestCheck.Checked
    End Get
  End Property

  ''' <summary>
  ''' Screen key used by CargarOpcionesVentana and by every MensajePantallaReferencia lookup in this
  ''' control.
  ''' </summary>
  Public ReadOnly Property Nombre() As String
    Get
      Return StringDecoder.GetString(-943511594)
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Undoes LoadWindow: unbinds the handlers first so no event fires on disposed fields, then
  ''' disposes the field descriptors.
  ''' </summary>
  Public Sub ReleaseWindow()
    AppGlobals.Functions.DesenlazarEventosVentana(Me, AddressOf EnterControl, AddressOf LeaveControl, AddressOf ModificarControl, Nothing)
    If pcolCampos Is Nothing = False Then
      ' Collection indexes start at 1, so Count is the last item; the loop disposes and removes
      ' from the end until the collection is empty.
      Do While pcolCampos.Count > 0
        DirectCast(pcolCampos.Item(pcolCampos.Count), celCampo).Dispose()
        pcolCampos.Remove(pcolCampos.Count)
      Loop
      pcolCampos.Clear()
      ' Setting the field to Nothing makes a second call skip the loop.
      pcolCampos = Nothing
    End If
  End Sub

  ''' <summary>
  ''' Read-only boxes get the caret at the start with nothing selected; editable boxes get their
  ''' whole text selected so typing replaces it.
  ''' </summary>
  Private Sub EnterControl(ByVal sender As Object, ByVal e As EventArgs)
    Dim txtBox As TextBox = CType(sender, TextBox)
    If txtBox.ReadOnly = True Then
      txtBox.Select(0, 0)
    Else
      txtBox.SelectAll()
    End If
  End Sub

  Private Sub LeaveControl(ByVal sender As Object, ByVal e As EventArgs)
    Dim ctl As Control = CType(sender, Control)

    ' Controls without a Tag are not tracked in pcolCampos and get no leave handling.
    If ctl.Tag Is Nothing Then Exit Sub

    ' A control whose name contains the decoded text has its background reset to white; otherwise
    ' tags containing the other marker are validated.
    If ctl.Name.Contains(StringDecoder.GetString(-943412002)) = True Then
      ctl.BackColor = Color.White
    ElseIf CType(ctl.Tag, String).Contains(StringDecoder.GetString(-943681951)) = True Then
      Try
        ' The Tag is the key into pcolCampos; a missing key throws and is swallowed by the empty
        ' Catch, leaving the colour unchanged.
        Dim fld As celCampo = CType(pcolCampos.Item(ctl.Tag), celCampo)
        Dim vld As ValidacionCampo = AppGlobals.Connection.ValidarCampo(fld, ctl, True, False)
        ' Only a failed validation changes the colour; a valid value leaves the current background
        ' as it is.
        If vld.Valido = False Then
          ctl.BackColor = AppGlobals.ColorPalette.CampoRequerido(False)
        End If

        Dim msg As String = vld.MensajeError

      Catch
      End Try
    End If
  End Sub

  Private Sub ModificarControl(ByVal sender As Object, ByVal e As EventArgs)
    Dim txtBox As TextBox = CType(sender, TextBox)
    ' Ignores changes while validating, during setup, before initialization, on read-only boxes
    ' and on untagged boxes.
    If pblnValidando Or txtBox.ReadOnly Or pblnIniciando Or Not IsInitialized Or txtBox.Tag Is Nothing Then Exit Sub

    ' Hosts are told of every accepted edit, with the current DescriptionBox text.
    RaiseEvent TextChanged(Me, DescriptionBox.Text)

    pblnCambiosBuscador = True

    pblnValidando = True

    ' Only the box with the matching name triggers formatting of ProductCodeBox and starts
    ' RefreshTimer, so CalcularSubTotal runs on the next tick and re-reads the margin percentage
    ' rather than running on every keystroke.
    If txtBox.Name = StringDecoder.GetString(-943412101) Then
      AppGlobals.Functions.FormatoTexto(ProductCodeBox, tvTipoCampo.tvCodigo, 6, False)
      RefreshTimer.Start()
    End If
    pblnValidando = False
  End Sub

  ''' <summary>
  ''' se llama antes de mostrar el formulario
  ''' </summary>
  Public Sub LoadLines(ByVal IndicePadre As Long, ByVal Indice As Long, ByVal IndiceCliente As Long, ByVal IndiceDireccion As Long)
    ' Indice is the header key, IndicePadre filters the lines, and the customer and address
    ' indexes go straight to CustomerSelector.
    OrderIndex = Indice
    plngIndiceCliente = IndicePadre
    CustomerSelector.IndiceCliente = IndiceCliente
    CustomerSelector.IndiceDireccion = IndiceDireccion

    ' A new record loads nothing; the grid is left as it is and unlocked for editing.
    If OrderIndex < 1 Then
      SetEditingState(True)
    Else
      ' Selects the stored lines of this parent and header; lines appear in the order the query
      ' returns them.
      Dim SQLStr As String = StringDecoder.GetString(-943411355) & plngIndiceCliente & StringDecoder.GetString(-943411295) & OrderIndex
      Dim celTipoObj As dcTipoObjeto
      Dim celPrec As celPartida
      Dim lin As Captura.capLinea
      Using dtSeleccion As DataTable = AppGlobals.Connection.Consultar(SQLStr, True)
        ' Drawing stays off while the grid is cleared and refilled, and is turned back on after
        ' the last row.
        LineGrid.Dibujar = False
        LineGrid.BorrarLineas(False)
        For Each rowSel As DataRow In dtSeleccion.Rows
          ' The line ID is the row's key; SaveLines later matches grid lines to database rows by
          ' this ID.
          lin = LineGrid.AgregarLinea(CLng(rowSel(StringDecoder.GetString(-943717056))), False, Nothing, False, 0)
          With lin
            ' Each loaded line gets a fresh celPartida rebuilt from the stored row.
            .Objeto = New celPartida
            celPrec = CType(.Objeto, celPartida)
            With celPrec
              .IndiceProducto_FactorUnidad = CLng(rowSel(StringDecoder.GetString(-943700982)))
              .IndiceTipoUnidad = CLng(rowSel(StringDecoder.GetString(-943662848)))
              .CantidadUnidades = CDec(rowSel(StringDecoder.GetString(-943714849)))
              .IndiceMonedaPrecio = CLng(rowSel(StringDecoder.GetString(-943689321)))
              .TipoCambioPrecio = CDec(rowSel(StringDecoder.GetString(-943716319)))
              .IndiceProducto = CLng(rowSel(StringDecoder.GetString(-943716875)))
              .IndiceGrupoCompatible = CLng(rowSel(StringDecoder.GetString(-943699609)))

              celTipoObj = pdcOrigen
              ' FacturasGlobales lines ignore the stored product type and are always treated as
              ' Almacenes.
              Select Case celTipoObj
                Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos, dcTipoObjeto.CuentasPorCobrar
                  .TipoProducto = CInt(rowSel(StringDecoder.GetString(-943718184)))
                Case dcTipoObjeto.FacturasGlobales
                  .TipoProducto = dcTipoObjeto.Almacenes
              End Select

              .IndiceFactorUnidad = CLng(rowSel(StringDecoder.GetString(-943717558)))
              .IndiceAlmacen = CLng(rowSel(StringDecoder.GetString(-943714588)))
              .ManejaNumeroSerie = CByte(rowSel(StringDecoder.GetString(-943704795)))
              .ManejaPedimento = CByte(rowSel(StringDecoder.GetString(-943704769)))
              .ManejaLote = CByte(rowSel(StringDecoder.GetString(-943715924)))
              .IndiceCondicionContrato = CLng(rowSel(StringDecoder.GetString(-943499799)))
              .IndiceServicioNumeroSerie = CLng(rowSel(StringDecoder.GetString(-943522518)))
              .TipoContador = CLng(rowSel(StringDecoder.GetString(-943499805)))
              .Volumen = CDec(rowSel(StringDecoder.GetString(-943687693)))
            End With

            .Valor(StringDecoder.GetString(-943692747)) = rowSel(StringDecoder.GetString(-943706937))
            .Valor(StringDecoder.GetString(-943661157)) = rowSel(StringDecoder.GetString(-943716328))
            .Valor(StringDecoder.GetString(-943661138)) = rowSel(StringDecoder.GetString(-943704759))
            .Valor(StringDecoder.GetString(-943707827)) = rowSel(StringDecoder.GetString(-943717442))

            ' Puts -1 on the unit cell, the same marker Seleccionados puts there when a product
            ' brings its own unit.
            .Adicional(StringDecoder.GetString(-943661138)) = -1

            ' Loaded lines cannot change their product or unit; only the remaining editable
            ' columns stay open.
            .CeldaEditable(StringDecoder.GetString(-943692747)) = Captura.celEditable.CeldaNoEditable
            .CeldaEditable(StringDecoder.GetString(-943661138)) = Captura.celEditable.CeldaNoEditable

            celTipoObj = pdcOrigen
            Select Case celTipoObj
              Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos, dcTipoObjeto.CuentasPorCobrar
                ' A warehouse code is looked up only for products of type Almacenes, and that cell
                ' becomes read-only; other types get an empty warehouse cell.
                If celPrec.TipoProducto = dcTipoObjeto.Almacenes Then
                  .Valor(StringDecoder.GetString(-943669230)) = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, CLng(rowSel(StringDecoder.GetString(-943714588))), String.Empty)
                  .Adicional(StringDecoder.GetString(-943669230)) = -1
                  .CeldaEditable(StringDecoder.GetString(-943669230)) = Captura.celEditable.CeldaLectura
                Else
                  .Valor(StringDecoder.GetString(-943669230)) = String.Empty
                End If
                ' The stored line amount is loaded as is, so CalcularSubTotal can sum it without
                ' recalculating the line.
                .Valor(StringDecoder.GetString(-943605289)) = rowSel(StringDecoder.GetString(-943714825))
            End Select

            celTipoObj = pdcOrigen
            Select Case celTipoObj
              Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos
                ' The same stored field fills the cost column for Facturas, Empresas and Contratos
                ' or the price column for CuentasPorCobrar; SaveLines writes it back from the same
                ' column.
                .Valor(StringDecoder.GetString(-943681066)) = rowSel(StringDecoder.GetString(-943714819))
              Case dcTipoObjeto.CuentasPorCobrar
                .Valor(StringDecoder.GetString(-943706536)) = rowSel(StringDecoder.GetString(-943714819))
            End Select

            ' One extra query per line reads UnidadEntera for the product; if no product row is
            ' found, the flag keeps its default.
            Using dtProductos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943411277) & CStr(celPrec.IndiceProducto), True)
              If dtProductos.Rows.Count > 0 Then
                Dim row As DataRow = dtProductos.Rows(0)
                celPrec.UnidadEntera = CByte(row(StringDecoder.GetString(-943604760)))
                row = Nothing
              End If
            End Using
          End With
        Next

        LineGrid.Dibujar = True

        ' Totals are rebuilt only after all lines are loaded.
        CalcularSubTotal()
      End Using
    End If

    ' Runs for both new and existing records so the customer controls follow ShowCustomerCheck.
    MostrarCliente()
  End Sub

  ''' <summary>
  ''' Editando=True unlocks the window and the grid; RemoveButton needs both editing and
  ''' EliminarVisible to be shown.
  ''' </summary>
  Public Sub SetEditingState(ByVal Editando As Boolean)
    pblnCargando = Editando
    AppGlobals.Functions.BloquearVentana(Me, Not Editando)

    RemoveButton.Visible = Editando And pblnHabilitarEliminar
    LineGrid.Bloqueado(True) = Not Editando
    CustomerSelector.MostrarGuardar(Editando, Editando)
  End Sub

  Public Function ValidateBeforeSave() As Boolean
    ' AllLinesValid leaves the grid locked, so each failure path unlocks it again for the user to
    ' correct.
    If AllLinesValid(LineGrid) = False Then
      LineGrid.Bloqueado(True) = False
      RaiseEvent ValidationFailed(Me)
      Return False
    Else
      Select Case pdcOrigen
        ' Every origin except CuentasPorCobrar must have at least one line; the message and the
        ' ValidationFailed event follow the same path as an invalid line.
        Case dcTipoObjeto.Empresas, dcTipoObjeto.Facturas, dcTipoObjeto.Contratos, dcTipoObjeto.FacturasGlobales
          If LineGrid.TotalLineas = 0 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 5, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            LineGrid.Bloqueado(True) = False
            RaiseEvent ValidationFailed(Me)
            Return False
          End If
      End Select

    End If

    Return True
  End Function

  ''' <summary>
  ''' Saves the header first and then each line; the header's key has to be read back into
  ''' OrderIndex before the line query and the observations can use it.
  ''' </summary>
  Public Sub SaveLines(ByVal IndicePadre As Long, ByVal IndiceGrupo As Long)
    plngIndiceCliente = IndicePadre

    Dim row As DataRow
    Dim lin As Captura.capLinea
    Dim celSels As celPartida

    ' Fetches the header by OrderIndex; when none exists, a new row gets default values and the
    ' parent index.
    Using dtSeleccion As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943411703) & OrderIndex, StringDecoder.GetString(-943681577), True, True)
      If dtSeleccion.Rows.Count = 0 Then
        row = dtSeleccion.NewRow
        dtSeleccion.Rows.Add(row)
        AppGlobals.Connection.ValoresPredeterminados(dtSeleccion, row)
        row(StringDecoder.GetString(-943717296)) = plngIndiceCliente
      Else
        row = dtSeleccion.Rows(0)
      End If

      row(StringDecoder.GetString(-943716328)) = AppGlobals.Functions.FormatoValor(DescriptionBox, tvTipoCampo.tvTexto, 0)
      ' Percentages and amounts are rounded to six decimals; for example a margin of 12.3456789 is
      ' stored as 12.345679.
      row(StringDecoder.GetString(-943714819)) = Decimal.Round(pdblPorcentajeMargen, 6)
      row(StringDecoder.GetString(-943714825)) = Decimal.Round(pdblSubTotal, 6)
      row(StringDecoder.GetString(-943715327)) = Decimal.Round(pdblPrecioVenta, 6)
      ' Check boxes are stored as 1 or 0 bytes.
      row(StringDecoder.GetString(-943694197)) = CByte(IIf(ShowCustomerCheck.Checked, 1, 0))
      row(StringDecoder.GetString(-943715301)) = CByte(IIf(DiscountCheck.Checked, 1, 0))
      row(StringDecoder.GetString(-943658020)) = CByte(IIf(NoInterestCheck.Checked, 1, 0))
      row(StringDecoder.GetString(-943640417)) = CustomerSelector.IndiceDireccion

      ' First Guardar(False), then the key is read and the observations saved against it, then the
      ' final Guardar(True).
      AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), False)
      OrderIndex = CLng(row(StringDecoder.GetString(-943717056)))
      AppGlobals.Connection.GuardarObservaciones(dcTipoObjeto.Desglose, OrderIndex, CStr(AppGlobals.Functions.FormatoValor(NotesBox, tvTipoCampo.tvTexto, 0)))
      row = Nothing
      AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
    End Using

    ' Loads every existing line row of this parent and header so each grid line can be matched to
    ' its row by ID.
    Using dtSeleccion As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943411355) & plngIndiceCliente & StringDecoder.GetString(-943411295) & OrderIndex, StringDecoder.GetString(-943681577), True, True)

      For Each lin In LineGrid.Lineas
        ' Lines added through LineaCompleta carry ID 0 until the key is read back after their
        ' first save.
        Dim rows() As DataRow = dtSeleccion.Select(StringDecoder.GetString(-943692633) & lin.ID)
        celSels = CType(lin.Objeto, celPartida)
        ' A new row gets defaults and the fields that identify the product once; an existing row
        ' only receives the fields written after this block.
        If rows.Length = 0 Then
          row = dtSeleccion.NewRow
          dtSeleccion.Rows.Add(row)
          AppGlobals.Connection.ValoresPredeterminados(dtSeleccion, row)

          row(StringDecoder.GetString(-943700982)) = celSels.IndiceProducto_FactorUnidad
          row(StringDecoder.GetString(-943662848)) = celSels.IndiceTipoUnidad

          row(StringDecoder.GetString(-943689321)) = celSels.IndiceMonedaPrecio
          row(StringDecoder.GetString(-943716319)) = celSels.TipoCambioPrecio

          row(StringDecoder.GetString(-943717296)) = plngIndiceCliente

          row(StringDecoder.GetString(-943716875)) = celSels.IndiceProducto

          Select Case pdcOrigen
            Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos, dcTipoObjeto.CuentasPorCobrar
              row(StringDecoder.GetString(-943699609)) = celSels.IndiceGrupoCompatible
              row(StringDecoder.GetString(-943718184)) = celSels.TipoProducto
            Case dcTipoObjeto.FacturasGlobales
              ' FacturasGlobales lines take their group from the IndiceGrupo argument and store
              ' FacturasGlobales as the product type.
              row(StringDecoder.GetString(-943699609)) = IndiceGrupo
              row(StringDecoder.GetString(-943718184)) = dcTipoObjeto.FacturasGlobales
          End Select
          row(StringDecoder.GetString(-943717558)) = celSels.IndiceFactorUnidad

          ' New rows get 1 in the same field the header uses for DiscountCheck.
          row(StringDecoder.GetString(-943715301)) = 1

          row(StringDecoder.GetString(-943706937)) = lin.Valor(StringDecoder.GetString(-943692747))
          row(StringDecoder.GetString(-943716328)) = lin.Valor(StringDecoder.GetString(-943661157))

          row(StringDecoder.GetString(-943699599)) = OrderIndex
          row(StringDecoder.GetString(-943704795)) = celSels.ManejaNumeroSerie
          row(StringDecoder.GetString(-943704769)) = celSels.ManejaPedimento
          row(StringDecoder.GetString(-943715924)) = celSels.ManejaLote

          row(StringDecoder.GetString(-943499799)) = celSels.IndiceCondicionContrato
          row(StringDecoder.GetString(-943522518)) = celSels.IndiceServicioNumeroSerie
          row(StringDecoder.GetString(-943499805)) = celSels.TipoContador
          row(StringDecoder.GetString(-943687693)) = celSels.Volumen

        Else
          row = rows(0)

        End If

        ' CuentasPorCobrar lines get the value 3 in this field on every save, for new and existing
        ' rows alike.
        If pdcOrigen = dcTipoObjeto.CuentasPorCobrar Then
          row(StringDecoder.GetString(-943694233)) = 3
        End If

        ' Quantity, units, unit and cost or price are refreshed on every save, so edits made to
        ' loaded lines are kept.
        row(StringDecoder.GetString(-943714849)) = celSels.CantidadUnidades
        row(StringDecoder.GetString(-943717442)) = Decimal.Round(CDec(lin.Valor(StringDecoder.GetString(-943707827))), 6)
        row(StringDecoder.GetString(-943704759)) = lin.Valor(StringDecoder.GetString(-943661138))

        Select Case pdcOrigen
          Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos
            row(StringDecoder.GetString(-943714819)) = lin.Valor(StringDecoder.GetString(-943681066))
          Case dcTipoObjeto.CuentasPorCobrar
            row(StringDecoder.GetString(-943714819)) = lin.Valor(StringDecoder.GetString(-943706536))
        End Select

        Select Case pdcOrigen
          Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos, dcTipoObjeto.CuentasPorCobrar
            ' The line amount goes into both amount fields unchanged; the header margin is not
            ' spread across lines.
            row(StringDecoder.GetString(-943714825)) = lin.Valor(StringDecoder.GetString(-943605289))
            row(StringDecoder.GetString(-943715327)) = lin.Valor(StringDecoder.GetString(-943605289))
        End Select

        row(StringDecoder.GetString(-943714588)) = celSels.IndiceAlmacen
        row(StringDecoder.GetString(-943694197)) = CByte(IIf(ShowCustomerCheck.Checked, 1, 0))

        row(StringDecoder.GetString(-943640417)) = CustomerSelector.IndiceDireccion

        ' Each line is saved on its own and its key read back into lin.ID, so the next save finds
        ' the row instead of adding a second one.
        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), False)
        lin.ID = CLng(row(StringDecoder.GetString(-943717056)))
        row = Nothing
      Next

      AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
      ' After the final save, the grid, the table and the key column are handed to
      ' ProcesarEliminados.
      AppGlobals.Connection.ProcesarEliminados(LineGrid, dtSeleccion, StringDecoder.GetString(-943659605), StringDecoder.GetString(-943717056))
    End Using
  End Sub

  ''' <summary>
  ''' Opens product selection (selection type 1) for DescriptionBox.Tag as the current value; the
  ''' result returns through Seleccionados.
  ''' </summary>
  Private Sub EjecutarAccion(ByVal Accion As String)
    Select Case Accion
      Case StringDecoder.GetString(-943411668)
        Dim blnCancelar As Boolean = False
        AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Productos, psngIndiceDocumento, 0, CLng(DescriptionBox.Tag), AddressOf Seleccionados, True, 1, String.Empty, Nothing, 0, blnCancelar, String.Empty, String.Empty, Me.FindForm(), Nothing, False)
    End Select
  End Sub

  Private Sub GeneralHabilitado(ByVal Habilitado As Boolean)
    If Me.IsDisposed Then Exit Sub
    ' The form that holds this control must be a Fenleza.frmDatos, or this cast fails.
    CType(Me.FindForm(), Fenleza.frmDatos).GeneralHabilitado(Habilitado)
  End Sub

  ''' <summary>
  ''' Callback for SeleccionGeneral: Indice is the grid line and Tipo is the number passed by the
  ''' caller (1 product, 2 unit, 4 warehouse); Valores(1) holds the chosen record.
  ''' </summary>
  Private Sub Seleccionados(ByVal Indice As Long, ByVal Tipo As Integer, ByVal Valores As Collection, ByRef Cancelar As Boolean)
    Dim row As DataRow
    Dim celPrec As celPartida
    Dim lin As Captura.capLinea
    Dim celVal As celValores = CType(Valores(1), celValores)
    Dim strGrupos As String
    Dim celSel As celPartida
    Dim linOtra As Captura.capLinea
    Dim rowSel As DataRow
    Dim strCodigoAlmacen As String
    Dim strSerie As String
    Dim lngGrupo As Long

    lin = CType(LineGrid.Lineas(CInt(Indice)), Captura.capLinea)
    Select Case Tipo
      Case 1
        ' The previous line object is kept so a rejected product can be put back with Cancelar
        ' set.
        Dim celAnterior As celPartida = CType(lin.Objeto, celPartida)
        lin.Objeto = New celPartida
        celPrec = CType(lin.Objeto, celPartida)
        ' Reads the chosen product; the first row is used, and an empty result would make Rows(0)
        ' throw.
        Using dtProducto As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943411660) & CStr(116) & StringDecoder.GetString(-943660751) & CStr(celVal.Indice), True)
          row = dtProducto.Rows(0)
          With celPrec
            .IndiceProducto_FactorUnidad = CLng(row(StringDecoder.GetString(-943662401)))
            .IndiceTipoUnidad = CLng(row(StringDecoder.GetString(-943662383)))
            .TipoProducto = CInt(row(StringDecoder.GetString(-943673052)))
            .CantidadUnidades = CDec(row(StringDecoder.GetString(-943662943)))
            .IndiceMonedaPrecio = CLng(row(StringDecoder.GetString(-943509954)))
            .TipoCambioPrecio = CDec(row(StringDecoder.GetString(-943600198)))
            .IndiceMovimientoOrigen = 0
            .IndiceDocumentoOrigen = 0
            .MetodoCosteo = CByte(row(StringDecoder.GetString(-943715327)))
            .ManejaNumeroSerie = CByte(row(StringDecoder.GetString(-943660643)))
            .ManejaPedimento = CByte(row(StringDecoder.GetString(-943660625)))
            .ManejaLote = CByte(row(StringDecoder.GetString(-943660619)))
            .IndiceProducto = CLng(row(StringDecoder.GetString(-943667967)))

            ' A null group makes the product its own group; for FacturasGlobales a product must be
            ' its own group (index 40 with group 40 is accepted, with group 12 rejected with a
            ' message).
            If row.IsNull(StringDecoder.GetString(-943660715)) Then
              .IndiceGrupoCompatible = CLng(row(StringDecoder.GetString(-943667967)))
            ElseIf pdcOrigen <> dcTipoObjeto.FacturasGlobales OrElse CLng(row(StringDecoder.GetString(-943667967))) = CLng(row(StringDecoder.GetString(-943660715))) Then
              .IndiceGrupoCompatible = CLng(row(StringDecoder.GetString(-943660715)))
            Else
              MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 6, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
              lin.Objeto = celAnterior
              Cancelar = True
              Return
            End If
          End With

          ' FacturasGlobales and Contratos reject a product already on another line, silently
          ' restoring the old object.
          Select Case pdcOrigen
            Case dcTipoObjeto.FacturasGlobales, dcTipoObjeto.Contratos
              For Each linOtra In LineGrid.Lineas
                If linOtra.Index <> lin.Index AndAlso CLng(row(StringDecoder.GetString(-943667967))) = CType(linOtra.Objeto, celPartida).IndiceProducto Then
                  lin.Objeto = celAnterior
                  Cancelar = True
                  Return
                End If
              Next
          End Select

          ' These values are filled only after every rejection check has passed.
          celPrec.IndiceFactorUnidad = CLng(row(StringDecoder.GetString(-943662362)))
          celPrec.IndiceCondicionContrato = plngIndiceCliente_Credito
          celPrec.IndiceServicioNumeroSerie = plngIndiceServicioNumeroSerie
          celPrec.UnidadEntera = CByte(row(StringDecoder.GetString(-943660562)))

          lin.CeldaEditable(StringDecoder.GetString(-943692747)) = Captura.celEditable.CeldaNoEditable
          lin.Valor(StringDecoder.GetString(-943692747)) = row(StringDecoder.GetString(-943697091))
          lin.Valor(StringDecoder.GetString(-943661157)) = row(StringDecoder.GetString(-943705571))
          lin.Valor(StringDecoder.GetString(-943661138)) = row(StringDecoder.GetString(-943662815))

          ' A new line's quantity starts at 1 for FacturasGlobales and 0 otherwise, so the amount
          ' of a fresh line is 0 until a quantity is entered.
          If pdcOrigen = dcTipoObjeto.FacturasGlobales Then
            lin.Valor(StringDecoder.GetString(-943707827)) = 1D
          Else
            lin.Valor(StringDecoder.GetString(-943707827)) = 0D
          End If

          ' When the product's flag field is 1, the unit cell is locked.
          If CLng(row(StringDecoder.GetString(-943667948))) = 1 Then
            lin.CeldaEditable(StringDecoder.GetString(-943661138)) = Captura.celEditable.CeldaNoEditable
          End If

          ' A non-null unit value is written again and marked -1, the same marker LoadLines puts
          ' on loaded lines.
          If Not row.IsNull(StringDecoder.GetString(-943662815)) Then
            lin.Valor(StringDecoder.GetString(-943661138)) = row(StringDecoder.GetString(-943662815))
            lin.Adicional(StringDecoder.GetString(-943661138)) = -1
          End If

          Select Case pdcOrigen
            Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos, dcTipoObjeto.CuentasPorCobrar
              ' Only products of type Almacenes get a warehouse; the query counts the warehouses
              ' available to the user's work groups, and with none the warehouse is cleared.
              If celPrec.TipoProducto = dcTipoObjeto.Almacenes Then
                strCodigoAlmacen = String.Empty
                strSerie = String.Empty
                ' The group filter is built from the decoded pieces around each of the current
                ' user's work-group indexes.
                strGrupos = StringDecoder.GetString(-943672130)
                For Each lngGrupo In LicenseManager.CurrentUser.IndicesGrupoTrabajo
                  strGrupos &= StringDecoder.GetString(-943717017) & CStr(lngGrupo)
                Next
                strGrupos &= StringDecoder.GetString(-943695351)

                lin.CeldaEditable(StringDecoder.GetString(-943669230)) = Captura.celEditable.CeldaLectura

                Using dtAlmacen As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943660981) & CStr(celPrec.IndiceAlmacen) & StringDecoder.GetString(-943670263) & CStr(4) & StringDecoder.GetString(-943708889) & CStr(13) & StringDecoder.GetString(-943660922) & CStr(CByte(49)) & StringDecoder.GetString(-943660888) & strGrupos & StringDecoder.GetString(-943660867), True)
                  If CLng(dtAlmacen.Rows(0)(StringDecoder.GetString(-943711212))) > 0 Then
                    ' Picks the product's main warehouse, returning its code and series through
                    ' the last two arguments; the series is copied only if the line has none yet.
                    celPrec.IndiceAlmacen = AppGlobals.Variables.MostrarProducto_AlmacenPrincipal(AppGlobals.Connection, celPrec.IndiceProducto, 0, 0, strCodigoAlmacen, strSerie)
                    If celPrec.Serie.Length = 0 Then
                      celPrec.Serie = strSerie
                    End If
                    lin.Valor(StringDecoder.GetString(-943669230)) = strCodigoAlmacen
                    lin.Adicional(StringDecoder.GetString(-943669230)) = -1
                  Else
                    celPrec.IndiceAlmacen = 0
                    lin.Valor(StringDecoder.GetString(-943669230)) = String.Empty
                    lin.Adicional(StringDecoder.GetString(-943669230)) = 0
                  End If
                End Using
              End If
          End Select

          ' Cost per line is the unit cost for the costing method times CantidadUnidades, computed
          ' only when the field used for PEPS/UEPS is not null.
          Select Case pdcOrigen
            Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos
              If Not row.IsNull(StringDecoder.GetString(-943660557)) Then
                Select Case celPrec.MetodoCosteo
                  Case prMetodoCosteo.CostoEstandar, prMetodoCosteo.Ninguno
                    celPrec.CostoActual = CDec(row(StringDecoder.GetString(-943661051))) * celPrec.CantidadUnidades
                  Case prMetodoCosteo.Promedio, prMetodoCosteo.PromedioPonderado
                    celPrec.CostoActual = CDec(row(StringDecoder.GetString(-943661035))) * celPrec.CantidadUnidades
                  Case prMetodoCosteo.UltimoCosto
                    celPrec.CostoActual = CDec(row(StringDecoder.GetString(-943660999))) * celPrec.CantidadUnidades
                  Case prMetodoCosteo.PEPS, prMetodoCosteo.UEPS
                    celPrec.CostoActual = CDec(row(StringDecoder.GetString(-943660557))) * celPrec.CantidadUnidades
                End Select
                ' A zero cost falls back to the field used for Promedio, and the result is never
                ' left below the CostoEstandar field times the units.
                If celPrec.CostoActual = 0 Then
                  celPrec.CostoActual = CDec(row(StringDecoder.GetString(-943661035))) * celPrec.CantidadUnidades
                End If
                ' For example, UltimoCosto 1.80, CostoEstandar field 2.00 and 12 units give 21.60,
                ' which is then raised to 24.00.
                If celPrec.CostoActual < CDec(row(StringDecoder.GetString(-943661051))) * celPrec.CantidadUnidades Then
                  celPrec.CostoActual = CDec(row(StringDecoder.GetString(-943661051))) * celPrec.CantidadUnidades
                End If
              End If
              lin.Valor(StringDecoder.GetString(-943681066)) = celPrec.CostoActual
            Case dcTipoObjeto.CuentasPorCobrar
              ' CuentasPorCobrar starts with price 0, and every origin except FacturasGlobales
              ' starts the line amount at 0.
              lin.Valor(StringDecoder.GetString(-943706536)) = 0D
          End Select

          Select Case pdcOrigen
            Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos, dcTipoObjeto.CuentasPorCobrar
              lin.Valor(StringDecoder.GetString(-943605289)) = 0D
          End Select
        End Using

      ' Unit change: the line's product cell is locked, the unit text comes from the chosen
      ' record, and quantity and amount are reset to 0.
      Case 2
        Using dtUnidad As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943412437) & CStr(celVal.Indice), True)
          celSel = CType(lin.Objeto, celPartida)
          rowSel = dtUnidad.Rows(0)
          lin.CeldaEditable(StringDecoder.GetString(-943692747)) = Captura.celEditable.CeldaNoEditable
          lin.Valor(StringDecoder.GetString(-943692747)) = rowSel(StringDecoder.GetString(-943697091))
          lin.Valor(StringDecoder.GetString(-943661138)) = celVal.ColN(1)
          lin.Valor(StringDecoder.GetString(-943707827)) = 0D
          Select Case pdcOrigen
            Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos, dcTipoObjeto.CuentasPorCobrar
              ' This uses the new unit's CantidadUnidades, read from the unit row before it is stored below.
              lin.Valor(StringDecoder.GetString(-943681066)) = celSel.CostoActual * CDec(rowSel(StringDecoder.GetString(-943662943)))
              lin.Valor(StringDecoder.GetString(-943605289)) = 0D
          End Select
          ' The unit cell's extra value holds the chosen unit index, which replaces the -1 marker.
          lin.Adicional(StringDecoder.GetString(-943661138)) = celVal.Indice
          celSel.IndiceProducto_FactorUnidad = celVal.Indice
          celSel.CantidadUnidades = CDec(rowSel(StringDecoder.GetString(-943662943)))
          ' The amount is recalculated from the reset quantity, so it comes out as 0, and the
          ' totals are then rebuilt.
          RecalculateLineCost(lin.Index)
        End Using
        CalcularSubTotal()

      ' Warehouse choice: stores the index on the line object and shows the code from the chosen
      ' record.
      Case 4
        Dim celAlm As celPartida = CType(lin.Objeto, celPartida)
        celAlm.IndiceAlmacen = celVal.Indice
        lin.Valor(StringDecoder.GetString(-943669230)) = celVal.ColN(1)
        lin.Adicional(StringDecoder.GetString(-943669230)) = -1

      Case 3

    End Select
    celVal = Nothing
  End Sub

  ''' <summary>
  ''' Opens the matching selection dialog for the column whose button was pressed; results return to
  ''' Seleccionados with the Tipo number passed here.
  ''' </summary>
  Private Sub LineGrid_BotonAplicado(ByVal sender As Captura, ByVal Columna As String, ByVal Linea As Integer, ByVal Valor As Object, ByRef Cancelar As Boolean, ByRef Procesado As Boolean, ByVal Teclado As Boolean) Handles LineGrid.BotonAplicado
    Dim strGrupos As String
    Dim lngGrupo As Long

    ' Only the product column works on a line without a celPartida; every other button press there
    ' is cancelled.
    If Columna <> StringDecoder.GetString(-943692747) AndAlso sender.Objeto(Linea) Is Nothing Then
      Cancelar = True
      Exit Sub
    End If

    Dim celPrec As celPartida = CType(sender.Objeto(Linea), celPartida)
    Select Case Columna
      Case StringDecoder.GetString(-943692747)
        ' A Nothing value becomes empty text so CStr has a string to pass on as the search text.
        If Valor Is Nothing Then Valor = String.Empty
        Select Case pdcOrigen
          Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos
            ' The product filter depends on the origin: Facturas, Empresas and Contratos pass the
            ' values 6 and 5, CuentasPorCobrar only 6, and FacturasGlobales only 5.
            AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Productos, psngIndiceDocumento, Linea, sender.Adicional(StringDecoder.GetString(-943692747), Linea), AddressOf Seleccionados, True, 1, StringDecoder.GetString(-943668973) & CStr(6) & StringDecoder.GetString(-943668955) & CStr(5) & StringDecoder.GetString(-943695351), Nothing, 0, Cancelar, CStr(Valor), String.Empty, Me.FindForm(), Nothing, False)
          Case dcTipoObjeto.CuentasPorCobrar
            AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Productos, psngIndiceDocumento, Linea, sender.Adicional(StringDecoder.GetString(-943692747), Linea), AddressOf Seleccionados, True, 1, StringDecoder.GetString(-943668973) & CStr(6) & StringDecoder.GetString(-943695351), Nothing, 0, Cancelar, CStr(Valor), String.Empty, Me.FindForm(), Nothing, False)
          Case dcTipoObjeto.FacturasGlobales
            AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Productos, psngIndiceDocumento, Linea, sender.Adicional(StringDecoder.GetString(-943692747), Linea), AddressOf Seleccionados, True, 1, StringDecoder.GetString(-943668973) & CStr(5) & StringDecoder.GetString(-943695351), Nothing, 0, Cancelar, CStr(Valor), String.Empty, Me.FindForm(), Nothing, False)
        End Select

      Case StringDecoder.GetString(-943661138)
        ' Unit selection is limited to the line's product, with the current IndiceFactorUnidad
        ' passed as the selected value.
        AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.UnidadesMedida, psngIndiceDocumento, Linea, celPrec.IndiceFactorUnidad, AddressOf Seleccionados, True, 2, StringDecoder.GetString(-943662891) & CStr(celPrec.IndiceProducto), Nothing, 0, Cancelar, CStr(Valor), String.Empty, Me.FindForm(), Nothing, False)

      Case StringDecoder.GetString(-943669230)
        ' The warehouse filter runs one query per work group of the current user and appends each
        ' warehouse index found.
        strGrupos = StringDecoder.GetString(-943657976)
        For Each lngGrupo In LicenseManager.CurrentUser.IndicesGrupoTrabajo
          Using dtAlmacenes As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943657959) & CStr(lngGrupo) & StringDecoder.GetString(-943670263) & CStr(4) & StringDecoder.GetString(-943708889) & CStr(13) & StringDecoder.GetString(-943660922) & CStr(CByte(49)) & StringDecoder.GetString(-943660867), True)
            For Each rowAlm As DataRow In dtAlmacenes.Rows
              strGrupos = strGrupos & StringDecoder.GetString(-943717017) & CStr(rowAlm(StringDecoder.GetString(-943717296)))
            Next
          End Using
        Next
        strGrupos &= StringDecoder.GetString(-943695351)
        ' The last argument is True only when the company's TecnicoAlmacen equals 1.
        AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Almacenes, psngIndiceDocumento, Linea, celPrec.IndiceAlmacen, AddressOf Seleccionados, True, 4, strGrupos, Nothing, 0, Cancelar, CStr(Valor), String.Empty, Me.FindForm(), Nothing, pcelEmpresa.TecnicoAlmacen = 1)
    End Select
  End Sub

  Private Sub LineGrid_CampoAplicado(ByVal sender As Captura, ByVal Columna As String, ByVal Linea As Integer, ByVal Valor As Object) Handles LineGrid.CampoAplicado
    If Columna <> StringDecoder.GetString(-943692747) AndAlso sender.Objeto(Linea) Is Nothing Then Exit Sub

    Dim celPrec As celPartida = CType(sender.Objeto(Linea), celPartida)
    ' For products with UnidadEntera = 1 the value is rounded with CInt, which rounds halves to
    ' even: 2.5 becomes 2, 3.5 becomes 4, 2.6 becomes 3.
    If Columna = StringDecoder.GetString(-943707827) AndAlso celPrec.UnidadEntera = 1 Then
      sender.Valor(StringDecoder.GetString(-943707827), Linea) = CInt(sender.Valor(StringDecoder.GetString(-943707827), Linea))
    End If

    Select Case Columna
      ' Quantity, cost and price edits recompute that line's amount and then the totals.
      Case StringDecoder.GetString(-943707827), StringDecoder.GetString(-943681066), StringDecoder.GetString(-943706536)
        RecalculateLineCost(Linea)
        CalcularSubTotal()
    End Select
  End Sub

  Private Sub LineGrid_CampoModificado(ByVal sender As Captura, ByVal Columna As String, ByVal Linea As Integer) Handles LineGrid.CampoModificado
    ' Edits on lines without a celPartida are ignored, except in the product column.
    If Columna <> StringDecoder.GetString(-943692747) AndAlso sender.Objeto(Linea) Is Nothing Then Exit Sub

    pblnCambiosBuscador = True
    RaiseEvent TextChanged(Me, DescriptionBox.Text)
  End Sub

  ''' <summary>
  ''' For serial-number products the value is converted with CLng before the grid stores it, so 2.5
  ''' becomes 2 and 3.5 becomes 4.
  ''' </summary>
  Private Sub LineGrid_CampoProcesando(ByVal sender As Captura, ByVal Columna As String, ByVal Linea As Integer, ByRef Valor As Object, ByRef Cancelar As Boolean) Handles LineGrid.CampoProcesando
    If Columna <> StringDecoder.GetString(-943692747) AndAlso sender.Objeto(Linea) Is Nothing Then
      Cancelar = True
      Exit Sub
    End If

    Select Case Columna
      Case StringDecoder.GetString(-943707827)
        Dim celPrec As celPartida = CType(sender.Objeto(Linea), celPartida)
        If celPrec.ManejaNumeroSerie = 1 Then
          Valor = CLng(Valor)
        End If
        celPrec = Nothing
    End Select
  End Sub

  Private Sub LineGrid_Errores(ByVal sender As Captura, ByVal Columna As String, ByVal Linea As Integer, ByRef Valor As Object, ByVal TipoError As Captura.celError) Handles LineGrid.Errores
    ' Shows the system message for the grid's error code.
    MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943662878), CInt(TipoError)), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
  End Sub

  Private Sub LineGrid_LineaCompleta(ByVal sender As Captura, ByVal Linea As Integer, ByRef Cancelar As Boolean) Handles LineGrid.LineaCompleta
    With sender
      ' An incomplete line cancels the completion; a complete last line (Linea equals TotalLineas)
      ' gets a new blank line after it, and hosts are told editing is in progress.
      If .ValidarLinea(Linea, True) = Captura.celEstadoLinea.LineaCompleta Then
        If Linea = .TotalLineas Then
          .AgregarLinea(0, True, Nothing, False, 0)
          RaiseEvent EditingChanged(True)
        End If
      Else
        Cancelar = True
      End If
    End With
  End Sub

  Private Sub LineGrid_LineaEliminada(ByVal sender As Captura, ByVal Linea As Integer) Handles LineGrid.LineaEliminada
    ' A deletion counts as a change and rebuilds the totals without the removed line.
    pblnCambiosBuscador = True
    RaiseEvent TextChanged(Me, DescriptionBox.Text)
    CalcularSubTotal()
  End Sub

  Private Sub LineGrid_QuitarLinea(ByVal sender As Captura, ByVal Linea As Integer, ByRef Cancelar As Boolean, ByRef SinConfirmar As Boolean, ByRef Valor As Object) Handles LineGrid.QuitarLinea
    ' Sets SinConfirmar on every removal request and never sets Cancelar.
    SinConfirmar = True
  End Sub

  ''' <summary>
  ''' The amount is the cost (or the price for CuentasPorCobrar) times the DecimalCantidades column:
  ''' for example 12.5 × 4 = 50; FacturasGlobales lines are left unchanged.
  ''' </summary>
  Protected Sub RecalculateLineCost(ByVal Linea As Integer)
    Dim celTipoObj As dcTipoObjeto
    Dim dblImporte As Decimal = 0
    Dim celPrec As celPartida = CType(LineGrid.Objeto(Linea), celPartida)
    ' Lines without a celPartida are skipped.
    If celPrec Is Nothing Then Exit Sub

    celTipoObj = pdcOrigen
    Select Case celTipoObj
      Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos
        With CType(LineGrid.Lineas(Linea), Captura.capLinea)
          dblImporte = CDec(.Valor(StringDecoder.GetString(-943681066))) * CDec(.Valor(StringDecoder.GetString(-943707827)))
          .Valor(StringDecoder.GetString(-943605289)) = dblImporte
        End With
      Case dcTipoObjeto.CuentasPorCobrar
        With CType(LineGrid.Lineas(Linea), Captura.capLinea)
          dblImporte = CDec(.Valor(StringDecoder.GetString(-943706536))) * CDec(.Valor(StringDecoder.GetString(-943707827)))
          .Valor(StringDecoder.GetString(-943605289)) = dblImporte
        End With
    End Select
  End Sub

  Private Sub CalcularSubTotal()
    Dim lin As Captura.capLinea
    ' FacturasGlobales keeps all totals at 0 and raises no event.
    If pdcOrigen = dcTipoObjeto.FacturasGlobales Then Exit Sub

    pdblSubTotal = 0
    pdblMargen = 0
    pdblPrecioVenta = 0
    ' Val reads the leading number of the text: "15.5%" gives 15.5, and "" or "abc" give 0.
    pdblPorcentajeMargen = CDec(Val(ProductCodeBox.Text))

    ' Sums every line's amount; a cell holding Nothing converts to 0 through CDec.
    For Each lin In LineGrid.Lineas
      pdblSubTotal += CDec(lin.Valor(StringDecoder.GetString(-943605289)))
    Next

    Select Case pdcOrigen
      Case dcTipoObjeto.Facturas, dcTipoObjeto.Empresas, dcTipoObjeto.Contratos
        If Not DiscountCheck.Checked Then
          ' The price is grossed up so the margin is that percentage of the price: subtotal 100
          ' with 20 gives 100 / 0.8 = 125 and a margin of 25; 100 or more keeps the price equal to
          ' the subtotal, so the margin is 0.
          If pdblPorcentajeMargen >= 100 Then
            pdblPrecioVenta = pdblSubTotal
          Else
            pdblPrecioVenta = pdblSubTotal / (1 - pdblPorcentajeMargen / 100)
          End If
          pdblMargen = pdblPrecioVenta - pdblSubTotal
        Else
          ' With DiscountCheck set, the price and margin are shown and saved as 0 while the
          ' subtotal still counts.
          pdblPrecioVenta = 0
          pdblMargen = 0
        End If
        ' The format string is the decoded prefix followed by the company's DecimalImportesVenta
        ' count.
        AppGlobals.SetFieldText(TotalsPanel, StringDecoder.GetString(-943563680), Format(pdblMargen, StringDecoder.GetString(-943679844) & CStr(pcelEmpresa.DecimalImportesVenta)))
        AppGlobals.SetFieldText(TotalsPanel, StringDecoder.GetString(-943512443), Format(pdblPrecioVenta, StringDecoder.GetString(-943679844) & CStr(pcelEmpresa.DecimalImportesVenta)))
        RaiseEvent TotalsChanged(Me, pdblPrecioVenta)
      Case dcTipoObjeto.CuentasPorCobrar
        RaiseEvent TotalsChanged(Me, pdblSubTotal)
    End Select

    ' The subtotal label is updated for all origins that reach this point.
    AppGlobals.SetFieldText(TotalsPanel, StringDecoder.GetString(-943706549), Format(pdblSubTotal, StringDecoder.GetString(-943679844) & CStr(pcelEmpresa.DecimalImportesVenta)))
  End Sub

  Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
    ' 256 and 260 are the Windows key-down and system-key-down messages; other messages go
    ' straight to the base class.
    If msg.Msg = 256 Or msg.Msg = 260 Then
      Select Case keyData
        Case Keys.Return
          If Me.ActiveControl IsNot Nothing Then
            With Me.ActiveControl
              ' When Return is pressed on a control whose first three name characters match one of
              ' the listed prefixes, the keys from StringDecoder are sent instead and the key is
              ' consumed.
              Select Case .Name.Substring(0, 3)
                Case StringDecoder.GetString(-943681857), StringDecoder.GetString(-943681847), StringDecoder.GetString(-943681853), StringDecoder.GetString(-943681827), StringDecoder.GetString(-943441489), StringDecoder.GetString(-943681833)
                  SendKeys.Send(StringDecoder.GetString(-943681823))
                  Return True
              End Select
            End With
          End If
      End Select
    End If
    Return MyBase.ProcessCmdKey(msg, keyData)
  End Function

  ''' <summary>
  ''' Commits the pending cell edit and checks the last line first, then locks the grid and stops at
  ''' the first line in error; the grid is left locked whichever way it returns.
  ''' </summary>
  Protected Function AllLinesValid(ByVal ctlCaptura As Captura) As Boolean
    Dim lin As Captura.capLinea
    With ctlCaptura
      .AplicarUltimoValor()
      .ValidarUltimaLinea()
      .Bloqueado = True
      For Each lin In .Lineas
        If .ValidarLinea(lin, True) = Captura.celEstadoLinea.LineaError Then
          Return False
        End If
      Next
    End With
    Return True
  End Function

  Private Sub RefreshTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshTimer.Tick
    ' While the application is halted the timer keeps running and tries again on the next tick;
    ' otherwise it stops itself, so each start gives one recalculation.
    If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub
    RefreshTimer.Stop()
    CalcularSubTotal()
  End Sub

  Private Sub RemoveButton_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveButton.MouseEnter
    ' Highlights the remove button while the pointer is over it and clears it on leave.
    AppGlobals.Functions.MarcarBoton(sender, True)
  End Sub

  Private Sub RemoveButton_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveButton.MouseLeave
    AppGlobals.Functions.MarcarBoton(sender, False)
  End Sub

  Private Sub RemoveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveButton.Click
    ' Removal is left to the host through ActionRequested.
    RaiseEvent ActionRequested(Me)
  End Sub

  Public WriteOnly Property EliminarVisible() As Boolean
    Set(ByVal value As Boolean)
      ' Ignored before initialization; afterwards the button shows only if the value and the
      ' editing flag are both True.
      If Not IsInitialized Then Exit Property
      pblnHabilitarEliminar = value
      RemoveButton.Visible = value And pblnCargando
    End Set
  End Property

  Public Sub FocusDescription()
    AppGlobals.Functions.DarFoco(DescriptionBox, False)
  End Sub

  ''' <summary>
  ''' Any option change notifies the host, rebuilds the totals (DiscountCheck changes price and
  ''' margin) and updates the customer controls.
  ''' </summary>
  Private Sub Options_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ShowCustomerCheck.CheckedChanged, DiscountCheck.CheckedChanged, NoInterestCheck.CheckedChanged
    RaiseEvent TextChanged(Me, DescriptionBox.Text)
    CalcularSubTotal()
    MostrarCliente()
  End Sub

  Private Sub MostrarCliente()
    ' The customer label and picker follow ShowCustomerCheck together.
    CustomerLabel.Visible = ShowCustomerCheck.Checked
    CustomerSelector.Visible = ShowCustomerCheck.Checked
  End Sub

  Private Sub CustomerSelector_Modificado(ByVal sender As Object, ByVal e As Boolean) Handles CustomerSelector.Modificado
    ' Changes in the customer picker count as edits for the host.
    pblnCambiosBuscador = True
    RaiseEvent TextChanged(Me, DescriptionBox.Text)
  End Sub

  ''' <summary>
  ''' Handler shapes for the public events; only EditingChangedHandler carries no sender.
  ''' </summary>
  Public Delegate Sub TotalsChangedHandler(ByVal sender As ProductLinesControl, ByVal Valor As Decimal)
  Public Delegate Sub ActionRequestedHandler(ByVal sender As ProductLinesControl)
  Public Delegate Sub TextChangedHandler(ByVal sender As ProductLinesControl, ByVal Valor As String)
  Public Delegate Sub ValidationFailedHandler(ByVal sender As ProductLinesControl)
  Public Delegate Sub EditingChangedHandler(ByVal Editando As Boolean)
End Class
