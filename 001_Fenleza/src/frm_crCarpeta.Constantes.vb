' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class frm_crCarpeta
    Private Const cCancelar As String = "cCancelar"
    Private Const cCarpetaPadre As String = "cCarpetaPadre"
    Private Const cGrpCrrDeFld As String = "cGrpCrrDeFld"
    Private Const cGrpGuardar As String = "cGrpGuardar"
    Private Const cGuardar As String = "cGuardar"
    Private Const cKey As String = "cKey"
    Private Const cNombre As String = "cNombre"
    Private Const cOrden As String = "cOrden"
    Private Const cUsuario As String = "cUsuario"
    Private Const cXMSG_DATOS_PUESTOS_OTRA_PARTE As String = "cXMSG_DATOS_PUESTOS_OTRA_PARTE"
End Class
