''' <summary>
''' Keeps private state: a data session, a progress form, a counter, an active flag and two texts.
''' </summary>
Friend Module AppState
    Private sesion As DataSession
    Private numero As Integer
    Private progreso As ClaveCYDAREL40.frmProgreso
    Private cadena As String = ""
    Private activo As Boolean = False
    Private mensaje As String = String.Empty
End Module
