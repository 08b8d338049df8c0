' Converts objects to and from JSON with JavaScriptSerializer. ToJson serializes any object, and
' PhoneLookupResult.FromJson builds a lookup result from JSON text. The nested classes hold only
' properties, and their property names serve as the JSON keys.
Imports System.Web.Script.Serialization

Public NotInheritable Class JsonHelper2


    Public Shared Function ToJson(ByVal obj As Object) As String
        Dim seri As New JavaScriptSerializer

        ' Each call makes a new serializer, so no settings or state carry over between calls.
        Return seri.Serialize(obj)


    End Function

    Public NotInheritable Class PhoneLookupResult

        Public Property number As String
        Public Property message As String

        Public Property added_on As DateTime

        Public Property charge As Double

        Public Property country As String
        Public Property network As String
        Public Property mcc As String
        Public Property mnc As String
        Public Property cic As String
        Public Property errorStatus As Boolean

        Public Property code As String

        Public Shared Function FromJson(ByVal val As String) As PhoneLookupResult

            Dim seri As New JavaScriptSerializer

            Return seri.Deserialize(Of PhoneLookupResult)(val)

        End Function

    End Class

    Public NotInheritable Class SmsMessage

        ''' <summary>
        ''' When passed to ToJson, this property yields the key to_number exactly as spelled.
        ''' </summary>
        Public Property to_number As String
        Public Property message As String
        Public Property sender As String


    End Class

End Class
