' Holds local taxes as a list of entries, each with a name, rate, amount and type, plus two
' totals, and converts the object to and from XML text with XmlSerializer. Entries are appended
' through AgregarImpuesto, which does not touch the totals, so callers set TotalRetenciones and
' TotalTraslados themselves.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace Estructuras
    <Serializable()> Public Class clsComplementoImpLocal
        Property TotalRetenciones As Decimal = 0
        Property TotalTraslados As Decimal = 0
        Property Impuestos As New List(Of clsImpuestoLocal)


        ''' <summary>
        ''' Appends without checking for duplicates and returns the new entry's position. For
        ''' example, the third call on an empty list returns 2.
        ''' </summary>
        Public Function AgregarImpuesto(Nombre As String, Tasa As Decimal, Importe As Decimal, TipoImpuesto As Byte) As Integer
            With Impuestos
                .Add(New clsImpuestoLocal With {.Nombre = Nombre, .Tasa = Tasa, .Importe = Importe, .TipoImpuesto = TipoImpuesto})
                Return Impuestos.Count - 1
            End With
        End Function

        ''' <summary>
        ''' Only codes 1 and 2 have a name; any other code returns an empty string.
        ''' </summary>
        Public Shared ReadOnly Property NombreTipoImpuesto(ByVal Index As Integer) As String
            Get
                Select Case Index
                    Case 1 : Return ResourceStringDecoder.GetString(1884949102)
                    Case 2 : Return ResourceStringDecoder.GetString(1884949118)
                    Case Else : Return String.Empty
                End Select
            End Get
        End Property

        Public Shared Function ObtenerCadena(Objeto As clsComplementoImpLocal) As String
            Dim Serializador As New XmlSerializer(GetType(clsComplementoImpLocal))
            Using vStringWriter As New StringWriter
                Serializador.Serialize(vStringWriter, Objeto)
                Return vStringWriter.ToString()
            End Using
        End Function

        Public Shared Function ObtenerObjeto(Valor As String) As clsComplementoImpLocal
            Using vStringReader As New StringReader(Valor)
                Dim Serializador As New XmlSerializer(GetType(clsComplementoImpLocal))
                ' Uses the same reader settings as the INE complement, so a DTD in the input
                ' causes an exception.
                Dim vObjeto As clsComplementoImpLocal = Serializador.Deserialize(XmlReader.Create(vStringReader, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing}))
                ' A null result becomes an empty instance with no taxes and zero totals.
                Return If(vObjeto Is Nothing, New clsComplementoImpLocal(), vObjeto)
            End Using
        End Function

        Public Class clsImpuestoLocal
            Property Nombre As String
            Property Tasa As Decimal
            Property Importe As Decimal
            Property TipoImpuesto As Byte
        End Class

    End Class
End Namespace
