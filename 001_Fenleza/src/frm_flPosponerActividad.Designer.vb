<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_flPosponerActividad
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FieldsPanel = New System.Windows.Forms.Panel()
        Me.PickDateButton = New System.Windows.Forms.Button()
        Me.ReasonBox = New System.Windows.Forms.TextBox()
        Me.PromptLabel = New System.Windows.Forms.Label()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.FieldsPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FieldsPanel
        '
        Me.FieldsPanel.AutoSize = True
        Me.FieldsPanel.Controls.Add(Me.PickDateButton)
        Me.FieldsPanel.Controls.Add(Me.ReasonBox)
        Me.FieldsPanel.Controls.Add(Me.PromptLabel)
        Me.FieldsPanel.Controls.Add(Me.DateLabel)
        Me.FieldsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FieldsPanel.Location = New System.Drawing.Point(0, 25)
        Me.FieldsPanel.Name = "pnlPosponerActividad"
        Me.FieldsPanel.Size = New System.Drawing.Size(607, 142)
        Me.FieldsPanel.TabIndex = 0
        '
        'PickDateButton
        '
        Me.PickDateButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PickDateButton.Location = New System.Drawing.Point(195, 7)
        Me.PickDateButton.Name = "cmdApertura"
        Me.PickDateButton.Size = New System.Drawing.Size(318, 22)
        Me.PickDateButton.TabIndex = 0
        Me.PickDateButton.UseVisualStyleBackColor = False
        '
        'ReasonBox
        '
        Me.ReasonBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ReasonBox.Location = New System.Drawing.Point(0, 55)
        Me.ReasonBox.MaxLength = 500
        Me.ReasonBox.Multiline = True
        Me.ReasonBox.Name = "txtObservaciones"
        Me.ReasonBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ReasonBox.Size = New System.Drawing.Size(603, 81)
        Me.ReasonBox.TabIndex = 1
        '
        'PromptLabel
        '
        Me.PromptLabel.AutoSize = True
        Me.PromptLabel.Location = New System.Drawing.Point(26, 12)
        Me.PromptLabel.Name = "lblApertura"
        Me.PromptLabel.Size = New System.Drawing.Size(163, 13)
        Me.PromptLabel.TabIndex = 0
        Me.PromptLabel.Text = "Apertura:"
        '
        'DateLabel
        '
        Me.DateLabel.AutoSize = True
        Me.DateLabel.Location = New System.Drawing.Point(9, 39)
        Me.DateLabel.Name = "lblObservaciones"
        Me.DateLabel.Size = New System.Drawing.Size(68, 13)
        Me.DateLabel.TabIndex = 0
        Me.DateLabel.Text = "Observaciones:"
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.FieldsPanel)
        Me.ContentPanel.Controls.Add(Me.ToolStrip)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(10, 10)
        Me.ContentPanel.Name = "pnlOpciones"
        Me.ContentPanel.Size = New System.Drawing.Size(607, 167)
        Me.ContentPanel.TabIndex = 1
        '
        'ToolStrip
        '
        Me.ToolStrip.AccessibleName = ""
        Me.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "tsrOpciones"
        Me.ToolStrip.ShowItemToolTips = False
        Me.ToolStrip.Size = New System.Drawing.Size(607, 25)
        Me.ToolStrip.TabIndex = 5
        '
        'frm_flPosponerActividad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(627, 187)
        Me.Controls.Add(Me.ContentPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_flPosponerActividad"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Posponer actividad"
        Me.FieldsPanel.ResumeLayout(False)
        Me.FieldsPanel.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FieldsPanel As System.Windows.Forms.Panel
    Friend WithEvents ReasonBox As System.Windows.Forms.TextBox
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents PromptLabel As System.Windows.Forms.Label
    Friend WithEvents PickDateButton As System.Windows.Forms.Button
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
End Class
