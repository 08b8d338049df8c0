' Turns the payment method chosen on a purchase document form into a set of derived charge
' documents, and handles the form's modify, cancel, title and customer-loading events.
' GenerateInstallments reads the payment method control and works out dates and amounts for a
' single deferred payment or for an advance plus installments. It calls CreateInstallmentDocument
' once per document. That method reserves a folio, writes one row with amounts scaled by the
' exchange rate, saves its taxes, and records the matching charge and payment entries. Every new
' document links back to the form's record through Indice, and customer selection flows through
' HandleToolbarAction into LoadClientData, which refreshes the title, taxes and totals.
#Region "Directivas de importación"

Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura.Captura
#End Region

Partial Public Class frm_cmCompra
    Inherits frmDatos

#Region "Declaraciones"

#End Region
#Region "Interfaz para la manipulación del registro"

''' <summary>
''' Creates and saves one derived document for amount and returns False only when no folio can be
''' obtained. The status argument is the document's sequence number within the plan. referenceSeries
''' receives the number of documents in the plan. decimals sets the rounding of the stored amounts.
''' </summary>
Private Function CreateInstallmentDocument(ByVal documentType As dcTipoObjeto, ByVal series As String, ByVal conceptIndex As Long, ByVal status As Integer, ByVal documentDate As DateTime, ByVal amount As Decimal, ByVal taxes As clsImpuestosDocumento, ByVal decimals As Integer, ByVal referenceSeries As Integer) As Boolean

Dim entityReference As String = ""
Dim folioReference As Long
Dim taxTotal As Decimal
Dim usesSeries As Boolean
Dim folioType As dcTipoFolio
Dim maximumFolio As Long
Dim folio As Long
Dim row As DataRow
Dim invoiceIndex As Long
Dim dueDate As DateTime
     ' Asks for the last folio used for this document type and series and adds one. The call also
     ' fills usesSeries, entityReference, folioReference, folioType and maximumFolio by reference,
     ' and folioReference is written to the row later.
     folio = AppGlobals.Connection.CodigoEntidad(documentType, Empresa, usesSeries, entityReference, series, folioReference, folioType, maximumFolio) + 1
     ' A negative folio is the only failure case: the user gets a message, and nothing has been
     ' written yet.
     If folio < 0 Then
          Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 10, ""), MsgBoxStyle.Information, StringTable.GetString(-943712925))
          Return False
     End If
     ' Reserves the folio, moving up one at a time until the save succeeds, so a folio already
     ' taken is skipped rather than reused.
     Do Until AppGlobals.Connection.GuardarCodigoEntidad(documentType, Empresa, series, folio)
          folio = folio + 1
     Loop
     invoiceIndex = 0
     Dim serverTime As DateTime = AppGlobals.Connection.HoraServidor()
     ' Purchase invoices take the date stored in the refresh button's Tag; every other object type
     ' uses the server clock, including its time of day.
     dueDate = CDate(GetRefreshButton().Tag).Date
     If _objectType <> dcTipoObjeto.DocumentoFacturasCompra Then dueDate = serverTime
     Using cic As New clsImpuestosDocumento(AppGlobals.Connection, invoiceIndex)
          ' Fills cic with the taxes for amount alone and returns their sum in taxTotal, so each
          ' document carries its own share of the parent's taxes.
          Call taxes.CalcularImpuestosSubDocumento(cic, amount, taxTotal, False)
          Using table As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943677420), StringTable.GetString(-943681577), True, True)
               ' The row is added before ValoresPredeterminados runs so the defaults are applied
               ' to a row that is already in the table; the explicit assignments below then
               ' override them.
               row = table.NewRow
               table.Rows.Add(row)
               Call AppGlobals.Connection.ValoresPredeterminados(table, row)
               row(StringTable.GetString(-943717296)) = Empresa
               row(StringTable.GetString(-943716875)) = GetCustomerCodeControl().IndiceCliente
               row(StringTable.GetString(-943716869)) = dcTipoObjeto.Cliente
               row(StringTable.GetString(-943717850)) = documentType
               row(StringTable.GetString(-943715989)) = series
               row(StringTable.GetString(-943715995)) = folio
               row(StringTable.GetString(-943685348)) = GetPaymentMethodControl().IndiceFormaPago
               ' With no payment method selected, both the payment type and credit type are stored
               ' as zero instead of being read from the control.
               If GetPaymentMethodControl().IndiceFormaPago = 0 Then
                    row(StringTable.GetString(-943714639)) = 0
                    row(StringTable.GetString(-943714649)) = 0
               Else
                    row(StringTable.GetString(-943714639)) = GetPaymentMethodControl().TipoFormaPago
                    row(StringTable.GetString(-943714649)) = GetPaymentMethodControl().TipoCredito
               End If
               row(StringTable.GetString(-943706937)) = dueDate
               row(StringTable.GetString(-943714849)) = dueDate.Date
               row(StringTable.GetString(-943714839)) = AppGlobals.FormatDateText(dueDate)
               row(StringTable.GetString(-943703060)) = GetCurrencyControl().IndiceMoneda(0D)
               row(StringTable.GetString(-943717442)) = GetCurrencyControl().TipoCambio
               ' Stored amounts are in the exchange-rate-converted currency and rounded to
               ' decimals, e.g. taxTotal 10, rate 17.5 and decimals 2 give 175.00.
               row(StringTable.GetString(-943714825)) = Decimal.Round(taxTotal * GetCurrencyControl().TipoCambio, decimals)
               row(StringTable.GetString(-943715327)) = Decimal.Round(amount * GetCurrencyControl().TipoCambio, decimals)
               row(StringTable.GetString(-943704759)) = dcEstadoDocumento.Operado
               row(StringTable.GetString(-943703114)) = Decimal.Round(amount * GetCurrencyControl().TipoCambio, decimals)
               row(StringTable.GetString(-943703066)) = conceptIndex
               row(StringTable.GetString(-943714588)) = Indice
               row(StringTable.GetString(-943677366)) = documentDate.Date
               row(StringTable.GetString(-943677372)) = documentDate.Date
               row(StringTable.GetString(-943714582)) = status
               row(StringTable.GetString(-943676471)) = Indice
               row(StringTable.GetString(-943704769)) = _documentType
               row(StringTable.GetString(-943715924)) = referenceSeries
               row(StringTable.GetString(-943694072)) = folioReference
               row(StringTable.GetString(-943694078)) = LicenseManager.CurrentUser.ID
               row(StringTable.GetString(-943686608)) = LicenseManager.CurrentUser.Nombre
               Call AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
               ' The new record's index only exists after Guardar, so it is read back from the
               ' same row; the taxes and the ledger entries below all depend on it.
               invoiceIndex = CLng(row(StringTable.GetString(-943717056)))
               row = Nothing
          End Using
          ' Taxes are saved only after the row, because they are keyed by invoiceIndex.
          Call cic.Guardar(invoiceIndex, GetCurrencyControl().TipoCambio)
          Call cic.ActualizarDocumento(True, GetCurrencyControl().TipoCambio)
     End Using
     ' Records the charge against the customer for the converted amount, due on dueDate.
     Call AppGlobals.Connection.AgregarCargo(invoiceIndex, GetCustomerCodeControl().IndiceCliente, dcTipoObjeto.Cliente, amount * GetCurrencyControl().TipoCambio, dueDate, documentType, documentDate, Empresa, True)
     ' A positive amount also gets a payment from this form's record and a second charge on the
     ' new document itself. A zero or negative amount gets a single statement built around the new
     ' index instead.
     If amount > 0 Then
          Call AppGlobals.Connection.AgregarPago(invoiceIndex, Me.Indice, _objectType, amount * GetCurrencyControl().TipoCambio, dueDate, documentType, dueDate, Empresa, True)
          Call AppGlobals.Connection.AgregarCargo(invoiceIndex, invoiceIndex, documentType, amount * GetCurrencyControl().TipoCambio, dueDate, documentType, documentDate, Empresa, True)
     Else
          Call AppGlobals.Connection.Ejecutar(StringTable.GetString(-943677222) & CStr(invoiceIndex) & StringTable.GetString(-943703518), False)
     End If
     Return True

End Function

''' <summary>
''' Builds the derived documents for the form's payment method and returns False when a document
''' cannot be created or the credit type is 3. Payment type 1 creates nothing and returns True.
''' </summary>
Private Function GenerateInstallments() As Boolean

Dim paymentDate As DateTime
Dim dueDate As DateTime
Dim status As Integer
Dim installmentCount As Integer
Dim baseAmount As Decimal
Dim extraDocuments As Integer
Dim documentTaxes As clsImpuestosDocumento
Dim installment As Integer
Dim startDate As DateTime
Dim advanceAmount As Decimal
Dim installmentAmount As Decimal
Dim firstInstallmentAmount As Decimal
Dim scheduledTotal As Decimal
Dim commissionLine As capLinea
Dim interestLine As capLinea
     If GetPaymentMethodControl().TipoFormaPago = 1 Then Return True
     Dim serverTime As DateTime = AppGlobals.Connection.HoraServidor()
     ' One tax object for the parent record is shared by every CreateInstallmentDocument call
     ' below; the Finally block disposes it.
     documentTaxes = New clsImpuestosDocumento(AppGlobals.Connection, Me.Indice)
     Try
     ' Plans start on the same date rule that CreateInstallmentDocument uses for its due date.
     startDate = CDate(GetRefreshButton().Tag).Date
     If _objectType <> dcTipoObjeto.DocumentoFacturasCompra Then startDate = serverTime
     ' Credit type 1 is a single payment for the whole _total. Its due date is pushed forward by
     ' TiempoDePago units chosen by TipoTiempoUnPago: days, weeks, fortnights or months.
     If GetPaymentMethodControl().TipoCredito = 1 Then
          dueDate = startDate
          Select Case GetPaymentMethodControl().TipoTiempoUnPago
               Case 1
                    dueDate = DateAdd(DateInterval.Day, GetPaymentMethodControl().TiempoDePago, dueDate)
               Case 2
                    dueDate = DateAdd(DateInterval.WeekOfYear, GetPaymentMethodControl().TiempoDePago, dueDate)
               Case 3
                    ' Fortnights are expressed as half the count in months, plus 15 days when the
                    ' count is odd.
                    dueDate = DateAdd(DateInterval.Month, GetPaymentMethodControl().TiempoDePago / 2, dueDate)
                    dueDate = DateAdd(DateInterval.Day, (GetPaymentMethodControl().TiempoDePago Mod 2) * 15, dueDate)
               Case 4
                    dueDate = DateAdd(DateInterval.Month, GetPaymentMethodControl().TiempoDePago, dueDate)
          End Select
          ' The single document uses sequence 1, a plan size of 1 and six decimals.
          If CreateInstallmentDocument(GetPaymentMethodControl().TipoDocumento(dcDocumentoAplicadoFormaPago.Parcialidades), GetPaymentMethodControl().SerieDocumento(dcDocumentoAplicadoFormaPago.Parcialidades), GetPaymentMethodControl().IndiceConcepto(dcDocumentoAplicadoFormaPago.Parcialidades), 1, dueDate, _total, documentTaxes, 6, 1) = False Then Return False
          AppGlobals.Connection.Ejecutar(StringTable.GetString(-943676615) & CStr(Me.Indice) & StringTable.GetString(-943703518), False)
     End If
     ' Aplicación de las parcialidades
     If GetPaymentMethodControl().TipoCredito = 2 Then
          installmentCount = GetPaymentMethodControl().TotalParcialidades
          commissionLine = FindCommissionLine()
          interestLine = FindInterestLine()
          ' Commission and interest already on the document's lines are taken out first, so
          ' advance, commission and installments are all computed on the net base.
          baseAmount = _total
          If commissionLine IsNot Nothing Then baseAmount -= CDec(commissionLine.Valor(StringTable.GetString(-943706520)))
          If interestLine IsNot Nothing Then baseAmount -= CDec(interestLine.Valor(StringTable.GetString(-943706520)))
          ' The advance amount includes the commission, and the combined figure is rounded to the
          ' company's sale-amount decimals.
          advanceAmount = Decimal.Round(GetPaymentMethodControl().ValorAnticipo(baseAmount) + GetPaymentMethodControl().ValorComision(baseAmount), _datosEmpresa.DecimalImportesVenta)
          installmentAmount = Decimal.Round(GetPaymentMethodControl().ValorParcialidad(baseAmount, 0), _datosEmpresa.DecimalImportesVenta)
          firstInstallmentAmount = installmentAmount
          scheduledTotal = (installmentAmount * installmentCount) + advanceAmount
          ' Rounding leftovers all land on the first installment. Example: financed 100, no
          ' advance, 3 installments of 33.33 give scheduledTotal 99.99, so the first installment
          ' becomes 33.34.
          firstInstallmentAmount = firstInstallmentAmount + Decimal.Round((GetPaymentMethodControl().ValorFinanciadoConIntereses(baseAmount, 0) + advanceAmount) - scheduledTotal, _datosEmpresa.DecimalImportesVenta)
          status = 0
          extraDocuments = 0
          ' An advance becomes its own document dated on startDate with sequence 1, and
          ' extraDocuments counts it in the plan size passed to every later document.
          If advanceAmount > 0 Then
               status += 1
               extraDocuments += 1
               If CreateInstallmentDocument(GetPaymentMethodControl().TipoDocumento(dcDocumentoAplicadoFormaPago.AnticipoProveedor), GetPaymentMethodControl().SerieDocumento(dcDocumentoAplicadoFormaPago.AnticipoProveedor), GetPaymentMethodControl().IndiceConcepto(dcDocumentoAplicadoFormaPago.AnticipoProveedor), status, startDate, advanceAmount, documentTaxes, _datosEmpresa.DecimalImportesVenta, installmentCount + extraDocuments) = False Then Return False
          End If
          ' Incluyendo Parcialidades
          Call AppGlobals.Functions.IniciarProgreso(1, True, installmentCount, Me)
          paymentDate = startDate
          For installment = 1 To installmentCount
               Call AppGlobals.Functions.Avanzar()
               ' With PagoAnticipado, each installment is dated at the start of its period, so the
               ' first one falls on startDate; otherwise the date is advanced first and the
               ' installment falls at the end of its period.
               If GetPaymentMethodControl().PagoAnticipado = True Then
                    status = status + 1
                    If installment = 1 Then
                         If CreateInstallmentDocument(GetPaymentMethodControl().TipoDocumento(dcDocumentoAplicadoFormaPago.Parcialidades), GetPaymentMethodControl().SerieDocumento(dcDocumentoAplicadoFormaPago.Parcialidades), GetPaymentMethodControl().IndiceConcepto(dcDocumentoAplicadoFormaPago.Parcialidades), status, paymentDate, firstInstallmentAmount, documentTaxes, 6, installmentCount + extraDocuments) = False Then Return False
                    Else
                         If CreateInstallmentDocument(GetPaymentMethodControl().TipoDocumento(dcDocumentoAplicadoFormaPago.Parcialidades), GetPaymentMethodControl().SerieDocumento(dcDocumentoAplicadoFormaPago.Parcialidades), GetPaymentMethodControl().IndiceConcepto(dcDocumentoAplicadoFormaPago.Parcialidades), status, paymentDate, installmentAmount, documentTaxes, 6, installmentCount + extraDocuments) = False Then Return False
                    End If
               End If
               ' paymentDate advances cumulatively from the previous installment, by ValorPeriodo
               ' units of the configured period type.
               Select Case GetPaymentMethodControl().TipoPeriodo
                    Case grTipoPeriodo.Días
                         paymentDate = DateAdd(DateInterval.Day, GetPaymentMethodControl().ValorPeriodo, paymentDate)
                    Case grTipoPeriodo.Semanas
                         paymentDate = DateAdd(DateInterval.WeekOfYear, GetPaymentMethodControl().ValorPeriodo, paymentDate)
                    Case grTipoPeriodo.Quincenas
                         paymentDate = DateAdd(DateInterval.Month, GetPaymentMethodControl().ValorPeriodo / 2, paymentDate)
                         paymentDate = DateAdd(DateInterval.Day, (GetPaymentMethodControl().ValorPeriodo Mod 2) * 15, paymentDate)
                    Case grTipoPeriodo.Meses
                         paymentDate = DateAdd(DateInterval.Month, GetPaymentMethodControl().ValorPeriodo, paymentDate)
               End Select
               If GetPaymentMethodControl().PagoAnticipado = False Then
                    status = status + 1
                    If installment = 1 Then
                         If CreateInstallmentDocument(GetPaymentMethodControl().TipoDocumento(dcDocumentoAplicadoFormaPago.Parcialidades), GetPaymentMethodControl().SerieDocumento(dcDocumentoAplicadoFormaPago.Parcialidades), GetPaymentMethodControl().IndiceConcepto(dcDocumentoAplicadoFormaPago.Parcialidades), status, paymentDate, firstInstallmentAmount, documentTaxes, 6, installmentCount + extraDocuments) = False Then Return False
                    Else
                         If CreateInstallmentDocument(GetPaymentMethodControl().TipoDocumento(dcDocumentoAplicadoFormaPago.Parcialidades), GetPaymentMethodControl().SerieDocumento(dcDocumentoAplicadoFormaPago.Parcialidades), GetPaymentMethodControl().IndiceConcepto(dcDocumentoAplicadoFormaPago.Parcialidades), status, paymentDate, installmentAmount, documentTaxes, 6, installmentCount + extraDocuments) = False Then Return False
                    End If
               End If
          Next installment
          ' After every document exists, a statement is run with the total document count and the
          ' parent's index.
          AppGlobals.Connection.Ejecutar(StringTable.GetString(-943676548) & CStr(installmentCount + extraDocuments) & StringTable.GetString(-943676517) & CStr(Me.Indice) & StringTable.GetString(-943703518), False)
          Call AppGlobals.Functions.TerminarProgreso()
     End If
     ' Credit type 3 is rejected with a message and False, after any type 1 or 2 documents have
     ' already been created.
     If GetPaymentMethodControl().TipoCredito = 3 Then
          MsgBox(StringTable.GetString(-943604855))
          Return False
     End If
     Return True
     Finally
          ' Runs on every path past the tax object's creation, including the early False returns.
          documentTaxes.Dispose()
     End Try

End Function

#End Region
#Region "Administración de la lista de elementos"

''' <summary>
''' Only delivery notes (Remisiones) react: when the toolbar item's Tag is zero, the chosen content
''' becomes the selected tab button and the save button is shown.
''' </summary>
Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)

     Select Case _objectType
          Case dcTipoObjeto.Remisiones
               If CByte(GetToolStrip().Items(StringTable.GetString(-943684645)).Tag) = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = IndiceContenido
                    MostrarGuardar(True)
               End If
     End Select

End Sub

Protected Overrides Sub Cancelar()

Dim index As Long
     ' Only tab 1 is checked: if it was being modified, it is marked as not loaded and reloaded
     ' from storage, which discards the edits.
     For index = 1 To 1
          If ObtenerFichas().BotonModificando(index) Then
               ObtenerFichas().BotonCargado(index) = False
               Call LoadDocument(index)
          End If
     Next index
     Call MostrarGuardar(False)

End Sub

#End Region
#Region "Personalización de la estructura del encabezado"

Protected Overrides Sub TituloVentana()
     ' Keeps the title up to the first separator, then appends the separator, the series and
     ' folio, and the customer's business name. The title must already contain the separator,
     ' because InStr returns 0 when it is missing and Substring would then get -1.
     Me.Text = Me.Text.Substring(0, InStr(Me.Text, StringTable.GetString(-943711179)) - 1) & StringTable.GetString(-943711179) & GetDocumentFolioControl().SerieFolio & StringTable.GetString(-943680817) & _customer.RazonSocial
End Sub

Public Overrides Sub GeneralHabilitado(ByVal Valor As Boolean)
     MyBase.GeneralHabilitado(Valor)
End Sub

#End Region
#Region "Acceso a la estructura de conceptos"

Private Sub HandleToolbarAction(ByVal sender As Object, ByVal value As Boolean)

     ' Any of these actions marks tab 1 as being modified before the sender is inspected.
     ObtenerFichas().BotonModificando(1) = True
     ' state starts at 1 and drops to 0 on the first failed check. Later checks require state = 1,
     ' so only the first failure shows a message.
     Dim state As Byte = 1
     Select Case CType(sender, Control).Name
          Case StringTable.GetString(-943654588)
               Call LoadClientData()
               Call AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), _customer)
               Call UpdateButtonStates()
               SendKeys.Send(StringTable.GetString(-943681823))
          Case StringTable.GetString(-943654902)
               Call UpdateButtonStates()
          Case StringTable.GetString(-943676077)
               ' For payment type 2 with a commission and a credit type other than 1, the
               ' commission product code must exist for this company.
               If GetPaymentMethodControl().TipoFormaPago = 2 And GetPaymentMethodControl().TipoCredito <> 1 And GetPaymentMethodControl().PorcentajeComision > 0 And state = 1 Then
                    If AppGlobals.Variables.BuscarCodigoProducto(AppGlobals.Connection, Empresa, GetPaymentMethodControl().CodigoComision) = 0 Then
                         state = 0
                         Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 11, ""), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    End If
               End If
               ' VB's And binds tighter than Or, so this reads as (single payment with interest)
               ' Or (payment type 2 whose interest type is not 1), combined with a selected
               ' payment method and state = 1. All operands are evaluated, because And/Or do not
               ' short-circuit.
               If (GetPaymentMethodControl().TipoCredito = 1 And GetPaymentMethodControl().InteresUnPago > 0 Or GetPaymentMethodControl().TipoFormaPago = 2 And GetPaymentMethodControl().TipoInteres <> 1) And GetPaymentMethodControl().IndiceFormaPago > 0 And state = 1 Then
                    If AppGlobals.Variables.BuscarCodigoProducto(AppGlobals.Connection, Empresa, GetPaymentMethodControl().CodigoInteres) = 0 Then
                         state = 0
                         Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 26, ""), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    End If
               End If
               If GetPaymentMethodControl().VerificarAcceso(LicenseManager.CurrentUser.IndicesGrupoTrabajo) = False And state = 1 Then
                    state = 0
                    Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 14, ""), MsgBoxStyle.Information, StringTable.GetString(-943712925))
               End If
               ' A rejected payment method is cleared by setting its index to 0, and no keystroke
               ' is sent.
               If state = 1 Then
                    SendKeys.Send(StringTable.GetString(-943681823))
               Else
                    GetPaymentMethodControl().IndiceFormaPago = 0
               End If
          Case Else
               SendKeys.Send(StringTable.GetString(-943681823))
     End Select

End Sub

#End Region
#Region "Acceso a la estructura de datos"

''' <summary>
''' Loads the selected customer into _customer, then rebuilds the title, tax lines and totals.
''' </summary>
Private Sub LoadClientData()

Dim applyTaxes As Byte
     Call AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _customer, GetCustomerCodeControl().IndiceCliente, True, Empresa, 0)
     Call TituloVentana()
     applyTaxes = 0
     Select Case _objectType
          Case dcTipoObjeto.DocumentoFacturasCompra
               ' Purchase invoices and purchase orders reload taxes only when new. Remisiones set
               ' the flag always, but the check below also requires Nuevo, so only new records
               ' reload. Devoluciones never do.
               If Nuevo = True Then applyTaxes = 1
          Case dcTipoObjeto.OrdenesCompra
               If Nuevo = True Then applyTaxes = 1
          Case dcTipoObjeto.Remisiones
               applyTaxes = 1
          Case dcTipoObjeto.Devoluciones
     End Select
     If Nuevo And applyTaxes = 1 Then
          ' Replaces _taxes with the customer's taxes, using both the customer's and the company's
          ' RFC.
          Call AppGlobals.Connection.CargarImpuestos(_taxes, Empresa, imImpuestos.Cliente, GetCustomerCodeControl().IndiceCliente, dcTipoObjeto.Cliente, _customer.RFC, _datosEmpresa.RFC, False)
     End If
     Call FillTaxLines()
     Call WriteTotals()

End Sub

''' <summary>
''' Hides accBoton; the parameters match a standard event handler.
''' </summary>
Private Sub HideAccBoton(ByVal sender As Object, ByVal e As EventArgs)

     Me.accBoton.Hide()

End Sub

#End Region

End Class
