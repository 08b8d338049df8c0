' Controls these files use by name that no designer file of this copy creates; each is created here, off the form.
Partial Class frm_dcPagoPagar
    Friend WithEvents cbPersonalDestino As New DrataLor.ocxPersonal
    Friend WithEvents cbUsoCFDI As New DrataLor.ocxCatalogoFiscal
    Friend WithEvents btDatosFiscales As New System.Windows.Forms.Button
End Class
