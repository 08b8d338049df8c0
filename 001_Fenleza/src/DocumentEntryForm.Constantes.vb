' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class DocumentEntryForm
    Private Const cL_ABRIR As String = "cL_ABRIR"
    Private Const cL_CERRAR As String = "cL_CERRAR"
    Private Const _NombreTabla As String = "_NombreTabla"
    Private Const gsDocumento As String = "gsDocumento"
    Private Const gsNombre_Empresa As String = "gsNombre_Empresa"
End Class
