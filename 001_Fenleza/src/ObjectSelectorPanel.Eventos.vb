' Add/Remove methods that callers use to attach to the events of ObjectSelectorPanel.
Partial Class ObjectSelectorPanel
    Public Sub AddItemSelectedListener(ByVal handler As ItemSelectedHandler)
        AddHandler ItemSelected, handler
    End Sub
    Public Sub RemoveItemSelectedListener(ByVal handler As ItemSelectedHandler)
        RemoveHandler ItemSelected, handler
    End Sub
End Class
