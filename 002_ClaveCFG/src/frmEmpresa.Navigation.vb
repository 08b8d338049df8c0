' Event handlers that set the flag on the record-list entry with id 1, or clear it on activation
' when Activado is set.
Partial Public Class frmEmpresa
    Inherits frmDatos

#Region " Funciones "

    Private Sub OnShownNavigateFirst(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Because of operator precedence this reads (Not Cargado = True) Or Cargando = True, so
        ' the flag is set only once the form is loaded and not loading.
        If Not Me.Cargado = True Or Me.Cargando = True Then Exit Sub

        Me.GetRecordList().SetFlaggedById(1, True)

    End Sub
    Private Sub SendKeysAfterNavigate(ByVal sender As Object, ByVal valor As Boolean) Handles FiscalCatalog.Modificado

        Me.GetRecordList().SetFlaggedById(1, True)
        ' Sends a "." keystroke to the focused control after the flag is set.
        SendKeys.Send(".")

    End Sub
    Private Sub OnNavigateFirstHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.GetRecordList().SetFlaggedById(1, True)

    End Sub
    Private Sub OnActivatedDisableNavigation(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.Activado Then Me.GetRecordList().SetFlaggedById(1, False)

    End Sub

#End Region

End Class
