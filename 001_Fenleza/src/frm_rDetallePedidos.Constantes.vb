' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class frm_rDetallePedidos
    Private Const _K_320_Filtros_Contenidos_y_Totales As String = "_K_320_Filtros_Contenidos_y_Totales"
    Private Const _N_indice_de_cliente As String = "_N_indice_de_cliente"
End Class
