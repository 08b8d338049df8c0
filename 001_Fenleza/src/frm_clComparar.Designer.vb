<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_clComparar
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GetComparisonView = New ObjectListControl3()

        Me.SuspendLayout()

        Me.GetComparisonView.BackColor = System.Drawing.Color.White
        Me.GetComparisonView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetComparisonView.Location = New System.Drawing.Point(0, 0)
        Me.GetComparisonView.Name = StringDecoder.GetString(-943624622)
        Me.GetComparisonView.Size = New System.Drawing.Size(836, 323)
        Me.GetComparisonView.TabIndex = 0
        '
        'frm_clComparar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(836, 323)
        Me.Controls.Add(Me.GetComparisonView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.GetString(-943624582)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringDecoder.GetString(-943624582)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents GetComparisonView As ObjectListControl3
End Class
