' Keeps a list of complement types, each paired by position with one text string, and converts the
' whole object to and from XML text. Agregar adds a type at most once, with an empty string.
' Lookups scan the types in order, comparing them with =, and then use the found index on the
' string list. Every lookup and removal relies on both lists staying the same length and aligned.
' ObtenerCadena and ObtenerObjeto round-trip the object through XmlSerializer, which uses its
' public read/write properties.
Imports System.Xml.Serialization
Imports System.IO

Namespace Estructuras
<Serializable()>
Public Class clsTipoComplemento

    ''' <summary>
    ''' Parallel to _CadenaComplemento: position i in this list and position i in that one describe
    ''' the same entry.
    ''' </summary>
    Private _TipoComplemento As List(Of dcTipoComplemento)
    Private _CadenaComplemento As List(Of String)
    Private _Contenido As Boolean

    Sub New()
        TipoComplemento = New List(Of dcTipoComplemento)
        CadenaComplemento = New List(Of String)
        Contenido = False
    End Sub
    Property TipoComplemento() As List(Of dcTipoComplemento)
        Get
            Return _TipoComplemento
        End Get
        Set(ByVal value As List(Of dcTipoComplemento))
            _TipoComplemento = value
        End Set
    End Property

    Property CadenaComplemento() As List(Of String)
        Get
            Return _CadenaComplemento
        End Get
        Set(ByVal value As List(Of String))
            _CadenaComplemento = value
        End Set
    End Property

    Property Contenido() As Boolean
        Get
            Return _Contenido
        End Get
        Set(ByVal value As Boolean)
            _Contenido = value
        End Set
    End Property

    ''' <summary>
    ''' A type already present is ignored, so each type appears at most once. A new type starts with
    ''' an empty string, which keeps both lists the same length.
    ''' </summary>
    Public Sub Agregar(ByVal mTipoComplemento As dcTipoComplemento)
        For i% = 0 To TipoComplemento.Count - 1
            If TipoComplemento(i) = mTipoComplemento Then
                Exit Sub
            End If
        Next
        TipoComplemento.Add(mTipoComplemento)
        CadenaComplemento.Add(String.Empty)
    End Sub

    ''' <summary>
    ''' Removes the entry at the same index from both lists, and does nothing when the type is
    ''' absent. Exiting right after RemoveAt matters because the loop bound was computed before the
    ''' removal.
    ''' </summary>
    Public Sub QuitarTipoComplemento(ByVal mTipoComplemento As dcTipoComplemento)
        For i% = 0 To TipoComplemento.Count - 1
            If TipoComplemento(i) = mTipoComplemento Then
                TipoComplemento.RemoveAt(i)
                CadenaComplemento.RemoveAt(i)
                Exit Sub
            End If
        Next
    End Sub
    Public Function ExisteTipoComplemento(ByVal mTipoComplemento As dcTipoComplemento) As Boolean
        For i% = 0 To TipoComplemento.Count - 1
            If TipoComplemento(i) = mTipoComplemento Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Default indexer: obj(tipo) returns the string stored for tipo, or an empty string when tipo
    ''' is not present. The setter changes nothing for a type that was never added through Agregar.
    ''' </summary>
    Default Public Property ObtenerCadenaComplemento(ByVal mTipoComplemento As dcTipoComplemento) As String
        Get
            For i% = 0 To TipoComplemento.Count - 1
                If TipoComplemento(i) = mTipoComplemento Then
                    Return CadenaComplemento(i)
                End If
            Next
            Return String.Empty
        End Get
        Set(ByVal value As String)
            For i% = 0 To TipoComplemento.Count - 1
                If TipoComplemento(i) = mTipoComplemento Then
                    CadenaComplemento(i) = value
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Serializes both lists and Contenido to one XML string.
    ''' </summary>
    Public Shared Function ObtenerCadena(ByVal Objeto As clsTipoComplemento) As String
        Dim Serializer As New System.Xml.Serialization.XmlSerializer(GetType(clsTipoComplemento))
        Using MiStringWriter = New System.IO.StringWriter()
            Serializer.Serialize(MiStringWriter, Objeto)
            Return MiStringWriter.ToString()
        End Using

    End Function

    ''' <summary>
    ''' The inverse of ObtenerCadena. A Nothing result from deserialization becomes a new empty
    ''' instance, so callers never receive Nothing. Malformed XML makes Deserialize throw, and that
    ''' exception propagates.
    ''' </summary>
    Public Shared Function ObtenerObjeto(ByVal Valor As String) As clsTipoComplemento
        Dim Serializer As New System.Xml.Serialization.XmlSerializer(GetType(clsTipoComplemento))
        Dim MiClase As clsTipoComplemento = Nothing

        Using MiStringReader As System.IO.StringReader = New System.IO.StringReader(Valor)
            MiClase = CType(Serializer.Deserialize(MiStringReader), clsTipoComplemento)
        End Using
        If MiClase Is Nothing Then
            Return New clsTipoComplemento
        End If
        Return MiClase
    End Function
End Class
End Namespace
