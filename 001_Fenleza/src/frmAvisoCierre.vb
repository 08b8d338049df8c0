''' <summary>
''' On load it copies the main form's icon and stops the main form's tracker monitoring; when
''' tmCierre ticks it disconnects the shared connection and ends the process.
''' </summary>
Public Class frmAvisoCierre

    Private Sub frmAvisoCierre_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = AppGlobals.MainForm.Icon

        '40101 Se olvida la conexion
        AppGlobals.MainForm.Tracker.StopMonitoring()

    End Sub

    Private Sub tmCierre_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmCierre.Tick
        ' Disconnect first, because End stops the process at once without raising further close
        ' events.
        AppGlobals.Connection.Desconectar()
        End

    End Sub
End Class
