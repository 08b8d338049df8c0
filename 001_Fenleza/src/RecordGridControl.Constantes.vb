' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class RecordGridControl
    Private Const mvFichaCtaCteCampos_Ficha As String = "mvFichaCtaCteCampos_Ficha"
    Private Const mvFichaCtaCteCampos_ID As String = "mvFichaCtaCteCampos_ID"
    Private Const mvFichaCtaCteCampos_NumFicha As String = "mvFichaCtaCteCampos_NumFicha"
    Private Const mvFichaCtaCteCampos_Sistema As String = "mvFichaCtaCteCampos_Sistema"
    Private Const mvSQL_AccesosDeDatosDeCtaCte As String = "mvSQL_AccesosDeDatosDeCtaCte"
    Private Const mvSQL_AccesosDeDatosDeCtaCte2 As String = "mvSQL_AccesosDeDatosDeCtaCte2"
    Private Const mvSQL_AccesosDeDatosDeCtaCte3 As String = "mvSQL_AccesosDeDatosDeCtaCte3"
    Private Const mvSQL_AccesosDeDatosDeCtaCte_Eliminar As String = "mvSQL_AccesosDeDatosDeCtaCte_Eliminar"
    Private Const mvSQL_AccesosDeDatosDeCtaCte_Eliminar2 As String = "mvSQL_AccesosDeDatosDeCtaCte_Eliminar2"
End Class
