<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_clLaborVentaReasignar
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.btn_empresaauxiliar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.te_ComentarioHistorial = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.btn_buscarcontacto = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.te_contactoempresa = New System.Windows.Forms.TextBox()
        Me.te_contactocodigo = New System.Windows.Forms.TextBox()
        Me.te_contactoaltaclave = New System.Windows.Forms.TextBox()
        Me.la_ultimallamadafecha = New System.Windows.Forms.Label()
        Me.la_cliente = New System.Windows.Forms.Label()
        Me.btn_contactoempresa = New System.Windows.Forms.Button()
        Me.la_empresa = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip3
        '
        Me.ToolStrip3.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Location = New System.Drawing.Point(5, 5)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.ShowItemToolTips = False
        Me.ToolStrip3.Size = New System.Drawing.Size(589, 25)
        Me.ToolStrip3.TabIndex = 23
        '
        'btn_empresaauxiliar
        '
        Me.btn_empresaauxiliar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_empresaauxiliar.Location = New System.Drawing.Point(172, 13)
        Me.btn_empresaauxiliar.Name = "btn_empresaauxiliar"
        Me.btn_empresaauxiliar.Size = New System.Drawing.Size(305, 22)
        Me.btn_empresaauxiliar.TabIndex = 0
        Me.btn_empresaauxiliar.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel7)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(5, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(589, 300)
        Me.Panel1.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Controls.Add(Me.Label6)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 158)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(589, 142)
        Me.Panel5.TabIndex = 3
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.te_ComentarioHistorial)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(166, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(6, 0, 5, 0)
        Me.Panel6.Size = New System.Drawing.Size(423, 142)
        Me.Panel6.TabIndex = 0
        '
        'te_ComentarioHistorial
        '
        Me.te_ComentarioHistorial.AcceptsReturn = True
        Me.te_ComentarioHistorial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.te_ComentarioHistorial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.te_ComentarioHistorial.Location = New System.Drawing.Point(6, 0)
        Me.te_ComentarioHistorial.MinimumSize = New System.Drawing.Size(2, 50)
        Me.te_ComentarioHistorial.Multiline = True
        Me.te_ComentarioHistorial.Name = "te_ComentarioHistorial"
        Me.te_ComentarioHistorial.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.te_ComentarioHistorial.Size = New System.Drawing.Size(412, 142)
        Me.te_ComentarioHistorial.TabIndex = 0
        Me.te_ComentarioHistorial.Tag = ""
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(166, 142)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = ""
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.btn_buscarcontacto)
        Me.Panel7.Controls.Add(Me.Label1)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 130)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(589, 28)
        Me.Panel7.TabIndex = 2
        '
        'btn_buscarcontacto
        '
        Me.btn_buscarcontacto.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btn_buscarcontacto.Location = New System.Drawing.Point(172, 3)
        Me.btn_buscarcontacto.Name = "btn_buscarcontacto"
        Me.btn_buscarcontacto.Size = New System.Drawing.Size(305, 22)
        Me.btn_buscarcontacto.TabIndex = 2
        Me.btn_buscarcontacto.Text = ""
        Me.btn_buscarcontacto.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(5, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(161, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = ""
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.te_contactoempresa)
        Me.Panel2.Controls.Add(Me.te_contactocodigo)
        Me.Panel2.Controls.Add(Me.te_contactoaltaclave)
        Me.Panel2.Controls.Add(Me.la_ultimallamadafecha)
        Me.Panel2.Controls.Add(Me.la_cliente)
        Me.Panel2.Controls.Add(Me.btn_contactoempresa)
        Me.Panel2.Controls.Add(Me.la_empresa)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 48)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(589, 82)
        Me.Panel2.TabIndex = 1
        '
        'te_contactoempresa
        '
        Me.te_contactoempresa.Location = New System.Drawing.Point(172, 5)
        Me.te_contactoempresa.Name = "te_contactoempresa"
        Me.te_contactoempresa.Size = New System.Drawing.Size(305, 20)
        Me.te_contactoempresa.TabIndex = 0
        Me.te_contactoempresa.Tag = ""
        '
        'te_contactocodigo
        '
        Me.te_contactocodigo.Location = New System.Drawing.Point(172, 31)
        Me.te_contactocodigo.Name = "te_contactocodigo"
        Me.te_contactocodigo.Size = New System.Drawing.Size(305, 20)
        Me.te_contactocodigo.TabIndex = 1
        Me.te_contactocodigo.Tag = ""
        '
        'te_contactoaltaclave
        '
        Me.te_contactoaltaclave.Location = New System.Drawing.Point(172, 57)
        Me.te_contactoaltaclave.Name = "te_contactoaltaclave"
        Me.te_contactoaltaclave.Size = New System.Drawing.Size(305, 20)
        Me.te_contactoaltaclave.TabIndex = 2
        Me.te_contactoaltaclave.Tag = ""
        '
        'la_ultimallamadafecha
        '
        Me.la_ultimallamadafecha.Location = New System.Drawing.Point(24, 7)
        Me.la_ultimallamadafecha.Name = "la_ultimallamadafecha"
        Me.la_ultimallamadafecha.Size = New System.Drawing.Size(142, 15)
        Me.la_ultimallamadafecha.TabIndex = 0
        Me.la_ultimallamadafecha.Text = ""
        Me.la_ultimallamadafecha.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'la_cliente
        '
        Me.la_cliente.Location = New System.Drawing.Point(24, 34)
        Me.la_cliente.Name = "la_cliente"
        Me.la_cliente.Size = New System.Drawing.Size(142, 15)
        Me.la_cliente.TabIndex = 0
        Me.la_cliente.Text = ""
        Me.la_cliente.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btn_contactoempresa
        '
        Me.btn_contactoempresa.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btn_contactoempresa.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_contactoempresa.Font = New System.Drawing.Font("", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_contactoempresa.Location = New System.Drawing.Point(483, 5)
        Me.btn_contactoempresa.Name = "btn_contactoempresa"
        Me.btn_contactoempresa.Size = New System.Drawing.Size(21, 20)
        Me.btn_contactoempresa.TabIndex = 1000
        Me.btn_contactoempresa.TabStop = False
        Me.btn_contactoempresa.Text = ""
        Me.btn_contactoempresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_contactoempresa.UseVisualStyleBackColor = False
        Me.btn_contactoempresa.Visible = False
        '
        'la_empresa
        '
        Me.la_empresa.Location = New System.Drawing.Point(24, 60)
        Me.la_empresa.Name = "la_empresa"
        Me.la_empresa.Size = New System.Drawing.Size(142, 15)
        Me.la_empresa.TabIndex = 0
        Me.la_empresa.Text = ""
        Me.la_empresa.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btn_empresaauxiliar)
        Me.Panel4.Controls.Add(Me.Label19)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(589, 48)
        Me.Panel4.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(22, 18)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(144, 13)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = ""
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frm_clLaborVentaReasignar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(599, 335)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_clLaborVentaReasignar"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowInTaskbar = False
        Me.Text = "frm_clLaborVentaReasignar"
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_empresaauxiliar As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents te_contactoempresa As System.Windows.Forms.TextBox
    Friend WithEvents te_contactocodigo As System.Windows.Forms.TextBox
    Friend WithEvents te_contactoaltaclave As System.Windows.Forms.TextBox
    Friend WithEvents la_ultimallamadafecha As System.Windows.Forms.Label
    Friend WithEvents la_cliente As System.Windows.Forms.Label
    Friend WithEvents btn_contactoempresa As System.Windows.Forms.Button
    Friend WithEvents la_empresa As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents te_ComentarioHistorial As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents btn_buscarcontacto As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
