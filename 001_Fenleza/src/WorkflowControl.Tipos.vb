Partial Public NotInheritable Class WorkflowControl

    Public Delegate Sub UiInvokeHandler()
    Public Delegate Sub CancelHandler()

    ''' <summary>The state a reminder's deadline is in; the values only tell the states apart.</summary>
    Private NotInheritable Class Constantes
        Friend Enum General As Byte
            Ninguno = 0
            Vencido = 1
            Expirado = 2
        End Enum
    End Class

    ''' <summary>A user seen connected in the last cycle: id, name and the time of the stamp that was read.</summary>
    Public NotInheritable Class ReminderItem
        Implements IDisposable

        Public ReadOnly UserId As Long
        Public ReadOnly UserName As String
        Public ReadOnly LastSeen As Date
        Public IsActive As Boolean

        Public Sub New(ByVal userId As Long, ByVal userName As String, ByVal lastSeen As Date)
            Me.UserId = userId
            Me.UserName = userName
            Me.LastSeen = lastSeen
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            IsActive = False
        End Sub
    End Class

End Class
