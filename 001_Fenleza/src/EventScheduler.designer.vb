<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EventScheduler
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.ButtonBar = New ButtonListPanel()
        Me.TitleStrip = New System.Windows.Forms.ToolStrip()
        Me.HeaderPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContentPanel
        '
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 52)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Size = New System.Drawing.Size(732, 476)
        Me.ContentPanel.TabIndex = 4
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoSize = True
        Me.HeaderPanel.BackColor = System.Drawing.Color.White
        Me.HeaderPanel.Controls.Add(Me.ButtonBar)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 25)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.HeaderPanel.Size = New System.Drawing.Size(732, 27)
        Me.HeaderPanel.TabIndex = 108
        Me.HeaderPanel.TabStop = True
        '
        'ButtonBar
        '
        Me.ButtonBar.AutoSize = True
        Me.ButtonBar.BackColor = System.Drawing.Color.White
        Me.ButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonBar.Location = New System.Drawing.Point(5, 5)
        Me.ButtonBar.Name = "ButtonBar"
        Me.ButtonBar.Size = New System.Drawing.Size(722, 17)
        Me.ButtonBar.TabIndex = 1
        Me.ButtonBar.TabStop = False
        '
        'TitleStrip
        '
        Me.TitleStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.TitleStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TitleStrip.Location = New System.Drawing.Point(0, 0)
        Me.TitleStrip.Name = "TitleStrip"
        Me.TitleStrip.ShowItemToolTips = False
        Me.TitleStrip.Size = New System.Drawing.Size(732, 25)
        Me.TitleStrip.TabIndex = 109
        '
        'EventScheduler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.TitleStrip)
        Me.DoubleBuffered = True
        Me.Name = "ctlTimeLine"
        Me.Size = New System.Drawing.Size(732, 528)
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents ButtonBar As ButtonListPanel
    Friend WithEvents TitleStrip As System.Windows.Forms.ToolStrip

End Class
