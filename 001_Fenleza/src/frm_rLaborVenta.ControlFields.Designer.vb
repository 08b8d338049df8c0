Partial Class frm_rLaborVenta
    Inherits frmDatos

    Friend WithEvents _leftPanel As System.Windows.Forms.Panel
    Friend WithEvents _rightPanel As System.Windows.Forms.Panel
    Friend WithEvents _customerCodeBox As DrataLor.ocxCodigoCliente
    Friend WithEvents _filterPanel As System.Windows.Forms.Panel
    Friend WithEvents _sortByDateRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _sortByCustomerRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _sortPanel As System.Windows.Forms.Panel
    Friend WithEvents _periodPanel As System.Windows.Forms.Panel
    Friend WithEvents _summaryPanel As System.Windows.Forms.Panel
    Friend WithEvents _summaryRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _summaryLabel As System.Windows.Forms.Label
    Friend WithEvents _datePanel As System.Windows.Forms.Panel
    Friend WithEvents _dateRangePicker As DrataLor.ocxSeleccionFecha
    Friend WithEvents _bottomPanel As System.Windows.Forms.Panel
    Friend WithEvents _resultTabs As System.Windows.Forms.TabControl
    Friend WithEvents _resultTab As System.Windows.Forms.TabPage
    Friend WithEvents _resultGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _primaryCommands As DrataLor.ocxComandos
    Friend WithEvents _secondaryCommands As DrataLor.ocxComandos
    Friend WithEvents _toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _exportPanel As System.Windows.Forms.Panel
    Friend WithEvents _printPanel As System.Windows.Forms.Panel
    Friend WithEvents _viewPanel As System.Windows.Forms.Panel
    Friend WithEvents _groupPanel As System.Windows.Forms.Panel
    Friend WithEvents _groupByDayRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _groupByWeekRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _groupByMonthRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _groupByYearRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _groupByClerkRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _groupByProductRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _groupByFamilyRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _groupByStoreRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _groupByZoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _orderPanel As System.Windows.Forms.Panel
    Friend WithEvents _orderAscRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _orderDescRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _orderByAmountRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _orderLabel As System.Windows.Forms.Label
    Friend WithEvents _totalsOnlyRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _detailedRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _includeTaxRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _includeDiscountRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _includeReturnsRadio As System.Windows.Forms.RadioButton
    Friend WithEvents FirstOption As System.Windows.Forms.RadioButton
End Class
