' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class frm_bsProductoServicio
    Private Const Titulo As String = "Titulo"
    Private Const idsCatalogo As String = "idsCatalogo"
    Private Const idsGeneral As String = "idsGeneral"
End Class
