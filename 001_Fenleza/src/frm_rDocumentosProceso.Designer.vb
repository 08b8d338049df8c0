<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rDocumentosProceso
    Inherits frmDatos

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim lvsVistaPrevia As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim lvsTexto As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()

        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.ListingTab = New System.Windows.Forms.TabPage()
        Me.ResultGrid = New System.Windows.Forms.DataGridView()
        Me.SearchControl = New DrataLor.ocxBuscar()
        Me.CommandsControl = New DrataLor.ocxComandos()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.ReportPanel = New System.Windows.Forms.Panel()
        Me.OptionsPanel = New System.Windows.Forms.Panel()
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.ScopeRadioCurrent = New System.Windows.Forms.RadioButton()
        Me.FilterRadioAll = New System.Windows.Forms.RadioButton()
        Me.FilterRadioGroup = New System.Windows.Forms.RadioButton()
        Me.FilterRadioType = New System.Windows.Forms.RadioButton()
        Me.FilterRadioState = New System.Windows.Forms.RadioButton()
        Me.FilterRadioSecond = New System.Windows.Forms.RadioButton()
        Me.FilterRadioObject = New System.Windows.Forms.RadioButton()
        Me.GroupRadioDefault = New System.Windows.Forms.RadioButton()
        Me.GroupTitleLabel = New System.Windows.Forms.Label()
        Me.TypePanel = New System.Windows.Forms.Panel()
        Me.TypeRadioFirst = New System.Windows.Forms.RadioButton()
        Me.TypeRadioSecond = New System.Windows.Forms.RadioButton()
        Me.TypeRadioThird = New System.Windows.Forms.RadioButton()
        Me.TypeTitleLabel = New System.Windows.Forms.Label()
        Me.DatePanel = New System.Windows.Forms.Panel()
        Me.DateRangeControl = New DrataLor.ocxSeleccionFecha()
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.FilterListPanel = New System.Windows.Forms.Panel()
        Me.ScopeRadioAll = New System.Windows.Forms.RadioButton()
        Me.MainPanel.SuspendLayout()
        Me.MainTabs.SuspendLayout()
        Me.ListingTab.SuspendLayout()
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ReportPanel.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.GroupPanel.SuspendLayout()
        Me.TypePanel.SuspendLayout()
        Me.DatePanel.SuspendLayout()
        Me.FilterPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainPanel.Controls.Add(Me.MainTabs)
        Me.MainPanel.Controls.Add(Me.SearchControl)
        Me.MainPanel.Controls.Add(Me.CommandsControl)
        Me.MainPanel.Controls.Add(Me.ToolBar)
        Me.MainPanel.Location = New System.Drawing.Point(72, 111)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(364, 255)
        Me.MainPanel.TabIndex = 36
        '
        'MainTabs
        '
        Me.MainTabs.Controls.Add(Me.ListingTab)
        Me.MainTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabs.Location = New System.Drawing.Point(0, 95)
        Me.MainTabs.Name = "MainTabs"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(362, 158)
        Me.MainTabs.TabIndex = 0
        '
        'ListingTab
        '
        Me.ListingTab.Controls.Add(Me.ResultGrid)
        Me.ListingTab.Location = New System.Drawing.Point(4, 22)
        Me.ListingTab.Name = "ListingTab"
        Me.ListingTab.Size = New System.Drawing.Size(354, 132)
        Me.ListingTab.TabIndex = 1
        Me.ListingTab.Text = "Normal"
        Me.ListingTab.UseVisualStyleBackColor = True
        '
        'ResultGrid
        '
        Me.ResultGrid.AllowUserToAddRows = False
        Me.ResultGrid.AllowUserToDeleteRows = False
        Me.ResultGrid.AllowUserToResizeRows = False
        Me.ResultGrid.BackgroundColor = System.Drawing.Color.White
        Me.ResultGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ResultGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.ResultGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        lvsVistaPrevia.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        lvsVistaPrevia.BackColor = System.Drawing.SystemColors.Control
        lvsVistaPrevia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lvsVistaPrevia.ForeColor = System.Drawing.SystemColors.WindowText
        lvsVistaPrevia.SelectionBackColor = System.Drawing.SystemColors.Highlight
        lvsVistaPrevia.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        lvsVistaPrevia.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ResultGrid.ColumnHeadersDefaultCellStyle = lvsVistaPrevia
        Me.ResultGrid.ColumnHeadersHeight = 33
        Me.ResultGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ResultGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultGrid.EnableHeadersVisualStyles = False
        Me.ResultGrid.Location = New System.Drawing.Point(0, 0)
        Me.ResultGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.ResultGrid.Name = "ResultGrid"
        Me.ResultGrid.RowHeadersVisible = False
        Me.ResultGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        lvsTexto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResultGrid.RowsDefaultCellStyle = lvsTexto
        Me.ResultGrid.RowTemplate.Height = 18
        Me.ResultGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ResultGrid.ShowCellToolTips = False
        Me.ResultGrid.ShowEditingIcon = False
        Me.ResultGrid.Size = New System.Drawing.Size(354, 132)
        Me.ResultGrid.TabIndex = 0
        Me.ResultGrid.Tag = "1"
        '
        'SearchControl
        '
        Me.SearchControl.BackColor = System.Drawing.Color.White
        Me.SearchControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchControl.Location = New System.Drawing.Point(0, 60)
        Me.SearchControl.Name = "SearchControl"
        Me.SearchControl.Size = New System.Drawing.Size(362, 35)
        Me.SearchControl.TabIndex = 22
        Me.SearchControl.TabStop = False
        '
        'CommandsControl
        '
        Me.CommandsControl.BackColor = System.Drawing.Color.White
        Me.CommandsControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandsControl.Location = New System.Drawing.Point(0, 25)
        Me.CommandsControl.MaximumSize = New System.Drawing.Size(0, 35)
        Me.CommandsControl.MinimumSize = New System.Drawing.Size(0, 35)
        Me.CommandsControl.Name = "CommandsControl"
        Me.CommandsControl.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.CommandsControl.Size = New System.Drawing.Size(362, 35)
        Me.CommandsControl.TabIndex = 1
        Me.CommandsControl.TabStop = False
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(362, 25)
        Me.ToolBar.TabIndex = 19
        '
        'ReportPanel
        '
        Me.ReportPanel.Controls.Add(Me.OptionsPanel)
        Me.ReportPanel.Location = New System.Drawing.Point(504, 69)
        Me.ReportPanel.Name = "pnlOpciones"
        Me.ReportPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.ReportPanel.Size = New System.Drawing.Size(260, 300)
        Me.ReportPanel.TabIndex = 35
        '
        'OptionsPanel
        '
        Me.OptionsPanel.BackColor = System.Drawing.Color.White
        Me.OptionsPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OptionsPanel.Controls.Add(Me.GroupPanel)
        Me.OptionsPanel.Controls.Add(Me.TypePanel)
        Me.OptionsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptionsPanel.Location = New System.Drawing.Point(3, 3)
        Me.OptionsPanel.Name = "OptionsPanel"
        Me.OptionsPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.OptionsPanel.Size = New System.Drawing.Size(254, 294)
        Me.OptionsPanel.TabIndex = 3
        '
        'GroupPanel
        '
        Me.GroupPanel.AutoSize = True
        Me.GroupPanel.Controls.Add(Me.ScopeRadioCurrent)
        Me.GroupPanel.Controls.Add(Me.FilterRadioAll)
        Me.GroupPanel.Controls.Add(Me.FilterRadioGroup)
        Me.GroupPanel.Controls.Add(Me.FilterRadioType)
        Me.GroupPanel.Controls.Add(Me.ScopeRadioAll)
        Me.GroupPanel.Controls.Add(Me.FilterRadioState)
        Me.GroupPanel.Controls.Add(Me.FilterRadioSecond)
        Me.GroupPanel.Controls.Add(Me.FilterRadioObject)
        Me.GroupPanel.Controls.Add(Me.GroupRadioDefault)
        Me.GroupPanel.Controls.Add(Me.GroupTitleLabel)
        Me.GroupPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupPanel.Location = New System.Drawing.Point(5, 82)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.GroupPanel.Size = New System.Drawing.Size(242, 179)
        Me.GroupPanel.TabIndex = 1
        Me.GroupPanel.Tag = "EJECOL"
        '
        'ScopeRadioCurrent
        '
        Me.ScopeRadioCurrent.AutoSize = True
        Me.ScopeRadioCurrent.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScopeRadioCurrent.Location = New System.Drawing.Point(0, 152)
        Me.ScopeRadioCurrent.Name = "ScopeRadioCurrent"
        Me.ScopeRadioCurrent.Size = New System.Drawing.Size(242, 17)
        Me.ScopeRadioCurrent.TabIndex = 8
        Me.ScopeRadioCurrent.TabStop = True
        Me.ScopeRadioCurrent.Tag = "80102"
        Me.ScopeRadioCurrent.Text = "Flujos de trabajo"
        Me.ScopeRadioCurrent.UseVisualStyleBackColor = True
        '
        'FilterRadioAll
        '
        Me.FilterRadioAll.AutoSize = True
        Me.FilterRadioAll.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterRadioAll.Location = New System.Drawing.Point(0, 135)
        Me.FilterRadioAll.Name = "FilterRadioAll"
        Me.FilterRadioAll.Size = New System.Drawing.Size(242, 17)
        Me.FilterRadioAll.TabIndex = 7
        Me.FilterRadioAll.TabStop = True
        Me.FilterRadioAll.Tag = "206"
        Me.FilterRadioAll.Text = "Todos"
        Me.FilterRadioAll.UseVisualStyleBackColor = True
        '
        'FilterRadioGroup
        '
        Me.FilterRadioGroup.AutoSize = True
        Me.FilterRadioGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterRadioGroup.Location = New System.Drawing.Point(0, 118)
        Me.FilterRadioGroup.Name = "FilterRadioGroup"
        Me.FilterRadioGroup.Size = New System.Drawing.Size(242, 17)
        Me.FilterRadioGroup.TabIndex = 6
        Me.FilterRadioGroup.TabStop = True
        Me.FilterRadioGroup.Tag = "519"
        Me.FilterRadioGroup.Text = "Iteración"
        Me.FilterRadioGroup.UseVisualStyleBackColor = True
        '
        'FilterRadioType
        '
        Me.FilterRadioType.AutoSize = True
        Me.FilterRadioType.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterRadioType.Location = New System.Drawing.Point(0, 101)
        Me.FilterRadioType.Name = "FilterRadioType"
        Me.FilterRadioType.Size = New System.Drawing.Size(242, 17)
        Me.FilterRadioType.TabIndex = 5
        Me.FilterRadioType.TabStop = True
        Me.FilterRadioType.Tag = "20101"
        Me.FilterRadioType.Text = "ColumnaFecha"
        Me.FilterRadioType.UseVisualStyleBackColor = True
        '
        'FilterRadioState
        '
        Me.FilterRadioState.AutoSize = True
        Me.FilterRadioState.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterRadioState.Location = New System.Drawing.Point(0, 67)
        Me.FilterRadioState.Name = "FilterRadioState"
        Me.FilterRadioState.Size = New System.Drawing.Size(242, 17)
        Me.FilterRadioState.TabIndex = 3
        Me.FilterRadioState.TabStop = True
        Me.FilterRadioState.Tag = "311"
        Me.FilterRadioState.Text = "Tipo de objeto"
        Me.FilterRadioState.UseVisualStyleBackColor = True
        '
        'FilterRadioSecond
        '
        Me.FilterRadioSecond.AutoSize = True
        Me.FilterRadioSecond.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterRadioSecond.Location = New System.Drawing.Point(0, 50)
        Me.FilterRadioSecond.Name = "FilterRadioSecond"
        Me.FilterRadioSecond.Size = New System.Drawing.Size(242, 17)
        Me.FilterRadioSecond.TabIndex = 2
        Me.FilterRadioSecond.TabStop = True
        Me.FilterRadioSecond.Tag = "60001"
        Me.FilterRadioSecond.Text = "Carpeta (empresa)"
        Me.FilterRadioSecond.UseVisualStyleBackColor = True
        '
        'FilterRadioObject
        '
        Me.FilterRadioObject.AutoSize = True
        Me.FilterRadioObject.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterRadioObject.Location = New System.Drawing.Point(0, 33)
        Me.FilterRadioObject.Name = "FilterRadioObject"
        Me.FilterRadioObject.Size = New System.Drawing.Size(242, 17)
        Me.FilterRadioObject.TabIndex = 1
        Me.FilterRadioObject.TabStop = True
        Me.FilterRadioObject.Tag = "312"
        Me.FilterRadioObject.Text = "Tipo de documento"
        Me.FilterRadioObject.UseVisualStyleBackColor = True
        '
        'GroupRadioDefault
        '
        Me.GroupRadioDefault.AutoSize = True
        Me.GroupRadioDefault.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupRadioDefault.Location = New System.Drawing.Point(0, 16)
        Me.GroupRadioDefault.Name = "GroupRadioDefault"
        Me.GroupRadioDefault.Size = New System.Drawing.Size(242, 17)
        Me.GroupRadioDefault.TabIndex = 0
        Me.GroupRadioDefault.TabStop = True
        Me.GroupRadioDefault.Tag = "306"
        Me.GroupRadioDefault.Text = "Tipo de estado"
        Me.GroupRadioDefault.UseVisualStyleBackColor = True
        '
        'GroupTitleLabel
        '
        Me.GroupTitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupTitleLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupTitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.GroupTitleLabel.Name = "GroupTitleLabel"
        Me.GroupTitleLabel.Size = New System.Drawing.Size(242, 16)
        Me.GroupTitleLabel.TabIndex = 10
        Me.GroupTitleLabel.Text = "Agrupar por"
        '
        'TypePanel
        '
        Me.TypePanel.AutoSize = True
        Me.TypePanel.Controls.Add(Me.TypeRadioFirst)
        Me.TypePanel.Controls.Add(Me.TypeRadioSecond)
        Me.TypePanel.Controls.Add(Me.TypeRadioThird)
        Me.TypePanel.Controls.Add(Me.TypeTitleLabel)
        Me.TypePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TypePanel.Location = New System.Drawing.Point(5, 5)
        Me.TypePanel.Name = "TypePanel"
        Me.TypePanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.TypePanel.Size = New System.Drawing.Size(242, 77)
        Me.TypePanel.TabIndex = 0
        Me.TypePanel.Tag = "2062"
        '
        'TypeRadioFirst
        '
        Me.TypeRadioFirst.AutoSize = True
        Me.TypeRadioFirst.Dock = System.Windows.Forms.DockStyle.Top
        Me.TypeRadioFirst.Location = New System.Drawing.Point(0, 50)
        Me.TypeRadioFirst.Name = "TypeRadioFirst"
        Me.TypeRadioFirst.Size = New System.Drawing.Size(242, 17)
        Me.TypeRadioFirst.TabIndex = 2
        Me.TypeRadioFirst.TabStop = True
        Me.TypeRadioFirst.Tag = "60001"
        Me.TypeRadioFirst.Text = "Caption"
        Me.TypeRadioFirst.UseVisualStyleBackColor = True
        '
        'TypeRadioSecond
        '
        Me.TypeRadioSecond.AutoSize = True
        Me.TypeRadioSecond.Dock = System.Windows.Forms.DockStyle.Top
        Me.TypeRadioSecond.Location = New System.Drawing.Point(0, 33)
        Me.TypeRadioSecond.Name = "TypeRadioSecond"
        Me.TypeRadioSecond.Size = New System.Drawing.Size(242, 17)
        Me.TypeRadioSecond.TabIndex = 1
        Me.TypeRadioSecond.TabStop = True
        Me.TypeRadioSecond.Tag = "312"
        Me.TypeRadioSecond.Text = "Objeto"
        Me.TypeRadioSecond.UseVisualStyleBackColor = True
        '
        'TypeRadioThird
        '
        Me.TypeRadioThird.AutoSize = True
        Me.TypeRadioThird.Dock = System.Windows.Forms.DockStyle.Top
        Me.TypeRadioThird.Location = New System.Drawing.Point(0, 16)
        Me.TypeRadioThird.Name = "TypeRadioThird"
        Me.TypeRadioThird.Size = New System.Drawing.Size(242, 17)
        Me.TypeRadioThird.TabIndex = 0
        Me.TypeRadioThird.TabStop = True
        Me.TypeRadioThird.Tag = "306"
        Me.TypeRadioThird.Text = "Fecha de registro"
        Me.TypeRadioThird.UseVisualStyleBackColor = True
        '
        'TypeTitleLabel
        '
        Me.TypeTitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TypeTitleLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TypeTitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.TypeTitleLabel.Name = "TypeTitleLabel"
        Me.TypeTitleLabel.Size = New System.Drawing.Size(242, 16)
        Me.TypeTitleLabel.TabIndex = 10
        Me.TypeTitleLabel.Text = "Mostrar sólo los objetos"
        '
        'DatePanel
        '
        Me.DatePanel.Controls.Add(Me.DateRangeControl)
        Me.DatePanel.Location = New System.Drawing.Point(770, 35)
        Me.DatePanel.Name = "pnlFechas"
        Me.DatePanel.Padding = New System.Windows.Forms.Padding(3)
        Me.DatePanel.Size = New System.Drawing.Size(245, 243)
        Me.DatePanel.TabIndex = 34
        Me.DatePanel.Visible = False
        '
        'DateRangeControl
        '
        Me.DateRangeControl.AutoSize = True
        Me.DateRangeControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateRangeControl.FechaIni = New Date(2012, 11, 20, 16, 40, 49, 761)
        Me.DateRangeControl.Location = New System.Drawing.Point(3, 3)
        Me.DateRangeControl.Name = "Fechas"
        Me.DateRangeControl.Size = New System.Drawing.Size(239, 237)
        Me.DateRangeControl.TabIndex = 0
        Me.DateRangeControl.TipoFecha = 0
        '
        'FilterPanel
        '
        Me.FilterPanel.Controls.Add(Me.FilterListPanel)
        Me.FilterPanel.Location = New System.Drawing.Point(238, 69)
        Me.FilterPanel.Name = "pnlOT"
        Me.FilterPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.FilterPanel.Size = New System.Drawing.Size(260, 300)
        Me.FilterPanel.TabIndex = 37
        '
        'FilterListPanel
        '
        Me.FilterListPanel.AutoScroll = True
        Me.FilterListPanel.BackColor = System.Drawing.Color.White
        Me.FilterListPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FilterListPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterListPanel.Location = New System.Drawing.Point(3, 3)
        Me.FilterListPanel.Name = "FilterListPanel"
        Me.FilterListPanel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.FilterListPanel.Size = New System.Drawing.Size(254, 294)
        Me.FilterListPanel.TabIndex = 3
        Me.FilterListPanel.Tag = "OT"
        '
        'ScopeRadioAll
        '
        Me.ScopeRadioAll.AutoSize = True
        Me.ScopeRadioAll.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScopeRadioAll.Location = New System.Drawing.Point(0, 84)
        Me.ScopeRadioAll.Name = "ScopeRadioAll"
        Me.ScopeRadioAll.Size = New System.Drawing.Size(242, 17)
        Me.ScopeRadioAll.TabIndex = 4
        Me.ScopeRadioAll.TabStop = True
        Me.ScopeRadioAll.Tag = "21201"
        Me.ScopeRadioAll.Text = "Proyectos"
        Me.ScopeRadioAll.UseVisualStyleBackColor = True
        '
        'frm_rDocumentosProceso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.FilterPanel)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.ReportPanel)
        Me.Controls.Add(Me.DatePanel)
        Me.Name = "frm_rDocumentosProceso"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.DatePanel, 0)
        Me.Controls.SetChildIndex(Me.ReportPanel, 0)
        Me.Controls.SetChildIndex(Me.MainPanel, 0)
        Me.Controls.SetChildIndex(Me.FilterPanel, 0)
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.MainTabs.ResumeLayout(False)
        Me.ListingTab.ResumeLayout(False)
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ReportPanel.ResumeLayout(False)
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.TypePanel.ResumeLayout(False)
        Me.TypePanel.PerformLayout()
        Me.DatePanel.ResumeLayout(False)
        Me.DatePanel.PerformLayout()
        Me.FilterPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MainPanel As System.Windows.Forms.Panel 'Panel principal del sistema
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents ListingTab As System.Windows.Forms.TabPage
    Friend WithEvents ResultGrid As System.Windows.Forms.DataGridView
    Friend WithEvents CommandsControl As DrataLor.ocxComandos 'Objeto de botones del panel principal
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ReportPanel As System.Windows.Forms.Panel 'Panel de propiedades
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents GroupRadioDefault As System.Windows.Forms.RadioButton
    Friend WithEvents GroupTitleLabel As System.Windows.Forms.Label
    Friend WithEvents DatePanel As System.Windows.Forms.Panel
    Friend WithEvents DateRangeControl As DrataLor.ocxSeleccionFecha
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents FilterListPanel As System.Windows.Forms.Panel
    Friend WithEvents FilterRadioAll As System.Windows.Forms.RadioButton
    Friend WithEvents FilterRadioGroup As System.Windows.Forms.RadioButton
    Friend WithEvents FilterRadioType As System.Windows.Forms.RadioButton
    Friend WithEvents FilterRadioSecond As System.Windows.Forms.RadioButton
    Friend WithEvents FilterRadioObject As System.Windows.Forms.RadioButton
    Friend WithEvents FilterRadioState As System.Windows.Forms.RadioButton
    Friend WithEvents TypePanel As System.Windows.Forms.Panel
    Friend WithEvents TypeRadioFirst As System.Windows.Forms.RadioButton
    Friend WithEvents TypeRadioSecond As System.Windows.Forms.RadioButton
    Friend WithEvents TypeRadioThird As System.Windows.Forms.RadioButton
    Friend WithEvents TypeTitleLabel As System.Windows.Forms.Label
    Friend WithEvents SearchControl As DrataLor.ocxBuscar
    Friend WithEvents ScopeRadioCurrent As System.Windows.Forms.RadioButton
    Friend WithEvents ScopeRadioAll As System.Windows.Forms.RadioButton

End Class
