' Control fields of frm_rDetalleVentas that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_rDetalleVentas
    Friend Function GetBarraHerramientas() As System.Windows.Forms.ToolStrip
        Return BarraHerramientas
    End Function
    Friend Sub SetBarraHerramientas(ByVal value As System.Windows.Forms.ToolStrip)
        BarraHerramientas = value
    End Sub
    Friend Function GetBuscadorVentas() As DrataLor.ocxBuscar
        Return BuscadorVentas
    End Function
    Friend Function GetComandosPrincipales() As DrataLor.ocxComandos
        Return ComandosPrincipales
    End Function
    Friend Function GetComandosSecundarios() As DrataLor.ocxComandos
        Return ComandosSecundarios
    End Function
    Friend Function GetFichaCliente() As DrataLor.ocxCodigoCliente
        Return SelectorCliente
    End Function
    Friend Function GetGridVentas() As System.Windows.Forms.DataGridView
        Return GridVentas
    End Function
    Friend Sub SetGridVentas(ByVal value As System.Windows.Forms.DataGridView)
        GridVentas = value
    End Sub
    Friend Function GetPanelBotones() As System.Windows.Forms.Panel
        Return PanelBotones
    End Function
    Friend Function GetPanelFecha() As System.Windows.Forms.Panel
        Return PanelFecha
    End Function
    Friend Function GetPanelOpciones() As System.Windows.Forms.Panel
        Return PanelOpciones
    End Function
    Friend Function GetPanelOrden() As System.Windows.Forms.Panel
        Return PanelOrden
    End Function
    Friend Function GetPanelTipoObjeto() As System.Windows.Forms.Panel
        Return PanelTipoObjeto
    End Function
    Friend Function GetRadioEstadoPendiente() As System.Windows.Forms.RadioButton
        Return RadioEstadoPendiente
    End Function
    Friend Function GetRadioVendedor() As System.Windows.Forms.RadioButton
        Return RadioVendedor
    End Function
    Friend Function GetSelectorCliente() As DrataLor.ocxCodigoCliente
        Return SelectorCliente
    End Function
    Friend Function GetSelectorClientes() As DrataLor.ocxCodigoCliente
        Return SelectorCliente
    End Function
    Friend Function GetSelectorFecha() As DrataLor.ocxSeleccionFecha
        Return SelectorFecha
    End Function
    Friend Function GetTabsDetalle() As System.Windows.Forms.TabControl
        Return TabsDetalle
    End Function
End Class
