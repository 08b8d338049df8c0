' Saves one payment record (a dc_cobro row) and handles the form's edit, cancel, title and cleanup
' hooks. SavePayment works only while content tab 1 is marked as modifying, and HandleButtonClick
' is what sets that mark. It reserves a series and folio for new records, rebuilds TaxSummary and
' FiscalComplement according to _objectType, and writes the row. It then uses the new Indice to
' record payments and charges against the document, the client and an optional customer, and may
' add excess, shortfall or fiscal-complement documents. State shared between steps includes Nuevo,
' Indice, TaxTotal, FiscalComplement and LastCustomerIndex.
Imports DrataLor.Estructuras

Partial Public Class frm_dcPagoPagar
    Inherits frmDatos

    ''' <summary>
    ''' Returns True when there is nothing to save or when the save finishes. It returns False only
    ''' when the automatic folio step fails. Only content index 1 does any work.
    ''' </summary>
    Private Function SavePayment(ByVal IndiceContenido As Long) As Boolean

        ' When tab 1 is not being edited, the method reports success, so callers do not see an
        ' unedited tab as an error.
        If Not ObtenerFichas().BotonModificando(IndiceContenido) Then Return True

        ' ReDim to -1 gives PendingIndices zero length before this save starts.
        ReDim PendingIndices(-1)

        Select Case IndiceContenido
            Case 1

                Dim fila As DataRow

                Dim fechaDocumento As Date
                ' The date comes from the date button's Tag with its time part dropped.
                fechaDocumento = CDate(GetDateButton().Tag).Date
                Dim fechaServidor As Date = AppGlobals.Connection.HoraServidor()
                ' Cash and cheque documents use the full server date and time instead.
                ' fecha_creacion therefore keeps that time, while fecha and fecha_pago use only
                ' its date.
                Select Case _objectType
                    Case dcTipoObjeto.dcCncEfectivo, dcTipoObjeto.dcCncCheques

                        fechaDocumento = fechaServidor
                End Select

                ' Runs only for new records. The loop ends on one of two events:
                ' GuardarCodigoEntidad accepts the serie and folio, or MostrarFolioAutomatico
                ' fails and the method returns False. After a rejected code it runs two statements
                ' and asks for a folio again.
                Do While Nuevo
                    If Not GetLch().MostrarFolioAutomatico(True, String.Empty, String.Empty) Then
                        Return False
                    Else
                        If AppGlobals.Connection.GuardarCodigoEntidad(_objectType, Empresa, GetLch().Serie, GetLch().Folio) Then
                            Exit Do
                        Else
                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
                        End If
                    End If
                Loop

                ' Stores the chosen CFDI use under a key built from the object type and the client
                ' index, so each client's choice is kept per payment type.
                Select Case _objectType
                    Case dcTipoObjeto.dcCncEfectivo, dcTipoObjeto.dcCncCheques, dcTipoObjeto.dcCncBanco
                        AppGlobals.WriteKeyValue("UsoCFDI" & _objectType & "-" & GetClientSelector().IndiceCliente, cbUsoCFDI.CodigoFiscal)
                End Select

                ' Backs the tax out of a gross amount. For example, with AmountToPay 116 and 16%,
                ' 116 / 1.16 gives a base of 100 and a tax of 16. TaxTotal keeps the base of the
                ' last tax handled in the loop.
                Select Case _objectType
                    Case dcTipoObjeto.dcCncEfectivo, dcTipoObjeto.dcCncNotaCredito
                        TaxSummary.Reiniciar()
                        TaxTotal = Decimal.Zero
                        For Each impuesto As celImpuesto In _taxes
                            ' Tax number 1 is always considered; other taxes are considered only
                            ' when their percentage is above zero.
                            If impuesto.Numero = 1 Or impuesto.Porcentaje > Decimal.Zero Then
                                ' The combo is found by the names "pan" and "lis" plus the tax
                                ' number. A tax whose combo has no selection adds nothing to
                                ' TaxSummary.
                                Dim combo As ComboBox = GetLdc().Controls("pan" & impuesto.Numero).Controls("lis" & impuesto.Numero)
                                If combo.SelectedItem IsNot Nothing Then
                                    ' The rate is read from column 2 of the selected celValores
                                    ' item.
                                    Dim porcentaje As Decimal = CType(combo.SelectedItem, celValores).ColN(2)
                                    TaxTotal = Decimal.Round(AmountToPay / (Decimal.One + (porcentaje / 100)), 6, MidpointRounding.AwayFromZero)
                                    TaxSummary.AgregarImpuesto(impuesto.Numero, porcentaje, AmountToPay - TaxTotal)
                                End If
                                combo = Nothing

                            End If
                        Next

                    ' Bank documents take the percentage set on celImpuesto itself rather than
                    ' from a combo.
                    Case dcTipoObjeto.dcCncBanco
                        TaxSummary.Reiniciar()
                        TaxTotal = Decimal.Zero

                        For Each impuesto As celImpuesto In _taxes
                            If impuesto.Numero = 1 Or impuesto.Porcentaje > Decimal.Zero Then
                                TaxTotal = Decimal.Round(AmountToPay / (Decimal.One + (impuesto.Porcentaje / 100)), 6, MidpointRounding.AwayFromZero)
                                TaxSummary.AgregarImpuesto(impuesto.Numero, impuesto.Porcentaje, AmountToPay - TaxTotal)
                            End If
                        Next
                End Select

                ' Debit and charge notes build the fiscal complement from the selected concept's
                ' account and the GetLct() payment form.
                Select Case _objectType
                    Case dcTipoObjeto.dcCncNotaDebito, dcTipoObjeto.dcCncNotaCargo
                        FiscalComplement.UsoCFDI = "P01"
                        FiscalComplement.CuentaReceptor = GetLcd().NumeroCuenta
                        FiscalComplement.RFCReceptor = GetLcd().RFCCuenta
                        FiscalComplement.Configurado = True

                        ' Normalises the method: any non-empty value other than "PUE" becomes
                        ' "PPD", a null or empty value also becomes "PPD", and "PUE" stays as it
                        ' is.
                        If FiscalComplement.MetodoPago IsNot Nothing AndAlso FiscalComplement.MetodoPago <> "PUE" Then
                            FiscalComplement.MetodoPago = "PPD"
                        Else
                            If FiscalComplement.MetodoPago Is Nothing OrElse FiscalComplement.MetodoPago.Length = 0 Then
                                FiscalComplement.MetodoPago = "PPD"
                            End If
                        End If

                        FiscalComplement.FormaPago = GetLct().Codigo
                        FiscalComplement.FechaPago = fechaDocumento

                        ' When the currency is the company's, the amount is only rounded.
                        ' Otherwise it is converted: multiplied by ExchangeRate and TipoCambio
                        ' when CurrencyFactor is 1, or multiplied by ExchangeRate and divided by
                        ' CurrencyFactor otherwise. For example, 100 × 1 / 20 = 5.00.
                        If GetLcf().IndiceMoneda(0) = CompanyCurrencyIndex Then
                            FiscalComplement.ImportePagado = Decimal.Round(AmountToPay, _decimalPlaces, MidpointRounding.AwayFromZero)
                        Else
                            If CurrencyFactor = 1 Then
                                FiscalComplement.ImportePagado = Decimal.Round(AmountToPay * ExchangeRate * GetLcf().TipoCambio, _decimalPlaces, MidpointRounding.AwayFromZero)
                            Else
                                FiscalComplement.ImportePagado = Decimal.Round(AmountToPay * ExchangeRate / CurrencyFactor, _decimalPlaces, MidpointRounding.AwayFromZero)
                            End If
                        End If

                        ' A negative result here is clamped further down.
                        FiscalComplement.SaldoInsoluto = Decimal.Round(FiscalComplement.SaldoAnterior - FiscalComplement.ImportePagado, _decimalPlaces, MidpointRounding.AwayFromZero)

                        If DocumentOperations.GetEntityIndex(Empresa) = CompanyCurrencyIndex And GetLcf().TipoCambio <> Decimal.One Then
                            FiscalComplement.TipoCambioDR = GetLcf().TipoCambio
                        Else
                            If DocumentOperations.GetEntityIndex(Empresa) = CompanyCurrencyIndex Then
                                FiscalComplement.TipoCambioDR = Decimal.One
                            Else
                                ' Derives the document exchange rate as paid over owed, rounded to
                                ' 6 places.
                                FiscalComplement.TipoCambioDR = Decimal.Round(FiscalComplement.ImportePagado / AmountToPay, 6, MidpointRounding.AwayFromZero)
                                ' For the ECR PAC type, the rounded ratio is kept without
                                ' adjustment.
                                If PacType <> dcTipoPAC.ECR Then
                                    ' Raises the rate by 0.000001 until paid / rate no longer
                                    ' exceeds AmountToPay. For example, with paid 10 and owed 3,
                                    ' 3.333333 gives 3.0000003, which is too much, so the rate
                                    ' becomes 3.333334, which gives 2.9999994.
                                    Do While (FiscalComplement.ImportePagado / FiscalComplement.TipoCambioDR) > AmountToPay
                                        FiscalComplement.TipoCambioDR += New Decimal(1, 0, 0, False, 6)
                                    Loop
                                End If
                            End If
                        End If

                        ' A balance below zero is set to zero, and SaldoAnterior is made equal to
                        ' the paid amount, so previous minus paid still equals the remaining
                        ' balance.
                        If FiscalComplement.SaldoInsoluto < Decimal.Zero Then
                            FiscalComplement.SaldoInsoluto = Decimal.Zero
                            FiscalComplement.SaldoAnterior = FiscalComplement.ImportePagado
                        End If

                    ' Cash and cheques are always "PUE", with use and form taken from the catalog
                    ' controls.
                    Case dcTipoObjeto.dcCncEfectivo, dcTipoObjeto.dcCncCheques
                        FiscalComplement.UsoCFDI = cbUsoCFDI.CodigoFiscal
                        FiscalComplement.MetodoPago = "PUE"
                        FiscalComplement.FormaPago = GetSecondTaxCatalogControl().CodigoFiscal
                        FiscalComplement.Configurado = True
                    Case dcTipoObjeto.dcCncBanco
                        FiscalComplement.UsoCFDI = cbUsoCFDI.CodigoFiscal
                        FiscalComplement.MetodoPago = "PUE"
                        FiscalComplement.FormaPago = GetSecondTaxCatalogControl().CodigoFiscal
                        FiscalComplement.Configurado = True

                End Select

                ' Set for every object type, including types that did not configure the
                ' complement.
                FiscalComplement.VersionPago = 1

                Using tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943659660) & Indice, "Select * from dc_cobro where id_dc_cobro = 0", True, True)
                    If Nuevo Then
                        fila = tabla.NewRow
                        tabla.Rows.Add(fila)
                        ' Defaults are applied after the row is added and before the explicit
                        ' fields, so the assignments below override any default.
                        AppGlobals.Connection.ValoresPredeterminados(tabla, fila)
                        fila("id_empresa") = Empresa
                        fila("id_sucursal") = _clientIndex
                        fila("id_tipo_sucursal") = ParentKind
                        fila("id_tipo_objeto") = _objectType
                        fila("serie") = GetLch().Serie
                        fila("folio") = GetLch().Folio
                        fila("fecha_creacion") = fechaDocumento
                        fila("fecha") = fechaDocumento.Date
                        fila("ventana") = AppGlobals.FormatDateText(fechaDocumento)
                        fila("id_moneda") = GetLcf().IndiceMoneda(0)
                        fila("tipo_cambio") = GetLcf().TipoCambio
                        ' The document amount is based on TaxTotal and rounded to 6 places, while
                        ' the account amount uses _decimalPlaces.
                        fila("importe_moneda_documento") = Decimal.Round(TaxTotal * GetLcf().TipoCambio, 6)
                        fila("importe_moneda_cuenta") = Decimal.Round(AmountToPay * GetLcf().TipoCambio, _decimalPlaces)
                        fila("id_forma_pago") = GetPaymentMethodControl().IndiceFormaPago
                        ' Payment form index 0 stores zero days. Any other form stores CfdiStatus
                        ' and CfdiSubStatus in these two columns.
                        If GetPaymentMethodControl().IndiceFormaPago = 0 Then
                            fila("dias_credito") = 0
                            fila("dias_interes") = 0
                        Else
                            fila("dias_credito") = CfdiStatus
                            fila("dias_interes") = CfdiSubStatus
                        End If
                        fila("id_estado") = dcEstadoDocumento.dcComprometerAdeudo
                        fila("id_concepto") = GetLcd().IndiceConceptoDocumento
                        fila("fecha_pago") = fechaDocumento.Date
                        fila("id_concepto_afectacion") = GetLct().IndiceConceptoDocumento
                        fila("importe_moneda_saldo") = Decimal.Round(AmountToPay * GetLcf().TipoCambio, 6)
                        ' Cash, cheque and bank documents are stamped five minutes before
                        ' HoraCentro for the folio type; every other type uses the server time
                        ' read earlier.
                        Select Case _objectType
                            Case dcTipoObjeto.dcCncEfectivo, dcTipoObjeto.dcCncCheques, dcTipoObjeto.dcCncBanco
                                fila("fecha_descuento") = AppGlobals.Connection.HoraCentro(GetLch().TipoFolio).AddMinutes(-5)
                            Case Else
                                fila("fecha_descuento") = fechaServidor
                        End Select
                        fila("id_personal_destino") = cbPersonalDestino.IndicePersonal
                        fila("id_referencia_pago") = CustomerIndex
                        fila("hora_descuento") = CustomerType
                        fila("id_folio") = GetLch().IndiceFolio
                        fila("id_usuario") = LicenseManager.CurrentUser.ID
                        fila("usuario") = LicenseManager.CurrentUser.Nombre

                    Else
                        fila = tabla.Rows(0)
                    End If

                    Select Case _objectType
                        Case dcTipoObjeto.dcCncEfectivo, dcTipoObjeto.dcCncNotaDebito, dcTipoObjeto.dcCncNotaCargo, dcTipoObjeto.dcCncBanco
                            ' Fiscal fields are serialized only for a configured complement. Cash
                            ' and bank qualify on that alone, debit and charge notes also need
                            ' CfdiStatus 2, and cheques are not in this list.
                            If FiscalComplement IsNot Nothing AndAlso FiscalComplement.Configurado AndAlso (CfdiStatus = 2 Or _objectType = dcTipoObjeto.dcCncEfectivo Or _objectType = dcTipoObjeto.dcCncBanco) Then
                                fila("campos_fiscales") = clsComplementoFiscal.ObtenerCadena(FiscalComplement)
                            End If

                    End Select

                    ' Indice is read from the row after Guardar. TaxSummary, the observations and
                    ' every later payment row use that value, so this order must be kept.
                    AppGlobals.Connection.GuardarCamposVentana(Me, Campos, tabla, StringDecoder.GetString(-943654285), False)
                    AppGlobals.Connection.Guardar("Select * from dc_cobro where id_dc_cobro = 0", True)
                    Indice = fila("id_dc_cobro")
                    TaxSummary.Guardar(Indice, GetLcf().TipoCambio)
                    TaxSummary.ActualizarDocumento(True, GetLcf().TipoCambio)

                    AppGlobals.Connection.GuardarObservaciones(_objectType, Indice, GetLcb().Text)
                    fila = Nothing
                End Using
                Dim importeAplicado As Decimal
                Dim importePago As Decimal

                ' The applied amount includes ExchangeRate and the payment amount does not. With a
                ' customer set, the first is capped at MaxCharge and the second at BalanceDue in
                ' document currency. For example, AmountToPay 100, rates 1 and BalanceDue 80 give
                ' a payment of 80 and an applied amount of 100, unless MaxCharge is lower.
                importeAplicado = AmountToPay * ExchangeRate * GetLcf().TipoCambio

                If CustomerIndex > 0 Then

                    If importeAplicado > MaxCharge Then
                        importeAplicado = MaxCharge
                    End If
                End If

                importePago = Decimal.Round(AmountToPay * GetLcf().TipoCambio, 6, MidpointRounding.AwayFromZero)

                If CustomerIndex > 0 Then
                    If importePago > BalanceDue * GetLcf().TipoCambio Then
                        importePago = Decimal.Round(BalanceDue * GetLcf().TipoCambio, 6, MidpointRounding.AwayFromZero)
                    End If
                End If
                If CustomerIndex > 0 Then
                    ' When a different, positive LastCustomerIndex exists, that earlier record is
                    ' updated with the applied amount and two further statements. Otherwise
                    ' LastCustomerIndex takes the current customer.
                    If Not (CustomerIndex = LastCustomerIndex) And LastCustomerIndex > 0 Then
                        AppGlobals.Connection.Ejecutar("update dc_cobro set importe = " & importeAplicado & ", fecha_hora_modificacion = " & AppGlobals.Functions.FechaHoraMySQL(CDate(GetDateButton().Tag), True) & " where id_dc_cobro = " & LastCustomerIndex & StringDecoder.GetString(-943703518), False)
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703501) & LastCustomerIndex & StringDecoder.GetString(-943703518), False)
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703364) & LastCustomerIndex & StringDecoder.GetString(-943703518), False)
                    Else
                        LastCustomerIndex = CustomerIndex
                    End If

                    ' The customer record is marked settled when the balance minus the applied
                    ' amount, both rounded to 2 places, is below 1. For example, 100 - 99.50 =
                    ' 0.50 settles it; otherwise the new amount is written and the record stays
                    ' open.
                    If Decimal.Round(BalanceDue * GetLcf().TipoCambio * ExchangeRate, 2) - Decimal.Round(importeAplicado, 2) < Decimal.One Then
                        AppGlobals.Connection.Ejecutar("update dc_cobro set estado_saldo = 1, fecha_hora_modificacion = " & AppGlobals.Functions.FechaHoraMySQL(CDate(GetDateButton().Tag), True) & " where id_dc_cobro = " & CustomerIndex & StringDecoder.GetString(-943703518), False)
                    Else
                        AppGlobals.Connection.Ejecutar("update dc_cobro set importe = " & importeAplicado & ", estado_saldo = 0, fecha_hora_modificacion = " & AppGlobals.Functions.FechaHoraMySQL(CDate(GetDateButton().Tag), True) & " where id_dc_cobro = " & CustomerIndex & StringDecoder.GetString(-943703518), False)
                    End If
                End If
                ' Links the payment to the document itself and to the client. With a customer set,
                ' it also adds a customer payment and a matching charge from the customer to this
                ' document.
                AppGlobals.Connection.AgregarPago(Indice, Indice, _objectType, importePago, fechaDocumento, _objectType, fechaDocumento, Empresa, False)
                AppGlobals.Connection.AgregarPago(Indice, _clientIndex, ParentKind, importePago, fechaDocumento, _objectType, fechaDocumento, Empresa, False)

                If CustomerIndex > 0 Then
                    AppGlobals.Connection.AgregarPago(Indice, CustomerIndex, CustomerType, importePago, fechaDocumento, _objectType, fechaDocumento, Empresa, False)
                    AppGlobals.Connection.AgregarCargo(CustomerIndex, Indice, _objectType, importePago, fechaDocumento, CustomerType, fechaDocumento, Empresa, False)

                    ' Equal amounts create no extra document. The difference goes into an excess
                    ' document or a shortfall document, and dcEgrSucursal parents get the
                    ' non-personal variant.
                    If importePago > importeAplicado Then
                        Dim tipoDocumento As dcTipoObjeto
                        Dim diferencia As Decimal
                        Dim indiceEntidad As Long
                        If ParentKind = dcTipoObjeto.dcEgrSucursal Then
                            tipoDocumento = dcTipoObjeto.dcCncPagoExcedente
                        Else
                            tipoDocumento = dcTipoObjeto.dcCncPagoExcedentePersonal
                        End If
                        diferencia = Decimal.Round(importePago - importeAplicado, 6, MidpointRounding.AwayFromZero)
                        indiceEntidad = DocumentOperations.GetEntityIndex(Empresa)

                        DocumentOperations.InsertPaymentDocument(tipoDocumento, Empresa, TaxDocument, diferencia, _clientIndex, ParentKind, indiceEntidad, cbPersonalDestino.IndicePersonal, CustomerIndex, CustomerType)
                    ElseIf importePago < importeAplicado Then

                        Dim tipoDocumento As dcTipoObjeto
                        Dim diferencia As Decimal
                        Dim indiceEntidad As Long
                        If ParentKind = dcTipoObjeto.dcEgrSucursal Then
                            tipoDocumento = dcTipoObjeto.dcCncPagoFalente
                        Else
                            tipoDocumento = dcTipoObjeto.dcCncPagoFalentePersonal
                        End If
                        diferencia = Decimal.Round(importeAplicado - importePago, 6, MidpointRounding.AwayFromZero)
                        indiceEntidad = DocumentOperations.GetEntityIndex(Empresa)

                        DocumentOperations.InsertPaymentDocument(tipoDocumento, Empresa, TaxDocument, diferencia, _clientIndex, ParentKind, indiceEntidad, cbPersonalDestino.IndicePersonal, CustomerIndex, CustomerType)

                    End If

                    ' The document's importe is finally set to the capped payment amount.
                    AppGlobals.Connection.Ejecutar("update dc_cobro set importe = " & importePago & " where id_dc_cobro = " & Indice & StringDecoder.GetString(-943703518), False)
                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703501) & Indice & StringDecoder.GetString(-943703518), False)
                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703364) & Indice & StringDecoder.GetString(-943703518), False)

                    ' A fiscal complement is considered only for debit notes whose concept is an
                    ' invoice payment.
                    If _objectType = dcTipoObjeto.dcCncNotaDebito And GetLcd().TipoConcepto = dcTipoConcepto.dcCncPagoFactura Then

                        Dim crearComplemento As Byte = 0

                        ' Unless the confirm button Tag is 6, CfdiStatus 2, CfdiSubStatus 2 and
                        ' more than one installment are needed. With Tag 6, a related CFDI plus
                        ' either 0/1 method flag set to 1 triggers it.
                        If CByte(GetConfirmButton().Tag) <> 6 Then
                            If CfdiStatus = 2 And CfdiSubStatus = 2 And InstallmentCount > 1 Then
                                crearComplemento = 1
                            End If
                        Else
                            If CByte(GetConfirmButton().Tag) = 6 And CfdiStatus = 2 Then

                                If FiscalComplement.CFDIRelacionado IsNot Nothing AndAlso FiscalComplement.CFDIRelacionado.Length > 0 Then

                                    Dim metodoDocumento As Integer = IIf(FiscalComplement.MetodoPago Is Nothing OrElse FiscalComplement.MetodoPago = "PUE", 0, 1)
                                    Dim metodoSeleccionado As Integer = IIf(FiscalComplement.MetodoPago Is Nothing OrElse GetPaymentMethodControl().MetodoPago = "PUE", 0, 1)

                                    If (metodoDocumento Or metodoSeleccionado) Then
                                        crearComplemento = 1
                                    End If

                                End If

                            End If
                        End If

                        ' Created only on or after FechaReforma2012. The payment is divided by
                        ' TipoCambio to return it to document currency, and the new id is handed
                        ' to AddId.
                        If crearComplemento = 1 AndAlso DocumentDate >= AppGlobals.Variables.FechaReforma2012 Then
                            Dim importeMoneda As Decimal = importePago / GetLcf().TipoCambio
                            Dim indiceComplemento As Long = DocumentOperations.InsertFiscalDocument(Empresa, _clientIndex, CustomerIndex, CustomerType, GetConfirmButton().Text, GetLcf().IndiceMoneda(0), GetLcf().TipoCambio, importeMoneda, TaxDocument, GetPaymentMethodControl().IndiceFormaPago, GetLcd().IndiceConceptoDocumento, cbPersonalDestino.IndicePersonal, ProcessIndex, LastCustomerIndex, Indice, CfdiStatus, CfdiSubStatus, GetReferenceTextBox().Text, FiscalComplement)
                            AddId(indiceComplemento)
                        End If
                    End If
                End If

                ' Advances the workflow for every object type once the save reaches this point,
                ' whether or not a customer was involved.
                If LineaFlujoTrabajo IsNot Nothing AndAlso Not LineaFlujoTrabajo.SinProceso Then
                    RegisterStepAndAdvance()
                End If
        End Select

        Return True

    End Function

    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                ' Marks content 1's button as selected before the save button is shown.
                ObtenerFichas().BotonSeleccionado(False, False) = 1
        End Select
        MostrarGuardar(True)
    End Sub

    Protected Overrides Sub Cancelar()

        ' Only a tab that is being edited is reset and reloaded through HandleButtonAction. The
        ' save button is hidden in both cases.
        If Not ObtenerFichas().BotonModificando(1) Then

        Else
            ObtenerFichas().BotonCargado(1) = False
            HandleButtonAction(1)
        End If

        MostrarGuardar(False)

    End Sub

    Protected Overrides Sub TituloVentana()
        ' Keeps the title up to and including its first "]", then appends the serie and folio, a
        ' separator and the client's name. The current title must contain "]".
        Text = Me.Text.Substring(0, InStr(Text, "]") - 1) & "]" & GetLch().SerieFolio & StringDecoder.GetString(-943680817) & _client.RazonSocial
    End Sub

    Private Sub SetGeneralEnabled(habilitado As Boolean)
        GeneralHabilitado(habilitado)
    End Sub

    ''' <summary>
    ''' Any handled click marks tab 1 as modifying, so a later SavePayment writes the record. ctr
    ''' must be a Control for DirectCast to succeed.
    ''' </summary>
    Private Sub HandleButtonClick(ByVal ctr As Object, ByVal valor As Boolean)
        ObtenerFichas().BotonModificando(1) = True

        Select Case DirectCast(ctr, Control).Name
            Case GetCancelButton().Name

            Case GetLcd().Name
                ' The content panel uses the same debit-note, invoice-payment, reform-date and
                ' CfdiStatus 2 conditions that SavePayment checks before creating a fiscal
                ' complement.
                GetContentPanel().Visible = GetLcd().TipoConcepto = dcTipoConcepto.dcCncPagoFactura And _objectType = dcTipoObjeto.dcCncNotaDebito And DocumentDate >= AppGlobals.Variables.FechaReforma2012 And CfdiStatus = 2
                UpdateControlVisibility()
            Case GetLcf().Name
                LoadDocumentData(False)

            Case GetLct().Name
                UpdateControlVisibility()
                ' Sending TAB moves focus on to the next control after a selection.
                SendKeys.Send("{TAB}")
            Case Else
                SendKeys.Send("{TAB}")

        End Select
    End Sub

    Private Sub OnAccessButtonHideRequested(a As Object, e As EventArgs)
        ' Both handlers only hide accBoton.
        accBoton.Hide()
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        GetLcz().Borrar()
        ' TaxSummary is disposed before the base cleanup, so it must not be used again after this
        ' point.
        TaxSummary.Dispose()
        MyBase.BorrarPrincipal()
    End Sub

    Private Sub OnAccessButtonHideClicked(a As Object, e As EventArgs)
        accBoton.Hide()
    End Sub

    Public Overrides ReadOnly Property Nombre As String
        Get
            ' Returns a fixed form name regardless of the instance.
            Return "frm_dcPagoPagar"
        End Get
    End Property
End Class
