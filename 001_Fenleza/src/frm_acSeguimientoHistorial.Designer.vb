<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_acSeguimientoHistorial
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OuterPanel = New System.Windows.Forms.Panel()
        Me.BorderPanel = New System.Windows.Forms.Panel()
        Me.HistoryView = New ItemEditorControl()
        Me.OuterPanel.SuspendLayout()
        Me.BorderPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'OuterPanel
        '
        Me.OuterPanel.Controls.Add(Me.BorderPanel)
        Me.OuterPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OuterPanel.Location = New System.Drawing.Point(10, 10)
        Me.OuterPanel.Name = "OuterPanel"
        Me.OuterPanel.Size = New System.Drawing.Size(776, 441)
        Me.OuterPanel.TabIndex = 1
        '
        'BorderPanel
        '
        Me.BorderPanel.BackColor = System.Drawing.Color.White
        Me.BorderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BorderPanel.Controls.Add(Me.HistoryView)
        Me.BorderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BorderPanel.Location = New System.Drawing.Point(0, 0)
        Me.BorderPanel.Name = "BorderPanel"
        Me.BorderPanel.Size = New System.Drawing.Size(776, 441)
        Me.BorderPanel.TabIndex = 1
        '
        'HistoryView
        '
        Me.HistoryView.BackColor = System.Drawing.SystemColors.Window
        Me.HistoryView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HistoryView.Location = New System.Drawing.Point(10, 10)
        Me.HistoryView.Name = "HistoryView"
        Me.HistoryView.Size = New System.Drawing.Size(754, 419)
        Me.HistoryView.TabIndex = 0
        '
        'frm_acSeguimientoHistorial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(796, 461)
        Me.Controls.Add(Me.OuterPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_acSeguimientoHistorial"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_acSeguimientoHistorial"
        Me.OuterPanel.ResumeLayout(False)
        Me.BorderPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HistoryView As ItemEditorControl
    Friend WithEvents OuterPanel As System.Windows.Forms.Panel
    Friend WithEvents BorderPanel As System.Windows.Forms.Panel
End Class
