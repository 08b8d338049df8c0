Partial Class PrincipalPRIROLIX
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrincipalPRIROLIX))
        Me.SidePanel = New System.Windows.Forms.Panel()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.FormsPanel = New System.Windows.Forms.Panel()
        Me.PreviewPanel = New System.Windows.Forms.Panel()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.ReportPanel = New System.Windows.Forms.Panel()
        Me.ScreenLayout = New ObjectListControl2()
        Me.WorkPanel = New System.Windows.Forms.Panel()
        Me.ActivityNotifier = New ButtonListPanel()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.SessionMonitor = New ObjectListControl3()
        Me.CoverPanel = New System.Windows.Forms.Panel()
        Me.StatusMonitor = New ConnectionWatcher()
        Me.MenuPanel = New System.Windows.Forms.Panel()
        Me.SummaryPanel = New System.Windows.Forms.Panel()
        Me.InfoPanel = New System.Windows.Forms.Panel()
        Me.CanvasPanel = New System.Windows.Forms.Panel()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.BannerPanel = New System.Windows.Forms.Panel()
        Me.ChartPanel = New System.Windows.Forms.Panel()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.RightPanel = New System.Windows.Forms.Panel()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.ListPanel = New System.Windows.Forms.Panel()
        Me.Tracker = New WorkflowControl()
        Me.SearchPanel = New System.Windows.Forms.Panel()
        Me.ScrollPanel = New System.Windows.Forms.Panel()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.NavButton = New System.Windows.Forms.Button()
        Me.GuidePanel = New System.Windows.Forms.Panel()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.OverlayPanel = New System.Windows.Forms.Panel()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.LoadProgress = New System.Windows.Forms.ProgressBar()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.PollTimer = New System.Windows.Forms.Timer(Me._components)
        Me.TrayIcon = New System.Windows.Forms.NotifyIcon(Me._components)
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.TreePanel = New System.Windows.Forms.Panel()
        Me.AnimationTimer = New System.Windows.Forms.Timer(Me._components)
        Me.SyncTimer = New System.Windows.Forms.Timer(Me._components)
        Me.HelpTooltip = New System.Windows.Forms.ToolTip(Me._components)
        Me.ClockTimer = New System.Windows.Forms.Timer(Me._components)
        Me.GridPanel = New System.Windows.Forms.Panel()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.MainToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.CoverTimer = New System.Windows.Forms.Timer(Me._components)
        Me.ReloadTimer = New System.Windows.Forms.Timer(Me._components)
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.ViewPanel = New System.Windows.Forms.Panel()
        Me.TopStatusLabel = New System.Windows.Forms.Label()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.EditPanel = New System.Windows.Forms.Panel()
        Me.ClosingTimer = New System.Windows.Forms.Timer(Me._components)
        Me.SidePanel.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.FormsPanel.SuspendLayout()
        Me.PreviewPanel.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        Me.ReportPanel.SuspendLayout()
        Me.WorkPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.CoverPanel.SuspendLayout()
        Me.SummaryPanel.SuspendLayout()
        Me.InfoPanel.SuspendLayout()
        Me.CanvasPanel.SuspendLayout()
        Me.ChartPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        Me.SearchPanel.SuspendLayout()
        Me.ScrollPanel.SuspendLayout()
        Me.GuidePanel.SuspendLayout()
        Me.OverlayPanel.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.GridPanel.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        Me.ViewPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'SidePanel
        '
        Me.SidePanel.Controls.Add(Me.LeftPanel)
        Me.SidePanel.Controls.Add(Me.SummaryPanel)
        Me.SidePanel.Controls.Add(Me.RightPanel)
        Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SidePanel.Location = New System.Drawing.Point(0, 62)
        Me.SidePanel.Name = "PanelPrincipalCentro"
        Me.SidePanel.Size = New System.Drawing.Size(901, 299)
        Me.SidePanel.TabIndex = 0
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.FormsPanel)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeftPanel.Location = New System.Drawing.Point(200, 0)
        Me.LeftPanel.Name = "PanelPrincipalCentro_Izq"
        Me.LeftPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.LeftPanel.Size = New System.Drawing.Size(701, 289)
        Me.LeftPanel.TabIndex = 0
        '
        'FormsPanel
        '
        Me.FormsPanel.BackColor = System.Drawing.Color.White
        Me.FormsPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FormsPanel.Controls.Add(Me.PreviewPanel)
        Me.FormsPanel.Controls.Add(Me.MenuPanel)
        Me.FormsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FormsPanel.Location = New System.Drawing.Point(10, 10)
        Me.FormsPanel.Name = "PanelFormas"
        Me.FormsPanel.Size = New System.Drawing.Size(681, 269)
        Me.FormsPanel.TabIndex = 0
        '
        'PreviewPanel
        '
        Me.PreviewPanel.BackColor = System.Drawing.Color.White
        Me.PreviewPanel.Controls.Add(Me.TopPanel)
        Me.PreviewPanel.Controls.Add(Me.CoverPanel)
        Me.PreviewPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewPanel.Location = New System.Drawing.Point(0, 10)
        Me.PreviewPanel.Name = "PanelPrincipalCentro_Centro"
        Me.PreviewPanel.Size = New System.Drawing.Size(679, 257)
        Me.PreviewPanel.TabIndex = 0
        '
        'TopPanel
        '
        Me.TopPanel.AutoSize = True
        Me.TopPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TopPanel.Controls.Add(Me.ReportPanel)
        Me.TopPanel.Controls.Add(Me.WorkPanel)
        Me.TopPanel.Controls.Add(Me.BottomPanel)
        Me.TopPanel.Location = New System.Drawing.Point(238, 13)
        Me.TopPanel.Name = "PanelPrincipalBordeSuperior"
        Me.TopPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.TopPanel.Size = New System.Drawing.Size(442, 191)
        Me.TopPanel.TabIndex = 1
        Me.TopPanel.Visible = False
        '
        'ReportPanel
        '
        Me.ReportPanel.Controls.Add(Me.ScreenLayout)
        Me.ReportPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportPanel.Location = New System.Drawing.Point(5, 32)
        Me.ReportPanel.Name = "PanelReportesConsultas"
        Me.ReportPanel.Size = New System.Drawing.Size(430, 152)
        Me.ReportPanel.TabIndex = 1
        '
        'ScreenLayout
        '
        Me.ScreenLayout.BackColor = System.Drawing.Color.White
        Me.ScreenLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScreenLayout.Location = New System.Drawing.Point(0, 0)
        Me.ScreenLayout.Name = "ReportesConsultas"
        Me.ScreenLayout.Size = New System.Drawing.Size(430, 152)
        Me.ScreenLayout.TabIndex = 0
        '
        'WorkPanel
        '
        Me.WorkPanel.AutoSize = True
        Me.WorkPanel.BackColor = System.Drawing.Color.White
        Me.WorkPanel.Controls.Add(Me.ActivityNotifier)
        Me.WorkPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.WorkPanel.Location = New System.Drawing.Point(5, 5)
        Me.WorkPanel.Name = "PanelUbicaciones"
        Me.WorkPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.WorkPanel.Size = New System.Drawing.Size(430, 27)
        Me.WorkPanel.TabIndex = 111
        Me.WorkPanel.TabStop = True
        '
        'ActivityNotifier
        '
        Me.ActivityNotifier.AutoSize = True
        Me.ActivityNotifier.BackColor = System.Drawing.Color.White
        Me.ActivityNotifier.Dock = System.Windows.Forms.DockStyle.Top
        Me.ActivityNotifier.Location = New System.Drawing.Point(5, 5)
        Me.ActivityNotifier.Name = "PanelContenidos"
        Me.ActivityNotifier.Size = New System.Drawing.Size(420, 17)
        Me.ActivityNotifier.TabIndex = 1
        Me.ActivityNotifier.TabStop = False
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.SessionMonitor)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BottomPanel.Location = New System.Drawing.Point(5, 5)
        Me.BottomPanel.Name = "PanelAdministracionUsuarios"
        Me.BottomPanel.Size = New System.Drawing.Size(430, 179)
        Me.BottomPanel.TabIndex = 0
        '
        'SessionMonitor
        '
        Me.SessionMonitor.BackColor = System.Drawing.Color.White
        Me.SessionMonitor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SessionMonitor.Location = New System.Drawing.Point(0, 0)
        Me.SessionMonitor.Name = "UsuariosC40"
        Me.SessionMonitor.Size = New System.Drawing.Size(430, 179)
        Me.SessionMonitor.TabIndex = 0
        '
        'CoverPanel
        '
        Me.CoverPanel.AutoSize = True
        Me.CoverPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CoverPanel.Controls.Add(Me.StatusMonitor)
        Me.CoverPanel.Location = New System.Drawing.Point(13, 3)
        Me.CoverPanel.Name = "PanelCaptura"
        Me.CoverPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.CoverPanel.Size = New System.Drawing.Size(190, 188)
        Me.CoverPanel.TabIndex = 0
        Me.CoverPanel.Visible = False
        '
        'StatusMonitor
        '
        Me.StatusMonitor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusMonitor.Location = New System.Drawing.Point(5, 5)
        Me.StatusMonitor.Name = "ctlCapturaAdministrativa"
        Me.StatusMonitor.Size = New System.Drawing.Size(178, 176)
        Me.StatusMonitor.TabIndex = 0
        '
        'MenuPanel
        '
        Me.MenuPanel.AutoSize = True
        Me.MenuPanel.BackColor = System.Drawing.Color.White
        Me.MenuPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.MenuPanel.Location = New System.Drawing.Point(0, 0)
        Me.MenuPanel.Name = "PanelFichaControlClaveAdministratica"
        Me.MenuPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.MenuPanel.Size = New System.Drawing.Size(679, 10)
        Me.MenuPanel.TabIndex = 1
        Me.MenuPanel.TabStop = True
        '
        'SummaryPanel
        '
        Me.SummaryPanel.BackColor = System.Drawing.Color.White
        Me.SummaryPanel.Controls.Add(Me.InfoPanel)
        Me.SummaryPanel.Controls.Add(Me.ChartPanel)
        Me.SummaryPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.SummaryPanel.Location = New System.Drawing.Point(0, 0)
        Me.SummaryPanel.Name = "PanelFiltros"
        Me.SummaryPanel.Size = New System.Drawing.Size(200, 289)
        Me.SummaryPanel.TabIndex = 1
        Me.SummaryPanel.TabStop = True
        '
        'InfoPanel
        '
        Me.InfoPanel.AutoScroll = True
        Me.InfoPanel.AutoSize = True
        Me.InfoPanel.BackColor = System.Drawing.Color.White
        Me.InfoPanel.Controls.Add(Me.CanvasPanel)
        Me.InfoPanel.Controls.Add(Me.BannerPanel)
        Me.InfoPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoPanel.Location = New System.Drawing.Point(0, 34)
        Me.InfoPanel.Name = "PanelBuscador"
        Me.InfoPanel.Size = New System.Drawing.Size(200, 255)
        Me.InfoPanel.TabIndex = 0
        '
        'CanvasPanel
        '
        Me.CanvasPanel.BackColor = System.Drawing.Color.White
        Me.CanvasPanel.Controls.Add(Me.CaptionLabel)
        Me.CanvasPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CanvasPanel.Location = New System.Drawing.Point(0, 20)
        Me.CanvasPanel.Name = "PanelBuscar"
        Me.CanvasPanel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.CanvasPanel.Size = New System.Drawing.Size(200, 34)
        Me.CanvasPanel.TabIndex = 2
        Me.CanvasPanel.Visible = False
        '
        'CaptionLabel
        '
        Me.CaptionLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CaptionLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CaptionLabel.ForeColor = System.Drawing.Color.Black
        Me.CaptionLabel.Location = New System.Drawing.Point(10, 0)
        Me.CaptionLabel.Name = "lblPanelTitulo"
        Me.CaptionLabel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.CaptionLabel.Size = New System.Drawing.Size(190, 34)
        Me.CaptionLabel.TabIndex = 1
        Me.CaptionLabel.Text = "Teclas Rápidas"
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BannerPanel
        '
        Me.BannerPanel.AutoSize = True
        Me.BannerPanel.BackColor = System.Drawing.Color.White
        Me.BannerPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BannerPanel.Location = New System.Drawing.Point(0, 0)
        Me.BannerPanel.Name = "panelBuscadorBody"
        Me.BannerPanel.Padding = New System.Windows.Forms.Padding(0, 10, 0, 10)
        Me.BannerPanel.Size = New System.Drawing.Size(200, 20)
        Me.BannerPanel.TabIndex = 1
        '
        'ChartPanel
        '
        Me.ChartPanel.Controls.Add(Me.HintLabel)
        Me.ChartPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ChartPanel.Location = New System.Drawing.Point(0, 0)
        Me.ChartPanel.Name = "PanelProgreso"
        Me.ChartPanel.Size = New System.Drawing.Size(200, 34)
        Me.ChartPanel.TabIndex = 0
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.BackColor = System.Drawing.Color.Navy
        Me.HintLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HintLabel.ForeColor = System.Drawing.Color.White
        Me.HintLabel.Location = New System.Drawing.Point(0, 0)
        Me.HintLabel.MinimumSize = New System.Drawing.Size(200, 34)
        Me.HintLabel.Name = StringTable.GetString(-943714176)
        Me.HintLabel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.HintLabel.Size = New System.Drawing.Size(200, 34)
        Me.HintLabel.TabIndex = 1
        Me.HintLabel.Text = StringTable.GetString(-943714157)
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RightPanel
        '
        Me.RightPanel.BackColor = System.Drawing.Color.White
        Me.RightPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RightPanel.Location = New System.Drawing.Point(0, 289)
        Me.RightPanel.Name = StringTable.GetString(-943714138)
        Me.RightPanel.Size = New System.Drawing.Size(901, 10)
        Me.RightPanel.TabIndex = 3
        Me.RightPanel.TabStop = True
        '
        'FooterPanel
        '
        Me.FooterPanel.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.FooterPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(0, 361)
        Me.FooterPanel.Name = StringTable.GetString(-943714121)
        Me.FooterPanel.Size = New System.Drawing.Size(901, 1)
        Me.FooterPanel.TabIndex = 5
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = System.Drawing.Color.White
        Me.HeaderPanel.Controls.Add(Me.ListPanel)
        Me.HeaderPanel.Controls.Add(Me.SearchPanel)
        Me.HeaderPanel.Controls.Add(Me.DetailPanel)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.HeaderPanel.Location = New System.Drawing.Point(911, 62)
        Me.HeaderPanel.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.HeaderPanel.Name = StringTable.GetString(-943714088)
        Me.HeaderPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.HeaderPanel.Size = New System.Drawing.Size(230, 401)
        Me.HeaderPanel.TabIndex = 1
        '
        'ListPanel
        '
        Me.ListPanel.BackColor = System.Drawing.Color.White
        Me.ListPanel.Controls.Add(Me.Tracker)
        Me.ListPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListPanel.Location = New System.Drawing.Point(5, 119)
        Me.ListPanel.Name = StringTable.GetString(-943714069)
        Me.ListPanel.Size = New System.Drawing.Size(220, 245)
        Me.ListPanel.TabIndex = 0
        '
        'Tracker
        '
        Me.Tracker.AutoScroll = True
        Me.Tracker.BackColor = System.Drawing.SystemColors.Window
        Me.Tracker.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tracker.Location = New System.Drawing.Point(0, 0)
        Me.Tracker.Name = StringTable.GetString(-943714049)
        Me.Tracker.Padding = New System.Windows.Forms.Padding(5)
        Me.Tracker.Size = New System.Drawing.Size(220, 245)
        Me.Tracker.TabIndex = 0
        '
        'SearchPanel
        '
        Me.SearchPanel.AutoSize = True
        Me.SearchPanel.BackColor = System.Drawing.Color.White
        Me.SearchPanel.Controls.Add(Me.ScrollPanel)
        Me.SearchPanel.Controls.Add(Me.GuidePanel)
        Me.SearchPanel.Controls.Add(Me.OverlayPanel)
        Me.SearchPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchPanel.Location = New System.Drawing.Point(5, 5)
        Me.SearchPanel.Name = StringTable.GetString(-943713533)
        Me.SearchPanel.Size = New System.Drawing.Size(220, 114)
        Me.SearchPanel.TabIndex = 1
        '
        'ScrollPanel
        '
        Me.ScrollPanel.BackColor = System.Drawing.Color.Transparent
        Me.ScrollPanel.Controls.Add(Me.ResetButton)
        Me.ScrollPanel.Controls.Add(Me.NavButton)
        Me.ScrollPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScrollPanel.Location = New System.Drawing.Point(0, 76)
        Me.ScrollPanel.Name = StringTable.GetString(-943713515)
        Me.ScrollPanel.Size = New System.Drawing.Size(220, 38)
        Me.ScrollPanel.TabIndex = 5
        '
        'ResetButton
        '
        Me.ResetButton.BackColor = System.Drawing.Color.Transparent
        Me.ResetButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ResetButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResetButton.FlatAppearance.BorderSize = 0
        Me.ResetButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ResetButton.ForeColor = System.Drawing.Color.Black
        Me.ResetButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ResetButton.Location = New System.Drawing.Point(0, 0)
        Me.ResetButton.Name = StringTable.GetString(-943713477)
        Me.ResetButton.Size = New System.Drawing.Size(220, 38)
        Me.ResetButton.TabIndex = 3
        Me.ResetButton.TabStop = False
        Me.ResetButton.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.MainToolTip.SetToolTip(Me.ResetButton, StringTable.GetString(-943713457))
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'NavButton
        '
        Me.NavButton.BackColor = System.Drawing.Color.Transparent
        Me.NavButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NavButton.FlatAppearance.BorderSize = 0
        Me.NavButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NavButton.ForeColor = System.Drawing.Color.Black
        Me.NavButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NavButton.Location = New System.Drawing.Point(0, 0)
        Me.NavButton.Name = StringTable.GetString(-943713446)
        Me.NavButton.Size = New System.Drawing.Size(220, 38)
        Me.NavButton.TabIndex = 1
        Me.NavButton.TabStop = False
        Me.NavButton.Text = StringTable.GetString(-943713457)
        Me.NavButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NavButton.UseVisualStyleBackColor = False
        '
        'GuidePanel
        '
        Me.GuidePanel.BackColor = System.Drawing.Color.Transparent
        Me.GuidePanel.Controls.Add(Me.OkButton)
        Me.GuidePanel.Controls.Add(Me.SaveButton)
        Me.GuidePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.GuidePanel.Location = New System.Drawing.Point(0, 38)
        Me.GuidePanel.Name = StringTable.GetString(-943713440)
        Me.GuidePanel.Size = New System.Drawing.Size(220, 38)
        Me.GuidePanel.TabIndex = 4
        Me.GuidePanel.Visible = False
        '
        'OkButton
        '
        Me.OkButton.BackColor = System.Drawing.Color.Transparent
        Me.OkButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.OkButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OkButton.FlatAppearance.BorderSize = 0
        Me.OkButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OkButton.ForeColor = System.Drawing.Color.Black
        Me.OkButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OkButton.Location = New System.Drawing.Point(0, 0)
        Me.OkButton.Name = StringTable.GetString(-943713418)
        Me.OkButton.Size = New System.Drawing.Size(220, 38)
        Me.OkButton.TabIndex = 3
        Me.OkButton.TabStop = False
        Me.OkButton.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.MainToolTip.SetToolTip(Me.OkButton, StringTable.GetString(-943713382))
        Me.OkButton.UseVisualStyleBackColor = False
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.Color.Transparent
        Me.SaveButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SaveButton.FlatAppearance.BorderSize = 0
        Me.SaveButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SaveButton.ForeColor = System.Drawing.Color.Black
        Me.SaveButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SaveButton.Location = New System.Drawing.Point(0, 0)
        Me.SaveButton.Name = StringTable.GetString(-943713371)
        Me.SaveButton.Size = New System.Drawing.Size(220, 38)
        Me.SaveButton.TabIndex = 1
        Me.SaveButton.TabStop = False
        Me.SaveButton.Text = StringTable.GetString(-943713382)
        Me.SaveButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'OverlayPanel
        '
        Me.OverlayPanel.BackColor = System.Drawing.Color.Transparent
        Me.OverlayPanel.Controls.Add(Me.CancelButton)
        Me.OverlayPanel.Controls.Add(Me.ApplyButton)
        Me.OverlayPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.OverlayPanel.Location = New System.Drawing.Point(0, 0)
        Me.OverlayPanel.Name = StringTable.GetString(-943713333)
        Me.OverlayPanel.Size = New System.Drawing.Size(220, 38)
        Me.OverlayPanel.TabIndex = 3
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.Color.Transparent
        Me.CancelButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CancelButton.FlatAppearance.BorderSize = 0
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CancelButton.ForeColor = System.Drawing.Color.Black
        Me.CancelButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CancelButton.Location = New System.Drawing.Point(0, 0)
        Me.CancelButton.Name = StringTable.GetString(-943713327)
        Me.CancelButton.Size = New System.Drawing.Size(220, 38)
        Me.CancelButton.TabIndex = 1
        Me.CancelButton.TabStop = False
        Me.CancelButton.Text = StringTable.GetString(-943713305)
        Me.CancelButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'ApplyButton
        '
        Me.ApplyButton.BackColor = System.Drawing.Color.Transparent
        Me.ApplyButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ApplyButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ApplyButton.FlatAppearance.BorderSize = 0
        Me.ApplyButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ApplyButton.ForeColor = System.Drawing.Color.Black
        Me.ApplyButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ApplyButton.Location = New System.Drawing.Point(0, 0)
        Me.ApplyButton.Name = StringTable.GetString(-943713779)
        Me.ApplyButton.Size = New System.Drawing.Size(220, 38)
        Me.ApplyButton.TabIndex = 2
        Me.ApplyButton.TabStop = False
        Me.ApplyButton.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.MainToolTip.SetToolTip(Me.ApplyButton, StringTable.GetString(-943713775))
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'DetailPanel
        '
        Me.DetailPanel.Controls.Add(Me.LoadProgress)
        Me.DetailPanel.Controls.Add(Me.StatusLabel)
        Me.DetailPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DetailPanel.Location = New System.Drawing.Point(5, 364)
        Me.DetailPanel.Name = "Panel11"
        Me.DetailPanel.Size = New System.Drawing.Size(220, 32)
        Me.DetailPanel.TabIndex = 2
        Me.DetailPanel.TabStop = True
        Me.HelpTooltip.SetToolTip(Me.DetailPanel, "Presione el boton NotificacionNuevo para ver una vista previa")
        Me.DetailPanel.Visible = False
        '
        'LoadProgress
        '
        Me.LoadProgress.Location = New System.Drawing.Point(3, 19)
        Me.LoadProgress.Maximum = 0
        Me.LoadProgress.Name = "prgReporte"
        Me.LoadProgress.Size = New System.Drawing.Size(222, 10)
        Me.LoadProgress.TabIndex = 1
        Me.HelpTooltip.SetToolTip(Me.LoadProgress, "Presione el boton NotificacionNuevo para ver una vista previa")
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.StatusLabel.Name = "Label25"
        Me.StatusLabel.Size = New System.Drawing.Size(39, 14)
        Me.StatusLabel.TabIndex = 0
        Me.StatusLabel.Text = "Label2"
        Me.HelpTooltip.SetToolTip(Me.StatusLabel, "Presione el boton NotificacionNuevo para ver una vista previa")
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 300
        '
        'PollTimer
        '
        Me.PollTimer.Interval = 500
        '
        'TrayIcon
        '
        Me.TrayIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.TrayIcon.BalloonTipText = "Haga click aquí para maximizar"
        Me.TrayIcon.BalloonTipTitle = "Administrador de Notificaciones"
        Me.TrayIcon.Text = "NotifyIcon1"
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.SystemColors.Window
        Me.MainPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MainPanel.Controls.Add(Me.TreePanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MainPanel.Location = New System.Drawing.Point(0, 362)
        Me.MainPanel.Name = "PanelSeparadorEstatico"
        Me.MainPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.MainPanel.Size = New System.Drawing.Size(901, 101)
        Me.MainPanel.TabIndex = 2
        '
        'TreePanel
        '
        Me.TreePanel.BackColor = System.Drawing.Color.White
        Me.TreePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreePanel.Location = New System.Drawing.Point(5, 5)
        Me.TreePanel.Name = "PanelSeparadorEstatico_Centro"
        Me.TreePanel.Size = New System.Drawing.Size(891, 91)
        Me.TreePanel.TabIndex = 0
        '
        'AnimationTimer
        '
        Me.AnimationTimer.Enabled = True
        Me.AnimationTimer.Interval = 10000
        '
        'SyncTimer
        '
        Me.SyncTimer.Interval = 2000
        '
        'HelpTooltip
        '
        Me.HelpTooltip.IsBalloon = True
        '
        'ClockTimer
        '
        Me.ClockTimer.Interval = 500
        '
        'GridPanel
        '
        Me.GridPanel.BackColor = System.Drawing.Color.White
        Me.GridPanel.Controls.Add(Me.HelpButton)
        Me.GridPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.GridPanel.Location = New System.Drawing.Point(901, 62)
        Me.GridPanel.Name = "pnlDatosNotificacion"
        Me.GridPanel.Size = New System.Drawing.Size(10, 401)
        Me.GridPanel.TabIndex = 4
        Me.GridPanel.TabStop = True
        '
        'HelpButton
        '
        Me.HelpButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpButton.FlatAppearance.BorderSize = 0
        Me.HelpButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HelpButton.Location = New System.Drawing.Point(0, 0)
        Me.HelpButton.Name = "btnBuscar"
        Me.HelpButton.Size = New System.Drawing.Size(10, 401)
        Me.HelpButton.TabIndex = 2
        Me.HelpButton.TabStop = False
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'FilterPanel
        '
        Me.FilterPanel.BackColor = System.Drawing.Color.White
        Me.FilterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FilterPanel.Location = New System.Drawing.Point(0, 463)
        Me.FilterPanel.Name = StringTable.GetString(-943710973)
        Me.FilterPanel.Size = New System.Drawing.Size(1141, 10)
        Me.FilterPanel.TabIndex = 8
        '
        'MainToolTip
        '
        Me.MainToolTip.IsBalloon = True
        '
        'CoverTimer
        '
        Me.CoverTimer.Interval = 60000
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.BackColor = System.Drawing.Color.White
        Me.ToolbarPanel.BackgroundImage = ImageResources.GetBitmap5()
        Me.ToolbarPanel.Controls.Add(Me.ViewPanel)
        Me.ToolbarPanel.Controls.Add(Me.EditPanel)
        Me.ToolbarPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolbarPanel.Location = New System.Drawing.Point(0, 0)
        Me.ToolbarPanel.Name = "pnlPrincipal"
        Me.ToolbarPanel.Size = New System.Drawing.Size(1141, 62)
        Me.ToolbarPanel.TabIndex = 5
        Me.ToolbarPanel.TabStop = True
        '
        'ViewPanel
        '
        Me.ViewPanel.AutoSize = True
        Me.ViewPanel.BackgroundImage = ImageResources.GetBitmap6()
        Me.ViewPanel.Controls.Add(Me.TopStatusLabel)
        Me.ViewPanel.Controls.Add(Me.ContentPanel)
        Me.ViewPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.ViewPanel.Location = New System.Drawing.Point(870, 0)
        Me.ViewPanel.MinimumSize = New System.Drawing.Size(271, 0)
        Me.ViewPanel.Name = "pnlBody"
        Me.ViewPanel.Size = New System.Drawing.Size(271, 62)
        Me.ViewPanel.TabIndex = 3
        '
        'TopStatusLabel
        '
        Me.TopStatusLabel.AutoSize = True
        Me.TopStatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.TopStatusLabel.Dock = System.Windows.Forms.DockStyle.Right
        Me.TopStatusLabel.ForeColor = System.Drawing.Color.White
        Me.TopStatusLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TopStatusLabel.Location = New System.Drawing.Point(0, 26)
        Me.TopStatusLabel.MinimumSize = New System.Drawing.Size(271, 0)
        Me.TopStatusLabel.Name = StringTable.GetString(-943710925)
        Me.TopStatusLabel.Size = New System.Drawing.Size(271, 13)
        Me.TopStatusLabel.TabIndex = 8
        Me.TopStatusLabel.Text = "Label2"
        Me.TopStatusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.Color.Transparent
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel.Name = "PanelSeparadorEstaticoBottom"
        Me.ContentPanel.Size = New System.Drawing.Size(271, 26)
        Me.ContentPanel.TabIndex = 7
        '
        'EditPanel
        '
        Me.EditPanel.BackgroundImage = ImageResources.GetBitmap4()
        Me.EditPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.EditPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.EditPanel.Location = New System.Drawing.Point(0, 0)
        Me.EditPanel.Name = "pnlPrincipalSeparadorAuxiliarVertical"
        Me.EditPanel.Size = New System.Drawing.Size(172, 62)
        Me.EditPanel.TabIndex = 2
        '
        'ClosingTimer
        '
        Me.ClosingTimer.Interval = 15000
        '
        'PrincipalPRIROLIX
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1141, 473)
        Me.Controls.Add(Me.SidePanel)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.GridPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.ToolbarPanel)
        Me.Controls.Add(Me.FilterPanel)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PrincipalPRIROLIX"
        Me.Text = "Clave 4.0"
        Me.SidePanel.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        Me.FormsPanel.ResumeLayout(False)
        Me.FormsPanel.PerformLayout()
        Me.PreviewPanel.ResumeLayout(False)
        Me.PreviewPanel.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        Me.TopPanel.PerformLayout()
        Me.ReportPanel.ResumeLayout(False)
        Me.WorkPanel.ResumeLayout(False)
        Me.WorkPanel.PerformLayout()
        Me.BottomPanel.ResumeLayout(False)
        Me.CoverPanel.ResumeLayout(False)
        Me.SummaryPanel.ResumeLayout(False)
        Me.SummaryPanel.PerformLayout()
        Me.InfoPanel.ResumeLayout(False)
        Me.InfoPanel.PerformLayout()
        Me.CanvasPanel.ResumeLayout(False)
        Me.ChartPanel.ResumeLayout(False)
        Me.ChartPanel.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.ListPanel.ResumeLayout(False)
        Me.SearchPanel.ResumeLayout(False)
        Me.ScrollPanel.ResumeLayout(False)
        Me.GuidePanel.ResumeLayout(False)
        Me.OverlayPanel.ResumeLayout(False)
        Me.DetailPanel.ResumeLayout(False)
        Me.DetailPanel.PerformLayout()
        Me.MainPanel.ResumeLayout(False)
        Me.GridPanel.ResumeLayout(False)
        Me.ToolbarPanel.ResumeLayout(False)
        Me.ToolbarPanel.PerformLayout()
        Me.ViewPanel.ResumeLayout(False)
        Me.ViewPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
