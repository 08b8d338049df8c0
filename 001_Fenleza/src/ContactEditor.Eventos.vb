' Add/Remove methods that callers use to attach to the events of ContactEditor.
Partial Class ContactEditor
    Public Sub AddContactChanged(ByVal handler As ContactChangedHandler)
        AddHandler ContactChanged, handler
    End Sub
    Public Sub RemoveContactChanged(ByVal handler As ContactChangedHandler)
        RemoveHandler ContactChanged, handler
    End Sub
    Public Sub AddDeleteRequested(ByVal handler As DeleteClickedHandler)
        AddHandler DeleteRequested, handler
    End Sub
    Public Sub RemoveDeleteRequested(ByVal handler As DeleteClickedHandler)
        RemoveHandler DeleteRequested, handler
    End Sub
    Public Sub AddValidationFailed(ByVal handler As ValidationFailedHandler)
        AddHandler ValidationFailed, handler
    End Sub
    Public Sub RemoveValidationFailed(ByVal handler As ValidationFailedHandler)
        RemoveHandler ValidationFailed, handler
    End Sub
End Class
