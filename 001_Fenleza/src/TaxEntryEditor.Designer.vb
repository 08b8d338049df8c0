<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaxEntryEditor
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.MinimumTextBox = New System.Windows.Forms.TextBox()
        Me.MinimumLabel = New System.Windows.Forms.Label()
        Me.MaximumTextBox = New System.Windows.Forms.TextBox()
        Me.MaximumLabel = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.TypeComboBox = New System.Windows.Forms.ComboBox()
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.DebounceTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TopPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopPanel
        '
        Me.TopPanel.AutoSize = True
        Me.TopPanel.Controls.Add(Me.MinimumTextBox)
        Me.TopPanel.Controls.Add(Me.MinimumLabel)
        Me.TopPanel.Controls.Add(Me.MaximumTextBox)
        Me.TopPanel.Controls.Add(Me.MaximumLabel)
        Me.TopPanel.Controls.Add(Me.NameTextBox)
        Me.TopPanel.Controls.Add(Me.NameLabel)
        Me.TopPanel.Controls.Add(Me.TypeComboBox)
        Me.TopPanel.Controls.Add(Me.TypeLabel)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(502, 105)
        Me.TopPanel.TabIndex = 1
        '
        'MinimumTextBox
        '
        Me.MinimumTextBox.Location = New System.Drawing.Point(146, 82)
        Me.MinimumTextBox.Name = "MinimumTextBox"
        Me.MinimumTextBox.Size = New System.Drawing.Size(128, 20)
        Me.MinimumTextBox.TabIndex = 3
        '
        'MinimumLabel
        '
        Me.MinimumLabel.AutoSize = True
        Me.MinimumLabel.Location = New System.Drawing.Point(37, 85)
        Me.MinimumLabel.Name = "MinimumLabel"
        Me.MinimumLabel.Size = New System.Drawing.Size(42, 13)
        Me.MinimumLabel.TabIndex = 9
        Me.MinimumLabel.Text = "Importe"
        '
        'MaximumTextBox
        '
        Me.MaximumTextBox.Location = New System.Drawing.Point(146, 56)
        Me.MaximumTextBox.Name = "MaximumTextBox"
        Me.MaximumTextBox.Size = New System.Drawing.Size(128, 20)
        Me.MaximumTextBox.TabIndex = 2
        '
        'MaximumLabel
        '
        Me.MaximumLabel.AutoSize = True
        Me.MaximumLabel.Location = New System.Drawing.Point(37, 59)
        Me.MaximumLabel.Name = "MaximumLabel"
        Me.MaximumLabel.Size = New System.Drawing.Size(31, 13)
        Me.MaximumLabel.TabIndex = 7
        Me.MaximumLabel.Text = "Base"
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(146, 30)
        Me.NameTextBox.MaxLength = 100
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(281, 20)
        Me.NameTextBox.TabIndex = 1
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(37, 33)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(89, 13)
        Me.NameLabel.TabIndex = 2
        Me.NameLabel.Text = "Lugar de Expedicion"
        '
        'TypeComboBox
        '
        Me.TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeComboBox.FormattingEnabled = True
        Me.TypeComboBox.Location = New System.Drawing.Point(146, 3)
        Me.TypeComboBox.Name = "TypeComboBox"
        Me.TypeComboBox.Size = New System.Drawing.Size(154, 21)
        Me.TypeComboBox.TabIndex = 0
        '
        'TypeLabel
        '
        Me.TypeLabel.AutoSize = True
        Me.TypeLabel.Location = New System.Drawing.Point(37, 6)
        Me.TypeLabel.Name = "TypeLabel"
        Me.TypeLabel.Size = New System.Drawing.Size(88, 13)
        Me.TypeLabel.TabIndex = 5
        Me.TypeLabel.Text = "Tipo Impuesto MX"
        '
        'DebounceTimer
        '
        Me.DebounceTimer.Interval = 500
        '
        'TaxEntryEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TopPanel)
        Me.Name = "TaxEntryEditor"
        Me.Size = New System.Drawing.Size(502, 217)
        Me.TopPanel.ResumeLayout(False)
        Me.TopPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents MinimumLabel As System.Windows.Forms.Label
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend WithEvents TypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents MaximumLabel As System.Windows.Forms.Label
    Friend WithEvents MinimumTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents MaximumTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DebounceTimer As System.Windows.Forms.Timer

End Class
