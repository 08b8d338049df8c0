' Adds document-form actions: exporting a stored electronic invoice to disk, opening payment, date
' and serial-number child forms, reversing an inbound line's lot movements, and editing
' complements that drive a tax recalculation. Several actions share one modal-by-polling pattern:
' the child form is shown non-modally, the form is disabled with GeneralHabilitado(False),
' Application.DoEvents and a sleep of AppGlobals.PollIntervalMs run until the child's Abierto
' turns False, and then the form is re-enabled. ExportInvoiceFiles reads one type column twice,
' first to pick the save dialog and then to pick which store class supplies the bytes. The
' _serialMonitor field belongs to this form: ShowServiceSerialMonitor replaces it and
' OnFormClosing disposes it.
Imports DrataLor.Estructuras
Imports DrataLor

Partial Class DocumentEntryForm
    Inherits Fenleza.frmDatos


    ''' <summary>
    ''' Exports the document given by Indice. If the query finds no row, nothing happens. Type
    ''' values 2, 4 and 6 must pass folio validation and also write a stored file. Types 1 and 3
    ''' only get the rendered outputs. Any other value leaves the path empty and leaves at the
    ''' empty-path check.
    ''' </summary>
    Private Sub ExportInvoiceFiles()
        Dim dtResultado As DataTable
        Dim strRutaArchivo As String
        Dim lngEmpresaBD As Long = 0
        dtResultado = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943590778) & Indice, True)
        Using dtResultado

            If dtResultado.Rows.Count > 0 Then
                strRutaArchivo = String.Empty
                ' A result of -1 aborts the export. Any other value is passed on to
                ' InvoiceRenderer as its company argument.
                lngEmpresaBD = DocumentOperations.SelectRecordIndex(AddressOf Me.GeneralHabilitado, Empresa, Indice, GetDocumentFolioControl().IndiceFolio, Me)
                If lngEmpresaBD = -1 Then Exit Sub
                Select Case CByte(dtResultado.Rows(0).Item(StringDecoder.GetString(-943714825)))
                    Case 2, 4, 6
                        If lngEmpresaBD = -1 Then Exit Sub
                        If Not ValidateDocumentFolio(Indice, False) Then Exit Sub
                        ' The default file name is the object type's display name, a separator and
                        ' the folio series. GuardarArchivo returns an empty string when no path is
                        ' chosen, which the check after the Select catches.
                        strRutaArchivo = AppGlobals.Functions.GuardarArchivo(StringDecoder.GetString(-943588066), StringDecoder.GetString(-943588039), StringDecoder.GetString(-943694325), AppGlobals.Variables.MostrarTipoObjeto(_objectType) & StringDecoder.GetString(-943718069) & GetDocumentFolioControl().SerieFolio)
                    Case 1, 3
                        strRutaArchivo = AppGlobals.Functions.GuardarArchivo(StringDecoder.GetString(-943588066), StringDecoder.GetString(-943588032), StringDecoder.GetString(-943694332), AppGlobals.Variables.MostrarTipoObjeto(_objectType) & StringDecoder.GetString(-943718069) & GetDocumentFolioControl().SerieFolio)
                End Select
                If strRutaArchivo = String.Empty Then Exit Sub
                ' Reads the two output flags for the folio. Rows(0) assumes the folio has a row.
                Dim dtEstatusCFD_FacturaElectronicaExenta As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943587989) & GetDocumentFolioControl().IndiceFolio, True)
                Dim dtRowEstatusCFD_FacturaElectronicaExenta As DataRow
                Dim blnImprimirCFD As Boolean
                Dim blnImprimirCBB As Boolean
                Using dtEstatusCFD_FacturaElectronicaExenta
                    dtRowEstatusCFD_FacturaElectronicaExenta = dtEstatusCFD_FacturaElectronicaExenta.Rows(0)
                    blnImprimirCFD = CByte(dtRowEstatusCFD_FacturaElectronicaExenta.Item(StringDecoder.GetString(-943706937))) = 1
                    blnImprimirCBB = CByte(dtRowEstatusCFD_FacturaElectronicaExenta.Item(StringDecoder.GetString(-943716328))) = 1
                    dtRowEstatusCFD_FacturaElectronicaExenta = Nothing
                End Using

                ' Strips every known suffix so the path becomes a bare base name, and each write
                ' below appends its own suffix. Without this, a chosen name that already ends in a
                ' suffix would get it twice, once from the dialog and once from the write.
                strRutaArchivo = strRutaArchivo.Replace(StringDecoder.GetString(-943587961), String.Empty).Replace(StringDecoder.GetString(-943694325), String.Empty).Replace(StringDecoder.GetString(-943587952), String.Empty).Replace(StringDecoder.GetString(-943694332), String.Empty)
                Try
                    Dim strRutaArchivoXml As String
                    ' Chooses the store from the same type column as before. Types 1 and 3 have no
                    ' case here, so no stored file is written for them.
                    Select Case CByte(dtResultado.Rows(0).Item(StringDecoder.GetString(-943714825)))
                        Case 2
                            ' For type 2, documents dated on or after FechaReforma2012 come from
                            ' QueryRepository.GetEncodedBytes and earlier ones from
                            ' BlobStore.GetContent. Both are written under the same suffix.
                            If CDate(dtResultado.Rows(0).Item(StringDecoder.GetString(-943577418))) >= AppGlobals.Variables.FechaReforma2012 Then
                                Using clsCFD As New QueryRepository(AppGlobals.Connection)
                                    System.IO.File.WriteAllBytes(strRutaArchivo & StringDecoder.GetString(-943694325), clsCFD.GetEncodedBytes(Indice))
                                End Using
                            Else
                                Using clsCFDI As New BlobStore(AppGlobals.Connection)
                                    System.IO.File.WriteAllBytes(strRutaArchivo & StringDecoder.GetString(-943694325), clsCFDI.GetContent(Indice))
                                End Using
                            End If
                        Case 4
                            Using clsCFDGravada As New DocumentStamper(AppGlobals.Connection)
                                System.IO.File.WriteAllBytes(strRutaArchivo & StringDecoder.GetString(-943694325), clsCFDGravada.GetStampedXml(Indice))
                            End Using
                        Case 6
                            Using clsCFDExenta As New EmisorComprobante(AppGlobals.Connection)
                                System.IO.File.WriteAllBytes(strRutaArchivo & StringDecoder.GetString(-943694325), clsCFDExenta.ObtenerXmlDocumento(Indice))
                            End Using

                    End Select
                    ' Rendering runs for any exported type, including 1 and 3, when either flag is
                    ' set. With both flags off, only the stored file from the Select above is
                    ' produced.
                    If blnImprimirCFD Or blnImprimirCBB Then
                        Using clsGeneral As New InvoiceRenderer(AppGlobals.Connection, lngEmpresaBD)
                            Dim colBytArchivoOriginal As Collection
                            Dim intNumeroArchivo As Integer
                            ' The single document is registered with the renderer before
                            ' RenderContent is called, because both render calls below work on
                            ' what was added here.
                            clsGeneral.AddItem(Indice, _objectType, Nothing)
                            If blnImprimirCFD Then
                                colBytArchivoOriginal = clsGeneral.RenderContent(grTipoContenido.ArchivoOriginal)
                                intNumeroArchivo = 1

                                ' The name built in this loop carries no item number, unlike the
                                ' attachment loop below. Every item in the collection therefore
                                ' targets the same file name.
                                For Each bytArchivoDentroColeccion As Byte() In colBytArchivoOriginal
                                    ' _cancelled is checked for each item. Once it is set, the
                                    ' remaining items are skipped, but the counter still advances.
                                    If clsGeneral._cancelled = False Then
                                        strRutaArchivoXml = strRutaArchivo
                                        strRutaArchivoXml = strRutaArchivoXml & StringDecoder.GetString(-943694332)
                                        System.IO.File.WriteAllBytes(strRutaArchivoXml, bytArchivoDentroColeccion)
                                    End If

                                    intNumeroArchivo += 1
                                Next
                            End If
                            If blnImprimirCBB Then
                                Dim strRutaArchivoOriginal As String
                                Dim colArchivosAdjuntos As Collection = clsGeneral.RenderContent(grTipoContenido.ArchivoAdjunto)
                                intNumeroArchivo = 1
                                For Each bytArchivoDentroColeccion As Byte() In colArchivosAdjuntos
                                    If clsGeneral._cancelled = False Then
                                        strRutaArchivoOriginal = strRutaArchivo
                                        ' A number is inserted only when there are several
                                        ' attachments. With three, the names are base plus
                                        ' separator plus 1, 2 and 3, then the suffix. With one,
                                        ' the name is just the base plus the suffix.
                                        If colArchivosAdjuntos.Count > 1 Then strRutaArchivoOriginal = strRutaArchivoOriginal & StringDecoder.GetString(-943694319) & intNumeroArchivo
                                        strRutaArchivoOriginal = strRutaArchivoOriginal & StringDecoder.GetString(-943694294)
                                        System.IO.File.WriteAllBytes(strRutaArchivoOriginal, bytArchivoDentroColeccion)
                                    End If
                                    intNumeroArchivo += 1
                                Next
                            End If

                        End Using
                    End If
                Catch ex As Exception
                    ' Any failure during writing or rendering is shown as an information message.
                    ' Files written before the failure stay on disk.
                    MsgBox(ex.Message, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                End Try

            End If
        End Using
    End Sub

    ''' <summary>
    ''' Opens the payment-application form for the loaded document as the given object type, waits
    ''' until it closes, and then reloads tab 1 so that changes made by the payment show up.
    ''' </summary>
    Private Sub ApplyPayment(ByVal tipoDocumento As Estructuras.dcTipoObjeto)

        ' Indice 0 means no saved document, so there is nothing to pay against. Edit mode 1 also
        ' blocks the action.
        If Indice = 0 Then Exit Sub

        If _editMode = 1 Then Exit Sub

        Using frmPago As New Fenleza.frm_dcPagoAplicar
            With frmPago
                .Cargar(0, Empresa, CLng(tipoDocumento), Indice, 0, 0, dcTipoObjeto.Ninguno, LineaFlujoTrabajo)
                AppGlobals.Functions.CentrarForma(Me, frmPago)
                .ShowInTaskbar = False
                .Show(Me)

                GeneralHabilitado(False)

                Do While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop
                GeneralHabilitado(True)
            End With

        End Using

        ' Clearing the loaded flag makes LoadDocument(1) query tab 1 again instead of keeping its
        ' cached contents.
        ObtenerFichas().BotonCargado(1) = False
        LoadDocument(1)
        MostrarGuardar(False)

    End Sub

    ''' <summary>
    ''' Reverses the movements recorded for one inbound line. Returns True only when the header row
    ''' exists, its optional key column is non-null, and the command for that key has run. Returns
    ''' False when there is no row or the key is null.
    ''' </summary>
    Private Function UndoInboundLots(ByVal idLinea As Long) As Boolean
        Dim dtEncabezado As DataTable
        Dim drEncabezado As DataRow
        Dim colDescargar As Collection
        Dim celInventario As celSerieLotePedimento
        Dim drCostoRetiros As DataRow

        dtEncabezado = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943502860) & idLinea, True)
        Using dtEncabezado
            If dtEncabezado.Rows.Count = 0 Then Return False

            drEncabezado = dtEncabezado.Rows(0)

            ' If any of the three flag columns is 1, the line has tracked entries. Each entry's
            ' quantity is taken back from its entry movement before the entries are released.
            If CByte(drEncabezado.Item(StringDecoder.GetString(-943704795))) = 1 Or CByte(drEncabezado.Item(StringDecoder.GetString(-943704769))) = 1 Or CByte(drEncabezado.Item(StringDecoder.GetString(-943715924))) = 1 Then

                colDescargar = AppGlobals.Connection.CargarSerieLotePedimento(CLng(drEncabezado.Item(StringDecoder.GetString(-943717056))))
                For Each celInventario In colDescargar
                    Using dtCostoRetiros As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943595477) & celInventario.IndiceMovimientoEntrada, StringDecoder.GetString(-943595429), True, True)
                        drCostoRetiros = dtCostoRetiros.Rows(0)
                        ' Subtracts the tracked quantity, rounded to six decimals, and clamps the
                        ' result at zero. For example, 2.5 minus 4 gives -1.5, which is stored as
                        ' 0.
                        drCostoRetiros.Item(StringDecoder.GetString(-943716869)) = Decimal.Round(CDec(drCostoRetiros.Item(StringDecoder.GetString(-943716869))) - celInventario.Cantidad, 6)
                        If CDec(drCostoRetiros.Item(StringDecoder.GetString(-943716869))) < 0 Then drCostoRetiros.Item(StringDecoder.GetString(-943716869)) = 0D
                        drCostoRetiros = Nothing
                        ' Saves the table after each entry, so every entry movement is persisted
                        ' before the next one is read.
                        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943595429), True)
                    End Using
                Next
                ' Runs only after every counter has been adjusted, passing the same collection
                ' that was just walked.
                AppGlobals.Connection.DescargarSerieLotePedimento(colDescargar)
            End If


            ' These two commands are keyed by the header's movement column and run whether or not
            ' tracking applied.
            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943593343) & CLng(drEncabezado.Item(StringDecoder.GetString(-943717056))), False)
            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943503200) & CLng(drEncabezado.Item(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943703518), False)

            If Not drEncabezado.IsNull(StringDecoder.GetString(-943503139)) Then
                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943503136) & CLng(drEncabezado.Item(StringDecoder.GetString(-943503139))) & StringDecoder.GetString(-943703518), False)
                Return True
            Else
                Return False
            End If
        End Using
    End Function

    ''' <summary>
    ''' Does nothing without a selected client. Otherwise the client's stored text is passed through
    ''' LicenseManager.DecodeCipherText and shown on label 06. Rows(0) assumes the client row
    ''' exists.
    ''' </summary>
    Private Sub ShowCustomerData()

        If GetClientCode().IndiceCliente = 0 Then Exit Sub

        Dim drCliente As DataRow

        Using dtCliente As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943684303) & GetClientCode().IndiceCliente, True)
            drCliente = dtCliente.Rows(0)

            GetLabel06().Text = LicenseManager.DecodeCipherText(CStr(drCliente(StringDecoder.GetString(-943717029))))
            GetLabel06().Show()
            drCliente = Nothing

        End Using
    End Sub

    Private Sub RunSerialCommand()

        ' Zero means no related record, so no form is opened.
        If ContextKeyTwo = 0 Then Exit Sub

        AppGlobals.OpenFormByName(StringDecoder.GetString(-943663506), Empresa, ContextKeyTwo, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    Private Sub PrintSerialNumber()

        Dim celEdicionSeleccion As celPartida

        ' Reads the grid's selected line. Both a missing line and a zero service serial index stop
        ' the call.
        celEdicionSeleccion = CType(GetCapturaControl().Objeto(GetCapturaControl().LineaSeleccionada), celPartida)
        If celEdicionSeleccion Is Nothing Then Exit Sub
        If celEdicionSeleccion.IndiceServicioNumeroSerie = 0 Then Exit Sub

        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669760), Empresa, celEdicionSeleccion.IndiceServicioNumeroSerie, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub

    Private Sub ShowServiceSerialMonitor()
        Dim celEdicionSeleccion As celPartida

        celEdicionSeleccion = CType(GetCapturaControl().Objeto(GetCapturaControl().LineaSeleccionada), celPartida)
        If celEdicionSeleccion Is Nothing Then Exit Sub
        If celEdicionSeleccion.IndiceServicioNumeroSerie = 0 Then Exit Sub

        ' Disposes any previous monitor first, so the form only ever holds one.
        If Not _serialMonitor Is Nothing Then
            _serialMonitor.Dispose()
            _serialMonitor = Nothing
        End If

        _serialMonitor = New Fenleza.frm_srServicioNumeroSerieQUAREVANMonitor

        _serialMonitor.LoadMonitorRecord(celEdicionSeleccion.IndiceServicioNumeroSerie)
        _serialMonitor.Show(Me.FindForm)

    End Sub

    Private Sub EnableModifyButton(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only marks tab 1 as being modified while the save button is visible, that is, while the
        ' document can be edited.
        If Not GuardarVisible Then Exit Sub
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    Private Sub LoadProductCost(ByVal partida As celPartida)

        ' Reset first, so an unmatched product type or a missing row leaves the rate at 0 rather
        ' than keeping the previous line's value.
        InterestRate = 0
        Dim dtProducto As DataTable
        Dim drProducto As DataRow


        Select Case partida.TipoProducto
            Case dcTipoObjeto.Producto
                dtProducto = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943502587) & partida.IndiceProducto, True)
                Using dtProducto
                    If dtProducto.Rows.Count > 0 Then
                        With dtProducto
                            drProducto = dtProducto.Rows(0)
                            InterestRate = CDec(drProducto(StringDecoder.GetString(-943716328)))
                            drProducto = Nothing
                        End With
                    End If
                End Using

            Case dcTipoObjeto.Producto_Empresa
                ' The company-level row is filtered by product index, the Producto_Empresa type
                ' and the current Empresa.
                Dim dtProducto_Empresa As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943502534) & partida.IndiceProducto & StringDecoder.GetString(-943666717) & dcTipoObjeto.Producto_Empresa & StringDecoder.GetString(-943682064) & Empresa, True)
                Using dtProducto_Empresa
                    If dtProducto_Empresa.Rows.Count > 0 Then
                        Dim drProducto_Empresa As DataRow
                        drProducto_Empresa = dtProducto_Empresa.Rows(0)
                        InterestRate = CDec(drProducto_Empresa(StringDecoder.GetString(-943716328)))
                        drProducto_Empresa = Nothing
                    End If
                End Using

        End Select

    End Sub

    Private Sub HandleDateButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectDateTime(CType(sender, Button))
    End Sub

    ''' <summary>
    ''' The button's Tag must hold a value convertible to Date. Only the two named buttons get a
    ''' Cargar call with mode 5 or 6. Other buttons open the picker without one.
    ''' </summary>
    Private Sub SelectDateTime(ByVal boton As Button)
        Dim strSeleccionado As String
        If GuardarVisible = False Then Exit Sub
        Using frm As New DrataLor.frmSeleccionarFechaHora
            With frm
                ' The selection arrives through OnDateSelected while the wait loop runs, not
                ' through a return value.
                AddHandler .Seleccionados, AddressOf Me.OnDateSelected
                .Fecha = CDate(boton.Tag)

                strSeleccionado = boton.Name

                If strSeleccionado = StringDecoder.GetString(-943511970) Then
                    .Cargar(Date.MinValue, Date.MaxValue, True, 5, False)
                ElseIf strSeleccionado = StringDecoder.GetString(-943517059) Then
                    .Cargar(Date.MinValue, Date.MaxValue, True, 6, False)
                End If
                AppGlobals.Functions.CentrarForma(Me, frm)
                .ShowInTaskbar = False
                .Show(Me)
                GeneralHabilitado(False)
                Do While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop

                GeneralHabilitado(True)
                ' The handler is removed before the Cancelado check. This way, exiting early does
                ' not leave the form subscribed to the picker's event.
                RemoveHandler .Seleccionados, AddressOf Me.OnDateSelected


                If .Cancelado Then Exit Sub

            End With

        End Using
    End Sub

    Private Function IsSpecialSeries() As Boolean

        If LineaFlujoTrabajo Is Nothing Then Return False

        ' The variable holds the CreditoFiscal comparison. The result is True only for the
        ' CreditoFiscal or Produccion workflows when the connection reports SerieEspecial.
        Dim blnProduccion As Boolean = LineaFlujoTrabajo.FlujoTrabajo = flFlujoTrabajo.CreditoFiscal
        If blnProduccion Or LineaFlujoTrabajo.FlujoTrabajo = flFlujoTrabajo.Produccion Then
            If AppGlobals.Connection.SerieEspecial Then Return True
        End If

        Return False
    End Function

    Private Sub AddGridColumns()

        ' Only the first column's key is checked, so repeated calls do not add the three columns
        ' again. The headers come from message indices 20, 25 and 26 of the same reference.
        If GetCapturaControl().Columnas.Contains(StringDecoder.GetString(-943512647)) = False Then
            GetCapturaControl().AgregarColumna(StringDecoder.GetString(-943512647), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 20, String.Empty), 200, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Seleccion, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Opcional, 0)
            GetCapturaControl().AgregarColumna(StringDecoder.GetString(-943499779), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 25, String.Empty), 80, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Lectura, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Opcional, 0)
            GetCapturaControl().AgregarColumna(StringDecoder.GetString(-943500287), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 26, String.Empty), 80, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Lectura, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Opcional, 0)
        End If
        GetExtraColumnsControl().Show()
    End Sub

    ''' <summary>
    ''' Opens the complement editor modally. On OK, it rebuilds the retention complement and the
    ''' retention and transfer totals, then recalculates every line. A cancelled dialog leaves all
    ''' state unchanged.
    ''' </summary>
    Private Sub EditComplement(ByVal sender As Object, ByVal e As System.EventArgs)


        Using Forma As New Fenleza.frm_vnComplemento


            Forma.LoadComplement(_complementType, GuardarVisible, Empresa, Me)

            AppGlobals.Functions.CentrarForma(Me, Forma)
            Forma.ShowDialog(Me)

            If Forma.DialogResult = Windows.Forms.DialogResult.OK Then

                _complementType = Forma.ObtenerTipoComplemento

                If _complementType.ExisteTipoComplemento(dcTipoComplemento.RetencionesIVA6) Then
                    _retentionComplement = clsComplementoRetencionIVA6.ObtenerObjeto(_complementType.ObtenerCadenaComplemento(dcTipoComplemento.RetencionesIVA6))
                Else
                    _retentionComplement = Nothing
                End If


                ' _discountAmount becomes the sum of both retention totals, and _rateTwo becomes
                ' the transfer total. RecalculateLineTaxes reads these values for each line.
                _discountAmount = Forma._totalRetentions + Forma._totalRetentionIva
                _rateTwo = Forma._totalTransfers

                Dim intLineaCaptura As Integer

                ' Every line is recalculated before SumLinesBySerie and ShowTotals. The totals are
                ' built from the line values, so the new rates must already be applied.
                For intLineaCaptura = 0 To GetCapturaControl().TotalLineas - 1
                    RecalculateLineTaxes(intLineaCaptura)
                Next

                SumLinesBySerie(String.Empty, False, 0)
                ShowTotals()

                RefreshButtonStates()

            End If

        End Using

    End Sub

    ''' <summary>
    ''' Panel16 holds the concept row (Panel14), shown or hidden with _hasComplement, and the
    ''' payment-method row (VisibilityPanel), shown or hidden with PaymentFormChanged, so a change of
    ''' either row refreshes it.
    ''' </summary>
    Private Sub RefreshPanelVisibility(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel14.VisibleChanged, VisibilityPanel.VisibleChanged
        GetPanel16().Visible = _hasComplement Or PaymentFormChanged

    End Sub

    ''' <summary>
    ''' True only for AjusteInventario documents whose subtype is the physical, flow or consignment
    ''' adjustment.
    ''' </summary>
    Private Function HasRetentionSubtype() As Boolean
        If _objectType = dcTipoObjeto.AjusteInventario Then
            Select Case _objectSubType
                Case dcSubTipoObjeto.AjusteFisicoInventario, dcSubTipoObjeto.AjusteFlujoInventario, dcSubTipoObjeto.AjusteConsignacionInventario
                    Return True
            End Select
        End If

        Return False
    End Function

    ''' <summary>
    ''' True only for EntradaInventario documents whose subtype is purchase, consignment or transfer
    ''' entry.
    ''' </summary>
    Private Function HasOtherRetentionSubtype() As Boolean

        If _objectType = dcTipoObjeto.EntradaInventario Then
            Select Case _objectSubType
                Case dcSubTipoObjeto.EntradaCompra, dcSubTipoObjeto.EntradaConsignacion, dcSubTipoObjeto.EntradaTraspaso
                    Return True
            End Select
        End If

        Return False
    End Function

    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Releases the serial monitor opened by ShowServiceSerialMonitor so it does not outlive
        ' this form.
        If Not _serialMonitor Is Nothing Then
            _serialMonitor.Dispose()
            _serialMonitor = Nothing
        End If

    End Sub

End Class
