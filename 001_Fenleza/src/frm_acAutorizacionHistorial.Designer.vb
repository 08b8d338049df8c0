<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_acAutorizacionHistorial
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HistoryView = New ActivityReviewControl()
        Me.SuspendLayout()
        '
        'HistoryView
        '
        Me.HistoryView.BackColor = System.Drawing.SystemColors.Window
        Me.HistoryView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HistoryView.Location = New System.Drawing.Point(10, 10)
        Me.HistoryView.Name = "accAutorizacionHistorial"
        Me.HistoryView.Size = New System.Drawing.Size(824, 467)
        Me.HistoryView.TabIndex = 0
        '
        'frm_acAutorizacionHistorial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(844, 487)
        Me.Controls.Add(Me.HistoryView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_acAutorizacionHistorial"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_acAutorizacionHistorial"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HistoryView As ActivityReviewControl
End Class
