' Controls these files use by name that no designer file of this copy creates; each is created here, off the form.
Partial Class frm_clHerramientas
    Friend WithEvents lstDias As New System.Windows.Forms.ListBox
    Friend WithEvents pnlOpcionesInferiores As New System.Windows.Forms.Panel
    Friend WithEvents tolOpciones As New System.Windows.Forms.ToolStrip
End Class
