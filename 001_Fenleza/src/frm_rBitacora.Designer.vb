<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rBitacora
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.PanelSidebar = New System.Windows.Forms.Panel
        Me.PanelSidebarBody = New System.Windows.Forms.Panel
        Me.PanelFormatGroup = New System.Windows.Forms.Panel
        Me.RadioOptionTop = New System.Windows.Forms.RadioButton
        Me.RadioOptionFourth = New System.Windows.Forms.RadioButton
        Me.RadioOptionThird = New System.Windows.Forms.RadioButton
        Me.RadioOptionSecond = New System.Windows.Forms.RadioButton
        Me.RadioOptionFirst = New System.Windows.Forms.RadioButton
        Me.RadioOptionZero = New System.Windows.Forms.RadioButton
        Me.LabelTitle = New System.Windows.Forms.Label
        Me.PanelContent = New System.Windows.Forms.Panel
        Me.TabsMain = New System.Windows.Forms.TabControl
        Me.TabListing = New System.Windows.Forms.TabPage
        Me.GridRecords = New System.Windows.Forms.DataGridView
        Me.SearchBox = New DrataLor.ocxBuscar
        Me.CommandBar = New DrataLor.ocxComandos
        Me.ToolStripMain = New System.Windows.Forms.ToolStrip
        Me.PanelDateFilter = New System.Windows.Forms.Panel
        Me.DateRangePicker = New DrataLor.ocxSeleccionFecha
        Me.TimerLocation = New System.Windows.Forms.Timer(Me.components)
        Me.PanelSidebar.SuspendLayout()
        Me.PanelSidebarBody.SuspendLayout()
        Me.PanelFormatGroup.SuspendLayout()
        Me.PanelContent.SuspendLayout()
        Me.TabsMain.SuspendLayout()
        Me.TabListing.SuspendLayout()
        CType(Me.GridRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDateFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelSidebar
        '
        Me.PanelSidebar.Controls.Add(Me.PanelSidebarBody)
        Me.PanelSidebar.Location = New System.Drawing.Point(430, 56)
        Me.PanelSidebar.Name = "pnlConfiguracion"
        Me.PanelSidebar.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelSidebar.Size = New System.Drawing.Size(260, 300)
        Me.PanelSidebar.TabIndex = 46
        '
        'PanelSidebarBody
        '
        Me.PanelSidebarBody.BackColor = System.Drawing.Color.White
        Me.PanelSidebarBody.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSidebarBody.Controls.Add(Me.PanelFormatGroup)
        Me.PanelSidebarBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSidebarBody.Location = New System.Drawing.Point(3, 3)
        Me.PanelSidebarBody.Name = "pnlBon"
        Me.PanelSidebarBody.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelSidebarBody.Size = New System.Drawing.Size(254, 294)
        Me.PanelSidebarBody.TabIndex = 3
        '
        'PanelFormatGroup
        '
        Me.PanelFormatGroup.AutoSize = True
        Me.PanelFormatGroup.Controls.Add(Me.RadioOptionTop)
        Me.PanelFormatGroup.Controls.Add(Me.RadioOptionFourth)
        Me.PanelFormatGroup.Controls.Add(Me.RadioOptionThird)
        Me.PanelFormatGroup.Controls.Add(Me.RadioOptionSecond)
        Me.PanelFormatGroup.Controls.Add(Me.RadioOptionFirst)
        Me.PanelFormatGroup.Controls.Add(Me.RadioOptionZero)
        Me.PanelFormatGroup.Controls.Add(Me.LabelTitle)
        Me.PanelFormatGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFormatGroup.Location = New System.Drawing.Point(5, 5)
        Me.PanelFormatGroup.Name = "pnlOpciones"
        Me.PanelFormatGroup.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelFormatGroup.Size = New System.Drawing.Size(242, 128)
        Me.PanelFormatGroup.TabIndex = 0
        Me.PanelFormatGroup.Tag = "MostrarTipo"
        '
        'RadioOptionTop
        '
        Me.RadioOptionTop.AutoSize = True
        Me.RadioOptionTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOptionTop.Location = New System.Drawing.Point(0, 101)
        Me.RadioOptionTop.Name = "rdbResumen"
        Me.RadioOptionTop.Size = New System.Drawing.Size(242, 17)
        Me.RadioOptionTop.TabIndex = 11
        Me.RadioOptionTop.TabStop = True
        Me.RadioOptionTop.Tag = "4005"
        Me.RadioOptionTop.Text = "Mostrar solamente el resumen"
        Me.RadioOptionTop.UseVisualStyleBackColor = True
        '
        'RadioOptionFourth
        '
        Me.RadioOptionFourth.AutoSize = True
        Me.RadioOptionFourth.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOptionFourth.Location = New System.Drawing.Point(0, 84)
        Me.RadioOptionFourth.Name = "rbdUsuarios"
        Me.RadioOptionFourth.Size = New System.Drawing.Size(242, 17)
        Me.RadioOptionFourth.TabIndex = 4
        Me.RadioOptionFourth.TabStop = True
        Me.RadioOptionFourth.Tag = "4990"
        Me.RadioOptionFourth.Text = "4010"
        Me.RadioOptionFourth.UseVisualStyleBackColor = True
        '
        'RadioOptionThird
        '
        Me.RadioOptionThird.AutoSize = True
        Me.RadioOptionThird.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOptionThird.Location = New System.Drawing.Point(0, 67)
        Me.RadioOptionThird.Name = "rdbAgrupar"
        Me.RadioOptionThird.Size = New System.Drawing.Size(242, 17)
        Me.RadioOptionThird.TabIndex = 3
        Me.RadioOptionThird.TabStop = True
        Me.RadioOptionThird.Tag = "4995"
        Me.RadioOptionThird.Text = "Separar objetos por grupos"
        Me.RadioOptionThird.UseVisualStyleBackColor = True
        '
        'RadioOptionSecond
        '
        Me.RadioOptionSecond.AutoSize = True
        Me.RadioOptionSecond.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOptionSecond.Location = New System.Drawing.Point(0, 50)
        Me.RadioOptionSecond.Name = "rbdOrden"
        Me.RadioOptionSecond.Size = New System.Drawing.Size(242, 17)
        Me.RadioOptionSecond.TabIndex = 2
        Me.RadioOptionSecond.TabStop = True
        Me.RadioOptionSecond.Tag = "4050"
        Me.RadioOptionSecond.Text = "txt_Objeto"
        Me.RadioOptionSecond.UseVisualStyleBackColor = True
        '
        'RadioOptionFirst
        '
        Me.RadioOptionFirst.AutoSize = True
        Me.RadioOptionFirst.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOptionFirst.Location = New System.Drawing.Point(0, 33)
        Me.RadioOptionFirst.Name = "rdbMetodoOrdenar"
        Me.RadioOptionFirst.Size = New System.Drawing.Size(242, 17)
        Me.RadioOptionFirst.TabIndex = 1
        Me.RadioOptionFirst.TabStop = True
        Me.RadioOptionFirst.Tag = "5991"
        Me.RadioOptionFirst.Text = "MensajeBitácora_FechaHora"
        Me.RadioOptionFirst.UseVisualStyleBackColor = True
        '
        'RadioOptionZero
        '
        Me.RadioOptionZero.AutoSize = True
        Me.RadioOptionZero.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioOptionZero.Location = New System.Drawing.Point(0, 16)
        Me.RadioOptionZero.Name = "rbdBitacora"
        Me.RadioOptionZero.Size = New System.Drawing.Size(242, 17)
        Me.RadioOptionZero.TabIndex = 0
        Me.RadioOptionZero.TabStop = True
        Me.RadioOptionZero.Tag = "4525"
        Me.RadioOptionZero.Text = "Mostrar bitácora completa"
        Me.RadioOptionZero.UseVisualStyleBackColor = True
        '
        'LabelTitle
        '
        Me.LabelTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitle.Location = New System.Drawing.Point(0, 0)
        Me.LabelTitle.Name = "lblPanelGrupo"
        Me.LabelTitle.Size = New System.Drawing.Size(242, 16)
        Me.LabelTitle.TabIndex = 10
        Me.LabelTitle.Text = "Seleccione una de las siguientes opciones."
        '
        'PanelContent
        '
        Me.PanelContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelContent.Controls.Add(Me.TabsMain)
        Me.PanelContent.Controls.Add(Me.SearchBox)
        Me.PanelContent.Controls.Add(Me.CommandBar)
        Me.PanelContent.Controls.Add(Me.ToolStripMain)
        Me.PanelContent.Location = New System.Drawing.Point(60, 107)
        Me.PanelContent.Name = "pnlResultado"
        Me.PanelContent.Size = New System.Drawing.Size(364, 255)
        Me.PanelContent.TabIndex = 44
        '
        'TabsMain
        '
        Me.TabsMain.Controls.Add(Me.TabListing)
        Me.TabsMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabsMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabsMain.Location = New System.Drawing.Point(0, 97)
        Me.TabsMain.Name = "tbpResultado"
        Me.TabsMain.SelectedIndex = 0
        Me.TabsMain.Size = New System.Drawing.Size(362, 156)
        Me.TabsMain.TabIndex = 20
        '
        'TabListing
        '
        Me.TabListing.Controls.Add(Me.GridRecords)
        Me.TabListing.Location = New System.Drawing.Point(4, 22)
        Me.TabListing.Name = "tbpVista"
        Me.TabListing.Size = New System.Drawing.Size(354, 130)
        Me.TabListing.TabIndex = 1
        Me.TabListing.Text = "Vista"
        Me.TabListing.UseVisualStyleBackColor = True
        '
        'GridRecords
        '
        Me.GridRecords.AllowUserToAddRows = False
        Me.GridRecords.AllowUserToDeleteRows = False
        Me.GridRecords.AllowUserToResizeRows = False
        Me.GridRecords.BackgroundColor = System.Drawing.Color.White
        Me.GridRecords.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridRecords.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.GridRecords.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridRecords.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridRecords.ColumnHeadersHeight = 33
        Me.GridRecords.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridRecords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridRecords.EnableHeadersVisualStyles = False
        Me.GridRecords.Location = New System.Drawing.Point(0, 0)
        Me.GridRecords.Margin = New System.Windows.Forms.Padding(10)
        Me.GridRecords.Name = "dgvResultado"
        Me.GridRecords.RowHeadersVisible = False
        Me.GridRecords.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridRecords.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GridRecords.RowTemplate.Height = 18
        Me.GridRecords.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridRecords.ShowCellToolTips = False
        Me.GridRecords.ShowEditingIcon = False
        Me.GridRecords.Size = New System.Drawing.Size(354, 130)
        Me.GridRecords.TabIndex = 0
        Me.GridRecords.Tag = "4060"
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchBox.Location = New System.Drawing.Point(0, 60)
        Me.SearchBox.Name = "ocxBuscar1"
        Me.SearchBox.Size = New System.Drawing.Size(362, 37)
        Me.SearchBox.TabIndex = 21
        Me.SearchBox.TabStop = False
        '
        'CommandBar
        '
        Me.CommandBar.BackColor = System.Drawing.Color.White
        Me.CommandBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandBar.Location = New System.Drawing.Point(0, 25)
        Me.CommandBar.MaximumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.MinimumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.Name = "ocxComandos1"
        Me.CommandBar.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.CommandBar.Size = New System.Drawing.Size(362, 35)
        Me.CommandBar.TabIndex = 1
        Me.CommandBar.TabStop = False
        '
        'ToolStripMain
        '
        Me.ToolStripMain.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMain.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripMain.Name = "TSTituloLista"
        Me.ToolStripMain.ShowItemToolTips = False
        Me.ToolStripMain.Size = New System.Drawing.Size(362, 25)
        Me.ToolStripMain.TabIndex = 19
        '
        'PanelDateFilter
        '
        Me.PanelDateFilter.Controls.Add(Me.DateRangePicker)
        Me.PanelDateFilter.Location = New System.Drawing.Point(696, 34)
        Me.PanelDateFilter.Name = "pnlFecha"
        Me.PanelDateFilter.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelDateFilter.Size = New System.Drawing.Size(245, 243)
        Me.PanelDateFilter.TabIndex = 45
        Me.PanelDateFilter.Visible = False
        '
        'DateRangePicker
        '
        Me.DateRangePicker.AutoSize = True
        Me.DateRangePicker.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateRangePicker.FechaIni = New Date(2016, 7, 4, 10, 16, 24, 822)
        Me.DateRangePicker.Location = New System.Drawing.Point(3, 3)
        Me.DateRangePicker.Name = "ocxFechas"
        Me.DateRangePicker.Size = New System.Drawing.Size(239, 237)
        Me.DateRangePicker.TabIndex = 0
        Me.DateRangePicker.TipoFecha = CType(0, Byte)
        '
        'TimerLocation
        '
        Me.TimerLocation.Interval = 800
        '
        'frm_rBitacora
        '
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.PanelSidebar)
        Me.Controls.Add(Me.PanelContent)
        Me.Controls.Add(Me.PanelDateFilter)
        Me.Name = "frm_rBitacora"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.PanelDateFilter, 0)
        Me.Controls.SetChildIndex(Me.PanelContent, 0)
        Me.Controls.SetChildIndex(Me.PanelSidebar, 0)
        Me.PanelSidebar.ResumeLayout(False)
        Me.PanelSidebarBody.ResumeLayout(False)
        Me.PanelSidebarBody.PerformLayout()
        Me.PanelFormatGroup.ResumeLayout(False)
        Me.PanelFormatGroup.PerformLayout()
        Me.PanelContent.ResumeLayout(False)
        Me.PanelContent.PerformLayout()
        Me.TabsMain.ResumeLayout(False)
        Me.TabListing.ResumeLayout(False)
        CType(Me.GridRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDateFilter.ResumeLayout(False)
        Me.PanelDateFilter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelSidebar As System.Windows.Forms.Panel
    Friend WithEvents PanelSidebarBody As System.Windows.Forms.Panel
    Friend WithEvents PanelFormatGroup As System.Windows.Forms.Panel
    Friend WithEvents RadioOptionFourth As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOptionThird As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOptionSecond As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOptionFirst As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOptionZero As System.Windows.Forms.RadioButton
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents PanelContent As System.Windows.Forms.Panel
    Friend WithEvents TabsMain As System.Windows.Forms.TabControl
    Friend WithEvents TabListing As System.Windows.Forms.TabPage
    Friend WithEvents GridRecords As System.Windows.Forms.DataGridView
    Friend WithEvents SearchBox As DrataLor.ocxBuscar
    Friend WithEvents CommandBar As DrataLor.ocxComandos
    Friend WithEvents ToolStripMain As System.Windows.Forms.ToolStrip
    Friend WithEvents PanelDateFilter As System.Windows.Forms.Panel
    Friend WithEvents DateRangePicker As DrataLor.ocxSeleccionFecha
    Friend WithEvents RadioOptionTop As System.Windows.Forms.RadioButton
    Friend WithEvents TimerLocation As System.Windows.Forms.Timer
End Class
