<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InventoryCostingForm
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.RebuildIndexButton = New System.Windows.Forms.Button()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.SummaryPanel = New System.Windows.Forms.Panel()
        Me.RadioPanel = New System.Windows.Forms.Panel()
        Me.ThirdOptionRadio = New System.Windows.Forms.RadioButton()
        Me.SecondOptionRadio = New System.Windows.Forms.RadioButton()
        Me.FirstOptionRadio = New System.Windows.Forms.RadioButton()
        Me.OptionsTitleLabel = New System.Windows.Forms.Label()
        Me.OptionsNoteLabel = New System.Windows.Forms.Label()
        Me.ListSection = New System.Windows.Forms.Panel()
        Me.SectionTitleLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.ItemList = New System.Windows.Forms.ListView()
        Me.ItemColumn = New System.Windows.Forms.ColumnHeader()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.ActionsPanel = New System.Windows.Forms.Panel()
        Me.LastSyncLabel = New System.Windows.Forms.Label()
        Me.LastFullRecalcLabel = New System.Windows.Forms.Label()
        Me.LastIndexRebuildLabel = New System.Windows.Forms.Label()
        Me.SyncButton = New System.Windows.Forms.Button()
        Me.FullRecalcButton = New System.Windows.Forms.Button()
        Me.MainPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.SummaryPanel.SuspendLayout()
        Me.RadioPanel.SuspendLayout()
        Me.ListSection.SuspendLayout()
        Me.ActionsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(0, 4)
        Me.TitleLabel.Name = StringResolver.Decode(-2072625811)
        Me.TitleLabel.Size = New System.Drawing.Size(186, 16)
        Me.TitleLabel.TabIndex = 2
        Me.TitleLabel.Text = StringResolver.Decode(-2072600782)
        '
        'RebuildIndexButton
        '
        Me.RebuildIndexButton.Location = New System.Drawing.Point(3, 57)
        Me.RebuildIndexButton.Name = StringResolver.Decode(-2072600813)
        Me.RebuildIndexButton.Size = New System.Drawing.Size(325, 31)
        Me.RebuildIndexButton.TabIndex = 0
        Me.RebuildIndexButton.Text = StringResolver.Decode(-2072600827)
        Me.RebuildIndexButton.UseVisualStyleBackColor = True
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.ContentPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = StringResolver.Decode(-2072626807)
        Me.MainPanel.Size = New System.Drawing.Size(720, 409)
        Me.MainPanel.TabIndex = 4
        '
        'ContentPanel
        '
        Me.ContentPanel.AutoScroll = True
        Me.ContentPanel.BackColor = System.Drawing.Color.White
        Me.ContentPanel.Controls.Add(Me.SummaryPanel)
        Me.ContentPanel.Controls.Add(Me.ListSection)
        Me.ContentPanel.Controls.Add(Me.ActionsPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel.Name = StringResolver.Decode(-2072616424)
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.ContentPanel.Size = New System.Drawing.Size(720, 409)
        Me.ContentPanel.TabIndex = 0
        '
        'SummaryPanel
        '
        Me.SummaryPanel.Controls.Add(Me.RadioPanel)
        Me.SummaryPanel.Controls.Add(Me.OptionsTitleLabel)
        Me.SummaryPanel.Controls.Add(Me.OptionsNoteLabel)
        Me.SummaryPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SummaryPanel.Location = New System.Drawing.Point(5, 392)
        Me.SummaryPanel.Name = StringResolver.Decode(-2072613237)
        Me.SummaryPanel.Size = New System.Drawing.Size(693, 175)
        Me.SummaryPanel.TabIndex = 2
        '
        'RadioPanel
        '
        Me.RadioPanel.Controls.Add(Me.ThirdOptionRadio)
        Me.RadioPanel.Controls.Add(Me.SecondOptionRadio)
        Me.RadioPanel.Controls.Add(Me.FirstOptionRadio)
        Me.RadioPanel.Location = New System.Drawing.Point(190, 36)
        Me.RadioPanel.Name = StringResolver.Decode(-2072600748)
        Me.RadioPanel.Size = New System.Drawing.Size(372, 75)
        Me.RadioPanel.TabIndex = 3
        '
        'ThirdOptionRadio
        '
        Me.ThirdOptionRadio.AutoSize = True
        Me.ThirdOptionRadio.Location = New System.Drawing.Point(3, 50)
        Me.ThirdOptionRadio.Name = StringResolver.Decode(-2072600645)
        Me.ThirdOptionRadio.Size = New System.Drawing.Size(146, 17)
        Me.ThirdOptionRadio.TabIndex = 2
        Me.ThirdOptionRadio.TabStop = True
        Me.ThirdOptionRadio.Text = StringResolver.Decode(-2072600672)
        Me.ThirdOptionRadio.UseVisualStyleBackColor = True
        '
        'SecondOptionRadio
        '
        Me.SecondOptionRadio.AutoSize = True
        Me.SecondOptionRadio.Location = New System.Drawing.Point(3, 26)
        Me.SecondOptionRadio.Name = StringResolver.Decode(-2072600703)
        Me.SecondOptionRadio.Size = New System.Drawing.Size(135, 17)
        Me.SecondOptionRadio.TabIndex = 1
        Me.SecondOptionRadio.TabStop = True
        Me.SecondOptionRadio.Text = StringResolver.Decode(-2072600586)
        Me.SecondOptionRadio.UseVisualStyleBackColor = True
        '
        'FirstOptionRadio
        '
        Me.FirstOptionRadio.AutoSize = True
        Me.FirstOptionRadio.Location = New System.Drawing.Point(3, 3)
        Me.FirstOptionRadio.Name = StringResolver.Decode(-2072600620)
        Me.FirstOptionRadio.Size = New System.Drawing.Size(355, 17)
        Me.FirstOptionRadio.TabIndex = 0
        Me.FirstOptionRadio.TabStop = True
        Me.FirstOptionRadio.Text = StringResolver.Decode(-2072601027)
        Me.FirstOptionRadio.UseVisualStyleBackColor = True
        '
        'OptionsTitleLabel
        '
        Me.OptionsTitleLabel.AutoSize = True
        Me.OptionsTitleLabel.Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionsTitleLabel.Location = New System.Drawing.Point(0, 4)
        Me.OptionsTitleLabel.Name = StringResolver.Decode(-2072632432)
        Me.OptionsTitleLabel.Size = New System.Drawing.Size(150, 16)
        Me.OptionsTitleLabel.TabIndex = 2
        Me.OptionsTitleLabel.Text = StringResolver.Decode(-2072600969)
        '
        'OptionsNoteLabel
        '
        Me.OptionsNoteLabel.Location = New System.Drawing.Point(24, 36)
        Me.OptionsNoteLabel.Name = StringResolver.Decode(-2072610768)
        Me.OptionsNoteLabel.Size = New System.Drawing.Size(160, 67)
        Me.OptionsNoteLabel.TabIndex = 12
        Me.OptionsNoteLabel.Text = StringResolver.Decode(-2072600994)
        Me.OptionsNoteLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ListSection
        '
        Me.ListSection.AutoSize = True
        Me.ListSection.Controls.Add(Me.SectionTitleLabel)
        Me.ListSection.Controls.Add(Me.NoteLabel)
        Me.ListSection.Controls.Add(Me.DescriptionLabel)
        Me.ListSection.Controls.Add(Me.ItemList)
        Me.ListSection.Controls.Add(Me.RemoveButton)
        Me.ListSection.Controls.Add(Me.AddButton)
        Me.ListSection.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListSection.Location = New System.Drawing.Point(5, 180)
        Me.ListSection.Name = StringResolver.Decode(-2072578094)
        Me.ListSection.Size = New System.Drawing.Size(693, 212)
        Me.ListSection.TabIndex = 1
        '
        'SectionTitleLabel
        '
        Me.SectionTitleLabel.AutoSize = True
        Me.SectionTitleLabel.Font = New System.Drawing.Font(StringResolver.Decode(-2072617873), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SectionTitleLabel.Location = New System.Drawing.Point(0, 8)
        Me.SectionTitleLabel.Name = StringResolver.Decode(-2072625868)
        Me.SectionTitleLabel.Size = New System.Drawing.Size(174, 16)
        Me.SectionTitleLabel.TabIndex = 2
        Me.SectionTitleLabel.Text = StringResolver.Decode(-2072601017)
        '
        'NoteLabel
        '
        Me.NoteLabel.Location = New System.Drawing.Point(187, 161)
        Me.NoteLabel.Name = StringResolver.Decode(-2072613220)
        Me.NoteLabel.Size = New System.Drawing.Size(342, 51)
        Me.NoteLabel.TabIndex = 12
        Me.NoteLabel.Text = StringResolver.Decode(-2072600924)
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(24, 62)
        Me.DescriptionLabel.Name = StringResolver.Decode(-2072611795)
        Me.DescriptionLabel.Size = New System.Drawing.Size(160, 67)
        Me.DescriptionLabel.TabIndex = 12
        Me.DescriptionLabel.Text = StringResolver.Decode(-2072602268)
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ItemList
        '
        Me.ItemList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ItemColumn})
        Me.ItemList.FullRowSelect = True
        Me.ItemList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ItemList.HideSelection = False
        Me.ItemList.Location = New System.Drawing.Point(190, 62)
        Me.ItemList.MultiSelect = False
        Me.ItemList.Name = StringResolver.Decode(-2072602203)
        Me.ItemList.Size = New System.Drawing.Size(339, 96)
        Me.ItemList.TabIndex = 0
        Me.ItemList.UseCompatibleStateImageBehavior = False
        Me.ItemList.View = System.Windows.Forms.View.Details
        '
        'ItemColumn
        '
        Me.ItemColumn.Width = 300
        '
        'RemoveButton
        '
        Me.RemoveButton.BackColor = System.Drawing.SystemColors.Control
        Me.RemoveButton.Location = New System.Drawing.Point(535, 84)
        Me.RemoveButton.Name = StringResolver.Decode(-2072608891)
        Me.RemoveButton.Size = New System.Drawing.Size(27, 23)
        Me.RemoveButton.TabIndex = 2
        Me.RemoveButton.UseVisualStyleBackColor = False
        '
        'AddButton
        '
        Me.AddButton.BackColor = System.Drawing.SystemColors.Control
        Me.AddButton.Location = New System.Drawing.Point(535, 62)
        Me.AddButton.Name = StringResolver.Decode(-2072608955)
        Me.AddButton.Size = New System.Drawing.Size(27, 23)
        Me.AddButton.TabIndex = 1
        Me.AddButton.UseVisualStyleBackColor = False
        '
        'ActionsPanel
        '
        Me.ActionsPanel.Controls.Add(Me.LastSyncLabel)
        Me.ActionsPanel.Controls.Add(Me.LastFullRecalcLabel)
        Me.ActionsPanel.Controls.Add(Me.LastIndexRebuildLabel)
        Me.ActionsPanel.Controls.Add(Me.TitleLabel)
        Me.ActionsPanel.Controls.Add(Me.RebuildIndexButton)
        Me.ActionsPanel.Controls.Add(Me.SyncButton)
        Me.ActionsPanel.Controls.Add(Me.FullRecalcButton)
        Me.ActionsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ActionsPanel.Location = New System.Drawing.Point(5, 5)
        Me.ActionsPanel.Name = StringResolver.Decode(-2072616437)
        Me.ActionsPanel.Size = New System.Drawing.Size(693, 175)
        Me.ActionsPanel.TabIndex = 1
        '
        'LastSyncLabel
        '
        Me.LastSyncLabel.AutoSize = True
        Me.LastSyncLabel.Location = New System.Drawing.Point(363, 140)
        Me.LastSyncLabel.Name = StringResolver.Decode(-2072602119)
        Me.LastSyncLabel.Size = New System.Drawing.Size(39, 13)
        Me.LastSyncLabel.TabIndex = 4
        Me.LastSyncLabel.Text = StringResolver.Decode(-2072619546)
        '
        'LastFullRecalcLabel
        '
        Me.LastFullRecalcLabel.AutoSize = True
        Me.LastFullRecalcLabel.Location = New System.Drawing.Point(363, 103)
        Me.LastFullRecalcLabel.Name = StringResolver.Decode(-2072602143)
        Me.LastFullRecalcLabel.Size = New System.Drawing.Size(39, 13)
        Me.LastFullRecalcLabel.TabIndex = 3
        Me.LastFullRecalcLabel.Text = StringResolver.Decode(-2072619546)
        '
        'LastIndexRebuildLabel
        '
        Me.LastIndexRebuildLabel.AutoSize = True
        Me.LastIndexRebuildLabel.Location = New System.Drawing.Point(363, 66)
        Me.LastIndexRebuildLabel.Name = StringResolver.Decode(-2072602167)
        Me.LastIndexRebuildLabel.Size = New System.Drawing.Size(39, 13)
        Me.LastIndexRebuildLabel.TabIndex = 3
        Me.LastIndexRebuildLabel.Text = StringResolver.Decode(-2072619546)
        '
        'SyncButton
        '
        Me.SyncButton.Location = New System.Drawing.Point(3, 131)
        Me.SyncButton.Name = StringResolver.Decode(-2072602575)
        Me.SyncButton.Size = New System.Drawing.Size(325, 31)
        Me.SyncButton.TabIndex = 1
        Me.SyncButton.Text = StringResolver.Decode(-2072602589)
        Me.SyncButton.UseVisualStyleBackColor = True
        '
        'FullRecalcButton
        '
        Me.FullRecalcButton.Location = New System.Drawing.Point(3, 94)
        Me.FullRecalcButton.Name = StringResolver.Decode(-2072602525)
        Me.FullRecalcButton.Size = New System.Drawing.Size(325, 31)
        Me.FullRecalcButton.TabIndex = 1
        Me.FullRecalcButton.Text = StringResolver.Decode(-2072602539)
        Me.FullRecalcButton.UseVisualStyleBackColor = True
        '
        'InventoryCostingForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.MainPanel)
        Me.Name = StringResolver.Decode(-2072602448)
        Me.Size = New System.Drawing.Size(720, 409)
        Me.MainPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.SummaryPanel.ResumeLayout(False)
        Me.SummaryPanel.PerformLayout()
        Me.RadioPanel.ResumeLayout(False)
        Me.RadioPanel.PerformLayout()
        Me.ListSection.ResumeLayout(False)
        Me.ListSection.PerformLayout()
        Me.ActionsPanel.ResumeLayout(False)
        Me.ActionsPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents RebuildIndexButton As System.Windows.Forms.Button
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents FullRecalcButton As System.Windows.Forms.Button
    Friend WithEvents ListSection As System.Windows.Forms.Panel
    Friend WithEvents ActionsPanel As System.Windows.Forms.Panel
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents ItemList As System.Windows.Forms.ListView
    Friend WithEvents ItemColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents SectionTitleLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryPanel As System.Windows.Forms.Panel
    Friend WithEvents RadioPanel As System.Windows.Forms.Panel
    Friend WithEvents OptionsTitleLabel As System.Windows.Forms.Label
    Friend WithEvents OptionsNoteLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdOptionRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SecondOptionRadio As System.Windows.Forms.RadioButton
    Friend WithEvents FirstOptionRadio As System.Windows.Forms.RadioButton
    Friend WithEvents LastFullRecalcLabel As System.Windows.Forms.Label
    Friend WithEvents LastIndexRebuildLabel As System.Windows.Forms.Label
    Friend WithEvents LastSyncLabel As System.Windows.Forms.Label
    Friend WithEvents SyncButton As System.Windows.Forms.Button
End Class
