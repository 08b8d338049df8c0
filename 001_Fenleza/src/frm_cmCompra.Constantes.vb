' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class frm_cmCompra
    Private Const cgCpaPartidaCantidad As String = "cgCpaPartidaCantidad"
    Private Const cgMsgDescontarInventarioError As String = "cgMsgDescontarInventarioError"
    Private Const cgSistema As String = "cgSistema"
End Class
