' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class WorkflowControl
    Private Const dcResumenGeneral As String = "dcResumenGeneral"
End Class
