''' <summary>
''' Keeps one private text value, and its module constructor does nothing.
''' </summary>
Friend Module StartupSettings
    Private valor As String

    Sub New()
    End Sub
End Module
