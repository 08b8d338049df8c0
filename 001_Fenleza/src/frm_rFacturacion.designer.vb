Partial Class frm_rFacturacion
    Inherits Fenleza.frmDatos

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.ReportTabs = New System.Windows.Forms.TabControl()
        Me.TabDoctos = New System.Windows.Forms.TabPage()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.SearchBox = New DrataLor.ocxBuscar()
        Me.FooterCommands = New DrataLor.ocxComandos()
        Me.CommandBar = New DrataLor.ocxComandos()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.DatePanel = New System.Windows.Forms.Panel()
        Me.DateSelector = New DrataLor.ocxSeleccionFecha()
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.PeriodPanel = New System.Windows.Forms.Panel()
        Me.SortPanel = New System.Windows.Forms.Panel()
        Me.PrintCredits = New System.Windows.Forms.RadioButton()
        Me.PrintInvoices = New System.Windows.Forms.RadioButton()
        Me.PrintTotals = New System.Windows.Forms.RadioButton()
        Me.PrintSummary = New System.Windows.Forms.RadioButton()
        Me.PrintDetail = New System.Windows.Forms.RadioButton()
        Me.rbnTDoctos_OrdenServicio = New System.Windows.Forms.RadioButton()
        Me.SearchByNumber = New System.Windows.Forms.RadioButton()
        Me.SearchByDate = New System.Windows.Forms.RadioButton()
        Me.OptionYearly = New System.Windows.Forms.RadioButton()
        Me.OptionQuarterly = New System.Windows.Forms.RadioButton()
        Me.rbnTDoctos_Remisiones = New System.Windows.Forms.RadioButton()
        Me.OptionAll = New System.Windows.Forms.RadioButton()
        Me.OptionClosed = New System.Windows.Forms.RadioButton()
        Me.OptionPending = New System.Windows.Forms.RadioButton()
        Me.FilterLabel = New System.Windows.Forms.Label()
        Me.ExportPanel = New System.Windows.Forms.Panel()
        Me.ExportPdf = New System.Windows.Forms.RadioButton()
        Me.ExportExcel = New System.Windows.Forms.RadioButton()
        Me.ExportCsv = New System.Windows.Forms.RadioButton()
        Me.ExportLabel = New System.Windows.Forms.Label()
        Me.CustomerPanel = New System.Windows.Forms.Panel()
        Me.CustomerCodePanel = New System.Windows.Forms.Panel()
        Me.CustomerCode = New DrataLor.ocxCodigoCliente()
        Me.SearchPanel = New System.Windows.Forms.Panel()
        Me.SearchByName = New System.Windows.Forms.RadioButton()
        Me.SearchByCode = New System.Windows.Forms.RadioButton()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.pnlFiltroServicios = New System.Windows.Forms.Panel()
        Me.MainPanel.SuspendLayout()
        Me.ReportTabs.SuspendLayout()
        Me.TabDoctos.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DatePanel.SuspendLayout()
        Me.FilterPanel.SuspendLayout()
        Me.PeriodPanel.SuspendLayout()
        Me.SortPanel.SuspendLayout()
        Me.ExportPanel.SuspendLayout()
        Me.CustomerPanel.SuspendLayout()
        Me.CustomerCodePanel.SuspendLayout()
        Me.SearchPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainPanel.Controls.Add(Me.ReportTabs)
        Me.MainPanel.Controls.Add(Me.SearchBox)
        Me.MainPanel.Controls.Add(Me.FooterCommands)
        Me.MainPanel.Controls.Add(Me.CommandBar)
        Me.MainPanel.Controls.Add(Me.ToolBar)
        Me.MainPanel.Location = New System.Drawing.Point(74, 113)
        Me.MainPanel.Name = "BorderTiposDoc"
        Me.MainPanel.Size = New System.Drawing.Size(364, 255)
        Me.MainPanel.TabIndex = 7
        '
        'ReportTabs
        '
        Me.ReportTabs.Controls.Add(Me.TabDoctos)
        Me.ReportTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportTabs.Location = New System.Drawing.Point(0, 130)
        Me.ReportTabs.Name = "TabControlDoctos"
        Me.ReportTabs.SelectedIndex = 0
        Me.ReportTabs.Size = New System.Drawing.Size(362, 123)
        Me.ReportTabs.TabIndex = 20
        '
        'TabDoctos
        '
        Me.TabDoctos.Controls.Add(Me.DataGrid)
        Me.TabDoctos.Location = New System.Drawing.Point(4, 22)
        Me.TabDoctos.Name = "TabDoctos"
        Me.TabDoctos.Size = New System.Drawing.Size(354, 97)
        Me.TabDoctos.TabIndex = 1
        Me.TabDoctos.Text = "Documentos"
        Me.TabDoctos.UseVisualStyleBackColor = True
        '
        'DataGrid
        '
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.AllowUserToDeleteRows = False
        Me.DataGrid.AllowUserToResizeRows = False
        Me.DataGrid.BackgroundColor = System.Drawing.Color.White
        Me.DataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.DataGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGrid.ColumnHeadersHeight = 33
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid.EnableHeadersVisualStyles = False
        Me.DataGrid.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.DataGrid.Name = "gvDocumentos"
        Me.DataGrid.RowHeadersVisible = False
        Me.DataGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGrid.RowTemplate.Height = 18
        Me.DataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGrid.ShowCellToolTips = False
        Me.DataGrid.ShowEditingIcon = False
        Me.DataGrid.Size = New System.Drawing.Size(354, 97)
        Me.DataGrid.TabIndex = 0
        Me.DataGrid.Tag = "pnlReporte"
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchBox.Location = New System.Drawing.Point(0, 95)
        Me.SearchBox.Name = "ocxBuscaFolio_pnlTiposDoctos"
        Me.SearchBox.Size = New System.Drawing.Size(362, 35)
        Me.SearchBox.TabIndex = 21
        Me.SearchBox.TabStop = False
        '
        'FooterCommands
        '
        Me.FooterCommands.BackColor = System.Drawing.Color.White
        Me.FooterCommands.Dock = System.Windows.Forms.DockStyle.Top
        Me.FooterCommands.Location = New System.Drawing.Point(0, 60)
        Me.FooterCommands.MaximumSize = New System.Drawing.Size(0, 35)
        Me.FooterCommands.MinimumSize = New System.Drawing.Size(0, 35)
        Me.FooterCommands.Name = "ocxComandos_pnlTiposDoctos"
        Me.FooterCommands.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.FooterCommands.Size = New System.Drawing.Size(362, 35)
        Me.FooterCommands.TabIndex = 22
        Me.FooterCommands.TabStop = False
        '
        'CommandBar
        '
        Me.CommandBar.BackColor = System.Drawing.Color.White
        Me.CommandBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandBar.Location = New System.Drawing.Point(0, 25)
        Me.CommandBar.MaximumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.MinimumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.Name = "ocxComandos_pnlFechas"
        Me.CommandBar.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.CommandBar.Size = New System.Drawing.Size(362, 35)
        Me.CommandBar.TabIndex = 1
        Me.CommandBar.TabStop = False
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "ToolStripTiposDoctos"
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(362, 25)
        Me.ToolBar.TabIndex = 19
        '
        'DatePanel
        '
        Me.DatePanel.Controls.Add(Me.DateSelector)
        Me.DatePanel.Location = New System.Drawing.Point(790, 44)
        Me.DatePanel.Name = "rbnTDoctos_PnlFiltros"
        Me.DatePanel.Padding = New System.Windows.Forms.Padding(3)
        Me.DatePanel.Size = New System.Drawing.Size(245, 243)
        Me.DatePanel.TabIndex = 21
        Me.DatePanel.Visible = False
        '
        'DateSelector
        '
        Me.DateSelector.AutoSize = True
        Me.DateSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateSelector.FechaIni = New Date(2018, 9, 13, 11, 51, 36, 143)
        Me.DateSelector.Location = New System.Drawing.Point(3, 3)
        Me.DateSelector.Name = "ocxSeleccionFecha"
        Me.DateSelector.Size = New System.Drawing.Size(239, 237)
        Me.DateSelector.TabIndex = 0
        Me.DateSelector.TipoFecha = CType(0, Byte)
        '
        'FilterPanel
        '
        Me.FilterPanel.Controls.Add(Me.PeriodPanel)
        Me.FilterPanel.Location = New System.Drawing.Point(499, 77)
        Me.FilterPanel.Name = "pnlStatusDoc"
        Me.FilterPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.FilterPanel.Size = New System.Drawing.Size(260, 300)
        Me.FilterPanel.TabIndex = 24
        '
        'PeriodPanel
        '
        Me.PeriodPanel.AutoScroll = True
        Me.PeriodPanel.BackColor = System.Drawing.Color.White
        Me.PeriodPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PeriodPanel.Controls.Add(Me.SortPanel)
        Me.PeriodPanel.Controls.Add(Me.ExportPanel)
        Me.PeriodPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PeriodPanel.Location = New System.Drawing.Point(3, 3)
        Me.PeriodPanel.Name = "pnlDivFiltros"
        Me.PeriodPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PeriodPanel.Size = New System.Drawing.Size(254, 294)
        Me.PeriodPanel.TabIndex = 3
        '
        'SortPanel
        '
        Me.SortPanel.AutoSize = True
        Me.SortPanel.Controls.Add(Me.PrintCredits)
        Me.SortPanel.Controls.Add(Me.PrintInvoices)
        Me.SortPanel.Controls.Add(Me.PrintTotals)
        Me.SortPanel.Controls.Add(Me.PrintSummary)
        Me.SortPanel.Controls.Add(Me.PrintDetail)
        Me.SortPanel.Controls.Add(Me.rbnTDoctos_OrdenServicio)
        Me.SortPanel.Controls.Add(Me.SearchByNumber)
        Me.SortPanel.Controls.Add(Me.SearchByDate)
        Me.SortPanel.Controls.Add(Me.OptionYearly)
        Me.SortPanel.Controls.Add(Me.OptionQuarterly)
        Me.SortPanel.Controls.Add(Me.rbnTDoctos_Remisiones)
        Me.SortPanel.Controls.Add(Me.OptionAll)
        Me.SortPanel.Controls.Add(Me.OptionClosed)
        Me.SortPanel.Controls.Add(Me.OptionPending)
        Me.SortPanel.Controls.Add(Me.FilterLabel)
        Me.SortPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SortPanel.Location = New System.Drawing.Point(5, 82)
        Me.SortPanel.Name = "pnlTipoDoc"
        Me.SortPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.SortPanel.Size = New System.Drawing.Size(225, 264)
        Me.SortPanel.TabIndex = 0
        Me.SortPanel.Tag = "pnlReporte"
        '
        'PrintCredits
        '
        Me.PrintCredits.AutoSize = True
        Me.PrintCredits.Dock = System.Windows.Forms.DockStyle.Top
        Me.PrintCredits.Location = New System.Drawing.Point(0, 237)
        Me.PrintCredits.Name = "rbnTDoctos_Todos"
        Me.PrintCredits.Size = New System.Drawing.Size(225, 17)
        Me.PrintCredits.TabIndex = 13
        Me.PrintCredits.TabStop = True
        Me.PrintCredits.Tag = "pnlReporte"
        Me.PrintCredits.Text = "Todos los Documentos"
        Me.PrintCredits.UseVisualStyleBackColor = True
        '
        'PrintInvoices
        '
        Me.PrintInvoices.AutoSize = True
        Me.PrintInvoices.Dock = System.Windows.Forms.DockStyle.Top
        Me.PrintInvoices.Location = New System.Drawing.Point(0, 220)
        Me.PrintInvoices.Name = "rbnTDoctos_Factura"
        Me.PrintInvoices.Size = New System.Drawing.Size(225, 17)
        Me.PrintInvoices.TabIndex = 12
        Me.PrintInvoices.TabStop = True
        Me.PrintInvoices.Tag = "pnlReporte"
        Me.PrintInvoices.Text = "Facturas"
        Me.PrintInvoices.UseVisualStyleBackColor = True
        '
        'PrintTotals
        '
        Me.PrintTotals.AutoSize = True
        Me.PrintTotals.Dock = System.Windows.Forms.DockStyle.Top
        Me.PrintTotals.Location = New System.Drawing.Point(0, 203)
        Me.PrintTotals.Name = "rbnTDoctos_Hojas"
        Me.PrintTotals.Size = New System.Drawing.Size(225, 17)
        Me.PrintTotals.TabIndex = 11
        Me.PrintTotals.TabStop = True
        Me.PrintTotals.Tag = "pnlReporte"
        Me.PrintTotals.Text = "Hojas"
        Me.PrintTotals.UseVisualStyleBackColor = True
        '
        'PrintSummary
        '
        Me.PrintSummary.AutoSize = True
        Me.PrintSummary.Dock = System.Windows.Forms.DockStyle.Top
        Me.PrintSummary.Location = New System.Drawing.Point(0, 186)
        Me.PrintSummary.Name = "rbnTDoctos_Refactura"
        Me.PrintSummary.Size = New System.Drawing.Size(225, 17)
        Me.PrintSummary.TabIndex = 10
        Me.PrintSummary.TabStop = True
        Me.PrintSummary.Tag = "pnlReporte"
        Me.PrintSummary.Text = "Re-Factura"
        Me.PrintSummary.UseVisualStyleBackColor = True
        '
        'PrintDetail
        '
        Me.PrintDetail.AutoSize = True
        Me.PrintDetail.Dock = System.Windows.Forms.DockStyle.Top
        Me.PrintDetail.Location = New System.Drawing.Point(0, 169)
        Me.PrintDetail.Name = "rbnTDoctos_HojasReparacion"
        Me.PrintDetail.Size = New System.Drawing.Size(225, 17)
        Me.PrintDetail.TabIndex = 9
        Me.PrintDetail.TabStop = True
        Me.PrintDetail.Tag = "pnlReporte"
        Me.PrintDetail.Text = "Hojas de Reparación"
        Me.PrintDetail.UseVisualStyleBackColor = True
        '
        'rbnTDoctos_OrdenServicio
        '
        Me.rbnTDoctos_OrdenServicio.AutoSize = True
        Me.rbnTDoctos_OrdenServicio.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnTDoctos_OrdenServicio.Location = New System.Drawing.Point(0, 152)
        Me.rbnTDoctos_OrdenServicio.Name = "rbnTDoctos_OrdenServicio"
        Me.rbnTDoctos_OrdenServicio.Size = New System.Drawing.Size(225, 17)
        Me.rbnTDoctos_OrdenServicio.TabIndex = 8
        Me.rbnTDoctos_OrdenServicio.TabStop = True
        Me.rbnTDoctos_OrdenServicio.Tag = "pnlReporte"
        Me.rbnTDoctos_OrdenServicio.Text = "Ordenes de Servicio"
        Me.rbnTDoctos_OrdenServicio.UseVisualStyleBackColor = True
        '
        'SearchByNumber
        '
        Me.SearchByNumber.AutoSize = True
        Me.SearchByNumber.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchByNumber.Location = New System.Drawing.Point(0, 135)
        Me.SearchByNumber.Name = "rbnTDoctos_Naves"
        Me.SearchByNumber.Size = New System.Drawing.Size(225, 17)
        Me.SearchByNumber.TabIndex = 7
        Me.SearchByNumber.TabStop = True
        Me.SearchByNumber.Tag = "pnlReporte"
        Me.SearchByNumber.Text = "Naves"
        Me.SearchByNumber.UseVisualStyleBackColor = True
        '
        'SearchByDate
        '
        Me.SearchByDate.AutoSize = True
        Me.SearchByDate.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchByDate.Location = New System.Drawing.Point(0, 118)
        Me.SearchByDate.Name = "rbnTDoctos_NotasVta"
        Me.SearchByDate.Size = New System.Drawing.Size(225, 17)
        Me.SearchByDate.TabIndex = 6
        Me.SearchByDate.TabStop = True
        Me.SearchByDate.Tag = "pnlReporte"
        Me.SearchByDate.Text = "Notas de Venta"
        Me.SearchByDate.UseVisualStyleBackColor = True
        '
        'OptionYearly
        '
        Me.OptionYearly.AutoSize = True
        Me.OptionYearly.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionYearly.Location = New System.Drawing.Point(0, 101)
        Me.OptionYearly.Name = "rbnTDoctos_Cotizaciones"
        Me.OptionYearly.Size = New System.Drawing.Size(225, 17)
        Me.OptionYearly.TabIndex = 5
        Me.OptionYearly.TabStop = True
        Me.OptionYearly.Tag = "pnlReporte"
        Me.OptionYearly.Text = "Cotizaciones"
        Me.OptionYearly.UseVisualStyleBackColor = True
        '
        'OptionQuarterly
        '
        Me.OptionQuarterly.AutoSize = True
        Me.OptionQuarterly.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionQuarterly.Location = New System.Drawing.Point(0, 84)
        Me.OptionQuarterly.Name = "rbnTDoctos_Cuentas"
        Me.OptionQuarterly.Size = New System.Drawing.Size(225, 17)
        Me.OptionQuarterly.TabIndex = 4
        Me.OptionQuarterly.TabStop = True
        Me.OptionQuarterly.Tag = "pnlReporte"
        Me.OptionQuarterly.Text = "Cuentas por Cobrar"
        Me.OptionQuarterly.UseVisualStyleBackColor = True
        '
        'rbnTDoctos_Remisiones
        '
        Me.rbnTDoctos_Remisiones.AutoSize = True
        Me.rbnTDoctos_Remisiones.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnTDoctos_Remisiones.Location = New System.Drawing.Point(0, 67)
        Me.rbnTDoctos_Remisiones.Name = "rbnTDoctos_Remisiones"
        Me.rbnTDoctos_Remisiones.Size = New System.Drawing.Size(225, 17)
        Me.rbnTDoctos_Remisiones.TabIndex = 3
        Me.rbnTDoctos_Remisiones.TabStop = True
        Me.rbnTDoctos_Remisiones.Tag = "pnlReporte"
        Me.rbnTDoctos_Remisiones.Text = "Remisiones (Serv.Externos)"
        Me.rbnTDoctos_Remisiones.UseVisualStyleBackColor = True
        '
        'OptionAll
        '
        Me.OptionAll.AutoSize = True
        Me.OptionAll.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionAll.Location = New System.Drawing.Point(0, 50)
        Me.OptionAll.Name = "rbnTDoctos_Devoluciones"
        Me.OptionAll.Size = New System.Drawing.Size(225, 17)
        Me.OptionAll.TabIndex = 2
        Me.OptionAll.TabStop = True
        Me.OptionAll.Tag = "pnlReporte"
        Me.OptionAll.Text = "Devoluciones"
        Me.OptionAll.UseVisualStyleBackColor = True
        '
        'OptionClosed
        '
        Me.OptionClosed.AutoSize = True
        Me.OptionClosed.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionClosed.Location = New System.Drawing.Point(0, 33)
        Me.OptionClosed.Name = "rbnTDoctos_Invitacion"
        Me.OptionClosed.Size = New System.Drawing.Size(225, 17)
        Me.OptionClosed.TabIndex = 1
        Me.OptionClosed.TabStop = True
        Me.OptionClosed.Tag = "pnlReporte"
        Me.OptionClosed.Text = "Invitaciones"
        Me.OptionClosed.UseVisualStyleBackColor = True
        '
        'OptionPending
        '
        Me.OptionPending.AutoSize = True
        Me.OptionPending.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionPending.Location = New System.Drawing.Point(0, 16)
        Me.OptionPending.Name = "rbnTDoctos_Apartados"
        Me.OptionPending.Size = New System.Drawing.Size(225, 17)
        Me.OptionPending.TabIndex = 0
        Me.OptionPending.TabStop = True
        Me.OptionPending.Tag = "pnlReporte"
        Me.OptionPending.Text = "Apartados (Servicios Ordinarios)"
        Me.OptionPending.UseVisualStyleBackColor = True
        '
        'FilterLabel
        '
        Me.FilterLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterLabel.Location = New System.Drawing.Point(0, 0)
        Me.FilterLabel.Name = "lbTiposDocumentos"
        Me.FilterLabel.Size = New System.Drawing.Size(225, 16)
        Me.FilterLabel.TabIndex = 10
        Me.FilterLabel.Text = "Documentos Involucrados"
        '
        'ExportPanel
        '
        Me.ExportPanel.AutoSize = True
        Me.ExportPanel.Controls.Add(Me.ExportPdf)
        Me.ExportPanel.Controls.Add(Me.ExportExcel)
        Me.ExportPanel.Controls.Add(Me.ExportCsv)
        Me.ExportPanel.Controls.Add(Me.ExportLabel)
        Me.ExportPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ExportPanel.Location = New System.Drawing.Point(5, 5)
        Me.ExportPanel.Name = "pnlOpcionPago"
        Me.ExportPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.ExportPanel.Size = New System.Drawing.Size(225, 77)
        Me.ExportPanel.TabIndex = 2
        Me.ExportPanel.Tag = "pnlReporte"
        '
        'ExportPdf
        '
        Me.ExportPdf.AutoSize = True
        Me.ExportPdf.Dock = System.Windows.Forms.DockStyle.Top
        Me.ExportPdf.Location = New System.Drawing.Point(0, 50)
        Me.ExportPdf.Name = "rbnTpPago_NoIdentificado"
        Me.ExportPdf.Size = New System.Drawing.Size(225, 17)
        Me.ExportPdf.TabIndex = 11
        Me.ExportPdf.TabStop = True
        Me.ExportPdf.Tag = "pnlReporte"
        Me.ExportPdf.Text = "No Identificado"
        Me.ExportPdf.UseVisualStyleBackColor = True
        '
        'ExportExcel
        '
        Me.ExportExcel.AutoSize = True
        Me.ExportExcel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ExportExcel.Location = New System.Drawing.Point(0, 33)
        Me.ExportExcel.Name = "rbnTpPago_PorIdentificar"
        Me.ExportExcel.Size = New System.Drawing.Size(225, 17)
        Me.ExportExcel.TabIndex = 2
        Me.ExportExcel.TabStop = True
        Me.ExportExcel.Tag = "pnlReporte"
        Me.ExportExcel.Text = "Por Identificar"
        Me.ExportExcel.UseVisualStyleBackColor = True
        '
        'ExportCsv
        '
        Me.ExportCsv.AutoSize = True
        Me.ExportCsv.Dock = System.Windows.Forms.DockStyle.Top
        Me.ExportCsv.Location = New System.Drawing.Point(0, 16)
        Me.ExportCsv.Name = "rbnTpPago_Todas"
        Me.ExportCsv.Size = New System.Drawing.Size(225, 17)
        Me.ExportCsv.TabIndex = 0
        Me.ExportCsv.TabStop = True
        Me.ExportCsv.Tag = "pnlReporte"
        Me.ExportCsv.Text = "Todas"
        Me.ExportCsv.UseVisualStyleBackColor = True
        '
        'ExportLabel
        '
        Me.ExportLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ExportLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportLabel.Location = New System.Drawing.Point(0, 0)
        Me.ExportLabel.Name = "lbOpcTiposPago"
        Me.ExportLabel.Size = New System.Drawing.Size(225, 16)
        Me.ExportLabel.TabIndex = 10
        Me.ExportLabel.Text = "Opciones para Pagos"
        '
        'CustomerPanel
        '
        Me.CustomerPanel.Controls.Add(Me.CustomerCodePanel)
        Me.CustomerPanel.Location = New System.Drawing.Point(439, 383)
        Me.CustomerPanel.Name = "pnlDivClientes"
        Me.CustomerPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.CustomerPanel.Size = New System.Drawing.Size(347, 82)
        Me.CustomerPanel.TabIndex = 29
        '
        'CustomerCodePanel
        '
        Me.CustomerCodePanel.AutoSize = True
        Me.CustomerCodePanel.BackColor = System.Drawing.Color.White
        Me.CustomerCodePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomerCodePanel.Controls.Add(Me.CustomerCode)
        Me.CustomerCodePanel.Controls.Add(Me.SearchPanel)
        Me.CustomerCodePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerCodePanel.Location = New System.Drawing.Point(3, 3)
        Me.CustomerCodePanel.Name = "pnlFiltrosClientesxFactura"
        Me.CustomerCodePanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.CustomerCodePanel.Size = New System.Drawing.Size(341, 76)
        Me.CustomerCodePanel.TabIndex = 3
        '
        'CustomerCode
        '
        Me.CustomerCode.AutoScroll = True
        Me.CustomerCode.BackColor = System.Drawing.SystemColors.Window
        Me.CustomerCode.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomerCode.IndiceCliente = CType(0, Long)
        Me.CustomerCode.IndiceDireccion = CType(0, Long)
        Me.CustomerCode.Location = New System.Drawing.Point(5, 49)
        Me.CustomerCode.MostrarDireccion = False
        Me.CustomerCode.Name = "ocxCliente"
        Me.CustomerCode.Size = New System.Drawing.Size(296, 20)
        Me.CustomerCode.TabIndex = 1
        '
        'SearchPanel
        '
        Me.SearchPanel.AutoSize = True
        Me.SearchPanel.Controls.Add(Me.SearchByName)
        Me.SearchPanel.Controls.Add(Me.SearchByCode)
        Me.SearchPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchPanel.Location = New System.Drawing.Point(5, 5)
        Me.SearchPanel.Name = "pnlOpcFiltrosClxFactura"
        Me.SearchPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.SearchPanel.Size = New System.Drawing.Size(329, 44)
        Me.SearchPanel.TabIndex = 0
        Me.SearchPanel.Tag = "pnlReporte"
        '
        'SearchByName
        '
        Me.SearchByName.AutoSize = True
        Me.SearchByName.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchByName.Location = New System.Drawing.Point(0, 17)
        Me.SearchByName.Name = "rbnSinFacturar"
        Me.SearchByName.Size = New System.Drawing.Size(329, 17)
        Me.SearchByName.TabIndex = 1
        Me.SearchByName.TabStop = True
        Me.SearchByName.Tag = "pnlReporte"
        Me.SearchByName.Text = "Servicios Sin Facturar"
        Me.SearchByName.UseVisualStyleBackColor = True
        '
        'SearchByCode
        '
        Me.SearchByCode.AutoSize = True
        Me.SearchByCode.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchByCode.Location = New System.Drawing.Point(0, 0)
        Me.SearchByCode.Name = "rbnConFacturar"
        Me.SearchByCode.Size = New System.Drawing.Size(329, 17)
        Me.SearchByCode.TabIndex = 0
        Me.SearchByCode.TabStop = True
        Me.SearchByCode.Tag = "pnlReporte"
        Me.SearchByCode.Text = "Servicios Facturados"
        Me.SearchByCode.UseVisualStyleBackColor = True
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.pnlFiltroServicios)
        Me.FooterPanel.Location = New System.Drawing.Point(448, 29)
        Me.FooterPanel.Name = "pnlFiltrosPolizas"
        Me.FooterPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.FooterPanel.Size = New System.Drawing.Size(260, 300)
        Me.FooterPanel.TabIndex = 38
        '
        'pnlFiltroServicios
        '
        Me.pnlFiltroServicios.AutoScroll = True
        Me.pnlFiltroServicios.BackColor = System.Drawing.Color.White
        Me.pnlFiltroServicios.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFiltroServicios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFiltroServicios.Location = New System.Drawing.Point(3, 3)
        Me.pnlFiltroServicios.Name = "pnlFiltroServicios"
        Me.pnlFiltroServicios.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.pnlFiltroServicios.Size = New System.Drawing.Size(254, 294)
        Me.pnlFiltroServicios.TabIndex = 3
        Me.pnlFiltroServicios.Tag = "pnlReporte"
        '
        'frm_rFacturacion
        '
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.FilterPanel)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.CustomerPanel)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.DatePanel)
        Me.Name = "frm_rFacturacion"
        Me.Controls.SetChildIndex(Me.DatePanel, 0)
        Me.Controls.SetChildIndex(Me.MainPanel, 0)
        Me.Controls.SetChildIndex(Me.CustomerPanel, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.FooterPanel, 0)
        Me.Controls.SetChildIndex(Me.FilterPanel, 0)
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.ReportTabs.ResumeLayout(False)
        Me.TabDoctos.ResumeLayout(False)
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DatePanel.ResumeLayout(False)
        Me.DatePanel.PerformLayout()
        Me.FilterPanel.ResumeLayout(False)
        Me.PeriodPanel.ResumeLayout(False)
        Me.PeriodPanel.PerformLayout()
        Me.SortPanel.ResumeLayout(False)
        Me.SortPanel.PerformLayout()
        Me.ExportPanel.ResumeLayout(False)
        Me.ExportPanel.PerformLayout()
        Me.CustomerPanel.ResumeLayout(False)
        Me.CustomerPanel.PerformLayout()
        Me.CustomerCodePanel.ResumeLayout(False)
        Me.CustomerCodePanel.PerformLayout()
        Me.SearchPanel.ResumeLayout(False)
        Me.SearchPanel.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
