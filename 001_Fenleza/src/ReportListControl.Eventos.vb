' Add/Remove methods that callers use to attach to the events of ReportListControl.
Partial Class ReportListControl
    Public Sub AddStatusListener(ByVal handler As StatusHandler)
        AddHandler StatusListener, handler
    End Sub
    Public Sub RemoveStatusListener(ByVal handler As StatusHandler)
        RemoveHandler StatusListener, handler
    End Sub
End Class
