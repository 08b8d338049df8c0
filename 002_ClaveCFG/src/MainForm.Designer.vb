<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.PopupPanel = New System.Windows.Forms.Panel()
        Me.PageHost = New ItemGridControl()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.StartupTimer = New System.Windows.Forms.Timer(Me.components)
        Me.LayoutPanel = New System.Windows.Forms.Panel()
        Me.WorkArea = New System.Windows.Forms.Panel()
        Me.BodyPanel = New System.Windows.Forms.Panel()
        Me.TabStripPanel = New System.Windows.Forms.Panel()
        Me.MenuPanel = New System.Windows.Forms.Panel()
        Me.MenuScrollPanel = New System.Windows.Forms.Panel()
        Me.ItemsPanel = New System.Windows.Forms.Panel()
        Me.ocxOpcionesSubMenus = New System.Windows.Forms.Panel()
        Me.MenuTitleLabel = New System.Windows.Forms.Label()
        Me.MenuSpacerPanel = New System.Windows.Forms.Panel()
        Me.MenuHeaderPanel = New System.Windows.Forms.Panel()
        Me.SidebarTitleLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.HeaderRightPanel = New System.Windows.Forms.Panel()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.HeaderInfoPanel = New System.Windows.Forms.Panel()
        Me.LogoPanel = New System.Windows.Forms.Panel()
        Me.ServerTimeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ContentPanel.SuspendLayout()
        Me.PopupPanel.SuspendLayout()
        Me.LayoutPanel.SuspendLayout()
        Me.WorkArea.SuspendLayout()
        Me.BodyPanel.SuspendLayout()
        Me.MenuPanel.SuspendLayout()
        Me.MenuScrollPanel.SuspendLayout()
        Me.ocxOpcionesSubMenus.SuspendLayout()
        Me.MenuHeaderPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.HeaderRightPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.Color.White
        Me.ContentPanel.Controls.Add(Me.PopupPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 10)
        Me.ContentPanel.Name = StringResolver.Decode(-2072613076)
        Me.ContentPanel.Size = New System.Drawing.Size(562, 348)
        Me.ContentPanel.TabIndex = 0
        '
        'PopupPanel
        '
        Me.PopupPanel.Controls.Add(Me.PageHost)
        Me.PopupPanel.Location = New System.Drawing.Point(37, 27)
        Me.PopupPanel.Name = StringResolver.Decode(-2072613089)
        Me.PopupPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.PopupPanel.Size = New System.Drawing.Size(190, 188)
        Me.PopupPanel.TabIndex = 0
        Me.PopupPanel.Visible = False
        '
        'PageHost
        '
        Me.PageHost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageHost.Location = New System.Drawing.Point(5, 5)
        Me.PageHost.Name = StringResolver.Decode(-2072612997)
        Me.PageHost.Size = New System.Drawing.Size(180, 178)
        Me.PageHost.TabIndex = 0
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Enabled = True
        Me.RefreshTimer.Interval = 10000
        '
        'StartupTimer
        '
        Me.StartupTimer.Enabled = True
        Me.StartupTimer.Interval = 300
        '
        'LayoutPanel
        '
        Me.LayoutPanel.Controls.Add(Me.WorkArea)
        Me.LayoutPanel.Controls.Add(Me.MenuPanel)
        Me.LayoutPanel.Controls.Add(Me.HeaderPanel)
        Me.LayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.LayoutPanel.Name = StringResolver.Decode(-2072613017)
        Me.LayoutPanel.Size = New System.Drawing.Size(784, 442)
        Me.LayoutPanel.TabIndex = 0
        '
        'WorkArea
        '
        Me.WorkArea.Controls.Add(Me.BodyPanel)
        Me.WorkArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WorkArea.Location = New System.Drawing.Point(200, 62)
        Me.WorkArea.Name = StringResolver.Decode(-2072613047)
        Me.WorkArea.Padding = New System.Windows.Forms.Padding(10)
        Me.WorkArea.Size = New System.Drawing.Size(584, 380)
        Me.WorkArea.TabIndex = 0
        '
        'BodyPanel
        '
        Me.BodyPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BodyPanel.Controls.Add(Me.ContentPanel)
        Me.BodyPanel.Controls.Add(Me.TabStripPanel)
        Me.BodyPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodyPanel.Location = New System.Drawing.Point(10, 10)
        Me.BodyPanel.Name = StringResolver.Decode(-2072612935)
        Me.BodyPanel.Size = New System.Drawing.Size(564, 360)
        Me.BodyPanel.TabIndex = 0
        '
        'TabStripPanel
        '
        Me.TabStripPanel.AutoSize = True
        Me.TabStripPanel.BackColor = System.Drawing.Color.White
        Me.TabStripPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.TabStripPanel.Name = StringResolver.Decode(-2072612958)
        Me.TabStripPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.TabStripPanel.Size = New System.Drawing.Size(562, 10)
        Me.TabStripPanel.TabIndex = 3
        Me.TabStripPanel.TabStop = True
        '
        'MenuPanel
        '
        Me.MenuPanel.BackColor = System.Drawing.Color.White
        Me.MenuPanel.Controls.Add(Me.MenuScrollPanel)
        Me.MenuPanel.Controls.Add(Me.ocxOpcionesSubMenus)
        Me.MenuPanel.Controls.Add(Me.MenuSpacerPanel)
        Me.MenuPanel.Controls.Add(Me.MenuHeaderPanel)
        Me.MenuPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.MenuPanel.Location = New System.Drawing.Point(0, 62)
        Me.MenuPanel.Name = StringResolver.Decode(-2072612971)
        Me.MenuPanel.Size = New System.Drawing.Size(200, 380)
        Me.MenuPanel.TabIndex = 7
        Me.MenuPanel.TabStop = True
        '
        'MenuScrollPanel
        '
        Me.MenuScrollPanel.AutoScroll = True
        Me.MenuScrollPanel.AutoSize = True
        Me.MenuScrollPanel.BackColor = System.Drawing.Color.White
        Me.MenuScrollPanel.Controls.Add(Me.ItemsPanel)
        Me.MenuScrollPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MenuScrollPanel.Location = New System.Drawing.Point(0, 78)
        Me.MenuScrollPanel.Name = StringResolver.Decode(-2072612986)
        Me.MenuScrollPanel.Size = New System.Drawing.Size(200, 302)
        Me.MenuScrollPanel.TabIndex = 0
        '
        'ItemsPanel
        '
        Me.ItemsPanel.AutoSize = True
        Me.ItemsPanel.BackColor = System.Drawing.Color.White
        Me.ItemsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ItemsPanel.Location = New System.Drawing.Point(0, 0)
        Me.ItemsPanel.Name = StringResolver.Decode(-2072612886)
        Me.ItemsPanel.Padding = New System.Windows.Forms.Padding(0, 10, 0, 10)
        Me.ItemsPanel.Size = New System.Drawing.Size(200, 20)
        Me.ItemsPanel.TabIndex = 1
        '
        'ocxOpcionesSubMenus
        '
        Me.ocxOpcionesSubMenus.Controls.Add(Me.MenuTitleLabel)
        Me.ocxOpcionesSubMenus.Dock = System.Windows.Forms.DockStyle.Top
        Me.ocxOpcionesSubMenus.Location = New System.Drawing.Point(0, 44)
        Me.ocxOpcionesSubMenus.Name = StringResolver.Decode(-2072612904)
        Me.ocxOpcionesSubMenus.Size = New System.Drawing.Size(200, 34)
        Me.ocxOpcionesSubMenus.TabIndex = 0
        '
        'MenuTitleLabel
        '
        Me.MenuTitleLabel.AutoSize = True
        Me.MenuTitleLabel.BackColor = System.Drawing.Color.Navy
        Me.MenuTitleLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MenuTitleLabel.ForeColor = System.Drawing.Color.White
        Me.MenuTitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.MenuTitleLabel.MinimumSize = New System.Drawing.Size(200, 34)
        Me.MenuTitleLabel.Name = StringResolver.Decode(-2072612917)
        Me.MenuTitleLabel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.MenuTitleLabel.Size = New System.Drawing.Size(200, 34)
        Me.MenuTitleLabel.TabIndex = 1
        Me.MenuTitleLabel.Text = StringResolver.Decode(-2072613318)
        Me.MenuTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MenuSpacerPanel
        '
        Me.MenuSpacerPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.MenuSpacerPanel.Location = New System.Drawing.Point(0, 34)
        Me.MenuSpacerPanel.Name = StringResolver.Decode(-2072613343)
        Me.MenuSpacerPanel.Size = New System.Drawing.Size(200, 10)
        Me.MenuSpacerPanel.TabIndex = 8
        '
        'MenuHeaderPanel
        '
        Me.MenuHeaderPanel.BackColor = System.Drawing.Color.White
        Me.MenuHeaderPanel.Controls.Add(Me.SidebarTitleLabel)
        Me.MenuHeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.MenuHeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.MenuHeaderPanel.Name = StringResolver.Decode(-2072613346)
        Me.MenuHeaderPanel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.MenuHeaderPanel.Size = New System.Drawing.Size(200, 34)
        Me.MenuHeaderPanel.TabIndex = 3
        '
        'SidebarTitleLabel
        '
        Me.SidebarTitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SidebarTitleLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SidebarTitleLabel.ForeColor = System.Drawing.Color.Black
        Me.SidebarTitleLabel.Location = New System.Drawing.Point(10, 0)
        Me.SidebarTitleLabel.Name = StringResolver.Decode(-2072613372)
        Me.SidebarTitleLabel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.SidebarTitleLabel.Size = New System.Drawing.Size(190, 34)
        Me.SidebarTitleLabel.TabIndex = 1
        Me.SidebarTitleLabel.Text = StringResolver.Decode(-2072613270)
        Me.SidebarTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = System.Drawing.Color.White
        Me.HeaderPanel.BackgroundImage = ImageResources.GetImage2()
        Me.HeaderPanel.Controls.Add(Me.HeaderRightPanel)
        Me.HeaderPanel.Controls.Add(Me.LogoPanel)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = StringResolver.Decode(-2072613290)
        Me.HeaderPanel.Size = New System.Drawing.Size(784, 62)
        Me.HeaderPanel.TabIndex = 6
        Me.HeaderPanel.TabStop = True
        '
        'HeaderRightPanel
        '
        Me.HeaderRightPanel.AutoSize = True
        Me.HeaderRightPanel.BackgroundImage = ImageResources.GetImage3()
        Me.HeaderRightPanel.Controls.Add(Me.StatusLabel)
        Me.HeaderRightPanel.Controls.Add(Me.HeaderInfoPanel)
        Me.HeaderRightPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.HeaderRightPanel.Location = New System.Drawing.Point(513, 0)
        Me.HeaderRightPanel.MinimumSize = New System.Drawing.Size(271, 0)
        Me.HeaderRightPanel.Name = StringResolver.Decode(-2072613306)
        Me.HeaderRightPanel.Size = New System.Drawing.Size(271, 62)
        Me.HeaderRightPanel.TabIndex = 3
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Dock = System.Windows.Forms.DockStyle.Right
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.StatusLabel.Location = New System.Drawing.Point(0, 26)
        Me.StatusLabel.MinimumSize = New System.Drawing.Size(271, 0)
        Me.StatusLabel.Name = StringResolver.Decode(-2072613207)
        Me.StatusLabel.Size = New System.Drawing.Size(271, 13)
        Me.StatusLabel.TabIndex = 8
        Me.StatusLabel.Text = StringResolver.Decode(-2072613220)
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HeaderInfoPanel
        '
        Me.HeaderInfoPanel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderInfoPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderInfoPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderInfoPanel.Name = StringResolver.Decode(-2072613237)
        Me.HeaderInfoPanel.Size = New System.Drawing.Size(271, 26)
        Me.HeaderInfoPanel.TabIndex = 7
        '
        'LogoPanel
        '
        Me.LogoPanel.BackgroundImage = ImageResources.GetImage1()
        Me.LogoPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.LogoPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LogoPanel.Location = New System.Drawing.Point(0, 0)
        Me.LogoPanel.Name = StringResolver.Decode(-2072613242)
        Me.LogoPanel.Size = New System.Drawing.Size(172, 62)
        Me.LogoPanel.TabIndex = 2
        '
        'ServerTimeTimer
        '
        Me.ServerTimeTimer.Interval = 5000
        '
        'MainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(784, 442)
        Me.Controls.Add(Me.LayoutPanel)
        Me.DoubleBuffered = True
        Me.Name = StringResolver.Decode(-2072613130)
        Me.Text = StringResolver.Decode(-2072613155)
        Me.ContentPanel.ResumeLayout(False)
        Me.PopupPanel.ResumeLayout(False)
        Me.LayoutPanel.ResumeLayout(False)
        Me.WorkArea.ResumeLayout(False)
        Me.BodyPanel.ResumeLayout(False)
        Me.BodyPanel.PerformLayout()
        Me.MenuPanel.ResumeLayout(False)
        Me.MenuPanel.PerformLayout()
        Me.MenuScrollPanel.ResumeLayout(False)
        Me.MenuScrollPanel.PerformLayout()
        Me.ocxOpcionesSubMenus.ResumeLayout(False)
        Me.ocxOpcionesSubMenus.PerformLayout()
        Me.MenuHeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.HeaderRightPanel.ResumeLayout(False)
        Me.HeaderRightPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents StartupTimer As System.Windows.Forms.Timer
    Friend WithEvents LayoutPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderRightPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents LogoPanel As System.Windows.Forms.Panel
    Friend WithEvents MenuPanel As System.Windows.Forms.Panel
    Friend WithEvents MenuScrollPanel As System.Windows.Forms.Panel
    Friend WithEvents ItemsPanel As System.Windows.Forms.Panel
    Friend WithEvents ocxOpcionesSubMenus As System.Windows.Forms.Panel
    Friend WithEvents MenuTitleLabel As System.Windows.Forms.Label
    Friend WithEvents WorkArea As System.Windows.Forms.Panel
    Friend WithEvents BodyPanel As System.Windows.Forms.Panel
    Friend WithEvents TabStripPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderInfoPanel As System.Windows.Forms.Panel
    Friend WithEvents PopupPanel As System.Windows.Forms.Panel
    Friend WithEvents MenuSpacerPanel As System.Windows.Forms.Panel
    Friend WithEvents MenuHeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents SidebarTitleLabel As System.Windows.Forms.Label
    Friend WithEvents PageHost As ItemGridControl
    Friend WithEvents ServerTimeTimer As System.Windows.Forms.Timer

End Class
