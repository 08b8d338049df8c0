<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rTicketAtencion
    Inherits frmDatos

    'Form invalida a Dispose para limpiar la lista de componentes.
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
        Me.CustomerHostPanel = New System.Windows.Forms.Panel()
        Me.CustomerCodePanel = New System.Windows.Forms.Panel()
        Me.CustomerCodeControl = New DrataLor.ocxCodigoCliente()
        Me.CustomerOptionsPanel = New System.Windows.Forms.Panel()
        Me.CustomerOptionFirst = New System.Windows.Forms.RadioButton()
        Me.CustomerOptionSecond = New System.Windows.Forms.RadioButton()
        Me.ReportSidePanel = New System.Windows.Forms.Panel()
        Me.ReportContentPanel = New System.Windows.Forms.Panel()
        Me.PeriodOptionsPanel = New System.Windows.Forms.Panel()
        Me.PeriodOptionFour = New System.Windows.Forms.RadioButton()
        Me.PeriodOptionTwo = New System.Windows.Forms.RadioButton()
        Me.PeriodOptionThree = New System.Windows.Forms.RadioButton()
        Me.PeriodOptionOne = New System.Windows.Forms.RadioButton()
        Me.PeriodOptionFive = New System.Windows.Forms.RadioButton()
        Me.PeriodOptionSix = New System.Windows.Forms.RadioButton()
        Me.PeriodOptionSeven = New System.Windows.Forms.RadioButton()
        Me.PeriodHeaderLabel = New System.Windows.Forms.Label()
        Me.RangeOptionsPanel = New System.Windows.Forms.Panel()
        Me.RangeOptionThree = New System.Windows.Forms.RadioButton()
        Me.RangeOptionTwo = New System.Windows.Forms.RadioButton()
        Me.RangeOptionOne = New System.Windows.Forms.RadioButton()
        Me.RangeHeaderLabel = New System.Windows.Forms.Label()
        Me.CheckOptionsPanel = New System.Windows.Forms.Panel()
        Me.CheckOption = New System.Windows.Forms.CheckBox()
        Me.CheckOptionLabel = New System.Windows.Forms.Label()
        Me.DateSelectionPanel = New System.Windows.Forms.Panel()
        Me.DateSelectionControl = New DrataLor.ocxSeleccionFecha()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.DetailTabs = New System.Windows.Forms.TabControl()
        Me.DataTab = New System.Windows.Forms.TabPage()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.SearchControl = New DrataLor.ocxBuscar()
        Me.CommandsControl = New DrataLor.ocxComandos()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.CustomerHostPanel.SuspendLayout()
        Me.CustomerCodePanel.SuspendLayout()
        Me.CustomerOptionsPanel.SuspendLayout()
        Me.ReportSidePanel.SuspendLayout()
        Me.ReportContentPanel.SuspendLayout()
        Me.PeriodOptionsPanel.SuspendLayout()
        Me.RangeOptionsPanel.SuspendLayout()
        Me.CheckOptionsPanel.SuspendLayout()
        Me.DateSelectionPanel.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.DetailTabs.SuspendLayout()
        Me.DataTab.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CustomerHostPanel
        '
        Me.CustomerHostPanel.Controls.Add(Me.CustomerCodePanel)
        Me.CustomerHostPanel.Location = New System.Drawing.Point(448, 327)
        Me.CustomerHostPanel.Name = StringDecoder.GetString(-943585474)
        Me.CustomerHostPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.CustomerHostPanel.Size = New System.Drawing.Size(347, 82)
        Me.CustomerHostPanel.TabIndex = 33
        '
        'CustomerCodePanel
        '
        Me.CustomerCodePanel.AutoSize = True
        Me.CustomerCodePanel.BackColor = System.Drawing.Color.White
        Me.CustomerCodePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustomerCodePanel.Controls.Add(Me.CustomerCodeControl)
        Me.CustomerCodePanel.Controls.Add(Me.CustomerOptionsPanel)
        Me.CustomerCodePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerCodePanel.Location = New System.Drawing.Point(3, 3)
        Me.CustomerCodePanel.Name = StringDecoder.GetString(-943585455)
        Me.CustomerCodePanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.CustomerCodePanel.Size = New System.Drawing.Size(341, 76)
        Me.CustomerCodePanel.TabIndex = 3
        '
        'CustomerCodeControl
        '
        Me.CustomerCodeControl.AutoScroll = True
        Me.CustomerCodeControl.BackColor = System.Drawing.SystemColors.Window
        Me.CustomerCodeControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomerCodeControl.IndiceCliente = CType(0, Long)
        Me.CustomerCodeControl.IndiceDireccion = CType(0, Long)
        Me.CustomerCodeControl.Location = New System.Drawing.Point(5, 49)
        Me.CustomerCodeControl.MostrarDireccion = False
        Me.CustomerCodeControl.Name = StringDecoder.GetString(-943654538)
        Me.CustomerCodeControl.Size = New System.Drawing.Size(296, 20)
        Me.CustomerCodeControl.TabIndex = 1
        '
        'CustomerOptionsPanel
        '
        Me.CustomerOptionsPanel.AutoSize = True
        Me.CustomerOptionsPanel.Controls.Add(Me.CustomerOptionFirst)
        Me.CustomerOptionsPanel.Controls.Add(Me.CustomerOptionSecond)
        Me.CustomerOptionsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomerOptionsPanel.Location = New System.Drawing.Point(5, 5)
        Me.CustomerOptionsPanel.Name = StringDecoder.GetString(-943585416)
        Me.CustomerOptionsPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.CustomerOptionsPanel.Size = New System.Drawing.Size(329, 44)
        Me.CustomerOptionsPanel.TabIndex = 0
        Me.CustomerOptionsPanel.Tag = StringDecoder.GetString(-943585393)
        '
        'CustomerOptionFirst
        '
        Me.CustomerOptionFirst.AutoSize = True
        Me.CustomerOptionFirst.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomerOptionFirst.Location = New System.Drawing.Point(0, 17)
        Me.CustomerOptionFirst.Name = StringDecoder.GetString(-943585385)
        Me.CustomerOptionFirst.Size = New System.Drawing.Size(329, 17)
        Me.CustomerOptionFirst.TabIndex = 1
        Me.CustomerOptionFirst.TabStop = True
        Me.CustomerOptionFirst.Tag = StringDecoder.GetString(-943598407)
        Me.CustomerOptionFirst.Text = StringDecoder.GetString(-943585358)
        Me.CustomerOptionFirst.UseVisualStyleBackColor = True
        '
        'CustomerOptionSecond
        '
        Me.CustomerOptionSecond.AutoSize = True
        Me.CustomerOptionSecond.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomerOptionSecond.Location = New System.Drawing.Point(0, 0)
        Me.CustomerOptionSecond.Name = StringDecoder.GetString(-943585328)
        Me.CustomerOptionSecond.Size = New System.Drawing.Size(329, 17)
        Me.CustomerOptionSecond.TabIndex = 0
        Me.CustomerOptionSecond.TabStop = True
        Me.CustomerOptionSecond.Tag = StringDecoder.GetString(-943702969)
        Me.CustomerOptionSecond.Text = StringDecoder.GetString(-943598359)
        Me.CustomerOptionSecond.UseVisualStyleBackColor = True
        '
        'ReportSidePanel
        '
        Me.ReportSidePanel.Controls.Add(Me.ReportContentPanel)
        Me.ReportSidePanel.Location = New System.Drawing.Point(226, 8)
        Me.ReportSidePanel.Name = StringDecoder.GetString(-943598537)
        Me.ReportSidePanel.Padding = New System.Windows.Forms.Padding(3)
        Me.ReportSidePanel.Size = New System.Drawing.Size(260, 300)
        Me.ReportSidePanel.TabIndex = 32
        '
        'ReportContentPanel
        '
        Me.ReportContentPanel.AutoScroll = True
        Me.ReportContentPanel.BackColor = System.Drawing.Color.White
        Me.ReportContentPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ReportContentPanel.Controls.Add(Me.PeriodOptionsPanel)
        Me.ReportContentPanel.Controls.Add(Me.RangeOptionsPanel)
        Me.ReportContentPanel.Controls.Add(Me.CheckOptionsPanel)
        Me.ReportContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportContentPanel.Location = New System.Drawing.Point(3, 3)
        Me.ReportContentPanel.Name = StringDecoder.GetString(-943598497)
        Me.ReportContentPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.ReportContentPanel.Size = New System.Drawing.Size(254, 294)
        Me.ReportContentPanel.TabIndex = 3
        '
        'PeriodOptionsPanel
        '
        Me.PeriodOptionsPanel.AutoSize = True
        Me.PeriodOptionsPanel.Controls.Add(Me.PeriodOptionFour)
        Me.PeriodOptionsPanel.Controls.Add(Me.PeriodOptionTwo)
        Me.PeriodOptionsPanel.Controls.Add(Me.PeriodOptionThree)
        Me.PeriodOptionsPanel.Controls.Add(Me.PeriodOptionOne)
        Me.PeriodOptionsPanel.Controls.Add(Me.PeriodOptionFive)
        Me.PeriodOptionsPanel.Controls.Add(Me.PeriodOptionSix)
        Me.PeriodOptionsPanel.Controls.Add(Me.PeriodOptionSeven)
        Me.PeriodOptionsPanel.Controls.Add(Me.PeriodHeaderLabel)
        Me.PeriodOptionsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodOptionsPanel.Location = New System.Drawing.Point(5, 125)
        Me.PeriodOptionsPanel.Name = StringDecoder.GetString(-943585281)
        Me.PeriodOptionsPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PeriodOptionsPanel.Size = New System.Drawing.Size(242, 145)
        Me.PeriodOptionsPanel.TabIndex = 2
        Me.PeriodOptionsPanel.Tag = StringDecoder.GetString(-943585778)
        '
        'PeriodOptionFour
        '
        Me.PeriodOptionFour.AutoSize = True
        Me.PeriodOptionFour.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodOptionFour.Location = New System.Drawing.Point(0, 118)
        Me.PeriodOptionFour.Name = StringDecoder.GetString(-943585666)
        Me.PeriodOptionFour.Size = New System.Drawing.Size(242, 17)
        Me.PeriodOptionFour.TabIndex = 6
        Me.PeriodOptionFour.TabStop = True
        Me.PeriodOptionFour.Tag = StringDecoder.GetString(-943585661)
        Me.PeriodOptionFour.Text = StringDecoder.GetString(-943585571)
        Me.PeriodOptionFour.UseVisualStyleBackColor = True
        '
        'PeriodOptionTwo
        '
        Me.PeriodOptionTwo.AutoSize = True
        Me.PeriodOptionTwo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodOptionTwo.Location = New System.Drawing.Point(0, 101)
        Me.PeriodOptionTwo.Name = StringDecoder.GetString(-943585637)
        Me.PeriodOptionTwo.Size = New System.Drawing.Size(242, 17)
        Me.PeriodOptionTwo.TabIndex = 5
        Me.PeriodOptionTwo.TabStop = True
        Me.PeriodOptionTwo.Tag = StringDecoder.GetString(-943624215)
        Me.PeriodOptionTwo.Text = StringDecoder.GetString(-943635802)
        Me.PeriodOptionTwo.UseVisualStyleBackColor = True
        '
        'PeriodOptionThree
        '
        Me.PeriodOptionThree.AutoSize = True
        Me.PeriodOptionThree.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodOptionThree.Location = New System.Drawing.Point(0, 84)
        Me.PeriodOptionThree.Name = StringDecoder.GetString(-943585616)
        Me.PeriodOptionThree.Size = New System.Drawing.Size(242, 17)
        Me.PeriodOptionThree.TabIndex = 4
        Me.PeriodOptionThree.TabStop = True
        Me.PeriodOptionThree.Tag = StringDecoder.GetString(-943585595)
        Me.PeriodOptionThree.Text = StringDecoder.GetString(-943527845)
        Me.PeriodOptionThree.UseVisualStyleBackColor = True
        '
        'PeriodOptionOne
        '
        Me.PeriodOptionOne.AutoSize = True
        Me.PeriodOptionOne.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodOptionOne.Location = New System.Drawing.Point(0, 67)
        Me.PeriodOptionOne.Name = StringDecoder.GetString(-943585577)
        Me.PeriodOptionOne.Size = New System.Drawing.Size(242, 17)
        Me.PeriodOptionOne.TabIndex = 3
        Me.PeriodOptionOne.TabStop = True
        Me.PeriodOptionOne.Tag = StringDecoder.GetString(-943598475)
        Me.PeriodOptionOne.Text = StringDecoder.GetString(-943544657)
        Me.PeriodOptionOne.UseVisualStyleBackColor = True
        '
        'PeriodOptionFive
        '
        Me.PeriodOptionFive.AutoSize = True
        Me.PeriodOptionFive.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodOptionFive.Location = New System.Drawing.Point(0, 50)
        Me.PeriodOptionFive.Name = StringDecoder.GetString(-943585683)
        Me.PeriodOptionFive.Size = New System.Drawing.Size(242, 17)
        Me.PeriodOptionFive.TabIndex = 2
        Me.PeriodOptionFive.TabStop = True
        Me.PeriodOptionFive.Tag = StringDecoder.GetString(-943598433)
        Me.PeriodOptionFive.Text = StringDecoder.GetString(-943544803)
        Me.PeriodOptionFive.UseVisualStyleBackColor = True
        '
        'PeriodOptionSix
        '
        Me.PeriodOptionSix.AutoSize = True
        Me.PeriodOptionSix.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodOptionSix.Location = New System.Drawing.Point(0, 33)
        Me.PeriodOptionSix.Name = StringDecoder.GetString(-943585544)
        Me.PeriodOptionSix.Size = New System.Drawing.Size(242, 17)
        Me.PeriodOptionSix.TabIndex = 1
        Me.PeriodOptionSix.TabStop = True
        Me.PeriodOptionSix.Tag = StringDecoder.GetString(-943598407)
        Me.PeriodOptionSix.Text = StringDecoder.GetString(-943706139)
        Me.PeriodOptionSix.UseVisualStyleBackColor = True
        '
        'PeriodOptionSeven
        '
        Me.PeriodOptionSeven.AutoSize = True
        Me.PeriodOptionSeven.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodOptionSeven.Location = New System.Drawing.Point(0, 16)
        Me.PeriodOptionSeven.Name = StringDecoder.GetString(-943587056)
        Me.PeriodOptionSeven.Size = New System.Drawing.Size(242, 17)
        Me.PeriodOptionSeven.TabIndex = 0
        Me.PeriodOptionSeven.TabStop = True
        Me.PeriodOptionSeven.Tag = StringDecoder.GetString(-943702969)
        Me.PeriodOptionSeven.Text = StringDecoder.GetString(-943587035)
        Me.PeriodOptionSeven.UseVisualStyleBackColor = True
        '
        'PeriodHeaderLabel
        '
        Me.PeriodHeaderLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodHeaderLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PeriodHeaderLabel.Location = New System.Drawing.Point(0, 0)
        Me.PeriodHeaderLabel.Name = StringDecoder.GetString(-943676299)
        Me.PeriodHeaderLabel.Size = New System.Drawing.Size(242, 16)
        Me.PeriodHeaderLabel.TabIndex = 10
        Me.PeriodHeaderLabel.Text = StringDecoder.GetString(-943586999)
        '
        'RangeOptionsPanel
        '
        Me.RangeOptionsPanel.AutoSize = True
        Me.RangeOptionsPanel.Controls.Add(Me.RangeOptionThree)
        Me.RangeOptionsPanel.Controls.Add(Me.RangeOptionTwo)
        Me.RangeOptionsPanel.Controls.Add(Me.RangeOptionOne)
        Me.RangeOptionsPanel.Controls.Add(Me.RangeHeaderLabel)
        Me.RangeOptionsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RangeOptionsPanel.Location = New System.Drawing.Point(5, 48)
        Me.RangeOptionsPanel.Name = StringDecoder.GetString(-943572931)
        Me.RangeOptionsPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.RangeOptionsPanel.Size = New System.Drawing.Size(242, 77)
        Me.RangeOptionsPanel.TabIndex = 1
        Me.RangeOptionsPanel.Tag = StringDecoder.GetString(-943572923)
        '
        'RangeOptionThree
        '
        Me.RangeOptionThree.AutoSize = True
        Me.RangeOptionThree.Dock = System.Windows.Forms.DockStyle.Top
        Me.RangeOptionThree.Location = New System.Drawing.Point(0, 50)
        Me.RangeOptionThree.Name = StringDecoder.GetString(-943572888)
        Me.RangeOptionThree.Size = New System.Drawing.Size(242, 17)
        Me.RangeOptionThree.TabIndex = 2
        Me.RangeOptionThree.TabStop = True
        Me.RangeOptionThree.Tag = StringDecoder.GetString(-943598407)
        Me.RangeOptionThree.Text = StringDecoder.GetString(-943639126)
        Me.RangeOptionThree.UseVisualStyleBackColor = True
        '
        'RangeOptionTwo
        '
        Me.RangeOptionTwo.AutoSize = True
        Me.RangeOptionTwo.Dock = System.Windows.Forms.DockStyle.Top
        Me.RangeOptionTwo.Location = New System.Drawing.Point(0, 33)
        Me.RangeOptionTwo.Name = StringDecoder.GetString(-943545975)
        Me.RangeOptionTwo.Size = New System.Drawing.Size(242, 17)
        Me.RangeOptionTwo.TabIndex = 1
        Me.RangeOptionTwo.TabStop = True
        Me.RangeOptionTwo.Tag = StringDecoder.GetString(-943598433)
        Me.RangeOptionTwo.Text = StringDecoder.GetString(-943527837)
        Me.RangeOptionTwo.UseVisualStyleBackColor = True
        '
        'RangeOptionOne
        '
        Me.RangeOptionOne.AutoSize = True
        Me.RangeOptionOne.Dock = System.Windows.Forms.DockStyle.Top
        Me.RangeOptionOne.Location = New System.Drawing.Point(0, 16)
        Me.RangeOptionOne.Name = StringDecoder.GetString(-943572877)
        Me.RangeOptionOne.Size = New System.Drawing.Size(242, 17)
        Me.RangeOptionOne.TabIndex = 0
        Me.RangeOptionOne.TabStop = True
        Me.RangeOptionOne.Tag = StringDecoder.GetString(-943702969)
        Me.RangeOptionOne.Text = StringDecoder.GetString(-943546084)
        Me.RangeOptionOne.UseVisualStyleBackColor = True
        '
        'RangeHeaderLabel
        '
        Me.RangeHeaderLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RangeHeaderLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RangeHeaderLabel.Location = New System.Drawing.Point(0, 0)
        Me.RangeHeaderLabel.Name = StringDecoder.GetString(-943667754)
        Me.RangeHeaderLabel.Size = New System.Drawing.Size(242, 16)
        Me.RangeHeaderLabel.TabIndex = 10
        Me.RangeHeaderLabel.Text = StringDecoder.GetString(-943587298)
        '
        'CheckOptionsPanel
        '
        Me.CheckOptionsPanel.AutoSize = True
        Me.CheckOptionsPanel.Controls.Add(Me.CheckOption)
        Me.CheckOptionsPanel.Controls.Add(Me.CheckOptionLabel)
        Me.CheckOptionsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckOptionsPanel.Location = New System.Drawing.Point(5, 5)
        Me.CheckOptionsPanel.Name = StringDecoder.GetString(-943598491)
        Me.CheckOptionsPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.CheckOptionsPanel.Size = New System.Drawing.Size(242, 43)
        Me.CheckOptionsPanel.TabIndex = 0
        Me.CheckOptionsPanel.Tag = StringDecoder.GetString(-943587267)
        '
        'CheckOption
        '
        Me.CheckOption.AutoSize = True
        Me.CheckOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckOption.Location = New System.Drawing.Point(0, 16)
        Me.CheckOption.Name = StringDecoder.GetString(-943559509)
        Me.CheckOption.Size = New System.Drawing.Size(242, 17)
        Me.CheckOption.TabIndex = 0
        Me.CheckOption.Tag = StringDecoder.GetString(-943559491)
        Me.CheckOption.Text = StringDecoder.GetString(-943545900)
        Me.CheckOption.UseVisualStyleBackColor = True
        '
        'CheckOptionLabel
        '
        Me.CheckOptionLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckOptionLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOptionLabel.Location = New System.Drawing.Point(0, 0)
        Me.CheckOptionLabel.Name = StringDecoder.GetString(-943676248)
        Me.CheckOptionLabel.Size = New System.Drawing.Size(242, 16)
        Me.CheckOptionLabel.TabIndex = 10
        Me.CheckOptionLabel.Text = StringDecoder.GetString(-943598366)
        '
        'DateSelectionPanel
        '
        Me.DateSelectionPanel.Controls.Add(Me.DateSelectionControl)
        Me.DateSelectionPanel.Location = New System.Drawing.Point(528, 28)
        Me.DateSelectionPanel.Name = StringDecoder.GetString(-943587211)
        Me.DateSelectionPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.DateSelectionPanel.Size = New System.Drawing.Size(245, 243)
        Me.DateSelectionPanel.TabIndex = 31
        Me.DateSelectionPanel.Visible = False
        '
        'DateSelectionControl
        '
        Me.DateSelectionControl.AutoSize = True
        Me.DateSelectionControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateSelectionControl.FechaIni = New Date(2017, 12, 18, 15, 5, 40, 556)
        Me.DateSelectionControl.Location = New System.Drawing.Point(3, 3)
        Me.DateSelectionControl.Name = StringDecoder.GetString(-943587173)
        Me.DateSelectionControl.Size = New System.Drawing.Size(239, 237)
        Me.DateSelectionControl.TabIndex = 0
        Me.DateSelectionControl.TipoFecha = CType(0, Byte)
        '
        'DetailPanel
        '
        Me.DetailPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailPanel.Controls.Add(Me.DetailTabs)
        Me.DetailPanel.Controls.Add(Me.SearchControl)
        Me.DetailPanel.Controls.Add(Me.CommandsControl)
        Me.DetailPanel.Controls.Add(Me.MainToolStrip)
        Me.DetailPanel.Location = New System.Drawing.Point(4, 201)
        Me.DetailPanel.Name = StringDecoder.GetString(-943684543)
        Me.DetailPanel.Size = New System.Drawing.Size(364, 255)
        Me.DetailPanel.TabIndex = 30
        '
        'DetailTabs
        '
        Me.DetailTabs.Controls.Add(Me.DataTab)
        Me.DetailTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailTabs.Location = New System.Drawing.Point(0, 95)
        Me.DetailTabs.Name = StringDecoder.GetString(-943586072)
        Me.DetailTabs.SelectedIndex = 0
        Me.DetailTabs.Size = New System.Drawing.Size(362, 158)
        Me.DetailTabs.TabIndex = 0
        '
        'DataTab
        '
        Me.DataTab.Controls.Add(Me.DataGrid)
        Me.DataTab.Location = New System.Drawing.Point(4, 22)
        Me.DataTab.Name = StringDecoder.GetString(-943586056)
        Me.DataTab.Size = New System.Drawing.Size(354, 132)
        Me.DataTab.TabIndex = 1
        Me.DataTab.Text = StringDecoder.GetString(-943585536)
        Me.DataTab.UseVisualStyleBackColor = True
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
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.DataGrid.Name = StringDecoder.GetString(-943585506)
        Me.DataGrid.RowHeadersVisible = False
        Me.DataGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGrid.RowTemplate.Height = 18
        Me.DataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGrid.ShowCellToolTips = False
        Me.DataGrid.ShowEditingIcon = False
        Me.DataGrid.Size = New System.Drawing.Size(354, 132)
        Me.DataGrid.TabIndex = 0
        Me.DataGrid.Tag = StringDecoder.GetString(-943711661)
        '
        'SearchControl
        '
        Me.SearchControl.BackColor = System.Drawing.Color.White
        Me.SearchControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchControl.Location = New System.Drawing.Point(0, 60)
        Me.SearchControl.Name = StringDecoder.GetString(-943671880)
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
        Me.CommandsControl.Name = StringDecoder.GetString(-943585490)
        Me.CommandsControl.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.CommandsControl.Size = New System.Drawing.Size(362, 35)
        Me.CommandsControl.TabIndex = 1
        Me.CommandsControl.TabStop = False
        '
        'MainToolStrip
        '
        Me.MainToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.MainToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = StringDecoder.GetString(-943681590)
        Me.MainToolStrip.ShowItemToolTips = False
        Me.MainToolStrip.Size = New System.Drawing.Size(362, 25)
        Me.MainToolStrip.TabIndex = 19
        '
        'frm_rTicketAtencion
        '
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.CustomerHostPanel)
        Me.Controls.Add(Me.ReportSidePanel)
        Me.Controls.Add(Me.DateSelectionPanel)
        Me.Controls.Add(Me.DetailPanel)
        Me.Name = StringDecoder.GetString(-943527803)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.DetailPanel, 0)
        Me.Controls.SetChildIndex(Me.DateSelectionPanel, 0)
        Me.Controls.SetChildIndex(Me.ReportSidePanel, 0)
        Me.Controls.SetChildIndex(Me.CustomerHostPanel, 0)
        Me.CustomerHostPanel.ResumeLayout(False)
        Me.CustomerHostPanel.PerformLayout()
        Me.CustomerCodePanel.ResumeLayout(False)
        Me.CustomerCodePanel.PerformLayout()
        Me.CustomerOptionsPanel.ResumeLayout(False)
        Me.CustomerOptionsPanel.PerformLayout()
        Me.ReportSidePanel.ResumeLayout(False)
        Me.ReportContentPanel.ResumeLayout(False)
        Me.ReportContentPanel.PerformLayout()
        Me.PeriodOptionsPanel.ResumeLayout(False)
        Me.PeriodOptionsPanel.PerformLayout()
        Me.RangeOptionsPanel.ResumeLayout(False)
        Me.RangeOptionsPanel.PerformLayout()
        Me.CheckOptionsPanel.ResumeLayout(False)
        Me.CheckOptionsPanel.PerformLayout()
        Me.DateSelectionPanel.ResumeLayout(False)
        Me.DateSelectionPanel.PerformLayout()
        Me.DetailPanel.ResumeLayout(False)
        Me.DetailPanel.PerformLayout()
        Me.DetailTabs.ResumeLayout(False)
        Me.DataTab.ResumeLayout(False)
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CustomerHostPanel As System.Windows.Forms.Panel
    Friend WithEvents CustomerCodePanel As System.Windows.Forms.Panel
    Friend WithEvents CustomerCodeControl As DrataLor.ocxCodigoCliente
    Friend WithEvents CustomerOptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents CustomerOptionFirst As System.Windows.Forms.RadioButton
    Friend WithEvents CustomerOptionSecond As System.Windows.Forms.RadioButton
    Friend WithEvents ReportSidePanel As System.Windows.Forms.Panel
    Friend WithEvents ReportContentPanel As System.Windows.Forms.Panel
    Friend WithEvents PeriodOptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents PeriodOptionOne As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodOptionTwo As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodOptionThree As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodOptionFour As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodOptionFive As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodOptionSix As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodOptionSeven As System.Windows.Forms.RadioButton
    Friend WithEvents PeriodHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents RangeOptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents RangeOptionOne As System.Windows.Forms.RadioButton
    Friend WithEvents RangeOptionTwo As System.Windows.Forms.RadioButton
    Friend WithEvents RangeOptionThree As System.Windows.Forms.RadioButton
    Friend WithEvents RangeHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents DateSelectionPanel As System.Windows.Forms.Panel
    Friend WithEvents DateSelectionControl As DrataLor.ocxSeleccionFecha
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailTabs As System.Windows.Forms.TabControl
    Friend WithEvents DataTab As System.Windows.Forms.TabPage
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SearchControl As DrataLor.ocxBuscar
    Friend WithEvents CommandsControl As DrataLor.ocxComandos
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents CheckOptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents CheckOption As System.Windows.Forms.CheckBox
    Friend WithEvents CheckOptionLabel As System.Windows.Forms.Label

End Class
