Namespace Estructuras
    Partial Public Class celTotalFiltro
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If bEliminado Then Exit Sub
            If IDLinea IsNot Nothing Then IDLinea.Clear()
            bEliminado = True
        End Sub
    End Class
End Namespace
