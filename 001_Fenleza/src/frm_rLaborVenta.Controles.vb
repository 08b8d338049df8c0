' Controls these files use by name that no designer file of this copy creates; each is created here, off the form.
Partial Class frm_rLaborVenta
    Friend WithEvents pnlFondo As New System.Windows.Forms.Panel
End Class
