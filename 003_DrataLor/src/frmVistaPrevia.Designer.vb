<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVistaPrevia
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    Friend WithEvents BarraBotones As System.Windows.Forms.ToolStrip
    Friend WithEvents PanelVistaPrevia As System.Windows.Forms.Panel
    Friend WithEvents Vista As System.Windows.Forms.PrintPreviewControl

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BarraBotones = New System.Windows.Forms.ToolStrip()
        Me.PanelVistaPrevia = New System.Windows.Forms.Panel()
        Me.Vista = New System.Windows.Forms.PrintPreviewControl()
        Me.PanelVistaPrevia.SuspendLayout()
        Me.SuspendLayout()
        '
        'BarraBotones
        '
        Me.BarraBotones.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.BarraBotones.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BarraBotones.Location = New System.Drawing.Point(0, 0)
        Me.BarraBotones.Name = "BarraBotones"
        Me.BarraBotones.ShowItemToolTips = False
        Me.BarraBotones.Size = New System.Drawing.Size(984, 25)
        Me.BarraBotones.TabIndex = 7
        '
        'PanelVistaPrevia
        '
        Me.PanelVistaPrevia.BackColor = System.Drawing.Color.White
        Me.PanelVistaPrevia.Controls.Add(Me.Vista)
        Me.PanelVistaPrevia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelVistaPrevia.Location = New System.Drawing.Point(0, 25)
        Me.PanelVistaPrevia.Name = "PanelVistaPrevia"
        Me.PanelVistaPrevia.Size = New System.Drawing.Size(984, 637)
        Me.PanelVistaPrevia.TabIndex = 8
        '
        'Vista
        '
        Me.Vista.AutoZoom = False
        Me.Vista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Vista.Location = New System.Drawing.Point(0, 0)
        Me.Vista.Name = "Vista"
        Me.Vista.Size = New System.Drawing.Size(984, 637)
        Me.Vista.TabIndex = 0
        Me.Vista.Zoom = 1.0R
        '
        'frmVistaPrevia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(984, 662)
        Me.Controls.Add(Me.PanelVistaPrevia)
        Me.Controls.Add(Me.BarraBotones)
        Me.MinimizeBox = False
        Me.Name = "frmVistaPrevia"
        Me.Text = "frmVistaPrevia"
        Me.PanelVistaPrevia.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
