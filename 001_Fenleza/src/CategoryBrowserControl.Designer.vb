<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CategoryBrowserControl
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ItemsListView = New System.Windows.Forms.ListView
        Me.ListPanel = New System.Windows.Forms.Panel
        Me.ListToolStrip = New System.Windows.Forms.ToolStrip
        Me.CategoryTree = New System.Windows.Forms.TreeView
        Me.TreePanel = New System.Windows.Forms.Panel
        Me.TreeContainerPanel = New System.Windows.Forms.Panel
        Me.TreeToolStrip = New System.Windows.Forms.ToolStrip
        Me.MainSplitter = New System.Windows.Forms.SplitContainer
        Me.ListPanel.SuspendLayout()
        Me.TreePanel.SuspendLayout()
        Me.TreeContainerPanel.SuspendLayout()
        Me.MainSplitter.Panel1.SuspendLayout()
        Me.MainSplitter.Panel2.SuspendLayout()
        Me.MainSplitter.SuspendLayout()
        Me.SuspendLayout()
        '
        'ItemsListView
        '
        Me.ItemsListView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ItemsListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemsListView.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemsListView.FullRowSelect = True
        Me.ItemsListView.HideSelection = False
        Me.ItemsListView.Location = New System.Drawing.Point(0, 25)
        Me.ItemsListView.MultiSelect = False
        Me.ItemsListView.Name = StringDecoder.GetString(-943671930)
        Me.ItemsListView.Size = New System.Drawing.Size(531, 445)
        Me.ItemsListView.TabIndex = 0
        Me.ItemsListView.UseCompatibleStateImageBehavior = False
        Me.ItemsListView.View = System.Windows.Forms.View.Details
        '
        'ListPanel
        '
        Me.ListPanel.Controls.Add(Me.ItemsListView)
        Me.ListPanel.Controls.Add(Me.ListToolStrip)
        Me.ListPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListPanel.Enabled = False
        Me.ListPanel.Location = New System.Drawing.Point(0, 0)
        Me.ListPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ListPanel.Name = StringDecoder.GetString(-943435357)
        Me.ListPanel.Size = New System.Drawing.Size(531, 470)
        Me.ListPanel.TabIndex = 0
        '
        'ListToolStrip
        '
        Me.ListToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ListToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ListToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ListToolStrip.Name = StringDecoder.GetString(-943435341)
        Me.ListToolStrip.ShowItemToolTips = False
        Me.ListToolStrip.Size = New System.Drawing.Size(531, 25)
        Me.ListToolStrip.TabIndex = 1
        '
        'CategoryTree
        '
        Me.CategoryTree.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CategoryTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CategoryTree.Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CategoryTree.HideSelection = False
        Me.CategoryTree.HotTracking = True
        Me.CategoryTree.Location = New System.Drawing.Point(5, 5)
        Me.CategoryTree.Name = StringDecoder.GetString(-943667887)
        Me.CategoryTree.Size = New System.Drawing.Size(254, 435)
        Me.CategoryTree.TabIndex = 0
        Me.CategoryTree.TabStop = False
        '
        'TreePanel
        '
        Me.TreePanel.BackColor = System.Drawing.SystemColors.Window
        Me.TreePanel.Controls.Add(Me.CategoryTree)
        Me.TreePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreePanel.Location = New System.Drawing.Point(0, 25)
        Me.TreePanel.Name = StringDecoder.GetString(-943435314)
        Me.TreePanel.Padding = New System.Windows.Forms.Padding(5)
        Me.TreePanel.Size = New System.Drawing.Size(264, 445)
        Me.TreePanel.TabIndex = 0
        '
        'TreeContainerPanel
        '
        Me.TreeContainerPanel.Controls.Add(Me.TreePanel)
        Me.TreeContainerPanel.Controls.Add(Me.TreeToolStrip)
        Me.TreeContainerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeContainerPanel.Location = New System.Drawing.Point(0, 0)
        Me.TreeContainerPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.TreeContainerPanel.Name = StringDecoder.GetString(-943435297)
        Me.TreeContainerPanel.Size = New System.Drawing.Size(264, 470)
        Me.TreeContainerPanel.TabIndex = 0
        '
        'TreeToolStrip
        '
        Me.TreeToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.TreeToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TreeToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.TreeToolStrip.Name = StringDecoder.GetString(-943681590)
        Me.TreeToolStrip.ShowItemToolTips = False
        Me.TreeToolStrip.Size = New System.Drawing.Size(264, 25)
        Me.TreeToolStrip.TabIndex = 1
        '
        'MainSplitter
        '
        Me.MainSplitter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplitter.Location = New System.Drawing.Point(0, 0)
        Me.MainSplitter.Name = StringDecoder.GetString(-943435281)
        '
        'MainSplitter.Panel1
        '
        Me.MainSplitter.Panel1.Controls.Add(Me.TreeContainerPanel)
        '
        'MainSplitter.Panel2
        '
        Me.MainSplitter.Panel2.Controls.Add(Me.ListPanel)
        Me.MainSplitter.Size = New System.Drawing.Size(803, 472)
        Me.MainSplitter.SplitterDistance = 266
        Me.MainSplitter.TabIndex = 2
        Me.MainSplitter.TabStop = False
        '
        'CategoryBrowserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.MainSplitter)
        Me.Name = StringDecoder.GetString(-943711414)
        Me.Size = New System.Drawing.Size(803, 472)
        Me.ListPanel.ResumeLayout(False)
        Me.ListPanel.PerformLayout()
        Me.TreePanel.ResumeLayout(False)
        Me.TreeContainerPanel.ResumeLayout(False)
        Me.TreeContainerPanel.PerformLayout()
        Me.MainSplitter.Panel1.ResumeLayout(False)
        Me.MainSplitter.Panel2.ResumeLayout(False)
        Me.MainSplitter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    'Requerido por el Diseñador de Windows Forms
    Friend WithEvents ItemsListView As System.Windows.Forms.ListView
    Friend WithEvents ListPanel As System.Windows.Forms.Panel
    Friend WithEvents ListToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents CategoryTree As System.Windows.Forms.TreeView
    Friend WithEvents TreePanel As System.Windows.Forms.Panel
    Friend WithEvents TreeContainerPanel As System.Windows.Forms.Panel
    Friend WithEvents TreeToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents MainSplitter As System.Windows.Forms.SplitContainer
End Class
