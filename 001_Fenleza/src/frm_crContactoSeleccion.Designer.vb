<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_crContactoSeleccion
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Friend WithEvents GetContactView As ObjectBrowserControl2
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GetContactView = New ObjectBrowserControl2()
        Me.SuspendLayout()
        '
        'GetContactView
        '
        Me.GetContactView.BackColor = System.Drawing.Color.White
        Me.GetContactView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetContactView.Location = New System.Drawing.Point(0, 0)
        Me.GetContactView.Name = StringDecoder.GetString(-943682259)
        Me.GetContactView.Size = New System.Drawing.Size(894, 472)
        Me.GetContactView.TabIndex = 0
        '
        'frm_crContactoSeleccion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(894, 472)
        Me.Controls.Add(Me.GetContactView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.GetString(-943608787)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringDecoder.GetString(-943608757)
        Me.ResumeLayout(False)

    End Sub

End Class
