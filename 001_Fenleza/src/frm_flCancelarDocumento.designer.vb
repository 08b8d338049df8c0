<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_flCancelarDocumento
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelReason = New System.Windows.Forms.Label()
        Me.ReasonBox = New System.Windows.Forms.TextBox()
        Me.ConceptPanel = New System.Windows.Forms.Panel()
        Me.ConceptControl = New DrataLor.ocxConceptoDocumento()
        Me.ConceptLabel = New System.Windows.Forms.Label()
        Me.ReasonPanel = New System.Windows.Forms.Panel()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.MenuToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ConceptPanel.SuspendLayout()
        Me.ReasonPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelReason
        '
        Me.LabelReason.AutoSize = True
        Me.LabelReason.Location = New System.Drawing.Point(12, 14)
        Me.LabelReason.Name = StringTable.GetString(-943669574)
        Me.LabelReason.Size = New System.Drawing.Size(152, 13)
        Me.LabelReason.TabIndex = 0
        Me.LabelReason.Text = StringTable.GetString(-943593722)
        '
        'ReasonBox
        '
        Me.ReasonBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ReasonBox.Location = New System.Drawing.Point(3, 30)
        Me.ReasonBox.MaxLength = 500
        Me.ReasonBox.Multiline = True
        Me.ReasonBox.Name = StringTable.GetString(-943669537)
        Me.ReasonBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ReasonBox.Size = New System.Drawing.Size(603, 81)
        Me.ReasonBox.TabIndex = 0
        '
        'ConceptPanel
        '
        Me.ConceptPanel.AutoSize = True
        Me.ConceptPanel.Controls.Add(Me.ConceptControl)
        Me.ConceptPanel.Controls.Add(Me.ConceptLabel)
        Me.ConceptPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ConceptPanel.Location = New System.Drawing.Point(0, 25)
        Me.ConceptPanel.Name = StringTable.GetString(-943654459)
        Me.ConceptPanel.Size = New System.Drawing.Size(608, 33)
        Me.ConceptPanel.TabIndex = 0
        '
        'ConceptControl
        '
        Me.ConceptControl.BackColor = System.Drawing.Color.Transparent
        Me.ConceptControl.IndiceConceptoDocumento = 0
        Me.ConceptControl.Location = New System.Drawing.Point(104, 10)
        Me.ConceptControl.Name = StringTable.GetString(-943654441)
        Me.ConceptControl.Size = New System.Drawing.Size(77, 20)
        Me.ConceptControl.TabIndex = 0
        '
        'ConceptLabel
        '
        Me.ConceptLabel.Location = New System.Drawing.Point(14, 14)
        Me.ConceptLabel.Name = StringTable.GetString(-943669505)
        Me.ConceptLabel.Size = New System.Drawing.Size(84, 13)
        Me.ConceptLabel.TabIndex = 1
        Me.ConceptLabel.Text = StringTable.GetString(-943702983)
        Me.ConceptLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ReasonPanel
        '
        Me.ReasonPanel.AutoSize = True
        Me.ReasonPanel.Controls.Add(Me.ReasonBox)
        Me.ReasonPanel.Controls.Add(Me.LabelReason)
        Me.ReasonPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ReasonPanel.Location = New System.Drawing.Point(0, 58)
        Me.ReasonPanel.Name = StringTable.GetString(-943594066)
        Me.ReasonPanel.Size = New System.Drawing.Size(608, 114)
        Me.ReasonPanel.TabIndex = 1
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.ReasonPanel)
        Me.MainPanel.Controls.Add(Me.ConceptPanel)
        Me.MainPanel.Controls.Add(Me.MenuToolStrip)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(10, 10)
        Me.MainPanel.Name = StringTable.GetString(-943684543)
        Me.MainPanel.Size = New System.Drawing.Size(608, 173)
        Me.MainPanel.TabIndex = 3
        '
        'MenuToolStrip
        '
        Me.MenuToolStrip.AccessibleName = String.Empty
        Me.MenuToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.MenuToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MenuToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuToolStrip.Name = StringTable.GetString(-943681590)
        Me.MenuToolStrip.ShowItemToolTips = False
        Me.MenuToolStrip.Size = New System.Drawing.Size(608, 25)
        Me.MenuToolStrip.TabIndex = 3
        '
        'frm_flCancelarDocumento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(628, 193)
        Me.Controls.Add(Me.MainPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_flCancelarDocumento"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_flCancelarDocumento"
        Me.ConceptPanel.ResumeLayout(False)
        Me.ReasonPanel.ResumeLayout(False)
        Me.ReasonPanel.PerformLayout()
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelReason As System.Windows.Forms.Label
    Friend WithEvents ReasonBox As System.Windows.Forms.TextBox
    Friend WithEvents ConceptPanel As System.Windows.Forms.Panel
    Friend WithEvents ConceptControl As DrataLor.ocxConceptoDocumento
    Friend WithEvents ConceptLabel As System.Windows.Forms.Label
    Friend WithEvents ReasonPanel As System.Windows.Forms.Panel
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents MenuToolStrip As System.Windows.Forms.ToolStrip
End Class
