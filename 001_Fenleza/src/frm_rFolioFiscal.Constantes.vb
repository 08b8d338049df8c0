' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class frm_rFolioFiscal
    Private Const TipoTexto As String = "TipoTexto"
End Class
