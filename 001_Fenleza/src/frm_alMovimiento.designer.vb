Partial Class frm_alMovimiento
    Inherits frmDatos

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.FirstActionButton = New System.Windows.Forms.Button()
        Me.SecondActionButton = New System.Windows.Forms.Button()
        Me.ThirdActionButton = New System.Windows.Forms.Button()
        Me.EntryTextBox = New System.Windows.Forms.TextBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.CaptureInput = New objCaptura.Captura()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.ButtonsPanel = New System.Windows.Forms.Panel()
        Me.GridPanel = New System.Windows.Forms.Panel()
        Me.CommentTextBox = New System.Windows.Forms.TextBox()
        Me.EtiquetaPrincipal = New System.Windows.Forms.Label()
        Me.PanelFicha = New System.Windows.Forms.Panel()
        Me.CampoTexto = New System.Windows.Forms.TextBox()
        Me.EtiquetaSecundaria = New System.Windows.Forms.Label()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.InputPanel = New System.Windows.Forms.Panel()
        Me.LegendPanel = New System.Windows.Forms.Panel()
        Me.PersonnelInput = New DrataLor.ocxPersonal()
        Me.PersonnelLabel = New System.Windows.Forms.Label()
        Me.SummaryPanel = New System.Windows.Forms.Panel()
        Me.SecondClientCodeInput = New DrataLor.ocxCodigoCliente()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.ClientLabel = New System.Windows.Forms.Label()
        Me.ClientCodeInput = New DrataLor.ocxCodigoCliente()
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.ReferenceTextBox = New System.Windows.Forms.TextBox()
        Me.AmountLabel = New System.Windows.Forms.Label()
        Me.LinesPanel = New System.Windows.Forms.Panel()
        Me.DocumentConceptInput = New DrataLor.ocxConceptoDocumento()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.RegistroActual = New DateDisplay()
        Me.DocumentFolioInput = New DrataLor.ocxFolioDocumento()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.CurrencyDisplay = New DrataLor.ocxMostrarMoneda()
        Me.ActionPanel = New System.Windows.Forms.Panel()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.SecondCaptureInput = New objCaptura.Captura()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.MenuToolStrip = New System.Windows.Forms.ToolStrip()
        Me.MainPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.ButtonsPanel.SuspendLayout()
        Me.GridPanel.SuspendLayout()
        Me.PanelFicha.SuspendLayout()
        Me.InputPanel.SuspendLayout()
        Me.LegendPanel.SuspendLayout()
        Me.SummaryPanel.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.FilterPanel.SuspendLayout()
        Me.LinesPanel.SuspendLayout()
        Me.ActionPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.FirstActionButton)
        Me.MainPanel.Controls.Add(Me.SecondActionButton)
        Me.MainPanel.Controls.Add(Me.ThirdActionButton)
        Me.MainPanel.Controls.Add(Me.EntryTextBox)
        Me.MainPanel.Controls.Add(Me.TitleLabel)
        Me.MainPanel.Location = New System.Drawing.Point(784, 31)
        Me.MainPanel.Name = StringDecoder.GetString(-943653022)
        Me.MainPanel.Size = New System.Drawing.Size(545, 228)
        Me.MainPanel.TabIndex = 15
        Me.MainPanel.TabStop = True
        Me.MainPanel.Visible = False
        '
        'FirstActionButton
        '
        Me.FirstActionButton.ForeColor = System.Drawing.Color.Black
        Me.FirstActionButton.Location = New System.Drawing.Point(382, 199)
        Me.FirstActionButton.Name = StringDecoder.GetString(-943653002)
        Me.FirstActionButton.Size = New System.Drawing.Size(75, 23)
        Me.FirstActionButton.TabIndex = 1
        Me.FirstActionButton.Text = StringDecoder.GetString(-943652976)
        Me.FirstActionButton.UseVisualStyleBackColor = True
        '
        'SecondActionButton
        '
        Me.SecondActionButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SecondActionButton.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondActionButton.ForeColor = System.Drawing.Color.Black
        Me.SecondActionButton.Location = New System.Drawing.Point(500, 1)
        Me.SecondActionButton.Name = StringDecoder.GetString(-943652960)
        Me.SecondActionButton.Size = New System.Drawing.Size(38, 19)
        Me.SecondActionButton.TabIndex = 3
        Me.SecondActionButton.TabStop = False
        Me.SecondActionButton.Text = StringDecoder.GetString(-943652917)
        Me.SecondActionButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SecondActionButton.UseVisualStyleBackColor = True
        '
        'ThirdActionButton
        '
        Me.ThirdActionButton.ForeColor = System.Drawing.Color.Black
        Me.ThirdActionButton.Location = New System.Drawing.Point(463, 199)
        Me.ThirdActionButton.Name = StringDecoder.GetString(-943652925)
        Me.ThirdActionButton.Size = New System.Drawing.Size(75, 23)
        Me.ThirdActionButton.TabIndex = 2
        Me.ThirdActionButton.Text = StringDecoder.GetString(-943685496)
        Me.ThirdActionButton.UseVisualStyleBackColor = True
        '
        'EntryTextBox
        '
        Me.EntryTextBox.Location = New System.Drawing.Point(6, 21)
        Me.EntryTextBox.MaxLength = 10000
        Me.EntryTextBox.Multiline = True
        Me.EntryTextBox.Name = StringDecoder.GetString(-943652884)
        Me.EntryTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.EntryTextBox.Size = New System.Drawing.Size(532, 172)
        Me.EntryTextBox.TabIndex = 0
        Me.EntryTextBox.TabStop = False
        Me.EntryTextBox.Tag = ""
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(3, 5)
        Me.TitleLabel.Name = StringDecoder.GetString(-943676204)
        Me.TitleLabel.Size = New System.Drawing.Size(126, 13)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = StringDecoder.GetString(-943653367)
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = System.Drawing.SystemColors.Window
        Me.HeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderPanel.Controls.Add(Me.CaptureInput)
        Me.HeaderPanel.Controls.Add(Me.ContentPanel)
        Me.HeaderPanel.Controls.Add(Me.InputPanel)
        Me.HeaderPanel.Location = New System.Drawing.Point(33, 79)
        Me.HeaderPanel.Name = StringDecoder.GetString(-943684543)
        Me.HeaderPanel.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.HeaderPanel.Size = New System.Drawing.Size(662, 348)
        Me.HeaderPanel.TabIndex = 16
        Me.HeaderPanel.Visible = False
        '
        'CaptureInput
        '
        Me.CaptureInput.BackColor = System.Drawing.SystemColors.Control
        Me.CaptureInput.Bloqueado = False
        Me.CaptureInput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CaptureInput.ColorFondo = System.Drawing.Color.Empty
        Me.CaptureInput.ColorTitulo = System.Drawing.Color.Empty
        Me.CaptureInput.ColumnaSeleccionada = 0
        Me.CaptureInput.Dibujar = False
        Me.CaptureInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CaptureInput.LineaSeleccionada = 0
        Me.CaptureInput.Location = New System.Drawing.Point(10, 164)
        Me.CaptureInput.Margin = New System.Windows.Forms.Padding(0)
        Me.CaptureInput.Name = StringDecoder.GetString(-943661261)
        Me.CaptureInput.NombreColumnaSeleccionada = ""
        Me.CaptureInput.Size = New System.Drawing.Size(640, 72)
        Me.CaptureInput.TabIndex = 1
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.ButtonsPanel)
        Me.ContentPanel.Controls.Add(Me.FooterPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ContentPanel.Location = New System.Drawing.Point(10, 236)
        Me.ContentPanel.Name = StringDecoder.GetString(-943665169)
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.ContentPanel.Size = New System.Drawing.Size(640, 110)
        Me.ContentPanel.TabIndex = 2
        '
        'ButtonsPanel
        '
        Me.ButtonsPanel.Controls.Add(Me.GridPanel)
        Me.ButtonsPanel.Controls.Add(Me.PanelFicha)
        Me.ButtonsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonsPanel.Location = New System.Drawing.Point(0, 10)
        Me.ButtonsPanel.Name = StringDecoder.GetString(-943653335)
        Me.ButtonsPanel.Size = New System.Drawing.Size(590, 100)
        Me.ButtonsPanel.TabIndex = 6
        '
        'GridPanel
        '
        Me.GridPanel.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.GridPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridPanel.Controls.Add(Me.CommentTextBox)
        Me.GridPanel.Controls.Add(Me.EtiquetaPrincipal)
        Me.GridPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.GridPanel.Location = New System.Drawing.Point(300, 0)
        Me.GridPanel.Name = StringDecoder.GetString(-943653316)
        Me.GridPanel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.GridPanel.Size = New System.Drawing.Size(350, 100)
        Me.GridPanel.TabIndex = 0
        Me.GridPanel.Visible = False
        '
        'CommentTextBox
        '
        Me.CommentTextBox.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.CommentTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CommentTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CommentTextBox.Location = New System.Drawing.Point(5, 16)
        Me.CommentTextBox.Multiline = True
        Me.CommentTextBox.Name = StringDecoder.GetString(-943653307)
        Me.CommentTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CommentTextBox.Size = New System.Drawing.Size(338, 77)
        Me.CommentTextBox.TabIndex = 0
        Me.CommentTextBox.Tag = ""
        '
        'EtiquetaPrincipal
        '
        Me.EtiquetaPrincipal.AutoSize = True
        Me.EtiquetaPrincipal.Dock = System.Windows.Forms.DockStyle.Top
        Me.EtiquetaPrincipal.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetaPrincipal.Location = New System.Drawing.Point(5, 0)
        Me.EtiquetaPrincipal.Name = StringDecoder.GetString(-943653277)
        Me.EtiquetaPrincipal.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.EtiquetaPrincipal.Size = New System.Drawing.Size(91, 16)
        Me.EtiquetaPrincipal.TabIndex = 0
        Me.EtiquetaPrincipal.Text = StringDecoder.GetString(-943653258)
        '
        'PanelFicha
        '
        Me.PanelFicha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelFicha.Controls.Add(Me.CampoTexto)
        Me.PanelFicha.Controls.Add(Me.EtiquetaSecundaria)
        Me.PanelFicha.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelFicha.Location = New System.Drawing.Point(0, 0)
        Me.PanelFicha.Name = StringDecoder.GetString(-943653222)
        Me.PanelFicha.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.PanelFicha.Size = New System.Drawing.Size(300, 100)
        Me.PanelFicha.TabIndex = 1
        '
        'CampoTexto
        '
        Me.CampoTexto.BackColor = System.Drawing.Color.White
        Me.CampoTexto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CampoTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CampoTexto.Location = New System.Drawing.Point(5, 16)
        Me.CampoTexto.Multiline = True
        Me.CampoTexto.Name = StringDecoder.GetString(-943653213)
        Me.CampoTexto.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CampoTexto.Size = New System.Drawing.Size(288, 77)
        Me.CampoTexto.TabIndex = 0
        Me.CampoTexto.Tag = ""
        '
        'EtiquetaSecundaria
        '
        Me.EtiquetaSecundaria.AutoSize = True
        Me.EtiquetaSecundaria.Dock = System.Windows.Forms.DockStyle.Top
        Me.EtiquetaSecundaria.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetaSecundaria.Location = New System.Drawing.Point(5, 0)
        Me.EtiquetaSecundaria.Name = StringDecoder.GetString(-943669505)
        Me.EtiquetaSecundaria.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.EtiquetaSecundaria.Size = New System.Drawing.Size(91, 16)
        Me.EtiquetaSecundaria.TabIndex = 0
        Me.EtiquetaSecundaria.Text = StringDecoder.GetString(-943653258)
        '
        'FooterPanel
        '
        Me.FooterPanel.AutoSize = True
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.FooterPanel.Location = New System.Drawing.Point(590, 10)
        Me.FooterPanel.MinimumSize = New System.Drawing.Size(50, 0)
        Me.FooterPanel.Name = StringDecoder.GetString(-943653198)
        Me.FooterPanel.Size = New System.Drawing.Size(50, 100)
        Me.FooterPanel.TabIndex = 3
        '
        'InputPanel
        '
        Me.InputPanel.AutoSize = True
        Me.InputPanel.Controls.Add(Me.LegendPanel)
        Me.InputPanel.Controls.Add(Me.SummaryPanel)
        Me.InputPanel.Controls.Add(Me.DetailPanel)
        Me.InputPanel.Controls.Add(Me.FilterPanel)
        Me.InputPanel.Controls.Add(Me.LinesPanel)
        Me.InputPanel.Controls.Add(Me.RegistroActual)
        Me.InputPanel.Controls.Add(Me.DocumentFolioInput)
        Me.InputPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.InputPanel.Location = New System.Drawing.Point(10, 10)
        Me.InputPanel.Name = StringDecoder.GetString(-943667909)
        Me.InputPanel.Size = New System.Drawing.Size(640, 154)
        Me.InputPanel.TabIndex = 0
        '
        'LegendPanel
        '
        Me.LegendPanel.AutoSize = True
        Me.LegendPanel.Controls.Add(Me.PersonnelInput)
        Me.LegendPanel.Controls.Add(Me.PersonnelLabel)
        Me.LegendPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LegendPanel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!)
        Me.LegendPanel.Location = New System.Drawing.Point(0, 129)
        Me.LegendPanel.Name = StringDecoder.GetString(-943653153)
        Me.LegendPanel.Size = New System.Drawing.Size(481, 25)
        Me.LegendPanel.TabIndex = 4
        '
        'PersonnelInput
        '
        Me.PersonnelInput.BackColor = System.Drawing.Color.Transparent
        Me.PersonnelInput.IndicePersonal = 0L
        Me.PersonnelInput.Location = New System.Drawing.Point(169, 2)
        Me.PersonnelInput.Name = StringDecoder.GetString(-943653152)
        Me.PersonnelInput.Size = New System.Drawing.Size(93, 20)
        Me.PersonnelInput.TabIndex = 0
        '
        'PersonnelLabel
        '
        Me.PersonnelLabel.Location = New System.Drawing.Point(3, 7)
        Me.PersonnelLabel.Name = StringDecoder.GetString(-943654643)
        Me.PersonnelLabel.Size = New System.Drawing.Size(160, 15)
        Me.PersonnelLabel.TabIndex = 0
        Me.PersonnelLabel.Text = StringDecoder.GetString(-943654640)
        Me.PersonnelLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SummaryPanel
        '
        Me.SummaryPanel.Controls.Add(Me.SecondClientCodeInput)
        Me.SummaryPanel.Controls.Add(Me.DateLabel)
        Me.SummaryPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SummaryPanel.Location = New System.Drawing.Point(0, 103)
        Me.SummaryPanel.Name = StringDecoder.GetString(-943654605)
        Me.SummaryPanel.Size = New System.Drawing.Size(481, 26)
        Me.SummaryPanel.TabIndex = 3
        Me.SummaryPanel.Visible = False
        '
        'SecondClientCodeInput
        '
        Me.SecondClientCodeInput.AutoScroll = True
        Me.SecondClientCodeInput.BackColor = System.Drawing.SystemColors.Window
        Me.SecondClientCodeInput.IndiceCliente = 0L
        Me.SecondClientCodeInput.IndiceDireccion = 0L
        Me.SecondClientCodeInput.Location = New System.Drawing.Point(169, 3)
        Me.SecondClientCodeInput.MostrarDireccion = False
        Me.SecondClientCodeInput.Name = StringDecoder.GetString(-943654588)
        Me.SecondClientCodeInput.Size = New System.Drawing.Size(296, 20)
        Me.SecondClientCodeInput.TabIndex = 0
        '
        'DateLabel
        '
        Me.DateLabel.Location = New System.Drawing.Point(2, 7)
        Me.DateLabel.Name = StringDecoder.GetString(-943655754)
        Me.DateLabel.Size = New System.Drawing.Size(161, 13)
        Me.DateLabel.TabIndex = 18
        Me.DateLabel.Text = StringDecoder.GetString(-943654545)
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DetailPanel
        '
        Me.DetailPanel.Controls.Add(Me.ClientLabel)
        Me.DetailPanel.Controls.Add(Me.ClientCodeInput)
        Me.DetailPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailPanel.Location = New System.Drawing.Point(0, 77)
        Me.DetailPanel.Name = StringDecoder.GetString(-943674371)
        Me.DetailPanel.Size = New System.Drawing.Size(481, 26)
        Me.DetailPanel.TabIndex = 2
        Me.DetailPanel.Visible = False
        '
        'ClientLabel
        '
        Me.ClientLabel.Location = New System.Drawing.Point(3, 7)
        Me.ClientLabel.Name = StringDecoder.GetString(-943667754)
        Me.ClientLabel.Size = New System.Drawing.Size(160, 15)
        Me.ClientLabel.TabIndex = 18
        Me.ClientLabel.Text = StringDecoder.GetString(-943654545)
        Me.ClientLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ClientCodeInput
        '
        Me.ClientCodeInput.AutoScroll = True
        Me.ClientCodeInput.BackColor = System.Drawing.SystemColors.Window
        Me.ClientCodeInput.IndiceCliente = 0L
        Me.ClientCodeInput.IndiceDireccion = 0L
        Me.ClientCodeInput.Location = New System.Drawing.Point(169, 3)
        Me.ClientCodeInput.MostrarDireccion = False
        Me.ClientCodeInput.Name = StringDecoder.GetString(-943654538)
        Me.ClientCodeInput.Size = New System.Drawing.Size(296, 20)
        Me.ClientCodeInput.TabIndex = 0
        '
        'FilterPanel
        '
        Me.FilterPanel.Controls.Add(Me.ReferenceTextBox)
        Me.FilterPanel.Controls.Add(Me.AmountLabel)
        Me.FilterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterPanel.Location = New System.Drawing.Point(0, 51)
        Me.FilterPanel.Name = StringDecoder.GetString(-943654497)
        Me.FilterPanel.Size = New System.Drawing.Size(481, 26)
        Me.FilterPanel.TabIndex = 1
        '
        'ReferenceTextBox
        '
        Me.ReferenceTextBox.Location = New System.Drawing.Point(169, 3)
        Me.ReferenceTextBox.Name = StringDecoder.GetString(-943654494)
        Me.ReferenceTextBox.Size = New System.Drawing.Size(207, 20)
        Me.ReferenceTextBox.TabIndex = 0
        Me.ReferenceTextBox.Tag = StringDecoder.GetString(-943654475)
        '
        'AmountLabel
        '
        Me.AmountLabel.Location = New System.Drawing.Point(63, 6)
        Me.AmountLabel.Name = StringDecoder.GetString(-943665485)
        Me.AmountLabel.Size = New System.Drawing.Size(100, 13)
        Me.AmountLabel.TabIndex = 0
        Me.AmountLabel.Text = StringDecoder.GetString(-943692385)
        Me.AmountLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LinesPanel
        '
        Me.LinesPanel.Controls.Add(Me.DocumentConceptInput)
        Me.LinesPanel.Controls.Add(Me.NoteLabel)
        Me.LinesPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LinesPanel.Location = New System.Drawing.Point(0, 24)
        Me.LinesPanel.Name = StringDecoder.GetString(-943654459)
        Me.LinesPanel.Size = New System.Drawing.Size(481, 27)
        Me.LinesPanel.TabIndex = 0
        '
        'DocumentConceptInput
        '
        Me.DocumentConceptInput.BackColor = System.Drawing.Color.Transparent
        Me.DocumentConceptInput.IndiceConceptoDocumento = 0L
        Me.DocumentConceptInput.Location = New System.Drawing.Point(169, 3)
        Me.DocumentConceptInput.Name = StringDecoder.GetString(-943654441)
        Me.DocumentConceptInput.Size = New System.Drawing.Size(77, 20)
        Me.DocumentConceptInput.TabIndex = 0
        '
        'NoteLabel
        '
        Me.NoteLabel.Location = New System.Drawing.Point(3, 7)
        Me.NoteLabel.Name = StringDecoder.GetString(-943670349)
        Me.NoteLabel.Size = New System.Drawing.Size(160, 15)
        Me.NoteLabel.TabIndex = 0
        Me.NoteLabel.Text = StringDecoder.GetString(-943702983)
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RegistroActual
        '
        Me.RegistroActual.BackColor = System.Drawing.Color.Transparent
        Me.RegistroActual.Dock = System.Windows.Forms.DockStyle.Top
        Me.RegistroActual.Fecha = New Date(0L)
        Me.RegistroActual.Location = New System.Drawing.Point(0, 0)
        Me.RegistroActual.MinimumSize = New System.Drawing.Size(0, 24)
        Me.RegistroActual.Name = StringDecoder.GetString(-943654407)
        Me.RegistroActual.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.RegistroActual.Size = New System.Drawing.Size(481, 24)
        Me.RegistroActual.TabIndex = 16
        '
        'DocumentFolioInput
        '
        Me.DocumentFolioInput.AutoSize = True
        Me.DocumentFolioInput.BackColor = System.Drawing.Color.Transparent
        Me.DocumentFolioInput.Dock = System.Windows.Forms.DockStyle.Right
        Me.DocumentFolioInput.EstadoSurtido = CType(0, DrataLor.Estructuras.dcEstadoSurtido)
        Me.DocumentFolioInput.Folio = 0L
        Me.DocumentFolioInput.IndiceFolio = 0L
        Me.DocumentFolioInput.Location = New System.Drawing.Point(481, 0)
        Me.DocumentFolioInput.MinimumSize = New System.Drawing.Size(0, 82)
        Me.DocumentFolioInput.Name = StringDecoder.GetString(-943654902)
        Me.DocumentFolioInput.Serie = ""
        Me.DocumentFolioInput.Size = New System.Drawing.Size(159, 154)
        Me.DocumentFolioInput.TabIndex = 15
        Me.DocumentFolioInput.TabStop = False
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(-54, 154)
        Me.StatusLabel.Name = StringDecoder.GetString(-943654894)
        Me.StatusLabel.Size = New System.Drawing.Size(100, 13)
        Me.StatusLabel.TabIndex = 0
        Me.StatusLabel.Text = StringDecoder.GetString(-943654853)
        Me.StatusLabel.Visible = False
        '
        'CurrencyDisplay
        '
        Me.CurrencyDisplay.AutoSize = True
        Me.CurrencyDisplay.BackColor = System.Drawing.SystemColors.Window
        Me.CurrencyDisplay.Location = New System.Drawing.Point(58, 433)
        Me.CurrencyDisplay.Name = StringDecoder.GetString(-943675926)
        Me.CurrencyDisplay.Size = New System.Drawing.Size(326, 20)
        Me.CurrencyDisplay.TabIndex = 2
        Me.CurrencyDisplay.Visible = False
        '
        'ActionPanel
        '
        Me.ActionPanel.Controls.Add(Me.DeleteButton)
        Me.ActionPanel.Controls.Add(Me.SecondCaptureInput)
        Me.ActionPanel.Controls.Add(Me.NewButton)
        Me.ActionPanel.Controls.Add(Me.ApplyButton)
        Me.ActionPanel.Controls.Add(Me.CancelButton)
        Me.ActionPanel.Controls.Add(Me.ConfirmButton)
        Me.ActionPanel.Location = New System.Drawing.Point(312, 48)
        Me.ActionPanel.Name = StringDecoder.GetString(-943654834)
        Me.ActionPanel.Size = New System.Drawing.Size(776, 262)
        Me.ActionPanel.TabIndex = 15
        Me.ActionPanel.TabStop = True
        Me.ActionPanel.Visible = False
        '
        'DeleteButton
        '
        Me.DeleteButton.ForeColor = System.Drawing.Color.Black
        Me.DeleteButton.Location = New System.Drawing.Point(219, 236)
        Me.DeleteButton.Name = StringDecoder.GetString(-943673665)
        Me.DeleteButton.Size = New System.Drawing.Size(95, 23)
        Me.DeleteButton.TabIndex = 2
        Me.DeleteButton.Text = StringDecoder.GetString(-943654830)
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'SecondCaptureInput
        '
        Me.SecondCaptureInput.BackColor = System.Drawing.SystemColors.Control
        Me.SecondCaptureInput.Bloqueado = False
        Me.SecondCaptureInput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SecondCaptureInput.ColorFondo = System.Drawing.Color.Empty
        Me.SecondCaptureInput.ColorTitulo = System.Drawing.Color.Empty
        Me.SecondCaptureInput.ColumnaSeleccionada = 0
        Me.SecondCaptureInput.Dibujar = False
        Me.SecondCaptureInput.LineaSeleccionada = 0
        Me.SecondCaptureInput.Location = New System.Drawing.Point(6, 23)
        Me.SecondCaptureInput.Margin = New System.Windows.Forms.Padding(0)
        Me.SecondCaptureInput.Name = StringDecoder.GetString(-943668798)
        Me.SecondCaptureInput.NombreColumnaSeleccionada = ""
        Me.SecondCaptureInput.Size = New System.Drawing.Size(765, 210)
        Me.SecondCaptureInput.TabIndex = 0
        '
        'NewButton
        '
        Me.NewButton.AutoSize = True
        Me.NewButton.ForeColor = System.Drawing.Color.Black
        Me.NewButton.Location = New System.Drawing.Point(6, 236)
        Me.NewButton.Name = StringDecoder.GetString(-943669606)
        Me.NewButton.Size = New System.Drawing.Size(207, 23)
        Me.NewButton.TabIndex = 1
        Me.NewButton.Text = StringDecoder.GetString(-943654809)
        Me.NewButton.UseVisualStyleBackColor = True
        '
        'ApplyButton
        '
        Me.ApplyButton.ForeColor = System.Drawing.Color.Black
        Me.ApplyButton.Location = New System.Drawing.Point(617, 236)
        Me.ApplyButton.Name = StringDecoder.GetString(-943654764)
        Me.ApplyButton.Size = New System.Drawing.Size(75, 23)
        Me.ApplyButton.TabIndex = 3
        Me.ApplyButton.Text = StringDecoder.GetString(-943652976)
        Me.ApplyButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CancelButton.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.Color.Black
        Me.CancelButton.Location = New System.Drawing.Point(733, 1)
        Me.CancelButton.Name = StringDecoder.GetString(-943654722)
        Me.CancelButton.Size = New System.Drawing.Size(38, 19)
        Me.CancelButton.TabIndex = 3
        Me.CancelButton.TabStop = False
        Me.CancelButton.Text = StringDecoder.GetString(-943652917)
        Me.CancelButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'ConfirmButton
        '
        Me.ConfirmButton.ForeColor = System.Drawing.Color.Black
        Me.ConfirmButton.Location = New System.Drawing.Point(698, 236)
        Me.ConfirmButton.Name = StringDecoder.GetString(-943654695)
        Me.ConfirmButton.Size = New System.Drawing.Size(75, 23)
        Me.ConfirmButton.TabIndex = 4
        Me.ConfirmButton.Text = StringDecoder.GetString(-943685496)
        Me.ConfirmButton.UseVisualStyleBackColor = True
        '
        'MenuToolStrip
        '
        Me.MenuToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.MenuToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MenuToolStrip.Location = New System.Drawing.Point(0, 13)
        Me.MenuToolStrip.Name = StringDecoder.GetString(-943681590)
        Me.MenuToolStrip.ShowItemToolTips = False
        Me.MenuToolStrip.Size = New System.Drawing.Size(798, 25)
        Me.MenuToolStrip.TabIndex = 22
        '
        'frm_alMovimiento
        '
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.ActionPanel)
        Me.Controls.Add(Me.MenuToolStrip)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.CurrencyDisplay)
        Me.Name = StringDecoder.GetString(-943654686)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.CurrencyDisplay, 0)
        Me.Controls.SetChildIndex(Me.MainPanel, 0)
        Me.Controls.SetChildIndex(Me.HeaderPanel, 0)
        Me.Controls.SetChildIndex(Me.MenuToolStrip, 0)
        Me.Controls.SetChildIndex(Me.ActionPanel, 0)
        Me.Controls.SetChildIndex(Me.StatusLabel, 0)
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.ButtonsPanel.ResumeLayout(False)
        Me.GridPanel.ResumeLayout(False)
        Me.GridPanel.PerformLayout()
        Me.PanelFicha.ResumeLayout(False)
        Me.PanelFicha.PerformLayout()
        Me.InputPanel.ResumeLayout(False)
        Me.InputPanel.PerformLayout()
        Me.LegendPanel.ResumeLayout(False)
        Me.SummaryPanel.ResumeLayout(False)
        Me.DetailPanel.ResumeLayout(False)
        Me.FilterPanel.ResumeLayout(False)
        Me.FilterPanel.PerformLayout()
        Me.LinesPanel.ResumeLayout(False)
        Me.ActionPanel.ResumeLayout(False)
        Me.ActionPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents FirstActionButton As System.Windows.Forms.Button
    Friend WithEvents SecondActionButton As System.Windows.Forms.Button
    Friend WithEvents ThirdActionButton As System.Windows.Forms.Button
    Friend WithEvents EntryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents CaptureInput As objCaptura.Captura
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents ButtonsPanel As System.Windows.Forms.Panel
    Friend WithEvents GridPanel As System.Windows.Forms.Panel
    Friend WithEvents CommentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EtiquetaPrincipal As System.Windows.Forms.Label
    Friend WithEvents PanelFicha As System.Windows.Forms.Panel
    Friend WithEvents CampoTexto As System.Windows.Forms.TextBox
    Friend WithEvents EtiquetaSecundaria As System.Windows.Forms.Label
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents InputPanel As System.Windows.Forms.Panel
    Friend WithEvents LegendPanel As System.Windows.Forms.Panel
    Friend WithEvents PersonnelInput As DrataLor.ocxPersonal
    Friend WithEvents PersonnelLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryPanel As System.Windows.Forms.Panel
    Friend WithEvents SecondClientCodeInput As DrataLor.ocxCodigoCliente
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents ClientLabel As System.Windows.Forms.Label
    Friend WithEvents ClientCodeInput As DrataLor.ocxCodigoCliente
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents ReferenceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AmountLabel As System.Windows.Forms.Label
    Friend WithEvents LinesPanel As System.Windows.Forms.Panel
    Friend WithEvents DocumentConceptInput As DrataLor.ocxConceptoDocumento
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents RegistroActual As DateDisplay
    Friend WithEvents DocumentFolioInput As DrataLor.ocxFolioDocumento
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents CurrencyDisplay As DrataLor.ocxMostrarMoneda
    Friend WithEvents ActionPanel As System.Windows.Forms.Panel
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents SecondCaptureInput As objCaptura.Captura
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend WithEvents MenuToolStrip As System.Windows.Forms.ToolStrip

End Class
