' Add/Remove methods that callers use to attach to the events of EntityScopeControl.
Partial Class EntityScopeControl
    Friend Sub AddSelectionChangedHandler(ByVal handler As SelectionChangedHandler)
        AddHandler SelectionChanged, handler
    End Sub
    Friend Sub RemoveSelectionChangedHandler(ByVal handler As SelectionChangedHandler)
        RemoveHandler SelectionChanged, handler
    End Sub
End Class
