' Calls a remote HTTPS web service for electronic fiscal documents through two shared functions
' that follow the same pattern: clear the ByRef outputs, validate inputs, POST a body, then turn
' the response headers and body into a Boolean plus a code and message pair. TrySendRequest posts
' the password as plain text, with the RFC and date in request headers, and returns the document
' only when the body starts with "<". TryVerifyTicket posts the XML and PDF as Base64 inside a
' JSON body. It parses the returned XML and accepts it only when a node's leading 36 characters
' equal pLlave_SelloPDF. No state is kept between calls, and most failures come back as False with
' the outputs filled in rather than as exceptions.
Imports System.Xml
Imports System.Net
Imports System.IO
Imports System.Text

''' <summary>
''' NotInheritable with only Shared members, so callers use it without creating an instance.
''' </summary>
Public NotInheritable Class RemoteApiClient

    ''' <summary>
    ''' Returns True only when the response body is markup; on every False return pXML stays empty
    ''' and the reason is in pCodigoRespuesta and pMensajeAdicional.
    ''' </summary>
    Public Shared Function TrySendRequest(pToken As String, pRFC As String, pFecha As String, pPassword As String, ByRef pXML As String, ByRef pCodigoRespuesta As String, ByRef pMensajeAdicional As String) As Boolean
        Dim postData As Byte()
        Dim newStream As System.IO.Stream
        ' Clearing the outputs first means no early return can leave values from an earlier call.
        pXML = String.Empty
        pCodigoRespuesta = String.Empty
        pMensajeAdicional = String.Empty
        ' In VB, comparing with String.Empty is also True for Nothing, so a missing token is
        ' rejected here too.
        If pToken = String.Empty Then
            ' For these input checks, pCodigoRespuesta holds a readable title instead of a short
            ' code.
            pCodigoRespuesta = "El Token de Seguridad es obligatorio"
            pMensajeAdicional = "Se requiere el token de seguridad para consultar el documento electrónico"
            Return False
        End If
        ' Only 12- or 13-character values pass, so an 11-character value is rejected before any
        ' network call.
        If pRFC.Length < 12 OrElse pRFC.Length > 13 Then
            pCodigoRespuesta = "Formato de Folio Fiscal Inválido"
            pMensajeAdicional = "Se requiere un número del Folio Fiscal válido de 12 ó 13 caracteres"
            Return False
        End If
        If pFecha = String.Empty Then
            pCodigoRespuesta = "Llave de Autenticación Inválida"
            pMensajeAdicional = "Se requiere el password o llave de seguridad para consultar el documento electrónico"
            Return False
        End If
        If pPassword = String.Empty Then
            pCodigoRespuesta = StringDecoder.GetString(-943697790)
            pMensajeAdicional = StringDecoder.GetString(-943697764)
            Return False
        End If

        Dim aCadenaRespuesta As String = String.Empty
        Dim aSolicitudRequestWS As System.Net.HttpWebRequest = Nothing
        Dim aResponse As Net.HttpWebResponse = Nothing
        Dim aStatus As System.Net.HttpStatusCode

        ' The token becomes part of the URL path, while the RFC and date travel as headers set
        ' further down.
        Dim aURL As String = Convert.ToString("https://api.forsedi.com/v1/comprobante/") & pToken & "?folioFiscal="
        Try
            ' The request body is just the password as UTF-8 bytes, and ContentLength below must
            ' equal this byte count.
            postData = Encoding.UTF8.GetBytes(pPassword)
            aSolicitudRequestWS = CType(System.Net.WebRequest.Create(aURL), Net.HttpWebRequest)
            aSolicitudRequestWS.Method = "POST"
            aSolicitudRequestWS.ContentType = "text/plain"
            ' The 20-second limit raises a WebException on expiry, which the Catch reports as
            ' HC200.
            aSolicitudRequestWS.Timeout = 20000
            aSolicitudRequestWS.ContentLength = postData.Length
            aSolicitudRequestWS.KeepAlive = True
            aSolicitudRequestWS.Headers.Add(StringDecoder.GetString(-943697694), pRFC)
            aSolicitudRequestWS.Headers.Add(StringDecoder.GetString(-943697666), pFecha)
            aSolicitudRequestWS.Headers.Add("Accept-Encoding", "gzip, deflate")
            ' Automatic decompression lets the StreamReader below read plain text even though gzip
            ' or deflate was requested.
            aSolicitudRequestWS.AutomaticDecompression = DecompressionMethods.GZip Or DecompressionMethods.Deflate
            ' The body has to be written and its stream closed before GetResponse sends the
            ' request.
            newStream = aSolicitudRequestWS.GetRequestStream()
            newStream.Write(postData, 0, postData.Length)
            newStream.Close()
            aResponse = CType(aSolicitudRequestWS.GetResponse(), Net.HttpWebResponse)
            aStatus = aResponse.StatusCode
            ' GetResponse throws WebException for error statuses, so the Else branch only sees
            ' other non-error statuses.
            If aStatus = HttpStatusCode.OK Then

                ' The service reports its own result through these two headers, separately from
                ' the HTTP status.
                pCodigoRespuesta = aResponse.GetResponseHeader("codigoRespuesta")
                pMensajeAdicional = aResponse.GetResponseHeader("mensajeAdicional")
                Dim reader As New StreamReader(aResponse.GetResponseStream())
                aCadenaRespuesta = reader.ReadToEnd()
                reader.Close()
                ' Not binds tighter than And, so this returns False only when the code is not "00"
                ' and a message is present; a non-"00" code with an empty message falls through to
                ' the body checks.
                If Not pCodigoRespuesta = "00" And pMensajeAdicional.Length > 0 Then
                    Return False
                End If
                If aCadenaRespuesta = String.Empty Then
                    pMensajeAdicional = "Error al recuperar el documento electronico"
                    Return False
                Else
                    ' One leading space is dropped, so a body of " <xml...>" is still accepted as
                    ' markup.
                    If aCadenaRespuesta.Chars(0) = " "c Then aCadenaRespuesta = aCadenaRespuesta.Substring(1)
                    If aCadenaRespuesta.Chars(0) = "<"c Then
                        pXML = aCadenaRespuesta
                        Return True
                    Else
                        ' A service message prefixed with two at signs loses the prefix, so
                        ' "@@Folio no encontrado" becomes "Folio no encontrado"; a body that is
                        ' exactly "@@" is kept as it is.
                        If aCadenaRespuesta.Length > 2 Then
                            If aCadenaRespuesta.Chars(0) = "@"c Then
                                If aCadenaRespuesta.Chars(1) = "@"c Then
                                    aCadenaRespuesta = aCadenaRespuesta.Substring(2)
                                End If
                            End If
                        End If
                        pMensajeAdicional = aCadenaRespuesta
                        Return False
                    End If
                End If
            Else
                pCodigoRespuesta = "HC199"
                pMensajeAdicional = "Error al obtener la respuesta del webservice de recuperación de documentos electrónicos (" & aStatus.ToString()
                Return False
            End If
        Catch ex As Exception
            ' Closing the error response frees the underlying connection before the message is
            ' built.
            Dim aWebEx As WebException = TryCast(ex, WebException)
            If aWebEx IsNot Nothing AndAlso aWebEx.Response IsNot Nothing Then aWebEx.Response.Close()
            pCodigoRespuesta = "HC200"
            pMensajeAdicional = Convert.ToString("Error al llamar al webservice de recuperación de documentos electrónicos ") & aURL & " " & ex.Message
            Return False
        Finally
            ' Runs on every exit path, including the early returns inside Try, so the successful
            ' response is always released.
            If aResponse IsNot Nothing Then aResponse.Close()
        End Try

    End Function

    ''' <summary>
    ''' Sends an XML and a PDF for sealing and returns True only when the returned XML carries an
    ''' identifier equal to pLlave_SelloPDF, with the code that follows it in pCodigoRespuesta.
    ''' </summary>
    Public Shared Function TryVerifyTicket(ByVal pToken As String,
                                      ByVal pRFC As String,
                                      ByVal pFecha As String,
                                      ByVal pPassword As String,
                                      ByVal pLlave_SelloPDF As String,
                                      ByVal pSerieCertificado As String,
                                      ByVal pXML As Byte(),
                                      ByVal pPDF As Byte(),
                                      ByRef pCodigoRespuesta As String,
                                      ByRef pMensajeAdicional As String,
                                      ByRef pXMLSellado As String,
                                      ByVal pLeyenda As String) As Boolean

        pCodigoRespuesta = String.Empty
        pMensajeAdicional = String.Empty
        pXMLSellado = String.Empty
        ' When pRFC is the literal "Loquesea", the length and date checks are skipped and that
        ' value is sent unchanged.
        If pRFC <> "Loquesea" Then
            If pRFC.Length < 12 OrElse pRFC.Length > 13 OrElse pFecha = String.Empty Then
                pCodigoRespuesta = "Formato de RFC u Fecha Inválido"
                pMensajeAdicional = "Se requiere un número de RFC y una Fecha de Recepcion en Formato ##-##-####"
                Return False
            End If
        End If
        If pPassword = String.Empty OrElse pLlave_SelloPDF = String.Empty Then
            pCodigoRespuesta = "Token de Seguridad Inválido "
            pMensajeAdicional = "Se requiere un Token de Seguridad para realizar la operación "
            Return False
        End If
        ' Both byte arrays must be present and non-empty, because each is Base64-encoded into the
        ' request body.
        If pSerieCertificado = String.Empty OrElse pXML Is Nothing OrElse pXML.Length = 0 OrElse pPDF Is Nothing OrElse pPDF.Length = 0 Then
            pCodigoRespuesta = "XML y PDF requeridos "
            pMensajeAdicional = "Se requieren dos cadenas de texto para realizar el sellado de un comprobante "
            Return False
        End If
        Dim postData As Byte()
        Dim statusCodeRequest As System.Net.HttpStatusCode
        Dim newStream As System.IO.Stream
        Dim response As Net.HttpWebResponse = Nothing
        Dim aHttpWReq As System.Net.HttpWebRequest = Nothing

        Dim aURL As String = Convert.ToString("https://api.forsedi.com/v1/comprobante/") & pToken & StringDecoder.GetString(-943697393)
        Dim aXML_Base64 As String = Convert.ToBase64String(pXML)
        Dim aPDF_Base64 As String = Convert.ToBase64String(pPDF)
        ' The JSON is built by concatenation; the password, certificate serial and legend pass
        ' through JavaScriptStringEncode, Base64 text needs no escaping, and the RFC, date and
        ' pLlave_SelloPDF are inserted unchanged.
        Dim aCadenaForsedi As String = StringDecoder.GetString(-943697366) & pRFC & StringDecoder.GetString(-943697370) & pFecha &
            StringDecoder.GetString(-943697355) & System.Web.HttpUtility.JavaScriptStringEncode(pPassword) & StringDecoder.GetString(-943697344) & pLlave_SelloPDF &
            StringDecoder.GetString(-943697313) & System.Web.HttpUtility.JavaScriptStringEncode(pSerieCertificado) & StringDecoder.GetString(-943697302) & aXML_Base64 &
            StringDecoder.GetString(-943697287) & aPDF_Base64 & StringDecoder.GetString(-943697292) & System.Web.HttpUtility.JavaScriptStringEncode(pLeyenda) &
            StringDecoder.GetString(-943697277)
        Try
            postData = Encoding.UTF8.GetBytes(aCadenaForsedi)
            aHttpWReq = CType(WebRequest.Create(aURL), Net.HttpWebRequest)
            aHttpWReq.Method = "POST"
            aHttpWReq.ContentType = "application/json"
            ' The 90-second limit allows for the larger Base64 payload; expiry ends in the Catch
            ' with HC070.
            aHttpWReq.Timeout = 90000
            aHttpWReq.ContentLength = postData.Length
            aHttpWReq.KeepAlive = True
            newStream = aHttpWReq.GetRequestStream()
            newStream.Write(postData, 0, postData.Length)
            newStream.Close()

            response = CType(aHttpWReq.GetResponse(), Net.HttpWebResponse)
            statusCodeRequest = response.StatusCode

            ' Unlike TrySendRequest, the body is read before the headers and whatever the HTTP
            ' status, so pXMLSellado can hold an error text on False returns.
            Dim lGrabadorDeEventos As System.IO.StreamReader = New System.IO.StreamReader(response.GetResponseStream())

            pXMLSellado = lGrabadorDeEventos.ReadToEnd

            lGrabadorDeEventos.Close()

            pCodigoRespuesta = response.GetResponseHeader("codigoRespuesta")
            pMensajeAdicional = response.GetResponseHeader("mensajeAdicional")

            If Not pCodigoRespuesta = "00" And pMensajeAdicional.Length > 0 Then
                Return False
            End If
            ' An empty body gets a fallback code only when the service sent none, so a
            ' service-provided code is kept.
            If pXMLSellado = String.Empty Then
                If pCodigoRespuesta.Length = 0 Then
                    pCodigoRespuesta = StringDecoder.GetString(-943697246)
                End If
                pMensajeAdicional = "Error en llamada al webservice"
                Return False
            End If
            ' A body containing this marker is handed back whole as the message instead of being
            ' parsed.
            If pXMLSellado.Contains(StringDecoder.GetString(-943697190)) Then
                pMensajeAdicional = pXMLSellado
                Return False
            End If
            If Not pXMLSellado.Contains(StringDecoder.GetString(-943697171)) Then
                If pCodigoRespuesta.Length = 0 Then
                    pCodigoRespuesta = StringDecoder.GetString(-943697157)
                End If
                pMensajeAdicional = StringDecoder.GetString(-943697163)
                Return False
            End If

            Dim aXmlDoc As New XmlDocument
            aXmlDoc.PreserveWhitespace = False
            ' Malformed XML makes LoadXml throw, which the Catch turns into HC070.
            aXmlDoc.LoadXml(pXMLSellado)
            Dim aNamespaceManager As New XmlNamespaceManager(aXmlDoc.NameTable)
            Dim aNodos As XmlNodeList = aXmlDoc.GetElementsByTagName(StringDecoder.GetString(-943694559))
            Dim aCodigo As String = String.Empty
            Dim aTexto As String = String.Empty
            Dim aUUID As String = String.Empty
            ' The loop returns on its first pass, so only the first matching element is ever
            ' checked.
            For Each aNodo As XmlNode In aNodos
                aTexto = aNodo.InnerText
                ' The text must hold a 36-character identifier plus at least three more
                ' characters; for 36 identifier characters followed by "ABC", the length is 39 and
                ' "ABC" becomes the result code.
                If aTexto.Length < 39 Then
                    pCodigoRespuesta = "HC199"
                    pMensajeAdicional = Convert.ToString(StringDecoder.GetString(-943694532)) & aTexto
                    Return False
                End If
                aUUID = aTexto.Substring(0, 36)
                aCodigo = aTexto.Substring(36)
                If aUUID <> pLlave_SelloPDF Then
                    pCodigoRespuesta = "HC200"
                    pMensajeAdicional = Convert.ToString(Convert.ToString(StringDecoder.GetString(-943694525)) & pLlave_SelloPDF & StringDecoder.GetString(-943694480)) & aUUID
                    Return False
                End If
                pCodigoRespuesta = aCodigo
                Return True
            Next
            ' Reached only when the document has no element with the requested tag name.
            pCodigoRespuesta = StringDecoder.GetString(-943694463)
            pMensajeAdicional = Convert.ToString(StringDecoder.GetString(-943694437)) & pLlave_SelloPDF & StringDecoder.GetString(-943694418)
            Return False
        Catch ex As Exception
            ' Any failure inside Try, including network, timeout and XML parsing errors, ends here
            ' with code HC070 and the URL in the message.
            Dim aWebEx As WebException = TryCast(ex, WebException)
            If aWebEx IsNot Nothing AndAlso aWebEx.Response IsNot Nothing Then aWebEx.Response.Close()
            pCodigoRespuesta = "HC070"
            pMensajeAdicional = Convert.ToString("Error al llamar al webservice de timbrado ") & aURL & " " & ex.Message
            Return False
        End Try

    End Function

End Class
