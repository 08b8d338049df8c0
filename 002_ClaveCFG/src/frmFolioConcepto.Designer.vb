<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFolioConcepto
    Inherits frmDatos

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GetContainerPanel = New System.Windows.Forms.Panel()
        Me.GetScrollPanel = New System.Windows.Forms.Panel()
        Me.GetSubPanel = New System.Windows.Forms.Panel()
        Me.GetNameTextBox = New System.Windows.Forms.TextBox()
        Me.GetNameLabel = New System.Windows.Forms.Label()
        Me.GetValueTextBox = New System.Windows.Forms.TextBox()
        Me.GetValueLabel = New System.Windows.Forms.Label()
        Me.GetOptionsPanel = New System.Windows.Forms.Panel()
        Me.GetSubPanelLabel = New System.Windows.Forms.Label()
        Me.GetSubPanelRadio = New System.Windows.Forms.RadioButton()
        Me.GetFixedRadio = New System.Windows.Forms.RadioButton()
        Me.GetDefaultRadio = New System.Windows.Forms.RadioButton()
        Me.GetAlternateRadio = New System.Windows.Forms.RadioButton()
        Me.GetTypeLabel = New System.Windows.Forms.Label()
        Me.GetGeneralPanel = New System.Windows.Forms.Panel()
        Me.GetCodeLabel = New System.Windows.Forms.Label()
        Me.GetOptionsGroupPanel = New System.Windows.Forms.Panel()
        Me.GetOptionOneRadio = New System.Windows.Forms.RadioButton()
        Me.GetOptionTwoRadio = New System.Windows.Forms.RadioButton()
        Me.GetOptionThreeRadio = New System.Windows.Forms.RadioButton()
        Me.GetCodeTextBox = New System.Windows.Forms.TextBox()
        Me.GetDescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.GetDescriptionLabel = New System.Windows.Forms.Label()
        Me.GetToolStrip = New System.Windows.Forms.ToolStrip()
        Me.GetContainerPanel.SuspendLayout()
        Me.GetScrollPanel.SuspendLayout()
        Me.GetSubPanel.SuspendLayout()
        Me.GetOptionsPanel.SuspendLayout()
        Me.GetGeneralPanel.SuspendLayout()
        Me.GetOptionsGroupPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'GetContainerPanel
        '
        Me.GetContainerPanel.BackColor = System.Drawing.SystemColors.Control
        Me.GetContainerPanel.Controls.Add(Me.GetScrollPanel)
        Me.GetContainerPanel.Location = New System.Drawing.Point(9, 33)
        Me.GetContainerPanel.Name = StringResolver.Decode(-2072616424)
        Me.GetContainerPanel.Size = New System.Drawing.Size(548, 369)
        Me.GetContainerPanel.TabIndex = 3
        '
        'GetScrollPanel
        '
        Me.GetScrollPanel.AutoScroll = True
        Me.GetScrollPanel.BackColor = System.Drawing.SystemColors.Window
        Me.GetScrollPanel.Controls.Add(Me.GetSubPanel)
        Me.GetScrollPanel.Controls.Add(Me.GetOptionsPanel)
        Me.GetScrollPanel.Controls.Add(Me.GetGeneralPanel)
        Me.GetScrollPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetScrollPanel.Location = New System.Drawing.Point(0, 0)
        Me.GetScrollPanel.Name = "GetScrollPanel"
        Me.GetScrollPanel.Size = New System.Drawing.Size(548, 369)
        Me.GetScrollPanel.TabIndex = 0
        '
        'GetSubPanel
        '
        Me.GetSubPanel.AutoSize = True
        Me.GetSubPanel.Controls.Add(Me.GetNameTextBox)
        Me.GetSubPanel.Controls.Add(Me.GetNameLabel)
        Me.GetSubPanel.Controls.Add(Me.GetValueTextBox)
        Me.GetSubPanel.Controls.Add(Me.GetValueLabel)
        Me.GetSubPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.GetSubPanel.Location = New System.Drawing.Point(0, 242)
        Me.GetSubPanel.Name = "GetSubPanel"
        Me.GetSubPanel.Size = New System.Drawing.Size(548, 53)
        Me.GetSubPanel.TabIndex = 3
        Me.GetSubPanel.Visible = False
        '
        'GetNameTextBox
        '
        Me.GetNameTextBox.Location = New System.Drawing.Point(169, 30)
        Me.GetNameTextBox.Name = "GetNameTextBox"
        Me.GetNameTextBox.Size = New System.Drawing.Size(317, 20)
        Me.GetNameTextBox.TabIndex = 1
        Me.GetNameTextBox.Tag = ""
        '
        'GetNameLabel
        '
        Me.GetNameLabel.Location = New System.Drawing.Point(3, 33)
        Me.GetNameLabel.Name = "GetNameLabel"
        Me.GetNameLabel.Size = New System.Drawing.Size(160, 15)
        Me.GetNameLabel.TabIndex = 0
        Me.GetNameLabel.Text = "Ubicar objeto por sección"
        Me.GetNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GetValueTextBox
        '
        Me.GetValueTextBox.Location = New System.Drawing.Point(169, 4)
        Me.GetValueTextBox.Name = "GetValueTextBox"
        Me.GetValueTextBox.Size = New System.Drawing.Size(183, 20)
        Me.GetValueTextBox.TabIndex = 0
        Me.GetValueTextBox.Tag = ""
        '
        'GetValueLabel
        '
        Me.GetValueLabel.Location = New System.Drawing.Point(3, 7)
        Me.GetValueLabel.Name = "GetValueLabel"
        Me.GetValueLabel.Size = New System.Drawing.Size(160, 15)
        Me.GetValueLabel.TabIndex = 0
        Me.GetValueLabel.Text = ""
        Me.GetValueLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GetOptionsPanel
        '
        Me.GetOptionsPanel.AutoSize = True
        Me.GetOptionsPanel.Controls.Add(Me.GetSubPanelLabel)
        Me.GetOptionsPanel.Controls.Add(Me.GetSubPanelRadio)
        Me.GetOptionsPanel.Controls.Add(Me.GetFixedRadio)
        Me.GetOptionsPanel.Controls.Add(Me.GetDefaultRadio)
        Me.GetOptionsPanel.Controls.Add(Me.GetAlternateRadio)
        Me.GetOptionsPanel.Controls.Add(Me.GetTypeLabel)
        Me.GetOptionsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.GetOptionsPanel.Location = New System.Drawing.Point(0, 122)
        Me.GetOptionsPanel.Name = "GetOptionsPanel"
        Me.GetOptionsPanel.Size = New System.Drawing.Size(548, 120)
        Me.GetOptionsPanel.TabIndex = 2
        Me.GetOptionsPanel.Tag = ""
        '
        'GetSubPanelLabel
        '
        Me.GetSubPanelLabel.Location = New System.Drawing.Point(166, 93)
        Me.GetSubPanelLabel.Name = "GetSubPanelLabel"
        Me.GetSubPanelLabel.Size = New System.Drawing.Size(372, 27)
        Me.GetSubPanelLabel.TabIndex = 4
        Me.GetSubPanelLabel.Text = "Para cambiar esta opción es necesario que todas las notas sean canceladas."
        '
        'GetSubPanelRadio
        '
        Me.GetSubPanelRadio.AutoSize = True
        Me.GetSubPanelRadio.Location = New System.Drawing.Point(169, 73)
        Me.GetSubPanelRadio.Name = "GetSubPanelRadio"
        Me.GetSubPanelRadio.Size = New System.Drawing.Size(157, 17)
        Me.GetSubPanelRadio.TabIndex = 3
        Me.GetSubPanelRadio.TabStop = True
        Me.GetSubPanelRadio.Text = "Los permite en una función"
        Me.GetSubPanelRadio.UseVisualStyleBackColor = True
        '
        'GetFixedRadio
        '
        Me.GetFixedRadio.AutoSize = True
        Me.GetFixedRadio.Location = New System.Drawing.Point(169, 50)
        Me.GetFixedRadio.Name = "GetFixedRadio"
        Me.GetFixedRadio.Size = New System.Drawing.Size(79, 17)
        Me.GetFixedRadio.TabIndex = 2
        Me.GetFixedRadio.TabStop = True
        Me.GetFixedRadio.Text = "No permite"
        Me.GetFixedRadio.UseVisualStyleBackColor = True
        '
        'GetDefaultRadio
        '
        Me.GetDefaultRadio.AutoSize = True
        Me.GetDefaultRadio.Location = New System.Drawing.Point(169, 27)
        Me.GetDefaultRadio.Name = "GetDefaultRadio"
        Me.GetDefaultRadio.Size = New System.Drawing.Size(84, 17)
        Me.GetDefaultRadio.TabIndex = 1
        Me.GetDefaultRadio.TabStop = True
        Me.GetDefaultRadio.Text = "Los permite"
        Me.GetDefaultRadio.UseVisualStyleBackColor = True
        '
        'GetAlternateRadio
        '
        Me.GetAlternateRadio.AutoSize = True
        Me.GetAlternateRadio.Location = New System.Drawing.Point(169, 4)
        Me.GetAlternateRadio.Name = "GetAlternateRadio"
        Me.GetAlternateRadio.Size = New System.Drawing.Size(74, 17)
        Me.GetAlternateRadio.TabIndex = 0
        Me.GetAlternateRadio.TabStop = True
        Me.GetAlternateRadio.Text = "No permite"
        Me.GetAlternateRadio.UseVisualStyleBackColor = True
        '
        'GetTypeLabel
        '
        Me.GetTypeLabel.Location = New System.Drawing.Point(3, 6)
        Me.GetTypeLabel.Name = "GetTypeLabel"
        Me.GetTypeLabel.Size = New System.Drawing.Size(160, 15)
        Me.GetTypeLabel.TabIndex = 0
        Me.GetTypeLabel.Text = "Que el concepto se repita"
        Me.GetTypeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GetGeneralPanel
        '
        Me.GetGeneralPanel.AutoSize = True
        Me.GetGeneralPanel.Controls.Add(Me.GetCodeLabel)
        Me.GetGeneralPanel.Controls.Add(Me.GetOptionsGroupPanel)
        Me.GetGeneralPanel.Controls.Add(Me.GetCodeTextBox)
        Me.GetGeneralPanel.Controls.Add(Me.GetDescriptionTextBox)
        Me.GetGeneralPanel.Controls.Add(Me.GetDescriptionLabel)
        Me.GetGeneralPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.GetGeneralPanel.Location = New System.Drawing.Point(0, 0)
        Me.GetGeneralPanel.Name = "GetGeneralPanel"
        Me.GetGeneralPanel.Size = New System.Drawing.Size(548, 122)
        Me.GetGeneralPanel.TabIndex = 0
        '
        'GetCodeLabel
        '
        Me.GetCodeLabel.Location = New System.Drawing.Point(3, 8)
        Me.GetCodeLabel.Name = "GetCodeLabel"
        Me.GetCodeLabel.Size = New System.Drawing.Size(160, 15)
        Me.GetCodeLabel.TabIndex = 0
        Me.GetCodeLabel.Text = "Nombre dado a folio"
        Me.GetCodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GetOptionsGroupPanel
        '
        Me.GetOptionsGroupPanel.Controls.Add(Me.GetOptionOneRadio)
        Me.GetOptionsGroupPanel.Controls.Add(Me.GetOptionTwoRadio)
        Me.GetOptionsGroupPanel.Controls.Add(Me.GetOptionThreeRadio)
        Me.GetOptionsGroupPanel.Location = New System.Drawing.Point(169, 57)
        Me.GetOptionsGroupPanel.Name = "GetOptionsGroupPanel"
        Me.GetOptionsGroupPanel.Size = New System.Drawing.Size(200, 62)
        Me.GetOptionsGroupPanel.TabIndex = 2
        Me.GetOptionsGroupPanel.Tag = ""
        '
        'GetOptionOneRadio
        '
        Me.GetOptionOneRadio.AutoSize = True
        Me.GetOptionOneRadio.Location = New System.Drawing.Point(0, 46)
        Me.GetOptionOneRadio.Name = "GetOptionOneRadio"
        Me.GetOptionOneRadio.Size = New System.Drawing.Size(163, 17)
        Me.GetOptionOneRadio.TabIndex = 2
        Me.GetOptionOneRadio.TabStop = True
        Me.GetOptionOneRadio.Text = "Integra conceptos de monton"
        Me.GetOptionOneRadio.UseVisualStyleBackColor = True
        '
        'GetOptionTwoRadio
        '
        Me.GetOptionTwoRadio.AutoSize = True
        Me.GetOptionTwoRadio.Location = New System.Drawing.Point(0, 23)
        Me.GetOptionTwoRadio.Name = "GetOptionTwoRadio"
        Me.GetOptionTwoRadio.Size = New System.Drawing.Size(146, 17)
        Me.GetOptionTwoRadio.TabIndex = 1
        Me.GetOptionTwoRadio.TabStop = True
        Me.GetOptionTwoRadio.Text = "Integra conceptos base"
        Me.GetOptionTwoRadio.UseVisualStyleBackColor = True
        '
        'GetOptionThreeRadio
        '
        Me.GetOptionThreeRadio.AutoSize = True
        Me.GetOptionThreeRadio.Location = New System.Drawing.Point(0, 0)
        Me.GetOptionThreeRadio.Name = "GetOptionThreeRadio"
        Me.GetOptionThreeRadio.Size = New System.Drawing.Size(88, 17)
        Me.GetOptionThreeRadio.TabIndex = 0
        Me.GetOptionThreeRadio.TabStop = True
        Me.GetOptionThreeRadio.Text = "Integra valores"
        Me.GetOptionThreeRadio.UseVisualStyleBackColor = True
        '
        'GetCodeTextBox
        '
        Me.GetCodeTextBox.Location = New System.Drawing.Point(169, 5)
        Me.GetCodeTextBox.Name = "GetCodeTextBox"
        Me.GetCodeTextBox.Size = New System.Drawing.Size(84, 20)
        Me.GetCodeTextBox.TabIndex = 0
        Me.GetCodeTextBox.Tag = ""
        '
        'GetDescriptionTextBox
        '
        Me.GetDescriptionTextBox.Location = New System.Drawing.Point(169, 31)
        Me.GetDescriptionTextBox.Name = "GetDescriptionTextBox"
        Me.GetDescriptionTextBox.Size = New System.Drawing.Size(317, 20)
        Me.GetDescriptionTextBox.TabIndex = 1
        Me.GetDescriptionTextBox.Tag = ""
        '
        'GetDescriptionLabel
        '
        Me.GetDescriptionLabel.Location = New System.Drawing.Point(3, 34)
        Me.GetDescriptionLabel.Name = "GetDescriptionLabel"
        Me.GetDescriptionLabel.Size = New System.Drawing.Size(160, 15)
        Me.GetDescriptionLabel.TabIndex = 0
        Me.GetDescriptionLabel.Text = "Descripción"
        Me.GetDescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GetToolStrip
        '
        Me.GetToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.GetToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.GetToolStrip.Location = New System.Drawing.Point(0, 27)
        Me.GetToolStrip.Name = "GetToolStrip"
        Me.GetToolStrip.ShowItemToolTips = False
        Me.GetToolStrip.Size = New System.Drawing.Size(644, 25)
        Me.GetToolStrip.TabIndex = 4
        '
        'frmFolioConcepto
        '
        Me.ClientSize = New System.Drawing.Size(644, 383)
        Me.Controls.Add(Me.GetContainerPanel)
        Me.Controls.Add(Me.GetToolStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmFolioConcepto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Controls.SetChildIndex(Me.GetToolStrip, 0)
        Me.Controls.SetChildIndex(Me.GetContainerPanel, 0)
        Me.GetContainerPanel.ResumeLayout(False)
        Me.GetScrollPanel.ResumeLayout(False)
        Me.GetScrollPanel.PerformLayout()
        Me.GetSubPanel.ResumeLayout(False)
        Me.GetSubPanel.PerformLayout()
        Me.GetOptionsPanel.ResumeLayout(False)
        Me.GetOptionsPanel.PerformLayout()
        Me.GetGeneralPanel.ResumeLayout(False)
        Me.GetGeneralPanel.PerformLayout()
        Me.GetOptionsGroupPanel.ResumeLayout(False)
        Me.GetOptionsGroupPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GetContainerPanel As System.Windows.Forms.Panel
    Friend WithEvents GetScrollPanel As System.Windows.Forms.Panel
    Friend WithEvents GetCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GetCodeLabel As System.Windows.Forms.Label
    Friend WithEvents GetDescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents GetToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents GetOptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents GetDefaultRadio As System.Windows.Forms.RadioButton
    Friend WithEvents GetAlternateRadio As System.Windows.Forms.RadioButton
    Friend WithEvents GetTypeLabel As System.Windows.Forms.Label
    Friend WithEvents GetFixedRadio As System.Windows.Forms.RadioButton
    Friend WithEvents GetSubPanelRadio As System.Windows.Forms.RadioButton
    Friend WithEvents GetSubPanelLabel As System.Windows.Forms.Label
    Friend WithEvents GetGeneralPanel As System.Windows.Forms.Panel
    Friend WithEvents GetOptionsGroupPanel As System.Windows.Forms.Panel
    Friend WithEvents GetOptionOneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents GetOptionTwoRadio As System.Windows.Forms.RadioButton
    Friend WithEvents GetOptionThreeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents GetSubPanel As System.Windows.Forms.Panel
    Friend WithEvents GetNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GetNameLabel As System.Windows.Forms.Label
    Friend WithEvents GetValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GetValueLabel As System.Windows.Forms.Label
    Friend WithEvents GetDescriptionTextBox As System.Windows.Forms.TextBox
End Class
