<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rMovimientos
    Inherits Fenleza.frmDatos

    'Form overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.TabMain = New System.Windows.Forms.TabControl()
        Me.TabGrid = New System.Windows.Forms.TabPage()
        Me.GridMovements = New System.Windows.Forms.DataGridView()
        Me.SearchBox = New DrataLor.ocxBuscar()
        Me.CommandsSecondary = New DrataLor.ocxComandos()
        Me.CommandsPrimary = New DrataLor.ocxComandos()
        Me.ToolStripMain = New System.Windows.Forms.ToolStrip()
        Me.PanelDates = New System.Windows.Forms.Panel()
        Me.DateRangeSelector = New DrataLor.ocxSeleccionFecha()
        Me.PanelSidebar = New System.Windows.Forms.Panel()
        Me.PanelFilterGroup = New System.Windows.Forms.Panel()
        Me.PanelOptionGroup = New System.Windows.Forms.Panel()
        Me.RadioOption10 = New System.Windows.Forms.RadioButton()
        Me.RadioOption9 = New System.Windows.Forms.RadioButton()
        Me.RadioOption11 = New System.Windows.Forms.RadioButton()
        Me.RadioOption8 = New System.Windows.Forms.RadioButton()
        Me.RadioOption7 = New System.Windows.Forms.RadioButton()
        Me.RadioOption6 = New System.Windows.Forms.RadioButton()
        Me.RadioOption5 = New System.Windows.Forms.RadioButton()
        Me.RadioOption1 = New System.Windows.Forms.RadioButton()
        Me.RadioOption2 = New System.Windows.Forms.RadioButton()
        Me.RadioOption3 = New System.Windows.Forms.RadioButton()
        Me.RadioOption4 = New System.Windows.Forms.RadioButton()
        Me.LabelHeader = New System.Windows.Forms.Label()
        Me.PanelCheckGroup = New System.Windows.Forms.Panel()
        Me.CheckOption = New System.Windows.Forms.CheckBox()
        Me.LabelSectionTitle = New System.Windows.Forms.Label()
        Me.PanelMain.SuspendLayout()
        Me.TabMain.SuspendLayout()
        Me.TabGrid.SuspendLayout()
        CType(Me.GridMovements, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDates.SuspendLayout()
        Me.PanelSidebar.SuspendLayout()
        Me.PanelFilterGroup.SuspendLayout()
        Me.PanelOptionGroup.SuspendLayout()
        Me.PanelCheckGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.TabMain)
        Me.PanelMain.Controls.Add(Me.SearchBox)
        Me.PanelMain.Controls.Add(Me.CommandsSecondary)
        Me.PanelMain.Controls.Add(Me.CommandsPrimary)
        Me.PanelMain.Controls.Add(Me.ToolStripMain)
        Me.PanelMain.Location = New System.Drawing.Point(74, 99)
        Me.PanelMain.Name = "pnlLista"
        Me.PanelMain.Size = New System.Drawing.Size(344, 189)
        Me.PanelMain.TabIndex = 27
        '
        'TabMain
        '
        Me.TabMain.Controls.Add(Me.TabGrid)
        Me.TabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabMain.Location = New System.Drawing.Point(0, 130)
        Me.TabMain.Name = "tcGrupos"
        Me.TabMain.SelectedIndex = 0
        Me.TabMain.Size = New System.Drawing.Size(344, 59)
        Me.TabMain.TabIndex = 21
        '
        'TabGrid
        '
        Me.TabGrid.Controls.Add(Me.GridMovements)
        Me.TabGrid.Location = New System.Drawing.Point(4, 22)
        Me.TabGrid.Name = "TabPage1"
        Me.TabGrid.Size = New System.Drawing.Size(336, 33)
        Me.TabGrid.TabIndex = 1
        Me.TabGrid.Text = "Contenidos"
        Me.TabGrid.UseVisualStyleBackColor = True
        '
        'GridMovements
        '
        Me.GridMovements.AllowUserToAddRows = False
        Me.GridMovements.AllowUserToDeleteRows = False
        Me.GridMovements.AllowUserToResizeRows = False
        Me.GridMovements.BackgroundColor = System.Drawing.Color.White
        Me.GridMovements.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridMovements.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.GridMovements.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridMovements.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridMovements.ColumnHeadersHeight = 33
        Me.GridMovements.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridMovements.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridMovements.EnableHeadersVisualStyles = False
        Me.GridMovements.Location = New System.Drawing.Point(0, 0)
        Me.GridMovements.Margin = New System.Windows.Forms.Padding(10)
        Me.GridMovements.Name = "dgvgrupo"
        Me.GridMovements.RowHeadersVisible = False
        Me.GridMovements.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridMovements.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GridMovements.RowTemplate.Height = 18
        Me.GridMovements.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridMovements.ShowCellToolTips = False
        Me.GridMovements.ShowEditingIcon = False
        Me.GridMovements.Size = New System.Drawing.Size(336, 33)
        Me.GridMovements.TabIndex = 0
        Me.GridMovements.Tag = ""
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchBox.Location = New System.Drawing.Point(0, 95)
        Me.SearchBox.Name = "fpgListado"
        Me.SearchBox.Size = New System.Drawing.Size(344, 35)
        Me.SearchBox.TabIndex = 22
        Me.SearchBox.TabStop = False
        '
        'CommandsSecondary
        '
        Me.CommandsSecondary.AutoSize = True
        Me.CommandsSecondary.BackColor = System.Drawing.Color.White
        Me.CommandsSecondary.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandsSecondary.Location = New System.Drawing.Point(0, 60)
        Me.CommandsSecondary.MaximumSize = New System.Drawing.Size(0, 35)
        Me.CommandsSecondary.MinimumSize = New System.Drawing.Size(0, 35)
        Me.CommandsSecondary.Name = "ocxComandosLista"
        Me.CommandsSecondary.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.CommandsSecondary.Size = New System.Drawing.Size(344, 35)
        Me.CommandsSecondary.TabIndex = 23
        Me.CommandsSecondary.TabStop = False
        '
        'CommandsPrimary
        '
        Me.CommandsPrimary.AutoSize = True
        Me.CommandsPrimary.BackColor = System.Drawing.Color.White
        Me.CommandsPrimary.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandsPrimary.Location = New System.Drawing.Point(0, 25)
        Me.CommandsPrimary.MaximumSize = New System.Drawing.Size(0, 35)
        Me.CommandsPrimary.MinimumSize = New System.Drawing.Size(0, 35)
        Me.CommandsPrimary.Name = "ocxComandos2"
        Me.CommandsPrimary.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.CommandsPrimary.Size = New System.Drawing.Size(344, 35)
        Me.CommandsPrimary.TabIndex = 1
        Me.CommandsPrimary.TabStop = False
        '
        'ToolStripMain
        '
        Me.ToolStripMain.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMain.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripMain.Name = "tlsDescripcionTitulo"
        Me.ToolStripMain.ShowItemToolTips = False
        Me.ToolStripMain.Size = New System.Drawing.Size(344, 25)
        Me.ToolStripMain.TabIndex = 20
        '
        'PanelDates
        '
        Me.PanelDates.Controls.Add(Me.DateRangeSelector)
        Me.PanelDates.Location = New System.Drawing.Point(485, 73)
        Me.PanelDates.Name = "pnl3"
        Me.PanelDates.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelDates.Size = New System.Drawing.Size(245, 243)
        Me.PanelDates.TabIndex = 30
        '
        'DateRangeSelector
        '
        Me.DateRangeSelector.AutoSize = True
        Me.DateRangeSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateRangeSelector.FechaIni = New Date(2013, 1, 18, 17, 26, 15, 242)
        Me.DateRangeSelector.Location = New System.Drawing.Point(3, 3)
        Me.DateRangeSelector.Name = "ocxSeleccionFecha1"
        Me.DateRangeSelector.Size = New System.Drawing.Size(239, 237)
        Me.DateRangeSelector.TabIndex = 0
        Me.DateRangeSelector.TipoFecha = CType(0, Byte)
        '
        'PanelSidebar
        '
        Me.PanelSidebar.Controls.Add(Me.PanelFilterGroup)
        Me.PanelSidebar.Location = New System.Drawing.Point(582, 34)
        Me.PanelSidebar.Name = "pnl1"
        Me.PanelSidebar.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelSidebar.Size = New System.Drawing.Size(260, 300)
        Me.PanelSidebar.TabIndex = 31
        '
        'PanelFilterGroup
        '
        Me.PanelFilterGroup.BackColor = System.Drawing.Color.White
        Me.PanelFilterGroup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelFilterGroup.Controls.Add(Me.PanelOptionGroup)
        Me.PanelFilterGroup.Controls.Add(Me.PanelCheckGroup)
        Me.PanelFilterGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFilterGroup.Location = New System.Drawing.Point(3, 3)
        Me.PanelFilterGroup.Name = "pnl2"
        Me.PanelFilterGroup.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFilterGroup.Size = New System.Drawing.Size(254, 294)
        Me.PanelFilterGroup.TabIndex = 3
        '
        'PanelOptionGroup
        '
        Me.PanelOptionGroup.AutoSize = True
        Me.PanelOptionGroup.Controls.Add(Me.RadioOption10)
        Me.PanelOptionGroup.Controls.Add(Me.RadioOption9)
        Me.PanelOptionGroup.Controls.Add(Me.RadioOption11)
        Me.PanelOptionGroup.Controls.Add(Me.RadioOption8)
        Me.PanelOptionGroup.Controls.Add(Me.RadioOption7)
        Me.PanelOptionGroup.Controls.Add(Me.RadioOption6)
        Me.PanelOptionGroup.Controls.Add(Me.RadioOption5)
        Me.PanelOptionGroup.Controls.Add(Me.RadioOption1)
        Me.PanelOptionGroup.Controls.Add(Me.RadioOption2)
        Me.PanelOptionGroup.Controls.Add(Me.RadioOption3)
        Me.PanelOptionGroup.Controls.Add(Me.RadioOption4)
        Me.PanelOptionGroup.Controls.Add(Me.LabelHeader)
        Me.PanelOptionGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOptionGroup.Location = New System.Drawing.Point(5, 48)
        Me.PanelOptionGroup.Name = "pnl2_1"
        Me.PanelOptionGroup.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelOptionGroup.Size = New System.Drawing.Size(242, 213)
        Me.PanelOptionGroup.TabIndex = 0
        Me.PanelOptionGroup.Tag = "1"
        '
        'RadioOption10
        '
        Me.RadioOption10.AutoSize = True
        Me.RadioOption10.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOption10.Location = New System.Drawing.Point(0, 186)
        Me.RadioOption10.Name = "optNDetallado"
        Me.RadioOption10.Size = New System.Drawing.Size(242, 17)
        Me.RadioOption10.TabIndex = 9
        Me.RadioOption10.TabStop = True
        Me.RadioOption10.Tag = "5"
        Me.RadioOption10.Text = "Nivel 36"
        Me.RadioOption10.UseVisualStyleBackColor = True
        '
        'RadioOption9
        '
        Me.RadioOption9.AutoSize = True
        Me.RadioOption9.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOption9.Location = New System.Drawing.Point(0, 169)
        Me.RadioOption9.Name = "optSubTipoObjeto"
        Me.RadioOption9.Size = New System.Drawing.Size(242, 17)
        Me.RadioOption9.TabIndex = 10
        Me.RadioOption9.TabStop = True
        Me.RadioOption9.Tag = "6"
        Me.RadioOption9.Text = "Nivel 34"
        Me.RadioOption9.UseVisualStyleBackColor = True
        '
        'RadioOption11
        '
        Me.RadioOption11.AutoSize = True
        Me.RadioOption11.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOption11.Location = New System.Drawing.Point(0, 152)
        Me.RadioOption11.Name = "optTipoObjeto"
        Me.RadioOption11.Size = New System.Drawing.Size(242, 17)
        Me.RadioOption11.TabIndex = 8
        Me.RadioOption11.TabStop = True
        Me.RadioOption11.Tag = "9"
        Me.RadioOption11.Text = "Tipo Objeto"
        Me.RadioOption11.UseVisualStyleBackColor = True
        '
        'RadioOption8
        '
        Me.RadioOption8.AutoSize = True
        Me.RadioOption8.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOption8.Location = New System.Drawing.Point(0, 135)
        Me.RadioOption8.Name = "ocxNodesMenu"
        Me.RadioOption8.Size = New System.Drawing.Size(242, 17)
        Me.RadioOption8.TabIndex = 7
        Me.RadioOption8.TabStop = True
        Me.RadioOption8.Tag = "99"
        Me.RadioOption8.Text = "Menú"
        Me.RadioOption8.UseVisualStyleBackColor = True
        '
        'RadioOption7
        '
        Me.RadioOption7.AutoSize = True
        Me.RadioOption7.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOption7.Location = New System.Drawing.Point(0, 118)
        Me.RadioOption7.Name = "optNNegocio"
        Me.RadioOption7.Size = New System.Drawing.Size(242, 17)
        Me.RadioOption7.TabIndex = 6
        Me.RadioOption7.TabStop = True
        Me.RadioOption7.Tag = "8"
        Me.RadioOption7.Text = "Nivel de Negocio"
        Me.RadioOption7.UseVisualStyleBackColor = True
        '
        'RadioOption6
        '
        Me.RadioOption6.AutoSize = True
        Me.RadioOption6.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOption6.Location = New System.Drawing.Point(0, 101)
        Me.RadioOption6.Name = "OptTipoMovimiento"
        Me.RadioOption6.Size = New System.Drawing.Size(242, 17)
        Me.RadioOption6.TabIndex = 5
        Me.RadioOption6.TabStop = True
        Me.RadioOption6.Tag = "2"
        Me.RadioOption6.Text = "Movimiento"
        Me.RadioOption6.UseVisualStyleBackColor = True
        '
        'RadioOption5
        '
        Me.RadioOption5.AutoSize = True
        Me.RadioOption5.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOption5.Location = New System.Drawing.Point(0, 84)
        Me.RadioOption5.Name = "optMenuFichas"
        Me.RadioOption5.Size = New System.Drawing.Size(242, 17)
        Me.RadioOption5.TabIndex = 4
        Me.RadioOption5.TabStop = True
        Me.RadioOption5.Tag = "-1"
        Me.RadioOption5.Text = "Menu Contenidos"
        Me.RadioOption5.UseVisualStyleBackColor = True
        '
        'RadioOption1
        '
        Me.RadioOption1.AutoSize = True
        Me.RadioOption1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOption1.Location = New System.Drawing.Point(0, 67)
        Me.RadioOption1.Name = "optContenido"
        Me.RadioOption1.Size = New System.Drawing.Size(242, 17)
        Me.RadioOption1.TabIndex = 3
        Me.RadioOption1.TabStop = True
        Me.RadioOption1.Tag = "41"
        Me.RadioOption1.Text = "Contenido"
        Me.RadioOption1.UseVisualStyleBackColor = True
        '
        'RadioOption2
        '
        Me.RadioOption2.AutoSize = True
        Me.RadioOption2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOption2.Location = New System.Drawing.Point(0, 50)
        Me.RadioOption2.Name = "optLote"
        Me.RadioOption2.Size = New System.Drawing.Size(242, 17)
        Me.RadioOption2.TabIndex = 2
        Me.RadioOption2.TabStop = True
        Me.RadioOption2.Tag = "42"
        Me.RadioOption2.Text = "Nivel 20 (Número de Lote)"
        Me.RadioOption2.UseVisualStyleBackColor = True
        '
        'RadioOption3
        '
        Me.RadioOption3.AutoSize = True
        Me.RadioOption3.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOption3.Location = New System.Drawing.Point(0, 33)
        Me.RadioOption3.Name = "optPorAnio"
        Me.RadioOption3.Size = New System.Drawing.Size(242, 17)
        Me.RadioOption3.TabIndex = 1
        Me.RadioOption3.TabStop = True
        Me.RadioOption3.Tag = "66"
        Me.RadioOption3.Text = "Año"
        Me.RadioOption3.UseVisualStyleBackColor = True
        '
        'RadioOption4
        '
        Me.RadioOption4.AutoSize = True
        Me.RadioOption4.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOption4.Location = New System.Drawing.Point(0, 16)
        Me.RadioOption4.Name = "optNodo"
        Me.RadioOption4.Size = New System.Drawing.Size(242, 17)
        Me.RadioOption4.TabIndex = 0
        Me.RadioOption4.TabStop = True
        Me.RadioOption4.Tag = "7"
        Me.RadioOption4.Text = "Nodo"
        Me.RadioOption4.UseVisualStyleBackColor = True
        '
        'LabelHeader
        '
        Me.LabelHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHeader.Location = New System.Drawing.Point(0, 0)
        Me.LabelHeader.Name = "lblTipoParaDescripcion"
        Me.LabelHeader.Size = New System.Drawing.Size(242, 16)
        Me.LabelHeader.TabIndex = 10
        Me.LabelHeader.Text = "Tipo Detalle"
        '
        'PanelCheckGroup
        '
        Me.PanelCheckGroup.AutoSize = True
        Me.PanelCheckGroup.Controls.Add(Me.CheckOption)
        Me.PanelCheckGroup.Controls.Add(Me.LabelSectionTitle)
        Me.PanelCheckGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCheckGroup.Location = New System.Drawing.Point(5, 5)
        Me.PanelCheckGroup.Name = "pnl2_2"
        Me.PanelCheckGroup.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelCheckGroup.Size = New System.Drawing.Size(242, 43)
        Me.PanelCheckGroup.TabIndex = 3
        Me.PanelCheckGroup.Tag = "2"
        '
        'CheckOption
        '
        Me.CheckOption.AutoSize = True
        Me.CheckOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckOption.Location = New System.Drawing.Point(0, 16)
        Me.CheckOption.Name = "chkDesglosarSubtotalPorProducto"
        Me.CheckOption.Size = New System.Drawing.Size(242, 17)
        Me.CheckOption.TabIndex = 13
        Me.CheckOption.Tag = "cfg003"
        Me.CheckOption.Text = "Desglosar subtotal por producto"
        Me.CheckOption.UseVisualStyleBackColor = True
        '
        'LabelSectionTitle
        '
        Me.LabelSectionTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelSectionTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSectionTitle.Location = New System.Drawing.Point(0, 0)
        Me.LabelSectionTitle.Name = "lblTipoDescripcion"
        Me.LabelSectionTitle.Size = New System.Drawing.Size(242, 16)
        Me.LabelSectionTitle.TabIndex = 10
        Me.LabelSectionTitle.Text = "Ordenar por Peso (Largo, Ancho y Peso)"
        '
        'frm_rMovimientos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.PanelSidebar)
        Me.Controls.Add(Me.PanelDates)
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "frm_rMovimientos"
        Me.Controls.SetChildIndex(Me.PanelMain, 0)
        Me.Controls.SetChildIndex(Me.PanelDates, 0)
        Me.Controls.SetChildIndex(Me.PanelSidebar, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.TabMain.ResumeLayout(False)
        Me.TabGrid.ResumeLayout(False)
        CType(Me.GridMovements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDates.ResumeLayout(False)
        Me.PanelDates.PerformLayout()
        Me.PanelSidebar.ResumeLayout(False)
        Me.PanelFilterGroup.ResumeLayout(False)
        Me.PanelFilterGroup.PerformLayout()
        Me.PanelOptionGroup.ResumeLayout(False)
        Me.PanelOptionGroup.PerformLayout()
        Me.PanelCheckGroup.ResumeLayout(False)
        Me.PanelCheckGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents TabMain As System.Windows.Forms.TabControl
    Friend WithEvents TabGrid As System.Windows.Forms.TabPage
    Friend WithEvents GridMovements As System.Windows.Forms.DataGridView
    Friend WithEvents SearchBox As DrataLor.ocxBuscar
    Friend WithEvents CommandsPrimary As DrataLor.ocxComandos
    Friend WithEvents ToolStripMain As System.Windows.Forms.ToolStrip
    Friend WithEvents PanelDates As System.Windows.Forms.Panel
    Friend WithEvents DateRangeSelector As DrataLor.ocxSeleccionFecha
    Friend WithEvents PanelSidebar As System.Windows.Forms.Panel
    Friend WithEvents PanelFilterGroup As System.Windows.Forms.Panel
    Friend WithEvents PanelOptionGroup As System.Windows.Forms.Panel
    Friend WithEvents RadioOption1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOption2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOption3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOption4 As System.Windows.Forms.RadioButton
    Friend WithEvents LabelHeader As System.Windows.Forms.Label
    Friend WithEvents RadioOption5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOption6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOption7 As System.Windows.Forms.RadioButton
    Friend WithEvents CommandsSecondary As DrataLor.ocxComandos
    Friend WithEvents RadioOption8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOption9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOption10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOption11 As System.Windows.Forms.RadioButton
    Friend WithEvents PanelCheckGroup As System.Windows.Forms.Panel
    Friend WithEvents CheckOption As System.Windows.Forms.CheckBox
    Friend WithEvents LabelSectionTitle As System.Windows.Forms.Label
End Class
