<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_flConclusion
    Inherits Fenleza.frmDatos

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ContainerPanel = New System.Windows.Forms.Panel()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.LinesPanel = New System.Windows.Forms.Panel()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.BodyPanel = New System.Windows.Forms.Panel()
        Me.NotesPanel = New System.Windows.Forms.Panel()
        Me.NotesTextBox = New System.Windows.Forms.TextBox()
        Me.NotesLabel = New System.Windows.Forms.Label()
        Me.SpacerPanel = New System.Windows.Forms.Panel()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.ButtonRowPanel = New System.Windows.Forms.Panel()
        Me.ActionButton = New System.Windows.Forms.Button()
        Me.ActionLabel = New System.Windows.Forms.Label()
        Me.RuleRowPanel = New System.Windows.Forms.Panel()
        Me.DatePanel = New DateDisplay()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.FolioControl = New DrataLor.ocxFolioDocumento()
        Me.ContainerPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.BodyPanel.SuspendLayout()
        Me.NotesPanel.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        Me.ButtonRowPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContainerPanel
        '
        Me.ContainerPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ContainerPanel.Controls.Add(Me.ContentPanel)
        Me.ContainerPanel.Location = New System.Drawing.Point(51, 75)
        Me.ContainerPanel.Name = StringDecoder.GetString(-943684543)
        Me.ContainerPanel.Size = New System.Drawing.Size(701, 372)
        Me.ContainerPanel.TabIndex = 16
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.SystemColors.Window
        Me.ContentPanel.Controls.Add(Me.LinesPanel)
        Me.ContentPanel.Controls.Add(Me.HeaderPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel.Name = StringDecoder.GetString(-943667909)
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.ContentPanel.Size = New System.Drawing.Size(699, 370)
        Me.ContentPanel.TabIndex = 3
        '
        'LinesPanel
        '
        Me.LinesPanel.AutoScroll = True
        Me.LinesPanel.AutoScrollMinSize = New System.Drawing.Size(624, 0)
        Me.LinesPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LinesPanel.Location = New System.Drawing.Point(10, 194)
        Me.LinesPanel.Name = StringDecoder.GetString(-943582826)
        Me.LinesPanel.Size = New System.Drawing.Size(679, 166)
        Me.LinesPanel.TabIndex = 2
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.BodyPanel)
        Me.HeaderPanel.Controls.Add(Me.SpacerPanel)
        Me.HeaderPanel.Controls.Add(Me.ToolbarPanel)
        Me.HeaderPanel.Controls.Add(Me.FolioControl)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(10, 10)
        Me.HeaderPanel.Name = StringDecoder.GetString(-943650587)
        Me.HeaderPanel.Size = New System.Drawing.Size(679, 184)
        Me.HeaderPanel.TabIndex = 4
        '
        'BodyPanel
        '
        Me.BodyPanel.Controls.Add(Me.NotesPanel)
        Me.BodyPanel.Controls.Add(Me.NotesLabel)
        Me.BodyPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodyPanel.Location = New System.Drawing.Point(0, 53)
        Me.BodyPanel.Name = StringDecoder.GetString(-943582789)
        Me.BodyPanel.Size = New System.Drawing.Size(520, 131)
        Me.BodyPanel.TabIndex = 1
        '
        'NotesPanel
        '
        Me.NotesPanel.Controls.Add(Me.NotesTextBox)
        Me.NotesPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotesPanel.Location = New System.Drawing.Point(163, 0)
        Me.NotesPanel.Name = StringDecoder.GetString(-943653222)
        Me.NotesPanel.Padding = New System.Windows.Forms.Padding(6, 0, 5, 0)
        Me.NotesPanel.Size = New System.Drawing.Size(357, 131)
        Me.NotesPanel.TabIndex = 0
        '
        'NotesTextBox
        '
        Me.NotesTextBox.AcceptsReturn = True
        Me.NotesTextBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.NotesTextBox.Location = New System.Drawing.Point(6, 0)
        Me.NotesTextBox.Multiline = True
        Me.NotesTextBox.Name = StringDecoder.GetString(-943649889)
        Me.NotesTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NotesTextBox.Size = New System.Drawing.Size(351, 131)
        Me.NotesTextBox.TabIndex = 0
        Me.NotesTextBox.Tag = StringDecoder.GetString(-943582783)
        '
        'NotesLabel
        '
        Me.NotesLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.NotesLabel.Location = New System.Drawing.Point(0, 0)
        Me.NotesLabel.Name = StringDecoder.GetString(-943669574)
        Me.NotesLabel.Size = New System.Drawing.Size(163, 131)
        Me.NotesLabel.TabIndex = 23
        Me.NotesLabel.Text = StringDecoder.GetString(-943693282)
        Me.NotesLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SpacerPanel
        '
        Me.SpacerPanel.AutoSize = True
        Me.SpacerPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SpacerPanel.Location = New System.Drawing.Point(0, 53)
        Me.SpacerPanel.Name = StringDecoder.GetString(-943710906)
        Me.SpacerPanel.Size = New System.Drawing.Size(520, 0)
        Me.SpacerPanel.TabIndex = 1
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.AutoSize = True
        Me.ToolbarPanel.Controls.Add(Me.ButtonRowPanel)
        Me.ToolbarPanel.Controls.Add(Me.RuleRowPanel)
        Me.ToolbarPanel.Controls.Add(Me.DatePanel)
        Me.ToolbarPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolbarPanel.Location = New System.Drawing.Point(0, 0)
        Me.ToolbarPanel.Name = StringDecoder.GetString(-943639107)
        Me.ToolbarPanel.Size = New System.Drawing.Size(520, 53)
        Me.ToolbarPanel.TabIndex = 0
        '
        'ButtonRowPanel
        '
        Me.ButtonRowPanel.Controls.Add(Me.ActionButton)
        Me.ButtonRowPanel.Controls.Add(Me.ActionLabel)
        Me.ButtonRowPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonRowPanel.Location = New System.Drawing.Point(0, 24)
        Me.ButtonRowPanel.Name = StringDecoder.GetString(-943582767)
        Me.ButtonRowPanel.Size = New System.Drawing.Size(520, 29)
        Me.ButtonRowPanel.TabIndex = 2
        '
        'ActionButton
        '
        Me.ActionButton.BackColor = System.Drawing.Color.FromArgb(192, 192, 255)
        Me.ActionButton.Location = New System.Drawing.Point(169, 2)
        Me.ActionButton.Name = StringDecoder.GetString(-943582745)
        Me.ActionButton.Size = New System.Drawing.Size(318, 22)
        Me.ActionButton.TabIndex = 0
        Me.ActionButton.Text = StringDecoder.GetString(-943718069)
        Me.ActionButton.UseVisualStyleBackColor = False
        '
        'ActionLabel
        '
        Me.ActionLabel.Location = New System.Drawing.Point(3, 7)
        Me.ActionLabel.Name = StringDecoder.GetString(-943675610)
        Me.ActionLabel.Size = New System.Drawing.Size(160, 15)
        Me.ActionLabel.TabIndex = 1
        Me.ActionLabel.Text = StringDecoder.GetString(-943639126)
        Me.ActionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RuleRowPanel
        '
        Me.RuleRowPanel.AutoSize = True
        Me.RuleRowPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RuleRowPanel.Location = New System.Drawing.Point(0, 24)
        Me.RuleRowPanel.Name = StringDecoder.GetString(-943684452)
        Me.RuleRowPanel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.RuleRowPanel.Size = New System.Drawing.Size(520, 0)
        Me.RuleRowPanel.TabIndex = 26
        '
        'DatePanel
        '
        Me.DatePanel.BackColor = System.Drawing.Color.Transparent
        Me.DatePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DatePanel.Fecha = New Date(0L)
        Me.DatePanel.Location = New System.Drawing.Point(0, 0)
        Me.DatePanel.MinimumSize = New System.Drawing.Size(0, 24)
        Me.DatePanel.Name = StringDecoder.GetString(-943654407)
        Me.DatePanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.DatePanel.Size = New System.Drawing.Size(520, 24)
        Me.DatePanel.TabIndex = 27
        '
        'MainToolStrip
        '
        Me.MainToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.MainToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 13)
        Me.MainToolStrip.Name = StringDecoder.GetString(-943681590)
        Me.MainToolStrip.ShowItemToolTips = False
        Me.MainToolStrip.Size = New System.Drawing.Size(784, 25)
        Me.MainToolStrip.TabIndex = 22
        '
        'FolioControl
        '
        Me.FolioControl.AutoSize = True
        Me.FolioControl.BackColor = System.Drawing.SystemColors.Window
        Me.FolioControl.Dock = System.Windows.Forms.DockStyle.Right
        Me.FolioControl.Folio = 0L
        Me.FolioControl.IndiceFolio = 0L
        Me.FolioControl.Location = New System.Drawing.Point(520, 0)
        Me.FolioControl.MinimumSize = New System.Drawing.Size(0, 82)
        Me.FolioControl.Name = StringDecoder.GetString(-943654902)
        Me.FolioControl.Serie = String.Empty
        Me.FolioControl.Size = New System.Drawing.Size(159, 184)
        Me.FolioControl.TabIndex = 21
        Me.FolioControl.TabStop = False
        '
        'frm_flConclusion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.ContainerPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = StringDecoder.GetString(-943663401)
        Me.Controls.SetChildIndex(Me.ContainerPanel, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.MainToolStrip, 0)
        Me.ContainerPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.BodyPanel.ResumeLayout(False)
        Me.NotesPanel.ResumeLayout(False)
        Me.NotesPanel.PerformLayout()
        Me.ToolbarPanel.ResumeLayout(False)
        Me.ToolbarPanel.PerformLayout()
        Me.ButtonRowPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ContainerPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents BodyPanel As System.Windows.Forms.Panel
    Friend WithEvents NotesPanel As System.Windows.Forms.Panel
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
    Friend WithEvents SpacerPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents RuleRowPanel As System.Windows.Forms.Panel
    Friend WithEvents ButtonRowPanel As System.Windows.Forms.Panel
    Friend WithEvents ActionButton As System.Windows.Forms.Button
    Friend WithEvents ActionLabel As System.Windows.Forms.Label
    Friend WithEvents LinesPanel As System.Windows.Forms.Panel
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents DatePanel As DateDisplay
    Friend WithEvents FolioControl As DrataLor.ocxFolioDocumento

End Class
