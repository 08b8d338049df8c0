' Turns one stored document into a signed XML, sends it to a stamping service through CfdiStamper
' and records the outcome. EmitirComprobante drives the run. It loads flags and replacement texts
' into fields, then calls GenerarXmlComprobante, which builds a pipe-led original string, signs it
' through FirmarCadenaOriginal and writes the XML with the same values. After stamping it stores
' the result and, for a chosen advance, applies payments and emits a second document through a new
' instance. The private fields carry state between these steps, so GenerarXmlComprobante must run
' before EmitirComprobante reads the fields it sets (TipoDocumento, TotalDocumento,
' iNumParcialidad). Binary values are stored XORed with a stream seeded by a row ID, and readers
' such as ObtenerXmlDocumento and ObtenerCertificado reverse them with the same ID.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Security
Imports System.Security.Cryptography
Imports DrataLor.Estructuras

Public NotInheritable Class EmisorComprobante
    Implements IDisposable

    ''' <summary>
    ''' Text of the last failure, read through MensajeError. It is cleared after a status-200 stamp
    ''' and set from the stamper's message or from a language lookup; some False returns, such as
    ''' those coming from GenerarXmlComprobante, leave it as it was.
    ''' </summary>
    Private msgError As String = String.Empty
    ''' <summary>
    ''' Connection for most of this instance's queries and for saving the stamping row; the
    ''' transaction check, the fiscal complement save and the advance postings go through
    ''' AppGlobals.Connection instead.
    ''' </summary>
    Private oConexion As DrataLor.clsConexion
    ''' <summary>
    ''' Set to True in EmitirComprobante when the workflow holds an earlier quotation under Poliza1
    ''' or Poliza2, and never reset. While True, both item loops in GenerarXmlComprobante append two
    ''' extra row columns to each concept description.
    ''' </summary>
    Private TimbrarPorConcepto As Boolean = False
    ''' <summary>
    ''' Built by CargarReemplazos before stamping; after Stamp succeeds, each entry edits the
    ''' returned XML text and adds its Texto to an extra block.
    ''' </summary>
    Private ListaReemplazos As List(Of ReemplazoConcepto)
    ''' <summary>
    ''' Parts of a document column split on a fixed separator; CargarReemplazos matches entry 0 to
    ''' one token and entry n to a token numbered n+1, skipping empty entries.
    ''' </summary>
    Private ListaComplements As String() = New String() {}
    ''' <summary>
    ''' Date read from the document row and written into replacement texts by CargarReemplazos as a
    ''' date-time; it must be assigned before that call runs.
    ''' </summary>
    Private dTipoCambio As Date
    ''' <summary>
    ''' Partial-payment number for type 218 documents. GenerarXmlComprobante takes it from the
    ''' selected related row or from the last recorded number plus one, writes it into the chain and
    ''' the XML, and EmitirComprobante stores it after a status-200 stamp.
    ''' </summary>
    Private iNumParcialidad As Integer = 0
    ''' <summary>
    ''' Set from the configuration row in GenerarXmlComprobante; EmitirComprobante reads it only
    ''' after that call, where it drives the type 218 update after stamping.
    ''' </summary>
    Private TipoDocumento As dcTipoObjeto
    ''' <summary>
    ''' Document total as stored, not divided by the exchange rate; it caps the advance amount
    ''' applied after stamping.
    ''' </summary>
    Private TotalDocumento As Decimal = 0
    ''' <summary>
    ''' Only LiberarRecursos sets it.
    ''' </summary>
    Private disposedValue As Boolean = False

    ''' <summary>
    ''' The given connection serves this instance's own queries; the second document emitted for an
    ''' advance gets a new instance built on AppGlobals.Connection.
    ''' </summary>
    Public Sub New(ByVal Conexion As DrataLor.clsConexion)
        Me.oConexion = Conexion
    End Sub

    ''' <summary>
    ''' Realiza el timbrado del documento
    ''' </summary>
    ''' <param name="sPAC">Clave identificador del PAC al que se envia</param>
    ''' <param name="frmPadre">Formulario de referencia</param>
    Public Function EmitirComprobante(ByVal IDDocumento As Long, ByVal blBase64 As Boolean, ByVal sPAC As String, ByVal EstadoCFD As dcEstadoDocumento, ByVal frmPadre As Form, ByVal UsarOC As Boolean, ByRef blPedirOrigen As Boolean) As Boolean
        ' Returns True when the document was already handled, or when stamping answers with status
        ' 200 and every follow-up step finishes; otherwise False. blPedirOrigen is cleared first
        ' so every early return reports False, and it turns True only on a status-200 response.
        ' The steps run in order: skip checks, cancel check, loading of fields, certificate
        ' lookup, XML and seal generation, stamping, storing, then related, partial-payment and
        ' advance updates.
        blPedirOrigen = False

        'Revisar si ya existe en el sistema
        Using dt As DataTable = oConexion.Consultar(StringDecoder.GetString(-943717507) & CStr(IDDocumento), True)
            ' An existing row ends the call with True before anything is sent, unless blBase64 is
            ' set and the row is marked as failed; then the document is stamped again.
            If dt.Rows.Count > 0 Then
                Dim dr As DataRow = dt.Rows(0)
                ' The column tested here receives 1 each time the stamping row is saved below, so
                ' a value above 1 was set elsewhere and ends the call with True without sending
                ' anything.
                If CLng(dr.Item(StringDecoder.GetString(-943718184))) > 1 Then
                    Return True
                End If
                If dt.Rows.Count > 0 And Not blBase64 Then
                    Return True
                End If
                ' Values of this column come from the save below: 1 after a status-200 response, 2
                ' after any other status. With blBase64 set, only a row holding something other
                ' than 1 goes on to stamp again.
                If CByte(dr.Item(StringDecoder.GetString(-943717442))) = 1 Then
                    Return True
                End If
            End If
        End Using

        ' A cancelled document is refused before any XML is built; the message comes from the
        ' language table with entry 39.
        If EstadoCFD = dcEstadoDocumento.Cancelado Then
            msgError = AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943717432), StringDecoder.GetString(-943717423), 39, String.Empty)
            Return False
        End If

        ' Expects the document row to exist, since Rows(0) throws on an empty result. The workflow
        ' line built from it serves only to decide TimbrarPorConcepto and is disposed right after.
        Using dtDocumento As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943717396) & CStr(IDDocumento), True)
            Dim dr As DataRow = dtDocumento.Rows(0)
            Dim clpf As New DrataLor.clsLineaFlujoTrabajo(CLng(dr.Item(StringDecoder.GetString(-943717844))), IDDocumento, CType(dr.Item(StringDecoder.GetString(-943717850)), dcTipoObjeto), AppGlobals.Connection)

            ' TimbrarPorConcepto turns True only when the earlier-quotation search succeeds and
            ' the flow is one of the two Poliza values; the non-short-circuit Or only compares two
            ' values here.
            If clpf.BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.Cotizacion, True) AndAlso (clpf.FlujoTrabajo = flFlujoTrabajo.Poliza1 Or clpf.FlujoTrabajo = flFlujoTrabajo.Poliza2) Then
                TimbrarPorConcepto = True
            End If

            clpf.Dispose()

            ' Order matters: ListaComplements and dTipoCambio are assigned before CargarReemplazos
            ' runs, because that method reads both fields to fill its tokens.
            ListaComplements = Split(CStr(dr.Item(StringDecoder.GetString(-943717840))), StringDecoder.GetString(-943717814))
            dTipoCambio = CDate(dr.Item(StringDecoder.GetString(-943717819)))
            ListaReemplazos = CargarReemplazos(CLng(dr.Item(StringDecoder.GetString(-943717296))), CLng(dr.Item(StringDecoder.GetString(-943716875))))
            dr = Nothing
        End Using

        ' Buffers and IDs filled by reference in GenerarXmlComprobante; IDFolio comes from the
        ' configuration row there.
        Dim ArchivoCertificado As Byte() = New Byte() {}
        Dim XmlComprobante As Byte() = New Byte() {}
        Dim SelloDigital As Byte() = New Byte() {}
        Dim IDCertificado As Long = 0
        Dim IDFolio As Long = 0

        ' A certificate linked to the document wins; when this query is empty IDCertificado stays
        ' 0 and GenerarXmlComprobante takes the configuration row's certificate, failing if that
        ' is also 0.
        Using dtCertificado As DataTable = oConexion.Consultar(StringDecoder.GetString(-943717793) & CStr(IDDocumento), True)
            If dtCertificado.Rows.Count > 0 Then
                IDCertificado = CLng(dtCertificado.Rows(0).Item(StringDecoder.GetString(-943717558)))
            End If
        End Using

        ' Further outputs of GenerarXmlComprobante: the related document and the advance picked in
        ' the dialogs, and the fiscal complement that is saved after a successful stamp.
        Dim IDDocumentoRelacionado As Long = 0
        Dim IDDocumentoAnticipo As Long = 0
        Dim ComplementoFiscal As clsComplementoFiscal = Nothing

        ' A False result here comes from missing data, a suppressed or cancelled dialog, or a
        ' missing certificate; nothing is sent.
        If Not GenerarXmlComprobante(IDDocumento, XmlComprobante, SelloDigital, IDCertificado, IDFolio, UsarOC, frmPadre, IDDocumentoRelacionado, IDDocumentoAnticipo, ComplementoFiscal) Then
            Return False
        End If

        ' The Using disposes the stamper on every exit, including the early return after a failed
        ' second emission; the folio type is passed as a fixed number.
        Using Timbrado As New CfdiStamper(IDCertificado, IDFolio, sPAC, frmPadre, CType(6, dcTipoFolio))
            ' Stamp returning True is not success by itself: _resultStatus is checked separately,
            ' and a non-200 status still saves the row with mark 2 and returns False with
            ' _resultMessage.
            If Timbrado.Stamp(XmlComprobante) Then
                ' Replacements edit the XML returned by the stamper, so they are not part of the
                ' original string that was signed. String.Replace changes every occurrence of its
                ' search text in one pass.
                If ListaReemplazos.Count > 0 Then
                    Dim XmlTexto As String = Encoding.UTF8.GetString(Timbrado._stampedXml)
                    Dim TextoAdicional As String = StringDecoder.GetString(-943717731)
                    For Each Reemplazo As ReemplazoConcepto In ListaReemplazos
                        If Reemplazo.Clave.Length > 0 Then
                            ' With a Clave, a fixed search text is replaced by the Clave wrapped
                            ' in two fixed texts; with a Valor, a second search text is replaced
                            ' by a fixed prefix followed by the Valor.
                            XmlTexto = XmlTexto.Replace(StringDecoder.GetString(-943717726), StringDecoder.GetString(-943718069) & Reemplazo.Clave & StringDecoder.GetString(-943717683))
                        End If
                        If Reemplazo.Valor.Length > 0 Then
                            XmlTexto = XmlTexto.Replace(StringDecoder.GetString(-943704023), StringDecoder.GetString(-943703979) & Reemplazo.Valor)
                        End If
                        ' Each Texto is wrapped in two copies of the same separator text before
                        ' being added to the extra block, which gets its own ending text after the
                        ' loop.
                        TextoAdicional = TextoAdicional & StringDecoder.GetString(-943712813) & Reemplazo.Texto & StringDecoder.GetString(-943712813)
                    Next
                    TextoAdicional &= StringDecoder.GetString(-943714978)
                    ' The block is put in front of the marker text and the marker is written again
                    ' after it, so the marker stays in the document after the insertion.
                    XmlTexto = XmlTexto.Replace(StringDecoder.GetString(-943714970), TextoAdicional & StringDecoder.GetString(-943714970))
                    ' Overwriting _stampedXml makes the copy saved below include the replacements.
                    Timbrado._stampedXml = Encoding.UTF8.GetBytes(XmlTexto)
                End If

                ' Records whether this call opened the transaction. Only then does the Catch roll
                ' back and only then is the closing statement run after the follow-up updates;
                ' when a transaction is already in progress, its owner closes it.
                Dim TransaccionIniciada As Boolean = False
                Try
                ' The row is loaded for editing under a table key that Guardar reuses; the last
                ' flags of Consultar differ from the read-only queries above.
                Using dtComprobante As DataTable = oConexion.Consultar(StringDecoder.GetString(-943714944) & CStr(IDDocumento), StringDecoder.GetString(-943714868), True, True)
                    Dim drComprobante As DataRow
                    If dtComprobante.Rows.Count = 0 Then
                        drComprobante = dtComprobante.NewRow()
                        dtComprobante.Rows.Add(drComprobante)
                        ' The new row is added to the table before ValoresPredeterminados fills
                        ' defaults, and the document ID is written after that call, so no default
                        ' can replace it.
                        oConexion.ValoresPredeterminados(dtComprobante, drComprobante)
                        drComprobante.Item(StringDecoder.GetString(-943717296)) = IDDocumento
                    Else
                        drComprobante = dtComprobante.Rows(0)
                    End If

                    ' Binary values are XORed with a stream seeded by IDDocumento;
                    ' ObtenerXmlDocumento reverses the stored XML with the same seed, so changing
                    ' the seed on one side only leaves the data unreadable.
                    drComprobante.Item(StringDecoder.GetString(-943717029)) = LicenseManager.XorWithSeededStream(ArchivoCertificado, IDDocumento)
                    drComprobante.Item(StringDecoder.GetString(-943717850)) = LicenseManager.XorWithSeededStream(SelloDigital, IDDocumento)
                    drComprobante.Item(StringDecoder.GetString(-943717558)) = IDCertificado
                    ' This 1 is the value tested by the skip check at the start of the method; it
                    ' is written on every save, whatever the stamping status.
                    drComprobante.Item(StringDecoder.GetString(-943718184)) = 1

                    ' Only status 200 counts as stamped: it sets blPedirOrigen for the caller and
                    ' opens a transaction on AppGlobals.Connection if none is running.
                    If Timbrado._resultStatus = 200 Then
                        blPedirOrigen = True
                        If Not AppGlobals.Connection.ProcesoTransaccion Then
                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
                            TransaccionIniciada = True
                        End If
                        ' The stamped XML, chain, seal, certificate number, date, UUID, version
                        ' and QR image are stored only when an original chain came back; the
                        ' success mark below is written either way.
                        If Timbrado._originalChain IsNot Nothing Then
                            drComprobante.Item(StringDecoder.GetString(-943716409)) = LicenseManager.XorWithSeededStream(Timbrado._stampedXml, IDDocumento)
                            drComprobante.Item(StringDecoder.GetString(-943714849)) = LicenseManager.XorWithSeededStream(Timbrado._originalChain, IDDocumento)
                            drComprobante.Item(StringDecoder.GetString(-943714839)) = LicenseManager.XorWithSeededStream(Timbrado._satSeal, IDDocumento)
                            ' The certificate number goes through EncodeCipherText instead of the
                            ' XOR stream, so readers need DecodeCipherText for it.
                            drComprobante.Item(StringDecoder.GetString(-943714845)) = LicenseManager.EncodeCipherText(Timbrado._satCertificateNumber)
                            drComprobante.Item(StringDecoder.GetString(-943714819)) = Timbrado._stampDate
                            drComprobante.Item(StringDecoder.GetString(-943714825)) = Timbrado._uuid
                            drComprobante.Item(StringDecoder.GetString(-943715327)) = Timbrado._tfdVersion
                            drComprobante.Item(StringDecoder.GetString(-943715301)) = LicenseManager.XorWithSeededStream(Timbrado._qrCodeImage, IDDocumento)
                        End If
                        drComprobante.Item(StringDecoder.GetString(-943717442)) = 1
                    Else
                        drComprobante.Item(StringDecoder.GetString(-943717442)) = 2
                    End If

                    ' Saves the row under the same table key it was loaded with; all later updates
                    ' run after this save.
                    oConexion.Guardar(StringDecoder.GetString(-943714868), True)
                End Using

                ' Follow-up for a status-200 stamp: link the chosen related document, store the
                ' partial-payment number, save the fiscal complement and, when an advance was
                ' chosen, apply it.
                If Timbrado._resultStatus = 200 Then
                    msgError = String.Empty

                    ' IDDocumentoRelacionado is above 0 only when a row other than the final
                    ' marker row was picked in the related-document dialog.
                    If IDDocumentoRelacionado > 0 Then
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703880) & CStr(IDDocumento) & StringDecoder.GetString(-943703865) & CStr(IDDocumentoRelacionado), False)
                    End If

                    ' TipoDocumento was set by GenerarXmlComprobante; for type 218 the
                    ' partial-payment number chosen there is written to the database.
                    If CInt(TipoDocumento) = 218 Then
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703832) & CStr(iNumParcialidad) & StringDecoder.GetString(-943703865) & CStr(IDDocumento), False)
                    End If

                    ' ComplementoFiscal now carries the relations added in the selection dialogs,
                    ' so the saved string keeps them; the query must return a row, since Rows(0)
                    ' throws otherwise.
                    Using dtFiscal As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943703817) & CStr(IDDocumento), StringDecoder.GetString(-943703264), True, True)
                        Dim drFiscal As DataRow = dtFiscal.Rows(0)
                        drFiscal.Item(StringDecoder.GetString(-943714727)) = clsComplementoFiscal.ObtenerCadena(ComplementoFiscal)
                        drFiscal = Nothing
                        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943703264), True)
                    End Using

                    ' Filled only when an advance is applied; a value above 0 triggers the second
                    ' emission and the queued send further down.
                    Dim IDNuevoDocumento As Long = 0
                    Dim ReferenciaNuevo As String = String.Empty

                    ' Applying an advance: find the advance's origin document, cap the amount,
                    ' create a new document through InsertEntityDocument that points to the UUID
                    ' just returned, post payments and charges, then emit the new document.
                    If IDDocumentoAnticipo > 0 Then
                        Dim IDDocumentoOrigen As Long = 0
                        Using dtAnticipo As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943703220) & CStr(IDDocumentoAnticipo), True)
                            Dim drAnticipo As DataRow = dtAnticipo.Rows(0)
                            IDDocumentoOrigen = CLng(drAnticipo.Item(StringDecoder.GetString(-943716875)))
                            drAnticipo = Nothing
                        End Using

                        Dim ImporteAplicado As Decimal = 0
                        ' Now is only an initial value; the server time replaces it before use,
                        ' and that single time stamps every posting below.
                        Dim FechaServidor As Date = Now
                        Dim IDEmpresa As Long = 0
                        Using dtOrigen As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943703175) & CStr(IDDocumentoOrigen), True)
                            Dim drOrigen As DataRow = dtOrigen.Rows(0)
                            ' The origin's amount column is capped at TotalDocumento: an origin
                            ' amount of 1500 against a total of 1160 applies 1160, while 800
                            ' against 1160 applies 800.
                            ImporteAplicado = CDec(drOrigen.Item(StringDecoder.GetString(-943703114)))
                            If ImporteAplicado > TotalDocumento Then
                                ImporteAplicado = TotalDocumento
                            End If
                            FechaServidor = AppGlobals.Connection.HoraServidor()
                            IDEmpresa = CLng(drOrigen.Item(StringDecoder.GetString(-943717296)))

                            Dim ImpuestosOrigen As New clsImpuestosDocumento(AppGlobals.Connection, IDDocumentoOrigen)
                            Dim ComplementoNuevo As New clsComplementoFiscal()
                            ComplementoNuevo.Configurado = True
                            ' The new document's complement is marked configured, gets fixed
                            ' payment form and method texts, and one relation to the UUID just
                            ' stamped, with IDDocumentoOrigen as its ID.
                            ComplementoNuevo.FormaPago = StringDecoder.GetString(-943703104)
                            ComplementoNuevo.MetodoPago = StringDecoder.GetString(-943703077)
                            ComplementoNuevo.AgregarRelacion(StringDecoder.GetString(-943703083), Timbrado._uuid, IDDocumentoOrigen)

                            ' ReferenciaNuevo is passed by reference and filled here; the
                            ' recursive call below passes it in the sPAC position.
                            IDNuevoDocumento = DocumentOperations.InsertEntityDocument(IDEmpresa, CLng(drOrigen.Item(StringDecoder.GetString(-943716875))), IDDocumentoOrigen, CStr(drOrigen.Item(StringDecoder.GetString(-943715989))), CLng(drOrigen.Item(StringDecoder.GetString(-943703060))), CDec(drOrigen.Item(StringDecoder.GetString(-943717442))), ImporteAplicado, ImpuestosOrigen, CLng(drOrigen.Item(StringDecoder.GetString(-943703066))), LicenseManager.CurrentUser.IndicePersonal(IDEmpresa), IDDocumento, IDDocumentoOrigen, ComplementoNuevo, ReferenciaNuevo)
                            drOrigen = Nothing
                        End Using

                        ' The same three statements run first for the origin and then for the
                        ' stamped document; the first carries the applied amount and the server
                        ' time formatted by FechaHoraMySQL.
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703056) & CStr(ImporteAplicado) & StringDecoder.GetString(-943703531) & AppGlobals.Functions.FechaHoraMySQL(FechaServidor, True) & StringDecoder.GetString(-943703865) & CStr(IDDocumentoOrigen) & StringDecoder.GetString(-943703518), False)
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703501) & CStr(IDDocumentoOrigen) & StringDecoder.GetString(-943703518), False)
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703364) & CStr(IDDocumentoOrigen) & StringDecoder.GetString(-943703518), False)

                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703056) & CStr(ImporteAplicado) & StringDecoder.GetString(-943703531) & AppGlobals.Functions.FechaHoraMySQL(FechaServidor, True) & StringDecoder.GetString(-943703865) & CStr(IDDocumento) & StringDecoder.GetString(-943703518), False)
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703501) & CStr(IDDocumento) & StringDecoder.GetString(-943703518), False)
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703364) & CStr(IDDocumento) & StringDecoder.GetString(-943703518), False)

                        Dim ImporteRestante As Decimal = ImporteAplicado
                        ' With no matching charges, the whole amount is paid against the stamped
                        ' document and nothing remains. Otherwise it is spread over the charges in
                        ' query order, each capped at what is left: 1000 over charges of 600 and
                        ' 700 pays 600, then 400, leaving 0.
                        Using dtCargos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943703308) & CStr(IDDocumento) & StringDecoder.GetString(-943708889) & CStr(208) & StringDecoder.GetString(-943708855), True)
                            If dtCargos.Rows.Count = 0 Then
                                ' Payment and charge are recorded in both directions between the
                                ' origin and the stamped document, as invoice against advance, at
                                ' the full applied amount.
                                AppGlobals.Connection.AgregarPago(IDDocumentoOrigen, IDDocumento, dcTipoObjeto.Factura, ImporteAplicado, FechaServidor, dcTipoObjeto.AnticipoCliente, FechaServidor, IDEmpresa, False)
                                AppGlobals.Connection.AgregarCargo(IDDocumento, IDDocumentoOrigen, dcTipoObjeto.AnticipoCliente, ImporteAplicado, FechaServidor, dcTipoObjeto.Factura, FechaServidor, IDEmpresa, False)
                                ImporteRestante = 0
                            Else
                                For Each drCargo As DataRow In dtCargos.Rows
                                    Dim IDCargo As Long = CLng(drCargo.Item(StringDecoder.GetString(-943717056)))
                                    Dim TipoCargo As dcTipoObjeto = CType(drCargo.Item(StringDecoder.GetString(-943717850)), dcTipoObjeto)
                                    Dim ImporteCargo As Decimal = CDec(drCargo.Item(StringDecoder.GetString(-943715327)))
                                    If ImporteCargo > ImporteRestante Then
                                        ImporteCargo = ImporteRestante
                                    End If
                                    ' Each charge gets a payment from the origin and a matching
                                    ' charge back at ImporteCargo, then the same three statements
                                    ' used above with the capped amount.
                                    AppGlobals.Connection.AgregarPago(IDDocumentoOrigen, IDCargo, TipoCargo, ImporteCargo, FechaServidor, dcTipoObjeto.AnticipoCliente, FechaServidor, IDEmpresa, False)
                                    AppGlobals.Connection.AgregarCargo(IDCargo, IDDocumentoOrigen, dcTipoObjeto.AnticipoCliente, ImporteCargo, FechaServidor, TipoCargo, FechaServidor, IDEmpresa, False)
                                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703056) & CStr(ImporteCargo) & StringDecoder.GetString(-943703865) & CStr(IDCargo) & StringDecoder.GetString(-943703518), False)
                                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703501) & CStr(IDCargo) & StringDecoder.GetString(-943703518), False)
                                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703364) & CStr(IDCargo) & StringDecoder.GetString(-943703518), False)
                                    ImporteRestante -= ImporteCargo
                                    ' The loop stops once 0.1 or less remains, so a leftover of,
                                    ' for example, 0.05 is not spread onto a further charge.
                                    If ImporteRestante <= 0.1 Then
                                        Exit For
                                    End If
                                Next
                            End If
                        End Using

                        ' This test matches the one that ends the loop above, so a remainder of
                        ' 0.1 or less marks the advance. The branch without charges applies the
                        ' whole amount and leaves nothing remaining.
                        If ImporteRestante <= 0.1 Then
                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708838) & CStr(IDDocumentoAnticipo), False)
                        End If

                        ' Releases the trackers registered under a fixed name once the advance
                        ' postings are done.
                        AppGlobals.DisposeTrackersNamed(StringDecoder.GetString(-943708812))
                    End If

                    ' Closes the transaction this call opened and clears the flag, so an exception
                    ' during the second emission below does not reach the ROLLBACK after the
                    ' commit.
                    If TransaccionIniciada Then
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False)
                        TransaccionIniciada = False
                    End If

                    If IDNuevoDocumento > 0 Then
                        ' The second document is emitted with blBase64 True and the Aplicado
                        ' state. If that fails, a message is shown and False is returned, although
                        ' the first document is already stamped and saved.
                        Using EmisorNuevo As New EmisorComprobante(AppGlobals.Connection)
                            If Not EmisorNuevo.EmitirComprobante(IDNuevoDocumento, True, ReferenciaNuevo, dcEstadoDocumento.Aplicado, frmPadre, UsarOC, False) Then
                                MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 20) & StringDecoder.GetString(-943712813) & EmisorNuevo.MensajeError, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                Return False
                            End If
                        End Using

                        ' The new document is queued for sending only after its own emission
                        ' succeeded.
                        Dim Envio As New DocumentSender()
                        Envio.QueueSend(IDNuevoDocumento, dcTipoObjeto.AplicacionAnticipoCliente, False, False, 0, Nothing)
                    End If

                    Return True
                End If
                Catch ex As Exception When TransaccionIniciada
                    AppGlobals.Connection.Ejecutar("ROLLBACK", False)
                    Throw
                End Try

                ' Reached when Stamp returned True but the status was not 200; the row was already
                ' saved with mark 2.
                msgError = Timbrado._resultMessage
                Return False
            End If

            ' Reached when Stamp returned False; no row is saved on this path.
            msgError = Timbrado._resultMessage
            Return False
        End Using
    End Function

    ''' <summary>
    ''' Devuelve el certificado guardado
    ''' </summary>
    Private Function ObtenerCertificado(ByVal IDCertificado As Long) As Byte()
        ' An ID of 0 gives an empty array without a query. Otherwise the stored bytes are reversed
        ' with IDCertificado as seed, the same seed FirmarCadenaOriginal uses for the key
        ' material, and the certificate row is expected to exist.
        If IDCertificado = 0 Then Return New Byte() {}
        Using dt As DataTable = oConexion.Consultar(StringDecoder.GetString(-943717564) & CStr(IDCertificado), True)
            Dim dr As DataRow = dt.Rows(0)
            Return LicenseManager.XorWithSeededStreamReversed(CType(dr.Item(StringDecoder.GetString(-943717029)), Byte()), IDCertificado)
        End Using
    End Function

    ''' <summary>
    ''' Realiza la firma de la cadena original
    ''' </summary>
    ''' <param name="Cadena">Cadena de la cual sacar el sello</param>
    ''' <param name="IDCertificado">Certificado con el que se firma</param>
    ''' <param name="SelloDigital">Sello resultante codificado en base64</param>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)>
    Public Sub FirmarCadenaOriginal(ByVal Cadena As Byte(), ByVal IDCertificado As Long, ByRef SelloDigital As Byte())
        ' Reads key, key file, signature type and password from the certificate row, each reversed
        ' with IDCertificado as seed; the password also passes through DecodeCipherText. Type 1
        ' signs in process, type 2 runs an external program, and any other value leaves
        ' SelloDigital as passed in. Both paths return the signature as base64 text in UTF-8
        ' bytes.
        Dim PassLlavePrivada As String
        Dim LlavePrivada As Byte() = New Byte() {}
        Dim ArchivoLlave As Byte() = New Byte() {}
        Dim TipoFirma As Byte = 0

        Using dt As DataTable = oConexion.Consultar(StringDecoder.GetString(-943704579) & CStr(IDCertificado), True)
            Dim dr As DataRow = dt.Rows(0)
            LlavePrivada = LicenseManager.XorWithSeededStreamReversed(CType(dr.Item(StringDecoder.GetString(-943716409)), Byte()), IDCertificado)
            ArchivoLlave = LicenseManager.XorWithSeededStreamReversed(CType(dr.Item(StringDecoder.GetString(-943714839)), Byte()), IDCertificado)
            TipoFirma = CByte(dr.Item(StringDecoder.GetString(-943714845)))
            PassLlavePrivada = LicenseManager.DecodeCipherText(Encoding.Default.GetString(LicenseManager.XorWithSeededStreamReversed(CType(dr.Item(StringDecoder.GetString(-943717850)), Byte()), IDCertificado)))
            dr = Nothing
        End Using

        If TipoFirma = 1 Then
            ' The password is copied into a SecureString one character at a time because
            ' DecodeEncryptedPrivateKeyInfo takes it in that form.
            Dim strpass As New SecureString()
            For Each chr As String In PassLlavePrivada
                strpass.AppendChar(CChar(chr))
            Next

            Dim rsa As RSACryptoServiceProvider = DrataLor.clsSSLKey.DecodeEncryptedPrivateKeyInfo(LlavePrivada, strpass)
            ' SignData hashes the chain with SHA-256 and signs the hash with the RSA key; with
            ' RSACryptoServiceProvider this is a PKCS#1 v1.5 signature, then encoded as base64.
            Dim bSignedBin As Byte() = rsa.SignData(Cadena, New SHA256CryptoServiceProvider())
            Dim strSignature As String = Convert.ToBase64String(bSignedBin)

            ' Replaces the variable's value with spaces of the same length once the key has been
            ' used.
            PassLlavePrivada = Space(PassLlavePrivada.Length)

            SelloDigital = Encoding.UTF8.GetBytes(strSignature)
        End If

        If TipoFirma = 2 Then
            ' GetTempFileName creates each file, so the output file exists even if the program
            ' writes nothing; the chain and the key file go into the other two before the program
            ' starts.
            Dim ArchivoSalida As String = My.Computer.FileSystem.GetTempFileName()
            Dim ArchivoCadena As String = My.Computer.FileSystem.GetTempFileName()
            Dim ArchivoLlaveTmp As String = My.Computer.FileSystem.GetTempFileName()

            File.WriteAllBytes(ArchivoCadena, Cadena)
            File.WriteAllBytes(ArchivoLlaveTmp, ArchivoLlave)

            Dim Proceso As New Process()
            Try
            With Proceso.StartInfo
                .FileName = AppGlobals.UserMessageText & StringDecoder.GetString(-943705053)
                ' The argument string names output file, key file and chain file in that order;
                ' its last piece is the same text that the next line then replaces everywhere in
                ' the string.
                .Arguments = StringDecoder.GetString(-943708781) & ArchivoSalida & StringDecoder.GetString(-943704995) & ArchivoLlaveTmp & StringDecoder.GetString(-943704979) & ArchivoCadena & StringDecoder.GetString(-943715399)
                .Arguments = .Arguments.Replace(StringDecoder.GetString(-943715399), StringDecoder.GetString(-943704985))
                ' Both streams are redirected and read asynchronously below, so the program does
                ' not stall on a full pipe while this method waits.
                .RedirectStandardError = True
                .RedirectStandardOutput = True
                .StandardOutputEncoding = Encoding.UTF8
                .CreateNoWindow = True
                .UseShellExecute = False
            End With
            ' BeginOutputReadLine and BeginErrorReadLine need a started process with redirected
            ' streams, so they follow Start.
            Proceso.Start()
            Proceso.BeginOutputReadLine()
            Proceso.BeginErrorReadLine()
            ' Waits by polling HasExited until the program ends, then reads its output file.
            Do
            Loop Until Proceso.HasExited

            ' An empty output file yields an empty base64 text, so a program that writes nothing
            ' produces an empty seal rather than an exception.
            Dim strSignature As String = Convert.ToBase64String(File.ReadAllBytes(ArchivoSalida))
            SelloDigital = Encoding.UTF8.GetBytes(strSignature)
            Finally
            ' Runs after success or an exception in signing: each temporary file is overwritten
            ' with 1001 zero bytes, since New Byte(1000) has upper bound 1000, and then deleted.
            Proceso.Dispose()

            Dim Vacio As Byte() = New Byte(1000) {}
            File.WriteAllBytes(ArchivoSalida, Vacio)
            Kill(ArchivoSalida)
            File.WriteAllBytes(ArchivoCadena, Vacio)
            Kill(ArchivoCadena)
            File.WriteAllBytes(ArchivoLlaveTmp, Vacio)
            Kill(ArchivoLlaveTmp)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Genera la cadena original, el sello y el XML del comprobante
    ''' </summary>
    Private Function GenerarXmlComprobante(ByVal IDDocumento As Long, ByRef XmlComprobante As Byte(), ByRef SelloDigital As Byte(), ByRef IDCertificado As Long, ByRef IDFolio As Long, ByVal SinDialogos As Boolean, ByVal frmPadre As Form, ByRef IDDocumentoRelacionado As Long, ByRef IDDocumentoAnticipo As Long, ByRef ComplementoFiscal As clsComplementoFiscal) As Boolean
        ' Reads the configuration row, resolves company, branch and client, formats amounts, asks
        ' for an advance or related document when candidates exist, then builds the original
        ' string, signs it and writes the XML with the same values in the same order. Returns
        ' False without a message when the configuration row or certificate is missing, when
        ' SinDialogos is set and a dialog would be needed, or on cancel; missing company or client
        ' data shows a message first.
        Dim Empresa As celEmpresa = Nothing
        Dim EmpresaExpedicion As celEmpresa = Nothing
        Dim Cliente As celCliente = Nothing
        Dim TipoComprobante As String = String.Empty
        Dim BaseImpuesto As String = String.Empty
        Dim Descuento As String = String.Empty
        Dim MontoPago As Decimal = 0
        Dim DescripcionConcepto As String = String.Empty
        Dim TipoCambioTexto As String = String.Empty
        Dim TipoCambioDR As String = String.Empty
        Dim Moneda As String = String.Empty
        Dim MonedaDR As String = String.Empty
        Dim CondicionesPago As String = String.Empty
        Dim SubTipo As dcSubTipoObjeto = dcSubTipoObjeto.DocumentoNormal
        Dim IDSucursalExpedicion As Long = 0
        Dim ImportesNetos As Boolean = False
        Dim MostrarTodasPartidas As Boolean = False
        Dim ComplementoINE As clsComplementoINE = Nothing
        Dim ComplementoImpLocal As clsComplementoImpLocal = Nothing
        Dim ComplementoRetencion As clsComplementoRetencionIVA6 = Nothing
        Dim ComplementoAbierto As Boolean = False
        Dim ResidenciaFiscal As String = String.Empty
        Dim NumOperacion As String = String.Empty
        Dim LugarExpedicion As String = String.Empty
        Dim NumRegIdTrib As String = String.Empty
        Dim IDCliente As Long = 0
        Dim FolioSeleccionado As Boolean = False
        Dim IDDocumentoPagado As Long = 0
        ' The document's tax set, read once and used for the chain, for the single-concept case
        ' and for the XML.
        Dim Impuestos As New clsImpuestosDocumento(AppGlobals.Connection, IDDocumento)

        Dim TipoCambio As Decimal
        Dim DescuentoGlobal As Decimal
        Dim IDEmpresa As Long
        Dim Fecha As String
        Dim Serie As String
        Dim Folio As String
        Dim SubTotal As String
        Dim Total As String
        Dim RFCReceptor As String
        Dim NoCertificado As String

        ' Header values are copied out of this row inside the Using, so nothing later depends on
        ' the row.
        Using dtConfig As DataTable = oConexion.Consultar(StringDecoder.GetString(-943708739) & CStr(IDDocumento), True)
            If dtConfig.Rows.Count = 0 Then
                Return False
            End If

            Dim drConfig As DataRow = dtConfig.Rows(0)
            ' Sets the shared field, not a local; EmitirComprobante reads it after this method
            ' returns.
            TipoDocumento = CType(drConfig.Item(StringDecoder.GetString(-943717850)), dcTipoObjeto)
            IDDocumentoPagado = CLng(drConfig.Item(StringDecoder.GetString(-943714588)))

            'verificar si el documento tiene relacionado un complemento diferente al estandar
            ComplementoFiscal = clsComplementoFiscal.ObtenerObjeto(CStr(drConfig.Item(StringDecoder.GetString(-943714727))))

            ' An empty use code is replaced by a fixed default, so the receiver's use field is
            ' never written empty.
            If ComplementoFiscal.UsoCFDI Is Nothing OrElse ComplementoFiscal.UsoCFDI.Length = 0 Then
                ComplementoFiscal.UsoCFDI = StringDecoder.GetString(-943708610)
            End If

            ' The complement column names several complement kinds in one string; INE, local taxes
            ' and clsComplementoRetencionIVA6 are each parsed only when present, and the rest of
            ' the method writes a section only for the ones that are not Nothing.
            If Not drConfig.IsNull(StringDecoder.GetString(-943714704)) AndAlso CStr(drConfig.Item(StringDecoder.GetString(-943714704))).Length > 0 Then
                Dim oTipoComplemento As clsTipoComplemento = clsTipoComplemento.ObtenerObjeto(CStr(drConfig.Item(StringDecoder.GetString(-943714704))))
                If oTipoComplemento IsNot Nothing AndAlso oTipoComplemento.ExisteTipoComplemento(dcTipoComplemento.INE) Then
                    ComplementoINE = clsComplementoINE.ObtenerObjeto(oTipoComplemento.ObtenerCadenaComplemento(dcTipoComplemento.INE))
                End If
                If oTipoComplemento IsNot Nothing AndAlso oTipoComplemento.ExisteTipoComplemento(dcTipoComplemento.ImpLocal) Then
                    ComplementoImpLocal = clsComplementoImpLocal.ObtenerObjeto(oTipoComplemento.ObtenerCadenaComplemento(dcTipoComplemento.ImpLocal))
                End If
                If oTipoComplemento IsNot Nothing AndAlso oTipoComplemento.ExisteTipoComplemento(dcTipoComplemento.RetencionIVA6) Then
                    ComplementoRetencion = clsComplementoRetencionIVA6.ObtenerObjeto(oTipoComplemento.ObtenerCadenaComplemento(dcTipoComplemento.RetencionIVA6))
                End If
            End If

            ' Nullable column; MostrarTodasPartidas stays False when it is null.
            If Not drConfig.IsNull(StringDecoder.GetString(-943714664)) Then
                MostrarTodasPartidas = CByte(drConfig.Item(StringDecoder.GetString(-943714664))) = 1
            End If
            ImportesNetos = CByte(drConfig.Item(StringDecoder.GetString(-943714613))) = 1
            SubTipo = CType(drConfig.Item(StringDecoder.GetString(-943714562)), dcSubTipoObjeto)
            TipoCambio = CDec(drConfig.Item(StringDecoder.GetString(-943708600)))
            If Not drConfig.IsNull(StringDecoder.GetString(-943708591)) Then
                DescuentoGlobal = CDec(drConfig.Item(StringDecoder.GetString(-943708591)))
            End If
            If Not drConfig.IsNull(StringDecoder.GetString(-943716088)) Then
                DescripcionConcepto = CStr(drConfig.Item(StringDecoder.GetString(-943716088)))
            End If
            IDFolio = CLng(drConfig.Item(StringDecoder.GetString(-943716071)))
            ' A certificate found by EmitirComprobante takes priority; only when it passed 0 is
            ' the configuration row's certificate used, and 0 there ends the run with False.
            If IDCertificado = 0 Then
                IDCertificado = CLng(drConfig.Item(StringDecoder.GetString(-943716053)))
            End If
            If IDCertificado = 0 Then
                Return False
            End If

            IDEmpresa = CLng(drConfig.Item(StringDecoder.GetString(-943717296)))
            IDCliente = CLng(drConfig.Item(StringDecoder.GetString(-943716875)))
            NumOperacion = CStr(drConfig.Item(StringDecoder.GetString(-943708551)))
            IDSucursalExpedicion = CLng(drConfig.Item(StringDecoder.GetString(-943714619)))

            ' These calls fill Empresa, EmpresaExpedicion and Cliente by reference; the first
            ' company is the issuer and the second the branch given by IDSucursalExpedicion.
            AppGlobals.Variables.MostrarDatosEmpresa(oConexion, Empresa, IDEmpresa, True)
            AppGlobals.Variables.MostrarDatosEmpresa(oConexion, EmpresaExpedicion, IDSucursalExpedicion)
            AppGlobals.Variables.MostrarDatosCliente(oConexion, Cliente, IDCliente, True, IDEmpresa, 0)

            ' Place of issue is the issuer's postal code unless a branch is set, in which case the
            ' branch's code is used.
            If IDSucursalExpedicion = 0 Then
                LugarExpedicion = Empresa.CodigoPostal
            Else
                LugarExpedicion = EmpresaExpedicion.CodigoPostal
            End If

            ' Client-specific decimal settings replace the company's for this run; purchase cost
            ' and purchase amount decimals take the client's sale values, so every amount below is
            ' rounded with the client's counts.
            If Cliente.DecimalIndependiente = 1 Then
                Empresa.DecimalPreciosVenta = Cliente.DecimalPreciosVenta
                Empresa.DecimalCostosCompra = Cliente.DecimalPreciosVenta
                Empresa.DecimalImportesVenta = Cliente.DecimalImportesVenta
                Empresa.DecimalImportesCompra = Cliente.DecimalImportesVenta
                Empresa.DecimalCantidades = Cliente.DecimalCantidades
            End If

            ' The date text joins two formats of the same date column with a fixed separator.
            Fecha = Format(CDate(drConfig.Item(StringDecoder.GetString(-943717819))), StringDecoder.GetString(-943716045)) & StringDecoder.GetString(-943716030) & Format(CDate(drConfig.Item(StringDecoder.GetString(-943717819))), StringDecoder.GetString(-943716006))
            Serie = CStr(drConfig.Item(StringDecoder.GetString(-943715989)))
            Folio = CStr(drConfig.Item(StringDecoder.GetString(-943715995)))

            ' The receipt type is picked by document type code; types outside the three groups
            ' leave TipoComprobante empty, and the chain and XML then carry an empty value.
            Select Case CInt(TipoDocumento)
                Case 204, 207, 220
                    TipoComprobante = StringDecoder.GetString(-943708557)
                Case 205, 206, 221
                    TipoComprobante = StringDecoder.GetString(-943717009)
                Case 218
                    TipoComprobante = StringDecoder.GetString(-943708533)
            End Select

            ' Stored amounts are divided by TipoCambio to express them in the document currency: a
            ' stored 11600 with TipoCambio 20 and 2 decimals gives 580.00, after which a fixed
            ' text is removed from the formatted result. These types also get BaseImpuesto with 6
            ' decimals for the single-concept taxes.
            Select Case CInt(TipoDocumento)
                Case 206, 308, 220, 221
                    SubTotal = AppGlobals.Functions.Formato(CDec(drConfig.Item(StringDecoder.GetString(-943714825))) / TipoCambio, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                    Total = AppGlobals.Functions.Formato(CDec(drConfig.Item(StringDecoder.GetString(-943715327))) / TipoCambio, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                    BaseImpuesto = AppGlobals.Functions.Formato(CDec(drConfig.Item(StringDecoder.GetString(-943714825))) / TipoCambio, tvTipoCampo.Moneda, 6, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                    If Not drConfig.IsNull(StringDecoder.GetString(-943708541)) Then
                        CondicionesPago = CStr(drConfig.Item(StringDecoder.GetString(-943708541)))
                    End If
                    MontoPago = 0
                ' Type 218 uses fixed texts for subtotal and total; its real amount goes to
                ' MontoPago and appears only in the payment section.
                Case 218
                    SubTotal = StringDecoder.GetString(-943711661)
                    Total = StringDecoder.GetString(-943711661)
                    MontoPago = CDec(drConfig.Item(StringDecoder.GetString(-943715327)))
                Case Else
                    ' Without net amounts the subtotal is gross, subtotal plus discount, and the
                    ' discount is written separately: 900 and 100 with TipoCambio 1 give SubTotal
                    ' 1000.00 and Descuento 100.00. With net amounts Descuento stays empty and,
                    ' being optional, is left out.
                    If Not ImportesNetos Then
                        SubTotal = AppGlobals.Functions.Formato((CDec(drConfig.Item(StringDecoder.GetString(-943714825))) + CDec(drConfig.Item(StringDecoder.GetString(-943716328)))) / TipoCambio, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                        Descuento = AppGlobals.Functions.Formato(CDec(drConfig.Item(StringDecoder.GetString(-943716328))) / TipoCambio, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                    Else
                        SubTotal = AppGlobals.Functions.Formato(CDec(drConfig.Item(StringDecoder.GetString(-943714825))) / TipoCambio, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                    End If
                    Total = AppGlobals.Functions.Formato(CDec(drConfig.Item(StringDecoder.GetString(-943715327))) / TipoCambio, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                    If Not drConfig.IsNull(StringDecoder.GetString(-943708541)) Then
                        CondicionesPago = CStr(drConfig.Item(StringDecoder.GetString(-943708541)))
                    End If
                    MontoPago = 0
            End Select

            ' Kept unconverted because EmitirComprobante compares it with stored amounts when
            ' capping the advance.
            TotalDocumento = CDec(drConfig.Item(StringDecoder.GetString(-943715327)))

            ' Without a currency column the default currency text is used and TipoCambioTexto
            ' stays empty; with one, the rate is formatted with 4 decimals.
            If Not drConfig.IsNull(StringDecoder.GetString(-943708521)) Then
                Moneda = CStr(drConfig.Item(StringDecoder.GetString(-943708521)))
                TipoCambioTexto = AppGlobals.Functions.Formato(TipoCambio, tvTipoCampo.Moneda, 4, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
            Else
                Moneda = StringDecoder.GetString(-943708507)
            End If

            ' The paid document's currency follows the same pattern; its rate is taken from the
            ' complement only when that rate is above 1.
            If Not drConfig.IsNull(StringDecoder.GetString(-943708481)) Then
                MonedaDR = CStr(drConfig.Item(StringDecoder.GetString(-943708481)))
                If ComplementoFiscal.TipoCambioDR > 1D Then
                    TipoCambioDR = AppGlobals.Functions.Formato(ComplementoFiscal.TipoCambioDR, tvTipoCampo.Moneda, 6, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                Else
                    TipoCambioDR = AppGlobals.Functions.Formato(TipoCambioDR, tvTipoCampo.Moneda, 6, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                End If
            Else
                MonedaDR = StringDecoder.GetString(-943708507)
            End If

            ' The stored receiver tax ID is decoded and two fixed texts are removed. When the
            ' result is empty the client's ID is used and written back, encoded, to the document,
            ' so this method can change the database even if it later returns False.
            RFCReceptor = LicenseManager.DecodeCipherText(CStr(drConfig.Item(StringDecoder.GetString(-943716319)))).Replace(StringDecoder.GetString(-943718069), String.Empty).Replace(StringDecoder.GetString(-943718328), String.Empty)
            If RFCReceptor.Length = 0 Then
                RFCReceptor = Cliente.RFC
                oConexion.Ejecutar(StringDecoder.GetString(-943716293) & LicenseManager.EncodeCipherText(RFCReceptor) & StringDecoder.GetString(-943716263) & CStr(IDDocumento), False)
            End If

            NoCertificado = CStr(drConfig.Item(StringDecoder.GetString(-943704387)))

            ' A client whose residence code equals a fixed code gets empty residence and foreign
            ' tax ID; both fields are optional, so they are then left out of the chain and the
            ' XML.
            If Cliente.CodigoResidenciaFiscal = StringDecoder.GetString(-943708468) Then
                ResidenciaFiscal = String.Empty
                NumRegIdTrib = String.Empty
            Else
                ResidenciaFiscal = Cliente.CodigoResidenciaFiscal
                NumRegIdTrib = Cliente.IDTributario
            End If

            drConfig = Nothing
        End Using

        'seleccion del anticipo que se aplica al documento
        If CInt(TipoDocumento) = 204 Then
            Using dtAnticipos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943708474) & CStr(IDCliente) & StringDecoder.GetString(-943709721) & CStr(220) & StringDecoder.GetString(-943710197), True)
                If dtAnticipos.Rows.Count > 0 Then
                    ' With SinDialogos set the run ends with False as soon as there is anything to
                    ' choose, since the choice needs the dialog.
                    If SinDialogos Then
                        Return False
                    End If

                    Using frmFolios As New Fenleza.frmSeleccionFolio()
                        frmFolios.GetFolioGrid().RowCount = dtAnticipos.Rows.Count + 1
                        frmFolios.GetFolioGrid().Columns(StringDecoder.GetString(-943711212)).HeaderText = StringDecoder.GetString(-943710164)
                        frmFolios.GetAdvanceLabel().Show()

                        Dim Fila As Integer = 0
                        For Each drAnticipo As DataRow In dtAnticipos.Rows
                            With frmFolios.GetFolioGrid().Rows(Fila).Cells
                                .Item(StringDecoder.GetString(-943705958)).Value = CStr(drAnticipo.Item(StringDecoder.GetString(-943715989))) & CStr(drAnticipo.Item(StringDecoder.GetString(-943715995)))
                                .Item(StringDecoder.GetString(-943705958)).Tag = CLng(drAnticipo.Item(StringDecoder.GetString(-943710152)))
                                .Item(StringDecoder.GetString(-943710118)).Value = CStr(drAnticipo.Item(StringDecoder.GetString(-943710118)))
                                .Item(StringDecoder.GetString(-943710118)).Tag = CLng(drAnticipo.Item(StringDecoder.GetString(-943710099)))
                                .Item(StringDecoder.GetString(-943711212)).Value = Format(CDec(drAnticipo.Item(StringDecoder.GetString(-943703114))), StringDecoder.GetString(-943710070))
                                .Item(StringDecoder.GetString(-943711212)).Tag = CLng(drAnticipo.Item(StringDecoder.GetString(-943717056)))
                            End With
                            frmFolios.GetFolioGrid().Rows(Fila).Tag = CStr(drAnticipo.Item(StringDecoder.GetString(-943715459)))
                            Fila += 1
                        Next

                        With frmFolios.GetFolioGrid().Rows(Fila).Cells
                            .Item(StringDecoder.GetString(-943705958)).Value = StringDecoder.GetString(-943710075)
                            .Item(StringDecoder.GetString(-943710118)).Value = StringDecoder.GetString(-943710075)
                            .Item(StringDecoder.GetString(-943710118)).Tag = 0
                            .Item(StringDecoder.GetString(-943711212)).Value = String.Empty
                            .Item(StringDecoder.GetString(-943711212)).Tag = 0
                            frmFolios.GetFolioGrid().Rows(Fila).Tag = StringDecoder.GetString(-943710059)
                        End With

                        frmFolios.GetFolioGrid().Columns(StringDecoder.GetString(-943710118)).Visible = False
                        frmFolios.ShowDialog(frmPadre)

                        ' Cancelling ends the run; picking the final row continues with no
                        ' advance.
                        If frmFolios.DialogResult = DialogResult.Cancel Then
                            Return False
                        End If

                        ' A real selection adds a relation of a fixed type to ComplementoFiscal
                        ' and sets IDDocumentoAnticipo from the amount column's tag, which
                        ' EmitirComprobante uses to apply the advance after stamping.
                        If CStr(frmFolios.GetFolioGrid().SelectedRows(0).Tag) <> StringDecoder.GetString(-943710059) Then
                            With frmFolios.GetFolioGrid().SelectedRows(0).Cells
                                ComplementoFiscal.AgregarRelacion(StringDecoder.GetString(-943703083), CStr(frmFolios.GetFolioGrid().SelectedRows(0).Tag), CLng(.Item(StringDecoder.GetString(-943705958)).Tag))
                                IDDocumentoAnticipo = CLng(.Item(StringDecoder.GetString(-943711212)).Tag)
                            End With
                        End If
                    End Using
                End If
            End Using
        End If

        'seleccion del documento relacionado
        If IDDocumentoAnticipo = 0 Then
            Select Case CInt(TipoDocumento)
                Case 204, 205, 206, 218
                    Using dtRelacionados As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943710043) & CStr(IDCliente) & StringDecoder.GetString(-943709721) & CStr(CInt(TipoDocumento)) & StringDecoder.GetString(-943709234), True)
                        If dtRelacionados.Rows.Count > 0 Then
                            If SinDialogos Then
                                Return False
                            End If

                            Using frmFolios As New Fenleza.frmSeleccionFolio()
                                frmFolios.GetFolioGrid().RowCount = dtRelacionados.Rows.Count + 1
                                frmFolios.GetMessageLabel().Show()

                                Dim Fila As Integer = 0
                                For Each drRelacionado As DataRow In dtRelacionados.Rows
                                    With frmFolios.GetFolioGrid().Rows(Fila).Cells
                                        .Item(StringDecoder.GetString(-943705958)).Value = CStr(drRelacionado.Item(StringDecoder.GetString(-943715989))) & CStr(drRelacionado.Item(StringDecoder.GetString(-943715995)))
                                        .Item(StringDecoder.GetString(-943705958)).Tag = CLng(drRelacionado.Item(StringDecoder.GetString(-943710152)))
                                        .Item(StringDecoder.GetString(-943710118)).Value = CStr(drRelacionado.Item(StringDecoder.GetString(-943710118)))
                                        .Item(StringDecoder.GetString(-943710118)).Tag = CLng(drRelacionado.Item(StringDecoder.GetString(-943710099)))
                                        .Item(StringDecoder.GetString(-943711212)).Value = Format(CDec(drRelacionado.Item(StringDecoder.GetString(-943715327))), StringDecoder.GetString(-943710070))
                                        .Item(StringDecoder.GetString(-943711212)).Tag = CLng(drRelacionado.Item(StringDecoder.GetString(-943717056)))
                                    End With
                                    frmFolios.GetFolioGrid().Rows(Fila).Tag = CStr(drRelacionado.Item(StringDecoder.GetString(-943715459)))
                                    Fila += 1
                                Next

                                With frmFolios.GetFolioGrid().Rows(Fila).Cells
                                    .Item(StringDecoder.GetString(-943705958)).Value = StringDecoder.GetString(-943710075)
                                    .Item(StringDecoder.GetString(-943710118)).Value = StringDecoder.GetString(-943710075)
                                    .Item(StringDecoder.GetString(-943710118)).Tag = 0
                                    .Item(StringDecoder.GetString(-943711212)).Value = String.Empty
                                    .Item(StringDecoder.GetString(-943711212)).Tag = 0
                                    frmFolios.GetFolioGrid().Rows(Fila).Tag = StringDecoder.GetString(-943710059)
                                End With

                                If CInt(TipoDocumento) <> 218 Then
                                    frmFolios.GetFolioGrid().Columns(StringDecoder.GetString(-943710118)).Visible = False
                                End If

                                frmFolios.ShowDialog(frmPadre)

                                If frmFolios.DialogResult = DialogResult.Cancel Then
                                    Return False
                                End If

                                If CStr(frmFolios.GetFolioGrid().SelectedRows(0).Tag) <> StringDecoder.GetString(-943710059) Then
                                    FolioSeleccionado = True
                                    With frmFolios.GetFolioGrid().SelectedRows(0).Cells
                                        ComplementoFiscal.AgregarRelacion(StringDecoder.GetString(-943709213), CStr(frmFolios.GetFolioGrid().SelectedRows(0).Tag), CLng(.Item(StringDecoder.GetString(-943705958)).Tag))
                                        IDDocumentoRelacionado = CLng(.Item(StringDecoder.GetString(-943711212)).Tag)
                                        ' And and AndAlso share one precedence level and bind left
                                        ' to right, so the number is taken from the grid only for
                                        ' type 218 without a paid-document list, and only when the
                                        ' selected row's tag equals IDDocumentoPagado.
                                        If CInt(TipoDocumento) = 218 And Not ComplementoFiscal.TienePagados AndAlso CLng(.Item(StringDecoder.GetString(-943710118)).Tag) = IDDocumentoPagado Then
                                            iNumParcialidad = CInt(.Item(StringDecoder.GetString(-943710118)).Value)
                                        End If
                                    End With
                                End If
                            End Using
                        End If
                    End Using
            End Select
        End If

        'numero de parcialidad del pago
        If CInt(TipoDocumento) = 218 AndAlso (iNumParcialidad = 0 Or Not FolioSeleccionado) AndAlso Not ComplementoFiscal.TienePagados Then
            Using dtParcialidad As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943709190) & CStr(IDDocumentoPagado) & StringDecoder.GetString(-943709555) & CStr(218) & StringDecoder.GetString(-943709551) & CStr(CByte(3)), True)
                If dtParcialidad.Rows.Count > 0 AndAlso Not dtParcialidad.Rows(0).IsNull(StringDecoder.GetString(-943709531)) Then
                    With dtParcialidad.Rows(0)
                        iNumParcialidad = CInt(.Item(StringDecoder.GetString(-943709531))) + 1
                    End With
                Else
                    iNumParcialidad = 1
                End If
            End Using
        End If

        ' The issuer needs name, tax ID, regime and place of issue; any one empty shows message 23
        ' and ends the run before anything is signed.
        If Empresa.RazonSocial.Length = 0 Or Empresa.RFC.Length = 0 Or Empresa.CodigoRegimenFiscal.Length = 0 Or LugarExpedicion.Length = 0 Then
            MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 23), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            Return False
        End If

        ' The receiver needs name, tax ID and residence code; any one empty shows message 22 and
        ' ends the run.
        If Cliente.RazonSocial.Length = 0 Or RFCReceptor.Length = 0 Or Cliente.CodigoResidenciaFiscal.Length = 0 Then
            MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 22), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            Return False
        End If

        'cadena original
        Dim CadenaOriginal As New StringBuilder()
        CadenaOriginal.Append("|"c)
        AgregarCampo(CadenaOriginal, StringDecoder.GetString(-943709520), False)
        AgregarCampo(CadenaOriginal, Serie, False)
        AgregarCampo(CadenaOriginal, Folio, False)
        AgregarCampo(CadenaOriginal, Fecha, False)
        ' Type 218 omits payment form and method in the header and uses a fixed currency text;
        ' other types write their currency and, when it is not the default one, the exchange rate.
        If CInt(TipoDocumento) <> 218 Then
            AgregarCampo(CadenaOriginal, ComplementoFiscal.FormaPago, True)
        End If
        AgregarCampo(CadenaOriginal, NoCertificado, False)
        AgregarCampo(CadenaOriginal, CondicionesPago, True)
        AgregarCampo(CadenaOriginal, SubTotal, False)
        AgregarCampo(CadenaOriginal, Descuento, True)
        If CInt(TipoDocumento) = 218 Then
            AgregarCampo(CadenaOriginal, StringDecoder.GetString(-943709494), False)
        Else
            AgregarCampo(CadenaOriginal, Moneda, False)
            If Moneda <> StringDecoder.GetString(-943708507) Then
                AgregarCampo(CadenaOriginal, TipoCambioTexto, True)
            End If
        End If
        AgregarCampo(CadenaOriginal, Total, False)
        AgregarCampo(CadenaOriginal, TipoComprobante, False)
        If CInt(TipoDocumento) <> 218 Then
            AgregarCampo(CadenaOriginal, ComplementoFiscal.MetodoPago, True)
        End If
        AgregarCampo(CadenaOriginal, LugarExpedicion, False)

        ' Relations, including those picked in the dialogs, go in as one relation type followed by
        ' each UUID.
        If ComplementoFiscal.TieneRelacionados Then
            AgregarCampo(CadenaOriginal, ComplementoFiscal.CFDIRelacionados.TipoRelacion, False)
            For Each Relacionado As clsComplementoFiscal.IDDocumento In ComplementoFiscal.CFDIRelacionados.UUID
                AgregarCampo(CadenaOriginal, Relacionado.UUID, False)
            Next
        End If

        AgregarCampo(CadenaOriginal, Empresa.RFC, False)
        AgregarCampo(CadenaOriginal, Empresa.RazonSocial, False)
        AgregarCampo(CadenaOriginal, Empresa.CodigoRegimenFiscal, False)
        AgregarCampo(CadenaOriginal, RFCReceptor, False)
        AgregarCampo(CadenaOriginal, Cliente.RazonSocial, False)
        AgregarCampo(CadenaOriginal, ResidenciaFiscal, True)
        AgregarCampo(CadenaOriginal, NumRegIdTrib, True)
        AgregarCampo(CadenaOriginal, ComplementoFiscal.UsoCFDI, False)

        ' Without item rows one concept is built from fixed texts, with the subtotal as both unit
        ' value and amount. Types 220 and 221 use fixed descriptions, others the document
        ' description, and its taxes use BaseImpuesto as base.
        Using dtPartidas As DataTable = oConexion.Consultar(StringDecoder.GetString(-943709500) & CStr(IDDocumento), True)
            If dtPartidas.Rows.Count = 0 Then
                AgregarCampo(CadenaOriginal, StringDecoder.GetString(-943706655), False)
                AgregarCampo(CadenaOriginal, StringDecoder.GetString(-943702969), False)
                AgregarCampo(CadenaOriginal, StringDecoder.GetString(-943706626), False)
                If CInt(TipoDocumento) <> 218 Then
                    If CInt(TipoDocumento) = 220 Then
                        AgregarCampo(CadenaOriginal, StringDecoder.GetString(-943707128), False)
                    ElseIf CInt(TipoDocumento) = 221 Then
                        AgregarCampo(CadenaOriginal, StringDecoder.GetString(-943707091), False)
                    Else
                        AgregarCampo(CadenaOriginal, DescripcionConcepto, False)
                    End If
                    AgregarCampo(CadenaOriginal, SubTotal, False)
                    AgregarCampo(CadenaOriginal, SubTotal, False)
                    If Impuestos.ImpuestoActivo(1) Then
                        For Each Impuesto As clsImpuestosDocumento.celImpuestoDocumento In Impuestos.Impuestos
                            AgregarCampo(CadenaOriginal, AppGlobals.Functions.DecimalSinCero(CDec(BaseImpuesto)), False)
                            AgregarCampo(CadenaOriginal, Impuesto.Codigo, False)
                            AgregarCampo(CadenaOriginal, StringDecoder.GetString(-943707064), False)
                            AgregarCampo(CadenaOriginal, Impuesto.Porcentaje(6, False), False)
                            AgregarCampo(CadenaOriginal, AppGlobals.Functions.DecimalSinCero(Impuesto.Valor), False)
                        Next
                    End If
                Else
                    AgregarCampo(CadenaOriginal, StringDecoder.GetString(-943707067), False)
                    AgregarCampo(CadenaOriginal, SubTotal, False)
                    AgregarCampo(CadenaOriginal, SubTotal, False)
                End If
            Else
                ' A row becomes a concept when its main flag is 1; for types other than 204 and
                ' 205, a subtype 0 or 11 row with a serial, pedimento or third flag also does; and
                ' MostrarTodasPartidas adds every row whose main flag is 0. The XML loop repeats
                ' these rules, and the two must stay equal.
                Dim CadenaSeries As String = String.Empty
                Dim NumeroPartida As Integer = 1
                For Each drPartida As DataRow In dtPartidas.Rows
                    Dim Incluir As Byte = 0
                    If CByte(drPartida.Item(StringDecoder.GetString(-943715301))) = 1 Then
                        Incluir = 1
                    End If

                    If CInt(TipoDocumento) = 204 Or CInt(TipoDocumento) = 205 Then
                        ' For 204 and 205, a subtype 0 row of kind 7 gathers serial numbers from
                        ' rows with a higher ID value, stopping at the next row whose main flag is
                        ' 1; the text is appended to that row's description below.
                        If CLng(SubTipo) = 0 And CInt(drPartida.Item(StringDecoder.GetString(-943718184))) = 7 Then
                            CadenaSeries = String.Empty
                            For Each drSiguiente As DataRow In dtPartidas.Rows
                                If CLng(drSiguiente.Item(StringDecoder.GetString(-943717056))) > CLng(drPartida.Item(StringDecoder.GetString(-943717056))) Then
                                    If CLng(drSiguiente.Item(StringDecoder.GetString(-943715301))) = 1 Then
                                        Exit For
                                    End If
                                    If CByte(drSiguiente.Item(StringDecoder.GetString(-943704795))) = 1 Then
                                        Dim Series As Collection = oConexion.CargarSerieLotePedimento(CLng(drSiguiente.Item(StringDecoder.GetString(-943717056))))
                                        If Series.Count = 1 Then
                                            CadenaSeries = StringDecoder.GetString(-943707042)
                                        Else
                                            CadenaSeries = StringDecoder.GetString(-943707034)
                                        End If
                                        For Indice As Integer = 1 To Series.Count
                                            If Indice > 1 Then
                                                CadenaSeries &= StringDecoder.GetString(-943707007)
                                            End If
                                            CadenaSeries &= CType(Series(Indice), celSerieLotePedimento).NumeroSerie
                                        Next
                                    End If
                                End If
                            Next
                        End If
                    ElseIf (CLng(SubTipo) = 0 Or CLng(SubTipo) = 11) And (CByte(drPartida.Item(StringDecoder.GetString(-943704795))) = 1 Or CByte(drPartida.Item(StringDecoder.GetString(-943704769))) = 1 Or CByte(drPartida.Item(StringDecoder.GetString(-943715924))) = 1) Then
                        Incluir = 1
                    End If

                    If CByte(drPartida.Item(StringDecoder.GetString(-943715301))) = 0 And MostrarTodasPartidas Then
                        Incluir = 1
                    End If

                    If Incluir = 1 Then
                        Dim Unidad As String = String.Empty
                        Dim Importe As String = String.Empty
                        Dim BaseTraslado As String = String.Empty
                        Dim DescuentoPartida As String = String.Empty
                        Dim SeriesPartida As Collection = Nothing
                        Dim Cantidad As String
                        Dim Descripcion As String
                        Dim ValorUnitario As String

                        ' Serial and pedimento data is loaded for a row with either flag and
                        ' released by DescargarSerieLotePedimento under the same condition at the
                        ' end of the row, so both checks must change together.
                        If CByte(drPartida.Item(StringDecoder.GetString(-943704795))) = 1 Or CByte(drPartida.Item(StringDecoder.GetString(-943704769))) = 1 Then
                            SeriesPartida = oConexion.CargarSerieLotePedimento(CLng(drPartida.Item(StringDecoder.GetString(-943717056))))
                        End If

                        With drPartida
                            Cantidad = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943717442))), tvTipoCampo.Moneda, Empresa.DecimalCantidades, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                            ' An empty unit gets a fixed default; otherwise the unit passes
                            ' through CFDCaracter.
                            If CStr(.Item(StringDecoder.GetString(-943704759))).Length = 0 Then
                                Unidad = StringDecoder.GetString(-943704765)
                            Else
                                Unidad = AppGlobals.Functions.CFDCaracter(CStr(.Item(StringDecoder.GetString(-943704759))), False)
                            End If

                            ' An empty description falls back to the row's observations; otherwise
                            ' observations, when present, follow after a separator.
                            If CStr(drPartida.Item(StringDecoder.GetString(-943716328))) = String.Empty Then
                                Descripcion = oConexion.LeerObservaciones(dcTipoObjeto.PartidaDocumento, CLng(drPartida.Item(StringDecoder.GetString(-943717056))))
                            Else
                                Descripcion = CStr(drPartida.Item(StringDecoder.GetString(-943716328)))
                                Dim Observaciones As String = oConexion.LeerObservaciones(dcTipoObjeto.PartidaDocumento, CLng(drPartida.Item(StringDecoder.GetString(-943717056))))
                                If Observaciones.Length > 0 Then
                                    Descripcion = Descripcion & StringDecoder.GetString(-943718069) & Observaciones
                                End If
                            End If

                            ' Serial numbers follow the description with a singular or plural
                            ' prefix chosen by their count, separated by a fixed text.
                            If CByte(drPartida.Item(StringDecoder.GetString(-943704795))) = 1 Then
                                If SeriesPartida.Count = 1 Then
                                    Descripcion &= StringDecoder.GetString(-943706984)
                                Else
                                    Descripcion &= StringDecoder.GetString(-943706973)
                                End If
                                For Indice As Integer = 1 To SeriesPartida.Count
                                    If Indice > 1 Then
                                        Descripcion &= StringDecoder.GetString(-943707007)
                                    End If
                                    Descripcion &= CType(SeriesPartida(Indice), celSerieLotePedimento).NumeroSerie
                                Next
                            End If

                            ' With TimbrarPorConcepto, two more row columns are appended between
                            ' fixed texts, but only when the second of them is not null.
                            If TimbrarPorConcepto AndAlso Not drPartida.IsNull(StringDecoder.GetString(-943704707)) Then
                                Descripcion = Descripcion & StringDecoder.GetString(-943704689) & CStr(drPartida.Item(StringDecoder.GetString(-943704674))) & StringDecoder.GetString(-943704659) & CStr(drPartida.Item(StringDecoder.GetString(-943704707))) & StringDecoder.GetString(-943712813)
                            End If

                            If CInt(drPartida.Item(StringDecoder.GetString(-943718184))) = 7 AndAlso CadenaSeries.Length > 0 Then
                                Descripcion = Descripcion & StringDecoder.GetString(-943718069) & CadenaSeries
                            End If

                            ' Gross mode rounds the converted unit price to 6 decimals before
                            ' multiplying. Price 116, TipoCambio 20, quantity 3, unit discount 5.8
                            ' and 2 decimals give unit value 5.8, amount 17.40, discount
                            ' round(0.29 × 3) = 0.87 and tax base 17.4 − 0.87 = 16.53.
                            If Not ImportesNetos Then
                                ValorUnitario = AppGlobals.Functions.DecimalSinCero(CDec(.Item(StringDecoder.GetString(-943714819))) / TipoCambio)
                                Importe = AppGlobals.Functions.Formato(Decimal.Round(CDec(.Item(StringDecoder.GetString(-943714819))) / TipoCambio, 6, MidpointRounding.AwayFromZero) * CDec(.Item(StringDecoder.GetString(-943717442))), tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                                Dim ImporteDescuento As Decimal = Decimal.Round(Decimal.Round(CDec(.Item(StringDecoder.GetString(-943704649))) / TipoCambio, 6, MidpointRounding.AwayFromZero) * CDec(.Item(StringDecoder.GetString(-943717442))), Empresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                DescuentoPartida = AppGlobals.Functions.Formato(ImporteDescuento, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                                BaseTraslado = CStr(Decimal.Round(Decimal.Round(CDec(.Item(StringDecoder.GetString(-943714819))) / TipoCambio, 6, MidpointRounding.AwayFromZero) * CDec(.Item(StringDecoder.GetString(-943717442))) - ImporteDescuento, 6, MidpointRounding.AwayFromZero))
                            Else
                                ' Net mode uses price minus discount as unit value and the row's
                                ' amount column as amount; DescuentoPartida stays empty, so the
                                ' optional discount is dropped.
                                ValorUnitario = AppGlobals.Functions.DecimalSinCero((CDec(.Item(StringDecoder.GetString(-943714819))) - CDec(.Item(StringDecoder.GetString(-943704649)))) / TipoCambio)
                                Importe = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943714825))) / TipoCambio, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                                BaseTraslado = CStr(Decimal.Round(CDec(.Item(StringDecoder.GetString(-943714825))) / TipoCambio, 6, MidpointRounding.AwayFromZero))
                            End If
                        End With

                        AgregarCampo(CadenaOriginal, CStr(drPartida.Item(StringDecoder.GetString(-943706931))), False)
                        AgregarCampo(CadenaOriginal, CStr(drPartida.Item(StringDecoder.GetString(-943706937))), False)
                        AgregarCampo(CadenaOriginal, Cantidad, False)
                        AgregarCampo(CadenaOriginal, CStr(drPartida.Item(StringDecoder.GetString(-943714562))), False)
                        If Unidad.Length > 0 Then
                            AgregarCampo(CadenaOriginal, Unidad, False)
                        End If
                        AgregarCampo(CadenaOriginal, Descripcion, False)
                        AgregarCampo(CadenaOriginal, ValorUnitario, False)
                        AgregarCampo(CadenaOriginal, Importe, False)
                        AgregarCampo(CadenaOriginal, DescuentoPartida, True)

                        ' Taxes are written only for a positive base; Val reads the base text as a
                        ' number.
                        If Val(BaseTraslado) > 0 Then
                            If Impuestos.ImpuestoActivo(1) Then
                                For Each Impuesto As clsImpuestosDocumento.celImpuestoDocumento In Impuestos.Impuestos
                                    Dim Aplica As Byte = 0
                                    ' A document tax applies to the row only when its rate equals
                                    ' the row's rate column for that tax number, 1 or 2. The rate
                                    ' is then written as a fraction with 6 decimals, so 16 becomes
                                    ' 0.16, and the amount is the row's tax column divided by
                                    ' TipoCambio.
                                    Select Case Impuesto.NumeroImpuesto
                                        Case 1
                                            If Impuesto.Porcentaje = CDec(drPartida.Item(StringDecoder.GetString(-943706927))) Then
                                                Aplica = 1
                                            End If
                                        Case 2
                                            If Impuesto.Porcentaje = CDec(drPartida.Item(StringDecoder.GetString(-943706902))) Then
                                                Aplica = 1
                                            End If
                                    End Select

                                    If Aplica = 1 Then
                                        AgregarCampo(CadenaOriginal, AppGlobals.Functions.DecimalSinCero(CDec(BaseTraslado)), False)
                                        AgregarCampo(CadenaOriginal, Impuesto.Codigo, False)
                                        AgregarCampo(CadenaOriginal, StringDecoder.GetString(-943707064), False)
                                        Select Case Impuesto.NumeroImpuesto
                                            Case 1
                                                AgregarCampo(CadenaOriginal, AppGlobals.Functions.Formato(CDec(drPartida.Item(StringDecoder.GetString(-943706927))) / 100, tvTipoCampo.Moneda, 6, True, False), False)
                                                AgregarCampo(CadenaOriginal, AppGlobals.Functions.DecimalSinCero(CDec(drPartida.Item(StringDecoder.GetString(-943706905))) / TipoCambio), False)
                                            Case 2
                                                AgregarCampo(CadenaOriginal, AppGlobals.Functions.Formato(CDec(drPartida.Item(StringDecoder.GetString(-943706902))) / 100, tvTipoCampo.Moneda, 6, True, False), False)
                                                AgregarCampo(CadenaOriginal, AppGlobals.Functions.DecimalSinCero(CDec(drPartida.Item(StringDecoder.GetString(-943706896))) / TipoCambio), False)
                                        End Select
                                    End If
                                Next
                            End If

                            ' BuscarPartida matches by row position and concept code; a match adds
                            ' a retention at a fixed 0.06 rate on the same base, so a base of
                            ' 16.53 gives 0.9918.
                            If ComplementoRetencion IsNot Nothing Then
                                Dim PartidaRetencion As clsComplementoRetencionIVA6.clsPartidaRetencion = ComplementoRetencion.BuscarPartida(NumeroPartida, CStr(drPartida.Item(StringDecoder.GetString(-943706937))))
                                If PartidaRetencion IsNot Nothing Then
                                    AgregarCampo(CadenaOriginal, AppGlobals.Functions.DecimalSinCero(CDec(BaseTraslado)), False)
                                    AgregarCampo(CadenaOriginal, StringDecoder.GetString(-943706355), False)
                                    AgregarCampo(CadenaOriginal, StringDecoder.GetString(-943707064), False)
                                    AgregarCampo(CadenaOriginal, AppGlobals.Functions.Formato(0.06, tvTipoCampo.Moneda, 6, True, False), False)
                                    AgregarCampo(CadenaOriginal, AppGlobals.Functions.DecimalSinCero(CDec(CDec(BaseTraslado) * 0.06)), False)
                                End If
                            End If
                        End If

                        ' Each pedimento number is added after the row's taxes, formatted by
                        ' FormatearPedimento.
                        If CByte(drPartida.Item(StringDecoder.GetString(-943704769))) = 1 Then
                            For Each Pedimento As celSerieLotePedimento In SeriesPartida
                                AgregarCampo(CadenaOriginal, FormatearPedimento(Pedimento.NumeroPedimento), False)
                            Next
                        End If

                        If CByte(drPartida.Item(StringDecoder.GetString(-943704795))) = 1 Or CByte(drPartida.Item(StringDecoder.GetString(-943704769))) = 1 Then
                            oConexion.DescargarSerieLotePedimento(SeriesPartida)
                        End If
                    End If

                    ' Counts every row, included or not, so BuscarPartida sees the same position
                    ' here and in the XML loop.
                    NumeroPartida += 1
                Next
            End If
        End Using

        ' Header totals for non-payment documents: the retention complement's amounts summed and
        ' divided by TipoCambio, written twice, then each document tax and the tax total rounded
        ' to the company's decimals.
        If CInt(TipoDocumento) <> 218 Then
            If ComplementoRetencion IsNot Nothing Then
                Dim TotalRetenido As Decimal = 0
                For Each PartidaRetencion As clsComplementoRetencionIVA6.clsPartidaRetencion In ComplementoRetencion.Partidas
                    TotalRetenido += PartidaRetencion.RetencionIVA
                Next
                AgregarCampo(CadenaOriginal, StringDecoder.GetString(-943706355), False)
                AgregarCampo(CadenaOriginal, AppGlobals.Functions.DecimalSinCero(TotalRetenido / TipoCambio), False)
                AgregarCampo(CadenaOriginal, AppGlobals.Functions.DecimalSinCero(TotalRetenido / TipoCambio), False)
            End If

            If Impuestos.ImpuestoActivo(1) Then
                For Each Impuesto As clsImpuestosDocumento.celImpuestoDocumento In Impuestos.Impuestos
                    AgregarCampo(CadenaOriginal, Impuesto.Codigo, False)
                    AgregarCampo(CadenaOriginal, StringDecoder.GetString(-943707064), False)
                    AgregarCampo(CadenaOriginal, Impuesto.Porcentaje(6, False), False)
                    AgregarCampo(CadenaOriginal, Impuesto.Valor(Empresa.DecimalImportesVenta), False)
                Next
                AgregarCampo(CadenaOriginal, Impuestos.TotalImpuesto(0, Empresa.DecimalImportesVenta), False)
            End If
        End If

        ' INE fields are appended directly: TipoProceso goes in without CFDCaracter, while the
        ' optional parts use FormatearCampo, which returns nothing for empty or zero values, and
        ' an IdContabilidad of 0 becomes empty so it is omitted.
        If ComplementoINE IsNot Nothing Then
            With CadenaOriginal
                .Append(StringDecoder.GetString(-943704639) & ComplementoINE.TipoProceso & FormatearCampo(ComplementoINE.TipoComite) & FormatearCampo(CStr(IIf(ComplementoINE.IdContabilidad = 0, String.Empty, CStr(ComplementoINE.IdContabilidad)))))
                If ComplementoINE.Entidad.Count > 0 Then
                    For Each Entidad As clsComplementoINE.clsEntidad In ComplementoINE.Entidad
                        .Append(StringDecoder.GetString(-943715399) & Entidad.ClaveEntidad & FormatearCampo(Entidad.Ambito))
                        If Entidad.Contabilidad.Count > 0 Then
                            For Each IDContabilidad As Long In Entidad.Contabilidad
                                .Append(StringDecoder.GetString(-943715399) & CStr(IDContabilidad))
                            Next
                        End If
                    Next
                End If
            End With
        End If

        ' Local taxes are written as the two totals, then two passes over the same list: type 1
        ' entries first and type 2 entries second, whatever their order in the list.
        If ComplementoImpLocal IsNot Nothing Then
            With CadenaOriginal
                .Append(StringDecoder.GetString(-943704611) & Format(ComplementoImpLocal.TotalRetenciones, StringDecoder.GetString(-943704599)) & StringDecoder.GetString(-943715399) & Format(ComplementoImpLocal.TotalTraslados, StringDecoder.GetString(-943704599)))
                For Each ImpuestoLocal As clsComplementoImpLocal.clsImpuestoLocal In ComplementoImpLocal.Impuestos
                    If ImpuestoLocal.TipoImpuesto = 1 Then
                        .Append(StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(ImpuestoLocal.Nombre, False) & StringDecoder.GetString(-943715399) & Format(ImpuestoLocal.Tasa, StringDecoder.GetString(-943704599)) & StringDecoder.GetString(-943715399) & Format(ImpuestoLocal.Importe, StringDecoder.GetString(-943704599)))
                    End If
                Next
                For Each ImpuestoLocal As clsComplementoImpLocal.clsImpuestoLocal In ComplementoImpLocal.Impuestos
                    If ImpuestoLocal.TipoImpuesto = 2 Then
                        .Append(StringDecoder.GetString(-943715399) & AppGlobals.Functions.CFDCaracter(ImpuestoLocal.Nombre, False) & StringDecoder.GetString(-943715399) & Format(ImpuestoLocal.Tasa, StringDecoder.GetString(-943704599)) & StringDecoder.GetString(-943715399) & Format(ImpuestoLocal.Importe, StringDecoder.GetString(-943704599)))
                    End If
                Next
            End With
        End If

        ' Payment section for type 218: date with a fixed time suffix, form, currency, rate,
        ' converted amount, operation number and, for forms where RequierePagoCliente holds, the
        ' bank and account data.
        If CInt(TipoDocumento) = 218 Then
            AgregarCampo(CadenaOriginal, StringDecoder.GetString(-943702428), False)
            AgregarCampo(CadenaOriginal, Format(ComplementoFiscal.FechaPago, StringDecoder.GetString(-943716045)) & StringDecoder.GetString(-943706361), False)
            AgregarCampo(CadenaOriginal, ComplementoFiscal.FormaPago, False)
            AgregarCampo(CadenaOriginal, Moneda, False)
            If Moneda <> StringDecoder.GetString(-943708507) Then
                AgregarCampo(CadenaOriginal, TipoCambioTexto, True)
            End If
            ' The amount is rounded to the company's decimals before formatting: MontoPago 5800
            ' with TipoCambio 20 and 2 decimals gives 290.00.
            AgregarCampo(CadenaOriginal, AppGlobals.Functions.Formato(Decimal.Round(MontoPago / TipoCambio, Empresa.DecimalImportesVenta, MidpointRounding.AwayFromZero), tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), False)
            AgregarCampo(CadenaOriginal, NumOperacion, True)
            ' Issuer bank data needs both bank name and tax ID filled; with only one of them,
            ' neither is written.
            If ComplementoFiscal.BancoEmisor IsNot Nothing AndAlso ComplementoFiscal.BancoEmisor.Length > 0 AndAlso ComplementoFiscal.RFCEmisor IsNot Nothing AndAlso ComplementoFiscal.RFCEmisor.Length > 0 AndAlso clsComplementoFiscal.RequierePagoCliente(ComplementoFiscal.FormaPago) Then
                AgregarCampo(CadenaOriginal, ComplementoFiscal.RFCEmisor, True)
                AgregarCampo(CadenaOriginal, ComplementoFiscal.BancoEmisor, True)
            End If
            If clsComplementoFiscal.RequierePagoCliente(ComplementoFiscal.FormaPago) Then
                If ComplementoFiscal.CuentaEmisor IsNot Nothing Then
                    AgregarCampo(CadenaOriginal, ComplementoFiscal.CuentaEmisor.Replace(StringDecoder.GetString(-943718069), String.Empty), True)
                End If
                AgregarCampo(CadenaOriginal, ComplementoFiscal.RFCReceptor, True)
                If ComplementoFiscal.CuentaReceptor IsNot Nothing Then
                    AgregarCampo(CadenaOriginal, ComplementoFiscal.CuentaReceptor.Replace(StringDecoder.GetString(-943718069), String.Empty), True)
                End If
            End If
            AgregarCampo(CadenaOriginal, ComplementoFiscal.TipoCadenaPago, True)
            AgregarCampo(CadenaOriginal, ComplementoFiscal.CertificadoPago, True)
            AgregarCampo(CadenaOriginal, ComplementoFiscal.CadenaPago, True)
            AgregarCampo(CadenaOriginal, ComplementoFiscal.SelloPago, True)

            ' Without a paid-document list, one paid entry is built from the complement's own
            ' fields and iNumParcialidad; with a list, each entry writes its own values and
            ' number, and its exchange rate only when its currency differs.
            If Not ComplementoFiscal.TienePagados Then
                AgregarCampo(CadenaOriginal, ComplementoFiscal.CFDIRelacionado, False)
                AgregarCampo(CadenaOriginal, ComplementoFiscal.Serie, False)
                AgregarCampo(CadenaOriginal, ComplementoFiscal.Folio, False)
                AgregarCampo(CadenaOriginal, MonedaDR, False)
                If MonedaDR <> Moneda Then
                    AgregarCampo(CadenaOriginal, AppGlobals.Functions.Formato(ComplementoFiscal.TipoCambioDR, tvTipoCampo.Moneda, 6, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), False)
                End If
                AgregarCampo(CadenaOriginal, ComplementoFiscal.MetodoPago, False)
                AgregarCampo(CadenaOriginal, CStr(iNumParcialidad), False)
                AgregarCampo(CadenaOriginal, AppGlobals.Functions.Formato(ComplementoFiscal.SaldoAnterior, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), True)
                AgregarCampo(CadenaOriginal, AppGlobals.Functions.Formato(ComplementoFiscal.ImportePagado, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), False)
                AgregarCampo(CadenaOriginal, AppGlobals.Functions.Formato(ComplementoFiscal.SaldoInsoluto, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), False)
            Else
                For Each Pagado As clsComplementoFiscal.CFDIPagado In ComplementoFiscal.CFDIPagados
                    AgregarCampo(CadenaOriginal, Pagado.IDDocumento, False)
                    AgregarCampo(CadenaOriginal, Pagado.Serie, False)
                    AgregarCampo(CadenaOriginal, Pagado.Folio, False)
                    AgregarCampo(CadenaOriginal, Pagado.MonedaDR, False)
                    If Pagado.MonedaDR <> Moneda Then
                        AgregarCampo(CadenaOriginal, AppGlobals.Functions.Formato(Pagado.TipoCambioDR, tvTipoCampo.Moneda, 6, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), False)
                    End If
                    AgregarCampo(CadenaOriginal, Pagado.MetodoDePagoDR, False)
                    AgregarCampo(CadenaOriginal, CStr(Pagado.NumParcialidad), False)
                    AgregarCampo(CadenaOriginal, AppGlobals.Functions.Formato(Pagado.ImpSaldoAnt, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), True)
                    AgregarCampo(CadenaOriginal, AppGlobals.Functions.Formato(Pagado.ImpPagado, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), False)
                    AgregarCampo(CadenaOriginal, AppGlobals.Functions.Formato(Pagado.ImpSaldoInsoluto, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), False)
                Next
            End If
        End If

        ' A closing text ends the chain; its UTF-8 bytes are what gets signed.
        CadenaOriginal.Append(StringDecoder.GetString(-943704606))
        Dim TextoCadena As String = CadenaOriginal.ToString()
        Dim BytesCadena As Byte() = Encoding.UTF8.GetBytes(TextoCadena)

        ' Fills SelloDigital by reference; the seal is written into the XML as text below.
        FirmarCadenaOriginal(BytesCadena, IDCertificado, SelloDigital)

        'XML del comprobante
        Dim XmlSalida As New StringBuilder()
        ' The writer targets a StringBuilder, so the Encoding setting does not change the output
        ' and the declaration written by WriteStartDocument reports UTF-16; the text becomes UTF-8
        ' bytes only after the final replacement.
        Dim Configuracion As New XmlWriterSettings()
        Configuracion.Indent = True
        Configuracion.Encoding = Encoding.UTF8
        Configuracion.OmitXmlDeclaration = False

        Using Escritor As XmlWriter = XmlWriter.Create(XmlSalida, Configuracion)
            With Escritor
                .WriteStartDocument()

                Dim Prefijo As String = StringDecoder.GetString(-943704379)
                Dim EspacioNombres As String = StringDecoder.GetString(-943704354)
                Dim Ubicaciones As String = StringDecoder.GetString(-943706345)

                ' Schema locations grow with each present complement and with the payment section,
                ' matching the complement elements written later.
                If ComplementoINE IsNot Nothing Then
                    Ubicaciones &= StringDecoder.GetString(-943705768)
                End If
                If ComplementoImpLocal IsNot Nothing Then
                    Ubicaciones &= StringDecoder.GetString(-943705696)
                End If
                If CInt(TipoDocumento) = 218 Then
                    Ubicaciones &= StringDecoder.GetString(-943706241)
                End If

                ' Root element in the main namespace; child elements repeat the same prefix and
                ' namespace.
                .WriteStartElement(Prefijo, StringDecoder.GetString(-943706105), EspacioNombres)
                .WriteAttributeString(StringDecoder.GetString(-943706071), StringDecoder.GetString(-943706077), StringDecoder.GetString(-943706058), Ubicaciones)

                AgregarAtributo(Escritor, StringDecoder.GetString(-943702120), StringDecoder.GetString(-943709520), False, False)
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706147), Serie, False, False)
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706135), Folio, False, False)
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706139), Fecha, False, False)
                If CInt(TipoDocumento) <> 218 Then
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943715930), ComplementoFiscal.FormaPago, True, False)
                End If
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706127), NoCertificado, False, False)
                ' This attribute gets a fixed text; ObtenerXmlDocumento replaces that same text
                ' with the base64 certificate when the stored XML is read back.
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706619), StringDecoder.GetString(-943717609), False, False)
                ' The seal bytes are turned back into the base64 text produced by
                ' FirmarCadenaOriginal.
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706601), Encoding.UTF8.GetString(SelloDigital), False, False)
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706589), CondicionesPago, True, False)
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706549), SubTotal, False, False)
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706536), Descuento, True, False)
                If CInt(TipoDocumento) = 218 Then
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943705282), StringDecoder.GetString(-943709494), False, False)
                Else
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943705282), Moneda, False, False)
                    If Moneda <> StringDecoder.GetString(-943708507) Then
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943705297), TipoCambioTexto, True, False)
                    End If
                End If
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706520), Total, False, False)
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706524), TipoComprobante, False, False)
                If CInt(TipoDocumento) <> 218 Then
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943706484), ComplementoFiscal.MetodoPago, True, False)
                End If
                AgregarAtributo(Escritor, StringDecoder.GetString(-943705242), LugarExpedicion, False, False)

                ' Relations nest one child per UUID inside a parent carrying the relation type, in
                ' the chain's order.
                If ComplementoFiscal.TieneRelacionados Then
                    .WriteStartElement(Prefijo, StringDecoder.GetString(-943706465), EspacioNombres)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943706460), ComplementoFiscal.CFDIRelacionados.TipoRelacion, False, False)
                    For Each Relacionado As clsComplementoFiscal.IDDocumento In ComplementoFiscal.CFDIRelacionados.UUID
                        .WriteStartElement(Prefijo, StringDecoder.GetString(-943706423), EspacioNombres)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943706401), Relacionado.UUID, False, False)
                        .WriteEndElement()
                    Next
                    .WriteEndElement()
                End If

                'Emisor
                .WriteStartElement(Prefijo, StringDecoder.GetString(-943705100), EspacioNombres)
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706392), Empresa.RFC, False, False)
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706398), Empresa.RazonSocial, False, False)
                AgregarAtributo(Escritor, StringDecoder.GetString(-943705367), Empresa.CodigoRegimenFiscal, False, False)
                .WriteEndElement()

                'Receptor
                .WriteStartElement(Prefijo, StringDecoder.GetString(-943702773), EspacioNombres)
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706392), RFCReceptor, False, True)
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706398), Cliente.RazonSocial, False, True)
                AgregarAtributo(Escritor, StringDecoder.GetString(-943706383), ResidenciaFiscal, True, False)
                AgregarAtributo(Escritor, StringDecoder.GetString(-943707898), NumRegIdTrib, True, False)
                AgregarAtributo(Escritor, StringDecoder.GetString(-943707861), ComplementoFiscal.UsoCFDI, False, False)
                .WriteEndElement()

                'Conceptos
                .WriteStartElement(Prefijo, StringDecoder.GetString(-943702744), EspacioNombres)
                ' Same query and same inclusion rules as the chain loop; each concept element must
                ' carry the values the chain holds for that row.
                Using dtConceptos As DataTable = oConexion.Consultar(StringDecoder.GetString(-943709500) & CStr(IDDocumento), True)
                    If dtConceptos.Rows.Count = 0 Then
                        ' The fallback concept mirrors the chain's: for type 218 only a fixed
                        ' description is added and no tax elements are written.
                        .WriteStartElement(Prefijo, StringDecoder.GetString(-943702983), EspacioNombres)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707847), StringDecoder.GetString(-943706655), False, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707827), StringDecoder.GetString(-943702969), False, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707814), StringDecoder.GetString(-943706626), False, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707796), SubTotal, False, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943702302), SubTotal, False, False)
                        If CInt(TipoDocumento) <> 218 Then
                            If CInt(TipoDocumento) = 220 Then
                                AgregarAtributo(Escritor, StringDecoder.GetString(-943707792), StringDecoder.GetString(-943707128), False, False)
                            ElseIf CInt(TipoDocumento) = 221 Then
                                AgregarAtributo(Escritor, StringDecoder.GetString(-943707792), StringDecoder.GetString(-943707091), False, False)
                            Else
                                AgregarAtributo(Escritor, StringDecoder.GetString(-943707792), DescripcionConcepto, False, False)
                            End If
                            .WriteStartElement(Prefijo, StringDecoder.GetString(-943702805), EspacioNombres)
                            .WriteStartElement(Prefijo, StringDecoder.GetString(-943702245), EspacioNombres)
                            If Impuestos.ImpuestoActivo(1) Then
                                For Each Impuesto As clsImpuestosDocumento.celImpuestoDocumento In Impuestos.Impuestos
                                    ' An element written with only a namespace takes the prefix
                                    ' already bound to that namespace by the root.
                                    .WriteStartElement(StringDecoder.GetString(-943702229), EspacioNombres)
                                    AgregarAtributo(Escritor, StringDecoder.GetString(-943707774), AppGlobals.Functions.DecimalSinCero(CDec(BaseImpuesto)), False, False)
                                    AgregarAtributo(Escritor, StringDecoder.GetString(-943707745), Impuesto.Codigo, False, False)
                                    AgregarAtributo(Escritor, StringDecoder.GetString(-943707732), StringDecoder.GetString(-943707064), False, False)
                                    AgregarAtributo(Escritor, StringDecoder.GetString(-943707713), Impuesto.Porcentaje(6, False), False, False)
                                    AgregarAtributo(Escritor, StringDecoder.GetString(-943702302), AppGlobals.Functions.DecimalSinCero(Impuesto.Valor), False, False)
                                    .WriteEndElement()
                                Next
                            End If
                            .WriteEndElement()
                            .WriteEndElement()
                        Else
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943707792), StringDecoder.GetString(-943707067), False, False)
                        End If
                        .WriteEndElement()
                    Else
                        Dim CadenaSeries As String = String.Empty
                        Dim NumeroPartida As Integer = 1
                        For Each drConcepto As DataRow In dtConceptos.Rows
                            Dim Incluir As Byte = 0
                            If CByte(drConcepto.Item(StringDecoder.GetString(-943715301))) = 1 Then
                                Incluir = 1
                            End If

                            If CInt(TipoDocumento) = 204 Or CInt(TipoDocumento) = 205 Then
                                If CLng(SubTipo) = 0 And CInt(drConcepto.Item(StringDecoder.GetString(-943718184))) = 7 Then
                                    CadenaSeries = String.Empty
                                    For Each drSiguiente As DataRow In dtConceptos.Rows
                                        If CLng(drSiguiente.Item(StringDecoder.GetString(-943717056))) > CLng(drConcepto.Item(StringDecoder.GetString(-943717056))) Then
                                            If CLng(drSiguiente.Item(StringDecoder.GetString(-943715301))) = 1 Then
                                                Exit For
                                            End If
                                            If CByte(drSiguiente.Item(StringDecoder.GetString(-943704795))) = 1 Then
                                                Dim Series As Collection = oConexion.CargarSerieLotePedimento(CLng(drSiguiente.Item(StringDecoder.GetString(-943717056))))
                                                If Series.Count = 1 Then
                                                    CadenaSeries = StringDecoder.GetString(-943707042)
                                                Else
                                                    CadenaSeries = StringDecoder.GetString(-943707034)
                                                End If
                                                For Indice As Integer = 1 To Series.Count
                                                    If Indice > 1 Then
                                                        CadenaSeries &= StringDecoder.GetString(-943707007)
                                                    End If
                                                    CadenaSeries &= CType(Series(Indice), celSerieLotePedimento).NumeroSerie
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            ElseIf (CLng(SubTipo) = 0 Or CLng(SubTipo) = 11) And (CByte(drConcepto.Item(StringDecoder.GetString(-943704795))) = 1 Or CByte(drConcepto.Item(StringDecoder.GetString(-943704769))) = 1 Or CByte(drConcepto.Item(StringDecoder.GetString(-943715924))) = 1) Then
                                Incluir = 1
                            End If

                            If CByte(drConcepto.Item(StringDecoder.GetString(-943715301))) = 0 And MostrarTodasPartidas Then
                                Incluir = 1
                            End If

                            If Incluir = 1 Then
                                Dim Unidad As String = String.Empty
                                Dim Descripcion As String = String.Empty
                                Dim DescuentoPartida As String = String.Empty
                                Dim BaseTraslado As String = String.Empty
                                Dim SeriesPartida As Collection = Nothing
                                Dim Cantidad As String
                                Dim ValorUnitario As String
                                Dim Importe As String

                                If CByte(drConcepto.Item(StringDecoder.GetString(-943704795))) = 1 Or CByte(drConcepto.Item(StringDecoder.GetString(-943704769))) = 1 Then
                                    SeriesPartida = oConexion.CargarSerieLotePedimento(CLng(drConcepto.Item(StringDecoder.GetString(-943717056))))
                                End If

                                With drConcepto
                                    Cantidad = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943717442))), tvTipoCampo.Moneda, Empresa.DecimalCantidades, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                                    If CStr(.Item(StringDecoder.GetString(-943704759))).Length = 0 Then
                                        Unidad = StringDecoder.GetString(-943704765)
                                    Else
                                        Unidad = AppGlobals.Functions.CFDCaracter(CStr(.Item(StringDecoder.GetString(-943704759))), False)
                                    End If

                                    If CStr(drConcepto.Item(StringDecoder.GetString(-943716328))) = String.Empty Then
                                        Descripcion = oConexion.LeerObservaciones(dcTipoObjeto.PartidaDocumento, CLng(drConcepto.Item(StringDecoder.GetString(-943717056))))
                                    Else
                                        Descripcion = CStr(drConcepto.Item(StringDecoder.GetString(-943716328)))
                                        Dim Observaciones As String = oConexion.LeerObservaciones(dcTipoObjeto.PartidaDocumento, CLng(drConcepto.Item(StringDecoder.GetString(-943717056))))
                                        If Observaciones.Length > 0 Then
                                            Descripcion = Descripcion & StringDecoder.GetString(-943718069) & Observaciones
                                        End If
                                    End If

                                    If CByte(drConcepto.Item(StringDecoder.GetString(-943704795))) = 1 Then
                                        If SeriesPartida.Count = 1 Then
                                            Descripcion &= StringDecoder.GetString(-943706984)
                                        Else
                                            Descripcion &= StringDecoder.GetString(-943706973)
                                        End If
                                        For Indice As Integer = 1 To SeriesPartida.Count
                                            If Indice > 1 Then
                                                Descripcion &= StringDecoder.GetString(-943707007)
                                            End If
                                            Descripcion &= CType(SeriesPartida(Indice), celSerieLotePedimento).NumeroSerie
                                        Next
                                    End If

                                    If TimbrarPorConcepto AndAlso Not drConcepto.IsNull(StringDecoder.GetString(-943704707)) Then
                                        Descripcion = Descripcion & StringDecoder.GetString(-943704689) & CStr(drConcepto.Item(StringDecoder.GetString(-943704674))) & StringDecoder.GetString(-943704659) & CStr(drConcepto.Item(StringDecoder.GetString(-943704707))) & StringDecoder.GetString(-943712813)
                                    End If

                                    If CInt(drConcepto.Item(StringDecoder.GetString(-943718184))) = 7 AndAlso CadenaSeries.Length > 0 Then
                                        Descripcion = Descripcion & StringDecoder.GetString(-943718069) & CadenaSeries
                                    End If

                                    ' Same arithmetic as the chain loop, so the XML amounts equal
                                    ' the signed ones.
                                    If Not ImportesNetos Then
                                        ValorUnitario = AppGlobals.Functions.DecimalSinCero(CDec(.Item(StringDecoder.GetString(-943714819))) / TipoCambio)
                                        Importe = AppGlobals.Functions.Formato(Decimal.Round(CDec(.Item(StringDecoder.GetString(-943714819))) / TipoCambio, 6, MidpointRounding.AwayFromZero) * CDec(.Item(StringDecoder.GetString(-943717442))), tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                                        Dim ImporteDescuento As Decimal = Decimal.Round(Decimal.Round(CDec(.Item(StringDecoder.GetString(-943704649))) / TipoCambio, 6, MidpointRounding.AwayFromZero) * CDec(.Item(StringDecoder.GetString(-943717442))), Empresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                        DescuentoPartida = AppGlobals.Functions.Formato(ImporteDescuento, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                                        BaseTraslado = CStr(Decimal.Round(Decimal.Round(CDec(.Item(StringDecoder.GetString(-943714819))) / TipoCambio, 6, MidpointRounding.AwayFromZero) * CDec(.Item(StringDecoder.GetString(-943717442))) - ImporteDescuento, 6, MidpointRounding.AwayFromZero))
                                    Else
                                        ValorUnitario = AppGlobals.Functions.DecimalSinCero((CDec(.Item(StringDecoder.GetString(-943714819))) - CDec(.Item(StringDecoder.GetString(-943704649)))) / TipoCambio)
                                        Importe = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943714825))) / TipoCambio, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty)
                                        BaseTraslado = CStr(Decimal.Round(CDec(.Item(StringDecoder.GetString(-943714825))) / TipoCambio, 6, MidpointRounding.AwayFromZero))
                                    End If
                                End With

                                .WriteStartElement(Prefijo, StringDecoder.GetString(-943702983), EspacioNombres)
                                AgregarAtributo(Escritor, StringDecoder.GetString(-943707847), CStr(drConcepto.Item(StringDecoder.GetString(-943706931))), False, False)
                                AgregarAtributo(Escritor, StringDecoder.GetString(-943707698), CStr(drConcepto.Item(StringDecoder.GetString(-943706937))), False, False)
                                AgregarAtributo(Escritor, StringDecoder.GetString(-943707827), Cantidad, False, False)
                                AgregarAtributo(Escritor, StringDecoder.GetString(-943707814), CStr(drConcepto.Item(StringDecoder.GetString(-943714562))), False, False)
                                If Unidad.Length > 0 Then
                                    AgregarAtributo(Escritor, StringDecoder.GetString(-943707689), Unidad, False, False)
                                End If
                                AgregarAtributo(Escritor, StringDecoder.GetString(-943707792), Descripcion, False, False)
                                AgregarAtributo(Escritor, StringDecoder.GetString(-943707796), ValorUnitario, False, False)
                                AgregarAtributo(Escritor, StringDecoder.GetString(-943702302), Importe, False, False)
                                ' The discount is added only when its text is not empty;
                                ' AgregarAtributo also drops it when it reads as zero.
                                If DescuentoPartida.Length > 0 Then
                                    AgregarAtributo(Escritor, StringDecoder.GetString(-943706536), DescuentoPartida, True, False)
                                End If

                                ' The outer taxes element stays open across the transfers element
                                ' and the optional retention element, and closes after both.
                                If Val(BaseTraslado) > 0 Then
                                    .WriteStartElement(Prefijo, StringDecoder.GetString(-943702805), EspacioNombres)
                                    .WriteStartElement(Prefijo, StringDecoder.GetString(-943702245), EspacioNombres)
                                    If Impuestos.ImpuestoActivo(1) Then
                                        For Each Impuesto As clsImpuestosDocumento.celImpuestoDocumento In Impuestos.Impuestos
                                            Dim Aplica As Byte = 0
                                            Select Case Impuesto.NumeroImpuesto
                                                Case 1
                                                    If Impuesto.Porcentaje = CDec(drConcepto.Item(StringDecoder.GetString(-943706927))) Then
                                                        Aplica = 1
                                                    End If
                                                Case 2
                                                    If Impuesto.Porcentaje = CDec(drConcepto.Item(StringDecoder.GetString(-943706902))) Then
                                                        Aplica = 1
                                                    End If
                                            End Select

                                            If Aplica = 1 Then
                                                .WriteStartElement(StringDecoder.GetString(-943702229), EspacioNombres)
                                                AgregarAtributo(Escritor, StringDecoder.GetString(-943707774), AppGlobals.Functions.DecimalSinCero(CDec(BaseTraslado)), False, False)
                                                AgregarAtributo(Escritor, StringDecoder.GetString(-943707745), Impuesto.Codigo, False, False)
                                                AgregarAtributo(Escritor, StringDecoder.GetString(-943707732), StringDecoder.GetString(-943707064), False, False)
                                                Select Case Impuesto.NumeroImpuesto
                                                    Case 1
                                                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707713), AppGlobals.Functions.Formato(CDec(drConcepto.Item(StringDecoder.GetString(-943706927))) / 100, tvTipoCampo.Moneda, 6, True, False), False, False)
                                                        AgregarAtributo(Escritor, StringDecoder.GetString(-943702302), AppGlobals.Functions.DecimalSinCero(CDec(drConcepto.Item(StringDecoder.GetString(-943706905))) / TipoCambio), False, False)
                                                    Case 2
                                                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707713), AppGlobals.Functions.Formato(CDec(drConcepto.Item(StringDecoder.GetString(-943706902))) / 100, tvTipoCampo.Moneda, 6, True, False), False, False)
                                                        AgregarAtributo(Escritor, StringDecoder.GetString(-943702302), AppGlobals.Functions.DecimalSinCero(CDec(drConcepto.Item(StringDecoder.GetString(-943706896))) / TipoCambio), False, False)
                                                End Select
                                                .WriteEndElement()
                                            End If
                                        Next
                                    End If
                                    .WriteEndElement()

                                    If ComplementoRetencion IsNot Nothing Then
                                        Dim PartidaRetencion As clsComplementoRetencionIVA6.clsPartidaRetencion = ComplementoRetencion.BuscarPartida(NumeroPartida, CStr(drConcepto.Item(StringDecoder.GetString(-943706937))))
                                        If PartidaRetencion IsNot Nothing Then
                                            .WriteStartElement(Prefijo, StringDecoder.GetString(-943707678), EspacioNombres)
                                            .WriteStartElement(StringDecoder.GetString(-943707660), EspacioNombres)
                                            AgregarAtributo(Escritor, StringDecoder.GetString(-943707774), AppGlobals.Functions.DecimalSinCero(CDec(BaseTraslado)), False, False)
                                            AgregarAtributo(Escritor, StringDecoder.GetString(-943707745), StringDecoder.GetString(-943706355), False, False)
                                            AgregarAtributo(Escritor, StringDecoder.GetString(-943707732), StringDecoder.GetString(-943707064), False, False)
                                            AgregarAtributo(Escritor, StringDecoder.GetString(-943707713), AppGlobals.Functions.Formato(0.06, tvTipoCampo.Moneda, 6, True, False), False, False)
                                            AgregarAtributo(Escritor, StringDecoder.GetString(-943702302), AppGlobals.Functions.DecimalSinCero(CDec(CDec(BaseTraslado) * 0.06)), False, False)
                                            .WriteEndElement()
                                            .WriteEndElement()
                                        End If
                                    End If
                                    .WriteEndElement()
                                End If

                                ' Pedimento numbers are written straight to the writer, without
                                ' AgregarAtributo and its CFDCaracter step.
                                If CByte(drConcepto.Item(StringDecoder.GetString(-943704769))) = 1 Then
                                    For Each Pedimento As celSerieLotePedimento In SeriesPartida
                                        .WriteStartElement(Prefijo, StringDecoder.GetString(-943702873), EspacioNombres)
                                        .WriteStartAttribute(StringDecoder.GetString(-943708156))
                                        .WriteValue(FormatearPedimento(Pedimento.NumeroPedimento))
                                        .WriteEndAttribute()
                                        .WriteEndElement()
                                    Next
                                End If

                                If CByte(drConcepto.Item(StringDecoder.GetString(-943704795))) = 1 Or CByte(drConcepto.Item(StringDecoder.GetString(-943704769))) = 1 Then
                                    oConexion.DescargarSerieLotePedimento(SeriesPartida)
                                End If

                                .WriteEndElement()
                            End If

                            ' Advanced for every row, as in the chain loop.
                            NumeroPartida += 1
                        Next
                    End If
                End Using
                .WriteEndElement()

                'Impuestos del comprobante
                If CInt(TipoDocumento) <> 218 AndAlso Impuestos.ImpuestoActivo(1) Then
                    .WriteStartElement(StringDecoder.GetString(-943702805), EspacioNombres)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943708118), Impuestos.TotalImpuesto(0, Empresa.DecimalImportesVenta), False, False)
                    If ComplementoRetencion IsNot Nothing Then
                        Dim TotalRetenido As Decimal = 0
                        For Each PartidaRetencion As clsComplementoRetencionIVA6.clsPartidaRetencion In ComplementoRetencion.Partidas
                            TotalRetenido += PartidaRetencion.RetencionIVA
                        Next
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943708086), AppGlobals.Functions.DecimalSinCero(TotalRetenido / TipoCambio), False, False)
                        .WriteStartElement(StringDecoder.GetString(-943707678), EspacioNombres)
                        .WriteStartElement(StringDecoder.GetString(-943707660), EspacioNombres)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707745), StringDecoder.GetString(-943706355), False, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943702302), AppGlobals.Functions.DecimalSinCero(TotalRetenido / TipoCambio), False, False)
                        .WriteEndElement()
                        .WriteEndElement()
                    End If
                    .WriteStartElement(StringDecoder.GetString(-943702245), EspacioNombres)
                    For Each Impuesto As clsImpuestosDocumento.celImpuestoDocumento In Impuestos.Impuestos
                        .WriteStartElement(StringDecoder.GetString(-943702229), EspacioNombres)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707745), Impuesto.Codigo, False, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707732), StringDecoder.GetString(-943707064), False, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707713), Impuesto.Porcentaje(6, False), False, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943702302), Impuesto.Valor(Empresa.DecimalImportesVenta), False, False)
                        .WriteEndElement()
                    Next
                    .WriteEndElement()
                    .WriteEndElement()
                End If

                'Complemento INE
                If ComplementoINE IsNot Nothing Then
                    Dim PrefijoINE As String = StringDecoder.GetString(-943702206)
                    Dim EspacioINE As String = StringDecoder.GetString(-943702180)
                    If Not ComplementoAbierto Then
                        .WriteStartElement(Prefijo, StringDecoder.GetString(-943702148), EspacioNombres)
                    End If
                    ' The INE element uses its own prefix and namespace, with a fixed version
                    ' text.
                    .WriteStartElement(PrefijoINE, StringDecoder.GetString(-943702130), EspacioINE)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943702120), StringDecoder.GetString(-943702122), False, False)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943702112), ComplementoINE.TipoProceso, False, False)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943702094), ComplementoINE.TipoComite, True, False)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943702075), CStr(IIf(ComplementoINE.IdContabilidad = 0, String.Empty, CStr(ComplementoINE.IdContabilidad))), True, False)
                    If ComplementoINE.Entidad.Count > 0 Then
                        For Each Entidad As clsComplementoINE.clsEntidad In ComplementoINE.Entidad
                            .WriteStartElement(PrefijoINE, StringDecoder.GetString(-943702040), EspacioINE)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943702042), Entidad.ClaveEntidad, False, False)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943702517), Entidad.Ambito, True, False)
                            If Entidad.Contabilidad.Count > 0 Then
                                For Each IDContabilidad As Long In Entidad.Contabilidad
                                    .WriteStartElement(PrefijoINE, StringDecoder.GetString(-943702522), EspacioINE)
                                    AgregarAtributo(Escritor, StringDecoder.GetString(-943702075), CStr(IDContabilidad), False, False)
                                    .WriteEndElement()
                                Next
                            End If
                            .WriteEndElement()
                        Next
                    End If
                    ComplementoAbierto = True
                End If

                'Complemento de impuestos locales
                If ComplementoImpLocal IsNot Nothing Then
                    Dim PrefijoLocal As String = StringDecoder.GetString(-943702485)
                    Dim EspacioLocal As String = StringDecoder.GetString(-943702472)
                    If Not ComplementoAbierto Then
                        .WriteStartElement(Prefijo, StringDecoder.GetString(-943702148), EspacioNombres)
                    End If
                    ' Totals first, then type 1 entries, then type 2 entries, in the same order as
                    ' the chain.
                    .WriteStartElement(PrefijoLocal, StringDecoder.GetString(-943702433), EspacioLocal)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943706010), StringDecoder.GetString(-943702428), False, False)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943702402), Format(ComplementoImpLocal.TotalRetenciones, StringDecoder.GetString(-943704599)), False, False)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943702375), Format(ComplementoImpLocal.TotalTraslados, StringDecoder.GetString(-943704599)), False, False)
                    For Each ImpuestoLocal As clsComplementoImpLocal.clsImpuestoLocal In ComplementoImpLocal.Impuestos
                        If ImpuestoLocal.TipoImpuesto = 1 Then
                            .WriteStartElement(PrefijoLocal, StringDecoder.GetString(-943702354), EspacioLocal)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943702327), AppGlobals.Functions.CFDCaracter(ImpuestoLocal.Nombre, False), False, False)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943702308), Format(ImpuestoLocal.Tasa, StringDecoder.GetString(-943704599)), False, False)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943702302), Format(ImpuestoLocal.Importe, StringDecoder.GetString(-943704599)), False, False)
                            .WriteEndElement()
                        End If
                    Next
                    For Each ImpuestoLocal As clsComplementoImpLocal.clsImpuestoLocal In ComplementoImpLocal.Impuestos
                        If ImpuestoLocal.TipoImpuesto = 2 Then
                            .WriteStartElement(PrefijoLocal, StringDecoder.GetString(-943702288), EspacioLocal)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943703783), AppGlobals.Functions.CFDCaracter(ImpuestoLocal.Nombre, False), False, False)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943703762), Format(ImpuestoLocal.Tasa, StringDecoder.GetString(-943704599)), False, False)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943702302), Format(ImpuestoLocal.Importe, StringDecoder.GetString(-943704599)), False, False)
                            .WriteEndElement()
                        End If
                    Next
                    ComplementoAbierto = True
                End If

                'Complemento de pagos
                If CInt(TipoDocumento) = 218 Then
                    Dim PrefijoPago As String = StringDecoder.GetString(-943708056)
                    Dim EspacioPago As String = StringDecoder.GetString(-943708057)
                    If Not ComplementoAbierto Then
                        .WriteStartElement(Prefijo, StringDecoder.GetString(-943702148), EspacioNombres)
                    End If
                    ' One payment element with attributes in the chain's order, holding either one
                    ' paid entry or one per listed paid document.
                    .WriteStartElement(PrefijoPago, StringDecoder.GetString(-943708007), EspacioPago)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943702120), StringDecoder.GetString(-943702428), False, False)
                    .WriteStartElement(PrefijoPago, StringDecoder.GetString(-943707067), EspacioPago)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943708011), Format(ComplementoFiscal.FechaPago, StringDecoder.GetString(-943716045)) & StringDecoder.GetString(-943706361), False, False)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943707995), ComplementoFiscal.FormaPago, False, False)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943707978), Moneda, False, False)
                    If Moneda <> StringDecoder.GetString(-943708507) Then
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707964), TipoCambioTexto, True, False)
                    End If
                    ' Same rounding as the chain: MontoPago divided by TipoCambio and rounded to
                    ' the company's decimals.
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943707946), AppGlobals.Functions.Formato(Decimal.Round(MontoPago / TipoCambio, Empresa.DecimalImportesVenta, MidpointRounding.AwayFromZero), tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), False, False)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943707934), NumOperacion, True, False)
                    If ComplementoFiscal.BancoEmisor IsNot Nothing AndAlso ComplementoFiscal.BancoEmisor.Length > 0 AndAlso ComplementoFiscal.RFCEmisor IsNot Nothing AndAlso ComplementoFiscal.RFCEmisor.Length > 0 AndAlso clsComplementoFiscal.RequierePagoCliente(ComplementoFiscal.FormaPago) Then
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707913), ComplementoFiscal.RFCEmisor, True, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707363), ComplementoFiscal.BancoEmisor, True, False)
                    End If
                    If clsComplementoFiscal.RequierePagoCliente(ComplementoFiscal.FormaPago) Then
                        If ComplementoFiscal.CuentaEmisor IsNot Nothing Then
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943707360), ComplementoFiscal.CuentaEmisor.Replace(StringDecoder.GetString(-943718069), String.Empty), True, False)
                        End If
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707339), ComplementoFiscal.RFCReceptor, True, False)
                        If ComplementoFiscal.CuentaReceptor IsNot Nothing Then
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943707301), ComplementoFiscal.CuentaReceptor.Replace(StringDecoder.GetString(-943718069), String.Empty), True, False)
                        End If
                    End If
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943707295), ComplementoFiscal.TipoCadenaPago, True, False)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943707277), ComplementoFiscal.CertificadoPago, True, False)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943707264), ComplementoFiscal.CadenaPago, True, False)
                    AgregarAtributo(Escritor, StringDecoder.GetString(-943707234), ComplementoFiscal.SelloPago, True, False)

                    If Not ComplementoFiscal.TienePagados Then
                        .WriteStartElement(PrefijoPago, StringDecoder.GetString(-943707218), EspacioPago)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707209), ComplementoFiscal.CFDIRelacionado, False, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943706147), ComplementoFiscal.Serie, False, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943706135), ComplementoFiscal.Folio, False, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707175), MonedaDR, False, False)
                        If MonedaDR <> Moneda Then
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943707178), AppGlobals.Functions.Formato(ComplementoFiscal.TipoCambioDR, tvTipoCampo.Moneda, 6, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), False, False)
                        End If
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707141), ComplementoFiscal.MetodoPago, False, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707634), CStr(iNumParcialidad), False, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707627), AppGlobals.Functions.Formato(ComplementoFiscal.SaldoAnterior, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), True, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707609), AppGlobals.Functions.Formato(ComplementoFiscal.ImportePagado, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), False, False)
                        AgregarAtributo(Escritor, StringDecoder.GetString(-943707593), AppGlobals.Functions.Formato(ComplementoFiscal.SaldoInsoluto, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), False, False)
                        .WriteEndElement()
                    Else
                        For Each Pagado As clsComplementoFiscal.CFDIPagado In ComplementoFiscal.CFDIPagados
                            .WriteStartElement(PrefijoPago, StringDecoder.GetString(-943707218), EspacioPago)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943707209), Pagado.IDDocumento, False, False)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943706147), Pagado.Serie, False, False)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943706135), Pagado.Folio, False, False)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943707175), Pagado.MonedaDR, False, False)
                            If Pagado.MonedaDR <> Moneda Then
                                AgregarAtributo(Escritor, StringDecoder.GetString(-943707178), AppGlobals.Functions.Formato(Pagado.TipoCambioDR, tvTipoCampo.Moneda, 6, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), False, False)
                            End If
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943707141), Pagado.MetodoDePagoDR, False, False)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943707634), CStr(Pagado.NumParcialidad), False, False)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943707627), AppGlobals.Functions.Formato(Pagado.ImpSaldoAnt, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), True, False)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943707609), AppGlobals.Functions.Formato(Pagado.ImpPagado, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), False, False)
                            AgregarAtributo(Escritor, StringDecoder.GetString(-943707593), AppGlobals.Functions.Formato(Pagado.ImpSaldoInsoluto, tvTipoCampo.Moneda, Empresa.DecimalImportesVenta, True, False).Replace(StringDecoder.GetString(-943717017), String.Empty), False, False)
                            .WriteEndElement()
                        Next
                    End If
                    .WriteEndElement()
                    ComplementoAbierto = True
                End If

                ' Closes the wrapper opened by the first complement written.
                If ComplementoAbierto Then
                    .WriteEndElement()
                End If

                ' Closes the root; Flush and Close push everything into XmlSalida before it is
                ' read below.
                .WriteEndElement()
                .WriteEndDocument()
                .Flush()
                .Close()
            End With

            ' A fixed text is replaced by another throughout the XML text, ignoring case, before
            ' the UTF-8 bytes are produced.
            Dim XmlTexto As String = Replace(XmlSalida.ToString(), StringDecoder.GetString(-943703755), StringDecoder.GetString(-943703718), 1, -1, CompareMethod.Text)
            XmlComprobante = Encoding.UTF8.GetBytes(XmlTexto)
        End Using

        ' Releases the tax set once the XML is complete.
        Impuestos.Dispose()
        Return True
    End Function

    ''' <summary>
    ''' Writes one attribute: Nothing becomes empty, an optional value that is empty or reads as
    ''' numeric zero is skipped, so "0.00" is dropped and "0.50" kept, and a kept value passes
    ''' through CFDCaracter before writing.
    ''' </summary>
    Private Sub AgregarAtributo(ByVal Escritor As XmlWriter, ByVal Nombre As String, ByVal Valor As String, ByVal Opcional As Boolean, ByVal EsReceptor As Boolean)
        If Valor Is Nothing Then
            Valor = String.Empty
        End If
        If Opcional And Valor = String.Empty Then
            Return
        End If
        If Opcional AndAlso IsNumeric(Valor) AndAlso CDec(Val(Valor)) = 0 Then
            Return
        End If
        With Escritor
            .WriteStartAttribute(Nombre)
            .WriteValue(AppGlobals.Functions.CFDCaracter(Valor, True))
            .WriteEndAttribute()
        End With
    End Sub

    ''' <summary>
    ''' Chain counterpart of AgregarAtributo: the value first passes through CFDCaracter, then the
    ''' same optional rules apply, and a kept value is appended after the separator text.
    ''' </summary>
    Private Sub AgregarCampo(ByVal Cadena As StringBuilder, ByVal Valor As String, ByVal Opcional As Boolean)
        If Valor Is Nothing Then
            Valor = String.Empty
        End If
        Valor = AppGlobals.Functions.CFDCaracter(Valor, True)
        If Opcional And Valor = String.Empty Then
            Return
        End If
        If Opcional AndAlso IsNumeric(Valor) AndAlso CDec(Val(Valor)) = 0 Then
            Return
        End If
        Cadena.Append(StringDecoder.GetString(-943715399) & Valor)
    End Sub

    ''' <summary>
    ''' Same rules as AgregarCampo but returns the separator plus value, or empty, so callers can
    ''' join several pieces in one Append.
    ''' </summary>
    Private Function FormatearCampo(ByVal Valor As String) As String
        Valor = AppGlobals.Functions.CFDCaracter(Valor, True)
        If Valor = String.Empty Then
            Return String.Empty
        End If
        If IsNumeric(Valor) AndAlso CDec(Val(Valor)) = 0 Then
            Return String.Empty
        End If
        Return StringDecoder.GetString(-943715399) & Valor
    End Function

    ''' <summary>
    ''' Only records that disposal happened; Dispose calls it with True and then suppresses
    ''' finalization.
    ''' </summary>
    Protected Sub LiberarRecursos(ByVal disposing As Boolean)
        disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        LiberarRecursos(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Devuelve el XML timbrado del documento con el certificado incluido
    ''' </summary>
    Public Function ObtenerXmlDocumento(ByVal IDDocumento As Long) As Byte()
        ' Returns an empty array when the document has no stored row. Otherwise the XML is
        ' reversed with IDDocumento as seed, read as UTF-8, the fixed text written by
        ' GenerarXmlComprobante is replaced by the base64 of the certificate from
        ' ObtenerCertificado, and the result is encoded again.
        Using dt As DataTable = oConexion.Consultar(StringDecoder.GetString(-943718190) & CStr(IDDocumento), True)
            If dt.Rows.Count = 0 Then
                Return New Byte() {}
            End If
            Dim dr As DataRow = dt.Rows(0)
            Return Encoding.UTF8.GetBytes(Encoding.UTF8.GetString(LicenseManager.XorWithSeededStreamReversed(CType(dr.Item(StringDecoder.GetString(-943716409)), Byte()), IDDocumento)).Replace(StringDecoder.GetString(-943717609), Convert.ToBase64String(ObtenerCertificado(CLng(dr.Item(StringDecoder.GetString(-943717558)))))))
        End Using
    End Function

    ''' <summary>
    ''' Text of the last failure in EmitirComprobante.
    ''' </summary>
    Public ReadOnly Property MensajeError As String
        Get
            Return msgError
        End Get
    End Property

    ''' <summary>
    ''' Each row holds one text split on a fixed separator into key, value, label and a template.
    ''' The template's date token is filled with dTipoCambio, and each non-empty ListaComplements
    ''' entry fills its token: entry 0 a fixed token, entry n a token built with n+1, so entry 2
    ''' fills the token numbered 3. Only changed templates are kept.
    ''' </summary>
    Private Function CargarReemplazos(ByVal IDSucursal As Long, ByVal IDCliente As Long) As List(Of ReemplazoConcepto)
        Dim Partes As String()
        Dim Reemplazado As Boolean
        Dim Texto As String
        Dim Indice As Integer
        Dim Lista As New List(Of ReemplazoConcepto)

        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943703712) & CStr(IDSucursal) & StringDecoder.GetString(-943703643) & CStr(IDCliente), True)
            For Each dr As DataRow In dt.Rows
                Partes = Split(CStr(dr.Item(StringDecoder.GetString(-943716409))), StringDecoder.GetString(-943703625))
                ' Rows with three parts or fewer are skipped.
                If Partes.Length > 3 Then
                    Reemplazado = False
                    Texto = Partes(3)
                    If Texto.Contains(StringDecoder.GetString(-943703613)) Then
                        Texto = Texto.Replace(StringDecoder.GetString(-943703613), AppGlobals.Functions.Formato(dTipoCambio, tvTipoCampo.FechaHora, 0, True, False))
                        Reemplazado = True
                    End If

                    ' Every index is visited; empty entries are skipped but still count, so a
                    ' token's number follows the entry's position in the split.
                    For Indice = 0 To ListaComplements.Length - 1
                        If ListaComplements(Indice).Length > 0 Then
                            If Indice = 0 Then
                                If Texto.Contains(StringDecoder.GetString(-943703576)) Then
                                    Texto = Texto.Replace(StringDecoder.GetString(-943703576), ListaComplements(Indice))
                                    Reemplazado = True
                                End If
                            ElseIf Texto.Contains(StringDecoder.GetString(-943703564) & CStr(Indice + 1) & StringDecoder.GetString(-943704047)) Then
                                Texto = Texto.Replace(StringDecoder.GetString(-943703564) & CStr(Indice + 1) & StringDecoder.GetString(-943704047), ListaComplements(Indice))
                                Reemplazado = True
                            End If
                        End If
                    Next

                    ' Both checks are needed: a token replaced by identical text sets Reemplazado
                    ' without changing the template, and such a row is not added.
                    If Reemplazado AndAlso Partes(3) <> Texto Then
                        ' The structure starts from its default with all four strings Nothing;
                        ' every field is then assigned from Split results, so the Length checks in
                        ' EmitirComprobante never meet Nothing.
                        Dim Reemplazo As ReemplazoConcepto = Nothing
                        Reemplazo.Clave = Partes(0)
                        Reemplazo.Valor = Partes(1)
                        Reemplazo.Etiqueta = Partes(2)
                        Reemplazo.Texto = Texto
                        Lista.Add(Reemplazo)
                    End If
                End If
            Next
        End Using

        Return Lista
    End Function

    ''' <summary>
    ''' Trims the number and removes a fixed text; when exactly 15 characters remain and they are
    ''' numeric, the number is reformatted with a fixed pattern, otherwise the original untrimmed
    ''' value is returned. Fifteen digits fit in a Long, so CLng does not overflow here.
    ''' </summary>
    Private Function FormatearPedimento(ByVal Pedimento As String) As String
        If Pedimento.Trim().Replace(StringDecoder.GetString(-943718069), String.Empty).Length = 15 Then
            If IsNumeric(Pedimento.Trim().Replace(StringDecoder.GetString(-943718069), String.Empty)) Then
                Return Format(CLng(Pedimento.Trim().Replace(StringDecoder.GetString(-943718069), String.Empty)), StringDecoder.GetString(-943707556))
            End If
            Return Pedimento
        End If
        Return Pedimento
    End Function

#Region "Clases Internas"

    ''' <summary>
    ''' One replacement loaded by CargarReemplazos: Clave and Valor, when not empty, each drive a
    ''' search and replace in the stamped XML, and Texto goes into the extra block.
    ''' </summary>
    Friend Structure ReemplazoConcepto
        Friend Clave As String
        Friend Valor As String
        Friend Etiqueta As String
        Friend Texto As String
    End Structure

#End Region

End Class
