<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ContactEditor
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.NotesPanel = New System.Windows.Forms.Panel
        Me.NotesBox = New System.Windows.Forms.TextBox
        Me.NotesLabel = New System.Windows.Forms.Label
        Me.Field6Panel = New System.Windows.Forms.Panel
        Me.Field6Box = New System.Windows.Forms.TextBox
        Me.Field6Label = New System.Windows.Forms.Label
        Me.Field5Panel = New System.Windows.Forms.Panel
        Me.Field5Box = New System.Windows.Forms.TextBox
        Me.Field5Label = New System.Windows.Forms.Label
        Me.Field4Panel = New System.Windows.Forms.Panel
        Me.Field4Box = New System.Windows.Forms.TextBox
        Me.Field4Label = New System.Windows.Forms.Label
        Me.Field3Panel = New System.Windows.Forms.Panel
        Me.Field3Box = New System.Windows.Forms.TextBox
        Me.Field3Label = New System.Windows.Forms.Label
        Me.Field2Panel = New System.Windows.Forms.Panel
        Me.Field2Box = New System.Windows.Forms.TextBox
        Me.Field2Label = New System.Windows.Forms.Label
        Me.Field1Panel = New System.Windows.Forms.Panel
        Me.Field1Box = New System.Windows.Forms.TextBox
        Me.Field1Label = New System.Windows.Forms.Label
        Me.HeaderPanel = New System.Windows.Forms.Panel
        Me.DeleteButton = New System.Windows.Forms.Button
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.HelpButton = New System.Windows.Forms.Button
        Me.ContactTypeLabel = New System.Windows.Forms.Label
        Me.ContactTypeBox = New System.Windows.Forms.TextBox
        Me.DescriptionBox = New System.Windows.Forms.TextBox
        Me.ContentPanel = New System.Windows.Forms.Panel
        Me.MainPanel.SuspendLayout()
        Me.NotesPanel.SuspendLayout()
        Me.Field6Panel.SuspendLayout()
        Me.Field5Panel.SuspendLayout()
        Me.Field4Panel.SuspendLayout()
        Me.Field3Panel.SuspendLayout()
        Me.Field2Panel.SuspendLayout()
        Me.Field1Panel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.AutoScroll = True
        Me.MainPanel.Controls.Add(Me.NotesPanel)
        Me.MainPanel.Controls.Add(Me.Field6Panel)
        Me.MainPanel.Controls.Add(Me.Field5Panel)
        Me.MainPanel.Controls.Add(Me.Field4Panel)
        Me.MainPanel.Controls.Add(Me.Field3Panel)
        Me.MainPanel.Controls.Add(Me.Field2Panel)
        Me.MainPanel.Controls.Add(Me.Field1Panel)
        Me.MainPanel.Controls.Add(Me.HeaderPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(613, 442)
        Me.MainPanel.TabIndex = 0
        '
        'NotesPanel
        '
        Me.NotesPanel.AutoSize = True
        Me.NotesPanel.Controls.Add(Me.NotesBox)
        Me.NotesPanel.Controls.Add(Me.NotesLabel)
        Me.NotesPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.NotesPanel.Location = New System.Drawing.Point(0, 217)
        Me.NotesPanel.Name = "NotesPanel"
        Me.NotesPanel.Size = New System.Drawing.Size(613, 82)
        Me.NotesPanel.TabIndex = 7
        '
        'NotesBox
        '
        Me.NotesBox.Location = New System.Drawing.Point(169, 6)
        Me.NotesBox.Multiline = True
        Me.NotesBox.Name = "NotesBox"
        Me.NotesBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NotesBox.Size = New System.Drawing.Size(425, 73)
        Me.NotesBox.TabIndex = 0
        Me.NotesBox.Tag = ""
        '
        'NotesLabel
        '
        Me.NotesLabel.Location = New System.Drawing.Point(3, 9)
        Me.NotesLabel.Name = "NotesLabel"
        Me.NotesLabel.Size = New System.Drawing.Size(160, 15)
        Me.NotesLabel.TabIndex = 113
        Me.NotesLabel.Text = "Observaciones"
        Me.NotesLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Field6Panel
        '
        Me.Field6Panel.Controls.Add(Me.Field6Box)
        Me.Field6Panel.Controls.Add(Me.Field6Label)
        Me.Field6Panel.Dock = System.Windows.Forms.DockStyle.Top
        Me.Field6Panel.Location = New System.Drawing.Point(0, 190)
        Me.Field6Panel.Name = "Field6Panel"
        Me.Field6Panel.Size = New System.Drawing.Size(613, 27)
        Me.Field6Panel.TabIndex = 6
        '
        'Field6Box
        '
        Me.Field6Box.Location = New System.Drawing.Point(169, 6)
        Me.Field6Box.Name = "Field6Box"
        Me.Field6Box.Size = New System.Drawing.Size(425, 20)
        Me.Field6Box.TabIndex = 0
        Me.Field6Box.Tag = ""
        '
        'Field6Label
        '
        Me.Field6Label.Location = New System.Drawing.Point(3, 9)
        Me.Field6Label.Name = "Field6Label"
        Me.Field6Label.Size = New System.Drawing.Size(160, 15)
        Me.Field6Label.TabIndex = 113
        Me.Field6Label.Text = "Provincia"
        Me.Field6Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Field5Panel
        '
        Me.Field5Panel.Controls.Add(Me.Field5Box)
        Me.Field5Panel.Controls.Add(Me.Field5Label)
        Me.Field5Panel.Dock = System.Windows.Forms.DockStyle.Top
        Me.Field5Panel.Location = New System.Drawing.Point(0, 163)
        Me.Field5Panel.Name = "Field5Panel"
        Me.Field5Panel.Size = New System.Drawing.Size(613, 27)
        Me.Field5Panel.TabIndex = 5
        '
        'Field5Box
        '
        Me.Field5Box.Location = New System.Drawing.Point(169, 6)
        Me.Field5Box.Name = "Field5Box"
        Me.Field5Box.Size = New System.Drawing.Size(425, 20)
        Me.Field5Box.TabIndex = 0
        Me.Field5Box.Tag = ""
        '
        'Field5Label
        '
        Me.Field5Label.Location = New System.Drawing.Point(3, 9)
        Me.Field5Label.Name = "Field5Label"
        Me.Field5Label.Size = New System.Drawing.Size(160, 15)
        Me.Field5Label.TabIndex = 113
        Me.Field5Label.Text = "Localidad"
        Me.Field5Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Field4Panel
        '
        Me.Field4Panel.Controls.Add(Me.Field4Box)
        Me.Field4Panel.Controls.Add(Me.Field4Label)
        Me.Field4Panel.Dock = System.Windows.Forms.DockStyle.Top
        Me.Field4Panel.Location = New System.Drawing.Point(0, 136)
        Me.Field4Panel.Name = "Field4Panel"
        Me.Field4Panel.Size = New System.Drawing.Size(613, 27)
        Me.Field4Panel.TabIndex = 4
        '
        'Field4Box
        '
        Me.Field4Box.Location = New System.Drawing.Point(169, 6)
        Me.Field4Box.Name = "Field4Box"
        Me.Field4Box.Size = New System.Drawing.Size(425, 20)
        Me.Field4Box.TabIndex = 0
        Me.Field4Box.Tag = ""
        '
        'Field4Label
        '
        Me.Field4Label.Location = New System.Drawing.Point(3, 9)
        Me.Field4Label.Name = "Field4Label"
        Me.Field4Label.Size = New System.Drawing.Size(160, 15)
        Me.Field4Label.TabIndex = 113
        Me.Field4Label.Text = "Pais"
        Me.Field4Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Field3Panel
        '
        Me.Field3Panel.Controls.Add(Me.Field3Box)
        Me.Field3Panel.Controls.Add(Me.Field3Label)
        Me.Field3Panel.Dock = System.Windows.Forms.DockStyle.Top
        Me.Field3Panel.Location = New System.Drawing.Point(0, 109)
        Me.Field3Panel.Name = "Field3Panel"
        Me.Field3Panel.Size = New System.Drawing.Size(613, 27)
        Me.Field3Panel.TabIndex = 3
        '
        'Field3Box
        '
        Me.Field3Box.Location = New System.Drawing.Point(169, 6)
        Me.Field3Box.Name = "Field3Box"
        Me.Field3Box.Size = New System.Drawing.Size(425, 20)
        Me.Field3Box.TabIndex = 0
        Me.Field3Box.Tag = ""
        '
        'Field3Label
        '
        Me.Field3Label.Location = New System.Drawing.Point(3, 9)
        Me.Field3Label.Name = "Field3Label"
        Me.Field3Label.Size = New System.Drawing.Size(160, 15)
        Me.Field3Label.TabIndex = 113
        Me.Field3Label.Text = "Código Postal"
        Me.Field3Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Field2Panel
        '
        Me.Field2Panel.Controls.Add(Me.Field2Box)
        Me.Field2Panel.Controls.Add(Me.Field2Label)
        Me.Field2Panel.Dock = System.Windows.Forms.DockStyle.Top
        Me.Field2Panel.Location = New System.Drawing.Point(0, 82)
        Me.Field2Panel.Name = "Field2Panel"
        Me.Field2Panel.Size = New System.Drawing.Size(613, 27)
        Me.Field2Panel.TabIndex = 2
        '
        'Field2Box
        '
        Me.Field2Box.Location = New System.Drawing.Point(169, 6)
        Me.Field2Box.Name = "Field2Box"
        Me.Field2Box.Size = New System.Drawing.Size(425, 20)
        Me.Field2Box.TabIndex = 0
        Me.Field2Box.Tag = ""
        '
        'Field2Label
        '
        Me.Field2Label.Location = New System.Drawing.Point(3, 9)
        Me.Field2Label.Name = "Field2Label"
        Me.Field2Label.Size = New System.Drawing.Size(160, 15)
        Me.Field2Label.TabIndex = 113
        Me.Field2Label.Text = "Calle"
        Me.Field2Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Field1Panel
        '
        Me.Field1Panel.Controls.Add(Me.Field1Box)
        Me.Field1Panel.Controls.Add(Me.Field1Label)
        Me.Field1Panel.Dock = System.Windows.Forms.DockStyle.Top
        Me.Field1Panel.Location = New System.Drawing.Point(0, 55)
        Me.Field1Panel.Name = "Field1Panel"
        Me.Field1Panel.Size = New System.Drawing.Size(613, 27)
        Me.Field1Panel.TabIndex = 1
        '
        'Field1Box
        '
        Me.Field1Box.Location = New System.Drawing.Point(169, 6)
        Me.Field1Box.Name = "Field1Box"
        Me.Field1Box.Size = New System.Drawing.Size(425, 20)
        Me.Field1Box.TabIndex = 0
        Me.Field1Box.Tag = ""
        '
        'Field1Label
        '
        Me.Field1Label.Location = New System.Drawing.Point(3, 9)
        Me.Field1Label.Name = "Field1Label"
        Me.Field1Label.Size = New System.Drawing.Size(160, 15)
        Me.Field1Label.TabIndex = 113
        Me.Field1Label.Text = "Email"
        Me.Field1Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.DeleteButton)
        Me.HeaderPanel.Controls.Add(Me.TitleLabel)
        Me.HeaderPanel.Controls.Add(Me.HelpButton)
        Me.HeaderPanel.Controls.Add(Me.ContactTypeLabel)
        Me.HeaderPanel.Controls.Add(Me.ContactTypeBox)
        Me.HeaderPanel.Controls.Add(Me.DescriptionBox)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(613, 55)
        Me.HeaderPanel.TabIndex = 0
        '
        'DeleteButton
        '
        Me.DeleteButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.DeleteButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DeleteButton.Location = New System.Drawing.Point(481, 6)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(113, 23)
        Me.DeleteButton.TabIndex = 1
        Me.DeleteButton.TabStop = False
        Me.DeleteButton.Text = "Eliminar registro"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(3, 11)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(160, 15)
        Me.TitleLabel.TabIndex = 120
        Me.TitleLabel.Text = "Dirección"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HelpButton
        '
        Me.HelpButton.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.HelpButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HelpButton.Font = New System.Drawing.Font("Lucida Sans Unicode", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton.Location = New System.Drawing.Point(454, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(21, 20)
        Me.HelpButton.TabIndex = 122
        Me.HelpButton.TabStop = False
        Me.HelpButton.Text = "+"
        Me.HelpButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpButton.UseVisualStyleBackColor = False
        Me.HelpButton.Visible = False
        '
        'ContactTypeLabel
        '
        Me.ContactTypeLabel.Location = New System.Drawing.Point(3, 37)
        Me.ContactTypeLabel.Name = "ContactTypeLabel"
        Me.ContactTypeLabel.Size = New System.Drawing.Size(160, 15)
        Me.ContactTypeLabel.TabIndex = 113
        Me.ContactTypeLabel.Text = "OP."
        Me.ContactTypeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ContactTypeBox
        '
        Me.ContactTypeBox.Location = New System.Drawing.Point(169, 8)
        Me.ContactTypeBox.Name = "ContactTypeBox"
        Me.ContactTypeBox.Size = New System.Drawing.Size(279, 20)
        Me.ContactTypeBox.TabIndex = 0
        Me.ContactTypeBox.Tag = ""
        '
        'DescriptionBox
        '
        Me.DescriptionBox.Location = New System.Drawing.Point(169, 34)
        Me.DescriptionBox.Name = "DescriptionBox"
        Me.DescriptionBox.Size = New System.Drawing.Size(425, 20)
        Me.DescriptionBox.TabIndex = 1
        Me.DescriptionBox.Tag = "Teléfono"
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.MainPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Size = New System.Drawing.Size(613, 442)
        Me.ContentPanel.TabIndex = 1
        '
        'ContactEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.ContentPanel)
        Me.DoubleBuffered = True
        Me.Name = "ctrTiposContacto"
        Me.Size = New System.Drawing.Size(613, 442)
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.NotesPanel.ResumeLayout(False)
        Me.NotesPanel.PerformLayout()
        Me.Field6Panel.ResumeLayout(False)
        Me.Field6Panel.PerformLayout()
        Me.Field5Panel.ResumeLayout(False)
        Me.Field5Panel.PerformLayout()
        Me.Field4Panel.ResumeLayout(False)
        Me.Field4Panel.PerformLayout()
        Me.Field3Panel.ResumeLayout(False)
        Me.Field3Panel.PerformLayout()
        Me.Field2Panel.ResumeLayout(False)
        Me.Field2Panel.PerformLayout()
        Me.Field1Panel.ResumeLayout(False)
        Me.Field1Panel.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents NotesPanel As System.Windows.Forms.Panel
    Friend WithEvents NotesBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
    Friend WithEvents Field6Panel As System.Windows.Forms.Panel
    Friend WithEvents Field6Box As System.Windows.Forms.TextBox
    Friend WithEvents Field6Label As System.Windows.Forms.Label
    Friend WithEvents Field5Panel As System.Windows.Forms.Panel
    Friend WithEvents Field5Box As System.Windows.Forms.TextBox
    Friend WithEvents Field5Label As System.Windows.Forms.Label
    Friend WithEvents Field4Panel As System.Windows.Forms.Panel
    Friend WithEvents Field4Box As System.Windows.Forms.TextBox
    Friend WithEvents Field4Label As System.Windows.Forms.Label
    Friend WithEvents Field3Panel As System.Windows.Forms.Panel
    Friend WithEvents Field3Box As System.Windows.Forms.TextBox
    Friend WithEvents Field3Label As System.Windows.Forms.Label
    Friend WithEvents Field2Panel As System.Windows.Forms.Panel
    Friend WithEvents Field2Box As System.Windows.Forms.TextBox
    Friend WithEvents Field2Label As System.Windows.Forms.Label
    Friend WithEvents Field1Panel As System.Windows.Forms.Panel
    Friend WithEvents Field1Box As System.Windows.Forms.TextBox
    Friend WithEvents Field1Label As System.Windows.Forms.Label
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents ContactTypeLabel As System.Windows.Forms.Label
    Friend WithEvents ContactTypeBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionBox As System.Windows.Forms.TextBox
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents DeleteButton As System.Windows.Forms.Button

End Class
