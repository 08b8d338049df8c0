' Turns an imported invoice into stored records. CreatePaymentSchedule splits the invoice total
' into one or more receivable documents according to the payment method's credit type, and
' SaveDocumentRecord writes each document with its taxes, a workflow step, a charge and a payment.
' ImportXmlInvoice stores stamp data from the loaded CFDI XML in the CFD table, and
' pActualizarFacturaXML rebuilds that XML from SignatureBytes so it can call ImportXmlInvoice for
' another record. GuardarConceptoIVAImportado adds an IVA line to the invoice details, and
' GenerateQrCode builds the QR image bytes. Two event handlers clamp the exchange-rate box and
' keep the retention checkbox in step. All of them read shared form controls through Get
' accessors; the currency display's exchange rate scales the amounts that are saved.
#Region " Imports "

Imports System.Xml
Imports System.Web.HttpUtility
Imports DrataLor
Imports DrataLor.Estructuras

#End Region

Partial Public Class frmImportarFactura
    Inherits Form

#Region " Miembros "

#End Region

#Region " Control "

    ''' <summary>
    ''' Runs when the exchange-rate box loses focus and clamps its value between 0 and the number
    ''' shown in the note label. The text is first reformatted as a decimal with the company's sales
    ''' decimals. A negative value then becomes "0", and a value above Val of the label text becomes
    ''' the label text. With the label showing 500, typing 650 leaves 500 and typing -3 leaves 0.
    ''' Each read of the value is a Get, FormatoValor, Set round trip on the box.
    ''' </summary>
    Private Sub ValidateImportAmounts(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExchangeRateTextBox.Leave
        Dim _CajaTipoCambio As TextBox
        Dim _Valor As Object
        AppGlobals.Functions.FormatoTexto(GetExchangeRateTextBox(), tvTipoCampo.Decimal, Company.DecimalImportesVenta, False)
        _CajaTipoCambio = GetExchangeRateTextBox()
        _Valor = AppGlobals.Functions.FormatoValor(_CajaTipoCambio, tvTipoCampo.Decimal, Company.DecimalImportesVenta)
        SetExchangeRateTextBox(_CajaTipoCambio)
        If CDec(_Valor) < 0 Then
            GetExchangeRateTextBox().Text = "0"
        End If
        ' The value is read again because the previous step may have replaced the text with "0",
        ' and the upper check must see the value after the lower clamp.
        _CajaTipoCambio = GetExchangeRateTextBox()
        _Valor = AppGlobals.Functions.FormatoValor(_CajaTipoCambio, tvTipoCampo.Decimal, Company.DecimalImportesVenta)
        SetExchangeRateTextBox(_CajaTipoCambio)
        ' Val takes the leading number of the label text and gives 0 when the text does not start
        ' with one.
        If CDec(_Valor) > CDec(Val(GetNoteLabel().Text)) Then
            GetExchangeRateTextBox().Text = GetNoteLabel().Text
        End If
    End Sub

#End Region

#Region " Métodos "

#Region " Generar Documentos "

    ''' <summary>
    ''' Creates the receivable documents for the imported invoice identified by _IndicePoliza and
    ''' returns False as soon as any SaveDocumentRecord call fails. Credit types 1 and 3 produce a
    ''' single document for the whole invoice. Type 2 produces an optional advance document plus one
    ''' document per instalment, starting at the number in the reference box. The document count is
    ''' then written to PolizaFormaPago.TipoCambioPago.
    ''' </summary>
    Private Function CreatePaymentSchedule( _
        ByVal _IndicePoliza As Long, _
        ByVal _TotalPoliza As Decimal, _
        ByVal _TipoCambio As Decimal, _
        ByVal _Impuestos As Collection _
    ) As Boolean
        Dim _FechaPago As Date
        Dim _FechaParcialidad As Date
        Dim _Impuesto As celImpuesto
        ' Five slots, indexed by celImpuesto.Numero - 1, so each tax's Numero must be between 1
        ' and 5 or the assignment raises an index error.
        Dim _ImportesImpuestos(4) As Decimal
        ' The browse button's Tag must hold a date. Its date part is the starting point for every
        ' due date computed below.
        Dim _FechaBase As Date = CDate(GetBrowseButton().Tag).Date
        Dim _ParcialidadInicial As Integer
        Dim _NumeroParcialidades As Integer
        Dim _TotalPesos As Decimal
        Dim _TotalConImpuestos As Decimal
        Dim _Parcialidad As Integer

        '
        'Se agrega el impuesto trasladado al total-
        _TotalConImpuestos = _TotalPoliza
        For Each _Elemento In _Impuestos
            _Impuesto = CType(_Elemento, celImpuesto)
            ' Each tax is a percentage of the pre-tax total. A total of 1000 with a 16% tax in
            ' slot 1 stores 160 there and raises _TotalConImpuestos to 1160.
            _ImportesImpuestos(_Impuesto.Numero - 1) = _TotalPoliza * (_Impuesto.Porcentaje / 100)
            _TotalConImpuestos += _ImportesImpuestos(_Impuesto.Numero - 1)
        Next
        '
        'SI ES POLIZA DE VENTA O PERIODICO, GENERA UN DOCUMENTO DE PAGO, POR EL TOTAL DE LA FACTURA-
        If GetPaymentMethodControl().TipoCredito = 1 Or GetPaymentMethodControl().TipoCredito = 3 Then
            'Si el tipo de crédito es Por amortización, entonces las importaciones se aplican en el momento del pago-
            _FechaPago = _FechaBase
            ' Type 3 takes its delay in days from TiempoPagoRenta. Type 1 picks its rule from
            ' TipoTiempoUnPago, and any value outside the four cases leaves the due date on the
            ' base date.
            If GetPaymentMethodControl().TipoCredito <> 3 Then
                Select Case GetPaymentMethodControl().TipoTiempoUnPago
                    ' The due date is TiempoDePago days after the base; a value of 30 gives a due
                    ' date 30 days after the base date.
                    Case 1
                        'Dias despues de entregada la mercancía-
                        _FechaPago = DateAdd(DateInterval.Day, GetPaymentMethodControl().TiempoDePago, _FechaPago)
                    Case 2
                        'Una semana despues-
                        _FechaPago = DateAdd(DateInterval.WeekOfYear, 1, _FechaPago)
                    ' Both date adds in this case are repeated in the QuincenasA_B step of the
                    ' instalment loop.
                    Case 3
                        '15 y 30 de cada mes-  
                        'Agrega 15 días antes de entrar al ciclo / pues empiezan 15 días despues de entregada la mercancía
                        _FechaPago = DateAdd(DateInterval.Month, 0.5, _FechaPago)
                        _FechaPago = DateAdd(DateInterval.Day, 15, _FechaPago)
                    ' The due date moves forward by TiempoDePago months from the base date.
                    Case 4
                        'Despues de .. meses-
                        _FechaPago = DateAdd(DateInterval.Month, GetPaymentMethodControl().TiempoDePago, _FechaPago)
                End Select
            Else
                _FechaPago = DateAdd(DateInterval.Day, GetPaymentMethodControl().TiempoPagoRenta, _FechaPago)
            End If
            ' One document carries the whole invoice as number 1 of 1, with the pre-tax total, the
            ' total with taxes and the tax amounts from the first loop. It uses the main
            ' (Principal) document type, series and concept of the payment method.
            If Not SaveDocumentRecord(GetPaymentMethodControl().TipoDocumento(dcDocumentoAplicadoFormaPago.Principal), GetPaymentMethodControl().SerieDocumento(dcDocumentoAplicadoFormaPago.Principal),
                GetPaymentMethodControl().IndiceConcepto(dcDocumentoAplicadoFormaPago.Principal), 1, _FechaPago, _TotalPoliza, _TotalConImpuestos, _ImportesImpuestos, Company.DecimalImportesVenta,
                1, _IndicePoliza, _Impuestos) Then
                Return False
            End If

            ' Records that one document was generated for this invoice; credit type 2 writes its
            ' own count after its loop.
            AppGlobals.Connection.Ejecutar("UPDATE PolizaFormaPago SET TipoCambioPago = 1 WHERE CodigoEntidad = " & _IndicePoliza, False)
        End If

        ' Instalment credit: the amounts are split over the instalments, and an advance document
        ' is added first when there is an advance.
        If GetPaymentMethodControl().TipoCredito = 2 Then
            _NumeroParcialidades = GetPaymentMethodControl().TotalParcialidades 'Número de parcialidades-
            ' Instalments numbered below this are not created. Empty text counts as 1.
            _ParcialidadInicial = Math.Max(CInt(Val(GetReferenceTextBox().Text)), 1)  'Parcialidad de la poliza-
            '
            'Obtiene el total de la poliza de movimientos-
            _TotalPesos = _TipoCambio * _TotalPoliza / _TotalConImpuestos
            Dim _Anticipo As Decimal = 0
            Dim _AnticipoPesos As Decimal = 0
            Dim _CajaTipoCambio As TextBox = GetExchangeRateTextBox()
            Dim _Valor As Object = AppGlobals.Functions.FormatoValor(_CajaTipoCambio, tvTipoCampo.Decimal, Company.DecimalImportesVenta)
            SetExchangeRateTextBox(_CajaTipoCambio)
            ' The advance is only considered when the exchange-rate box holds a positive value.
            ' Otherwise both advance amounts stay 0 and no advance document is created.
            If CDec(_Valor) > 0 Then

                ' ValorAnticipo is applied to both _TipoCambio and _TotalPesos, so the advance is
                ' deducted from each of the two amounts the documents carry.
                _Anticipo = GetPaymentMethodControl().ValorAnticipo(_TipoCambio)
                _AnticipoPesos = GetPaymentMethodControl().ValorAnticipo(_TotalPesos)
            End If
            ' The remainder after the advance is split evenly over the instalments that are
            ' actually created, from _ParcialidadInicial to _NumeroParcialidades. With 12
            ' instalments starting at 4, the divisor is 9, so a remainder of 900 gives 100 per
            ' document.
            Dim _TotalDocumento As Decimal = (_TipoCambio - _Anticipo) / (_NumeroParcialidades - _ParcialidadInicial + 1)
            Dim _TotalDocumentoPesos As Decimal = (_TotalPesos - _AnticipoPesos) / (_NumeroParcialidades - _ParcialidadInicial + 1)

            '
            'Los cargos y los anticipos se harán en proporción (porcentaje de la poliza mayor al cargo / total de la poliza)-
            Dim _ImpuestosTotales(4) As Decimal
            Dim _ImpuestosParcialidad(4) As Decimal
            Dim _ImpuestosAnticipo(4) As Decimal
            ' Each tax is recomputed on _TotalPesos, overwriting the amounts used for credit types
            ' 1 and 3, and then split three ways: the full amount, the advance's share through
            ' ValorAnticipo, and one instalment's share as the tax percentage of
            ' _TotalDocumentoPesos.
            For Each _Elemento In _Impuestos
                _Impuesto = CType(_Elemento, celImpuesto)
                _ImportesImpuestos(_Impuesto.Numero - 1) = _TotalPesos * (_Impuesto.Porcentaje / 100)
                _ImpuestosTotales(_Impuesto.Numero - 1) = _ImportesImpuestos(_Impuesto.Numero - 1) 'El impuesto se calcula al total de cada pago-
                _ImpuestosAnticipo(_Impuesto.Numero - 1) = GetPaymentMethodControl().ValorAnticipo(_ImpuestosTotales(_Impuesto.Numero - 1))
                _ImpuestosParcialidad(_Impuesto.Numero - 1) = _TotalDocumentoPesos * (_Impuesto.Porcentaje / 100)
            Next
            Dim _NumeroDocumento As Integer = 0
            Dim _DocumentosExtra As Integer = 0
            ' The advance document uses the secondary (Secundario) document settings and falls due
            ' on the base date. It takes document number 1, so instalment numbering continues
            ' after it.
            If _Anticipo > 0 Then
                '
                'GENERA UN FVTA POR EL ANTICIPO-
                '
                _NumeroDocumento += 1
                ' _DocumentosExtra is added to the instalment count that each document receives as
                ' its total number of documents, so the advance and all instalments record the
                ' same total.
                _DocumentosExtra += 1
                If Not SaveDocumentRecord(GetPaymentMethodControl().TipoDocumento(dcDocumentoAplicadoFormaPago.Secundario), GetPaymentMethodControl().SerieDocumento(dcDocumentoAplicadoFormaPago.Secundario),
                    GetPaymentMethodControl().IndiceConcepto(dcDocumentoAplicadoFormaPago.Secundario), _NumeroDocumento, _FechaBase, _AnticipoPesos, _Anticipo, _ImpuestosAnticipo, Company.DecimalImportesVenta,
                    _NumeroParcialidades + _DocumentosExtra, _IndicePoliza, _Impuestos) Then
                    Return False
                End If
            End If

            ' The progress display counts every instalment, including skipped ones, and advances
            ' once per pass of the loop.
            AppGlobals.Functions.IniciarProgreso(1, True, _NumeroParcialidades, Me)

            _FechaParcialidad = _FechaBase
            For _Parcialidad = 1 To _NumeroParcialidades
                AppGlobals.Functions.Avanzar()
                ' The document number increases even for skipped instalments, so each created
                ' document keeps its instalment position. With an advance and a start of 3, the
                ' first created document is number 4.
                _NumeroDocumento += 1
                ' Instalments below the start number are skipped without moving the due date, so
                ' the first created instalment falls due on the base date.
                If _Parcialidad >= _ParcialidadInicial Then
                    '
                    'Ya pasó el anticipo, entonces a partir del numero de poliza ingresado, genera los documentos FVTAS-
                    If Not SaveDocumentRecord(GetPaymentMethodControl().TipoDocumento(dcDocumentoAplicadoFormaPago.Principal), GetPaymentMethodControl().SerieDocumento(dcDocumentoAplicadoFormaPago.Principal),
                        GetPaymentMethodControl().IndiceConcepto(dcDocumentoAplicadoFormaPago.Principal), _NumeroDocumento, _FechaParcialidad, _TotalDocumentoPesos, _TotalDocumento, _ImpuestosParcialidad, Company.DecimalImportesVenta,
                        _NumeroParcialidades + _DocumentosExtra, _IndicePoliza, _Impuestos) Then
                        Return False
                    End If
                    ' The due date for the next created instalment moves by the payment method's
                    ' period. A TipoPeriodo outside these four cases keeps all remaining
                    ' instalments on the same date.
                    Select Case GetPaymentMethodControl().TipoPeriodo
                        Case grTipoPeriodo.Dias
                            _FechaParcialidad = DateAdd(DateInterval.Day, GetPaymentMethodControl().ValorPeriodo, _FechaParcialidad)
                        Case grTipoPeriodo.Semanas
                            ' The Semanas period always steps exactly one week, whatever
                            ' ValorPeriodo holds.
                            _FechaParcialidad = DateAdd(DateInterval.WeekOfYear, 1, _FechaParcialidad)
                        Case grTipoPeriodo.QuincenasA_B
                            _FechaParcialidad = DateAdd(DateInterval.Month, 0.5, _FechaParcialidad)
                            _FechaParcialidad = DateAdd(DateInterval.Day, 15, _FechaParcialidad)
                        Case grTipoPeriodo.Meses
                            _FechaParcialidad = DateAdd(DateInterval.Month, GetPaymentMethodControl().ValorPeriodo, _FechaParcialidad)
                    End Select
                End If

            Next _Parcialidad
            '
            'Actualiza a la cantidad de Documentos que se generaron-
            AppGlobals.Connection.Ejecutar("UPDATE PolizaFormaPago SET TipoCambioPago = " & (_NumeroParcialidades + _DocumentosExtra) & " WHERE CodigoEntidad = " & _IndicePoliza, False)
            AppGlobals.Functions.TerminarProgreso()
        End If
        '
        'Poliza Diferida...
        If GetPaymentMethodControl().TipoCredito = 3 Then
        End If
        ' Credit type 3 also ends here after its single document. Reaching this line means that
        ' every document requested by the branches above was saved.
        Return True
    End Function

    ''' <summary>
    ''' Writes one receivable document row for the client with a newly reserved code in _Serie. Its
    ''' tax rows, a fulfilled workflow step and the charge and payment movements follow. It returns
    ''' False only when no starting code can be obtained. Amounts written to the row and to the
    ''' charge and payment calls are multiplied by the currency display's exchange rate. Row amounts
    ''' are rounded to _NumeroDeDecimales; the amounts passed to AgregarCargo and AgregarPago are
    ''' not rounded.
    ''' </summary>
    Private Function SaveDocumentRecord _
    ( _
        ByVal _TipoDocumento As dcTipoObjeto, _
        ByVal _Serie As String, _
        ByVal _IndiceConcepto As Long, _
        ByVal _NumeroDeParcialidad As Integer, _
        ByVal _FechaDocumento As Date, _
        ByVal _TotalSinImpuestosMoneda As Decimal, _
        ByVal _TotalSinImpuestosPesos As Decimal, _
        ByVal _Importes() As Decimal, _
        ByVal _NumeroDeDecimales As Integer, _
        ByVal _NumeroDeParcialidades As Integer, _
        ByVal _IndicePoliza As Long, _
        ByVal _Impuestos As Collection _
    ) As Boolean
        Dim _Mensaje As String = String.Empty
        Dim _IndiceReferencia As Long
        Dim _Existe As Boolean
        Dim _TipoFolio As dcTipoFolio
        Dim _Consecutivo As Long
        Dim _IndiceDocumento As Long
        Dim _Impuesto As celImpuesto
        '
        'Agrega un Documento PorCobrarPagar por el importe total de la poliza-
        'El dcSubtipo los usamos cuando no ubieramos importado alguna poliza, pero si existe algun movimiento Anticipado que se usara para obtener el total-

        Dim _Indice As Long = AppGlobals.Connection.CodigoEntidad(_TipoDocumento, CompanyId, _Existe, _Mensaje, _Serie, _IndiceReferencia, _TipoFolio, _Consecutivo) + 1

        ' The candidate code is the value from CodigoEntidad plus one. A result below 0 is treated
        ' as a failed lookup: the user gets a message and nothing is written.
        If _Indice < 0 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), cnTablaDoctoPorCobrarPagar, 10, String.Empty), MsgBoxStyle.Information, cnTituloSistema)
            Return False
        End If
        '
        'Valida que el indice del documento no exista en otro usuario-
        While Not AppGlobals.Connection.GuardarCodigoEntidad(_TipoDocumento, CompanyId, _Serie, _Indice)
            _Indice += 1
        End While

        ' The server clock, not the local one, stamps the emission fields and the charge and
        ' payment movements.
        Dim _FechaHoraServidor As Date = AppGlobals.Connection.HoraServidor()
        Using _ImpuestosDocumento As New clsImpuestosDocumento(AppGlobals.Connection, 0)
            Using _Tabla As DataTable = AppGlobals.Connection.Consultar(cnTablaDoctoPorCobrarPagar, cnTablaDoctoPorCobrarPagar, True, True)
                ' The row is added to the table before ValoresPredeterminados runs, so the
                ' defaults apply to a row already in the table; the assignments below then
                ' override them.
                Dim _Fila As DataRow = _Tabla.NewRow()
                _Tabla.Rows.Add(_Fila)
                AppGlobals.Connection.ValoresPredeterminados(_Tabla, _Fila)
                _Fila("IDDocumento") = CompanyId
                _Fila("IndiceUsuario") = ClientIndex
                _Fila("TipoEntidad") = dcTipoObjeto.Cliente
                _Fila("TipoDocumento") = _TipoDocumento
                _Fila("Serie") = _Serie
                _Fila("Codigo") = _Indice
                _Fila("IndiceFormaPago") = GetPaymentMethodControl().IndiceFormaPago
                _Fila("TipoFormaPago") = GetPaymentMethodControl().TipoFormaPago
                _Fila("TipoCredito") = GetPaymentMethodControl().TipoCredito
                _Fila("FechaEmisionDocto") = _FechaHoraServidor
                _Fila("FechaEmision") = _FechaHoraServidor.Date
                _Fila("Fecha") = AppGlobals.FormatDateText(_FechaHoraServidor)

                _Fila("Moneda") = GetCurrencyDisplay().IndiceMoneda(0)
                _Fila("TipoCambio") = GetCurrencyDisplay().TipoCambio

                ' A value of 1000 stored with an exchange rate of 17.5 and 2 decimals becomes
                ' 17500.00; with a rate of 1 it stays 1000.00.
                _Fila("TotalSinImpuestosDoctoMoneda") = Math.Round(_TotalSinImpuestosMoneda * GetCurrencyDisplay().TipoCambio, _NumeroDeDecimales)
                _Fila("ImporteTotal3Doctom") = Math.Round(_TotalSinImpuestosPesos * GetCurrencyDisplay().TipoCambio, _NumeroDeDecimales)
                _Fila("Estado") = dcEstadoDocumento.Vigente
                'Pesos-
                _Fila("SaldoDocto3") = Math.Round(_TotalSinImpuestosPesos * GetCurrencyDisplay().TipoCambio, _NumeroDeDecimales)
                _Fila("Saldo") = _IndiceConcepto

                _Fila("NumeroDeParcialidades") = _IndicePoliza
                _Fila("Vencimiento") = _FechaDocumento.Date
                _Fila("VencimientoOriginal") = _FechaDocumento.Date
                ' The instalment number goes into ReferenciasEntidad, and the total document count
                ' goes into IndiceReferencia1 below.
                _Fila("ReferenciasEntidad") = _NumeroDeParcialidad

                _Fila("Numpar") = _IndicePoliza

                _Fila("TipoReferencia1") = dcTipoObjeto.FacturaVenta
                _Fila("IndiceReferencia1") = _NumeroDeParcialidades
                _Fila("SubtipoDoctoCXCCXP") = _IndiceReferencia
                _Fila("UsuarioCreador") = LicenseManager.CurrentUser.ID
                _Fila("NombreUsuarioCreador") = LicenseManager.CurrentUser.Nombre
                _Fila("Subtipo") = dcSubTipoObjeto.Normal
                '
                'Impuestos-
                For Each _Elemento In _Impuestos

                    _Impuesto = CType(_Elemento, celImpuesto)

                    ' The tax's Base is used as the suffix for the column names, while the amount
                    ' comes from the _Importes slot chosen by Numero. The retention percentage is
                    ' always set to 1.
                    _Fila("ImpuestoAplicable" & _Impuesto.Base) = _Impuesto.Porcentaje
                    _Fila("MontoImpuesto" & _Impuesto.Base) = Math.Round(_Importes(_Impuesto.Numero - 1) * GetCurrencyDisplay().TipoCambio, _NumeroDeDecimales)
                    _Fila("PorcRetencion" & _Impuesto.Base) = 1
                    ' The tax collection receives the amount before the exchange rate is applied;
                    ' the rate is passed separately when the tax rows are saved.
                    _ImpuestosDocumento.AgregarImpuesto(_Impuesto.Numero, _Impuesto.Porcentaje, _Importes(_Impuesto.Numero - 1))
                Next

                ' The save must come first, because the generated Indice is read from the row
                ' afterwards. That index is the key for the tax rows, the workflow line and the
                ' movements.
                AppGlobals.Connection.Guardar(cnTablaDoctoPorCobrarPagar, True)
                _IndiceDocumento = CLng(_Fila("Indice"))
                '
                'Guardamos informacion en la tabla DocumentoImpuesto
                _ImpuestosDocumento.Guardar(_IndiceDocumento, GetCurrencyDisplay().TipoCambio)

                '
                'Agrega la linea de Flujo de Trabajo-
                With New clsLineaFlujoTrabajo(CompanyId,
                                               flFlujoTrabajo.Facturacion,
                                               flFase.Preparacion,
                                               flEtapa.Documentos,
                                               dcTipoObjeto.DocumentoCXCCXP,
                                               CLng(_Fila("IndiceUsuario")),
                                               AppGlobals.Connection)
                    .IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
                    .IndiceCliente = ClientIndex
                    .IndiceDocumentoModelo = _IndiceDocumento
                    '
                    'Grabamos el paso que se va efectuar-
                    .GuardarPaso(_IndiceDocumento,
                                    CDate(_Fila("VencimientoOriginal")),
                                    1,
                                    flEstadoPaso.Cumplido,
                                    1,
                                    CStr(_Fila("Serie")) &
                                      CLng(_Fila("Codigo")),
                                    False, False, 0, True, False, True)
                    '
                    'Termina el proceso de la linea 1 del commando-

                    AppGlobals.Connection.Ejecutar("UPDATE DoctoPorCobrarPagar SET IndiceLineaFlujoTrabajo = " & .IndiceLineaFlujoTrabajo &
                                      " WHERE MovCargo=" & _IndiceDocumento, False)

                    ' This call comes after GuardarPaso and after the UPDATE, which reads
                    ' IndiceLineaFlujoTrabajo once the step is saved and links that workflow line
                    ' to the document.
                    .AvanzarProceso(True,
                                    CDate(_Fila("VencimientoOriginal")), False, 0, False, False)

                End With

                _Fila = Nothing
            End Using
        End Using
        '
        'Agrega los cargos-
        AppGlobals.Connection.AgregarCargo(_IndiceDocumento, ClientIndex, dcTipoObjeto.Cliente, _TotalSinImpuestosPesos * GetCurrencyDisplay().TipoCambio, _FechaHoraServidor, _TipoDocumento, _FechaDocumento, CompanyId, True)
        '
        'Agrega los pagos al cargo-
        'Si el total del pago es 0, entonces crea previamente el pago, pero NO LO AGREGA AL CARGO-
        If _TotalSinImpuestosPesos > 0 Then
            ' For a positive amount, the document gets a payment from the invoice (_IndicePoliza
            ' as FacturaVenta) and a second charge against itself, both for the same converted
            ' amount.
            AppGlobals.Connection.AgregarPago(_IndiceDocumento, _IndicePoliza, dcTipoObjeto.FacturaVenta, _TotalSinImpuestosPesos * GetCurrencyDisplay().TipoCambio, _FechaHoraServidor, _TipoDocumento, _FechaDocumento, CompanyId, True)
            AppGlobals.Connection.AgregarCargo(_IndiceDocumento, _IndiceDocumento, _TipoDocumento, _TotalSinImpuestosPesos * GetCurrencyDisplay().TipoCambio, _FechaHoraServidor, _TipoDocumento, _FechaDocumento, CompanyId, True)
        Else
            ' A zero or negative amount creates no payment; the document's paid total column is
            ' simply set to 0.
            AppGlobals.Connection.Ejecutar("UPDATE DoctoPorCobrarPagar SET TotalPagosDoctoMoneda=0 WHERE MovCargo=" & _IndiceDocumento, False)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Stores the stamp data of the imported XML as the CFD row of the pending record too, as
    ''' ImportXmlInvoice does for the invoice: the file is read again from SignatureBytes, with
    ''' the same prefix check and its Comprobante total.
    ''' </summary>
    Private Sub pActualizarFacturaXML(ByVal IndiceRegistro As Long)
        Dim objDocumentoCFDI As New XmlDocument
        ' SignatureBytes must hold the complete XML file; Load fails on content that is not
        ' well-formed XML.
        Using objFlujoDatos As New IO.MemoryStream(SignatureBytes)
            objDocumentoCFDI.Load(objFlujoDatos)
        End Using
        Dim strNSXML As String = String.Empty
        ' The prefix is chosen by searching the whole decoded text, so "cfdi:" anywhere in the
        ' file selects the prefixed element names.
        If System.Text.Encoding.UTF8.GetString(SignatureBytes).Contains("cfdi:") Then strNSXML = "cfdi:"
        ' Only the first Comprobante element is used. If there is none, xmlComprobante is Nothing
        ' and reading its Total attribute fails.
        Dim xmlComprobante As XmlElement = CType(objDocumentoCFDI.GetElementsByTagName(strNSXML & "Comprobante")(0), XmlElement)
        Dim strFolioFiscal As String = String.Empty
        ' Val keeps only the leading number of the Total attribute, and ImportXmlInvoice receives
        ' that number in its _TipoCambio parameter.
        Call ImportXmlInvoice(IndiceRegistro, objDocumentoCFDI, strNSXML, CDec(Val(xmlComprobante.GetAttribute("Total"))), strFolioFiscal)
    End Sub

    ''' <summary>
    ''' Adds the IVA that the screen added to the imported total (the amount kept in the retention
    ''' label's Tag) as one more line of the invoice, in the import's currency and exchange rate,
    ''' with the same columns as the lines read from the file.
    ''' </summary>
    Private Sub GuardarConceptoIVAImportado(ByVal lgCodigoDocumento As Long, ByVal strNSXML As String, ByVal strCodigoClienteFactura As String, ByVal fdFechaCFDI As Date)
        ' Val reads the Tag as a number, giving 0 when it is not numeric. The result is multiplied
        ' by the exchange rate and rounded to 6 decimals, so a Tag of 160 at a rate of 17.5 gives
        ' 2800.
        Dim dcImporteIVA As Decimal = Decimal.Round(CDec(Val(GetRetentionLabel().Tag)) * GetCurrencyDisplay().TipoCambio, 6)
        Using tblDetalles As DataTable = AppGlobals.Connection.Consultar("FacturaDetalle", "Factura", True, True)
            Dim drwDetalles As DataRow = tblDetalles.NewRow()
            tblDetalles.Rows.Add(drwDetalles)
            AppGlobals.Connection.ValoresPredeterminados(tblDetalles, drwDetalles)
            drwDetalles.Item("IdEmpresa") = lgCodigoDocumento
            drwDetalles.Item("IdTipoDetalle") = dcTipoObjeto.Producto
            drwDetalles.Item("IdMoneda") = GetCurrencyDisplay().IndiceMoneda
            drwDetalles.Item("TipoCambio") = GetCurrencyDisplay().TipoCambio
            drwDetalles.Item("IdTipoProducto") = 1
            drwDetalles.Item("Partida") = "IVA"
            ' Only the first 255 characters of the label text are stored.
            drwDetalles.Item("CantidadADeducir") = Mid(GetRetentionLabel().Text, 1, 255)
            ' With a quantity of 1, the unit price, the amount to invoice and the total below all
            ' hold the same IVA amount.
            drwDetalles.Item("Cantidad") = Decimal.Round(1, 6)
            drwDetalles.Item("PrecioUnitario") = dcImporteIVA
            drwDetalles.Item("CantidadFacturar") = dcImporteIVA
            drwDetalles.Item("Total") = dcImporteIVA
            AppGlobals.Connection.Guardar("Factura", True)
        End Using
    End Sub

    ''' <summary>
    ''' Writes one CFD row for _IndiceXML from the stamp data in _Xml. The stamp element is looked
    ''' up with the _TipoXml prefix. The certificate, folio, certification date, seal and payment
    ''' form are read from the complement element only when _TipoXml equals cgNodo_Comprobante.
    ''' Otherwise those columns keep their defaults and FolioFiscal is left as the caller passed it.
    ''' Byte values are stored through LicenseManager.XorWithSeededStream, with _IndiceXML as the
    ''' seed.
    ''' </summary>
    Private Sub ImportXmlInvoice( _
        ByVal _IndiceXML As Long, _
        ByVal _Xml As XmlDocument, _
        ByVal _TipoXml As String, _
        ByVal _TipoCambio As Decimal, _
        ByRef FolioFiscal As String)
        Dim _Fila As DataRow
        Dim _Complemento As XmlElement
        Dim _Sello As String
        Dim _NodosComplemento As XmlNodeList
        Dim _Folio As String
        Dim _Certificado As Byte()
        Dim _FormaPago As String
        Dim _Timbre As XmlElement
        Dim _FechaCertificacion As Date

        Dim Elementos As XmlNodeList = _Xml.GetElementsByTagName(_TipoXml & cgNodo_TimbreFiscal)
        ' The first stamp element is used. Without one, _Timbre is Nothing and reading selloCFD
        ' fails.
        _Timbre = Elementos(0)
        _Complemento = Nothing
        _NodosComplemento = Nothing

        Dim _SelloTimbre As Byte() = System.Text.Encoding.UTF8.GetBytes(_Timbre.GetAttribute("selloCFD"))
        ' Empty starting values keep these variables defined when the complement branch is
        ' skipped.
        _Certificado = New Byte() {}
        _Folio = String.Empty
        _Sello = String.Empty
        _FormaPago = String.Empty

        'La factura se integra por el nodo "cfdi:Comprobante" y el "cfdi:Complemento"-
        If _TipoXml = cgNodo_Comprobante Then
            _NodosComplemento = _Xml.GetElementsByTagName(cgNodo_Complemento)
            _Complemento = _NodosComplemento(0)
            _Certificado = System.Text.Encoding.UTF8.GetBytes(_Complemento.GetAttribute("certificado"))
            _Folio = _Complemento.GetAttribute("folio")
            ' The T between the date and the time is replaced by a space so that CDate can parse
            ' the value.
            _FechaCertificacion = CDate(_Complemento.GetAttribute("fecha").Replace("T"c, " "c))
            _Sello = _Complemento.GetAttribute("selloCFD")
            _FormaPago = _Complemento.GetAttribute("FormaDePago")
            FolioFiscal = _Sello
        End If
        Using _Tabla As DataTable = AppGlobals.Connection.Consultar(cnTablaCFD & "=" & _IndiceXML, cnTablaCFD, True, True)

            _Fila = _Tabla.NewRow()
            AppGlobals.Connection.ValoresPredeterminados(_Tabla, _Fila)
            _Tabla.Rows.Add(_Fila)

            _Fila("IDCFDI") = _IndiceXML
            ' Both the whole file bytes and the stamp's seal bytes pass through
            ' XorWithSeededStream with the same _IndiceXML seed.
            _Fila("RFCReceptor") = LicenseManager.XorWithSeededStream(SignatureBytes, _IndiceXML)
            _Fila("RFCEmisor") = LicenseManager.XorWithSeededStream(_SelloTimbre, _IndiceXML)
            _Fila("TipoDocumentoElectronico") = 2

            If _TipoXml = cgNodo_Comprobante Then
                _Fila("Folio") = LicenseManager.XorWithSeededStream(_Certificado, _IndiceXML)
                _Fila("Serie") = LicenseManager.EncodeCipherText(_Folio)
                _Fila("TipoCambio") = 1
                _Fila("FechaCertificacionSAT") = _FechaCertificacion
                _Fila("FolioFiscalOriginal") = _Sello
                _Fila("Total") = _FormaPago
                ' The QR receives _TipoCambio as its total and the stamp's UUID as its id.
                _Fila("CadenaOriginal") = LicenseManager.XorWithSeededStream(GenerateQrCode(GetTaxLabel().Text, GetCertificateSerialTextBox().Text, CStr(_TipoCambio), _Timbre.GetAttribute("UUID")), _IndiceXML)
            End If
            ' Saving is the same for both branches; only the columns set above differ.
            AppGlobals.Connection.Guardar(cnTablaCFD, True)
        End Using
    End Sub

    ''' <summary>
    ''' Builds the text ?re=...&amp;rr=...&amp;tt=...&amp;id=... from its four arguments and returns
    ''' the encoded QR image as bytes. The issuer and receiver are URL-encoded, the total is read
    ''' with Val and formatted with cgTextoFormatoTotales, and the UUID is appended as given. The
    ''' encoder's scale, error correction, mode and version are fixed numbers set before encoding.
    ''' </summary>
    Private Function GenerateQrCode( _
        ByVal _Emisor As String, _
        ByVal _Receptor As String, _
        ByVal _Total As String, _
        ByVal _UUID As String _
    ) As Byte()
        Dim _DatosAImprimir As String

        Dim _Codificador As New objQR.QRCode.Codec.QRCodeEncoder()
        _DatosAImprimir = "?re=" & UrlEncode(_Emisor) & _
            "&rr=" & UrlEncode(_Receptor) & _
            "&tt=" & Format(Val(_Total), cgTextoFormatoTotales) & _
            "&id=" & _UUID

        _Codificador.QRCodeScale = 3
        _Codificador.QRCodeErrorCorrect = 2
        _Codificador.QRCodeEncodeMode = 2
        _Codificador.QRCodeVersion = 8
        ' ImagenBytes turns the encoder's image into the byte array that the caller stores.
        Return AppGlobals.Functions.ImagenBytes(_Codificador.Encode(_DatosAImprimir))
    End Function

    ''' <summary>
    ''' When the active checkbox changes, the retention checkbox is enabled exactly when the active
    ''' box is checked, and CalcularIEPS then runs with the new state.
    ''' </summary>
    Private Sub SyncCheckBoxEnabled(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActiveCheckBox.CheckedChanged
        GetRetentionCheckBox().Enabled = GetActiveCheckBox().Checked
        CalcularIEPS()

    End Sub

#End Region

#End Region

End Class
