' Holds a complement made of a process type, a committee type, an accounting id and a list of
' entities, each entity carrying its own list of accounting ids, and converts the whole object to
' and from XML text with XmlSerializer. Callers fill the object and add entities through
' AgregarEntidad, which keeps one entry per entity key, then store it with ObtenerCadena and
' rebuild it with ObtenerObjeto. The shared indexed properties map small integer codes to fixed
' strings read through ResourceStringDecoder, and return an empty string for any code outside
' their range.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace Estructuras
    <Serializable()> Public Class clsComplementoINE
        ''' <summary>
        ''' Defaults of empty strings and zero mean a new object, or one deserialized from XML that
        ''' lacks these elements, never holds Nothing in these fields.
        ''' </summary>
        Property TipoProceso As String = String.Empty
        Property TipoComite As String = String.Empty
        Property IdContabilidad As Long = 0
        ''' <summary>
        ''' The list is created along with the object, so AgregarEntidad can add to it without a
        ''' null check; XmlSerializer writes each item as a nested element.
        ''' </summary>
        Property Entidad As New List(Of clsEntidad)

        ''' <summary>
        ''' Does a linear search for an entity with the same key. When one is found, its index is
        ''' returned and the Ambito and IDContabilidad passed in this call are discarded. Example:
        ''' with keys A and B stored, passing B returns 1 and changes nothing, while passing C
        ''' appends a new entry and returns 2.
        ''' </summary>
        Public Function AgregarEntidad(ClaveEntidad As String, Ambito As String, IDContabilidad() As Long) As Integer
            For i As Integer = 0 To Entidad.Count - 1
                If Entidad(i).ClaveEntidad = ClaveEntidad Then Return i
            Next

            Entidad.Add(New clsEntidad With {.ClaveEntidad = ClaveEntidad, .Ambito = Ambito})
            ' A null or empty array leaves the new entity's Contabilidad list empty instead of
            ' failing.
            If IDContabilidad IsNot Nothing AndAlso IDContabilidad.Length > 0 Then
                ' The entry just added is the last one, so Count - 1 addresses it.
                Entidad(Entidad.Count - 1).Contabilidad.AddRange(IDContabilidad)
            End If

            Return Entidad.Count - 1
        End Function

        ''' <summary>
        ''' Serializes the object together with its nested entities into a StringWriter, so the XML
        ''' declaration in the result names UTF-16.
        ''' </summary>
        Public Shared Function ObtenerCadena(Objeto As clsComplementoINE) As String
            Dim Serializador As New XmlSerializer(GetType(clsComplementoINE))
            Using vStringWriter As New StringWriter
                Serializador.Serialize(vStringWriter, Objeto)
                Return vStringWriter.ToString()
            End Using
        End Function

        Public Shared Function ObtenerObjeto(Valor As String) As clsComplementoINE
            Using vStringReader As New StringReader(Valor)
                Dim Serializador As New XmlSerializer(GetType(clsComplementoINE))
                ' DTDs are prohibited and no resolver is set, so input that carries a DTD makes
                ' deserialization throw instead of being processed; malformed XML also throws.
                Dim vObjeto As clsComplementoINE = Serializador.Deserialize(XmlReader.Create(vStringReader, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing}))
                ' A null result is replaced by a new empty instance, so callers always receive an
                ' object.
                Return If(vObjeto Is Nothing, New clsComplementoINE(), vObjeto)
            End Using
        End Function

        ''' <summary>
        ''' Process type table: codes 1 to 3 map to fixed strings, and any other value gives an
        ''' empty string.
        ''' </summary>
        Public Shared ReadOnly Property TipoProceso(ByVal Index As Integer) As String
            Get
                Select Case Index
                    Case 1 : Return ResourceStringDecoder.GetString(1884949566)
                    Case 2 : Return ResourceStringDecoder.GetString(1884949518)
                    Case 3 : Return ResourceStringDecoder.GetString(1884949535)
                    Case Else : Return String.Empty
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Committee type table: only codes 1 and 2 have a value.
        ''' </summary>
        Public Shared ReadOnly Property TipoComite(ByVal Index As Integer) As String
            Get
                Select Case Index
                    Case 1 : Return ResourceStringDecoder.GetString(1884949997)
                    Case 2 : Return ResourceStringDecoder.GetString(1884949958)
                    Case Else : Return String.Empty
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Scope table: only codes 1 and 2 have a value, and every other code gives an empty
        ''' string.
        ''' </summary>
        Public Shared ReadOnly Property Ambito(ByVal Index As Integer) As String
            Get
                Select Case Index
                    Case 1 : Return ResourceStringDecoder.GetString(1884949982)
                    Case 2 : Return ResourceStringDecoder.GetString(1884949930)
                    Case Else : Return String.Empty
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Entity key table for codes 1 through 32; zero, negative values and values above 32 give
        ''' an empty string.
        ''' </summary>
        Public Shared ReadOnly Property ClaveEntidad(ByVal Index As Integer) As String
            Get
                Select Case Index
                    Case 1 : Return ResourceStringDecoder.GetString(1884949944)
                    Case 2 : Return ResourceStringDecoder.GetString(1884949890)
                    Case 3 : Return ResourceStringDecoder.GetString(1884949900)
                    Case 4 : Return ResourceStringDecoder.GetString(1884949910)
                    Case 5 : Return ResourceStringDecoder.GetString(1884949856)
                    Case 6 : Return ResourceStringDecoder.GetString(1884949866)
                    Case 7 : Return ResourceStringDecoder.GetString(1884949876)
                    Case 8 : Return ResourceStringDecoder.GetString(1884949886)
                    Case 9 : Return ResourceStringDecoder.GetString(1884949832)
                    Case 10 : Return ResourceStringDecoder.GetString(1884949842)
                    Case 11 : Return ResourceStringDecoder.GetString(1884949852)
                    Case 12 : Return ResourceStringDecoder.GetString(1884949798)
                    Case 13 : Return ResourceStringDecoder.GetString(1884949808)
                    Case 14 : Return ResourceStringDecoder.GetString(1884949818)
                    Case 15 : Return ResourceStringDecoder.GetString(1884950027)
                    Case 16 : Return ResourceStringDecoder.GetString(1884949764)
                    Case 17 : Return ResourceStringDecoder.GetString(1884949774)
                    Case 18 : Return ResourceStringDecoder.GetString(1884949784)
                    Case 19 : Return ResourceStringDecoder.GetString(1884949218)
                    Case 20 : Return ResourceStringDecoder.GetString(1884949228)
                    Case 21 : Return ResourceStringDecoder.GetString(1884949238)
                    Case 22 : Return ResourceStringDecoder.GetString(1884949184)
                    Case 23 : Return ResourceStringDecoder.GetString(1884949194)
                    Case 24 : Return ResourceStringDecoder.GetString(1884949204)
                    Case 25 : Return ResourceStringDecoder.GetString(1884949214)
                    Case 26 : Return ResourceStringDecoder.GetString(1884949160)
                    Case 27 : Return ResourceStringDecoder.GetString(1884949170)
                    Case 28 : Return ResourceStringDecoder.GetString(1884949180)
                    Case 29 : Return ResourceStringDecoder.GetString(1884949126)
                    Case 30 : Return ResourceStringDecoder.GetString(1884949136)
                    Case 31 : Return ResourceStringDecoder.GetString(1884949146)
                    Case 32 : Return ResourceStringDecoder.GetString(1884949092)
                    Case Else : Return String.Empty
                End Select
            End Get
        End Property

        ''' <summary>
        ''' One entity entry. Contabilidad starts as an empty list, so the AddRange call in
        ''' AgregarEntidad works on a freshly created entry.
        ''' </summary>
        Public Class clsEntidad
            Property ClaveEntidad As String = String.Empty
            Property Ambito As String = String.Empty
            Property Contabilidad As New List(Of Long)
        End Class
    End Class
End Namespace
