' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class ContactEditor
    Private Const cgTituloAplicacion As String = "cgTituloAplicacion"
End Class
