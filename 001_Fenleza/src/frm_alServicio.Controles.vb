' Controls these files use by name that no designer file of this copy creates; each is created here, off the form.
' The two properties at the end are the designer's controls under the names these files use.
Partial Class frm_alServicio
    Friend WithEvents txtAlias As New System.Windows.Forms.TextBox
    Friend WithEvents txtAliasComercial As New System.Windows.Forms.TextBox
    Friend WithEvents txtCantPresentacion As New System.Windows.Forms.TextBox
    Friend WithEvents txtNombreUnidadBasica As New System.Windows.Forms.TextBox
    Friend WithEvents txtPresentacion As New System.Windows.Forms.TextBox
    Friend WithEvents txtUnidadBasica As New System.Windows.Forms.TextBox
    Friend ReadOnly Property txtIdentificadorCuentaPredial As System.Windows.Forms.Control
        Get
            Return CheckBox3
        End Get
    End Property
    Friend ReadOnly Property txtReferencia As System.Windows.Forms.TextBox
        Get
            Return TextBox9
        End Get
    End Property
End Class
