<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChipSelector
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.flpPestanyas = New System.Windows.Forms.FlowLayoutPanel
        Me.DetailPanel = New System.Windows.Forms.Panel
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.flpPestanyas.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'RefreshTimer
        '
        '
        'flpPestanyas
        '
        Me.flpPestanyas.AutoSize = True
        Me.flpPestanyas.Controls.Add(Me.DetailPanel)
        Me.flpPestanyas.Dock = System.Windows.Forms.DockStyle.Top
        Me.flpPestanyas.Location = New System.Drawing.Point(0, 0)
        Me.flpPestanyas.Name = "flpPestanyas"
        Me.flpPestanyas.Size = New System.Drawing.Size(575, 17)
        Me.flpPestanyas.TabIndex = 3
        '
        'DetailPanel
        '
        Me.DetailPanel.AutoSize = True
        Me.DetailPanel.BackColor = System.Drawing.Color.Transparent
        Me.DetailPanel.Controls.Add(Me.StatusLabel)
        Me.DetailPanel.Location = New System.Drawing.Point(1, 1)
        Me.DetailPanel.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.DetailPanel.Name = "pnlOpciones"
        Me.DetailPanel.Size = New System.Drawing.Size(65, 16)
        Me.DetailPanel.TabIndex = 8
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.StatusLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StatusLabel.Location = New System.Drawing.Point(0, 0)
        Me.StatusLabel.MaximumSize = New System.Drawing.Size(0, 18)
        Me.StatusLabel.MinimumSize = New System.Drawing.Size(65, 0)
        Me.StatusLabel.Name = "lblTodas"
        Me.StatusLabel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.StatusLabel.Size = New System.Drawing.Size(65, 16)
        Me.StatusLabel.TabIndex = 8
        Me.StatusLabel.Text = "Ver todos"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ChipSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.flpPestanyas)
        Me.DoubleBuffered = True
        Me.Name = "ctlControlPestanyas"
        Me.Size = New System.Drawing.Size(575, 84)
        Me.flpPestanyas.ResumeLayout(False)
        Me.flpPestanyas.PerformLayout()
        Me.DetailPanel.ResumeLayout(False)
        Me.DetailPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents flpPestanyas As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusLabel As System.Windows.Forms.Label

End Class
