' Wraps three calls to a remote shipping service, together with the JSON models they send and
' receive. RequestQuotes posts a QuoteRequest and returns a list of QuoteRate. RequestTariffs
' posts a RateRequest and flattens the rate entries of the reply into TariffOption objects.
' RequestLabel posts a LabelRequest and then downloads the label file through MercadoEnvio. Each
' call builds a WebRequest from strings returned by StringDecoder, writes the body produced by
' JsonHelper2.ToJson and reads the reply with JavaScriptSerializer. Failures inside each request
' are caught, shown in a message box and turned into a Nothing result, and no state is kept
' between calls.
Imports System.Net
Imports System.IO
Imports System.Web.Script.Serialization

''' <summary>
''' Holds only Shared functions and nested model types, with no instance state.
''' </summary>
Public NotInheritable Class ShippingClient
    'COTIZA ENVIOS
    Friend Shared Function RequestQuotes(solicitud As QuoteRequest) As QuoteResponse
        Dim client As WebRequest
        Dim response As HttpWebResponse = Nothing
        Dim logica As StreamWriter
        Dim reader As StreamReader = Nothing
        Try
            ' The endpoint, method, header and content type all come from StringDecoder.
            ' RequestTariffs and RequestLabel reuse the same method, header and content-type
            ' strings, and only the endpoint differs between the three calls.
            client = WebRequest.Create(StringDecoder.GetString(-943679386))
            With (client)
                .Method = StringDecoder.GetString(-943697704)
                .Headers.Add(StringDecoder.GetString(-943679320), StringDecoder.GetString(-943679300))
                .ContentType = StringDecoder.GetString(-943679235)
                ' Timeout is in milliseconds, so each service call waits up to 60 seconds, while
                ' MercadoEnvio allows 120 seconds for the download.
                .Timeout = 60000
                ' Opening the request stream starts sending the request, so Method, headers and
                ' ContentType must already be set; changing them afterwards raises an exception.
                logica = New StreamWriter(.GetRequestStream())
            End With

            ' Disposing the writer flushes the JSON and closes the request stream, which has to
            ' happen before GetResponse so the full body is sent.
            Using (logica)
                logica.Write(JsonHelper2.ToJson(solicitud))
            End Using

            response = client.GetResponse()
            Using response
                ' Only 200 OK counts as success here, while the other two calls accept only 201
                ' Created. HttpWebRequest raises WebException for error statuses, so this Else
                ' branch only meets other non-error codes.
                If response.StatusCode = HttpStatusCode.OK Then
                    reader = New StreamReader(response.GetResponseStream())
                    Using reader
                        Dim resp As String = reader.ReadToEnd()
                        Dim serialize As New QuoteResponse
                        With (serialize)
                            ' The body must be a top-level JSON array of rate objects; a
                            ' three-element array gives Cotizaciones.Count = 3.
                            .Cotizaciones = QuoteResponse.DeserializeQuotes(resp)
                        End With
                        ' An empty array is reported as no quotes and returns Nothing, the same
                        ' value as a failure, so callers cannot tell the two apart.
                        If serialize.Cotizaciones.Count = 0 Then
                            MsgBox(StringDecoder.GetString(-943678718), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Return Nothing
                        Else
                            Return serialize
                        End If
                    End Using
                Else
                    MsgBox(StringDecoder.GetString(-943678630), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                End If
            End Using
        Catch exW As WebException
            ' On a protocol error the server's reply is attached to the exception, and its body is
            ' read so the user sees the service's own error text. Connection failures and timeouts
            ' carry no Response and take the Else branch, which shows only the message.
            If exW.Response IsNot Nothing AndAlso Not exW.Response.GetResponseStream() Is Nothing Then
                Using errorReader As New StreamReader(exW.Response.GetResponseStream())
                    ' Two string replacements reshape the error body before display; the separator
                    ' placed between exception message and body is also a decoded string.
                    Dim error_details As String = errorReader.ReadToEnd() : error_details = error_details.Replace(StringDecoder.GetString(-943678567), StringDecoder.GetString(-943678575)).Replace(StringDecoder.GetString(-943717017), StringDecoder.GetString(-943678549))
                    MsgBox(exW.Message + StringDecoder.GetString(-943712813) + error_details, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                End Using
            Else
                MsgBox(exW.Message, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
        End Try
        ' Reached after a non-matching status or any caught exception, so Nothing is the single
        ' failure signal of this method.
        Return Nothing
    End Function

    'COTIZA TARIFAS
    Friend Shared Function RequestTariffs(solicitud As RateRequest) As TariffResponse
        Dim client As WebRequest
        Dim response As HttpWebResponse = Nothing
        Dim logica As StreamWriter
        Dim reader As StreamReader = Nothing
        Try
            ' Same request setup as RequestQuotes with a different endpoint; the body is a
            ' RateRequest carrying both addresses and the parcel list.
            client = WebRequest.Create(StringDecoder.GetString(-943678555))
            With (client)
                .Method = StringDecoder.GetString(-943697704)
                .Headers.Add(StringDecoder.GetString(-943679320), StringDecoder.GetString(-943679300))
                .ContentType = StringDecoder.GetString(-943679235)
                .Timeout = 60000
                logica = New StreamWriter(.GetRequestStream())
            End With

            Using (logica)
                logica.Write(JsonHelper2.ToJson(solicitud))
            End Using

            response = client.GetResponse()
            Using response
                ' Success here is 201 Created: the reply is a created shipment whose rates arrive
                ' embedded in included.
                If response.StatusCode = HttpStatusCode.Created Then
                    reader = New StreamReader(response.GetResponseStream())
                    Using reader
                        Dim resp As String = reader.ReadToEnd()
                        Dim ser As ShipmentResponse = ShipmentResponse.DeserializeShipment(resp)
                        ' included must be present in the reply; it mixes related resources of
                        ' several types, so the loop below filters by type.
                        Dim numCotizaciones As Integer = ser.included.Count
                        Dim lstTarifas As New List(Of TariffOption)
                        For i As Integer = 0 To numCotizaciones - 1
                            ' AndAlso skips the days test for entries of other types. Example:
                            ' included holds two parcel entries and three rate entries, one of
                            ' them with days null, so the loop yields two TariffOption values.
                            If ser.included(i).type = StringDecoder.GetString(-943678508) AndAlso ser.included(i).attributes.days.HasValue Then
                                Dim objTarifa As New TariffOption
                                With (objTarifa)
                                    .id = ser.included(i).id
                                    .provider = ser.included(i).attributes.provider
                                    .service_level_name = ser.included(i).attributes.service_level_name
                                    ' days is nullable in the response model. Entries without
                                    ' days are skipped by the condition above.
                                    .days = CInt(ser.included(i).attributes.days)
                                    .total_pricing = ser.included(i).attributes.total_pricing
                                End With
                                lstTarifas.Add(objTarifa)
                            End If
                        Next
                        ' Zero matching rate entries are handled like an empty quote list: a
                        ' message, then Nothing.
                        If lstTarifas.Count < 1 Then
                            MsgBox(StringDecoder.GetString(-943678718), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Return Nothing
                        End If
                        Dim objTarifas As New TariffResponse
                        With (objTarifas)
                            .Tarifas = lstTarifas
                        End With

                        ' Returning inside the Using blocks still disposes reader and response.
                        Return objTarifas
                    End Using
                Else
                    MsgBox(StringDecoder.GetString(-943678630), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                End If
            End Using
        Catch exW As WebException
            If exW.Response IsNot Nothing AndAlso Not exW.Response.GetResponseStream() Is Nothing Then
                Using errorReader As New StreamReader(exW.Response.GetResponseStream())
                    Dim error_details As String = errorReader.ReadToEnd() : error_details = error_details.Replace(StringDecoder.GetString(-943678567), StringDecoder.GetString(-943678575)).Replace(StringDecoder.GetString(-943717017), StringDecoder.GetString(-943678549))
                    MsgBox(exW.Message + StringDecoder.GetString(-943712813) + error_details, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                End Using
            Else
                MsgBox(exW.Message, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
        End Try
        Return Nothing
    End Function


    'GUIA
    Friend Shared Function RequestLabel(servicio As LabelRequest) As LabelResult
        Dim client As WebRequest
        Dim logica As StreamWriter
        Dim response As HttpWebResponse = Nothing
        Dim reader As StreamReader = Nothing
        Try
            ' The body is a LabelRequest naming the chosen rate by its integer rate_id, plus the
            ' label format.
            client = WebRequest.Create(StringDecoder.GetString(-943678496))
            With (client)
                .Method = StringDecoder.GetString(-943697704)
                .Headers.Add(StringDecoder.GetString(-943679320), StringDecoder.GetString(-943679300))
                .ContentType = StringDecoder.GetString(-943679235)
                .Timeout = 60000
                logica = New StreamWriter(.GetRequestStream())
            End With

            Using (logica)
                logica.Write(JsonHelper2.ToJson(servicio))
            End Using

            response = client.GetResponse()
            Using response
                ' The label resource is created on the server, so success is 201 Created; any
                ' other non-error status shows a message and returns Nothing.
                If response.StatusCode = HttpStatusCode.Created Then
                    reader = New StreamReader(response.GetResponseStream())
                    Using reader
                        Dim resp As String = reader.ReadToEnd()
                        Dim ser As LabelResponse = LabelResponse.DeserializeLabel(resp)
                        Dim objGuia As New LabelResult
                        With (objGuia)
                            .idGuia = ser.data.id
                            .url = ser.data.attributes.label_url
                            ' The label file is downloaded at once, while the first response is
                            ' still open. If the download throws, the handlers below report it and
                            ' the whole result, including idGuia, is returned as Nothing.
                            .guia = MercadoEnvio(ser.data.attributes.label_url)
                        End With

                        Return objGuia
                    End Using
                Else
                    MsgBox(StringDecoder.GetString(-943678630), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                End If
            End Using
        Catch exW As WebException
            If exW.Response IsNot Nothing AndAlso Not exW.Response.GetResponseStream() Is Nothing Then
                Using errorReader As New StreamReader(exW.Response.GetResponseStream())
                    Dim error_details As String = errorReader.ReadToEnd() : error_details = error_details.Replace(StringDecoder.GetString(-943678567), StringDecoder.GetString(-943678575)).Replace(StringDecoder.GetString(-943717017), StringDecoder.GetString(-943678549))
                    MsgBox(exW.Message + StringDecoder.GetString(-943712813) + error_details, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                End Using
            Else
                MsgBox(exW.Message, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Downloads the resource at url into memory and returns its bytes. It has no Try of its own,
    ''' so its exceptions reach RequestLabel's handlers.
    ''' </summary>
    Private Shared Function MercadoEnvio(ByVal url As String) As Byte()
        Dim request As WebRequest = WebRequest.Create(url)
        ' Uses a different method string from the three service calls and writes no body.
        request.Method = StringDecoder.GetString(-943678946)
        request.Timeout = 120000
        Using response As WebResponse = request.GetResponse()
        Using output As New MemoryStream()
            Dim buffersize As Integer = 40960
            Dim responseStream As Stream = response.GetResponseStream()
            ' VB array bounds are inclusive, so New Byte(40960) holds 40961 bytes; Read never asks
            ' for more than 40960, which leaves the last slot unused.
            Dim buffer As Byte() = New Byte(buffersize) {}
            Dim count As Integer = responseStream.Read(buffer, 0, buffersize)
            ' Read may return fewer bytes than asked and returns 0 only at end of stream, so each
            ' pass copies just count bytes. Example: a 100000-byte file could arrive as 40960,
            ' 40960 and 18080, and then 0 ends the loop.
            While count > 0
                output.Write(buffer, 0, count)
                count = responseStream.Read(buffer, 0, buffersize)
            End While
            ' ToArray copies the written bytes into a new array of exactly that length.
            Return output.ToArray()
        End Using
        End Using
    End Function

    ''' <summary>
    ''' One flattened rate built by RequestTariffs from an included entry. days is a plain Integer
    ''' because entries without days are filtered out, and total_pricing stays the string the
    ''' service sent.
    ''' </summary>
    Public NotInheritable Class TariffOption
        Public Property id() As String
        Public Property provider() As String
        Public Property service_level_name() As String
        Public Property days() As Integer
        Public Property total_pricing() As String
    End Class

    ''' <summary>
    ''' RequestTariffs returns this only when Tarifas holds at least one option.
    ''' </summary>
    Public NotInheritable Class TariffResponse
        Public Property Tarifas() As List(Of TariffOption)
    End Class

    'MODELO PARA ENVIAR SOLICITUD DE COTIZACION
    Public NotInheritable Class RateRequest
        ''' <summary>
        ''' Property names are lower_case to match the JSON keys sent to the service; the two
        ''' addresses stay Nothing unless a caller sets them.
        ''' </summary>
        Public Property address_from() As Address
        Public Property parcels() As List(Of ParcelDimensions)
        Public Property address_to() As Address

        ''' <summary>A quote request for one parcel.</summary>
        Public Sub New(ByVal parcel As ParcelDimensions)
            ' The only constructor requires a parcel, so every instance starts with a list of
            ' exactly one parcel.
            parcels = New List(Of ParcelDimensions) From {parcel}
        End Sub
    End Class

    'MODELO PARA DESERIALIZAR RESPUESTA DE COTIZACIÓN
    Public NotInheritable Class Relationships
        ''' <summary>
        ''' Each relationship wraps its target under data, as one resource or a list. The wrapper
        ''' types differ, but deserialization matches JSON keys to property names only.
        ''' </summary>
        Public Property parcels() As ShipmentCollection
        Public Property rates() As ShipmentList
        Public Property address_to() As SingleShipmentResponse
        Public Property address_from() As ShipmentEnvelope
        ''' <summary>
        ''' labels holds plain Objects, which JavaScriptSerializer fills with dictionaries when the
        ''' JSON items are objects.
        ''' </summary>
        Public Property labels() As ResponseData
    End Class

    ''' <summary>
    ''' One attribute class is shared by parcels, addresses, rates and labels. JavaScriptSerializer
    ''' fills the properties whose names appear in the JSON and leaves the rest at their defaults,
    ''' Nothing or 0.
    ''' </summary>
    Public NotInheritable Class ShipmentAttributes
        Public Property status() As String
        Public Property created_at() As Date
        Public Property updated_at() As Date
        Public Property length() As String
        Public Property height() As String
        Public Property width() As String
        Public Property weight() As String
        Public Property mass_unit() As String
        Public Property distance_unit() As String
        Public Property amount_local() As String
        Public Property currency_local() As String
        Public Property provider() As String
        Public Property service_level_name() As String
        Public Property service_level_code() As String
        Public Property service_level_terms() As Object
        ''' <summary>
        ''' Nullable, so a missing or null days value stays distinct from zero; RequestTariffs
        ''' relies on HasValue to drop such rates.
        ''' </summary>
        Public Property days() As System.Nullable(Of Integer)
        Public Property duration_terms() As Object
        Public Property zone() As Object
        Public Property arrives_by() As Object
        Public Property out_of_area() As System.Nullable(Of Boolean)
        Public Property out_of_area_pricing() As String
        Public Property total_pricing() As String
        Public Property is_ocurre() As System.Nullable(Of Boolean)
        Public Property name() As String
        Public Property company() As String
        Public Property address1() As String
        Public Property address2() As String
        Public Property city() As String
        Public Property province() As String
        Public Property zip() As String
        Public Property country() As String
        Public Property phone() As String
        Public Property email() As String
        Public Property reference() As String
        Public Property province_code() As String
        Public Property contents() As String
        Public Property tracking_number() As String
        Public Property tracking_status() As Object
        Public Property label_url() As String
        Public Property tracking_url_provider() As String
        ''' <summary>
        ''' A plain Integer, so an absent rate_id reads as 0.
        ''' </summary>
        Public Property rate_id() As Integer
    End Class

    ''' <summary>
    ''' Parcel size for a RateRequest, with numeric measurements and the units given as strings.
    ''' </summary>
    Public NotInheritable Class ParcelDimensions
        Public Property weight() As Integer
        Public Property height() As Integer
        Public Property width() As Integer
        Public Property length() As Integer
        Public Property distance_unit() As String
        Public Property mass_unit() As String
    End Class

    ''' <summary>
    ''' Body sent by RequestQuotes: two postal codes and a parcel whose measurements are strings,
    ''' unlike ParcelDimensions.
    ''' </summary>
    Public NotInheritable Class QuoteRequest
        Public Property zip_from() As String
        Public Property zip_to() As String
        Public Property parcel() As ParcelSize
    End Class

    ''' <summary>
    ''' Result of RequestLabel: idGuia and url come from the label resource, and guia holds the
    ''' bytes downloaded from url.
    ''' </summary>
    Public NotInheritable Class LabelResult
        Public Property url() As String
        Public Property idGuia() As String
        Public Property guia() As Byte()
    End Class

    Public NotInheritable Class ResponseData
        Public Property data() As List(Of Object)
    End Class

    Public NotInheritable Class ShipmentEnvelope
        Public Property data() As ShipmentResource
    End Class

    'MODELO PARA ENVIAR SOLICITUD DE GUIA
    Public NotInheritable Class LabelRequest
        ''' <summary>
        ''' rate_id is an Integer while TariffOption.id is a String, so a chosen tariff's id has to
        ''' be converted before it is placed here.
        ''' </summary>
        Public Property rate_id() As Integer
        Public Property label_format() As String
    End Class

    'MODELO PARA DESERIALIZAR RESPUESTA DE COTIZACIÓN DE GUIAS
    Public NotInheritable Class QuoteRate
        ''' <summary>
        ''' Element type of the array that RequestQuotes deserializes; its fields are non-nullable,
        ''' unlike ShipmentAttributes.
        ''' </summary>
        Public Property amount_local() As String
        Public Property currency_local() As String
        Public Property provider() As String
        Public Property service_level_name() As String
        Public Property service_level_code() As String
        Public Property days() As Integer
        Public Property insurable() As Boolean
        Public Property out_of_area_service() As Boolean
        Public Property out_of_area_pricing() As Double
        Public Property total_pricing() As String
        Public Property is_ocurre() As Boolean
    End Class

    ''' <summary>
    ''' Same shape as IncludedResource, and used as the data of a LabelResponse.
    ''' </summary>
    Public NotInheritable Class ResourceObject
        Public Property id() As String
        Public Property [type]() As String
        Public Property attributes() As ShipmentAttributes
    End Class 'MODELO PARA DESERIALIZAR RESPUESTA DE GENERAR GUIA

    Public NotInheritable Class SingleShipmentResponse
        Public Property data() As ShipmentResource
    End Class

    Public NotInheritable Class LabelResponse
        ''' <summary>
        ''' RequestLabel reads data.id and data.attributes.label_url, so both must be present in the
        ''' reply.
        ''' </summary>
        Public Property data() As ResourceObject
        Public Shared Function DeserializeLabel(json As String) As LabelResponse
            ' A new serializer is created on each call, and the JSON object's keys are matched to
            ' properties by name.
            Return (New JavaScriptSerializer()).Deserialize(Of LabelResponse)(json)
        End Function
    End Class

    Public NotInheritable Class IncludedResource
        Public Property id() As String
        Public Property [type]() As String
        Public Property attributes() As ShipmentAttributes
    End Class

    Public NotInheritable Class ParcelSize
        Public Property weight() As String
        Public Property height() As String
        Public Property width() As String
        Public Property length() As String
    End Class

    ''' <summary>
    ''' Reply to RequestTariffs, which reads only included.
    ''' </summary>
    Public NotInheritable Class ShipmentResponse
        Public Property data() As ShipmentResource
        Public Property included() As List(Of IncludedResource)
        Public Shared Function DeserializeShipment(json As String) As ShipmentResponse
            Return (New JavaScriptSerializer()).Deserialize(Of ShipmentResponse)(json)
        End Function
    End Class 'MODELO PARA DESERIALIZAR RESPUESTA DE COTIZACIÓN

    Public NotInheritable Class ShipmentList
        Public Property data() As List(Of ShipmentResource)
    End Class

    Public NotInheritable Class ShipmentResource
        Public Property id() As String
        Public Property [type]() As String
        Public Property attributes() As ShipmentAttributes
        Public Property relationships() As Relationships
    End Class

    Public NotInheritable Class ShipmentCollection
        Public Property data() As List(Of ShipmentResource)
    End Class

    'MODELO PARA DESERIALIZAR RESPUESTA DE COTIZACIÓN DE GUIAS
    Public NotInheritable Class QuoteResponse
        Public Property Cotizaciones() As List(Of QuoteRate)
        ''' <summary>
        ''' Expects a top-level JSON array. A JSON object here fails to deserialize and ends in the
        ''' generic Exception handler of RequestQuotes.
        ''' </summary>
        Public Shared Function DeserializeQuotes(json As String) As List(Of QuoteRate)
            Return (New JavaScriptSerializer()).Deserialize(Of List(Of QuoteRate))(json)
        End Function
    End Class

    ''' <summary>
    ''' Address block of a RateRequest. Every field is a string, including zip and phone, so leading
    ''' zeros are kept as given.
    ''' </summary>
    Public NotInheritable Class Address
        Public Property province() As String
        Public Property city() As String
        Public Property name() As String
        Public Property zip() As String
        Public Property country() As String
        Public Property address1() As String
        Public Property company() As String
        Public Property address2() As String
        Public Property phone() As String
        Public Property email() As String
        Public Property reference() As String
        Public Property contents() As String
    End Class
End Class
