' A timer tick stops the timer, clears every card button's editing flag and closes the form, while
' other helpers toggle general enabling and the sixth panel's minimum height.
Partial Class frm_atTicketAtencion
    Inherits Fenleza.frmDatos

    Private Sub ClearButtonEditingAndClose(ByVal sender As Object, ByVal e As System.EventArgs) Handles _refreshTimer.Tick
        GetRefreshTimer().Stop()
        For Each objBoton As objFichas.Fichas.celBotonFicha In ObtenerFichas().Botones
            objBoton.Modificando = False
        Next
        Me.Close()
    End Sub

    Private Sub SetGeneralEnabled2(ByVal valor As Boolean)
        Me.GeneralHabilitado(valor)
    End Sub

    Private Sub ApplyPanelMinimumSize(ByVal valor As Boolean)

        If valor Then
            Me.GetPanelSixth().MinimumSize = New Size(0, 100)
        Else
            ' An empty Size is 0 by 0, so this drops the 100-pixel minimum height.
            GetPanelSixth().MinimumSize = New Size
        End If
    End Sub
End Class
