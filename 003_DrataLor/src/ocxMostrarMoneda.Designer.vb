<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ocxMostrarMoneda
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtMon As System.Windows.Forms.TextBox
    Friend WithEvents btnCambiar As System.Windows.Forms.Button
    Friend WithEvents picBandera As System.Windows.Forms.PictureBox
    Friend WithEvents pnlMon As System.Windows.Forms.Panel
    Friend WithEvents lblTexto As System.Windows.Forms.Label
    Friend WithEvents txtTexto As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtMon = New System.Windows.Forms.TextBox()
        Me.btnCambiar = New System.Windows.Forms.Button()
        Me.picBandera = New System.Windows.Forms.PictureBox()
        Me.pnlMon = New System.Windows.Forms.Panel()
        Me.txtTexto = New System.Windows.Forms.TextBox()
        Me.lblTexto = New System.Windows.Forms.Label()
        CType(Me.picBandera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMon.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtMon
        '
        Me.txtMon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMon.Location = New System.Drawing.Point(0, 0)
        Me.txtMon.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.txtMon.Name = "txtMon"
        Me.txtMon.Size = New System.Drawing.Size(148, 20)
        Me.txtMon.TabIndex = 0
        '
        'btnCambiar
        '
        Me.btnCambiar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnCambiar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCambiar.Font = New System.Drawing.Font("Wingdings", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCambiar.Location = New System.Drawing.Point(176, 0)
        Me.btnCambiar.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnCambiar.Name = "btnCambiar"
        Me.btnCambiar.Size = New System.Drawing.Size(21, 20)
        Me.btnCambiar.TabIndex = 1
        Me.btnCambiar.TabStop = False
        Me.btnCambiar.Text = "*"
        Me.btnCambiar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCambiar.UseVisualStyleBackColor = False
        Me.btnCambiar.Visible = False
        '
        'picBandera
        '
        Me.picBandera.Location = New System.Drawing.Point(154, 3)
        Me.picBandera.Name = "picBandera"
        Me.picBandera.Size = New System.Drawing.Size(16, 11)
        Me.picBandera.TabIndex = 3
        Me.picBandera.TabStop = False
        '
        'pnlMon
        '
        Me.pnlMon.AutoSize = True
        Me.pnlMon.Controls.Add(Me.picBandera)
        Me.pnlMon.Controls.Add(Me.btnCambiar)
        Me.pnlMon.Controls.Add(Me.txtTexto)
        Me.pnlMon.Controls.Add(Me.txtMon)
        Me.pnlMon.Controls.Add(Me.lblTexto)
        Me.pnlMon.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMon.Location = New System.Drawing.Point(0, 0)
        Me.pnlMon.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlMon.Name = "pnlMon"
        Me.pnlMon.Size = New System.Drawing.Size(517, 20)
        Me.pnlMon.TabIndex = 4
        '
        'txtTexto
        '
        Me.txtTexto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTexto.Location = New System.Drawing.Point(175, 0)
        Me.txtTexto.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.txtTexto.Name = "txtTexto"
        Me.txtTexto.Size = New System.Drawing.Size(148, 20)
        Me.txtTexto.TabIndex = 1
        '
        'lblTexto
        '
        Me.lblTexto.AutoSize = True
        Me.lblTexto.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexto.Location = New System.Drawing.Point(176, 3)
        Me.lblTexto.Name = "lblTexto"
        Me.lblTexto.Size = New System.Drawing.Size(0, 13)
        Me.lblTexto.TabIndex = 1
        '
        'ocxMostrarMoneda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlMon)
        Me.Name = "ocxMostrarMoneda"
        Me.Size = New System.Drawing.Size(517, 226)
        CType(Me.picBandera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMon.ResumeLayout(False)
        Me.pnlMon.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
