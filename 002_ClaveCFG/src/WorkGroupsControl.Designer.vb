<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkGroupsControl
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.ListPanel = New System.Windows.Forms.Panel()
        Me.LeftList = New System.Windows.Forms.ListBox()
        Me.LeftToolStrip = New System.Windows.Forms.ToolStrip()
        Me.LeftTitle = New System.Windows.Forms.Label()
        Me.RightPanel = New System.Windows.Forms.Panel()
        Me.RightList = New System.Windows.Forms.ListBox()
        Me.RightToolStrip = New System.Windows.Forms.ToolStrip()
        Me.RightTitle = New System.Windows.Forms.Label()
        Me.MainSplitter = New System.Windows.Forms.SplitContainer()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.SplitHostPanel = New System.Windows.Forms.Panel()
        Me.LeftPanel.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.MainSplitter.Panel1.SuspendLayout()
        Me.MainSplitter.Panel2.SuspendLayout()
        Me.MainSplitter.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.SplitHostPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'LeftPanel
        '
        Me.LeftPanel.BackColor = System.Drawing.Color.White
        Me.LeftPanel.Controls.Add(Me.ListPanel)
        Me.LeftPanel.Controls.Add(Me.LeftToolStrip)
        Me.LeftPanel.Controls.Add(Me.LeftTitle)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.LeftPanel.Name = StringResolver.Decode(-2072608033)
        Me.LeftPanel.Size = New System.Drawing.Size(277, 517)
        Me.LeftPanel.TabIndex = 0
        '
        'ListPanel
        '
        Me.ListPanel.BackColor = System.Drawing.SystemColors.Window
        Me.ListPanel.Controls.Add(Me.LeftList)
        Me.ListPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListPanel.Location = New System.Drawing.Point(0, 47)
        Me.ListPanel.Name = StringResolver.Decode(-2072608049)
        Me.ListPanel.Size = New System.Drawing.Size(277, 470)
        Me.ListPanel.TabIndex = 0
        '
        'LeftList
        '
        Me.LeftList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeftList.Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LeftList.FormattingEnabled = True
        Me.LeftList.IntegralHeight = False
        Me.LeftList.ItemHeight = 15
        Me.LeftList.Location = New System.Drawing.Point(0, 0)
        Me.LeftList.Name = StringResolver.Decode(-2072601284)
        Me.LeftList.Size = New System.Drawing.Size(277, 470)
        Me.LeftList.TabIndex = 12
        '
        'LeftToolStrip
        '
        Me.LeftToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.LeftToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.LeftToolStrip.Location = New System.Drawing.Point(0, 22)
        Me.LeftToolStrip.Name = StringResolver.Decode(-2072621807)
        Me.LeftToolStrip.ShowItemToolTips = False
        Me.LeftToolStrip.Size = New System.Drawing.Size(277, 25)
        Me.LeftToolStrip.TabIndex = 1
        '
        'LeftTitle
        '
        Me.LeftTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LeftTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.LeftTitle.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LeftTitle.Location = New System.Drawing.Point(0, 0)
        Me.LeftTitle.Name = StringResolver.Decode(-2072608917)
        Me.LeftTitle.Size = New System.Drawing.Size(277, 22)
        Me.LeftTitle.TabIndex = 2
        Me.LeftTitle.Text = StringResolver.Decode(-2072601300)
        Me.LeftTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RightPanel
        '
        Me.RightPanel.BackColor = System.Drawing.Color.White
        Me.RightPanel.Controls.Add(Me.RightList)
        Me.RightPanel.Controls.Add(Me.RightToolStrip)
        Me.RightPanel.Controls.Add(Me.RightTitle)
        Me.RightPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RightPanel.Enabled = False
        Me.RightPanel.Location = New System.Drawing.Point(0, 0)
        Me.RightPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.RightPanel.Name = StringResolver.Decode(-2072601324)
        Me.RightPanel.Size = New System.Drawing.Size(553, 517)
        Me.RightPanel.TabIndex = 0
        '
        'RightList
        '
        Me.RightList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RightList.Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RightList.FormattingEnabled = True
        Me.RightList.IntegralHeight = False
        Me.RightList.ItemHeight = 15
        Me.RightList.Location = New System.Drawing.Point(0, 47)
        Me.RightList.Name = StringResolver.Decode(-2072601337)
        Me.RightList.Size = New System.Drawing.Size(553, 470)
        Me.RightList.Sorted = True
        Me.RightList.TabIndex = 12
        '
        'RightToolStrip
        '
        Me.RightToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.RightToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.RightToolStrip.Location = New System.Drawing.Point(0, 22)
        Me.RightToolStrip.Name = StringResolver.Decode(-2072617908)
        Me.RightToolStrip.ShowItemToolTips = False
        Me.RightToolStrip.Size = New System.Drawing.Size(553, 25)
        Me.RightToolStrip.TabIndex = 1
        '
        'RightTitle
        '
        Me.RightTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RightTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.RightTitle.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RightTitle.Location = New System.Drawing.Point(0, 0)
        Me.RightTitle.Name = StringResolver.Decode(-2072611795)
        Me.RightTitle.Size = New System.Drawing.Size(553, 22)
        Me.RightTitle.TabIndex = 2
        Me.RightTitle.Text = StringResolver.Decode(-2072640310)
        Me.RightTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MainSplitter
        '
        Me.MainSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplitter.Location = New System.Drawing.Point(0, 0)
        Me.MainSplitter.Name = StringResolver.Decode(-2072601239)
        '
        'MainSplitter.Panel1
        '
        Me.MainSplitter.Panel1.Controls.Add(Me.LeftPanel)
        '
        'MainSplitter.Panel2
        '
        Me.MainSplitter.Panel2.Controls.Add(Me.RightPanel)
        Me.MainSplitter.Size = New System.Drawing.Size(835, 517)
        Me.MainSplitter.SplitterDistance = 277
        Me.MainSplitter.SplitterWidth = 5
        Me.MainSplitter.TabIndex = 0
        Me.MainSplitter.TabStop = False
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.ContentPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = StringResolver.Decode(-2072626874)
        Me.MainPanel.Padding = New System.Windows.Forms.Padding(2)
        Me.MainPanel.Size = New System.Drawing.Size(839, 521)
        Me.MainPanel.TabIndex = 1
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.SplitHostPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(2, 2)
        Me.ContentPanel.Name = StringResolver.Decode(-2072626807)
        Me.ContentPanel.Size = New System.Drawing.Size(835, 517)
        Me.ContentPanel.TabIndex = 0
        '
        'SplitHostPanel
        '
        Me.SplitHostPanel.BackColor = System.Drawing.Color.White
        Me.SplitHostPanel.Controls.Add(Me.MainSplitter)
        Me.SplitHostPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitHostPanel.Location = New System.Drawing.Point(0, 0)
        Me.SplitHostPanel.Name = StringResolver.Decode(-2072616424)
        Me.SplitHostPanel.Size = New System.Drawing.Size(835, 517)
        Me.SplitHostPanel.TabIndex = 1
        '
        'WorkGroupsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.MainPanel)
        Me.Name = StringResolver.Decode(-2072601254)
        Me.Size = New System.Drawing.Size(839, 521)
        Me.LeftPanel.ResumeLayout(False)
        Me.LeftPanel.PerformLayout()
        Me.ListPanel.ResumeLayout(False)
        Me.RightPanel.ResumeLayout(False)
        Me.RightPanel.PerformLayout()
        Me.MainSplitter.Panel1.ResumeLayout(False)
        Me.MainSplitter.Panel2.ResumeLayout(False)
        Me.MainSplitter.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.SplitHostPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend WithEvents LeftToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents RightToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ListPanel As System.Windows.Forms.Panel
    Friend WithEvents MainSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents SplitHostPanel As System.Windows.Forms.Panel
    Friend WithEvents LeftTitle As System.Windows.Forms.Label
    Friend WithEvents RightTitle As System.Windows.Forms.Label
    Friend WithEvents LeftList As System.Windows.Forms.ListBox
    Friend WithEvents RightList As System.Windows.Forms.ListBox
End Class
