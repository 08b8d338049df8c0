<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_vnComplemento
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.RetentionSection = New System.Windows.Forms.Panel()
        Me.RetentionItems = New System.Windows.Forms.CheckedListBox()
        Me.RetentionHeaderPanel = New System.Windows.Forms.Panel()
        Me.RetentionHeaderLabel = New System.Windows.Forms.Label()
        Me.LocalTaxSection = New System.Windows.Forms.Panel()
        Me.LocalTaxContent = New System.Windows.Forms.Panel()
        Me.LocalTaxHost = New System.Windows.Forms.Panel()
        Me.LocalTaxListPanel = New System.Windows.Forms.Panel()
        Me.LocalTaxList = New System.Windows.Forms.ListBox()
        Me.LocalTaxButtonsPanel = New System.Windows.Forms.Panel()
        Me.RemoveTaxButton = New System.Windows.Forms.Button()
        Me.AddTaxButton = New System.Windows.Forms.Button()
        Me.IneSection = New System.Windows.Forms.Panel()
        Me.EntitySection = New System.Windows.Forms.Panel()
        Me.EntityHost = New System.Windows.Forms.Panel()
        Me.EntityListPanel = New System.Windows.Forms.Panel()
        Me.EntityList = New System.Windows.Forms.ListBox()
        Me.EntityButtonsPanel = New System.Windows.Forms.Panel()
        Me.RemoveEntityButton = New System.Windows.Forms.Button()
        Me.AddEntityButton = New System.Windows.Forms.Button()
        Me.EntityHeaderLabel = New System.Windows.Forms.Label()
        Me.IdPanel = New System.Windows.Forms.Panel()
        Me.IdTextBox = New System.Windows.Forms.TextBox()
        Me.IdLabel = New System.Windows.Forms.Label()
        Me.ComboPanel = New System.Windows.Forms.Panel()
        Me.CommitteeCombo = New System.Windows.Forms.ComboBox()
        Me.CommitteeLabel = New System.Windows.Forms.Label()
        Me.ProcessLabel = New System.Windows.Forms.Label()
        Me.ProcessCombo = New System.Windows.Forms.ComboBox()
        Me.TypeListPanel = New System.Windows.Forms.Panel()
        Me.ComplementTypes = New System.Windows.Forms.CheckedListBox()
        Me.MainPanel.SuspendLayout()
        Me.RetentionSection.SuspendLayout()
        Me.RetentionHeaderPanel.SuspendLayout()
        Me.LocalTaxSection.SuspendLayout()
        Me.LocalTaxContent.SuspendLayout()
        Me.LocalTaxListPanel.SuspendLayout()
        Me.LocalTaxButtonsPanel.SuspendLayout()
        Me.IneSection.SuspendLayout()
        Me.EntitySection.SuspendLayout()
        Me.EntityListPanel.SuspendLayout()
        Me.EntityButtonsPanel.SuspendLayout()
        Me.IdPanel.SuspendLayout()
        Me.ComboPanel.SuspendLayout()
        Me.TypeListPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = StringTable.GetString(-943681590)
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(824, 25)
        Me.ToolBar.TabIndex = 13
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.RetentionSection)
        Me.MainPanel.Controls.Add(Me.LocalTaxSection)
        Me.MainPanel.Controls.Add(Me.IneSection)
        Me.MainPanel.Controls.Add(Me.TypeListPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 25)
        Me.MainPanel.Name = StringTable.GetString(-943661736)
        Me.MainPanel.Size = New System.Drawing.Size(824, 351)
        Me.MainPanel.TabIndex = 14
        '
        'RetentionSection
        '
        Me.RetentionSection.Controls.Add(Me.RetentionItems)
        Me.RetentionSection.Controls.Add(Me.RetentionHeaderPanel)
        Me.RetentionSection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RetentionSection.Location = New System.Drawing.Point(200, 0)
        Me.RetentionSection.Name = StringTable.GetString(-943509187)
        Me.RetentionSection.Size = New System.Drawing.Size(624, 351)
        Me.RetentionSection.TabIndex = 4
        '
        'RetentionItems
        '
        Me.RetentionItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RetentionItems.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RetentionItems.FormattingEnabled = True
        Me.RetentionItems.Location = New System.Drawing.Point(0, 28)
        Me.RetentionItems.Name = StringTable.GetString(-943509178)
        Me.RetentionItems.Size = New System.Drawing.Size(624, 323)
        Me.RetentionItems.TabIndex = 0
        '
        'RetentionHeaderPanel
        '
        Me.RetentionHeaderPanel.Controls.Add(Me.RetentionHeaderLabel)
        Me.RetentionHeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RetentionHeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.RetentionHeaderPanel.Name = StringTable.GetString(-943522778)
        Me.RetentionHeaderPanel.Size = New System.Drawing.Size(624, 28)
        Me.RetentionHeaderPanel.TabIndex = 0
        '
        'RetentionHeaderLabel
        '
        Me.RetentionHeaderLabel.AutoSize = True
        Me.RetentionHeaderLabel.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RetentionHeaderLabel.Location = New System.Drawing.Point(3, 8)
        Me.RetentionHeaderLabel.Name = StringTable.GetString(-943713664)
        Me.RetentionHeaderLabel.Size = New System.Drawing.Size(258, 13)
        Me.RetentionHeaderLabel.TabIndex = 0
        Me.RetentionHeaderLabel.Text = StringTable.GetString(-943509144)
        '
        'LocalTaxSection
        '
        Me.LocalTaxSection.Controls.Add(Me.LocalTaxContent)
        Me.LocalTaxSection.Controls.Add(Me.LocalTaxButtonsPanel)
        Me.LocalTaxSection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LocalTaxSection.Location = New System.Drawing.Point(200, 0)
        Me.LocalTaxSection.Name = StringTable.GetString(-943509089)
        Me.LocalTaxSection.Padding = New System.Windows.Forms.Padding(5)
        Me.LocalTaxSection.Size = New System.Drawing.Size(624, 351)
        Me.LocalTaxSection.TabIndex = 3
        '
        'LocalTaxContent
        '
        Me.LocalTaxContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LocalTaxContent.Controls.Add(Me.LocalTaxHost)
        Me.LocalTaxContent.Controls.Add(Me.LocalTaxListPanel)
        Me.LocalTaxContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LocalTaxContent.Location = New System.Drawing.Point(5, 34)
        Me.LocalTaxContent.Name = StringTable.GetString(-943710906)
        Me.LocalTaxContent.Size = New System.Drawing.Size(614, 312)
        Me.LocalTaxContent.TabIndex = 4
        '
        'LocalTaxHost
        '
        Me.LocalTaxHost.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LocalTaxHost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LocalTaxHost.Location = New System.Drawing.Point(172, 0)
        Me.LocalTaxHost.Name = StringTable.GetString(-943509064)
        Me.LocalTaxHost.Size = New System.Drawing.Size(440, 310)
        Me.LocalTaxHost.TabIndex = 2
        '
        'LocalTaxListPanel
        '
        Me.LocalTaxListPanel.Controls.Add(Me.LocalTaxList)
        Me.LocalTaxListPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LocalTaxListPanel.Location = New System.Drawing.Point(0, 0)
        Me.LocalTaxListPanel.Name = StringTable.GetString(-943642874)
        Me.LocalTaxListPanel.Size = New System.Drawing.Size(172, 310)
        Me.LocalTaxListPanel.TabIndex = 1
        '
        'LocalTaxList
        '
        Me.LocalTaxList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LocalTaxList.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocalTaxList.FormattingEnabled = True
        Me.LocalTaxList.ItemHeight = 18
        Me.LocalTaxList.Location = New System.Drawing.Point(0, 0)
        Me.LocalTaxList.Name = StringTable.GetString(-943509051)
        Me.LocalTaxList.Size = New System.Drawing.Size(172, 310)
        Me.LocalTaxList.TabIndex = 0
        '
        'LocalTaxButtonsPanel
        '
        Me.LocalTaxButtonsPanel.AutoSize = True
        Me.LocalTaxButtonsPanel.Controls.Add(Me.RemoveTaxButton)
        Me.LocalTaxButtonsPanel.Controls.Add(Me.AddTaxButton)
        Me.LocalTaxButtonsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LocalTaxButtonsPanel.Location = New System.Drawing.Point(5, 5)
        Me.LocalTaxButtonsPanel.Name = StringTable.GetString(-943675979)
        Me.LocalTaxButtonsPanel.Size = New System.Drawing.Size(614, 29)
        Me.LocalTaxButtonsPanel.TabIndex = 0
        '
        'RemoveTaxButton
        '
        Me.RemoveTaxButton.Location = New System.Drawing.Point(370, 3)
        Me.RemoveTaxButton.Name = StringTable.GetString(-943509033)
        Me.RemoveTaxButton.Size = New System.Drawing.Size(126, 23)
        Me.RemoveTaxButton.TabIndex = 1
        Me.RemoveTaxButton.Text = StringTable.GetString(-943620780)
        Me.RemoveTaxButton.UseVisualStyleBackColor = True
        '
        'AddTaxButton
        '
        Me.AddTaxButton.Location = New System.Drawing.Point(238, 3)
        Me.AddTaxButton.Name = StringTable.GetString(-943673665)
        Me.AddTaxButton.Size = New System.Drawing.Size(126, 23)
        Me.AddTaxButton.TabIndex = 0
        Me.AddTaxButton.Text = StringTable.GetString(-943684619)
        Me.AddTaxButton.UseVisualStyleBackColor = True
        '
        'IneSection
        '
        Me.IneSection.AutoSize = True
        Me.IneSection.Controls.Add(Me.EntitySection)
        Me.IneSection.Controls.Add(Me.EntityButtonsPanel)
        Me.IneSection.Controls.Add(Me.IdPanel)
        Me.IneSection.Controls.Add(Me.ComboPanel)
        Me.IneSection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IneSection.Location = New System.Drawing.Point(200, 0)
        Me.IneSection.Name = StringTable.GetString(-943508999)
        Me.IneSection.Padding = New System.Windows.Forms.Padding(5)
        Me.IneSection.Size = New System.Drawing.Size(624, 351)
        Me.IneSection.TabIndex = 1
        Me.IneSection.Visible = False
        '
        'EntitySection
        '
        Me.EntitySection.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EntitySection.Controls.Add(Me.EntityHost)
        Me.EntitySection.Controls.Add(Me.EntityListPanel)
        Me.EntitySection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EntitySection.Location = New System.Drawing.Point(5, 135)
        Me.EntitySection.Name = StringTable.GetString(-943509502)
        Me.EntitySection.Size = New System.Drawing.Size(614, 211)
        Me.EntitySection.TabIndex = 3
        '
        'EntityHost
        '
        Me.EntityHost.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EntityHost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EntityHost.Location = New System.Drawing.Point(81, 0)
        Me.EntityHost.Name = StringTable.GetString(-943509481)
        Me.EntityHost.Size = New System.Drawing.Size(531, 209)
        Me.EntityHost.TabIndex = 1
        '
        'EntityListPanel
        '
        Me.EntityListPanel.Controls.Add(Me.EntityList)
        Me.EntityListPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.EntityListPanel.Location = New System.Drawing.Point(0, 0)
        Me.EntityListPanel.Name = StringTable.GetString(-943684575)
        Me.EntityListPanel.Size = New System.Drawing.Size(81, 209)
        Me.EntityListPanel.TabIndex = 4
        '
        'EntityList
        '
        Me.EntityList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EntityList.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EntityList.FormattingEnabled = True
        Me.EntityList.ItemHeight = 18
        Me.EntityList.Location = New System.Drawing.Point(0, 0)
        Me.EntityList.Name = StringTable.GetString(-943509455)
        Me.EntityList.Size = New System.Drawing.Size(81, 209)
        Me.EntityList.TabIndex = 0
        '
        'EntityButtonsPanel
        '
        Me.EntityButtonsPanel.AutoSize = True
        Me.EntityButtonsPanel.Controls.Add(Me.RemoveEntityButton)
        Me.EntityButtonsPanel.Controls.Add(Me.AddEntityButton)
        Me.EntityButtonsPanel.Controls.Add(Me.EntityHeaderLabel)
        Me.EntityButtonsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.EntityButtonsPanel.Location = New System.Drawing.Point(5, 106)
        Me.EntityButtonsPanel.Name = StringTable.GetString(-943509440)
        Me.EntityButtonsPanel.Size = New System.Drawing.Size(614, 29)
        Me.EntityButtonsPanel.TabIndex = 2
        '
        'RemoveEntityButton
        '
        Me.RemoveEntityButton.Location = New System.Drawing.Point(328, 3)
        Me.RemoveEntityButton.Name = StringTable.GetString(-943669555)
        Me.RemoveEntityButton.Size = New System.Drawing.Size(126, 23)
        Me.RemoveEntityButton.TabIndex = 1
        Me.RemoveEntityButton.Text = StringTable.GetString(-943620780)
        Me.RemoveEntityButton.UseVisualStyleBackColor = True
        '
        'AddEntityButton
        '
        Me.AddEntityButton.Location = New System.Drawing.Point(196, 3)
        Me.AddEntityButton.Name = StringTable.GetString(-943669606)
        Me.AddEntityButton.Size = New System.Drawing.Size(126, 23)
        Me.AddEntityButton.TabIndex = 0
        Me.AddEntityButton.Text = StringTable.GetString(-943684619)
        Me.AddEntityButton.UseVisualStyleBackColor = True
        '
        'EntityHeaderLabel
        '
        Me.EntityHeaderLabel.AutoSize = True
        Me.EntityHeaderLabel.Location = New System.Drawing.Point(20, 8)
        Me.EntityHeaderLabel.Name = StringTable.GetString(-943670349)
        Me.EntityHeaderLabel.Size = New System.Drawing.Size(43, 13)
        Me.EntityHeaderLabel.TabIndex = 0
        Me.EntityHeaderLabel.Text = StringTable.GetString(-943702040)
        '
        'IdPanel
        '
        Me.IdPanel.AutoSize = True
        Me.IdPanel.Controls.Add(Me.IdTextBox)
        Me.IdPanel.Controls.Add(Me.IdLabel)
        Me.IdPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.IdPanel.Location = New System.Drawing.Point(5, 68)
        Me.IdPanel.Name = StringTable.GetString(-943509418)
        Me.IdPanel.Size = New System.Drawing.Size(614, 38)
        Me.IdPanel.TabIndex = 1
        '
        'IdTextBox
        '
        Me.IdTextBox.Location = New System.Drawing.Point(196, 3)
        Me.IdTextBox.MaxLength = 6
        Me.IdTextBox.Name = StringTable.GetString(-943509381)
        Me.IdTextBox.Size = New System.Drawing.Size(135, 20)
        Me.IdTextBox.TabIndex = 1
        '
        'IdLabel
        '
        Me.IdLabel.Location = New System.Drawing.Point(20, 6)
        Me.IdLabel.Name = StringTable.GetString(-943676248)
        Me.IdLabel.Size = New System.Drawing.Size(170, 32)
        Me.IdLabel.TabIndex = 0
        Me.IdLabel.Text = StringTable.GetString(-943509371)
        '
        'ComboPanel
        '
        Me.ComboPanel.AutoSize = True
        Me.ComboPanel.Controls.Add(Me.CommitteeCombo)
        Me.ComboPanel.Controls.Add(Me.CommitteeLabel)
        Me.ComboPanel.Controls.Add(Me.ProcessLabel)
        Me.ComboPanel.Controls.Add(Me.ProcessCombo)
        Me.ComboPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ComboPanel.Location = New System.Drawing.Point(5, 5)
        Me.ComboPanel.Name = StringTable.GetString(-943509308)
        Me.ComboPanel.Size = New System.Drawing.Size(614, 63)
        Me.ComboPanel.TabIndex = 0
        '
        'CommitteeCombo
        '
        Me.CommitteeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CommitteeCombo.FormattingEnabled = True
        Me.CommitteeCombo.Location = New System.Drawing.Point(196, 39)
        Me.CommitteeCombo.Name = StringTable.GetString(-943509289)
        Me.CommitteeCombo.Size = New System.Drawing.Size(267, 21)
        Me.CommitteeCombo.TabIndex = 1
        '
        'CommitteeLabel
        '
        Me.CommitteeLabel.AutoSize = True
        Me.CommitteeLabel.Location = New System.Drawing.Point(20, 42)
        Me.CommitteeLabel.Name = StringTable.GetString(-943676299)
        Me.CommitteeLabel.Size = New System.Drawing.Size(77, 13)
        Me.CommitteeLabel.TabIndex = 0
        Me.CommitteeLabel.Text = StringTable.GetString(-943509253)
        '
        'ProcessLabel
        '
        Me.ProcessLabel.AutoSize = True
        Me.ProcessLabel.Location = New System.Drawing.Point(20, 15)
        Me.ProcessLabel.Name = StringTable.GetString(-943667754)
        Me.ProcessLabel.Size = New System.Drawing.Size(84, 13)
        Me.ProcessLabel.TabIndex = 0
        Me.ProcessLabel.Text = StringTable.GetString(-943508722)
        '
        'ProcessCombo
        '
        Me.ProcessCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProcessCombo.FormattingEnabled = True
        Me.ProcessCombo.Location = New System.Drawing.Point(196, 12)
        Me.ProcessCombo.Name = StringTable.GetString(-943508716)
        Me.ProcessCombo.Size = New System.Drawing.Size(267, 21)
        Me.ProcessCombo.TabIndex = 0
        '
        'TypeListPanel
        '
        Me.TypeListPanel.Controls.Add(Me.ComplementTypes)
        Me.TypeListPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.TypeListPanel.Location = New System.Drawing.Point(0, 0)
        Me.TypeListPanel.Name = StringTable.GetString(-943670294)
        Me.TypeListPanel.Size = New System.Drawing.Size(200, 351)
        Me.TypeListPanel.TabIndex = 0
        '
        'ComplementTypes
        '
        Me.ComplementTypes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComplementTypes.Font = New System.Drawing.Font(StringTable.GetString(-943681790), 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComplementTypes.FormattingEnabled = True
        Me.ComplementTypes.Location = New System.Drawing.Point(0, 0)
        Me.ComplementTypes.Name = StringTable.GetString(-943508677)
        Me.ComplementTypes.Size = New System.Drawing.Size(200, 351)
        Me.ComplementTypes.TabIndex = 1
        '
        'frm_vnComplemento
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(824, 376)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.ToolBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = StringTable.GetString(-943508670)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringTable.GetString(-943508670)
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.RetentionSection.ResumeLayout(False)
        Me.RetentionHeaderPanel.ResumeLayout(False)
        Me.RetentionHeaderPanel.PerformLayout()
        Me.LocalTaxSection.ResumeLayout(False)
        Me.LocalTaxSection.PerformLayout()
        Me.LocalTaxContent.ResumeLayout(False)
        Me.LocalTaxListPanel.ResumeLayout(False)
        Me.LocalTaxButtonsPanel.ResumeLayout(False)
        Me.IneSection.ResumeLayout(False)
        Me.IneSection.PerformLayout()
        Me.EntitySection.ResumeLayout(False)
        Me.EntityListPanel.ResumeLayout(False)
        Me.EntityButtonsPanel.ResumeLayout(False)
        Me.EntityButtonsPanel.PerformLayout()
        Me.IdPanel.ResumeLayout(False)
        Me.IdPanel.PerformLayout()
        Me.ComboPanel.ResumeLayout(False)
        Me.ComboPanel.PerformLayout()
        Me.TypeListPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents IneSection As System.Windows.Forms.Panel
    Friend WithEvents TypeListPanel As System.Windows.Forms.Panel
    Friend WithEvents ComplementTypes As System.Windows.Forms.CheckedListBox
    Friend WithEvents CommitteeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents CommitteeLabel As System.Windows.Forms.Label
    Friend WithEvents ProcessCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ProcessLabel As System.Windows.Forms.Label
    Friend WithEvents ComboPanel As System.Windows.Forms.Panel
    Friend WithEvents IdPanel As System.Windows.Forms.Panel
    Friend WithEvents IdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IdLabel As System.Windows.Forms.Label
    Friend WithEvents EntitySection As System.Windows.Forms.Panel
    Friend WithEvents EntityButtonsPanel As System.Windows.Forms.Panel
    Friend WithEvents EntityHost As System.Windows.Forms.Panel
    Friend WithEvents EntityListPanel As System.Windows.Forms.Panel
    Friend WithEvents EntityList As System.Windows.Forms.ListBox
    Friend WithEvents AddEntityButton As System.Windows.Forms.Button
    Friend WithEvents EntityHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents RemoveEntityButton As System.Windows.Forms.Button
    Friend WithEvents LocalTaxSection As System.Windows.Forms.Panel
    Friend WithEvents LocalTaxContent As System.Windows.Forms.Panel
    Friend WithEvents LocalTaxHost As System.Windows.Forms.Panel
    Friend WithEvents LocalTaxListPanel As System.Windows.Forms.Panel
    Friend WithEvents LocalTaxList As System.Windows.Forms.ListBox
    Friend WithEvents LocalTaxButtonsPanel As System.Windows.Forms.Panel
    Friend WithEvents RemoveTaxButton As System.Windows.Forms.Button
    Friend WithEvents AddTaxButton As System.Windows.Forms.Button
    Friend WithEvents RetentionSection As System.Windows.Forms.Panel
    Friend WithEvents RetentionItems As System.Windows.Forms.CheckedListBox
    Friend WithEvents RetentionHeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents RetentionHeaderLabel As System.Windows.Forms.Label
End Class
