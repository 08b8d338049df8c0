' Partial form class that reacts to edits in its capture grid and routes its buttons and keys to
' document actions. Cell edits pass through ApplyCellChange, which clamps values, keeps the amount
' and percentage columns consistent, and then calls RecalculateLineTaxes and SumLinesBySerie so
' the totals follow. EnsureTrailingLine and HandleLineRemoval report back through ByRef flags,
' which decide whether a row is added, removed or vetoed, and RefreshAfterLineChange re-sums
' afterwards. BotonClick maps a decoded button name to an action. Many actions open another form
' through AppGlobals.OpenFormInstance and then close this one, and the base handler runs last.
Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Normalises one edited cell of a capture row and then recalculates. Rows with no celPartida
    ''' object are ignored, except for edits to the first compared column. Each column's rules read
    ''' the typed value, and some of them write a corrected value back into the grid.
    ''' </summary>
    Private Sub ApplyCellChange(ByVal capture As objCaptura.Captura, ByVal columnName As String, ByVal row As Integer, ByVal value As Object)
        Dim item As DrataLor.Estructuras.celPartida

        If columnName <> StringDecoder.GetString(-943692747) Then
            If capture.Objeto(row) Is Nothing Then
                Exit Sub
            End If
        End If
        item = CType(capture.Objeto(row), DrataLor.Estructuras.celPartida)
        Select Case columnName
            Case StringDecoder.GetString(-943681066), StringDecoder.GetString(-943707827)
                RecalculateLineTaxes(row)
                SumLinesBySerie(String.Empty, False, 0)
            Case StringDecoder.GetString(-943655350)
                Select Case _objectType
                    Case DrataLor.Estructuras.dcTipoObjeto.dcTipoFactura
                        ' On an invoice that allows price changes, a value below the item's Precio
                        ' is put back to Precio. For example, Precio 100 typed as 90 becomes 100.
                        If CDec(value) < item.Precio And item.PermitirCambiarPrecio = 1 Then
                            capture.Valor(StringDecoder.GetString(-943655350), row) = item.Precio
                        End If
                    Case DrataLor.Estructuras.dcTipoObjeto.dcTipoNotaCargo
                        ' On a charge note with an agreed price, the value is capped at Precio
                        ' from above instead.
                        If AgreedPriceId > 0 Then
                            If CDec(value) > item.Precio Then
                                capture.Valor(StringDecoder.GetString(-943655350), row) = item.Precio
                            End If
                        End If
                End Select
                ' This check also tests the original typed value rather than the cell. When both
                ' rules apply, as with a typed -5 on an invoice, this one runs last and the cell
                ' ends at 0.
                If item.PermitirPrecioNegativo = 0 Then
                    If CDec(value) < 0 Then
                        capture.Valor(StringDecoder.GetString(-943655350), row) = 0D
                    End If
                End If
                RecalculateLineTaxes(row)
                SumLinesBySerie(String.Empty, False, 0)
            Case StringDecoder.GetString(-943603841)
                ' Percentages above 100 are cut to 100, so the amount derived below can never
                ' exceed its base column.
                If CDec(value) > 100 Then
                    capture.Valor(StringDecoder.GetString(-943603841), row) = 100D
                End If
                ' The amount is the base column times the percentage over 100, rounded to 6 places
                ' away from zero. For example, base 250 at 12 gives 30.000000.
                capture.Valor(StringDecoder.GetString(-943706536), row) = Decimal.Round(CDec(capture.Valor(StringDecoder.GetString(-943655350), row)) * (CDec(capture.Valor(StringDecoder.GetString(-943603841), row)) / 100), 6, MidpointRounding.AwayFromZero)
            Case StringDecoder.GetString(-943706536)
                ' The amount is capped at the base column, and the percentage is then recomputed
                ' from it. For example, 30 over 250 gives 12. A base of 0 makes the Decimal
                ' division throw, and the Catch stores a percentage of 0 instead.
                If CDec(value) > CDec(capture.Valor(StringDecoder.GetString(-943655350), row)) Then
                    capture.Valor(StringDecoder.GetString(-943706536), row) = capture.Valor(StringDecoder.GetString(-943655350), row)
                End If
                Try
                    capture.Valor(StringDecoder.GetString(-943603841), row) = CDec(capture.Valor(StringDecoder.GetString(-943706536), row)) / CDec(capture.Valor(StringDecoder.GetString(-943655350), row)) * 100
                Catch
                    capture.Valor(StringDecoder.GetString(-943603841), row) = 0D
                End Try
        End Select
        ' A second pass runs after the corrections above, so validation and recalculation see the
        ' values after clamping.
        Select Case columnName
            Case StringDecoder.GetString(-943706536), StringDecoder.GetString(-943603841)
                Select Case _objectType
                    Case DrataLor.Estructuras.dcTipoObjeto.dcTipoFactura
                        ' Only invoices are validated. The result of ValidateDiscount picks the
                        ' background colour of the percentage cell: denied, under review,
                        ' authorised or transparent.
                        Select Case ValidateDiscount(CDec(capture.Valor(StringDecoder.GetString(-943603841), row)), String.Empty, 0, item, CDec(capture.Valor(StringDecoder.GetString(-943655350), row)), CDec(capture.Valor(StringDecoder.GetString(-943706536), row)))
                            Case DrataLor.Estructuras.dcDescuentoValido.dcDescuentoNoValido
                                capture.ColorFondoCelda(StringDecoder.GetString(-943603841), row) = AppGlobals.ColorPalette.ProcesoDenegado(False)
                            Case DrataLor.Estructuras.dcDescuentoValido.dcDescuentoEnRevision
                                capture.ColorFondoCelda(StringDecoder.GetString(-943603841), row) = AppGlobals.ColorPalette.ProcesoEnRevision(False)
                            Case DrataLor.Estructuras.dcDescuentoValido.dcDescuentoValido
                                capture.ColorFondoCelda(StringDecoder.GetString(-943603841), row) = Color.Transparent
                            Case DrataLor.Estructuras.dcDescuentoValido.dcDescuentoAutorizado
                                capture.ColorFondoCelda(StringDecoder.GetString(-943603841), row) = AppGlobals.ColorPalette.ProcesoAutorizado(False)
                        End Select
                End Select
                RecalculateLineTaxes(row)
                SumLinesBySerie(String.Empty, False, 0)
        End Select
        If columnName = StringDecoder.GetString(-943707827) Then
            Select Case _objectType
                Case DrataLor.Estructuras.dcTipoObjeto.dcTipoNotaCargo, DrataLor.Estructuras.dcTipoObjeto.dcTipoNotaConciliacion
                    ' On charge and reconciliation notes, entries in ColeccionSerieLotePedimento
                    ' are trimmed from the end until they are no more than the new quantity. The
                    ' collection is indexed by position up to Count, so a quantity of 3 with 5
                    ' entries disposes and removes entries 5 and then 4.
                    Do While CType(capture.Valor(StringDecoder.GetString(-943707827), row), Integer) < item.ColeccionSerieLotePedimento.Count
                        CType(item.ColeccionSerieLotePedimento(item.ColeccionSerieLotePedimento.Count), DrataLor.Estructuras.celSerieLotePedimento).Dispose()
                        item.ColeccionSerieLotePedimento.Remove(item.ColeccionSerieLotePedimento.Count)
                    Loop
            End Select
            ' For whole-unit items the value is converted with CType to Integer, which rounds
            ' halves to even. So 2.5 becomes 2 and 3.5 becomes 4.
            If item.UnidadEntera = 1 Then
                capture.Valor(StringDecoder.GetString(-943707827), row) = CType(capture.Valor(StringDecoder.GetString(-943707827), row), Integer)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Flags the form as being modified after an edit. It follows the same empty-row rule as
    ''' ApplyCellChange: only the exempt column counts on a row that has no object.
    ''' </summary>
    Private Sub MarkEditedLine(ByVal capture As objCaptura.Captura, ByVal columnName As String, ByVal row As Integer)
        Select Case columnName
            Case StringDecoder.GetString(-943692747)
            Case Else
                If capture.Objeto(row) Is Nothing Then
                    Exit Sub
                End If
        End Select
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' Shows the capture error through the system message text for errorType. Only errorType is
    ''' used to build the message.
    ''' </summary>
    Private Sub ShowCaptureError(ByVal capture As objCaptura.Captura, ByVal columnName As String, ByVal row As Integer, ByRef value As Object, ByVal errorType As objCaptura.Captura.celError)
        MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943662878), errorType), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
    End Sub

    ''' <summary>
    ''' Vetoes leaving a row that fails ValidarLinea by setting cancel. When the last row is left,
    ''' it may append a blank line and it refreshes the save button.
    ''' </summary>
    Private Sub EnsureTrailingLine(ByVal capture As objCaptura.Captura, ByVal row As Integer, ByRef cancel As Boolean)
        Dim addLine As Boolean

        With capture
            If Not .ValidarLinea(row, True) = objCaptura.Captura.celEstadoLinea.celNormal Then
                cancel = True
                Exit Sub
            End If
            If row = .TotalLineas Then
                addLine = False
                ' With subtype 0, a new line is added unless the first grid line is a contract or
                ' document product. Such documents appear to be limited to the lines they already
                ' have. Tracking always gets a new line, and any other subtype gets none.
                Select Case ObjectSubType
                    Case 0
                        If GetCapturaControl().TotalLineas > 0 AndAlso GetCapturaControl().Objeto(1) IsNot Nothing Then
                            Select Case CType(GetCapturaControl().Objeto(1), DrataLor.Estructuras.celPartida).TipoProducto
                                Case DrataLor.Estructuras.dcTipoObjeto.dcTipoContrato, DrataLor.Estructuras.dcTipoObjeto.dcTipoDocumento
                                Case Else
                                    addLine = True
                            End Select
                        Else
                            addLine = True
                        End If
                    Case DrataLor.Estructuras.dcTipoObjeto.dcTipoTracking
                        addLine = True
                End Select
                ' No line is appended while an existing document is being modified.
                If addLine = True And IsModifying = False Then
                    .AgregarLinea(0, addLine, Nothing, False, 0)
                End If
                GetCustomerCodeControl().MostrarGuardar(False, GuardarVisible)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Decides what happens to a row the user deletes. Setting cancel keeps the row, and setting
    ''' removeLine lets the grid drop it. Some paths remove companion lines themselves, or leave
    ''' both flags as they were passed in.
    ''' </summary>
    Private Sub HandleLineRemoval(ByVal capture As objCaptura.Captura, ByVal row As Integer, ByRef cancel As Boolean, ByRef removeLine As Boolean, ByRef tag As Object)
        Dim productType As DrataLor.Estructuras.dcTipoObjeto

        Select Case _objectType
            Case DrataLor.Estructuras.dcTipoObjeto.dcTipoNotaCredito
                ' A credit note that already has an index, and a receipt note of payment subtype,
                ' reject every deletion.
                If Indice > 0 Then
                    cancel = True
                    Exit Sub
                End If
            Case DrataLor.Estructuras.dcTipoObjeto.dcTipoNotaRecibo
                Select Case ObjectSubType
                    Case DrataLor.Estructuras.dcTipoObjeto.dcTipoPago
                        cancel = True
                        Exit Sub
                End Select
        End Select
        If Not capture.Objeto(row) Is Nothing Then
            ' Lines with a commission or interest type greater than 0 cannot be deleted directly.
            If CType(capture.Objeto(row), DrataLor.Estructuras.celPartida).TipoComisionInteres > 0 Then
                cancel = True
                Exit Sub
            Else
                ' Hidden lines are kept. The exception is a transfer-policy subtype within the
                ' listed payment, receipt, charge and reconciliation combinations, which returns
                ' with both flags unchanged.
                If CType(capture.Objeto(row), DrataLor.Estructuras.celPartida).Visible = 0 Then
                    If (_objectType = DrataLor.Estructuras.dcTipoObjeto.dcTipoPago) Or (_objectType = DrataLor.Estructuras.dcTipoObjeto.dcTipoNotaRecibo And ObjectSubType = DrataLor.Estructuras.dcTipoObjeto.dcTipoNotaCredito) Or (_objectType = DrataLor.Estructuras.dcTipoObjeto.dcTipoNotaCargo And Not (ObjectSubType = 0)) Or (_objectType = DrataLor.Estructuras.dcTipoObjeto.dcTipoNotaConciliacion) Then
                        Select Case _objectSubType
                            Case DrataLor.Estructuras.dcSubTipoObjeto.dcSubTipoPolizaTraspaso
                                Exit Sub
                        End Select
                    End If
                    cancel = True
                    Exit Sub
                Else
                    ' The product type is read from the first grid line, not from the deleted row.
                    productType = CType(capture.Objeto(1), DrataLor.Estructuras.celPartida).TipoProducto
                    Select Case productType
                        Case DrataLor.Estructuras.dcTipoObjeto.dcTipoContrato, DrataLor.Estructuras.dcTipoObjeto.dcTipoDocumento
                            ' FindInterestCommissionLine is called a second time to get the index.
                            ' With subtype 0, the payment form is then reset to index 0, its panel
                            ' is shown again and the totals are re-summed before the row may be
                            ' removed.
                            If Not FindInterestCommissionLine() Is Nothing Then
                                GetCapturaControl().EliminarLinea(FindInterestCommissionLine().Index, True)
                            End If
                            If ObjectSubType = 0 Then
                                GetPaymentFormControl().IndiceFormaPago = 0
                                GetVisibilityPanel().Visible = True
                                PaymentFormChanged = True
                                SumLinesBySerie(String.Empty, False, 0)
                                ObtenerFichas().BotonSeleccionado(False, False) = 1
                                removeLine = Not IsModifying
                            Else
                                cancel = True
                            End If
                        Case DrataLor.Estructuras.dcTipoObjeto.dcTipoContratoPoliza
                            ' Deletes the lines that follow the row while they are commission
                            ' lines or hidden. It stops at the first visible line with no
                            ' commission type, at an empty row, or at the end of the grid. Drawing
                            ' is suspended during the batch.
                            Dim lineIndex As Integer = row
                            Dim line As DrataLor.Estructuras.celPartida
                            GetCapturaControl().Dibujar = False
                            While lineIndex <= GetCapturaControl().TotalLineas
                                lineIndex += 1
                                If lineIndex > GetCapturaControl().TotalLineas Then
                                    Exit While
                                End If
                                If GetCapturaControl().Objeto(lineIndex) Is Nothing Then
                                    Exit While
                                End If
                                line = CType(GetCapturaControl().Objeto(lineIndex), DrataLor.Estructuras.celPartida)
                                If line.TipoComisionInteres = 0 And line.Visible = 1 Then
                                    Exit While
                                Else
                                    GetCapturaControl().EliminarLinea(lineIndex, False)
                                    ' The index is stepped back after each deletion, so the line
                                    ' now at that position is checked next. removeLine is not set
                                    ' in this branch.
                                    lineIndex -= 1
                                End If
                            End While
                            GetCapturaControl().Dibujar = True
                        Case Else
                            removeLine = Not IsModifying
                    End Select
                End If
            End If
        Else
            ' Empty rows can always be dropped, except while an existing document is being
            ' modified.
            removeLine = Not IsModifying
        End If
    End Sub

    ''' <summary>
    ''' Called after a line change. It marks the form as modified and re-sums the totals, and it
    ''' refreshes the button states only when exactly one line remains.
    ''' </summary>
    Private Sub RefreshAfterLineChange(ByVal capture As objCaptura.Captura, ByVal row As Integer)
        ObtenerFichas().BotonModificando(1) = True
        SumLinesBySerie(String.Empty, False, 0)
        If GetCapturaControl().TotalLineas = 1 Then
            RefreshButtonStates()
        End If
    End Sub

#Region " Propiedades Publicas "

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943717432)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Handles Return and Escape for whichever capture panel is visible. Panel 1 is the main panel
    ''' and panel 2 is the search panel. Return applies the edit and Escape finishes the cell edit
    ''' with cancel. Returning True marks the key as consumed, and any other key, or an unhandled
    ''' case, goes to the base class.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Escape, Keys.Return
                If GetMainPanel().Visible = True Then
                    Select Case keyData
                        Case Keys.Return
                            ApplyEdit(1)
                            Return True
                        Case Keys.Escape
                            FinishCellEdit(True, 1)
                            Return True
                    End Select
                End If
                If GetSearchPanel().Visible = True Then
                    Select Case keyData
                        Case Keys.Return
                            ' Return in the search panel is consumed only for charge and
                            ' reconciliation notes, or when the second capture grid has lines.
                            ' Otherwise it falls through to the base handler.
                            If _objectType = DrataLor.Estructuras.dcTipoObjeto.dcTipoNotaCargo Or _objectType = DrataLor.Estructuras.dcTipoObjeto.dcTipoNotaConciliacion Or GetSecondCapturaControl().Lineas.Count > 0 Then
                                ApplyEdit(2)
                                Return True
                            End If
                        Case Keys.Escape
                            FinishCellEdit(True, 2)
                            Return True
                    End Select
                End If
        End Select
        Return MyBase.AplicacionTecla(mControl, keyData)
    End Function

#Region " Botones de la aplicacion "

    ''' <summary>
    ''' Dispatches a button by its decoded name. Nothing runs once the form is disposed. The "No"
    ''' answer on the save confirmation also returns early. On every other path, MyBase.BotonClick
    ''' runs after the action, even when the form has just been closed.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        Dim flowLine As DrataLor.clsLineaFlujoTrabajo
        Dim newForm As Fenleza.frmDatos

        If Me.IsDisposed Then Exit Sub

        Select Case mNombre
            Case StringDecoder.GetString(-943661133)
                ' Each direct form switch passes the customer, company, this document's Indice and
                ' the workflow line to OpenFormInstance with a fixed numeric code, then closes
                ' this form.
                AppGlobals.OpenFormInstance(GetCustomerCodeControl().IndiceCliente, StringDecoder.GetString(-943674854), Me.Empresa, 0, 201, Me.Indice, 0, 0, Me.TipoObjetoPropietario, Me.LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Me.Close()
            Case StringDecoder.GetString(-943711011)
                ProcessDocumentFlow()
            Case StringDecoder.GetString(-943620107)
                AppGlobals.OpenFormInstance(GetCustomerCodeControl().IndiceCliente, StringDecoder.GetString(-943674845), Me.Empresa, 0, 204, Me.Indice, 0, 0, Me.TipoObjetoPropietario, Me.LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Me.Close()
            Case StringDecoder.GetString(-943603936)
                Select Case _objectSubType
                    ' For these two advance-payment subtypes, code 219 is always opened. Otherwise
                    ' the workflow line is searched for an earlier payment document model: 219 is
                    ' used when none is found and 205 when one is.
                    Case DrataLor.Estructuras.dcSubTipoObjeto.dcSubTipoPagoAnticipadoFacturado, DrataLor.Estructuras.dcSubTipoObjeto.dcSubTipoPagoEnDocumento
                        AppGlobals.OpenFormInstance(GetCustomerCodeControl().IndiceCliente, StringDecoder.GetString(-943663459), Me.Empresa, 0, 219, Me.Indice, 0, 0, Me.TipoObjetoPropietario, Me.LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)
                        Me.Close()
                    Case Else
                        flowLine = New DrataLor.clsLineaFlujoTrabajo(Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
                        If flowLine.BuscarTipoDocumentoModeloAnterior(DrataLor.Estructuras.dcTipoObjeto.dcTipoPago, True) = False Then
                            AppGlobals.OpenFormInstance(GetCustomerCodeControl().IndiceCliente, StringDecoder.GetString(-943663459), Me.Empresa, 0, 219, Me.Indice, 0, 0, Me.TipoObjetoPropietario, Me.LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)
                        Else
                            AppGlobals.OpenFormInstance(GetCustomerCodeControl().IndiceCliente, StringDecoder.GetString(-943663459), Me.Empresa, 0, 205, Me.Indice, 0, 0, Me.TipoObjetoPropietario, Me.LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)
                        End If
                        Me.Close()
                End Select
            Case StringDecoder.GetString(-943604574)
                OpenLinkedForm()
            Case StringDecoder.GetString(-943620569), StringDecoder.GetString(-943513420)
                AppGlobals.OpenFormInstance(GetCustomerCodeControl().IndiceCliente, StringDecoder.GetString(-943663119), Me.Empresa, 0, 210, Me.Indice, 0, 0, Me.TipoObjetoPropietario, Me.LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Me.Close()
            Case StringDecoder.GetString(-943620522)
                ConfirmAndClose()
            Case StringDecoder.GetString(-943663910)
                LogClientActivity()
            Case StringDecoder.GetString(-943657877)
                LogDocumentAction()
            Case StringDecoder.GetString(-943589832)
                If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 27, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925)) = MsgBoxResult.No Then Exit Sub
                ValidateAndSaveDocument(False, Me.Indice)
            Case StringDecoder.GetString(-943657894)
                ValidateDocumentFlow(False)
            Case StringDecoder.GetString(-943657810)
                ValidateDocumentFlow(True)
            Case StringDecoder.GetString(-943683305)
                ConfirmCancellation(Me.Indice, Me.LineaFlujoTrabajo, Me._objectType, False)
            Case StringDecoder.GetString(-943499862)
                ConfirmCancellation(Me.Indice, Me.LineaFlujoTrabajo, Me._objectType, True)
            Case StringDecoder.GetString(-943642667)
                GuardarDocumento2(False)
            Case StringDecoder.GetString(-943681795)
                PosponerActividad(Me.LineaFlujoTrabajo)
            Case StringDecoder.GetString(-943591298)
                CambiarRepresentante(Me.LineaFlujoTrabajo)
            Case StringDecoder.GetString(-943666198)
                NotaMensajeActividad(Me.LineaFlujoTrabajo, 6, 0, 0, String.Empty)
            Case StringDecoder.GetString(-943710420)
                SeguimientoActividad(Me.LineaFlujoTrabajo, 0, 0)
            Case StringDecoder.GetString(-943666178)
                NotaMensajeActividad(Me.LineaFlujoTrabajo, 5, 0, 0, String.Empty)
            Case StringDecoder.GetString(-943711057)
                AbrirFlujoTrabajo(Me.LineaFlujoTrabajo)
            Case StringDecoder.GetString(-943657808)
                SaveAndAttachDocument(True)
            Case StringDecoder.GetString(-943663356)
                SaveAndAttachDocument(False)
            Case StringDecoder.GetString(-943512487)
                OpenInventoryDialog()
            Case StringDecoder.GetString(-943590309)
                ExportInvoiceFiles()
            Case StringDecoder.GetString(-943654059)
                GeneralHabilitado(False)
                DocumentOperations.ShowLocationDialog(Empresa, Indice, _objectType, Me, False)
                GeneralHabilitado(True)
            Case StringDecoder.GetString(-943604592)
                ApplyPayment(_objectType)
            Case StringDecoder.GetString(-943499909)
                newForm = AppGlobals.OpenFormInstance(GetCustomerCodeControl().IndiceCliente, StringDecoder.GetString(-943717149), Me.Empresa, 0, 202, Me.Indice, 0, 0, Me.TipoObjetoPropietario, Me.LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)
                ' The opened form is cast to DocumentEntryForm so this document's Indice can be
                ' passed as PendingCount. The cast throws if OpenFormInstance returns another form
                ' type.
                CType(newForm, DocumentEntryForm).PendingCount = Me.Indice
                Me.Close()
            Case StringDecoder.GetString(-943639440)
                RunSerialCommand()
            Case StringDecoder.GetString(-943668181)
                AbrirDocumentacion(Me.LineaFlujoTrabajo, Me._objectType, DrataLor.Estructuras.dcTipoObjeto.dcTipoPago)
            Case StringDecoder.GetString(-943643069)
                PrintSerialNumber()
            Case StringDecoder.GetString(-943519826)
                ShowServiceSerialMonitor()
            Case StringDecoder.GetString(-943507127)
                ShowShippingForm()
        End Select
        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub

#End Region

#Region " Objetos de la aplicacion "

    ''' <summary>
    ''' Shows the payment details for the document total, net of the two commission lines. For
    ''' example, a total of 1000 with lines of 50 and 20 gives 930. It does nothing while the
    ''' payment-form index is 0.
    ''' </summary>
    Private Sub UpdatePaymentBalance()
        Dim interestLine As objCaptura.Captura.capLinea
        Dim secondLine As objCaptura.Captura.capLinea
        Dim balance As Decimal

        If GetPaymentFormControl().IndiceFormaPago = 0 Then Exit Sub
        interestLine = FindInterestCommissionLine()
        secondLine = FindSecondCommissionLine()

        balance = Me.DocumentTotal
        If Not interestLine Is Nothing Then
            balance -= CType(interestLine.Valor(StringDecoder.GetString(-943706520)), Decimal)
        End If
        If Not secondLine Is Nothing Then
            balance -= CType(secondLine.Valor(StringDecoder.GetString(-943706520)), Decimal)
        End If
        GetConceptAccount().ShowPaymentDetails(balance, Me.InterestRate, GetPaymentFormControl())
    End Sub

    ''' <summary>
    ''' Only payment documents open the linked customer form. This form is passed as owner, together
    ''' with OnDialogClosed as the save callback.
    ''' </summary>
    Private Sub OpenLinkedForm()
        Select Case _objectType
            Case DrataLor.Estructuras.dcTipoObjeto.dcTipoPago
                AppGlobals.OpenFormInstance(GetCustomerCodeControl().IndiceCliente, StringDecoder.GetString(-943663568), Me.Empresa, 0, 2, Me.Indice, 0, 0, DrataLor.Estructuras.dcTipoObjeto.dcTipoCliente, Me.LineaFlujoTrabajo, Me, New Fenleza.frmDatos.GuardadoHandler(AddressOf OnDialogClosed), Nothing, False, 0, 0, 0)
        End Select
    End Sub

    ''' <summary>
    ''' Callback from the linked form. When this form is still visible and not disposed, it clears
    ''' the loaded flag of button 1 so that LoadDocument(1) reloads the data.
    ''' </summary>
    Private Sub OnDialogClosed(ByVal documentIndex As Long, ByVal saved As Boolean)
        If Not Me.Visible Or Me.IsDisposed Then Exit Sub
        ObtenerFichas().BotonCargado(1) = False
        LoadDocument(1)
    End Sub

#End Region

End Class
