Partial Friend NotInheritable Class MainForm
    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_SYSKEYDOWN As Integer = &H104

    ''' <summary>
    ''' Applies a changed configuration profile or company to the open main window: the menu is
    ''' read again, and with reload the current section is shown again.
    ''' </summary>
    Public Sub ApplyProfile(ByVal reload As Boolean)
        LoadMenuItems(reload)
    End Sub
End Class
