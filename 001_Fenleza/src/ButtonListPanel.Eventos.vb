' The event that Handles clauses name, over the handler list the Add/Remove methods keep.
Partial Class ButtonListPanel
    Public Custom Event ButtonSelected As ButtonSelectedHandler
        AddHandler(ByVal value As ButtonSelectedHandler)
            AddButtonSelectedHandler(value)
        End AddHandler
        RemoveHandler(ByVal value As ButtonSelectedHandler)
            RemoveButtonSelectedHandler(value)
        End RemoveHandler
        RaiseEvent(ByVal itemName As String, ByVal id As Long, ByVal position As Long)
            If _buttonSelected IsNot Nothing Then _buttonSelected.Invoke(itemName, id, position)
        End RaiseEvent
    End Event
End Class
