' Fills the payment document window the first time one of its buttons is activated, either
' preparing a blank new document or loading an existing one from the Documentos table. A
' per-button loaded flag from ObtenerFichas() makes each load run once, and each branch sets that
' flag when it finishes. For an existing document, button 1 reads the header row and works out
' which workflow actions to offer from permissions, reversal markers and related documents. It
' then hides toolbar buttons or adds them to match. Button 2 hands its loading to GetLcz().Cargar.
Imports DrataLor
Imports DrataLor.Estructuras

Imports objFichas
Imports objCaptura

Imports objContenidos

Partial Public Class frm_dcPagoPagar
    Inherits frmDatos

    ''' <summary>
    ''' Loads one button index. A new document prepares only index 1. For an existing document,
    ''' indices other than 1 and 2 load nothing but are still marked loaded, and saving is switched
    ''' off.
    ''' </summary>
    Private Sub HandleButtonAction(indiceBoton As Int64)
        ' Once a button's data is loaded, later activations return here and leave the current
        ' controls as they are, unsaved edits included.
        If ObtenerFichas().BotonCargado(indiceBoton) Then Return
        Dim rwFicha As DataRow
        ' For a new document only index 1 is handled, and any other index stays unmarked, so it
        ' counts as not loaded.
        If Nuevo Then
            Select Case indiceBoton
                Case 1
                    FiscalComplement = New clsComplementoFiscal()
                    LoadDocumentData(True)
                    ObtenerFichas().BotonCargado(1) = True
                    ObtenerFichas().BotonModificando(1) = False
                    _documentStatus = dcEstadoDocumento.Capturado
                    GetLdk().Hide()
                    ' Restores the CFDI use code last stored for this object type and customer.
                    ' The key is "UsoCFDI", then the type, then "-" and the customer index, and it
                    ' defaults to an empty string.
                    GetFiscalCodeSelector().CodigoFiscal = CStr(AppGlobals.ReadKeyValue("UsoCFDI" & _objectType & "-" & GetClientSelector().IndiceCliente, ""))
                    ' When no customer is chosen (CustomerIndex 0), the customer-dependent panel
                    ' and the reconciliation grid are hidden.
                    If CustomerIndex = 0 Then GetLci().Hide() : GetReconciliationGrid().Hide()
                    ' A new document opens with saving enabled, while an existing one ends its
                    ' load with saving disabled.
                    MostrarGuardar(True)
            End Select
        Else
            Select Case indiceBoton
                Case 1
                    ' Rows(0) is read further down without checking the count, so the Documentos
                    ' row for Indice has to exist. The same table also feeds CargarCamposVentana
                    ' near the end of this block.
                    Using rdrFicha As DataTable = AppGlobals.Connection.Consultar("Select * From Documentos Where IndiceDocumento=" & Indice, True)
                        ' blnHaySigEtp gates the modify and cancel actions, blnHaySigEtpProc gates
                        ' the process button and blnCancela gates the authorize button. Each later
                        ' check can only switch a flag off.
                        Dim blnHaySigEtp As Boolean = False
                        Dim blnHaySigEtpProc As Boolean = False
                        Dim blnCancela As Boolean = False
                        FiscalComplement = New clsComplementoFiscal
                        ' The permission names depend on the document type. Types not listed, such
                        ' as customer or commission advances, keep both flags False. Loan, refund,
                        ' payroll, petty cash, supplier and commission payments can only gain the
                        ' modify flag.
                        Select Case _objectType
                            Case dcTipoObjeto.offPagoCliente
                                If LicenseManager.HasPermission("PagosModificar", Empresa) Then blnHaySigEtp = True
                                If LicenseManager.HasPermission("PagosAutorizar", Empresa) Then blnHaySigEtpProc = True
                            Case dcTipoObjeto.offCobrarNota, dcTipoObjeto.offPagoImpuestos
                                If LicenseManager.HasPermission("NotasModificar", Empresa) Then blnHaySigEtp = True
                                If LicenseManager.HasPermission("NotasAutorizar", Empresa) Then blnHaySigEtpProc = True
                            Case dcTipoObjeto.offPagoPrestamo
                                If LicenseManager.HasPermission("PrestamosModificar", Empresa) Then
                                    blnHaySigEtp = True
                                End If
                            Case dcTipoObjeto.offPagoReembolso, dcTipoObjeto.offPagoNomina, dcTipoObjeto.offPagoCajaChica, dcTipoObjeto.offPagoProveedor
                                If LicenseManager.HasPermission("PagosModificar", Empresa) Then
                                    blnHaySigEtp = True
                                End If

                            Case dcTipoObjeto.offPagoComisionista
                                If LicenseManager.HasPermission("ComisionistasModificar", Empresa) Then blnHaySigEtp = True
                        End Select
                        rwFicha = rdrFicha.Rows(0)
                        ' An empty CodigoFiscal means no fiscal complement was stored, so the
                        ' header panel is hidden and the empty complement created above is kept.
                        If CStr(rwFicha("CodigoFiscal")).Length > 0 Then
                            FiscalComplement = clsComplementoFiscal.ObtenerObjeto(CStr(rwFicha("CodigoFiscal")))
                            ' The caption changes only when the complement is configured, has an
                            ' issuing bank, and IndicePermisoConfiguracion is 0 or 2. Otherwise
                            ' the cancel button text and the header visibility stay as they were,
                            ' but the CFDI use code below is still applied.
                            If FiscalComplement.Configurado AndAlso FiscalComplement.BancoEmisor IsNot Nothing AndAlso FiscalComplement.BancoEmisor.Length > 0 And (CByte(rwFicha("IndicePermisoConfiguracion")) = 2 Or CByte(rwFicha("IndicePermisoConfiguracion")) = 0) Then
                                ' Payment forms that need customer payment data show the issuing
                                ' bank and account, and also show the header panel. Other forms
                                ' show the catalog description of the payment form, with the
                                ' header hidden.
                                If clsComplementoFiscal.RequierePagoCliente(FiscalComplement.FormaPago) Then
                                    GetCancelButton().Text = FiscalComplement.BancoEmisor & " " & FiscalComplement.CuentaEmisor
                                Else
                                    GetCancelButton().Text = clsIdiomas.MostrarCatalogoFiscal(AppGlobals.Connection, "FormaPago", FiscalComplement.FormaPago, String.Empty, False)
                                End If
                                GetHeaderPanel().Visible = clsComplementoFiscal.RequierePagoCliente(FiscalComplement.FormaPago)
                            End If
                            GetFiscalCodeSelector().CodigoFiscal = FiscalComplement.UsoCFDI
                        Else
                            GetHeaderPanel().Visible = False
                        End If
                        LastCustomerIndex = rwFicha("IndiceFolioFiscal")
                        StatusCode = rwFicha("Estatus")
                        ' A negative Importe forces StatusCode to 1 whatever Estatus holds. For
                        ' example, Estatus 3 with Importe -50 ends as 1.
                        If CDec(rwFicha("Importe")) < 0 Then StatusCode = 1
                        _clientIndex = rwFicha("IndiceCliente")
                        CurrencyFactor = rwFicha("TipoDeCambio")
                        CompanyCurrencyIndex = rwFicha("IndiceMoneda")
                        GetLcf().IndiceMoneda(CurrencyFactor) = rwFicha("IndiceMoneda")
                        GetLcd().IndiceConceptoDocumento = rwFicha("IndiceConcepto")
                        GetLct().IndiceConceptoDocumento = rwFicha("IndiceConceptoTercero")
                        GetScheduledDateButton().Tag = CDate(rwFicha("Fecha"))
                        GetScheduledDateButton().Text = AppGlobals.Functions.Formato(CDate(rwFicha("Fecha")), tvTipoCampo.tvstCorto, 0, True, False)
                        GetPromoterSelector().IndicePersonal = rwFicha("IndicePromotor")
                        ' Total is divided by the stored exchange rate before display. For
                        ' example, Total 2000 with TipoDeCambio 20 and 2 decimal places shows
                        ' 100.00. The same value goes to the amount box below.
                        GetLck().Text = AppGlobals.Functions.Formato((CDec(rwFicha("Total")) / CurrencyFactor), tvTipoCampo.tvDecimal, _decimalPlaces, True, False)
                        TaxSummary = New clsImpuestosDocumento(AppGlobals.Connection, Indice)
                        ' Clears every configured tax's display first, so values left from an
                        ' earlier load of this window do not mix with this document's taxes.
                        For Each clsImp As celImpuesto In _taxes
                            GetLdc().Controls("grp" & clsImp.Numero).Controls("cmb" & clsImp.Numero).Text = String.Empty
                            CType(GetLdc().Controls("grp" & clsImp.Numero).Controls("txt" & clsImp.Numero), ComboBox).Items.Clear()
                        Next
                        ' Rows for the same tax number are joined into one text with " y ". For
                        ' example, 16% worth 160 and 8% worth 80, at 2 decimals, give "16.0000% ->
                        ' $160.00 y 8.0000% -> $80.00".
                        For Each clsDoc As clsImpuestosDocumento.celImpuestoDocumento In TaxSummary.Impuestos
                            Dim con As Control = GetLdc().Controls("grp" & clsDoc.NumeroImpuesto).Controls("cmb" & clsDoc.NumeroImpuesto)
                            If con.Text.Length > 0 Then con.Text &= " y "
                            con.Text &= Format(clsDoc.Porcentaje, "0.0000") & "% -> $" & Format(clsDoc.Valor, "N" & _decimalPlaces)
                        Next
                        ' The editable field is hidden and the summary shown instead. A tax group
                        ' that received no rows for this document is hidden entirely.
                        For Each clsImp As celImpuesto In _taxes
                            GetLdc().Controls("grp" & clsImp.Numero).Controls("txt" & clsImp.Numero).Visible = False
                            GetLdc().Controls("grp" & clsImp.Numero).Controls("cmb" & clsImp.Numero).Visible = True
                            If GetLdc().Controls("grp" & clsImp.Numero).Controls("cmb" & clsImp.Numero).Text = String.Empty Then
                                GetLdc().Controls("grp" & clsImp.Numero).Visible = False
                            End If
                        Next
                        GetAmountTextBox().Text = AppGlobals.Functions.Formato((CDec(rwFicha("Total")) / CurrencyFactor), tvTipoCampo.tvDecimal, _decimalPlaces, True, False)
                        GetLci().Hide()
                        GetReconciliationGrid().Hide()
                        ' Any earlier workflow line is disposed before a new one is built from
                        ' this document's IndiceFlujoTrabajo, so reloading does not leave the old
                        ' one undisposed.
                        If LineaFlujoTrabajo IsNot Nothing Then LineaFlujoTrabajo.Dispose() : LineaFlujoTrabajo = Nothing
                        LineaFlujoTrabajo = New clsLineaFlujoTrabajo(rwFicha("IndiceFlujoTrabajo"), Indice, _objectType, AppGlobals.Connection)
                        ' Reversa 1 removes every workflow action. Reversa 2 is handled further
                        ' down and behaves differently.
                        If CByte(rwFicha("Reversa")) = 1 Then blnHaySigEtp = False : blnHaySigEtpProc = False : blnCancela = False
                        ' The BloqueaCancelacionModificacion flag is honored only for commission
                        ' payments. Other types ignore it.
                        If CByte(rwFicha("BloqueaCancelacionModificacion")) = 1 And _objectType = dcTipoObjeto.offPagoComisionista Then
                            blnHaySigEtp = False : blnHaySigEtpProc = False : blnCancela = False
                        End If
                        ' A positive CargoSerie points to a related document. If that document is
                        ' a sale, a customer payment or a note with IndiceEstadoDocumento 1, no
                        ' action is offered. Its row has to exist, because Rows(0) is read
                        ' directly.
                        If CLng(rwFicha("CargoSerie")) > 0 Then
                            Using rs As DataTable = AppGlobals.Connection.Consultar("Select * from Documentos Where IndiceDocumento=" & CLng(rwFicha("CargoSerie")), True)
                                Dim r As DataRow = rs.Rows(0)
                                Select Case CType(r("TipoDocumento"), dcTipoObjeto)
                                    Case dcTipoObjeto.offVentasContado, dcTipoObjeto.offVentasCredito, dcTipoObjeto.offPagoCliente, dcTipoObjeto.offCobrarNota
                                        If CByte(r("IndiceEstadoDocumento")) = 1 Then
                                            blnHaySigEtp = False : blnHaySigEtpProc = False : blnCancela = False
                                        End If
                                End Select
                                r = Nothing
                            End Using
                        End If

                        GetLch().Serie = rwFicha("Serie")
                        GetLch().Folio = rwFicha("Folio")
                        ' The header needs the document state before the step, and
                        ' LineaFlujoTrabajo has already been rebuilt above so EstadoPaso sees this
                        ' document's workflow.
                        _documentStatus = CType(CByte(rwFicha("IndiceEstadoDocumento")), dcEstadoDocumento)
                        GetLch().EstadoDocumento(_documentStatus, DateTime.MinValue)
                        GetLch().EstadoPaso(LineaFlujoTrabajo)

                        GetLch().IndiceFolio = rwFicha("IndiceFuncionAsignarFolio")
                        GetLdk().SetValue(rwFicha("FechaInicioDocumento"), tvTipoCampo.tvstLargo, rwFicha("IndiceUsuarioModifico"))

                        GetLcb().Text = AppGlobals.Connection.LeerObservaciones(_objectType, Indice)
                        ' For Reversa 2, a modify right becomes RequiresCancel and the process
                        ' button is withheld. The cancel action itself stays possible.
                        If CByte(rwFicha("Reversa")) = 2 Then
                            If blnHaySigEtp Then RequiresCancel = True
                            blnHaySigEtpProc = False
                        End If
                        ' The SAT folio is looked up only for the two fiscal folio types.
                        If GetLch().TipoFolio = dcTipoFolio.FolioDocFiscalRel Or GetLch().TipoFolio = dcTipoFolio.FolioDocFiscal Then
                            GetLch().FolioSAT(Indice)
                        End If
                        ' Customer advances, commission advances and commission payments keep all
                        ' these buttons whatever the workflow says.
                        If _objectType <> dcTipoObjeto.offAnticipoCliente And _objectType <> dcTipoObjeto.offAnticipoComisionista And _objectType <> dcTipoObjeto.offPagoComisionista Then
                            ' Modify and delete are hidden only when the workflow has no process
                            ' and every action flag ended False. Send and comment depend on the
                            ' workflow alone.
                            If LineaFlujoTrabajo.SinProceso And blnHaySigEtp = False And blnHaySigEtpProc = False And blnCancela = False Then
                                AppGlobals.Functions.BotonVisible(GetLda(), "cmdModificar", False, True)
                                AppGlobals.Functions.BotonVisible(GetLda(), "cmdEliminar", False, True)
                            End If
                            If LineaFlujoTrabajo.SinProceso Then
                                AppGlobals.Functions.BotonVisible(GetLda(), "cmdEnviar", False, True)
                                AppGlobals.Functions.BotonVisible(GetLda(), "cmdComentar", False, True)
                            End If
                        End If
                        ' _buttonHidden is False only for Reversa 2 or a cancelled document. For
                        ' example, an active document with Reversa 0 gives True.
                        _buttonHidden = Not (CByte(rwFicha("Reversa")) = 2 Or _documentStatus = dcEstadoDocumento.Cancelado)
                        rwFicha = Nothing
                        ' The remaining bound fields are filled from the same table before it is
                        ' disposed at End Using.
                        AppGlobals.Connection.CargarCamposVentana(Me, Campos, rdrFicha, "Documentos", False)
                        AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _client, _clientIndex, False, Empresa, 0)

                        AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), _client)

                        Dim barra As ToolStrip
                        ' Cancelled documents get no cancel, process or authorize button, whatever
                        ' the flags say.
                        If Not (_documentStatus = dcEstadoDocumento.Cancelado) And blnHaySigEtp Then MostrarCancelar(GetLda())

                        If Not (_documentStatus = dcEstadoDocumento.Cancelado) And blnHaySigEtpProc Then
                            Select Case _objectType
                                Case dcTipoObjeto.offPagoCliente, dcTipoObjeto.offCobrarNota
                                    ' The process button goes right after cmdModificar when that
                                    ' exists, and the Find check stops a second load from adding
                                    ' it twice. Each change is made on the bar returned by GetLda
                                    ' and written back with SetLda before the bar is read again.
                                    If GetLda().Items.ContainsKey("cmdModificar") AndAlso GetLda().Items.Find("cmdEtp", True).Length = 0 Then
                                        barra = GetLda()
                                        AppGlobals.AddToolStripSeparator(barra, "sepEtp", "cmdModificar")
                                        SetLda(barra)
                                        barra = GetLda()
                                        AppGlobals.AddToolStripButton(Nombre, barra, "cmdEtp", 35, "Proceso", String.Empty, 0, AddressOf BarraBotonClick, "cmdModificar", 3)
                                        SetLda(barra)
                                    ElseIf Not GetLda().Items.ContainsKey("cmdModificar") And Not GetLda().Items.ContainsKey("cmdEtp") Then
                                        barra = GetLda()
                                        AppGlobals.AddToolStripSeparator(barra, "sepEtp", String.Empty)
                                        SetLda(barra)
                                        barra = GetLda()
                                        AppGlobals.AddToolStripButton(Nombre, barra, "cmdEtp", 35, "Proceso", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                                        SetLda(barra)
                                    End If
                            End Select
                        End If
                        ' The authorize button follows the same placement and no-duplicate rules
                        ' as the process button, keyed on cmdAutorizar.
                        If Not (_documentStatus = dcEstadoDocumento.Cancelado) And blnCancela Then
                            If GetLda().Items.ContainsKey("cmdModificar") AndAlso GetLda().Items.Find("cmdAutorizar", True).Length = 0 Then
                                barra = GetLda()
                                AppGlobals.AddToolStripSeparator(barra, "sepAutorizar", "cmdModificar")
                                SetLda(barra)
                                barra = GetLda()
                                AppGlobals.AddToolStripButton(Nombre, barra, "cmdAutorizar", 37, "Proceso", String.Empty, 0, AddressOf BarraBotonClick, "cmdModificar", 3)
                                SetLda(barra)
                            ElseIf Not GetLda().Items.ContainsKey("cmdModificar") And Not GetLda().Items.ContainsKey("cmdAutorizar") Then
                                barra = GetLda()
                                AppGlobals.AddToolStripSeparator(barra, "sepAutorizar", String.Empty)
                                SetLda(barra)
                                barra = GetLda()
                                AppGlobals.AddToolStripButton(Nombre, barra, "cmdAutorizar", 37, "Proceso", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                                SetLda(barra)
                            End If
                        End If
                        ' Only these types get the CFD and PDF viewer buttons made visible.
                        Select Case _objectType
                            Case dcTipoObjeto.offVentas, dcTipoObjeto.offDevolucionCliente, dcTipoObjeto.offPagoPrestamo, _
                                dcTipoObjeto.offAnticipoCliente, dcTipoObjeto.offPagoComisionista, dcTipoObjeto.offAnticipoComisionista
                                AppGlobals.Functions.BotonVisible(GetLda(), "cmdVerCFD", True, True)
                                AppGlobals.Functions.BotonVisible(GetLda(), "cmdPDF", True, True)
                        End Select
                    End Using
                    ' Only a customer payment whose concept is of type Concepto checks its applied
                    ' customer advances. Only the first DocumentosAplicados row's CxP is read, and
                    ' a positive value adds cmdAplicarConsignacion once, with image 6.
                    If _objectType = dcTipoObjeto.offPagoCliente And GetLcd().TipoConcepto = dcTipoConcepto.Concepto Then
                        Using rsConcepto As DataTable = AppGlobals.Connection.Consultar("Select * From DocumentosAplicados Where IndiceAplicado=" & Indice & " And TipoAplicado=" & dcTipoObjeto.offAnticipoCliente, True)
                            ' An empty DocumentosAplicados result means no applied advances, so no
                            ' button is added.
                            If rsConcepto.Rows.Count > 0 AndAlso CLng(rsConcepto.Rows(0).Item("CxP")) > 0 Then
                                If Not ObtenerFichas().Botones.Contains("cmdAplicarConsignacion") Then
                                    Dim fichasVentana As Fichas = ObtenerFichas()
                                    AppGlobals.AddToolStripButtonFor(Nombre, fichasVentana, "cmdAplicarConsignacion", 6, "Aplicar consignación", String.Empty, 3, Nothing, Nothing, 1)
                                    EstablecerFichas(fichasVentana)
                                    AgregarMenuConfig("cmdAplicarConsignacion", 6)
                                End If
                            End If
                        End Using
                    End If
                    ' Commission payments run the same check against applied commission advances,
                    ' with image 7 for the button and its menu entry.
                    If _objectType = dcTipoObjeto.offPagoComisionista Then
                        Using rsConcepto As DataTable = AppGlobals.Connection.Consultar("Select * From DocumentosAplicados Where IndiceAplicado=" & Indice & " And TipoAplicado=" & dcTipoObjeto.offAnticipoComisionista, True)
                            If rsConcepto.Rows.Count > 0 AndAlso CLng(rsConcepto.Rows(0).Item("CxP")) > 0 Then
                                If Not ObtenerFichas().Botones.Contains("cmdAplicarConsignacion") Then
                                    Dim fichasVentana As Fichas = ObtenerFichas()
                                    AppGlobals.AddToolStripButtonFor(Nombre, fichasVentana, "cmdAplicarConsignacion", 7, "Aplicar consignación", String.Empty, 3, Nothing, Nothing, 1)
                                    EstablecerFichas(fichasVentana)
                                    AgregarMenuConfig("cmdAplicarConsignacion", 7)
                                End If
                            End If
                        End Using
                    End If


                    ' Set after the document row is closed, using the customer index read from
                    ' IndiceCliente.
                    GetClientSelector().IndiceCliente = _clientIndex
                    AppGlobals.ShowNotesForType(Me, _objectType, Indice)
                ' Button 2 loads through GetLcz with the company, document index, object type and
                ' decimal places, passing the type twice.
                Case 2
                    GetLcz().Cargar(Empresa, Indice, _objectType, _decimalPlaces, _objectType, False, 0)

            End Select
            ' Every existing-document load ends the same way. The button is marked loaded and not
            ' being modified, and saving is disabled.
            ObtenerFichas().BotonModificando(indiceBoton) = False
            ObtenerFichas().BotonCargado(indiceBoton) = True
            MostrarGuardar(False)
        End If

    End Sub
End Class
