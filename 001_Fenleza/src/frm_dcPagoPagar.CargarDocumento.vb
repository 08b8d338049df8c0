' Loads a stored payment document into the form's state and controls, and saves it.
' LoadDocumentData reads the document row and derives the exchange rate and the converted amounts.
' It then splits taxes through clsImpuestosDocumento, builds the fiscal complement from the
' related document and resolves the PAC type. When CustomerIndex is not positive, it only seeds
' the tax summary with the configured taxes. When Mostrar is true, it also rebuilds the currency,
' tax, workflow, date and client controls. Guardar validates the record and runs SavePayment
' between Connection.Ejecutar commands, then updates document lines, tool-strip buttons or closes
' the form.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public Class frm_dcPagoPagar
    Inherits frmDatos

#Region " Mostrar_Registro "

    ''' <summary>
    ''' Mostrar true takes the currency and factor from the stored row and refreshes the display
    ''' controls; false recomputes the rates from the currency currently selected in the Lcf
    ''' control.
    ''' </summary>
    Private Sub LoadDocumentData(ByVal Mostrar As Boolean)
        Dim iFilaDoc As DataRow
        Dim nDoc As DataTable
        Dim nMoneda As Decimal
        Dim nCons As DataTable
        Dim nRow As DataRow

        Dim eTipoObjeto As dcTipoObjeto

        ' The summary is replaced with an empty one (index 0) on every call, so taxes from an
        ' earlier load are not carried into this one.
        TaxSummary = New clsImpuestosDocumento(Connection, 0)

        If CustomerIndex > 0 Then

            'Buscar Información del Documento
            nDoc = Connection.Consultar(StringTable.GetString(-943589717) & CustomerIndex, True)
            ' The Finally disposes nDoc even when a column read or a cast below throws; Rows(0)
            ' throws when the query returns no row.
            Try
                iFilaDoc = nDoc.Rows(0)
                'Buscar Información del Documento

                nMoneda = 0

                If Mostrar Then
                    GetLcf().PermitirCambiarTipoCambio(True)
                    ' The factor stored with the document becomes the base of every later
                    ' conversion.
                    CurrencyFactor = CDec(iFilaDoc(StringTable.GetString(-943717442)))
                    CompanyCurrencyIndex = CLng(iFilaDoc(StringTable.GetString(-943703060)))

                    _creditAmount = Variables.MostrarTipoCambio(Connection, CompanyCurrencyIndex)
                    ' The rate is the stored factor over the currency's current rate, e.g. factor
                    ' 20 and current rate 18 give about 1.1111.
                    ExchangeRate = CurrencyFactor / _creditAmount
                    ' Payment and credit types register the currency index under the document
                    ' factor; every other type registers it under key 0.
                    Select Case _objectType
                        Case dcTipoObjeto.dcPagoCobrar, dcTipoObjeto.dcPagoPagar, dcTipoObjeto.dcCreditoCliente, dcTipoObjeto.dcCreditoProveedor
                            GetLcf().IndiceMoneda(CurrencyFactor) = CLng(iFilaDoc(StringTable.GetString(-943703060)))
                        Case Else
                            GetLcf().IndiceMoneda(0) = CLng(iFilaDoc(StringTable.GetString(-943703060)))
                    End Select

                    ' Using the factor itself as divisor makes the conversions below return the
                    ' stored amounts unchanged apart from rounding.
                    nMoneda = CurrencyFactor
                Else
                    ' When the selected currency is not the company's, the control's rate is used;
                    ' when the document is in the company's currency the rate is 1; otherwise
                    ' _creditAmount keeps its previous value.
                    If GetLcf().IndiceMoneda(0) <> DocumentOperations.GetEntityIndex(Empresa) Then
                        _creditAmount = GetLcf().TipoCambio
                    ElseIf CompanyCurrencyIndex = DocumentOperations.GetEntityIndex(Empresa) Then
                        _creditAmount = 1
                    End If

                    If CurrencyFactor <> 1 Then
                        ExchangeRate = CurrencyFactor / _creditAmount
                    Else
                        ExchangeRate = 1
                    End If

                    ' Same currency as the document keeps the factor; a document in company
                    ' currency uses the control's rate; anything else uses the derived
                    ' ExchangeRate.
                    If GetLcf().IndiceMoneda(0) = CompanyCurrencyIndex Then
                        nMoneda = CurrencyFactor
                    ElseIf CompanyCurrencyIndex = DocumentOperations.GetEntityIndex(Empresa) Then
                        nMoneda = GetLcf().TipoCambio
                    Else
                        nMoneda = Me.ExchangeRate
                    End If

                End If

                ' A zero factor is forced to 1 after the rates above but before the divisions
                ' below, so those divisions never use zero.
                If CurrencyFactor = 0 Then
                    CurrencyFactor = 1
                End If

                CfdiStatus = CByte(iFilaDoc(StringTable.GetString(-943714639)))
                CfdiSubStatus = CByte(iFilaDoc(StringTable.GetString(-943714649)))

                ' A zero status or sub-status is read as the defaults 2 and 1.
                If CfdiStatus = 0 Then
                    CfdiStatus = 2
                End If

                If CfdiSubStatus = 0 Then
                    CfdiSubStatus = 1
                End If

                _documentSubType = CType(iFilaDoc(StringTable.GetString(-943714562)), dcSubTipoObjeto)
                DocumentDate = CDate(iFilaDoc(StringTable.GetString(-943717819)))
                _paymentDate = CDate(iFilaDoc(StringTable.GetString(-943714849)))
                _clientIndex = CLng(iFilaDoc(StringTable.GetString(-943716875)))
                ParentKind = CType(iFilaDoc(StringTable.GetString(-943716869)), dcTipoObjeto)
                GetPaymentMethodControl().IndiceFormaPago = CLng(iFilaDoc(StringTable.GetString(-943685348)))
                CustomerType = CType(iFilaDoc(StringTable.GetString(-943717850)), dcTipoObjeto)
                TaxDocument = New clsImpuestosDocumento(Connection, CustomerIndex)

                ' The stored total is divided by the factor, rounded, multiplied back and divided
                ' by nMoneda, then rounded again. For example, 1000 with factor 20, nMoneda 18 and
                ' 2 decimals gives 50.00 and then 55.56; when nMoneda equals the factor it stays
                ' 1000.00.
                _taxAmount = Math.Round(Math.Round(CDec(iFilaDoc.Item(StringTable.GetString(-943715327))) / CurrencyFactor, _decimalPlaces, MidpointRounding.AwayFromZero) * CurrencyFactor / nMoneda, _decimalPlaces, MidpointRounding.AwayFromZero)
                ' Payments pass True and invoices, purchases and credits pass False; other types
                ' leave TaxSummary empty, so the net amount below equals the total.
                Select Case _objectType
                    Case dcTipoObjeto.ldFactura, dcTipoObjeto.ldCompra, dcTipoObjeto.dcCreditoCliente, dcTipoObjeto.dcCreditoProveedor
                        TaxDocument.CalcularImpuestosSubDocumento(TaxSummary, _taxAmount, _netAmount, False)
                    Case dcTipoObjeto.dcPagoCobrar, dcTipoObjeto.dcPagoPagar
                        TaxDocument.CalcularImpuestosSubDocumento(TaxSummary, _taxAmount, _netAmount, True)
                End Select

                ' The net amount is the converted total minus the first total tax in the summary.
                _netAmount = _taxAmount - TaxSummary.TotalImpuesto(0)

                _documentDate = CDate(iFilaDoc.Item(StringTable.GetString(-943677372)))
                MaxCharge = CDec(iFilaDoc.Item(StringTable.GetString(-943703114)))
                ' For a cash document whose maximum charge equals its total to 6 decimals, the
                ' balance is the full charge only with sub-status 1 and is zero otherwise; any
                ' other case converts the charge the same way as the total.
                If CustomerType = dcTipoObjeto.dcContado AndAlso Math.Round(CDec(iFilaDoc.Item(StringTable.GetString(-943703114))), 6) = Math.Round(CDec(iFilaDoc.Item(StringTable.GetString(-943715327))), 6) Then
                    If CfdiSubStatus = 1 Then
                        _balanceAmount = CDec(iFilaDoc.Item(StringTable.GetString(-943703114)))
                    Else
                        _balanceAmount = 0
                    End If
                Else
                    _balanceAmount = Math.Round(Math.Round(CDec(iFilaDoc.Item(StringTable.GetString(-943703114))) / CurrencyFactor, _decimalPlaces, MidpointRounding.AwayFromZero) * CurrencyFactor / nMoneda, _decimalPlaces, MidpointRounding.AwayFromZero)
                End If
                ProcessIndex = CInt(iFilaDoc.Item(StringTable.GetString(-943714582)))
                InstallmentCount = CInt(iFilaDoc.Item(StringTable.GetString(-943715924)))

                ' LastCustomerIndex points at this document when status is 1 or it is cash,
                ' otherwise at the row's linked document; it drives the related-document queries
                ' below.
                If CfdiStatus = 1 Or CustomerType = dcTipoObjeto.dcContado Then
                    LastCustomerIndex = CustomerIndex
                Else
                    LastCustomerIndex = CLng(iFilaDoc(StringTable.GetString(-943714588)))
                End If

                ' Totals are refreshed here with the row amounts and again after the workflow line
                ' is rebuilt.
                Call RefreshTotals()

                'Leer impuestos del documento
                If Mostrar Then
                    eTipoObjeto = _objectType

                    ' Only payment types rebuild the tax combos: clear each, recompute taxes on
                    ' AmountToPay, add one entry per summary tax, then show only the panels that
                    ' received entries.
                    Select Case eTipoObjeto
                        Case dcTipoObjeto.dcPagoCobrar, dcTipoObjeto.dcPagoPagar
                            Dim nImp As celImpuesto
                            For Each nImp In _taxes
                                CType(GetLdc().Controls(StringTable.GetString(-943589968) & nImp.Numero).Controls(StringTable.GetString(-943589921) & nImp.Numero), ComboBox).Items.Clear()
                            Next

                            If CustomerIndex = 0 Then
                                Throw New Exception(StringTable.GetString(-943591080))
                            End If

                            TaxDocument.CalcularImpuestosSubDocumento(TaxSummary, AmountToPay, TaxTotal, True)

                            Dim nImpDoc As clsImpuestosDocumento.celImpuestoDocumento
                            For Each nImpDoc In TaxSummary.Impuestos

                                Dim nItem As ComboBox = CType(GetLdc().Controls(StringTable.GetString(-943589968) & nImpDoc.NumeroImpuesto).Controls(StringTable.GetString(-943589921) & nImpDoc.NumeroImpuesto), ComboBox)
                                ' Each entry shows the formatted percentage plus a suffix and
                                ' keeps the raw percentage as its string value.
                                nItem.Items.Add(New celValores(0, Format(nImpDoc.Porcentaje, StringTable.GetString(-943710070)) & StringTable.GetString(-943589491), CStr(nImpDoc.Porcentaje), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))

                            Next

                            Dim nImpC As celImpuesto
                            For Each nImpC In _taxes
                                ' In every tax panel the combo is shown and the sibling control is
                                ' hidden, whether or not the panel itself stays visible.
                                GetLdc().Controls(StringTable.GetString(-943589968) & nImpC.Numero).Controls(StringTable.GetString(-943589921) & nImpC.Numero).Visible = True
                                GetLdc().Controls(StringTable.GetString(-943589968) & nImpC.Numero).Controls(StringTable.GetString(-943589891) & nImpC.Numero).Visible = False
                                If CType(GetLdc().Controls(StringTable.GetString(-943589968) & nImpC.Numero).Controls(StringTable.GetString(-943589921) & nImpC.Numero), ComboBox).Items.Count = 0 Then
                                    GetLdc().Controls(StringTable.GetString(-943589968) & nImpC.Numero).Visible = False
                                Else
                                    GetLdc().Controls(StringTable.GetString(-943589968) & nImpC.Numero).Visible = True
                                    ' Panels with entries preselect the first percentage.
                                    CType(GetLdc().Controls(StringTable.GetString(-943589968) & nImpC.Numero).Controls(StringTable.GetString(-943589921) & nImpC.Numero), ComboBox).SelectedIndex = 0
                                End If
                            Next

                    End Select
                End If

                ' Observations are read by object type and the form's Indice, not by
                ' CustomerIndex.
                GetLcb().Text = Connection.LeerObservaciones(_objectType, Indice)

                'Leer el Complemento Fiscal de CFDI del Documento Relacionado
                nCons = Connection.Consultar(StringTable.GetString(-943591010) & LastCustomerIndex, True)
                Try

                    ' Without a related row the fiscal complement is left as it was.
                    If nCons.Rows.Count > 0 Then
                        nRow = nCons.Rows(0)

                        ' A non-empty stored complement replaces the current object, and its
                        ' relations are cleared before one is added below; otherwise the existing
                        ' object is edited in place.
                        If CStr(nRow.Item(StringTable.GetString(-943714727))).Length > 0 Then
                            FiscalComplement = clsComplementoFiscal.ObtenerObjeto(CStr(nRow.Item(StringTable.GetString(-943714727))))
                            FiscalComplement.BorrarRelacion()
                        End If

                        FiscalComplement.Serie = CStr(nRow.Item(StringTable.GetString(-943715989)))
                        FiscalComplement.Folio = CStr(nRow.Item(StringTable.GetString(-943715995)))

                        ' Receivable payments and receivable credits each add a relation of their
                        ' own kind and clear MetodoPago; other types just set the related
                        ' identifier.
                        Select Case _objectType
                            Case dcTipoObjeto.dcPagoCobrar
                                FiscalComplement.AgregarRelacion(StringTable.GetString(-943591363), CStr(nRow.Item(StringTable.GetString(-943714825))), LastCustomerIndex)
                                FiscalComplement.MetodoPago = String.Empty
                            Case dcTipoObjeto.dcAbonoCobrar
                                FiscalComplement.AgregarRelacion(StringTable.GetString(-943591372), CStr(nRow.Item(StringTable.GetString(-943714825))), LastCustomerIndex)
                                FiscalComplement.MetodoPago = String.Empty
                            Case Else
                                FiscalComplement.CFDIRelacionado = CStr(nRow.Item(StringTable.GetString(-943714825)))
                        End Select

                        ' The previous balance is the related amount in document currency, e.g.
                        ' 1000 with factor 20 gives 50.00.
                        FiscalComplement.SaldoAnterior = Math.Round(CDec(nRow.Item(StringTable.GetString(-943703114))) / CurrencyFactor, _decimalPlaces, MidpointRounding.AwayFromZero)

                        nRow = Nothing

                    End If

                Finally
                    If nCons IsNot Nothing Then
                        nCons.Dispose()
                    End If
                End Try


                ' The payment-method control is filled from the complement only for receivable
                ' payments that carry a non-empty FormaPago.
                If _objectType = dcTipoObjeto.dcPagoCobrar AndAlso FiscalComplement IsNot Nothing _
                AndAlso FiscalComplement.FormaPago IsNot Nothing AndAlso FiscalComplement.FormaPago.Length > 0 Then
                    GetSecondTaxCatalogControl().CodigoFiscal = FiscalComplement.FormaPago
                End If

                iFilaDoc = Nothing

            Finally
                If nDoc IsNot Nothing Then
                    nDoc.Dispose()
                End If
            End Try

            ' The payment date read from the document row is replaced by the linked document's
            ' date when a link exists.
            If LastCustomerIndex > 0 Then
                Dim Tmp As DataTable

                Tmp = Connection.Consultar(StringTable.GetString(-943591345) & LastCustomerIndex, True)

                Try
                    _paymentDate = CDate(Tmp.Rows(0)(StringTable.GetString(-943714849)))
                Finally
                    If Tmp IsNot Nothing Then
                        Tmp.Dispose()
                    End If
                End Try

            End If

            Dim tSubTipo As DataTable
            ' The query combines the company and the PAC catalog type; Rows(0) throws when it
            ' finds no row.
            tSubTipo = Connection.Consultar(StringTable.GetString(-943675452) & Empresa & StringTable.GetString(-943670263) & dcTipoObjeto.dcCatTipoPAC, True)
            Try
                ' The button text is read from a per-company key, passing the catalog row's value
                ' as the second argument.
                GetConfirmButton().Text = CStr(ReadKeyValue(StringTable.GetString(-943600547) & Empresa, CStr(tSubTipo.Rows(0).Item(StringTable.GetString(-943714839)))))
                Dim Entidad As dcTipoFolio
                Dim EntidadID As Long
                ' CodigoEntidad turns the button text into Entidad and EntidadID, which the lookup
                ' and the Tag below rely on.
                Connection.CodigoEntidad(dcTipoObjeto.dcCatTipoPAC, Empresa, False, String.Empty, GetConfirmButton().Text, 0, Entidad, EntidadID)
                Dim tConsTipoPAC As DataTable
                tConsTipoPAC = Connection.Consultar(StringTable.GetString(-943600542) & EntidadID, True)
                Try
                    If tConsTipoPAC.Rows.Count > 0 Then
                        ' A missing PAC row falls back to Ninguno instead of throwing.
                        PacType = CType(CByte(tConsTipoPAC.Rows(0).Item(StringTable.GetString(-943717029))), dcTipoPAC)
                    Else
                        PacType = dcTipoPAC.Ninguno
                    End If
                Finally
                    If tConsTipoPAC IsNot Nothing Then
                        tConsTipoPAC.Dispose()
                    End If
                End Try
                GetConfirmButton().Tag = Entidad
                ' Visibility is updated only after PacType is known.
                UpdateControlVisibility()
            Finally
                If tSubTipo IsNot Nothing Then
                    tSubTipo.Dispose()
                End If
            End Try
        Else
            ' A new document starts at factor 1, and each configured tax enters the summary with
            ' zero amount and its percentage.
            CurrencyFactor = 1

            GetLcf().MostrarGuardar(True)

            'Agrega el Impuesto y el porcentaje del mismo para la suma correcta de Impuesto y para la re-afectación del mismo
            Dim nImp As celImpuesto
            For Each nImp In _taxes
                TaxSummary.AgregarImpuesto(nImp.Numero, nImp.Porcentaje, 0)
                TaxSummary.ActualizarPorcentajeImpuestoGeneral(nImp.Numero) = nImp.Porcentaje
            Next

        End If

        If Mostrar Then
            ' The old workflow line is disposed before it is replaced, so only one instance stays
            ' alive.
            If LineaFlujoTrabajo IsNot Nothing Then
                LineaFlujoTrabajo.Dispose()
                LineaFlujoTrabajo = Nothing
            End If

            LineaFlujoTrabajo = New clsLineaFlujoTrabajo(Empresa, flFlujoTrabajo.Cargos, flFase.Aplicacion, flEtapa.Calculo, _objectType, _clientIndex, Connection)

        End If

        Call RefreshTotals()

        If Mostrar Then
            ' The Tag keeps the full timestamp that Guardar compares against FechaReforma2012; the
            ' text is only its formatted display.
            GetDateButton().Tag = Now
            GetDateButton().Text = Functions.Formato(Now, tvTipoCampo.tvFechaHora, 0, True, False)

            Select Case _objectType
                ' Receivable payments and credits keep the current date and cannot change it.
                Case dcTipoObjeto.dcPagoCobrar, dcTipoObjeto.dcAbonoCobrar
                    GetDateButton().Enabled = False
            End Select

            GetLcd().IndiceConceptoDocumento = 0
            GetLct().IndiceConceptoDocumento = 0

            ' Client data is loaded into _client by _clientIndex before the header panel is filled
            ' from it.
            Variables.MostrarDatosCliente(Connection, _client, _clientIndex, False, Empresa, 0)
            FillClientPanel(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), _client)

            GetLch().CargarNuevo(True, String.Empty, String.Empty)

            Call InitializeForm(1)

            ' The client control is set after InitializeForm(1), so initialization cannot
            ' overwrite the index.
            GetClientControl().IndiceCliente = _clientIndex

        End If

    End Sub
#End Region

#Region " Guardar_Registro "

    ''' <summary>
    ''' A new record is saved only while tab 1's modify button is active; validation runs before any
    ''' command is sent.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        If (Nuevo <> False) And ObtenerFichas().BotonModificando(1) = False Then Return False

        If Not ValidateChange(1) Then Return False

        ' The wait indicator is cleared on both the failure and success paths.
        Espera_Guardar(True)
        Connection.Ejecutar(StringTable.GetString(-943703920), False)

        ' A failed SavePayment sends a different command than a successful one and returns False
        ' before Guardado or any button state changes.
        If Not SavePayment(1) Then
            Connection.Ejecutar(StringTable.GetString(-943712770), False)
            Espera_Guardar(False)
            Return False
        End If
        Connection.Ejecutar(StringTable.GetString(-943708796), False)
        Call Guardado(Indice, Nuevo)
        Espera_Guardar(False)

        ObtenerFichas().BotonModificando(1) = False

        ' Receivable types re-enable their own document line; each pending index is then
        ' re-enabled as well.
        Select Case _objectType
            Case dcTipoObjeto.dcPagoCobrar, dcTipoObjeto.dcAbonoCobrar, dcTipoObjeto.dcCreditoCliente
                Call EnableDocumentLine(True, Indice)
        End Select

        Dim Tmp As dcTipoObjeto
        Dim nFichas As objFichas.Fichas

        If PendingIndices.Length > 0 Then
            Dim iReg As Long

            For Each iReg In PendingIndices
                Call EnableDocumentLine(True, iReg)
            Next
        End If

        If Nuevo <> False Then
            ' The open entry is moved from IndiceOrigen to the new Indice before Nuevo is cleared.
            Call MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice, 0)
            Nuevo = False

            Tmp = _objectType

            Select Case Tmp
                Case dcTipoObjeto.ldFactura, dcTipoObjeto.ldCompra, dcTipoObjeto.dcPagoCobrar, _
                      dcTipoObjeto.dcPagoPagar, dcTipoObjeto.dcCreditoCliente
                    ' A form opened for a specific document closes after the first save; otherwise
                    ' a tool-strip button is added and the tabs are redrawn.
                    If CustomerIndex > 0 Then
                        Me.Close()
                    Else
                        nFichas = ObtenerFichas()
                        Call AddToolStripButtonFor(Me.Nombre, nFichas, StringTable.GetString(-943604721), 4, StringTable.GetString(-943674868), String.Empty, 2, Nothing, Nothing, 1)
                        EstablecerFichas(nFichas)
                        ObtenerFichas().Dibujar = True
                    End If

                    ' The extra button and menu entry apply only to invoices with an advance
                    ' concept dated on or after FechaReforma2012, taken from the date button's
                    ' Tag.
                    If CDate(GetDateButton().Tag) >= Variables.FechaReforma2012 Then
                        If Me._objectType = dcTipoObjeto.ldFactura And GetLcd().TipoConcepto = dcTipoConcepto.dcAnticipo Then
                            nFichas = ObtenerFichas()
                            Call AddToolStripButtonFor(Me.Nombre, nFichas, StringTable.GetString(-943589754), 6, StringTable.GetString(-943674868), String.Empty, 3, Nothing, Nothing, 1)
                            EstablecerFichas(nFichas)
                            AgregarMenuConfig(StringTable.GetString(-943589754), 6)
                        End If
                    End If
                Case Else
                    Me.Close()
            End Select

            MostrarGuardar(False)
        Else
            MostrarGuardar(False)
        End If

        ' Named trackers are disposed before the base class completes the save and supplies the
        ' result.
        Call DisposeTrackersNamed(StringTable.GetString(-943708812))
        Return MyBase.Guardar()
    End Function

#End Region

End Class
