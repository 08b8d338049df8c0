' Controls these files use by name that no designer file of this copy creates; each is created here, off the form.
Partial Class AttachmentPanel
    Friend WithEvents lstArchivos As New System.Windows.Forms.ListBox
    Friend WithEvents lvwAdjuntos As New System.Windows.Forms.ListView
    Friend WithEvents lvwReferencias As New System.Windows.Forms.ListView
    Friend WithEvents lvwTags As New System.Windows.Forms.ListView
    Friend WithEvents tmrRetardo As New System.Windows.Forms.Timer
    Friend WithEvents tmrSeleccionGeneral As New System.Windows.Forms.Timer
    Friend WithEvents txtEmpresa As New System.Windows.Forms.TextBox
    Friend WithEvents txtFichaAsunto As New System.Windows.Forms.TextBox
    Friend WithEvents uxpnlDireccionesFiscales As New System.Windows.Forms.Panel
    Friend WithEvents uxpnlEmpresa As New System.Windows.Forms.Panel
    Friend WithEvents uxpnlEntrada As New System.Windows.Forms.Panel
    Friend WithEvents uxpnlMovimientos As New System.Windows.Forms.Panel
    Friend WithEvents uxpnlPrincipal As New System.Windows.Forms.Panel
End Class
