<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_clFlujoTrabajo
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TitleToolStrip = New System.Windows.Forms.ToolStrip()
        Me.AlertPanel = New System.Windows.Forms.Panel()
        Me.AlertLabel = New System.Windows.Forms.Label()
        Me.SelectStepButton = New System.Windows.Forms.Button()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.DetailsPanel = New System.Windows.Forms.Panel()
        Me.ClientPanel = New System.Windows.Forms.Panel()
        Me.InputsPanel = New System.Windows.Forms.Panel()
        Me.HistoryButton = New System.Windows.Forms.Button()
        Me.ProductsButton = New System.Windows.Forms.Button()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.SecondInfoTextBox = New System.Windows.Forms.TextBox()
        Me.SecondInfoLabel = New System.Windows.Forms.Label()
        Me.FirstInfoTextBox = New System.Windows.Forms.TextBox()
        Me.FirstInfoLabel = New System.Windows.Forms.Label()
        Me.SummaryPanel = New System.Windows.Forms.Panel()
        Me.DateRowPanel = New System.Windows.Forms.Panel()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.DateCaptionLabel = New System.Windows.Forms.Label()
        Me.UserPanel = New System.Windows.Forms.Panel()
        Me.ModifiedDateLabel = New System.Windows.Forms.Label()
        Me.ModifiedByCaptionLabel = New System.Windows.Forms.Label()
        Me.AssignedPanel = New System.Windows.Forms.Panel()
        Me.AssignedCaptionLabel = New System.Windows.Forms.Label()
        Me.AssignedToLabel = New System.Windows.Forms.Label()
        Me.UserNamePanel = New System.Windows.Forms.Panel()
        Me.UserNameLabel = New System.Windows.Forms.Label()
        Me.UserNameCaptionLabel = New System.Windows.Forms.Label()
        Me.CommentsTextBox = New System.Windows.Forms.TextBox()
        Me.DetailsTitleLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.NotePanel = New System.Windows.Forms.Panel()
        Me.CanvasPanel = New System.Windows.Forms.Panel()
        Me.FlowCanvas = New Global.Fenleza.ObjectSelectorPanel()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.AlertPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.DetailsPanel.SuspendLayout()
        Me.ClientPanel.SuspendLayout()
        Me.InputsPanel.SuspendLayout()
        Me.SummaryPanel.SuspendLayout()
        Me.DateRowPanel.SuspendLayout()
        Me.UserPanel.SuspendLayout()
        Me.AssignedPanel.SuspendLayout()
        Me.UserNamePanel.SuspendLayout()
        Me.CanvasPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleToolStrip
        '
        Me.TitleToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.TitleToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TitleToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.TitleToolStrip.Name = "TitleToolStrip"
        Me.TitleToolStrip.ShowItemToolTips = False
        Me.TitleToolStrip.Size = New System.Drawing.Size(701, 25)
        Me.TitleToolStrip.TabIndex = 21
        '
        'AlertPanel
        '
        Me.AlertPanel.AutoSize = True
        Me.AlertPanel.Controls.Add(Me.AlertLabel)
        Me.AlertPanel.Controls.Add(Me.SelectStepButton)
        Me.AlertPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AlertPanel.Location = New System.Drawing.Point(10, 190)
        Me.AlertPanel.Name = "AlertPanel"
        Me.AlertPanel.Size = New System.Drawing.Size(681, 49)
        Me.AlertPanel.TabIndex = 1
        Me.AlertPanel.Visible = False
        '
        'AlertLabel
        '
        Me.AlertLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AlertLabel.Font = New System.Drawing.Font(StringTable.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AlertLabel.Location = New System.Drawing.Point(0, 0)
        Me.AlertLabel.Name = "AlertLabel"
        Me.AlertLabel.Size = New System.Drawing.Size(681, 21)
        Me.AlertLabel.TabIndex = 7
        Me.AlertLabel.Text = "Seleccione el bien o servicio a cotizar:"
        Me.AlertLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SelectStepButton
        '
        Me.SelectStepButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SelectStepButton.Location = New System.Drawing.Point(0, 24)
        Me.SelectStepButton.Name = "SelectStepButton"
        Me.SelectStepButton.Size = New System.Drawing.Size(318, 22)
        Me.SelectStepButton.TabIndex = 0
        Me.SelectStepButton.Text = StringTable.GetString(-943718069)
        Me.SelectStepButton.UseVisualStyleBackColor = False
        '
        'ContentPanel
        '
        Me.ContentPanel.AutoSize = True
        Me.ContentPanel.Controls.Add(Me.DetailsPanel)
        Me.ContentPanel.Controls.Add(Me.NoteLabel)
        Me.ContentPanel.Controls.Add(Me.NotePanel)
        Me.ContentPanel.Controls.Add(Me.AlertPanel)
        Me.ContentPanel.Controls.Add(Me.CanvasPanel)
        Me.ContentPanel.Controls.Add(Me.HeaderLabel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContentPanel.Location = New System.Drawing.Point(0, 25)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.ContentPanel.Size = New System.Drawing.Size(701, 483)
        Me.ContentPanel.TabIndex = 5
        '
        'DetailsPanel
        '
        Me.DetailsPanel.AutoSize = True
        Me.DetailsPanel.Controls.Add(Me.ClientPanel)
        Me.DetailsPanel.Controls.Add(Me.DetailsTitleLabel)
        Me.DetailsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailsPanel.Location = New System.Drawing.Point(10, 268)
        Me.DetailsPanel.Name = "DetailsPanel"
        Me.DetailsPanel.Size = New System.Drawing.Size(681, 205)
        Me.DetailsPanel.TabIndex = 23
        '
        'ClientPanel
        '
        Me.ClientPanel.AutoSize = True
        Me.ClientPanel.Controls.Add(Me.InputsPanel)
        Me.ClientPanel.Controls.Add(Me.SummaryPanel)
        Me.ClientPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ClientPanel.Location = New System.Drawing.Point(0, 21)
        Me.ClientPanel.Name = "ClientPanel"
        Me.ClientPanel.Size = New System.Drawing.Size(681, 184)
        Me.ClientPanel.TabIndex = 8
        '
        'InputsPanel
        '
        Me.InputsPanel.AutoSize = True
        Me.InputsPanel.Controls.Add(Me.HistoryButton)
        Me.InputsPanel.Controls.Add(Me.ProductsButton)
        Me.InputsPanel.Controls.Add(Me.DescriptionTextBox)
        Me.InputsPanel.Controls.Add(Me.DescriptionLabel)
        Me.InputsPanel.Controls.Add(Me.SecondInfoTextBox)
        Me.InputsPanel.Controls.Add(Me.SecondInfoLabel)
        Me.InputsPanel.Controls.Add(Me.FirstInfoTextBox)
        Me.InputsPanel.Controls.Add(Me.FirstInfoLabel)
        Me.InputsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.InputsPanel.Location = New System.Drawing.Point(0, 101)
        Me.InputsPanel.Name = "InputsPanel"
        Me.InputsPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.InputsPanel.Size = New System.Drawing.Size(681, 83)
        Me.InputsPanel.TabIndex = 1
        '
        'HistoryButton
        '
        Me.HistoryButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.HistoryButton.Location = New System.Drawing.Point(468, 6)
        Me.HistoryButton.Name = "HistoryButton"
        Me.HistoryButton.Size = New System.Drawing.Size(213, 22)
        Me.HistoryButton.TabIndex = 3
        Me.HistoryButton.Text = StringTable.GetString(-943613991)
        Me.HistoryButton.UseVisualStyleBackColor = False
        '
        'ProductsButton
        '
        Me.ProductsButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ProductsButton.Location = New System.Drawing.Point(468, 34)
        Me.ProductsButton.Name = "ProductsButton"
        Me.ProductsButton.Size = New System.Drawing.Size(213, 22)
        Me.ProductsButton.TabIndex = 3
        Me.ProductsButton.Text = StringTable.GetString(-943613977)
        Me.ProductsButton.UseVisualStyleBackColor = False
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.DescriptionTextBox.Location = New System.Drawing.Point(171, 29)
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.ReadOnly = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(291, 20)
        Me.DescriptionTextBox.TabIndex = 1
        Me.DescriptionTextBox.Tag = ""
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(6, 30)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(159, 16)
        Me.DescriptionLabel.TabIndex = 0
        Me.DescriptionLabel.Text = "Cantidad:"
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SecondInfoTextBox
        '
        Me.SecondInfoTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.SecondInfoTextBox.Location = New System.Drawing.Point(171, 55)
        Me.SecondInfoTextBox.Name = "SecondInfoTextBox"
        Me.SecondInfoTextBox.ReadOnly = True
        Me.SecondInfoTextBox.Size = New System.Drawing.Size(291, 20)
        Me.SecondInfoTextBox.TabIndex = 2
        Me.SecondInfoTextBox.Tag = ""
        '
        'SecondInfoLabel
        '
        Me.SecondInfoLabel.Location = New System.Drawing.Point(6, 56)
        Me.SecondInfoLabel.Name = "SecondInfoLabel"
        Me.SecondInfoLabel.Size = New System.Drawing.Size(159, 16)
        Me.SecondInfoLabel.TabIndex = 0
        Me.SecondInfoLabel.Text = "Cantidad:"
        Me.SecondInfoLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FirstInfoTextBox
        '
        Me.FirstInfoTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.FirstInfoTextBox.Location = New System.Drawing.Point(171, 3)
        Me.FirstInfoTextBox.Name = "FirstInfoTextBox"
        Me.FirstInfoTextBox.ReadOnly = True
        Me.FirstInfoTextBox.Size = New System.Drawing.Size(291, 20)
        Me.FirstInfoTextBox.TabIndex = 0
        Me.FirstInfoTextBox.Tag = ""
        '
        'FirstInfoLabel
        '
        Me.FirstInfoLabel.Location = New System.Drawing.Point(17, 4)
        Me.FirstInfoLabel.Name = "FirstInfoLabel"
        Me.FirstInfoLabel.Size = New System.Drawing.Size(148, 16)
        Me.FirstInfoLabel.TabIndex = 0
        Me.FirstInfoLabel.Text = StringTable.GetString(-943692235)
        Me.FirstInfoLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SummaryPanel
        '
        Me.SummaryPanel.AutoSize = True
        Me.SummaryPanel.Controls.Add(Me.DateRowPanel)
        Me.SummaryPanel.Controls.Add(Me.UserPanel)
        Me.SummaryPanel.Controls.Add(Me.AssignedPanel)
        Me.SummaryPanel.Controls.Add(Me.UserNamePanel)
        Me.SummaryPanel.Controls.Add(Me.CommentsTextBox)
        Me.SummaryPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SummaryPanel.Location = New System.Drawing.Point(0, 0)
        Me.SummaryPanel.Name = "SummaryPanel"
        Me.SummaryPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.SummaryPanel.Size = New System.Drawing.Size(681, 101)
        Me.SummaryPanel.TabIndex = 2
        '
        'DateRowPanel
        '
        Me.DateRowPanel.Controls.Add(Me.DateLabel)
        Me.DateRowPanel.Controls.Add(Me.DateCaptionLabel)
        Me.DateRowPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DateRowPanel.Location = New System.Drawing.Point(0, 72)
        Me.DateRowPanel.Name = "DateRowPanel"
        Me.DateRowPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.DateRowPanel.Size = New System.Drawing.Size(367, 24)
        Me.DateRowPanel.TabIndex = 3
        '
        'DateLabel
        '
        Me.DateLabel.AutoSize = True
        Me.DateLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.DateLabel.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateLabel.Location = New System.Drawing.Point(164, 5)
        Me.DateLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.DateLabel.Name = "DateLabel"
        Me.DateLabel.Size = New System.Drawing.Size(41, 13)
        Me.DateLabel.TabIndex = 1
        Me.DateLabel.Text = "$Fecha"
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateCaptionLabel
        '
        Me.DateCaptionLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.DateCaptionLabel.Location = New System.Drawing.Point(5, 5)
        Me.DateCaptionLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.DateCaptionLabel.Name = "DateCaptionLabel"
        Me.DateCaptionLabel.Size = New System.Drawing.Size(159, 14)
        Me.DateCaptionLabel.TabIndex = 1
        Me.DateCaptionLabel.Text = ":Elaboró"
        Me.DateCaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserPanel
        '
        Me.UserPanel.Controls.Add(Me.ModifiedDateLabel)
        Me.UserPanel.Controls.Add(Me.ModifiedByCaptionLabel)
        Me.UserPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.UserPanel.Location = New System.Drawing.Point(0, 48)
        Me.UserPanel.Name = "UserPanel"
        Me.UserPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.UserPanel.Size = New System.Drawing.Size(367, 24)
        Me.UserPanel.TabIndex = 5
        '
        'ModifiedDateLabel
        '
        Me.ModifiedDateLabel.AutoSize = True
        Me.ModifiedDateLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ModifiedDateLabel.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModifiedDateLabel.Location = New System.Drawing.Point(164, 5)
        Me.ModifiedDateLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ModifiedDateLabel.Name = "ModifiedDateLabel"
        Me.ModifiedDateLabel.Size = New System.Drawing.Size(86, 13)
        Me.ModifiedDateLabel.TabIndex = 1
        Me.ModifiedDateLabel.Text = "$FolioVersión"
        Me.ModifiedDateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ModifiedByCaptionLabel
        '
        Me.ModifiedByCaptionLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.ModifiedByCaptionLabel.Location = New System.Drawing.Point(5, 5)
        Me.ModifiedByCaptionLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.ModifiedByCaptionLabel.Name = "ModifiedByCaptionLabel"
        Me.ModifiedByCaptionLabel.Size = New System.Drawing.Size(159, 14)
        Me.ModifiedByCaptionLabel.TabIndex = 1
        Me.ModifiedByCaptionLabel.Text = "$Fecha"
        Me.ModifiedByCaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AssignedPanel
        '
        Me.AssignedPanel.Controls.Add(Me.AssignedCaptionLabel)
        Me.AssignedPanel.Controls.Add(Me.AssignedToLabel)
        Me.AssignedPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AssignedPanel.Location = New System.Drawing.Point(0, 24)
        Me.AssignedPanel.Name = "AssignedPanel"
        Me.AssignedPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.AssignedPanel.Size = New System.Drawing.Size(367, 24)
        Me.AssignedPanel.TabIndex = 7
        '
        'AssignedCaptionLabel
        '
        Me.AssignedCaptionLabel.AutoSize = True
        Me.AssignedCaptionLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.AssignedCaptionLabel.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AssignedCaptionLabel.Location = New System.Drawing.Point(164, 5)
        Me.AssignedCaptionLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.AssignedCaptionLabel.Name = "AssignedCaptionLabel"
        Me.AssignedCaptionLabel.Size = New System.Drawing.Size(41, 13)
        Me.AssignedCaptionLabel.TabIndex = 1
        Me.AssignedCaptionLabel.Text = "$Fecha"
        Me.AssignedCaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AssignedToLabel
        '
        Me.AssignedToLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.AssignedToLabel.Location = New System.Drawing.Point(5, 5)
        Me.AssignedToLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.AssignedToLabel.Name = "AssignedToLabel"
        Me.AssignedToLabel.Size = New System.Drawing.Size(159, 14)
        Me.AssignedToLabel.TabIndex = 1
        Me.AssignedToLabel.Text = StringTable.GetString(-943614246)
        Me.AssignedToLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserNamePanel
        '
        Me.UserNamePanel.Controls.Add(Me.UserNameLabel)
        Me.UserNamePanel.Controls.Add(Me.UserNameCaptionLabel)
        Me.UserNamePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.UserNamePanel.Location = New System.Drawing.Point(0, 0)
        Me.UserNamePanel.Name = "UserNamePanel"
        Me.UserNamePanel.Padding = New System.Windows.Forms.Padding(5)
        Me.UserNamePanel.Size = New System.Drawing.Size(367, 24)
        Me.UserNamePanel.TabIndex = 2
        '
        'UserNameLabel
        '
        Me.UserNameLabel.AutoSize = True
        Me.UserNameLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserNameLabel.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserNameLabel.Location = New System.Drawing.Point(164, 5)
        Me.UserNameLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.UserNameLabel.Name = "UserNameLabel"
        Me.UserNameLabel.Size = New System.Drawing.Size(86, 13)
        Me.UserNameLabel.TabIndex = 1
        Me.UserNameLabel.Text = "$FolioVersión"
        Me.UserNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UserNameCaptionLabel
        '
        Me.UserNameCaptionLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserNameCaptionLabel.Location = New System.Drawing.Point(5, 5)
        Me.UserNameCaptionLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.UserNameCaptionLabel.Name = "UserNameCaptionLabel"
        Me.UserNameCaptionLabel.Size = New System.Drawing.Size(159, 14)
        Me.UserNameCaptionLabel.TabIndex = 1
        Me.UserNameCaptionLabel.Text = ":Fecha valor, Etiqueta"
        Me.UserNameCaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CommentsTextBox
        '
        Me.CommentsTextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CommentsTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CommentsTextBox.Dock = System.Windows.Forms.DockStyle.Right
        Me.CommentsTextBox.Location = New System.Drawing.Point(367, 0)
        Me.CommentsTextBox.Multiline = True
        Me.CommentsTextBox.Name = "CommentsTextBox"
        Me.CommentsTextBox.ReadOnly = True
        Me.CommentsTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CommentsTextBox.Size = New System.Drawing.Size(314, 96)
        Me.CommentsTextBox.TabIndex = 6
        Me.CommentsTextBox.TabStop = False
        Me.CommentsTextBox.Tag = ""
        '
        'DetailsTitleLabel
        '
        Me.DetailsTitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailsTitleLabel.Font = New System.Drawing.Font(StringTable.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailsTitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.DetailsTitleLabel.Name = "DetailsTitleLabel"
        Me.DetailsTitleLabel.Size = New System.Drawing.Size(681, 21)
        Me.DetailsTitleLabel.TabIndex = 7
        Me.DetailsTitleLabel.Text = StringTable.GetString(-943615688)
        Me.DetailsTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NoteLabel
        '
        Me.NoteLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.NoteLabel.Font = New System.Drawing.Font(StringTable.GetString(-943713689), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoteLabel.Location = New System.Drawing.Point(10, 239)
        Me.NoteLabel.Name = "NoteLabel"
        Me.NoteLabel.Size = New System.Drawing.Size(681, 29)
        Me.NoteLabel.TabIndex = 22
        Me.NoteLabel.Text = StringTable.GetString(-943615659)
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NotePanel
        '
        Me.NotePanel.AutoSize = True
        Me.NotePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.NotePanel.Location = New System.Drawing.Point(10, 239)
        Me.NotePanel.Name = "NotePanel"
        Me.NotePanel.Size = New System.Drawing.Size(681, 0)
        Me.NotePanel.TabIndex = 6
        Me.NotePanel.Visible = False
        '
        'CanvasPanel
        '
        Me.CanvasPanel.AutoScroll = True
        Me.CanvasPanel.Controls.Add(Me.FlowCanvas)
        Me.CanvasPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CanvasPanel.Location = New System.Drawing.Point(10, 31)
        Me.CanvasPanel.Name = "CanvasPanel"
        Me.CanvasPanel.Size = New System.Drawing.Size(681, 159)
        Me.CanvasPanel.TabIndex = 25
        '
        'FlowCanvas
        '
        Me.FlowCanvas.BackColor = System.Drawing.SystemColors.Window
        Me.FlowCanvas.Location = New System.Drawing.Point(0, 0)
        Me.FlowCanvas.Name = "FlowCanvas"
        Me.FlowCanvas.Size = New System.Drawing.Size(681, 159)
        Me.FlowCanvas.TabIndex = 0
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderLabel.Font = New System.Drawing.Font(StringTable.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.Location = New System.Drawing.Point(10, 10)
        Me.HeaderLabel.Name = "HeaderLabel"
        Me.HeaderLabel.Size = New System.Drawing.Size(681, 21)
        Me.HeaderLabel.TabIndex = 5
        Me.HeaderLabel.Text = StringTable.GetString(-943615631)
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frm_clFlujoTrabajo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(701, 531)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.TitleToolStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_clFlujoTrabajo"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringTable.GetString(-943710821)
        Me.AlertPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.DetailsPanel.ResumeLayout(False)
        Me.DetailsPanel.PerformLayout()
        Me.ClientPanel.ResumeLayout(False)
        Me.ClientPanel.PerformLayout()
        Me.InputsPanel.ResumeLayout(False)
        Me.InputsPanel.PerformLayout()
        Me.SummaryPanel.ResumeLayout(False)
        Me.SummaryPanel.PerformLayout()
        Me.DateRowPanel.ResumeLayout(False)
        Me.DateRowPanel.PerformLayout()
        Me.UserPanel.ResumeLayout(False)
        Me.UserPanel.PerformLayout()
        Me.AssignedPanel.ResumeLayout(False)
        Me.AssignedPanel.PerformLayout()
        Me.UserNamePanel.ResumeLayout(False)
        Me.UserNamePanel.PerformLayout()
        Me.CanvasPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TitleToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents FlowCanvas As Global.Fenleza.ObjectSelectorPanel
    Friend WithEvents AlertPanel As System.Windows.Forms.Panel
    Friend WithEvents SelectStepButton As System.Windows.Forms.Button
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents AlertLabel As System.Windows.Forms.Label
    Friend WithEvents NotePanel As System.Windows.Forms.Panel
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents DetailsPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailsTitleLabel As System.Windows.Forms.Label
    Friend WithEvents ClientPanel As System.Windows.Forms.Panel
    Friend WithEvents InputsPanel As System.Windows.Forms.Panel
    Friend WithEvents SecondInfoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondInfoLabel As System.Windows.Forms.Label
    Friend WithEvents FirstInfoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FirstInfoLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryPanel As System.Windows.Forms.Panel
    Friend WithEvents DateRowPanel As System.Windows.Forms.Panel
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents DateCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents UserPanel As System.Windows.Forms.Panel
    Friend WithEvents ModifiedDateLabel As System.Windows.Forms.Label
    Friend WithEvents ModifiedByCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents UserNamePanel As System.Windows.Forms.Panel
    Friend WithEvents UserNameLabel As System.Windows.Forms.Label
    Friend WithEvents UserNameCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents CommentsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents ProductsButton As System.Windows.Forms.Button
    Friend WithEvents AssignedPanel As System.Windows.Forms.Panel
    Friend WithEvents AssignedCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents AssignedToLabel As System.Windows.Forms.Label
    Friend WithEvents HistoryButton As System.Windows.Forms.Button
    Friend WithEvents CanvasPanel As System.Windows.Forms.Panel
End Class
