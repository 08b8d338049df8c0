' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class frm_dcPagoDetalle
    Private Const msgAutomatico As String = "msgAutomatico"
    Private Const msgVentanaClave As String = "msgVentanaClave"
End Class
