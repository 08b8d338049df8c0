<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_alModificarSerie
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.DataPanel = New System.Windows.Forms.Panel()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.FieldLabel = New System.Windows.Forms.Label()
        Me.SerieTextBox = New System.Windows.Forms.TextBox()
        Me.DataPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(10, 10)
        Me.ToolBar.Name = StringDecoder.GetString(-943681590)
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(450, 25)
        Me.ToolBar.TabIndex = 25
        '
        'DataPanel
        '
        Me.DataPanel.Controls.Add(Me.TitleLabel)
        Me.DataPanel.Controls.Add(Me.CaptionLabel)
        Me.DataPanel.Controls.Add(Me.NoteLabel)
        Me.DataPanel.Controls.Add(Me.FieldLabel)
        Me.DataPanel.Controls.Add(Me.SerieTextBox)
        Me.DataPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataPanel.Location = New System.Drawing.Point(10, 35)
        Me.DataPanel.Name = StringDecoder.GetString(-943684543)
        Me.DataPanel.Size = New System.Drawing.Size(450, 114)
        Me.DataPanel.TabIndex = 0
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(186, 14)
        Me.TitleLabel.Name = StringDecoder.GetString(-943653620)
        Me.TitleLabel.Size = New System.Drawing.Size(36, 13)
        Me.TitleLabel.TabIndex = 3
        Me.TitleLabel.Text = StringDecoder.GetString(-943706147)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Location = New System.Drawing.Point(20, 14)
        Me.CaptionLabel.Name = StringDecoder.GetString(-943667754)
        Me.CaptionLabel.Size = New System.Drawing.Size(160, 15)
        Me.CaptionLabel.TabIndex = 3
        Me.CaptionLabel.Text = StringDecoder.GetString(-943653603)
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NoteLabel
        '
        Me.NoteLabel.Location = New System.Drawing.Point(22, 70)
        Me.NoteLabel.Name = StringDecoder.GetString(-943676248)
        Me.NoteLabel.Size = New System.Drawing.Size(383, 33)
        Me.NoteLabel.TabIndex = 3
        Me.NoteLabel.Text = StringDecoder.GetString(-943653576)
        '
        'FieldLabel
        '
        Me.FieldLabel.Location = New System.Drawing.Point(22, 41)
        Me.FieldLabel.Name = StringDecoder.GetString(-943676299)
        Me.FieldLabel.Size = New System.Drawing.Size(160, 15)
        Me.FieldLabel.TabIndex = 3
        Me.FieldLabel.Text = StringDecoder.GetString(-943653446)
        Me.FieldLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SerieTextBox
        '
        Me.SerieTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SerieTextBox.Location = New System.Drawing.Point(188, 39)
        Me.SerieTextBox.MaxLength = 255
        Me.SerieTextBox.Name = StringDecoder.GetString(-943653434)
        Me.SerieTextBox.Size = New System.Drawing.Size(217, 20)
        Me.SerieTextBox.TabIndex = 0
        Me.SerieTextBox.Tag = ""
        '
        'frm_alModificarSerie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(470, 159)
        Me.Controls.Add(Me.DataPanel)
        Me.Controls.Add(Me.ToolBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.GetString(-943653417)
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.ShowInTaskbar = False
        Me.Text = StringDecoder.GetString(-943653417)
        Me.DataPanel.ResumeLayout(False)
        Me.DataPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents DataPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents FieldLabel As System.Windows.Forms.Label
    Friend WithEvents SerieTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
End Class
