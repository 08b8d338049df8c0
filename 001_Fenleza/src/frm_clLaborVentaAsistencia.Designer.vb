<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_clLaborVentaAsistencia
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tlb_Botones As System.Windows.Forms.ToolStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkAsistencia As System.Windows.Forms.CheckBox
    Friend WithEvents btnOperario As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tlb_Botones = New System.Windows.Forms.ToolStrip()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkAsistencia = New System.Windows.Forms.CheckBox()
        Me.btnOperario = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlb_Botones
        '
        Me.tlb_Botones.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tlb_Botones.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlb_Botones.Location = New System.Drawing.Point(0, 0)
        Me.tlb_Botones.Name = "tlb_Botones"
        Me.tlb_Botones.ShowItemToolTips = False
        Me.tlb_Botones.Size = New System.Drawing.Size(591, 25)
        Me.tlb_Botones.TabIndex = 21
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkAsistencia)
        Me.Panel1.Controls.Add(Me.btnOperario)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(591, 76)
        Me.Panel1.TabIndex = 0
        '
        'chkAsistencia
        '
        Me.chkAsistencia.AutoSize = True
        Me.chkAsistencia.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAsistencia.Location = New System.Drawing.Point(154, 38)
        Me.chkAsistencia.Name = "chkAsistencia"
        Me.chkAsistencia.Size = New System.Drawing.Size(389, 17)
        Me.chkAsistencia.TabIndex = 1
        Me.chkAsistencia.Text = ""
        Me.chkAsistencia.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAsistencia.UseVisualStyleBackColor = True
        '
        'btnOperario
        '
        Me.btnOperario.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.btnOperario.Location = New System.Drawing.Point(154, 10)
        Me.btnOperario.Name = "btnOperario"
        Me.btnOperario.Size = New System.Drawing.Size(305, 22)
        Me.btnOperario.TabIndex = 0
        Me.btnOperario.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = ""
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frm_clLaborVentaAsistencia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 13.0F)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(591, 101)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tlb_Botones)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_clLaborVentaAsistencia"
        Me.ShowInTaskbar = False
        Me.Text = ""
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
