<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_crContacto
    Inherits Fenleza.frmDatos

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.ContentPanel = New System.Windows.Forms.Panel
        Me.GroupPanelA = New System.Windows.Forms.Panel
        Me.FieldTextBox3 = New System.Windows.Forms.TextBox
        Me.FieldTextBox2 = New System.Windows.Forms.TextBox
        Me.FieldLabel1 = New System.Windows.Forms.Label
        Me.FieldTextBox1 = New System.Windows.Forms.TextBox
        Me.FieldLabel2 = New System.Windows.Forms.Label
        Me.NotesLabel = New System.Windows.Forms.Label
        Me.FieldLabel3 = New System.Windows.Forms.Label
        Me.NotesTextBox = New System.Windows.Forms.TextBox
        Me.GroupPanelB = New System.Windows.Forms.Panel
        Me.FieldTextBox6 = New System.Windows.Forms.TextBox
        Me.FieldTextBox5 = New System.Windows.Forms.TextBox
        Me.FieldTextBox4 = New System.Windows.Forms.TextBox
        Me.FieldLabel4 = New System.Windows.Forms.Label
        Me.FieldLabel6 = New System.Windows.Forms.Label
        Me.FieldLabel5 = New System.Windows.Forms.Label
        Me.GroupPanelC = New System.Windows.Forms.Panel
        Me.RadioButtonPanel = New System.Windows.Forms.Panel
        Me.FirstRadioButton = New System.Windows.Forms.RadioButton
        Me.SecondRadioButton = New System.Windows.Forms.RadioButton
        Me.FieldTextBox7 = New System.Windows.Forms.TextBox
        Me.FieldLabel8 = New System.Windows.Forms.Label
        Me.FieldLabel7 = New System.Windows.Forms.Label
        Me.GroupPanelD = New System.Windows.Forms.Panel
        Me.TitleTextBox = New System.Windows.Forms.TextBox
        Me.FieldLabel9 = New System.Windows.Forms.Label
        Me.HeaderPanel = New System.Windows.Forms.Panel
        Me.OwnerNameLabel = New System.Windows.Forms.Label
        Me.CaptionLabel = New System.Windows.Forms.Label
        Me.ToolBar = New System.Windows.Forms.ToolStrip
        Me.MainPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.GroupPanelA.SuspendLayout()
        Me.GroupPanelB.SuspendLayout()
        Me.GroupPanelC.SuspendLayout()
        Me.RadioButtonPanel.SuspendLayout()
        Me.GroupPanelD.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainPanel.Controls.Add(Me.ContentPanel)
        Me.MainPanel.Controls.Add(Me.HeaderPanel)
        Me.MainPanel.Location = New System.Drawing.Point(52, 64)
        Me.MainPanel.Name = StringDecoder.GetString(-943684543)
        Me.MainPanel.Size = New System.Drawing.Size(713, 376)
        Me.MainPanel.TabIndex = 8
        '
        'ContentPanel
        '
        Me.ContentPanel.AutoScroll = True
        Me.ContentPanel.BackColor = System.Drawing.SystemColors.Window
        Me.ContentPanel.Controls.Add(Me.GroupPanelA)
        Me.ContentPanel.Controls.Add(Me.GroupPanelB)
        Me.ContentPanel.Controls.Add(Me.GroupPanelC)
        Me.ContentPanel.Controls.Add(Me.GroupPanelD)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 25)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Size = New System.Drawing.Size(711, 349)
        Me.ContentPanel.TabIndex = 3
        '
        'GroupPanelA
        '
        Me.GroupPanelA.AutoSize = True
        Me.GroupPanelA.Controls.Add(Me.FieldTextBox3)
        Me.GroupPanelA.Controls.Add(Me.FieldTextBox2)
        Me.GroupPanelA.Controls.Add(Me.FieldLabel1)
        Me.GroupPanelA.Controls.Add(Me.FieldTextBox1)
        Me.GroupPanelA.Controls.Add(Me.FieldLabel2)
        Me.GroupPanelA.Controls.Add(Me.NotesLabel)
        Me.GroupPanelA.Controls.Add(Me.FieldLabel3)
        Me.GroupPanelA.Controls.Add(Me.NotesTextBox)
        Me.GroupPanelA.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupPanelA.Location = New System.Drawing.Point(0, 186)
        Me.GroupPanelA.Name = "GroupPanelA"
        Me.GroupPanelA.Size = New System.Drawing.Size(711, 157)
        Me.GroupPanelA.TabIndex = 3
        '
        'FieldTextBox3
        '
        Me.FieldTextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FieldTextBox3.Location = New System.Drawing.Point(169, 3)
        Me.FieldTextBox3.Name = "FieldTextBox3"
        Me.FieldTextBox3.Size = New System.Drawing.Size(184, 20)
        Me.FieldTextBox3.TabIndex = 0
        Me.FieldTextBox3.Tag = "Campo1"
        '
        'FieldTextBox2
        '
        Me.FieldTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FieldTextBox2.Location = New System.Drawing.Point(169, 29)
        Me.FieldTextBox2.Name = "FieldTextBox2"
        Me.FieldTextBox2.Size = New System.Drawing.Size(184, 20)
        Me.FieldTextBox2.TabIndex = 1
        Me.FieldTextBox2.Tag = "Campo2"
        '
        'FieldLabel1
        '
        Me.FieldLabel1.Location = New System.Drawing.Point(0, 57)
        Me.FieldLabel1.Name = "FieldLabel1"
        Me.FieldLabel1.Size = New System.Drawing.Size(160, 15)
        Me.FieldLabel1.TabIndex = 119
        Me.FieldLabel1.Text = "Campo 3"
        Me.FieldLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldTextBox1
        '
        Me.FieldTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FieldTextBox1.Location = New System.Drawing.Point(169, 55)
        Me.FieldTextBox1.Name = "FieldTextBox1"
        Me.FieldTextBox1.Size = New System.Drawing.Size(184, 20)
        Me.FieldTextBox1.TabIndex = 2
        Me.FieldTextBox1.Tag = "Campo3"
        '
        'FieldLabel2
        '
        Me.FieldLabel2.Location = New System.Drawing.Point(0, 31)
        Me.FieldLabel2.Name = "FieldLabel2"
        Me.FieldLabel2.Size = New System.Drawing.Size(160, 15)
        Me.FieldLabel2.TabIndex = 119
        Me.FieldLabel2.Text = "Campo 2"
        Me.FieldLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NotesLabel
        '
        Me.NotesLabel.Location = New System.Drawing.Point(3, 84)
        Me.NotesLabel.Name = "NotesLabel"
        Me.NotesLabel.Size = New System.Drawing.Size(160, 15)
        Me.NotesLabel.TabIndex = 115
        Me.NotesLabel.Text = "Notas"
        Me.NotesLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldLabel3
        '
        Me.FieldLabel3.Location = New System.Drawing.Point(0, 5)
        Me.FieldLabel3.Name = "FieldLabel3"
        Me.FieldLabel3.Size = New System.Drawing.Size(160, 15)
        Me.FieldLabel3.TabIndex = 119
        Me.FieldLabel3.Text = "Campo 1"
        Me.FieldLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Location = New System.Drawing.Point(169, 81)
        Me.NotesTextBox.Multiline = True
        Me.NotesTextBox.Name = "NotesTextBox"
        Me.NotesTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NotesTextBox.Size = New System.Drawing.Size(442, 73)
        Me.NotesTextBox.TabIndex = 3
        Me.NotesTextBox.Tag = "Notas"
        '
        'GroupPanelB
        '
        Me.GroupPanelB.AutoSize = True
        Me.GroupPanelB.Controls.Add(Me.FieldTextBox6)
        Me.GroupPanelB.Controls.Add(Me.FieldTextBox5)
        Me.GroupPanelB.Controls.Add(Me.FieldTextBox4)
        Me.GroupPanelB.Controls.Add(Me.FieldLabel4)
        Me.GroupPanelB.Controls.Add(Me.FieldLabel6)
        Me.GroupPanelB.Controls.Add(Me.FieldLabel5)
        Me.GroupPanelB.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupPanelB.Location = New System.Drawing.Point(0, 108)
        Me.GroupPanelB.Name = "GroupPanelB"
        Me.GroupPanelB.Size = New System.Drawing.Size(711, 78)
        Me.GroupPanelB.TabIndex = 2
        '
        'FieldTextBox6
        '
        Me.FieldTextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FieldTextBox6.Location = New System.Drawing.Point(169, 3)
        Me.FieldTextBox6.Name = "FieldTextBox6"
        Me.FieldTextBox6.Size = New System.Drawing.Size(401, 20)
        Me.FieldTextBox6.TabIndex = 0
        Me.FieldTextBox6.Tag = "Puesto"
        '
        'FieldTextBox5
        '
        Me.FieldTextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FieldTextBox5.Location = New System.Drawing.Point(169, 29)
        Me.FieldTextBox5.Name = "FieldTextBox5"
        Me.FieldTextBox5.Size = New System.Drawing.Size(401, 20)
        Me.FieldTextBox5.TabIndex = 1
        Me.FieldTextBox5.Tag = "Telefono"
        '
        'FieldTextBox4
        '
        Me.FieldTextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FieldTextBox4.Location = New System.Drawing.Point(169, 55)
        Me.FieldTextBox4.Name = "FieldTextBox4"
        Me.FieldTextBox4.Size = New System.Drawing.Size(401, 20)
        Me.FieldTextBox4.TabIndex = 2
        Me.FieldTextBox4.Tag = "TelefonoMovil"
        '
        'FieldLabel4
        '
        Me.FieldLabel4.Location = New System.Drawing.Point(0, 57)
        Me.FieldLabel4.Name = "FieldLabel4"
        Me.FieldLabel4.Size = New System.Drawing.Size(160, 15)
        Me.FieldLabel4.TabIndex = 119
        Me.FieldLabel4.Text = "Telefono movil"
        Me.FieldLabel4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldLabel6
        '
        Me.FieldLabel6.Location = New System.Drawing.Point(0, 5)
        Me.FieldLabel6.Name = "FieldLabel6"
        Me.FieldLabel6.Size = New System.Drawing.Size(160, 15)
        Me.FieldLabel6.TabIndex = 119
        Me.FieldLabel6.Text = "Puesto"
        Me.FieldLabel6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldLabel5
        '
        Me.FieldLabel5.Location = New System.Drawing.Point(0, 31)
        Me.FieldLabel5.Name = "FieldLabel5"
        Me.FieldLabel5.Size = New System.Drawing.Size(160, 15)
        Me.FieldLabel5.TabIndex = 119
        Me.FieldLabel5.Text = "Telefono"
        Me.FieldLabel5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupPanelC
        '
        Me.GroupPanelC.AutoSize = True
        Me.GroupPanelC.Controls.Add(Me.RadioButtonPanel)
        Me.GroupPanelC.Controls.Add(Me.FieldTextBox7)
        Me.GroupPanelC.Controls.Add(Me.FieldLabel8)
        Me.GroupPanelC.Controls.Add(Me.FieldLabel7)
        Me.GroupPanelC.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupPanelC.Location = New System.Drawing.Point(0, 30)
        Me.GroupPanelC.Name = "GroupPanelC"
        Me.GroupPanelC.Size = New System.Drawing.Size(711, 78)
        Me.GroupPanelC.TabIndex = 1
        '
        'RadioButtonPanel
        '
        Me.RadioButtonPanel.Controls.Add(Me.FirstRadioButton)
        Me.RadioButtonPanel.Controls.Add(Me.SecondRadioButton)
        Me.RadioButtonPanel.Location = New System.Drawing.Point(169, 29)
        Me.RadioButtonPanel.Name = "RadioButtonPanel"
        Me.RadioButtonPanel.Size = New System.Drawing.Size(200, 46)
        Me.RadioButtonPanel.TabIndex = 1
        Me.RadioButtonPanel.Tag = "TipoContacto"
        '
        'FirstRadioButton
        '
        Me.FirstRadioButton.AutoSize = True
        Me.FirstRadioButton.Location = New System.Drawing.Point(3, 26)
        Me.FirstRadioButton.Name = "FirstRadioButton"
        Me.FirstRadioButton.Size = New System.Drawing.Size(60, 17)
        Me.FirstRadioButton.TabIndex = 1
        Me.FirstRadioButton.TabStop = True
        Me.FirstRadioButton.Text = "Interno"
        Me.FirstRadioButton.UseVisualStyleBackColor = True
        '
        'SecondRadioButton
        '
        Me.SecondRadioButton.AutoSize = True
        Me.SecondRadioButton.Location = New System.Drawing.Point(3, 3)
        Me.SecondRadioButton.Name = "SecondRadioButton"
        Me.SecondRadioButton.Size = New System.Drawing.Size(61, 17)
        Me.SecondRadioButton.TabIndex = 0
        Me.SecondRadioButton.TabStop = True
        Me.SecondRadioButton.Text = "Externo"
        Me.SecondRadioButton.UseVisualStyleBackColor = True
        '
        'FieldTextBox7
        '
        Me.FieldTextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FieldTextBox7.Location = New System.Drawing.Point(169, 3)
        Me.FieldTextBox7.Name = "FieldTextBox7"
        Me.FieldTextBox7.Size = New System.Drawing.Size(468, 20)
        Me.FieldTextBox7.TabIndex = 0
        Me.FieldTextBox7.Tag = "Nombre"
        '
        'FieldLabel8
        '
        Me.FieldLabel8.Location = New System.Drawing.Point(0, 5)
        Me.FieldLabel8.Name = "FieldLabel8"
        Me.FieldLabel8.Size = New System.Drawing.Size(160, 15)
        Me.FieldLabel8.TabIndex = 119
        Me.FieldLabel8.Text = "Nombre"
        Me.FieldLabel8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldLabel7
        '
        Me.FieldLabel7.Location = New System.Drawing.Point(0, 29)
        Me.FieldLabel7.Name = "FieldLabel7"
        Me.FieldLabel7.Size = New System.Drawing.Size(160, 15)
        Me.FieldLabel7.TabIndex = 119
        Me.FieldLabel7.Text = "Tipo"
        Me.FieldLabel7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupPanelD
        '
        Me.GroupPanelD.AutoSize = True
        Me.GroupPanelD.Controls.Add(Me.TitleTextBox)
        Me.GroupPanelD.Controls.Add(Me.FieldLabel9)
        Me.GroupPanelD.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupPanelD.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanelD.Name = "GroupPanelD"
        Me.GroupPanelD.Size = New System.Drawing.Size(711, 30)
        Me.GroupPanelD.TabIndex = 0
        '
        'TitleTextBox
        '
        Me.TitleTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TitleTextBox.Location = New System.Drawing.Point(169, 7)
        Me.TitleTextBox.Name = "TitleTextBox"
        Me.TitleTextBox.Size = New System.Drawing.Size(468, 20)
        Me.TitleTextBox.TabIndex = 0
        Me.TitleTextBox.Tag = "Ubicacion"
        '
        'FieldLabel9
        '
        Me.FieldLabel9.Location = New System.Drawing.Point(0, 9)
        Me.FieldLabel9.Name = "FieldLabel9"
        Me.FieldLabel9.Size = New System.Drawing.Size(160, 15)
        Me.FieldLabel9.TabIndex = 119
        Me.FieldLabel9.Text = "Ubicación"
        Me.FieldLabel9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.OwnerNameLabel)
        Me.HeaderPanel.Controls.Add(Me.CaptionLabel)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(711, 25)
        Me.HeaderPanel.TabIndex = 121
        '
        'OwnerNameLabel
        '
        Me.OwnerNameLabel.AutoSize = True
        Me.OwnerNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OwnerNameLabel.Location = New System.Drawing.Point(166, 10)
        Me.OwnerNameLabel.Name = "OwnerNameLabel"
        Me.OwnerNameLabel.Size = New System.Drawing.Size(87, 13)
        Me.OwnerNameLabel.TabIndex = 119
        Me.OwnerNameLabel.Text = "(Nombre usuario)"
        Me.OwnerNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Location = New System.Drawing.Point(1, 10)
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Size = New System.Drawing.Size(160, 15)
        Me.CaptionLabel.TabIndex = 119
        Me.CaptionLabel.Text = "(Nombre usuario)"
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleName = String.Empty
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 13)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(798, 25)
        Me.ToolBar.TabIndex = 23
        '
        'frm_crContacto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.ToolBar)
        Me.Controls.Add(Me.MainPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frm_crContacto"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.MainPanel, 0)
        Me.Controls.SetChildIndex(Me.ToolBar, 0)
        Me.MainPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.GroupPanelA.ResumeLayout(False)
        Me.GroupPanelA.PerformLayout()
        Me.GroupPanelB.ResumeLayout(False)
        Me.GroupPanelB.PerformLayout()
        Me.GroupPanelC.ResumeLayout(False)
        Me.GroupPanelC.PerformLayout()
        Me.RadioButtonPanel.ResumeLayout(False)
        Me.RadioButtonPanel.PerformLayout()
        Me.GroupPanelD.ResumeLayout(False)
        Me.GroupPanelD.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
    Friend WithEvents TitleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents FirstRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SecondRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents FieldLabel1 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel2 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel3 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel4 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel5 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel6 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel7 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel8 As System.Windows.Forms.Label
    Friend WithEvents FieldTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents FieldTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents FieldTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents FieldTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents FieldTextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents FieldTextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents FieldTextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents FieldLabel9 As System.Windows.Forms.Label
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents OwnerNameLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents GroupPanelA As System.Windows.Forms.Panel
    Friend WithEvents GroupPanelB As System.Windows.Forms.Panel
    Friend WithEvents GroupPanelC As System.Windows.Forms.Panel
    Friend WithEvents GroupPanelD As System.Windows.Forms.Panel

End Class
