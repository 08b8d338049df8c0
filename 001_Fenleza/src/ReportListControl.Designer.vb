<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportListControl
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GetItemsPanel = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'GetItemsPanel
        '
        Me.GetItemsPanel.BackColor = System.Drawing.Color.White
        Me.GetItemsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetItemsPanel.Location = New System.Drawing.Point(0, 0)
        Me.GetItemsPanel.Name = StringDecoder.GetString(-943681594)
        Me.GetItemsPanel.Size = New System.Drawing.Size(240, 461)
        Me.GetItemsPanel.TabIndex = 0
        '
        'ReportListControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GetItemsPanel)
        Me.DoubleBuffered = True
        Me.Name = StringDecoder.GetString(-943470057)
        Me.Size = New System.Drawing.Size(240, 461)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GetItemsPanel As System.Windows.Forms.Panel

End Class
