' Control fields of frmSeleccionFolio that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frmSeleccionFolio
    Friend WithEvents AdvanceLabel As New System.Windows.Forms.Label
    Friend Function GetAdvanceLabel() As System.Windows.Forms.Label
        Return AdvanceLabel
    End Function
    Friend Function GetFolioGrid() As System.Windows.Forms.DataGridView
        Return FolioGrid
    End Function
End Class
