Imports DrataLor
Imports System.Xml

''' <summary>
''' Handles stamping and cancellation of one invoice record through the provider chosen for its
''' company. The constructor loads credentials from the database, and Stamp and CancelAndLog then
''' pick a provider routine from tipoPAC. Results come back mainly through the Friend fields below
''' rather than return values, so callers read those fields after each call.
''' </summary>
Public NotInheritable Class CfdiStamper
    Implements IDisposable

#Region "Propiedades"
    ''' <summary>
    ''' Set by Dispose(Boolean). It only guards the one-time release of the progress form reference;
    ''' no stamping or cancelling method checks it before running.
    ''' </summary>
    Private blnDisposed As Boolean = False
    ''' <summary>
    ''' Company key, appended to the constructor's credential query.
    ''' </summary>
    Private lngIdEmpresaCFDi As Long
    ''' <summary>
    ''' Record id, used both as the key of the certificate queries and as the seed that
    ''' XorWithSeededStreamReversed uses to decode the stored certificate, key and password bytes of
    ''' that record.
    ''' </summary>
    Private lngIdCFDi As Long
    ''' <summary>
    ''' Decoded from the database in the constructor. In productive mode it is then replaced by a
    ''' fixed value for the first two providers handled in the constructor's Select.
    ''' </summary>
    Private usuario As String = String.Empty
    Private password As String = String.Empty
    ''' <summary>
    ''' Chooses the routine that Stamp and CancelAndLog call. If no credential row was found it
    ''' keeps its default value, and any value outside the three handled cases makes Stamp return
    ''' False and CancelAndLog return False.
    ''' </summary>
    Private tipoPAC As Estructuras.dcTipoPAC
    ''' <summary>
    ''' Optional. Each remote call starts and then ends a progress indicator only when this is not
    ''' Nothing, so passing Nothing runs the same logic with no UI.
    ''' </summary>
    Private frmAvisos As Windows.Forms.Form
    ''' <summary>
    ''' Read from the certificate-key row. It is the issuer value in the QR text, is sent encoded to
    ''' the third provider, and is the cancellation RFC in CancelViaFn when not productive. It stays
    ''' Nothing if no key id was found.
    ''' </summary>
    Private strClaveEmpresa As String
    ''' <summary>
    ''' True only when the stored environment byte equals 2. It selects productive URLs and the
    ''' fixed credentials, and it is passed as a flag to the third provider.
    ''' </summary>
    Private blnProductivo As Boolean = False
    ''' <summary>
    ''' Account text passed unchanged to the third provider's stamp and cancel calls.
    ''' </summary>
    Private strCuenta As String = String.Empty

    ''' <summary>
    ''' Result fields. Each routine overwrites only the fields it reaches and none are cleared
    ''' between calls, so after an early failure the fields not touched still hold values from an
    ''' earlier call on the same instance.
    ''' </summary>
    Friend _uuid As String = String.Empty
    Friend _tfdVersion As String = String.Empty
    Friend _stampDate As DateTime
    Friend _satSeal As Byte() = New Byte() {}
    Friend _satCertificateNumber As String = String.Empty
    Friend _originalChain As Byte() = New Byte() {}
    Friend _stampedXml As Byte() = New Byte() {}
    Friend _qrCodeImage As Byte() = New Byte() {}
    ''' <summary>
    ''' Holds the provider's numeric status, the detail status, or 1000 when the licensed module
    ''' check fails. Success paths that extract data force it to 200.
    ''' </summary>
    Friend _resultStatus As Integer = 0
    ''' <summary>
    ''' Cancellation receipt bytes, filled by the cancel routines only when a receipt is present or
    ''' returned.
    ''' </summary>
    Friend _receiptBytes As Byte() = New Byte() {}
    Friend _resultMessage As String = String.Empty
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Runs up to two database queries. With no row for the company, the credentials stay empty,
    ''' lngIdLlavesCertificado stays 0, and the certificate-key query is skipped, leaving
    ''' strClaveEmpresa unset.
    ''' </summary>
    Friend Sub New(ByVal idCFDi As Long, ByVal lngIdEmpresaCFDi As Long, ByVal strCuenta As String, ByVal frmMsgProgreso As Windows.Forms.Form, ByVal tipoFolio As Estructuras.dcTipoFolio)
        Me.lngIdCFDi = idCFDi
        Me.lngIdEmpresaCFDi = lngIdEmpresaCFDi
        Me.frmAvisos = frmMsgProgreso
        Me.strCuenta = strCuenta
        ' Must be assigned before the credential Select below, which reads it to choose the
        ' productive credential pair.
        Me._TipoFolio = tipoFolio

        '----- RECUPERAR CREDENCIALES DEL TIMBRADO -----
        Dim lngIdLlavesCertificado As Long = 0
        ' The query text is built by concatenating the numeric company id; only the first row is
        ' used when several are returned.
        Using dtLlaves As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943707528) & CStr(Me.lngIdEmpresaCFDi), True)
            If dtLlaves.Rows.Count > 0 Then
                Dim drTemp As DataRow = dtLlaves.Rows(0)

                ' Decoding chain: stored bytes are XORed with a stream seeded by a numeric column
                ' of the same row, turned into text with the system default code page, then passed
                ' to DecodeCipherText. The user name and password use the same seed column.
                Me.usuario = LicenseManager.DecodeCipherText(System.Text.Encoding.Default.GetString(LicenseManager.XorWithSeededStreamReversed(CType(drTemp.Item(StringDecoder.GetString(-943716409)), Byte()), CLng(drTemp.Item(StringDecoder.GetString(-943717056))))))
                Me.password = LicenseManager.DecodeCipherText(System.Text.Encoding.Default.GetString(LicenseManager.XorWithSeededStreamReversed(CType(drTemp.Item(StringDecoder.GetString(-943717850)), Byte()), CLng(drTemp.Item(StringDecoder.GetString(-943717056))))))
                ' The provider column is stored as a byte and cast directly to the enum, so an
                ' unknown number produces a value no Select below handles.
                Me.tipoPAC = CType(CByte(drTemp.Item(StringDecoder.GetString(-943717029))), Estructuras.dcTipoPAC)
                lngIdLlavesCertificado = CLng(drTemp.Item(StringDecoder.GetString(-943717296)))
                ' Any environment byte other than 2 means non-productive, including a missing or
                ' unexpected value.
                Me.blnProductivo = (CByte(drTemp.Item(StringDecoder.GetString(-943696601))) = 2)

                ' Only in productive mode are the decoded credentials discarded. The third
                ' provider is not in this Select, so it always keeps the decoded values.
                If Me.blnProductivo Then
                    Select Case Me.tipoPAC
                        Case Estructuras.dcTipoPAC.SolucionFactible
                            ' For the first provider, the fixed pair depends on the folio version:
                            ' FolioDigital32 gets one pair and every other folio type gets the
                            ' other.
                            If Me._TipoFolio = Estructuras.dcTipoFolio.FolioDigital32 Then
                                Me.usuario = StringDecoder.GetString(-943696590)
                                Me.password = StringDecoder.GetString(-943696553)
                            Else
                                Me.usuario = StringDecoder.GetString(-943696513)
                                Me.password = StringDecoder.GetString(-943696494)
                            End If

                        Case Estructuras.dcTipoPAC.Quadrum
                            Me.usuario = StringDecoder.GetString(-943696461)
                            Me.password = StringDecoder.GetString(-943696444)
                    End Select
                End If

                drTemp = Nothing
            End If
        End Using

        '----- RECUPERAR CLAVE CERTIFICADO -----
        If lngIdLlavesCertificado > 0 Then
            ' Expects a row to exist for a key id that is greater than zero. With none, .Item(0)
            ' raises an exception and construction fails.
            Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943696418) & CStr(lngIdLlavesCertificado), True)
                With dt.Rows
                    Dim dr As DataRow = .Item(0)

                    ' Unlike the credentials above, this column is read as text and only
                    ' DecodeCipherText is applied, with no XOR step.
                    Me.strClaveEmpresa = LicenseManager.DecodeCipherText(CStr(dr.Item(StringDecoder.GetString(-943716409))))

                    dr = Nothing
                End With
            End Using
        End If
    End Sub
#End Region
#Region "Propiedades"
    ''' <summary>
    ''' Folio version given to the constructor. It picks the productive credential pair, the
    ''' cancellation type text in CancelViaFn, and the folio enum sent to the third provider.
    ''' </summary>
    Dim _TipoFolio As Estructuras.dcTipoFolio
#End Region

#Region "Enterprise Services Functions"
    ''' <summary>
    ''' Sends the XML to the routine for tipoPAC and returns that routine's result. For an unhandled
    ''' provider it returns False without touching the result fields.
    ''' </summary>
    Friend Function Stamp(ByVal bytXml() As Byte) As Boolean
        Select Case Me.tipoPAC
            Case Estructuras.dcTipoPAC.SolucionFactible
                Return Me.StampViaSolucionFactible(bytXml)

            Case Estructuras.dcTipoPAC.Quadrum
                Return Me.StampViaFn(bytXml)

            Case Estructuras.dcTipoPAC.EvreLor
                Return Me.StampViaEvreLor(bytXml)

        End Select

        Return False
    End Function

    ''' <summary>
    ''' Cancels through the provider routine. Only when that succeeds, the TipoFolio argument is
    ''' FolioDigital33, and the object type is one of the four listed does it run a database
    ''' command. The result of the cancel is returned whether or not the command runs.
    ''' </summary>
    Friend Function CancelAndLog(ByVal strUUID As String, ByVal lngIdCFDiEncabezado As Long, ByVal lngIdObjeto As Long, ByVal tipoObjeto As Estructuras.dcTipoObjeto, ByVal TipoFolio As Estructuras.dcTipoFolio) As Boolean
        Dim blnCancelar As Boolean = False
        Select Case Me.tipoPAC
            Case Estructuras.dcTipoPAC.SolucionFactible
                blnCancelar = Me.CancelViaSolucionFactible(strUUID)
            Case Estructuras.dcTipoPAC.Quadrum
                blnCancelar = Me.CancelViaFn(strUUID)
            Case Estructuras.dcTipoPAC.EvreLor
                blnCancelar = Me.CancelViaEvreLor(strUUID)
            Case Else
                Return False
        End Select

        ' Compares the TipoFolio parameter, not the _TipoFolio field, so the logging decision
        ' follows the caller's argument even if it differs from the constructor's.
        If (blnCancelar = True) And (TipoFolio = Estructuras.dcTipoFolio.FolioDigital33) Then
            Select Case tipoObjeto
                Case Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.Pedido, Estructuras.dcTipoObjeto.NotaCredito, Estructuras.dcTipoObjeto.FacturaCancelada
                    ' The command text joins the header id, object id and numeric object type with
                    ' a fixed separator; its result is not checked.
                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943696393) & CStr(lngIdCFDiEncabezado) & StringDecoder.GetString(-943717017) & CStr(lngIdObjeto) & StringDecoder.GetString(-943717017) & CStr(CInt(tipoObjeto)) & StringDecoder.GetString(-943696847), False)
            End Select
        End If
        Return blnCancelar
    End Function
#End Region

#Region "Funciones"
    ''' <summary>
    ''' Requires licensed module 1. It sends the XML, with the certificate inserted, as base64 to
    ''' the web-service proxy and then checks two levels of status: the envelope, then the first
    ''' per-document result.
    ''' </summary>
    Private Function StampViaSolucionFactible(ByVal bytXml() As Byte) As Boolean
        ' With the module disabled, no request is made; the status becomes 1000 and the message a
        ' fixed text.
        If Not LicenseManager.ModuleEnabled(1) Then
            Me._resultMessage = StringDecoder.GetString(-943696799)
            Me._resultStatus = 1000
            Return False
        End If

        Dim detalle As Fenleza.solucionfactible.CFDIResultadoCertificacion
        Dim xmlDoc As XmlDocument
        Dim resultado As Fenleza.solucionfactible.CFDICertificacion
        Dim blnTimbrado As Boolean
        Dim strUrl As String = String.Empty
        ' The URL is chosen by environment; the same two URLs are used for cancelling in
        ' CancelViaSolucionFactible.
        If Me.blnProductivo Then
            strUrl = StringDecoder.GetString(-943696722)
        Else
            strUrl = StringDecoder.GetString(-943696117)
        End If

        Dim ws As New Fenleza.solucionfactible.Timbrado()
        ws.Url = strUrl
        If Me.frmAvisos IsNot Nothing Then
            AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.frmAvisos)
            AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943696034))
        End If

        resultado = Nothing
        Dim strRfcReceptor, strTotal, strIdExtranjero As String
        Try
            ' If no certificate row exists, InsertCertificate returns an empty array, so an empty
            ' base64 payload is sent.
            resultado = ws.timbrarBase64(Me.usuario, Me.password, Convert.ToBase64String(Me.InsertCertificate(bytXml)), False)
        Catch ex As Exception
            Me._resultMessage = ex.Message
            If Me.frmAvisos IsNot Nothing Then
                AppGlobals.Functions.TerminarProgreso()
            End If
            Return False
        End Try

        If Me.frmAvisos IsNot Nothing Then
            AppGlobals.Functions.TerminarProgreso()
        End If

        ' Any envelope status other than 200 stops here, with the envelope's own status and
        ' message.
        If resultado.status <> 200 Then
            Me._resultMessage = resultado.mensaje
            Me._resultStatus = resultado.status
            Return False
        End If

        ' Only the first per-document result is read, which assumes the reply holds at least one.
        detalle = resultado.resultados(0)
        Me._resultStatus = detalle.status
        Me._resultMessage = detalle.mensaje

        ' Statuses 200 and 307 are both handled as stamped with full extraction. _resultStatus is
        ' then forced to 200, so callers see 200 for either.
        Select Case detalle.status
            Case 200, 307
                Me._stampedXml = detalle.cfdiTimbrado
                xmlDoc = New XmlDocument()
                ' The stamped XML is parsed because the stamp date and the receptor and total
                ' values for the QR code are read from its attributes, not from the result object.
                xmlDoc.LoadXml(System.Text.Encoding.UTF8.GetString(Me._stampedXml))
                Me._uuid = detalle.uuid
                Me._tfdVersion = detalle.versionTFD
                Me._satSeal = System.Text.Encoding.UTF8.GetBytes(detalle.selloSAT)
                Me._satCertificateNumber = detalle.certificadoSAT
                Me._originalChain = System.Text.Encoding.UTF8.GetBytes(detalle.cadenaOriginal)
                ' The date attribute uses a T between the date and time parts. Replacing it with a
                ' space lets CDate parse the value, using the current culture's rules.
                Me._stampDate = CDate(Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943696001), StringDecoder.GetString(-943695971)).Replace("T"c, " "c))

                strIdExtranjero = String.Empty
                ' The foreign id is read only when a certain attribute on another element is
                ' non-empty; otherwise it stays empty and the QR uses the receptor's RFC.
                If Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695967), StringDecoder.GetString(-943707995)).Length > 0 Then
                    strIdExtranjero = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695949), StringDecoder.GetString(-943707898))
                End If
                ' Two attribute names are tried in turn for the receptor and for the total; the
                ' second is read only when the first comes back empty.
                strRfcReceptor = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695949), StringDecoder.GetString(-943705597))
                If strRfcReceptor.Length = 0 Then
                    strRfcReceptor = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695949), StringDecoder.GetString(-943706392))
                End If
                strTotal = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695929), StringDecoder.GetString(-943711212))
                If strTotal.Length = 0 Then
                    strTotal = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695929), StringDecoder.GetString(-943706520))
                End If

                Me._qrCodeImage = Me.BuildQRCode(Me.strClaveEmpresa, strRfcReceptor, strIdExtranjero, strTotal, Me._uuid)
                blnTimbrado = True
                Me._resultStatus = 200

            ' These statuses also return True, but nothing is extracted. _resultStatus and
            ' _resultMessage hold the detail values, and the stamped fields keep whatever they
            ' held before.
            Case 633, 632, 403, 402, 401
                blnTimbrado = True

            Case Else
                blnTimbrado = False
        End Select

        detalle = Nothing
        ws.Dispose()
        Return blnTimbrado
    End Function

    ''' <summary>
    ''' Reads the record's certificate, key and key password, all decoded with the record id as
    ''' seed. It then cancels a single UUID as a one-element array and interprets the envelope
    ''' status, the detail status and the UUID status in turn.
    ''' </summary>
    Public Function CancelViaSolucionFactible(ByVal strUUID As String) As Boolean
        Dim resultado As Fenleza.solucionfactible.CFDICancelacion
        Dim detalle As Fenleza.solucionfactible.CFDIResultadoCancelacion
        Dim dr As DataRow
        Dim strUrl As String = String.Empty
        If Me.blnProductivo Then
            strUrl = StringDecoder.GetString(-943696722)
        Else
            strUrl = StringDecoder.GetString(-943696117)
        End If

        Dim intPos As Integer
        Dim strCertificado, strPassword, strLlave As String
        ' The Using block disposes the proxy on every return, including the early ones inside it.
        Using ws As New Fenleza.solucionfactible.Timbrado()
        ws.Url = strUrl
        strCertificado = String.Empty
        strLlave = String.Empty
        strPassword = String.Empty

        ' With no certificate row, it returns False without setting any result field or contacting
        ' the service.
        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943695892) & CStr(Me.lngIdCFDi), True)
            If dt.Rows.Count = 0 Then
                Return False
            End If

            dr = dt.Rows(0)
            ' The certificate and key go to the service as base64 of the decoded bytes, while the
            ' password is decoded further to text.
            strCertificado = Convert.ToBase64String(LicenseManager.XorWithSeededStreamReversed(CType(dr.Item(StringDecoder.GetString(-943717029)), Byte()), Me.lngIdCFDi))
            strLlave = Convert.ToBase64String(LicenseManager.XorWithSeededStreamReversed(CType(dr.Item(StringDecoder.GetString(-943716409)), Byte()), Me.lngIdCFDi))
            strPassword = LicenseManager.DecodeCipherText(System.Text.Encoding.Default.GetString(LicenseManager.XorWithSeededStreamReversed(CType(dr.Item(StringDecoder.GetString(-943717850)), Byte()), Me.lngIdCFDi)))
            dr = Nothing
        End Using

        If Me.frmAvisos IsNot Nothing Then
            AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.frmAvisos)
            AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943696353))
        End If

        resultado = Nothing
        Try
            resultado = ws.cancelarBase64(Me.usuario, Me.password, New String() {strUUID}, strCertificado, strLlave, strPassword)
        Catch ex As Exception
            Me._resultMessage = ex.Message
            If Me.frmAvisos IsNot Nothing Then
                AppGlobals.Functions.TerminarProgreso()
            End If
            Return False
        End Try

        If Me.frmAvisos IsNot Nothing Then
            AppGlobals.Functions.TerminarProgreso()
        End If

        ' The envelope is accepted when its status is 200 or 201; anything else returns False with
        ' the envelope's status and message.
        If Not (resultado.status = 200) And Not (resultado.status = 201) Then
            Me._resultMessage = resultado.mensaje
            Me._resultStatus = resultado.status
            Return False
        End If

        detalle = resultado.resultados(0)
        Me._resultStatus = detalle.status
        Me._resultMessage = detalle.mensaje

        ' InStr is 1-based and case-insensitive. If the marker starts at position 11,
        ' Substring(10) from the marker onward becomes the receipt, and Substring(0, 10) before it
        ' stays as the message.
        intPos = InStr(detalle.mensaje, StringDecoder.GetString(-943696330), CompareMethod.Text)
        If intPos > 0 Then
            Me._receiptBytes = System.Text.Encoding.UTF8.GetBytes(resultado.resultados(0).mensaje.Substring(intPos - 1).Trim())
            Me._resultMessage = resultado.resultados(0).mensaje.Substring(0, intPos - 1)
        End If

        Me._uuid = strUUID
        ' With detail status 200, success needs statusUUID to equal one of two fixed values.
        ' Otherwise the status becomes Val(statusUUID), for example 205 from "205", or 0 when the
        ' text starts with no digits. Any other detail status returns True.
        If detalle.status = 200 Then
            If detalle.statusUUID = StringDecoder.GetString(-943696315) Or detalle.statusUUID = StringDecoder.GetString(-943696289) Then
                Return True
            End If
            Me._resultStatus = CInt(Val(detalle.statusUUID))
            Return False
        End If

        Return True
        End Using
    End Function

    ''' <summary>
    ''' Replaces every occurrence of a fixed marker in the XML text with the base64 certificate of
    ''' the record. The XML round-trips through UTF-8, so the input is expected in that encoding.
    ''' With no row, it returns an empty array.
    ''' </summary>
    Private Function InsertCertificate(ByVal bytXml() As Byte) As Byte()
        Dim strCertificado As String = String.Empty
        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943717564) & CStr(Me.lngIdCFDi), True)
            If dt.Rows.Count = 0 Then
                Return New Byte() {}
            End If

            Dim dr As DataRow = dt.Rows(0)
            strCertificado = Convert.ToBase64String(LicenseManager.XorWithSeededStreamReversed(CType(dr.Item(StringDecoder.GetString(-943717029)), Byte()), Me.lngIdCFDi))
            dr = Nothing
        End Using

        Return System.Text.Encoding.UTF8.GetBytes(System.Text.Encoding.UTF8.GetString(bytXml).Replace(StringDecoder.GetString(-943717609), strCertificado))
    End Function

    ''' <summary>
    ''' Requires licensed module 2. It sends the XML text through RemoteApiClient.TrySendRequest,
    ''' whose last three arguments are read afterwards as the stamped XML, code and message. All
    ''' stamp data is then read from attributes of the returned XML.
    ''' </summary>
    Private Function StampViaFn(ByVal bytXml() As Byte) As Boolean
        If Not LicenseManager.ModuleEnabled(2) Then
            Me._resultMessage = StringDecoder.GetString(-943696799)
            Me._resultStatus = 1000
            Return False
        End If

        Dim xmlDoc As XmlDocument
        Dim strCodigo As String
        Dim strUrl As String = String.Empty
        If Me.blnProductivo Then
            strUrl = StringDecoder.GetString(-943696279)
        Else
            strUrl = StringDecoder.GetString(-943696245)
        End If

        If Me.frmAvisos IsNot Nothing Then
            AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.frmAvisos)
            AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943696034))
        End If

        strCodigo = String.Empty
        Dim strMensaje As String = String.Empty
        Dim strRfcReceptor, strTotal As String
        Dim strXmlTimbrado As String = String.Empty
        Dim strIdExtranjero As String
        Try
            ' A False return sets only the message; the status keeps its earlier value and the
            ' progress indicator is ended.
            If Not RemoteApiClient.TrySendRequest(strUrl, Me.usuario, Me.password, System.Text.Encoding.UTF8.GetString(Me.InsertCertificate(bytXml)), strXmlTimbrado, strCodigo, strMensaje) Then
                Me._resultMessage = strMensaje
                If Me.frmAvisos IsNot Nothing Then
                    AppGlobals.Functions.TerminarProgreso()
                End If
                Return False
            End If
        Catch ex As Exception
            Me._resultMessage = ex.Message
            If Me.frmAvisos IsNot Nothing Then
                AppGlobals.Functions.TerminarProgreso()
            End If
            Return False
        End Try

        If Me.frmAvisos IsNot Nothing Then
            AppGlobals.Functions.TerminarProgreso()
        End If

        ' Only one fixed code counts as success. Any other code produces a message built from the
        ' code and text, with the status set to Val of the code.
        If strCodigo <> StringDecoder.GetString(-943696234) Then
            Me._resultMessage = StringDecoder.GetString(-943696224) & strCodigo & StringDecoder.GetString(-943704790) & strMensaje
            Me._resultStatus = CInt(Val(strCodigo))
            Return False
        End If

        Me._resultStatus = CInt(Val(strCodigo))
        Me._resultMessage = strMensaje

        Dim strSelloCFD As String
        Select Case strCodigo
            Case StringDecoder.GetString(-943696234)
                Me._stampedXml = System.Text.Encoding.UTF8.GetBytes(strXmlTimbrado)
                xmlDoc = New XmlDocument()
                xmlDoc.LoadXml(strXmlTimbrado)
                ' The UUID, version, date, seal and certificate number all come from the same
                ' element. The version, seal and certificate number each fall back to a second
                ' attribute name when the first is empty.
                Me._uuid = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943696001), StringDecoder.GetString(-943706401))
                Me._tfdVersion = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943696001), StringDecoder.GetString(-943706010))
                If Me._tfdVersion.Length = 0 Then
                    Me._tfdVersion = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943696001), StringDecoder.GetString(-943702120))
                End If
                Me._stampDate = CDate(Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943696001), StringDecoder.GetString(-943695971)).Replace("T"c, " "c))
                ' The seal is stored as the UTF-8 bytes of its attribute text, not decoded from
                ' base64.
                Me._satSeal = System.Text.Encoding.UTF8.GetBytes(Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943696001), StringDecoder.GetString(-943696193)))
                If Me._satSeal.Length = 0 Then
                    Me._satSeal = System.Text.Encoding.UTF8.GetBytes(Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943696001), StringDecoder.GetString(-943696180)))
                End If
                Me._satCertificateNumber = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943696001), StringDecoder.GetString(-943696163))
                If Me._satCertificateNumber.Length = 0 Then
                    Me._satCertificateNumber = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943696001), StringDecoder.GetString(-943696158))
                End If
                strSelloCFD = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943696001), StringDecoder.GetString(-943697653))

                ' The original chain is rebuilt locally in one of two layouts chosen by version.
                ' The second layout adds the CFD seal and reads the seal from the fallback
                ' attribute name. For any other version, _originalChain keeps its previous value.
                If Me._tfdVersion = StringDecoder.GetString(-943702428) Then
                    Me._originalChain = System.Text.Encoding.UTF8.GetBytes(StringDecoder.GetString(-943697633) & Me._uuid & StringDecoder.GetString(-943715399) & Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943696001), StringDecoder.GetString(-943695971)) & StringDecoder.GetString(-943715399) & Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943696001), StringDecoder.GetString(-943696193)) & StringDecoder.GetString(-943715399) & Me._satCertificateNumber & StringDecoder.GetString(-943704606))
                ElseIf Me._tfdVersion = StringDecoder.GetString(-943702122) Then
                    Me._originalChain = System.Text.Encoding.UTF8.GetBytes(StringDecoder.GetString(-943697622) & Me._uuid & StringDecoder.GetString(-943715399) & Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943696001), StringDecoder.GetString(-943695971)) & StringDecoder.GetString(-943715399) & strSelloCFD & StringDecoder.GetString(-943715399) & Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943696001), StringDecoder.GetString(-943696180)) & StringDecoder.GetString(-943715399) & Me._satCertificateNumber & StringDecoder.GetString(-943704606))
                End If

                strIdExtranjero = String.Empty
                If Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695967), StringDecoder.GetString(-943707995)).Length > 0 Then
                    strIdExtranjero = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695949), StringDecoder.GetString(-943707898))
                End If
                strRfcReceptor = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695949), StringDecoder.GetString(-943705597))
                If strRfcReceptor.Length = 0 Then
                    strRfcReceptor = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695949), StringDecoder.GetString(-943706392))
                End If
                strTotal = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695929), StringDecoder.GetString(-943711212))
                If strTotal.Length = 0 Then
                    strTotal = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695929), StringDecoder.GetString(-943706520))
                End If

                ' Only this success path builds the QR and forces the status to 200 before
                ' returning True.
                Me._qrCodeImage = Me.BuildQRCode(Me.strClaveEmpresa, strRfcReceptor, strIdExtranjero, strTotal, Me._uuid)
                Me._resultStatus = 200
                Return True
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Builds the QR text from a fixed prefix, the URL-encoded issuer, either the URL-encoded
    ''' receptor or the unencoded foreign id, the total and the UUID. It encodes that text at scale
    ''' 3, error correction Q, byte mode and fixed version 8, then converts the image to bytes
    ''' through ImagenBytes.
    ''' </summary>
    Private Function BuildQRCode(ByVal strRfcEmisor As String, ByVal strRfcReceptor As String, ByVal strIdExtranjero As String, ByVal strTotal As String, ByVal strUUID As String) As Byte()
        Dim strCadena As String
        Dim qrEncoder As New objQR.QRCode.Codec.QRCodeEncoder()
        strCadena = String.Empty

        If strIdExtranjero.Length = 0 Then
            ' The total goes through Val, then Format with a fixed pattern, so text that starts
            ' with no number prints as zero in that pattern.
            strCadena = StringDecoder.GetString(-943697607) & System.Web.HttpUtility.UrlEncode(strRfcEmisor) & StringDecoder.GetString(-943697614) & System.Web.HttpUtility.UrlEncode(strRfcReceptor) & StringDecoder.GetString(-943697585) & Format(Val(strTotal), StringDecoder.GetString(-943697576)) & StringDecoder.GetString(-943697568) & strUUID
        Else
            strCadena = StringDecoder.GetString(-943697607) & System.Web.HttpUtility.UrlEncode(strRfcEmisor) & StringDecoder.GetString(-943697539) & strIdExtranjero & StringDecoder.GetString(-943697585) & Format(Val(strTotal), StringDecoder.GetString(-943697576)) & StringDecoder.GetString(-943697568) & strUUID
        End If

        qrEncoder.QRCodeScale = 3
        qrEncoder.QRCodeErrorCorrect = objQR.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.Q
        qrEncoder.QRCodeEncodeMode = objQR.QRCode.Codec.QRCodeEncoder.ENCODE_MODE.BYTE
        ' A fixed symbol version holds a fixed amount of data, which bounds how long the QR text
        ' can be.
        qrEncoder.QRCodeVersion = 8

        Return AppGlobals.Functions.ImagenBytes(qrEncoder.Encode(strCadena))
    End Function

    ''' <summary>
    ''' Returns the attribute from the first element with that tag name anywhere in the document. A
    ''' missing element yields an empty string here, and GetAttribute also gives an empty string for
    ''' a missing attribute, which is what callers test with Length = 0 for their fallbacks.
    ''' </summary>
    Private Function ReadAttribute(ByVal xmlDoc As XmlDocument, ByVal strTag As String, ByVal strAtributo As String) As String
        Dim nodos As XmlNodeList = xmlDoc.GetElementsByTagName(strTag)
        If nodos.Count > 0 Then
            Return CType(nodos(0), XmlElement).GetAttribute(strAtributo)
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Cancels through RemoteApiClient.TryVerifyTicket using the record's decoded password, key
    ''' bytes and certificate bytes. In productive mode the RFC sent is the same fixed value used as
    ''' the productive user name in the constructor; otherwise it is the company key.
    ''' </summary>
    Public Function CancelViaFn(ByVal strUUID As String) As Boolean
        Dim strCodigo As String
        Dim strAcuse As String
        Dim dr As DataRow
        Dim strRespuesta As String
        Dim strUrl As String = String.Empty
        Dim strRfc As String = String.Empty
        If Me.blnProductivo Then
            strRfc = StringDecoder.GetString(-943696461)
        Else
            strRfc = Me.strClaveEmpresa
        End If

        Dim strTipo As String
        Dim bytCertificado As Byte() = New Byte() {}
        Dim strPassword As String
        Dim bytLlave As Byte() = New Byte() {}
        strPassword = String.Empty

        ' With no certificate row, it returns False with no result fields set.
        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943695892) & CStr(Me.lngIdCFDi), True)
            If dt.Rows.Count = 0 Then
                Return False
            End If

            dr = dt.Rows(0)
            strPassword = LicenseManager.DecodeCipherText(System.Text.Encoding.Default.GetString(LicenseManager.XorWithSeededStreamReversed(CType(dr.Item(StringDecoder.GetString(-943717850)), Byte()), Me.lngIdCFDi)))
            bytCertificado = LicenseManager.XorWithSeededStreamReversed(CType(dr.Item(StringDecoder.GetString(-943717029)), Byte()), Me.lngIdCFDi)
            bytLlave = LicenseManager.XorWithSeededStreamReversed(CType(dr.Item(StringDecoder.GetString(-943716409)), Byte()), Me.lngIdCFDi)
            dr = Nothing
        End Using

        If Me.frmAvisos IsNot Nothing Then
            AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.frmAvisos)
            AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943696353))
        End If

        ' The productive URL matches StampViaFn's, while the test URL differs from the one used
        ' for stamping.
        If Me.blnProductivo Then
            strUrl = StringDecoder.GetString(-943696279)
        Else
            strUrl = StringDecoder.GetString(-943697546)
        End If

        strCodigo = String.Empty
        strAcuse = String.Empty
        Dim strMensaje As String = String.Empty
        strTipo = String.Empty
        ' The type text is set only for the two folio versions; for any other type it is sent
        ' empty.
        If Me._TipoFolio = Estructuras.dcTipoFolio.FolioDigital32 Then
            strTipo = StringDecoder.GetString(-943697496)
        ElseIf Me._TipoFolio = Estructuras.dcTipoFolio.FolioDigital33 Then
            strTipo = StringDecoder.GetString(-943697498)
        End If

        Dim intPos As Integer
        Try
            If Not RemoteApiClient.TryVerifyTicket(strUrl, Me.usuario, Me.password, strRfc, strUUID, strPassword, bytLlave, bytCertificado, strCodigo, strMensaje, strAcuse, strTipo) Then
                Me._resultMessage = strMensaje
                If Me.frmAvisos IsNot Nothing Then
                    AppGlobals.Functions.TerminarProgreso()
                End If
                Return False
            End If
        Catch ex As Exception
            Me._resultMessage = ex.Message
            If Me.frmAvisos IsNot Nothing Then
                AppGlobals.Functions.TerminarProgreso()
            End If
            Return False
        End Try

        If Me.frmAvisos IsNot Nothing Then
            AppGlobals.Functions.TerminarProgreso()
        End If

        ' The receipt is stored as UTF-8 and immediately decoded back, so strRespuesta equals
        ' strAcuse.
        Me._receiptBytes = System.Text.Encoding.UTF8.GetBytes(strAcuse)
        strRespuesta = System.Text.Encoding.UTF8.GetString(Me._receiptBytes)
        If strAcuse = String.Empty Then
            intPos = strRespuesta.IndexOf(StringDecoder.GetString(-943697484))
            Dim intFin As Integer = strRespuesta.IndexOf(StringDecoder.GetString(-943697448))
            ' Takes the text between a start marker plus 13 characters and an end marker. With the
            ' start at 5 and the end at 30, Substring(18, 12) becomes the code.
            If intPos >= 0 AndAlso intFin >= intPos + 13 Then
                strCodigo = strRespuesta.Substring(intPos + 13, intFin - intPos - 13)
            End If
        End If

        ' Reply codes 200, 201 and 202 are accepted; any other code fails with a message that
        ' joins the code, message and receipt, and the status set to Val of the code.
        If Not (CInt(Val(strCodigo)) = 201) And Not (CInt(Val(strCodigo)) = 200) And Not (CInt(Val(strCodigo)) = 202) Then
            Me._resultMessage = StringDecoder.GetString(-943696224) & strCodigo & StringDecoder.GetString(-943704790) & strMensaje & StringDecoder.GetString(-943718069) & strAcuse
            Me._resultStatus = CInt(Val(strCodigo))
            Return False
        End If

        ' After the check, the code is replaced by a fixed value, so the status and the True or
        ' False result depend on that value rather than on which accepted reply code arrived.
        strCodigo = StringDecoder.GetString(-943697425)
        Me._resultStatus = CInt(Val(strCodigo))
        Me._resultMessage = strAcuse
        Me._uuid = strUUID
        If Me._resultStatus = 200 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Runs without a license check and uses one URL for both environments, passing the productive
    ''' flag as an argument instead. The user name, password, company key and XML are XOR-encoded
    ''' with a seed of DayOfYear times Year, and the stamped XML in the reply is decoded with the
    ''' same seed.
    ''' </summary>
    Private Function StampViaEvreLor(ByVal bytXml() As Byte) As Boolean
        Dim xmlDoc As XmlDocument
        Dim resultado As Fenleza.evrelor.tmResultado
        Dim ws As Fenleza.evrelor.operacion
        Dim strRfcReceptor, strTotal As String
        Dim strUrl As String = String.Empty
        strUrl = StringDecoder.GetString(-943697415)
        ws = New Fenleza.evrelor.operacion()
        Dim tipoFolioWS As Fenleza.evrelor.dcTipoFolio
        Dim blnTimbrado As Boolean
        Dim strIdExtranjero As String
        ' A fixed six-hour offset behind UTC with no daylight adjustment. It is computed once, so
        ' the encoding of the request and the decoding of the reply share one seed even if the
        ' call crosses midnight.
        Dim dtFecha As DateTime = Now.ToUniversalTime().AddHours(-6)
        ws.Url = strUrl

        If Me.frmAvisos IsNot Nothing Then
            AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.frmAvisos)
            AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943696034))
        End If

        ' FolioDigital33 maps to the service's version 33; every other folio type maps to 32.
        tipoFolioWS = Fenleza.evrelor.dcTipoFolio.DigitalCFDi32
        If Me._TipoFolio = Estructuras.dcTipoFolio.FolioDigital33 Then
            tipoFolioWS = Fenleza.evrelor.dcTipoFolio.DigitalCFDi33
        End If

        Try
            resultado = ws.Timbrado33(LicenseManager.XorWithSeededStream(System.Text.Encoding.UTF8.GetBytes(Me.usuario), dtFecha.DayOfYear * dtFecha.Year), LicenseManager.XorWithSeededStream(System.Text.Encoding.UTF8.GetBytes(Me.password), dtFecha.DayOfYear * dtFecha.Year), LicenseManager.XorWithSeededStream(System.Text.Encoding.UTF8.GetBytes(Me.strClaveEmpresa), dtFecha.DayOfYear * dtFecha.Year), LicenseManager.XorWithSeededStream(Me.InsertCertificate(bytXml), dtFecha.DayOfYear * dtFecha.Year), Me.strCuenta, Me.blnProductivo, Fenleza.evrelor.tmTipoProceso.TimbradoCFDi, tipoFolioWS)
        Catch ex As Exception
            Me._resultMessage = ex.Message
            If Me.frmAvisos IsNot Nothing Then
                AppGlobals.Functions.TerminarProgreso()
            End If
            Return False
        End Try

        If Me.frmAvisos IsNot Nothing Then
            AppGlobals.Functions.TerminarProgreso()
        End If

        ' The status and message are copied from the reply before branching, so every outcome
        ' below leaves them as the service sent them.
        Me._resultMessage = resultado.MensajeError
        Me._resultStatus = CInt(resultado.ErrorStatus)

        ' On 200, the UUID, version, seal, certificate number and original chain come straight
        ' from the reply, while the date and the QR inputs are read from the decoded XML.
        Select Case CInt(resultado.ErrorStatus)
            Case 200
                With resultado
                    Me._stampedXml = LicenseManager.XorWithSeededStreamReversed(.DocumentoXMLTimbrado, dtFecha.DayOfYear * dtFecha.Year)
                    xmlDoc = New XmlDocument()
                    xmlDoc.LoadXml(System.Text.Encoding.UTF8.GetString(Me._stampedXml))
                    Me._uuid = .FolioSAT
                    Me._tfdVersion = .VersionTFD
                    Me._stampDate = CDate(Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943696001), StringDecoder.GetString(-943695971)).Replace("T"c, " "c))
                    Me._satSeal = .SelloSAT
                    Me._satCertificateNumber = .NumeroCertificadoSAT
                    Me._originalChain = .CadenaOriginalSAT

                    strIdExtranjero = String.Empty
                    If Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695967), StringDecoder.GetString(-943707995)).Length > 0 Then
                        strIdExtranjero = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695949), StringDecoder.GetString(-943707898))
                    End If
                    strRfcReceptor = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695949), StringDecoder.GetString(-943705597))
                    If strRfcReceptor.Length = 0 Then
                        strRfcReceptor = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695949), StringDecoder.GetString(-943706392))
                    End If
                    strTotal = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695929), StringDecoder.GetString(-943711212))
                    If strTotal.Length = 0 Then
                        strTotal = Me.ReadAttribute(xmlDoc, StringDecoder.GetString(-943695929), StringDecoder.GetString(-943706520))
                    End If

                    Me._qrCodeImage = Me.BuildQRCode(Me.strClaveEmpresa, strRfcReceptor, strIdExtranjero, strTotal, Me._uuid)
                End With
                blnTimbrado = True

            ' These codes, and 922 below, return True immediately with nothing extracted. Unlike
            ' the first provider's list, 401 is not included here and falls through to False.
            Case 633, 632, 403, 402
                Return True

            Case 922
                Return True

            Case Else
                Return False
        End Select

        ws.Dispose()
        Return blnTimbrado
    End Function

    ''' <summary>
    ''' Decodes the record's certificate, key and password with the record id as seed, converts the
    ''' password to UTF-8 bytes, then re-encodes all three and the credentials with the date seed
    ''' before sending. Replies of 200, 201 or 202 count as cancelled.
    ''' </summary>
    Public Function CancelViaEvreLor(ByVal strUUID As String) As Boolean
        Dim blnCancelado As Boolean
        Dim resultado As Fenleza.evrelor.tmResultado
        Dim dr As DataRow
        Dim ws As Fenleza.evrelor.operacion
        Dim strUrl As String = String.Empty
        strUrl = StringDecoder.GetString(-943697415)
        ws = New Fenleza.evrelor.operacion()
        Dim tipoFolioWS As Fenleza.evrelor.dcTipoFolio
        Dim bytCertificado, bytPassword, bytLlave As Byte()
        ' The same date-derived value seeds every encoded argument, so all of them must be
        ' computed from this one instant.
        Dim dtFecha As DateTime = Now.ToUniversalTime().AddHours(-6)
        ws.Url = strUrl

        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943695892) & CStr(Me.lngIdCFDi), True)
            If dt.Rows.Count = 0 Then
                Return False
            End If

            dr = dt.Rows(0)
            bytCertificado = LicenseManager.XorWithSeededStreamReversed(CType(dr.Item(StringDecoder.GetString(-943717029)), Byte()), Me.lngIdCFDi)
            bytLlave = LicenseManager.XorWithSeededStreamReversed(CType(dr.Item(StringDecoder.GetString(-943716409)), Byte()), Me.lngIdCFDi)
            bytPassword = System.Text.Encoding.UTF8.GetBytes(LicenseManager.DecodeCipherText(System.Text.Encoding.Default.GetString(LicenseManager.XorWithSeededStreamReversed(CType(dr.Item(StringDecoder.GetString(-943717850)), Byte()), Me.lngIdCFDi))))
            dr = Nothing
        End Using

        If Me.frmAvisos IsNot Nothing Then
            AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.frmAvisos)
            AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943696353))
        End If

        tipoFolioWS = Fenleza.evrelor.dcTipoFolio.DigitalCFDi32
        If Me._TipoFolio = Estructuras.dcTipoFolio.FolioDigital33 Then
            tipoFolioWS = Fenleza.evrelor.dcTipoFolio.DigitalCFDi33
        End If

        Try
            resultado = ws.Cancelado33(LicenseManager.XorWithSeededStream(System.Text.Encoding.UTF8.GetBytes(Me.usuario), dtFecha.DayOfYear * dtFecha.Year), LicenseManager.XorWithSeededStream(System.Text.Encoding.UTF8.GetBytes(Me.password), dtFecha.DayOfYear * dtFecha.Year), LicenseManager.XorWithSeededStream(System.Text.Encoding.UTF8.GetBytes(Me.strClaveEmpresa), dtFecha.DayOfYear * dtFecha.Year), strUUID, Me.strCuenta, LicenseManager.XorWithSeededStream(bytCertificado, dtFecha.DayOfYear * dtFecha.Year), LicenseManager.XorWithSeededStream(bytLlave, dtFecha.DayOfYear * dtFecha.Year), LicenseManager.XorWithSeededStream(bytPassword, dtFecha.DayOfYear * dtFecha.Year), Me.blnProductivo, Fenleza.evrelor.tmTipoProceso.CanceladoCFDi, tipoFolioWS)
        Catch ex As Exception
            Me._resultMessage = ex.Message
            If Me.frmAvisos IsNot Nothing Then
                AppGlobals.Functions.TerminarProgreso()
            End If
            Return False
        End Try

        If Me.frmAvisos IsNot Nothing Then
            AppGlobals.Functions.TerminarProgreso()
        End If

        Me._resultMessage = resultado.MensajeError
        Me._resultStatus = CInt(resultado.ErrorStatus)
        ' The receipt is copied whatever the status, so a failed cancel can still leave bytes in
        ' _receiptBytes.
        Me._receiptBytes = resultado.AcuseRecibo

        Select Case CInt(resultado.ErrorStatus)
            Case 200, 201, 202
                blnCancelado = True
            Case Else
                blnCancelado = False
        End Select

        ws.Dispose()
        Return blnCancelado
    End Function
#End Region

#Region "Implementaciones IDisposable"
    ''' <summary>
    ''' Clears the progress form reference only the first time it is called; the form itself is not
    ''' disposed and stays owned by the caller. The flag is set on every call.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me.blnDisposed Then
            Me.frmAvisos = Nothing
        End If
        Me.blnDisposed = True
    End Sub

    ''' <summary>
    ''' Destruye el objeto actual.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
