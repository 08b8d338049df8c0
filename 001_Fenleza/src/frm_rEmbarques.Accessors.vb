' Control fields of frm_rEmbarques that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_rEmbarques
    Friend Function GetCustomerCodeControl() As DrataLor.ocxCodigoCliente
        Return scodClientes
    End Function
    Friend Function GetDatePanel() As System.Windows.Forms.Panel
        Return DatePanel
    End Function
    Friend Function GetDateRangeControl() As DrataLor.ocxSeleccionFecha
        Return scusFecha
    End Function
    Friend Function GetDateRangeSelector() As DrataLor.ocxSeleccionFecha
        Return scusFecha
    End Function
    Friend Function GetDateSelectionPanel() As System.Windows.Forms.Panel
        Return pnlImpresion
    End Function
    Friend Function GetDetailPanel() As System.Windows.Forms.Panel
        Return DetailPanel
    End Function
    Friend Function GetFilterTabControl() As System.Windows.Forms.TabControl
        Return tabConsulta
    End Function
    Friend Function GetFirstCommandsControl() As DrataLor.ocxComandos
        Return scmdComandos1
    End Function
    Friend Function GetFooterPanel() As System.Windows.Forms.Panel
        Return pnlMO
    End Function
    Friend Function GetGridSearch() As DrataLor.ocxBuscar
        Return scBuscar
    End Function
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend Function GetReportLoaderControl() As DrataLor.ocxBuscar
        Return scBuscar
    End Function
    Friend Function GetResultsPanel() As System.Windows.Forms.Panel
        Return pnlTabla
    End Function
    Friend Function GetSecondCommandsControl() As DrataLor.ocxComandos
        Return scmdComandos2
    End Function
    Friend Function GetShipmentsGrid() As System.Windows.Forms.DataGridView
        Return ShipmentsGrid
    End Function
    Friend Sub SetShipmentsGrid(ByVal value As System.Windows.Forms.DataGridView)
        ShipmentsGrid = value
    End Sub
    Friend Function GetTabControl() As System.Windows.Forms.TabControl
        Return tabConsulta
    End Function
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend Function GetToolStrip() As System.Windows.Forms.ToolStrip
        Return ToolStrip
    End Function
    Friend Sub SetToolStrip(ByVal value As System.Windows.Forms.ToolStrip)
        ToolStrip = value
    End Sub
    Friend WithEvents dtgBusquedas As System.Windows.Forms.DataGridView
    Friend WithEvents lblMO As System.Windows.Forms.Label
    Friend WithEvents pnlCliente As System.Windows.Forms.Panel
    Friend WithEvents pnlContenedor As System.Windows.Forms.Panel
    Friend WithEvents pnlDatoEntrada As System.Windows.Forms.Panel
    Friend WithEvents pnlDatoEnvio As System.Windows.Forms.Panel
    Friend WithEvents pnlExp As System.Windows.Forms.Panel
    Friend WithEvents pnlImpresion As System.Windows.Forms.Panel
    Friend WithEvents pnlMO As System.Windows.Forms.Panel
    Friend WithEvents pnlModo As System.Windows.Forms.Panel
    Friend WithEvents pnlTH As System.Windows.Forms.Panel
    Friend WithEvents pnlTabla As System.Windows.Forms.Panel
    Friend WithEvents rdbServicioFleteria As System.Windows.Forms.RadioButton
    Friend WithEvents rdbT0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbT1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbT2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbT3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbT4 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbT5 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbT6 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbT7 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbT8 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbT9 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbTR As System.Windows.Forms.RadioButton
    Friend WithEvents rdbTodos As System.Windows.Forms.RadioButton
    Friend WithEvents scBuscar As DrataLor.ocxBuscar
    Friend WithEvents scmdComandos1 As DrataLor.ocxComandos
    Friend WithEvents scmdComandos2 As DrataLor.ocxComandos
    Friend WithEvents scodClientes As DrataLor.ocxCodigoCliente
    Friend WithEvents scusFecha As DrataLor.ocxSeleccionFecha
    Friend WithEvents tabConsulta As System.Windows.Forms.TabControl
    Friend WithEvents toolOperacion As System.Windows.Forms.ToolStrip
End Class
