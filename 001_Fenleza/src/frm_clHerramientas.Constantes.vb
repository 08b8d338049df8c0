' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class frm_clHerramientas
    Private Const pMensajeCaption As String = "pMensajeCaption"
End Class
