Imports DrataLor.Estructuras
Imports DrataLor

Partial Public NotInheritable Class InvoiceRenderer

    ''' <summary>
    ''' The page driver that RenderContent and OnPrintPage call: draws the next page of the queued
    ''' object through DrawDocumentPage and returns its code (1 done, 2 another page). The body is
    ''' laid over the printable page at a font size of 8. The document's row (the query
    ''' DocumentEntryForm loads it with) gives its currency, its company, whose data are loaded as
    ''' frmDatos loads _datosEmpresa, and the values ReadDocumentValues reads. The print formats'
    ''' header and footer layouts, the folio section (its mode, type and stamp images) and the texts
    ''' of cheques and credit notes stay at their empty values.
    ''' </summary>
    Private Function DrawPage(ByVal canvas As Graphics, ByVal item As ObjectRange) As Byte
        Dim body As New celFormatoImpresion With {.X = 50, .Y = 50, .Ancho = Me._imageWidth - 100, .Alto = Me._imageHeight - 100, .TamañoLetra = 8, .Visible = 1}
        Dim company As New celEmpresa
        Dim documentDate As Date = Date.Today
        Dim exchangeRate As Decimal = 1D
        Dim subtotalText As String = String.Empty
        Dim discountText As String = String.Empty
        Dim totalText As String = "0"
        Dim fiscalComplement As New clsComplementoFiscal
        Dim retention As clsComplementoRetencionIVA6 = Nothing
        Dim localTaxes As clsComplementoImpLocal = Nothing
        Using currency As New ocxMostrarMoneda
            currency.Iniciar(Me._connection, My.Application.Info, Me._contextId, 4, False, True)
            Using document As DataTable = Me._connection.Consultar(StringDecoder.GetString(-943511139) & CStr(item._objectId), True)
                If document.Rows.Count > 0 Then
                    With document.Rows(0)
                        currency.IndiceMoneda(CDec(.Item(StringDecoder.GetString(-943717442)))) = CLng(.Item(StringDecoder.GetString(-943703060)))
                        AppGlobals.Variables.MostrarDatosEmpresa(Me._connection, company, CLng(.Item(StringDecoder.GetString(-943717296))), False)
                    End With
                    ReadDocumentValues(document.Rows(0), company.DecimalImportesVenta, documentDate, exchangeRate, subtotalText, discountText, totalText, fiscalComplement, retention, localTaxes)
                End If
            End Using
            Return DrawDocumentPage(body, canvas, 0, item._objectType, 0, item._objectId, String.Empty, String.Empty, String.Empty, subtotalText, True, item._objectType, company, String.Empty, False, exchangeRate, discountText, totalText, item._referenceId, currency, 0, 0, Nothing, Nothing, Nothing, Nothing, String.Empty, documentDate, False, localTaxes, fiscalComplement, String.Empty, retention)
        End Using
    End Function

    ''' <summary>
    ''' The values of the document's row that the page prints, read as DocumentEntryForm reads a saved
    ''' document: its date and exchange rate; its subtotal, discount and total in its own currency
    ''' (the stored amounts divided by the rate, rounded to the company's sale-amount decimals, as
    ''' plain decimal text since the total is read back as a number for the amount in words); its
    ''' fiscal complement, kept as given when the row holds none; and, from its complement types,
    ''' the IVA retention and (as DocumentStamper reads them) the local taxes.
    ''' </summary>
    Friend Shared Sub ReadDocumentValues(ByVal row As DataRow, ByVal decimals As Integer, ByRef documentDate As Date, ByRef exchangeRate As Decimal, ByRef subtotalText As String, ByRef discountText As String, ByRef totalText As String, ByRef fiscalComplement As clsComplementoFiscal, ByRef retention As clsComplementoRetencionIVA6, ByRef localTaxes As clsComplementoImpLocal)
        documentDate = CDate(row(StringDecoder.GetString(-943717819)))
        exchangeRate = CDec(row(StringDecoder.GetString(-943717442)))
        subtotalText = CStr(Decimal.Round(CDec(row(StringDecoder.GetString(-943714825))) / exchangeRate, decimals, MidpointRounding.AwayFromZero))
        discountText = CStr(Decimal.Round(CDec(row(StringDecoder.GetString(-943716328))) / exchangeRate, decimals, MidpointRounding.AwayFromZero))
        totalText = CStr(Decimal.Round(CDec(row(StringDecoder.GetString(-943715327))) / exchangeRate, decimals, MidpointRounding.AwayFromZero))
        If CStr(row(StringDecoder.GetString(-943714727))).Length > 0 Then
            fiscalComplement = clsComplementoFiscal.ObtenerObjeto(CStr(row(StringDecoder.GetString(-943714727))))
        End If
        If Not row.IsNull(StringDecoder.GetString(-943714704)) Then
            Dim complementTypes As clsTipoComplemento = clsTipoComplemento.ObtenerObjeto(CStr(row(StringDecoder.GetString(-943714704))))
            If complementTypes.ExisteTipoComplemento(dcTipoComplemento.RetencionesIVA6) Then
                retention = clsComplementoRetencionIVA6.ObtenerObjeto(complementTypes.ObtenerCadenaComplemento(dcTipoComplemento.RetencionesIVA6))
            End If
            If complementTypes.ExisteTipoComplemento(dcTipoComplemento.dcComplementoImpuestoLocal) Then
                localTaxes = clsComplementoImpLocal.ObtenerObjeto(complementTypes.ObtenerCadenaComplemento(dcTipoComplemento.dcComplementoImpuestoLocal))
            End If
        End If
    End Sub

End Class
