<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUbicacion
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MapBrowser = New System.Windows.Forms.WebBrowser()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.ToolbarPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MapBrowser
        '
        Me.MapBrowser.AllowWebBrowserDrop = False
        Me.MapBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MapBrowser.Location = New System.Drawing.Point(5, 33)
        Me.MapBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.MapBrowser.Name = StringDecoder.GetString(-943674189)
        Me.MapBrowser.ScriptErrorsSuppressed = True
        Me.MapBrowser.Size = New System.Drawing.Size(402, 307)
        Me.MapBrowser.TabIndex = 1
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.White
        Me.CloseButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.CloseButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gainsboro
        Me.CloseButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gainsboro
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CloseButton.Location = New System.Drawing.Point(2, 2)
        Me.CloseButton.Name = StringDecoder.GetString(-943674171)
        Me.CloseButton.Size = New System.Drawing.Size(75, 23)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = StringDecoder.GetString(-943674135)
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.AutoSize = True
        Me.ToolbarPanel.BackColor = System.Drawing.Color.Gray
        Me.ToolbarPanel.Controls.Add(Me.CloseButton)
        Me.ToolbarPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolbarPanel.Location = New System.Drawing.Point(5, 5)
        Me.ToolbarPanel.Name = StringDecoder.GetString(-943710906)
        Me.ToolbarPanel.Size = New System.Drawing.Size(402, 28)
        Me.ToolbarPanel.TabIndex = 3
        '
        'frmUbicacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gray
        Me.ClientSize = New System.Drawing.Size(412, 345)
        Me.Controls.Add(Me.MapBrowser)
        Me.Controls.Add(Me.ToolbarPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Location = New System.Drawing.Point(20, 20)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.GetString(-943674120)
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ToolbarPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MapBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
End Class
