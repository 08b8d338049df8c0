<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EntityScopeControl
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.ScopeLabel = New System.Windows.Forms.Label()
        Me.ScopeCombo = New System.Windows.Forms.ComboBox()
        Me.EntityCombo = New System.Windows.Forms.ComboBox()
        Me.EntityLabel = New System.Windows.Forms.Label()
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.CodeTextBox = New System.Windows.Forms.TextBox()
        Me.CodeLabel = New System.Windows.Forms.Label()
        Me.ValuesListBox = New System.Windows.Forms.ListBox()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.HeaderPanel.SuspendLayout()
        Me.FilterPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoSize = True
        Me.HeaderPanel.Controls.Add(Me.EntityLabel)
        Me.HeaderPanel.Controls.Add(Me.ScopeCombo)
        Me.HeaderPanel.Controls.Add(Me.EntityCombo)
        Me.HeaderPanel.Controls.Add(Me.ScopeLabel)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "PanelComplemento"
        Me.HeaderPanel.Size = New System.Drawing.Size(512, 54)
        Me.HeaderPanel.TabIndex = 0
        '
        'ScopeLabel
        '
        Me.ScopeLabel.AutoSize = True
        Me.ScopeLabel.Location = New System.Drawing.Point(37, 33)
        Me.ScopeLabel.Name = "lblEntidad"
        Me.ScopeLabel.Size = New System.Drawing.Size(39, 13)
        Me.ScopeLabel.TabIndex = 2
        Me.ScopeLabel.Text = "Label3"
        '
        'ScopeCombo
        '
        Me.ScopeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ScopeCombo.FormattingEnabled = True
        Me.ScopeCombo.Location = New System.Drawing.Point(190, 30)
        Me.ScopeCombo.Name = "cmbEntidad"
        Me.ScopeCombo.Size = New System.Drawing.Size(267, 21)
        Me.ScopeCombo.TabIndex = 1
        '
        'EntityCombo
        '
        Me.EntityCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EntityCombo.FormattingEnabled = True
        Me.EntityCombo.Location = New System.Drawing.Point(190, 3)
        Me.EntityCombo.Name = "cmbAmbito"
        Me.EntityCombo.Size = New System.Drawing.Size(267, 21)
        Me.EntityCombo.TabIndex = 0
        '
        'EntityLabel
        '
        Me.EntityLabel.AutoSize = True
        Me.EntityLabel.Location = New System.Drawing.Point(37, 6)
        Me.EntityLabel.Name = "Label4"
        Me.EntityLabel.Size = New System.Drawing.Size(73, 13)
        Me.EntityLabel.TabIndex = 5
        Me.EntityLabel.Text = "TItulo Ambito"
        '
        'FilterPanel
        '
        Me.FilterPanel.AutoSize = True
        Me.FilterPanel.Controls.Add(Me.RemoveButton)
        Me.FilterPanel.Controls.Add(Me.AddButton)
        Me.FilterPanel.Controls.Add(Me.ValuesListBox)
        Me.FilterPanel.Controls.Add(Me.CodeTextBox)
        Me.FilterPanel.Controls.Add(Me.CodeLabel)
        Me.FilterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterPanel.Location = New System.Drawing.Point(0, 54)
        Me.FilterPanel.Name = "PanelComite"
        Me.FilterPanel.Size = New System.Drawing.Size(512, 130)
        Me.FilterPanel.TabIndex = 1
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Location = New System.Drawing.Point(190, 6)
        Me.CodeTextBox.MaxLength = 6
        Me.CodeTextBox.Name = "txtNumSesion"
        Me.CodeTextBox.Size = New System.Drawing.Size(135, 20)
        Me.CodeTextBox.TabIndex = 0
        '
        'CodeLabel
        '
        Me.CodeLabel.Location = New System.Drawing.Point(14, 9)
        Me.CodeLabel.Name = "Label6"
        Me.CodeLabel.Size = New System.Drawing.Size(170, 32)
        Me.CodeLabel.TabIndex = 2
        Me.CodeLabel.Text = "Numeros de sesion en que se autoriza la emision de CEC"
        '
        'ValuesListBox
        '
        Me.ValuesListBox.FormattingEnabled = True
        Me.ValuesListBox.Location = New System.Drawing.Point(190, 32)
        Me.ValuesListBox.Name = "lstSesiones"
        Me.ValuesListBox.Size = New System.Drawing.Size(135, 95)
        Me.ValuesListBox.TabIndex = 2
        '
        'RemoveButton
        '
        Me.RemoveButton.Location = New System.Drawing.Point(331, 33)
        Me.RemoveButton.Name = "btnEliminarSesion"
        Me.RemoveButton.Size = New System.Drawing.Size(126, 23)
        Me.RemoveButton.TabIndex = 3
        Me.RemoveButton.Text = "Eliminar Asociaciones"
        Me.RemoveButton.UseVisualStyleBackColor = True
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(331, 4)
        Me.AddButton.Name = "btnAgregarSesion"
        Me.AddButton.Size = New System.Drawing.Size(126, 23)
        Me.AddButton.TabIndex = 1
        Me.AddButton.Text = "Agregar Asociaciones"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'EntityScopeControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FilterPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Name = "ComplementoPanel"
        Me.Size = New System.Drawing.Size(512, 203)
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.FilterPanel.ResumeLayout(False)
        Me.FilterPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents EntityCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ScopeLabel As System.Windows.Forms.Label
    Friend WithEvents EntityLabel As System.Windows.Forms.Label
    Friend WithEvents ScopeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents ValuesListBox As System.Windows.Forms.ListBox
End Class
