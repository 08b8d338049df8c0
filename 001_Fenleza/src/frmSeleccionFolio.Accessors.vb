' Control fields of frmSeleccionFolio that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frmSeleccionFolio
    Friend Function GetAdvanceLabel() As System.Windows.Forms.Label
        Return SecondMessageLabel
    End Function
    Friend Function GetMessageLabel() As System.Windows.Forms.Label
        Return MessageLabel
    End Function
    Friend Function GetFolioGrid() As System.Windows.Forms.DataGridView
        Return FolioGrid
    End Function
End Class
