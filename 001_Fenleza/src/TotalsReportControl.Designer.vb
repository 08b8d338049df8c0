<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TotalsReportControl
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PestañasFichas As System.Windows.Forms.TabControl
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PestañasFichas = New System.Windows.Forms.TabControl
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.SuspendLayout()
        '
        'PestañasFichas
        '
        Me.PestañasFichas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PestañasFichas.Location = New System.Drawing.Point(0, 25)
        Me.PestañasFichas.Name = "PestañasFichas"
        Me.PestañasFichas.SelectedIndex = 0
        Me.PestañasFichas.Size = New System.Drawing.Size(820, 414)
        Me.PestañasFichas.TabIndex = 19
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(820, 25)
        Me.ToolStrip1.TabIndex = 110
        '
        'ListadoBasico
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.PestañasFichas)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ListadoBasico"
        Me.Size = New System.Drawing.Size(820, 439)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
