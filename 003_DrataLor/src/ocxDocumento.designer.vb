<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ocxDocumento
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlBase = New System.Windows.Forms.Panel()
        Me.txtDocumento = New System.Windows.Forms.TextBox()
        Me.cmdGuardar = New System.Windows.Forms.Button()
        Me.lblTexto = New System.Windows.Forms.Label()
        Me.pnlBase.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBase
        '
        Me.pnlBase.AutoSize = True
        Me.pnlBase.Controls.Add(Me.txtDocumento)
        Me.pnlBase.Controls.Add(Me.cmdGuardar)
        Me.pnlBase.Controls.Add(Me.lblTexto)
        Me.pnlBase.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBase.Location = New System.Drawing.Point(0, 0)
        Me.pnlBase.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlBase.Name = "pnlBase"
        Me.pnlBase.Size = New System.Drawing.Size(458, 20)
        Me.pnlBase.TabIndex = 3
        '
        'txtDocumento
        '
        Me.txtDocumento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDocumento.Location = New System.Drawing.Point(0, 0)
        Me.txtDocumento.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.txtDocumento.Name = "txtDocumento"
        Me.txtDocumento.ShortcutsEnabled = False
        Me.txtDocumento.Size = New System.Drawing.Size(84, 20)
        Me.txtDocumento.TabIndex = 0
        '
        'cmdGuardar
        '
        Me.cmdGuardar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdGuardar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdGuardar.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGuardar.Location = New System.Drawing.Point(90, 0)
        Me.cmdGuardar.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.cmdGuardar.Name = "cmdGuardar"
        Me.cmdGuardar.Size = New System.Drawing.Size(21, 20)
        Me.cmdGuardar.TabIndex = 1
        Me.cmdGuardar.TabStop = False
        Me.cmdGuardar.Text = "q"
        Me.cmdGuardar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdGuardar.UseVisualStyleBackColor = False
        Me.cmdGuardar.Visible = False
        '
        'lblTexto
        '
        Me.lblTexto.AutoSize = True
        Me.lblTexto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexto.Location = New System.Drawing.Point(90, 3)
        Me.lblTexto.Name = "lblTexto"
        Me.lblTexto.Size = New System.Drawing.Size(0, 13)
        Me.lblTexto.TabIndex = 3
        '
        'ocxDocumento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.pnlBase)
        Me.Name = "ocxDocumento"
        Me.Size = New System.Drawing.Size(458, 394)
        Me.pnlBase.ResumeLayout(False)
        Me.pnlBase.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlBase As System.Windows.Forms.Panel
    Friend WithEvents txtDocumento As System.Windows.Forms.TextBox
    Private WithEvents cmdGuardar As System.Windows.Forms.Button
    Friend WithEvents lblTexto As System.Windows.Forms.Label

End Class
