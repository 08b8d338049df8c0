' Builds the whole control tree of this frmDatos-derived form in one pass: it creates every
' control, suspends layout on each container, sets properties, attaches children, and resumes
' layout in the same nested order at the end. Four top-level panels carry the content: a bordered
' panel with two caption-less radio buttons above a custom code control, a scrolling panel with
' two separate radio lists under bold headings, a container that stacks a toolbar, two command
' bars, a search bar and a tabbed grid, and a hidden panel that wraps a date-range control.
' Nothing here loads data, checks a radio button or wires events, so other members of the class
' must set and read selections. Code that uses these fields has to run after InitializeLayout,
' because this is where the controls are created.
Partial Class frm_rDetallePedidos : Inherits frmDatos

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeLayout()
        ' Both cell styles are created before any control so that they can be filled in later and
        ' handed to the grid as its column-header style and its default row style.
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        ' Every control is built before any property or parent is set, because the Controls.Add
        ' calls below need each child object to exist when its container is configured.
        Me.PanelHeader = New System.Windows.Forms.Panel()
        Me.PanelFooter = New System.Windows.Forms.Panel()
        ' The customer-code, search, command and date-range controls come from the DrataLor
        ' library. Only the properties set here are relied on.
        Me.CustomerCodeControl = New DrataLor.ocxCodigoCliente()
        Me.PanelCustomer = New System.Windows.Forms.Panel()
        Me.RadioFilterAll = New System.Windows.Forms.RadioButton()
        Me.RadioFilterOpen = New System.Windows.Forms.RadioButton()
        Me.PanelLines = New System.Windows.Forms.Panel()
        Me.PanelTotals = New System.Windows.Forms.Panel()
        Me.PanelNotes = New System.Windows.Forms.Panel()
        Me.RadioUnitUnits = New System.Windows.Forms.RadioButton()
        Me.RadioLangSpanish = New System.Windows.Forms.RadioButton()
        Me.RadioSearchName = New System.Windows.Forms.RadioButton()
        Me.RadioSearchCode = New System.Windows.Forms.RadioButton()
        Me.RadioDateMonth = New System.Windows.Forms.RadioButton()
        Me.RadioExportCsv = New System.Windows.Forms.RadioButton()
        Me.RadioSortDate = New System.Windows.Forms.RadioButton()
        Me.RadioSortCode = New System.Windows.Forms.RadioButton()
        Me.RadioSortName = New System.Windows.Forms.RadioButton()
        Me.RadioSortAmount = New System.Windows.Forms.RadioButton()
        Me.RadioViewSummary = New System.Windows.Forms.RadioButton()
        Me.RadioViewDetail = New System.Windows.Forms.RadioButton()
        Me.RadioExportPdf = New System.Windows.Forms.RadioButton()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.PanelOptions = New System.Windows.Forms.Panel()
        Me.RadioLangEnglish = New System.Windows.Forms.RadioButton()
        Me.RadioUnitKg = New System.Windows.Forms.RadioButton()
        Me.RadioStateActive = New System.Windows.Forms.RadioButton()
        Me.RadioStateInactive = New System.Windows.Forms.RadioButton()
        Me.RadioDateToday = New System.Windows.Forms.RadioButton()
        Me.RadioDateWeek = New System.Windows.Forms.RadioButton()
        Me.RadioPrintDraft = New System.Windows.Forms.RadioButton()
        Me.RadioPrintFinal = New System.Windows.Forms.RadioButton()
        Me.LabelPrintTitle = New System.Windows.Forms.Label()
        Me.PanelPrint = New System.Windows.Forms.Panel()
        Me.TabMain = New System.Windows.Forms.TabControl()
        Me.TabPageDetails = New System.Windows.Forms.TabPage()
        Me.GridOrders = New System.Windows.Forms.DataGridView()
        Me.SearchControl = New DrataLor.ocxBuscar()
        Me.CommandsControl = New DrataLor.ocxComandos()
        Me.CommandsSecondary = New DrataLor.ocxComandos()
        Me.ToolStripMain = New System.Windows.Forms.ToolStrip()
        Me.PanelToolbar = New System.Windows.Forms.Panel()
        Me.DateRangeControl = New DrataLor.ocxSeleccionFecha()
        ' Layout is suspended on every container, parents and children alike, so that the many
        ' Size, Dock and Padding changes below do not trigger repeated re-layouts. Each call is
        ' paired with a ResumeLayout near the end, and a missing pair would leave that container
        ' frozen.
        Me.PanelHeader.SuspendLayout()
        Me.PanelFooter.SuspendLayout()
        Me.PanelCustomer.SuspendLayout()
        Me.PanelLines.SuspendLayout()
        Me.PanelTotals.SuspendLayout()
        Me.PanelNotes.SuspendLayout()
        Me.PanelOptions.SuspendLayout()
        Me.PanelPrint.SuspendLayout()
        Me.TabMain.SuspendLayout()
        Me.TabPageDetails.SuspendLayout()
        ' The grid is put into ISupportInitialize mode so that it takes its style and sizing
        ' properties as one batch. EndInit at the close of the method must follow, or the grid
        ' stays uninitialized.
        CType(Me.GridOrders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelToolbar.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelHeader
        '
        Me.PanelHeader.Controls.Add(Me.PanelFooter)
        ' The Name strings set here differ from the field names, so any lookup by name
        ' (Controls.Find, Controls(key)) must use the string value, not the field.
        Me.PanelHeader.Location = New System.Drawing.Point(232, 361)
        Me.PanelHeader.Name = "pnlClienteA"
        ' The 3-pixel padding gives the filled inner panel its position and size: (3,3) and 347-6
        ' by 82-6, which is 341 by 76.
        Me.PanelHeader.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelHeader.Size = New System.Drawing.Size(347, 82)
        Me.PanelHeader.TabIndex = 37
        '
        'PanelFooter
        '
        Me.PanelFooter.AutoSize = True
        Me.PanelFooter.BackColor = System.Drawing.Color.White
        Me.PanelFooter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ' Top-docked children are placed starting from the last one added. PanelCustomer, added
        ' second, takes the top at y=5, and CustomerCodeControl falls below it at y = 5 + 44 = 49.
        ' Swapping these two Add calls swaps their vertical order.
        Me.PanelFooter.Controls.Add(Me.CustomerCodeControl)
        Me.PanelFooter.Controls.Add(Me.PanelCustomer)
        Me.PanelFooter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFooter.Location = New System.Drawing.Point(3, 3)
        Me.PanelFooter.Name = "pnlCliente"
        ' The padding has no bottom edge. Its left and right values, together with the 1-pixel
        ' border on each side, set the child width to 341 - 2 - 10 = 329, the width PanelCustomer
        ' shows.
        Me.PanelFooter.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFooter.Size = New System.Drawing.Size(341, 76)
        Me.PanelFooter.TabIndex = 3
        '
        'CustomerCodeControl
        '
        Me.CustomerCodeControl.AutoScroll = True
        Me.CustomerCodeControl.BackColor = System.Drawing.SystemColors.Window
        Me.CustomerCodeControl.Dock = System.Windows.Forms.DockStyle.Top
        ' Both index properties start at zero and the address display starts off. These are the
        ' custom control's initial values until code elsewhere changes them.
        Me.CustomerCodeControl.IndiceCliente = CType(0, Long)
        Me.CustomerCodeControl.IndiceDireccion = CType(0, Long)
        Me.CustomerCodeControl.Location = New System.Drawing.Point(5, 49)
        Me.CustomerCodeControl.MostrarDireccion = False
        Me.CustomerCodeControl.Name = "ocxClienteA"
        Me.CustomerCodeControl.Size = New System.Drawing.Size(296, 20)
        Me.CustomerCodeControl.TabIndex = 1
        '
        'PanelCustomer
        '
        Me.PanelCustomer.AutoSize = True
        Me.PanelCustomer.Controls.Add(Me.RadioFilterAll)
        Me.PanelCustomer.Controls.Add(Me.RadioFilterOpen)
        Me.PanelCustomer.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCustomer.Location = New System.Drawing.Point(5, 5)
        Me.PanelCustomer.Name = "pnlGrupoCodigo"
        ' The 10-pixel bottom padding explains the height: two 17-pixel radio rows plus 10 gives
        ' 44, which leaves a gap above the code control.
        Me.PanelCustomer.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelCustomer.Size = New System.Drawing.Size(329, 44)
        Me.PanelCustomer.TabIndex = 0
        ' Tag values on this form are free-form strings, and some repeat across controls, so a
        ' search by Tag can match more than one control.
        Me.PanelCustomer.Tag = "bom_par-5181"
        '
        'RadioFilterAll
        '
        Me.RadioFilterAll.AutoSize = True
        ' RadioFilterOpen was added after this button, so it docks first at y=0, and this button
        ' sits under it at y=17.
        Me.RadioFilterAll.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFilterAll.Location = New System.Drawing.Point(0, 17)
        Me.RadioFilterAll.Name = "Panel3"
        Me.RadioFilterAll.Size = New System.Drawing.Size(329, 17)
        Me.RadioFilterAll.TabIndex = 1
        ' Both buttons share PanelCustomer as their parent, so WinForms treats them as one
        ' exclusive pair. Neither is checked here, so code reading them must allow for no
        ' selection.
        Me.RadioFilterAll.TabStop = True
        Me.RadioFilterAll.Tag = "btnNuevo"
        Me.RadioFilterAll.Text = ""
        Me.RadioFilterAll.UseVisualStyleBackColor = True
        '
        'RadioFilterOpen
        '
        Me.RadioFilterOpen.AutoSize = True
        Me.RadioFilterOpen.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioFilterOpen.Location = New System.Drawing.Point(0, 0)
        Me.RadioFilterOpen.Name = "Panel4"
        Me.RadioFilterOpen.Size = New System.Drawing.Size(329, 17)
        Me.RadioFilterOpen.TabIndex = 0
        Me.RadioFilterOpen.TabStop = True
        Me.RadioFilterOpen.Tag = "dgv_-725"
        Me.RadioFilterOpen.Text = ""
        Me.RadioFilterOpen.UseVisualStyleBackColor = True
        '
        'PanelLines
        '
        Me.PanelLines.Controls.Add(Me.PanelTotals)
        ' PanelLines only frames PanelTotals with a 3-pixel margin, giving the inner 254 by 294
        ' size.
        Me.PanelLines.Location = New System.Drawing.Point(526, 55)
        ' This panel and the two below it have an empty Name, so a lookup by name cannot locate
        ' them. Only the fields reach them.
        Me.PanelLines.Name = ""
        Me.PanelLines.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelLines.Size = New System.Drawing.Size(260, 300)
        Me.PanelLines.TabIndex = 36
        '
        'PanelTotals
        '
        Me.PanelTotals.AutoScroll = True
        ' PanelTotals scrolls. Its two lists need 5 + 162 + 247 = 414 pixels of height but only
        ' 294 are available, so a vertical scrollbar appears. That scrollbar explains why the
        ' children are 225 wide: 254 - 2 border - 10 padding - 17 scrollbar = 225.
        Me.PanelTotals.BackColor = System.Drawing.Color.White
        Me.PanelTotals.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelTotals.Controls.Add(Me.PanelNotes)
        Me.PanelTotals.Controls.Add(Me.PanelOptions)
        ' PanelOptions, added last, docks first at y=5, and PanelNotes stacks below it at y = 5 +
        ' 162 = 167.
        Me.PanelTotals.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTotals.Location = New System.Drawing.Point(3, 3)
        Me.PanelTotals.Name = ""
        Me.PanelTotals.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelTotals.Size = New System.Drawing.Size(254, 294)
        Me.PanelTotals.TabIndex = 3
        '
        'PanelNotes
        '
        Me.PanelNotes.AutoSize = True
        ' These radio buttons share PanelNotes as their parent and form one exclusive group,
        ' separate from the PanelOptions group. One button from each list can therefore be checked
        ' at the same time. LabelStatus is added last, so it docks to the top as the heading.
        Me.PanelNotes.Controls.Add(Me.RadioUnitUnits)
        Me.PanelNotes.Controls.Add(Me.RadioLangSpanish)
        Me.PanelNotes.Controls.Add(Me.RadioSearchName)
        Me.PanelNotes.Controls.Add(Me.RadioSearchCode)
        Me.PanelNotes.Controls.Add(Me.RadioDateMonth)
        Me.PanelNotes.Controls.Add(Me.RadioExportCsv)
        Me.PanelNotes.Controls.Add(Me.RadioSortDate)
        Me.PanelNotes.Controls.Add(Me.RadioSortCode)
        Me.PanelNotes.Controls.Add(Me.RadioSortName)
        Me.PanelNotes.Controls.Add(Me.RadioSortAmount)
        Me.PanelNotes.Controls.Add(Me.RadioViewSummary)
        Me.PanelNotes.Controls.Add(Me.RadioViewDetail)
        Me.PanelNotes.Controls.Add(Me.RadioExportPdf)
        Me.PanelNotes.Controls.Add(Me.LabelStatus)
        ' Items are stacked by docking to the top, not by absolute position, so the Location
        ' values below are only what layout produces. Reordering the Add calls above reorders the
        ' list on screen.
        Me.PanelNotes.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNotes.Location = New System.Drawing.Point(5, 167)
        Me.PanelNotes.Name = ""
        Me.PanelNotes.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        ' The height comes from a 16-pixel heading plus thirteen 17-pixel rows, which is 237, plus
        ' 10 of bottom padding, giving 247.
        Me.PanelNotes.Size = New System.Drawing.Size(225, 247)
        Me.PanelNotes.TabIndex = 11
        Me.PanelNotes.Tag = ""
        '
        'RadioUnitUnits
        '
        Me.RadioUnitUnits.AutoSize = True
        Me.RadioUnitUnits.Dock = System.Windows.Forms.DockStyle.Top
        ' As the first-added button, this one sits at the bottom of the stack: 16 + 12 × 17 = 220.
        Me.RadioUnitUnits.Location = New System.Drawing.Point(0, 220)
        Me.RadioUnitUnits.Name = "rdbTodosClienteA"
        Me.RadioUnitUnits.Size = New System.Drawing.Size(225, 17)
        Me.RadioUnitUnits.TabIndex = 14
        Me.RadioUnitUnits.TabStop = True
        Me.RadioUnitUnits.Tag = "rdb2025"
        ' The captions, field names and Name strings describe different things for the same
        ' button. Code that branches on a selection should follow whichever one it actually
        ' compares.
        Me.RadioUnitUnits.Text = "Todos los Clientes A"
        Me.RadioUnitUnits.UseVisualStyleBackColor = True
        '
        'RadioLangSpanish
        '
        Me.RadioLangSpanish.AutoSize = True
        Me.RadioLangSpanish.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioLangSpanish.Location = New System.Drawing.Point(0, 203)
        Me.RadioLangSpanish.Name = "rdbClienteA"
        Me.RadioLangSpanish.Size = New System.Drawing.Size(225, 17)
        Me.RadioLangSpanish.TabIndex = 13
        Me.RadioLangSpanish.TabStop = True
        ' The Tag holds text even when it looks numeric, so any numeric use needs an explicit
        ' conversion.
        Me.RadioLangSpanish.Tag = "300"
        Me.RadioLangSpanish.Text = "Cliente A"
        Me.RadioLangSpanish.UseVisualStyleBackColor = True
        '
        'RadioSearchName
        '
        Me.RadioSearchName.AutoSize = True
        Me.RadioSearchName.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioSearchName.Location = New System.Drawing.Point(0, 186)
        Me.RadioSearchName.Name = "Panel5"
        Me.RadioSearchName.Size = New System.Drawing.Size(225, 17)
        Me.RadioSearchName.TabIndex = 12
        Me.RadioSearchName.TabStop = True
        Me.RadioSearchName.Tag = "rdb2023"
        Me.RadioSearchName.Text = "Todos los Clientes Í"
        Me.RadioSearchName.UseVisualStyleBackColor = True
        '
        'RadioSearchCode
        '
        Me.RadioSearchCode.AutoSize = True
        Me.RadioSearchCode.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioSearchCode.Location = New System.Drawing.Point(0, 169)
        Me.RadioSearchCode.Name = "rdbTodosClientes_Cadenas"
        Me.RadioSearchCode.Size = New System.Drawing.Size(225, 17)
        Me.RadioSearchCode.TabIndex = 11
        Me.RadioSearchCode.TabStop = True
        Me.RadioSearchCode.Tag = "rdb2015"
        Me.RadioSearchCode.Text = "Todos los Clientes Cadenas"
        Me.RadioSearchCode.UseVisualStyleBackColor = True
        '
        'RadioDateMonth
        '
        Me.RadioDateMonth.AutoSize = True
        Me.RadioDateMonth.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioDateMonth.Location = New System.Drawing.Point(0, 152)
        Me.RadioDateMonth.Name = "rdbCadenas_Cliente"
        Me.RadioDateMonth.Size = New System.Drawing.Size(225, 17)
        Me.RadioDateMonth.TabIndex = 9
        Me.RadioDateMonth.TabStop = True
        Me.RadioDateMonth.Tag = "1600"
        Me.RadioDateMonth.Text = "Cadenas/Cliente"
        Me.RadioDateMonth.UseVisualStyleBackColor = True
        '
        'RadioExportCsv
        '
        Me.RadioExportCsv.AutoSize = True
        Me.RadioExportCsv.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioExportCsv.Location = New System.Drawing.Point(0, 135)
        Me.RadioExportCsv.Name = "rdbInformesConsolidados"
        Me.RadioExportCsv.Size = New System.Drawing.Size(225, 17)
        Me.RadioExportCsv.TabIndex = 8
        Me.RadioExportCsv.TabStop = True
        Me.RadioExportCsv.Tag = "rdbDir-6339"
        Me.RadioExportCsv.Text = "Informes Consolidados"
        Me.RadioExportCsv.UseVisualStyleBackColor = True
        '
        'RadioSortDate
        '
        Me.RadioSortDate.AutoSize = True
        Me.RadioSortDate.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioSortDate.Location = New System.Drawing.Point(0, 118)
        Me.RadioSortDate.Name = "rdbInformesDetallados"
        Me.RadioSortDate.Size = New System.Drawing.Size(225, 17)
        Me.RadioSortDate.TabIndex = 7
        Me.RadioSortDate.TabStop = True
        Me.RadioSortDate.Tag = "22035"
        Me.RadioSortDate.Text = "Informes Detallados"
        Me.RadioSortDate.UseVisualStyleBackColor = True
        '
        'RadioSortCode
        '
        Me.RadioSortCode.AutoSize = True
        Me.RadioSortCode.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioSortCode.Location = New System.Drawing.Point(0, 101)
        Me.RadioSortCode.Name = "rdbMovimientosReales"
        Me.RadioSortCode.Size = New System.Drawing.Size(225, 17)
        Me.RadioSortCode.TabIndex = 6
        Me.RadioSortCode.TabStop = True
        Me.RadioSortCode.Tag = "bto_wcInvestigador"
        Me.RadioSortCode.Text = "Movimientos Reales"
        Me.RadioSortCode.UseVisualStyleBackColor = True
        '
        'RadioSortName
        '
        Me.RadioSortName.AutoSize = True
        Me.RadioSortName.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioSortName.Location = New System.Drawing.Point(0, 84)
        Me.RadioSortName.Name = "rdbDeLaCampana"
        Me.RadioSortName.Size = New System.Drawing.Size(225, 17)
        Me.RadioSortName.TabIndex = 5
        Me.RadioSortName.TabStop = True
        Me.RadioSortName.Tag = "1950"
        Me.RadioSortName.Text = "De la Campaña"
        Me.RadioSortName.UseVisualStyleBackColor = True
        '
        'RadioSortAmount
        '
        Me.RadioSortAmount.AutoSize = True
        Me.RadioSortAmount.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioSortAmount.Location = New System.Drawing.Point(0, 67)
        Me.RadioSortAmount.Name = "rdbProyectadoporHistorico"
        Me.RadioSortAmount.Size = New System.Drawing.Size(225, 17)
        Me.RadioSortAmount.TabIndex = 4
        Me.RadioSortAmount.TabStop = True
        Me.RadioSortAmount.Tag = "bto_PorHistorico"
        Me.RadioSortAmount.Text = "Proyectado por Historico"
        Me.RadioSortAmount.UseVisualStyleBackColor = True
        '
        'RadioViewSummary
        '
        Me.RadioViewSummary.AutoSize = True
        Me.RadioViewSummary.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioViewSummary.Location = New System.Drawing.Point(0, 50)
        Me.RadioViewSummary.Name = "rdbPedidosPendientes"
        Me.RadioViewSummary.Size = New System.Drawing.Size(225, 17)
        Me.RadioViewSummary.TabIndex = 3
        Me.RadioViewSummary.TabStop = True
        Me.RadioViewSummary.Tag = "btn_bFiltrosReportes"
        Me.RadioViewSummary.Text = "Pedidos Pendientes"
        Me.RadioViewSummary.UseVisualStyleBackColor = True
        '
        'RadioViewDetail
        '
        Me.RadioViewDetail.AutoSize = True
        Me.RadioViewDetail.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioViewDetail.Location = New System.Drawing.Point(0, 33)
        Me.RadioViewDetail.Name = "rdbPedidosGarantia"
        Me.RadioViewDetail.Size = New System.Drawing.Size(225, 17)
        Me.RadioViewDetail.TabIndex = 2
        Me.RadioViewDetail.TabStop = True
        Me.RadioViewDetail.Tag = "9085"
        Me.RadioViewDetail.Text = "Pedidos en Garantia"
        Me.RadioViewDetail.UseVisualStyleBackColor = True
        '
        'RadioExportPdf
        '
        Me.RadioExportPdf.AutoSize = True
        Me.RadioExportPdf.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioExportPdf.Location = New System.Drawing.Point(0, 16)
        Me.RadioExportPdf.Name = "rdbPedidosBloqueados"
        Me.RadioExportPdf.Size = New System.Drawing.Size(225, 17)
        Me.RadioExportPdf.TabIndex = 0
        Me.RadioExportPdf.TabStop = True
        ' The same Tag string is set on RadioFilterOpen and RadioPrintFinal, so Tag cannot tell
        ' these three buttons apart.
        Me.RadioExportPdf.Tag = "dgv_-725"
        Me.RadioExportPdf.Text = "Pedidos Bloqueados"
        Me.RadioExportPdf.UseVisualStyleBackColor = True
        '
        'LabelStatus
        '
        Me.LabelStatus.Dock = System.Windows.Forms.DockStyle.Top
        ' The bold heading label is docked above the radios in this list, takes no focus and gives
        ' no selection.
        Me.LabelStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStatus.Location = New System.Drawing.Point(0, 0)
        Me.LabelStatus.Name = "lblInformacionPedidos"
        Me.LabelStatus.Size = New System.Drawing.Size(225, 16)
        Me.LabelStatus.TabIndex = 10
        Me.LabelStatus.Text = "Informacion de Pedidos"
        '
        'PanelOptions
        '
        Me.PanelOptions.AutoSize = True
        ' This second list has the same structure as PanelNotes: eight radio buttons stacked under
        ' a bold heading, forming their own exclusive group because they have their own parent.
        Me.PanelOptions.Controls.Add(Me.RadioLangEnglish)
        Me.PanelOptions.Controls.Add(Me.RadioUnitKg)
        Me.PanelOptions.Controls.Add(Me.RadioStateActive)
        Me.PanelOptions.Controls.Add(Me.RadioStateInactive)
        Me.PanelOptions.Controls.Add(Me.RadioDateToday)
        Me.PanelOptions.Controls.Add(Me.RadioDateWeek)
        Me.PanelOptions.Controls.Add(Me.RadioPrintDraft)
        Me.PanelOptions.Controls.Add(Me.RadioPrintFinal)
        Me.PanelOptions.Controls.Add(Me.LabelPrintTitle)
        Me.PanelOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOptions.Location = New System.Drawing.Point(5, 5)
        Me.PanelOptions.Name = "Panel2"
        Me.PanelOptions.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        ' The height comes from 16 + 8 × 17 = 152 plus 10 pixels of bottom padding, giving 162.
        Me.PanelOptions.Size = New System.Drawing.Size(225, 162)
        Me.PanelOptions.TabIndex = 1
        Me.PanelOptions.Tag = "med_6414"
        '
        'RadioLangEnglish
        '
        Me.RadioLangEnglish.AutoSize = True
        Me.RadioLangEnglish.Dock = System.Windows.Forms.DockStyle.Top
        ' As the first-added button in this list, it sits lowest: 16 + 7 × 17 = 135.
        Me.RadioLangEnglish.Location = New System.Drawing.Point(0, 135)
        Me.RadioLangEnglish.Name = "rdbCatalogosFZ"
        Me.RadioLangEnglish.Size = New System.Drawing.Size(225, 17)
        Me.RadioLangEnglish.TabIndex = 12
        Me.RadioLangEnglish.TabStop = True
        Me.RadioLangEnglish.Tag = "1950"
        Me.RadioLangEnglish.Text = "Catalogos FZ"
        Me.RadioLangEnglish.UseVisualStyleBackColor = True
        '
        'RadioUnitKg
        '
        Me.RadioUnitKg.AutoSize = True
        Me.RadioUnitKg.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioUnitKg.Location = New System.Drawing.Point(0, 118)
        Me.RadioUnitKg.Name = "rdbCatalogosASF"
        Me.RadioUnitKg.Size = New System.Drawing.Size(225, 17)
        Me.RadioUnitKg.TabIndex = 11
        Me.RadioUnitKg.TabStop = True
        Me.RadioUnitKg.Tag = "bto_PorHistorico"
        Me.RadioUnitKg.Text = "Catalogos ASF"
        Me.RadioUnitKg.UseVisualStyleBackColor = True
        '
        'RadioStateActive
        '
        Me.RadioStateActive.AutoSize = True
        Me.RadioStateActive.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioStateActive.Location = New System.Drawing.Point(0, 101)
        Me.RadioStateActive.Name = "rdbCatalogoDepuradoFacial"
        Me.RadioStateActive.Size = New System.Drawing.Size(225, 17)
        Me.RadioStateActive.TabIndex = 5
        Me.RadioStateActive.TabStop = True
        Me.RadioStateActive.Tag = "btn_bFiltrosReportes"
        Me.RadioStateActive.Text = "Catalogo Depurado Facial"
        Me.RadioStateActive.UseVisualStyleBackColor = True
        '
        'RadioStateInactive
        '
        Me.RadioStateInactive.AutoSize = True
        Me.RadioStateInactive.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioStateInactive.Location = New System.Drawing.Point(0, 84)
        Me.RadioStateInactive.Name = "rdbCatalogoDeCuidadoPersonal"
        Me.RadioStateInactive.Size = New System.Drawing.Size(225, 17)
        Me.RadioStateInactive.TabIndex = 4
        Me.RadioStateInactive.TabStop = True
        Me.RadioStateInactive.Tag = "9085"
        Me.RadioStateInactive.Text = "Catalogo de Cuidado Personal"
        Me.RadioStateInactive.UseVisualStyleBackColor = True
        '
        'RadioDateToday
        '
        Me.RadioDateToday.AutoSize = True
        Me.RadioDateToday.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioDateToday.Location = New System.Drawing.Point(0, 67)
        Me.RadioDateToday.Name = "rdbCatalogosDesodorantes"
        Me.RadioDateToday.Size = New System.Drawing.Size(225, 17)
        Me.RadioDateToday.TabIndex = 3
        Me.RadioDateToday.TabStop = True
        Me.RadioDateToday.Tag = "rdbDir-6339"
        Me.RadioDateToday.Text = "Catalogos Desodorantes"
        Me.RadioDateToday.UseVisualStyleBackColor = True
        '
        'RadioDateWeek
        '
        Me.RadioDateWeek.AutoSize = True
        Me.RadioDateWeek.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioDateWeek.Location = New System.Drawing.Point(0, 50)
        Me.RadioDateWeek.Name = "rdbCatalogoDeHogar"
        Me.RadioDateWeek.Size = New System.Drawing.Size(225, 17)
        Me.RadioDateWeek.TabIndex = 2
        Me.RadioDateWeek.TabStop = True
        Me.RadioDateWeek.Tag = "bto_wcInvestigador"
        Me.RadioDateWeek.Text = "Catalogo de Hogar"
        Me.RadioDateWeek.UseVisualStyleBackColor = True
        '
        'RadioPrintDraft
        '
        Me.RadioPrintDraft.AutoSize = True
        Me.RadioPrintDraft.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioPrintDraft.Location = New System.Drawing.Point(0, 33)
        Me.RadioPrintDraft.Name = "rdbCatalogoFineFragance"
        Me.RadioPrintDraft.Size = New System.Drawing.Size(225, 17)
        Me.RadioPrintDraft.TabIndex = 1
        Me.RadioPrintDraft.TabStop = True
        Me.RadioPrintDraft.Tag = "btnNuevo"
        Me.RadioPrintDraft.Text = "Catalogo Fine Fragance"
        Me.RadioPrintDraft.UseVisualStyleBackColor = True
        '
        'RadioPrintFinal
        '
        Me.RadioPrintFinal.AutoSize = True
        Me.RadioPrintFinal.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioPrintFinal.Location = New System.Drawing.Point(0, 16)
        Me.RadioPrintFinal.Name = "rdbCatalogoSportMakeup"
        Me.RadioPrintFinal.Size = New System.Drawing.Size(225, 17)
        Me.RadioPrintFinal.TabIndex = 0
        Me.RadioPrintFinal.TabStop = True
        Me.RadioPrintFinal.Tag = "dgv_-725"
        Me.RadioPrintFinal.Text = "Catalogo Sport Makeup"
        Me.RadioPrintFinal.UseVisualStyleBackColor = True
        '
        'LabelPrintTitle
        '
        Me.LabelPrintTitle.Dock = System.Windows.Forms.DockStyle.Top
        ' The heading font matches LabelStatus, so both list titles look alike.
        Me.LabelPrintTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPrintTitle.Location = New System.Drawing.Point(0, 0)
        Me.LabelPrintTitle.Name = "lblCatalogoHero"
        Me.LabelPrintTitle.Size = New System.Drawing.Size(225, 16)
        Me.LabelPrintTitle.TabIndex = 10
        Me.LabelPrintTitle.Text = "Catalogo Hero"
        '
        'PanelPrint
        '
        Me.PanelPrint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ' The five children are top-docked bars plus one fill control. The last added,
        ' ToolStripMain, docks first at the top, and TabMain, added first, is laid out last and
        ' takes whatever space remains.
        Me.PanelPrint.Controls.Add(Me.TabMain)
        Me.PanelPrint.Controls.Add(Me.SearchControl)
        Me.PanelPrint.Controls.Add(Me.CommandsControl)
        Me.PanelPrint.Controls.Add(Me.CommandsSecondary)
        Me.PanelPrint.Controls.Add(Me.ToolStripMain)
        ' The container has a fixed position and size and no Dock, so it does not follow the form
        ' when the form is resized.
        Me.PanelPrint.Location = New System.Drawing.Point(101, 91)
        Me.PanelPrint.Name = "pnlContenedor"
        Me.PanelPrint.Size = New System.Drawing.Size(364, 255)
        Me.PanelPrint.TabIndex = 34
        '
        'TabMain
        '
        Me.TabMain.Controls.Add(Me.TabPageDetails)
        ' TabMain fills what the bars leave over: the bars use 25 + 35 + 35 + 35 = 130 pixels, and
        ' 253 client pixels (255 minus the border) minus 130 leaves 123, matching its size and its
        ' y=130.
        Me.TabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabMain.Location = New System.Drawing.Point(0, 130)
        Me.TabMain.Name = "TabControl1"
        ' With a single page, index 0 always selects TabPageDetails.
        Me.TabMain.SelectedIndex = 0
        Me.TabMain.Size = New System.Drawing.Size(362, 123)
        Me.TabMain.TabIndex = 20
        '
        'TabPageDetails
        '
        Me.TabPageDetails.Controls.Add(Me.GridOrders)
        ' The page is inset inside the tab control by its header strip, which gives 354 by 97. The
        ' grid then fills that area completely.
        Me.TabPageDetails.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDetails.Name = "TabPage1"
        Me.TabPageDetails.Size = New System.Drawing.Size(354, 97)
        Me.TabPageDetails.TabIndex = 1
        Me.TabPageDetails.Text = "Columnas"
        Me.TabPageDetails.UseVisualStyleBackColor = True
        '
        'GridOrders
        '
        Me.GridOrders.AllowUserToAddRows = False
        ' With adding, deleting and row resizing turned off, rows change only through code or data
        ' binding, and every row keeps the template height.
        Me.GridOrders.AllowUserToDeleteRows = False
        Me.GridOrders.AllowUserToResizeRows = False
        Me.GridOrders.BackgroundColor = System.Drawing.Color.White
        Me.GridOrders.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridOrders.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        ' Disabling clipboard copy means Ctrl+C on the grid yields nothing.
        Me.GridOrders.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        ' Wrapping lets long header captions run onto a second line inside the fixed header height
        ' set below.
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridOrders.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        ' The header height is fixed at 33 and cannot be changed by the user, which leaves room
        ' for two wrapped lines of header text.
        Me.GridOrders.ColumnHeadersHeight = 33
        Me.GridOrders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridOrders.Dock = System.Windows.Forms.DockStyle.Fill
        ' Visual styles are turned off for the headers. Without this, the system theme would
        ' override the header back color and font set in the first cell style.
        Me.GridOrders.EnableHeadersVisualStyles = False
        Me.GridOrders.Location = New System.Drawing.Point(0, 0)
        Me.GridOrders.Margin = New System.Windows.Forms.Padding(10)
        Me.GridOrders.Name = "dgvDatos"
        ' With no row header column, the whole grid width goes to data columns, and rows are
        ' selected by clicking any cell.
        Me.GridOrders.RowHeadersVisible = False
        Me.GridOrders.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridOrders.RowsDefaultCellStyle = DataGridViewCellStyle2
        ' Rows are 18 pixels high, sized for the 9-point row font set in the second cell style.
        Me.GridOrders.RowTemplate.Height = 18
        ' Full-row selection means a click selects the entire row, so code reading the selection
        ' can use SelectedRows and not cells.
        Me.GridOrders.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridOrders.ShowCellToolTips = False
        Me.GridOrders.ShowEditingIcon = False
        Me.GridOrders.Size = New System.Drawing.Size(354, 97)
        Me.GridOrders.TabIndex = 0
        ' The Tag reads like a path to another control's grid. Nothing here resolves it, so it is
        ' just a string until some other code interprets it.
        Me.GridOrders.Tag = "ocxDOrden.dgvDatos"
        '
        'SearchControl
        '
        Me.SearchControl.BackColor = System.Drawing.Color.White
        ' The search bar is the lowest of the top-docked bars and sits at y=95, just above the
        ' tabbed grid.
        Me.SearchControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchControl.Location = New System.Drawing.Point(0, 95)
        Me.SearchControl.Name = "ocxBuscar1"
        Me.SearchControl.Size = New System.Drawing.Size(362, 35)
        Me.SearchControl.TabIndex = 22
        Me.SearchControl.TabStop = False
        '
        'CommandsControl
        '
        Me.CommandsControl.BackColor = System.Drawing.Color.White
        Me.CommandsControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandsControl.Location = New System.Drawing.Point(0, 60)
        ' The equal minimum and maximum heights fix the bar at 35 pixels. The zero widths put no
        ' limit on width, so the bar stretches with its container.
        Me.CommandsControl.MaximumSize = New System.Drawing.Size(0, 35)
        Me.CommandsControl.MinimumSize = New System.Drawing.Size(0, 35)
        Me.CommandsControl.Name = "ocxComandos2"
        Me.CommandsControl.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.CommandsControl.Size = New System.Drawing.Size(362, 35)
        Me.CommandsControl.TabIndex = 21
        Me.CommandsControl.TabStop = False
        '
        'CommandsSecondary
        '
        Me.CommandsSecondary.BackColor = System.Drawing.Color.White
        Me.CommandsSecondary.Dock = System.Windows.Forms.DockStyle.Top
        ' This bar sits at y=25, right under the 25-pixel toolbar, with CommandsControl at y=60
        ' below it.
        Me.CommandsSecondary.Location = New System.Drawing.Point(0, 25)
        Me.CommandsSecondary.MaximumSize = New System.Drawing.Size(0, 35)
        Me.CommandsSecondary.MinimumSize = New System.Drawing.Size(0, 35)
        Me.CommandsSecondary.Name = "ocxComandos1"
        Me.CommandsSecondary.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.CommandsSecondary.Size = New System.Drawing.Size(362, 35)
        Me.CommandsSecondary.TabIndex = 1
        Me.CommandsSecondary.TabStop = False
        '
        'ToolStripMain
        '
        Me.ToolStripMain.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        ' The grip and tooltips are hidden, and nothing is added to the toolbar here, so it starts
        ' empty.
        Me.ToolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMain.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripMain.Name = "Barra_Herramientas"
        Me.ToolStripMain.ShowItemToolTips = False
        Me.ToolStripMain.Size = New System.Drawing.Size(362, 25)
        Me.ToolStripMain.TabIndex = 19
        '
        'PanelToolbar
        '
        Me.PanelToolbar.Controls.Add(Me.DateRangeControl)
        ' The panel starts at x=817 and is 245 wide, so its right edge at 1062 lies past the
        ' form's 896-pixel client width.
        Me.PanelToolbar.Location = New System.Drawing.Point(817, 22)
        Me.PanelToolbar.Name = "pnlSeleccionFiltros"
        Me.PanelToolbar.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelToolbar.Size = New System.Drawing.Size(245, 243)
        Me.PanelToolbar.TabIndex = 35
        ' The panel, and with it the date-range control, starts hidden, so it only appears if
        ' other code sets Visible to True.
        Me.PanelToolbar.Visible = False
        '
        'DateRangeControl
        '
        Me.DateRangeControl.AutoSize = True
        Me.DateRangeControl.Dock = System.Windows.Forms.DockStyle.Fill
        ' The start value is a fixed constant, not the current moment, so the control shows this
        ' value until code sets FechaIni again.
        Me.DateRangeControl.FechaIni = New Date(2018, 9, 13, 11, 51, 29, 588)
        Me.DateRangeControl.Location = New System.Drawing.Point(3, 3)
        Me.DateRangeControl.Name = "ocxSeleccionFechaSeleccionFechas"
        Me.DateRangeControl.Size = New System.Drawing.Size(239, 237)
        Me.DateRangeControl.TabIndex = 0
        ' The date mode starts at zero, the control's initial value.
        Me.DateRangeControl.TipoFecha = CType(0, Byte)
        '
        'frm_rDetallePedidos
        '
        Me.ClientSize = New System.Drawing.Size(896, 465)
        ' Only four panels are attached directly to the form. Everything else reaches the form
        ' through them.
        Me.Controls.Add(Me.PanelHeader)
        Me.Controls.Add(Me.PanelLines)
        Me.Controls.Add(Me.PanelPrint)
        Me.Controls.Add(Me.PanelToolbar)
        Me.Name = "frm_rDetallePedidos"
        Me.Text = "bto_wcInvestigador"
        ' Each SetChildIndex(…, 0) call moves its control to the front. After this sequence the
        ' order from front to back is PanelHeader, PanelLines, PanelPrint, PanelToolbar, then the
        ' inherited accBoton, so these panels draw over accBoton wherever they overlap.
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.PanelToolbar, 0)
        Me.Controls.SetChildIndex(Me.PanelPrint, 0)
        Me.Controls.SetChildIndex(Me.PanelLines, 0)
        Me.Controls.SetChildIndex(Me.PanelHeader, 0)
        ' ResumeLayout(False) turns layout back on without running it, and the PerformLayout after
        ' it runs layout once. This matters for the auto-sized and top-docked panels, whose
        ' stacked positions depend on it.
        Me.PanelHeader.ResumeLayout(False)
        Me.PanelHeader.PerformLayout()
        Me.PanelFooter.ResumeLayout(False)
        Me.PanelFooter.PerformLayout()
        Me.PanelCustomer.ResumeLayout(False)
        Me.PanelCustomer.PerformLayout()
        ' PanelLines, TabMain and TabPageDetails are only resumed, with no PerformLayout call.
        ' Their single filling child is laid out when the parent's layout runs.
        Me.PanelLines.ResumeLayout(False)
        Me.PanelTotals.ResumeLayout(False)
        Me.PanelTotals.PerformLayout()
        Me.PanelNotes.ResumeLayout(False)
        Me.PanelNotes.PerformLayout()
        Me.PanelOptions.ResumeLayout(False)
        Me.PanelOptions.PerformLayout()
        Me.PanelPrint.ResumeLayout(False)
        Me.PanelPrint.PerformLayout()
        Me.TabMain.ResumeLayout(False)
        Me.TabPageDetails.ResumeLayout(False)
        ' EndInit closes the grid's batch initialization started by BeginInit. It comes after all
        ' grid properties and before the form resumes layout.
        CType(Me.GridOrders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelToolbar.ResumeLayout(False)
        Me.PanelToolbar.PerformLayout()
        ' Layout on the form resumes last, after all its children, which mirrors the nesting of
        ' the SuspendLayout calls at the start.
        Me.ResumeLayout(False)

    End Sub

End Class
