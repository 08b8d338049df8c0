' Routes item-check and button events into item operations. Each button handler takes a two-digit
' index from the end of the button's Name and passes it to BuildSelectionOptions, DeleteItem,
' MoveItemUp or MoveItemDown. Item checks notify _changeHandler and mark a change as pending.
Partial Friend NotInheritable Class CaptureForm
    Inherits System.Windows.Forms.UserControl

    Private Sub OnItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        ' The check is ignored unless _hasChanges is True, and also whenever _isLoaded is True.
        If (Not _hasChanges = True) Or _isLoaded = True Then Exit Sub
        If vhElement.Enabled = False Then
            ' Setting NewValue back to CurrentValue cancels the check while vhElement is disabled,
            ' so no change is flagged.
            e.NewValue = e.CurrentValue : Exit Sub
        End If
        If _changeHandler IsNot Nothing Then _changeHandler(True)
        _changePending = True
    End Sub

    Private Sub OnEnableButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        With DirectCast(sender, Button)
            ' A button named with the ending "07" gives index 7; any name not ending in two digits
            ' makes CInt throw.
            BuildSelectionOptions(CInt(.Name.Substring(.Name.Length - 2)), True)
        End With
    End Sub
    Private Sub OnResetButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        With DirectCast(sender, Button)
            DeleteItem(CInt(.Name.Substring(.Name.Length - 2)))
        End With
    End Sub
    Private Sub OnToggleButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        With DirectCast(sender, Button)
            MoveItemUp(CInt(.Name.Substring(.Name.Length - 2)))
        End With
    End Sub
    Private Sub OnSelectButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        With DirectCast(sender, Button)
            MoveItemDown(CInt(.Name.Substring(.Name.Length - 2)))
        End With
    End Sub

    Private Sub OnDisableButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        With DirectCast(sender, Button)
            ' This passes False where the enable handler passes True, for the same index.
            BuildSelectionOptions(CInt(.Name.Substring(.Name.Length - 2)), False)
        End With
    End Sub

End Class
