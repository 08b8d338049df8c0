<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rActividades
    Inherits Fenleza.frmDatos

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.ContentTabs = New System.Windows.Forms.TabControl
        Me.ReportTab = New System.Windows.Forms.TabPage
        Me.ReportGrid = New System.Windows.Forms.DataGridView
        Me.SearchBox = New DrataLor.ocxBuscar
        Me.CommandBar = New DrataLor.ocxComandos
        Me.Toolbar = New System.Windows.Forms.ToolStrip
        Me.FooterPanel = New System.Windows.Forms.Panel
        Me.ClientPanel = New System.Windows.Forms.Panel
        Me.ClientCode = New DrataLor.ocxCodigoCliente
        Me.ClientOptionsPanel = New System.Windows.Forms.Panel
        Me.ClientSelectedRadio = New System.Windows.Forms.RadioButton
        Me.ClientAllRadio = New System.Windows.Forms.RadioButton
        Me.FiltersPanel = New System.Windows.Forms.Panel
        Me.FilterContentPanel = New System.Windows.Forms.Panel
        Me.PeriodsPanel = New System.Windows.Forms.Panel
        Me.PeriodEighthRadio = New System.Windows.Forms.RadioButton
        Me.PeriodLastRadio = New System.Windows.Forms.RadioButton
        Me.PeriodThirdRadio = New System.Windows.Forms.RadioButton
        Me.PeriodSeventhRadio = New System.Windows.Forms.RadioButton
        Me.PeriodSixthRadio = New System.Windows.Forms.RadioButton
        Me.PeriodFifthRadio = New System.Windows.Forms.RadioButton
        Me.PeriodFourthRadio = New System.Windows.Forms.RadioButton
        Me.PeriodSecondRadio = New System.Windows.Forms.RadioButton
        Me.PeriodFirstRadio = New System.Windows.Forms.RadioButton
        Me.PeriodsLabel = New System.Windows.Forms.Label
        Me.SortOrderPanel = New System.Windows.Forms.Panel
        Me.SortOption1Radio = New System.Windows.Forms.RadioButton
        Me.SortOption2Radio = New System.Windows.Forms.RadioButton
        Me.SortOption3Radio = New System.Windows.Forms.RadioButton
        Me.SortOrderLabel = New System.Windows.Forms.Label
        Me.AmountsPanel = New System.Windows.Forms.Panel
        Me.AmountThirdRadio = New System.Windows.Forms.RadioButton
        Me.AmountSecondRadio = New System.Windows.Forms.RadioButton
        Me.AmountFirstRadio = New System.Windows.Forms.RadioButton
        Me.AmountsLabel = New System.Windows.Forms.Label
        Me.DateSelectorPanel = New System.Windows.Forms.Panel
        Me.DateSelector = New DrataLor.ocxSeleccionFecha
        Me.MainPanel.SuspendLayout()
        Me.ContentTabs.SuspendLayout()
        Me.ReportTab.SuspendLayout()
        CType(Me.ReportGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FooterPanel.SuspendLayout()
        Me.ClientPanel.SuspendLayout()
        Me.ClientOptionsPanel.SuspendLayout()
        Me.FiltersPanel.SuspendLayout()
        Me.FilterContentPanel.SuspendLayout()
        Me.PeriodsPanel.SuspendLayout()
        Me.SortOrderPanel.SuspendLayout()
        Me.AmountsPanel.SuspendLayout()
        Me.DateSelectorPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainPanel.Controls.Add(Me.ContentTabs)
        Me.MainPanel.Controls.Add(Me.SearchBox)
        Me.MainPanel.Controls.Add(Me.CommandBar)
        Me.MainPanel.Controls.Add(Me.Toolbar)
        Me.MainPanel.Location = New System.Drawing.Point(23, 105)
        Me.MainPanel.Name = "Panel4"
        Me.MainPanel.Size = New System.Drawing.Size(364, 255)
        Me.MainPanel.TabIndex = 39
        '
        'ContentTabs
        '
        Me.ContentTabs.Controls.Add(Me.ReportTab)
        Me.ContentTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentTabs.Location = New System.Drawing.Point(0, 97)
        Me.ContentTabs.Name = "gwTab"
        Me.ContentTabs.SelectedIndex = 0
        Me.ContentTabs.Size = New System.Drawing.Size(362, 156)
        Me.ContentTabs.TabIndex = 0
        '
        'ReportTab
        '
        Me.ReportTab.Controls.Add(Me.ReportGrid)
        Me.ReportTab.Location = New System.Drawing.Point(4, 22)
        Me.ReportTab.Name = "gwTabListado"
        Me.ReportTab.Size = New System.Drawing.Size(354, 130)
        Me.ReportTab.TabIndex = 1
        Me.ReportTab.Text = "Listado"
        Me.ReportTab.UseVisualStyleBackColor = True
        '
        'ReportGrid
        '
        Me.ReportGrid.AllowUserToAddRows = False
        Me.ReportGrid.AllowUserToDeleteRows = False
        Me.ReportGrid.AllowUserToResizeRows = False
        Me.ReportGrid.BackgroundColor = System.Drawing.Color.White
        Me.ReportGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ReportGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.ReportGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ReportGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.ReportGrid.ColumnHeadersHeight = 33
        Me.ReportGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ReportGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportGrid.EnableHeadersVisualStyles = False
        Me.ReportGrid.Location = New System.Drawing.Point(0, 0)
        Me.ReportGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.ReportGrid.Name = "gwListadoPrincipal"
        Me.ReportGrid.RowHeadersVisible = False
        Me.ReportGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.ReportGrid.RowTemplate.Height = 18
        Me.ReportGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ReportGrid.ShowCellToolTips = False
        Me.ReportGrid.ShowEditingIcon = False
        Me.ReportGrid.Size = New System.Drawing.Size(354, 130)
        Me.ReportGrid.TabIndex = 0
        Me.ReportGrid.Tag = "2"
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchBox.Location = New System.Drawing.Point(0, 60)
        Me.SearchBox.Name = "Buscar1"
        Me.SearchBox.Size = New System.Drawing.Size(362, 37)
        Me.SearchBox.TabIndex = 22
        Me.SearchBox.TabStop = False
        '
        'CommandBar
        '
        Me.CommandBar.BackColor = System.Drawing.Color.White
        Me.CommandBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandBar.Location = New System.Drawing.Point(0, 25)
        Me.CommandBar.MaximumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.MinimumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.Name = "Comandos1"
        Me.CommandBar.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.CommandBar.Size = New System.Drawing.Size(362, 35)
        Me.CommandBar.TabIndex = 1
        Me.CommandBar.TabStop = False
        '
        'Toolbar
        '
        Me.Toolbar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Toolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Toolbar.Location = New System.Drawing.Point(0, 0)
        Me.Toolbar.Name = "Resumen"
        Me.Toolbar.ShowItemToolTips = False
        Me.Toolbar.Size = New System.Drawing.Size(362, 25)
        Me.Toolbar.TabIndex = 19
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.ClientPanel)
        Me.FooterPanel.Location = New System.Drawing.Point(395, 369)
        Me.FooterPanel.Name = "Panel3"
        Me.FooterPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.FooterPanel.Size = New System.Drawing.Size(347, 82)
        Me.FooterPanel.TabIndex = 38
        '
        'ClientPanel
        '
        Me.ClientPanel.AutoSize = True
        Me.ClientPanel.BackColor = System.Drawing.Color.White
        Me.ClientPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ClientPanel.Controls.Add(Me.ClientCode)
        Me.ClientPanel.Controls.Add(Me.ClientOptionsPanel)
        Me.ClientPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ClientPanel.Location = New System.Drawing.Point(3, 3)
        Me.ClientPanel.Name = "Panel9"
        Me.ClientPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.ClientPanel.Size = New System.Drawing.Size(341, 76)
        Me.ClientPanel.TabIndex = 3
        '
        'ClientCode
        '
        Me.ClientCode.AutoScroll = True
        Me.ClientCode.BackColor = System.Drawing.SystemColors.Window
        Me.ClientCode.Dock = System.Windows.Forms.DockStyle.Top
        Me.ClientCode.IndiceCliente = 0
        Me.ClientCode.IndiceDireccion = 0
        Me.ClientCode.Location = New System.Drawing.Point(5, 49)
        Me.ClientCode.MostrarDireccion = False
        Me.ClientCode.Name = "Codigo"
        Me.ClientCode.Size = New System.Drawing.Size(296, 20)
        Me.ClientCode.TabIndex = 1
        '
        'ClientOptionsPanel
        '
        Me.ClientOptionsPanel.AutoSize = True
        Me.ClientOptionsPanel.Controls.Add(Me.ClientSelectedRadio)
        Me.ClientOptionsPanel.Controls.Add(Me.ClientAllRadio)
        Me.ClientOptionsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ClientOptionsPanel.Location = New System.Drawing.Point(5, 5)
        Me.ClientOptionsPanel.Name = "Panel2"
        Me.ClientOptionsPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.ClientOptionsPanel.Size = New System.Drawing.Size(329, 44)
        Me.ClientOptionsPanel.TabIndex = 0
        Me.ClientOptionsPanel.Tag = "Resumen"
        '
        'ClientSelectedRadio
        '
        Me.ClientSelectedRadio.AutoSize = True
        Me.ClientSelectedRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.ClientSelectedRadio.Location = New System.Drawing.Point(0, 17)
        Me.ClientSelectedRadio.Name = "rdoListadoAcumulado"
        Me.ClientSelectedRadio.Size = New System.Drawing.Size(329, 17)
        Me.ClientSelectedRadio.TabIndex = 1
        Me.ClientSelectedRadio.TabStop = True
        Me.ClientSelectedRadio.Tag = "1"
        Me.ClientSelectedRadio.Text = "Listado Acumulado"
        Me.ClientSelectedRadio.UseVisualStyleBackColor = True
        '
        'ClientAllRadio
        '
        Me.ClientAllRadio.AutoSize = True
        Me.ClientAllRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.ClientAllRadio.Location = New System.Drawing.Point(0, 0)
        Me.ClientAllRadio.Name = "rdoListadoPorActividad"
        Me.ClientAllRadio.Size = New System.Drawing.Size(329, 17)
        Me.ClientAllRadio.TabIndex = 0
        Me.ClientAllRadio.TabStop = True
        Me.ClientAllRadio.Tag = "0"
        Me.ClientAllRadio.Text = "Listado por Actividad"
        Me.ClientAllRadio.UseVisualStyleBackColor = True
        '
        'FiltersPanel
        '
        Me.FiltersPanel.Controls.Add(Me.FilterContentPanel)
        Me.FiltersPanel.Location = New System.Drawing.Point(455, 63)
        Me.FiltersPanel.Name = "Panel6"
        Me.FiltersPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.FiltersPanel.Size = New System.Drawing.Size(260, 300)
        Me.FiltersPanel.TabIndex = 37
        '
        'FilterContentPanel
        '
        Me.FilterContentPanel.AutoScroll = True
        Me.FilterContentPanel.BackColor = System.Drawing.Color.White
        Me.FilterContentPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FilterContentPanel.Controls.Add(Me.PeriodsPanel)
        Me.FilterContentPanel.Controls.Add(Me.SortOrderPanel)
        Me.FilterContentPanel.Controls.Add(Me.AmountsPanel)
        Me.FilterContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterContentPanel.Location = New System.Drawing.Point(3, 3)
        Me.FilterContentPanel.Name = "Panel10"
        Me.FilterContentPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.FilterContentPanel.Size = New System.Drawing.Size(254, 294)
        Me.FilterContentPanel.TabIndex = 3
        '
        'PeriodsPanel
        '
        Me.PeriodsPanel.AutoSize = True
        Me.PeriodsPanel.Controls.Add(Me.PeriodEighthRadio)
        Me.PeriodsPanel.Controls.Add(Me.PeriodLastRadio)
        Me.PeriodsPanel.Controls.Add(Me.PeriodThirdRadio)
        Me.PeriodsPanel.Controls.Add(Me.PeriodSeventhRadio)
        Me.PeriodsPanel.Controls.Add(Me.PeriodSixthRadio)
        Me.PeriodsPanel.Controls.Add(Me.PeriodFifthRadio)
        Me.PeriodsPanel.Controls.Add(Me.PeriodFourthRadio)
        Me.PeriodsPanel.Controls.Add(Me.PeriodSecondRadio)
        Me.PeriodsPanel.Controls.Add(Me.PeriodFirstRadio)
        Me.PeriodsPanel.Controls.Add(Me.PeriodsLabel)
        Me.PeriodsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodsPanel.Location = New System.Drawing.Point(5, 159)
        Me.PeriodsPanel.Name = "Panel1"
        Me.PeriodsPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PeriodsPanel.Size = New System.Drawing.Size(225, 179)
        Me.PeriodsPanel.TabIndex = 2
        Me.PeriodsPanel.Tag = "Empleados"
        '
        'PeriodEighthRadio
        '
        Me.PeriodEighthRadio.AutoSize = True
        Me.PeriodEighthRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodEighthRadio.Location = New System.Drawing.Point(0, 152)
        Me.PeriodEighthRadio.Name = "rdoEmpleadosTodos"
        Me.PeriodEighthRadio.Size = New System.Drawing.Size(225, 17)
        Me.PeriodEighthRadio.TabIndex = 7
        Me.PeriodEighthRadio.TabStop = True
        Me.PeriodEighthRadio.Tag = "7"
        Me.PeriodEighthRadio.Text = "Todos"
        Me.PeriodEighthRadio.UseVisualStyleBackColor = True
        '
        'PeriodLastRadio
        '
        Me.PeriodLastRadio.AutoSize = True
        Me.PeriodLastRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodLastRadio.Location = New System.Drawing.Point(0, 135)
        Me.PeriodLastRadio.Name = "rdoEmpleadosGrupo"
        Me.PeriodLastRadio.Size = New System.Drawing.Size(225, 17)
        Me.PeriodLastRadio.TabIndex = 11
        Me.PeriodLastRadio.TabStop = True
        Me.PeriodLastRadio.Tag = "8"
        Me.PeriodLastRadio.Text = "Grupo"
        Me.PeriodLastRadio.UseVisualStyleBackColor = True
        '
        'PeriodThirdRadio
        '
        Me.PeriodThirdRadio.AutoSize = True
        Me.PeriodThirdRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodThirdRadio.Location = New System.Drawing.Point(0, 118)
        Me.PeriodThirdRadio.Name = "rdoEmpleadosRango"
        Me.PeriodThirdRadio.Size = New System.Drawing.Size(225, 17)
        Me.PeriodThirdRadio.TabIndex = 2
        Me.PeriodThirdRadio.TabStop = True
        Me.PeriodThirdRadio.Tag = "2"
        Me.PeriodThirdRadio.Text = "Rango"
        Me.PeriodThirdRadio.UseVisualStyleBackColor = True
        '
        'PeriodSeventhRadio
        '
        Me.PeriodSeventhRadio.AutoSize = True
        Me.PeriodSeventhRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodSeventhRadio.Location = New System.Drawing.Point(0, 101)
        Me.PeriodSeventhRadio.Name = "PeriodSeventhRadio"
        Me.PeriodSeventhRadio.Size = New System.Drawing.Size(225, 17)
        Me.PeriodSeventhRadio.TabIndex = 6
        Me.PeriodSeventhRadio.TabStop = True
        Me.PeriodSeventhRadio.Tag = "6"
        Me.PeriodSeventhRadio.Text = "Estado"
        Me.PeriodSeventhRadio.UseVisualStyleBackColor = True
        '
        'PeriodSixthRadio
        '
        Me.PeriodSixthRadio.AutoSize = True
        Me.PeriodSixthRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodSixthRadio.Location = New System.Drawing.Point(0, 84)
        Me.PeriodSixthRadio.Name = "PeriodSixthRadio"
        Me.PeriodSixthRadio.Size = New System.Drawing.Size(225, 17)
        Me.PeriodSixthRadio.TabIndex = 5
        Me.PeriodSixthRadio.TabStop = True
        Me.PeriodSixthRadio.Tag = "5"
        Me.PeriodSixthRadio.Text = "Mensual"
        Me.PeriodSixthRadio.UseVisualStyleBackColor = True
        '
        'PeriodFifthRadio
        '
        Me.PeriodFifthRadio.AutoSize = True
        Me.PeriodFifthRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodFifthRadio.Location = New System.Drawing.Point(0, 67)
        Me.PeriodFifthRadio.Name = "PeriodFifthRadio"
        Me.PeriodFifthRadio.Size = New System.Drawing.Size(225, 17)
        Me.PeriodFifthRadio.TabIndex = 4
        Me.PeriodFifthRadio.TabStop = True
        Me.PeriodFifthRadio.Tag = "4"
        Me.PeriodFifthRadio.Text = "Diario"
        Me.PeriodFifthRadio.UseVisualStyleBackColor = True
        '
        'PeriodFourthRadio
        '
        Me.PeriodFourthRadio.AutoSize = True
        Me.PeriodFourthRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodFourthRadio.Location = New System.Drawing.Point(0, 50)
        Me.PeriodFourthRadio.Name = "PeriodFourthRadio"
        Me.PeriodFourthRadio.Size = New System.Drawing.Size(225, 17)
        Me.PeriodFourthRadio.TabIndex = 3
        Me.PeriodFourthRadio.TabStop = True
        Me.PeriodFourthRadio.Tag = "3"
        Me.PeriodFourthRadio.Text = "Responsable"
        Me.PeriodFourthRadio.UseVisualStyleBackColor = True
        '
        'PeriodSecondRadio
        '
        Me.PeriodSecondRadio.AutoSize = True
        Me.PeriodSecondRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodSecondRadio.Location = New System.Drawing.Point(0, 33)
        Me.PeriodSecondRadio.Name = "PeriodSecondRadio"
        Me.PeriodSecondRadio.Size = New System.Drawing.Size(225, 17)
        Me.PeriodSecondRadio.TabIndex = 1
        Me.PeriodSecondRadio.TabStop = True
        Me.PeriodSecondRadio.Tag = "1"
        Me.PeriodSecondRadio.Text = "General"
        Me.PeriodSecondRadio.UseVisualStyleBackColor = True
        '
        'PeriodFirstRadio
        '
        Me.PeriodFirstRadio.AutoSize = True
        Me.PeriodFirstRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodFirstRadio.Location = New System.Drawing.Point(0, 16)
        Me.PeriodFirstRadio.Name = "PeriodFirstRadio"
        Me.PeriodFirstRadio.Size = New System.Drawing.Size(225, 17)
        Me.PeriodFirstRadio.TabIndex = 0
        Me.PeriodFirstRadio.TabStop = True
        Me.PeriodFirstRadio.Tag = "0"
        Me.PeriodFirstRadio.Text = "Ninguno"
        Me.PeriodFirstRadio.UseVisualStyleBackColor = True
        '
        'PeriodsLabel
        '
        Me.PeriodsLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodsLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PeriodsLabel.Location = New System.Drawing.Point(0, 0)
        Me.PeriodsLabel.Name = "Label2"
        Me.PeriodsLabel.Size = New System.Drawing.Size(225, 16)
        Me.PeriodsLabel.TabIndex = 10
        Me.PeriodsLabel.Text = "Empleado"
        '
        'SortOrderPanel
        '
        Me.SortOrderPanel.AutoSize = True
        Me.SortOrderPanel.Controls.Add(Me.SortOption1Radio)
        Me.SortOrderPanel.Controls.Add(Me.SortOption2Radio)
        Me.SortOrderPanel.Controls.Add(Me.SortOption3Radio)
        Me.SortOrderPanel.Controls.Add(Me.SortOrderLabel)
        Me.SortOrderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SortOrderPanel.Location = New System.Drawing.Point(5, 82)
        Me.SortOrderPanel.Name = "Panel7"
        Me.SortOrderPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.SortOrderPanel.Size = New System.Drawing.Size(225, 77)
        Me.SortOrderPanel.TabIndex = 1
        Me.SortOrderPanel.Tag = "Resumir"
        '
        'SortOption1Radio
        '
        Me.SortOption1Radio.AutoSize = True
        Me.SortOption1Radio.Dock = System.Windows.Forms.DockStyle.Top
        Me.SortOption1Radio.Location = New System.Drawing.Point(0, 50)
        Me.SortOption1Radio.Name = "rdoResumenOrden"
        Me.SortOption1Radio.Size = New System.Drawing.Size(225, 17)
        Me.SortOption1Radio.TabIndex = 2
        Me.SortOption1Radio.TabStop = True
        Me.SortOption1Radio.Tag = "2"
        Me.SortOption1Radio.Text = "Resumido por Orden"
        Me.SortOption1Radio.UseVisualStyleBackColor = True
        '
        'SortOption2Radio
        '
        Me.SortOption2Radio.AutoSize = True
        Me.SortOption2Radio.Dock = System.Windows.Forms.DockStyle.Top
        Me.SortOption2Radio.Location = New System.Drawing.Point(0, 33)
        Me.SortOption2Radio.Name = "rdoRegistro"
        Me.SortOption2Radio.Size = New System.Drawing.Size(225, 17)
        Me.SortOption2Radio.TabIndex = 1
        Me.SortOption2Radio.TabStop = True
        Me.SortOption2Radio.Tag = "1"
        Me.SortOption2Radio.Text = "A nivel de registro"
        Me.SortOption2Radio.UseVisualStyleBackColor = True
        '
        'SortOption3Radio
        '
        Me.SortOption3Radio.AutoSize = True
        Me.SortOption3Radio.Dock = System.Windows.Forms.DockStyle.Top
        Me.SortOption3Radio.Location = New System.Drawing.Point(0, 16)
        Me.SortOption3Radio.Name = "rdoResumenActividad"
        Me.SortOption3Radio.Size = New System.Drawing.Size(225, 17)
        Me.SortOption3Radio.TabIndex = 0
        Me.SortOption3Radio.TabStop = True
        Me.SortOption3Radio.Tag = "0"
        Me.SortOption3Radio.Text = "Resumido por Actividad"
        Me.SortOption3Radio.UseVisualStyleBackColor = True
        '
        'SortOrderLabel
        '
        Me.SortOrderLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SortOrderLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SortOrderLabel.Location = New System.Drawing.Point(0, 0)
        Me.SortOrderLabel.Name = "Label4"
        Me.SortOrderLabel.Size = New System.Drawing.Size(225, 16)
        Me.SortOrderLabel.TabIndex = 10
        Me.SortOrderLabel.Text = "Resumen"
        '
        'AmountsPanel
        '
        Me.AmountsPanel.AutoSize = True
        Me.AmountsPanel.Controls.Add(Me.AmountThirdRadio)
        Me.AmountsPanel.Controls.Add(Me.AmountSecondRadio)
        Me.AmountsPanel.Controls.Add(Me.AmountFirstRadio)
        Me.AmountsPanel.Controls.Add(Me.AmountsLabel)
        Me.AmountsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AmountsPanel.Location = New System.Drawing.Point(5, 5)
        Me.AmountsPanel.Name = "Panel8"
        Me.AmountsPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.AmountsPanel.Size = New System.Drawing.Size(225, 77)
        Me.AmountsPanel.TabIndex = 0
        Me.AmountsPanel.Tag = "Actividades"
        '
        'AmountThirdRadio
        '
        Me.AmountThirdRadio.AutoSize = True
        Me.AmountThirdRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.AmountThirdRadio.Location = New System.Drawing.Point(0, 50)
        Me.AmountThirdRadio.Name = "AmountThirdRadio"
        Me.AmountThirdRadio.Size = New System.Drawing.Size(225, 17)
        Me.AmountThirdRadio.TabIndex = 2
        Me.AmountThirdRadio.TabStop = True
        Me.AmountThirdRadio.Tag = "2"
        Me.AmountThirdRadio.Text = "Grupo de clientes"
        Me.AmountThirdRadio.UseVisualStyleBackColor = True
        '
        'AmountSecondRadio
        '
        Me.AmountSecondRadio.AutoSize = True
        Me.AmountSecondRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.AmountSecondRadio.Location = New System.Drawing.Point(0, 33)
        Me.AmountSecondRadio.Name = "AmountSecondRadio"
        Me.AmountSecondRadio.Size = New System.Drawing.Size(225, 17)
        Me.AmountSecondRadio.TabIndex = 1
        Me.AmountSecondRadio.TabStop = True
        Me.AmountSecondRadio.Tag = "1"
        Me.AmountSecondRadio.Text = "Rango de clientes"
        Me.AmountSecondRadio.UseVisualStyleBackColor = True
        '
        'AmountFirstRadio
        '
        Me.AmountFirstRadio.AutoSize = True
        Me.AmountFirstRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.AmountFirstRadio.Location = New System.Drawing.Point(0, 16)
        Me.AmountFirstRadio.Name = "AmountFirstRadio"
        Me.AmountFirstRadio.Size = New System.Drawing.Size(225, 17)
        Me.AmountFirstRadio.TabIndex = 0
        Me.AmountFirstRadio.TabStop = True
        Me.AmountFirstRadio.Tag = "0"
        Me.AmountFirstRadio.Text = "Listado por Actividad"
        Me.AmountFirstRadio.UseVisualStyleBackColor = True
        '
        'AmountsLabel
        '
        Me.AmountsLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AmountsLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AmountsLabel.Location = New System.Drawing.Point(0, 0)
        Me.AmountsLabel.Name = "AmountsLabel"
        Me.AmountsLabel.Size = New System.Drawing.Size(225, 16)
        Me.AmountsLabel.TabIndex = 10
        Me.AmountsLabel.Text = "Clientes"
        '
        'DateSelectorPanel
        '
        Me.DateSelectorPanel.Controls.Add(Me.DateSelector)
        Me.DateSelectorPanel.Location = New System.Drawing.Point(721, 29)
        Me.DateSelectorPanel.Name = "pnlFiltroseleccionFecha"
        Me.DateSelectorPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.DateSelectorPanel.Size = New System.Drawing.Size(245, 243)
        Me.DateSelectorPanel.TabIndex = 36
        Me.DateSelectorPanel.Visible = False
        '
        'DateSelector
        '
        Me.DateSelector.AutoSize = True
        Me.DateSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateSelector.FechaIni = New Date(2020, 7, 29, 19, 41, 56, 698)
        Me.DateSelector.Location = New System.Drawing.Point(3, 3)
        Me.DateSelector.Name = "seleccionFecha"
        Me.DateSelector.Size = New System.Drawing.Size(239, 237)
        Me.DateSelector.TabIndex = 0
        Me.DateSelector.TipoFecha = CType(0, Byte)
        '
        'frm_rActividades
        '
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.FiltersPanel)
        Me.Controls.Add(Me.DateSelectorPanel)
        Me.Name = "rActividades"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.DateSelectorPanel, 0)
        Me.Controls.SetChildIndex(Me.FiltersPanel, 0)
        Me.Controls.SetChildIndex(Me.FooterPanel, 0)
        Me.Controls.SetChildIndex(Me.MainPanel, 0)
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.ContentTabs.ResumeLayout(False)
        Me.ReportTab.ResumeLayout(False)
        CType(Me.ReportGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FooterPanel.ResumeLayout(False)
        Me.FooterPanel.PerformLayout()
        Me.ClientPanel.ResumeLayout(False)
        Me.ClientPanel.PerformLayout()
        Me.ClientOptionsPanel.ResumeLayout(False)
        Me.ClientOptionsPanel.PerformLayout()
        Me.FiltersPanel.ResumeLayout(False)
        Me.FilterContentPanel.ResumeLayout(False)
        Me.FilterContentPanel.PerformLayout()
        Me.PeriodsPanel.ResumeLayout(False)
        Me.PeriodsPanel.PerformLayout()
        Me.SortOrderPanel.ResumeLayout(False)
        Me.SortOrderPanel.PerformLayout()
        Me.AmountsPanel.ResumeLayout(False)
        Me.AmountsPanel.PerformLayout()
        Me.DateSelectorPanel.ResumeLayout(False)
        Me.DateSelectorPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentTabs As System.Windows.Forms.TabControl
    Friend WithEvents ReportTab As System.Windows.Forms.TabPage
    Friend WithEvents ReportGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SearchBox As DrataLor.ocxBuscar
    Friend WithEvents CommandBar As DrataLor.ocxComandos
    Friend WithEvents Toolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents ClientPanel As System.Windows.Forms.Panel
    Friend WithEvents ClientCode As DrataLor.ocxCodigoCliente
    Friend WithEvents ClientOptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents ClientSelectedRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ClientAllRadio As System.Windows.Forms.RadioButton
    Friend WithEvents FiltersPanel As System.Windows.Forms.Panel
    Friend WithEvents FilterContentPanel As System.Windows.Forms.Panel
    Friend WithEvents PeriodsPanel As System.Windows.Forms.Panel
    Friend WithEvents PeriodFirstRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodsLabel As System.Windows.Forms.Label
    Friend WithEvents AmountsPanel As System.Windows.Forms.Panel
    Friend WithEvents AmountThirdRadio As System.Windows.Forms.RadioButton
    Friend WithEvents AmountSecondRadio As System.Windows.Forms.RadioButton
    Friend WithEvents AmountFirstRadio As System.Windows.Forms.RadioButton
    Friend WithEvents AmountsLabel As System.Windows.Forms.Label
    Friend WithEvents DateSelectorPanel As System.Windows.Forms.Panel
    Friend WithEvents DateSelector As DrataLor.ocxSeleccionFecha
    Friend WithEvents SortOrderPanel As System.Windows.Forms.Panel
    Friend WithEvents SortOption1Radio As System.Windows.Forms.RadioButton
    Friend WithEvents SortOption2Radio As System.Windows.Forms.RadioButton
    Friend WithEvents SortOption3Radio As System.Windows.Forms.RadioButton
    Friend WithEvents SortOrderLabel As System.Windows.Forms.Label
    Friend WithEvents PeriodSixthRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodFifthRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodFourthRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodThirdRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodSecondRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodSeventhRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodEighthRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodLastRadio As System.Windows.Forms.RadioButton

End Class
