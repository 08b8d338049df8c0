' Control fields of frm_rDetallePedidos that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_rDetallePedidos
    Friend Function GetClientSelector() As DrataLor.ocxCodigoCliente
        Return CustomerCodeControl
    End Function
    Friend WithEvents CommandsControl As DrataLor.ocxComandos
    Friend Function GetCommandsControl() As DrataLor.ocxComandos
        Return CommandsControl
    End Function
    Friend WithEvents CommandsSecondary As DrataLor.ocxComandos
    Friend Function GetCommandsSecondary() As DrataLor.ocxComandos
        Return CommandsSecondary
    End Function
    Friend WithEvents CustomerCodeControl As DrataLor.ocxCodigoCliente
    Friend WithEvents DateRangeControl As DrataLor.ocxSeleccionFecha
    Friend Function GetDateRangeControl() As DrataLor.ocxSeleccionFecha
        Return DateRangeControl
    End Function
    Friend Function GetFilterBar() As DrataLor.ocxBuscar
        Return SearchControl
    End Function
    Friend WithEvents GridOrders As System.Windows.Forms.DataGridView
    Friend Function GetGridOrders() As System.Windows.Forms.DataGridView
        Return GridOrders
    End Function
    Friend Sub SetGridOrders(ByVal value As System.Windows.Forms.DataGridView)
        GridOrders = value
    End Sub
    Friend WithEvents LabelPrintTitle As System.Windows.Forms.Label
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents PanelCustomer As System.Windows.Forms.Panel
    Friend Function GetPanelCustomer() As System.Windows.Forms.Panel
        Return PanelCustomer
    End Function
    Friend Function GetPanelDates() As System.Windows.Forms.Panel
        Return PanelOptions
    End Function
    Friend WithEvents PanelFooter As System.Windows.Forms.Panel
    Friend WithEvents PanelHeader As System.Windows.Forms.Panel
    Friend WithEvents PanelLines As System.Windows.Forms.Panel
    Friend WithEvents PanelNotes As System.Windows.Forms.Panel
    Friend Function GetPanelNotes() As System.Windows.Forms.Panel
        Return PanelNotes
    End Function
    Friend WithEvents PanelOptions As System.Windows.Forms.Panel
    Friend WithEvents PanelPrint As System.Windows.Forms.Panel
    Friend Function GetPanelPrint() As System.Windows.Forms.Panel
        Return PanelPrint
    End Function
    Friend Function GetPanelSettings() As System.Windows.Forms.Panel
        Return PanelOptions
    End Function
    Friend WithEvents PanelToolbar As System.Windows.Forms.Panel
    Friend Function GetPanelToolbar() As System.Windows.Forms.Panel
        Return PanelToolbar
    End Function
    Friend WithEvents PanelTotals As System.Windows.Forms.Panel
    Friend Function GetProfileOptions() As DrataLor.ocxBuscar
        Return SearchControl
    End Function
    Friend WithEvents RadioDateMonth As System.Windows.Forms.RadioButton
    Friend Function GetRadioDateMonth() As System.Windows.Forms.RadioButton
        Return RadioDateMonth
    End Function
    Friend WithEvents RadioDateToday As System.Windows.Forms.RadioButton
    Friend Function GetRadioDateToday() As System.Windows.Forms.RadioButton
        Return RadioDateToday
    End Function
    Friend WithEvents RadioDateWeek As System.Windows.Forms.RadioButton
    Friend Function GetRadioDateWeek() As System.Windows.Forms.RadioButton
        Return RadioDateWeek
    End Function
    Friend WithEvents RadioExportCsv As System.Windows.Forms.RadioButton
    Friend Function GetRadioExportCsv() As System.Windows.Forms.RadioButton
        Return RadioExportCsv
    End Function
    Friend WithEvents RadioExportPdf As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFilterAll As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFilterOpen As System.Windows.Forms.RadioButton
    Friend WithEvents RadioLangEnglish As System.Windows.Forms.RadioButton
    Friend Function GetRadioLangEnglish() As System.Windows.Forms.RadioButton
        Return RadioLangEnglish
    End Function
    Friend WithEvents RadioLangSpanish As System.Windows.Forms.RadioButton
    Friend Function GetRadioLangSpanish() As System.Windows.Forms.RadioButton
        Return RadioLangSpanish
    End Function
    Friend WithEvents RadioPrintDraft As System.Windows.Forms.RadioButton
    Friend Function GetRadioPrintDraft() As System.Windows.Forms.RadioButton
        Return RadioPrintDraft
    End Function
    Friend WithEvents RadioPrintFinal As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSearchCode As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSearchName As System.Windows.Forms.RadioButton
    Friend Function GetRadioSearchName() As System.Windows.Forms.RadioButton
        Return RadioSearchName
    End Function
    Friend WithEvents RadioSortAmount As System.Windows.Forms.RadioButton
    Friend Function GetRadioSortAmount() As System.Windows.Forms.RadioButton
        Return RadioSortAmount
    End Function
    Friend WithEvents RadioSortCode As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSortDate As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSortName As System.Windows.Forms.RadioButton
    Friend WithEvents RadioStateActive As System.Windows.Forms.RadioButton
    Friend Function GetRadioStateActive() As System.Windows.Forms.RadioButton
        Return RadioStateActive
    End Function
    Friend WithEvents RadioStateInactive As System.Windows.Forms.RadioButton
    Friend Function GetRadioStateInactive() As System.Windows.Forms.RadioButton
        Return RadioStateInactive
    End Function
    Friend WithEvents RadioUnitKg As System.Windows.Forms.RadioButton
    Friend Function GetRadioUnitKg() As System.Windows.Forms.RadioButton
        Return RadioUnitKg
    End Function
    Friend WithEvents RadioUnitUnits As System.Windows.Forms.RadioButton
    Friend WithEvents RadioViewDetail As System.Windows.Forms.RadioButton
    Friend WithEvents RadioViewSummary As System.Windows.Forms.RadioButton
    Friend WithEvents SearchControl As DrataLor.ocxBuscar
    Friend Function GetSeriesHeader() As DrataLor.ocxCodigoCliente
        Return CustomerCodeControl
    End Function
    Friend WithEvents TabMain As System.Windows.Forms.TabControl
    Friend Function GetTabMain() As System.Windows.Forms.TabControl
        Return TabMain
    End Function
    Friend WithEvents TabPageDetails As System.Windows.Forms.TabPage
    Friend WithEvents ToolStripMain As System.Windows.Forms.ToolStrip
    Friend Function GetToolStripMain() As System.Windows.Forms.ToolStrip
        Return ToolStripMain
    End Function
    Friend Sub SetToolStripMain(ByVal value As System.Windows.Forms.ToolStrip)
        ToolStripMain = value
    End Sub
End Class
