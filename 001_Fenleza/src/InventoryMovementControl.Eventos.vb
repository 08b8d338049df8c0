' The event that Handles clauses name, over the handler list the Add/Remove methods keep.
Partial Class InventoryMovementControl
    Public Custom Event StatusChanged As StatusChangedHandler
        AddHandler(ByVal value As StatusChangedHandler)
            AddStatusListener(value)
        End AddHandler
        RemoveHandler(ByVal value As StatusChangedHandler)
            RemoveStatusListener(value)
        End RemoveHandler
        RaiseEvent(ByVal enabled As Boolean)
            OnStatusChanged(enabled)
        End RaiseEvent
    End Event
End Class
