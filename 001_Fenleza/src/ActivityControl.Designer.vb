<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActivityControl
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    'Requerido por el Diseñador de Windows Forms
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ImagePanel As System.Windows.Forms.Panel
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend WithEvents NotesBox As System.Windows.Forms.TextBox
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents IconPanel As System.Windows.Forms.Panel
    Friend WithEvents IconButton As System.Windows.Forms.Button

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.ImagePanel = New System.Windows.Forms.Panel()
        Me.RightPanel = New System.Windows.Forms.Panel()
        Me.NotesBox = New System.Windows.Forms.TextBox()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.SummaryLabel = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.IconPanel = New System.Windows.Forms.Panel()
        Me.IconButton = New System.Windows.Forms.Button()
        Me.MainPanel.SuspendLayout()
        Me.ImagePanel.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.IconPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FooterLabel
        '
        Me.FooterLabel.AutoSize = True
        Me.FooterLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FooterLabel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterLabel.Location = New System.Drawing.Point(5, 90)
        Me.FooterLabel.Name = "lblLabel3"
        Me.FooterLabel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.FooterLabel.Size = New System.Drawing.Size(30, 17)
        Me.FooterLabel.TabIndex = 4
        Me.FooterLabel.Text = "Label3"
        Me.FooterLabel.Visible = False
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.Color.White
        Me.MainPanel.Controls.Add(Me.ImagePanel)
        Me.MainPanel.Controls.Add(Me.LeftPanel)
        Me.MainPanel.Controls.Add(Me.IconPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(1056, 125)
        Me.MainPanel.TabIndex = 1
        '
        'ImagePanel
        '
        Me.ImagePanel.BackColor = System.Drawing.Color.White
        Me.ImagePanel.BackgroundImage = ImageResources.GetBitmap3()
        Me.ImagePanel.Controls.Add(Me.RightPanel)
        Me.ImagePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImagePanel.Location = New System.Drawing.Point(440, 0)
        Me.ImagePanel.Name = "ImagePanel"
        Me.ImagePanel.Size = New System.Drawing.Size(616, 125)
        Me.ImagePanel.TabIndex = 3
        Me.ImagePanel.Visible = False
        '
        'RightPanel
        '
        Me.RightPanel.BackColor = System.Drawing.Color.Transparent
        Me.RightPanel.BackgroundImage = ImageResources.GetBitmap10()
        Me.RightPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.RightPanel.Controls.Add(Me.NotesBox)
        Me.RightPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightPanel.Location = New System.Drawing.Point(316, 0)
        Me.RightPanel.Name = "RightPanel"
        Me.RightPanel.Padding = New System.Windows.Forms.Padding(12, 8, 8, 12)
        Me.RightPanel.Size = New System.Drawing.Size(300, 125)
        Me.RightPanel.TabIndex = 0
        '
        'NotesBox
        '
        Me.NotesBox.BackColor = System.Drawing.Color.White
        Me.NotesBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NotesBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotesBox.ForeColor = System.Drawing.Color.Black
        Me.NotesBox.Location = New System.Drawing.Point(12, 8)
        Me.NotesBox.Multiline = True
        Me.NotesBox.Name = "NotesBox"
        Me.NotesBox.Size = New System.Drawing.Size(280, 105)
        Me.NotesBox.TabIndex = 0
        '
        'LeftPanel
        '
        Me.LeftPanel.BackColor = System.Drawing.Color.Transparent
        Me.LeftPanel.Controls.Add(Me.SubtitleLabel)
        Me.LeftPanel.Controls.Add(Me.FooterLabel)
        Me.LeftPanel.Controls.Add(Me.DetailLabel)
        Me.LeftPanel.Controls.Add(Me.SummaryLabel)
        Me.LeftPanel.Controls.Add(Me.CaptionLabel)
        Me.LeftPanel.Controls.Add(Me.TitleLabel)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftPanel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LeftPanel.ForeColor = System.Drawing.Color.Black
        Me.LeftPanel.Location = New System.Drawing.Point(90, 0)
        Me.LeftPanel.Name = "LeftPanel"
        Me.LeftPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.LeftPanel.Size = New System.Drawing.Size(350, 125)
        Me.LeftPanel.TabIndex = 2
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.AutoSize = True
        Me.SubtitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SubtitleLabel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubtitleLabel.Location = New System.Drawing.Point(5, 107)
        Me.SubtitleLabel.Name = "lblClave_Control"
        Me.SubtitleLabel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.SubtitleLabel.Size = New System.Drawing.Size(84, 17)
        Me.SubtitleLabel.TabIndex = 5
        Me.SubtitleLabel.Text = "Clave_Control"
        Me.SubtitleLabel.Visible = False
        '
        'DetailLabel
        '
        Me.DetailLabel.AutoSize = True
        Me.DetailLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailLabel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailLabel.Location = New System.Drawing.Point(5, 73)
        Me.DetailLabel.Name = "lblLabel1"
        Me.DetailLabel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.DetailLabel.Size = New System.Drawing.Size(37, 17)
        Me.DetailLabel.TabIndex = 3
        Me.DetailLabel.Text = "Label1"
        Me.DetailLabel.Visible = False
        '
        'SummaryLabel
        '
        Me.SummaryLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SummaryLabel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SummaryLabel.Location = New System.Drawing.Point(5, 39)
        Me.SummaryLabel.Name = "lblDescripcion"
        Me.SummaryLabel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.SummaryLabel.Size = New System.Drawing.Size(340, 34)
        Me.SummaryLabel.TabIndex = 2
        Me.SummaryLabel.Text = "Descripcion"
        Me.SummaryLabel.Visible = False
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CaptionLabel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionLabel.Location = New System.Drawing.Point(5, 22)
        Me.CaptionLabel.Name = "lblLabel2"
        Me.CaptionLabel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.CaptionLabel.Size = New System.Drawing.Size(44, 17)
        Me.CaptionLabel.TabIndex = 1
        Me.CaptionLabel.Text = "Label2"
        Me.CaptionLabel.Visible = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TitleLabel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(5, 5)
        Me.TitleLabel.Name = "lblTipo de Orden"
        Me.TitleLabel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.TitleLabel.Size = New System.Drawing.Size(81, 17)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Tipo de Orden"
        Me.TitleLabel.Visible = False
        '
        'IconPanel
        '
        Me.IconPanel.AutoSize = True
        Me.IconPanel.BackColor = System.Drawing.Color.Transparent
        Me.IconPanel.Controls.Add(Me.IconButton)
        Me.IconPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.IconPanel.Location = New System.Drawing.Point(0, 0)
        Me.IconPanel.Name = "IconPanel"
        Me.IconPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.IconPanel.Size = New System.Drawing.Size(90, 125)
        Me.IconPanel.TabIndex = 1
        '
        'IconButton
        '
        Me.IconButton.BackColor = System.Drawing.Color.Transparent
        Me.IconButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.IconButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IconButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.IconButton.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.IconButton.FlatAppearance.BorderSize = 0
        Me.IconButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.IconButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.IconButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.IconButton.Location = New System.Drawing.Point(5, 5)
        Me.IconButton.MaximumSize = New System.Drawing.Size(80, 80)
        Me.IconButton.Name = "IconButton"
        Me.IconButton.Size = New System.Drawing.Size(80, 80)
        Me.IconButton.TabIndex = 1
        Me.IconButton.UseVisualStyleBackColor = False
        '
        'ActivityControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.MainPanel)
        Me.Name = "ActivityControl"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.Size = New System.Drawing.Size(1056, 130)
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.ImagePanel.ResumeLayout(False)
        Me.RightPanel.ResumeLayout(False)
        Me.RightPanel.PerformLayout()
        Me.LeftPanel.ResumeLayout(False)
        Me.LeftPanel.PerformLayout()
        Me.IconPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
