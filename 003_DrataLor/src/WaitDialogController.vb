''' <summary>
''' Kept by the general connection: whether a window of the program has the focus, as the windows
''' report it through clsConexion.EstadoFoco.
''' </summary>
Friend NotInheritable Class WaitDialogController : Implements IDisposable

    Friend _showWaitForm As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        _showWaitForm = False
    End Sub
End Class
