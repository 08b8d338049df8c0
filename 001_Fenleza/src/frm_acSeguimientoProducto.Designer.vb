<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_acSeguimientoProducto
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ViewDiseño = New System.Windows.Forms.Panel()
        Me.ViewGeneral = New System.Windows.Forms.Panel()
        Me.fraPartidas = New objCaptura.Captura()
        Me.TabToolBar = New System.Windows.Forms.ToolStrip()
        Me.ViewDiseño.SuspendLayout()
        Me.ViewGeneral.SuspendLayout()
        Me.SuspendLayout()
        '
        'ViewDiseño
        '
        Me.ViewDiseño.Controls.Add(Me.ViewGeneral)
        Me.ViewDiseño.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ViewDiseño.Location = New System.Drawing.Point(0, 25)
        Me.ViewDiseño.Name = "ViewDiseño"
        Me.ViewDiseño.Size = New System.Drawing.Size(638, 315)
        Me.ViewDiseño.TabIndex = 0
        '
        'ViewGeneral
        '
        Me.ViewGeneral.Controls.Add(Me.fraPartidas)
        Me.ViewGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ViewGeneral.Location = New System.Drawing.Point(0, 0)
        Me.ViewGeneral.Name = "ViewGeneral"
        Me.ViewGeneral.Size = New System.Drawing.Size(638, 315)
        Me.ViewGeneral.TabIndex = 0
        '
        'fraPartidas
        '
        Me.fraPartidas.BackColor = System.Drawing.SystemColors.Control
        Me.fraPartidas.Bloqueado = False
        Me.fraPartidas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fraPartidas.ColorFondo = System.Drawing.Color.Empty
        Me.fraPartidas.ColorTitulo = System.Drawing.Color.Empty
        Me.fraPartidas.ColumnaSeleccionada = 0
        Me.fraPartidas.Dibujar = False
        Me.fraPartidas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraPartidas.LineaSeleccionada = 0
        Me.fraPartidas.Location = New System.Drawing.Point(0, 0)
        Me.fraPartidas.Margin = New System.Windows.Forms.Padding(0)
        Me.fraPartidas.Name = "fraPartidas"
        Me.fraPartidas.NombreColumnaSeleccionada = String.Empty
        Me.fraPartidas.Size = New System.Drawing.Size(638, 315)
        Me.fraPartidas.TabIndex = 1
        '
        'TabToolBar
        '
        Me.TabToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.TabToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TabToolBar.Location = New System.Drawing.Point(0, 0)
        Me.TabToolBar.Name = "TabToolBar"
        Me.TabToolBar.ShowItemToolTips = False
        Me.TabToolBar.Size = New System.Drawing.Size(638, 25)
        Me.TabToolBar.TabIndex = 3
        '
        'frm_acSeguimientoProducto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(638, 340)
        Me.Controls.Add(Me.ViewDiseño)
        Me.Controls.Add(Me.TabToolBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_acSeguimientoProducto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frm_acSeguimientoProducto"
        Me.ViewDiseño.ResumeLayout(False)
        Me.ViewGeneral.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ViewDiseño As System.Windows.Forms.Panel
    Friend WithEvents ViewGeneral As System.Windows.Forms.Panel
    Friend WithEvents TabToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents fraPartidas As objCaptura.Captura
End Class
