' Controls these files use by name that no designer file of this copy creates; each is created here, off the form.
Partial Class frm_alServicio
    Friend WithEvents txtAlias As New System.Windows.Forms.TextBox
    Friend WithEvents txtAliasComercial As New System.Windows.Forms.TextBox
    Friend WithEvents txtCantPresentacion As New System.Windows.Forms.TextBox
    Friend WithEvents txtIdentificadorCuentaPredial As New System.Windows.Forms.TextBox
    Friend WithEvents txtNombreUnidadBasica As New System.Windows.Forms.TextBox
    Friend WithEvents txtPresentacion As New System.Windows.Forms.TextBox
    Friend WithEvents txtReferencia As New System.Windows.Forms.TextBox
    Friend WithEvents txtUnidadBasica As New System.Windows.Forms.TextBox
End Class
