' Handles this form's button clicks, keeps the amount to pay in line with the balance due, and
' validates and queues a document line. BotonClick matches the clicked name against StringTable
' strings and then passes the click to the base class, unless the form is disposed or the user
' declines the confirmation. RefreshTotals copies _balanceAmount into BalanceDue and into the
' three amount boxes, then calls UpdateAmount, which reparses the box for _objectType, clamps it,
' recomputes taxes for some kinds and rewrites the box. OnAmountLeave reformats an edited box and
' marks the form as modified. EnableDocumentLine loads the content row, may select a record, runs
' ValidateFolioPeriod for some states, and then queues the document with a DocumentSender.
Imports DrataLor.Estructuras

Partial Public Class frm_dcPagoPagar
    Inherits frmDatos

#Region " Botones "

    ''' <summary>
    ''' Button names are compared with strings fetched from StringTable by id, so the cases depend
    ''' on those table entries and not on literals in this code.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' Returning here also skips MyBase.BotonClick, so a disposed form handles nothing.
        If Me.IsDisposed Then Return
        Select Case mNombre
            Case StringTable.GetString(-943683305)
                ' The two flags pick one of three variants: neither set, first set, or second set.
                ConfirmCancelDocument(False, False)
            Case StringTable.GetString(-943589456)
                ConfirmCancelDocument(True, False)
            Case StringTable.GetString(-943589379)
                ConfirmCancelDocument(False, True)

            Case StringTable.GetString(-943663356)
                CreateMessageDocument(False)
            Case StringTable.GetString(-943657808)
                CreateMessageDocument(True)

            Case StringTable.GetString(-943604574)
                OpenSecondaryEditor()
            Case StringTable.GetString(-943597125)
                OpenPrimaryEditor()

            Case StringTable.GetString(-943597107)
            Case StringTable.GetString(-943589832)
                ' DefaultButton2 makes No the default answer, and answering No leaves via Exit
                ' Sub, so the base handler does not run for this click.
                If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 27, String.Empty), MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, StringTable.GetString(-943712925)) = vbNo Then Exit Sub
                ' Passing False means EnableDocumentLine runs record selection and queues with
                ' both options on, for the form's own Indice.
                EnableDocumentLine(False, Indice)

            Case StringTable.GetString(-943657894)
                ProcessStampAndPrint(False)
            Case StringTable.GetString(-943657810)
                ProcessStampAndPrint(True)
            Case StringTable.GetString(-943604592)
                OpenSecondaryApply()

            Case StringTable.GetString(-943710420)
                SeguimientoActividad(LineaFlujoTrabajo, dcTipoObjeto.Ninguno, 0)
            Case StringTable.GetString(-943590309)
                ExportDocuments()

            Case StringTable.GetString(-943666198)
                NotaMensajeActividad(LineaFlujoTrabajo, acTipoActividad.Mensaje, dcTipoObjeto.Ninguno, 0, String.Empty)
            Case StringTable.GetString(-943666178)
                NotaMensajeActividad(LineaFlujoTrabajo, acTipoActividad.Nota, dcTipoObjeto.Ninguno, 0, String.Empty)

            Case StringTable.GetString(-943711057)
                AppGlobals.OpenFormByName(StringTable.GetString(-943682760), Empresa, LineaFlujoTrabajo.IndiceSubLinea, CInt(LineaFlujoTrabajo.TipoDocumentoModelo), LineaFlujoTrabajo.IndiceDocumentoModelo, 0, 0, dcTipoObjeto.Ninguno, LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)

            Case StringTable.GetString(-943668181)
                ' The documentation kind depends on the parent: a customer parent opens
                ' Documentacion, and any other parent opens DocumentacionInterna.
                If ParentKind = dcTipoObjeto.Cliente Then
                    AbrirDocumentacion(LineaFlujoTrabajo, _objectType, dcTipoObjeto.Documentacion)
                Else
                    AbrirDocumentacion(LineaFlujoTrabajo, _objectType, dcTipoObjeto.DocumentacionInterna)
                End If
            Case StringTable.GetString(-943591298)
                CambiarRepresentante(LineaFlujoTrabajo)
        End Select
        ' Every name reaches the base class, including names that matched none of the cases above.
        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub

#End Region

#Region " Actualizar "

    ''' <summary>
    ''' Passes False, so the purchase kinds reparse the box through FormatoValor rather than Val.
    ''' </summary>
    Private Sub HandleAmountChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateAmount(False)
    End Sub

    Private Sub RefreshTotals()
        BalanceDue = _balanceAmount

        ' AwayFromZero rounds midpoints upward in size. With 2 decimals, 10.005 becomes 10.01
        ' instead of the banker's 10.00.
        GetBalanceTextBox().Text = Format(Math.Round(BalanceDue, _decimalPlaces, MidpointRounding.AwayFromZero), StringTable.GetString(-943679844) & _decimalPlaces)
        ' All three boxes get the same text, so whichever box UpdateAmount reads for the current
        ' _objectType starts from the balance.
        GetLck().Text = GetBalanceTextBox().Text
        GetAmountTextBox().Text = GetBalanceTextBox().Text

        UpdateAmount(False)
    End Sub

    ''' <summary>
    ''' Always returns True. For an _objectType outside the listed cases, AmountToPay and the boxes
    ''' are left unchanged.
    ''' </summary>
    Private Function UpdateAmount(ByVal fromRawText As Boolean) As Boolean
        Dim amountBox As TextBox

        Select Case _objectType
            Case dcTipoObjeto.CuentaBancaria
                amountBox = GetLck()
                ' Bank account amounts are taken as typed, with no clamping to zero or to the
                ' balance.
                AmountToPay = CType(AppGlobals.Functions.FormatoValor(amountBox, tvTipoCampo.tvtDecimal, _decimalPlaces), Decimal)
                SetLck(amountBox)
                ' When the rounded values match, AmountToPay snaps to the unrounded balance. With
                ' 2 decimals, a balance of 100.004 and a typed 100.00 compare equal, so
                ' AmountToPay becomes 100.004 while the box shows the rounded value.
                If Math.Round(AmountToPay, _decimalPlaces) = Math.Round(BalanceDue, _decimalPlaces) Then
                    GetLck().Text = Format(Math.Round(BalanceDue, _decimalPlaces, MidpointRounding.AwayFromZero), StringTable.GetString(-943679844) & _decimalPlaces)
                    AmountToPay = BalanceDue
                Else
                    GetLck().Text = Format(AmountToPay, StringTable.GetString(-943679844) & _decimalPlaces)
                End If

            Case dcTipoObjeto.ComisionBancaria, dcTipoObjeto.OtroCargoFinanciero

                amountBox = GetLck()
                AmountToPay = CType(AppGlobals.Functions.FormatoValor(amountBox, tvTipoCampo.tvtDecimal, _decimalPlaces), Decimal)
                SetLck(amountBox)

                ' Clamping applies only when CustomerIndex is above zero. With a balance of 50, a
                ' typed 70 becomes 50 and a typed -5 becomes 0.
                If CustomerIndex > 0 Then
                    ' Validar que el importe no pueda ser negativo.
                    If AmountToPay < 0 Then AmountToPay = 0

                    ' Validar que el importe de la comision no pueda ser superior al total del cargo.
                    If AmountToPay > BalanceDue Then AmountToPay = BalanceDue
                End If

                ' Obtener los impuestos cargos al pago a la compra.
                If CustomerIndex = 0 Then
                    ' Without a customer, the tax summary is reset and TaxTotal is derived from
                    ' _taxes. With a customer, TaxDocument works on TaxSummary and TaxTotal.
                    ' Either way, taxes use the clamped amount from before the snap to BalanceDue
                    ' below.
                    TaxSummary.Reiniciar()
                    TaxTotal = DocumentOperations.ComputeNetAmount(AmountToPay, _taxes)

                Else
                    TaxDocument.CalcularImpuestosSubDocumento(TaxSummary, AmountToPay, TaxTotal, False)
                End If

                If Math.Round(AmountToPay, _decimalPlaces) = Math.Round(BalanceDue, _decimalPlaces) Then
                    GetLck().Text = Format(Math.Round(BalanceDue, _decimalPlaces, MidpointRounding.AwayFromZero), StringTable.GetString(-943679844) & _decimalPlaces)
                    AmountToPay = BalanceDue
                Else
                    GetLck().Text = Format(AmountToPay, StringTable.GetString(-943679844) & _decimalPlaces)
                End If

            Case dcTipoObjeto.CompraMateriaPrimaGeneral, dcTipoObjeto.OrdenCompraIndirecto
                ' fromRawText is True only when called from OnAmountLeave. Val then parses the
                ' text with a StringTable string removed and stops at the first character it
                ' cannot read as a number.
                If Not fromRawText Then
                    amountBox = GetAmountTextBox()
                    AmountToPay = CType(AppGlobals.Functions.FormatoValor(amountBox, tvTipoCampo.tvtDecimal, _decimalPlaces), Decimal)
                    SetAmountTextBox(amountBox)
                Else
                    AmountToPay = Val(GetAmountTextBox().Text.Replace(StringTable.GetString(-943717017), String.Empty))
                End If

                If CustomerIndex > 0 Then
                    ' Validar que el importe no pueda ser negativo.
                    If AmountToPay < 0 Then AmountToPay = 0

                    ' Validar que el importe de la comision no pueda ser superior al total del cargo.
                    If AmountToPay > BalanceDue Then AmountToPay = BalanceDue
                End If

                ' Unlike the other branches, both sides round away from zero, and the snapped
                ' AmountToPay is the rounded balance, not the raw one.
                If Math.Round(AmountToPay, _decimalPlaces, MidpointRounding.AwayFromZero) = Math.Round(BalanceDue, _decimalPlaces, MidpointRounding.AwayFromZero) Then
                    GetAmountTextBox().Text = Format(BalanceDue, StringTable.GetString(-943679844) & _decimalPlaces)
                    AmountToPay = Math.Round(BalanceDue, _decimalPlaces, MidpointRounding.AwayFromZero)
                Else
                    GetAmountTextBox().Text = Format(AmountToPay, StringTable.GetString(-943679844) & _decimalPlaces)
                End If

        End Select
        Return True

    End Function

    ''' <summary>
    ''' Wired to the amount boxes' leave event. It reformats whichever box raised it.
    ''' </summary>
    Private Sub OnAmountLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim box As TextBox

        ' Or is not short-circuiting, so all three flags are evaluated. The handler proceeds only
        ' when the form is loaded, activated and saving is visible.
        If Not Me.Cargado Or Not Me.Activado Or Not Me.GuardarVisible Then Exit Sub

        box = sender

        ' Formatting comes first, so UpdateAmount(True) reads the already formatted text.
        AppGlobals.Functions.FormatoTexto(box, tvTipoCampo.tvtDecimal, _decimalPlaces, False)

        ' Only the box whose name matches this StringTable string triggers a recalculation; other
        ' boxes are just reformatted.
        If box.Name = StringTable.GetString(-943591269) Then UpdateAmount(True)

        ' Marks the form as being modified, even when no recalculation ran.
        ObtenerFichas().BotonModificando(1) = True
    End Sub

#End Region

#Region " Documentos estandares y estados "

    ''' <summary>
    ''' Closes the current workflow step for this document, runs a follow-up statement, and moves
    ''' the workflow forward.
    ''' </summary>
    Private Sub RegisterStepAndAdvance()
        Dim stepTime As Date
        ' One server timestamp is reused for both saving the step and advancing the process, so
        ' both carry the same time.
        stepTime = AppGlobals.Connection.HoraServidor()
        ' The start index is cleared and the line is pointed at this document before GuardarPaso
        ' records the step.
        LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
        LineaFlujoTrabajo.IndiceDocumentoModelo = Indice
        ' The step is saved as closed, with the header's series and folio joined as its reference
        ' text.
        LineaFlujoTrabajo.GuardarPaso(Indice, stepTime, LicenseManager.CurrentUser.ID, flEstadoPaso.flepCerrado, 1, GetLch().Serie & GetLch().Folio, True, False, 0, False, False, True)

        ' The statement text is built by joining StringTable fragments with the line index and
        ' Indice.
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943676477) & LineaFlujoTrabajo.IndiceLineaFlujoTrabajo & StringTable.GetString(-943703865) & Indice & StringTable.GetString(-943703518), False)
        LineaFlujoTrabajo.AvanzarProceso(True, stepTime, False, 0, False, False)
        ' Refreshes the header's step state from the line after it has advanced.
        GetLch().EstadoPaso(LineaFlujoTrabajo)
    End Sub

    ''' <summary>
    ''' Returns False after showing a message when the date check or the folio service rejects the
    ''' document, and True otherwise. Folio types outside the three cases pass unchecked.
    ''' </summary>
    Private Function ValidateFolioPeriod(ByVal contentIndex As Long, ByVal referenceIndex As Long) As Boolean
        Dim documentDate As Date = CDate(GetDocumentDateControl().Tag)

        Dim status As dcEstadoDocumento
        Dim folioType As dcTipoFolio
        Dim captureDate As Date = Nothing
        Dim folioText As String
        Dim serverTime As Date
        Dim inPeriod As Boolean
        Dim adjusted As Boolean
        Dim row As DataRow

        ' Validar que la fecha del documento no sea menor al año 2011
        If documentDate.Year < 2011 Then
            MsgBox(StringTable.GetString(-943601636), MsgBoxStyle.OkOnly, Nothing)
            Return False
        End If

        serverTime = AppGlobals.Connection.HoraServidor()
        folioText = String.Empty

        ' Expects at least one row: Rows(0) throws on an empty result.
        Using table As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943674109) & contentIndex, True)
            row = table.Rows(0)
            folioType = CType(row(StringTable.GetString(-943714825)), dcTipoFolio)
            captureDate = CDate(row(StringTable.GetString(-943717819)))
            ' The folio text is the concatenation of two columns from the row.
            folioText = CStr(row(StringTable.GetString(-943715989))) & CStr(row(StringTable.GetString(-943715995)))
            status = CType(row(StringTable.GetString(-943704759)), dcEstadoDocumento)
            row = Nothing
        End Using

        Select Case folioType
            Case dcTipoFolio.rpTCFD
                ' The capture date picks the service: QueryRepository on or after
                ' FechaReforma2012, and BlobStore before it.
                If captureDate >= AppGlobals.Variables.FechaReforma2012 Then
                    Using reader As New QueryRepository(AppGlobals.Connection)
                        inPeriod = False
                        ' inPeriod is True when the document date falls in the server's month and
                        ' year, or at most 5 days before it. Example: a document dated the 28th
                        ' with the server on the 2nd of the next month gives a difference of 5 and
                        ' counts. A Borrador status always forces False.
                        If CDate(GetDocumentDateControl().Tag).Date.Month = serverTime.Month And CDate(GetDocumentDateControl().Tag).Date.Year = serverTime.Year Then inPeriod = True
                        If DateDiff(DateInterval.Day, CDate(GetDocumentDateControl().Tag).Date, serverTime.Date) <= 5 Then inPeriod = True
                        If status = dcEstadoDocumento.Borrador Then inPeriod = False
                        If Not reader.CheckStatus(contentIndex, inPeriod) Then
                            MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 20), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            Return False
                        End If
                    End Using
                Else
                    Using reader As New BlobStore(AppGlobals.Connection)
                        inPeriod = False
                        If CDate(GetDocumentDateControl().Tag).Date.Month = serverTime.Month And CDate(GetDocumentDateControl().Tag).Date.Year = serverTime.Year Then inPeriod = True
                        If DateDiff(DateInterval.Day, CDate(GetDocumentDateControl().Tag).Date, serverTime.Date) <= 5 Then inPeriod = True
                        If status = dcEstadoDocumento.Borrador Then inPeriod = False
                        If Not reader.HasFlaggedRecord(contentIndex, inPeriod) Then
                            MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 20), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            Return False
                        End If
                    End Using
                End If

            Case dcTipoFolio.cmTCP
                Using validator As New DocumentStamper(AppGlobals.Connection)
                    inPeriod = False
                    If CDate(GetDocumentDateControl().Tag).Date.Month = serverTime.Month And CDate(GetDocumentDateControl().Tag).Date.Year = serverTime.Year Then inPeriod = True
                    If DateDiff(DateInterval.Day, CDate(GetDocumentDateControl().Tag).Date, serverTime.Date) <= 5 Then inPeriod = True
                    If status = dcEstadoDocumento.Borrador Then inPeriod = False

                    ' TryStamp receives the in-period flag, folio text, status and this form; its
                    ' MensajeError is appended to the message on failure.
                    If Not validator.TryStamp(contentIndex, inPeriod, folioText, status, Me) Then
                        MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 20) & StringTable.GetString(-943712813) & validator.MensajeError, MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        Return False
                    End If
                End Using

            Case dcTipoFolio.rpTCPDL
                Using validator As New EmisorComprobante(AppGlobals.Connection)
                    inPeriod = False
                    If CDate(GetDocumentDateControl().Tag).Date.Month = serverTime.Month And CDate(GetDocumentDateControl().Tag).Date.Year = serverTime.Year Then inPeriod = True
                    If DateDiff(DateInterval.Day, CDate(GetDocumentDateControl().Tag).Date, serverTime.Date) <= 5 Then inPeriod = True
                    If status = dcEstadoDocumento.Borrador Then inPeriod = False
                    ' Reset before the call; the statement below runs only if adjusted is True
                    ' after EmitirComprobante returns.
                    adjusted = False

                    If Not validator.EmitirComprobante(contentIndex, inPeriod, folioText, status, Me, False, adjusted) Then
                        MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 20) & StringTable.GetString(-943712813) & validator.MensajeError, MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        Return False
                    End If

                    ' And is not short-circuiting; both conditions are evaluated and must hold.
                    If _objectType = dcTipoObjeto.CuentaBancaria And adjusted Then
                        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943696393) & _clientIndex & StringTable.GetString(-943717017) & Indice & StringTable.GetString(-943717017) & _objectType & StringTable.GetString(-943591255), False)
                    End If
                End Using
        End Select

        Return True
    End Function



    ''' <summary>
    ''' Returns False when no row is found, when record selection returns -1, or when folio
    ''' validation fails; otherwise it queues the document and returns True.
    ''' </summary>
    Private Function EnableDocumentLine(ByVal skipValidation As Boolean, ByVal contentIndex As Long) As Boolean
        Dim table As DataTable
        Dim row As DataRow
        Dim recordIndex As Long = 0

        ' The table is disposed in Finally, so every early Return still releases it.
        table = AppGlobals.Connection.Consultar(StringTable.GetString(-943601296) & contentIndex, True)
        Try
            If table.Rows.Count = 0 Then Return False

            row = table.Rows(0)

            If Not skipValidation Then
                ' Record selection runs only when skipValidation is False, and a result of -1
                ' cancels the whole operation.
                recordIndex = DocumentOperations.SelectRecordIndex(AddressOf Me.GeneralHabilitado, Me.Empresa, Indice, GetLch().IndiceFolio, Me)
                If recordIndex = -1 Then Return False
            End If

            ' Only Concluido, Pendiente and Cancelado documents go through folio validation;
            ' documents in other states go straight to queuing.
            Select Case CType(row.Item(StringTable.GetString(-943715475)), dcEstadoDocumento)
                Case dcEstadoDocumento.Concluido, dcEstadoDocumento.Pendiente, dcEstadoDocumento.Cancelado
                    If Not ValidateFolioPeriod(contentIndex, CLng(row.Item(StringTable.GetString(-943694072)))) Then
                        Return False
                    End If
            End Select


            ' Proceso de eliminar el documento
            Dim documentSender As New DocumentSender
            ' The object type comes from the row, and both boolean options are the inverse of
            ' skipValidation.
            documentSender.QueueSend(contentIndex, CType(row.Item(StringTable.GetString(-943717850)), dcTipoObjeto), Not skipValidation, Not skipValidation, 0, Nothing)
            row = Nothing
            Return True
        Finally
            If Not table Is Nothing Then
                table.Dispose()
            End If
        End Try

    End Function

#End Region
End Class
