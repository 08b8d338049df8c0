' Controls these files use by name that no designer file of this copy creates; each is created here, off the form.
' The properties at the end are the designer's tool strip and day list under the names these files use.
Partial Class frm_clHerramientas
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
    Friend ReadOnly Property lstDias As System.Windows.Forms.ListView
        Get
            Return ResultListView
        End Get
    End Property
End Class
