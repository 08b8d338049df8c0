''' <summary>
''' The icon lists of the system, shared through DrataLor's clsFunciones. The images themselves are in
''' no file of the project, so each list starts empty and an image looked up by key is Nothing until
''' one is added under that key. Object and activity images are keyed by the type number.
''' </summary>
Public Class clsIconos
    Implements IDisposable

    Private ReadOnly mGeneral As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(16, 16)}
    Private ReadOnly mGeneral8 As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(8, 8)}
    Private ReadOnly mBandera As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(16, 16)}
    Private ReadOnly mEstado As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(16, 16)}
    Private ReadOnly mObjetos As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(120, 120)}
    Private ReadOnly mActividades As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(120, 120)}

    Public ReadOnly Property IconosGeneral() As ImageList
        Get
            Return mGeneral
        End Get
    End Property
    Public ReadOnly Property IconosGeneral8() As ImageList
        Get
            Return mGeneral8
        End Get
    End Property
    Public ReadOnly Property IconosBandera() As ImageList
        Get
            Return mBandera
        End Get
    End Property
    Public ReadOnly Property IconosEstado() As ImageList
        Get
            Return mEstado
        End Get
    End Property

    Public Function ImagenTipoObjeto48(ByVal Objeto As Int64) As Image
        Return Imagen(mObjetos, Objeto, 48)
    End Function
    Public Function ImagenTipoObjeto32(ByVal Objeto As Int64) As Image
        Return Imagen(mObjetos, Objeto, 32)
    End Function
    Public Function ImagenTipoObjeto120(ByVal Objeto As Int64) As Image
        Return Imagen(mObjetos, Objeto, 120)
    End Function
    Public Function ImagenTipoActividad120(ByVal Objeto As Int64) As Image
        Return Imagen(mActividades, Objeto, 120)
    End Function
    Public Function ImagenTipoActividad48(ByVal Objeto As Int64) As Image
        Return Imagen(mActividades, Objeto, 48)
    End Function
    Public Function ImagenTipoActividad32(ByVal Objeto As Int64) As Image
        Return Imagen(mActividades, Objeto, 32)
    End Function

    ' The image of the type, scaled to the side asked for; Nothing when the list holds none for it.
    Private Function Imagen(ByVal Lista As ImageList, ByVal Objeto As Int64, ByVal Lado As Integer) As Image
        If Not Lista.Images.ContainsKey(CStr(Objeto)) Then Return Nothing
        Return New Bitmap(Lista.Images(CStr(Objeto)), Lado, Lado)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each mLista As ImageList In New ImageList() {mGeneral, mGeneral8, mBandera, mEstado, mObjetos, mActividades}
            mLista.Dispose()
        Next
    End Sub
End Class
