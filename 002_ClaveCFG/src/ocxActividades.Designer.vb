<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ocxActividades
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.RightPanel = New System.Windows.Forms.Panel()
        Me.TypePanel = New System.Windows.Forms.Panel()
        Me.TypeListView = New System.Windows.Forms.ListView()
        Me.GroupLabel = New System.Windows.Forms.Label()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.ActivitiesListView = New System.Windows.Forms.ListView()
        Me.ActivityImages = New System.Windows.Forms.ImageList(Me.components)
        Me.RightPanel.SuspendLayout()
        Me.TypePanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainToolStrip
        '
        Me.MainToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.MainToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = "duz"
        Me.MainToolStrip.ShowItemToolTips = False
        Me.MainToolStrip.Size = New System.Drawing.Size(638, 25)
        Me.MainToolStrip.TabIndex = 2
        '
        'RightPanel
        '
        Me.RightPanel.AutoScroll = True
        Me.RightPanel.Controls.Add(Me.TypePanel)
        Me.RightPanel.Controls.Add(Me.GroupLabel)
        Me.RightPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightPanel.Location = New System.Drawing.Point(510, 25)
        Me.RightPanel.Name = "dva"
        Me.RightPanel.Size = New System.Drawing.Size(128, 458)
        Me.RightPanel.TabIndex = 1
        '
        'TypePanel
        '
        Me.TypePanel.BackColor = System.Drawing.SystemColors.Window
        Me.TypePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TypePanel.Controls.Add(Me.TypeListView)
        Me.TypePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TypePanel.Location = New System.Drawing.Point(0, 23)
        Me.TypePanel.Name = "dvb"
        Me.TypePanel.Padding = New System.Windows.Forms.Padding(5)
        Me.TypePanel.Size = New System.Drawing.Size(128, 435)
        Me.TypePanel.TabIndex = 0
        '
        'TypeListView
        '
        Me.TypeListView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TypeListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TypeListView.Location = New System.Drawing.Point(5, 5)
        Me.TypeListView.MultiSelect = False
        Me.TypeListView.Name = "dvc"
        Me.TypeListView.Size = New System.Drawing.Size(116, 423)
        Me.TypeListView.TabIndex = 0
        Me.TypeListView.UseCompatibleStateImageBehavior = False
        '
        'GroupLabel
        '
        Me.GroupLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GroupLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupLabel.Location = New System.Drawing.Point(0, 0)
        Me.GroupLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupLabel.Name = "dvd"
        Me.GroupLabel.Size = New System.Drawing.Size(128, 23)
        Me.GroupLabel.TabIndex = 1
        Me.GroupLabel.Text = "Add actividad"
        Me.GroupLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.SystemColors.Window
        Me.ContentPanel.Controls.Add(Me.ActivitiesListView)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 25)
        Me.ContentPanel.Name = "dve"
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.ContentPanel.Size = New System.Drawing.Size(510, 458)
        Me.ContentPanel.TabIndex = 0
        '
        'ActivitiesListView
        '
        Me.ActivitiesListView.AllowDrop = True
        Me.ActivitiesListView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ActivitiesListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActivitiesListView.HideSelection = False
        Me.ActivitiesListView.Location = New System.Drawing.Point(5, 5)
        Me.ActivitiesListView.MultiSelect = False
        Me.ActivitiesListView.Name = "dvf"
        Me.ActivitiesListView.Size = New System.Drawing.Size(500, 448)
        Me.ActivitiesListView.TabIndex = 0
        Me.ActivitiesListView.UseCompatibleStateImageBehavior = False
        '
        'ActivityImages
        '
        Me.ActivityImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ActivityImages.ImageSize = New System.Drawing.Size(32, 32)
        Me.ActivityImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'ocxActividades
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.RightPanel)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Name = "ocxActividades"
        Me.Size = New System.Drawing.Size(638, 483)
        Me.RightPanel.ResumeLayout(False)
        Me.TypePanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend WithEvents TypePanel As System.Windows.Forms.Panel
    Friend WithEvents TypeListView As System.Windows.Forms.ListView
    Friend WithEvents GroupLabel As System.Windows.Forms.Label
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents ActivitiesListView As System.Windows.Forms.ListView
    Friend WithEvents ActivityImages As System.Windows.Forms.ImageList
End Class
