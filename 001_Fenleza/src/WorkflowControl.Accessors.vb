' Control fields of WorkflowControl that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class WorkflowControl
    Friend WithEvents AlertTimer As New System.Windows.Forms.Timer
    Friend Function GetAlertTimer() As System.Windows.Forms.Timer
        Return AlertTimer
    End Function
    Friend Function GetMainTimer() As System.Windows.Forms.Timer
        Return _mainTimer
    End Function
    Friend Function GetNotifyWorker() As System.ComponentModel.BackgroundWorker
        Return _notifyWorker
    End Function
    Friend WithEvents PrintWorker As New System.ComponentModel.BackgroundWorker
    Friend Function GetPrintWorker() As System.ComponentModel.BackgroundWorker
        Return PrintWorker
    End Function
    Friend WithEvents RefreshTimer As New System.Windows.Forms.Timer
    Friend Function GetRefreshTimer() As System.Windows.Forms.Timer
        Return RefreshTimer
    End Function
    Friend Function GetRefreshWorker() As System.ComponentModel.BackgroundWorker
        Return _refreshWorker
    End Function
    Friend Function GetSecondaryTimer() As System.Windows.Forms.Timer
        Return _secondaryTimer
    End Function
    Friend Function GetSyncWorker() As System.ComponentModel.BackgroundWorker
        Return _syncWorker
    End Function
    Friend Function GetToolTip() As System.Windows.Forms.ToolTip
        Return _toolTip
    End Function
    Friend WithEvents _workflowLine As DrataLor.clsLineaFlujoTrabajo
End Class
