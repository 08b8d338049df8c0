' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class frm_alServicio
    Private Const campoCantidad32 As String = "campoCantidad32"
    Private Const campoPresentacion As String = "campoPresentacion"
    Private Const campoServicio As String = "campoServicio"
    Private Const campoTexto As String = "campoTexto"
    Private Const codAdvertencia As String = "codAdvertencia"
    Private Const codIdentificadorInvalido As String = "codIdentificadorInvalido"
    Private Const cwCISIP As String = "cwCISIP"
    Private Const tablaClavesTomaLectura As String = "tablaClavesTomaLectura"
End Class
