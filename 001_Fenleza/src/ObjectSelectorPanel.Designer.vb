<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class ObjectSelectorPanel
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GetInnerPanel = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        Me.GetInnerPanel.BackColor = System.Drawing.Color.Transparent
        Me.GetInnerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetInnerPanel.Location = New System.Drawing.Point(0, 0)
        Me.GetInnerPanel.Name = "pnlPadre"
        Me.GetInnerPanel.Size = New System.Drawing.Size(150, 150)
        Me.GetInnerPanel.TabIndex = 0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.GetInnerPanel)
        Me.DoubleBuffered = True
        Me.Name = "ContenedorObjetos"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents GetInnerPanel As System.Windows.Forms.Panel
End Class
