' Controls these files use by name that no designer file of this copy creates; each is created here, off the form.
Partial Class frm_atConclusionOrdenTrabajo
    Friend WithEvents txtMecanicoResponsable As New DrataLor.ocxPersonal
End Class
