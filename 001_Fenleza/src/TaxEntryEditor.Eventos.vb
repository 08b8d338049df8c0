' Add/Remove methods that callers use to attach to the events of TaxEntryEditor.
Partial Class TaxEntryEditor
    Friend Sub AddChangedHandler(ByVal handler As StateChangedHandler)
        AddHandler Changed, handler
    End Sub
    Friend Sub RemoveChangedHandler(ByVal handler As StateChangedHandler)
        RemoveHandler Changed, handler
    End Sub
End Class
