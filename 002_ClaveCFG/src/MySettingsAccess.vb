''' <summary>
''' Module-level shortcut that returns the application's default My.Settings instance.
''' </summary>
<Global.Microsoft.VisualBasic.HideModuleName(), Global.System.Diagnostics.DebuggerNonUserCode()> _
Friend Module MySettingsAccess

    <Global.System.ComponentModel.Design.HelpKeyword("My.Settings")> _
    Friend ReadOnly Property MySettings() As My.MySettings
        Get
            Return My.MySettings.Default
        End Get
    End Property

End Module
