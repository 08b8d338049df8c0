' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class ObjectListControl4
    Private Const glbT0_ListadoVertical As String = "glbT0_ListadoVertical"
    Private Const glbT0_ToolBar As String = "glbT0_ToolBar"
    Private Const glbT0_Verticl_Accion As String = "glbT0_Verticl_Accion"
    Private Const glbT0_Verticl_Anterior As String = "glbT0_Verticl_Anterior"
    Private Const glbT0_Verticl_Separador As String = "glbT0_Verticl_Separador"
    Private Const glbT0_Verticl_Siguiente As String = "glbT0_Verticl_Siguiente"
    Private Const glbT0_Verticl_Titulo As String = "glbT0_Verticl_Titulo"
    Private Const glbT0_Verticl_Descripcion As String = "glbT0_Verticl_Descripcion"
    Private Const glbT0_Verticl_Item_No As String = "glbT0_Verticl_Item_No"
End Class
