<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class RecordEditorControl2
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents RecordIdBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleBox As System.Windows.Forms.TextBox
    Friend WithEvents ShortCodeBox As System.Windows.Forms.TextBox
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents QuantityBox As System.Windows.Forms.TextBox
    Friend WithEvents CodeBox As System.Windows.Forms.TextBox
    Friend WithEvents ThresholdBox As System.Windows.Forms.TextBox
    Friend WithEvents StartDateBox As System.Windows.Forms.TextBox
    Friend WithEvents StatusBox As System.Windows.Forms.TextBox
    Friend WithEvents ParameterBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesBox As System.Windows.Forms.TextBox
    Friend WithEvents ContainerLabel As System.Windows.Forms.Label
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents QuantityLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents ParameterLabel As System.Windows.Forms.Label
    Friend WithEvents ThresholdLabel As System.Windows.Forms.Label
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents FieldsPanel As System.Windows.Forms.Panel
    Friend WithEvents DelayTimer As System.Windows.Forms.Timer
    Friend WithEvents SuggestionPanel As System.Windows.Forms.Panel
    Friend WithEvents SuggestionList As System.Windows.Forms.ListBox
    Protected WithEvents LookupButton As System.Windows.Forms.Button
    Friend WithEvents ActionButton As System.Windows.Forms.Button
    Friend WithEvents ExtraLabel As System.Windows.Forms.Label
    Friend WithEvents ObservationsBox As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.FieldsPanel = New System.Windows.Forms.Panel()
        Me.ActionButton = New System.Windows.Forms.Button()
        Me.LookupButton = New System.Windows.Forms.Button()
        Me.TitleBox = New System.Windows.Forms.TextBox()
        Me.ShortCodeBox = New System.Windows.Forms.TextBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ExtraLabel = New System.Windows.Forms.Label()
        Me.NotesLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.StatusBox = New System.Windows.Forms.TextBox()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.ObservationsBox = New System.Windows.Forms.TextBox()
        Me.ParameterBox = New System.Windows.Forms.TextBox()
        Me.NotesBox = New System.Windows.Forms.TextBox()
        Me.CodeLabel = New System.Windows.Forms.Label()
        Me.ThresholdLabel = New System.Windows.Forms.Label()
        Me.ParameterLabel = New System.Windows.Forms.Label()
        Me.QuantityLabel = New System.Windows.Forms.Label()
        Me.QuantityBox = New System.Windows.Forms.TextBox()
        Me.CodeBox = New System.Windows.Forms.TextBox()
        Me.ThresholdBox = New System.Windows.Forms.TextBox()
        Me.StartDateBox = New System.Windows.Forms.TextBox()
        Me.SuggestionPanel = New System.Windows.Forms.Panel()
        Me.SuggestionList = New System.Windows.Forms.ListBox()
        Me.RecordIdBox = New System.Windows.Forms.TextBox()
        Me.ContainerLabel = New System.Windows.Forms.Label()
        Me.DelayTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MainPanel.SuspendLayout()
        Me.FieldsPanel.SuspendLayout()
        Me.SuggestionPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.AutoScroll = True
        Me.MainPanel.AutoSize = True
        Me.MainPanel.BackColor = System.Drawing.Color.White
        Me.MainPanel.Controls.Add(Me.FieldsPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = StringResolver.Decode(-2072626807)
        Me.MainPanel.Size = New System.Drawing.Size(613, 466)
        Me.MainPanel.TabIndex = 0
        '
        'FieldsPanel
        '
        Me.FieldsPanel.AutoSize = True
        Me.FieldsPanel.Controls.Add(Me.ActionButton)
        Me.FieldsPanel.Controls.Add(Me.LookupButton)
        Me.FieldsPanel.Controls.Add(Me.TitleBox)
        Me.FieldsPanel.Controls.Add(Me.ShortCodeBox)
        Me.FieldsPanel.Controls.Add(Me.StatusLabel)
        Me.FieldsPanel.Controls.Add(Me.NameBox)
        Me.FieldsPanel.Controls.Add(Me.DateLabel)
        Me.FieldsPanel.Controls.Add(Me.TitleLabel)
        Me.FieldsPanel.Controls.Add(Me.ExtraLabel)
        Me.FieldsPanel.Controls.Add(Me.NotesLabel)
        Me.FieldsPanel.Controls.Add(Me.DescriptionLabel)
        Me.FieldsPanel.Controls.Add(Me.StatusBox)
        Me.FieldsPanel.Controls.Add(Me.UnitLabel)
        Me.FieldsPanel.Controls.Add(Me.ObservationsBox)
        Me.FieldsPanel.Controls.Add(Me.ParameterBox)
        Me.FieldsPanel.Controls.Add(Me.NotesBox)
        Me.FieldsPanel.Controls.Add(Me.CodeLabel)
        Me.FieldsPanel.Controls.Add(Me.ThresholdLabel)
        Me.FieldsPanel.Controls.Add(Me.ParameterLabel)
        Me.FieldsPanel.Controls.Add(Me.QuantityLabel)
        Me.FieldsPanel.Controls.Add(Me.QuantityBox)
        Me.FieldsPanel.Controls.Add(Me.CodeBox)
        Me.FieldsPanel.Controls.Add(Me.ThresholdBox)
        Me.FieldsPanel.Controls.Add(Me.StartDateBox)
        Me.FieldsPanel.Controls.Add(Me.SuggestionPanel)
        Me.FieldsPanel.Controls.Add(Me.RecordIdBox)
        Me.FieldsPanel.Controls.Add(Me.ContainerLabel)
        Me.FieldsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FieldsPanel.Location = New System.Drawing.Point(0, 0)
        Me.FieldsPanel.Name = StringResolver.Decode(-2072616424)
        Me.FieldsPanel.Size = New System.Drawing.Size(613, 299)
        Me.FieldsPanel.TabIndex = 1
        '
        'ActionButton
        '
        Me.ActionButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.ActionButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ActionButton.Location = New System.Drawing.Point(467, 91)
        Me.ActionButton.Name = StringResolver.Decode(-2072638526)
        Me.ActionButton.Size = New System.Drawing.Size(127, 23)
        Me.ActionButton.TabIndex = 12
        Me.ActionButton.TabStop = False
        Me.ActionButton.Text = StringResolver.Decode(-2072606391)
        Me.ActionButton.UseVisualStyleBackColor = True
        '
        'LookupButton
        '
        Me.LookupButton.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LookupButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LookupButton.Font = New System.Drawing.Font(StringResolver.Decode(-2072611653), 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LookupButton.Location = New System.Drawing.Point(243, 94)
        Me.LookupButton.Name = StringResolver.Decode(-2072611676)
        Me.LookupButton.Size = New System.Drawing.Size(21, 20)
        Me.LookupButton.TabIndex = 121
        Me.LookupButton.TabStop = False
        Me.LookupButton.Text = StringResolver.Decode(-2072611691)
        Me.LookupButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.LookupButton.UseVisualStyleBackColor = False
        Me.LookupButton.Visible = False
        '
        'TitleBox
        '
        Me.TitleBox.Location = New System.Drawing.Point(169, 41)
        Me.TitleBox.Name = StringResolver.Decode(-2072609614)
        Me.TitleBox.Size = New System.Drawing.Size(425, 20)
        Me.TitleBox.TabIndex = 1
        Me.TitleBox.Tag = StringResolver.Decode(-2072606288)
        '
        'ShortCodeBox
        '
        Me.ShortCodeBox.Location = New System.Drawing.Point(412, 67)
        Me.ShortCodeBox.Name = StringResolver.Decode(-2072624859)
        Me.ShortCodeBox.Size = New System.Drawing.Size(182, 20)
        Me.ShortCodeBox.TabIndex = 3
        Me.ShortCodeBox.Tag = StringResolver.Decode(-2072606304)
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(3, 226)
        Me.StatusLabel.Name = StringResolver.Decode(-2072621767)
        Me.StatusLabel.Size = New System.Drawing.Size(160, 15)
        Me.StatusLabel.TabIndex = 118
        Me.StatusLabel.Text = StringResolver.Decode(-2072626542)
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameBox
        '
        Me.NameBox.Location = New System.Drawing.Point(169, 67)
        Me.NameBox.Name = StringResolver.Decode(-2072624876)
        Me.NameBox.Size = New System.Drawing.Size(174, 20)
        Me.NameBox.TabIndex = 2
        Me.NameBox.Tag = StringResolver.Decode(-2072606320)
        '
        'DateLabel
        '
        Me.DateLabel.Location = New System.Drawing.Point(3, 96)
        Me.DateLabel.Name = StringResolver.Decode(-2072609643)
        Me.DateLabel.Size = New System.Drawing.Size(160, 15)
        Me.DateLabel.TabIndex = 119
        Me.DateLabel.Text = StringResolver.Decode(-2072626610)
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(3, 44)
        Me.TitleLabel.Name = StringResolver.Decode(-2072608979)
        Me.TitleLabel.Size = New System.Drawing.Size(160, 15)
        Me.TitleLabel.TabIndex = 113
        Me.TitleLabel.Text = StringResolver.Decode(-2072626592)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ExtraLabel
        '
        Me.ExtraLabel.Location = New System.Drawing.Point(3, 279)
        Me.ExtraLabel.Name = StringResolver.Decode(-2072626528)
        Me.ExtraLabel.Size = New System.Drawing.Size(160, 15)
        Me.ExtraLabel.TabIndex = 112
        Me.ExtraLabel.Text = StringResolver.Decode(-2072606336)
        Me.ExtraLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NotesLabel
        '
        Me.NotesLabel.Location = New System.Drawing.Point(3, 252)
        Me.NotesLabel.Name = StringResolver.Decode(-2072626545)
        Me.NotesLabel.Size = New System.Drawing.Size(160, 15)
        Me.NotesLabel.TabIndex = 112
        Me.NotesLabel.Text = StringResolver.Decode(-2072626575)
        Me.NotesLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(3, 69)
        Me.DescriptionLabel.Name = StringResolver.Decode(-2072624748)
        Me.DescriptionLabel.Size = New System.Drawing.Size(160, 15)
        Me.DescriptionLabel.TabIndex = 111
        Me.DescriptionLabel.Text = StringResolver.Decode(-2072626663)
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusBox
        '
        Me.StatusBox.Location = New System.Drawing.Point(169, 223)
        Me.StatusBox.Name = StringResolver.Decode(-2072612122)
        Me.StatusBox.Size = New System.Drawing.Size(84, 20)
        Me.StatusBox.TabIndex = 9
        Me.StatusBox.Tag = StringResolver.Decode(-2072606230)
        '
        'UnitLabel
        '
        Me.UnitLabel.Location = New System.Drawing.Point(341, 68)
        Me.UnitLabel.Name = StringResolver.Decode(-2072624820)
        Me.UnitLabel.Size = New System.Drawing.Size(66, 13)
        Me.UnitLabel.TabIndex = 110
        Me.UnitLabel.Text = StringResolver.Decode(-2072626648)
        Me.UnitLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ObservationsBox
        '
        Me.ObservationsBox.Location = New System.Drawing.Point(169, 276)
        Me.ObservationsBox.Name = StringResolver.Decode(-2072626257)
        Me.ObservationsBox.Size = New System.Drawing.Size(425, 20)
        Me.ObservationsBox.TabIndex = 11
        Me.ObservationsBox.Tag = StringResolver.Decode(-2072606246)
        '
        'ParameterBox
        '
        Me.ParameterBox.Location = New System.Drawing.Point(169, 93)
        Me.ParameterBox.Name = StringResolver.Decode(-2072609712)
        Me.ParameterBox.Size = New System.Drawing.Size(68, 20)
        Me.ParameterBox.TabIndex = 4
        Me.ParameterBox.Tag = StringResolver.Decode(-2072606262)
        '
        'NotesBox
        '
        Me.NotesBox.Location = New System.Drawing.Point(169, 249)
        Me.NotesBox.Name = StringResolver.Decode(-2072626355)
        Me.NotesBox.Size = New System.Drawing.Size(425, 20)
        Me.NotesBox.TabIndex = 10
        Me.NotesBox.Tag = StringResolver.Decode(-2072606662)
        '
        'CodeLabel
        '
        Me.CodeLabel.Location = New System.Drawing.Point(3, 200)
        Me.CodeLabel.Name = StringResolver.Decode(-2072610679)
        Me.CodeLabel.Size = New System.Drawing.Size(160, 15)
        Me.CodeLabel.TabIndex = 115
        Me.CodeLabel.Text = StringResolver.Decode(-2072626468)
        Me.CodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ThresholdLabel
        '
        Me.ThresholdLabel.Location = New System.Drawing.Point(3, 148)
        Me.ThresholdLabel.Name = StringResolver.Decode(-2072610732)
        Me.ThresholdLabel.Size = New System.Drawing.Size(160, 15)
        Me.ThresholdLabel.TabIndex = 116
        Me.ThresholdLabel.Text = StringResolver.Decode(-2072626452)
        Me.ThresholdLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ParameterLabel
        '
        Me.ParameterLabel.Location = New System.Drawing.Point(3, 122)
        Me.ParameterLabel.Name = StringResolver.Decode(-2072611317)
        Me.ParameterLabel.Size = New System.Drawing.Size(160, 15)
        Me.ParameterLabel.TabIndex = 117
        Me.ParameterLabel.Text = StringResolver.Decode(-2072626447)
        Me.ParameterLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'QuantityLabel
        '
        Me.QuantityLabel.Location = New System.Drawing.Point(3, 174)
        Me.QuantityLabel.Name = StringResolver.Decode(-2072610903)
        Me.QuantityLabel.Size = New System.Drawing.Size(160, 15)
        Me.QuantityLabel.TabIndex = 114
        Me.QuantityLabel.Text = StringResolver.Decode(-2072626510)
        Me.QuantityLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'QuantityBox
        '
        Me.QuantityBox.Location = New System.Drawing.Point(169, 171)
        Me.QuantityBox.Name = StringResolver.Decode(-2072610986)
        Me.QuantityBox.Size = New System.Drawing.Size(246, 20)
        Me.QuantityBox.TabIndex = 7
        Me.QuantityBox.Tag = StringResolver.Decode(-2072606678)
        '
        'CodeBox
        '
        Me.CodeBox.Location = New System.Drawing.Point(169, 197)
        Me.CodeBox.Name = StringResolver.Decode(-2072610634)
        Me.CodeBox.Size = New System.Drawing.Size(246, 20)
        Me.CodeBox.TabIndex = 8
        Me.CodeBox.Tag = StringResolver.Decode(-2072606694)
        '
        'ThresholdBox
        '
        Me.ThresholdBox.Location = New System.Drawing.Point(169, 145)
        Me.ThresholdBox.Name = StringResolver.Decode(-2072610816)
        Me.ThresholdBox.Size = New System.Drawing.Size(246, 20)
        Me.ThresholdBox.TabIndex = 6
        Me.ThresholdBox.Tag = StringResolver.Decode(-2072606710)
        '
        'StartDateBox
        '
        Me.StartDateBox.Location = New System.Drawing.Point(169, 119)
        Me.StartDateBox.Name = StringResolver.Decode(-2072611288)
        Me.StartDateBox.Size = New System.Drawing.Size(246, 20)
        Me.StartDateBox.TabIndex = 5
        Me.StartDateBox.Tag = StringResolver.Decode(-2072606598)
        '
        'SuggestionPanel
        '
        Me.SuggestionPanel.Controls.Add(Me.SuggestionList)
        Me.SuggestionPanel.Location = New System.Drawing.Point(169, 112)
        Me.SuggestionPanel.Name = StringResolver.Decode(-2072627962)
        Me.SuggestionPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.SuggestionPanel.Size = New System.Drawing.Size(425, 183)
        Me.SuggestionPanel.TabIndex = 12
        Me.SuggestionPanel.TabStop = True
        Me.SuggestionPanel.Visible = False
        '
        'SuggestionList
        '
        Me.SuggestionList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuggestionList.FormattingEnabled = True
        Me.SuggestionList.Location = New System.Drawing.Point(3, 3)
        Me.SuggestionList.Name = StringResolver.Decode(-2072606614)
        Me.SuggestionList.Size = New System.Drawing.Size(419, 177)
        Me.SuggestionList.TabIndex = 0
        '
        'RecordIdBox
        '
        Me.RecordIdBox.Location = New System.Drawing.Point(169, 15)
        Me.RecordIdBox.Name = StringResolver.Decode(-2072624846)
        Me.RecordIdBox.Size = New System.Drawing.Size(202, 20)
        Me.RecordIdBox.TabIndex = 0
        Me.RecordIdBox.Tag = StringResolver.Decode(-2072606629)
        '
        'ContainerLabel
        '
        Me.ContainerLabel.Location = New System.Drawing.Point(3, 20)
        Me.ContainerLabel.Name = StringResolver.Decode(-2072616362)
        Me.ContainerLabel.Size = New System.Drawing.Size(160, 15)
        Me.ContainerLabel.TabIndex = 120
        Me.ContainerLabel.Text = StringResolver.Decode(-2072638167)
        Me.ContainerLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DelayTimer
        '
        Me.DelayTimer.Interval = 200
        '
        'RecordEditorControl2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.MainPanel)
        Me.DoubleBuffered = True
        Me.Name = StringResolver.Decode(-2072606645)
        Me.Size = New System.Drawing.Size(613, 466)
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.FieldsPanel.ResumeLayout(False)
        Me.FieldsPanel.PerformLayout()
        Me.SuggestionPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
