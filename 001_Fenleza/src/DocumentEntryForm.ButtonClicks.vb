' Handles change events from the entry form's controls and loads the selected customer into the
' document. HandleButtonClick turns the editing flag on, then branches on the sending control's
' name. The customer control runs PrepareClientData and fills the header panel. The payment
' control checks the chosen terms against the customer and product codes. Other controls refresh
' taxes, totals or the fiscal bank fields. PrepareClientData reloads the shared _client, may
' reload _impuestos, rebuilds taxes and totals, and fills empty fiscal codes from values stored
' per customer index.
Imports DrataLor.Estructuras

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' The valor argument is not read. The editing flag is set before the branch, and only the
    ''' toolbar branch can clear it again.
    ''' </summary>
    Private Sub HandleButtonClick(ByVal boton As Object, ByVal valor As Boolean)
        ObtenerFichas().BotonModificando(1) = True
        Select Case CType(boton, Control).Name
            Case StringDecoder.GetString(-943654538)
                If PrepareClientData(True, "") = True Then
                    ' Fills the header's customer sub-control from _client, which
                    ' PrepareClientData has just loaded.
                    AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), _client)
                    RefreshButtonStates()
                    SendKeys.Send(StringDecoder.GetString(-943681823))
                Else
                    ' If preparation does not succeed, the customer selection goes back to index
                    ' 0.
                    GetCustomerCodeControl().IndiceCliente = 0
                End If
            Case StringDecoder.GetString(-943654902)
                RefreshButtonStates()
            Case StringDecoder.GetString(-943676077)
                ' puedeCambiar starts at 1, and each failed check sets it to 0 and shows a
                ' numbered message. At the end, 1 sends the keystroke and 0 resets the payment
                ' form index to 0.
                Dim puedeCambiar As Byte = 1
                ' MostrarDatosCliente is called first with index 0 and then with the selected
                ' customer index. The checks below read TipoCredito and DiasCredito from _client.
                AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _client, 0, True, Empresa, 0)
                AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _client, GetCustomerCodeControl().IndiceCliente, True, Empresa, 0)
                ' Commission check for payment type 2 with a credit type other than 1 and a
                ' positive commission. A commission product lookup that returns 0 refuses the
                ' change with message 11.
                If GetPaymentFormControl().TipoFormaPago = 2 And GetPaymentFormControl().TipoCredito <> 1 And GetPaymentFormControl().PorcentajeComision > 0 And puedeCambiar = 1 Then
                    If AppGlobals.Variables.BuscarCodigoProducto(AppGlobals.Connection, Empresa, GetPaymentFormControl().CodigoComision) = 0 Then
                        puedeCambiar = 0
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 11, ""), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    End If
                End If
                ' And binds tighter than Or, so this reads (credit type 1 with positive
                ' single-payment interest) or (payment type 2 with interest type other than 1). It
                ' does not test puedeCambiar, so message 26 can follow message 11. Every operand
                ' is evaluated, because And and Or do not short-circuit.
                If GetPaymentFormControl().TipoCredito = 1 And GetPaymentFormControl().InteresUnPago > 0 Or GetPaymentFormControl().TipoFormaPago = 2 And GetPaymentFormControl().TipoInteres <> 1 Then
                    If AppGlobals.Variables.BuscarCodigoProducto(AppGlobals.Connection, Empresa, GetPaymentFormControl().CodigoInteres) = 0 Then
                        puedeCambiar = 0
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 26, ""), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    End If
                End If
                ' Payment type 2 is refused with message 16 when the customer's own credit type is
                ' 2.
                If GetPaymentFormControl().TipoFormaPago = 2 And _client.TipoCredito = 2 And puedeCambiar = 1 Then
                    puedeCambiar = 0
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 16, ""), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                End If
                If (GetPaymentFormControl().TipoFormaPago = 2 And GetPaymentFormControl().TipoCredito = 1) And puedeCambiar = 1 Then
                    ' Example: a customer with 30 credit days choosing a payment time of 45 with
                    ' time type 1 is refused with message 15. A customer with 0 credit days skips
                    ' this check.
                    If _client.DiasCredito > 0 And _client.DiasCredito < GetPaymentFormControl().TiempoDePago _
                                        And GetPaymentFormControl().TipoTiempoUnPago = 1 Then
                        puedeCambiar = 0
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 15, ""), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    End If
                End If
                ' Button states are refreshed whether or not the change was accepted.
                RefreshButtonStates()
                If puedeCambiar = 1 Then
                    SendKeys.Send(StringDecoder.GetString(-943681823))
                Else
                    GetPaymentFormControl().IndiceFormaPago = 0
                End If
            Case StringDecoder.GetString(-943653152)
                ' The editing flag set at the top is cleared only when the toolbar holds the item
                ' with this key.
                If GetToolBar().Items.ContainsKey(StringDecoder.GetString(-943642667)) Then
                    ObtenerFichas().BotonModificando(1) = False
                End If
                SendKeys.Send(StringDecoder.GetString(-943681823))
            Case StringDecoder.GetString(-943675926)
                ' Same order as PrepareClientData uses: tax rows first, then totals.
                BuildTaxRows()
                ShowTotals()
                SendKeys.Send(StringDecoder.GetString(-943681823))
            Case StringDecoder.GetString(-943590108)
                ' Bank account entry is enabled only when the selected concept requires customer
                ' payment. Otherwise the issuer bank, account and RFC and the button caption are
                ' cleared.
                GetBankAccountButton().Enabled = clsComplementoFiscal.RequierePagoCliente(GetConceptDocument().Codigo)
                If clsComplementoFiscal.RequierePagoCliente(GetConceptDocument().Codigo) = False Then
                    _fiscalComplement.BancoEmisor = ""
                    _fiscalComplement.CuentaEmisor = ""
                    _fiscalComplement.RFCEmisor = ""
                    GetBankAccountButton().Text = ""
                End If
                SendKeys.Send(StringDecoder.GetString(-943681823))
            Case Else
                SendKeys.Send(StringDecoder.GetString(-943681823))
        End Select
    End Sub

    ''' <summary>
    ''' Sets the same editing flag and sends the same keystroke as HandleButtonClick's default path.
    ''' The boton argument is not read.
    ''' </summary>
    Private Sub HandleEditRequest(ByVal boton As Object)
        ObtenerFichas().BotonModificando(1) = True
        SendKeys.Send(StringDecoder.GetString(-943681823))
    End Sub

    ''' <summary>
    ''' mostrar is not read. A non-empty rfcCifrado on an invoice replaces the loaded RFC with its
    ''' decoded value. HandleButtonClick passes an empty string, so that call keeps the loaded RFC.
    ''' </summary>
    Private Function PrepareClientData(ByVal mostrar As Boolean, ByVal rfcCifrado As String) As Boolean
        AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _client, GetCustomerCodeControl().IndiceCliente, True, Empresa, 0)
        If _objectType = dcTipoObjeto.dcFactura AndAlso rfcCifrado.Length > 0 Then
            _client.RFC = LicenseManager.DecodeCipherText(rfcCifrado)
        End If
        TituloVentana()
        Dim recargarImpuestos As Byte = 0
        ' recargarImpuestos is 1 for invoices, orders and remissions only when they are new, and
        ' always for the other three types. The following check also requires Nuevo, so taxes
        ' reload only for new documents of these six types.
        Select Case _objectType
            Case dcTipoObjeto.dcFactura
                If Nuevo = True Then recargarImpuestos = 1
            Case dcTipoObjeto.dcPedidoCliente, dcTipoObjeto.dcRemision
                If Nuevo = True Then recargarImpuestos = 1
            Case dcTipoObjeto.dcAlbaranCliente, dcTipoObjeto.dcFacturaElectronica, dcTipoObjeto.dcPresupuestoCliente
                recargarImpuestos = 1
        End Select
        If recargarImpuestos = 1 And Nuevo = True Then
            AppGlobals.Connection.CargarImpuestos(_impuestos, Empresa, imImpuestos.imCliente, GetCustomerCodeControl().IndiceCliente, dcTipoObjeto.dcCliente, _client.RFC, _datosEmpresa.RFC, False)
        End If
        ' Without a customer code, the name field gets a fixed default text.
        If GetCustomerCodeControl().TieneCodigoCliente = False Then
            GetClientNameControl().Text = StringDecoder.GetString(-943520538)
        End If
        BuildTaxRows()
        ShowTotals()
        Select Case _objectType
            Case dcTipoObjeto.dcAlbaranCliente, dcTipoObjeto.dcFacturaElectronica, dcTipoObjeto.dcFactura
                ' Applies to invoice-like documents with no concept chosen, before a fixed cutoff
                ' date. The concept, issuer account and bank are read from keys made of a prefix
                ' plus the customer index. The complement is marked configured once a concept is
                ' found.
                If (GetConceptDocument().IndiceConceptoDocumento = 0) And Now.Date < #1/1/2018# Then
                    GetConceptDocument().IndiceConceptoDocumento = AppGlobals.ReadKeyValue(StringDecoder.GetString(-943501297) & GetCustomerCodeControl().IndiceCliente, StringDecoder.GetString(-943711661))
                    If GetConceptDocument().IndiceConceptoDocumento > 0 Then
                        _fiscalComplement.CuentaEmisor = AppGlobals.ReadKeyValue(StringDecoder.GetString(-943501292) & GetCustomerCodeControl().IndiceCliente, "")
                        _fiscalComplement.BancoEmisor = AppGlobals.ReadKeyValue(StringDecoder.GetString(-943501250) & GetCustomerCodeControl().IndiceCliente, "")
                        If _fiscalComplement.CuentaEmisor.Length > 0 Then
                            ' The caption joins bank and account with a separator, and only when
                            ' an account was stored.
                            GetBankAccountButton().Text = _fiscalComplement.BancoEmisor & StringDecoder.GetString(-943711179) & _fiscalComplement.CuentaEmisor
                        End If
                        _fiscalComplement.Configurado = True
                    End If
                    If clsComplementoFiscal.RequierePagoCliente(GetConceptDocument().Codigo) = True Then
                        GetBankAccountButton().Enabled = True
                    End If
                End If
                ' Empty fiscal codes are filled from stored per-customer values, or from a default
                ' when none is stored. Codes already set are kept.
                If GetFiscalCatalog().CodigoFiscal.Length = 0 Then
                    GetFiscalCatalog().CodigoFiscal = AppGlobals.ReadKeyValue(StringDecoder.GetString(-943590270) & GetCustomerCodeControl().IndiceCliente, StringDecoder.GetString(-943708610))
                End If
                If GetCatalogControl().CodigoFiscal.Length = 0 Then
                    GetCatalogControl().CodigoFiscal = AppGlobals.ReadKeyValue(StringDecoder.GetString(-943501223) & GetCustomerCodeControl().IndiceCliente, StringDecoder.GetString(-943501183))
                End If
            Case dcTipoObjeto.dcPedidoCliente
                ' Customer orders fill only the first fiscal catalog, using a different key prefix
                ' from invoices but the same default.
                If GetFiscalCatalog().CodigoFiscal.Length = 0 Then
                    GetFiscalCatalog().CodigoFiscal = AppGlobals.ReadKeyValue(StringDecoder.GetString(-943501215) & GetCustomerCodeControl().IndiceCliente, StringDecoder.GetString(-943708610))
                End If
        End Select
        Return True
    End Function
End Class
