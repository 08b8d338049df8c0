' Add/Remove methods that callers use to attach to the events of DataEntryControl.
Partial Class DataEntryControl
    Public Sub AddStateChangedHandler(ByVal handler As StateChangedHandler)
        AddHandler StateChanged, handler
    End Sub
    Public Sub RemoveStateChangedHandler(ByVal handler As StateChangedHandler)
        RemoveHandler StateChanged, handler
    End Sub
    Public Sub AddValidationFailedHandler(ByVal handler As ValidationFailedHandler)
        AddHandler ValidationFailed, handler
    End Sub
    Public Sub RemoveValidationFailedHandler(ByVal handler As ValidationFailedHandler)
        RemoveHandler ValidationFailed, handler
    End Sub
End Class
