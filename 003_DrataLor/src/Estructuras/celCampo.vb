Namespace Estructuras
    ''' <summary>
    ''' A field of a window: its catalogue message (type, length, required flag) and the value read
    ''' from or shown in its control.
    ''' </summary>
    Public Class celCampo
        Implements IDisposable

        Public Mensaje As celMensaje
        Public Valor As Object

        Public Sub Dispose() Implements IDisposable.Dispose
            Mensaje = Nothing
            Valor = Nothing
        End Sub
    End Class
End Namespace
