' Holds one list row of five text columns, plus a group, an image name and a numeric index. The
' columns are reached 1-based through the default ColN indexer and its aliases. ToString returns
' column 1, so a control listing these objects displays that text.
Imports System
Namespace Estructuras
Public Class celValores
    Implements IDisposable

    Private bEliminado As Boolean = False
    ''' <summary>
    ''' Five slots, addressed as columns 1 to 5. The parameterless constructor leaves all of them
    ''' Nothing, while the other constructor turns omitted columns into empty strings.
    ''' </summary>
    Private Col As String() = New String(0 To 4) {}
    Public Grupo As String = String.Empty
    Public Imagen As String = String.Empty
    Public Indice As Long = 0


    Public Sub New()
    End Sub
    Public Sub New(ByVal mIndice As Long, ByVal Col1 As String, Optional ByVal Col2 As String = "", Optional ByVal Col3 As String = "", Optional ByVal Col4 As String = "", Optional ByVal Col5 As String = "", Optional ByVal mGrupo As String = "", Optional ByVal mImagen As String = "")
        Col(0) = Col1
        Col(1) = Col2
        Col(2) = Col3
        Col(3) = Col4
        Col(4) = Col5
        Grupo = mGrupo
        Imagen = mImagen
        Indice = mIndice
    End Sub
    Default Public Property ColN(ByVal Index As Integer) As String
        Get
            ' Index is 1-based: ColN(1) reads Col(0) and ColN(5) reads Col(4), while 0 or 6 throws
            ' IndexOutOfRangeException.
            Return Col(Index - 1)
        End Get
        Set(ByVal value As String)
            Col(Index - 1) = value
        End Set
    End Property

    ''' <summary>
    ''' The same 1-based columns under the names the callers use: Item, Valor and Columna are the
    ''' indexer; Codigo and Nombre are column 1, NombreCompleto column 2 and ID column 3.
    ''' </summary>
    Public Property Item(ByVal Index As Integer) As String
        Get
            Return ColN(Index)
        End Get
        Set(ByVal value As String)
            ColN(Index) = value
        End Set
    End Property
    Public Property Valor(ByVal Index As Integer) As String
        Get
            Return ColN(Index)
        End Get
        Set(ByVal value As String)
            ColN(Index) = value
        End Set
    End Property
    Public Property Columna(ByVal Index As Integer) As String
        Get
            Return ColN(Index)
        End Get
        Set(ByVal value As String)
            ColN(Index) = value
        End Set
    End Property
    Public ReadOnly Property Codigo As String
        Get
            Return Col(0)
        End Get
    End Property
    Public ReadOnly Property Nombre As String
        Get
            Return Col(0)
        End Get
    End Property
    Public ReadOnly Property NombreCompleto As String
        Get
            Return Col(1)
        End Get
    End Property
    Public ReadOnly Property ID As String
        Get
            Return Col(2)
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Col(0)
    End Function
    ''' <summary>
    ''' Only sets bEliminado; derived classes can override it to release their own resources, and
    ''' the public Dispose calls it with True.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        bEliminado = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' GC.SuppressFinalize tells the runtime not to run a finalizer for this object once
        ' Dispose has run.
        GC.SuppressFinalize(Me)
    End Sub
End Class
End Namespace
