Partial NotInheritable Class ActivityDetailControl
    Inherits System.Windows.Forms.UserControl

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Me.toolStripMain = New System.Windows.Forms.ToolStrip
        Me.panelTop = New System.Windows.Forms.Panel
        Me.panelMiddle = New System.Windows.Forms.Panel
        Me.panelBottom = New System.Windows.Forms.Panel
        Me.session = New ItemEditorControl
        Me.panelSide = New System.Windows.Forms.Panel
        Me.textBoxFirst = New System.Windows.Forms.TextBox
        Me.labelFirst2 = New System.Windows.Forms.Label
        Me.panelLeft2 = New System.Windows.Forms.Panel
        Me.panelDetail = New System.Windows.Forms.Panel
        Me.panelFocus = New System.Windows.Forms.Panel
        Me.textBoxThird = New System.Windows.Forms.TextBox
        Me.textBoxFifth = New System.Windows.Forms.TextBox
        Me.textBoxSecond = New System.Windows.Forms.TextBox
        Me.labelThird = New System.Windows.Forms.Label
        Me.labelTwelfth = New System.Windows.Forms.Label
        Me.buttonPrimary = New System.Windows.Forms.Button
        Me.labelSeventeenth = New System.Windows.Forms.Label
        Me.panelCompact = New System.Windows.Forms.Panel
        Me.optionOne = New System.Windows.Forms.RadioButton
        Me.optionFirst = New System.Windows.Forms.RadioButton
        Me.optionSecond = New System.Windows.Forms.RadioButton
        Me.optionThird = New System.Windows.Forms.RadioButton
        Me.optionTwo = New System.Windows.Forms.RadioButton
        Me.optionThree = New System.Windows.Forms.RadioButton
        Me.optionFour = New System.Windows.Forms.RadioButton
        Me.labelFirst = New System.Windows.Forms.Label
        Me.labelSixteenth = New System.Windows.Forms.Label
        Me.panelWide = New System.Windows.Forms.Panel
        Me.buttonAccept = New System.Windows.Forms.Button
        Me.panelSummary2 = New System.Windows.Forms.Panel
        Me.buttonQuaternary = New System.Windows.Forms.Button
        Me.labelFourth = New System.Windows.Forms.Label
        Me.panelThird = New System.Windows.Forms.Panel
        Me.buttonThird = New System.Windows.Forms.Button
        Me.labelThird2 = New System.Windows.Forms.Label
        Me.panelFifth = New System.Windows.Forms.Panel
        Me.checkBoxEnabled = New System.Windows.Forms.CheckBox
        Me.panelExtra2 = New System.Windows.Forms.Panel
        Me.buttonTertiary = New System.Windows.Forms.Button
        Me.labelFifth2 = New System.Windows.Forms.Label
        Me.panelFourth = New System.Windows.Forms.Panel
        Me.panelSummary = New System.Windows.Forms.Panel
        Me.panelExtra = New System.Windows.Forms.Panel
        Me.buttonFourth = New System.Windows.Forms.Button
        Me.labelSixth2 = New System.Windows.Forms.Label
        Me.panelGroup = New System.Windows.Forms.Panel
        Me.panelFirst = New System.Windows.Forms.Panel
        Me.buttonFirst = New System.Windows.Forms.Button
        Me.labelSecond = New System.Windows.Forms.Label
        Me.panelNotes2 = New System.Windows.Forms.Panel
        Me.buttonSecondary = New System.Windows.Forms.Button
        Me.labelSixth = New System.Windows.Forms.Label
        Me.labelThirteenth = New System.Windows.Forms.Label
        Me.labelFourteenth = New System.Windows.Forms.Label
        Me.labelFourth2 = New System.Windows.Forms.Label
        Me.labelFifteenth = New System.Windows.Forms.Label
        Me.panelRight2 = New System.Windows.Forms.Panel
        Me.textBoxFourth = New System.Windows.Forms.TextBox
        Me.panelInner = New System.Windows.Forms.Panel
        Me.panelSecond = New System.Windows.Forms.Panel
        Me.buttonSecond = New System.Windows.Forms.Button
        Me.panelOuter = New System.Windows.Forms.Panel
        Me.labelSeventh = New System.Windows.Forms.Label
        Me.labelEighth = New System.Windows.Forms.Label
        Me.panelFooter2 = New System.Windows.Forms.Panel
        Me.labelNinth = New System.Windows.Forms.Label
        Me.labelTenth = New System.Windows.Forms.Label
        Me.labelEleventh = New System.Windows.Forms.Label
        Me.labelFifth = New System.Windows.Forms.Label
        Me.refreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.panelTop.SuspendLayout()
        Me.panelMiddle.SuspendLayout()
        Me.panelBottom.SuspendLayout()
        Me.panelSide.SuspendLayout()
        Me.panelLeft2.SuspendLayout()
        Me.panelDetail.SuspendLayout()
        Me.panelFocus.SuspendLayout()
        Me.panelCompact.SuspendLayout()
        Me.panelWide.SuspendLayout()
        Me.panelSummary2.SuspendLayout()
        Me.panelThird.SuspendLayout()
        Me.panelFifth.SuspendLayout()
        Me.panelExtra2.SuspendLayout()
        Me.panelFourth.SuspendLayout()
        Me.panelGroup.SuspendLayout()
        Me.panelFirst.SuspendLayout()
        Me.panelNotes2.SuspendLayout()
        Me.panelRight2.SuspendLayout()
        Me.panelInner.SuspendLayout()
        Me.panelSecond.SuspendLayout()
        Me.panelOuter.SuspendLayout()
        Me.panelFooter2.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolStripMain
        '
        Me.toolStripMain.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.toolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStripMain.Location = New System.Drawing.Point(0, 0)
        Me.toolStripMain.Name = "toolstrip"
        Me.toolStripMain.ShowItemToolTips = False
        Me.toolStripMain.Size = New System.Drawing.Size(663, 25)
        Me.toolStripMain.TabIndex = 20
        '
        'panelTop
        '
        Me.panelTop.Controls.Add(Me.panelMiddle)
        Me.panelTop.Controls.Add(Me.panelLeft2)
        Me.panelTop.Controls.Add(Me.panelRight2)
        Me.panelTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelTop.Location = New System.Drawing.Point(0, 25)
        Me.panelTop.Name = "pnl_aviso"
        Me.panelTop.Padding = New System.Windows.Forms.Padding(10)
        Me.panelTop.Size = New System.Drawing.Size(663, 520)
        Me.panelTop.TabIndex = 0
        '
        'panelMiddle
        '
        Me.panelMiddle.Controls.Add(Me.panelBottom)
        Me.panelMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelMiddle.Location = New System.Drawing.Point(10, 514)
        Me.panelMiddle.Name = "pnl_data"
        Me.panelMiddle.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.panelMiddle.Size = New System.Drawing.Size(643, 0)
        Me.panelMiddle.TabIndex = 2
        '
        'panelBottom
        '
        Me.panelBottom.Controls.Add(Me.session)
        Me.panelBottom.Controls.Add(Me.panelSide)
        Me.panelBottom.Controls.Add(Me.labelFirst2)
        Me.panelBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelBottom.Location = New System.Drawing.Point(0, 3)
        Me.panelBottom.Name = "pnl_head"
        Me.panelBottom.Size = New System.Drawing.Size(643, 0)
        Me.panelBottom.TabIndex = 0
        '
        'session
        '
        Me.session.BackColor = System.Drawing.SystemColors.Window
        Me.session.Location = New System.Drawing.Point(21, 28)
        Me.session.Name = "pb_logo"
        Me.session.Size = New System.Drawing.Size(110, 69)
        Me.session.TabIndex = 24
        '
        'panelSide
        '
        Me.panelSide.Controls.Add(Me.textBoxFirst)
        Me.panelSide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelSide.Location = New System.Drawing.Point(166, 0)
        Me.panelSide.Name = "pnl_num_interior"
        Me.panelSide.Padding = New System.Windows.Forms.Padding(6, 0, 5, 0)
        Me.panelSide.Size = New System.Drawing.Size(477, 0)
        Me.panelSide.TabIndex = 0
        '
        'textBoxFirst
        '
        Me.textBoxFirst.AcceptsReturn = True
        Me.textBoxFirst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textBoxFirst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.textBoxFirst.Location = New System.Drawing.Point(6, 0)
        Me.textBoxFirst.MinimumSize = New System.Drawing.Size(2, 50)
        Me.textBoxFirst.Multiline = True
        Me.textBoxFirst.Name = "txt_num_interior"
        Me.textBoxFirst.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.textBoxFirst.Size = New System.Drawing.Size(466, 50)
        Me.textBoxFirst.TabIndex = 0
        Me.textBoxFirst.Tag = "*"
        '
        'labelFirst2
        '
        Me.labelFirst2.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFirst2.Location = New System.Drawing.Point(0, 0)
        Me.labelFirst2.Name = "Label2"
        Me.labelFirst2.Size = New System.Drawing.Size(166, 0)
        Me.labelFirst2.TabIndex = 23
        Me.labelFirst2.Text = "Numero int.:"
        Me.labelFirst2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panelLeft2
        '
        Me.panelLeft2.AutoSize = True
        Me.panelLeft2.Controls.Add(Me.panelDetail)
        Me.panelLeft2.Controls.Add(Me.panelGroup)
        Me.panelLeft2.Controls.Add(Me.panelSummary)
        Me.panelLeft2.Controls.Add(Me.panelExtra)
        Me.panelLeft2.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelLeft2.Location = New System.Drawing.Point(10, 113)
        Me.panelLeft2.Name = "pnl_eq"
        Me.panelLeft2.Size = New System.Drawing.Size(643, 401)
        Me.panelLeft2.TabIndex = 0
        '
        'panelDetail
        '
        Me.panelDetail.AutoSize = True
        Me.panelDetail.Controls.Add(Me.panelFocus)
        Me.panelDetail.Controls.Add(Me.panelCompact)
        Me.panelDetail.Controls.Add(Me.panelWide)
        Me.panelDetail.Controls.Add(Me.panelSummary2)
        Me.panelDetail.Controls.Add(Me.panelThird)
        Me.panelDetail.Controls.Add(Me.panelFifth)
        Me.panelDetail.Controls.Add(Me.panelExtra2)
        Me.panelDetail.Controls.Add(Me.panelFourth)
        Me.panelDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelDetail.Location = New System.Drawing.Point(0, 119)
        Me.panelDetail.Name = "pnl_extras"
        Me.panelDetail.Size = New System.Drawing.Size(643, 282)
        Me.panelDetail.TabIndex = 1
        '
        'panelFocus
        '
        Me.panelFocus.Controls.Add(Me.textBoxThird)
        Me.panelFocus.Controls.Add(Me.textBoxFifth)
        Me.panelFocus.Controls.Add(Me.textBoxSecond)
        Me.panelFocus.Controls.Add(Me.labelThird)
        Me.panelFocus.Controls.Add(Me.labelTwelfth)
        Me.panelFocus.Controls.Add(Me.buttonPrimary)
        Me.panelFocus.Controls.Add(Me.labelSeventeenth)
        Me.panelFocus.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelFocus.Location = New System.Drawing.Point(0, 200)
        Me.panelFocus.Name = "panelFocus"
        Me.panelFocus.Size = New System.Drawing.Size(643, 82)
        Me.panelFocus.TabIndex = 7
        '
        'textBoxThird
        '
        Me.textBoxThird.Location = New System.Drawing.Point(172, 5)
        Me.textBoxThird.Name = "txt_telefono"
        Me.textBoxThird.Size = New System.Drawing.Size(305, 20)
        Me.textBoxThird.TabIndex = 0
        Me.textBoxThird.Tag = "*"
        '
        'textBoxFifth
        '
        Me.textBoxFifth.Location = New System.Drawing.Point(172, 31)
        Me.textBoxFifth.Name = "txt_num_exterior"
        Me.textBoxFifth.Size = New System.Drawing.Size(305, 20)
        Me.textBoxFifth.TabIndex = 1
        Me.textBoxFifth.Tag = "*"
        '
        'textBoxSecond
        '
        Me.textBoxSecond.Location = New System.Drawing.Point(172, 57)
        Me.textBoxSecond.Name = "txt_calle"
        Me.textBoxSecond.Size = New System.Drawing.Size(305, 20)
        Me.textBoxSecond.TabIndex = 2
        Me.textBoxSecond.Tag = "*"
        '
        'labelThird
        '
        Me.labelThird.Location = New System.Drawing.Point(24, 7)
        Me.labelThird.Name = "Label6"
        Me.labelThird.Size = New System.Drawing.Size(142, 15)
        Me.labelThird.TabIndex = 0
        Me.labelThird.Text = "Telefono:"
        Me.labelThird.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelTwelfth
        '
        Me.labelTwelfth.Location = New System.Drawing.Point(24, 34)
        Me.labelTwelfth.Name = "Label7"
        Me.labelTwelfth.Size = New System.Drawing.Size(142, 15)
        Me.labelTwelfth.TabIndex = 0
        Me.labelTwelfth.Text = "Num. Exterior:"
        Me.labelTwelfth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'buttonPrimary
        '
        Me.buttonPrimary.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.buttonPrimary.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonPrimary.Font = New System.Drawing.Font("Webdings", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonPrimary.Location = New System.Drawing.Point(483, 5)
        Me.buttonPrimary.Name = "btn_ver_neg_colindante"
        Me.buttonPrimary.Size = New System.Drawing.Size(21, 20)
        Me.buttonPrimary.TabIndex = 1000
        Me.buttonPrimary.TabStop = False
        Me.buttonPrimary.Text = "4"
        Me.buttonPrimary.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.buttonPrimary.UseVisualStyleBackColor = False
        Me.buttonPrimary.Visible = False
        '
        'labelSeventeenth
        '
        Me.labelSeventeenth.Location = New System.Drawing.Point(24, 60)
        Me.labelSeventeenth.Name = "Label10"
        Me.labelSeventeenth.Size = New System.Drawing.Size(142, 15)
        Me.labelSeventeenth.TabIndex = 0
        Me.labelSeventeenth.Text = "Calle:"
        Me.labelSeventeenth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panelCompact
        '
        Me.panelCompact.Controls.Add(Me.optionOne)
        Me.panelCompact.Controls.Add(Me.optionFirst)
        Me.panelCompact.Controls.Add(Me.optionSecond)
        Me.panelCompact.Controls.Add(Me.optionThird)
        Me.panelCompact.Controls.Add(Me.optionTwo)
        Me.panelCompact.Controls.Add(Me.optionThree)
        Me.panelCompact.Controls.Add(Me.optionFour)
        Me.panelCompact.Controls.Add(Me.labelFirst)
        Me.panelCompact.Controls.Add(Me.labelSixteenth)
        Me.panelCompact.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelCompact.Location = New System.Drawing.Point(0, 168)
        Me.panelCompact.Name = "pnl_frente"
        Me.panelCompact.Size = New System.Drawing.Size(643, 32)
        Me.panelCompact.TabIndex = 6
        Me.panelCompact.Visible = False
        '
        'optionOne
        '
        Me.optionOne.Appearance = System.Windows.Forms.Appearance.Button
        Me.optionOne.BackColor = System.Drawing.Color.Navy
        Me.optionOne.Checked = True
        Me.optionOne.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optionOne.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optionOne.ForeColor = System.Drawing.Color.White
        Me.optionOne.Location = New System.Drawing.Point(172, 4)
        Me.optionOne.Name = "rb_frente_norte"
        Me.optionOne.Size = New System.Drawing.Size(30, 24)
        Me.optionOne.TabIndex = 0
        Me.optionOne.TabStop = True
        Me.optionOne.Tag = "F/N"
        Me.optionOne.Text = "N"
        Me.optionOne.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optionOne.UseVisualStyleBackColor = False
        '
        'optionFirst
        '
        Me.optionFirst.Appearance = System.Windows.Forms.Appearance.Button
        Me.optionFirst.BackColor = System.Drawing.Color.White
        Me.optionFirst.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optionFirst.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optionFirst.Location = New System.Drawing.Point(363, 4)
        Me.optionFirst.Name = "rb_frente_nororiente"
        Me.optionFirst.Size = New System.Drawing.Size(37, 24)
        Me.optionFirst.TabIndex = 6
        Me.optionFirst.Tag = "F/NO"
        Me.optionFirst.Text = "NE"
        Me.optionFirst.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optionFirst.UseVisualStyleBackColor = False
        '
        'optionSecond
        '
        Me.optionSecond.Appearance = System.Windows.Forms.Appearance.Button
        Me.optionSecond.BackColor = System.Drawing.Color.White
        Me.optionSecond.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optionSecond.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optionSecond.Location = New System.Drawing.Point(331, 4)
        Me.optionSecond.Name = "rb_frente_oriente"
        Me.optionSecond.Size = New System.Drawing.Size(30, 24)
        Me.optionSecond.TabIndex = 5
        Me.optionSecond.Tag = "FO"
        Me.optionSecond.Text = "O"
        Me.optionSecond.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optionSecond.UseVisualStyleBackColor = False
        '
        'optionThird
        '
        Me.optionThird.Appearance = System.Windows.Forms.Appearance.Button
        Me.optionThird.BackColor = System.Drawing.Color.White
        Me.optionThird.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optionThird.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optionThird.Location = New System.Drawing.Point(298, 4)
        Me.optionThird.Name = "rb_frente_suroriente"
        Me.optionThird.Size = New System.Drawing.Size(30, 24)
        Me.optionThird.TabIndex = 4
        Me.optionThird.Tag = "F/SE"
        Me.optionThird.Text = "SE"
        Me.optionThird.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optionThird.UseVisualStyleBackColor = False
        '
        'optionTwo
        '
        Me.optionTwo.Appearance = System.Windows.Forms.Appearance.Button
        Me.optionTwo.BackColor = System.Drawing.Color.White
        Me.optionTwo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optionTwo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optionTwo.Location = New System.Drawing.Point(266, 4)
        Me.optionTwo.Name = "rb_frente_sur"
        Me.optionTwo.Size = New System.Drawing.Size(30, 24)
        Me.optionTwo.TabIndex = 3
        Me.optionTwo.Tag = "FS"
        Me.optionTwo.Text = "S"
        Me.optionTwo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optionTwo.UseVisualStyleBackColor = False
        '
        'optionThree
        '
        Me.optionThree.Appearance = System.Windows.Forms.Appearance.Button
        Me.optionThree.BackColor = System.Drawing.Color.White
        Me.optionThree.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optionThree.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optionThree.Location = New System.Drawing.Point(234, 4)
        Me.optionThree.Name = "rb_frente_poniente"
        Me.optionThree.Size = New System.Drawing.Size(30, 24)
        Me.optionThree.TabIndex = 2
        Me.optionThree.Tag = "F/P"
        Me.optionThree.Text = "P"
        Me.optionThree.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optionThree.UseVisualStyleBackColor = False
        '
        'optionFour
        '
        Me.optionFour.Appearance = System.Windows.Forms.Appearance.Button
        Me.optionFour.BackColor = System.Drawing.Color.White
        Me.optionFour.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optionFour.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optionFour.Location = New System.Drawing.Point(203, 4)
        Me.optionFour.Name = "rb_frente_surponiente"
        Me.optionFour.Size = New System.Drawing.Size(30, 24)
        Me.optionFour.TabIndex = 1
        Me.optionFour.Tag = "F/OS"
        Me.optionFour.Text = "SO"
        Me.optionFour.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optionFour.UseVisualStyleBackColor = False
        '
        'labelFirst
        '
        Me.labelFirst.AutoSize = True
        Me.labelFirst.Location = New System.Drawing.Point(406, 8)
        Me.labelFirst.Name = "Label3"
        Me.labelFirst.Size = New System.Drawing.Size(28, 13)
        Me.labelFirst.TabIndex = 1
        Me.labelFirst.Text = "m.l."
        Me.labelFirst.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelSixteenth
        '
        Me.labelSixteenth.Location = New System.Drawing.Point(5, 8)
        Me.labelSixteenth.Name = "Label4"
        Me.labelSixteenth.Size = New System.Drawing.Size(161, 15)
        Me.labelSixteenth.TabIndex = 1
        Me.labelSixteenth.Text = "Orientación:"
        Me.labelSixteenth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panelWide
        '
        Me.panelWide.Controls.Add(Me.buttonAccept)
        Me.panelWide.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelWide.Location = New System.Drawing.Point(0, 140)
        Me.panelWide.Name = "p_boton_capitaciones"
        Me.panelWide.Size = New System.Drawing.Size(643, 28)
        Me.panelWide.TabIndex = 5
        '
        'buttonAccept
        '
        Me.buttonAccept.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.buttonAccept.Location = New System.Drawing.Point(172, 4)
        Me.buttonAccept.Name = "btn_capataciones"
        Me.buttonAccept.Size = New System.Drawing.Size(305, 22)
        Me.buttonAccept.TabIndex = 2
        Me.buttonAccept.Text = "Capataciones"
        Me.buttonAccept.UseVisualStyleBackColor = False
        '
        'panelSummary2
        '
        Me.panelSummary2.Controls.Add(Me.buttonQuaternary)
        Me.panelSummary2.Controls.Add(Me.labelFourth)
        Me.panelSummary2.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelSummary2.Location = New System.Drawing.Point(0, 112)
        Me.panelSummary2.Name = "pnl_serv_extras_check"
        Me.panelSummary2.Size = New System.Drawing.Size(643, 28)
        Me.panelSummary2.TabIndex = 4
        '
        'buttonQuaternary
        '
        Me.buttonQuaternary.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.buttonQuaternary.Location = New System.Drawing.Point(172, 4)
        Me.buttonQuaternary.Name = "btn_colindante_aun"
        Me.buttonQuaternary.Size = New System.Drawing.Size(305, 22)
        Me.buttonQuaternary.TabIndex = 2
        Me.buttonQuaternary.Text = "Colindante se encuentra abierto"
        Me.buttonQuaternary.UseVisualStyleBackColor = False
        '
        'labelFourth
        '
        Me.labelFourth.Location = New System.Drawing.Point(5, 9)
        Me.labelFourth.Name = "Label5"
        Me.labelFourth.Size = New System.Drawing.Size(161, 15)
        Me.labelFourth.TabIndex = 1
        Me.labelFourth.Text = "Coordenadas:"
        Me.labelFourth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panelThird
        '
        Me.panelThird.Controls.Add(Me.buttonThird)
        Me.panelThird.Controls.Add(Me.labelThird2)
        Me.panelThird.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelThird.Location = New System.Drawing.Point(0, 84)
        Me.panelThird.Name = "p_boton_colindantes"
        Me.panelThird.Size = New System.Drawing.Size(643, 28)
        Me.panelThird.TabIndex = 3
        '
        'buttonThird
        '
        Me.buttonThird.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.buttonThird.Location = New System.Drawing.Point(172, 4)
        Me.buttonThird.Name = "btn_colindantes_seccion"
        Me.buttonThird.Size = New System.Drawing.Size(305, 22)
        Me.buttonThird.TabIndex = 1
        Me.buttonThird.UseVisualStyleBackColor = False
        '
        'labelThird2
        '
        Me.labelThird2.Location = New System.Drawing.Point(5, 9)
        Me.labelThird2.Name = "Label13"
        Me.labelThird2.Size = New System.Drawing.Size(161, 15)
        Me.labelThird2.TabIndex = 1
        Me.labelThird2.Text = "Colindantes:"
        Me.labelThird2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panelFifth
        '
        Me.panelFifth.Controls.Add(Me.checkBoxEnabled)
        Me.panelFifth.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelFifth.Location = New System.Drawing.Point(0, 56)
        Me.panelFifth.Name = "ind_colo"
        Me.panelFifth.Size = New System.Drawing.Size(643, 28)
        Me.panelFifth.TabIndex = 2
        '
        'checkBoxEnabled
        '
        Me.checkBoxEnabled.AutoSize = True
        Me.checkBoxEnabled.Location = New System.Drawing.Point(172, 6)
        Me.checkBoxEnabled.Name = "check_acceso"
        Me.checkBoxEnabled.Size = New System.Drawing.Size(161, 17)
        Me.checkBoxEnabled.TabIndex = 1
        Me.checkBoxEnabled.Text = "DEPENDENCIA CON ACCESO"
        Me.checkBoxEnabled.UseVisualStyleBackColor = True
        '
        'panelExtra2
        '
        Me.panelExtra2.Controls.Add(Me.buttonTertiary)
        Me.panelExtra2.Controls.Add(Me.labelFifth2)
        Me.panelExtra2.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelExtra2.Location = New System.Drawing.Point(0, 28)
        Me.panelExtra2.Name = "p_boton_generar"
        Me.panelExtra2.Size = New System.Drawing.Size(643, 28)
        Me.panelExtra2.TabIndex = 1
        '
        'buttonTertiary
        '
        Me.buttonTertiary.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.buttonTertiary.Location = New System.Drawing.Point(172, 4)
        Me.buttonTertiary.Name = "btn_preview_ficha_colo"
        Me.buttonTertiary.Size = New System.Drawing.Size(305, 22)
        Me.buttonTertiary.TabIndex = 1
        Me.buttonTertiary.UseVisualStyleBackColor = False
        '
        'labelFifth2
        '
        Me.labelFifth2.Location = New System.Drawing.Point(5, 9)
        Me.labelFifth2.Name = "Label14"
        Me.labelFifth2.Size = New System.Drawing.Size(161, 15)
        Me.labelFifth2.TabIndex = 1
        Me.labelFifth2.Text = "Vista previa ficha:"
        Me.labelFifth2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panelFourth
        '
        Me.panelFourth.Controls.Add(Me.buttonFourth)
        Me.panelFourth.Controls.Add(Me.labelSixth2)
        Me.panelFourth.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelFourth.Location = New System.Drawing.Point(0, 0)
        Me.panelFourth.Name = "aviso_geo"
        Me.panelFourth.Size = New System.Drawing.Size(643, 28)
        Me.panelFourth.TabIndex = 0
        Me.panelFourth.Visible = False
        '
        'buttonFourth
        '
        Me.buttonFourth.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.buttonFourth.Location = New System.Drawing.Point(172, 3)
        Me.buttonFourth.Name = "btn_refresca_geo"
        Me.buttonFourth.Size = New System.Drawing.Size(305, 22)
        Me.buttonFourth.TabIndex = 0
        Me.buttonFourth.UseVisualStyleBackColor = False
        '
        'labelSixth2
        '
        Me.labelSixth2.Location = New System.Drawing.Point(5, 8)
        Me.labelSixth2.Name = "Label15"
        Me.labelSixth2.Size = New System.Drawing.Size(161, 15)
        Me.labelSixth2.TabIndex = 1
        Me.labelSixth2.Text = "Ficha Operativa (GEO):"
        Me.labelSixth2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panelSummary
        '
        Me.panelSummary.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelSummary.Name = "panelSummary"
        Me.panelSummary.Size = New System.Drawing.Size(643, 28)
        '
        'panelExtra
        '
        Me.panelExtra.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelExtra.Name = "panelExtra"
        Me.panelExtra.Size = New System.Drawing.Size(643, 28)
        '
        'panelGroup
        '
        Me.panelGroup.AutoSize = True
        Me.panelGroup.Controls.Add(Me.panelFirst)
        Me.panelGroup.Controls.Add(Me.panelNotes2)
        Me.panelGroup.Controls.Add(Me.labelThirteenth)
        Me.panelGroup.Controls.Add(Me.labelFourteenth)
        Me.panelGroup.Controls.Add(Me.labelFourth2)
        Me.panelGroup.Controls.Add(Me.labelFifteenth)
        Me.panelGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelGroup.Location = New System.Drawing.Point(0, 0)
        Me.panelGroup.MinimumSize = New System.Drawing.Size(0, 40)
        Me.panelGroup.Name = "pnl_propietario"
        Me.panelGroup.Size = New System.Drawing.Size(643, 119)
        Me.panelGroup.TabIndex = 0
        '
        'panelFirst
        '
        Me.panelFirst.Controls.Add(Me.buttonFirst)
        Me.panelFirst.Controls.Add(Me.labelSecond)
        Me.panelFirst.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelFirst.Location = New System.Drawing.Point(0, 91)
        Me.panelFirst.Name = "btn_Finalizar"
        Me.panelFirst.Size = New System.Drawing.Size(552, 28)
        Me.panelFirst.TabIndex = 1
        Me.panelFirst.Visible = False
        '
        'buttonFirst
        '
        Me.buttonFirst.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.buttonFirst.Location = New System.Drawing.Point(172, 3)
        Me.buttonFirst.Name = "pnl_guardar"
        Me.buttonFirst.Size = New System.Drawing.Size(305, 22)
        Me.buttonFirst.TabIndex = 0
        Me.buttonFirst.UseVisualStyleBackColor = False
        '
        'labelSecond
        '
        Me.labelSecond.Location = New System.Drawing.Point(5, 8)
        Me.labelSecond.Name = "btn_integra_ficha_ant"
        Me.labelSecond.Size = New System.Drawing.Size(161, 15)
        Me.labelSecond.TabIndex = 1
        Me.labelSecond.Text = "Guardar Imagenes: "
        Me.labelSecond.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panelNotes2
        '
        Me.panelNotes2.Controls.Add(Me.buttonSecondary)
        Me.panelNotes2.Controls.Add(Me.labelSixth)
        Me.panelNotes2.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelNotes2.Location = New System.Drawing.Point(0, 63)
        Me.panelNotes2.Name = "p_boton_generador"
        Me.panelNotes2.Size = New System.Drawing.Size(552, 28)
        Me.panelNotes2.TabIndex = 0
        '
        'buttonSecondary
        '
        Me.buttonSecondary.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.buttonSecondary.Location = New System.Drawing.Point(172, 3)
        Me.buttonSecondary.Name = "btn_generador_coordenadas"
        Me.buttonSecondary.Size = New System.Drawing.Size(305, 22)
        Me.buttonSecondary.TabIndex = 0
        Me.buttonSecondary.UseVisualStyleBackColor = False
        '
        'labelSixth
        '
        Me.labelSixth.Location = New System.Drawing.Point(5, 8)
        Me.labelSixth.Name = "Label27"
        Me.labelSixth.Size = New System.Drawing.Size(161, 15)
        Me.labelSixth.TabIndex = 1
        Me.labelSixth.Text = "Generador de Coordendas: "
        Me.labelSixth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelThirteenth
        '
        Me.labelThirteenth.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelThirteenth.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelThirteenth.Location = New System.Drawing.Point(0, 42)
        Me.labelThirteenth.Name = "btn_coordenadas"
        Me.labelThirteenth.Size = New System.Drawing.Size(552, 21)
        Me.labelThirteenth.TabIndex = 7
        Me.labelThirteenth.Text = "COORDENADAS UTM"
        Me.labelThirteenth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelFourteenth
        '
        Me.labelFourteenth.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelFourteenth.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelFourteenth.Location = New System.Drawing.Point(0, 21)
        Me.labelFourteenth.Name = "btn_mas_informacion_pendiente"
        Me.labelFourteenth.Size = New System.Drawing.Size(552, 21)
        Me.labelFourteenth.TabIndex = 6
        Me.labelFourteenth.Text = "MÁS INFORMACION PENDIENTE"
        Me.labelFourteenth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelFourth2
        '
        Me.labelFourth2.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelFourth2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelFourth2.Location = New System.Drawing.Point(0, 0)
        Me.labelFourth2.Name = "btn_datos_cierre_geo"
        Me.labelFourth2.Size = New System.Drawing.Size(552, 21)
        Me.labelFourth2.TabIndex = 8
        Me.labelFourth2.Text = "COLINDANTES"
        Me.labelFourth2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelFifteenth
        '
        Me.labelFifteenth.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.labelFifteenth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelFifteenth.Dock = System.Windows.Forms.DockStyle.Right
        Me.labelFifteenth.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelFifteenth.Location = New System.Drawing.Point(552, 0)
        Me.labelFifteenth.MaximumSize = New System.Drawing.Size(2, 40)
        Me.labelFifteenth.MinimumSize = New System.Drawing.Size(91, 40)
        Me.labelFifteenth.Name = "pnl_motivo_pendiente"
        Me.labelFifteenth.Size = New System.Drawing.Size(91, 40)
        Me.labelFifteenth.TabIndex = 3
        Me.labelFifteenth.Text = "ESTADO"
        Me.labelFifteenth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panelRight2
        '
        Me.panelRight2.Controls.Add(Me.textBoxFourth)
        Me.panelRight2.Controls.Add(Me.panelInner)
        Me.panelRight2.Controls.Add(Me.labelEleventh)
        Me.panelRight2.Controls.Add(Me.labelFifth)
        Me.panelRight2.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelRight2.Location = New System.Drawing.Point(10, 10)
        Me.panelRight2.Name = "panelRight2"
        Me.panelRight2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.panelRight2.Size = New System.Drawing.Size(643, 103)
        Me.panelRight2.TabIndex = 2
        '
        'textBoxFourth
        '
        Me.textBoxFourth.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.textBoxFourth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.textBoxFourth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.textBoxFourth.Location = New System.Drawing.Point(304, 42)
        Me.textBoxFourth.Multiline = True
        Me.textBoxFourth.Name = "txt_ficha_id"
        Me.textBoxFourth.ReadOnly = True
        Me.textBoxFourth.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.textBoxFourth.Size = New System.Drawing.Size(339, 51)
        Me.textBoxFourth.TabIndex = 0
        Me.textBoxFourth.TabStop = False
        Me.textBoxFourth.Tag = ""
        '
        'panelInner
        '
        Me.panelInner.Controls.Add(Me.panelSecond)
        Me.panelInner.Controls.Add(Me.panelOuter)
        Me.panelInner.Controls.Add(Me.panelFooter2)
        Me.panelInner.Dock = System.Windows.Forms.DockStyle.Left
        Me.panelInner.Location = New System.Drawing.Point(0, 42)
        Me.panelInner.Name = "pnl_clasificacion"
        Me.panelInner.Size = New System.Drawing.Size(304, 51)
        Me.panelInner.TabIndex = 1
        '
        'panelSecond
        '
        Me.panelSecond.Controls.Add(Me.buttonSecond)
        Me.panelSecond.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelSecond.Location = New System.Drawing.Point(0, 48)
        Me.panelSecond.Name = "pnl_add_vece_y_verf"
        Me.panelSecond.Padding = New System.Windows.Forms.Padding(5)
        Me.panelSecond.Size = New System.Drawing.Size(304, 24)
        Me.panelSecond.TabIndex = 0
        '
        'buttonSecond
        '
        Me.buttonSecond.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.buttonSecond.Location = New System.Drawing.Point(3, 1)
        Me.buttonSecond.Name = "btn_add_verf_y_vece_seccion"
        Me.buttonSecond.Size = New System.Drawing.Size(283, 21)
        Me.buttonSecond.TabIndex = 0
        Me.buttonSecond.TabStop = False
        Me.buttonSecond.Text = ""
        Me.buttonSecond.UseVisualStyleBackColor = False
        '
        'panelOuter
        '
        Me.panelOuter.Controls.Add(Me.labelSeventh)
        Me.panelOuter.Controls.Add(Me.labelEighth)
        Me.panelOuter.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelOuter.Location = New System.Drawing.Point(0, 24)
        Me.panelOuter.Name = "pnl_colonia"
        Me.panelOuter.Padding = New System.Windows.Forms.Padding(5)
        Me.panelOuter.Size = New System.Drawing.Size(304, 24)
        Me.panelOuter.TabIndex = 3
        '
        'labelSeventh
        '
        Me.labelSeventh.AutoSize = True
        Me.labelSeventh.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelSeventh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSeventh.Location = New System.Drawing.Point(90, 5)
        Me.labelSeventh.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.labelSeventh.Name = "Label20"
        Me.labelSeventh.Size = New System.Drawing.Size(41, 13)
        Me.labelSeventh.TabIndex = 1
        Me.labelSeventh.Text = "Label20"
        Me.labelSeventh.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelEighth
        '
        Me.labelEighth.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelEighth.Location = New System.Drawing.Point(5, 5)
        Me.labelEighth.Margin = New System.Windows.Forms.Padding(3)
        Me.labelEighth.Name = "pnl_label_los_que"
        Me.labelEighth.Size = New System.Drawing.Size(85, 14)
        Me.labelEighth.TabIndex = 1
        Me.labelEighth.Text = "Label20"
        Me.labelEighth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panelFooter2
        '
        Me.panelFooter2.Controls.Add(Me.labelNinth)
        Me.panelFooter2.Controls.Add(Me.labelTenth)
        Me.panelFooter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelFooter2.Location = New System.Drawing.Point(0, 0)
        Me.panelFooter2.Name = "panelFooter2"
        Me.panelFooter2.Padding = New System.Windows.Forms.Padding(5)
        Me.panelFooter2.Size = New System.Drawing.Size(304, 24)
        Me.panelFooter2.TabIndex = 2
        '
        'labelNinth
        '
        Me.labelNinth.AutoSize = True
        Me.labelNinth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelNinth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelNinth.Location = New System.Drawing.Point(90, 5)
        Me.labelNinth.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.labelNinth.Name = "btn_edita_colonia"
        Me.labelNinth.Size = New System.Drawing.Size(86, 13)
        Me.labelNinth.TabIndex = 1
        Me.labelNinth.Text = "Label20"
        Me.labelNinth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelTenth
        '
        Me.labelTenth.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelTenth.Location = New System.Drawing.Point(5, 5)
        Me.labelTenth.Margin = New System.Windows.Forms.Padding(3)
        Me.labelTenth.Name = "pnl_label"
        Me.labelTenth.Size = New System.Drawing.Size(85, 14)
        Me.labelTenth.TabIndex = 1
        Me.labelTenth.Text = "Label20"
        Me.labelTenth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelEleventh
        '
        Me.labelEleventh.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelEleventh.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelEleventh.Location = New System.Drawing.Point(0, 21)
        Me.labelEleventh.Name = "Label28"
        Me.labelEleventh.Size = New System.Drawing.Size(643, 21)
        Me.labelEleventh.TabIndex = 2
        Me.labelEleventh.Text = "  DEPENDENCIA"
        Me.labelEleventh.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelFifth
        '
        Me.labelFifth.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelFifth.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelFifth.Location = New System.Drawing.Point(0, 0)
        Me.labelFifth.Name = "Label53"
        Me.labelFifth.Size = New System.Drawing.Size(643, 21)
        Me.labelFifth.TabIndex = 3
        Me.labelFifth.Text = "VIGENCIA CRED:"
        Me.labelFifth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'refreshTimer
        '
        Me.refreshTimer.Interval = 500
        '
        'ActivityDetailControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.panelTop)
        Me.Controls.Add(Me.toolStripMain)
        Me.Name = "ActivityDetailControl"
        Me.Size = New System.Drawing.Size(663, 545)
        Me.panelTop.ResumeLayout(False)
        Me.panelTop.PerformLayout()
        Me.panelMiddle.ResumeLayout(False)
        Me.panelBottom.ResumeLayout(False)
        Me.panelSide.ResumeLayout(False)
        Me.panelSide.PerformLayout()
        Me.panelLeft2.ResumeLayout(False)
        Me.panelLeft2.PerformLayout()
        Me.panelDetail.ResumeLayout(False)
        Me.panelFocus.ResumeLayout(False)
        Me.panelFocus.PerformLayout()
        Me.panelCompact.ResumeLayout(False)
        Me.panelCompact.PerformLayout()
        Me.panelWide.ResumeLayout(False)
        Me.panelSummary2.ResumeLayout(False)
        Me.panelThird.ResumeLayout(False)
        Me.panelFifth.ResumeLayout(False)
        Me.panelFifth.PerformLayout()
        Me.panelExtra2.ResumeLayout(False)
        Me.panelFourth.ResumeLayout(False)
        Me.panelGroup.ResumeLayout(False)
        Me.panelFirst.ResumeLayout(False)
        Me.panelNotes2.ResumeLayout(False)
        Me.panelRight2.ResumeLayout(False)
        Me.panelRight2.PerformLayout()
        Me.panelInner.ResumeLayout(False)
        Me.panelSecond.ResumeLayout(False)
        Me.panelOuter.ResumeLayout(False)
        Me.panelOuter.PerformLayout()
        Me.panelFooter2.ResumeLayout(False)
        Me.panelFooter2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
