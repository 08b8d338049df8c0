' Add/Remove methods that callers use to attach to the events of ProductLinesControl.
Partial Class ProductLinesControl
    Public Sub AddActionRequested(ByVal handler As ActionRequestedHandler)
        AddHandler ActionRequested, handler
    End Sub
    Public Sub RemoveActionRequested(ByVal handler As ActionRequestedHandler)
        RemoveHandler ActionRequested, handler
    End Sub
    Public Sub AddEditingChanged(ByVal handler As EditingChangedHandler)
        AddHandler EditingChanged, handler
    End Sub
    Public Sub RemoveEditingChanged(ByVal handler As EditingChangedHandler)
        RemoveHandler EditingChanged, handler
    End Sub
    Public Sub AddTextChanged(ByVal handler As TextChangedHandler)
        AddHandler TextChanged, handler
    End Sub
    Public Sub RemoveTextChanged(ByVal handler As TextChangedHandler)
        RemoveHandler TextChanged, handler
    End Sub
    Public Sub AddTotalsChanged(ByVal handler As TotalsChangedHandler)
        AddHandler TotalsChanged, handler
    End Sub
    Public Sub RemoveTotalsChanged(ByVal handler As TotalsChangedHandler)
        RemoveHandler TotalsChanged, handler
    End Sub
    Public Sub AddValidationFailed(ByVal handler As ValidationFailedHandler)
        AddHandler ValidationFailed, handler
    End Sub
    Public Sub RemoveValidationFailed(ByVal handler As ValidationFailedHandler)
        RemoveHandler ValidationFailed, handler
    End Sub
End Class
