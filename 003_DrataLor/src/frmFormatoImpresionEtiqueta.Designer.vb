<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFormatoImpresionEtiqueta
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PromptLabel = New System.Windows.Forms.Label()
        Me.ContentTextBox = New System.Windows.Forms.TextBox()
        Me.Toolbar = New System.Windows.Forms.ToolStrip()
        Me.SuspendLayout()
        '
        'PromptLabel
        '
        Me.PromptLabel.AutoSize = True
        Me.PromptLabel.Location = New System.Drawing.Point(13, 48)
        Me.PromptLabel.Name = "Label1"
        Me.PromptLabel.Size = New System.Drawing.Size(114, 13)
        Me.PromptLabel.TabIndex = 6
        Me.PromptLabel.Text = "Formato de impresión"
        '
        'ContentTextBox
        '
        Me.ContentTextBox.Location = New System.Drawing.Point(151, 45)
        Me.ContentTextBox.Multiline = True
        Me.ContentTextBox.Name = "txtError"
        Me.ContentTextBox.Size = New System.Drawing.Size(424, 165)
        Me.ContentTextBox.TabIndex = 7
        '
        'Toolbar
        '
        Me.Toolbar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Toolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Toolbar.Location = New System.Drawing.Point(10, 10)
        Me.Toolbar.Name = "TlbZoomEtiqueta"
        Me.Toolbar.ShowItemToolTips = False
        Me.Toolbar.Size = New System.Drawing.Size(590, 25)
        Me.Toolbar.TabIndex = 9
        '
        'frmFormatoImpresionEtiqueta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(610, 225)
        Me.Controls.Add(Me.Toolbar)
        Me.Controls.Add(Me.PromptLabel)
        Me.Controls.Add(Me.ContentTextBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFormatoImpresionEtiqueta"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmFormatoImpresionEtiqueta"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PromptLabel As System.Windows.Forms.Label
    Friend WithEvents ContentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Toolbar As System.Windows.Forms.ToolStrip

End Class
