' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class frm_rDetalleVentas
    Private Const Sistema As String = "Sistema"
    Private Const cNombreColumna As String = "cNombreColumna"
End Class
