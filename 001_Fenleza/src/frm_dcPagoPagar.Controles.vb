' Controls these files use by name. The personnel and CFDI-use names are the designer's Lco and
' TaxCatalogControl.
Partial Class frm_dcPagoPagar
    Friend ReadOnly Property cbPersonalDestino() As DrataLor.ocxPersonal
        Get
            Return Lco
        End Get
    End Property
    Friend ReadOnly Property cbUsoCFDI() As DrataLor.ocxCatalogoFiscal
        Get
            Return TaxCatalogControl
        End Get
    End Property
End Class
