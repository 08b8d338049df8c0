' Produces an electronically stamped invoice-type document from a stored document, in this order:
' TryStamp loads the document's settings, BuildOriginalString builds a delimited original string,
' SignPayload signs those bytes with the company's key, and BuildXml writes the matching XML with
' the signature inside. The XML goes to a CfdiStamper. Its response may be rewritten with
' per-customer replacement values and is then stored in a per-document result row, passed through
' LicenseManager's seeded transform with the document id, which GetStampedXml later reverses.
' TryStamp must run first, because it sets the shared fields _documentDate, _extraValues,
' _fromShipment and _replacements that the builders and LoadReplacements read. BuildOriginalString
' and BuildXml each re-read the same header data on their own, so a change to how any value is
' derived has to be made in both to keep the signed string and the XML in step.
Imports System.IO

''' <summary>
''' An instance holds per-document state in fields, so it serves one TryStamp call at a time. A
''' second document on the same instance overwrites _documentDate, _extraValues and _replacements,
''' while _fromShipment is only ever set to True by this class.
''' </summary>
Public NotInheritable Class DocumentStamper
    Implements IDisposable

    ''' <summary>
    ''' Text returned by MensajeError. TryStamp clears it only on a 200 result and sets it on export
    ''' or stamping failures. The early True returns for an existing row, and the False return when
    ''' BuildOriginalString fails, keep whatever was stored before.
    ''' </summary>
    Private _errorMessage As String = String.Empty
    Private _connection As DrataLor.clsConexion
    ''' <summary>
    ''' Set to True when the workflow lookup for the shipment type succeeds and FlujoTrabajo is
    ''' Factura or OrdenVentaAFactura. Both builders then append text from two concept columns to
    ''' each concept description.
    ''' </summary>
    Private _fromShipment As Boolean = False
    ''' <summary>
    ''' Entries computed by LoadReplacements. The field stays Nothing until TryStamp reads the
    ''' document row, and TryStamp reads its Count after a successful Stamp.
    ''' </summary>
    Private _replacements As List(Of Replacement)
    ''' <summary>
    ''' Values split from a document column. LoadReplacements substitutes them by position into
    ''' replacement templates, so they must be assigned before that call.
    ''' </summary>
    Private _extraValues() As String = New String() {}
    ''' <summary>
    ''' Document date from the header. LoadReplacements formats its year into templates, and both
    ''' builders compare it with AppGlobals.Variables.FechaReforma2012 to choose how payment terms
    ''' are derived, so it must be set before either builder runs.
    ''' </summary>
    Private _documentDate As Date
    Private _disposed As Boolean = False

    ''' <summary>
    ''' Keeps the connection used for most queries and saves. Dispose neither closes nor disposes
    ''' it, so the caller keeps ownership.
    ''' </summary>
    Public Sub New(ByVal connection As DrataLor.clsConexion)
        _connection = connection
    End Sub

    ''' <summary>
    ''' Returns True when the document was already handled or stamping ends with status 200, and
    ''' False with MensajeError set otherwise. The steps run in a fixed order: existing-row check,
    ''' export check, shared fields, company lookup, original string, signature, XML, stamping,
    ''' optional text replacements, and then the saved result row. stampOptions and owner are handed
    ''' to CfdiStamper unchanged.
    ''' </summary>
    Public Function TryStamp(ByVal documentId As Long, ByVal regenerate As Boolean, ByVal stampOptions As String, ByVal status As DrataLor.Estructuras.dcEstadoDocumento, ByVal owner As Form) As Boolean
        ' An existing row ends the method with True unless regenerate is set and the row is marked
        ' as failed.
        Using existing As DataTable = _connection.Consultar(StringDecoder.GetString(-943717507) & CStr(documentId), True)
            If existing.Rows.Count > 0 Then
                With existing.Rows(0)
                    ' This method only ever writes 1 to this column when it saves, so a value
                    ' above 1 ends the call with True even when regenerate is set.
                    If CLng(.Item(StringDecoder.GetString(-943718184))) > 1 Then Return True
                    If existing.Rows.Count > 0 And Not regenerate Then Return True
                    ' The status column gets 1 after a 200 response and 2 after any other
                    ' response. With regenerate set, a row from a failed attempt (2) falls through
                    ' and is stamped again, while a successful one (1) is kept.
                    If CByte(.Item(StringDecoder.GetString(-943717442))) = 1 Then Return True
                End With
            End If
        End Using

        ' Exported documents are rejected before any work. The message comes from the language
        ' resources with code 39, and the stored row is left untouched.
        If status = DrataLor.Estructuras.dcEstadoDocumento.dcEsExportado Then
            _errorMessage = AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943717432), StringDecoder.GetString(-943717423), 39, String.Empty)
            Return False
        End If

        ' This query goes through AppGlobals.Connection rather than the constructor's connection.
        ' Rows(0) assumes the document exists, so an empty result raises an exception here instead
        ' of returning False.
        Using documentTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943717396) & CStr(documentId), True)
            With documentTable.Rows(0)
                ' The workflow line is built from a document column, the document id and the
                ' object type. It is disposed right after the check, before the other values are
                ' read from the same row.
                Dim workflowLine = New DrataLor.clsLineaFlujoTrabajo(CLng(.Item(StringDecoder.GetString(-943717844))), documentId, CType(CInt(.Item(StringDecoder.GetString(-943717850))), DrataLor.Estructuras.dcTipoObjeto), AppGlobals.Connection)
                ' Example: if BuscarTipoDocumentoModeloAnterior returns True for cdEmbarque and
                ' FlujoTrabajo is Factura, _fromShipment becomes True. The same lookup with any
                ' other workflow leaves the flag unchanged.
                If workflowLine.BuscarTipoDocumentoModeloAnterior(DrataLor.Estructuras.dcTipoObjeto.cdEmbarque, True) = True AndAlso _
                    (workflowLine.FlujoTrabajo = DrataLor.Estructuras.flFlujoTrabajo.Factura Or workflowLine.FlujoTrabajo = DrataLor.Estructuras.flFlujoTrabajo.OrdenVentaAFactura) Then
                    _fromShipment = True
                End If
                workflowLine.Dispose()
                ' Split with limit -1 keeps every piece, empty ones included, so the positions
                ' line up with the numbered tokens LoadReplacements fills. For example, a value
                ' with two separators yields three extra values.
                _extraValues = Split(CStr(.Item(StringDecoder.GetString(-943717840))), StringDecoder.GetString(-943717814), -1, CompareMethod.Binary)
                _documentDate = CDate(.Item(StringDecoder.GetString(-943717819)))
                ' This runs after _extraValues and _documentDate are assigned because
                ' LoadReplacements reads both. It receives the same two columns that
                ' BuildOriginalString later reads as issuerId and customerId.
                _replacements = LoadReplacements(CLng(.Item(StringDecoder.GetString(-943717296))), CLng(.Item(StringDecoder.GetString(-943716875))))
            End With
        End Using

        ' The outputs start as empty arrays rather than Nothing. If the company's sign mode is
        ' neither 1 nor 2, the signature stays empty and BuildXml still writes it as an empty
        ' required attribute.
        Dim originalString As Byte() = New Byte() {}
        Dim signature As Byte()
        Dim xml As Byte() = New Byte() {}
        signature = New Byte() {}
        ' companyId may stay 0 here when the lookup below finds no row. BuildOriginalString then
        ' takes it from the header and fails if that is also 0. seriesId is filled only by
        ' BuildOriginalString.
        Dim companyId As Long = 0
        Dim seriesId As Long = 0

        Using companyTable As DataTable = _connection.Consultar(StringDecoder.GetString(-943717793) & CStr(documentId), True)
            If companyTable.Rows.Count > 0 Then
                companyId = CLng(companyTable.Rows(0).Item(StringDecoder.GetString(-943717558)))
            End If
        End Using

        ' A missing header or a zero company id returns silently, while missing issuer or customer
        ' fields show a message box. On this path _errorMessage is not updated.
        If BuildOriginalString(documentId, originalString, companyId, seriesId) = False Then Return False

        ' Signs exactly the UTF-8 bytes BuildOriginalString produced. Any later change to those
        ' bytes would no longer match the signature stored next to them.
        SignPayload(originalString, companyId, signature)
        ' BuildXml re-reads the header on its own and embeds the Base64 signature text. Its values
        ' come from the same rows as the signed string, but through separately maintained code.
        BuildXml(documentId, xml, signature)

        ' The stamper is created per call and disposed in the Finally block below on every exit
        ' path, including exceptions thrown while saving.
        Dim stamper As New CfdiStamper(companyId, seriesId, stampOptions, owner, DrataLor.Estructuras.dcTipoFolio.dcFacturaElectronica)
        Try
            ' A False from Stamp skips saving entirely. A True result is always saved, even when
            ' its status is not 200, and is then recorded as a failed attempt.
            If stamper.Stamp(xml) = True Then
                ' The stamped XML is rewritten as text only when LoadReplacements produced
                ' entries. An entry with a Placeholder replaces a fixed marker with the
                ' placeholder wrapped in two fixed strings. An entry with a Label replaces another
                ' marker with a prefix plus the label. Every Value is added to a block that is
                ' finally inserted in front of a closing marker.
                If _replacements.Count > 0 Then
                    Dim stampedText As String = System.Text.Encoding.UTF8.GetString(stamper._stampedXml)
                    Dim additionalValues As String = StringDecoder.GetString(-943717731)
                    For Each replacement As Replacement In _replacements
                        If replacement.Placeholder.Length > 0 Then
                            stampedText = stampedText.Replace(StringDecoder.GetString(-943717726), StringDecoder.GetString(-943718069) & replacement.Placeholder & StringDecoder.GetString(-943717683))
                        End If
                        If replacement.Label.Length > 0 Then
                            stampedText = stampedText.Replace(StringDecoder.GetString(-943717673), StringDecoder.GetString(-943715053) & replacement.Label)
                        End If
                        ' Each value is wrapped by the same delimiter on both sides. For example,
                        ' values X and Y give start + dXd + dYd + end, where d is that delimiter.
                        additionalValues = additionalValues & StringDecoder.GetString(-943712813) & replacement.Value & StringDecoder.GetString(-943712813)
                    Next
                    additionalValues &= StringDecoder.GetString(-943714978)
                    ' The marker is replaced by the block followed by the marker itself, so the
                    ' marker survives and the block lands just before each occurrence.
                    stampedText = stampedText.Replace(StringDecoder.GetString(-943714970), additionalValues & StringDecoder.GetString(-943714970))
                    ' Writing the changed bytes back to the stamper makes the saved XML below
                    ' include the replacements. The original string and signature saved beside it
                    ' are not affected.
                    stamper._stampedXml = System.Text.Encoding.UTF8.GetBytes(stampedText)
                End If

                ' Opens the stored result row for the document in editable form. The table name is
                ' passed so that Guardar below saves the same table.
                Using xmlTable As DataTable = _connection.Consultar(StringDecoder.GetString(-943714944) & CStr(documentId), StringDecoder.GetString(-943714868), True, True)
                    Dim xmlRow As DataRow
                    ' When no row exists yet, a new row is added, filled with the connection's
                    ' defaults and keyed by the document id. Otherwise the existing row is
                    ' overwritten in place, which is how regeneration replaces a failed attempt.
                    If xmlTable.Rows.Count = 0 Then
                        xmlRow = xmlTable.NewRow()
                        xmlTable.Rows.Add(xmlRow)
                        _connection.ValoresPredeterminados(xmlTable, xmlRow)
                        xmlRow.Item(StringDecoder.GetString(-943717296)) = documentId
                    Else
                        xmlRow = xmlTable.Rows(0)
                    End If

                    ' The original string and signature are stored through XorWithSeededStream
                    ' seeded with the document id. GetStampedXml reverses the same kind of
                    ' transform with XorWithSeededStreamReversed and the document id, so the seed
                    ' must match between saving and reading.
                    xmlRow.Item(StringDecoder.GetString(-943717029)) = LicenseManager.XorWithSeededStream(originalString, documentId)
                    xmlRow.Item(StringDecoder.GetString(-943717850)) = LicenseManager.XorWithSeededStream(signature, documentId)
                    xmlRow.Item(StringDecoder.GetString(-943717558)) = companyId
                    ' Set to 1 on every save. The existing-row check at the start of TryStamp
                    ' treats values above 1 in this column as already done.
                    xmlRow.Item(StringDecoder.GetString(-943718184)) = 1

                    ' The response fields are copied only when the status is 200 and an original
                    ' chain came back. A 200 without a chain still marks the status column as 1.
                    Select Case stamper._resultStatus
                        Case 200
                            If stamper._originalChain IsNot Nothing Then
                                xmlRow.Item(StringDecoder.GetString(-943716409)) = LicenseManager.XorWithSeededStream(stamper._stampedXml, documentId)
                                xmlRow.Item(StringDecoder.GetString(-943714849)) = LicenseManager.XorWithSeededStream(stamper._originalChain, documentId)
                                xmlRow.Item(StringDecoder.GetString(-943714839)) = LicenseManager.XorWithSeededStream(stamper._satSeal, documentId)
                                ' Unlike the byte fields, the certificate number is a string, so
                                ' it goes through EncodeCipherText rather than the seeded
                                ' transform.
                                xmlRow.Item(StringDecoder.GetString(-943714845)) = LicenseManager.EncodeCipherText(stamper._satCertificateNumber)
                                xmlRow.Item(StringDecoder.GetString(-943714819)) = stamper._stampDate
                                xmlRow.Item(StringDecoder.GetString(-943714825)) = stamper._uuid
                                xmlRow.Item(StringDecoder.GetString(-943715327)) = stamper._tfdVersion
                                xmlRow.Item(StringDecoder.GetString(-943715301)) = LicenseManager.XorWithSeededStream(stamper._qrCodeImage, documentId)
                            End If
                            xmlRow.Item(StringDecoder.GetString(-943717442)) = 1
                        Case Else
                            ' Any non-200 response stores status 2, which the existing-row check
                            ' lets a regenerate call retry.
                            xmlRow.Item(StringDecoder.GetString(-943717442)) = 2
                    End Select
                    ' Saved for both outcomes, so a failed response leaves a row that makes later
                    ' calls return True unless regenerate is set.
                    _connection.Guardar(StringDecoder.GetString(-943714868), True)
                End Using

                ' Only 200 counts as success. Any other status copies the stamper's message into
                ' MensajeError and returns False, even though the row was saved.
                Select Case stamper._resultStatus
                    Case 200
                        _errorMessage = String.Empty
                        Return True
                    Case Else
                        _errorMessage = stamper._resultMessage
                        Return False
                End Select
            Else
                _errorMessage = stamper._resultMessage
                Return False
            End If
        Finally
            stamper.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Builds the original string that SignPayload signs, appending in this order: header fields,
    ''' referenced-document fields, issuer address, optional branch, regime, customer, concept
    ''' lines, taxes, INE complement, local-tax complement and a closing string. It returns False
    ''' with originalString untouched when the header row is missing, the company id is 0, or
    ''' required issuer or customer fields are empty. companyId is filled only when the caller
    ''' passed 0, and seriesId is overwritten whenever the header exists.
    ''' </summary>
    Public Function BuildOriginalString(ByVal documentId As Long, ByRef originalString As Byte(), ByRef companyId As Long, ByRef seriesId As Long) As Boolean
        Dim issuer As DrataLor.Estructuras.celEmpresa
        Dim branch As DrataLor.Estructuras.celEmpresa
        Dim customer As DrataLor.Estructuras.celCliente
        Dim voucherType As String = String.Empty
        Dim paymentTerms As String = String.Empty
        Dim conditions As String = String.Empty
        Dim discount As String = String.Empty
        Dim conceptDescription As String = String.Empty
        Dim exchangeRate As String = String.Empty
        Dim currency As String = String.Empty
        Dim subType As DrataLor.Estructuras.dcSubTipoObjeto = DrataLor.Estructuras.dcSubTipoObjeto.DocumentoNormal
        Dim referenceFolio As String = String.Empty
        Dim originalUuid As String = String.Empty
        Dim originalFolio As String = String.Empty
        Dim originalSeries As String = String.Empty
        Dim originalDate As String = String.Empty
        Dim originalAmount As String = String.Empty
        Dim series As String = String.Empty
        Dim branchId As Long = 0
        Dim discountIncluded As Boolean = False
        Dim paymentMode As Byte = 2
        Dim saleMode As Byte = 1
        Dim includeAllLines As Boolean = False
        Dim ineComplement As DrataLor.Estructuras.clsComplementoINE = Nothing
        Dim localTaxes As DrataLor.Estructuras.clsComplementoImpLocal = Nothing
        Dim fiscalComplement As New DrataLor.Estructuras.clsComplementoFiscal
        Dim rate As Decimal
        Dim referencedDocumentId As Long
        Dim documentType As DrataLor.Estructuras.dcTipoObjeto
        Dim issueDate As String
        Dim subtotal As String
        Dim total As String
        Dim customerRfc As String
        Dim issuerId As Long
        Dim customerId As Long

        Using header As DataTable = _connection.Consultar(StringDecoder.GetString(-943715307) & CStr(documentId), True)
            ' An empty header returns before any ByRef argument changes.
            If header.Rows.Count = 0 Then Return False

            With header.Rows(0)

                ' The fiscal complement is parsed from a header column when that column has text.
                ' A missing payment form or issuer account falls back to fixed defaults, and with
                ' no column text a fresh object gets the same two defaults, so both fields are set
                ' before they are appended.
                If CStr(.Item(StringDecoder.GetString(-943714727))).Length > 0 Then
                    fiscalComplement = DrataLor.Estructuras.clsComplementoFiscal.ObtenerObjeto(CStr(.Item(StringDecoder.GetString(-943714727))))
                    If fiscalComplement.CuentaEmisor Is Nothing OrElse fiscalComplement.CuentaEmisor.Length = 0 Then fiscalComplement.CuentaEmisor = StringDecoder.GetString(-943714733)
                    If fiscalComplement.FormaPago Is Nothing OrElse fiscalComplement.FormaPago.Length = 0 Then fiscalComplement.FormaPago = StringDecoder.GetString(-943714695)
                Else
                    fiscalComplement.CuentaEmisor = StringDecoder.GetString(-943714733)
                    fiscalComplement.FormaPago = StringDecoder.GetString(-943714695)
                End If
                ' The complement-type column can name several complements, and only INE and local
                ' taxes are handled here. Each is parsed only when present; otherwise its variable
                ' stays Nothing and its section is skipped later.
                If .IsNull(StringDecoder.GetString(-943714704)) = False AndAlso CStr(.Item(StringDecoder.GetString(-943714704))).Length > 0 Then
                    Dim figura As DrataLor.Estructuras.clsTipoComplemento = DrataLor.Estructuras.clsTipoComplemento.ObtenerObjeto(CStr(.Item(StringDecoder.GetString(-943714704))))
                    If figura Is Nothing = False AndAlso figura.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.dcComplementoINE) Then
                        ineComplement = DrataLor.Estructuras.clsComplementoINE.ObtenerObjeto(figura.ObtenerCadenaComplemento(DrataLor.Estructuras.dcTipoComplemento.dcComplementoINE))
                    End If
                    If figura Is Nothing = False AndAlso figura.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.dcComplementoImpuestoLocal) Then
                        localTaxes = DrataLor.Estructuras.clsComplementoImpLocal.ObtenerObjeto(figura.ObtenerCadenaComplemento(DrataLor.Estructuras.dcTipoComplemento.dcComplementoImpuestoLocal))
                    End If
                End If
                If .IsNull(StringDecoder.GetString(-943714664)) = False Then
                    includeAllLines = CByte(.Item(StringDecoder.GetString(-943714664))) = 1
                End If

                ' Zero means unset: payment mode 0 becomes 2 and sale mode 0 becomes 1. A header
                ' with both at 0 therefore acts as payment 2 / sale 1 and never meets the
                ' sale-mode-2 condition for the second payment-terms text.
                saleMode = CByte(.Item(StringDecoder.GetString(-943714649)))
                paymentMode = CByte(.Item(StringDecoder.GetString(-943714639)))
                If paymentMode = 0 Then paymentMode = 2
                If saleMode = 0 Then saleMode = 1
                discountIncluded = CByte(.Item(StringDecoder.GetString(-943714613))) = 1
                branchId = CLng(.Item(StringDecoder.GetString(-943714619)))
                series = CStr(.Item(StringDecoder.GetString(-943714582)))
                referencedDocumentId = CLng(.Item(StringDecoder.GetString(-943714588)))
                subType = CType(CLng(.Item(StringDecoder.GetString(-943714562))), DrataLor.Estructuras.dcSubTipoObjeto)
                ' rate divides every money amount below. For example, an amount column of 1160
                ' with rate 20 becomes 58. A rate of 0 makes these Decimal divisions throw
                ' DivideByZeroException. The same column, undivided, is also formatted as the
                ' exchange rate.
                rate = CDec(.Item(StringDecoder.GetString(-943717442)))

                If .IsNull(StringDecoder.GetString(-943716088)) = False Then
                    conceptDescription = CStr(.Item(StringDecoder.GetString(-943716088)))
                End If
                seriesId = CLng(.Item(StringDecoder.GetString(-943716071)))
                ' The header value is used only when the caller passed 0, so a nonzero id from
                ' TryStamp's company lookup takes precedence.
                If companyId = 0 Then companyId = CLng(.Item(StringDecoder.GetString(-943716053)))
                If companyId = 0 Then Return False

                issuerId = CLng(.Item(StringDecoder.GetString(-943717296)))
                customerId = CLng(.Item(StringDecoder.GetString(-943716875)))

                ' Issuer, branch and customer are loaded into structures. A branchId of 0 still
                ' triggers a branch load, but the branch is used only when branchId is above 0.
                AppGlobals.Variables.MostrarDatosEmpresa(_connection, issuer, issuerId, True)
                AppGlobals.Variables.MostrarDatosEmpresa(_connection, branch, branchId)
                AppGlobals.Variables.MostrarDatosCliente(_connection, customer, customerId, True, issuerId, 0)
                ' When the customer has its own decimal settings, they replace the issuer's for
                ' the rest of this call and change how every later amount and quantity is
                ' formatted. The purchase cost and purchase amount settings take the customer's
                ' sales values.
                If customer.DecimalIndependiente = 1 Then
                    issuer.DecimalPreciosVenta = customer.DecimalPreciosVenta
                    issuer.DecimalCostosCompra = customer.DecimalPreciosVenta
                    issuer.DecimalImportesVenta = customer.DecimalImportesVenta
                    issuer.DecimalImportesCompra = customer.DecimalImportesVenta
                    issuer.DecimalCantidades = customer.DecimalCantidades
                End If
                documentType = CType(CInt(.Item(StringDecoder.GetString(-943717850))), DrataLor.Estructuras.dcTipoObjeto)

                ' The issue date is two formatted parts of the same date value joined by a fixed
                ' string. The referenced document's date is built the same way.
                issueDate = Format(CDate(.Item(StringDecoder.GetString(-943717819))), StringDecoder.GetString(-943716045)) & StringDecoder.GetString(-943716030) & Format(CDate(.Item(StringDecoder.GetString(-943717819))), StringDecoder.GetString(-943716006))
                Dim folio As String = CStr(.Item(StringDecoder.GetString(-943715989)))
                Dim folioNumber As Long = CLng(.Item(StringDecoder.GetString(-943715995)))

                ' Only the listed document types get a voucher type. Any other type leaves it
                ' empty, and it is still appended as an empty required field.
                Select Case documentType
                    Case DrataLor.Estructuras.dcTipoObjeto.cdFactura, DrataLor.Estructuras.dcTipoObjeto.cdSalidaAlmacen, DrataLor.Estructuras.dcTipoObjeto.cdNotaCargoCompra
                        voucherType = StringDecoder.GetString(-943715969)
                    Case DrataLor.Estructuras.dcTipoObjeto.cdNotaCreditoVenta, DrataLor.Estructuras.dcTipoObjeto.cdNotaCargoVenta
                        voucherType = StringDecoder.GetString(-943715955)
                End Select

                ' Documents dated on or after the reform date take payment terms from system
                ' texts. Simple or IL invoices with payment mode 2, sale mode 2 and an integer
                ' column above 1 get text 2; for example, a value of 3 gives text 2 and a value of
                ' 1 gives text 1. Other listed types get text 1, and conditions is read only for
                ' simple or IL invoices. Earlier documents use a header text column, then a
                ' fallback column, then a fixed default.
                If _documentDate >= AppGlobals.Variables.FechaReforma2012 Then
                    Select Case documentType
                        Case DrataLor.Estructuras.dcTipoObjeto.cdFactura
                            If .IsNull(StringDecoder.GetString(-943715944)) = False Then
                                Select Case subType
                                    Case DrataLor.Estructuras.dcSubTipoObjeto.soFacturaSimple, DrataLor.Estructuras.dcSubTipoObjeto.soFacturaIL
                                        If paymentMode = 2 And saleMode = 2 And CInt(.Item(StringDecoder.GetString(-943715924))) > 1 Then
                                            paymentTerms = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943715930), 2)
                                        Else
                                            paymentTerms = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943715930), 1)
                                        End If
                                        conditions = CStr(.Item(StringDecoder.GetString(-943715914)))
                                    Case Else
                                        paymentTerms = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943715930), 1)
                                End Select
                            Else
                                paymentTerms = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943715930), 1)
                            End If
                        Case DrataLor.Estructuras.dcTipoObjeto.cdNotaCreditoVenta, DrataLor.Estructuras.dcTipoObjeto.cdNotaCargoVenta, DrataLor.Estructuras.dcTipoObjeto.cdSalidaAlmacen, DrataLor.Estructuras.dcTipoObjeto.cdNotaCargoCompra
                            paymentTerms = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943715930), 1)
                    End Select
                Else
                    If CStr(.Item(StringDecoder.GetString(-943715876))).Length = 0 Then
                        If .IsNull(StringDecoder.GetString(-943715882)) = False Then
                            paymentTerms = CStr(.Item(StringDecoder.GetString(-943715882)))
                        Else
                            paymentTerms = StringDecoder.GetString(-943715866)
                        End If
                    Else
                        paymentTerms = CStr(.Item(StringDecoder.GetString(-943715876)))
                    End If
                End If

                ' Without an included discount, the subtotal adds the discount column back and the
                ' discount is reported separately. With it, the subtotal is the amount column
                ' alone and discount stays empty, so FormatOptionalField drops it. Example with
                ' rate 1: amount 900 and discount 100 give subtotal 1000 plus discount 100 when
                ' not included, or subtotal 900 alone when included.
                If discountIncluded = False Then
                    subtotal = AppGlobals.Functions.Formato((CDec(.Item(StringDecoder.GetString(-943714825))) + CDec(.Item(StringDecoder.GetString(-943716328)))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                    discount = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943716328))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                Else
                    subtotal = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943714825))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                End If
                total = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943715327))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                ' Currency and exchange rate are filled only when the currency column is not null.
                ' Otherwise both stay empty and are omitted as optional fields.
                If .IsNull(StringDecoder.GetString(-943716334)) = False Then
                    currency = CStr(.Item(StringDecoder.GetString(-943716334)))
                    exchangeRate = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943717442))), DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalTipoCambio, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                End If

                ' The stored customer RFC is decoded and two fixed substrings are removed. If
                ' nothing remains, the customer's RFC is used and written back to the document in
                ' encoded form, so a later call finds it stored. BuildXml does the same
                ' write-back.
                customerRfc = LicenseManager.DecodeCipherText(CStr(.Item(StringDecoder.GetString(-943716319)))).Replace(StringDecoder.GetString(-943718069), String.Empty).Replace(StringDecoder.GetString(-943718328), String.Empty)

                If customerRfc.Length = 0 Then
                    customerRfc = customer.RFC
                    _connection.Ejecutar(StringDecoder.GetString(-943716293) & LicenseManager.EncodeCipherText(customerRfc) & StringDecoder.GetString(-943716263) & CStr(documentId), False)
                End If

            End With
        End Using

        ' A referenced document supplies the original folio fields. Origin types 1 to 3 take folio
        ' and series columns with no UUID. Types 4 and 6 take another folio column and join two
        ' columns into the UUID. Any other type leaves all three empty. Its amount is divided by
        ' this document's rate, and paymentTerms is replaced by text built from this document's
        ' series and the referenced folio.
        If referencedDocumentId > 0 Then
            Using referencedTable As DataTable = _connection.Consultar(StringDecoder.GetString(-943716243) & CStr(referencedDocumentId), True)
                With referencedTable.Rows(0)
                    Select Case CByte(.Item(StringDecoder.GetString(-943715475)))
                        Case 1, 2, 3
                            originalFolio = CStr(.Item(StringDecoder.GetString(-943715995)))
                            originalSeries = CStr(.Item(StringDecoder.GetString(-943715989)))
                            originalUuid = String.Empty
                        Case 4, 6
                            originalFolio = CStr(.Item(StringDecoder.GetString(-943715459)))
                            originalSeries = String.Empty
                            originalUuid = CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))
                    End Select
                    originalDate = Format(CDate(.Item(StringDecoder.GetString(-943717819))), StringDecoder.GetString(-943716045)) & StringDecoder.GetString(-943716030) & Format(CDate(.Item(StringDecoder.GetString(-943717819))), StringDecoder.GetString(-943716006))
                    originalAmount = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943715327))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                    referenceFolio = CStr(.Item(StringDecoder.GetString(-943715924)))
                    paymentTerms = StringDecoder.GetString(-943715441) & series & StringDecoder.GetString(-943715440) & referenceFolio
                End With
            End Using
        End If

        ' Every listed issuer field must be non-empty. Otherwise the user sees system text 23 and
        ' the method returns False before anything is built.
        If issuer.RazonSocial.Length = 0 Or issuer.RFC.Length = 0 Or issuer.Calle.Length = 0 Or issuer.Municipio.Length = 0 Or issuer.Estado.Length = 0 Or _
            issuer.Pais.Length = 0 Or issuer.CodigoPostal.Length = 0 Or issuer.RegimenFiscal.Length = 0 Or issuer.LugarExpedicion.Length = 0 Then
            MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 23), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            Return False
        End If

        ' The customer needs a name, an RFC (after the fallback above) and a country. A missing
        ' one shows system text 22.
        If customer.RazonSocial.Length = 0 Or customerRfc.Length = 0 Or customer.Pais.Length = 0 Then
            MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 22), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            Return False
        End If

        ' The string opens with one '|' character, and each later field is prefixed by the shared
        ' separator string. Optional fields go through FormatOptionalField, so an empty or zero
        ' value adds nothing at all rather than an empty field.
        Dim builder As New System.Text.StringBuilder
        With builder
            .Append("|"c)
            .Append(StringDecoder.GetString(-943715411) & issueDate)
            .Append(StringDecoder.GetString(-943715399) & voucherType & StringDecoder.GetString(-943715399) & paymentTerms & FormatOptionalField(conditions) & StringDecoder.GetString(-943715399) & subtotal & FormatOptionalField(discount) & FormatOptionalField(exchangeRate) & FormatOptionalField(currency))
            .Append(StringDecoder.GetString(-943715399) & total & StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(fiscalComplement.FormaPago, False) & StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(issuer.LugarExpedicion, False) & FormatOptionalField(fiscalComplement.CuentaEmisor))
            .Append(FormatOptionalField(originalFolio) & FormatOptionalField(originalSeries) & FormatOptionalField(originalDate) & FormatOptionalField(originalAmount))
            .Append(StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(issuer.RFC, True) & StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(issuer.RazonSocial, False))
            .Append(StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(issuer.Calle, False) & FormatOptionalField(issuer.Exterior) & FormatOptionalField(issuer.Interior) & FormatOptionalField(issuer.Colonia) & FormatOptionalField(issuer.Localidad) & FormatOptionalField(issuer.Referencia) & _
                StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(issuer.Municipio, False) & StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(issuer.Estado, False) & _
                StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(issuer.Pais, False) & StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(issuer.CodigoPostal, False))

            ' Branch address fields are added only when the header names a branch, and all of them
            ' are optional.
            If branchId > 0 Then
                .Append(FormatOptionalField(branch.Calle) & FormatOptionalField(branch.Exterior) & FormatOptionalField(branch.Interior) & FormatOptionalField(branch.Colonia) & FormatOptionalField(branch.Localidad) & _
                    FormatOptionalField(branch.Referencia) & FormatOptionalField(branch.Municipio) & FormatOptionalField(branch.Estado) & FormatOptionalField(branch.Pais) & FormatOptionalField(branch.CodigoPostal))
            End If

            .Append(StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(issuer.RegimenFiscal, False))
            .Append(StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(customerRfc, True) & StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(customer.RazonSocial, False))
            .Append(FormatOptionalField(customer.Calle) & FormatOptionalField(customer.Exterior) & FormatOptionalField(customer.Interior) & FormatOptionalField(customer.Colonia) & FormatOptionalField(customer.Localidad) & _
                FormatOptionalField(customer.Referencia) & FormatOptionalField(customer.Municipio) & FormatOptionalField(customer.Estado) & StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(customer.Pais, False) & FormatOptionalField(customer.CodigoPostal))
        End With

        ' A document with no concept rows gets one synthetic concept. Sales types use the header's
        ' concept description. Purchase charge notes use a reference made from the original
        ' series, the folio and, when present, the UUID, followed by the payment-terms text. The
        ' subtotal is then written twice, as unit price and as amount.
        Using concepts As DataTable = _connection.Consultar(StringDecoder.GetString(-943715407) & CStr(documentId), True)
            If concepts.Rows.Count = 0 Then
                With builder
                    .Append(StringDecoder.GetString(-943715650))
                    Select Case documentType
                        Case DrataLor.Estructuras.dcTipoObjeto.cdFactura, DrataLor.Estructuras.dcTipoObjeto.cdNotaCreditoVenta, DrataLor.Estructuras.dcTipoObjeto.cdNotaCargoVenta, DrataLor.Estructuras.dcTipoObjeto.cdSalidaAlmacen
                            .Append(StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(conceptDescription, False))
                        Case DrataLor.Estructuras.dcTipoObjeto.cdNotaCargoCompra
                            Dim reference As String = String.Empty
                            If originalUuid.Length = 0 Then
                                reference = StringDecoder.GetString(-943715645) & originalSeries & originalFolio
                            Else
                                reference = StringDecoder.GetString(-943715603) & originalSeries & originalFolio & StringDecoder.GetString(-943704820) & originalUuid
                            End If
                            .Append(StringDecoder.GetString(-943715399) & reference & StringDecoder.GetString(-943704790) & paymentTerms)
                    End Select
                    .Append(StringDecoder.GetString(-943715399) & subtotal & StringDecoder.GetString(-943715399) & subtotal)
                End With
            Else
                For Each conceptRow As DataRow In concepts.Rows
                    Dim include As Byte = 0
                    ' A row is included when its flag column is 1. Simple or IL invoices also
                    ' include rows marked for serials, customs entries or a third flag. Rows with
                    ' flag 0 are included when the header asks for all lines. Example: flag 0,
                    ' includeAllLines False and subtype DocumentoNormal leave the row out.
                    If CByte(conceptRow.Item(StringDecoder.GetString(-943715301))) = 1 Then include = 1
                    If (subType = DrataLor.Estructuras.dcSubTipoObjeto.soFacturaSimple Or subType = DrataLor.Estructuras.dcSubTipoObjeto.soFacturaIL) And _
                        (CByte(conceptRow.Item(StringDecoder.GetString(-943704795))) = 1 Or CByte(conceptRow.Item(StringDecoder.GetString(-943704769))) = 1 Or CByte(conceptRow.Item(StringDecoder.GetString(-943715924))) = 1) Then
                        include = 1
                    End If
                    If CByte(conceptRow.Item(StringDecoder.GetString(-943715301))) = 0 And includeAllLines Then
                        include = 1
                    End If

                    If include = 1 Then
                        Dim identification As String = String.Empty
                        Dim lots As Collection = Nothing
                        Dim quantity As String
                        Dim unit As String
                        Dim description As String
                        Dim unitPrice As String
                        Dim amount As String
                        ' Serial, lot and customs data is loaded only for rows flagged for serials
                        ' or customs entries. Otherwise lots stays Nothing, and the loops that
                        ' read it run only under those same flags.
                        If CByte(conceptRow.Item(StringDecoder.GetString(-943704795))) = 1 Or CByte(conceptRow.Item(StringDecoder.GetString(-943704769))) = 1 Then
                            lots = _connection.CargarSerieLotePedimento(CLng(conceptRow.Item(StringDecoder.GetString(-943717056))))
                        End If
                        With conceptRow
                            quantity = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943717442))), DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalCantidades, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                            ' An empty unit column falls back to a fixed default unit, so unit is
                            ' never empty.
                            If CStr(.Item(StringDecoder.GetString(-943704759))).Length = 0 Then
                                unit = StringDecoder.GetString(-943704765)
                            Else
                                unit = AppGlobals.Functions.CFDCaracter(CStr(.Item(StringDecoder.GetString(-943704759))), False)
                            End If
                            ' The description comes from the line notes when the text column is
                            ' empty. Otherwise the notes, when present, follow the text after a
                            ' fixed joiner.
                            If CStr(conceptRow.Item(StringDecoder.GetString(-943716328))) = String.Empty Then
                                description = _connection.LeerObservaciones(DrataLor.Estructuras.dcTipoObjeto.cdLineaMovimiento, CLng(conceptRow.Item(StringDecoder.GetString(-943717056))))
                            Else
                                description = CStr(conceptRow.Item(StringDecoder.GetString(-943716328)))
                                Dim notes As String = _connection.LeerObservaciones(DrataLor.Estructuras.dcTipoObjeto.cdLineaMovimiento, CLng(conceptRow.Item(StringDecoder.GetString(-943717056))))
                                If notes.Length > 0 Then
                                    description = description & StringDecoder.GetString(-943718069) & notes
                                End If
                            End If
                            ' Each serial number is appended with its own prefix, in the order the
                            ' collection returns them.
                            If CByte(conceptRow.Item(StringDecoder.GetString(-943704795))) = 1 Then
                                For Each serial As DrataLor.Estructuras.celSerieLotePedimento In lots
                                    description = description & StringDecoder.GetString(-943704749) & serial.NumeroSerie
                                Next
                            End If
                            ' For documents from a shipment, two concept columns are appended
                            ' inside a fixed frame. Rows where the second column is null are left
                            ' as they are.
                            If _fromShipment AndAlso conceptRow.IsNull(StringDecoder.GetString(-943704707)) = False Then
                                description = description & StringDecoder.GetString(-943704689) & CStr(conceptRow.Item(StringDecoder.GetString(-943704674))) & StringDecoder.GetString(-943704659) & CStr(conceptRow.Item(StringDecoder.GetString(-943704707))) & StringDecoder.GetString(-943712813)
                            End If
                            ' Unit price and amount follow the header's discount mode. When the
                            ' discount is not included they are price/rate and
                            ' price×quantity/rate; for example, price 10, quantity 3 and rate 1
                            ' give 10 and 30. When it is included they are (price − unit
                            ' discount)/rate and the stored amount/rate; for example, 10 − 1 gives
                            ' 9, with a stored amount of 27.
                            If discountIncluded = False Then
                                unitPrice = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943714819))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalPreciosVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                                amount = AppGlobals.Functions.Formato((CDec(.Item(StringDecoder.GetString(-943714819))) * CDec(.Item(StringDecoder.GetString(-943717442)))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                            Else
                                unitPrice = AppGlobals.Functions.Formato((CDec(conceptRow.Item(StringDecoder.GetString(-943714819))) - CDec(conceptRow.Item(StringDecoder.GetString(-943704649)))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalPreciosVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                                amount = AppGlobals.Functions.Formato(CDec(conceptRow.Item(StringDecoder.GetString(-943714825))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                            End If
                        End With
                        With builder
                            .Append(StringDecoder.GetString(-943715399) & quantity)
                            .Append(FormatOptionalField(unit) & FormatOptionalField(identification))
                            .Append(StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(description, False) & StringDecoder.GetString(-943715399) & unitPrice & StringDecoder.GetString(-943715399) & amount)
                            ' Each customs entry adds its number, its date in the same format as
                            ' the first part of the issue date, and an optional office field.
                            If CByte(conceptRow.Item(StringDecoder.GetString(-943704769))) = 1 Then
                                For Each customsEntry As DrataLor.Estructuras.celSerieLotePedimento In lots
                                    .Append(StringDecoder.GetString(-943715399) & customsEntry.NumeroPedimento & StringDecoder.GetString(-943715399) & Format(customsEntry.FechaPedimento, StringDecoder.GetString(-943716045)) & FormatOptionalField(customsEntry.Aduana))
                                Next
                            End If
                        End With
                    End If
                Next
            End If
        End Using

        ' Taxes are appended only when tax 1 is active. Each tax adds its name, its percentage
        ' with 2 decimals and its value in the issuer's sales-amount decimals, and the total tax
        ' comes last. The tax object is disposed even if this throws.
        Dim documentTaxes As New DrataLor.Estructuras.clsImpuestosDocumento(AppGlobals.Connection, documentId)
        Try
            If documentTaxes.ImpuestoActivo(1) Then
                For Each tax As DrataLor.Estructuras.clsImpuestosDocumento.celImpuestoDocumento In documentTaxes.Impuestos
                    With builder
                        .Append(StringDecoder.GetString(-943715399) & tax.Nombre & StringDecoder.GetString(-943715399) & tax.Porcentaje(2, True) & StringDecoder.GetString(-943715399) & tax.Valor(issuer.DecimalImportesVenta))
                    End With
                Next
                builder.Append(StringDecoder.GetString(-943715399) & documentTaxes.TotalImpuesto(0, issuer.DecimalImportesVenta))
            End If
        Finally
            documentTaxes.Dispose()
        End Try

        ' The INE complement adds the process type, an optional committee and an optional
        ' accounting id, where 0 is dropped. Then, for each entity, it adds the key and optional
        ' scope followed by each of that entity's accounting ids.
        If ineComplement IsNot Nothing Then
            With builder
                .Append(StringDecoder.GetString(-943704639) & ineComplement.TipoProceso & FormatOptionalField(ineComplement.TipoComite) & FormatOptionalField(CStr(IIf(ineComplement.IdContabilidad = 0, String.Empty, CStr(ineComplement.IdContabilidad)))))
                If ineComplement.Entidad.Count > 0 Then
                    For Each entity As DrataLor.Estructuras.clsComplementoINE.clsEntidad In ineComplement.Entidad
                        .Append(StringDecoder.GetString(-943715399) & entity.ClaveEntidad & FormatOptionalField(entity.Ambito))
                        If entity.Contabilidad.Count > 0 Then
                            For Each accountingId As Long In entity.Contabilidad
                                .Append(StringDecoder.GetString(-943715399) & CStr(accountingId))
                            Next
                        End If
                    Next
                End If
            End With
        End If

        ' Local taxes write both totals first, then make two passes over the same list: withheld
        ' taxes (type 1) before transferred ones (type 2). Example: the list [transferred A,
        ' withheld B] still yields B before A. Any other type is skipped.
        If localTaxes IsNot Nothing Then
            With builder
                .Append(StringDecoder.GetString(-943704611) & Format(localTaxes.TotalRetenciones, StringDecoder.GetString(-943704599)) & StringDecoder.GetString(-943715399) & Format(localTaxes.TotalTraslados, StringDecoder.GetString(-943704599)))
                For Each withheld As DrataLor.Estructuras.clsComplementoImpLocal.clsImpuestoLocal In localTaxes.Impuestos
                    If withheld.TipoImpuesto = 1 Then
                        .Append(StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(withheld.Nombre, False) & StringDecoder.GetString(-943715399) & Format(withheld.Tasa, StringDecoder.GetString(-943704599)) & StringDecoder.GetString(-943715399) & Format(withheld.Importe, StringDecoder.GetString(-943704599)))
                    End If
                Next
                For Each transferred As DrataLor.Estructuras.clsComplementoImpLocal.clsImpuestoLocal In localTaxes.Impuestos
                    If transferred.TipoImpuesto = 2 Then
                        .Append(StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(transferred.Nombre, False) & StringDecoder.GetString(-943715399) & Format(transferred.Tasa, StringDecoder.GetString(-943704599)) & StringDecoder.GetString(-943715399) & Format(transferred.Importe, StringDecoder.GetString(-943704599)))
                    End If
                Next
            End With
        End If

        builder.Append(StringDecoder.GetString(-943704606))

        Dim result As String = builder.ToString
        ' These UTF-8 bytes are what gets signed and stored. The ByRef output is assigned only
        ' here, on the success path.
        originalString = System.Text.Encoding.UTF8.GetBytes(result)
        Return True
    End Function

    ''' <summary>
    ''' Cleans the value with CFDCaracter first, then drops it when it is empty or numerically zero.
    ''' For example, "0.00" disappears while "12.50" becomes the separator plus "12.50".
    ''' WriteAttribute applies the same empty/zero test to optional attributes, but to the value
    ''' before cleaning.
    ''' </summary>
    Private Function FormatOptionalField(ByVal value As String) As String
        value = AppGlobals.Functions.CFDCaracter(value, False)
        If value = String.Empty Then Return String.Empty
        If IsNumeric(value) AndAlso CDec(Val(value)) = 0 Then Return String.Empty
        Return StringDecoder.GetString(-943715399) & value
    End Function

    ''' <summary>
    ''' Returns the company's certificate bytes by reversing the seeded transform with the company
    ''' id. A companyId of 0 returns an empty array without querying, and a company without a row
    ''' makes Rows(0) throw.
    ''' </summary>
    Private Function GetCertificateBytes(ByVal companyId As Long) As Byte()
        If companyId = 0 Then Return New Byte() {}
        Using companyTable As DataTable = _connection.Consultar(StringDecoder.GetString(-943717564) & CStr(companyId), True)
            With companyTable.Rows(0)
                Return LicenseManager.XorWithSeededStreamReversed(CType(.Item(StringDecoder.GetString(-943717029)), Byte()), companyId)
            End With
        End Using
    End Function

    ''' <summary>
    ''' Marked so the JIT neither inlines nor optimizes it. It reads the company's key row and
    ''' produces a Base64 signature as UTF-8 bytes. Mode 1 signs in process, mode 2 runs an external
    ''' program, and any other mode leaves signature exactly as passed in.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)>
    Public Sub SignPayload(ByVal payload() As Byte, ByVal companyId As Long, ByRef signature() As Byte)
        Dim privateKey As Byte() = New Byte() {}
        Dim certificate As Byte() = New Byte() {}
        Dim password As String
        Dim signMode As Byte = 0
        Using keyTable As DataTable = _connection.Consultar(StringDecoder.GetString(-943704579) & CStr(companyId), True)
            With keyTable.Rows(0)
                privateKey = LicenseManager.XorWithSeededStreamReversed(CType(.Item(StringDecoder.GetString(-943716409)), Byte()), companyId)
                certificate = LicenseManager.XorWithSeededStreamReversed(CType(.Item(StringDecoder.GetString(-943714839)), Byte()), companyId)
                signMode = CByte(.Item(StringDecoder.GetString(-943714845)))
                ' The password goes through three steps: the seeded transform on its bytes,
                ' decoding with the system default encoding, and then DecodeCipherText.
                password = LicenseManager.DecodeCipherText(System.Text.Encoding.Default.GetString(LicenseManager.XorWithSeededStreamReversed(CType(.Item(StringDecoder.GetString(-943717850)), Byte()), companyId)))
            End With
        End Using
        ' Mode 1 copies the password into a SecureString, decrypts the private key with it into an
        ' RSA provider, and signs the payload with SHA-1. The raw signature is Base64-encoded
        ' before it becomes UTF-8 bytes.
        If signMode = 1 Then
            Dim securePassword As New System.Security.SecureString
            Dim passwordChars() As Char = password.ToCharArray
            Dim index As Integer
            For index = 0 To passwordChars.Length - 1
                Dim character As String = passwordChars(index)
                securePassword.AppendChar(character)
            Next
            Dim rsa As System.Security.Cryptography.RSACryptoServiceProvider = DrataLor.clsSSLKey.DecodeEncryptedPrivateKeyInfo(privateKey, securePassword)
            Dim signatureBytes As Byte()

            signatureBytes = rsa.SignData(payload, New System.Security.Cryptography.SHA1CryptoServiceProvider)

            Dim signatureText As String = Convert.ToBase64String(signatureBytes)
            password = Space(password.Length)
            signature = System.Text.Encoding.UTF8.GetBytes(signatureText)
        End If
        ' Mode 2 writes the payload and the certificate to temporary files and starts a program
        ' whose path is AppGlobals.UserMessageText plus a fixed file name. It waits for that
        ' program to exit and then reads the raw signature from the output file. An empty output
        ' file gives an empty Base64 string.
        If signMode = 2 Then
            Dim outputFile As String = My.Computer.FileSystem.GetTempFileName
            Dim contentFile As String = My.Computer.FileSystem.GetTempFileName
            Dim certificateFile As String = My.Computer.FileSystem.GetTempFileName
            File.WriteAllBytes(contentFile, payload)
            File.WriteAllBytes(certificateFile, certificate)
            Dim signer As New Process
            Try
            With signer.StartInfo
                .FileName = AppGlobals.UserMessageText & StringDecoder.GetString(-943705053)
                .Arguments = StringDecoder.GetString(-943705035) & outputFile & StringDecoder.GetString(-943704995) & certificateFile & StringDecoder.GetString(-943704979) & contentFile & StringDecoder.GetString(-943715399)
                ' Every occurrence of the separator string in the assembled arguments, including
                ' the one appended at the end, is replaced by a second fixed string.
                .Arguments = .Arguments.Replace(StringDecoder.GetString(-943715399), StringDecoder.GetString(-943704985))
                ' Both streams are redirected with asynchronous reading started, so the child's
                ' output pipes keep draining while this thread waits.
                .RedirectStandardError = True
                .RedirectStandardOutput = True
                .StandardOutputEncoding = System.Text.Encoding.UTF8
                .CreateNoWindow = True
                .UseShellExecute = False
            End With

            signer.Start()
            signer.BeginOutputReadLine()
            signer.BeginErrorReadLine()
            ' Blocks by polling HasExited until the program ends, and only then reads the output
            ' file.
            While signer.HasExited = False

            End While
            Dim signatureText As String = Convert.ToBase64String(File.ReadAllBytes(outputFile))
            signature = System.Text.Encoding.UTF8.GetBytes(signatureText)
            Finally
            signer.Dispose()

            ' In the Finally block each temp file is overwritten with a 1001-byte zero buffer
            ' (array upper bound 1000) and then deleted, whether signing succeeded or threw.
            Dim blank(1000) As Byte
            File.WriteAllBytes(outputFile, blank)
            Kill(outputFile)
            File.WriteAllBytes(contentFile, blank)
            Kill(contentFile)
            File.WriteAllBytes(certificateFile, blank)
            Kill(certificateFile)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the XML that goes with the signed string. It reads the header again with its own
    ''' query and repeats BuildOriginalString's rules for payment terms, discount mode, rate
    ''' division, RFC fallback, referenced document and concept inclusion, so both must change
    ''' together. Unlike BuildOriginalString it has no empty-header check, and it also writes folio,
    ''' series and a document code. It releases each concept's serial and lot data after writing it,
    ''' and the result replaces xml as UTF-8 bytes.
    ''' </summary>
    Private Sub BuildXml(ByVal documentId As Long, ByRef xml() As Byte, ByVal signature() As Byte)
        Dim issuer As DrataLor.Estructuras.celEmpresa
        Dim branch As DrataLor.Estructuras.celEmpresa
        Dim customer As DrataLor.Estructuras.celCliente
        Dim voucherType As String = String.Empty
        Dim paymentTerms As String = String.Empty
        Dim discount As String = String.Empty
        Dim conceptDescription As String = String.Empty
        Dim exchangeRate As String = String.Empty
        Dim currency As String = String.Empty
        Dim conditions As String = String.Empty
        Dim subType As DrataLor.Estructuras.dcSubTipoObjeto = DrataLor.Estructuras.dcSubTipoObjeto.DocumentoNormal
        Dim referenceFolio As String = String.Empty
        Dim originalUuid As String = String.Empty
        Dim originalFolio As String = String.Empty
        Dim originalSeries As String = String.Empty
        Dim originalDate As String = String.Empty
        Dim originalAmount As String = String.Empty
        Dim series As String = String.Empty
        Dim branchId As Long = 0
        Dim discountIncluded As Boolean = False
        Dim paymentMode As Byte = 2
        Dim saleMode As Byte = 1
        Dim includeAllLines As Boolean = False
        Dim ineComplement As DrataLor.Estructuras.clsComplementoINE = Nothing
        Dim localTaxes As DrataLor.Estructuras.clsComplementoImpLocal = Nothing
        Dim complementOpen As Boolean = False
        Dim fiscalComplement As New DrataLor.Estructuras.clsComplementoFiscal
        Dim rate As Decimal
        Dim referencedDocumentId As Long
        Dim documentType As DrataLor.Estructuras.dcTipoObjeto
        Dim issueDate As String
        Dim folio As String
        Dim folioSeries As String
        Dim subtotal As String
        Dim total As String
        Dim customerRfc As String
        Dim documentCode As String
        Dim issuerId As Long
        Dim customerId As Long

        ' Rows(0) is read without a count check, so a missing header throws here instead of
        ' returning.
        Using header As DataTable = _connection.Consultar(StringDecoder.GetString(-943704961) & CStr(documentId), True)
            With header.Rows(0)

                If CStr(.Item(StringDecoder.GetString(-943714727))).Length > 0 Then
                    fiscalComplement = DrataLor.Estructuras.clsComplementoFiscal.ObtenerObjeto(CStr(.Item(StringDecoder.GetString(-943714727))))
                    If fiscalComplement.CuentaEmisor Is Nothing OrElse fiscalComplement.CuentaEmisor.Length = 0 Then fiscalComplement.CuentaEmisor = StringDecoder.GetString(-943714733)
                    If fiscalComplement.FormaPago Is Nothing OrElse fiscalComplement.FormaPago.Length = 0 Then fiscalComplement.FormaPago = StringDecoder.GetString(-943714695)
                Else
                    fiscalComplement.CuentaEmisor = StringDecoder.GetString(-943714733)
                    fiscalComplement.FormaPago = StringDecoder.GetString(-943714695)
                End If
                If .IsNull(StringDecoder.GetString(-943714704)) = False AndAlso CStr(.Item(StringDecoder.GetString(-943714704))).Length > 0 Then
                    Dim figura As DrataLor.Estructuras.clsTipoComplemento = DrataLor.Estructuras.clsTipoComplemento.ObtenerObjeto(CStr(.Item(StringDecoder.GetString(-943714704))))
                    If figura Is Nothing = False AndAlso figura.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.dcComplementoINE) Then
                        ineComplement = DrataLor.Estructuras.clsComplementoINE.ObtenerObjeto(figura.ObtenerCadenaComplemento(DrataLor.Estructuras.dcTipoComplemento.dcComplementoINE))
                    End If
                    If figura Is Nothing = False AndAlso figura.ExisteTipoComplemento(DrataLor.Estructuras.dcTipoComplemento.dcComplementoImpuestoLocal) Then
                        localTaxes = DrataLor.Estructuras.clsComplementoImpLocal.ObtenerObjeto(figura.ObtenerCadenaComplemento(DrataLor.Estructuras.dcTipoComplemento.dcComplementoImpuestoLocal))
                    End If
                End If
                If .IsNull(StringDecoder.GetString(-943714664)) = False Then
                    includeAllLines = CByte(.Item(StringDecoder.GetString(-943714664))) = 1
                End If

                saleMode = CByte(.Item(StringDecoder.GetString(-943714649)))
                paymentMode = CByte(.Item(StringDecoder.GetString(-943714639)))
                If paymentMode = 0 Then paymentMode = 2
                If saleMode = 0 Then saleMode = 1
                discountIncluded = CByte(.Item(StringDecoder.GetString(-943714613))) = 1
                branchId = CLng(.Item(StringDecoder.GetString(-943714619)))
                series = CStr(.Item(StringDecoder.GetString(-943714582)))
                referencedDocumentId = CLng(.Item(StringDecoder.GetString(-943714588)))
                subType = CType(CLng(.Item(StringDecoder.GetString(-943714562))), DrataLor.Estructuras.dcSubTipoObjeto)
                rate = CDec(.Item(StringDecoder.GetString(-943717442)))

                If .IsNull(StringDecoder.GetString(-943716088)) = False Then
                    conceptDescription = CStr(.Item(StringDecoder.GetString(-943716088)))
                End If

                issuerId = CLng(.Item(StringDecoder.GetString(-943717296)))
                customerId = CLng(.Item(StringDecoder.GetString(-943716875)))

                AppGlobals.Variables.MostrarDatosEmpresa(_connection, issuer, issuerId, True)
                AppGlobals.Variables.MostrarDatosEmpresa(_connection, branch, branchId)
                AppGlobals.Variables.MostrarDatosCliente(_connection, customer, customerId, True, issuerId, 0)
                If customer.DecimalIndependiente = 1 Then
                    issuer.DecimalPreciosVenta = customer.DecimalPreciosVenta
                    issuer.DecimalCostosCompra = customer.DecimalPreciosVenta
                    issuer.DecimalImportesVenta = customer.DecimalImportesVenta
                    issuer.DecimalImportesCompra = customer.DecimalImportesVenta
                    issuer.DecimalCantidades = customer.DecimalCantidades
                End If
                documentType = CType(CInt(.Item(StringDecoder.GetString(-943717850))), DrataLor.Estructuras.dcTipoObjeto)

                issueDate = Format(CDate(.Item(StringDecoder.GetString(-943717819))), StringDecoder.GetString(-943716045)) & StringDecoder.GetString(-943716030) & Format(CDate(.Item(StringDecoder.GetString(-943717819))), StringDecoder.GetString(-943716006))
                folio = CStr(.Item(StringDecoder.GetString(-943715989)))
                folioSeries = CStr(.Item(StringDecoder.GetString(-943715995)))

                Select Case documentType
                    Case DrataLor.Estructuras.dcTipoObjeto.cdFactura, DrataLor.Estructuras.dcTipoObjeto.cdSalidaAlmacen, DrataLor.Estructuras.dcTipoObjeto.cdNotaCargoCompra
                        voucherType = StringDecoder.GetString(-943715969)
                    Case DrataLor.Estructuras.dcTipoObjeto.cdNotaCreditoVenta, DrataLor.Estructuras.dcTipoObjeto.cdNotaCargoVenta
                        voucherType = StringDecoder.GetString(-943715955)
                End Select

                If _documentDate >= AppGlobals.Variables.FechaReforma2012 Then
                    Select Case documentType
                        Case DrataLor.Estructuras.dcTipoObjeto.cdFactura
                            If .IsNull(StringDecoder.GetString(-943715944)) = False Then
                                Select Case subType
                                    Case DrataLor.Estructuras.dcSubTipoObjeto.soFacturaSimple, DrataLor.Estructuras.dcSubTipoObjeto.soFacturaIL
                                        If paymentMode = 2 And saleMode = 2 And CInt(.Item(StringDecoder.GetString(-943715924))) > 1 Then
                                            paymentTerms = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943715930), 2)
                                        Else
                                            paymentTerms = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943715930), 1)
                                        End If
                                        conditions = CStr(.Item(StringDecoder.GetString(-943715914)))
                                    Case Else
                                        paymentTerms = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943715930), 1)
                                End Select
                            Else
                                paymentTerms = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943715930), 1)
                            End If
                        Case DrataLor.Estructuras.dcTipoObjeto.cdNotaCreditoVenta, DrataLor.Estructuras.dcTipoObjeto.cdNotaCargoVenta, DrataLor.Estructuras.dcTipoObjeto.cdSalidaAlmacen, DrataLor.Estructuras.dcTipoObjeto.cdNotaCargoCompra
                            paymentTerms = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943715930), 1)
                    End Select
                Else
                    If CStr(.Item(StringDecoder.GetString(-943715876))).Length = 0 Then
                        If .IsNull(StringDecoder.GetString(-943715882)) = False Then
                            paymentTerms = CStr(.Item(StringDecoder.GetString(-943715882)))
                        Else
                            paymentTerms = StringDecoder.GetString(-943715866)
                        End If
                    Else
                        paymentTerms = CStr(.Item(StringDecoder.GetString(-943715876)))
                    End If
                End If

                If discountIncluded = False Then
                    subtotal = AppGlobals.Functions.Formato((CDec(.Item(StringDecoder.GetString(-943714825))) + CDec(.Item(StringDecoder.GetString(-943716328)))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                    discount = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943716328))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                Else
                    subtotal = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943714825))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                End If
                total = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943715327))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                If .IsNull(StringDecoder.GetString(-943716334)) = False Then
                    currency = CStr(.Item(StringDecoder.GetString(-943716334)))
                    exchangeRate = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943717442))), DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalTipoCambio, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                End If

                customerRfc = LicenseManager.DecodeCipherText(CStr(.Item(StringDecoder.GetString(-943716319)))).Replace(StringDecoder.GetString(-943718069), String.Empty).Replace(StringDecoder.GetString(-943718328), String.Empty)
                If customerRfc.Length = 0 Then
                    customerRfc = customer.RFC
                    _connection.Ejecutar(StringDecoder.GetString(-943716293) & LicenseManager.EncodeCipherText(customerRfc) & StringDecoder.GetString(-943716263) & CStr(documentId), False)
                End If
                ' The document code is read only here and is written as its own root attribute.
                documentCode = CStr(.Item(StringDecoder.GetString(-943704387)))
            End With
        End Using

        If referencedDocumentId > 0 Then
            Using referencedTable As DataTable = _connection.Consultar(StringDecoder.GetString(-943716243) & CStr(referencedDocumentId), True)
                With referencedTable.Rows(0)
                    Select Case CByte(.Item(StringDecoder.GetString(-943715475)))
                        Case 1, 2, 3
                            originalFolio = CStr(.Item(StringDecoder.GetString(-943715995)))
                            originalSeries = CStr(.Item(StringDecoder.GetString(-943715989)))
                            originalUuid = String.Empty
                        Case 4, 6
                            originalFolio = CStr(.Item(StringDecoder.GetString(-943715459)))
                            originalSeries = String.Empty
                            originalUuid = CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))
                    End Select
                    originalDate = Format(CDate(.Item(StringDecoder.GetString(-943717819))), StringDecoder.GetString(-943716045)) & StringDecoder.GetString(-943716030) & Format(CDate(.Item(StringDecoder.GetString(-943717819))), StringDecoder.GetString(-943716006))
                    originalAmount = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943715327))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                    referenceFolio = CStr(.Item(StringDecoder.GetString(-943715924)))
                    paymentTerms = StringDecoder.GetString(-943715441) & series & StringDecoder.GetString(-943715440) & referenceFolio
                End With
            End Using
        End If

        Dim output As New System.Text.StringBuilder
        ' Indentation is on and a declaration is written. Because the writer targets a
        ' StringBuilder, the declaration names UTF-16 regardless of this Encoding setting, and the
        ' final bytes come from the UTF-8 conversion at the end.
        Dim settings As New System.Xml.XmlWriterSettings
        settings.Indent = True
        settings.Encoding = System.Text.Encoding.UTF8
        settings.OmitXmlDeclaration = False
        Using writer As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(output, settings)
            With writer
                .WriteStartDocument()
                Dim prefix As String = StringDecoder.GetString(-943704379)
                Dim ns As String = StringDecoder.GetString(-943704354)
                Dim schemaLocation As String = StringDecoder.GetString(-943704336)
                ' Schema locations for complements are added only when that complement exists,
                ' matching the elements written further down.
                If ineComplement IsNot Nothing Then schemaLocation &= StringDecoder.GetString(-943705768)
                If localTaxes IsNot Nothing Then schemaLocation &= StringDecoder.GetString(-943705696)
                ' The root uses the prefix and namespace pair shared by all main elements. Its
                ' first attribute is a namespaced schema-location attribute.
                .WriteStartElement(prefix, StringDecoder.GetString(-943706105), ns)
                .WriteAttributeString(StringDecoder.GetString(-943706071), StringDecoder.GetString(-943706077), StringDecoder.GetString(-943706058), schemaLocation)
                ' Attributes written with optionalValue False always appear, even when empty. True
                ' drops empty or zero values.
                WriteAttribute(writer, StringDecoder.GetString(-943706010), StringDecoder.GetString(-943705996), False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705970), folio, False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705958), folioSeries, False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705962), issueDate, False, False)
                ' The signature bytes are turned back into their Base64 text for the attribute.
                WriteAttribute(writer, StringDecoder.GetString(-943705950), System.Text.Encoding.UTF8.GetString(signature), False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705922), paymentTerms, False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705920), documentCode, False, False)
                ' This attribute holds a fixed marker string, so at build time the XML carries
                ' only the marker. GetStampedXml later replaces every occurrence of that same
                ' string with the company certificate in Base64.
                WriteAttribute(writer, StringDecoder.GetString(-943705900), StringDecoder.GetString(-943717609), False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705882), conditions, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705330), subtotal, False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705313), discount, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705297), exchangeRate, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705282), currency, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943711212), total, False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705267), voucherType, False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705259), fiscalComplement.FormaPago, False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705242), issuer.LugarExpedicion, False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705204), fiscalComplement.CuentaEmisor, True, False)

                WriteAttribute(writer, StringDecoder.GetString(-943705185), originalFolio, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705179), originalSeries, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705138), originalDate, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705109), originalAmount, True, False)

                ' The issuer element contains the address, the optional branch and the regime
                ' element. Each WriteEndElement closes the innermost open element, so these closes
                ' must stay in this order.
                .WriteStartElement(prefix, StringDecoder.GetString(-943705100), ns)
                WriteAttribute(writer, StringDecoder.GetString(-943705597), issuer.RFC, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705571), issuer.RazonSocial, False, False)
                .WriteStartElement(prefix, StringDecoder.GetString(-943705560), ns)
                WriteAttribute(writer, StringDecoder.GetString(-943705538), issuer.Calle, False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705526), issuer.Exterior, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705507), issuer.Interior, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705492), issuer.Colonia, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705478), issuer.Localidad, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705462), issuer.Referencia, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705443), issuer.Municipio, False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705427), issuer.Estado, False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705416), issuer.Pais, False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705419), issuer.CodigoPostal, False, False)
                .WriteEndElement()
                If branchId > 0 Then
                    .WriteStartElement(prefix, StringDecoder.GetString(-943705402), ns)
                    WriteAttribute(writer, StringDecoder.GetString(-943705538), branch.Calle, True, False)
                    WriteAttribute(writer, StringDecoder.GetString(-943705526), branch.Exterior, True, False)
                    WriteAttribute(writer, StringDecoder.GetString(-943705507), branch.Interior, True, False)
                    WriteAttribute(writer, StringDecoder.GetString(-943705492), branch.Colonia, True, False)
                    WriteAttribute(writer, StringDecoder.GetString(-943705478), branch.Localidad, True, False)
                    WriteAttribute(writer, StringDecoder.GetString(-943705462), branch.Referencia, True, False)
                    WriteAttribute(writer, StringDecoder.GetString(-943705443), branch.Municipio, True, False)
                    WriteAttribute(writer, StringDecoder.GetString(-943705427), branch.Estado, True, False)
                    WriteAttribute(writer, StringDecoder.GetString(-943705416), branch.Pais, True, False)
                    WriteAttribute(writer, StringDecoder.GetString(-943705419), branch.CodigoPostal, True, False)
                    .WriteEndElement()
                End If
                .WriteStartElement(prefix, StringDecoder.GetString(-943705367), ns)
                WriteAttribute(writer, StringDecoder.GetString(-943705347), issuer.RegimenFiscal, False, False)
                .WriteEndElement()
                .WriteEndElement()

                .WriteStartElement(prefix, StringDecoder.GetString(-943702773), ns)
                ' The customer RFC is written with strict cleaning and as a required attribute,
                ' matching the strict cleaning it gets in the original string.
                WriteAttribute(writer, StringDecoder.GetString(-943705597), customerRfc, False, True)
                WriteAttribute(writer, StringDecoder.GetString(-943705571), customer.RazonSocial, False, False)
                .WriteStartElement(prefix, StringDecoder.GetString(-943702760), ns)
                WriteAttribute(writer, StringDecoder.GetString(-943705538), customer.Calle, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705526), customer.Exterior, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705507), customer.Interior, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705492), customer.Colonia, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705478), customer.Localidad, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705462), customer.Referencia, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705443), customer.Municipio, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705427), customer.Estado, True, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705416), customer.Pais, False, False)
                WriteAttribute(writer, StringDecoder.GetString(-943705419), customer.CodigoPostal, True, False)
                .WriteEndElement()
                .WriteEndElement()

                ' The concepts container. With no rows it writes one synthetic concept with a
                ' fixed quantity, the default unit, the header description or reference text, and
                ' the subtotal as both unit price and amount, as the original string does.
                .WriteStartElement(prefix, StringDecoder.GetString(-943702744), ns)
                Using concepts As DataTable = _connection.Consultar(StringDecoder.GetString(-943702728) & CStr(documentId), True)
                    If concepts.Rows.Count = 0 Then
                        .WriteStartElement(prefix, StringDecoder.GetString(-943702983), ns)
                        WriteAttribute(writer, StringDecoder.GetString(-943702986), StringDecoder.GetString(-943702969), False, False)
                        WriteAttribute(writer, StringDecoder.GetString(-943702945), StringDecoder.GetString(-943704765), False, False)
                        Select Case documentType
                            Case DrataLor.Estructuras.dcTipoObjeto.cdFactura, DrataLor.Estructuras.dcTipoObjeto.cdNotaCreditoVenta, DrataLor.Estructuras.dcTipoObjeto.cdNotaCargoVenta, DrataLor.Estructuras.dcTipoObjeto.cdSalidaAlmacen
                                WriteAttribute(writer, StringDecoder.GetString(-943702934), conceptDescription, False, False)
                            Case DrataLor.Estructuras.dcTipoObjeto.cdNotaCargoCompra
                                Dim reference As String = String.Empty
                                If originalUuid.Length = 0 Then
                                    reference = StringDecoder.GetString(-943715645) & originalSeries & originalFolio
                                Else
                                    reference = StringDecoder.GetString(-943715603) & originalSeries & originalFolio & StringDecoder.GetString(-943704820) & originalUuid
                                End If
                                WriteAttribute(writer, StringDecoder.GetString(-943702934), reference & StringDecoder.GetString(-943704790) & paymentTerms, False, False)
                        End Select
                        WriteAttribute(writer, StringDecoder.GetString(-943702916), subtotal, False, False)
                        WriteAttribute(writer, StringDecoder.GetString(-943702912), subtotal, False, False)
                        .WriteEndElement()
                    Else
                        Dim include As Byte
                        For Each conceptRow As DataRow In concepts.Rows
                            include = 0
                            If CByte(conceptRow.Item(StringDecoder.GetString(-943715301))) = 1 Then include = 1
                            If (subType = DrataLor.Estructuras.dcSubTipoObjeto.soFacturaSimple Or subType = DrataLor.Estructuras.dcSubTipoObjeto.soFacturaIL) And _
                                (CByte(conceptRow.Item(StringDecoder.GetString(-943704795))) = 1 Or CByte(conceptRow.Item(StringDecoder.GetString(-943704769))) = 1 Or CByte(conceptRow.Item(StringDecoder.GetString(-943715924))) = 1) Then
                                include = 1
                            End If
                            If CByte(conceptRow.Item(StringDecoder.GetString(-943715301))) = 0 And includeAllLines Then
                                include = 1
                            End If
                            If include = 1 Then
                                Dim identification As String = String.Empty
                                Dim lots As Collection = Nothing
                                Dim quantity As String
                                Dim unit As String
                                Dim description As String
                                Dim unitPrice As String
                                Dim amount As String
                                If CByte(conceptRow.Item(StringDecoder.GetString(-943704795))) = 1 Or CByte(conceptRow.Item(StringDecoder.GetString(-943704769))) = 1 Then
                                    lots = _connection.CargarSerieLotePedimento(CLng(conceptRow.Item(StringDecoder.GetString(-943717056))))
                                End If
                                With conceptRow
                                    quantity = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943717442))), DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalCantidades, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                                    If CStr(.Item(StringDecoder.GetString(-943704759))).Length = 0 Then
                                        unit = StringDecoder.GetString(-943704765)
                                    Else
                                        unit = AppGlobals.Functions.CFDCaracter(CStr(.Item(StringDecoder.GetString(-943704759))), False)
                                    End If
                                    If CStr(conceptRow.Item(StringDecoder.GetString(-943716328))) = String.Empty Then
                                        description = _connection.LeerObservaciones(DrataLor.Estructuras.dcTipoObjeto.cdLineaMovimiento, CLng(conceptRow.Item(StringDecoder.GetString(-943717056))))
                                    Else
                                        description = CStr(conceptRow.Item(StringDecoder.GetString(-943716328)))
                                        Dim notes As String = _connection.LeerObservaciones(DrataLor.Estructuras.dcTipoObjeto.cdLineaMovimiento, CLng(conceptRow.Item(StringDecoder.GetString(-943717056))))
                                        If notes.Length > 0 Then
                                            description = description & StringDecoder.GetString(-943718069) & notes
                                        End If
                                    End If
                                    If CByte(conceptRow.Item(StringDecoder.GetString(-943704795))) = 1 Then
                                        For Each serial As DrataLor.Estructuras.celSerieLotePedimento In lots
                                            description = description & StringDecoder.GetString(-943704749) & serial.NumeroSerie
                                        Next
                                    End If
                                    If _fromShipment AndAlso conceptRow.IsNull(StringDecoder.GetString(-943704707)) = False Then
                                        description = description & StringDecoder.GetString(-943704689) & CStr(conceptRow.Item(StringDecoder.GetString(-943704674))) & StringDecoder.GetString(-943704659) & CStr(conceptRow.Item(StringDecoder.GetString(-943704707))) & StringDecoder.GetString(-943712813)
                                    End If
                                    If discountIncluded = False Then
                                        unitPrice = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943714819))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalPreciosVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                                        amount = AppGlobals.Functions.Formato((CDec(.Item(StringDecoder.GetString(-943714819))) * CDec(.Item(StringDecoder.GetString(-943717442)))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                                    Else
                                        unitPrice = AppGlobals.Functions.Formato((CDec(conceptRow.Item(StringDecoder.GetString(-943714819))) - CDec(conceptRow.Item(StringDecoder.GetString(-943704649)))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalPreciosVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                                        amount = AppGlobals.Functions.Formato(CDec(conceptRow.Item(StringDecoder.GetString(-943714825))) / rate, DrataLor.Estructuras.tvTipoCampo.tcDecimal6, issuer.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                                    End If
                                End With
                                .WriteStartElement(prefix, StringDecoder.GetString(-943702983), ns)
                                WriteAttribute(writer, StringDecoder.GetString(-943702986), quantity, False, False)
                                If unit.Length > 0 Then WriteAttribute(writer, StringDecoder.GetString(-943702945), unit, False, False)
                                If identification.Length > 0 Then WriteAttribute(writer, StringDecoder.GetString(-943702882), identification, True, False)
                                WriteAttribute(writer, StringDecoder.GetString(-943702934), description, False, False)
                                WriteAttribute(writer, StringDecoder.GetString(-943702916), unitPrice, False, False)
                                WriteAttribute(writer, StringDecoder.GetString(-943702912), amount, False, False)
                                If CByte(conceptRow.Item(StringDecoder.GetString(-943704769))) = 1 Then
                                    For Each customsEntry As DrataLor.Estructuras.celSerieLotePedimento In lots
                                        .WriteStartElement(prefix, StringDecoder.GetString(-943702873), ns)
                                        WriteAttribute(writer, StringDecoder.GetString(-943702847), customsEntry.NumeroPedimento, False, False)
                                        WriteAttribute(writer, StringDecoder.GetString(-943705962), Format(customsEntry.FechaPedimento, StringDecoder.GetString(-943716045)), False, False)
                                        WriteAttribute(writer, StringDecoder.GetString(-943702820), customsEntry.Aduana, True, False)
                                        .WriteEndElement()
                                    Next
                                End If
                                ' Serial and lot data is released with DescargarSerieLotePedimento
                                ' after the concept is written, only for rows that loaded it.
                                If CByte(conceptRow.Item(StringDecoder.GetString(-943704795))) = 1 Or CByte(conceptRow.Item(StringDecoder.GetString(-943704769))) = 1 Then
                                    _connection.DescargarSerieLotePedimento(lots)
                                End If
                                .WriteEndElement()
                            End If
                        Next
                    End If
                End Using
                .WriteEndElement()

                ' The taxes element is written by local name and namespace, so the writer reuses
                ' the prefix already bound to that namespace on the root. When tax 1 is inactive,
                ' the element is written without a total or children.
                .WriteStartElement(StringDecoder.GetString(-943702805), ns)
                Dim documentTaxes As New DrataLor.Estructuras.clsImpuestosDocumento(AppGlobals.Connection, documentId)
                Try
                    If documentTaxes.ImpuestoActivo(1) Then
                        WriteAttribute(writer, StringDecoder.GetString(-943702789), documentTaxes.TotalImpuesto(0, issuer.DecimalImportesVenta), False, False)
                    End If
                    If documentTaxes.ImpuestoActivo(1) Then
                        .WriteStartElement(StringDecoder.GetString(-943702245), ns)
                        For Each tax As DrataLor.Estructuras.clsImpuestosDocumento.celImpuestoDocumento In documentTaxes.Impuestos
                            .WriteStartElement(StringDecoder.GetString(-943702229), ns)
                            WriteAttribute(writer, StringDecoder.GetString(-943702216), tax.Nombre, False, False)
                            WriteAttribute(writer, StringDecoder.GetString(-943702199), tax.Porcentaje(2, True), False, False)
                            WriteAttribute(writer, StringDecoder.GetString(-943702912), tax.Valor(issuer.DecimalImportesVenta), False, False)
                            .WriteEndElement()
                        Next
                        .WriteEndElement()
                    End If
                Finally
                    documentTaxes.Dispose()
                End Try
                .WriteEndElement()

                If ineComplement IsNot Nothing Then
                    Dim inePrefix As String = StringDecoder.GetString(-943702206)
                    Dim ineNamespace As String = StringDecoder.GetString(-943702180)
                    ' complementOpen lets both complements share one container: the first
                    ' complement present opens it, the second reuses it, and a single close
                    ' follows. For example, INE and local taxes together give one container with
                    ' two children, and neither present writes no container.
                    If complementOpen = False Then .WriteStartElement(prefix, StringDecoder.GetString(-943702148), ns)
                    .WriteStartElement(inePrefix, StringDecoder.GetString(-943702130), ineNamespace)
                    ' A fixed version attribute comes first. An accounting id of 0 becomes an
                    ' empty string and, being optional, is omitted.
                    WriteAttribute(writer, StringDecoder.GetString(-943702120), StringDecoder.GetString(-943702122), False, False)
                    WriteAttribute(writer, StringDecoder.GetString(-943702112), ineComplement.TipoProceso, False, False)
                    WriteAttribute(writer, StringDecoder.GetString(-943702094), ineComplement.TipoComite, True, False)
                    WriteAttribute(writer, StringDecoder.GetString(-943702075), CStr(IIf(ineComplement.IdContabilidad = 0, String.Empty, CStr(ineComplement.IdContabilidad))), True, False)
                    If ineComplement.Entidad.Count > 0 Then
                        For Each entity As DrataLor.Estructuras.clsComplementoINE.clsEntidad In ineComplement.Entidad
                            .WriteStartElement(inePrefix, StringDecoder.GetString(-943702040), ineNamespace)
                            WriteAttribute(writer, StringDecoder.GetString(-943702042), entity.ClaveEntidad, False, False)
                            WriteAttribute(writer, StringDecoder.GetString(-943702517), entity.Ambito, True, False)
                            If entity.Contabilidad.Count > 0 Then
                                For Each accountingId As Long In entity.Contabilidad
                                    .WriteStartElement(inePrefix, StringDecoder.GetString(-943702522), ineNamespace)
                                    WriteAttribute(writer, StringDecoder.GetString(-943702075), CStr(accountingId), False, False)
                                    .WriteEndElement()
                                Next
                            End If
                            .WriteEndElement()
                        Next
                    End If
                    .WriteEndElement()
                    complementOpen = True
                End If

                If localTaxes IsNot Nothing Then
                    Dim localPrefix As String = StringDecoder.GetString(-943702485)
                    Dim localNamespace As String = StringDecoder.GetString(-943702472)
                    If complementOpen = False Then .WriteStartElement(prefix, StringDecoder.GetString(-943702148), ns)
                    .WriteStartElement(localPrefix, StringDecoder.GetString(-943702433), localNamespace)
                    WriteAttribute(writer, StringDecoder.GetString(-943706010), StringDecoder.GetString(-943702428), False, False)
                    ' The totals and each tax's rate and amount use one shared numeric format.
                    ' Withheld entries (type 1) come before transferred ones (type 2), as in the
                    ' original string.
                    WriteAttribute(writer, StringDecoder.GetString(-943702402), Format(localTaxes.TotalRetenciones, StringDecoder.GetString(-943704599)), False, False)
                    WriteAttribute(writer, StringDecoder.GetString(-943702375), Format(localTaxes.TotalTraslados, StringDecoder.GetString(-943704599)), False, False)
                    For Each withheld As DrataLor.Estructuras.clsComplementoImpLocal.clsImpuestoLocal In localTaxes.Impuestos
                        If withheld.TipoImpuesto = 1 Then
                            .WriteStartElement(localPrefix, StringDecoder.GetString(-943702354), localNamespace)
                            WriteAttribute(writer, StringDecoder.GetString(-943702327), AppGlobals.Functions.CFDCaracter(withheld.Nombre, False), False, False)
                            WriteAttribute(writer, StringDecoder.GetString(-943702308), Format(withheld.Tasa, StringDecoder.GetString(-943704599)), False, False)
                            WriteAttribute(writer, StringDecoder.GetString(-943702302), Format(withheld.Importe, StringDecoder.GetString(-943704599)), False, False)
                            .WriteEndElement()
                        End If
                    Next
                    For Each transferred As DrataLor.Estructuras.clsComplementoImpLocal.clsImpuestoLocal In localTaxes.Impuestos
                        If transferred.TipoImpuesto = 2 Then
                            .WriteStartElement(localPrefix, StringDecoder.GetString(-943702288), localNamespace)
                            WriteAttribute(writer, StringDecoder.GetString(-943703783), AppGlobals.Functions.CFDCaracter(transferred.Nombre, False), False, False)
                            WriteAttribute(writer, StringDecoder.GetString(-943703762), Format(transferred.Tasa, StringDecoder.GetString(-943704599)), False, False)
                            WriteAttribute(writer, StringDecoder.GetString(-943702302), Format(transferred.Importe, StringDecoder.GetString(-943704599)), False, False)
                            .WriteEndElement()
                        End If
                    Next
                    .WriteEndElement()
                    complementOpen = True
                End If

                If complementOpen = True Then .WriteEndElement()

                ' Closes the root. Flush and Close finish writing into the StringBuilder before
                ' its text is read.
                .WriteEndElement()
                .WriteEndDocument()
                .Flush()
                .Close()
            End With
            ' A case-insensitive replace of one fixed string by another runs over the whole text
            ' before it becomes UTF-8 bytes for the ByRef output.
            Dim result As String = Replace(output.ToString, StringDecoder.GetString(-943703755), StringDecoder.GetString(-943703718), 1, -1, CompareMethod.Text)
            xml = System.Text.Encoding.UTF8.GetBytes(result)
        End Using
    End Sub

    ''' <summary>
    ''' Writes one attribute after cleaning its value with CFDCaracter, with strict passed through.
    ''' Optional values are skipped when empty or numerically zero, such as "0" or "0.000000".
    ''' Required values are written even when empty.
    ''' </summary>
    Private Sub WriteAttribute(ByVal writer As System.Xml.XmlWriter, ByVal name As String, ByVal value As String, ByVal optionalValue As Boolean, ByVal strict As Boolean)
        If optionalValue = True And value = String.Empty Then Return
        If optionalValue = True AndAlso IsNumeric(value) AndAlso CDec(Val(value)) = 0 Then Return
        With writer
            .WriteStartAttribute(name)
            .WriteValue(AppGlobals.Functions.CFDCaracter(value, strict))
            .WriteEndAttribute()
        End With
    End Sub

    ''' <summary>
    ''' Only records that disposal happened and releases nothing. The connection belongs to the
    ''' caller, and each call's helpers are disposed where they are created.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        _disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Returns the stored stamped XML. The bytes from the result row are reversed with the
    ''' document-id seed and decoded as UTF-8. The certificate marker written by BuildXml is
    ''' replaced by the Base64 certificate of the company named in that row, and the text is encoded
    ''' as UTF-8 again. No row returns an empty array.
    ''' </summary>
    Public Function GetStampedXml(ByVal documentId As Long) As Byte()
        Using xmlTable As DataTable = _connection.Consultar(StringDecoder.GetString(-943718190) & CStr(documentId), True)
            If xmlTable.Rows.Count = 0 Then Return New Byte() {}
            With xmlTable.Rows(0)
                Dim stamped As Byte() = System.Text.Encoding.UTF8.GetBytes(System.Text.Encoding.UTF8.GetString(LicenseManager.XorWithSeededStreamReversed(CType(.Item(StringDecoder.GetString(-943716409)), Byte()), documentId)).Replace(StringDecoder.GetString(-943717609), Convert.ToBase64String(GetCertificateBytes(CLng(.Item(StringDecoder.GetString(-943717558)))))))
                Return stamped
            End With
        End Using
    End Function

    ''' <summary>
    ''' The message from the last failing TryStamp step, empty after a 200 result.
    ''' </summary>
    Public ReadOnly Property MensajeError As String
        Get
            Return _errorMessage
        End Get
    End Property

    ''' <summary>
    ''' Builds replacement entries for the issuer and customer pair. Each row's text column is split
    ''' into pieces read as placeholder, label, kind and template. The template's year token becomes
    ''' the year of _documentDate, so TryStamp must have set the date, and the extra values fill
    ''' tokens by position.
    ''' </summary>
    Private Function LoadReplacements(ByVal companyId As Long, ByVal customerId As Long) As List(Of Replacement)
        Dim result As New List(Of Replacement)
        Using taxpayers As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943703712) & CStr(companyId) & StringDecoder.GetString(-943703643) & CStr(customerId), True)
            For Each taxpayerRow As DataRow In taxpayers.Rows
                With taxpayerRow
                    Dim parts() As String = Split(CStr(.Item(StringDecoder.GetString(-943716409))), StringDecoder.GetString(-943703625), -1, CompareMethod.Binary)
                    If parts.Length > 1 Then
                        Dim changed As Boolean = False
                        Dim value As String = parts(3)
                        If value.Contains(StringDecoder.GetString(-943703613)) Then
                            value = value.Replace(StringDecoder.GetString(-943703613), AppGlobals.Functions.Formato(_documentDate, DrataLor.Estructuras.tvTipoCampo.tcDateYear, 0, True, False))
                            changed = True
                        End If
                        ' Extra value 0 replaces a single unnumbered token, and value i for i ≥ 1
                        ' replaces the token numbered i + 1. For example, extra values A, B and C
                        ' fill the unnumbered token with A, token 2 with B and token 3 with C. No
                        ' token numbered 1 is ever produced.
                        For i As Integer = 0 To _extraValues.Length - 1
                            If i = 0 Then
                                If value.Contains(StringDecoder.GetString(-943703576)) Then
                                    value = value.Replace(StringDecoder.GetString(-943703576), _extraValues(i))
                                    changed = True
                                End If
                            Else
                                If value.Contains(StringDecoder.GetString(-943703564) & CStr(i + 1) & StringDecoder.GetString(-943704047)) Then
                                    value = value.Replace(StringDecoder.GetString(-943703564) & CStr(i + 1) & StringDecoder.GetString(-943704047), _extraValues(i))
                                    changed = True
                                End If
                            End If
                        Next
                        ' An entry is kept only when at least one token was replaced and the
                        ' result differs from the template, so templates without tokens add
                        ' nothing.
                        If changed AndAlso parts(3) <> value Then
                            Dim item As New Replacement
                            item.Placeholder = parts(0)
                            item.Label = parts(1)
                            item.Kind = parts(2)
                            item.Value = value
                            result.Add(item)
                        End If
                    End If
                End With
            Next
        End Using
        Return result
    End Function

    ''' <summary>
    ''' One per-customer rewrite of the stamped XML. Placeholder and Label drive the marker
    ''' replacements in TryStamp, and an empty one skips its replacement. Value is always added to
    ''' the inserted block.
    ''' </summary>
    Friend Structure Replacement
        Friend Placeholder As String
        Friend Label As String
        Friend Kind As String
        Friend Value As String
    End Structure
End Class
