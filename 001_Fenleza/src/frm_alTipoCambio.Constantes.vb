' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class frm_alTipoCambio
    Private Const ConsultaCampos_Moneda As String = "ConsultaCampos_Moneda"
    Private Const ConsultaSELECT As String = "ConsultaSELECT"
    Private Const Nombre_Objeto_Usuario As String = "Nombre_Objeto_Usuario"
    Private Const dbDiaCreacion As String = "dbDiaCreacion"
    Private Const dbEmpresa As String = "dbEmpresa"
    Private Const dbFechaHoraCreacion As String = "dbFechaHoraCreacion"
    Private Const dbIndice As String = "dbIndice"
    Private Const dbNegociable As String = "dbNegociable"
    Private Const dbResponsableCreacion As String = "dbResponsableCreacion"
    Private Const gMensajeBarraTitulo As String = "gMensajeBarraTitulo"
End Class
