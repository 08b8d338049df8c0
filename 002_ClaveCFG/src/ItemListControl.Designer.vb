<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ItemListControl
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainSplit = New System.Windows.Forms.SplitContainer()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.CategoryList = New System.Windows.Forms.ListBox()
        Me.CategoryToolbar = New System.Windows.Forms.ToolStrip()
        Me.CategoryTitle = New System.Windows.Forms.Label()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.DetailList = New System.Windows.Forms.ListBox()
        Me.DetailToolbar = New System.Windows.Forms.ToolStrip()
        Me.DetailTitle = New System.Windows.Forms.Label()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.InnerPanel = New System.Windows.Forms.Panel()
        Me.SplitHostPanel = New System.Windows.Forms.Panel()
        Me.MainSplit.Panel1.SuspendLayout()
        Me.MainSplit.Panel2.SuspendLayout()
        Me.MainSplit.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.FilterPanel.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.InnerPanel.SuspendLayout()
        Me.SplitHostPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainSplit
        '
        Me.MainSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplit.Location = New System.Drawing.Point(0, 0)
        Me.MainSplit.Name = StringResolver.Decode(-2072601239)
        '
        'MainSplit.Panel1
        '
        Me.MainSplit.Panel1.Controls.Add(Me.LeftPanel)
        '
        'MainSplit.Panel2
        '
        Me.MainSplit.Panel2.Controls.Add(Me.DetailPanel)
        Me.MainSplit.Size = New System.Drawing.Size(698, 463)
        Me.MainSplit.SplitterDistance = 231
        Me.MainSplit.SplitterWidth = 5
        Me.MainSplit.TabIndex = 0
        Me.MainSplit.TabStop = False
        '
        'LeftPanel
        '
        Me.LeftPanel.BackColor = System.Drawing.Color.White
        Me.LeftPanel.Controls.Add(Me.FilterPanel)
        Me.LeftPanel.Controls.Add(Me.CategoryToolbar)
        Me.LeftPanel.Controls.Add(Me.CategoryTitle)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.LeftPanel.Name = StringResolver.Decode(-2072608033)
        Me.LeftPanel.Size = New System.Drawing.Size(231, 463)
        Me.LeftPanel.TabIndex = 0
        '
        'FilterPanel
        '
        Me.FilterPanel.BackColor = System.Drawing.SystemColors.Window
        Me.FilterPanel.Controls.Add(Me.CategoryList)
        Me.FilterPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterPanel.Location = New System.Drawing.Point(0, 47)
        Me.FilterPanel.Name = StringResolver.Decode(-2072608049)
        Me.FilterPanel.Size = New System.Drawing.Size(231, 416)
        Me.FilterPanel.TabIndex = 0
        '
        'CategoryList
        '
        Me.CategoryList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CategoryList.Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CategoryList.FormattingEnabled = True
        Me.CategoryList.IntegralHeight = False
        Me.CategoryList.ItemHeight = 15
        Me.CategoryList.Location = New System.Drawing.Point(0, 0)
        Me.CategoryList.Name = StringResolver.Decode(-2072556812)
        Me.CategoryList.Size = New System.Drawing.Size(231, 416)
        Me.CategoryList.TabIndex = 12
        '
        'CategoryToolbar
        '
        Me.CategoryToolbar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.CategoryToolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.CategoryToolbar.Location = New System.Drawing.Point(0, 22)
        Me.CategoryToolbar.Name = StringResolver.Decode(-2072621807)
        Me.CategoryToolbar.ShowItemToolTips = False
        Me.CategoryToolbar.Size = New System.Drawing.Size(231, 25)
        Me.CategoryToolbar.TabIndex = 1
        '
        'CategoryTitle
        '
        Me.CategoryTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CategoryTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.CategoryTitle.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CategoryTitle.Location = New System.Drawing.Point(0, 0)
        Me.CategoryTitle.Name = StringResolver.Decode(-2072608917)
        Me.CategoryTitle.Size = New System.Drawing.Size(231, 22)
        Me.CategoryTitle.TabIndex = 2
        Me.CategoryTitle.Text = StringResolver.Decode(-2072556828)
        Me.CategoryTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DetailPanel
        '
        Me.DetailPanel.BackColor = System.Drawing.Color.White
        Me.DetailPanel.Controls.Add(Me.DetailList)
        Me.DetailPanel.Controls.Add(Me.DetailToolbar)
        Me.DetailPanel.Controls.Add(Me.DetailTitle)
        Me.DetailPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailPanel.Enabled = False
        Me.DetailPanel.Location = New System.Drawing.Point(0, 0)
        Me.DetailPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.DetailPanel.Name = StringResolver.Decode(-2072556845)
        Me.DetailPanel.Size = New System.Drawing.Size(462, 463)
        Me.DetailPanel.TabIndex = 0
        '
        'DetailList
        '
        Me.DetailList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailList.Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailList.FormattingEnabled = True
        Me.DetailList.IntegralHeight = False
        Me.DetailList.ItemHeight = 15
        Me.DetailList.Location = New System.Drawing.Point(0, 47)
        Me.DetailList.Name = StringResolver.Decode(-2072558279)
        Me.DetailList.Size = New System.Drawing.Size(462, 416)
        Me.DetailList.Sorted = True
        Me.DetailList.TabIndex = 12
        '
        'DetailToolbar
        '
        Me.DetailToolbar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.DetailToolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.DetailToolbar.Location = New System.Drawing.Point(0, 22)
        Me.DetailToolbar.Name = StringResolver.Decode(-2072617908)
        Me.DetailToolbar.ShowItemToolTips = False
        Me.DetailToolbar.Size = New System.Drawing.Size(462, 25)
        Me.DetailToolbar.TabIndex = 1
        '
        'DetailTitle
        '
        Me.DetailTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailTitle.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailTitle.Location = New System.Drawing.Point(0, 0)
        Me.DetailTitle.Name = StringResolver.Decode(-2072611795)
        Me.DetailTitle.Size = New System.Drawing.Size(462, 22)
        Me.DetailTitle.TabIndex = 2
        Me.DetailTitle.Text = StringResolver.Decode(-2072558295)
        Me.DetailTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.InnerPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel.Name = StringResolver.Decode(-2072626874)
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(2)
        Me.ContentPanel.Size = New System.Drawing.Size(702, 467)
        Me.ContentPanel.TabIndex = 2
        '
        'InnerPanel
        '
        Me.InnerPanel.Controls.Add(Me.SplitHostPanel)
        Me.InnerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InnerPanel.Location = New System.Drawing.Point(2, 2)
        Me.InnerPanel.Name = StringResolver.Decode(-2072626807)
        Me.InnerPanel.Size = New System.Drawing.Size(698, 463)
        Me.InnerPanel.TabIndex = 0
        '
        'SplitHostPanel
        '
        Me.SplitHostPanel.BackColor = System.Drawing.Color.White
        Me.SplitHostPanel.Controls.Add(Me.MainSplit)
        Me.SplitHostPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitHostPanel.Location = New System.Drawing.Point(0, 0)
        Me.SplitHostPanel.Name = StringResolver.Decode(-2072616424)
        Me.SplitHostPanel.Size = New System.Drawing.Size(698, 463)
        Me.SplitHostPanel.TabIndex = 1
        '
        'ItemListControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.ContentPanel)
        Me.Name = StringResolver.Decode(-2072558319)
        Me.Size = New System.Drawing.Size(702, 467)
        Me.MainSplit.Panel1.ResumeLayout(False)
        Me.MainSplit.Panel2.ResumeLayout(False)
        Me.MainSplit.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        Me.LeftPanel.PerformLayout()
        Me.FilterPanel.ResumeLayout(False)
        Me.DetailPanel.ResumeLayout(False)
        Me.DetailPanel.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.InnerPanel.ResumeLayout(False)
        Me.SplitHostPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MainSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents CategoryList As System.Windows.Forms.ListBox
    Friend WithEvents CategoryToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents CategoryTitle As System.Windows.Forms.Label
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailList As System.Windows.Forms.ListBox
    Friend WithEvents DetailToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents DetailTitle As System.Windows.Forms.Label
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents InnerPanel As System.Windows.Forms.Panel
    Friend WithEvents SplitHostPanel As System.Windows.Forms.Panel

End Class
