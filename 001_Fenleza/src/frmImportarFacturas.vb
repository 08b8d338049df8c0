' Form logic that recomputes a derived amount shown on a label, creates two linked database
' records for a new document, lets the user pick a folio series, and applies an existing document
' according to its folio type. CalcularIEPS leaves its result in the retention label's Tag, and
' GenerarPoliza later reads that Tag as the amount to record. FolioSeleccionado sets the series
' shown as the save button's text and stores it under a key that ShowFolio reads back.
' GenerarPoliza uses that series to reserve the next number, and it stores the first record's ID
' in PendingInvoiceId before writing the second record that references it.
Imports DrataLor
Imports DrataLor.Estructuras
Partial Public Class frmImportarFactura
    Inherits Form

    Private Sub CalcularIEPS()
        ' Val returns 0 for empty or non-numeric text, so this exit also covers those cases and
        ' prevents a division by zero at the MontoIEPS step.
        If CDec(Val(GetNoteLabel().Text)) = 0 Then Exit Sub
        Dim ImporteNew As Decimal
        ImporteNew = AppGlobals.Functions.FormatoValor(GetDescriptionTextBox(), tvTipoCampo.Decimales, Company.DecimalImportesVenta)
        Dim Importe As Decimal
        Importe = ImporteNew
        Dim MontoIEPS As Decimal
        ' Worked example: Importe 100, note Tag 8 and note Text 4 give 100 * 8 / 4 = 200.
        MontoIEPS = Importe * CDec(Val(GetNoteLabel().Tag)) / CDec(Val(GetNoteLabel().Text))
        ' When the check box is cleared, the Tag is reset to 0, so a later GenerarPoliza records a
        ' zero amount.
        If GetActiveCheckBox().Checked = False Then
            GetRetentionLabel().Tag = 0
            GetRetentionLabel().Text = StringDecoder.GetString(-943704599)
        Else
            ' Worked example: MontoIEPS 200 and status Tag 6 give 200 * ((16 - 6) / 100) = 20 in
            ' the Tag.
            GetRetentionLabel().Tag = MontoIEPS * ((16 - CDec(Val(GetStatusLabel().Tag))) / 100)
            ' The label text joins three parts: the difference from 16, the formatted Tag, and the
            ' formatted sum of the Tag and Importe. For example, 10, then 20, then 120 when
            ' Importe is 100.
            GetRetentionLabel().Text = 16 - CDec(Val(GetStatusLabel().Tag)) & StringDecoder.GetString(-943676417) & AppGlobals.Functions.Formato(GetRetentionLabel().Tag, tvTipoCampo.Decimales, Company.DecimalImportesVenta, True, False) & StringDecoder.GetString(-943676920) & AppGlobals.Functions.Formato(CDec(GetRetentionLabel().Tag) + Importe, tvTipoCampo.Decimales, Company.DecimalImportesVenta, True, False)
        End If
    End Sub

    Private Function GenerarPoliza(ByVal Renglon As Long, ByVal TipoPoliza As String, ByVal Concepto As String, ByVal fecha As Date) As Boolean
        Dim ImporteIva As Decimal
        ' This value is whatever CalcularIEPS last left in the Tag, so CalcularIEPS must run first
        ' for a current amount.
        ImporteIva = Val(GetRetentionLabel().Tag)
        Dim Folio As Long
        Folio = 0
        Dim Dr As DataRow
        Dim Tipo As dcTipoFolio

        Dim L As Long

1:      L = AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.PolizaDiario, CompanyId, False, String.Empty, GetSaveButton().Text, Folio, Tipo, 0) + 1
        ' Because of the + 1, this branch is taken only when CodigoEntidad returns -2 or less; a
        ' return of -1 gives L = 0, which continues.
        If L < 0 Then
            MsgBox(StringDecoder.GetString(-943676926) & GetSaveButton().Text & StringDecoder.GetString(-943716401), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            Return False
        End If
        ' When storing the reserved number fails, control jumps back to label 1 and reads the
        ' number again. The loop repeats until GuardarCodigoEntidad returns True.
        If AppGlobals.Connection.GuardarCodigoEntidad(dcTipoObjeto.PolizaDiario, CompanyId, GetSaveButton().Text, L) = False Then GoTo 1
        Using contabilidad As New clsImpuestosDocumento(AppGlobals.Connection, 0)
            Using rs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943677420), StringDecoder.GetString(-943681577), True, True)
                ' The row is added first and then filled with defaults, so each explicit
                ' assignment below overrides a default.
                Dr = rs.NewRow
                rs.Rows.Add(Dr)
                AppGlobals.Connection.ValoresPredeterminados(rs, Dr)
                Dr(StringDecoder.GetString(-943717296)) = CompanyId
                Dr(StringDecoder.GetString(-943716875)) = ClientIndex
                Dr(StringDecoder.GetString(-943716869)) = dcTipoObjeto.Poliza
                Dr(StringDecoder.GetString(-943717850)) = dcTipoObjeto.PolizaDiario
                Dr(StringDecoder.GetString(-943715989)) = GetSaveButton().Text
                Dr(StringDecoder.GetString(-943715995)) = L
                Dr(StringDecoder.GetString(-943703060)) = GetCurrencyDisplay().IndiceMoneda(0)
                Dr(StringDecoder.GetString(-943717442)) = GetCurrencyDisplay().TipoCambio
                ' The amount is converted by the exchange rate and rounded to 6 decimals here; the
                ' same product is stored unrounded further down.
                Dr(StringDecoder.GetString(-943715327)) = Math.Round(ImporteIva * GetCurrencyDisplay().TipoCambio, 6)
                Dr(StringDecoder.GetString(-943685348)) = GetPaymentMethodControl().IndiceFormaPago
                Dr(StringDecoder.GetString(-943714639)) = GetPaymentMethodControl().TipoFormaPago
                Dr(StringDecoder.GetString(-943714649)) = GetPaymentMethodControl().TipoCredito
                Dr(StringDecoder.GetString(-943704759)) = dcEstadoDocumento.PorConfirmar
                ' The stored time is the HoraCentro value for this folio type, moved back five
                ' minutes.
                Dr(StringDecoder.GetString(-943717819)) = AppGlobals.Connection.HoraCentro(Tipo).AddMinutes(-5)
                Dr(StringDecoder.GetString(-943700917)) = 1
                Dr(StringDecoder.GetString(-943676874)) = 1
                Dr(StringDecoder.GetString(-943714588)) = Renglon
                Dr(StringDecoder.GetString(-943676471)) = Renglon
                Dr(StringDecoder.GetString(-943704769)) = dcTipoObjeto.PolizaDiario
                Dr(StringDecoder.GetString(-943694072)) = Folio
                Dr(StringDecoder.GetString(-943694078)) = LicenseManager.CurrentUser.ID
                Dr(StringDecoder.GetString(-943686608)) = LicenseManager.CurrentUser.Nombre
                Dr(StringDecoder.GetString(-943677323)) = dcEstadoSurtido.SinSurtir
                Dr(StringDecoder.GetString(-943706905)) = ImporteIva * GetCurrencyDisplay().TipoCambio
                Dr(StringDecoder.GetString(-943676864)) = 1
                Dr(StringDecoder.GetString(-943706927)) = 5
                ' The tax is registered in memory before the row is saved; contabilidad.Guardar
                ' writes it only once the document ID exists.
                contabilidad.AgregarImpuesto(1, 5, ImporteIva)
                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                ' The ID is read only after Guardar, so this order must stay. PendingInvoiceId is
                ' a form field that the second record below also uses.
                PendingInvoiceId = Dr(StringDecoder.GetString(-943717056))
                contabilidad.Guardar(PendingInvoiceId, GetCurrencyDisplay().TipoCambio)
                contabilidad.ActualizarDocumento(True, GetCurrencyDisplay().TipoCambio)
                Dr = Nothing
            End Using
        End Using
        Using rs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943677297), StringDecoder.GetString(-943681577), True, True)
            Dr = rs.NewRow
            rs.Rows.Add(Dr)
            AppGlobals.Connection.ValoresPredeterminados(rs, Dr)
            ' This links the second record to the document just created through the shared
            ' PendingInvoiceId.
            Dr(StringDecoder.GetString(-943717296)) = PendingInvoiceId
            Dr(StringDecoder.GetString(-943718184)) = dcTipoObjeto.CatalogoCuentas
            Dr(StringDecoder.GetString(-943689321)) = GetCurrencyDisplay().IndiceMoneda(0)
            Dr(StringDecoder.GetString(-943716319)) = GetCurrencyDisplay().TipoCambio
            Dr(StringDecoder.GetString(-943704759)) = StringDecoder.GetString(-943704765)
            Dr(StringDecoder.GetString(-943715301)) = 1
            Dr(StringDecoder.GetString(-943706937)) = StringDecoder.GetString(-943676835)
            ' The description prefix depends on TipoPoliza. Both branches then append Concepto, a
            ' separator and the formatted date.
            If TipoPoliza = StringDecoder.GetString(-943699156) Then
                Dr(StringDecoder.GetString(-943716328)) = StringDecoder.GetString(-943676820) & Concepto & StringDecoder.GetString(-943676767) & AppGlobals.Functions.Formato(fecha, tvTipoCampo.Fecha, 0, True, False)
            Else
                Dr(StringDecoder.GetString(-943716328)) = StringDecoder.GetString(-943676752) & Concepto & StringDecoder.GetString(-943676767) & AppGlobals.Functions.Formato(fecha, tvTipoCampo.Fecha, 0, True, False)
            End If
            Dr(StringDecoder.GetString(-943714849)) = Math.Round(1, 6)
            Dr(StringDecoder.GetString(-943717442)) = Math.Round(1, 6)
            ' The row is saved once with False and then again with True after its ID is read; the
            ' order of these calls is kept as written.
            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), False)
            Dim IdDocumento As Long
            IdDocumento = Dr(StringDecoder.GetString(-943717056))
            Dr = Nothing
            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
        End Using
        ' The only path that returns False is the negative-number check; failures elsewhere are
        ' not caught here.
        Return True
    End Function


    Private Sub BuscarFolio(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click
        ' Opens the general selection screen. HabilitarPantalla lets that screen enable or disable
        ' this form, and FolioSeleccionado receives the chosen entry.
        AppGlobals.General.SeleccionGeneral(AddressOf HabilitarPantalla, DrataLor.Estructuras.tsgTipoSeleccion.PorConfirmar, CompanyId, _
                                                               0, 0, AddressOf FolioSeleccionado, True, 1, StringDecoder.GetString(-943676686), Nothing, 0, False, String.Empty, String.Empty, Me.FindForm(), Nothing, False)
    End Sub

    ''' <summary>
    ''' Shows on the folio button the folio last picked, kept under the key FolioSeleccionado writes.
    ''' </summary>
    Private Sub ShowFolio()
        GetSaveButton().Text = CStr(AppGlobals.ReadKeyValue(StringDecoder.GetString(-943675396), String.Empty))
    End Sub

    Private Sub HabilitarPantalla(ByVal A As Boolean)
        ' Enables or disables the whole form, including all of its child controls.
        Enabled = A
    End Sub
    Private Sub FolioSeleccionado(ByVal ClaveUsuario As Long, ByVal Accion As Integer, ByVal vCampos As Collection, ByRef Cancelar As Boolean)
        Dim Tipo As dcTipoFolio
        ' An empty selection does nothing, and Cancelar stays unchanged.
        If vCampos.Count = 0 Then Exit Sub
        With CType(vCampos(1), celValores)
            ' Only Accion 1 is handled; any other action leaves the button text and the stored key
            ' unchanged.
            Select Case Accion

                Case 1
                    ' Picking the same reference as SavedReference is rejected: a message is shown
                    ' and Cancelar is set. Because of the Exit Sub, the key is not rewritten in
                    ' that case.
                    If Me.SavedReference = .ColN(1) Then

                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringDecoder.GetString(-943717423), 18, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Cancelar = True
                        Exit Sub
                    Else
                        GetSaveButton().Text = .ColN(1)
                        ' The returned number is ignored here; the call is made only for the folio
                        ' type it puts in Tipo, which is then kept in the button's Tag.
                        AppGlobals.Connection.CodigoEntidad(218, CompanyId, False, String.Empty, GetSaveButton().Text, _
                        0, Tipo, 0)
                        GetSaveButton().Tag = Tipo
                    End If
                    ' The key is stored so that ShowFolio can restore the chosen series onto the
                    ' button later.
                    AppGlobals.WriteKeyValue(StringDecoder.GetString(-943675396), .ColN(1))

            End Select
        End With
    End Sub

    Private Function AfectarDocumento(ByVal Folio As Long) As Boolean
        Dim Estado As dcEstadoDocumento
        Dim Tipo As dcTipoFolio
        Dim Fecha As Date

        Dim Serie As String = String.Empty

        Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943674109) & CStr(Folio), True)
            ' The query must return at least one row; on an empty table, Rows(0) throws.
            With Tabla.Rows(0)
                Tipo = .Item(StringDecoder.GetString(-943714825))
                Fecha = .Item(StringDecoder.GetString(-943717819))
                ' Serie joins the series text and the number with no separator.
                Serie = CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))
                Estado = .Item(StringDecoder.GetString(-943704759))
            End With
        End Using

        Dim LibreAbordadora As Boolean
        LibreAbordadora = False
        Dim Hora As Date = AppGlobals.Connection.HoraServidor
        ' The flag is set when the document's month and year match the server time, or when the
        ' document is at most 5 days old. A document dated five days back in the previous month
        ' still qualifies, one dated six days back does not, and future dates always qualify.
        If Fecha.Date.Month = Hora.Month And Fecha.Date.Year = Hora.Year Then LibreAbordadora = True
        If DateDiff(DateInterval.Day, Fecha.Date, Hora.Date) <= 5 Then LibreAbordadora = True
        ' Each branch hands the folio and the flag to its own component and stops with a message
        ' on failure; folio types not listed here fall through and return True.
        Select Case Tipo
            Case dcTipoFolio.Ventas
                ' For sales, the document date compared with FechaReforma2012 chooses which
                ' component checks the folio.
                If Fecha >= AppGlobals.Variables.FechaReforma2012 Then
                    Using Polizas As New QueryRepository(AppGlobals.Connection)
                        If Polizas.CheckStatus(Folio, LibreAbordadora) = False Then
                            MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 20), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Return False
                        End If
                    End Using
                Else
                    Using poliza As New BlobStore(AppGlobals.Connection)
                        If poliza.HasFlaggedRecord(Folio, LibreAbordadora) = False Then
                            MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 20), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Return False
                        End If
                    End Using
                End If

            Case dcTipoFolio.Facturas
                Using Compra As New DocumentStamper(AppGlobals.Connection)
                    If Compra.TryStamp(Folio, LibreAbordadora, Serie, Estado, Nothing) = False Then
                        Dim Men As String
                        ' The failure message appends the component's own MensajeError after the
                        ' system text.
                        Men = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 20) & StringDecoder.GetString(-943712813) & Compra.MensajeError
                        MsgBox(Men, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Return False
                    End If
                End Using
            Case dcTipoFolio.Notas
                Using Devoluciones As New EmisorComprobante(AppGlobals.Connection)
                    If Devoluciones.EmitirComprobante(Folio, LibreAbordadora, Serie, Estado, Nothing, False, False) = False Then
                        Dim Men As String
                        Men = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 20) & StringDecoder.GetString(-943712813) & Devoluciones.MensajeError
                        MsgBox(Men, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Return False
                    End If
                End Using

        End Select
        Return True
    End Function
End Class
