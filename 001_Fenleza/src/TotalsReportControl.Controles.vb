' Controls these files use by name that no designer file of this copy creates; each is created here, off the form.
Partial Class TotalsReportControl
    Friend WithEvents ubTipoUbicación As New DrataLor.ocxCodigoCliente
End Class
