''' <summary>
''' Panel of the main window's cover area (PrincipalPRIROLIX.StatusMonitor); it hosts the controls
''' the main window places on it.
''' </summary>
Public Class ConnectionWatcher
    Inherits UserControl
End Class
