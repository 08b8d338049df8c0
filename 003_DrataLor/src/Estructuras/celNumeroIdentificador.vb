Namespace Estructuras
    ''' <summary>
    ''' The identifier of an inventory movement and the location index it belongs to.
    ''' </summary>
    Public Class celNumeroIdentificador
        Public Identificador As Long
        Public IndiceUbicacion As Long

        Public Sub New()
        End Sub

        Public Sub New(ByVal mIdentificador As Long, ByVal mIndiceUbicacion As Long)
            Identificador = mIdentificador
            IndiceUbicacion = mIndiceUbicacion
        End Sub
    End Class
End Namespace
