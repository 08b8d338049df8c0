<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ButtonListPanel
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ResizeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.HeaderPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.BadgePanel = New System.Windows.Forms.Panel()
        Me.IconLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel.SuspendLayout()
        Me.BadgePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoSize = True
        Me.HeaderPanel.Controls.Add(Me.BadgePanel)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "Panel2"
        Me.HeaderPanel.Size = New System.Drawing.Size(575, 17)
        Me.HeaderPanel.TabIndex = 3
        '
        'BadgePanel
        '
        Me.BadgePanel.AutoSize = True
        Me.BadgePanel.BackColor = System.Drawing.Color.Transparent
        Me.BadgePanel.Controls.Add(Me.IconLabel)
        Me.BadgePanel.Location = New System.Drawing.Point(1, 1)
        Me.BadgePanel.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.BadgePanel.Name = "menu_general"
        Me.BadgePanel.Size = New System.Drawing.Size(65, 16)
        Me.BadgePanel.TabIndex = 8
        '
        'IconLabel
        '
        Me.IconLabel.AutoSize = True
        Me.IconLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IconLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IconLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IconLabel.Location = New System.Drawing.Point(0, 0)
        Me.IconLabel.MaximumSize = New System.Drawing.Size(0, 18)
        Me.IconLabel.MinimumSize = New System.Drawing.Size(65, 0)
        Me.IconLabel.Name = "lbloculta_menu_general"
        Me.IconLabel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.IconLabel.Size = New System.Drawing.Size(65, 16)
        Me.IconLabel.TabIndex = 8
        Me.IconLabel.Text = "&Ocultar"
        Me.IconLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ButtonListPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.HeaderPanel)
        Me.Name = "ButtonListPanel"
        Me.Size = New System.Drawing.Size(575, 84)
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.BadgePanel.ResumeLayout(False)
        Me.BadgePanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ResizeTimer As System.Windows.Forms.Timer
    Friend WithEvents HeaderPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents BadgePanel As System.Windows.Forms.Panel
    Friend WithEvents IconLabel As System.Windows.Forms.Label

End Class
