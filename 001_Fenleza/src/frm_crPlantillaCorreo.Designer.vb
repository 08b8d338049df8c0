<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_crPlantillaCorreo
    Inherits Fenleza.frmDatos

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Editor = New DrataLor.ocxHTML()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Name = StringDecoder.GetString(-943681590)
        Me.ToolStrip1.TabIndex = 7
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Editor)
        Me.Panel1.Location = New System.Drawing.Point(10, 100)
        Me.Panel1.Name = StringDecoder.GetString(-943684543)
        Me.Panel1.Size = New System.Drawing.Size(645, 410)
        Me.Panel1.TabIndex = 8
        '
        'Editor
        '
        Me.Editor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Editor.Name = "Editor"
        Me.Editor.TabIndex = 0
        '
        'frm_crPlantillaCorreo
        '
        Me.ClientSize = New System.Drawing.Size(665, 522)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_crPlantillaCorreo"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Editor As DrataLor.ocxHTML
End Class
