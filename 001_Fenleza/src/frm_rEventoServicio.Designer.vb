<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rEventoServicio
    Inherits Fenleza.frmDatos

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.CustomerPanel = New System.Windows.Forms.Panel()
        Me.CustomerBox = New System.Windows.Forms.Panel()
        Me.CustomerCode = New DrataLor.ocxCodigoCliente()
        Me.OptionsPanel = New System.Windows.Forms.Panel()
        Me.OptionRadioOne = New System.Windows.Forms.RadioButton()
        Me.OptionRadioTwo = New System.Windows.Forms.RadioButton()
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.FilterBox = New System.Windows.Forms.Panel()
        Me.FilterGroup = New System.Windows.Forms.Panel()
        Me.FilterRadioOne = New System.Windows.Forms.RadioButton()
        Me.FilterRadioTwo = New System.Windows.Forms.RadioButton()
        Me.FilterRadioThree = New System.Windows.Forms.RadioButton()
        Me.FilterRadioFour = New System.Windows.Forms.RadioButton()
        Me.FilterRadioFive = New System.Windows.Forms.RadioButton()
        Me.FilterRadioSix = New System.Windows.Forms.RadioButton()
        Me.FilterTitle = New System.Windows.Forms.Label()
        Me.DatePanel = New System.Windows.Forms.Panel()
        Me.DateSelector = New DrataLor.ocxSeleccionFecha()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.ResultTabs = New System.Windows.Forms.TabControl()
        Me.ResultTab = New System.Windows.Forms.TabPage()
        Me.ResultGrid = New System.Windows.Forms.DataGridView()
        Me.SearchBox = New DrataLor.ocxBuscar()
        Me.TopCommands = New DrataLor.ocxComandos()
        Me.BottomCommands = New DrataLor.ocxComandos()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.CustomerPanel.SuspendLayout()
        Me.CustomerBox.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.FilterPanel.SuspendLayout()
        Me.FilterBox.SuspendLayout()
        Me.FilterGroup.SuspendLayout()
        Me.DatePanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.ResultTabs.SuspendLayout()
        Me.ResultTab.SuspendLayout()
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CustomerPanel
        '
        Me.CustomerPanel.Controls.Add(Me.CustomerBox)
        Me.CustomerPanel.Location = New System.Drawing.Point(500, 375)
        Me.CustomerPanel.Name = "Panel8"
        Me.CustomerPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.CustomerPanel.Size = New System.Drawing.Size(347, 82)
        Me.CustomerPanel.TabIndex = 33
        '
        'CustomerBox
        '
        Me.CustomerBox.AutoSize = True
        Me.CustomerBox.BackColor = System.Drawing.Color.White
        Me.CustomerBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomerBox.Controls.Add(Me.CustomerCode)
        Me.CustomerBox.Controls.Add(Me.OptionsPanel)
        Me.CustomerBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerBox.Location = New System.Drawing.Point(3, 3)
        Me.CustomerBox.Name = "Panel7"
        Me.CustomerBox.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.CustomerBox.Size = New System.Drawing.Size(341, 76)
        Me.CustomerBox.TabIndex = 3
        '
        'CustomerCode
        '
        Me.CustomerCode.AutoScroll = True
        Me.CustomerCode.BackColor = System.Drawing.SystemColors.Window
        Me.CustomerCode.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomerCode.IndiceCliente = CType(0, Long)
        Me.CustomerCode.IndiceDireccion = CType(0, Long)
        Me.CustomerCode.Location = New System.Drawing.Point(5, 49)
        Me.CustomerCode.Name = "ocxCodigoCliente"
        Me.CustomerCode.Size = New System.Drawing.Size(620, 20)
        Me.CustomerCode.TabIndex = 1
        '
        'OptionsPanel
        '
        Me.OptionsPanel.AutoSize = True
        Me.OptionsPanel.Controls.Add(Me.OptionRadioOne)
        Me.OptionsPanel.Controls.Add(Me.OptionRadioTwo)
        Me.OptionsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionsPanel.Location = New System.Drawing.Point(5, 5)
        Me.OptionsPanel.Name = "Panel6"
        Me.OptionsPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.OptionsPanel.Size = New System.Drawing.Size(329, 44)
        Me.OptionsPanel.TabIndex = 0
        Me.OptionsPanel.Tag = "Cliente"
        '
        'OptionRadioOne
        '
        Me.OptionRadioOne.AutoSize = True
        Me.OptionRadioOne.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionRadioOne.Location = New System.Drawing.Point(0, 17)
        Me.OptionRadioOne.Name = "RadioButton2"
        Me.OptionRadioOne.Size = New System.Drawing.Size(329, 17)
        Me.OptionRadioOne.TabIndex = 1
        Me.OptionRadioOne.TabStop = True
        Me.OptionRadioOne.Tag = "Sede:"
        Me.OptionRadioOne.Text = "RadioButton2"
        Me.OptionRadioOne.UseVisualStyleBackColor = True
        '
        'OptionRadioTwo
        '
        Me.OptionRadioTwo.AutoSize = True
        Me.OptionRadioTwo.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionRadioTwo.Location = New System.Drawing.Point(0, 0)
        Me.OptionRadioTwo.Name = "RadioButton1"
        Me.OptionRadioTwo.Size = New System.Drawing.Size(329, 17)
        Me.OptionRadioTwo.TabIndex = 0
        Me.OptionRadioTwo.TabStop = True
        Me.OptionRadioTwo.Tag = "Cliente:"
        Me.OptionRadioTwo.Text = "RadioButton1"
        Me.OptionRadioTwo.UseVisualStyleBackColor = True
        '
        'FilterPanel
        '
        Me.FilterPanel.Controls.Add(Me.FilterBox)
        Me.FilterPanel.Location = New System.Drawing.Point(278, 56)
        Me.FilterPanel.Name = "Panel1"
        Me.FilterPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.FilterPanel.Size = New System.Drawing.Size(260, 300)
        Me.FilterPanel.TabIndex = 32
        '
        'FilterBox
        '
        Me.FilterBox.AutoScroll = True
        Me.FilterBox.BackColor = System.Drawing.Color.White
        Me.FilterBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FilterBox.Controls.Add(Me.FilterGroup)
        Me.FilterBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterBox.Location = New System.Drawing.Point(3, 3)
        Me.FilterBox.Name = "Panel23"
        Me.FilterBox.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.FilterBox.Size = New System.Drawing.Size(254, 294)
        Me.FilterBox.TabIndex = 3
        '
        'FilterGroup
        '
        Me.FilterGroup.AutoSize = True
        Me.FilterGroup.Controls.Add(Me.FilterRadioOne)
        Me.FilterGroup.Controls.Add(Me.FilterRadioTwo)
        Me.FilterGroup.Controls.Add(Me.FilterRadioThree)
        Me.FilterGroup.Controls.Add(Me.FilterRadioFour)
        Me.FilterGroup.Controls.Add(Me.FilterRadioFive)
        Me.FilterGroup.Controls.Add(Me.FilterRadioSix)
        Me.FilterGroup.Controls.Add(Me.FilterTitle)
        Me.FilterGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterGroup.Location = New System.Drawing.Point(5, 5)
        Me.FilterGroup.Name = "Panel21"
        Me.FilterGroup.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.FilterGroup.Size = New System.Drawing.Size(242, 128)
        Me.FilterGroup.TabIndex = 1
        Me.FilterGroup.Tag = "Ordenado por"
        '
        'FilterRadioOne
        '
        Me.FilterRadioOne.AutoSize = True
        Me.FilterRadioOne.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterRadioOne.Location = New System.Drawing.Point(0, 101)
        Me.FilterRadioOne.Name = "RadioButton3"
        Me.FilterRadioOne.Size = New System.Drawing.Size(242, 17)
        Me.FilterRadioOne.TabIndex = 9
        Me.FilterRadioOne.TabStop = True
        Me.FilterRadioOne.Tag = "Operador:"
        Me.FilterRadioOne.Text = "RadioButton3"
        Me.FilterRadioOne.UseVisualStyleBackColor = True
        '
        'FilterRadioTwo
        '
        Me.FilterRadioTwo.AutoSize = True
        Me.FilterRadioTwo.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterRadioTwo.Location = New System.Drawing.Point(0, 84)
        Me.FilterRadioTwo.Name = "RadioButton8"
        Me.FilterRadioTwo.Size = New System.Drawing.Size(242, 17)
        Me.FilterRadioTwo.TabIndex = 8
        Me.FilterRadioTwo.TabStop = True
        Me.FilterRadioTwo.Tag = "Día"
        Me.FilterRadioTwo.Text = "RadioButton8"
        Me.FilterRadioTwo.UseVisualStyleBackColor = True
        '
        'FilterRadioThree
        '
        Me.FilterRadioThree.AutoSize = True
        Me.FilterRadioThree.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterRadioThree.Location = New System.Drawing.Point(0, 67)
        Me.FilterRadioThree.Name = "RadioButton7"
        Me.FilterRadioThree.Size = New System.Drawing.Size(242, 17)
        Me.FilterRadioThree.TabIndex = 7
        Me.FilterRadioThree.TabStop = True
        Me.FilterRadioThree.Tag = "Mes"
        Me.FilterRadioThree.Text = "RadioButton7"
        Me.FilterRadioThree.UseVisualStyleBackColor = True
        '
        'FilterRadioFour
        '
        Me.FilterRadioFour.AutoSize = True
        Me.FilterRadioFour.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterRadioFour.Location = New System.Drawing.Point(0, 50)
        Me.FilterRadioFour.Name = "RadioButton6"
        Me.FilterRadioFour.Size = New System.Drawing.Size(242, 17)
        Me.FilterRadioFour.TabIndex = 2
        Me.FilterRadioFour.TabStop = True
        Me.FilterRadioFour.Tag = "Concepto"
        Me.FilterRadioFour.Text = "RadioButton6"
        Me.FilterRadioFour.UseVisualStyleBackColor = True
        '
        'FilterRadioFive
        '
        Me.FilterRadioFive.AutoSize = True
        Me.FilterRadioFive.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterRadioFive.Location = New System.Drawing.Point(0, 33)
        Me.FilterRadioFive.Name = "RadioButton5"
        Me.FilterRadioFive.Size = New System.Drawing.Size(242, 17)
        Me.FilterRadioFive.TabIndex = 1
        Me.FilterRadioFive.TabStop = True
        Me.FilterRadioFive.Tag = "Sede:"
        Me.FilterRadioFive.Text = "RadioButton5"
        Me.FilterRadioFive.UseVisualStyleBackColor = True
        '
        'FilterRadioSix
        '
        Me.FilterRadioSix.AutoSize = True
        Me.FilterRadioSix.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterRadioSix.Location = New System.Drawing.Point(0, 16)
        Me.FilterRadioSix.Name = "RadioButton4"
        Me.FilterRadioSix.Size = New System.Drawing.Size(242, 17)
        Me.FilterRadioSix.TabIndex = 0
        Me.FilterRadioSix.TabStop = True
        Me.FilterRadioSix.Tag = "Cliente:"
        Me.FilterRadioSix.Text = "RadioButton4"
        Me.FilterRadioSix.UseVisualStyleBackColor = True
        '
        'FilterTitle
        '
        Me.FilterTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterTitle.Location = New System.Drawing.Point(0, 0)
        Me.FilterTitle.Name = "lblTitulo"
        Me.FilterTitle.Size = New System.Drawing.Size(242, 16)
        Me.FilterTitle.TabIndex = 10
        Me.FilterTitle.Text = "Ordenado por:"
        '
        'DatePanel
        '
        Me.DatePanel.Controls.Add(Me.DateSelector)
        Me.DatePanel.Location = New System.Drawing.Point(580, 76)
        Me.DatePanel.Name = "pnlFondoCalendario"
        Me.DatePanel.Padding = New System.Windows.Forms.Padding(3)
        Me.DatePanel.Size = New System.Drawing.Size(245, 243)
        Me.DatePanel.TabIndex = 31
        Me.DatePanel.Visible = False
        '
        'DateSelector
        '
        Me.DateSelector.AutoSize = True
        Me.DateSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateSelector.FechaIni = New Date(2013, 1, 17, 16, 26, 5, 842)
        Me.DateSelector.Location = New System.Drawing.Point(3, 3)
        Me.DateSelector.Name = "ocxMenu"
        Me.DateSelector.Size = New System.Drawing.Size(239, 237)
        Me.DateSelector.TabIndex = 0
        Me.DateSelector.TipoFecha = DrataLor.Estructuras.tsgTipoFechaSelector.dcMes
        '
        'BottomPanel
        '
        Me.BottomPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BottomPanel.Controls.Add(Me.ResultTabs)
        Me.BottomPanel.Controls.Add(Me.SearchBox)
        Me.BottomPanel.Controls.Add(Me.TopCommands)
        Me.BottomPanel.Controls.Add(Me.BottomCommands)
        Me.BottomPanel.Controls.Add(Me.ToolBar)
        Me.BottomPanel.Location = New System.Drawing.Point(56, 249)
        Me.BottomPanel.Name = "Panel12"
        Me.BottomPanel.Size = New System.Drawing.Size(364, 255)
        Me.BottomPanel.TabIndex = 30
        '
        'ResultTabs
        '
        Me.ResultTabs.Controls.Add(Me.ResultTab)
        Me.ResultTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultTabs.Location = New System.Drawing.Point(0, 130)
        Me.ResultTabs.Name = "TabControl1"
        Me.ResultTabs.SelectedIndex = 0
        Me.ResultTabs.Size = New System.Drawing.Size(362, 123)
        Me.ResultTabs.TabIndex = 0
        '
        'ResultTab
        '
        Me.ResultTab.Controls.Add(Me.ResultGrid)
        Me.ResultTab.Location = New System.Drawing.Point(4, 22)
        Me.ResultTab.Name = "TabPage1"
        Me.ResultTab.Size = New System.Drawing.Size(354, 97)
        Me.ResultTab.TabIndex = 1
        Me.ResultTab.Text = "Relaciones"
        Me.ResultTab.UseVisualStyleBackColor = True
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
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ResultGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.ResultGrid.ColumnHeadersHeight = 33
        Me.ResultGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ResultGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultGrid.EnableHeadersVisualStyles = False
        Me.ResultGrid.Location = New System.Drawing.Point(0, 0)
        Me.ResultGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.ResultGrid.Name = "dgvListado"
        Me.ResultGrid.RowHeadersVisible = False
        Me.ResultGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResultGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.ResultGrid.RowTemplate.Height = 18
        Me.ResultGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ResultGrid.ShowCellToolTips = False
        Me.ResultGrid.ShowEditingIcon = False
        Me.ResultGrid.Size = New System.Drawing.Size(354, 97)
        Me.ResultGrid.TabIndex = 0
        Me.ResultGrid.Tag = "Listado"
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchBox.Location = New System.Drawing.Point(0, 95)
        Me.SearchBox.Name = "ocxBuscar1"
        Me.SearchBox.Size = New System.Drawing.Size(362, 35)
        Me.SearchBox.TabIndex = 22
        Me.SearchBox.TabStop = False
        '
        'TopCommands
        '
        Me.TopCommands.BackColor = System.Drawing.Color.White
        Me.TopCommands.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopCommands.Location = New System.Drawing.Point(0, 60)
        Me.TopCommands.MaximumSize = New System.Drawing.Size(0, 35)
        Me.TopCommands.MinimumSize = New System.Drawing.Size(0, 35)
        Me.TopCommands.Name = "ocxComandosFecha"
        Me.TopCommands.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.TopCommands.Size = New System.Drawing.Size(362, 35)
        Me.TopCommands.TabIndex = 20
        Me.TopCommands.TabStop = False
        '
        'BottomCommands
        '
        Me.BottomCommands.BackColor = System.Drawing.Color.White
        Me.BottomCommands.Dock = System.Windows.Forms.DockStyle.Top
        Me.BottomCommands.Location = New System.Drawing.Point(0, 25)
        Me.BottomCommands.MaximumSize = New System.Drawing.Size(0, 35)
        Me.BottomCommands.MinimumSize = New System.Drawing.Size(0, 35)
        Me.BottomCommands.Name = "ocxComandosBusqueda"
        Me.BottomCommands.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.BottomCommands.Size = New System.Drawing.Size(362, 35)
        Me.BottomCommands.TabIndex = 1
        Me.BottomCommands.TabStop = False
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "ToolStrip1"
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(362, 25)
        Me.ToolBar.TabIndex = 19
        '
        'frm_rEventoServicio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.CustomerPanel)
        Me.Controls.Add(Me.FilterPanel)
        Me.Controls.Add(Me.DatePanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.Name = "frm_rEventoServicio"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.BottomPanel, 0)
        Me.Controls.SetChildIndex(Me.DatePanel, 0)
        Me.Controls.SetChildIndex(Me.FilterPanel, 0)
        Me.Controls.SetChildIndex(Me.CustomerPanel, 0)
        Me.CustomerPanel.ResumeLayout(False)
        Me.CustomerPanel.PerformLayout()
        Me.CustomerBox.ResumeLayout(False)
        Me.CustomerBox.PerformLayout()
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.FilterPanel.ResumeLayout(False)
        Me.FilterBox.ResumeLayout(False)
        Me.FilterBox.PerformLayout()
        Me.FilterGroup.ResumeLayout(False)
        Me.FilterGroup.PerformLayout()
        Me.DatePanel.ResumeLayout(False)
        Me.DatePanel.PerformLayout()
        Me.BottomPanel.ResumeLayout(False)
        Me.BottomPanel.PerformLayout()
        Me.ResultTabs.ResumeLayout(False)
        Me.ResultTab.ResumeLayout(False)
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CustomerPanel As System.Windows.Forms.Panel
    Friend WithEvents CustomerBox As System.Windows.Forms.Panel
    Friend WithEvents CustomerCode As DrataLor.ocxCodigoCliente
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents OptionRadioOne As System.Windows.Forms.RadioButton
    Friend WithEvents OptionRadioTwo As System.Windows.Forms.RadioButton
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents FilterBox As System.Windows.Forms.Panel
    Friend WithEvents FilterGroup As System.Windows.Forms.Panel
    Friend WithEvents FilterRadioOne As System.Windows.Forms.RadioButton
    Friend WithEvents FilterRadioTwo As System.Windows.Forms.RadioButton
    Friend WithEvents FilterRadioThree As System.Windows.Forms.RadioButton
    Friend WithEvents FilterRadioFour As System.Windows.Forms.RadioButton
    Friend WithEvents FilterRadioFive As System.Windows.Forms.RadioButton
    Friend WithEvents FilterRadioSix As System.Windows.Forms.RadioButton
    Friend WithEvents FilterTitle As System.Windows.Forms.Label
    Friend WithEvents DatePanel As System.Windows.Forms.Panel
    Friend WithEvents DateSelector As DrataLor.ocxSeleccionFecha
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents ResultTabs As System.Windows.Forms.TabControl
    Friend WithEvents ResultTab As System.Windows.Forms.TabPage
    Friend WithEvents ResultGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SearchBox As DrataLor.ocxBuscar
    Friend WithEvents TopCommands As DrataLor.ocxComandos
    Friend WithEvents BottomCommands As DrataLor.ocxComandos
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
End Class
