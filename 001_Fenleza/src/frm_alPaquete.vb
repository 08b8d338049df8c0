' Edits one product-package record of a given product type for one company. Cargar builds the tab
' buttons once through CargarGeneral(0). Opening a tab prepares it through CargarGeneral and fills
' it through CargarDetalle, and the per-tab BotonPreparado and BotonCargado flags keep each step
' from repeating. Text boxes, checkboxes, grids, the date picker, lookups and the two price panels
' mark tab 1 as changed through BotonModificando(1), which Guardar_Comprobar and
' Guardar_Formulario check before doing any work. Guardar validates first, then writes between
' Ejecutar calls: one before the write, one on failure, one on success. The three fields below are
' shared by loading, the panels' TotalsChanged handlers and validation.
Imports DrataLor.Estructuras

Public Class frm_alPaquete

    ''' <summary>
    ''' mPrecio is the key of the price header row; CargarDetalle reads it and Guardar_Formulario
    ''' reassigns it after saving that header, and both price panels load and save their lines under
    ''' it. mfa_PrecioSubtotal mirrors PriceCostPanel's total and mfa_PrecioIVA mirrors
    ''' SalePricePanel's subtotal; MarginLabel shows the first minus the second, and
    ''' Guardar_Comprobar refuses a save when that difference is below zero.
    ''' </summary>
    Private mPrecio As Long = 0, mfa_PrecioSubtotal As Decimal = 0, mfa_PrecioIVA As Decimal = 0

    Public Sub New()
        Call InitializeComponent()
    End Sub

    Public Overrides Sub Cargar(mIndice As Long, mEmpresa As Long, Opcion1 As Long, Opcion2 As Long, Opcion3 As Long, Opcion4 As Long, mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        ' The base load runs first, so Indice, Empresa, Nuevo and the tab objects it sets up exist
        ' before anything below reads them.
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        ' The product type comes from Opcion1 and must be set before CargarGeneral(0), because the
        ' message lookups, the default-value key names and the log entries all use it.
        Me.TipoProducto = Opcion1
        ' Ficha 0 builds the tab buttons and the toolbar, sets captions and labels, and leaves the
        ' form in view mode.
        CargarGeneral(0)
        ObtenerPanelCabecera().Height = 65
        TerminarCarga(False)
        Me.CodeTextBox.CharacterCasing = CharacterCasing.Upper
        TituloVentana(Me.DescriptionTextBox)
        ' The header panel height is set before the sidebar is built into that same panel.
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 2)
        CambiarTitulo(Me.DescriptionTextBox)
        CambiarTitulo(Me.CodeTextBox)
        LogoTipoObjeto(Me.TipoProducto, 1)
    End Sub

    Protected Overrides Sub FichaClick(mBoton As String, IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Cargando is raised while the tab is prepared and filled, so Texto_TextChanged and
        ' Campos_CambioModificar ignore the text and check changes that loading causes and the tab
        ' is not flagged as modified by loading alone.
        Cargando = True
        CargarGeneral(IndiceContenido)
        CargarDetalle(IndiceContenido)
        Select Case IndiceContenido
            Case 1
                ' Both grids are locked whenever the save button is hidden, so lines can be edited
                ' only in edit mode.
                Me.CostLinesGrid.Bloqueado(True) = Not GuardarVisible
                AppGlobals.Functions.DarFoco(Me.CodeTextBox, False)
            Case 4
                Me.TaxLinesGrid.Bloqueado = Not GuardarVisible
                AppGlobals.Functions.DarFoco(Me.TaxCheckBox, False)
            Case 8
                AppGlobals.Functions.DarFoco(Me.PriceCostPanel, False)
            Case 10
                AppGlobals.Functions.DarFoco(Me.SalePricePanel, False)
        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
        ' These boxes are set read-only after the base call; their values come only from the
        ' selection dialogs opened by AccionBoton or from the Back key in AplicacionTecla, never
        ' from typing.
        Me.FirstClassTextBox.ReadOnly = True
        Me.SecondClassTextBox.ReadOnly = True
        Me.ThirdClassTextBox.ReadOnly = True
        Me.TaxRateTextBox.ReadOnly = True
    End Sub

    Private Sub CargarGeneral(Ficha As Long)
        ' Ficha 0 builds the form once. Any other value prepares that tab's content once, guarded
        ' by its BotonPreparado flag.
        If Ficha = 0 Then
            Call BotonGeneral()
            ' The TotalBotones check keeps a second pass from adding duplicate buttons. Each
            ' button is added to the current Fichas object, which EstablecerFichas then stores
            ' back; the object is fetched again before the next button so each addition builds on
            ' the latest state.
            If ObtenerFichas().TotalBotones = 0 Then
                Dim mFichas As objFichas.Fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringDecoder.GetString(-943674868), 1, StringDecoder.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
                mFichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringDecoder.GetString(-943658935), 8, StringDecoder.GetString(-943674868), String.Empty, 8, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
                mFichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringDecoder.GetString(-943658899), 10, StringDecoder.GetString(-943674868), String.Empty, 10, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
                ' Button 7 is added only for a saved record, because the browser it opens loads
                ' objects for Indice. Guardar adds it after a first save and re-adds button 9
                ' after it, so 9 follows 7 just as it does here.
                If Nuevo = False Then
                    mFichas = ObtenerFichas()
                    AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringDecoder.GetString(-943658789), 7, StringDecoder.GetString(-943674868), String.Empty, 7, Nothing, Nothing, 1)
                    EstablecerFichas(mFichas)
                End If
                mFichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringDecoder.GetString(-943658771), 9, StringDecoder.GetString(-943674868), String.Empty, 9, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
            End If
            Me.HeaderCheckBox.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943666836), CInt(Me.TipoProducto), String.Empty)
            Me.CodeLabel.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943692747), CInt(Me.TipoProducto), String.Empty)
            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943672299), StringDecoder.GetString(-943672299), CInt(Me.TipoProducto), String.Empty) & StringDecoder.GetString(-943711179)
            ' The form opens in view mode; the MostrarGuardar override also puts both price panels
            ' into view state.
            MostrarGuardar(False)
            CurrencyDisplay.Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, _datosEmpresa.DecimalTipoCambio, False, True)
            ' An empty Tag makes accBoton_Click do nothing until a lookup box receives focus and
            ' Texto_GotFocus stores that box's name here.
            accBoton.Tag = String.Empty
            Me.FirstClassLabel.Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943655415), 1)
            Me.SecondClassLabel.Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943655415), 2)
            Me.ThirdClassLabel.Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943655415), 3)
            CType(Campos(StringDecoder.GetString(-943658767)), DrataLor.Estructuras.celCampo).Mensaje.Longitud = 6
            Dim mBarraClick As EventHandler = AddressOf BarraBotonClick
            Call AppGlobals.BuildToolbar(Me.MainToolStrip, True, False, False, False, True, False, False, True, mBarraClick, False, False)
        Else
            ' The flag is set before the work below, so re-entering this tab later skips the
            ' preparation.
            If ObtenerFichas().BotonPreparado(Ficha) Then Exit Sub
            ObtenerFichas().BotonPreparado(Ficha) = True
            Select Case Ficha
                ' Tabs 1 and 2 both prepare both grids. The flag is per tab, so opening one tab
                ' after the other runs PrepararCaptura on the same grids a second time.
                Case 1, 2
                    PrepararCaptura(Me.TaxLinesGrid)
                    PrepararCaptura(Me.CostLinesGrid)
                Case 7
                    ' The classification bar is filled once. Drawing is switched off while its
                    ' button is added and switched back on afterwards, and the right top panel is
                    ' sent behind the other controls.
                    If Me.ProductTabBar.TotalBotones = 0 Then
                        Me.ProductTabBar.LoadUnnamedGroup(Me.Empresa, Nothing)
                        Me.ProductTabBar.Dibujar = False
                        Call CrearPantalla(StringDecoder.GetString(-943658789), 1)
                        Me.ProductTabBar.Dibujar = True
                        Me.RightTopPanel.SendToBack()
                    End If
            End Select
        End If
    End Sub

    Private Sub CargarDetalle(ByVal mSubProducto As Long)
        ' A tab that is already filled is not reloaded. Cancelar clears tab 1's flag to force a
        ' reload.
        If ObtenerFichas().BotonCargado(mSubProducto) Then Exit Sub
        ' A new record fills tabs 1, 8, 9 and 10 with defaults in one pass, marks all four loaded
        ' and unmodified, and exits before the shared tail at the end of the method.
        If Nuevo Then
            ' A HeaderTextBox Tag of 0 means no print format is chosen; Guardar_Formulario stores
            ' this Tag in the record.
            Me.HeaderTextBox.Tag = 0
            Me.HeaderCheckBox.Checked = True
            Me.ChargeTextBox.Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 16)
            Me.CurrencyDisplay.IndiceMoneda(0) = 0
            ' The grids must be prepared before CargarFactorUnidadBasica fills CostLinesGrid
            ' below. The calls for 8, 9 and 10 only set those tabs' prepared flags, since
            ' CargarGeneral has no case for them.
            CargarGeneral(1)
            CargarGeneral(8)
            CargarGeneral(9)
            CargarGeneral(10)
            ' Defaults are remembered per product type and company under keys made of the type, a
            ' fixed text and the company. Guardar_Formulario writes the same keys on a record's
            ' first save, so the next new record starts with the last values used, or 0 if none
            ' was stored.
            Me.TaxRateTextBox.Tag = CLng(AppGlobals.ReadKeyValue(CStr(TipoProducto) & StringDecoder.GetString(-943658239) & CStr(Empresa), 0))
            Me.BasicUnitValueLabel.Tag = CLng(AppGlobals.ReadKeyValue(CStr(TipoProducto) & StringDecoder.GetString(-943658224) & CStr(Empresa), 0))
            Me.FirstClassTextBox.Tag = CLng(AppGlobals.ReadKeyValue(CStr(TipoProducto) & StringDecoder.GetString(-943658181) & CStr(Empresa), 0))
            Me.SecondClassTextBox.Tag = CLng(AppGlobals.ReadKeyValue(CStr(TipoProducto) & StringDecoder.GetString(-943658170) & CStr(Empresa), 0))
            Me.ThirdClassTextBox.Tag = CLng(AppGlobals.ReadKeyValue(CStr(TipoProducto) & StringDecoder.GetString(-943658139) & CStr(Empresa), 0))
            ' Each classification box shows its code and its name joined by a separator; its Tag
            ' keeps the key.
            Me.FirstClassTextBox.Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(Me.FirstClassTextBox.Tag)) & StringDecoder.GetString(-943711179) & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(Me.FirstClassTextBox.Tag))
            Me.SecondClassTextBox.Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(Me.SecondClassTextBox.Tag)) & StringDecoder.GetString(-943711179) & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(Me.SecondClassTextBox.Tag))
            Me.ThirdClassTextBox.Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(Me.ThirdClassTextBox.Tag)) & StringDecoder.GetString(-943711179) & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(Me.ThirdClassTextBox.Tag))
            ' CostLinesGrid is filled with the factor lines for the unit whose key
            ' TaxRateTextBox.Tag holds. AccionBoton fills that Tag through a unit selection.
            CargarFactorUnidadBasica(Me.CostLinesGrid, String.Empty, CLng(Me.TaxRateTextBox.Tag))
            ' The defaults do not count as edits. Guardar exits early for a new record until tab 1
            ' is actually changed.
            ObtenerFichas().BotonModificando(1) = False
            ObtenerFichas().BotonModificando(8) = False
            ObtenerFichas().BotonModificando(9) = False
            ObtenerFichas().BotonModificando(10) = False
            ObtenerFichas().BotonCargado(1) = True
            ObtenerFichas().BotonCargado(8) = True
            ObtenerFichas().BotonCargado(9) = True
            ObtenerFichas().BotonCargado(10) = True
            ' A new record starts unlocked, so the panels below open editable and AccionBoton
            ' allows choosing the unit.
            Me.BloqueoPorUso = False
            ' The Tag holds the Date itself; Guardar_Formulario reads it back with CDate, while
            ' Text is only the formatted display.
            Me.ValueDateButton.Tag = Now.Date
            Me.ValueDateButton.Text = AppGlobals.Functions.Formato(Now.Date, tvTipoCampo.SoloFecha, 0, True, False)
            ' Both panels open with header key 0 and no lines. Their amount box shows zero with
            ' six decimals.
            Me.PriceCostPanel.LoadWindow(Empresa, _datosEmpresa, Me.CurrencyDisplay, Me.BloqueoPorUso, 0, 0, dcTipoObjeto.CostoPrecio)
            Me.PriceCostPanel.ProductCodeBox.Text = AppGlobals.Functions.Formato(0, tvTipoCampo.Decimal, 6, True, False)
            Me.PriceCostPanel.LoadLines(0, 0, 0, 0)
            Me.SalePricePanel.LoadWindow(Empresa, _datosEmpresa, Me.CurrencyDisplay, Me.BloqueoPorUso, 0, 0, dcTipoObjeto.CostoPrecioArbol)
            Me.SalePricePanel.ProductCodeBox.Text = AppGlobals.Functions.Formato(0, tvTipoCampo.Decimal, 6, True, False)
            Me.SalePricePanel.LoadLines(0, 0, 0, 0)
            Me.MarginLabel.Text = AppGlobals.Functions.Formato(mfa_PrecioSubtotal, tvTipoCampo.Decimal, _datosEmpresa.DecimalImportesVenta, True, False)
            Me.SubtotalValueLabel.Text = AppGlobals.Functions.Formato(mfa_PrecioIVA, tvTipoCampo.Decimal, _datosEmpresa.DecimalImportesVenta, True, False)
            Me.ProductTabBar.SelectItem(0, False, False)
            ' A new record goes straight into edit mode. Exit Sub skips the shared tail because
            ' the flags for all four tabs are already set.
            Call MostrarGuardar(True)
            Exit Sub
        Else
            Select Case mSubProducto
                Case 1
                    Dim rsV As DataTable
                    ' The record is read by Indice, and CargarCamposVentana copies its columns
                    ' into the bound controls in Campos. Rows(0) expects the record to exist.
                    rsV = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666821) & CStr(Indice), True)
                    Try
                        Call AppGlobals.Connection.CargarCamposVentana(Me, Campos, rsV, StringDecoder.GetString(-943666786), False)
                        With rsV.Rows(0)
                            ' The keys go into the Tags first; the visible texts for the unit and
                            ' the classifications are filled afterwards from these Tags.
                            Me.TaxRateTextBox.Tag = CLng(.Item(StringDecoder.GetString(-943656604)))
                            Me.BasicUnitValueLabel.Tag = CLng(.Item(StringDecoder.GetString(-943656578)))
                            Me.FirstClassTextBox.Tag = CLng(.Item(StringDecoder.GetString(-943656568)))
                            Me.SecondClassTextBox.Tag = CLng(.Item(StringDecoder.GetString(-943656574)))
                            Me.ThirdClassTextBox.Tag = CLng(.Item(StringDecoder.GetString(-943656548)))
                            Me.CurrencyDisplay.IndiceMoneda(0) = CLng(.Item(StringDecoder.GetString(-943666773)))
                            Me.HeaderTextBox.Tag = CLng(.Item(StringDecoder.GetString(-943699405)))
                            Me.HeaderTextBox.Text = AppGlobals.Variables.MostrarFormatoImpresion(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943699405))))
                            Me.ValueDateButton.Tag = CDate(.Item(StringDecoder.GetString(-943716869)))
                            Me.ValueDateButton.Text = AppGlobals.Functions.Formato(CDate(.Item(StringDecoder.GetString(-943716869))), tvTipoCampo.SoloFecha, 0, True, False)
                        End With
                        ' This overload takes only the unit key, unlike the three-argument call
                        ' used for new records, and LeerTipoUnidad then fills the unit and
                        ' basic-unit display.
                        Call CargarFactorUnidadBasica(CLng(Me.TaxRateTextBox.Tag))
                        Call LeerTipoUnidad(Me.TaxRateTextBox, Nothing, Nothing, Me.BasicUnitValueLabel)
                        Me.FirstClassTextBox.Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(Me.FirstClassTextBox.Tag)) & StringDecoder.GetString(-943711179) & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(Me.FirstClassTextBox.Tag))
                        Me.SecondClassTextBox.Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(Me.SecondClassTextBox.Tag)) & StringDecoder.GetString(-943711179) & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(Me.SecondClassTextBox.Tag))
                        Me.ThirdClassTextBox.Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(Me.ThirdClassTextBox.Tag)) & StringDecoder.GetString(-943711179) & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(Me.ThirdClassTextBox.Tag))
                        ' An empty charge text is replaced by system text number 16. Guardar does
                        ' the same after saving.
                        If Me.ChargeTextBox.Text.Length = 0 Then
                            Me.ChargeTextBox.Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 16)
                        End If
                        ' A record with no print format shows that same system text instead of a
                        ' format name.
                        If CLng(Me.HeaderTextBox.Tag) = 0 Then
                            Me.HeaderTextBox.Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 16)
                        End If
                    Finally
                        If rsV IsNot Nothing Then rsV.Dispose()
                    End Try
                    ' This looks up the price header for this record, product type and company.
                    ' When no row comes back, mPrecio keeps the value it already had, which is 0
                    ' on a first load.
                    Dim rsQ As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666779) & CStr(Indice) & StringDecoder.GetString(-943666717) & CStr(TipoProducto) & StringDecoder.GetString(-943682064) & CStr(Empresa), True)
                    Try
                        If rsQ.Rows.Count > 0 Then
                            With rsQ.Rows(0)
                                mPrecio = CLng(.Item(StringDecoder.GetString(-943717056)))
                            End With
                        End If
                    Finally
                        If rsQ IsNot Nothing Then rsQ.Dispose()
                    End Try
                    ' The first row returned for mPrecio feeds PriceCostPanel and the second feeds
                    ' SalePricePanel, so the order of the query result decides which panel gets
                    ' which line set.
                    Dim rsP As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943658112) & CStr(mPrecio) & StringDecoder.GetString(-943667145), True)
                    Try
                        If rsP.Rows.Count > 0 Then
                            With rsP.Rows(0)
                                Me.PriceCostPanel.LoadWindow(Empresa, _datosEmpresa, Me.CurrencyDisplay, Me.BloqueoPorUso, 0, 0, dcTipoObjeto.CostoPrecio)
                                Me.PriceCostPanel.ProductCodeBox.Text = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943714819))), tvTipoCampo.Decimal, 6, True, False)
                                ' The byte flags map to the checkboxes: 1 means checked, and any
                                ' other value means unchecked.
                                Me.PriceCostPanel.GetDiscountCheck().Checked = CByte(.Item(StringDecoder.GetString(-943715301))) = 1
                                Me.PriceCostPanel.GetNoInterestCheck().Checked = CByte(.Item(StringDecoder.GetString(-943658020))) = 1
                                Me.PriceCostPanel.LoadLines(mPrecio, CLng(.Item(StringDecoder.GetString(-943717056))), 0, 0)
                            End With
                            With rsP.Rows(1)
                                Me.SalePricePanel.LoadWindow(Empresa, _datosEmpresa, Me.CurrencyDisplay, Me.BloqueoPorUso, 0, 0, dcTipoObjeto.CostoPrecioArbol)
                                Me.SalePricePanel.LoadLines(mPrecio, CLng(.Item(StringDecoder.GetString(-943717056))), 0, 0)
                            End With
                            ' The totals are read after both panels have loaded their lines. The
                            ' margin is the cost panel's sale price minus the sale panel's
                            ' subtotal; for example, 120.00 − 100.00 shows 20.00, with as many
                            ' decimals as the company uses for sale amounts.
                            mfa_PrecioIVA = Me.SalePricePanel.ValorSubTotal
                            Me.SubtotalValueLabel.Text = AppGlobals.Functions.Formato(mfa_PrecioIVA, tvTipoCampo.Decimal, _datosEmpresa.DecimalImportesVenta, True, False)
                            mfa_PrecioSubtotal = Me.PriceCostPanel.ValorPrecioVenta
                            Me.MarginLabel.Text = AppGlobals.Functions.Formato(mfa_PrecioSubtotal - mfa_PrecioIVA, tvTipoCampo.Decimal, _datosEmpresa.DecimalImportesVenta, True, False)
                        End If
                    Finally
                        If rsP IsNot Nothing Then rsP.Dispose()
                    End Try
                    VerificarBloqueoPorUso()
                    ' Taxes load according to TaxCheckBox, which CargarCamposVentana has just set
                    ' from the record.
                    CargarImpuestos(Me.TaxLinesGrid, Me.TaxCheckBox.Checked)
                    Call CargarTipoUnidad(Me.CostLinesGrid)
                    AppGlobals.ShowNotesForType(Me, TipoProducto, Indice)
                Case 7
                    ' For tab 7 this only reselects the first item of the classification bar that
                    ' CargarGeneral(7) built.
                    Me.ProductTabBar.SelectItem(0, False, False)
            End Select
        End If
        ' Shared tail for a saved record: the tab counts as loaded and unchanged, so the next
        ' FichaClick on it skips reloading.
        ObtenerFichas().BotonModificando(mSubProducto) = False
        ObtenerFichas().BotonCargado(mSubProducto) = True
    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' A new record with no changes on tab 1 is not inserted, and the function returns its
        ' default value, False.
        If Nuevo And ObtenerFichas().BotonModificando(1) = False Then Exit Function
        ' A failed validation returns before any Ejecutar call, so nothing is written.
        If Guardar_Comprobar(1) = False Then Exit Function
        Call Espera_Guardar(True)
        ' Guardar_Formulario runs after this command. A failed write runs the command below
        ' instead of the success command, and the wait state is cleared either way.
        Call AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
        If Guardar_Formulario(1) = False Then
            Call AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
            Call Espera_Guardar(False)
            Exit Function
        End If
        Call AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False)
        If Me.ChargeTextBox.Text.Length = 0 Then
            Me.ChargeTextBox.Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 16)
        End If
        Call Espera_Guardar(False)
        ' Guardado receives the Indice that Guardar_Formulario read back from the saved row. Nuevo
        ' still tells it whether the record was just inserted.
        Guardado(Indice, Nuevo)
        If Nuevo Then
            ' A first save is logged as a new entry, and the open-entry bookkeeping moves from
            ' IndiceOrigen to the new Indice before Nuevo is cleared.
            Call AppGlobals.Connection.GuardarBitacora(Me.TipoProducto, Me.Indice, 0, String.Empty, Empresa, grTipoBitacora.ModificacionNueva)
            Call AppGlobals.MoveOpenEntry(Me.IndiceOrigen, Me.Name, Me.Empresa, Me.Indice, 0)
            Nuevo = False
            MostrarGuardar(False)
            ObtenerFichas().BotonModificando(1) = False
            ' Button 9 is removed and added again after the new button 7, so the order matches the
            ' one CargarGeneral builds for saved records.
            ObtenerFichas().QuitarBoton(StringDecoder.GetString(-943658771))
            Dim mFichas As objFichas.Fichas = ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringDecoder.GetString(-943658789), 7, StringDecoder.GetString(-943674868), String.Empty, 7, Nothing, Nothing, 1)
            EstablecerFichas(mFichas)
            mFichas = ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringDecoder.GetString(-943658771), 9, StringDecoder.GetString(-943674868), String.Empty, 9, Nothing, Nothing, 1)
            EstablecerFichas(mFichas)
            ObtenerFichas().Dibujar = True
        Else
            MostrarGuardar(False)
            ObtenerFichas().BotonModificando(1) = False
            Call AppGlobals.Connection.GuardarBitacora(Me.TipoProducto, Me.Indice, 0, String.Empty, Empresa, grTipoBitacora.ModificacionGuardar)
        End If
        Call AppGlobals.DisposeTrackersNamed(StringDecoder.GetString(-943667116))
        ' The caller gets the base class's result; the local steps only return early on failure.
        Return MyBase.Guardar()
    End Function

    Private Function Guardar_Comprobar(ByVal mSubProducto As Long) As Boolean
        ' An unchanged tab passes without checks. The checks below run in order, and each failure
        ' selects the tab that needs fixing and stops.
        If ObtenerFichas().BotonModificando(mSubProducto) = False Then Return True
        Select Case mSubProducto
            Case 1
                ' A charge text that starts with a fixed prefix is cleared before checking, so
                ' that prefix is never saved.
                If Me.ChargeTextBox.Text.StartsWith(StringDecoder.GetString(-943695562)) Then Me.ChargeTextBox.Text = String.Empty
                If ComprobarGeneral(Me.CodeTextBox, Me.CurrencyDisplay) = False Then Return False
                ' A unit, a basic unit and at least one cost line are all required; all three
                ' tests are evaluated, and any zero fails the check.
                If CLng(Me.TaxRateTextBox.Tag) = 0 Or CLng(Me.BasicUnitValueLabel.Tag) = 0 Or Me.CostLinesGrid.TotalLineas() = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 2
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 2, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(Me.TaxRateTextBox, True)
                    Return False
                End If
                If ValidarCeldasCaptura(Me.CostLinesGrid, mSubProducto, True) = False Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 2
                    Return False
                End If
                If ComprobarTipoUnidad(Me.CostLinesGrid) = False Then Return False
                ' mTemp becomes 1 when any cost line's extra value equals the basic unit key. For
                ' example, lines with 3 and 5 and a key of 5 pass; lines with 3 and 4 fail. The
                ' loop does not stop at the first match.
                Dim rsL As objCaptura.Captura.capLinea, mTemp As Byte = 0
                For Each rsL In Me.CostLinesGrid.Lineas
                    If rsL.Adicional(StringDecoder.GetString(-943707689)) <> CLng(Me.BasicUnitValueLabel.Tag) Then Continue For
                    mTemp = 1
                Next
                If mTemp = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 2
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 2, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    If mTemp = 0 Then AppGlobals.Functions.DarFoco(Me.BasicUnitValueLabel, True)
                    Return False
                End If
                ' Only the first classification is required; the second and third may stay 0.
                If CLng(Me.FirstClassTextBox.Tag) = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    AppGlobals.Functions.DarFoco(Me.FirstClassTextBox, False)
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 7, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Return False
                End If
                If ValidarCeldasCaptura(Me.TaxLinesGrid, mSubProducto, False) = False Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 4
                    Return False
                End If
                ' Each panel validates itself. On failure its ValidationFailed event selects tab 8
                ' or tab 10 through the handlers below.
                If Not Me.PriceCostPanel.ValidateBeforeSave() Then Return False
                If Not Me.SalePricePanel.ValidateBeforeSave() Then Return False
                ' A negative margin blocks the save; for example, 90 − 100 = −10 fails. Both
                ' panels are put back into edit state so the amounts can be corrected.
                If mfa_PrecioSubtotal - mfa_PrecioIVA < 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 8, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Me.PriceCostPanel.SetEditingState(True)
                    Me.SalePricePanel.SetEditingState(True)
                    Return False
                End If
        End Select
        Return True
    End Function

    Private Function Guardar_Formulario(ByVal mSubProducto As Long) As Boolean
        Dim mSerieLote As Long
        ' An unchanged tab writes nothing and counts as success.
        If ObtenerFichas().BotonModificando(mSubProducto) = False Then Return True
        Select Case mSubProducto
            Case 1
                ' The lot or series key is read from the row found for the chosen unit. With no
                ' row it stays 0.
                Dim rsQ As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943656060) & CStr(Me.TaxRateTextBox.Tag) & StringDecoder.GetString(-943655997), True)
                Try
                    If rsQ.Rows.Count > 0 Then
                        mSerieLote = CLng(rsQ.Rows(0).Item(StringDecoder.GetString(-943717056)))
                    End If
                Finally
                    If rsQ IsNot Nothing Then rsQ.Dispose()
                End Try
        End Select
        Select Case mSubProducto
            Case 1
                If Nuevo Then
                    ' Only a first save stores these values as the defaults that CargarDetalle
                    ' reads for the next new record of this type and company.
                    AppGlobals.WriteKeyValue(CStr(TipoProducto) & StringDecoder.GetString(-943658239) & CStr(Empresa), CLng(Me.TaxRateTextBox.Tag))
                    AppGlobals.WriteKeyValue(CStr(TipoProducto) & StringDecoder.GetString(-943658224) & CStr(Empresa), CLng(Me.BasicUnitValueLabel.Tag))
                    AppGlobals.WriteKeyValue(CStr(TipoProducto) & StringDecoder.GetString(-943658181) & CStr(Empresa), CLng(Me.FirstClassTextBox.Tag))
                    AppGlobals.WriteKeyValue(CStr(TipoProducto) & StringDecoder.GetString(-943658170) & CStr(Empresa), CLng(Me.SecondClassTextBox.Tag))
                    AppGlobals.WriteKeyValue(CStr(TipoProducto) & StringDecoder.GetString(-943658139) & CStr(Empresa), CLng(Me.ThirdClassTextBox.Tag))
                End If
                ' Server time stamps both date columns of a new row. The value-date column is then
                ' overwritten from ValueDateButton.Tag further down.
                Dim mFecha As Date = AppGlobals.Connection.HoraServidor()
                Dim mIndiceCliente As Long = 0
                ' The extra value of the first cost line is linked to the record and used in the
                ' queries below; it stays 0 only if the grid is empty.
                If Me.CostLinesGrid.TotalLineas() > 0 Then
                    mIndiceCliente = Me.CostLinesGrid.Adicional(StringDecoder.GetString(-943707689), 1)
                End If
                ' The table is opened for writing under a name, and the Connection.Guardar calls
                ' below save it by that same name.
                Using rsV As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666821) & CStr(Indice), StringDecoder.GetString(-943681577), True, True)
                    Dim rsN As DataRow
                    If Nuevo Then
                        ' A new row gets the library's default values first, then the company, the
                        ' type, both dates and five zeroed columns.
                        rsN = rsV.NewRow()
                        rsV.Rows.Add(rsN)
                        AppGlobals.Connection.ValoresPredeterminados(rsV, rsN)
                        rsN.Item(StringDecoder.GetString(-943717296)) = Empresa
                        rsN.Item(StringDecoder.GetString(-943717840)) = TipoProducto
                        rsN.Item(StringDecoder.GetString(-943714845)) = mFecha
                        rsN.Item(StringDecoder.GetString(-943716869)) = mFecha
                        rsN.Item(StringDecoder.GetString(-943715989)) = 0
                        rsN.Item(StringDecoder.GetString(-943718184)) = 0
                        rsN.Item(StringDecoder.GetString(-943714849)) = 0
                        rsN.Item(StringDecoder.GetString(-943715327)) = 0
                        rsN.Item(StringDecoder.GetString(-943698694)) = 0
                    Else
                        rsN = rsV.Rows(0)
                    End If
                    rsN.Item(StringDecoder.GetString(-943656604)) = CLng(Me.TaxRateTextBox.Tag)
                    rsN.Item(StringDecoder.GetString(-943656578)) = CLng(Me.BasicUnitValueLabel.Tag)
                    rsN.Item(StringDecoder.GetString(-943693849)) = mSerieLote
                    rsN.Item(StringDecoder.GetString(-943716869)) = CDate(Me.ValueDateButton.Tag)
                    rsN.Item(StringDecoder.GetString(-943666773)) = Me.CurrencyDisplay.IndiceMoneda(0)
                    rsN.Item(StringDecoder.GetString(-943656568)) = CLng(Me.FirstClassTextBox.Tag)
                    rsN.Item(StringDecoder.GetString(-943656574)) = CLng(Me.SecondClassTextBox.Tag)
                    rsN.Item(StringDecoder.GetString(-943656548)) = CLng(Me.ThirdClassTextBox.Tag)
                    ' The margin base is stored rounded to six decimals; for example, 12.3456789
                    ' becomes 12.345679.
                    rsN.Item(StringDecoder.GetString(-943714582)) = Decimal.Round(mfa_PrecioSubtotal, 6)
                    rsN.Item(StringDecoder.GetString(-943699405)) = CLng(Me.HeaderTextBox.Tag)
                    ' One column of the row found for the linked line key is copied into the
                    ' record. Rows(0) expects that row to exist.
                    Dim rsQ2 As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943658026) & CStr(mIndiceCliente), True)
                    Try
                        With rsQ2.Rows(0)
                            rsN.Item(StringDecoder.GetString(-943694197)) = CStr(.Item(StringDecoder.GetString(-943718184)))
                        End With
                    Finally
                        If rsQ2 IsNot Nothing Then rsQ2.Dispose()
                    End Try
                    rsN.Item(StringDecoder.GetString(-943696601)) = 1
                    ' The bound controls are copied into the row before it is saved. Indice is
                    ' read back after the save, so a new record has its key from here on, and
                    ' everything below depends on it.
                    Call AppGlobals.Connection.GuardarCamposVentana(Me, Campos, rsV, StringDecoder.GetString(-943666786), False)
                    Call AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                    Indice = CLng(rsN.Item(StringDecoder.GetString(-943717056)))
                    rsN = Nothing
                End Using
                ' This second table is opened under its own name. GuardarIndice receives it, and
                ' it is saved by that name after this block.
                Dim rsXP As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943667099) & CStr(Me.Indice) & StringDecoder.GetString(-943667039), StringDecoder.GetString(-943667022), True, True)
                Try
                    ' At most one linked row per record is kept: it is created with defaults when
                    ' missing and reused otherwise.
                    Using rsQ2 As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666983) & CStr(Me.Indice), StringDecoder.GetString(-943681577), True, True)
                        Dim rsR2 As DataRow
                        If rsQ2.Rows.Count = 0 Then
                            rsR2 = rsQ2.NewRow()
                            rsQ2.Rows.Add(rsR2)
                            AppGlobals.Connection.ValoresPredeterminados(rsQ2, rsR2)
                            rsR2.Item(StringDecoder.GetString(-943717296)) = Me.Indice
                        Else
                            rsR2 = rsQ2.Rows(0)
                        End If
                        rsR2.Item(StringDecoder.GetString(-943716875)) = mIndiceCliente
                        rsR2.Item(StringDecoder.GetString(-943716409)) = 1
                        rsR2.Item(StringDecoder.GetString(-943717850)) = 1
                        rsR2.Item(StringDecoder.GetString(-943715989)) = AppGlobals.Functions.FormatoValor(Me.CodeTextBox, tvTipoCampo.Texto, 0)
                        ' The linked row is saved before GuardarIndice, which reads this row's key
                        ' column.
                        Call AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), False)
                        Me.GuardarIndice(rsXP, Indice, CStr(AppGlobals.Functions.FormatoValor(Me.CodeTextBox, tvTipoCampo.Texto, 0)), CStr(AppGlobals.Functions.FormatoValor(Me.DescriptionTextBox, tvTipoCampo.Texto, 0)), CStr(AppGlobals.Functions.FormatoValor(Me.NotesTextBox, tvTipoCampo.Texto, 0)), Me.HeaderCheckBox.Checked, 0, mIndiceCliente, 1, CLng(rsR2.Item(StringDecoder.GetString(-943717056))), CDate(Me.ValueDateButton.Tag))
                        ' A command built from Indice, 0 and the linked line key runs immediately,
                        ' outside the table objects above.
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943670073) & CStr(Me.Indice) & StringDecoder.GetString(-943658481) & CStr(0) & StringDecoder.GetString(-943658479) & CStr(mIndiceCliente), False)
                        rsR2 = Nothing
                        Call AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                    End Using
                Finally
                    If rsXP IsNot Nothing Then rsXP.Dispose()
                End Try
                Call AppGlobals.Connection.Guardar(StringDecoder.GetString(-943667022), True)
                Using rsTC As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666427) & CStr(Indice) & StringDecoder.GetString(-943666717) & CStr(TipoProducto) & StringDecoder.GetString(-943682064) & CStr(Empresa), StringDecoder.GetString(-943681577), True, True)
                    Dim rsTR As DataRow
                    ' A new record always gets a fresh price header row. A saved record creates
                    ' one only when none is found.
                    If rsTC.Rows.Count = 0 Or Nuevo Then
                        rsTR = rsTC.NewRow()
                        rsTC.Rows.Add(rsTR)
                        AppGlobals.Connection.ValoresPredeterminados(rsTC, rsTR)
                        rsTR.Item(StringDecoder.GetString(-943717296)) = Empresa
                        rsTR.Item(StringDecoder.GetString(-943716875)) = Indice
                        rsTR.Item(StringDecoder.GetString(-943716869)) = TipoProducto
                        rsTR.Item(StringDecoder.GetString(-943717850)) = TipoProducto
                    Else
                        rsTR = rsTC.Rows(0)
                    End If
                    Call AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                    ' mPrecio takes the key of the saved header, and both panels then store their
                    ' lines under it.
                    mPrecio = CLng(rsTR.Item(StringDecoder.GetString(-943717056)))
                    rsTR = Nothing
                End Using
                Dim rsC As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666368) & CStr(mPrecio) & StringDecoder.GetString(-943667145), True)
                Try
                    ' Each panel writes its own lines keyed by mPrecio; the cost panel saves
                    ' before the sale panel.
                    Me.PriceCostPanel.SaveLines(mPrecio, 0)
                    Me.SalePricePanel.SaveLines(mPrecio, 0)
                Finally
                    If rsC IsNot Nothing Then rsC.Dispose()
                End Try
                GuardarImpuestos(Me.TaxLinesGrid)
        End Select
        Return True
    End Function

    Protected Overrides Sub Modificar(IndiceContenido As Long)
        ' Each tab focuses its first editable control before the form enters edit mode; tab 1 also
        ' selects the code text so typing replaces it.
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(Me.CodeTextBox, False)
                Me.CodeTextBox.SelectAll()
            Case 4
                AppGlobals.Functions.DarFoco(Me.TaxCheckBox, False)
            Case 8
                AppGlobals.Functions.DarFoco(Me.PriceCostPanel, False)
            Case 10
                AppGlobals.Functions.DarFoco(Me.SalePricePanel, False)
        End Select
        MostrarGuardar(True)
    End Sub

    Protected Overrides Sub Cancelar()
        ' Changes on tab 1 are discarded by clearing its loaded flag, which lets CargarDetalle
        ' pass its guard and reload the record. A new record gets its defaults again, and the form
        ' then returns to view mode.
        If ObtenerFichas().BotonModificando(1) Then
            ObtenerFichas().BotonCargado(1) = False
            Call CargarDetalle(1)
        End If
        Call MostrarGuardar(False)
    End Sub

    '----------------------------------------
    Protected Overrides Sub Texto_TextChanged(sender As Object, e As System.EventArgs)
        MyBase.Texto_TextChanged(sender, e)
        ' The base handler always runs, but this form reacts only once loaded and active, and
        ' never during a load.
        If Cargado = False Or Activado = False Or Cargando Then Exit Sub
        Dim mBoton As TextBox = sender
        CambiarTitulo(mBoton)
        Select Case mBoton.Name
            ' Changing the code copies the new text into every cost line whose extra value equals
            ' IndiceFactorUnidadBasica. mLinea counts lines from 1, matching the line index that
            ' Valor expects.
            Case CodeTextBox.Name
                Dim pxC As objCaptura.Captura = Me.CostLinesGrid, rsL As objCaptura.Captura.capLinea
                If pxC.Cargado Then
                    If pxC.TotalLineas() > 0 Then
                        Dim mLinea As Integer = 0
                        For Each rsL In pxC.Lineas
                            mLinea += 1
                            If rsL.Adicional(StringDecoder.GetString(-943707689)) = IndiceFactorUnidadBasica Then
                                Me.CostLinesGrid.Valor(StringDecoder.GetString(-943692747), mLinea) = mBoton.Text
                            End If
                        Next
                    End If
                End If
                pxC = Nothing
        End Select
    End Sub

    Private Sub Campos_CambioModificar(sender As Object, e As EventArgs) Handles HeaderCheckBox.CheckedChanged, TaxCheckBox.CheckedChanged
        If Me.Cargado = False Or Me.Activado = False Or Me.Cargando Then Exit Sub
        ' Checkbox changes count as edits of tab 1 only in edit mode; during loading or when
        ' inactive they are ignored.
        If GuardarVisible Then
            ObtenerFichas().BotonModificando(1) = True
            If CType(sender, Control).Name = TaxCheckBox.Name Then ObtenerFichas().BotonModificando(1) = True
        End If
    End Sub

    '------------------------Captura
    Private Sub pCapturaSK_Campo_Agregar(ByVal mCaptura As objCaptura.Captura, ByVal mNombre As String, ByVal Ficha As Integer, ByVal Columna As Object, ByRef Agregar As Boolean, ByRef PermitirCarcateres As Boolean, ByVal SoloLectura As Boolean)
        Select Case mCaptura.Name
        End Select
    End Sub

    Private Sub pCapturaSK_Campo_Cargar(ByVal Captura As objCaptura.Captura, ByVal mNombre As String, ByVal Ficha As Integer, ByRef Valor As Object, ByRef Agregar As Boolean)
        Select Case Captura.Name
        End Select
    End Sub

    Private Sub TaxLinesGrid_BackColorChanged(sender As Object, e As EventArgs) Handles TaxLinesGrid.BackColorChanged
    End Sub

    Private Sub Captura_CampoModificado(mCaptura As objCaptura.Captura, mNombre As String, Ficha As Integer) Handles TaxLinesGrid.CampoModificado
        Select Case mCaptura.Name
            Case TaxLinesGrid.Name
                ' Any edit in the tax grid marks tab 1, so the taxes are saved with the record.
                ObtenerFichas().BotonModificando(1) = True
        End Select
    End Sub

    Private Sub pCapturaSK_Errores(mCaptura As objCaptura.Captura, mNombre As String, Ficha As Integer, ByRef Codigo As Object, mError As objCaptura.Captura.celError) Handles TaxLinesGrid.Errores
        ' A grid error shows the system message whose number is the error value.
        MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943662878), CInt(mError)), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
    End Sub

    Private Sub pCapturaSK_AntesDeQuitarLinea(mCaptura As objCaptura.Captura, Ficha As Integer, ByRef Cancelar As Boolean)
        Select Case mCaptura.Name
        End Select
    End Sub

    Private Sub pCapturaSK_QuitarLinea(mCaptura As objCaptura.Captura, Ficha As Integer, ByRef Cancelar As Boolean, ByRef Observaciones As Boolean, ByRef CampoObserva As Object) Handles TaxLinesGrid.QuitarLinea
        Select Case mCaptura.Name
            Case TaxLinesGrid.Name
                ' Removing a tax line is always cancelled here, yet tab 1 is still flagged as
                ' modified.
                Cancelar = True
                ObtenerFichas().BotonModificando(1) = True
        End Select
    End Sub

#Region " Formulario "
    Protected Overrides Sub BorrarPrincipal()
        ' Disposing a child control removes it from the panel's Controls collection, so the count
        ' drops on every pass. The loop empties the panel starting from the last child.
        Do While Me.RightPanel.Controls.Count > 0
            Me.RightPanel.Controls(Me.RightPanel.Controls.Count - 1).Dispose()
        Loop
        Me.TaxLinesGrid.BorrarTodo(True)
        Me.ProductTabBar.ClearButtons()
        MyBase.BorrarPrincipal()
    End Sub

    Private Sub fmMostrar(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The lookup button stays hidden until Texto_GotFocus shows it beside a lookup box.
        Me.accBoton.Hide()
    End Sub

    Private Sub InventarioDisponible(ByVal mVisible As Boolean)
        Call GeneralHabilitado(mVisible)
    End Sub

    Private Sub chkVenta_Changed(sender As Object, Valor As Boolean) Handles CurrencyDisplay.Modificado
        ' A currency change counts as an edit of tab 1, and focus then moves on to the review
        ' checkbox.
        ObtenerFichas().BotonModificando(1) = True
        Call AppGlobals.Functions.DarFoco(Me.RequiresReviewCheckBox, False)
    End Sub

    Protected Overrides Sub Texto_GotFocus(sender As Object, e As EventArgs)
        MyBase.Texto_GotFocus(sender, e)
        Dim cTXT As TextBox = sender, mName As String = cTXT.Name
        Select Case mName
            Case FirstClassTextBox.Name, SecondClassTextBox.Name, ThirdClassTextBox.Name, ChargeTextBox.Name, HeaderTextBox.Name, TaxRateTextBox.Name
                ' The unit box gets no lookup button while the record is locked by use and has no
                ' unit yet. AccionBoton blocks that same case.
                If cTXT.Name = TaxRateTextBox.Name And (Me.BloqueoPorUso And CLng(Me.TaxRateTextBox.Tag) = 0) Then
                    Me.accBoton.Hide()
                    Exit Sub
                End If
                Dim xTXT As TextBox = cTXT
                ' The lookup button is shown only in edit mode. Its Tag records the box name for
                ' accBoton_Click, and it is placed 6 pixels right of the box, in the same parent.
                Me.accBoton.Visible = GuardarVisible
                Me.accBoton.Tag = xTXT.Name
                Me.accBoton.Parent = xTXT.Parent
                Me.accBoton.Location = New Point(xTXT.Left + xTXT.Width + 6, xTXT.Top)
                xTXT = Nothing
            Case Else
                Me.accBoton.Hide()
        End Select
    End Sub

    Protected Overrides Function AplicacionTecla(mControl As Control, keydata As System.Windows.Forms.Keys) As Boolean
        Select Case mControl.Name
            Case FirstClassTextBox.Name, SecondClassTextBox.Name, ThirdClassTextBox.Name, ChargeTextBox.Name, TaxRateTextBox.Name
                ' Enter opens the lookup with the typed text as its search. F3 opens it with an
                ' empty search. Tab opens it instead of leaving only when the first classification
                ' or the unit has no key yet. Back clears the key and the text, marks tab 1, and
                ' then falls through to the base handler.
                Select Case keydata
                    Case Keys.Enter
                        AccionBoton(mControl.Name, mControl.Text)
                        Return True
                    Case Keys.Tab
                        Select Case mControl.Name
                            Case FirstClassTextBox.Name, TaxRateTextBox.Name
                                ' ActiveControl.Tag is tested, not mControl.Tag, so this relies on
                                ' the focused control being the box that received the key.
                                If CLng(ActiveControl.Tag) = 0 Then
                                    AccionBoton(mControl.Name, mControl.Text)
                                    Return True
                                End If
                        End Select
                    Case Keys.F3
                        AccionBoton(mControl.Name, String.Empty)
                        Return True
                    Case Keys.Back
                        mControl.Tag = 0
                        mControl.Text = String.Empty
                        ObtenerFichas().BotonModificando(1) = True
                End Select
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    Private Sub accBoton_Click(sender As Object, e As EventArgs) Handles accBoton.Click
        ' The Tag holds the name that Texto_GotFocus stored, so the click runs the lookup for the
        ' box that had focus last, with an empty search.
        Select Case CType(accBoton.Tag, String)
            Case FirstClassTextBox.Name, SecondClassTextBox.Name, ThirdClassTextBox.Name, ChargeTextBox.Name, HeaderTextBox.Name, TaxRateTextBox.Name
                AccionBoton(CType(accBoton.Tag, String), String.Empty)
        End Select
    End Sub

    Private Sub AccionBoton(mControl As String, mBuscar As String)
        ' Lookups work only in edit mode. The selection number passed to each SeleccionGeneral
        ' call (2, 6, 7, 8, 9 or 12) comes back as mIndice in ProductoBuscar_Cargar, which uses it
        ' to decide which field to fill.
        If GuardarVisible = False Then Exit Sub
        Dim rsTemp As Boolean = False
        Dim mCollection As New Collection
        Select Case mControl
            Case TaxRateTextBox.Name
                If Me.BloqueoPorUso And CLng(Me.TaxRateTextBox.Tag) = 0 Then Exit Sub
                Call AppGlobals.General.SeleccionGeneral(AddressOf Me.GeneralHabilitado, tsgTipoSeleccion.Unidad, Empresa, 0, CLng(Me.TaxRateTextBox.Tag), AddressOf Me.ProductoBuscar_Cargar, True, 2, StringDecoder.GetString(-943658462) & CStr(5) & StringDecoder.GetString(-943717017) & CStr(6) & StringDecoder.GetString(-943695351), Nothing, 0, rsTemp, String.Empty, String.Empty, Me, Nothing, False)
                ' rsTemp is passed by reference and filled by the selection. When it comes back
                ' False after a unit was chosen, focus moves to the currency display.
                If CLng(Me.TaxRateTextBox.Tag) > 0 And rsTemp = False Then CurrencyDisplay.DarFoco()
            Case FirstClassTextBox.Name
                Call AppGlobals.General.SeleccionGeneral(AddressOf Me.GeneralHabilitado, tsgTipoSeleccion.Clasificacion, Empresa, 0, CLng(Me.FirstClassTextBox.Tag), AddressOf Me.ProductoBuscar_Cargar, True, 6, StringDecoder.GetString(-943655258), Nothing, 0, rsTemp, mBuscar, String.Empty, Me, Nothing, False)
                ' After each classification lookup that returns False, focus moves along the
                ' chain: first, then second, then third classification, then the value date.
                If rsTemp Then Exit Sub
                Call AppGlobals.Functions.DarFoco(Me.SecondClassTextBox, False)
            Case SecondClassTextBox.Name
                Call AppGlobals.General.SeleccionGeneral(AddressOf Me.GeneralHabilitado, tsgTipoSeleccion.Clasificacion, Empresa, 0, CLng(Me.SecondClassTextBox.Tag), AddressOf Me.ProductoBuscar_Cargar, True, 7, StringDecoder.GetString(-943655224), Nothing, 0, rsTemp, mBuscar, String.Empty, Me, Nothing, False)
                If rsTemp Then Exit Sub
                Call AppGlobals.Functions.DarFoco(Me.ThirdClassTextBox, False)
            Case ThirdClassTextBox.Name
                Call AppGlobals.General.SeleccionGeneral(AddressOf Me.GeneralHabilitado, tsgTipoSeleccion.Clasificacion, Empresa, 0, CLng(Me.ThirdClassTextBox.Tag), AddressOf Me.ProductoBuscar_Cargar, True, 8, StringDecoder.GetString(-943655206), Nothing, 0, rsTemp, mBuscar, String.Empty, Me, Nothing, False)
                If rsTemp Then Exit Sub
                Call AppGlobals.Functions.DarFoco(Me.ValueDateButton, False)
            Case ChargeTextBox.Name
                ' The charge and header lookups receive one extra choice holding system text
                ' number 16. It is put in the collection and disposed after the dialog.
                mCollection.Add(New celValores(0, AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 16), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty), Nothing, Nothing, Nothing)
                Call AppGlobals.General.SeleccionGeneral(AddressOf Me.GeneralHabilitado, tsgTipoSeleccion.Texto, Empresa, 0, 0, AddressOf Me.ProductoBuscar_Cargar, True, 9, StringDecoder.GetString(-943658445), mCollection, 0, False, String.Empty, String.Empty, Me, Nothing, False)
            Case HeaderTextBox.Name
                mCollection.Add(New celValores(0, AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 16), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty), Nothing, Nothing, Nothing)
                Call AppGlobals.General.SeleccionGeneral(AddressOf Me.GeneralHabilitado, tsgTipoSeleccion.FormatoImpresion, Empresa, 0, CLng(Me.HeaderTextBox.Tag), AddressOf Me.ProductoBuscar_Cargar, True, 12, StringDecoder.GetString(-943658431) & CStr(22) & StringDecoder.GetString(-943660208), mCollection, 0, False, String.Empty, String.Empty, Me, Nothing, False)
        End Select
        ' A VB Collection is indexed from 1, so mCollection(Count) is the last item. Items are
        ' disposed and removed from the end until the collection is empty.
        Do While mCollection.Count > 0
            CType(mCollection(mCollection.Count), celValores).Dispose()
            mCollection.Remove(mCollection.Count)
        Loop
    End Sub

    Private Sub ProductoBuscar_Cargar(ByVal mEmpresa As Long, ByVal mIndice As Integer, ByVal RSVT As Collection, ByRef TextoModificado As Boolean)
        ' RSVT(1) is the first selected item, since the Collection is 1-based. Its Indice is the
        ' chosen key, and ColN(1) and ColN(2) are its display columns.
        Dim rsQ As celValores = RSVT(1)
        Select Case mIndice
            Case 2
                ' The cost lines are rebuilt for the new unit, using the current code text, before
                ' the unit key is stored. The basic unit key is then taken from
                ' IndiceFactorUnidadBasica after that call.
                Call CargarFactorUnidadBasica(Me.CostLinesGrid, Me.CodeTextBox.Text, rsQ.Indice)
                Me.TaxRateTextBox.Tag = rsQ.Indice
                Me.BasicUnitValueLabel.Tag = IndiceFactorUnidadBasica
                LeerTipoUnidad(Me.TaxRateTextBox, Nothing, Nothing, Me.BasicUnitValueLabel)
                ObtenerFichas().BotonModificando(1) = True
            Case 6
                Me.FirstClassTextBox.Tag = rsQ.Indice
                Me.FirstClassTextBox.Text = rsQ.ColN(1) & StringDecoder.GetString(-943711179) & rsQ.ColN(2)
                ObtenerFichas().BotonModificando(1) = True
            Case 7
                Me.SecondClassTextBox.Tag = rsQ.Indice
                Me.SecondClassTextBox.Text = rsQ.ColN(1) & StringDecoder.GetString(-943711179) & rsQ.ColN(2)
                ObtenerFichas().BotonModificando(1) = True
            Case 8
                Me.ThirdClassTextBox.Tag = rsQ.Indice
                Me.ThirdClassTextBox.Text = rsQ.ColN(1) & StringDecoder.GetString(-943711179) & rsQ.ColN(2)
                ObtenerFichas().BotonModificando(1) = True
            Case 9
                ' For the charge only the text is stored, with no key; the print format stores
                ' both its text and its key.
                Me.ChargeTextBox.Text = rsQ.ColN(1)
                ObtenerFichas().BotonModificando(1) = True
            Case 12
                Me.HeaderTextBox.Text = rsQ.ColN(1)
                Me.HeaderTextBox.Tag = rsQ.Indice
                ObtenerFichas().BotonModificando(1) = True
        End Select
        rsQ = Nothing
    End Sub
#End Region

#Region " Busquedas "
    Protected Overrides Function MostrarGuardar(Valor As Boolean) As Boolean
        ' The base decides the resulting mode, and both price panels follow it. The lookup boxes
        ' are forced read-only in either mode, since they are filled only through lookups.
        Valor = MyBase.MostrarGuardar(Valor)
        Me.PriceCostPanel.SetEditingState(Valor)
        Me.SalePricePanel.SetEditingState(Valor)
        Me.TaxRateTextBox.ReadOnly = True
        Me.FirstClassTextBox.ReadOnly = True
        Me.SecondClassTextBox.ReadOnly = True
        Me.ThirdClassTextBox.ReadOnly = True
        Me.HeaderTextBox.ReadOnly = True
        Return Valor
    End Function

    Private Sub ValueDateButton_Click(sender As Object, e As EventArgs) Handles ValueDateButton.Click
        Call Mostrar_Fecha()
    End Sub

    Private Function Mostrar_Fecha() As Boolean
        ' The date can be changed only in edit mode. A False return means no change was applied.
        If GuardarVisible = False Then Return False
        AppGlobals.Connection.HoraServidor()
        Using FCalendario As New DrataLor.frmSeleccionarFechaHora
            With FCalendario
                AddHandler .Seleccionados, AddressOf Mostrar_Fecha_Mostrar
                .Fecha = CDate(Me.ValueDateButton.Tag)
                .Cargar(Date.MinValue, Date.MaxValue, True, 0, False)
                Call AppGlobals.Functions.CentrarForma(Me, FCalendario)
                .ShowInTaskbar = False
                ' The calendar is shown modeless while the form is disabled. The loop keeps
                ' messages flowing with DoEvents and sleeps between checks until the calendar
                ' closes; then the form is re-enabled and the handler detached.
                .Show(Me)
                Call GeneralHabilitado(False)
                Do While .Abierto
                    Call Application.DoEvents()
                    Call System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop
                Call GeneralHabilitado(True)
                RemoveHandler .Seleccionados, AddressOf Mostrar_Fecha_Mostrar
                ' A cancelled calendar returns False before focus moves to the currency display.
                If .Cancelado Then Return False
                Call CurrencyDisplay.DarFoco()
            End With
        End Using
        Return True
    End Function

    Private Sub Mostrar_Fecha_Mostrar(ByVal Fecha As Date, ByVal Vacio As Boolean, ByVal mIndiceSubproducto As Integer)
        ' An empty selection leaves the stored date unchanged. Otherwise the Tag keeps the Date,
        ' the text shows it formatted, and tab 1 is flagged.
        If Vacio Then Exit Sub
        Me.ValueDateButton.Tag = Fecha
        Me.ValueDateButton.Text = AppGlobals.Functions.Formato(Fecha, tvTipoCampo.SoloFecha, 0, True, False)
        Call AppGlobals.Functions.DarFoco(Me.TaxRateTextBox, False)
        ObtenerFichas().BotonModificando(1) = True
    End Sub
#End Region

    '------------------------------------------- Precios
    Private Sub Precio_TotalCambiado(sender As ProductLinesControl, Valor As Decimal) Handles PriceCostPanel.TotalsChanged
        ' The cost panel's new total replaces the stored value, and the margin is recomputed
        ' against the sale subtotal; for example, 150 − 100 = 50.
        mfa_PrecioSubtotal = Valor
        Me.MarginLabel.Text = AppGlobals.Functions.Formato(mfa_PrecioSubtotal - mfa_PrecioIVA, tvTipoCampo.Decimal, _datosEmpresa.DecimalImportesVenta, True, False)
    End Sub

    Private Sub Subtotal_TotalCambiado(sender As ProductLinesControl, Valor As Decimal) Handles SalePricePanel.TotalsChanged
        ' The sale panel's subtotal is stored and shown, and the margin is recomputed; for
        ' example, 150 − 160 = −10, which Guardar_Comprobar would reject.
        mfa_PrecioIVA = Valor
        Me.SubtotalValueLabel.Text = AppGlobals.Functions.Formato(mfa_PrecioIVA, tvTipoCampo.Decimal, _datosEmpresa.DecimalImportesVenta, True, False)
        Me.MarginLabel.Text = AppGlobals.Functions.Formato(mfa_PrecioSubtotal - mfa_PrecioIVA, tvTipoCampo.Decimal, _datosEmpresa.DecimalImportesVenta, True, False)
    End Sub

    Private Sub Precio_TextoCambiado(sender As ProductLinesControl, Texto As String) Handles PriceCostPanel.TextChanged, SalePricePanel.TextChanged
        ' Any text edit in either price panel counts as an edit of tab 1, so Guardar writes the
        ' price lines.
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    Private Sub Precio_ValidacionFallida(sender As ProductLinesControl) Handles PriceCostPanel.ValidationFailed
        ' A failed check in the cost panel brings its tab, 8, to the front.
        ObtenerFichas().BotonSeleccionado(False, False) = 8
    End Sub

    Private Sub Venta_ValidacionFallida(sender As ProductLinesControl) Handles SalePricePanel.ValidationFailed
        ' A failed check in the sale panel brings its tab, 10, to the front.
        ObtenerFichas().BotonSeleccionado(False, False) = 10
    End Sub

    Private Sub Clasificacion_BotonSeleccionado(mNombre As String, mIndice As Long, mIndiceContenido As Long) Handles ProductTabBar.ButtonSelected
        Dim pObjetos As ObjectBrowserControl
        Select Case mNombre
            Case StringDecoder.GetString(-943658789)
                ' The browser control is created once under a fixed name and found again by that
                ' name afterwards. It is reloaded with this record's objects each time its button
                ' is selected.
                If Not Me.ClassificationHostPanel.Controls.ContainsKey(StringDecoder.GetString(-943658402)) Then
                    pObjetos = New ObjectBrowserControl
                    With pObjetos
                        .Visible = True
                        .Name = StringDecoder.GetString(-943658402)
                        .Dock = DockStyle.Fill
                    End With
                    Me.ClassificationHostPanel.Controls.Add(pObjetos)
                Else
                    pObjetos = CType(Me.ClassificationHostPanel.Controls(StringDecoder.GetString(-943658402)), ObjectBrowserControl)
                End If
                pObjetos.LoadObjects(Empresa, Indice, 0, dcTipoObjeto.Producto, _datosEmpresa.TecnicoAlmacen)
                pObjetos.FocusGrid()
                pObjetos = Nothing
        End Select
    End Sub

    Private Sub CrearPantalla(mNombre As String, mIndice As Integer)
        ' The button's caption comes from the message lookup, indexed by the button number.
        Me.ProductTabBar.AddButton(mIndice, mNombre, AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943658376), mIndice, String.Empty), 0, String.Empty)
    End Sub

    Private Sub Check_Cambio(sender As Object, Valor As Boolean)
        ObtenerFichas().BotonModificando(1) = True
        ' The change is flagged on tab 1, and then a fixed key sequence is sent to the focused
        ' control.
        SendKeys.Send(StringDecoder.GetString(-943681823))
    End Sub

    Protected Overrides Sub BotonClick(mNombre As String, IndiceContenido As Long)
        If Me.IsDisposed Then Exit Sub 'Si ya no esta dibujada la pantalla
        ' The notes and messages buttons pass a caption made of the type name, a separator and the
        ' code. The activity and documentation buttons open by type and Indice. The base handler
        ' runs after any of them.
        Select Case mNombre
            Case StringDecoder.GetString(-943666198)
                Call NotaMensajeActividad(Nothing, acTipoActividad.Nota, Me.TipoProducto, Me.Indice, AppGlobals.Variables.MostrarTipoObjeto(TipoProducto) & StringDecoder.GetString(-943718069) & CodeTextBox.Text)
            Case StringDecoder.GetString(-943666178)
                Call NotaMensajeActividad(Nothing, acTipoActividad.Mensaje, Me.TipoProducto, Me.Indice, AppGlobals.Variables.MostrarTipoObjeto(TipoProducto) & StringDecoder.GetString(-943718069) & CodeTextBox.Text)
            Case StringDecoder.GetString(-943666681)
                AbrirActividadGeneral(Me.TipoProducto, Me.Indice, 0)
            Case StringDecoder.GetString(-943668181)
                AbrirDocumentacion(Nothing, Me.TipoProducto, dcTipoObjeto.Documentacion_Interna)
        End Select
        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub
End Class
