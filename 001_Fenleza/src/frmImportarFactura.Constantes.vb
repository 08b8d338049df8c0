' Stand-in: the keys and texts these constants held are missing from this copy; each holds its own name.
Partial Class frmImportarFactura
    Private Const cgNodo_Complemento As String = "cgNodo_Complemento"
    Private Const cgNodo_Comprobante As String = "cgNodo_Comprobante"
    Private Const cgNodo_TimbreFiscal As String = "cgNodo_TimbreFiscal"
    Private Const cgTextoFormatoTotales As String = "cgTextoFormatoTotales"
    Private Const cnTablaCFD As String = "cnTablaCFD"
    Private Const cnTablaDoctoPorCobrarPagar As String = "cnTablaDoctoPorCobrarPagar"
    Private Const cnTituloSistema As String = "cnTituloSistema"
End Class
