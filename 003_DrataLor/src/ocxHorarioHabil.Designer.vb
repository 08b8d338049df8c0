<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ocxHorarioHabil
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tsbProgramacion = New System.Windows.Forms.ToolStrip()
        Me.lsvHorario = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'tsbProgramacion
        '
        Me.tsbProgramacion.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tsbProgramacion.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsbProgramacion.Location = New System.Drawing.Point(0, 0)
        Me.tsbProgramacion.Name = ResourceStringDecoder.GetString(1884982440)
        Me.tsbProgramacion.ShowItemToolTips = False
        Me.tsbProgramacion.Size = New System.Drawing.Size(851, 25)
        Me.tsbProgramacion.TabIndex = 4
        '
        'lsvHorario
        '
        Me.lsvHorario.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lsvHorario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsvHorario.Font = New System.Drawing.Font(ResourceStringDecoder.GetString(1884976266), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsvHorario.FullRowSelect = True
        Me.lsvHorario.HideSelection = False
        Me.lsvHorario.Location = New System.Drawing.Point(0, 25)
        Me.lsvHorario.MultiSelect = False
        Me.lsvHorario.Name = ResourceStringDecoder.GetString(1884975370)
        Me.lsvHorario.Size = New System.Drawing.Size(851, 479)
        Me.lsvHorario.TabIndex = 5
        Me.lsvHorario.UseCompatibleStateImageBehavior = False
        Me.lsvHorario.View = System.Windows.Forms.View.Details
        '
        'ocxHorarioHabil
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lsvHorario)
        Me.Controls.Add(Me.tsbProgramacion)
        Me.DoubleBuffered = True
        Me.Name = ResourceStringDecoder.GetString(1885027690)
        Me.Size = New System.Drawing.Size(851, 504)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsbProgramacion As System.Windows.Forms.ToolStrip
    Friend WithEvents lsvHorario As System.Windows.Forms.ListView
End Class
