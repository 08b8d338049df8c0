''' <summary>
''' Takes Home's icon and stops its refresh timer on load; when its own timer ticks, it disconnects
''' and ends the whole process.
''' </summary>
Public Class frmAvisoCierre

    Private Sub Cerrar(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = Home.Icon
        Home.RefreshTimer.Stop()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Salida Forzosa del Sistema
        Connection.Desconectar()
        End
    End Sub
End Class
