<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InventoryMovementControl
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    Friend WithEvents GridItems As System.Windows.Forms.DataGridView
    Friend WithEvents ColItemText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripActions As System.Windows.Forms.ToolStrip
    Friend WithEvents CommandBar As DrataLor.ocxComandos
    Friend WithEvents BodyPanel As System.Windows.Forms.Panel
    Friend WithEvents CustomerPanel As System.Windows.Forms.Panel
    Friend WithEvents CustomerCode As DrataLor.ocxCodigoCliente
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents CustomerOptionA As System.Windows.Forms.RadioButton
    Friend WithEvents CustomerOptionB As System.Windows.Forms.RadioButton
    Friend WithEvents SearchPanel As System.Windows.Forms.Panel
    Friend WithEvents SearchBox As System.Windows.Forms.Panel
    Friend WithEvents SearchOptions As System.Windows.Forms.Panel
    Friend WithEvents SortNameOption As System.Windows.Forms.RadioButton
    Friend WithEvents SortCodeOption As System.Windows.Forms.RadioButton
    Friend WithEvents SortTitle As System.Windows.Forms.Label
    Friend WithEvents SortExtraOption As System.Windows.Forms.RadioButton
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusOpenOption As System.Windows.Forms.RadioButton
    Friend WithEvents StatusClosedOption As System.Windows.Forms.RadioButton
    Friend WithEvents StatusAllOption As System.Windows.Forms.RadioButton
    Friend WithEvents StatusTitle As System.Windows.Forms.Label
    Friend WithEvents SearchControl As DrataLor.ocxBuscar
    Friend WithEvents DateTodayOption As System.Windows.Forms.RadioButton
    Friend WithEvents ActionsPanel As System.Windows.Forms.Panel
    Friend WithEvents AcceptButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents PeriodWeekOption As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodMonthOption As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodYearOption As System.Windows.Forms.RadioButton

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GridItems = New System.Windows.Forms.DataGridView()
        Me.ColItemText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStripActions = New System.Windows.Forms.ToolStrip()
        Me.CommandBar = New DrataLor.ocxComandos()
        Me.BodyPanel = New System.Windows.Forms.Panel()
        Me.CustomerPanel = New System.Windows.Forms.Panel()
        Me.CustomerCode = New DrataLor.ocxCodigoCliente()
        Me.OptionsPanel = New System.Windows.Forms.Panel()
        Me.CustomerOptionA = New System.Windows.Forms.RadioButton()
        Me.CustomerOptionB = New System.Windows.Forms.RadioButton()
        Me.SearchPanel = New System.Windows.Forms.Panel()
        Me.SearchBox = New System.Windows.Forms.Panel()
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.PeriodYearOption = New System.Windows.Forms.RadioButton()
        Me.PeriodWeekOption = New System.Windows.Forms.RadioButton()
        Me.PeriodMonthOption = New System.Windows.Forms.RadioButton()
        Me.DateTodayOption = New System.Windows.Forms.RadioButton()
        Me.StatusOpenOption = New System.Windows.Forms.RadioButton()
        Me.StatusClosedOption = New System.Windows.Forms.RadioButton()
        Me.StatusAllOption = New System.Windows.Forms.RadioButton()
        Me.StatusTitle = New System.Windows.Forms.Label()
        Me.SearchOptions = New System.Windows.Forms.Panel()
        Me.SortExtraOption = New System.Windows.Forms.RadioButton()
        Me.SortNameOption = New System.Windows.Forms.RadioButton()
        Me.SortCodeOption = New System.Windows.Forms.RadioButton()
        Me.SortTitle = New System.Windows.Forms.Label()
        Me.SearchControl = New DrataLor.ocxBuscar()
        Me.ActionsPanel = New System.Windows.Forms.Panel()
        Me.AcceptButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        CType(Me.GridItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BodyPanel.SuspendLayout()
        Me.CustomerPanel.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.SearchPanel.SuspendLayout()
        Me.SearchBox.SuspendLayout()
        Me.FilterPanel.SuspendLayout()
        Me.SearchOptions.SuspendLayout()
        Me.ActionsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridItems
        '
        Me.GridItems.AllowUserToAddRows = False
        Me.GridItems.AllowUserToDeleteRows = False
        Me.GridItems.AllowUserToResizeRows = False
        Me.GridItems.BackgroundColor = System.Drawing.Color.White
        Me.GridItems.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridItems.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.GridItems.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridItems.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridItems.ColumnHeadersHeight = 33
        Me.GridItems.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridItems.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColItemText})
        Me.GridItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridItems.EnableHeadersVisualStyles = False
        Me.GridItems.Location = New System.Drawing.Point(0, 123)
        Me.GridItems.Margin = New System.Windows.Forms.Padding(10)
        Me.GridItems.MultiSelect = False
        Me.GridItems.Name = "he"
        Me.GridItems.RowHeadersVisible = False
        Me.GridItems.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridItems.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GridItems.RowTemplate.Height = 18
        Me.GridItems.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItems.ShowCellToolTips = False
        Me.GridItems.ShowEditingIcon = False
        Me.GridItems.Size = New System.Drawing.Size(965, 452)
        Me.GridItems.TabIndex = 7
        '
        'ColItemText
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ColItemText.DefaultCellStyle = DataGridViewCellStyle3
        Me.ColItemText.HeaderText = "X"
        Me.ColItemText.Name = "dw"
        '
        'ToolStripActions
        '
        Me.ToolStripActions.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStripActions.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripActions.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripActions.Name = "ni"
        Me.ToolStripActions.ShowItemToolTips = False
        Me.ToolStripActions.Size = New System.Drawing.Size(965, 25)
        Me.ToolStripActions.TabIndex = 10
        '
        'CommandBar
        '
        Me.CommandBar.BackColor = System.Drawing.Color.White
        Me.CommandBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandBar.Location = New System.Drawing.Point(0, 25)
        Me.CommandBar.MaximumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.MinimumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.Name = "ick"
        Me.CommandBar.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.CommandBar.Size = New System.Drawing.Size(965, 35)
        Me.CommandBar.TabIndex = 11
        Me.CommandBar.TabStop = False
        '
        'BodyPanel
        '
        Me.BodyPanel.Controls.Add(Me.CustomerPanel)
        Me.BodyPanel.Location = New System.Drawing.Point(41, 136)
        Me.BodyPanel.Name = "pemt"
        Me.BodyPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.BodyPanel.Size = New System.Drawing.Size(347, 82)
        Me.BodyPanel.TabIndex = 30
        '
        'CustomerPanel
        '
        Me.CustomerPanel.AutoSize = True
        Me.CustomerPanel.BackColor = System.Drawing.Color.White
        Me.CustomerPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomerPanel.Controls.Add(Me.CustomerCode)
        Me.CustomerPanel.Controls.Add(Me.OptionsPanel)
        Me.CustomerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerPanel.Location = New System.Drawing.Point(3, 3)
        Me.CustomerPanel.Name = "fld"
        Me.CustomerPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.CustomerPanel.Size = New System.Drawing.Size(341, 76)
        Me.CustomerPanel.TabIndex = 3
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
        Me.CustomerCode.Name = "fld1"
        Me.CustomerCode.Size = New System.Drawing.Size(296, 20)
        Me.CustomerCode.TabIndex = 1
        '
        'OptionsPanel
        '
        Me.OptionsPanel.AutoSize = True
        Me.OptionsPanel.Controls.Add(Me.CustomerOptionA)
        Me.OptionsPanel.Controls.Add(Me.CustomerOptionB)
        Me.OptionsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionsPanel.Location = New System.Drawing.Point(5, 5)
        Me.OptionsPanel.Name = "cuk"
        Me.OptionsPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.OptionsPanel.Size = New System.Drawing.Size(329, 44)
        Me.OptionsPanel.TabIndex = 0
        Me.OptionsPanel.Tag = "cuk"
        '
        'CustomerOptionA
        '
        Me.CustomerOptionA.AutoSize = True
        Me.CustomerOptionA.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomerOptionA.Location = New System.Drawing.Point(0, 17)
        Me.CustomerOptionA.Name = "alh"
        Me.CustomerOptionA.Size = New System.Drawing.Size(329, 17)
        Me.CustomerOptionA.TabIndex = 1
        Me.CustomerOptionA.TabStop = True
        Me.CustomerOptionA.Tag = "alh"
        Me.CustomerOptionA.Text = "Codigo de cliente"
        Me.CustomerOptionA.UseVisualStyleBackColor = True
        '
        'CustomerOptionB
        '
        Me.CustomerOptionB.AutoSize = True
        Me.CustomerOptionB.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomerOptionB.Location = New System.Drawing.Point(0, 0)
        Me.CustomerOptionB.Name = "alg"
        Me.CustomerOptionB.Size = New System.Drawing.Size(329, 17)
        Me.CustomerOptionB.TabIndex = 0
        Me.CustomerOptionB.TabStop = True
        Me.CustomerOptionB.Tag = "alg"
        Me.CustomerOptionB.Text = "Pedido"
        Me.CustomerOptionB.UseVisualStyleBackColor = True
        '
        'SearchPanel
        '
        Me.SearchPanel.Controls.Add(Me.SearchBox)
        Me.SearchPanel.Location = New System.Drawing.Point(559, 98)
        Me.SearchPanel.Name = "al"
        Me.SearchPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.SearchPanel.Size = New System.Drawing.Size(260, 300)
        Me.SearchPanel.TabIndex = 31
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SearchBox.Controls.Add(Me.FilterPanel)
        Me.SearchBox.Controls.Add(Me.SearchOptions)
        Me.SearchBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchBox.Location = New System.Drawing.Point(3, 3)
        Me.SearchBox.Name = "alTipo"
        Me.SearchBox.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.SearchBox.Size = New System.Drawing.Size(254, 294)
        Me.SearchBox.TabIndex = 3
        '
        'FilterPanel
        '
        Me.FilterPanel.AutoSize = True
        Me.FilterPanel.Controls.Add(Me.PeriodYearOption)
        Me.FilterPanel.Controls.Add(Me.PeriodWeekOption)
        Me.FilterPanel.Controls.Add(Me.PeriodMonthOption)
        Me.FilterPanel.Controls.Add(Me.DateTodayOption)
        Me.FilterPanel.Controls.Add(Me.StatusOpenOption)
        Me.FilterPanel.Controls.Add(Me.StatusClosedOption)
        Me.FilterPanel.Controls.Add(Me.StatusAllOption)
        Me.FilterPanel.Controls.Add(Me.StatusTitle)
        Me.FilterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterPanel.Location = New System.Drawing.Point(5, 82)
        Me.FilterPanel.Name = "ejy"
        Me.FilterPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.FilterPanel.Size = New System.Drawing.Size(242, 145)
        Me.FilterPanel.TabIndex = 1
        Me.FilterPanel.Tag = "ejy"
        '
        'PeriodYearOption
        '
        Me.PeriodYearOption.AutoSize = True
        Me.PeriodYearOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodYearOption.Location = New System.Drawing.Point(0, 118)
        Me.PeriodYearOption.Name = "eqs"
        Me.PeriodYearOption.Size = New System.Drawing.Size(242, 17)
        Me.PeriodYearOption.TabIndex = 11
        Me.PeriodYearOption.TabStop = True
        Me.PeriodYearOption.Tag = "eqs"
        Me.PeriodYearOption.Text = "Entre fechas de venta"
        Me.PeriodYearOption.UseVisualStyleBackColor = True
        '
        'PeriodWeekOption
        '
        Me.PeriodWeekOption.AutoSize = True
        Me.PeriodWeekOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodWeekOption.Location = New System.Drawing.Point(0, 101)
        Me.PeriodWeekOption.Name = "eqr"
        Me.PeriodWeekOption.Size = New System.Drawing.Size(242, 17)
        Me.PeriodWeekOption.TabIndex = 5
        Me.PeriodWeekOption.TabStop = True
        Me.PeriodWeekOption.Tag = "eqr"
        Me.PeriodWeekOption.Text = "Después de Pedido"
        Me.PeriodWeekOption.UseVisualStyleBackColor = True
        '
        'PeriodMonthOption
        '
        Me.PeriodMonthOption.AutoSize = True
        Me.PeriodMonthOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodMonthOption.Location = New System.Drawing.Point(0, 84)
        Me.PeriodMonthOption.Name = "euc"
        Me.PeriodMonthOption.Size = New System.Drawing.Size(242, 17)
        Me.PeriodMonthOption.TabIndex = 4
        Me.PeriodMonthOption.TabStop = True
        Me.PeriodMonthOption.Tag = "euc"
        Me.PeriodMonthOption.Text = "Después de Compra"
        Me.PeriodMonthOption.UseVisualStyleBackColor = True
        '
        'DateTodayOption
        '
        Me.DateTodayOption.AutoSize = True
        Me.DateTodayOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.DateTodayOption.Location = New System.Drawing.Point(0, 67)
        Me.DateTodayOption.Name = "eqt"
        Me.DateTodayOption.Size = New System.Drawing.Size(242, 17)
        Me.DateTodayOption.TabIndex = 3
        Me.DateTodayOption.TabStop = True
        Me.DateTodayOption.Tag = "eql"
        Me.DateTodayOption.Text = "Transito"
        Me.DateTodayOption.UseVisualStyleBackColor = True
        '
        'StatusOpenOption
        '
        Me.StatusOpenOption.AutoSize = True
        Me.StatusOpenOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusOpenOption.Location = New System.Drawing.Point(0, 50)
        Me.StatusOpenOption.Name = "eqw"
        Me.StatusOpenOption.Size = New System.Drawing.Size(242, 17)
        Me.StatusOpenOption.TabIndex = 2
        Me.StatusOpenOption.TabStop = True
        Me.StatusOpenOption.Tag = "euc"
        Me.StatusOpenOption.Text = "Compra"
        Me.StatusOpenOption.UseVisualStyleBackColor = True
        '
        'StatusClosedOption
        '
        Me.StatusClosedOption.AutoSize = True
        Me.StatusClosedOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusClosedOption.Location = New System.Drawing.Point(0, 33)
        Me.StatusClosedOption.Name = "eqv"
        Me.StatusClosedOption.Size = New System.Drawing.Size(242, 17)
        Me.StatusClosedOption.TabIndex = 1
        Me.StatusClosedOption.TabStop = True
        Me.StatusClosedOption.Tag = "alh"
        Me.StatusClosedOption.Text = "Pedido"
        Me.StatusClosedOption.UseVisualStyleBackColor = True
        '
        'StatusAllOption
        '
        Me.StatusAllOption.AutoSize = True
        Me.StatusAllOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusAllOption.Location = New System.Drawing.Point(0, 16)
        Me.StatusAllOption.Name = "equ"
        Me.StatusAllOption.Size = New System.Drawing.Size(242, 17)
        Me.StatusAllOption.TabIndex = 0
        Me.StatusAllOption.TabStop = True
        Me.StatusAllOption.Tag = "alg"
        Me.StatusAllOption.Text = "Venta"
        Me.StatusAllOption.UseVisualStyleBackColor = True
        '
        'StatusTitle
        '
        Me.StatusTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusTitle.Location = New System.Drawing.Point(0, 0)
        Me.StatusTitle.Name = "idm"
        Me.StatusTitle.Size = New System.Drawing.Size(242, 16)
        Me.StatusTitle.TabIndex = 10
        Me.StatusTitle.Text = "Filtrar datos"
        '
        'SearchOptions
        '
        Me.SearchOptions.AutoSize = True
        Me.SearchOptions.Controls.Add(Me.SortExtraOption)
        Me.SearchOptions.Controls.Add(Me.SortNameOption)
        Me.SearchOptions.Controls.Add(Me.SortCodeOption)
        Me.SearchOptions.Controls.Add(Me.SortTitle)
        Me.SearchOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchOptions.Location = New System.Drawing.Point(5, 5)
        Me.SearchOptions.Name = "ejx"
        Me.SearchOptions.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.SearchOptions.Size = New System.Drawing.Size(242, 77)
        Me.SearchOptions.TabIndex = 0
        Me.SearchOptions.Tag = "ejx"
        '
        'SortExtraOption
        '
        Me.SortExtraOption.AutoSize = True
        Me.SortExtraOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.SortExtraOption.Location = New System.Drawing.Point(0, 50)
        Me.SortExtraOption.Name = "ejz"
        Me.SortExtraOption.Size = New System.Drawing.Size(242, 17)
        Me.SortExtraOption.TabIndex = 2
        Me.SortExtraOption.TabStop = True
        Me.SortExtraOption.Tag = "euc"
        Me.SortExtraOption.Text = "Fecha"
        Me.SortExtraOption.UseVisualStyleBackColor = True
        '
        'SortNameOption
        '
        Me.SortNameOption.AutoSize = True
        Me.SortNameOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.SortNameOption.Location = New System.Drawing.Point(0, 33)
        Me.SortNameOption.Name = "eka"
        Me.SortNameOption.Size = New System.Drawing.Size(242, 17)
        Me.SortNameOption.TabIndex = 1
        Me.SortNameOption.TabStop = True
        Me.SortNameOption.Tag = "alh"
        Me.SortNameOption.Text = "Nombre"
        Me.SortNameOption.UseVisualStyleBackColor = True
        '
        'SortCodeOption
        '
        Me.SortCodeOption.AutoSize = True
        Me.SortCodeOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.SortCodeOption.Location = New System.Drawing.Point(0, 16)
        Me.SortCodeOption.Name = "ekb"
        Me.SortCodeOption.Size = New System.Drawing.Size(242, 17)
        Me.SortCodeOption.TabIndex = 0
        Me.SortCodeOption.TabStop = True
        Me.SortCodeOption.Tag = "alg"
        Me.SortCodeOption.Text = "Codigo"
        Me.SortCodeOption.UseVisualStyleBackColor = True
        '
        'SortTitle
        '
        Me.SortTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.SortTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SortTitle.Location = New System.Drawing.Point(0, 0)
        Me.SortTitle.Name = "el"
        Me.SortTitle.Size = New System.Drawing.Size(242, 16)
        Me.SortTitle.TabIndex = 10
        Me.SortTitle.Text = "Buscar por"
        '
        'SearchControl
        '
        Me.SearchControl.BackColor = System.Drawing.Color.White
        Me.SearchControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchControl.Location = New System.Drawing.Point(0, 60)
        Me.SearchControl.Name = "aks"
        Me.SearchControl.Size = New System.Drawing.Size(965, 35)
        Me.SearchControl.TabIndex = 32
        Me.SearchControl.TabStop = False
        '
        'ActionsPanel
        '
        Me.ActionsPanel.AutoSize = True
        Me.ActionsPanel.Controls.Add(Me.AcceptButton)
        Me.ActionsPanel.Controls.Add(Me.CancelButton)
        Me.ActionsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ActionsPanel.Location = New System.Drawing.Point(0, 95)
        Me.ActionsPanel.Name = "alo"
        Me.ActionsPanel.Size = New System.Drawing.Size(965, 28)
        Me.ActionsPanel.TabIndex = 33
        '
        'AcceptButton
        '
        Me.AcceptButton.BackColor = System.Drawing.Color.White
        Me.AcceptButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.AcceptButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AcceptButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AcceptButton.Location = New System.Drawing.Point(116, 2)
        Me.AcceptButton.Name = "nue"
        Me.AcceptButton.Size = New System.Drawing.Size(101, 23)
        Me.AcceptButton.TabIndex = 1
        Me.AcceptButton.Text = "&Búsqueda"
        Me.AcceptButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.Color.White
        Me.CancelButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CancelButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CancelButton.Location = New System.Drawing.Point(10, 2)
        Me.CancelButton.Name = "cco"
        Me.CancelButton.Size = New System.Drawing.Size(100, 23)
        Me.CancelButton.TabIndex = 0
        Me.CancelButton.Text = "&Codigo"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'InventoryMovementControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.BodyPanel)
        Me.Controls.Add(Me.SearchPanel)
        Me.Controls.Add(Me.GridItems)
        Me.Controls.Add(Me.ActionsPanel)
        Me.Controls.Add(Me.SearchControl)
        Me.Controls.Add(Me.CommandBar)
        Me.Controls.Add(Me.ToolStripActions)
        Me.Name = "InventoryMovementControl"
        Me.Size = New System.Drawing.Size(965, 575)
        CType(Me.GridItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BodyPanel.ResumeLayout(False)
        Me.BodyPanel.PerformLayout()
        Me.CustomerPanel.ResumeLayout(False)
        Me.CustomerPanel.PerformLayout()
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.SearchPanel.ResumeLayout(False)
        Me.SearchBox.ResumeLayout(False)
        Me.SearchBox.PerformLayout()
        Me.FilterPanel.ResumeLayout(False)
        Me.FilterPanel.PerformLayout()
        Me.SearchOptions.ResumeLayout(False)
        Me.SearchOptions.PerformLayout()
        Me.ActionsPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
