' Controls these files use by name that no designer file of this copy creates; each is created here, off the form.
' The property at the end is the designer's tool strip under the name these files use.
Partial Class frm_clHerramientas
    Friend WithEvents lstDias As New System.Windows.Forms.ListBox
    Friend WithEvents pnlOpcionesInferiores As New System.Windows.Forms.Panel
    Friend WithEvents IconButton1 As New System.Windows.Forms.Button
    Friend WithEvents IconButton2 As New System.Windows.Forms.Button
    Friend WithEvents IconButton3 As New System.Windows.Forms.Button
    Friend WithEvents IconButton4 As New System.Windows.Forms.Button
    Friend WithEvents FontReferenceControl As New System.Windows.Forms.Label
    Friend ReadOnly Property tolOpciones As System.Windows.Forms.ToolStrip
        Get
            Return tsBarra
        End Get
    End Property
End Class
