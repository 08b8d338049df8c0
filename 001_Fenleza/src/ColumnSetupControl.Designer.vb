Partial Public NotInheritable Class ColumnSetupControl
    Inherits System.Windows.Forms.UserControl

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle83 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle84 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle85 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ResultsGrid = New System.Windows.Forms.DataGridView
        Me.TextColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ToolBar = New System.Windows.Forms.ToolStrip
        Me.Timer1 = New System.Windows.Forms.Timer(Me._components)
        Me.TopPanel = New System.Windows.Forms.Panel
        Me.MiddlePanel = New System.Windows.Forms.Panel
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.SubtitleLabel = New System.Windows.Forms.Label
        Me.BottomPanel = New System.Windows.Forms.Panel
        Me.FirstLabel = New System.Windows.Forms.Label
        Me.SecondLabel = New System.Windows.Forms.Label
        Me.ThirdLabel = New System.Windows.Forms.Label
        Me.FourthLabel = New System.Windows.Forms.Label
        Me.FifthLabel = New System.Windows.Forms.Label
        Me.SixthLabel = New System.Windows.Forms.Label
        Me.SearchPanel = New System.Windows.Forms.Panel
        Me.DateSelector = New DrataLor.ocxSeleccionFecha
        Me.FilterPanel = New System.Windows.Forms.Panel
        Me.OptionsPanel = New System.Windows.Forms.Panel
        Me.StatusPanel = New System.Windows.Forms.Panel
        Me.NinthRadio = New System.Windows.Forms.RadioButton
        Me.EighthRadio = New System.Windows.Forms.RadioButton
        Me.FourthRadio = New System.Windows.Forms.RadioButton
        Me.FifthRadio = New System.Windows.Forms.RadioButton
        Me.SixthRadio = New System.Windows.Forms.RadioButton
        Me.SeventhRadio = New System.Windows.Forms.RadioButton
        Me.FirstRadio = New System.Windows.Forms.RadioButton
        Me.SecondRadio = New System.Windows.Forms.RadioButton
        Me.ThirdRadio = New System.Windows.Forms.RadioButton
        Me.RadioLabel = New System.Windows.Forms.Label
        Me.RadioPanel = New System.Windows.Forms.Panel
        Me.SearchBox = New DrataLor.ocxBuscar
        Me.CommandBar = New DrataLor.ocxComandos
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopPanel.SuspendLayout()
        Me.MiddlePanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.SearchPanel.SuspendLayout()
        Me.FilterPanel.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.StatusPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ResultsGrid
        '
        Me.ResultsGrid.AllowUserToAddRows = False
        Me.ResultsGrid.AllowUserToDeleteRows = False
        Me.ResultsGrid.AllowUserToResizeRows = False
        Me.ResultsGrid.BackgroundColor = System.Drawing.Color.White
        Me.ResultsGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ResultsGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.ResultsGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle83.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle83.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle83.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle83.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle83.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle83.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle83.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ResultsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle83
        Me.ResultsGrid.ColumnHeadersHeight = 33
        Me.ResultsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ResultsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TextColumn})
        Me.ResultsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsGrid.EnableHeadersVisualStyles = False
        Me.ResultsGrid.Location = New System.Drawing.Point(0, 100)
        Me.ResultsGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.ResultsGrid.Name = StringDecoder.GetString(-943671930)
        Me.ResultsGrid.RowHeadersVisible = False
        Me.ResultsGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle84.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResultsGrid.RowsDefaultCellStyle = DataGridViewCellStyle84
        Me.ResultsGrid.RowTemplate.Height = 18
        Me.ResultsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ResultsGrid.ShowCellToolTips = False
        Me.ResultsGrid.ShowEditingIcon = False
        Me.ResultsGrid.Size = New System.Drawing.Size(728, 352)
        Me.ResultsGrid.StandardTab = True
        Me.ResultsGrid.TabIndex = 0
        '
        'TextColumn
        '
        DataGridViewCellStyle85.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.TextColumn.DefaultCellStyle = DataGridViewCellStyle85
        Me.TextColumn.HeaderText = StringDecoder.GetString(-943666596)
        Me.TextColumn.Name = StringDecoder.GetString(-943713624)
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = StringDecoder.GetString(-943475303)
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(728, 25)
        Me.ToolBar.TabIndex = 10
        '
        'TopPanel
        '
        Me.TopPanel.AutoSize = True
        Me.TopPanel.Controls.Add(Me.MiddlePanel)
        Me.TopPanel.Controls.Add(Me.BottomPanel)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TopPanel.Location = New System.Drawing.Point(0, 453)
        Me.TopPanel.Name = StringDecoder.GetString(-943684949)
        Me.TopPanel.Size = New System.Drawing.Size(728, 50)
        Me.TopPanel.TabIndex = 13
        '
        'MiddlePanel
        '
        Me.MiddlePanel.Controls.Add(Me.TitleLabel)
        Me.MiddlePanel.Controls.Add(Me.SubtitleLabel)
        Me.MiddlePanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MiddlePanel.Location = New System.Drawing.Point(0, 0)
        Me.MiddlePanel.Name = StringDecoder.GetString(-943482871)
        Me.MiddlePanel.Size = New System.Drawing.Size(728, 25)
        Me.MiddlePanel.TabIndex = 13
        '
        'TitleLabel
        '
        Me.TitleLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.TitleLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(122, 0)
        Me.TitleLabel.Name = StringDecoder.GetString(-943482853)
        Me.TitleLabel.Size = New System.Drawing.Size(90, 25)
        Me.TitleLabel.TabIndex = 7
        Me.TitleLabel.Text = StringDecoder.GetString(-943711661)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.SubtitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.SubtitleLabel.Name = StringDecoder.GetString(-943667754)
        Me.SubtitleLabel.Size = New System.Drawing.Size(122, 25)
        Me.SubtitleLabel.TabIndex = 4
        Me.SubtitleLabel.Text = StringDecoder.GetString(-943485304)
        Me.SubtitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.FirstLabel)
        Me.BottomPanel.Controls.Add(Me.SecondLabel)
        Me.BottomPanel.Controls.Add(Me.ThirdLabel)
        Me.BottomPanel.Controls.Add(Me.FourthLabel)
        Me.BottomPanel.Controls.Add(Me.FifthLabel)
        Me.BottomPanel.Controls.Add(Me.SixthLabel)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 25)
        Me.BottomPanel.Name = StringDecoder.GetString(-943487505)
        Me.BottomPanel.Size = New System.Drawing.Size(728, 25)
        Me.BottomPanel.TabIndex = 14
        Me.BottomPanel.Visible = False
        '
        'FirstLabel
        '
        Me.FirstLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.FirstLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstLabel.Location = New System.Drawing.Point(546, 0)
        Me.FirstLabel.Name = StringDecoder.GetString(-943487587)
        Me.FirstLabel.Size = New System.Drawing.Size(90, 25)
        Me.FirstLabel.TabIndex = 13
        Me.FirstLabel.Text = StringDecoder.GetString(-943704599)
        Me.FirstLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SecondLabel
        '
        Me.SecondLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.SecondLabel.Location = New System.Drawing.Point(424, 0)
        Me.SecondLabel.Name = StringDecoder.GetString(-943676204)
        Me.SecondLabel.Size = New System.Drawing.Size(122, 25)
        Me.SecondLabel.TabIndex = 12
        Me.SecondLabel.Text = StringDecoder.GetString(-943487583)
        Me.SecondLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ThirdLabel
        '
        Me.ThirdLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.ThirdLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThirdLabel.Location = New System.Drawing.Point(334, 0)
        Me.ThirdLabel.Name = StringDecoder.GetString(-943480424)
        Me.ThirdLabel.Size = New System.Drawing.Size(90, 25)
        Me.ThirdLabel.TabIndex = 11
        Me.ThirdLabel.Text = StringDecoder.GetString(-943704599)
        Me.ThirdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FourthLabel
        '
        Me.FourthLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.FourthLabel.Location = New System.Drawing.Point(212, 0)
        Me.FourthLabel.Name = StringDecoder.GetString(-943676248)
        Me.FourthLabel.Size = New System.Drawing.Size(122, 25)
        Me.FourthLabel.TabIndex = 10
        Me.FourthLabel.Text = StringDecoder.GetString(-943480401)
        Me.FourthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FifthLabel
        '
        Me.FifthLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.FifthLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FifthLabel.Location = New System.Drawing.Point(122, 0)
        Me.FifthLabel.Name = StringDecoder.GetString(-943480400)
        Me.FifthLabel.Size = New System.Drawing.Size(90, 25)
        Me.FifthLabel.TabIndex = 9
        Me.FifthLabel.Text = StringDecoder.GetString(-943704599)
        Me.FifthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SixthLabel
        '
        Me.SixthLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.SixthLabel.Location = New System.Drawing.Point(0, 0)
        Me.SixthLabel.Name = StringDecoder.GetString(-943676299)
        Me.SixthLabel.Size = New System.Drawing.Size(122, 25)
        Me.SixthLabel.TabIndex = 8
        Me.SixthLabel.Text = StringDecoder.GetString(-943480377)
        Me.SixthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SearchPanel
        '
        Me.SearchPanel.Controls.Add(Me.DateSelector)
        Me.SearchPanel.Location = New System.Drawing.Point(151, 124)
        Me.SearchPanel.Name = StringDecoder.GetString(-943587211)
        Me.SearchPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.SearchPanel.Size = New System.Drawing.Size(245, 243)
        Me.SearchPanel.TabIndex = 22
        Me.SearchPanel.Visible = False
        '
        'DateSelector
        '
        Me.DateSelector.AutoSize = True
        Me.DateSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateSelector.FechaIni = New Date(2012, 11, 28, 20, 45, 2, 494)
        Me.DateSelector.Location = New System.Drawing.Point(3, 3)
        Me.DateSelector.Name = StringDecoder.GetString(-943587173)
        Me.DateSelector.Size = New System.Drawing.Size(239, 237)
        Me.DateSelector.TabIndex = 0
        Me.DateSelector.TipoFecha = CType(0, Byte)
        '
        'FilterPanel
        '
        Me.FilterPanel.Controls.Add(Me.OptionsPanel)
        Me.FilterPanel.Location = New System.Drawing.Point(428, 115)
        Me.FilterPanel.Name = StringDecoder.GetString(-943598537)
        Me.FilterPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.FilterPanel.Size = New System.Drawing.Size(260, 300)
        Me.FilterPanel.TabIndex = 38
        '
        'OptionsPanel
        '
        Me.OptionsPanel.AutoScroll = True
        Me.OptionsPanel.BackColor = System.Drawing.Color.White
        Me.OptionsPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OptionsPanel.Controls.Add(Me.StatusPanel)
        Me.OptionsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptionsPanel.Location = New System.Drawing.Point(3, 3)
        Me.OptionsPanel.Name = StringDecoder.GetString(-943598497)
        Me.OptionsPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.OptionsPanel.Size = New System.Drawing.Size(254, 294)
        Me.OptionsPanel.TabIndex = 3
        '
        'StatusPanel
        '
        Me.StatusPanel.AutoSize = True
        Me.StatusPanel.Controls.Add(Me.NinthRadio)
        Me.StatusPanel.Controls.Add(Me.EighthRadio)
        Me.StatusPanel.Controls.Add(Me.FourthRadio)
        Me.StatusPanel.Controls.Add(Me.FifthRadio)
        Me.StatusPanel.Controls.Add(Me.SixthRadio)
        Me.StatusPanel.Controls.Add(Me.SeventhRadio)
        Me.StatusPanel.Controls.Add(Me.FirstRadio)
        Me.StatusPanel.Controls.Add(Me.SecondRadio)
        Me.StatusPanel.Controls.Add(Me.ThirdRadio)
        Me.StatusPanel.Controls.Add(Me.RadioLabel)
        Me.StatusPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusPanel.Location = New System.Drawing.Point(5, 5)
        Me.StatusPanel.Name = StringDecoder.GetString(-943598491)
        Me.StatusPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.StatusPanel.Size = New System.Drawing.Size(242, 179)
        Me.StatusPanel.TabIndex = 0
        '
        'NinthRadio
        '
        Me.NinthRadio.AutoSize = True
        Me.NinthRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.NinthRadio.Location = New System.Drawing.Point(0, 152)
        Me.NinthRadio.Name = StringDecoder.GetString(-943618608)
        Me.NinthRadio.Size = New System.Drawing.Size(242, 17)
        Me.NinthRadio.TabIndex = 11
        Me.NinthRadio.TabStop = True
        Me.NinthRadio.Tag = StringDecoder.GetString(-943585718)
        Me.NinthRadio.Text = StringDecoder.GetString(-943547618)
        Me.NinthRadio.UseVisualStyleBackColor = True
        Me.NinthRadio.Visible = False
        '
        'EighthRadio
        '
        Me.EighthRadio.AutoSize = True
        Me.EighthRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.EighthRadio.Location = New System.Drawing.Point(0, 135)
        Me.EighthRadio.Name = StringDecoder.GetString(-943618712)
        Me.EighthRadio.Size = New System.Drawing.Size(242, 17)
        Me.EighthRadio.TabIndex = 7
        Me.EighthRadio.TabStop = True
        Me.EighthRadio.Tag = StringDecoder.GetString(-943585759)
        Me.EighthRadio.Text = StringDecoder.GetString(-943520232)
        Me.EighthRadio.UseVisualStyleBackColor = True
        Me.EighthRadio.Visible = False
        '
        'FourthRadio
        '
        Me.FourthRadio.AutoSize = True
        Me.FourthRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.FourthRadio.Location = New System.Drawing.Point(0, 118)
        Me.FourthRadio.Name = StringDecoder.GetString(-943613103)
        Me.FourthRadio.Size = New System.Drawing.Size(242, 17)
        Me.FourthRadio.TabIndex = 6
        Me.FourthRadio.TabStop = True
        Me.FourthRadio.Tag = StringDecoder.GetString(-943585661)
        Me.FourthRadio.Text = StringDecoder.GetString(-943480344)
        Me.FourthRadio.UseVisualStyleBackColor = True
        Me.FourthRadio.Visible = False
        '
        'FifthRadio
        '
        Me.FifthRadio.AutoSize = True
        Me.FifthRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.FifthRadio.Location = New System.Drawing.Point(0, 101)
        Me.FifthRadio.Name = StringDecoder.GetString(-943613509)
        Me.FifthRadio.Size = New System.Drawing.Size(242, 17)
        Me.FifthRadio.TabIndex = 5
        Me.FifthRadio.TabStop = True
        Me.FifthRadio.Tag = StringDecoder.GetString(-943624215)
        Me.FifthRadio.Text = StringDecoder.GetString(-943480324)
        Me.FifthRadio.UseVisualStyleBackColor = True
        Me.FifthRadio.Visible = False
        '
        'SixthRadio
        '
        Me.SixthRadio.AutoSize = True
        Me.SixthRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.SixthRadio.Location = New System.Drawing.Point(0, 84)
        Me.SixthRadio.Name = StringDecoder.GetString(-943612985)
        Me.SixthRadio.Size = New System.Drawing.Size(242, 17)
        Me.SixthRadio.TabIndex = 4
        Me.SixthRadio.TabStop = True
        Me.SixthRadio.Tag = StringDecoder.GetString(-943585595)
        Me.SixthRadio.Text = StringDecoder.GetString(-943480817)
        Me.SixthRadio.UseVisualStyleBackColor = True
        Me.SixthRadio.Visible = False
        '
        'SeventhRadio
        '
        Me.SeventhRadio.AutoSize = True
        Me.SeventhRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.SeventhRadio.Location = New System.Drawing.Point(0, 67)
        Me.SeventhRadio.Name = StringDecoder.GetString(-943613411)
        Me.SeventhRadio.Size = New System.Drawing.Size(242, 17)
        Me.SeventhRadio.TabIndex = 3
        Me.SeventhRadio.TabStop = True
        Me.SeventhRadio.Tag = StringDecoder.GetString(-943598475)
        Me.SeventhRadio.Text = StringDecoder.GetString(-943480789)
        Me.SeventhRadio.UseVisualStyleBackColor = True
        Me.SeventhRadio.Visible = False
        '
        'FirstRadio
        '
        Me.FirstRadio.AutoSize = True
        Me.FirstRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.FirstRadio.Location = New System.Drawing.Point(0, 50)
        Me.FirstRadio.Name = StringDecoder.GetString(-943612274)
        Me.FirstRadio.Size = New System.Drawing.Size(242, 17)
        Me.FirstRadio.TabIndex = 2
        Me.FirstRadio.TabStop = True
        Me.FirstRadio.Tag = StringDecoder.GetString(-943598433)
        Me.FirstRadio.Text = StringDecoder.GetString(-943480776)
        Me.FirstRadio.UseVisualStyleBackColor = True
        Me.FirstRadio.Visible = False
        '
        'SecondRadio
        '
        Me.SecondRadio.AutoSize = True
        Me.SecondRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.SecondRadio.Location = New System.Drawing.Point(0, 33)
        Me.SecondRadio.Name = StringDecoder.GetString(-943613619)
        Me.SecondRadio.Size = New System.Drawing.Size(242, 17)
        Me.SecondRadio.TabIndex = 1
        Me.SecondRadio.TabStop = True
        Me.SecondRadio.Tag = StringDecoder.GetString(-943598407)
        Me.SecondRadio.Text = StringDecoder.GetString(-943480760)
        Me.SecondRadio.UseVisualStyleBackColor = True
        Me.SecondRadio.Visible = False
        '
        'ThirdRadio
        '
        Me.ThirdRadio.AutoSize = True
        Me.ThirdRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.ThirdRadio.Location = New System.Drawing.Point(0, 16)
        Me.ThirdRadio.Name = StringDecoder.GetString(-943613656)
        Me.ThirdRadio.Size = New System.Drawing.Size(242, 17)
        Me.ThirdRadio.TabIndex = 0
        Me.ThirdRadio.TabStop = True
        Me.ThirdRadio.Tag = StringDecoder.GetString(-943702969)
        Me.ThirdRadio.Text = StringDecoder.GetString(-943598359)
        Me.ThirdRadio.UseVisualStyleBackColor = True
        '
        'RadioLabel
        '
        Me.RadioLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioLabel.Location = New System.Drawing.Point(0, 0)
        Me.RadioLabel.Name = StringDecoder.GetString(-943675610)
        Me.RadioLabel.Size = New System.Drawing.Size(242, 16)
        Me.RadioLabel.TabIndex = 10
        Me.RadioLabel.Text = StringDecoder.GetString(-943598366)
        '
        'RadioPanel
        '
        Me.RadioPanel.BackColor = System.Drawing.Color.Black
        Me.RadioPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RadioPanel.Location = New System.Drawing.Point(0, 452)
        Me.RadioPanel.Name = StringDecoder.GetString(-943714138)
        Me.RadioPanel.Size = New System.Drawing.Size(728, 1)
        Me.RadioPanel.TabIndex = 39
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchBox.Location = New System.Drawing.Point(0, 60)
        Me.SearchBox.Name = StringDecoder.GetString(-943671880)
        Me.SearchBox.Size = New System.Drawing.Size(728, 40)
        Me.SearchBox.TabIndex = 1
        '
        'CommandBar
        '
        Me.CommandBar.BackColor = System.Drawing.Color.White
        Me.CommandBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.CommandBar.Location = New System.Drawing.Point(0, 25)
        Me.CommandBar.MaximumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.MinimumSize = New System.Drawing.Size(0, 35)
        Me.CommandBar.Name = StringDecoder.GetString(-943597793)
        Me.CommandBar.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.CommandBar.Size = New System.Drawing.Size(728, 35)
        Me.CommandBar.TabIndex = 2
        Me.CommandBar.TabStop = False
        '
        'ColumnSetupControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.SearchPanel)
        Me.Controls.Add(Me.FilterPanel)
        Me.Controls.Add(Me.ResultsGrid)
        Me.Controls.Add(Me.RadioPanel)
        Me.Controls.Add(Me.SearchBox)
        Me.Controls.Add(Me.CommandBar)
        Me.Controls.Add(Me.TopPanel)
        Me.Controls.Add(Me.ToolBar)
        Me.DoubleBuffered = True
        Me.Name = StringDecoder.GetString(-943480744)
        Me.Size = New System.Drawing.Size(728, 503)
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopPanel.ResumeLayout(False)
        Me.MiddlePanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.SearchPanel.ResumeLayout(False)
        Me.SearchPanel.PerformLayout()
        Me.FilterPanel.ResumeLayout(False)
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.StatusPanel.ResumeLayout(False)
        Me.StatusPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
