<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_crCuentaCorreo
    Inherits Fenleza.frmDatos

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.RadioConfigContacto = New System.Windows.Forms.RadioButton()
        Me.RadioConfigEmpresa = New System.Windows.Forms.RadioButton()
        Me.RadioConfigSistema = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextoRequerido2 = New System.Windows.Forms.TextBox()
        Me.TextoRequerido5 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.TextoRequerido6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.TextoRequerido7 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextoRequerido8 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.TextoRequerido10 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextoRequerido3 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextoRequerido1 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextoRequerido9 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ConfigurarEmailPredeterminado = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 13)
        Me.ToolStrip1.Name = StringTable.GetString(-943681590)
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(634, 25)
        Me.ToolStrip1.TabIndex = 7
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Location = New System.Drawing.Point(10, 100)
        Me.Panel1.Name = StringTable.GetString(-943684543)
        Me.Panel1.Size = New System.Drawing.Size(645, 410)
        Me.Panel1.TabIndex = 8
        '
        'Panel3
        '
        Me.Panel3.AutoScroll = True
        Me.Panel3.BackColor = System.Drawing.SystemColors.Window
        Me.Panel3.Controls.Add(Me.Panel13)
        Me.Panel3.Controls.Add(Me.Panel11)
        Me.Panel3.Controls.Add(Me.Panel10)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = StringTable.GetString(-943667909)
        Me.Panel3.Size = New System.Drawing.Size(645, 410)
        Me.Panel3.TabIndex = 0
        '
        'Panel13
        '
        Me.Panel13.AutoSize = True
        Me.Panel13.Controls.Add(Me.Panel14)
        Me.Panel13.Controls.Add(Me.Label7)
        Me.Panel13.Controls.Add(Me.Label1)
        Me.Panel13.Controls.Add(Me.TextoRequerido2)
        Me.Panel13.Controls.Add(Me.TextoRequerido5)
        Me.Panel13.Controls.Add(Me.Label10)
        Me.Panel13.Controls.Add(Me.Label8)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 314)
        Me.Panel13.Name = StringTable.GetString(-943608643)
        Me.Panel13.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel13.Size = New System.Drawing.Size(628, 134)
        Me.Panel13.TabIndex = 3
        Me.Panel13.Tag = String.Empty
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.RadioConfigContacto)
        Me.Panel14.Controls.Add(Me.RadioConfigEmpresa)
        Me.Panel14.Controls.Add(Me.RadioConfigSistema)
        Me.Panel14.Location = New System.Drawing.Point(169, 80)
        Me.Panel14.Name = StringTable.GetString(-943608629)
        Me.Panel14.Size = New System.Drawing.Size(200, 46)
        Me.Panel14.TabIndex = 8
        Me.Panel14.Tag = StringTable.GetString(-943608624)
        '
        'RadioConfigContacto
        '
        Me.RadioConfigContacto.AutoSize = True
        Me.RadioConfigContacto.Location = New System.Drawing.Point(0, 2)
        Me.RadioConfigContacto.Name = StringTable.GetString(-943608608)
        Me.RadioConfigContacto.Size = New System.Drawing.Size(65, 17)
        Me.RadioConfigContacto.TabIndex = 2
        Me.RadioConfigContacto.TabStop = True
        Me.RadioConfigContacto.Text = StringTable.GetString(-943608055)
        Me.RadioConfigContacto.UseVisualStyleBackColor = True
        '
        'RadioConfigEmpresa
        '
        Me.RadioConfigEmpresa.AutoSize = True
        Me.RadioConfigEmpresa.Location = New System.Drawing.Point(0, 25)
        Me.RadioConfigEmpresa.Name = StringTable.GetString(-943608057)
        Me.RadioConfigEmpresa.Size = New System.Drawing.Size(45, 17)
        Me.RadioConfigEmpresa.TabIndex = 3
        Me.RadioConfigEmpresa.TabStop = True
        Me.RadioConfigEmpresa.Text = StringTable.GetString(-943608020)
        Me.RadioConfigEmpresa.UseVisualStyleBackColor = True
        '
        'RadioConfigSistema
        '
        Me.RadioConfigSistema.AutoSize = True
        Me.RadioConfigSistema.Location = New System.Drawing.Point(141, 25)
        Me.RadioConfigSistema.Name = StringTable.GetString(-943608026)
        Me.RadioConfigSistema.Size = New System.Drawing.Size(45, 17)
        Me.RadioConfigSistema.TabIndex = 4
        Me.RadioConfigSistema.TabStop = True
        Me.RadioConfigSistema.Text = StringTable.GetString(-943607985)
        Me.RadioConfigSistema.UseVisualStyleBackColor = True
        Me.RadioConfigSistema.Visible = False
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label7.Font = New System.Drawing.Font(StringTable.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(5, 5)
        Me.Label7.Name = StringTable.GetString(-943658615)
        Me.Label7.Size = New System.Drawing.Size(618, 16)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = StringTable.GetString(-943607975)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 31)
        Me.Label1.Name = StringTable.GetString(-943647679)
        Me.Label1.Size = New System.Drawing.Size(160, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = StringTable.GetString(-943607975)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextoRequerido2
        '
        Me.TextoRequerido2.Location = New System.Drawing.Point(169, 28)
        Me.TextoRequerido2.Name = StringTable.GetString(-943647682)
        Me.TextoRequerido2.Size = New System.Drawing.Size(339, 20)
        Me.TextoRequerido2.TabIndex = 0
        Me.TextoRequerido2.Tag = StringTable.GetString(-943607955)
        '
        'TextoRequerido5
        '
        Me.TextoRequerido5.Location = New System.Drawing.Point(169, 54)
        Me.TextoRequerido5.Name = StringTable.GetString(-943639074)
        Me.TextoRequerido5.Size = New System.Drawing.Size(89, 20)
        Me.TextoRequerido5.TabIndex = 1
        Me.TextoRequerido5.Tag = StringTable.GetString(-943607939)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(3, 82)
        Me.Label10.Name = StringTable.GetString(-943646770)
        Me.Label10.Size = New System.Drawing.Size(160, 15)
        Me.Label10.TabIndex = 0
        Me.Label10.Tag = String.Empty
        Me.Label10.Text = StringTable.GetString(-943607923)
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(3, 57)
        Me.Label8.Name = StringTable.GetString(-943646910)
        Me.Label8.Size = New System.Drawing.Size(160, 15)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = StringTable.GetString(-943607894)
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel11
        '
        Me.Panel11.AutoSize = True
        Me.Panel11.Controls.Add(Me.TextoRequerido6)
        Me.Panel11.Controls.Add(Me.ConfigurarEmailPredeterminado)
        Me.Panel11.Controls.Add(Me.CheckBox2)
        Me.Panel11.Controls.Add(Me.TextoRequerido7)
        Me.Panel11.Controls.Add(Me.Label9)
        Me.Panel11.Controls.Add(Me.Label6)
        Me.Panel11.Controls.Add(Me.TextoRequerido8)
        Me.Panel11.Controls.Add(Me.Label17)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 167)
        Me.Panel11.Name = StringTable.GetString(-943607879)
        Me.Panel11.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel11.Size = New System.Drawing.Size(628, 147)
        Me.Panel11.TabIndex = 2
        '
        'TextoRequerido6
        '
        Me.TextoRequerido6.AutoSize = True
        Me.TextoRequerido6.Location = New System.Drawing.Point(169, 76)
        Me.TextoRequerido6.Name = StringTable.GetString(-943607884)
        Me.TextoRequerido6.Size = New System.Drawing.Size(173, 17)
        Me.TextoRequerido6.TabIndex = 2
        Me.TextoRequerido6.Tag = StringTable.GetString(-943607854)
        Me.TextoRequerido6.Text = StringTable.GetString(-943607838)
        Me.TextoRequerido6.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(169, 99)
        Me.CheckBox2.Name = StringTable.GetString(-943608314)
        Me.CheckBox2.Size = New System.Drawing.Size(218, 17)
        Me.CheckBox2.TabIndex = 3
        Me.CheckBox2.Tag = StringTable.GetString(-943608284)
        Me.CheckBox2.Text = StringTable.GetString(-943608268)
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'TextoRequerido7
        '
        Me.TextoRequerido7.Location = New System.Drawing.Point(169, 24)
        Me.TextoRequerido7.Name = StringTable.GetString(-943647730)
        Me.TextoRequerido7.Size = New System.Drawing.Size(339, 20)
        Me.TextoRequerido7.TabIndex = 0
        Me.TextoRequerido7.Tag = StringTable.GetString(-943608217)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(3, 27)
        Me.Label9.Name = StringTable.GetString(-943657760)
        Me.Label9.Size = New System.Drawing.Size(160, 15)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = StringTable.GetString(-943608201)
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 53)
        Me.Label6.Name = StringTable.GetString(-943646785)
        Me.Label6.Size = New System.Drawing.Size(160, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = StringTable.GetString(-943607894)
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextoRequerido8
        '
        Me.TextoRequerido8.Location = New System.Drawing.Point(169, 50)
        Me.TextoRequerido8.Name = StringTable.GetString(-943622280)
        Me.TextoRequerido8.Size = New System.Drawing.Size(89, 20)
        Me.TextoRequerido8.TabIndex = 1
        Me.TextoRequerido8.Tag = StringTable.GetString(-943608168)
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label17.Font = New System.Drawing.Font(StringTable.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(5, 5)
        Me.Label17.Name = StringTable.GetString(-943647950)
        Me.Label17.Size = New System.Drawing.Size(618, 16)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = StringTable.GetString(-943608152)
        '
        'Panel10
        '
        Me.Panel10.AutoSize = True
        Me.Panel10.Controls.Add(Me.TextoRequerido10)
        Me.Panel10.Controls.Add(Me.Label4)
        Me.Panel10.Controls.Add(Me.TextoRequerido3)
        Me.Panel10.Controls.Add(Me.Label16)
        Me.Panel10.Controls.Add(Me.Label15)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 89)
        Me.Panel10.Name = StringTable.GetString(-943608132)
        Me.Panel10.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel10.Size = New System.Drawing.Size(628, 78)
        Me.Panel10.TabIndex = 1
        '
        'TextoRequerido10
        '
        Me.TextoRequerido10.Location = New System.Drawing.Point(169, 24)
        Me.TextoRequerido10.Name = StringTable.GetString(-943654494)
        Me.TextoRequerido10.Size = New System.Drawing.Size(339, 20)
        Me.TextoRequerido10.TabIndex = 0
        Me.TextoRequerido10.Tag = StringTable.GetString(-943608116)
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font(StringTable.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 5)
        Me.Label4.Name = StringTable.GetString(-943658552)
        Me.Label4.Size = New System.Drawing.Size(618, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = StringTable.GetString(-943608100)
        '
        'TextoRequerido3
        '
        Me.TextoRequerido3.Location = New System.Drawing.Point(169, 50)
        Me.TextoRequerido3.Name = StringTable.GetString(-943657172)
        Me.TextoRequerido3.Size = New System.Drawing.Size(339, 20)
        Me.TextoRequerido3.TabIndex = 1
        Me.TextoRequerido3.Tag = StringTable.GetString(-943608091)
        Me.TextoRequerido3.UseSystemPasswordChar = True
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(3, 53)
        Me.Label16.Name = StringTable.GetString(-943657187)
        Me.Label16.Size = New System.Drawing.Size(160, 15)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = StringTable.GetString(-943671026)
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(3, 27)
        Me.Label15.Name = StringTable.GetString(-943665485)
        Me.Label15.Size = New System.Drawing.Size(160, 15)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = StringTable.GetString(-943672284)
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel4
        '
        Me.Panel4.AutoSize = True
        Me.Panel4.Controls.Add(Me.Button1)
        Me.Panel4.Controls.Add(Me.TextoRequerido1)
        Me.Panel4.Controls.Add(Me.CheckBox1)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.TextoRequerido9)
        Me.Panel4.Controls.Add(Me.Label14)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = StringTable.GetString(-943608075)
        Me.Panel4.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel4.Size = New System.Drawing.Size(628, 89)
        Me.Panel4.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(401, 58)
        Me.Button1.Name = StringTable.GetString(-943609597)
        Me.Button1.Size = New System.Drawing.Size(213, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.TabStop = False
        Me.Button1.Text = StringTable.GetString(-943609579)
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextoRequerido1
        '
        Me.TextoRequerido1.Location = New System.Drawing.Point(169, 32)
        Me.TextoRequerido1.Name = StringTable.GetString(-943671023)
        Me.TextoRequerido1.Size = New System.Drawing.Size(445, 20)
        Me.TextoRequerido1.TabIndex = 1
        Me.TextoRequerido1.Tag = StringTable.GetString(-943609538)
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(169, 63)
        Me.CheckBox1.Name = StringTable.GetString(-943609522)
        Me.CheckBox1.Size = New System.Drawing.Size(150, 17)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Tag = StringTable.GetString(-943609492)
        Me.CheckBox1.Text = StringTable.GetString(-943609476)
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 9)
        Me.Label2.Name = StringTable.GetString(-943669574)
        Me.Label2.Size = New System.Drawing.Size(160, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = StringTable.GetString(-943609442)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextoRequerido9
        '
        Me.TextoRequerido9.Location = New System.Drawing.Point(169, 6)
        Me.TextoRequerido9.Name = StringTable.GetString(-943667780)
        Me.TextoRequerido9.Size = New System.Drawing.Size(211, 20)
        Me.TextoRequerido9.TabIndex = 0
        Me.TextoRequerido9.Tag = StringTable.GetString(-943609416)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(3, 35)
        Me.Label14.Name = StringTable.GetString(-943669505)
        Me.Label14.Size = New System.Drawing.Size(160, 15)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = StringTable.GetString(-943713382)
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ConfigurarEmailPredeterminado
        '
        Me.ConfigurarEmailPredeterminado.AutoSize = True
        Me.ConfigurarEmailPredeterminado.Location = New System.Drawing.Point(169, 122)
        Me.ConfigurarEmailPredeterminado.Name = StringTable.GetString(-943609400)
        Me.ConfigurarEmailPredeterminado.Size = New System.Drawing.Size(128, 17)
        Me.ConfigurarEmailPredeterminado.TabIndex = 4
        Me.ConfigurarEmailPredeterminado.Tag = String.Empty
        Me.ConfigurarEmailPredeterminado.Text = StringTable.GetString(-943609386)
        Me.ConfigurarEmailPredeterminado.UseVisualStyleBackColor = True
        '
        'frm_crCuentaCorreo
        '
        Me.ClientSize = New System.Drawing.Size(634, 522)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.GetString(-943609357)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.ToolStrip1, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents RadioConfigContacto As System.Windows.Forms.RadioButton
    Friend WithEvents RadioConfigEmpresa As System.Windows.Forms.RadioButton
    Friend WithEvents RadioConfigSistema As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextoRequerido2 As System.Windows.Forms.TextBox
    Friend WithEvents TextoRequerido5 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextoRequerido7 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextoRequerido8 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents TextoRequerido10 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextoRequerido3 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextoRequerido1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextoRequerido9 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextoRequerido6 As System.Windows.Forms.CheckBox
    Friend WithEvents ConfigurarEmailPredeterminado As System.Windows.Forms.CheckBox
End Class
