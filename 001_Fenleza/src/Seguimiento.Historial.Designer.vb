<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_clSeguimientoHistorial
    Inherits frmDatos

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlArticulos = New System.Windows.Forms.Panel()
        Me.ctlHistorial = New ItemEditorControl()
        Me.crrToolBar = New System.Windows.Forms.ToolStrip()
        Me.pnlArticulos.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlArticulos
        '
        Me.pnlArticulos.BackColor = System.Drawing.Color.White
        Me.pnlArticulos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlArticulos.Controls.Add(Me.ctlHistorial)
        Me.pnlArticulos.Location = New System.Drawing.Point(256, 219)
        Me.pnlArticulos.Name = StringDecoder.GetString(-943684543)
        Me.pnlArticulos.Size = New System.Drawing.Size(522, 213)
        Me.pnlArticulos.TabIndex = 7
        '
        'ctlHistorial
        '
        Me.ctlHistorial.BackColor = System.Drawing.SystemColors.Window
        Me.ctlHistorial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlHistorial.Location = New System.Drawing.Point(0, 0)
        Me.ctlHistorial.Name = "ctlHistorial"
        Me.ctlHistorial.Size = New System.Drawing.Size(520, 211)
        Me.ctlHistorial.TabIndex = 0
        '
        'crrToolBar
        '
        Me.crrToolBar.AccessibleName = String.Empty
        Me.crrToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.crrToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.crrToolBar.Location = New System.Drawing.Point(0, 13)
        Me.crrToolBar.Name = "crrToolBar"
        Me.crrToolBar.ShowItemToolTips = False
        Me.crrToolBar.Size = New System.Drawing.Size(798, 25)
        Me.crrToolBar.TabIndex = 23
        '
        'frm_clSeguimientoHistorial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 523)
        Me.Controls.Add(Me.crrToolBar)
        Me.Controls.Add(Me.pnlArticulos)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "clSeguimientoHistorial"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.pnlArticulos, 0)
        Me.Controls.SetChildIndex(Me.crrToolBar, 0)
        Me.pnlArticulos.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlArticulos As System.Windows.Forms.Panel
    Friend WithEvents ctlHistorial As ItemEditorControl
    Friend WithEvents crrToolBar As System.Windows.Forms.ToolStrip

End Class
