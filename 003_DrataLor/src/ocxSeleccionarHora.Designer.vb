<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ocxSeleccionarHora
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HourTextBox = New System.Windows.Forms.TextBox
        Me.AmPmLabel = New System.Windows.Forms.Label
        Me.radMañana = New System.Windows.Forms.RadioButton
        Me.AmRadioButton = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.MinuteTextBox = New System.Windows.Forms.TextBox
        Me.RadioPanel = New System.Windows.Forms.Panel
        Me.TimePanel = New System.Windows.Forms.Panel
        Me.LabelPanel = New System.Windows.Forms.Panel
        Me.RadioPanel.SuspendLayout()
        Me.TimePanel.SuspendLayout()
        Me.LabelPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'HourTextBox
        '
        Me.HourTextBox.BackColor = System.Drawing.Color.White
        Me.HourTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HourTextBox.Location = New System.Drawing.Point(1, 3)
        Me.HourTextBox.MaxLength = 2
        Me.HourTextBox.Name = "H"
        Me.HourTextBox.Size = New System.Drawing.Size(21, 20)
        Me.HourTextBox.TabIndex = 0
        Me.HourTextBox.Text = "00"
        Me.HourTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'AmPmLabel
        '
        Me.AmPmLabel.AutoSize = True
        Me.AmPmLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AmPmLabel.Location = New System.Drawing.Point(3, 5)
        Me.AmPmLabel.Name = "Label3"
        Me.AmPmLabel.Size = New System.Drawing.Size(23, 13)
        Me.AmPmLabel.TabIndex = 4
        Me.AmPmLabel.Text = "AM"
        '
        'radMañana
        '
        Me.radMañana.Appearance = System.Windows.Forms.Appearance.Button
        Me.radMañana.BackColor = System.Drawing.Color.White
        Me.radMañana.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.radMañana.Location = New System.Drawing.Point(32, 1)
        Me.radMañana.Name = "radMañana"
        Me.radMañana.Size = New System.Drawing.Size(30, 24)
        Me.radMañana.TabIndex = 3
        Me.radMañana.Text = "PM"
        Me.radMañana.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.radMañana.UseVisualStyleBackColor = False
        '
        'AmRadioButton
        '
        Me.AmRadioButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.AmRadioButton.BackColor = System.Drawing.Color.Navy
        Me.AmRadioButton.Checked = True
        Me.AmRadioButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.AmRadioButton.ForeColor = System.Drawing.Color.White
        Me.AmRadioButton.Location = New System.Drawing.Point(2, 1)
        Me.AmRadioButton.Name = "radTarde"
        Me.AmRadioButton.Size = New System.Drawing.Size(30, 24)
        Me.AmRadioButton.TabIndex = 2
        Me.AmRadioButton.TabStop = True
        Me.AmRadioButton.Text = "AM"
        Me.AmRadioButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.AmRadioButton.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(23, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = ":"
        '
        'MinuteTextBox
        '
        Me.MinuteTextBox.BackColor = System.Drawing.Color.White
        Me.MinuteTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MinuteTextBox.Location = New System.Drawing.Point(35, 3)
        Me.MinuteTextBox.MaxLength = 2
        Me.MinuteTextBox.Name = "M"
        Me.MinuteTextBox.Size = New System.Drawing.Size(21, 20)
        Me.MinuteTextBox.TabIndex = 1
        Me.MinuteTextBox.Text = "00"
        Me.MinuteTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadioPanel
        '
        Me.RadioPanel.AutoSize = True
        Me.RadioPanel.Controls.Add(Me.AmRadioButton)
        Me.RadioPanel.Controls.Add(Me.radMañana)
        Me.RadioPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.RadioPanel.Location = New System.Drawing.Point(0, 0)
        Me.RadioPanel.Name = "Panel1"
        Me.RadioPanel.Size = New System.Drawing.Size(65, 25)
        Me.RadioPanel.TabIndex = 5
        '
        'TimePanel
        '
        Me.TimePanel.AutoSize = True
        Me.TimePanel.Controls.Add(Me.HourTextBox)
        Me.TimePanel.Controls.Add(Me.MinuteTextBox)
        Me.TimePanel.Controls.Add(Me.Label2)
        Me.TimePanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.TimePanel.Location = New System.Drawing.Point(65, 0)
        Me.TimePanel.Name = "Panel2"
        Me.TimePanel.Size = New System.Drawing.Size(59, 25)
        Me.TimePanel.TabIndex = 6
        '
        'LabelPanel
        '
        Me.LabelPanel.AutoSize = True
        Me.LabelPanel.Controls.Add(Me.AmPmLabel)
        Me.LabelPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LabelPanel.Location = New System.Drawing.Point(124, 0)
        Me.LabelPanel.Name = "Panel3"
        Me.LabelPanel.Size = New System.Drawing.Size(29, 25)
        Me.LabelPanel.TabIndex = 7
        '
        'ocxSeleccionarHora
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.LabelPanel)
        Me.Controls.Add(Me.TimePanel)
        Me.Controls.Add(Me.RadioPanel)
        Me.Name = "ocxSeleccionarHora"
        Me.Size = New System.Drawing.Size(156, 25)
        Me.RadioPanel.ResumeLayout(False)
        Me.TimePanel.ResumeLayout(False)
        Me.TimePanel.PerformLayout()
        Me.LabelPanel.ResumeLayout(False)
        Me.LabelPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents radMañana As System.Windows.Forms.RadioButton
    Friend WithEvents AmRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MinuteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AmPmLabel As System.Windows.Forms.Label
    Public WithEvents HourTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RadioPanel As System.Windows.Forms.Panel
    Friend WithEvents TimePanel As System.Windows.Forms.Panel
    Friend WithEvents LabelPanel As System.Windows.Forms.Panel

End Class
