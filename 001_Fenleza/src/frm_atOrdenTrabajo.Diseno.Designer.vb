Partial Class frm_atOrdenTrabajo
    Inherits frmDatos

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Panel01 = New System.Windows.Forms.Panel()
        Me.Panel02 = New System.Windows.Forms.Panel()
        Me.Panel03 = New System.Windows.Forms.Panel()
        Me.Panel04 = New System.Windows.Forms.Panel()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.DescriptionBox = New System.Windows.Forms.TextBox()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.Panel05 = New System.Windows.Forms.Panel()
        Me.TextBox01 = New System.Windows.Forms.TextBox()
        Me.Label01 = New System.Windows.Forms.Label()
        Me.Panel07 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox07 = New System.Windows.Forms.TextBox()
        Me.Panel09 = New System.Windows.Forms.Panel()
        Me.TextBox02 = New System.Windows.Forms.TextBox()
        Me.Label02 = New System.Windows.Forms.Label()
        Me.Label03 = New System.Windows.Forms.Label()
        Me.TextBox03 = New System.Windows.Forms.TextBox()
        Me.TextBox04 = New System.Windows.Forms.TextBox()
        Me.Label04 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.ActionPanel = New System.Windows.Forms.Panel()
        Me.LinesPanel = New System.Windows.Forms.Panel()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.TotalLabel = New System.Windows.Forms.Label()
        Me.TaxLabel = New System.Windows.Forms.Label()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.SummaryPanel = New System.Windows.Forms.Panel()
        Me.SummaryLabel = New System.Windows.Forms.Label()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel06 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.PersonalControl = New DrataLor.ocxPersonal()
        Me.ConfirmButton01 = New System.Windows.Forms.Button()
        Me.Label05 = New System.Windows.Forms.Label()
        Me.Label06 = New System.Windows.Forms.Label()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.ConfirmButton02 = New System.Windows.Forms.Button()
        Me.Label07 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.TextBox05 = New System.Windows.Forms.TextBox()
        Me.Label08 = New System.Windows.Forms.Label()
        Me.Label09 = New System.Windows.Forms.Label()
        Me.TextBox06 = New System.Windows.Forms.TextBox()
        Me.Panel08 = New System.Windows.Forms.Panel()
        Me.NotesPanel = New System.Windows.Forms.Panel()
        Me.FolioDocumento = New DrataLor.ocxFolioDocumento()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CodigoClienteControl = New DrataLor.ocxCodigoCliente()
        Me.TitlePanel = New System.Windows.Forms.Panel()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.Bz01 = New DateDisplay()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.FyHelper01 = New ColumnSetupControl()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.FyHelper02 = New ColumnSetupControl()
        Me.ToolStrip01 = New System.Windows.Forms.ToolStrip()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.FyHelper03 = New ColumnSetupControl()
        Me.ClientPanel = New System.Windows.Forms.Panel()
        Me.ShipmentPanel = New ColumnSetupControl()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.InvoicePanel = New ColumnSetupControl()
        Me.Panel01.SuspendLayout()
        Me.Panel02.SuspendLayout()
        Me.Panel03.SuspendLayout()
        Me.Panel04.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.Panel05.SuspendLayout()
        Me.Panel07.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel09.SuspendLayout()
        Me.ActionPanel.SuspendLayout()
        Me.LinesPanel.SuspendLayout()
        Me.SummaryPanel.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel06.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.NotesPanel.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.TitlePanel.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.ClientPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel01
        '
        Me.Panel01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel01.Controls.Add(Me.Panel02)
        Me.Panel01.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel01.Location = New System.Drawing.Point(0, 38)
        Me.Panel01.Name = StringDecoder.GetString(-943684543)
        Me.Panel01.Padding = New System.Windows.Forms.Padding(10)
        Me.Panel01.Size = New System.Drawing.Size(941, 534)
        Me.Panel01.TabIndex = 15
        '
        'Panel02
        '
        Me.Panel02.BackColor = System.Drawing.SystemColors.Window
        Me.Panel02.Controls.Add(Me.Panel03)
        Me.Panel02.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel02.Location = New System.Drawing.Point(10, 10)
        Me.Panel02.Name = StringDecoder.GetString(-943667909)
        Me.Panel02.Size = New System.Drawing.Size(919, 512)
        Me.Panel02.TabIndex = 3
        '
        'Panel03
        '
        Me.Panel03.Controls.Add(Me.Panel04)
        Me.Panel03.Controls.Add(Me.Panel07)
        Me.Panel03.Controls.Add(Me.Panel14)
        Me.Panel03.Controls.Add(Me.Panel06)
        Me.Panel03.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel03.Location = New System.Drawing.Point(0, 0)
        Me.Panel03.Name = StringDecoder.GetString(-943650587)
        Me.Panel03.Size = New System.Drawing.Size(919, 512)
        Me.Panel03.TabIndex = 4
        '
        'Panel04
        '
        Me.Panel04.Controls.Add(Me.ContentPanel)
        Me.Panel04.Controls.Add(Me.Panel05)
        Me.Panel04.Controls.Add(Me.Label01)
        Me.Panel04.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel04.Location = New System.Drawing.Point(0, 319)
        Me.Panel04.Name = StringDecoder.GetString(-943650081)
        Me.Panel04.Size = New System.Drawing.Size(919, 193)
        Me.Panel04.TabIndex = 2
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.DescriptionBox)
        Me.ContentPanel.Controls.Add(Me.DescriptionLabel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.ContentPanel.Location = New System.Drawing.Point(524, 0)
        Me.ContentPanel.Name = StringDecoder.GetString(-943643255)
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(6, 0, 5, 5)
        Me.ContentPanel.Size = New System.Drawing.Size(360, 193)
        Me.ContentPanel.TabIndex = 1
        '
        'DescriptionBox
        '
        Me.DescriptionBox.AcceptsReturn = True
        Me.DescriptionBox.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.DescriptionBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DescriptionBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DescriptionBox.Location = New System.Drawing.Point(6, 17)
        Me.DescriptionBox.MinimumSize = New System.Drawing.Size(2, 50)
        Me.DescriptionBox.Multiline = True
        Me.DescriptionBox.Name = StringDecoder.GetString(-943643224)
        Me.DescriptionBox.ReadOnly = True
        Me.DescriptionBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DescriptionBox.Size = New System.Drawing.Size(349, 171)
        Me.DescriptionBox.TabIndex = 0
        Me.DescriptionBox.Tag = ""
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DescriptionLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionLabel.Location = New System.Drawing.Point(6, 0)
        Me.DescriptionLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.DescriptionLabel.Name = StringDecoder.GetString(-943643210)
        Me.DescriptionLabel.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DescriptionLabel.Size = New System.Drawing.Size(47, 17)
        Me.DescriptionLabel.TabIndex = 2
        Me.DescriptionLabel.Text = StringDecoder.GetString(-943643170)
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel05
        '
        Me.Panel05.AutoSize = True
        Me.Panel05.Controls.Add(Me.TextBox01)
        Me.Panel05.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel05.Location = New System.Drawing.Point(163, 0)
        Me.Panel05.Name = StringDecoder.GetString(-943653222)
        Me.Panel05.Padding = New System.Windows.Forms.Padding(6, 0, 5, 5)
        Me.Panel05.Size = New System.Drawing.Size(361, 193)
        Me.Panel05.TabIndex = 0
        '
        'TextBox01
        '
        Me.TextBox01.AcceptsReturn = True
        Me.TextBox01.Dock = System.Windows.Forms.DockStyle.Left
        Me.TextBox01.Location = New System.Drawing.Point(6, 0)
        Me.TextBox01.MinimumSize = New System.Drawing.Size(4, 50)
        Me.TextBox01.Multiline = True
        Me.TextBox01.Name = StringDecoder.GetString(-943649889)
        Me.TextBox01.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox01.Size = New System.Drawing.Size(350, 188)
        Me.TextBox01.TabIndex = 0
        Me.TextBox01.Tag = StringDecoder.GetString(-943649859)
        '
        'Label01
        '
        Me.Label01.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label01.Location = New System.Drawing.Point(0, 0)
        Me.Label01.Name = StringDecoder.GetString(-943669574)
        Me.Label01.Size = New System.Drawing.Size(163, 193)
        Me.Label01.TabIndex = 23
        Me.Label01.Text = StringDecoder.GetString(-943643155)
        Me.Label01.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel07
        '
        Me.Panel07.AutoSize = True
        Me.Panel07.Controls.Add(Me.Panel13)
        Me.Panel07.Controls.Add(Me.Panel09)
        Me.Panel07.Controls.Add(Me.Panel11)
        Me.Panel07.Controls.Add(Me.ActionPanel)
        Me.Panel07.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel07.Location = New System.Drawing.Point(0, 217)
        Me.Panel07.Name = StringDecoder.GetString(-943643644)
        Me.Panel07.Size = New System.Drawing.Size(919, 102)
        Me.Panel07.TabIndex = 1
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.Label10)
        Me.Panel13.Controls.Add(Me.TextBox07)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 74)
        Me.Panel13.Name = StringDecoder.GetString(-943650227)
        Me.Panel13.Size = New System.Drawing.Size(719, 28)
        Me.Panel13.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(6, 5)
        Me.Label10.Name = StringDecoder.GetString(-943647679)
        Me.Label10.Size = New System.Drawing.Size(157, 16)
        Me.Label10.TabIndex = 0
        Me.Label10.Tag = ""
        Me.Label10.Text = StringDecoder.GetString(-943643608)
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox07
        '
        Me.TextBox07.Location = New System.Drawing.Point(169, 4)
        Me.TextBox07.Name = StringDecoder.GetString(-943647682)
        Me.TextBox07.Size = New System.Drawing.Size(124, 20)
        Me.TextBox07.TabIndex = 0
        Me.TextBox07.Tag = StringDecoder.GetString(-943643595)
        '
        'Panel09
        '
        Me.Panel09.Controls.Add(Me.TextBox02)
        Me.Panel09.Controls.Add(Me.Label02)
        Me.Panel09.Controls.Add(Me.Label03)
        Me.Panel09.Controls.Add(Me.TextBox03)
        Me.Panel09.Controls.Add(Me.TextBox04)
        Me.Panel09.Controls.Add(Me.Label04)
        Me.Panel09.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel09.Location = New System.Drawing.Point(0, 0)
        Me.Panel09.Name = StringDecoder.GetString(-943649930)
        Me.Panel09.Size = New System.Drawing.Size(719, 74)
        Me.Panel09.TabIndex = 0
        '
        'TextBox02
        '
        Me.TextBox02.Location = New System.Drawing.Point(169, 26)
        Me.TextBox02.Name = StringDecoder.GetString(-943657172)
        Me.TextBox02.Size = New System.Drawing.Size(291, 20)
        Me.TextBox02.TabIndex = 1
        Me.TextBox02.Tag = StringDecoder.GetString(-943649807)
        '
        'Label02
        '
        Me.Label02.Location = New System.Drawing.Point(6, 27)
        Me.Label02.Name = StringDecoder.GetString(-943657187)
        Me.Label02.Size = New System.Drawing.Size(157, 16)
        Me.Label02.TabIndex = 2
        Me.Label02.Text = StringDecoder.GetString(-943650303)
        Me.Label02.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label03
        '
        Me.Label03.Location = New System.Drawing.Point(6, 1)
        Me.Label03.Name = StringDecoder.GetString(-943669505)
        Me.Label03.Size = New System.Drawing.Size(157, 16)
        Me.Label03.TabIndex = 0
        Me.Label03.Tag = ""
        Me.Label03.Text = StringDecoder.GetString(-943692235)
        Me.Label03.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox03
        '
        Me.TextBox03.Location = New System.Drawing.Point(169, 0)
        Me.TextBox03.Name = StringDecoder.GetString(-943671023)
        Me.TextBox03.Size = New System.Drawing.Size(291, 20)
        Me.TextBox03.TabIndex = 0
        Me.TextBox03.Tag = StringDecoder.GetString(-943650276)
        '
        'TextBox04
        '
        Me.TextBox04.Location = New System.Drawing.Point(169, 52)
        Me.TextBox04.Name = StringDecoder.GetString(-943654494)
        Me.TextBox04.Size = New System.Drawing.Size(291, 20)
        Me.TextBox04.TabIndex = 2
        Me.TextBox04.Tag = StringDecoder.GetString(-943650260)
        '
        'Label04
        '
        Me.Label04.Location = New System.Drawing.Point(6, 53)
        Me.Label04.Name = StringDecoder.GetString(-943665485)
        Me.Label04.Size = New System.Drawing.Size(157, 16)
        Me.Label04.TabIndex = 0
        Me.Label04.Text = StringDecoder.GetString(-943650244)
        Me.Label04.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel11
        '
        Me.Panel11.AutoSize = True
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 0)
        Me.Panel11.Name = StringDecoder.GetString(-943684548)
        Me.Panel11.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Panel11.Size = New System.Drawing.Size(719, 0)
        Me.Panel11.TabIndex = 27
        '
        'ActionPanel
        '
        Me.ActionPanel.Controls.Add(Me.LinesPanel)
        Me.ActionPanel.Controls.Add(Me.SummaryPanel)
        Me.ActionPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.ActionPanel.Location = New System.Drawing.Point(719, 0)
        Me.ActionPanel.Name = StringDecoder.GetString(-943643579)
        Me.ActionPanel.Size = New System.Drawing.Size(200, 102)
        Me.ActionPanel.TabIndex = 123
        '
        'LinesPanel
        '
        Me.LinesPanel.AutoSize = True
        Me.LinesPanel.Controls.Add(Me.StatusLabel)
        Me.LinesPanel.Controls.Add(Me.TotalLabel)
        Me.LinesPanel.Controls.Add(Me.TaxLabel)
        Me.LinesPanel.Controls.Add(Me.DateLabel)
        Me.LinesPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LinesPanel.Location = New System.Drawing.Point(0, 24)
        Me.LinesPanel.Name = StringDecoder.GetString(-943643562)
        Me.LinesPanel.Size = New System.Drawing.Size(200, 70)
        Me.LinesPanel.TabIndex = 122
        '
        'StatusLabel
        '
        Me.StatusLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusLabel.Location = New System.Drawing.Point(0, 54)
        Me.StatusLabel.Name = StringDecoder.GetString(-943643522)
        Me.StatusLabel.Size = New System.Drawing.Size(200, 16)
        Me.StatusLabel.TabIndex = 123
        Me.StatusLabel.Text = StringDecoder.GetString(-943643515)
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TotalLabel
        '
        Me.TotalLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TotalLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalLabel.Location = New System.Drawing.Point(0, 39)
        Me.TotalLabel.Name = StringDecoder.GetString(-943675610)
        Me.TotalLabel.Size = New System.Drawing.Size(200, 15)
        Me.TotalLabel.TabIndex = 125
        Me.TotalLabel.Text = StringDecoder.GetString(-943643515)
        Me.TotalLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TaxLabel
        '
        Me.TaxLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TaxLabel.Location = New System.Drawing.Point(0, 24)
        Me.TaxLabel.Name = StringDecoder.GetString(-943643497)
        Me.TaxLabel.Size = New System.Drawing.Size(200, 15)
        Me.TaxLabel.TabIndex = 124
        Me.TaxLabel.Text = StringDecoder.GetString(-943670494)
        Me.TaxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateLabel
        '
        Me.DateLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DateLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DateLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateLabel.Location = New System.Drawing.Point(0, 0)
        Me.DateLabel.Name = StringDecoder.GetString(-943643460)
        Me.DateLabel.Size = New System.Drawing.Size(200, 24)
        Me.DateLabel.TabIndex = 122
        Me.DateLabel.Text = StringDecoder.GetString(-943713664)
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SummaryPanel
        '
        Me.SummaryPanel.AutoSize = True
        Me.SummaryPanel.Controls.Add(Me.SummaryLabel)
        Me.SummaryPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SummaryPanel.Location = New System.Drawing.Point(0, 0)
        Me.SummaryPanel.Name = StringDecoder.GetString(-943643449)
        Me.SummaryPanel.Size = New System.Drawing.Size(200, 24)
        Me.SummaryPanel.TabIndex = 123
        '
        'SummaryLabel
        '
        Me.SummaryLabel.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.SummaryLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SummaryLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SummaryLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SummaryLabel.Location = New System.Drawing.Point(0, 0)
        Me.SummaryLabel.Name = StringDecoder.GetString(-943643409)
        Me.SummaryLabel.Size = New System.Drawing.Size(200, 24)
        Me.SummaryLabel.TabIndex = 122
        Me.SummaryLabel.Text = StringDecoder.GetString(-943643408)
        Me.SummaryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel14
        '
        Me.Panel14.AutoSize = True
        Me.Panel14.Controls.Add(Me.Panel16)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 217)
        Me.Panel14.Name = StringDecoder.GetString(-943710906)
        Me.Panel14.Size = New System.Drawing.Size(919, 0)
        Me.Panel14.TabIndex = 0
        '
        'Panel16
        '
        Me.Panel16.AutoSize = True
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 0)
        Me.Panel16.Name = StringDecoder.GetString(-943642874)
        Me.Panel16.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Panel16.Size = New System.Drawing.Size(919, 0)
        Me.Panel16.TabIndex = 26
        '
        'Panel06
        '
        Me.Panel06.AutoSize = True
        Me.Panel06.Controls.Add(Me.Panel10)
        Me.Panel06.Controls.Add(Me.Panel15)
        Me.Panel06.Controls.Add(Me.Panel12)
        Me.Panel06.Controls.Add(Me.Panel08)
        Me.Panel06.Controls.Add(Me.NotesPanel)
        Me.Panel06.Controls.Add(Me.Panel20)
        Me.Panel06.Controls.Add(Me.TitlePanel)
        Me.Panel06.Controls.Add(Me.Bz01)
        Me.Panel06.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel06.Location = New System.Drawing.Point(0, 0)
        Me.Panel06.Name = StringDecoder.GetString(-943639107)
        Me.Panel06.Size = New System.Drawing.Size(919, 217)
        Me.Panel06.TabIndex = 0
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.PersonalControl)
        Me.Panel10.Controls.Add(Me.ConfirmButton01)
        Me.Panel10.Controls.Add(Me.Label05)
        Me.Panel10.Controls.Add(Me.Label06)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 159)
        Me.Panel10.Name = StringDecoder.GetString(-943649816)
        Me.Panel10.Size = New System.Drawing.Size(719, 58)
        Me.Panel10.TabIndex = 5
        '
        'PersonalControl
        '
        Me.PersonalControl.BackColor = System.Drawing.Color.Transparent
        Me.PersonalControl.IndicePersonal = 0L
        Me.PersonalControl.Location = New System.Drawing.Point(169, 32)
        Me.PersonalControl.Name = StringDecoder.GetString(-943650076)
        Me.PersonalControl.Size = New System.Drawing.Size(93, 20)
        Me.PersonalControl.TabIndex = 1
        '
        'ConfirmButton01
        '
        Me.ConfirmButton01.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.ConfirmButton01.Location = New System.Drawing.Point(169, 4)
        Me.ConfirmButton01.Name = StringDecoder.GetString(-943642859)
        Me.ConfirmButton01.Size = New System.Drawing.Size(318, 22)
        Me.ConfirmButton01.TabIndex = 0
        Me.ConfirmButton01.UseVisualStyleBackColor = False
        '
        'Label05
        '
        Me.Label05.Location = New System.Drawing.Point(3, 9)
        Me.Label05.Name = StringDecoder.GetString(-943655754)
        Me.Label05.Size = New System.Drawing.Size(160, 15)
        Me.Label05.TabIndex = 5
        Me.Label05.Text = StringDecoder.GetString(-943642820)
        Me.Label05.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label06
        '
        Me.Label06.Location = New System.Drawing.Point(3, 37)
        Me.Label06.Name = StringDecoder.GetString(-943670701)
        Me.Label06.Size = New System.Drawing.Size(160, 15)
        Me.Label06.TabIndex = 3
        Me.Label06.Text = StringDecoder.GetString(-943639282)
        Me.Label06.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.ConfirmButton02)
        Me.Panel15.Controls.Add(Me.Label07)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 132)
        Me.Panel15.Name = StringDecoder.GetString(-943639195)
        Me.Panel15.Size = New System.Drawing.Size(719, 27)
        Me.Panel15.TabIndex = 4
        '
        'ConfirmButton02
        '
        Me.ConfirmButton02.BackColor = System.Drawing.Color.FromArgb(192, 192, 255)
        Me.ConfirmButton02.Location = New System.Drawing.Point(169, 3)
        Me.ConfirmButton02.Name = StringDecoder.GetString(-943639241)
        Me.ConfirmButton02.Size = New System.Drawing.Size(318, 22)
        Me.ConfirmButton02.TabIndex = 0
        Me.ConfirmButton02.Text = StringDecoder.GetString(-943718069)
        Me.ConfirmButton02.UseVisualStyleBackColor = False
        '
        'Label07
        '
        Me.Label07.Location = New System.Drawing.Point(3, 8)
        Me.Label07.Name = StringDecoder.GetString(-943670349)
        Me.Label07.Size = New System.Drawing.Size(160, 15)
        Me.Label07.TabIndex = 1
        Me.Label07.Text = StringDecoder.GetString(-943642792)
        Me.Label07.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.TextBox05)
        Me.Panel12.Controls.Add(Me.Label08)
        Me.Panel12.Controls.Add(Me.Label09)
        Me.Panel12.Controls.Add(Me.TextBox06)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 74)
        Me.Panel12.Name = StringDecoder.GetString(-943639103)
        Me.Panel12.Size = New System.Drawing.Size(719, 58)
        Me.Panel12.TabIndex = 3
        '
        'TextBox05
        '
        Me.TextBox05.Location = New System.Drawing.Point(169, 32)
        Me.TextBox05.Name = StringDecoder.GetString(-943639074)
        Me.TextBox05.Size = New System.Drawing.Size(291, 20)
        Me.TextBox05.TabIndex = 1
        Me.TextBox05.Tag = ""
        '
        'Label08
        '
        Me.Label08.Location = New System.Drawing.Point(6, 33)
        Me.Label08.Name = StringDecoder.GetString(-943646910)
        Me.Label08.Size = New System.Drawing.Size(157, 16)
        Me.Label08.TabIndex = 2
        Me.Label08.Text = StringDecoder.GetString(-943692250)
        Me.Label08.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label09
        '
        Me.Label09.Location = New System.Drawing.Point(6, 7)
        Me.Label09.Name = StringDecoder.GetString(-943657760)
        Me.Label09.Size = New System.Drawing.Size(157, 16)
        Me.Label09.TabIndex = 0
        Me.Label09.Tag = ""
        Me.Label09.Text = StringDecoder.GetString(-943679639)
        Me.Label09.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox06
        '
        Me.TextBox06.Location = New System.Drawing.Point(169, 6)
        Me.TextBox06.Name = StringDecoder.GetString(-943647730)
        Me.TextBox06.Size = New System.Drawing.Size(291, 20)
        Me.TextBox06.TabIndex = 0
        Me.TextBox06.Tag = ""
        '
        'Panel08
        '
        Me.Panel08.AutoSize = True
        Me.Panel08.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel08.Location = New System.Drawing.Point(0, 74)
        Me.Panel08.Name = StringDecoder.GetString(-943684452)
        Me.Panel08.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Panel08.Size = New System.Drawing.Size(719, 0)
        Me.Panel08.TabIndex = 26
        '
        'NotesPanel
        '
        Me.NotesPanel.Controls.Add(Me.FolioDocumento)
        Me.NotesPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.NotesPanel.Location = New System.Drawing.Point(719, 74)
        Me.NotesPanel.Name = StringDecoder.GetString(-943675979)
        Me.NotesPanel.Size = New System.Drawing.Size(200, 143)
        Me.NotesPanel.TabIndex = 27
        '
        'FolioDocumento
        '
        Me.FolioDocumento.AutoSize = True
        Me.FolioDocumento.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FolioDocumento.BackColor = System.Drawing.SystemColors.Window
        Me.FolioDocumento.Dock = System.Windows.Forms.DockStyle.Top
        Me.FolioDocumento.EstadoSurtido = DrataLor.Estructuras.dcEstadoSurtido.Pendiente
        Me.FolioDocumento.Folio = 0L
        Me.FolioDocumento.IndiceFolio = 0L
        Me.FolioDocumento.Location = New System.Drawing.Point(0, 0)
        Me.FolioDocumento.MinimumSize = New System.Drawing.Size(0, 82)
        Me.FolioDocumento.Name = StringDecoder.GetString(-943654902)
        Me.FolioDocumento.Serie = ""
        Me.FolioDocumento.Size = New System.Drawing.Size(200, 201)
        Me.FolioDocumento.TabIndex = 6
        Me.FolioDocumento.TabStop = False
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.Label11)
        Me.Panel20.Controls.Add(Me.CodigoClienteControl)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 47)
        Me.Panel20.Name = StringDecoder.GetString(-943674371)
        Me.Panel20.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel20.Size = New System.Drawing.Size(919, 27)
        Me.Panel20.TabIndex = 2
        Me.Panel20.Visible = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(2, 6)
        Me.Label11.Name = StringDecoder.GetString(-943676299)
        Me.Label11.Size = New System.Drawing.Size(160, 15)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = StringDecoder.GetString(-943654545)
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CodigoClienteControl
        '
        Me.CodigoClienteControl.AutoScroll = True
        Me.CodigoClienteControl.BackColor = System.Drawing.SystemColors.Window
        Me.CodigoClienteControl.IndiceCliente = 0L
        Me.CodigoClienteControl.IndiceDireccion = 0L
        Me.CodigoClienteControl.Location = New System.Drawing.Point(169, 4)
        Me.CodigoClienteControl.MostrarDireccion = False
        Me.CodigoClienteControl.Name = StringDecoder.GetString(-943654538)
        Me.CodigoClienteControl.Size = New System.Drawing.Size(296, 20)
        Me.CodigoClienteControl.TabIndex = 0
        '
        'TitlePanel
        '
        Me.TitlePanel.AutoSize = True
        Me.TitlePanel.Controls.Add(Me.TitleLabel)
        Me.TitlePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TitlePanel.Location = New System.Drawing.Point(0, 24)
        Me.TitlePanel.Name = StringDecoder.GetString(-943650569)
        Me.TitlePanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.TitlePanel.Size = New System.Drawing.Size(919, 23)
        Me.TitlePanel.TabIndex = 1
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TitleLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TitleLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.TitleLabel.Name = StringDecoder.GetString(-943642759)
        Me.TitleLabel.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TitleLabel.Size = New System.Drawing.Size(49, 19)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = StringDecoder.GetString(-943643170)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Bz01
        '
        Me.Bz01.BackColor = System.Drawing.Color.Transparent
        Me.Bz01.Dock = System.Windows.Forms.DockStyle.Top
        Me.Bz01.Fecha = New Date(0L)
        Me.Bz01.Location = New System.Drawing.Point(0, 0)
        Me.Bz01.MinimumSize = New System.Drawing.Size(0, 24)
        Me.Bz01.Name = StringDecoder.GetString(-943654407)
        Me.Bz01.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.Bz01.Size = New System.Drawing.Size(919, 24)
        Me.Bz01.TabIndex = 0
        Me.Bz01.TabStop = False
        '
        'Panel17
        '
        Me.Panel17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel17.Controls.Add(Me.FyHelper01)
        Me.Panel17.Location = New System.Drawing.Point(766, 184)
        Me.Panel17.Name = StringDecoder.GetString(-943684102)
        Me.Panel17.Size = New System.Drawing.Size(200, 100)
        Me.Panel17.TabIndex = 22
        '
        'FyHelper01
        '
        Me.FyHelper01.BackColor = System.Drawing.Color.White
        Me.FyHelper01.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FyHelper01.Location = New System.Drawing.Point(0, 0)
        Me.FyHelper01.Name = StringDecoder.GetString(-943639546)
        Me.FyHelper01.Size = New System.Drawing.Size(198, 98)
        Me.FyHelper01.TabIndex = 0
        '
        'Panel18
        '
        Me.Panel18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel18.Controls.Add(Me.FyHelper02)
        Me.Panel18.Location = New System.Drawing.Point(779, 321)
        Me.Panel18.Name = StringDecoder.GetString(-943684803)
        Me.Panel18.Size = New System.Drawing.Size(200, 100)
        Me.Panel18.TabIndex = 10
        '
        'FyHelper02
        '
        Me.FyHelper02.BackColor = System.Drawing.Color.White
        Me.FyHelper02.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FyHelper02.Location = New System.Drawing.Point(0, 0)
        Me.FyHelper02.Name = StringDecoder.GetString(-943639049)
        Me.FyHelper02.Size = New System.Drawing.Size(198, 98)
        Me.FyHelper02.TabIndex = 0
        '
        'ToolStrip01
        '
        Me.ToolStrip01.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip01.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip01.Location = New System.Drawing.Point(0, 13)
        Me.ToolStrip01.Name = StringDecoder.GetString(-943681590)
        Me.ToolStrip01.ShowItemToolTips = False
        Me.ToolStrip01.Size = New System.Drawing.Size(941, 25)
        Me.ToolStrip01.TabIndex = 23
        '
        'Panel19
        '
        Me.Panel19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel19.Controls.Add(Me.FyHelper03)
        Me.Panel19.Location = New System.Drawing.Point(789, 50)
        Me.Panel19.Name = StringDecoder.GetString(-943684837)
        Me.Panel19.Size = New System.Drawing.Size(200, 100)
        Me.Panel19.TabIndex = 24
        '
        'FyHelper03
        '
        Me.FyHelper03.BackColor = System.Drawing.Color.White
        Me.FyHelper03.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FyHelper03.Location = New System.Drawing.Point(0, 0)
        Me.FyHelper03.Name = StringDecoder.GetString(-943639071)
        Me.FyHelper03.Size = New System.Drawing.Size(198, 98)
        Me.FyHelper03.TabIndex = 0
        '
        'ClientPanel
        '
        Me.ClientPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ClientPanel.Controls.Add(Me.ShipmentPanel)
        Me.ClientPanel.Location = New System.Drawing.Point(28, 129)
        Me.ClientPanel.Name = StringDecoder.GetString(-943658884)
        Me.ClientPanel.Size = New System.Drawing.Size(200, 172)
        Me.ClientPanel.TabIndex = 24
        '
        'ShipmentPanel
        '
        Me.ShipmentPanel.BackColor = System.Drawing.Color.White
        Me.ShipmentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShipmentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ShipmentPanel.Name = StringDecoder.GetString(-943642752)
        Me.ShipmentPanel.Size = New System.Drawing.Size(198, 170)
        Me.ShipmentPanel.TabIndex = 0
        '
        'FooterPanel
        '
        Me.FooterPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FooterPanel.Controls.Add(Me.InvoicePanel)
        Me.FooterPanel.Location = New System.Drawing.Point(29, 308)
        Me.FooterPanel.Name = StringDecoder.GetString(-943664118)
        Me.FooterPanel.Size = New System.Drawing.Size(200, 172)
        Me.FooterPanel.TabIndex = 24
        '
        'InvoicePanel
        '
        Me.InvoicePanel.BackColor = System.Drawing.Color.White
        Me.InvoicePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InvoicePanel.Location = New System.Drawing.Point(0, 0)
        Me.InvoicePanel.Name = StringDecoder.GetString(-943642734)
        Me.InvoicePanel.Size = New System.Drawing.Size(198, 170)
        Me.InvoicePanel.TabIndex = 0
        '
        'frm_atOrdenTrabajo
        '
        Me.ClientSize = New System.Drawing.Size(941, 572)
        Me.Controls.Add(Me.Panel01)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.ClientPanel)
        Me.Controls.Add(Me.Panel19)
        Me.Controls.Add(Me.ToolStrip01)
        Me.Controls.Add(Me.Panel18)
        Me.Controls.Add(Me.Panel17)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = StringDecoder.GetString(-943663506)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.Panel17, 0)
        Me.Controls.SetChildIndex(Me.Panel18, 0)
        Me.Controls.SetChildIndex(Me.ToolStrip01, 0)
        Me.Controls.SetChildIndex(Me.Panel19, 0)
        Me.Controls.SetChildIndex(Me.ClientPanel, 0)
        Me.Controls.SetChildIndex(Me.FooterPanel, 0)
        Me.Controls.SetChildIndex(Me.Panel01, 0)
        Me.Panel01.ResumeLayout(False)
        Me.Panel02.ResumeLayout(False)
        Me.Panel03.ResumeLayout(False)
        Me.Panel03.PerformLayout()
        Me.Panel04.ResumeLayout(False)
        Me.Panel04.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.Panel05.ResumeLayout(False)
        Me.Panel05.PerformLayout()
        Me.Panel07.ResumeLayout(False)
        Me.Panel07.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel09.ResumeLayout(False)
        Me.Panel09.PerformLayout()
        Me.ActionPanel.ResumeLayout(False)
        Me.ActionPanel.PerformLayout()
        Me.LinesPanel.ResumeLayout(False)
        Me.SummaryPanel.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel06.ResumeLayout(False)
        Me.Panel06.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.NotesPanel.ResumeLayout(False)
        Me.NotesPanel.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.TitlePanel.ResumeLayout(False)
        Me.TitlePanel.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.ClientPanel.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
