' Controls these files use by name that no designer file of this copy creates; each is created here, off the form.
Partial Class frm_srServicioNumeroSerie
    Friend WithEvents txt_NumeroSerieCaptura As New System.Windows.Forms.TextBox
End Class
