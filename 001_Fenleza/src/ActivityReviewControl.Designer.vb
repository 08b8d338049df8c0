Partial NotInheritable Class ActivityReviewControl
    Inherits System.Windows.Forms.UserControl

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainToolbar = New System.Windows.Forms.ToolStrip
        Me.HeaderPanel = New System.Windows.Forms.Panel
        Me.SummaryPanel = New System.Windows.Forms.Panel
        Me.TitlePanel = New System.Windows.Forms.Panel
        Me.TitleTextBox = New System.Windows.Forms.TextBox
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.DateLabel = New System.Windows.Forms.Label
        Me.DocumentationPanel = New System.Windows.Forms.Panel
        Me.DocumentationControl = New DrataLor.ocxDocumentacion
        Me.DescriptionPanel = New System.Windows.Forms.Panel
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.TypeLabel = New System.Windows.Forms.Label
        Me.StepPanel = New System.Windows.Forms.Panel
        Me.StepEditor = New ActivityDetailControl
        Me.CodeLabel = New System.Windows.Forms.Label
        Me.DetailsPanel = New System.Windows.Forms.Panel
        Me.LeftPanel = New System.Windows.Forms.Panel
        Me.RightPanel = New System.Windows.Forms.Panel
        Me.NotePanel = New System.Windows.Forms.Panel
        Me.NoteTextBox = New System.Windows.Forms.TextBox
        Me.NoteLabel = New System.Windows.Forms.Label
        Me.OwnerLabel = New System.Windows.Forms.Label
        Me.ActionToolbar = New System.Windows.Forms.ToolStrip
        Me.AmountLabel = New System.Windows.Forms.Label
        Me.FooterPanel = New System.Windows.Forms.Panel
        Me.SidePanel = New System.Windows.Forms.Panel
        Me.ToolPanel = New System.Windows.Forms.Panel
        Me.FilterPanel = New System.Windows.Forms.Panel
        Me.HistoryList = New ButtonListPanel
        Me.FooterToolbar = New System.Windows.Forms.ToolStrip
        Me.CountLabel = New System.Windows.Forms.Label
        Me.ListPanel = New System.Windows.Forms.Panel
        Me.TaskList = New ButtonListPanel
        Me.HeaderPanel.SuspendLayout()
        Me.SummaryPanel.SuspendLayout()
        Me.TitlePanel.SuspendLayout()
        Me.DocumentationPanel.SuspendLayout()
        Me.DescriptionPanel.SuspendLayout()
        Me.StepPanel.SuspendLayout()
        Me.DetailsPanel.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.NotePanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        Me.FilterPanel.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainToolbar
        '
        Me.MainToolbar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.MainToolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolbar.Location = New System.Drawing.Point(0, 21)
        Me.MainToolbar.Name = "tlstBarraIconos"
        Me.MainToolbar.ShowItemToolTips = False
        Me.MainToolbar.Size = New System.Drawing.Size(129, 25)
        Me.MainToolbar.TabIndex = 21
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.HeaderPanel.BackColor = System.Drawing.SystemColors.Window
        Me.HeaderPanel.Controls.Add(Me.SummaryPanel)
        Me.HeaderPanel.Controls.Add(Me.StatusLabel)
        Me.HeaderPanel.Controls.Add(Me.MainToolbar)
        Me.HeaderPanel.Controls.Add(Me.DateLabel)
        Me.HeaderPanel.Location = New System.Drawing.Point(5, 13)
        Me.HeaderPanel.Name = "Panel1"
        Me.HeaderPanel.Size = New System.Drawing.Size(129, 66)
        Me.HeaderPanel.TabIndex = 22
        '
        'SummaryPanel
        '
        Me.SummaryPanel.AutoScroll = True
        Me.SummaryPanel.Controls.Add(Me.TitlePanel)
        Me.SummaryPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SummaryPanel.Location = New System.Drawing.Point(0, 67)
        Me.SummaryPanel.Name = "Panel2"
        Me.SummaryPanel.Size = New System.Drawing.Size(129, 0)
        Me.SummaryPanel.TabIndex = 10001
        '
        'TitlePanel
        '
        Me.TitlePanel.Controls.Add(Me.TitleTextBox)
        Me.TitlePanel.Controls.Add(Me.TitleLabel)
        Me.TitlePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TitlePanel.Location = New System.Drawing.Point(0, 0)
        Me.TitlePanel.Name = "Panel4"
        Me.TitlePanel.Padding = New System.Windows.Forms.Padding(5)
        Me.TitlePanel.Size = New System.Drawing.Size(129, 92)
        Me.TitlePanel.TabIndex = 10000
        '
        'TitleTextBox
        '
        Me.TitleTextBox.AcceptsReturn = True
        Me.TitleTextBox.BackColor = System.Drawing.Color.White
        Me.TitleTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TitleTextBox.Location = New System.Drawing.Point(5, 18)
        Me.TitleTextBox.MaxLength = 500
        Me.TitleTextBox.Multiline = True
        Me.TitleTextBox.Name = "tbxDiasCierre"
        Me.TitleTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TitleTextBox.Size = New System.Drawing.Size(119, 69)
        Me.TitleTextBox.TabIndex = 0
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TitleLabel.Location = New System.Drawing.Point(5, 5)
        Me.TitleLabel.Name = "lblBack_DiasCierre"
        Me.TitleLabel.Size = New System.Drawing.Size(65, 13)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = "Descripción:"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusLabel
        '
        Me.StatusLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(0, 46)
        Me.StatusLabel.Name = "lbl_DiasCierre"
        Me.StatusLabel.Size = New System.Drawing.Size(129, 21)
        Me.StatusLabel.TabIndex = 10002
        Me.StatusLabel.Text = "Días de cierre"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateLabel
        '
        Me.DateLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DateLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateLabel.Location = New System.Drawing.Point(0, 0)
        Me.DateLabel.Name = "lbl_TituloVentana"
        Me.DateLabel.Size = New System.Drawing.Size(129, 21)
        Me.DateLabel.TabIndex = 10003
        Me.DateLabel.Text = "Lotes programados"
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DateLabel.Visible = False
        '
        'DocumentationPanel
        '
        Me.DocumentationPanel.Controls.Add(Me.DocumentationControl)
        Me.DocumentationPanel.Controls.Add(Me.DescriptionPanel)
        Me.DocumentationPanel.Controls.Add(Me.TypeLabel)
        Me.DocumentationPanel.Location = New System.Drawing.Point(168, 13)
        Me.DocumentationPanel.Name = "PanelGuadar"
        Me.DocumentationPanel.Size = New System.Drawing.Size(121, 66)
        Me.DocumentationPanel.TabIndex = 23
        '
        'DocumentationControl
        '
        Me.DocumentationControl.BotonAgregar = False
        Me.DocumentationControl.BotonEliminar = False
        Me.DocumentationControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DocumentationControl.LineaSeleccionada = 0
        Me.DocumentationControl.Location = New System.Drawing.Point(0, 21)
        Me.DocumentationControl.Name = "ctlDocumentacion"
        Me.DocumentationControl.Size = New System.Drawing.Size(121, 0)
        Me.DocumentationControl.TabIndex = 0
        '
        'DescriptionPanel
        '
        Me.DescriptionPanel.Controls.Add(Me.DescriptionTextBox)
        Me.DescriptionPanel.Controls.Add(Me.DescriptionLabel)
        Me.DescriptionPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DescriptionPanel.Location = New System.Drawing.Point(0, -26)
        Me.DescriptionPanel.Name = "Panel14"
        Me.DescriptionPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.DescriptionPanel.Size = New System.Drawing.Size(121, 92)
        Me.DescriptionPanel.TabIndex = 10001
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.AcceptsReturn = True
        Me.DescriptionTextBox.BackColor = System.Drawing.Color.White
        Me.DescriptionTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DescriptionTextBox.Location = New System.Drawing.Point(5, 18)
        Me.DescriptionTextBox.MaxLength = 500
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Name = "txtDescripcion"
        Me.DescriptionTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DescriptionTextBox.Size = New System.Drawing.Size(111, 69)
        Me.DescriptionTextBox.TabIndex = 0
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DescriptionLabel.Location = New System.Drawing.Point(5, 5)
        Me.DescriptionLabel.Name = "lbl_Description"
        Me.DescriptionLabel.Size = New System.Drawing.Size(65, 13)
        Me.DescriptionLabel.TabIndex = 1
        Me.DescriptionLabel.Text = "Descripción:"
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TypeLabel
        '
        Me.TypeLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TypeLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TypeLabel.Location = New System.Drawing.Point(0, 0)
        Me.TypeLabel.Name = "lbl_Behavior_Description"
        Me.TypeLabel.Size = New System.Drawing.Size(121, 21)
        Me.TypeLabel.TabIndex = 10005
        Me.TypeLabel.Text = "Lotes programados"
        Me.TypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TypeLabel.Visible = False
        '
        'StepPanel
        '
        Me.StepPanel.BackColor = System.Drawing.SystemColors.Window
        Me.StepPanel.Controls.Add(Me.StepEditor)
        Me.StepPanel.Controls.Add(Me.CodeLabel)
        Me.StepPanel.Location = New System.Drawing.Point(325, 9)
        Me.StepPanel.Name = "Panel6"
        Me.StepPanel.Size = New System.Drawing.Size(108, 55)
        Me.StepPanel.TabIndex = 24
        '
        'StepEditor
        '
        Me.StepEditor.BackColor = System.Drawing.SystemColors.Window
        Me.StepEditor.DiasCierre = 0
        Me.StepEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StepEditor.Location = New System.Drawing.Point(0, 21)
        Me.StepEditor.Name = "ctlHistorial"
        Me.StepEditor.Observaciones = String.Empty
        Me.StepEditor.Size = New System.Drawing.Size(108, 34)
        Me.StepEditor.TabIndex = 0
        Me.StepEditor.UsuarioProgramado = 0L
        '
        'CodeLabel
        '
        Me.CodeLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CodeLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodeLabel.Location = New System.Drawing.Point(0, 0)
        Me.CodeLabel.Name = "lbl_Behavior_Titulo"
        Me.CodeLabel.Size = New System.Drawing.Size(108, 21)
        Me.CodeLabel.TabIndex = 10005
        Me.CodeLabel.Text = "Lotes programados"
        Me.CodeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CodeLabel.Visible = False
        '
        'DetailsPanel
        '
        Me.DetailsPanel.Controls.Add(Me.DocumentationPanel)
        Me.DetailsPanel.Controls.Add(Me.HeaderPanel)
        Me.DetailsPanel.Controls.Add(Me.LeftPanel)
        Me.DetailsPanel.Controls.Add(Me.FooterPanel)
        Me.DetailsPanel.Controls.Add(Me.StepPanel)
        Me.DetailsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailsPanel.Location = New System.Drawing.Point(0, 27)
        Me.DetailsPanel.Name = "Panel27"
        Me.DetailsPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.DetailsPanel.Size = New System.Drawing.Size(870, 451)
        Me.DetailsPanel.TabIndex = 26
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.RightPanel)
        Me.LeftPanel.Controls.Add(Me.OwnerLabel)
        Me.LeftPanel.Controls.Add(Me.ActionToolbar)
        Me.LeftPanel.Controls.Add(Me.AmountLabel)
        Me.LeftPanel.Location = New System.Drawing.Point(439, 9)
        Me.LeftPanel.Name = "Panel28"
        Me.LeftPanel.Size = New System.Drawing.Size(358, 207)
        Me.LeftPanel.TabIndex = 26
        '
        'RightPanel
        '
        Me.RightPanel.Controls.Add(Me.NotePanel)
        Me.RightPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RightPanel.Location = New System.Drawing.Point(0, 67)
        Me.RightPanel.Name = "Panel29"
        Me.RightPanel.Size = New System.Drawing.Size(358, 140)
        Me.RightPanel.TabIndex = 0
        '
        'NotePanel
        '
        Me.NotePanel.Controls.Add(Me.NoteTextBox)
        Me.NotePanel.Controls.Add(Me.NoteLabel)
        Me.NotePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.NotePanel.Location = New System.Drawing.Point(0, 0)
        Me.NotePanel.Name = "Panel30"
        Me.NotePanel.Padding = New System.Windows.Forms.Padding(5)
        Me.NotePanel.Size = New System.Drawing.Size(358, 92)
        Me.NotePanel.TabIndex = 10001
        '
        'NoteTextBox
        '
        Me.NoteTextBox.AcceptsReturn = True
        Me.NoteTextBox.BackColor = System.Drawing.Color.White
        Me.NoteTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NoteTextBox.Location = New System.Drawing.Point(5, 18)
        Me.NoteTextBox.MaxLength = 500
        Me.NoteTextBox.Multiline = True
        Me.NoteTextBox.Name = "txtTitulo"
        Me.NoteTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NoteTextBox.Size = New System.Drawing.Size(348, 69)
        Me.NoteTextBox.TabIndex = 0
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.NoteLabel.Location = New System.Drawing.Point(5, 5)
        Me.NoteLabel.Name = "lbl_Titulo"
        Me.NoteLabel.Size = New System.Drawing.Size(65, 13)
        Me.NoteLabel.TabIndex = 1
        Me.NoteLabel.Text = "Descripción:"
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'OwnerLabel
        '
        Me.OwnerLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.OwnerLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OwnerLabel.Location = New System.Drawing.Point(0, 46)
        Me.OwnerLabel.Name = StringDecoder.GetString(-943460176)
        Me.OwnerLabel.Size = New System.Drawing.Size(358, 21)
        Me.OwnerLabel.TabIndex = 10003
        Me.OwnerLabel.Text = StringDecoder.GetString(-943460158)
        Me.OwnerLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ActionToolbar
        '
        Me.ActionToolbar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ActionToolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ActionToolbar.Location = New System.Drawing.Point(0, 21)
        Me.ActionToolbar.Name = "tlstRibbon_EventosCorreo"
        Me.ActionToolbar.ShowItemToolTips = False
        Me.ActionToolbar.Size = New System.Drawing.Size(358, 25)
        Me.ActionToolbar.TabIndex = 22
        '
        'AmountLabel
        '
        Me.AmountLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AmountLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AmountLabel.Location = New System.Drawing.Point(0, 0)
        Me.AmountLabel.Name = "lblPlanificacionCorreo"
        Me.AmountLabel.Size = New System.Drawing.Size(358, 21)
        Me.AmountLabel.TabIndex = 10005
        Me.AmountLabel.Text = "Lotes programados"
        Me.AmountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AmountLabel.Visible = False
        '
        'FooterPanel
        '
        Me.FooterPanel.BackColor = System.Drawing.SystemColors.Window
        Me.FooterPanel.Controls.Add(Me.SidePanel)
        Me.FooterPanel.Controls.Add(Me.FooterToolbar)
        Me.FooterPanel.Controls.Add(Me.CountLabel)
        Me.FooterPanel.Location = New System.Drawing.Point(18, 102)
        Me.FooterPanel.Name = "Panel18"
        Me.FooterPanel.Size = New System.Drawing.Size(710, 271)
        Me.FooterPanel.TabIndex = 25
        '
        'SidePanel
        '
        Me.SidePanel.Controls.Add(Me.ToolPanel)
        Me.SidePanel.Controls.Add(Me.FilterPanel)
        Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SidePanel.Location = New System.Drawing.Point(0, 46)
        Me.SidePanel.Name = "Panel50"
        Me.SidePanel.Size = New System.Drawing.Size(710, 225)
        Me.SidePanel.TabIndex = 0
        '
        'ToolPanel
        '
        Me.ToolPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolPanel.Location = New System.Drawing.Point(0, 27)
        Me.ToolPanel.Name = "Panel26"
        Me.ToolPanel.Size = New System.Drawing.Size(710, 198)
        Me.ToolPanel.TabIndex = 10003
        '
        'FilterPanel
        '
        Me.FilterPanel.AutoSize = True
        Me.FilterPanel.BackColor = System.Drawing.Color.White
        Me.FilterPanel.Controls.Add(Me.HistoryList)
        Me.FilterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterPanel.Location = New System.Drawing.Point(0, 0)
        Me.FilterPanel.Name = "Panel33"
        Me.FilterPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.FilterPanel.Size = New System.Drawing.Size(710, 27)
        Me.FilterPanel.TabIndex = 10002
        Me.FilterPanel.TabStop = True
        '
        'HistoryList
        '
        Me.HistoryList.AutoSize = True
        Me.HistoryList.BackColor = System.Drawing.Color.White
        Me.HistoryList.Dock = System.Windows.Forms.DockStyle.Top
        Me.HistoryList.Location = New System.Drawing.Point(5, 5)
        Me.HistoryList.Name = "Panel35"
        Me.HistoryList.Size = New System.Drawing.Size(700, 17)
        Me.HistoryList.TabIndex = 1
        Me.HistoryList.TabStop = False
        '
        'FooterToolbar
        '
        Me.FooterToolbar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.FooterToolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.FooterToolbar.Location = New System.Drawing.Point(0, 21)
        Me.FooterToolbar.Name = "Panel36"
        Me.FooterToolbar.ShowItemToolTips = False
        Me.FooterToolbar.Size = New System.Drawing.Size(710, 25)
        Me.FooterToolbar.TabIndex = 22
        '
        'CountLabel
        '
        Me.CountLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CountLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountLabel.Location = New System.Drawing.Point(0, 0)
        Me.CountLabel.Name = "Panel37"
        Me.CountLabel.Size = New System.Drawing.Size(710, 21)
        Me.CountLabel.TabIndex = 10006
        Me.CountLabel.Text = "Lotes programados"
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CountLabel.Visible = False
        '
        'ListPanel
        '
        Me.ListPanel.AutoSize = True
        Me.ListPanel.BackColor = System.Drawing.Color.White
        Me.ListPanel.Controls.Add(Me.TaskList)
        Me.ListPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListPanel.Location = New System.Drawing.Point(0, 0)
        Me.ListPanel.Name = "pnlDatosCorreoElectronico"
        Me.ListPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.ListPanel.Size = New System.Drawing.Size(870, 27)
        Me.ListPanel.TabIndex = 108
        Me.ListPanel.TabStop = True
        '
        'TaskList
        '
        Me.TaskList.AutoSize = True
        Me.TaskList.BackColor = System.Drawing.Color.White
        Me.TaskList.Dock = System.Windows.Forms.DockStyle.Top
        Me.TaskList.Location = New System.Drawing.Point(5, 5)
        Me.TaskList.Name = "ctlCorreoRecurrente"
        Me.TaskList.Size = New System.Drawing.Size(860, 17)
        Me.TaskList.TabIndex = 1
        Me.TaskList.TabStop = False
        '
        'ActivityReviewControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.DetailsPanel)
        Me.Controls.Add(Me.ListPanel)
        Me.Name = "ActivityReviewControl"
        Me.Size = New System.Drawing.Size(870, 478)
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.SummaryPanel.ResumeLayout(False)
        Me.TitlePanel.ResumeLayout(False)
        Me.TitlePanel.PerformLayout()
        Me.DocumentationPanel.ResumeLayout(False)
        Me.DescriptionPanel.ResumeLayout(False)
        Me.DescriptionPanel.PerformLayout()
        Me.StepPanel.ResumeLayout(False)
        Me.DetailsPanel.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        Me.LeftPanel.PerformLayout()
        Me.RightPanel.ResumeLayout(False)
        Me.NotePanel.ResumeLayout(False)
        Me.NotePanel.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.FooterPanel.PerformLayout()
        Me.SidePanel.ResumeLayout(False)
        Me.SidePanel.PerformLayout()
        Me.FilterPanel.ResumeLayout(False)
        Me.FilterPanel.PerformLayout()
        Me.ListPanel.ResumeLayout(False)
        Me.ListPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
