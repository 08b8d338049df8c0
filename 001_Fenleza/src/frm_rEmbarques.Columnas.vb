Partial Class frm_rEmbarques

    ''' <summary>Adds a grid column given its position before its width, as this report's files list them.</summary>
    Private Sub AddGridColumn(ByVal listado As String, ByRef objListado As DataGridView, ByVal nombre As String, ByVal indice As Integer, Optional ByVal ancho As Integer = 100, Optional ByVal alineacion As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet, Optional ByVal tipo As DrataLor.Estructuras.tvTipoCampo = DrataLor.Estructuras.tvTipoCampo.Texto, Optional ByVal decimales As Integer = 0, Optional ByVal formato As String = "")
        AppGlobals.AddGridColumn(listado, objListado, nombre, ancho, indice, alineacion, tipo, decimales, formato)
    End Sub

End Class
