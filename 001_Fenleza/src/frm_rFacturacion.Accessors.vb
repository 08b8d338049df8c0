' Control fields of frm_rFacturacion that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_rFacturacion
    Friend Function GetCommandBar() As DrataLor.ocxComandos
        Return CommandBar
    End Function
    Friend Function GetCustomerCode() As DrataLor.ocxCodigoCliente
        Return CustomerCode
    End Function
    Friend Function GetDataGrid() As System.Windows.Forms.DataGridView
        Return DataGrid
    End Function
    Friend Sub SetDataGrid(ByVal value As System.Windows.Forms.DataGridView)
        DataGrid = value
    End Sub
    Friend Function GetDatePanel() As System.Windows.Forms.Panel
        Return DatePanel
    End Function
    Friend Function GetDateSelector() As DrataLor.ocxSeleccionFecha
        Return DateSelector
    End Function
    Friend Function GetExportPanel() As System.Windows.Forms.Panel
        Return ExportPanel
    End Function
    Friend Function GetFilterPanel() As System.Windows.Forms.Panel
        Return FilterPanel
    End Function
    Friend Function GetFooterCommands() As DrataLor.ocxComandos
        Return FooterCommands
    End Function
    Friend Function GetLocationPanel() As System.Windows.Forms.Panel
        Return FilterPanel
    End Function
    Friend Function GetMainPanel() As System.Windows.Forms.Panel
        Return MainPanel
    End Function
    Friend Function GetOptionAll() As System.Windows.Forms.RadioButton
        Return OptionAll
    End Function
    Friend Function GetOptionYearly() As System.Windows.Forms.RadioButton
        Return OptionYearly
    End Function
    Friend Function GetPrintDetail() As System.Windows.Forms.RadioButton
        Return PrintDetail
    End Function
    Friend Function GetReportTabs() As System.Windows.Forms.TabControl
        Return ReportTabs
    End Function
    Friend Function GetSearchBox() As DrataLor.ocxBuscar
        Return SearchBox
    End Function
    Friend Function GetSearchPanel() As System.Windows.Forms.Panel
        Return SearchPanel
    End Function
    Friend WithEvents TabDoctos As System.Windows.Forms.TabPage
    Friend Function GetToolBar() As System.Windows.Forms.ToolStrip
        Return ToolBar
    End Function
    Friend Sub SetToolBar(ByVal value As System.Windows.Forms.ToolStrip)
        ToolBar = value
    End Sub
    Friend Function GetTypePanel() As System.Windows.Forms.Panel
        Return pnlFiltroServicios
    End Function
    Friend WithEvents pnlFiltroServicios As System.Windows.Forms.Panel
    Friend WithEvents rbnTDoctos_OrdenServicio As System.Windows.Forms.RadioButton
    Friend WithEvents rbnTDoctos_Remisiones As System.Windows.Forms.RadioButton
End Class
