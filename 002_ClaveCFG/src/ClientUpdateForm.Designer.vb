<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClientUpdateForm
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.UsersButton = New System.Windows.Forms.Button()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.SecondVersionLabel = New System.Windows.Forms.Label()
        Me.LastUpdateLabel = New System.Windows.Forms.Label()
        Me.ServerLabel = New System.Windows.Forms.Label()
        Me.RightHiddenLabel = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.HiddenLabelB = New System.Windows.Forms.Label()
        Me.ThirdVersionLabel = New System.Windows.Forms.Label()
        Me.LocalVersionLabel = New System.Windows.Forms.Label()
        Me.HiddenLabelA = New System.Windows.Forms.Label()
        Me.UpdateTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MainPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.ContentPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = StringResolver.Decode(-2072626807)
        Me.MainPanel.Size = New System.Drawing.Size(768, 587)
        Me.MainPanel.TabIndex = 3
        '
        'ContentPanel
        '
        Me.ContentPanel.AutoScroll = True
        Me.ContentPanel.BackColor = System.Drawing.Color.White
        Me.ContentPanel.Controls.Add(Me.TitleLabel)
        Me.ContentPanel.Controls.Add(Me.UsersButton)
        Me.ContentPanel.Controls.Add(Me.UpdateButton)
        Me.ContentPanel.Controls.Add(Me.SecondVersionLabel)
        Me.ContentPanel.Controls.Add(Me.LastUpdateLabel)
        Me.ContentPanel.Controls.Add(Me.ServerLabel)
        Me.ContentPanel.Controls.Add(Me.RightHiddenLabel)
        Me.ContentPanel.Controls.Add(Me.CaptionLabel)
        Me.ContentPanel.Controls.Add(Me.DetailLabel)
        Me.ContentPanel.Controls.Add(Me.HiddenLabelB)
        Me.ContentPanel.Controls.Add(Me.ThirdVersionLabel)
        Me.ContentPanel.Controls.Add(Me.LocalVersionLabel)
        Me.ContentPanel.Controls.Add(Me.HiddenLabelA)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel.Name = StringResolver.Decode(-2072616424)
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.ContentPanel.Size = New System.Drawing.Size(768, 587)
        Me.ContentPanel.TabIndex = 0
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(8, 5)
        Me.TitleLabel.Name = StringResolver.Decode(-2072625811)
        Me.TitleLabel.Size = New System.Drawing.Size(145, 16)
        Me.TitleLabel.TabIndex = 2
        Me.TitleLabel.Text = StringResolver.Decode(-2072599563)
        '
        'UsersButton
        '
        Me.UsersButton.Location = New System.Drawing.Point(11, 97)
        Me.UsersButton.Name = StringResolver.Decode(-2072599585)
        Me.UsersButton.Size = New System.Drawing.Size(230, 31)
        Me.UsersButton.TabIndex = 1
        Me.UsersButton.Text = StringResolver.Decode(-2072599611)
        Me.UsersButton.UseVisualStyleBackColor = True
        '
        'UpdateButton
        '
        Me.UpdateButton.Location = New System.Drawing.Point(11, 60)
        Me.UpdateButton.Name = StringResolver.Decode(-2072600018)
        Me.UpdateButton.Size = New System.Drawing.Size(230, 31)
        Me.UpdateButton.TabIndex = 0
        Me.UpdateButton.Text = StringResolver.Decode(-2072600044)
        Me.UpdateButton.UseVisualStyleBackColor = True
        '
        'SecondVersionLabel
        '
        Me.SecondVersionLabel.AutoSize = True
        Me.SecondVersionLabel.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondVersionLabel.Location = New System.Drawing.Point(232, 259)
        Me.SecondVersionLabel.Name = StringResolver.Decode(-2072599948)
        Me.SecondVersionLabel.Size = New System.Drawing.Size(116, 13)
        Me.SecondVersionLabel.TabIndex = 0
        Me.SecondVersionLabel.Text = StringResolver.Decode(-2072599563)
        Me.SecondVersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SecondVersionLabel.Visible = False
        '
        'LastUpdateLabel
        '
        Me.LastUpdateLabel.AutoSize = True
        Me.LastUpdateLabel.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LastUpdateLabel.Location = New System.Drawing.Point(564, 218)
        Me.LastUpdateLabel.Name = StringResolver.Decode(-2072599965)
        Me.LastUpdateLabel.Size = New System.Drawing.Size(116, 13)
        Me.LastUpdateLabel.TabIndex = 0
        Me.LastUpdateLabel.Text = StringResolver.Decode(-2072599563)
        Me.LastUpdateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LastUpdateLabel.Visible = False
        '
        'ServerLabel
        '
        Me.ServerLabel.AutoSize = True
        Me.ServerLabel.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ServerLabel.Location = New System.Drawing.Point(172, 33)
        Me.ServerLabel.Name = StringResolver.Decode(-2072599984)
        Me.ServerLabel.Size = New System.Drawing.Size(116, 13)
        Me.ServerLabel.TabIndex = 0
        Me.ServerLabel.Text = StringResolver.Decode(-2072599563)
        Me.ServerLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RightHiddenLabel
        '
        Me.RightHiddenLabel.Location = New System.Drawing.Point(408, 218)
        Me.RightHiddenLabel.Name = StringResolver.Decode(-2072609833)
        Me.RightHiddenLabel.Size = New System.Drawing.Size(150, 13)
        Me.RightHiddenLabel.TabIndex = 0
        Me.RightHiddenLabel.Text = StringResolver.Decode(-2072599986)
        Me.RightHiddenLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.RightHiddenLabel.Visible = False
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Location = New System.Drawing.Point(16, 33)
        Me.CaptionLabel.Name = StringResolver.Decode(-2072610840)
        Me.CaptionLabel.Size = New System.Drawing.Size(150, 13)
        Me.CaptionLabel.TabIndex = 0
        Me.CaptionLabel.Text = StringResolver.Decode(-2072599874)
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DetailLabel
        '
        Me.DetailLabel.Location = New System.Drawing.Point(73, 259)
        Me.DetailLabel.Name = StringResolver.Decode(-2072610768)
        Me.DetailLabel.Size = New System.Drawing.Size(150, 13)
        Me.DetailLabel.TabIndex = 0
        Me.DetailLabel.Text = StringResolver.Decode(-2072599986)
        Me.DetailLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.DetailLabel.Visible = False
        '
        'HiddenLabelB
        '
        Me.HiddenLabelB.Location = New System.Drawing.Point(76, 233)
        Me.HiddenLabelB.Name = StringResolver.Decode(-2072611795)
        Me.HiddenLabelB.Size = New System.Drawing.Size(150, 13)
        Me.HiddenLabelB.TabIndex = 0
        Me.HiddenLabelB.Text = StringResolver.Decode(-2072599986)
        Me.HiddenLabelB.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.HiddenLabelB.Visible = False
        '
        'ThirdVersionLabel
        '
        Me.ThirdVersionLabel.AutoSize = True
        Me.ThirdVersionLabel.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThirdVersionLabel.Location = New System.Drawing.Point(232, 233)
        Me.ThirdVersionLabel.Name = StringResolver.Decode(-2072599902)
        Me.ThirdVersionLabel.Size = New System.Drawing.Size(116, 13)
        Me.ThirdVersionLabel.TabIndex = 0
        Me.ThirdVersionLabel.Text = StringResolver.Decode(-2072599563)
        Me.ThirdVersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ThirdVersionLabel.Visible = False
        '
        'LocalVersionLabel
        '
        Me.LocalVersionLabel.AutoSize = True
        Me.LocalVersionLabel.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocalVersionLabel.Location = New System.Drawing.Point(232, 209)
        Me.LocalVersionLabel.Name = StringResolver.Decode(-2072599919)
        Me.LocalVersionLabel.Size = New System.Drawing.Size(116, 13)
        Me.LocalVersionLabel.TabIndex = 0
        Me.LocalVersionLabel.Text = StringResolver.Decode(-2072599563)
        Me.LocalVersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LocalVersionLabel.Visible = False
        '
        'HiddenLabelA
        '
        Me.HiddenLabelA.Location = New System.Drawing.Point(76, 209)
        Me.HiddenLabelA.Name = StringResolver.Decode(-2072608917)
        Me.HiddenLabelA.Size = New System.Drawing.Size(150, 13)
        Me.HiddenLabelA.TabIndex = 0
        Me.HiddenLabelA.Text = StringResolver.Decode(-2072599926)
        Me.HiddenLabelA.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.HiddenLabelA.Visible = False
        '
        'UpdateTimer
        '
        Me.UpdateTimer.Interval = 10000
        '
        'ClientUpdateForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.MainPanel)
        Me.Name = StringResolver.Decode(-2072599816)
        Me.Size = New System.Drawing.Size(768, 587)
        Me.MainPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents HiddenLabelA As System.Windows.Forms.Label
    Friend WithEvents ServerLabel As System.Windows.Forms.Label
    Friend WithEvents HiddenLabelB As System.Windows.Forms.Label
    Friend WithEvents LocalVersionLabel As System.Windows.Forms.Label
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents UpdateTimer As System.Windows.Forms.Timer
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdVersionLabel As System.Windows.Forms.Label
    Friend WithEvents SecondVersionLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents LastUpdateLabel As System.Windows.Forms.Label
    Friend WithEvents RightHiddenLabel As System.Windows.Forms.Label
    Friend WithEvents UsersButton As System.Windows.Forms.Button
End Class
