' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class DocumentEntryForm
    Private Const cL_ABRIR As String = "cL_ABRIR"
    Private Const cL_CERRAR As String = "cL_CERRAR"
End Class
