' Keeps IVA retention lines, each identified by an index and a code, together with a total, and
' serializes the whole set to and from XML text. Lines are appended by AgregarPartida and found
' later by BuscarPartida. TotalRetenciones is not recomputed from the lines anywhere in this
' class.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace Estructuras
    <Serializable()> Public Class clsComplementoRetencionIVA6

        Property TotalRetenciones As Decimal = 0
        Property Partidas As New List(Of clsPartidaRetencion)

        ''' <summary>
        ''' There is no duplicate check, so adding the same Index and Codigo twice stores two lines,
        ''' and lookups return the first one added.
        ''' </summary>
        Public Sub AgregarPartida(Index As Integer, Codigo As String, Retencion As Decimal)
            With Partidas
                .Add(New clsPartidaRetencion With {.Codigo = Codigo, .Index = Index, .RetencionIVA = Retencion})
            End With
        End Sub

        ''' <summary>
        ''' Returns Nothing when no line matches both Index and Codigo.
        ''' </summary>
        Public Function BuscarPartida(Index As Integer, Codigo As String) As clsPartidaRetencion
            Return Partidas.Find(Function(x) x.Index = Index AndAlso x.Codigo = Codigo)
        End Function

        ''' <summary>
        ''' Ignores Index, so with lines (1, X) and (2, X) stored, a search for X returns the line
        ''' added first.
        ''' </summary>
        Public Function BuscarPartida(Codigo As String) As clsPartidaRetencion
            Return Partidas.Find(Function(x) x.Codigo = Codigo)
        End Function

        Public Shared Function ObtenerCadena(Objeto As clsComplementoRetencionIVA6) As String
            Dim Serializador As New XmlSerializer(GetType(clsComplementoRetencionIVA6))
            Using vStringWriter As New StringWriter
                Serializador.Serialize(vStringWriter, Objeto)
                Return vStringWriter.ToString()
            End Using
        End Function

        Public Shared Function ObtenerObjeto(Valor As String) As clsComplementoRetencionIVA6
            Using vStringReader As New StringReader(Valor)
                Dim Serializador As New XmlSerializer(GetType(clsComplementoRetencionIVA6))
                Dim vObjeto As clsComplementoRetencionIVA6 = Serializador.Deserialize(XmlReader.Create(vStringReader, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing}))
                ' An empty instance replaces a null result, so callers never receive Nothing.
                Return If(vObjeto Is Nothing, New clsComplementoRetencionIVA6(), vObjeto)
            End Using
        End Function


        Public Class clsPartidaRetencion
            Property Codigo As String
            Property Index As Integer
            Property RetencionIVA As Decimal
        End Class

    End Class
End Namespace
