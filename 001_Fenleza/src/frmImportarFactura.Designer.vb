Partial Class frmImportarFactura
    Inherits System.Windows.Forms.Form

    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents RetentionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents RetentionLabel As System.Windows.Forms.Label
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents PeriodLabel As System.Windows.Forms.Label
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonsPanel As System.Windows.Forms.Panel
    Friend WithEvents DiscountLabel As System.Windows.Forms.Label
    Friend WithEvents SubtotalLabel As System.Windows.Forms.Label
    Friend WithEvents ExchangeRateLabel As System.Windows.Forms.Label
    Friend WithEvents ExchangeRateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CustomerLabel As System.Windows.Forms.Label
    Friend WithEvents CurrencyLabel As System.Windows.Forms.Label
    Friend WithEvents ReferenceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ReferenceLabel As System.Windows.Forms.Label
    Friend WithEvents PaymentMethodControl As DrataLor.ocxFormaPago
    Friend WithEvents DueDateLabel As System.Windows.Forms.Label
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DetailsPanel As System.Windows.Forms.Panel
    Friend Shadows WithEvents AcceptButton As System.Windows.Forms.Button
    Friend WithEvents CurrencyDisplay As DrataLor.ocxMostrarMoneda
    Friend WithEvents FolioLabel As System.Windows.Forms.Label
    Friend WithEvents PaymentTermLabel As System.Windows.Forms.Label
    Friend WithEvents ClientLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents WarningLabel As System.Windows.Forms.Label
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents ConceptLabel As System.Windows.Forms.Label
    Friend WithEvents AmountLabel As System.Windows.Forms.Label
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents NumberLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents TaxLabel As System.Windows.Forms.Label
    Friend WithEvents SeriesLabel As System.Windows.Forms.Label
    Friend WithEvents BalanceLabel As System.Windows.Forms.Label
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ActiveCheckBox As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.RetentionCheckBox = New System.Windows.Forms.CheckBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.RetentionLabel = New System.Windows.Forms.Label()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.PeriodLabel = New System.Windows.Forms.Label()
        Me.TotalLabel = New System.Windows.Forms.Label()
        Me.ButtonsPanel = New System.Windows.Forms.Panel()
        Me.DiscountLabel = New System.Windows.Forms.Label()
        Me.SubtotalLabel = New System.Windows.Forms.Label()
        Me.ExchangeRateLabel = New System.Windows.Forms.Label()
        Me.ExchangeRateTextBox = New System.Windows.Forms.TextBox()
        Me.CustomerLabel = New System.Windows.Forms.Label()
        Me.CurrencyLabel = New System.Windows.Forms.Label()
        Me.ReferenceTextBox = New System.Windows.Forms.TextBox()
        Me.ReferenceLabel = New System.Windows.Forms.Label()
        Me.PaymentMethodControl = New DrataLor.ocxFormaPago()
        Me.DueDateLabel = New System.Windows.Forms.Label()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.DetailsPanel = New System.Windows.Forms.Panel()
        Me.AcceptButton = New System.Windows.Forms.Button()
        Me.CurrencyDisplay = New DrataLor.ocxMostrarMoneda()
        Me.FolioLabel = New System.Windows.Forms.Label()
        Me.PaymentTermLabel = New System.Windows.Forms.Label()
        Me.ClientLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.WarningLabel = New System.Windows.Forms.Label()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.ConceptLabel = New System.Windows.Forms.Label()
        Me.AmountLabel = New System.Windows.Forms.Label()
        Me.CodeLabel = New System.Windows.Forms.Label()
        Me.NumberLabel = New System.Windows.Forms.Label()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.TaxLabel = New System.Windows.Forms.Label()
        Me.SeriesLabel = New System.Windows.Forms.Label()
        Me.BalanceLabel = New System.Windows.Forms.Label()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ActiveCheckBox = New System.Windows.Forms.CheckBox()
        Me.HeaderPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.ButtonsPanel.SuspendLayout()
        Me.DetailsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.FooterPanel)
        Me.HeaderPanel.Controls.Add(Me.ButtonsPanel)
        Me.HeaderPanel.Controls.Add(Me.DetailsPanel)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 25)
        Me.HeaderPanel.Name = StringDecoder.GetString(-943710906)
        Me.HeaderPanel.Size = New System.Drawing.Size(609, 468)
        Me.HeaderPanel.TabIndex = 0
        '
        'FooterPanel
        '
        Me.FooterPanel.AutoSize = True
        Me.FooterPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FooterPanel.Controls.Add(Me.SaveButton)
        Me.FooterPanel.Controls.Add(Me.ActiveCheckBox)
        Me.FooterPanel.Controls.Add(Me.RetentionCheckBox)
        Me.FooterPanel.Controls.Add(Me.StatusLabel)
        Me.FooterPanel.Controls.Add(Me.RetentionLabel)
        Me.FooterPanel.Controls.Add(Me.HintLabel)
        Me.FooterPanel.Controls.Add(Me.PeriodLabel)
        Me.FooterPanel.Controls.Add(Me.TotalLabel)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FooterPanel.Location = New System.Drawing.Point(0, 343)
        Me.FooterPanel.Name = StringDecoder.GetString(-943671107)
        Me.FooterPanel.Size = New System.Drawing.Size(609, 118)
        Me.FooterPanel.TabIndex = 2
        Me.FooterPanel.Visible = False
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(204, 92)
        Me.SaveButton.Name = StringDecoder.GetString(-943671096)
        Me.SaveButton.Size = New System.Drawing.Size(100, 23)
        Me.SaveButton.TabIndex = 2
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'RetentionCheckBox
        '
        Me.RetentionCheckBox.AutoSize = True
        Me.RetentionCheckBox.Location = New System.Drawing.Point(204, 29)
        Me.RetentionCheckBox.Name = StringDecoder.GetString(-943671079)
        Me.RetentionCheckBox.Size = New System.Drawing.Size(214, 17)
        Me.RetentionCheckBox.TabIndex = 1
        Me.RetentionCheckBox.Text = StringDecoder.GetString(-943671072)
        Me.RetentionCheckBox.UseVisualStyleBackColor = True
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(242, 51)
        Me.StatusLabel.Name = StringDecoder.GetString(-943670499)
        Me.StatusLabel.Size = New System.Drawing.Size(45, 13)
        Me.StatusLabel.TabIndex = 4
        Me.StatusLabel.Text = StringDecoder.GetString(-943670494)
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RetentionLabel
        '
        Me.RetentionLabel.AutoSize = True
        Me.RetentionLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RetentionLabel.Location = New System.Drawing.Point(242, 74)
        Me.RetentionLabel.Name = StringDecoder.GetString(-943670479)
        Me.RetentionLabel.Size = New System.Drawing.Size(45, 13)
        Me.RetentionLabel.TabIndex = 4
        Me.RetentionLabel.Text = StringDecoder.GetString(-943670494)
        Me.RetentionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Location = New System.Drawing.Point(20, 98)
        Me.HintLabel.Name = StringDecoder.GetString(-943670461)
        Me.HintLabel.Size = New System.Drawing.Size(185, 13)
        Me.HintLabel.TabIndex = 3
        Me.HintLabel.Text = StringDecoder.GetString(-943670442)
        '
        'PeriodLabel
        '
        Me.PeriodLabel.AutoSize = True
        Me.PeriodLabel.Location = New System.Drawing.Point(21, 74)
        Me.PeriodLabel.Name = StringDecoder.GetString(-943670398)
        Me.PeriodLabel.Size = New System.Drawing.Size(112, 13)
        Me.PeriodLabel.TabIndex = 3
        Me.PeriodLabel.Text = StringDecoder.GetString(-943670359)
        '
        'TotalLabel
        '
        Me.TotalLabel.AutoSize = True
        Me.TotalLabel.Location = New System.Drawing.Point(21, 51)
        Me.TotalLabel.Name = StringDecoder.GetString(-943670349)
        Me.TotalLabel.Size = New System.Drawing.Size(78, 13)
        Me.TotalLabel.TabIndex = 3
        Me.TotalLabel.Text = StringDecoder.GetString(-943670329)
        '
        'ButtonsPanel
        '
        Me.ButtonsPanel.AutoSize = True
        Me.ButtonsPanel.Controls.Add(Me.DiscountLabel)
        Me.ButtonsPanel.Controls.Add(Me.SubtotalLabel)
        Me.ButtonsPanel.Controls.Add(Me.ExchangeRateLabel)
        Me.ButtonsPanel.Controls.Add(Me.ExchangeRateTextBox)
        Me.ButtonsPanel.Controls.Add(Me.CustomerLabel)
        Me.ButtonsPanel.Controls.Add(Me.CurrencyLabel)
        Me.ButtonsPanel.Controls.Add(Me.ReferenceTextBox)
        Me.ButtonsPanel.Controls.Add(Me.ReferenceLabel)
        Me.ButtonsPanel.Controls.Add(Me.PaymentMethodControl)
        Me.ButtonsPanel.Controls.Add(Me.DueDateLabel)
        Me.ButtonsPanel.Controls.Add(Me.BrowseButton)
        Me.ButtonsPanel.Controls.Add(Me.DescriptionTextBox)
        Me.ButtonsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonsPanel.Location = New System.Drawing.Point(0, 185)
        Me.ButtonsPanel.Name = StringDecoder.GetString(-943670294)
        Me.ButtonsPanel.Size = New System.Drawing.Size(609, 158)
        Me.ButtonsPanel.TabIndex = 1
        '
        'DiscountLabel
        '
        Me.DiscountLabel.AutoSize = True
        Me.DiscountLabel.Location = New System.Drawing.Point(21, 60)
        Me.DiscountLabel.Name = StringDecoder.GetString(-943670279)
        Me.DiscountLabel.Size = New System.Drawing.Size(96, 13)
        Me.DiscountLabel.TabIndex = 3
        Me.DiscountLabel.Text = StringDecoder.GetString(-943670772)
        '
        'SubtotalLabel
        '
        Me.SubtotalLabel.AutoSize = True
        Me.SubtotalLabel.Location = New System.Drawing.Point(21, 112)
        Me.SubtotalLabel.Name = StringDecoder.GetString(-943670762)
        Me.SubtotalLabel.Size = New System.Drawing.Size(161, 13)
        Me.SubtotalLabel.TabIndex = 3
        Me.SubtotalLabel.Text = StringDecoder.GetString(-943670723)
        '
        'ExchangeRateLabel
        '
        Me.ExchangeRateLabel.AutoSize = True
        Me.ExchangeRateLabel.Location = New System.Drawing.Point(21, 7)
        Me.ExchangeRateLabel.Name = StringDecoder.GetString(-943670701)
        Me.ExchangeRateLabel.Size = New System.Drawing.Size(104, 13)
        Me.ExchangeRateLabel.TabIndex = 3
        Me.ExchangeRateLabel.Text = StringDecoder.GetString(-943670681)
        '
        'ExchangeRateTextBox
        '
        Me.ExchangeRateTextBox.Location = New System.Drawing.Point(204, 83)
        Me.ExchangeRateTextBox.Name = StringDecoder.GetString(-943670656)
        Me.ExchangeRateTextBox.Size = New System.Drawing.Size(100, 20)
        Me.ExchangeRateTextBox.TabIndex = 2
        '
        'CustomerLabel
        '
        Me.CustomerLabel.AutoSize = True
        Me.CustomerLabel.Location = New System.Drawing.Point(21, 137)
        Me.CustomerLabel.Name = StringDecoder.GetString(-943670638)
        Me.CustomerLabel.Size = New System.Drawing.Size(161, 13)
        Me.CustomerLabel.TabIndex = 3
        Me.CustomerLabel.Text = StringDecoder.GetString(-943670599)
        '
        'CurrencyLabel
        '
        Me.CurrencyLabel.AutoSize = True
        Me.CurrencyLabel.Location = New System.Drawing.Point(21, 34)
        Me.CurrencyLabel.Name = StringDecoder.GetString(-943670561)
        Me.CurrencyLabel.Size = New System.Drawing.Size(155, 13)
        Me.CurrencyLabel.TabIndex = 3
        Me.CurrencyLabel.Text = StringDecoder.GetString(-943670557)
        '
        'ReferenceTextBox
        '
        Me.ReferenceTextBox.Location = New System.Drawing.Point(204, 109)
        Me.ReferenceTextBox.Name = StringDecoder.GetString(-943676153)
        Me.ReferenceTextBox.Size = New System.Drawing.Size(100, 20)
        Me.ReferenceTextBox.TabIndex = 3
        '
        'ReferenceLabel
        '
        Me.ReferenceLabel.AutoSize = True
        Me.ReferenceLabel.Location = New System.Drawing.Point(21, 86)
        Me.ReferenceLabel.Name = StringDecoder.GetString(-943676123)
        Me.ReferenceLabel.Size = New System.Drawing.Size(88, 13)
        Me.ReferenceLabel.TabIndex = 3
        Me.ReferenceLabel.Text = StringDecoder.GetString(-943676088)
        '
        'PaymentMethodControl
        '
        Me.PaymentMethodControl.BackColor = System.Drawing.Color.Transparent
        Me.PaymentMethodControl.IndiceCliente = CType(0, Long)
        Me.PaymentMethodControl.IndiceFormaPago = CType(0, Long)
        Me.PaymentMethodControl.LeyendaFormaPago = String.Empty
        Me.PaymentMethodControl.Location = New System.Drawing.Point(204, 4)
        Me.PaymentMethodControl.Name = StringDecoder.GetString(-943676077)
        Me.PaymentMethodControl.Size = New System.Drawing.Size(276, 20)
        Me.PaymentMethodControl.TabIndex = 0
        '
        'DueDateLabel
        '
        Me.DueDateLabel.AutoSize = True
        Me.DueDateLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DueDateLabel.Location = New System.Drawing.Point(201, 60)
        Me.DueDateLabel.Name = StringDecoder.GetString(-943676060)
        Me.DueDateLabel.Size = New System.Drawing.Size(45, 13)
        Me.DueDateLabel.TabIndex = 4
        Me.DueDateLabel.Text = StringDecoder.GetString(-943670494)
        Me.DueDateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(204, 132)
        Me.BrowseButton.Name = StringDecoder.GetString(-943676032)
        Me.BrowseButton.Size = New System.Drawing.Size(202, 23)
        Me.BrowseButton.TabIndex = 4
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(204, 30)
        Me.DescriptionTextBox.Name = StringDecoder.GetString(-943675987)
        Me.DescriptionTextBox.Size = New System.Drawing.Size(100, 20)
        Me.DescriptionTextBox.TabIndex = 1
        '
        'DetailsPanel
        '
        Me.DetailsPanel.AutoSize = True
        Me.DetailsPanel.Controls.Add(Me.AcceptButton)
        Me.DetailsPanel.Controls.Add(Me.CurrencyDisplay)
        Me.DetailsPanel.Controls.Add(Me.FolioLabel)
        Me.DetailsPanel.Controls.Add(Me.PaymentTermLabel)
        Me.DetailsPanel.Controls.Add(Me.ClientLabel)
        Me.DetailsPanel.Controls.Add(Me.NoteLabel)
        Me.DetailsPanel.Controls.Add(Me.WarningLabel)
        Me.DetailsPanel.Controls.Add(Me.DateLabel)
        Me.DetailsPanel.Controls.Add(Me.ConceptLabel)
        Me.DetailsPanel.Controls.Add(Me.AmountLabel)
        Me.DetailsPanel.Controls.Add(Me.CodeLabel)
        Me.DetailsPanel.Controls.Add(Me.NumberLabel)
        Me.DetailsPanel.Controls.Add(Me.InfoLabel)
        Me.DetailsPanel.Controls.Add(Me.TaxLabel)
        Me.DetailsPanel.Controls.Add(Me.SeriesLabel)
        Me.DetailsPanel.Controls.Add(Me.BalanceLabel)
        Me.DetailsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailsPanel.Location = New System.Drawing.Point(0, 0)
        Me.DetailsPanel.Name = StringDecoder.GetString(-943675979)
        Me.DetailsPanel.Size = New System.Drawing.Size(609, 185)
        Me.DetailsPanel.TabIndex = 0
        '
        'AcceptButton
        '
        Me.AcceptButton.Location = New System.Drawing.Point(24, 21)
        Me.AcceptButton.Name = StringDecoder.GetString(-943669606)
        Me.AcceptButton.Size = New System.Drawing.Size(189, 23)
        Me.AcceptButton.TabIndex = 0
        Me.AcceptButton.Text = StringDecoder.GetString(-943675968)
        Me.AcceptButton.UseVisualStyleBackColor = True
        '
        'CurrencyDisplay
        '
        Me.CurrencyDisplay.BackColor = System.Drawing.Color.Transparent
        Me.CurrencyDisplay.Location = New System.Drawing.Point(256, 162)
        Me.CurrencyDisplay.Name = StringDecoder.GetString(-943675926)
        Me.CurrencyDisplay.Size = New System.Drawing.Size(326, 20)
        Me.CurrencyDisplay.TabIndex = 0
        '
        'FolioLabel
        '
        Me.FolioLabel.AutoSize = True
        Me.FolioLabel.Location = New System.Drawing.Point(21, 5)
        Me.FolioLabel.Name = StringDecoder.GetString(-943713664)
        Me.FolioLabel.Size = New System.Drawing.Size(43, 13)
        Me.FolioLabel.TabIndex = 0
        Me.FolioLabel.Text = StringDecoder.GetString(-943675917)
        '
        'PaymentTermLabel
        '
        Me.PaymentTermLabel.AutoSize = True
        Me.PaymentTermLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PaymentTermLabel.Location = New System.Drawing.Point(201, 166)
        Me.PaymentTermLabel.Name = StringDecoder.GetString(-943676415)
        Me.PaymentTermLabel.Size = New System.Drawing.Size(45, 13)
        Me.PaymentTermLabel.TabIndex = 4
        Me.PaymentTermLabel.Text = StringDecoder.GetString(-943670494)
        '
        'ClientLabel
        '
        Me.ClientLabel.AutoSize = True
        Me.ClientLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClientLabel.Location = New System.Drawing.Point(70, 5)
        Me.ClientLabel.Name = StringDecoder.GetString(-943676399)
        Me.ClientLabel.Size = New System.Drawing.Size(23, 13)
        Me.ClientLabel.TabIndex = 2
        Me.ClientLabel.Text = StringDecoder.GetString(-943676384)
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoteLabel.Location = New System.Drawing.Point(242, 142)
        Me.NoteLabel.Name = StringDecoder.GetString(-943676355)
        Me.NoteLabel.Size = New System.Drawing.Size(45, 13)
        Me.NoteLabel.TabIndex = 4
        Me.NoteLabel.Text = StringDecoder.GetString(-943670494)
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'WarningLabel
        '
        Me.WarningLabel.AutoSize = True
        Me.WarningLabel.Location = New System.Drawing.Point(21, 51)
        Me.WarningLabel.Name = StringDecoder.GetString(-943676347)
        Me.WarningLabel.Size = New System.Drawing.Size(96, 13)
        Me.WarningLabel.TabIndex = 3
        Me.WarningLabel.Text = StringDecoder.GetString(-943676312)
        '
        'DateLabel
        '
        Me.DateLabel.AutoSize = True
        Me.DateLabel.Location = New System.Drawing.Point(21, 73)
        Me.DateLabel.Name = StringDecoder.GetString(-943676299)
        Me.DateLabel.Size = New System.Drawing.Size(62, 13)
        Me.DateLabel.TabIndex = 3
        Me.DateLabel.Text = StringDecoder.GetString(-943676263)
        '
        'ConceptLabel
        '
        Me.ConceptLabel.AutoSize = True
        Me.ConceptLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConceptLabel.Location = New System.Drawing.Point(242, 119)
        Me.ConceptLabel.Name = StringDecoder.GetString(-943710925)
        Me.ConceptLabel.Size = New System.Drawing.Size(45, 13)
        Me.ConceptLabel.TabIndex = 4
        Me.ConceptLabel.Text = StringDecoder.GetString(-943670494)
        '
        'AmountLabel
        '
        Me.AmountLabel.AutoSize = True
        Me.AmountLabel.Location = New System.Drawing.Point(21, 96)
        Me.AmountLabel.Name = StringDecoder.GetString(-943676248)
        Me.AmountLabel.Size = New System.Drawing.Size(75, 13)
        Me.AmountLabel.TabIndex = 3
        Me.AmountLabel.Text = StringDecoder.GetString(-943676228)
        '
        'CodeLabel
        '
        Me.CodeLabel.AutoSize = True
        Me.CodeLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodeLabel.Location = New System.Drawing.Point(242, 96)
        Me.CodeLabel.Name = StringDecoder.GetString(-943676223)
        Me.CodeLabel.Size = New System.Drawing.Size(45, 13)
        Me.CodeLabel.TabIndex = 4
        Me.CodeLabel.Text = StringDecoder.GetString(-943670494)
        '
        'NumberLabel
        '
        Me.NumberLabel.AutoSize = True
        Me.NumberLabel.Location = New System.Drawing.Point(21, 119)
        Me.NumberLabel.Name = StringDecoder.GetString(-943676204)
        Me.NumberLabel.Size = New System.Drawing.Size(112, 13)
        Me.NumberLabel.TabIndex = 3
        Me.NumberLabel.Text = StringDecoder.GetString(-943676168)
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoLabel.Location = New System.Drawing.Point(242, 51)
        Me.InfoLabel.Name = StringDecoder.GetString(-943675644)
        Me.InfoLabel.Size = New System.Drawing.Size(45, 13)
        Me.InfoLabel.TabIndex = 4
        Me.InfoLabel.Text = StringDecoder.GetString(-943670494)
        '
        'TaxLabel
        '
        Me.TaxLabel.AutoSize = True
        Me.TaxLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TaxLabel.Location = New System.Drawing.Point(242, 73)
        Me.TaxLabel.Name = StringDecoder.GetString(-943675627)
        Me.TaxLabel.Size = New System.Drawing.Size(45, 13)
        Me.TaxLabel.TabIndex = 4
        Me.TaxLabel.Text = StringDecoder.GetString(-943670494)
        '
        'SeriesLabel
        '
        Me.SeriesLabel.AutoSize = True
        Me.SeriesLabel.Location = New System.Drawing.Point(21, 142)
        Me.SeriesLabel.Name = StringDecoder.GetString(-943675610)
        Me.SeriesLabel.Size = New System.Drawing.Size(87, 13)
        Me.SeriesLabel.TabIndex = 3
        Me.SeriesLabel.Text = StringDecoder.GetString(-943675574)
        '
        'BalanceLabel
        '
        Me.BalanceLabel.AutoSize = True
        Me.BalanceLabel.Location = New System.Drawing.Point(21, 166)
        Me.BalanceLabel.Name = StringDecoder.GetString(-943675568)
        Me.BalanceLabel.Size = New System.Drawing.Size(46, 13)
        Me.BalanceLabel.TabIndex = 3
        Me.BalanceLabel.Text = StringDecoder.GetString(-943705282)
        '
        'MainToolStrip
        '
        Me.MainToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.MainToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = StringDecoder.GetString(-943681590)
        Me.MainToolStrip.ShowItemToolTips = False
        Me.MainToolStrip.Size = New System.Drawing.Size(609, 25)
        Me.MainToolStrip.TabIndex = 12
        '
        'ActiveCheckBox
        '
        Me.ActiveCheckBox.AutoSize = True
        Me.ActiveCheckBox.Location = New System.Drawing.Point(204, 6)
        Me.ActiveCheckBox.Name = StringDecoder.GetString(-943675545)
        Me.ActiveCheckBox.Size = New System.Drawing.Size(223, 17)
        Me.ActiveCheckBox.TabIndex = 0
        Me.ActiveCheckBox.Text = StringDecoder.GetString(-943675506)
        Me.ActiveCheckBox.UseVisualStyleBackColor = True
        '
        'frmImportarFactura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(609, 493)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.MainToolStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.GetString(-943675459)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringDecoder.GetString(-943675459)
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.FooterPanel.PerformLayout()
        Me.ButtonsPanel.ResumeLayout(False)
        Me.ButtonsPanel.PerformLayout()
        Me.DetailsPanel.ResumeLayout(False)
        Me.DetailsPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
