<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductoCompetencia
    Inherits ClaveCFG.frmDatos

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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlPanel = New System.Windows.Forms.Panel
        Me.pnlDetalle = New System.Windows.Forms.Panel
        Me.txtDescripcion = New System.Windows.Forms.TextBox
        Me.lblDescripcion = New System.Windows.Forms.Label
        Me.stsSegundario = New System.Windows.Forms.ToolStrip
        Me.pnlPanel.SuspendLayout()
        Me.pnlDetalle.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPanel
        '
        Me.pnlPanel.BackColor = System.Drawing.SystemColors.Control
        Me.pnlPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPanel.Controls.Add(Me.pnlDetalle)
        Me.pnlPanel.Location = New System.Drawing.Point(12, 83)
        Me.pnlPanel.Name = StringResolver.Decode(-2072616424)
        Me.pnlPanel.Size = New System.Drawing.Size(587, 70)
        Me.pnlPanel.TabIndex = 3
        '
        'pnlDetalle
        '
        Me.pnlDetalle.AutoScroll = True
        Me.pnlDetalle.BackColor = System.Drawing.SystemColors.Window
        Me.pnlDetalle.Controls.Add(Me.txtDescripcion)
        Me.pnlDetalle.Controls.Add(Me.lblDescripcion)
        Me.pnlDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDetalle.Location = New System.Drawing.Point(0, 0)
        Me.pnlDetalle.Name = "pnlDetalle"
        Me.pnlDetalle.Size = New System.Drawing.Size(585, 68)
        Me.pnlDetalle.TabIndex = 0
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(169, 12)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(392, 20)
        Me.txtDescripcion.TabIndex = 0
        Me.txtDescripcion.Tag = "0"
        '
        'lblDescripcion
        '
        Me.lblDescripcion.Location = New System.Drawing.Point(3, 15)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(160, 15)
        Me.lblDescripcion.TabIndex = 0
        Me.lblDescripcion.Text = "Descripción:"
        Me.lblDescripcion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'stsSegundario
        '
        Me.stsSegundario.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.stsSegundario.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.stsSegundario.Location = New System.Drawing.Point(0, 27)
        Me.stsSegundario.Name = "stsSegundario"
        Me.stsSegundario.ShowItemToolTips = False
        Me.stsSegundario.Size = New System.Drawing.Size(637, 25)
        Me.stsSegundario.TabIndex = 11
        '
        'frmProductoCompetencia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(637, 155)
        Me.Controls.Add(Me.stsSegundario)
        Me.Controls.Add(Me.pnlPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmProductoCompetencia"
        Me.Controls.SetChildIndex(Me.pnlPanel, 0)
        Me.Controls.SetChildIndex(Me.stsSegundario, 0)
        Me.pnlPanel.ResumeLayout(False)
        Me.pnlDetalle.ResumeLayout(False)
        Me.pnlDetalle.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlPanel As System.Windows.Forms.Panel
    Friend WithEvents pnlDetalle As System.Windows.Forms.Panel
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents stsSegundario As System.Windows.Forms.ToolStrip
End Class
