' Accessors that frmDatos and the forms built on it call for its designer fields.
Partial Class frmDatos
    Friend Function ObtenerFichas() As objFichas.Fichas
        Return Fichas
    End Function
    Friend Sub EstablecerFichas(ByVal value As objFichas.Fichas)
        Fichas = value
    End Sub
    Friend Function ObtenerPanelCabecera() As System.Windows.Forms.Panel
        Return PanelCabecera
    End Function
    Friend Function ObtenerPanelPrincipal() As System.Windows.Forms.Panel
        Return PanelPrincipal
    End Function
    Friend Function ObtenerSelector() As ObjectSelectorPanel
        Return Selector
    End Function
    Friend Function ObtenerCampos() As ButtonListPanel
        Return CamposConfiguracion
    End Function
End Class
