' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class MessageListView
    Private Const NombreAplicacion As String = "NombreAplicacion"
    Private Const NombreConsulta As String = "NombreConsulta"
End Class
