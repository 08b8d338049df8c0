' Creates the receivable documents that a sale's payment form calls for, and switches the capture
' grid between viewing and editing. GenerateInstallments reads the credit type and object subtype
' to decide which documents to create. It computes their amounts and due dates, then calls
' CreateDocumentRecord once per document. CreateDocumentRecord reserves a folio, writes the
' document row, stores its taxes, posts the customer charge and payment entries, and can advance a
' workflow line. Both methods read the form's shared state: Indice, Empresa, _objectType,
' _objectSubType, _client and the payment-form control. Modificar and Cancelar open and abandon
' edits on tab 1.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura.Captura
Imports objContenidos.Contenidos
Imports DrataLor.Documentos

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Builds and saves one document and reports False only when no folio could be obtained. td is
    ''' stored as the document type, sf as the folio series, ff as CodigoEntidad, ip in the
    ''' IndiceAlmacen column, fv as the capture date, and cp in IndiceReferencia. dp sets the number
    ''' of decimals used when rounding amounts.
    ''' </summary>
    Private Function CreateDocumentRecord(ByVal td As dcTipoObjeto, ByVal sf As String, ByVal ff As Long, ByVal ip As Integer, _
                                      ByVal fv As Date, ByVal TotalDocumento As Decimal, ByVal clsImpuestos As clsImpuestosDocumento, ByVal dp As Integer, _
                                      ByVal cp As Integer) As Boolean

        ' cf and nu start empty or zero and are passed into CodigoEntidad. nu's value afterwards
        ' is written to IdReferencia.
        Dim cf As String = ""
        Dim nu As Long = 0
        ' tm is passed to CalcularImpuestosSubDocumento, and the value it holds after that call
        ' becomes the row's Importe.
        Dim tm As Decimal = 0

        Dim DespuesDeHoy As Boolean = False

        Dim TipoFolio As dcTipoFolio = Nothing

        Dim CodigoEntidad As Long = 0

        Dim Folio As Long
        Dim IndiceDocumento As Long
        Dim Mensaje As String

        'tomar el codigo 
        Folio = AppGlobals.Connection.CodigoEntidad(td, Empresa, DespuesDeHoy, cf, sf, nu, TipoFolio, CodigoEntidad) + 1
        ' Stays 0 until the row is saved. The tax object below is therefore created before the
        ' document has an index and is given the real one when Guardar is called on it.
        IndiceDocumento = 0

        ' A negative folio is only possible when CodigoEntidad returns less than -1. The user is
        ' then shown a message built for the table name, and nothing is written.
        If Folio < 0 Then
            cf = _NombreTabla
            Mensaje = ""
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, cf, 10, Mensaje), MsgBoxStyle.Information, gsNombre_Empresa)
            Return False
        End If

        ' Claims folios one at a time until GuardarCodigoEntidad accepts one. If the counter gave
        ' 41, then 42 is tried first, and if 42 is refused, 43 is tried next.
        Do While Not AppGlobals.Connection.GuardarCodigoEntidad(td, Empresa, sf, Folio)
            Folio += 1
        Loop

        'documento
        Dim dr As DataRow
        ' The server clock, not the local one, supplies the application timestamp, the document
        ' date and the formatted text stored in UnidadInversion.
        Dim fa As Date = AppGlobals.Connection.HoraServidor

        Using ImpuestosVenta As New clsImpuestosDocumento(AppGlobals.Connection, IndiceDocumento)

            ' Splits the document total against the caller's tax set into the new per-document tax
            ' object.
            clsImpuestos.CalcularImpuestosSubDocumento(ImpuestosVenta, TotalDocumento, tm, False)

            Using dt As DataTable = AppGlobals.Connection.Consultar(gsDocumento, _NombreTabla, True, True)

                dr = dt.NewRow
                dt.Rows.Add(dr)

                ' Defaults are applied before any column is assigned, so every explicit value
                ' below overrides its default.
                AppGlobals.Connection.ValoresPredeterminados(dt, dr)

                dr(objContenidos.Contenidos.csxDocumento.p_IndiceEmpresa) = Empresa
                dr(objContenidos.Contenidos.csxDocumento.p_IndiceEntidad) = GetCustomerCodeControl().IndiceCliente
                dr(objContenidos.Contenidos.csxDocumento.p_TipoEntidad) = dcTipoObjeto.Cliente
                dr(objContenidos.Contenidos.csxDocumento.p_IndiceTipoDocumento) = td
                dr(objContenidos.Contenidos.csxDocumento.p_SerieFolio) = sf
                dr(objContenidos.Contenidos.csxDocumento.p_FolioDocumento) = Folio
                dr(objContenidos.Contenidos.csxDocumento.p_IndiceFormaPago) = GetPaymentFormControl().IndiceFormaPago

                ' A payment-form index of 0 forces both payment type and credit type to 0 instead
                ' of reading them from the control.
                If GetPaymentFormControl().IndiceFormaPago = 0 Then
                    dr(objContenidos.Contenidos.csxDocumento.p_TipoFormaPago) = 0
                    dr(objContenidos.Contenidos.csxDocumento.p_TipoCredito) = 0
                Else
                    dr(objContenidos.Contenidos.csxDocumento.p_TipoFormaPago) = GetPaymentFormControl().TipoFormaPago
                    dr(objContenidos.Contenidos.csxDocumento.p_TipoCredito) = GetPaymentFormControl().TipoCredito
                End If

                dr(objContenidos.Contenidos.csxDocumento.p_FechaAplicacion) = fa
                dr(objContenidos.Contenidos.csxDocumento.p_FechaDocumento) = fa.Date
                dr(objContenidos.Contenidos.csxDocumento.p_UnidadInversion) = AppGlobals.FormatDateText(fa)
                dr(objContenidos.Contenidos.csxDocumento.p_IndiceMoneda) = GetCurrencyDisplayControl().IndiceMoneda(0)
                dr(objContenidos.Contenidos.csxDocumento.p_TipoCambio) = GetCurrencyDisplayControl().TipoCambio
                ' Amounts are converted with the exchange rate and rounded away from zero to dp
                ' places. For example, 100.125 at rate 1 with dp 2 becomes 100.13.
                dr(objContenidos.Contenidos.csxDocumento.p_Importe) = Decimal.Round(tm * GetCurrencyDisplayControl().TipoCambio, dp, MidpointRounding.AwayFromZero)
                dr(objContenidos.Contenidos.csxDocumento.p_ImporteDocumento) = Decimal.Round(TotalDocumento * GetCurrencyDisplayControl().TipoCambio, dp, MidpointRounding.AwayFromZero)
                dr(objContenidos.Contenidos.csxDocumento.p_IndiceEstadoDocumento) = dcEstadoDocumento.Vigente
                ' The opening balance equals the converted document amount.
                dr(objContenidos.Contenidos.csxDocumento.p_Saldo) = Decimal.Round(TotalDocumento * GetCurrencyDisplayControl().TipoCambio, dp, MidpointRounding.AwayFromZero)

                dr(objContenidos.Contenidos.csxDocumento.p_CodigoEntidad) = ff
                dr(objContenidos.Contenidos.csxDocumento.p_IndiceUsuario) = Indice
                dr(objContenidos.Contenidos.csxDocumento.p_FechaCaptura) = fv.Date
                ' The cancellation date and cancellation user are filled with the capture date and
                ' the current form index.
                dr(objContenidos.Contenidos.csxDocumento.p_FechaCancelacion) = fv.Date

                dr(objContenidos.Contenidos.csxDocumento.p_IndiceAlmacen) = ip
                dr(objContenidos.Contenidos.csxDocumento.p_IndiceUsuarioCancelacion) = Indice
                dr(objContenidos.Contenidos.csxDocumento.p_IndiceCondicionesTasas) = _objectType
                dr(objContenidos.Contenidos.csxDocumento.p_IndiceReferencia) = cp
                dr(objContenidos.Contenidos.csxDocumento.p_IdReferencia) = nu

                dr(objContenidos.Contenidos.csxDocumento.p_IdDestinoTransaccion) = LicenseManager.CurrentUser.ID
                dr(objContenidos.Contenidos.csxDocumento.p_NombreDestinoTransaccion) = LicenseManager.CurrentUser.Nombre
                dr(objContenidos.Contenidos.csxDocumento.p_AsociadoTransaccion) = _objectSubType

                ' Only after this save is the generated document key read back from the row.
                AppGlobals.Connection.Guardar(_NombreTabla, True)

                IndiceDocumento = dr(DocumentosEntidades.p_Documento)

                dr = Nothing

            End Using

            ' Taxes are saved only now, because they need the index obtained from the saved row.
            ImpuestosVenta.Guardar(IndiceDocumento, GetCurrencyDisplayControl().TipoCambio)
            ImpuestosVenta.ActualizarDocumento(True, GetCurrencyDisplayControl().TipoCambio)

        End Using

        'agregar un cargo al cliente
        AppGlobals.Connection.AgregarCargo(IndiceDocumento, GetCustomerCodeControl().IndiceCliente, dcTipoObjeto.Cliente, TotalDocumento * GetCurrencyDisplayControl().TipoCambio, fa, td, fv, Empresa, True)

        ' Positive totals post a payment against the customer and a second charge on the document
        ' itself. Zero or negative totals instead run a single statement keyed by the document
        ' index.
        If TotalDocumento > 0 Then
            'agregar un pago al cliente
            AppGlobals.Connection.AgregarPago(IndiceDocumento, Indice, _objectType, TotalDocumento * GetCurrencyDisplayControl().TipoCambio, fa, td, fv, Empresa, True)

            'agregar un cargo al documento de pago anticipado
            AppGlobals.Connection.AgregarCargo(IndiceDocumento, IndiceDocumento, td, TotalDocumento * GetCurrencyDisplayControl().TipoCambio, fa, td, fv, Empresa, True)
        Else
            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943677222) & IndiceDocumento & ";", False)
        End If

        ' Workflow steps run only when a workflow line is attached to the form.
        If Not LineaFlujoTrabajo.SinProceso Then
            Dim lt As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)

            lt.AvanzarDocumento(flFlujoTrabajo.Consecutivo, flFase.DocumentosNegociables, flEtapa.Acumulacion, dcTipoObjeto.DocumentoNegociable)

            lt.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0

            ' The step label joins the series and the folio, so series "A" with folio 42 gives
            ' "A42".
            lt.GuardarPaso(IndiceDocumento, fv, LicenseManager.CurrentUser.ID, flEstadoPaso.Terminado, 1, sf & Folio, False, False, 0, False, False, True)

            ' Records on the document the workflow line that the step just saved created.
            AppGlobals.Connection.Ejecutar("UPDATE ClavesDocumentos SET IndiceLineaFlujoTrabajoInicio = " & lt.IndiceLineaFlujoTrabajo & " WHERE IndiceDocumento = " & IndiceDocumento & ";", False)

            lt.AvanzarProceso(True, fv, False, 0, False, False)

            If _client.AvisarProgramacionPago = 1 Then
                Dim FechaAviso As Date
                Dim LineaFlujoTrabajoAviso As clsLineaFlujoTrabajo

                ' The reminder date is the due date minus the client's notice days, but it is
                ' clamped so it never falls before today's server date. A due date 10 days ahead
                ' with 15 notice days gives today.
                FechaAviso = fv.AddDays(-_client.DiasAvisoProgramacion)

                ' The reminder line is built from the index that AvanzarProceso leaves on lt. lt
                ' had set that index to 0 just before saving the step.
                LineaFlujoTrabajoAviso = New clsLineaFlujoTrabajo(lt.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)

                If FechaAviso.Date < fa.Date Then FechaAviso = fa.Date

                LineaFlujoTrabajoAviso.GenerarAvisoAsignadoDocumento("FECHA_PAGO_DOCUMENTO_ANTICIPADO", FechaAviso)

                LineaFlujoTrabajoAviso.Dispose()
                LineaFlujoTrabajoAviso = Nothing

            End If

            lt.Dispose()
            lt = Nothing

        End If

        Return True

    End Function

    ''' <summary>
    ''' Creates every receivable document for the current sale and returns False as soon as one
    ''' creation fails. With And binding tighter than Or, the first block runs for credit type 1, or
    ''' for type 3 when the subtype or FacturaPorPago calls for it. The second block runs for type
    ''' 2, or for type 3 with the other subtypes.
    ''' </summary>
    Private Function GenerateInstallments() As Boolean

        Dim IndiceAlmacen As Integer

        Dim VencimientoAnticipos As Date
        Dim VencimientoParcialidades As Date

        Dim FechaAplicacion As Date = AppGlobals.Connection.HoraServidor
        Dim IndiceConsecutivo As Integer
        Dim TotalDocumentos As Integer

        'los anticipos + las comisiones que se aplican inmediatamente
        Dim MontoAnticipos As Decimal

        Dim ValorParcialidad As Decimal
        Dim MontoTotalDocumento As Decimal

        ' One tax object, keyed by the sale's Indice, is shared by every document created here. It
        ' is released in the Finally block on every path, including early returns.
        Dim ImpuestosVenta As New clsImpuestosDocumento(AppGlobals.Connection, Indice)

        Try

        If (GetPaymentFormControl().TipoCredito = 1 Or GetPaymentFormControl().TipoCredito = 3 And (GetPaymentFormControl().FacturaPorPago Or _objectSubType = dcSubTipoObjeto.Unidad Or _objectSubType = dcSubTipoObjeto.InventarioNegociable Or _objectSubType = dcSubTipoObjeto.Servicio)) Then
            ' Single-document case: the due date starts from the server time and moves forward by
            ' the payment term.
            VencimientoAnticipos = FechaAplicacion

            If GetPaymentFormControl().TipoCredito <> 3 Then
                Select Case GetPaymentFormControl().TipoTiempoUnPago
                    Case 1 'dias
                        VencimientoAnticipos = DateAdd(DateInterval.Day, GetPaymentFormControl().TiempoDePago, VencimientoAnticipos)
                    Case 2 'semanas
                        ' The weekly option always adds exactly one week, whatever TiempoDePago
                        ' holds.
                        VencimientoAnticipos = DateAdd(DateInterval.WeekOfYear, 1, VencimientoAnticipos)
                    Case 3 'quincenas
                        VencimientoAnticipos = DateAdd(DateInterval.Month, 0.5, VencimientoAnticipos)
                        VencimientoAnticipos = DateAdd(DateInterval.Day, 15, VencimientoAnticipos)
                    Case 4 'meses
                        VencimientoAnticipos = DateAdd(DateInterval.Month, GetPaymentFormControl().TiempoDePago, VencimientoAnticipos)
                End Select
            Else
                ' Credit type 3 takes its term in days from TiempoPagoRenta instead of the
                ' time-unit selection.
                VencimientoAnticipos = DateAdd(DateInterval.Day, GetPaymentFormControl().TiempoPagoRenta, VencimientoAnticipos)
            End If

            ' The whole document total is issued as one document with sequence 1, six-decimal
            ' rounding and reference 1.
            If Not CreateDocumentRecord(GetPaymentFormControl().TipoDocumento(dcDocumentoAplicadoFormaPago.Anticipo), GetPaymentFormControl().SerieDocumento(dcDocumentoAplicadoFormaPago.Anticipo), GetPaymentFormControl().IndiceConcepto(dcDocumentoAplicadoFormaPago.Anticipo), 1, VencimientoAnticipos, DocumentTotal, ImpuestosVenta, 6, 1) Then
                Return False
            End If

            ' Runs a statement keyed by the sale's Indice once its single document exists.
            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943676615) & Indice & ";", False)

        End If

        If (GetPaymentFormControl().TipoCredito = 2 Or GetPaymentFormControl().TipoCredito = 3 And Not GetPaymentFormControl().FacturaPorPago And (_objectSubType = dcSubTipoObjeto.ProductoTerminado Or _objectSubType = dcSubTipoObjeto.MateriaPrima Or _objectSubType = dcSubTipoObjeto.Consumible)) Then

            TotalDocumentos = GetPaymentFormControl().TotalParcialidades

            Dim LineaInteres As capLinea = FindInterestCommissionLine()
            Dim LineaComision As capLinea = FindSecondCommissionLine()

            Dim ValorCampo As Decimal = DocumentTotal

            ' The interest and commission lines are subtracted from the total, so advances and
            ' installments are computed on the remaining base.
            If LineaInteres IsNot Nothing Then ValorCampo -= CDec(LineaInteres.Valor(StringDecoder.GetString(-943706520)))
            If LineaComision IsNot Nothing Then ValorCampo -= CDec(LineaComision.Valor(StringDecoder.GetString(-943706520)))

            MontoAnticipos = Decimal.Round(GetPaymentFormControl().ValorAnticipo(ValorCampo) + GetPaymentFormControl().ValorComision(ValorCampo), _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
            ValorParcialidad = Decimal.Round(GetPaymentFormControl().ValorParcialidad(ValorCampo, InterestRate), _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
            ' The first installment starts from the regular value and then absorbs the rounding
            ' gap. If the financed amount with interest is 1000 over 3 installments of 333.33 and
            ' there are no advances, the products sum to 999.99. The first installment then
            ' becomes 333.34.
            MontoTotalDocumento = ValorParcialidad

            Dim MontoDocumento As Decimal = Decimal.Add(Decimal.Multiply(ValorParcialidad, TotalDocumentos), MontoAnticipos)
            MontoTotalDocumento += Decimal.Round(GetPaymentFormControl().ValorFinanciadoConIntereses(ValorCampo, InterestRate) + MontoAnticipos - MontoDocumento, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)

            ' IndiceConsecutivo numbers each created document in order. IndiceAlmacen becomes 1
            ' only if an advance document is made, so TotalDocumentos + IndiceAlmacen is the total
            ' number of documents.
            IndiceConsecutivo = 0

            IndiceAlmacen = 0

            If MontoAnticipos > 0 Then
                IndiceConsecutivo += 1
                IndiceAlmacen += 1

                ' The advance, which includes any immediately applied commission, is dated today
                ' and rounded to the company's sale decimals.
                If Not CreateDocumentRecord(GetPaymentFormControl().TipoDocumento(dcDocumentoAplicadoFormaPago.AnticipoDeParcialidades), GetPaymentFormControl().SerieDocumento(dcDocumentoAplicadoFormaPago.AnticipoDeParcialidades), GetPaymentFormControl().IndiceConcepto(dcDocumentoAplicadoFormaPago.AnticipoDeParcialidades), IndiceConsecutivo, FechaAplicacion, MontoAnticipos, ImpuestosVenta, _datosEmpresa.DecimalImportesVenta, TotalDocumentos + IndiceAlmacen) Then
                    Return False
                End If
            End If

            ' The progress bar is shown only when the form is not a linked document, and each exit
            ' path closes it under the same condition.
            If Not DocumentoEnlace Then AppGlobals.Functions.IniciarProgreso(1, True, TotalDocumentos, Me)

            VencimientoParcialidades = FechaAplicacion

            For IndiceParcialidad As Integer = 1 To TotalDocumentos

                If Not DocumentoEnlace Then AppGlobals.Functions.Avanzar()

                ' With advance payment, each document is created before its due date moves
                ' forward, so the first one falls due today. Otherwise the date is advanced first,
                ' so the first one falls due one period later.
                If GetPaymentFormControl().PagoAnticipado Then
                    IndiceConsecutivo += 1

                    If IndiceParcialidad = 1 Then

                        If Not CreateDocumentRecord(GetPaymentFormControl().TipoDocumento(dcDocumentoAplicadoFormaPago.Anticipo), GetPaymentFormControl().SerieDocumento(dcDocumentoAplicadoFormaPago.Anticipo), GetPaymentFormControl().IndiceConcepto(dcDocumentoAplicadoFormaPago.Anticipo), IndiceConsecutivo, VencimientoParcialidades, MontoTotalDocumento, ImpuestosVenta, 6, TotalDocumentos + IndiceAlmacen) Then
                            If Not DocumentoEnlace Then AppGlobals.Functions.TerminarProgreso()
                            Return False
                        End If

                    Else
                        If Not CreateDocumentRecord(GetPaymentFormControl().TipoDocumento(dcDocumentoAplicadoFormaPago.Anticipo), GetPaymentFormControl().SerieDocumento(dcDocumentoAplicadoFormaPago.Anticipo), GetPaymentFormControl().IndiceConcepto(dcDocumentoAplicadoFormaPago.Anticipo), IndiceConsecutivo, VencimientoParcialidades, ValorParcialidad, ImpuestosVenta, 6, TotalDocumentos + IndiceAlmacen) Then
                            If Not DocumentoEnlace Then AppGlobals.Functions.TerminarProgreso()
                            Return False
                        End If

                    End If

                End If

                ' The same schedule rules as above apply here. Daily and monthly steps use
                ' ValorPeriodo, and the weekly step always adds one week.
                Select Case GetPaymentFormControl().TipoPeriodo
                    Case grTipoPeriodo.Diario
                        VencimientoParcialidades = DateAdd(DateInterval.Day, GetPaymentFormControl().ValorPeriodo, VencimientoParcialidades)
                    Case grTipoPeriodo.Semanal
                        VencimientoParcialidades = DateAdd(DateInterval.WeekOfYear, 1, VencimientoParcialidades)
                    Case grTipoPeriodo.Quincenal
                        VencimientoParcialidades = DateAdd(DateInterval.Month, 0.5, VencimientoParcialidades)
                        VencimientoParcialidades = DateAdd(DateInterval.Day, 15, VencimientoParcialidades)
                    Case grTipoPeriodo.Mensual
                        VencimientoParcialidades = DateAdd(DateInterval.Month, GetPaymentFormControl().ValorPeriodo, VencimientoParcialidades)
                End Select

                If Not GetPaymentFormControl().PagoAnticipado Then
                    IndiceConsecutivo += 1

                    If IndiceParcialidad = 1 Then

                        If Not CreateDocumentRecord(GetPaymentFormControl().TipoDocumento(dcDocumentoAplicadoFormaPago.Anticipo), GetPaymentFormControl().SerieDocumento(dcDocumentoAplicadoFormaPago.Anticipo), GetPaymentFormControl().IndiceConcepto(dcDocumentoAplicadoFormaPago.Anticipo), IndiceConsecutivo, VencimientoParcialidades, MontoTotalDocumento, ImpuestosVenta, 6, TotalDocumentos + IndiceAlmacen) Then
                            If Not DocumentoEnlace Then AppGlobals.Functions.TerminarProgreso()
                            Return False
                        End If

                    Else

                        If Not CreateDocumentRecord(GetPaymentFormControl().TipoDocumento(dcDocumentoAplicadoFormaPago.Anticipo), GetPaymentFormControl().SerieDocumento(dcDocumentoAplicadoFormaPago.Anticipo), GetPaymentFormControl().IndiceConcepto(dcDocumentoAplicadoFormaPago.Anticipo), IndiceConsecutivo, VencimientoParcialidades, ValorParcialidad, ImpuestosVenta, 6, TotalDocumentos + IndiceAlmacen) Then
                            If Not DocumentoEnlace Then AppGlobals.Functions.TerminarProgreso()
                            Return False
                        End If

                    End If

                End If

            Next

            ' Stores the total number of documents created, advance included, on the sale's
            ' document.
            AppGlobals.Connection.Ejecutar("UPDATE ClavesDocumentos SET IndiceFinanciero = " & (TotalDocumentos + IndiceAlmacen) & " WHERE IndiceDocumento = " & Indice & ";", False)

            If Not DocumentoEnlace Then AppGlobals.Functions.TerminarProgreso()

        End If

        Finally
            ImpuestosVenta.Dispose()
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Makes the current document's grid editable according to its object type. It returns at once
    ''' if a toolbar item is hidden and the record is not new.
    ''' </summary>
    Protected Overrides Sub Modificar(ByVal IndiceVistaDetalle As Long)

        Dim CapturaLinea As capLinea
        Dim sbj As celPartida

        If Not GetToolBar().Items(StringDecoder.GetString(-943684645)).Visible And Not Nuevo Then Exit Sub

        Select Case _objectType

            Case dcTipoObjeto.Servicio

                If Indice > 0 Then

                    IsModifying = True

                    ObtenerFichas().BotonModificando(1) = True
                    ' Redrawing is suspended while every line is changed and turned back on once
                    ' the changes finish.
                    GetCapturaControl().Dibujar = False

                    For Each lin As capLinea In GetCapturaControl().Lineas

                        CapturaLinea = lin
                        ' Lines without an attached item are skipped.
                        If CapturaLinea.Objeto Is Nothing Then Continue For
                        sbj = CapturaLinea.Objeto

                        If sbj.TipoProducto = dcTipoObjeto.InventarioNegociable Then
                            ' A tradable-inventory line gets its cell forced editable only when
                            ' the permission is granted and the item's maximum quantity equals the
                            ' line's current value.
                            If LicenseManager.HasPermission(dcEmpresa.p_pRegistrarEntradasAutomaticas, Empresa) And sbj.CantidadMaxima = CDec(CapturaLinea.Valor(StringDecoder.GetString(-943707827))) Then
                                CapturaLinea.CeldaEditable(StringDecoder.GetString(-943669230)) = celEditable.Forzado
                            End If
                        End If

                        CapturaLinea.CeldaEditable(StringDecoder.GetString(-943707827)) = celEditable.Habilitado
                        CapturaLinea.CeldaEditable(StringDecoder.GetString(-943655350)) = celEditable.Habilitado
                        CapturaLinea.CeldaEditable(StringDecoder.GetString(-943706536)) = celEditable.Habilitado
                        CapturaLinea.CeldaEditable(StringDecoder.GetString(-943603841)) = celEditable.Habilitado

                        ' Available stock is existence minus reserved quantity, shown in the
                        ' line's unit. For example, 50 in stock with 10 reserved and 4 units per
                        ' package shows 10.
                        sbj.Existencia = AppGlobals.Connection.VerificarExistencia(sbj.IndiceProducto, sbj.IndiceAlmacen)
                        sbj.Existencia -= AppGlobals.Connection.VerificarApartados(sbj.IndiceProducto, sbj.IndiceAlmacen)

                        CapturaLinea.Valor(StringDecoder.GetString(-943678879)) = sbj.Existencia / sbj.CantidadUnidades

                    Next

                    ' When prices are updatable, the price column opens in general. Per line, it
                    ' is editable only for visible tradable items whose compatible group is set
                    ' and differs from the item itself; every other line stays automatic.
                    If LicenseManager.HasPermission(dcEmpresa.p_PreciosActualizablesVerdadero, Empresa) Then
                        GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943512682)) = celEditable.Editable

                        For Each lin As capLinea In GetCapturaControl().Lineas

                            If lin.Objeto Is Nothing Then Continue For

                            Dim sbj0 As celPartida = lin.Objeto

                            If Not (sbj0.IndiceProducto = sbj0.IndiceGrupoCompatible) And sbj0.IndiceGrupoCompatible > 0 And sbj0.Visible < 2 And sbj0.TipoProducto = dcTipoObjeto.InventarioNegociable Then
                                lin.CeldaEditable(StringDecoder.GetString(-943512682)) = celEditable.Editable
                            Else
                                lin.CeldaEditable(StringDecoder.GetString(-943512682)) = celEditable.Automatico
                            End If
                            sbj0 = Nothing
                        Next

                    End If

                    GetCapturaControl().Dibujar = True

                End If

            Case dcTipoObjeto.Unidad

                ' For units, only the permission check applies to tradable-inventory lines; no
                ' stock is recalculated.
                If Indice > 0 Then

                    IsModifying = True

                    ObtenerFichas().BotonModificando(1) = True

                    For Each lin As capLinea In GetCapturaControl().Lineas
                        sbj = lin.Objeto

                        If sbj.TipoProducto = dcTipoObjeto.InventarioNegociable Then
                            If LicenseManager.HasPermission(dcEmpresa.p_RegistrarEntradasConServicio, Empresa) Then
                                lin.CeldaEditable(StringDecoder.GetString(-943669230)) = celEditable.Forzado
                            End If
                        End If

                    Next

                End If

        End Select

        ' Selects the detail view that was passed in and shows the save controls, whether or not
        ' an edit mode was entered.
        ObtenerFichas().BotonSeleccionado(False, False) = IndiceVistaDetalle

        MostrarGuardar(True)

    End Sub

    ''' <summary>
    ''' If tab 1 was being modified, it is marked as not loaded and reloaded, which discards the
    ''' grid edits before the save controls are hidden.
    ''' </summary>
    Protected Overrides Sub Cancelar()

        If ObtenerFichas().BotonModificando(1) Then
            ObtenerFichas().BotonCargado(1) = False
            LoadDocument(1)
        End If

        MostrarGuardar(False)

    End Sub

    Protected Overrides Sub TituloVentana()
        ' Keeps the title text up to the opening marker and then appends the folio and the
        ' client's name. The title must already contain cL_ABRIR, because otherwise InStr returns
        ' 0 and Substring is given a length of -1.
        Me.Text = Me.Text.Substring(0, InStr(Me.Text, cL_ABRIR) - 1) & cL_ABRIR & GetDocumentFolioControl().SerieFolio & cL_CERRAR & " " & _client.RazonSocial
    End Sub

#Region "Funciones Privadas"

    ''' <summary>
    ''' Passes the flag straight to GeneralHabilitado.
    ''' </summary>
    Private Sub SetGeneralEnabled(ByVal QuienLlama As Boolean)

        GeneralHabilitado(QuienLlama)

    End Sub
    ''' <summary>
    ''' Copies the customer index into the payment-form control only when the sender's name matches
    ''' the client-index field. The sender must be a Control, or DirectCast throws.
    ''' </summary>
    Private Sub SyncClientIndex(ByVal Objeto As Object)
        If DirectCast(Objeto, Control).Name = csxFormaPago.p_IndiceCliente Then GetPaymentFormControl().IndiceCliente = GetCustomerCodeControl().IndiceCliente
    End Sub

#End Region

End Class
