Partial Class frm_cmCompra
    Inherits frmDatos

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.TopCancelButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.SearchTextBox = New System.Windows.Forms.TextBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.CaptureControl = New objCaptura.Captura()
        Me.SummaryPanel = New System.Windows.Forms.Panel()
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.CodeBox = New System.Windows.Forms.TextBox()
        Me.CodeLabel = New System.Windows.Forms.Label()
        Me.CodePanel = New System.Windows.Forms.Panel()
        Me.AmountBox = New System.Windows.Forms.TextBox()
        Me.AmountLabel2 = New System.Windows.Forms.Label()
        Me.FooterPanel2 = New System.Windows.Forms.Panel()
        Me.AmountPanel = New System.Windows.Forms.Panel()
        Me.TotalsPanel = New System.Windows.Forms.Panel()
        Me.CurrencyControl = New DrataLor.ocxMostrarMoneda()
        Me.AmountLabel = New System.Windows.Forms.Label()
        Me.PaymentPanel = New System.Windows.Forms.Panel()
        Me.TotalLabel = New System.Windows.Forms.Label()
        Me.TaxLabel = New System.Windows.Forms.Label()
        Me.PaymentAcceptButton = New System.Windows.Forms.Button()
        Me.TotalsPanel2 = New System.Windows.Forms.Panel()
        Me.PaymentMethodControl = New DrataLor.ocxFormaPago()
        Me.CurrencyLabel = New System.Windows.Forms.Label()
        Me.LinePanel = New System.Windows.Forms.Panel()
        Me.CustomerLabel = New System.Windows.Forms.Label()
        Me.LineLabel = New System.Windows.Forms.Label()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.LinesPanel = New System.Windows.Forms.Panel()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.NoteBox = New System.Windows.Forms.TextBox()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.ConceptPanel = New System.Windows.Forms.Panel()
        Me.DocumentConceptControl = New DrataLor.ocxConceptoDocumento()
        Me.ConceptLabel = New System.Windows.Forms.Label()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.CustomerCodeControl = New DrataLor.ocxCodigoCliente()
        Me.FolioLabel = New System.Windows.Forms.Label()
        Me.PaymentSelector = New DateDisplay()
        Me.DocumentFolioControl = New DrataLor.ocxFolioDocumento()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolStripPanel = New System.Windows.Forms.Panel()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.LineCaptureControl = New objCaptura.Captura()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.GridPanel = New System.Windows.Forms.Panel()
        Me.DataLookup = New ContentHost()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.TopPanel.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.SummaryPanel.SuspendLayout()
        Me.FilterPanel.SuspendLayout()
        Me.StatusPanel.SuspendLayout()
        Me.CodePanel.SuspendLayout()
        Me.AmountPanel.SuspendLayout()
        Me.TotalsPanel.SuspendLayout()
        Me.PaymentPanel.SuspendLayout()
        Me.TotalsPanel2.SuspendLayout()
        Me.LinePanel.SuspendLayout()
        Me.LinesPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.ConceptPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.ToolStripPanel.SuspendLayout()
        Me.GridPanel.SuspendLayout()
        Me.SuspendLayout()
        Me.TopPanel.Controls.Add(Me.SaveButton)
        Me.TopPanel.Controls.Add(Me.TopCancelButton)
        Me.TopPanel.Controls.Add(Me.PrintButton)
        Me.TopPanel.Controls.Add(Me.SearchTextBox)
        Me.TopPanel.Controls.Add(Me.TitleLabel)
        Me.TopPanel.Location = New System.Drawing.Point(789, 314)
        Me.TopPanel.Name = StringDecoder.GetString(-943653022)
        Me.TopPanel.Size = New System.Drawing.Size(545, 228)
        Me.TopPanel.TabIndex = 15
        Me.TopPanel.TabStop = True
        Me.TopPanel.Visible = False
        Me.SaveButton.ForeColor = System.Drawing.Color.Black
        Me.SaveButton.Location = New System.Drawing.Point(382, 199)
        Me.SaveButton.Name = StringDecoder.GetString(-943653002)
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 1
        Me.SaveButton.Text = StringDecoder.GetString(-943652976)
        Me.SaveButton.UseVisualStyleBackColor = True
        Me.TopCancelButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TopCancelButton.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopCancelButton.ForeColor = System.Drawing.Color.Black
        Me.TopCancelButton.Location = New System.Drawing.Point(500, 1)
        Me.TopCancelButton.Name = StringDecoder.GetString(-943652960)
        Me.TopCancelButton.Size = New System.Drawing.Size(38, 19)
        Me.TopCancelButton.TabIndex = 3
        Me.TopCancelButton.TabStop = False
        Me.TopCancelButton.Text = StringDecoder.GetString(-943652917)
        Me.TopCancelButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.TopCancelButton.UseVisualStyleBackColor = True
        Me.PrintButton.ForeColor = System.Drawing.Color.Black
        Me.PrintButton.Location = New System.Drawing.Point(463, 199)
        Me.PrintButton.Name = StringDecoder.GetString(-943652925)
        Me.PrintButton.Size = New System.Drawing.Size(75, 23)
        Me.PrintButton.TabIndex = 2
        Me.PrintButton.Text = StringDecoder.GetString(-943685496)
        Me.PrintButton.UseVisualStyleBackColor = True
        Me.SearchTextBox.Location = New System.Drawing.Point(6, 21)
        Me.SearchTextBox.MaxLength = 10000
        Me.SearchTextBox.Multiline = True
        Me.SearchTextBox.Name = StringDecoder.GetString(-943652884)
        Me.SearchTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.SearchTextBox.Size = New System.Drawing.Size(532, 172)
        Me.SearchTextBox.TabIndex = 0
        Me.SearchTextBox.TabStop = False
        Me.SearchTextBox.Tag = ""
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(3, 5)
        Me.TitleLabel.Name = StringDecoder.GetString(-943676204)
        Me.TitleLabel.Size = New System.Drawing.Size(126, 13)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = StringDecoder.GetString(-943653367)
        Me.DetailPanel.BackColor = System.Drawing.SystemColors.Window
        Me.DetailPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailPanel.Controls.Add(Me.CaptureControl)
        Me.DetailPanel.Controls.Add(Me.SummaryPanel)
        Me.DetailPanel.Controls.Add(Me.AmountPanel)
        Me.DetailPanel.Location = New System.Drawing.Point(69, 79)
        Me.DetailPanel.Name = StringDecoder.GetString(-943684543)
        Me.DetailPanel.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.DetailPanel.Size = New System.Drawing.Size(871, 374)
        Me.DetailPanel.TabIndex = 16
        Me.DetailPanel.Visible = False
        Me.CaptureControl.BackColor = System.Drawing.SystemColors.Control
        Me.CaptureControl.Bloqueado = False
        Me.CaptureControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CaptureControl.ColorFondo = System.Drawing.Color.Empty
        Me.CaptureControl.ColorTitulo = System.Drawing.Color.Empty
        Me.CaptureControl.ColumnaSeleccionada = 0
        Me.CaptureControl.Dibujar = False
        Me.CaptureControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CaptureControl.LineaSeleccionada = 0
        Me.CaptureControl.Location = New System.Drawing.Point(10, 194)
        Me.CaptureControl.Margin = New System.Windows.Forms.Padding(0)
        Me.CaptureControl.Name = StringDecoder.GetString(-943661261)
        Me.CaptureControl.NombreColumnaSeleccionada = ""
        Me.CaptureControl.Size = New System.Drawing.Size(849, 68)
        Me.CaptureControl.TabIndex = 1
        Me.SummaryPanel.Controls.Add(Me.FilterPanel)
        Me.SummaryPanel.Controls.Add(Me.FooterPanel2)
        Me.SummaryPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SummaryPanel.Location = New System.Drawing.Point(10, 262)
        Me.SummaryPanel.Name = StringDecoder.GetString(-943665169)
        Me.SummaryPanel.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.SummaryPanel.Size = New System.Drawing.Size(849, 110)
        Me.SummaryPanel.TabIndex = 2
        Me.FilterPanel.Controls.Add(Me.StatusPanel)
        Me.FilterPanel.Controls.Add(Me.CodePanel)
        Me.FilterPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterPanel.Location = New System.Drawing.Point(0, 10)
        Me.FilterPanel.Name = StringDecoder.GetString(-943653335)
        Me.FilterPanel.Size = New System.Drawing.Size(799, 100)
        Me.FilterPanel.TabIndex = 5
        Me.StatusPanel.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.StatusPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StatusPanel.Controls.Add(Me.CodeBox)
        Me.StatusPanel.Controls.Add(Me.CodeLabel)
        Me.StatusPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.StatusPanel.Location = New System.Drawing.Point(300, 0)
        Me.StatusPanel.Name = StringDecoder.GetString(-943653316)
        Me.StatusPanel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.StatusPanel.Size = New System.Drawing.Size(350, 100)
        Me.StatusPanel.TabIndex = 0
        Me.StatusPanel.Visible = False
        Me.CodeBox.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.CodeBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CodeBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CodeBox.Location = New System.Drawing.Point(5, 16)
        Me.CodeBox.Multiline = True
        Me.CodeBox.Name = StringDecoder.GetString(-943653307)
        Me.CodeBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CodeBox.Size = New System.Drawing.Size(338, 77)
        Me.CodeBox.TabIndex = 0
        Me.CodeBox.Tag = ""
        Me.CodeLabel.AutoSize = True
        Me.CodeLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CodeLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodeLabel.Location = New System.Drawing.Point(5, 0)
        Me.CodeLabel.Name = StringDecoder.GetString(-943607203)
        Me.CodeLabel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.CodeLabel.Size = New System.Drawing.Size(91, 16)
        Me.CodeLabel.TabIndex = 0
        Me.CodeLabel.Text = StringDecoder.GetString(-943653258)
        Me.CodePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CodePanel.Controls.Add(Me.AmountBox)
        Me.CodePanel.Controls.Add(Me.AmountLabel2)
        Me.CodePanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.CodePanel.Location = New System.Drawing.Point(0, 0)
        Me.CodePanel.Name = StringDecoder.GetString(-943653222)
        Me.CodePanel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.CodePanel.Size = New System.Drawing.Size(300, 100)
        Me.CodePanel.TabIndex = 1
        Me.AmountBox.BackColor = System.Drawing.Color.White
        Me.AmountBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AmountBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AmountBox.Location = New System.Drawing.Point(5, 16)
        Me.AmountBox.Multiline = True
        Me.AmountBox.Name = StringDecoder.GetString(-943653213)
        Me.AmountBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.AmountBox.Size = New System.Drawing.Size(288, 77)
        Me.AmountBox.TabIndex = 0
        Me.AmountBox.Tag = ""
        Me.AmountLabel2.AutoSize = True
        Me.AmountLabel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.AmountLabel2.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AmountLabel2.Location = New System.Drawing.Point(5, 0)
        Me.AmountLabel2.Name = StringDecoder.GetString(-943669505)
        Me.AmountLabel2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.AmountLabel2.Size = New System.Drawing.Size(91, 16)
        Me.AmountLabel2.TabIndex = 0
        Me.AmountLabel2.Text = StringDecoder.GetString(-943653258)
        Me.FooterPanel2.AutoSize = True
        Me.FooterPanel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.FooterPanel2.Location = New System.Drawing.Point(799, 10)
        Me.FooterPanel2.MinimumSize = New System.Drawing.Size(50, 0)
        Me.FooterPanel2.Name = StringDecoder.GetString(-943653198)
        Me.FooterPanel2.Size = New System.Drawing.Size(50, 100)
        Me.FooterPanel2.TabIndex = 3
        Me.AmountPanel.AutoSize = True
        Me.AmountPanel.Controls.Add(Me.TotalsPanel)
        Me.AmountPanel.Controls.Add(Me.PaymentPanel)
        Me.AmountPanel.Controls.Add(Me.TotalsPanel2)
        Me.AmountPanel.Controls.Add(Me.LinePanel)
        Me.AmountPanel.Controls.Add(Me.LinesPanel)
        Me.AmountPanel.Controls.Add(Me.BottomPanel)
        Me.AmountPanel.Controls.Add(Me.PaymentSelector)
        Me.AmountPanel.Controls.Add(Me.DocumentFolioControl)
        Me.AmountPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AmountPanel.Location = New System.Drawing.Point(10, 10)
        Me.AmountPanel.Name = StringDecoder.GetString(-943667909)
        Me.AmountPanel.Size = New System.Drawing.Size(849, 184)
        Me.AmountPanel.TabIndex = 0
        Me.TotalsPanel.AutoSize = True
        Me.TotalsPanel.Controls.Add(Me.CurrencyControl)
        Me.TotalsPanel.Controls.Add(Me.AmountLabel)
        Me.TotalsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TotalsPanel.Location = New System.Drawing.Point(0, 158)
        Me.TotalsPanel.Name = StringDecoder.GetString(-943607200)
        Me.TotalsPanel.Size = New System.Drawing.Size(690, 26)
        Me.TotalsPanel.TabIndex = 5
        Me.CurrencyControl.AutoSize = True
        Me.CurrencyControl.BackColor = System.Drawing.SystemColors.Window
        Me.CurrencyControl.Location = New System.Drawing.Point(169, 3)
        Me.CurrencyControl.Name = StringDecoder.GetString(-943675926)
        Me.CurrencyControl.Size = New System.Drawing.Size(326, 20)
        Me.CurrencyControl.TabIndex = 0
        Me.AmountLabel.Location = New System.Drawing.Point(82, 6)
        Me.AmountLabel.Name = StringDecoder.GetString(-943676248)
        Me.AmountLabel.Size = New System.Drawing.Size(81, 13)
        Me.AmountLabel.TabIndex = 17
        Me.AmountLabel.Text = StringDecoder.GetString(-943705282)
        Me.AmountLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.PaymentPanel.AutoSize = True
        Me.PaymentPanel.Controls.Add(Me.TotalLabel)
        Me.PaymentPanel.Controls.Add(Me.TaxLabel)
        Me.PaymentPanel.Controls.Add(Me.PaymentAcceptButton)
        Me.PaymentPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PaymentPanel.Location = New System.Drawing.Point(0, 130)
        Me.PaymentPanel.Name = StringDecoder.GetString(-943607184)
        Me.PaymentPanel.Size = New System.Drawing.Size(690, 28)
        Me.PaymentPanel.TabIndex = 4
        Me.TotalLabel.AutoSize = True
        Me.TotalLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalLabel.Location = New System.Drawing.Point(169, 6)
        Me.TotalLabel.Name = StringDecoder.GetString(-943607162)
        Me.TotalLabel.Size = New System.Drawing.Size(75, 13)
        Me.TotalLabel.TabIndex = 21
        Me.TotalLabel.Text = StringDecoder.GetString(-943666915)
        Me.TaxLabel.Location = New System.Drawing.Point(3, -1)
        Me.TaxLabel.Name = StringDecoder.GetString(-943607124)
        Me.TaxLabel.Size = New System.Drawing.Size(160, 26)
        Me.TaxLabel.TabIndex = 0
        Me.TaxLabel.Text = StringDecoder.GetString(-943607117)
        Me.TaxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PaymentAcceptButton.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.PaymentAcceptButton.Location = New System.Drawing.Point(169, 3)
        Me.PaymentAcceptButton.Name = StringDecoder.GetString(-943607086)
        Me.PaymentAcceptButton.Size = New System.Drawing.Size(168, 22)
        Me.PaymentAcceptButton.TabIndex = 22
        Me.PaymentAcceptButton.UseVisualStyleBackColor = False
        Me.PaymentAcceptButton.Visible = False
        Me.TotalsPanel2.AutoSize = True
        Me.TotalsPanel2.Controls.Add(Me.PaymentMethodControl)
        Me.TotalsPanel2.Controls.Add(Me.CurrencyLabel)
        Me.TotalsPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TotalsPanel2.Location = New System.Drawing.Point(0, 104)
        Me.TotalsPanel2.Name = StringDecoder.GetString(-943607048)
        Me.TotalsPanel2.Size = New System.Drawing.Size(690, 26)
        Me.TotalsPanel2.TabIndex = 3
        Me.PaymentMethodControl.BackColor = System.Drawing.SystemColors.Window
        Me.PaymentMethodControl.IndiceCliente = 0L
        Me.PaymentMethodControl.IndiceFormaPago = 0L
        Me.PaymentMethodControl.LeyendaFormaPago = ""
        Me.PaymentMethodControl.Location = New System.Drawing.Point(169, 3)
        Me.PaymentMethodControl.Name = StringDecoder.GetString(-943676077)
        Me.PaymentMethodControl.Size = New System.Drawing.Size(276, 20)
        Me.PaymentMethodControl.TabIndex = 0
        Me.CurrencyLabel.Location = New System.Drawing.Point(3, 6)
        Me.CurrencyLabel.Name = StringDecoder.GetString(-943675610)
        Me.CurrencyLabel.Size = New System.Drawing.Size(160, 15)
        Me.CurrencyLabel.TabIndex = 0
        Me.CurrencyLabel.Text = StringDecoder.GetString(-943604467)
        Me.CurrencyLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LinePanel.Controls.Add(Me.CustomerLabel)
        Me.LinePanel.Controls.Add(Me.LineLabel)
        Me.LinePanel.Controls.Add(Me.RefreshButton)
        Me.LinePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LinePanel.Location = New System.Drawing.Point(0, 78)
        Me.LinePanel.Name = StringDecoder.GetString(-943604463)
        Me.LinePanel.Size = New System.Drawing.Size(690, 26)
        Me.LinePanel.TabIndex = 2
        Me.CustomerLabel.Location = New System.Drawing.Point(3, -1)
        Me.CustomerLabel.Name = StringDecoder.GetString(-943676299)
        Me.CustomerLabel.Size = New System.Drawing.Size(160, 26)
        Me.CustomerLabel.TabIndex = 0
        Me.CustomerLabel.Text = StringDecoder.GetString(-943604423)
        Me.CustomerLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LineLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LineLabel.Location = New System.Drawing.Point(169, 2)
        Me.LineLabel.Name = StringDecoder.GetString(-943604413)
        Me.LineLabel.Size = New System.Drawing.Size(252, 21)
        Me.LineLabel.TabIndex = 21
        Me.LineLabel.Text = StringDecoder.GetString(-943666915)
        Me.LineLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.RefreshButton.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.RefreshButton.Location = New System.Drawing.Point(169, 1)
        Me.RefreshButton.Name = StringDecoder.GetString(-943604373)
        Me.RefreshButton.Size = New System.Drawing.Size(168, 22)
        Me.RefreshButton.TabIndex = 22
        Me.RefreshButton.UseVisualStyleBackColor = False
        Me.RefreshButton.Visible = False
        Me.LinesPanel.Controls.Add(Me.FooterPanel)
        Me.LinesPanel.Controls.Add(Me.ConceptPanel)
        Me.LinesPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LinesPanel.Location = New System.Drawing.Point(0, 52)
        Me.LinesPanel.Name = StringDecoder.GetString(-943604365)
        Me.LinesPanel.Size = New System.Drawing.Size(690, 26)
        Me.LinesPanel.TabIndex = 1
        Me.FooterPanel.AutoSize = True
        Me.FooterPanel.Controls.Add(Me.NoteBox)
        Me.FooterPanel.Controls.Add(Me.NoteLabel)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.FooterPanel.Location = New System.Drawing.Point(249, 0)
        Me.FooterPanel.Name = StringDecoder.GetString(-943604321)
        Me.FooterPanel.Size = New System.Drawing.Size(379, 26)
        Me.FooterPanel.TabIndex = 1
        Me.NoteBox.Location = New System.Drawing.Point(169, 3)
        Me.NoteBox.Name = StringDecoder.GetString(-943654494)
        Me.NoteBox.Size = New System.Drawing.Size(207, 20)
        Me.NoteBox.TabIndex = 0
        Me.NoteBox.Tag = StringDecoder.GetString(-943654475)
        Me.NoteLabel.Location = New System.Drawing.Point(9, 6)
        Me.NoteLabel.Name = StringDecoder.GetString(-943665485)
        Me.NoteLabel.Size = New System.Drawing.Size(154, 17)
        Me.NoteLabel.TabIndex = 18
        Me.NoteLabel.Text = StringDecoder.GetString(-943692385)
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ConceptPanel.AutoSize = True
        Me.ConceptPanel.Controls.Add(Me.DocumentConceptControl)
        Me.ConceptPanel.Controls.Add(Me.ConceptLabel)
        Me.ConceptPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.ConceptPanel.Location = New System.Drawing.Point(0, 0)
        Me.ConceptPanel.Name = StringDecoder.GetString(-943654459)
        Me.ConceptPanel.Size = New System.Drawing.Size(249, 26)
        Me.ConceptPanel.TabIndex = 0
        Me.ConceptPanel.Visible = False
        Me.DocumentConceptControl.BackColor = System.Drawing.Color.Transparent
        Me.DocumentConceptControl.IndiceConceptoDocumento = 0L
        Me.DocumentConceptControl.Location = New System.Drawing.Point(169, 3)
        Me.DocumentConceptControl.Name = StringDecoder.GetString(-943654441)
        Me.DocumentConceptControl.Size = New System.Drawing.Size(77, 20)
        Me.DocumentConceptControl.TabIndex = 1
        Me.ConceptLabel.Location = New System.Drawing.Point(79, 7)
        Me.ConceptLabel.Name = StringDecoder.GetString(-943670349)
        Me.ConceptLabel.Size = New System.Drawing.Size(84, 13)
        Me.ConceptLabel.TabIndex = 1
        Me.ConceptLabel.Text = StringDecoder.GetString(-943702983)
        Me.ConceptLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.BottomPanel.AutoSize = True
        Me.BottomPanel.Controls.Add(Me.CustomerCodeControl)
        Me.BottomPanel.Controls.Add(Me.FolioLabel)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BottomPanel.Location = New System.Drawing.Point(0, 24)
        Me.BottomPanel.Name = StringDecoder.GetString(-943604317)
        Me.BottomPanel.Size = New System.Drawing.Size(690, 28)
        Me.BottomPanel.TabIndex = 0
        Me.CustomerCodeControl.AutoScroll = True
        Me.CustomerCodeControl.BackColor = System.Drawing.SystemColors.Window
        Me.CustomerCodeControl.IndiceCliente = 0L
        Me.CustomerCodeControl.IndiceDireccion = 0L
        Me.CustomerCodeControl.Location = New System.Drawing.Point(169, 5)
        Me.CustomerCodeControl.MostrarDireccion = False
        Me.CustomerCodeControl.Name = StringDecoder.GetString(-943654588)
        Me.CustomerCodeControl.Size = New System.Drawing.Size(296, 20)
        Me.CustomerCodeControl.TabIndex = 0
        Me.FolioLabel.Location = New System.Drawing.Point(3, 8)
        Me.FolioLabel.Name = StringDecoder.GetString(-943655754)
        Me.FolioLabel.Size = New System.Drawing.Size(160, 15)
        Me.FolioLabel.TabIndex = 0
        Me.FolioLabel.Text = StringDecoder.GetString(-943604275)
        Me.FolioLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.PaymentSelector.BackColor = System.Drawing.Color.Transparent
        Me.PaymentSelector.Dock = System.Windows.Forms.DockStyle.Top
        Me.PaymentSelector.Fecha = New Date(CType(0, Long))
        Me.PaymentSelector.Location = New System.Drawing.Point(0, 0)
        Me.PaymentSelector.MinimumSize = New System.Drawing.Size(0, 24)
        Me.PaymentSelector.Name = StringDecoder.GetString(-943654407)
        Me.PaymentSelector.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.PaymentSelector.Size = New System.Drawing.Size(690, 24)
        Me.PaymentSelector.TabIndex = 17
        Me.DocumentFolioControl.AutoSize = True
        Me.DocumentFolioControl.BackColor = System.Drawing.SystemColors.Window
        Me.DocumentFolioControl.Dock = System.Windows.Forms.DockStyle.Right
        Me.DocumentFolioControl.EstadoSurtido = DrataLor.Estructuras.dcEstadoSurtido.Pendiente
        Me.DocumentFolioControl.Folio = 0L
        Me.DocumentFolioControl.IndiceFolio = 0L
        Me.DocumentFolioControl.Location = New System.Drawing.Point(690, 0)
        Me.DocumentFolioControl.MinimumSize = New System.Drawing.Size(0, 82)
        Me.DocumentFolioControl.Name = StringDecoder.GetString(-943654902)
        Me.DocumentFolioControl.Serie = ""
        Me.DocumentFolioControl.Size = New System.Drawing.Size(159, 184)
        Me.DocumentFolioControl.TabIndex = 4
        Me.DocumentFolioControl.TabStop = False
        Me.MainToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.MainToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 13)
        Me.MainToolStrip.Name = StringDecoder.GetString(-943681590)
        Me.MainToolStrip.ShowItemToolTips = False
        Me.MainToolStrip.Size = New System.Drawing.Size(1004, 25)
        Me.MainToolStrip.TabIndex = 22
        Me.ToolStripPanel.Controls.Add(Me.EditButton)
        Me.ToolStripPanel.Controls.Add(Me.LineCaptureControl)
        Me.ToolStripPanel.Controls.Add(Me.NewButton)
        Me.ToolStripPanel.Controls.Add(Me.DeleteButton)
        Me.ToolStripPanel.Controls.Add(Me.OkButton)
        Me.ToolStripPanel.Controls.Add(Me.CloseButton)
        Me.ToolStripPanel.Location = New System.Drawing.Point(698, 54)
        Me.ToolStripPanel.Name = StringDecoder.GetString(-943654834)
        Me.ToolStripPanel.Size = New System.Drawing.Size(776, 262)
        Me.ToolStripPanel.TabIndex = 23
        Me.ToolStripPanel.TabStop = True
        Me.ToolStripPanel.Visible = False
        Me.EditButton.ForeColor = System.Drawing.Color.Black
        Me.EditButton.Location = New System.Drawing.Point(219, 236)
        Me.EditButton.Name = StringDecoder.GetString(-943673665)
        Me.EditButton.Size = New System.Drawing.Size(95, 23)
        Me.EditButton.TabIndex = 2
        Me.EditButton.Text = StringDecoder.GetString(-943654830)
        Me.EditButton.UseVisualStyleBackColor = True
        Me.LineCaptureControl.BackColor = System.Drawing.SystemColors.Control
        Me.LineCaptureControl.Bloqueado = False
        Me.LineCaptureControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LineCaptureControl.ColorFondo = System.Drawing.Color.Empty
        Me.LineCaptureControl.ColorTitulo = System.Drawing.Color.Empty
        Me.LineCaptureControl.ColumnaSeleccionada = 0
        Me.LineCaptureControl.Dibujar = False
        Me.LineCaptureControl.LineaSeleccionada = 0
        Me.LineCaptureControl.Location = New System.Drawing.Point(6, 23)
        Me.LineCaptureControl.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCaptureControl.Name = StringDecoder.GetString(-943668798)
        Me.LineCaptureControl.NombreColumnaSeleccionada = ""
        Me.LineCaptureControl.Size = New System.Drawing.Size(765, 210)
        Me.LineCaptureControl.TabIndex = 0
        Me.NewButton.AutoSize = True
        Me.NewButton.ForeColor = System.Drawing.Color.Black
        Me.NewButton.Location = New System.Drawing.Point(6, 236)
        Me.NewButton.Name = StringDecoder.GetString(-943669606)
        Me.NewButton.Size = New System.Drawing.Size(207, 23)
        Me.NewButton.TabIndex = 1
        Me.NewButton.Text = StringDecoder.GetString(-943654809)
        Me.NewButton.UseVisualStyleBackColor = True
        Me.DeleteButton.ForeColor = System.Drawing.Color.Black
        Me.DeleteButton.Location = New System.Drawing.Point(617, 236)
        Me.DeleteButton.Name = StringDecoder.GetString(-943654764)
        Me.DeleteButton.Size = New System.Drawing.Size(75, 23)
        Me.DeleteButton.TabIndex = 3
        Me.DeleteButton.Text = StringDecoder.GetString(-943652976)
        Me.DeleteButton.UseVisualStyleBackColor = True
        Me.OkButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OkButton.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OkButton.ForeColor = System.Drawing.Color.Black
        Me.OkButton.Location = New System.Drawing.Point(733, 1)
        Me.OkButton.Name = StringDecoder.GetString(-943654722)
        Me.OkButton.Size = New System.Drawing.Size(38, 19)
        Me.OkButton.TabIndex = 3
        Me.OkButton.TabStop = False
        Me.OkButton.Text = StringDecoder.GetString(-943652917)
        Me.OkButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.OkButton.UseVisualStyleBackColor = True
        Me.CloseButton.ForeColor = System.Drawing.Color.Black
        Me.CloseButton.Location = New System.Drawing.Point(698, 236)
        Me.CloseButton.Name = StringDecoder.GetString(-943654695)
        Me.CloseButton.Size = New System.Drawing.Size(75, 23)
        Me.CloseButton.TabIndex = 4
        Me.CloseButton.Text = StringDecoder.GetString(-943685496)
        Me.CloseButton.UseVisualStyleBackColor = True
        Me.GridPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridPanel.Controls.Add(Me.DataLookup)
        Me.GridPanel.Location = New System.Drawing.Point(395, 55)
        Me.GridPanel.Name = StringDecoder.GetString(-943684102)
        Me.GridPanel.Size = New System.Drawing.Size(403, 197)
        Me.GridPanel.TabIndex = 26
        Me.DataLookup.BackColor = System.Drawing.SystemColors.Window
        Me.DataLookup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataLookup.Location = New System.Drawing.Point(0, 0)
        Me.DataLookup.Name = StringDecoder.GetString(-943621642)
        Me.DataLookup.Size = New System.Drawing.Size(401, 195)
        Me.DataLookup.TabIndex = 0
        Me.DateLabel.AutoSize = True
        Me.DateLabel.Location = New System.Drawing.Point(49, 116)
        Me.DateLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.DateLabel.Name = StringDecoder.GetString(-943654894)
        Me.DateLabel.Size = New System.Drawing.Size(100, 16)
        Me.DateLabel.TabIndex = 27
        Me.DateLabel.Text = StringDecoder.GetString(-943654853)
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.DateLabel.Visible = False
        Me.ClientSize = New System.Drawing.Size(1004, 465)
        Me.Controls.Add(Me.DetailPanel)
        Me.Controls.Add(Me.GridPanel)
        Me.Controls.Add(Me.DateLabel)
        Me.Controls.Add(Me.ToolStripPanel)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.TopPanel)
        Me.Name = StringDecoder.GetString(-943664848)
        Me.Controls.SetChildIndex(Me.TopPanel, 0)
        Me.Controls.SetChildIndex(Me.MainToolStrip, 0)
        Me.Controls.SetChildIndex(Me.ToolStripPanel, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.DateLabel, 0)
        Me.Controls.SetChildIndex(Me.GridPanel, 0)
        Me.Controls.SetChildIndex(Me.DetailPanel, 0)
        Me.TopPanel.ResumeLayout(False)
        Me.TopPanel.PerformLayout()
        Me.DetailPanel.ResumeLayout(False)
        Me.DetailPanel.PerformLayout()
        Me.SummaryPanel.ResumeLayout(False)
        Me.SummaryPanel.PerformLayout()
        Me.FilterPanel.ResumeLayout(False)
        Me.StatusPanel.ResumeLayout(False)
        Me.StatusPanel.PerformLayout()
        Me.CodePanel.ResumeLayout(False)
        Me.CodePanel.PerformLayout()
        Me.AmountPanel.ResumeLayout(False)
        Me.AmountPanel.PerformLayout()
        Me.TotalsPanel.ResumeLayout(False)
        Me.TotalsPanel.PerformLayout()
        Me.PaymentPanel.ResumeLayout(False)
        Me.PaymentPanel.PerformLayout()
        Me.TotalsPanel2.ResumeLayout(False)
        Me.LinePanel.ResumeLayout(False)
        Me.LinesPanel.ResumeLayout(False)
        Me.LinesPanel.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.FooterPanel.PerformLayout()
        Me.ConceptPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.ToolStripPanel.ResumeLayout(False)
        Me.ToolStripPanel.PerformLayout()
        Me.GridPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
