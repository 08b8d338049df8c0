' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class frm_dcUbicacion
    Private Const nCantidad As String = "nCantidad"
    Private Const nUbicado As String = "nUbicado"
    Private Const sAlmacen As String = "sAlmacen"
    Private Const sAyuda As String = "sAyuda"
    Private Const sConcepto As String = "sConcepto"
    Private Const sDetalle As String = "sDetalle"
    Private Const sGuardar As String = "sGuardar"
    Private Const sMeter As String = "sMeter"
    Private Const sOrigen As String = "sOrigen"
    Private Const sSerie As String = "sSerie"
    Private Const sSistema As String = "sSistema"
End Class
