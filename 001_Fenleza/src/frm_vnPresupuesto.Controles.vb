' Controls these files use by name that no designer file of this copy creates; each is created here, off the form.
Partial Class frm_vnPresupuesto
    Friend WithEvents ctlFormaPago As New DrataLor.ocxFormaPago
    Friend WithEvents txtObligatorio As New System.Windows.Forms.TextBox
End Class
