<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class WorkflowPanel
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'Nota: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.ScrollPanel = New System.Windows.Forms.Panel
        Me.ListPanel = New System.Windows.Forms.Panel
        Me.MoveDownButton = New System.Windows.Forms.Button
        Me.MoveUpButton = New System.Windows.Forms.Button
        Me.RemoveButton = New System.Windows.Forms.Button
        Me.AddButton = New System.Windows.Forms.Button
        Me.ItemsList = New System.Windows.Forms.ListView
        Me.NameColumn = New System.Windows.Forms.ColumnHeader
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.EnableCheck = New System.Windows.Forms.CheckBox
        Me.ActivityPanel = New System.Windows.Forms.Panel
        Me.ActivityButton = New System.Windows.Forms.Button
        Me.ActivityLabel = New System.Windows.Forms.Label
        Me.SelectionPanel = New System.Windows.Forms.Panel
        Me.FlowButton = New System.Windows.Forms.Button
        Me.FlowCaptionLabel = New System.Windows.Forms.Label
        Me.DetailPanel = New System.Windows.Forms.Panel
        Me.DetailTextBox = New System.Windows.Forms.TextBox
        Me.DetailLabel = New System.Windows.Forms.Label
        Me.DetailCheck = New System.Windows.Forms.CheckBox
        Me.FlowPanel = New System.Windows.Forms.Panel
        Me.FlowTextBox = New System.Windows.Forms.TextBox
        Me.FlowLabel = New System.Windows.Forms.Label
        Me.FlowCheck = New System.Windows.Forms.CheckBox
        Me.RootPanel = New System.Windows.Forms.Panel
        Me.ConfigPanel = New System.Windows.Forms.Panel
        Me.ConfigLabel = New System.Windows.Forms.Label
        Me.ConfigTextBox = New System.Windows.Forms.TextBox
        Me.MainPanel.SuspendLayout()
        Me.ScrollPanel.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        Me.ActivityPanel.SuspendLayout()
        Me.SelectionPanel.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.FlowPanel.SuspendLayout()
        Me.RootPanel.SuspendLayout()
        Me.ConfigPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.ScrollPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = "zz0u31"
        Me.MainPanel.Size = New System.Drawing.Size(777, 506)
        Me.MainPanel.TabIndex = 3
        '
        'ScrollPanel
        '
        Me.ScrollPanel.AutoScroll = True
        Me.ScrollPanel.BackColor = System.Drawing.Color.White
        Me.ScrollPanel.Controls.Add(Me.ListPanel)
        Me.ScrollPanel.Controls.Add(Me.ConfigPanel)
        Me.ScrollPanel.Controls.Add(Me.ActivityPanel)
        Me.ScrollPanel.Controls.Add(Me.SelectionPanel)
        Me.ScrollPanel.Controls.Add(Me.DetailPanel)
        Me.ScrollPanel.Controls.Add(Me.FlowPanel)
        Me.ScrollPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScrollPanel.Location = New System.Drawing.Point(0, 0)
        Me.ScrollPanel.Name = "zz1u20"
        Me.ScrollPanel.Size = New System.Drawing.Size(777, 506)
        Me.ScrollPanel.TabIndex = 0
        '
        'ListPanel
        '
        Me.ListPanel.AutoSize = True
        Me.ListPanel.Controls.Add(Me.MoveDownButton)
        Me.ListPanel.Controls.Add(Me.MoveUpButton)
        Me.ListPanel.Controls.Add(Me.RemoveButton)
        Me.ListPanel.Controls.Add(Me.AddButton)
        Me.ListPanel.Controls.Add(Me.ItemsList)
        Me.ListPanel.Controls.Add(Me.DescriptionLabel)
        Me.ListPanel.Controls.Add(Me.EnableCheck)
        Me.ListPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListPanel.Location = New System.Drawing.Point(0, 197)
        Me.ListPanel.Name = "zz2u26"
        Me.ListPanel.Size = New System.Drawing.Size(777, 132)
        Me.ListPanel.TabIndex = 5
        '
        'MoveDownButton
        '
        Me.MoveDownButton.BackColor = System.Drawing.SystemColors.Control
        Me.MoveDownButton.Location = New System.Drawing.Point(518, 106)
        Me.MoveDownButton.Name = "zz2u27"
        Me.MoveDownButton.Size = New System.Drawing.Size(27, 23)
        Me.MoveDownButton.TabIndex = 6
        Me.MoveDownButton.UseVisualStyleBackColor = False
        '
        'MoveUpButton
        '
        Me.MoveUpButton.BackColor = System.Drawing.SystemColors.Control
        Me.MoveUpButton.Location = New System.Drawing.Point(518, 82)
        Me.MoveUpButton.Name = "zz2u28"
        Me.MoveUpButton.Size = New System.Drawing.Size(27, 23)
        Me.MoveUpButton.TabIndex = 5
        Me.MoveUpButton.UseVisualStyleBackColor = False
        '
        'RemoveButton
        '
        Me.RemoveButton.BackColor = System.Drawing.SystemColors.Control
        Me.RemoveButton.Location = New System.Drawing.Point(518, 55)
        Me.RemoveButton.Name = "zz2u29"
        Me.RemoveButton.Size = New System.Drawing.Size(27, 23)
        Me.RemoveButton.TabIndex = 4
        Me.RemoveButton.UseVisualStyleBackColor = False
        '
        'AddButton
        '
        Me.AddButton.BackColor = System.Drawing.SystemColors.Control
        Me.AddButton.Location = New System.Drawing.Point(518, 33)
        Me.AddButton.Name = "zz2u30"
        Me.AddButton.Size = New System.Drawing.Size(27, 23)
        Me.AddButton.TabIndex = 3
        Me.AddButton.UseVisualStyleBackColor = False
        '
        'ItemsList
        '
        Me.ItemsList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumn})
        Me.ItemsList.FullRowSelect = True
        Me.ItemsList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ItemsList.HideSelection = False
        Me.ItemsList.Location = New System.Drawing.Point(173, 33)
        Me.ItemsList.MultiSelect = False
        Me.ItemsList.Name = "zz2u21"
        Me.ItemsList.Size = New System.Drawing.Size(339, 96)
        Me.ItemsList.TabIndex = 2
        Me.ItemsList.UseCompatibleStateImageBehavior = False
        Me.ItemsList.View = System.Windows.Forms.View.Details
        '
        'NameColumn
        '
        Me.NameColumn.Width = 300
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(7, 33)
        Me.DescriptionLabel.Name = "zz2u22"
        Me.DescriptionLabel.Size = New System.Drawing.Size(160, 67)
        Me.DescriptionLabel.TabIndex = 11
        Me.DescriptionLabel.Text = "Actividades"
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'EnableCheck
        '
        Me.EnableCheck.AutoSize = True
        Me.EnableCheck.Location = New System.Drawing.Point(10, 8)
        Me.EnableCheck.Name = "zz2u24"
        Me.EnableCheck.Size = New System.Drawing.Size(246, 17)
        Me.EnableCheck.TabIndex = 0
        Me.EnableCheck.Tag = "1"
        Me.EnableCheck.Text = "Capturar las actividades de este Cliente"
        Me.EnableCheck.UseVisualStyleBackColor = True
        '
        'ActivityPanel
        '
        Me.ActivityPanel.AutoSize = True
        Me.ActivityPanel.Controls.Add(Me.ActivityButton)
        Me.ActivityPanel.Controls.Add(Me.ActivityLabel)
        Me.ActivityPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ActivityPanel.Location = New System.Drawing.Point(0, 141)
        Me.ActivityPanel.Name = "zz4u06"
        Me.ActivityPanel.Size = New System.Drawing.Size(777, 28)
        Me.ActivityPanel.TabIndex = 3
        '
        'ActivityButton
        '
        Me.ActivityButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ActivityButton.Location = New System.Drawing.Point(173, 3)
        Me.ActivityButton.Name = "zz4u08"
        Me.ActivityButton.Size = New System.Drawing.Size(318, 22)
        Me.ActivityButton.TabIndex = 0
        Me.ActivityButton.Text = "(Sin Asignar)"
        Me.ActivityButton.UseVisualStyleBackColor = False
        '
        'ActivityLabel
        '
        Me.ActivityLabel.Location = New System.Drawing.Point(4, 8)
        Me.ActivityLabel.Name = "zz4u07"
        Me.ActivityLabel.Size = New System.Drawing.Size(163, 13)
        Me.ActivityLabel.TabIndex = 1
        Me.ActivityLabel.Text = "A |c|f|va:"
        Me.ActivityLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SelectionPanel
        '
        Me.SelectionPanel.AutoSize = True
        Me.SelectionPanel.Controls.Add(Me.FlowButton)
        Me.SelectionPanel.Controls.Add(Me.FlowCaptionLabel)
        Me.SelectionPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SelectionPanel.Location = New System.Drawing.Point(0, 110)
        Me.SelectionPanel.Name = "zz5u03"
        Me.SelectionPanel.Size = New System.Drawing.Size(777, 31)
        Me.SelectionPanel.TabIndex = 2
        '
        'FlowButton
        '
        Me.FlowButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FlowButton.Location = New System.Drawing.Point(173, 6)
        Me.FlowButton.Name = "zz5u04"
        Me.FlowButton.Size = New System.Drawing.Size(318, 22)
        Me.FlowButton.TabIndex = 0
        Me.FlowButton.Text = "(Sin Asignar)"
        Me.FlowButton.UseVisualStyleBackColor = False
        '
        'FlowCaptionLabel
        '
        Me.FlowCaptionLabel.Location = New System.Drawing.Point(4, 11)
        Me.FlowCaptionLabel.Name = "zz5u05"
        Me.FlowCaptionLabel.Size = New System.Drawing.Size(163, 13)
        Me.FlowCaptionLabel.TabIndex = 3
        Me.FlowCaptionLabel.Text = "Proyectos:"
        Me.FlowCaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DetailPanel
        '
        Me.DetailPanel.AutoSize = True
        Me.DetailPanel.Controls.Add(Me.DetailTextBox)
        Me.DetailPanel.Controls.Add(Me.DetailLabel)
        Me.DetailPanel.Controls.Add(Me.DetailCheck)
        Me.DetailPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailPanel.Location = New System.Drawing.Point(0, 55)
        Me.DetailPanel.Name = "zz6u34"
        Me.DetailPanel.Size = New System.Drawing.Size(777, 55)
        Me.DetailPanel.TabIndex = 1
        '
        'DetailTextBox
        '
        Me.DetailTextBox.Location = New System.Drawing.Point(105, 32)
        Me.DetailTextBox.Name = "zz6u35"
        Me.DetailTextBox.Size = New System.Drawing.Size(81, 20)
        Me.DetailTextBox.TabIndex = 1
        Me.DetailTextBox.Tag = "3600"
        '
        'DetailLabel
        '
        Me.DetailLabel.Location = New System.Drawing.Point(4, 35)
        Me.DetailLabel.Name = "zz6u36"
        Me.DetailLabel.Size = New System.Drawing.Size(95, 13)
        Me.DetailLabel.TabIndex = 1
        Me.DetailLabel.Text = "Hrs por día |tiles:"
        Me.DetailLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DetailCheck
        '
        Me.DetailCheck.AutoSize = True
        Me.DetailCheck.Location = New System.Drawing.Point(10, 9)
        Me.DetailCheck.Name = "zz6u37"
        Me.DetailCheck.Size = New System.Drawing.Size(367, 17)
        Me.DetailCheck.TabIndex = 0
        Me.DetailCheck.Tag = "2"
        Me.DetailCheck.Text = "Calendario asociado a proyectos que no tienen cliente asociado:"
        Me.DetailCheck.UseVisualStyleBackColor = True
        '
        'FlowPanel
        '
        Me.FlowPanel.AutoSize = True
        Me.FlowPanel.Controls.Add(Me.FlowTextBox)
        Me.FlowPanel.Controls.Add(Me.FlowLabel)
        Me.FlowPanel.Controls.Add(Me.FlowCheck)
        Me.FlowPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowPanel.Location = New System.Drawing.Point(0, 0)
        Me.FlowPanel.Name = "zz7u12"
        Me.FlowPanel.Size = New System.Drawing.Size(777, 55)
        Me.FlowPanel.TabIndex = 0
        '
        'FlowTextBox
        '
        Me.FlowTextBox.Location = New System.Drawing.Point(105, 32)
        Me.FlowTextBox.Name = "zz7u32"
        Me.FlowTextBox.Size = New System.Drawing.Size(81, 20)
        Me.FlowTextBox.TabIndex = 1
        Me.FlowTextBox.Tag = "3600"
        '
        'FlowLabel
        '
        Me.FlowLabel.Location = New System.Drawing.Point(4, 35)
        Me.FlowLabel.Name = "zz7u38"
        Me.FlowLabel.Size = New System.Drawing.Size(95, 13)
        Me.FlowLabel.TabIndex = 1
        Me.FlowLabel.Text = "Hrs por día |tiles:"
        Me.FlowLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FlowCheck
        '
        Me.FlowCheck.AutoSize = True
        Me.FlowCheck.Location = New System.Drawing.Point(10, 9)
        Me.FlowCheck.Name = "zz7u39"
        Me.FlowCheck.Size = New System.Drawing.Size(245, 17)
        Me.FlowCheck.TabIndex = 0
        Me.FlowCheck.Tag = "1"
        Me.FlowCheck.Text = "Calendario asociado al cliente o proyecto:"
        Me.FlowCheck.UseVisualStyleBackColor = True
        '
        'RootPanel
        '
        Me.RootPanel.BackColor = System.Drawing.Color.Transparent
        Me.RootPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RootPanel.Controls.Add(Me.MainPanel)
        Me.RootPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RootPanel.Location = New System.Drawing.Point(0, 0)
        Me.RootPanel.Name = "zz8u40"
        Me.RootPanel.Size = New System.Drawing.Size(777, 506)
        Me.RootPanel.TabIndex = 5
        '
        'ConfigPanel
        '
        Me.ConfigPanel.AutoSize = True
        Me.ConfigPanel.Controls.Add(Me.ConfigTextBox)
        Me.ConfigPanel.Controls.Add(Me.ConfigLabel)
        Me.ConfigPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ConfigPanel.Location = New System.Drawing.Point(0, 169)
        Me.ConfigPanel.Name = "zz8u41"
        Me.ConfigPanel.Size = New System.Drawing.Size(777, 28)
        Me.ConfigPanel.TabIndex = 4
        '
        'ConfigLabel
        '
        Me.ConfigLabel.Location = New System.Drawing.Point(4, 8)
        Me.ConfigLabel.Name = "zz8u42"
        Me.ConfigLabel.Size = New System.Drawing.Size(163, 13)
        Me.ConfigLabel.TabIndex = 1
        Me.ConfigLabel.Text = "Básicas de proyecto:"
        Me.ConfigLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ConfigTextBox
        '
        Me.ConfigTextBox.Location = New System.Drawing.Point(173, 5)
        Me.ConfigTextBox.Name = "zz8u43"
        Me.ConfigTextBox.Size = New System.Drawing.Size(81, 20)
        Me.ConfigTextBox.TabIndex = 0
        Me.ConfigTextBox.Tag = "28800"
        '
        'WorkflowPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.RootPanel)
        Me.Name = "WorkflowPanel"
        Me.Size = New System.Drawing.Size(777, 506)
        Me.MainPanel.ResumeLayout(False)
        Me.ScrollPanel.ResumeLayout(False)
        Me.ScrollPanel.PerformLayout()
        Me.ListPanel.ResumeLayout(False)
        Me.ListPanel.PerformLayout()
        Me.ActivityPanel.ResumeLayout(False)
        Me.SelectionPanel.ResumeLayout(False)
        Me.DetailPanel.ResumeLayout(False)
        Me.DetailPanel.PerformLayout()
        Me.FlowPanel.ResumeLayout(False)
        Me.FlowPanel.PerformLayout()
        Me.RootPanel.ResumeLayout(False)
        Me.ConfigPanel.ResumeLayout(False)
        Me.ConfigPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ScrollPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents ListPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DetailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents EnableCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ItemsList As System.Windows.Forms.ListView
    Friend WithEvents NameColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents MoveDownButton As System.Windows.Forms.Button
    Friend WithEvents MoveUpButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents FlowPanel As System.Windows.Forms.Panel
    Friend WithEvents FlowTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FlowLabel As System.Windows.Forms.Label
    Friend WithEvents FlowCheck As System.Windows.Forms.CheckBox
    Friend WithEvents RootPanel As System.Windows.Forms.Panel
    Friend WithEvents SelectionPanel As System.Windows.Forms.Panel
    Friend WithEvents ActivityLabel As System.Windows.Forms.Label
    Friend WithEvents ActivityButton As System.Windows.Forms.Button
    Friend WithEvents FlowButton As System.Windows.Forms.Button
    Friend WithEvents FlowCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents ActivityPanel As System.Windows.Forms.Panel
    Friend WithEvents ConfigPanel As System.Windows.Forms.Panel
    Friend WithEvents ConfigLabel As System.Windows.Forms.Label
    Friend WithEvents ConfigTextBox As System.Windows.Forms.TextBox

End Class
