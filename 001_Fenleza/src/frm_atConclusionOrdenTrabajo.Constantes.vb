' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class frm_atConclusionOrdenTrabajo
    Private Const strTituloVariosMsgBox As String = "strTituloVariosMsgBox"
End Class
