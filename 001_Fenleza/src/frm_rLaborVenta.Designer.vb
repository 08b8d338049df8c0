Partial Public Class frm_rLaborVenta
    Inherits frmDatos

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel01 = New System.Windows.Forms.Panel()
        Me.Panel02 = New System.Windows.Forms.Panel()
        Me.CustomerCode = New DrataLor.ocxCodigoCliente()
        Me.Panel03 = New System.Windows.Forms.Panel()
        Me.RadioButton01 = New System.Windows.Forms.RadioButton()
        Me.RadioButton02 = New System.Windows.Forms.RadioButton()
        Me.Panel04 = New System.Windows.Forms.Panel()
        Me.Panel05 = New System.Windows.Forms.Panel()
        Me.Panel06 = New System.Windows.Forms.Panel()
        Me.FifthOption = New System.Windows.Forms.RadioButton()
        Me.FourthOption = New System.Windows.Forms.RadioButton()
        Me.SixthOption = New System.Windows.Forms.RadioButton()
        Me.ThirdOption = New System.Windows.Forms.RadioButton()
        Me.RadioButton17 = New System.Windows.Forms.RadioButton()
        Me.RadioButton18 = New System.Windows.Forms.RadioButton()
        Me.RadioButton16 = New System.Windows.Forms.RadioButton()
        Me.RadioButton19 = New System.Windows.Forms.RadioButton()
        Me.RadioButton20 = New System.Windows.Forms.RadioButton()
        Me.FirstOption = New System.Windows.Forms.RadioButton()
        Me.SecondOption = New System.Windows.Forms.RadioButton()
        Me.RadioButton03 = New System.Windows.Forms.RadioButton()
        Me.Label01 = New System.Windows.Forms.Label()
        Me.OptionsPanel = New System.Windows.Forms.Panel()
        Me.EighthOption = New System.Windows.Forms.RadioButton()
        Me.NinthOption = New System.Windows.Forms.RadioButton()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.TenthOption = New System.Windows.Forms.RadioButton()
        Me.EleventhOption = New System.Windows.Forms.RadioButton()
        Me.RadioButton13 = New System.Windows.Forms.RadioButton()
        Me.RadioButton14 = New System.Windows.Forms.RadioButton()
        Me.RadioButton15 = New System.Windows.Forms.RadioButton()
        Me.Label02 = New System.Windows.Forms.Label()
        Me.Panel07 = New System.Windows.Forms.Panel()
        Me.DateSelection = New DrataLor.ocxSeleccionFecha()
        Me.Panel08 = New System.Windows.Forms.Panel()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPage = New System.Windows.Forms.TabPage()
        Me.DataGridView = New System.Windows.Forms.DataGridView()
        Me.SearchControl = New DrataLor.ocxBuscar()
        Me.Commands01 = New DrataLor.ocxComandos()
        Me.Commands02 = New DrataLor.ocxComandos()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.Panel09 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.TwelfthOption = New System.Windows.Forms.RadioButton()
        Me.ThirteenthOption = New System.Windows.Forms.RadioButton()
        Me.FourteenthOption = New System.Windows.Forms.RadioButton()
        Me.FifteenthOption = New System.Windows.Forms.RadioButton()
        Me.SixteenthOption = New System.Windows.Forms.RadioButton()
        Me.SeventeenthOption = New System.Windows.Forms.RadioButton()
        Me.RadioButton07 = New System.Windows.Forms.RadioButton()
        Me.RadioButton08 = New System.Windows.Forms.RadioButton()
        Me.RadioButton09 = New System.Windows.Forms.RadioButton()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.RadioButton11 = New System.Windows.Forms.RadioButton()
        Me.RadioButton12 = New System.Windows.Forms.RadioButton()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.ToggleOption = New System.Windows.Forms.RadioButton()
        Me.RadioButton04 = New System.Windows.Forms.RadioButton()
        Me.RadioButton05 = New System.Windows.Forms.RadioButton()
        Me.RadioButton06 = New System.Windows.Forms.RadioButton()
        Me.Panel01.SuspendLayout()
        Me.Panel02.SuspendLayout()
        Me.Panel03.SuspendLayout()
        Me.Panel04.SuspendLayout()
        Me.Panel05.SuspendLayout()
        Me.Panel06.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel07.SuspendLayout()
        Me.Panel08.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.TabPage.SuspendLayout()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel09.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel01
        '
        Me.Panel01.Controls.Add(Me.Panel02)
        Me.Panel01.Location = New System.Drawing.Point(446, 359)
        Me.Panel01.Name = StringDecoder.GetString(-943585474)
        Me.Panel01.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel01.Size = New System.Drawing.Size(347, 82)
        Me.Panel01.TabIndex = 32
        '
        'Panel02
        '
        Me.Panel02.AutoSize = True
        Me.Panel02.BackColor = System.Drawing.Color.White
        Me.Panel02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel02.Controls.Add(Me.CustomerCode)
        Me.Panel02.Controls.Add(Me.Panel03)
        Me.Panel02.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel02.Location = New System.Drawing.Point(3, 3)
        Me.Panel02.Name = StringDecoder.GetString(-943585455)
        Me.Panel02.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.Panel02.Size = New System.Drawing.Size(341, 76)
        Me.Panel02.TabIndex = 3
        '
        'CustomerCode
        '
        Me.CustomerCode.AutoScroll = True
        Me.CustomerCode.BackColor = System.Drawing.SystemColors.Window
        Me.CustomerCode.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomerCode.IndiceCliente = CType(0, Long)
        Me.CustomerCode.IndiceDireccion = CType(0, Long)
        Me.CustomerCode.Location = New System.Drawing.Point(5, 49)
        Me.CustomerCode.Name = StringDecoder.GetString(-943654538)
        Me.CustomerCode.Size = New System.Drawing.Size(620, 20)
        Me.CustomerCode.TabIndex = 1
        '
        'Panel03
        '
        Me.Panel03.AutoSize = True
        Me.Panel03.Controls.Add(Me.RadioButton01)
        Me.Panel03.Controls.Add(Me.RadioButton02)
        Me.Panel03.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel03.Location = New System.Drawing.Point(5, 5)
        Me.Panel03.Name = StringDecoder.GetString(-943585416)
        Me.Panel03.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.Panel03.Size = New System.Drawing.Size(329, 44)
        Me.Panel03.TabIndex = 0
        Me.Panel03.Tag = StringDecoder.GetString(-943585393)
        '
        'RadioButton01
        '
        Me.RadioButton01.AutoSize = True
        Me.RadioButton01.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton01.Location = New System.Drawing.Point(0, 17)
        Me.RadioButton01.Name = StringDecoder.GetString(-943585385)
        Me.RadioButton01.Size = New System.Drawing.Size(329, 17)
        Me.RadioButton01.TabIndex = 1
        Me.RadioButton01.TabStop = True
        Me.RadioButton01.Tag = StringDecoder.GetString(-943598407)
        Me.RadioButton01.Text = StringDecoder.GetString(-943585358)
        Me.RadioButton01.UseVisualStyleBackColor = True
        '
        'RadioButton02
        '
        Me.RadioButton02.AutoSize = True
        Me.RadioButton02.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton02.Location = New System.Drawing.Point(0, 0)
        Me.RadioButton02.Name = StringDecoder.GetString(-943585328)
        Me.RadioButton02.Size = New System.Drawing.Size(329, 17)
        Me.RadioButton02.TabIndex = 0
        Me.RadioButton02.TabStop = True
        Me.RadioButton02.Tag = StringDecoder.GetString(-943702969)
        Me.RadioButton02.Text = StringDecoder.GetString(-943598359)
        Me.RadioButton02.UseVisualStyleBackColor = True
        '
        'Panel04
        '
        Me.Panel04.Controls.Add(Me.Panel05)
        Me.Panel04.Location = New System.Drawing.Point(506, 53)
        Me.Panel04.Name = StringDecoder.GetString(-943598537)
        Me.Panel04.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel04.Size = New System.Drawing.Size(260, 300)
        Me.Panel04.TabIndex = 31
        '
        'Panel05
        '
        Me.Panel05.AutoScroll = True
        Me.Panel05.BackColor = System.Drawing.Color.White
        Me.Panel05.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel05.Controls.Add(Me.Panel06)
        Me.Panel05.Controls.Add(Me.OptionsPanel)
        Me.Panel05.Controls.Add(Me.Panel13)
        Me.Panel05.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel05.Location = New System.Drawing.Point(3, 3)
        Me.Panel05.Name = StringDecoder.GetString(-943598497)
        Me.Panel05.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.Panel05.Size = New System.Drawing.Size(254, 294)
        Me.Panel05.TabIndex = 3
        '
        'Panel06
        '
        Me.Panel06.AutoSize = True
        Me.Panel06.Controls.Add(Me.FifthOption)
        Me.Panel06.Controls.Add(Me.FourthOption)
        Me.Panel06.Controls.Add(Me.SixthOption)
        Me.Panel06.Controls.Add(Me.ThirdOption)
        Me.Panel06.Controls.Add(Me.RadioButton17)
        Me.Panel06.Controls.Add(Me.RadioButton18)
        Me.Panel06.Controls.Add(Me.RadioButton16)
        Me.Panel06.Controls.Add(Me.RadioButton19)
        Me.Panel06.Controls.Add(Me.RadioButton20)
        Me.Panel06.Controls.Add(Me.FirstOption)
        Me.Panel06.Controls.Add(Me.SecondOption)
        Me.Panel06.Controls.Add(Me.RadioButton03)
        Me.Panel06.Controls.Add(Me.Label01)
        Me.Panel06.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel06.Location = New System.Drawing.Point(5, 176)
        Me.Panel06.Name = StringDecoder.GetString(-943585281)
        Me.Panel06.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.Panel06.Size = New System.Drawing.Size(225, 230)
        Me.Panel06.TabIndex = 2
        Me.Panel06.Tag = StringDecoder.GetString(-943585778)
        '
        'FifthOption
        '
        Me.FifthOption.AutoSize = True
        Me.FifthOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.FifthOption.Location = New System.Drawing.Point(0, 203)
        Me.FifthOption.Name = StringDecoder.GetString(-943585735)
        Me.FifthOption.Size = New System.Drawing.Size(225, 17)
        Me.FifthOption.TabIndex = 11
        Me.FifthOption.TabStop = True
        Me.FifthOption.Tag = StringDecoder.GetString(-943585718)
        Me.FifthOption.Text = StringDecoder.GetString(-943585571)
        Me.FifthOption.UseVisualStyleBackColor = True
        '
        'FourthOption
        '
        Me.FourthOption.AutoSize = True
        Me.FourthOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.FourthOption.Location = New System.Drawing.Point(0, 186)
        Me.FourthOption.Name = StringDecoder.GetString(-943579128)
        Me.FourthOption.Size = New System.Drawing.Size(225, 17)
        Me.FourthOption.TabIndex = 10
        Me.FourthOption.TabStop = True
        Me.FourthOption.Tag = StringDecoder.GetString(-943598370)
        Me.FourthOption.Text = StringDecoder.GetString(-943706139)
        Me.FourthOption.UseVisualStyleBackColor = True
        '
        'SixthOption
        '
        Me.SixthOption.AutoSize = True
        Me.SixthOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.SixthOption.Location = New System.Drawing.Point(0, 169)
        Me.SixthOption.Name = StringDecoder.GetString(-943578643)
        Me.SixthOption.Size = New System.Drawing.Size(225, 17)
        Me.SixthOption.TabIndex = 9
        Me.SixthOption.TabStop = True
        Me.SixthOption.Tag = StringDecoder.GetString(-943578639)
        Me.SixthOption.Text = StringDecoder.GetString(-943614246)
        Me.SixthOption.UseVisualStyleBackColor = True
        '
        'ThirdOption
        '
        Me.ThirdOption.AutoSize = True
        Me.ThirdOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.ThirdOption.Location = New System.Drawing.Point(0, 152)
        Me.ThirdOption.Name = StringDecoder.GetString(-943576880)
        Me.ThirdOption.Size = New System.Drawing.Size(225, 17)
        Me.ThirdOption.TabIndex = 8
        Me.ThirdOption.TabStop = True
        Me.ThirdOption.Tag = StringDecoder.GetString(-943576860)
        Me.ThirdOption.Text = StringDecoder.GetString(-943551781)
        Me.ThirdOption.UseVisualStyleBackColor = True
        '
        'RadioButton17
        '
        Me.RadioButton17.AutoSize = True
        Me.RadioButton17.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton17.Location = New System.Drawing.Point(0, 135)
        Me.RadioButton17.Name = StringDecoder.GetString(-943585577)
        Me.RadioButton17.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton17.TabIndex = 7
        Me.RadioButton17.TabStop = True
        Me.RadioButton17.Tag = StringDecoder.GetString(-943598475)
        Me.RadioButton17.Text = StringDecoder.GetString(-943551763)
        Me.RadioButton17.UseVisualStyleBackColor = True
        '
        'RadioButton18
        '
        Me.RadioButton18.AutoSize = True
        Me.RadioButton18.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton18.Location = New System.Drawing.Point(0, 118)
        Me.RadioButton18.Name = StringDecoder.GetString(-943585683)
        Me.RadioButton18.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton18.TabIndex = 6
        Me.RadioButton18.TabStop = True
        Me.RadioButton18.Tag = StringDecoder.GetString(-943598433)
        Me.RadioButton18.Text = StringDecoder.GetString(-943551755)
        Me.RadioButton18.UseVisualStyleBackColor = True
        '
        'RadioButton16
        '
        Me.RadioButton16.AutoSize = True
        Me.RadioButton16.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton16.Location = New System.Drawing.Point(0, 101)
        Me.RadioButton16.Name = StringDecoder.GetString(-943585544)
        Me.RadioButton16.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton16.TabIndex = 5
        Me.RadioButton16.TabStop = True
        Me.RadioButton16.Tag = StringDecoder.GetString(-943598407)
        Me.RadioButton16.Text = StringDecoder.GetString(-943540966)
        Me.RadioButton16.UseVisualStyleBackColor = True
        '
        'RadioButton19
        '
        Me.RadioButton19.AutoSize = True
        Me.RadioButton19.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton19.Location = New System.Drawing.Point(0, 84)
        Me.RadioButton19.Name = StringDecoder.GetString(-943585764)
        Me.RadioButton19.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton19.TabIndex = 4
        Me.RadioButton19.TabStop = True
        Me.RadioButton19.Tag = StringDecoder.GetString(-943585759)
        Me.RadioButton19.Text = StringDecoder.GetString(-943578854)
        Me.RadioButton19.UseVisualStyleBackColor = True
        '
        'RadioButton20
        '
        Me.RadioButton20.AutoSize = True
        Me.RadioButton20.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton20.Location = New System.Drawing.Point(0, 67)
        Me.RadioButton20.Name = StringDecoder.GetString(-943585666)
        Me.RadioButton20.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton20.TabIndex = 3
        Me.RadioButton20.TabStop = True
        Me.RadioButton20.Tag = StringDecoder.GetString(-943585661)
        Me.RadioButton20.Text = StringDecoder.GetString(-943639126)
        Me.RadioButton20.UseVisualStyleBackColor = True
        '
        'FirstOption
        '
        Me.FirstOption.AutoSize = True
        Me.FirstOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.FirstOption.Location = New System.Drawing.Point(0, 50)
        Me.FirstOption.Name = StringDecoder.GetString(-943585637)
        Me.FirstOption.Size = New System.Drawing.Size(225, 17)
        Me.FirstOption.TabIndex = 2
        Me.FirstOption.TabStop = True
        Me.FirstOption.Tag = StringDecoder.GetString(-943624215)
        Me.FirstOption.Text = StringDecoder.GetString(-943578776)
        Me.FirstOption.UseVisualStyleBackColor = True
        '
        'SecondOption
        '
        Me.SecondOption.AutoSize = True
        Me.SecondOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.SecondOption.Location = New System.Drawing.Point(0, 33)
        Me.SecondOption.Name = StringDecoder.GetString(-943585616)
        Me.SecondOption.Size = New System.Drawing.Size(225, 17)
        Me.SecondOption.TabIndex = 1
        Me.SecondOption.TabStop = True
        Me.SecondOption.Tag = StringDecoder.GetString(-943585595)
        Me.SecondOption.Text = StringDecoder.GetString(-943618946)
        Me.SecondOption.UseVisualStyleBackColor = True
        '
        'RadioButton03
        '
        Me.RadioButton03.AutoSize = True
        Me.RadioButton03.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton03.Location = New System.Drawing.Point(0, 16)
        Me.RadioButton03.Name = StringDecoder.GetString(-943587056)
        Me.RadioButton03.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton03.TabIndex = 0
        Me.RadioButton03.TabStop = True
        Me.RadioButton03.Tag = StringDecoder.GetString(-943702969)
        Me.RadioButton03.Text = StringDecoder.GetString(-943587035)
        Me.RadioButton03.UseVisualStyleBackColor = True
        '
        'Label01
        '
        Me.Label01.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label01.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label01.Location = New System.Drawing.Point(0, 0)
        Me.Label01.Name = StringDecoder.GetString(-943667754)
        Me.Label01.Size = New System.Drawing.Size(225, 16)
        Me.Label01.TabIndex = 10
        Me.Label01.Text = StringDecoder.GetString(-943586999)
        '
        'OptionsPanel
        '
        Me.OptionsPanel.AutoSize = True
        Me.OptionsPanel.Controls.Add(Me.EighthOption)
        Me.OptionsPanel.Controls.Add(Me.NinthOption)
        Me.OptionsPanel.Controls.Add(Me.TitleLabel)
        Me.OptionsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionsPanel.Location = New System.Drawing.Point(5, 116)
        Me.OptionsPanel.Name = StringDecoder.GetString(-943572931)
        Me.OptionsPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.OptionsPanel.Size = New System.Drawing.Size(225, 60)
        Me.OptionsPanel.TabIndex = 1
        Me.OptionsPanel.Tag = StringDecoder.GetString(-943572923)
        '
        'EighthOption
        '
        Me.EighthOption.AutoSize = True
        Me.EighthOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.EighthOption.Location = New System.Drawing.Point(0, 33)
        Me.EighthOption.Name = StringDecoder.GetString(-943572888)
        Me.EighthOption.Size = New System.Drawing.Size(225, 17)
        Me.EighthOption.TabIndex = 1
        Me.EighthOption.TabStop = True
        Me.EighthOption.Tag = StringDecoder.GetString(-943598407)
        Me.EighthOption.Text = StringDecoder.GetString(-943642820)
        Me.EighthOption.UseVisualStyleBackColor = True
        '
        'NinthOption
        '
        Me.NinthOption.AutoSize = True
        Me.NinthOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.NinthOption.Location = New System.Drawing.Point(0, 16)
        Me.NinthOption.Name = StringDecoder.GetString(-943572877)
        Me.NinthOption.Size = New System.Drawing.Size(225, 17)
        Me.NinthOption.TabIndex = 0
        Me.NinthOption.TabStop = True
        Me.NinthOption.Tag = StringDecoder.GetString(-943702969)
        Me.NinthOption.Text = StringDecoder.GetString(-943540945)
        Me.NinthOption.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TitleLabel.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.TitleLabel.Name = StringDecoder.GetString(-943676248)
        Me.TitleLabel.Size = New System.Drawing.Size(225, 16)
        Me.TitleLabel.TabIndex = 10
        Me.TitleLabel.Text = StringDecoder.GetString(-943587298)
        '
        'Panel13
        '
        Me.Panel13.AutoSize = True
        Me.Panel13.Controls.Add(Me.TenthOption)
        Me.Panel13.Controls.Add(Me.EleventhOption)
        Me.Panel13.Controls.Add(Me.RadioButton13)
        Me.Panel13.Controls.Add(Me.RadioButton14)
        Me.Panel13.Controls.Add(Me.RadioButton15)
        Me.Panel13.Controls.Add(Me.Label02)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(5, 5)
        Me.Panel13.Name = StringDecoder.GetString(-943598491)
        Me.Panel13.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.Panel13.Size = New System.Drawing.Size(225, 111)
        Me.Panel13.TabIndex = 0
        Me.Panel13.Tag = StringDecoder.GetString(-943587267)
        '
        'TenthOption
        '
        Me.TenthOption.AutoSize = True
        Me.TenthOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.TenthOption.Location = New System.Drawing.Point(0, 84)
        Me.TenthOption.Name = StringDecoder.GetString(-943540928)
        Me.TenthOption.Size = New System.Drawing.Size(225, 17)
        Me.TenthOption.TabIndex = 12
        Me.TenthOption.TabStop = True
        Me.TenthOption.Tag = StringDecoder.GetString(-943585595)
        Me.TenthOption.Text = StringDecoder.GetString(-943540907)
        Me.TenthOption.UseVisualStyleBackColor = True
        '
        'EleventhOption
        '
        Me.EleventhOption.AutoSize = True
        Me.EleventhOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.EleventhOption.Location = New System.Drawing.Point(0, 67)
        Me.EleventhOption.Name = StringDecoder.GetString(-943540891)
        Me.EleventhOption.Size = New System.Drawing.Size(225, 17)
        Me.EleventhOption.TabIndex = 4
        Me.EleventhOption.TabStop = True
        Me.EleventhOption.Tag = StringDecoder.GetString(-943598475)
        Me.EleventhOption.Text = StringDecoder.GetString(-943540874)
        Me.EleventhOption.UseVisualStyleBackColor = True
        '
        'RadioButton13
        '
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton13.Location = New System.Drawing.Point(0, 50)
        Me.RadioButton13.Name = StringDecoder.GetString(-943612274)
        Me.RadioButton13.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton13.TabIndex = 2
        Me.RadioButton13.TabStop = True
        Me.RadioButton13.Tag = StringDecoder.GetString(-943598433)
        Me.RadioButton13.Text = StringDecoder.GetString(-943570542)
        Me.RadioButton13.UseVisualStyleBackColor = True
        '
        'RadioButton14
        '
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton14.Location = New System.Drawing.Point(0, 33)
        Me.RadioButton14.Name = StringDecoder.GetString(-943613619)
        Me.RadioButton14.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton14.TabIndex = 1
        Me.RadioButton14.TabStop = True
        Me.RadioButton14.Tag = StringDecoder.GetString(-943598407)
        Me.RadioButton14.Text = StringDecoder.GetString(-943570500)
        Me.RadioButton14.UseVisualStyleBackColor = True
        '
        'RadioButton15
        '
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton15.Location = New System.Drawing.Point(0, 16)
        Me.RadioButton15.Name = StringDecoder.GetString(-943613656)
        Me.RadioButton15.Size = New System.Drawing.Size(225, 17)
        Me.RadioButton15.TabIndex = 0
        Me.RadioButton15.TabStop = True
        Me.RadioButton15.Tag = StringDecoder.GetString(-943702969)
        Me.RadioButton15.Text = StringDecoder.GetString(-943570492)
        Me.RadioButton15.UseVisualStyleBackColor = True
        '
        'Label02
        '
        Me.Label02.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label02.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label02.Location = New System.Drawing.Point(0, 0)
        Me.Label02.Name = StringDecoder.GetString(-943676299)
        Me.Label02.Size = New System.Drawing.Size(225, 16)
        Me.Label02.TabIndex = 10
        Me.Label02.Text = StringDecoder.GetString(-943598366)
        '
        'Panel07
        '
        Me.Panel07.Controls.Add(Me.DateSelection)
        Me.Panel07.Location = New System.Drawing.Point(772, 19)
        Me.Panel07.Name = StringDecoder.GetString(-943587211)
        Me.Panel07.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel07.Size = New System.Drawing.Size(245, 243)
        Me.Panel07.TabIndex = 30
        Me.Panel07.Visible = False
        '
        'DateSelection
        '
        Me.DateSelection.AutoSize = True
        Me.DateSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateSelection.FechaIni = New Date(2013, 8, 30, 11, 39, 50, 921)
        Me.DateSelection.Location = New System.Drawing.Point(3, 3)
        Me.DateSelection.Name = StringDecoder.GetString(-943587173)
        Me.DateSelection.Size = New System.Drawing.Size(239, 237)
        Me.DateSelection.TabIndex = 0
        Me.DateSelection.TipoFecha = CType(0, Byte)
        '
        'Panel08
        '
        Me.Panel08.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel08.Controls.Add(Me.TabControl)
        Me.Panel08.Controls.Add(Me.SearchControl)
        Me.Panel08.Controls.Add(Me.Commands01)
        Me.Panel08.Controls.Add(Me.Commands02)
        Me.Panel08.Controls.Add(Me.ToolStrip)
        Me.Panel08.Location = New System.Drawing.Point(74, 95)
        Me.Panel08.Name = StringDecoder.GetString(-943684543)
        Me.Panel08.Size = New System.Drawing.Size(364, 255)
        Me.Panel08.TabIndex = 33
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPage)
        Me.TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl.Location = New System.Drawing.Point(0, 130)
        Me.TabControl.Name = StringDecoder.GetString(-943586072)
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(362, 123)
        Me.TabControl.TabIndex = 0
        '
        'TabPage
        '
        Me.TabPage.Controls.Add(Me.DataGridView)
        Me.TabPage.Location = New System.Drawing.Point(4, 22)
        Me.TabPage.Name = StringDecoder.GetString(-943586056)
        Me.TabPage.Size = New System.Drawing.Size(354, 97)
        Me.TabPage.TabIndex = 1
        Me.TabPage.Text = StringDecoder.GetString(-943585536)
        Me.TabPage.UseVisualStyleBackColor = True
        '
        'DataGridView
        '
        Me.DataGridView.AllowUserToAddRows = False
        Me.DataGridView.AllowUserToDeleteRows = False
        Me.DataGridView.AllowUserToResizeRows = False
        Me.DataGridView.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.DataGridView.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView.ColumnHeadersHeight = 33
        Me.DataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView.EnableHeadersVisualStyles = False
        Me.DataGridView.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView.Margin = New System.Windows.Forms.Padding(10)
        Me.DataGridView.Name = StringDecoder.GetString(-943585506)
        Me.DataGridView.RowHeadersVisible = False
        Me.DataGridView.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle8.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView.RowTemplate.Height = 18
        Me.DataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView.ShowCellToolTips = False
        Me.DataGridView.ShowEditingIcon = False
        Me.DataGridView.Size = New System.Drawing.Size(354, 97)
        Me.DataGridView.TabIndex = 0
        Me.DataGridView.Tag = StringDecoder.GetString(-943711661)
        '
        'SearchControl
        '
        Me.SearchControl.BackColor = System.Drawing.Color.White
        Me.SearchControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchControl.Location = New System.Drawing.Point(0, 95)
        Me.SearchControl.Name = StringDecoder.GetString(-943671880)
        Me.SearchControl.Size = New System.Drawing.Size(362, 35)
        Me.SearchControl.TabIndex = 22
        Me.SearchControl.TabStop = False
        '
        'Commands01
        '
        Me.Commands01.BackColor = System.Drawing.Color.White
        Me.Commands01.Dock = System.Windows.Forms.DockStyle.Top
        Me.Commands01.Location = New System.Drawing.Point(0, 60)
        Me.Commands01.MaximumSize = New System.Drawing.Size(0, 35)
        Me.Commands01.MinimumSize = New System.Drawing.Size(0, 35)
        Me.Commands01.Name = StringDecoder.GetString(-943572832)
        Me.Commands01.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.Commands01.Size = New System.Drawing.Size(362, 35)
        Me.Commands01.TabIndex = 20
        Me.Commands01.TabStop = False
        '
        'Commands02
        '
        Me.Commands02.BackColor = System.Drawing.Color.White
        Me.Commands02.Dock = System.Windows.Forms.DockStyle.Top
        Me.Commands02.Location = New System.Drawing.Point(0, 25)
        Me.Commands02.MaximumSize = New System.Drawing.Size(0, 35)
        Me.Commands02.MinimumSize = New System.Drawing.Size(0, 35)
        Me.Commands02.Name = StringDecoder.GetString(-943585490)
        Me.Commands02.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.Commands02.Size = New System.Drawing.Size(362, 35)
        Me.Commands02.TabIndex = 1
        Me.Commands02.TabStop = False
        '
        'ToolStrip
        '
        Me.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = StringDecoder.GetString(-943681590)
        Me.ToolStrip.ShowItemToolTips = False
        Me.ToolStrip.Size = New System.Drawing.Size(362, 25)
        Me.ToolStrip.TabIndex = 19
        '
        'Panel09
        '
        Me.Panel09.Controls.Add(Me.Panel10)
        Me.Panel09.Location = New System.Drawing.Point(12, 183)
        Me.Panel09.Name = StringDecoder.GetString(-943540858)
        Me.Panel09.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel09.Size = New System.Drawing.Size(260, 270)
        Me.Panel09.TabIndex = 34
        '
        'Panel10
        '
        Me.Panel10.AutoScroll = True
        Me.Panel10.BackColor = System.Drawing.Color.White
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.TwelfthOption)
        Me.Panel10.Controls.Add(Me.ThirteenthOption)
        Me.Panel10.Controls.Add(Me.FourteenthOption)
        Me.Panel10.Controls.Add(Me.FifteenthOption)
        Me.Panel10.Controls.Add(Me.SixteenthOption)
        Me.Panel10.Controls.Add(Me.SeventeenthOption)
        Me.Panel10.Controls.Add(Me.RadioButton07)
        Me.Panel10.Controls.Add(Me.RadioButton08)
        Me.Panel10.Controls.Add(Me.RadioButton09)
        Me.Panel10.Controls.Add(Me.RadioButton10)
        Me.Panel10.Controls.Add(Me.RadioButton11)
        Me.Panel10.Controls.Add(Me.RadioButton12)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel10.Location = New System.Drawing.Point(3, 3)
        Me.Panel10.Name = StringDecoder.GetString(-943540830)
        Me.Panel10.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Panel10.Size = New System.Drawing.Size(254, 264)
        Me.Panel10.TabIndex = 3
        Me.Panel10.Tag = StringDecoder.GetString(-943711057)
        '
        'TwelfthOption
        '
        Me.TwelfthOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.TwelfthOption.Location = New System.Drawing.Point(5, 231)
        Me.TwelfthOption.Name = StringDecoder.GetString(-943540788)
        Me.TwelfthOption.Size = New System.Drawing.Size(242, 21)
        Me.TwelfthOption.TabIndex = 13
        Me.TwelfthOption.TabStop = True
        Me.TwelfthOption.Tag = StringDecoder.GetString(-943578803)
        Me.TwelfthOption.Text = StringDecoder.GetString(-943540777)
        Me.TwelfthOption.UseVisualStyleBackColor = True
        '
        'ThirteenthOption
        '
        Me.ThirteenthOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.ThirteenthOption.Location = New System.Drawing.Point(5, 210)
        Me.ThirteenthOption.Name = StringDecoder.GetString(-943540741)
        Me.ThirteenthOption.Size = New System.Drawing.Size(242, 21)
        Me.ThirteenthOption.TabIndex = 12
        Me.ThirteenthOption.TabStop = True
        Me.ThirteenthOption.Tag = StringDecoder.GetString(-943578706)
        Me.ThirteenthOption.Text = StringDecoder.GetString(-943540777)
        Me.ThirteenthOption.UseVisualStyleBackColor = True
        '
        'FourteenthOption
        '
        Me.FourteenthOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.FourteenthOption.Location = New System.Drawing.Point(5, 189)
        Me.FourteenthOption.Name = StringDecoder.GetString(-943541246)
        Me.FourteenthOption.Size = New System.Drawing.Size(242, 21)
        Me.FourteenthOption.TabIndex = 11
        Me.FourteenthOption.TabStop = True
        Me.FourteenthOption.Tag = StringDecoder.GetString(-943578670)
        Me.FourteenthOption.Text = StringDecoder.GetString(-943540777)
        Me.FourteenthOption.UseVisualStyleBackColor = True
        '
        'FifteenthOption
        '
        Me.FifteenthOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.FifteenthOption.Location = New System.Drawing.Point(5, 168)
        Me.FifteenthOption.Name = StringDecoder.GetString(-943541203)
        Me.FifteenthOption.Size = New System.Drawing.Size(242, 21)
        Me.FifteenthOption.TabIndex = 10
        Me.FifteenthOption.TabStop = True
        Me.FifteenthOption.Tag = StringDecoder.GetString(-943578639)
        Me.FifteenthOption.Text = StringDecoder.GetString(-943540777)
        Me.FifteenthOption.UseVisualStyleBackColor = True
        '
        'SixteenthOption
        '
        Me.SixteenthOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.SixteenthOption.Location = New System.Drawing.Point(5, 147)
        Me.SixteenthOption.Name = StringDecoder.GetString(-943541196)
        Me.SixteenthOption.Size = New System.Drawing.Size(242, 21)
        Me.SixteenthOption.TabIndex = 9
        Me.SixteenthOption.TabStop = True
        Me.SixteenthOption.Tag = StringDecoder.GetString(-943576860)
        Me.SixteenthOption.Text = StringDecoder.GetString(-943540777)
        Me.SixteenthOption.UseVisualStyleBackColor = True
        '
        'SeventeenthOption
        '
        Me.SeventeenthOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.SeventeenthOption.Location = New System.Drawing.Point(5, 126)
        Me.SeventeenthOption.Name = StringDecoder.GetString(-943541153)
        Me.SeventeenthOption.Size = New System.Drawing.Size(242, 21)
        Me.SeventeenthOption.TabIndex = 8
        Me.SeventeenthOption.TabStop = True
        Me.SeventeenthOption.Tag = StringDecoder.GetString(-943598370)
        Me.SeventeenthOption.Text = StringDecoder.GetString(-943540777)
        Me.SeventeenthOption.UseVisualStyleBackColor = True
        '
        'RadioButton07
        '
        Me.RadioButton07.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton07.Location = New System.Drawing.Point(5, 105)
        Me.RadioButton07.Name = StringDecoder.GetString(-943541146)
        Me.RadioButton07.Size = New System.Drawing.Size(242, 21)
        Me.RadioButton07.TabIndex = 7
        Me.RadioButton07.TabStop = True
        Me.RadioButton07.Tag = StringDecoder.GetString(-943624215)
        Me.RadioButton07.Text = StringDecoder.GetString(-943540777)
        Me.RadioButton07.UseVisualStyleBackColor = True
        '
        'RadioButton08
        '
        Me.RadioButton08.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton08.Location = New System.Drawing.Point(5, 84)
        Me.RadioButton08.Name = StringDecoder.GetString(-943541106)
        Me.RadioButton08.Size = New System.Drawing.Size(242, 21)
        Me.RadioButton08.TabIndex = 6
        Me.RadioButton08.TabStop = True
        Me.RadioButton08.Tag = StringDecoder.GetString(-943585595)
        Me.RadioButton08.Text = StringDecoder.GetString(-943540777)
        Me.RadioButton08.UseVisualStyleBackColor = True
        '
        'RadioButton09
        '
        Me.RadioButton09.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton09.Location = New System.Drawing.Point(5, 63)
        Me.RadioButton09.Name = StringDecoder.GetString(-943541098)
        Me.RadioButton09.Size = New System.Drawing.Size(242, 21)
        Me.RadioButton09.TabIndex = 5
        Me.RadioButton09.TabStop = True
        Me.RadioButton09.Tag = StringDecoder.GetString(-943598475)
        Me.RadioButton09.Text = StringDecoder.GetString(-943540777)
        Me.RadioButton09.UseVisualStyleBackColor = True
        '
        'RadioButton10
        '
        Me.RadioButton10.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton10.Location = New System.Drawing.Point(5, 42)
        Me.RadioButton10.Name = StringDecoder.GetString(-943541058)
        Me.RadioButton10.Size = New System.Drawing.Size(242, 21)
        Me.RadioButton10.TabIndex = 4
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Tag = StringDecoder.GetString(-943598433)
        Me.RadioButton10.Text = StringDecoder.GetString(-943540777)
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'RadioButton11
        '
        Me.RadioButton11.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton11.Location = New System.Drawing.Point(5, 21)
        Me.RadioButton11.Name = StringDecoder.GetString(-943541050)
        Me.RadioButton11.Size = New System.Drawing.Size(242, 21)
        Me.RadioButton11.TabIndex = 3
        Me.RadioButton11.TabStop = True
        Me.RadioButton11.Tag = StringDecoder.GetString(-943585759)
        Me.RadioButton11.Text = StringDecoder.GetString(-943540777)
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'RadioButton12
        '
        Me.RadioButton12.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton12.Location = New System.Drawing.Point(5, 0)
        Me.RadioButton12.Name = StringDecoder.GetString(-943541010)
        Me.RadioButton12.Size = New System.Drawing.Size(242, 21)
        Me.RadioButton12.TabIndex = 2
        Me.RadioButton12.TabStop = True
        Me.RadioButton12.Tag = StringDecoder.GetString(-943598407)
        Me.RadioButton12.Text = StringDecoder.GetString(-943540777)
        Me.RadioButton12.UseVisualStyleBackColor = True
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Panel12)
        Me.Panel11.Location = New System.Drawing.Point(28, 215)
        Me.Panel11.Name = StringDecoder.GetString(-943541002)
        Me.Panel11.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel11.Size = New System.Drawing.Size(260, 100)
        Me.Panel11.TabIndex = 35
        '
        'Panel12
        '
        Me.Panel12.AutoScroll = True
        Me.Panel12.BackColor = System.Drawing.Color.White
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel12.Controls.Add(Me.ToggleOption)
        Me.Panel12.Controls.Add(Me.RadioButton04)
        Me.Panel12.Controls.Add(Me.RadioButton05)
        Me.Panel12.Controls.Add(Me.RadioButton06)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel12.Location = New System.Drawing.Point(3, 3)
        Me.Panel12.Name = StringDecoder.GetString(-943540451)
        Me.Panel12.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Panel12.Size = New System.Drawing.Size(254, 94)
        Me.Panel12.TabIndex = 3
        Me.Panel12.Tag = StringDecoder.GetString(-943540434)
        '
        'ToggleOption
        '
        Me.ToggleOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToggleOption.Location = New System.Drawing.Point(5, 63)
        Me.ToggleOption.Name = StringDecoder.GetString(-943540422)
        Me.ToggleOption.Size = New System.Drawing.Size(242, 21)
        Me.ToggleOption.TabIndex = 3
        Me.ToggleOption.TabStop = True
        Me.ToggleOption.Tag = StringDecoder.GetString(-943598475)
        Me.ToggleOption.Text = StringDecoder.GetString(-943598359)
        Me.ToggleOption.UseVisualStyleBackColor = True
        '
        'RadioButton04
        '
        Me.RadioButton04.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton04.Location = New System.Drawing.Point(5, 42)
        Me.RadioButton04.Name = StringDecoder.GetString(-943540403)
        Me.RadioButton04.Size = New System.Drawing.Size(242, 21)
        Me.RadioButton04.TabIndex = 2
        Me.RadioButton04.TabStop = True
        Me.RadioButton04.Tag = StringDecoder.GetString(-943598433)
        Me.RadioButton04.Text = StringDecoder.GetString(-943639126)
        Me.RadioButton04.UseVisualStyleBackColor = True
        '
        'RadioButton05
        '
        Me.RadioButton05.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton05.Location = New System.Drawing.Point(5, 21)
        Me.RadioButton05.Name = StringDecoder.GetString(-943540388)
        Me.RadioButton05.Size = New System.Drawing.Size(242, 21)
        Me.RadioButton05.TabIndex = 1
        Me.RadioButton05.TabStop = True
        Me.RadioButton05.Tag = StringDecoder.GetString(-943598407)
        Me.RadioButton05.Text = StringDecoder.GetString(-943540369)
        Me.RadioButton05.UseVisualStyleBackColor = True
        '
        'RadioButton06
        '
        Me.RadioButton06.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton06.Location = New System.Drawing.Point(5, 0)
        Me.RadioButton06.Name = StringDecoder.GetString(-943540355)
        Me.RadioButton06.Size = New System.Drawing.Size(242, 21)
        Me.RadioButton06.TabIndex = 0
        Me.RadioButton06.TabStop = True
        Me.RadioButton06.Tag = StringDecoder.GetString(-943702969)
        Me.RadioButton06.Text = StringDecoder.GetString(-943587137)
        Me.RadioButton06.UseVisualStyleBackColor = True
        '
        'frm_rLaborVenta
        '
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.Panel09)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.Panel08)
        Me.Controls.Add(Me.Panel01)
        Me.Controls.Add(Me.Panel04)
        Me.Controls.Add(Me.Panel07)
        Me.Name = StringDecoder.GetString(-943540340)
        Me.Controls.SetChildIndex(Me.Panel07, 0)
        Me.Controls.SetChildIndex(Me.Panel04, 0)
        Me.Controls.SetChildIndex(Me.Panel01, 0)
        Me.Controls.SetChildIndex(Me.Panel08, 0)
        Me.Controls.SetChildIndex(Me.Panel11, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.Panel09, 0)
        Me.Panel01.ResumeLayout(False)
        Me.Panel01.PerformLayout()
        Me.Panel02.ResumeLayout(False)
        Me.Panel02.PerformLayout()
        Me.Panel03.ResumeLayout(False)
        Me.Panel03.PerformLayout()
        Me.Panel04.ResumeLayout(False)
        Me.Panel05.ResumeLayout(False)
        Me.Panel05.PerformLayout()
        Me.Panel06.ResumeLayout(False)
        Me.Panel06.PerformLayout()
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel07.ResumeLayout(False)
        Me.Panel07.PerformLayout()
        Me.Panel08.ResumeLayout(False)
        Me.Panel08.PerformLayout()
        Me.TabControl.ResumeLayout(False)
        Me.TabPage.ResumeLayout(False)
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel09.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
