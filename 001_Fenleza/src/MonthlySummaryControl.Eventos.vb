' Add/Remove methods that callers use to attach to the events of MonthlySummaryControl.
Partial Class MonthlySummaryControl
    Public Sub AddReportHandler(ByVal handler As ReportRequestHandler)
        AddHandler CambiaDTM, handler
    End Sub
    Public Sub RemoveReportHandler(ByVal handler As ReportRequestHandler)
        RemoveHandler CambiaDTM, handler
    End Sub
End Class
