Partial Class ocxFormatoImpresion
    Inherits System.Windows.Forms.UserControl

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.PrintPanel = New System.Windows.Forms.Panel()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.Commands = New ocxComandos()
        Me.ToolStripMain = New System.Windows.Forms.ToolStrip()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.OptionSix = New System.Windows.Forms.CheckBox()
        Me.BodyPanel = New System.Windows.Forms.Panel()
        Me.CopiesSpinBox = New System.Windows.Forms.NumericUpDown()
        Me.OptionFive = New System.Windows.Forms.CheckBox()
        Me.OptionOne = New System.Windows.Forms.CheckBox()
        Me.OptionTwo = New System.Windows.Forms.CheckBox()
        Me.OptionThree = New System.Windows.Forms.CheckBox()
        Me.OptionFour = New System.Windows.Forms.CheckBox()
        Me.LabelOne = New System.Windows.Forms.Label()
        Me.LabelTwo = New System.Windows.Forms.Label()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.LabelThree = New System.Windows.Forms.Label()
        Me.MarginSpinBox = New System.Windows.Forms.NumericUpDown()
        Me.LabelFour = New System.Windows.Forms.Label()
        Me.InfoPanel = New System.Windows.Forms.Panel()
        Me.LabelFive = New System.Windows.Forms.Label()
        Me.LabelSix = New System.Windows.Forms.Label()
        Me.LabelSeven = New System.Windows.Forms.Label()
        Me.LabelEight = New System.Windows.Forms.Label()
        Me.LabelNine = New System.Windows.Forms.Label()
        Me.LabelTen = New System.Windows.Forms.Label()
        Me.LabelEleven = New System.Windows.Forms.Label()
        Me.LabelTwelve = New System.Windows.Forms.Label()
        Me.ListPanel = New System.Windows.Forms.Panel()
        Me.ItemsListView = New System.Windows.Forms.ListView()
        Me.IconList = New System.Windows.Forms.ImageList(Me._components)
        Me.ToolStripSecondary = New System.Windows.Forms.ToolStrip()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.SummaryBar = New System.Windows.Forms.Panel()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.LabelFifteen = New System.Windows.Forms.Label()
        Me.LabelFourteen = New System.Windows.Forms.Label()
        Me.LabelThirteen = New System.Windows.Forms.Label()
        Me.pnlPagina = New System.Windows.Forms.Panel()
        Me.PrintPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.BodyPanel.SuspendLayout()
        CType(Me.CopiesSpinBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DetailPanel.SuspendLayout()
        CType(Me.MarginSpinBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InfoPanel.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPagina.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintPanel
        '
        Me.PrintPanel.Controls.Add(Me.HeaderPanel)
        Me.PrintPanel.Controls.Add(Me.Commands)
        Me.PrintPanel.Controls.Add(Me.ToolStripMain)
        Me.PrintPanel.Controls.Add(Me.FooterPanel)
        Me.PrintPanel.Location = New System.Drawing.Point(318, 72)
        Me.PrintPanel.Name = "pnlGuia"
        Me.PrintPanel.Size = New System.Drawing.Size(672, 360)
        Me.PrintPanel.TabIndex = 0
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoScroll = True
        Me.HeaderPanel.BackColor = System.Drawing.SystemColors.ControlDark
        Me.HeaderPanel.Controls.Add(Me.pnlPagina)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderPanel.Location = New System.Drawing.Point(150, 60)
        Me.HeaderPanel.Name = "pnlContenedor"
        Me.HeaderPanel.Size = New System.Drawing.Size(522, 300)
        Me.HeaderPanel.TabIndex = 13
        '
        'Commands
        '
        Me.Commands.BackColor = System.Drawing.Color.White
        Me.Commands.Dock = System.Windows.Forms.DockStyle.Top
        Me.Commands.Location = New System.Drawing.Point(150, 25)
        Me.Commands.MaximumSize = New System.Drawing.Size(0, 35)
        Me.Commands.MinimumSize = New System.Drawing.Size(0, 35)
        Me.Commands.Name = "tlsTitulo"
        Me.Commands.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.Commands.Size = New System.Drawing.Size(522, 35)
        Me.Commands.TabIndex = 15
        '
        'ToolStripMain
        '
        Me.ToolStripMain.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMain.Location = New System.Drawing.Point(150, 0)
        Me.ToolStripMain.Name = "tlsSecciones"
        Me.ToolStripMain.ShowItemToolTips = False
        Me.ToolStripMain.Size = New System.Drawing.Size(522, 25)
        Me.ToolStripMain.TabIndex = 14
        '
        'FooterPanel
        '
        Me.FooterPanel.BackColor = System.Drawing.Color.Transparent
        Me.FooterPanel.Controls.Add(Me.ButtonPanel)
        Me.FooterPanel.Controls.Add(Me.BodyPanel)
        Me.FooterPanel.Controls.Add(Me.DetailPanel)
        Me.FooterPanel.Controls.Add(Me.InfoPanel)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.FooterPanel.Location = New System.Drawing.Point(0, 0)
        Me.FooterPanel.Name = "pnlConfiguracion"
        Me.FooterPanel.Size = New System.Drawing.Size(150, 360)
        Me.FooterPanel.TabIndex = 4
        '
        'ButtonPanel
        '
        Me.ButtonPanel.AutoSize = True
        Me.ButtonPanel.Controls.Add(Me.OptionSix)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonPanel.Location = New System.Drawing.Point(0, 273)
        Me.ButtonPanel.Name = "pnlPie"
        Me.ButtonPanel.Size = New System.Drawing.Size(150, 33)
        Me.ButtonPanel.TabIndex = 2
        '
        'OptionSix
        '
        Me.OptionSix.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.OptionSix.Location = New System.Drawing.Point(11, 0)
        Me.OptionSix.Name = "chkContinuo"
        Me.OptionSix.Size = New System.Drawing.Size(133, 30)
        Me.OptionSix.TabIndex = 0
        Me.OptionSix.Tag = String.Empty
        Me.OptionSix.Text = "Archivo Continuo"
        Me.OptionSix.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.OptionSix.UseVisualStyleBackColor = True
        '
        'BodyPanel
        '
        Me.BodyPanel.AutoSize = True
        Me.BodyPanel.BackColor = System.Drawing.Color.Transparent
        Me.BodyPanel.Controls.Add(Me.CopiesSpinBox)
        Me.BodyPanel.Controls.Add(Me.OptionFive)
        Me.BodyPanel.Controls.Add(Me.OptionOne)
        Me.BodyPanel.Controls.Add(Me.OptionTwo)
        Me.BodyPanel.Controls.Add(Me.OptionThree)
        Me.BodyPanel.Controls.Add(Me.OptionFour)
        Me.BodyPanel.Controls.Add(Me.LabelOne)
        Me.BodyPanel.Controls.Add(Me.LabelTwo)
        Me.BodyPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BodyPanel.Location = New System.Drawing.Point(0, 102)
        Me.BodyPanel.Name = "pnlTablaPlantillas"
        Me.BodyPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.BodyPanel.Size = New System.Drawing.Size(150, 171)
        Me.BodyPanel.TabIndex = 1
        Me.BodyPanel.Visible = False
        '
        'CopiesSpinBox
        '
        Me.CopiesSpinBox.InterceptArrowKeys = False
        Me.CopiesSpinBox.Location = New System.Drawing.Point(55, 3)
        Me.CopiesSpinBox.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.CopiesSpinBox.Name = "nudTamañoPagina"
        Me.CopiesSpinBox.Size = New System.Drawing.Size(50, 20)
        Me.CopiesSpinBox.TabIndex = 0
        Me.CopiesSpinBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CopiesSpinBox.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'OptionFive
        '
        Me.OptionFive.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.OptionFive.Location = New System.Drawing.Point(11, 120)
        Me.OptionFive.Name = "chkTamañosPagina"
        Me.OptionFive.Size = New System.Drawing.Size(129, 43)
        Me.OptionFive.TabIndex = 5
        Me.OptionFive.Text = "Tamaños"
        Me.OptionFive.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.OptionFive.UseVisualStyleBackColor = True
        '
        'OptionOne
        '
        Me.OptionOne.AutoSize = True
        Me.OptionOne.Location = New System.Drawing.Point(11, 97)
        Me.OptionOne.Name = "chkImagenPlantilla"
        Me.OptionOne.Size = New System.Drawing.Size(129, 17)
        Me.OptionOne.TabIndex = 4
        Me.OptionOne.Text = "Imagen en plantilla"
        Me.OptionOne.UseVisualStyleBackColor = True
        '
        'OptionTwo
        '
        Me.OptionTwo.AutoSize = True
        Me.OptionTwo.Location = New System.Drawing.Point(11, 76)
        Me.OptionTwo.Name = "chkImagenHoja"
        Me.OptionTwo.Size = New System.Drawing.Size(77, 17)
        Me.OptionTwo.TabIndex = 3
        Me.OptionTwo.Text = "Imagen hoja"
        Me.OptionTwo.UseVisualStyleBackColor = True
        '
        'OptionThree
        '
        Me.OptionThree.AutoSize = True
        Me.OptionThree.Location = New System.Drawing.Point(11, 53)
        Me.OptionThree.Name = "chkVistaPrevia"
        Me.OptionThree.Size = New System.Drawing.Size(61, 17)
        Me.OptionThree.TabIndex = 2
        Me.OptionThree.Text = "Vist. Pre"
        Me.OptionThree.UseVisualStyleBackColor = True
        '
        'OptionFour
        '
        Me.OptionFour.AutoSize = True
        Me.OptionFour.Location = New System.Drawing.Point(11, 30)
        Me.OptionFour.Name = "chkPaginas"
        Me.OptionFour.Size = New System.Drawing.Size(60, 17)
        Me.OptionFour.TabIndex = 1
        Me.OptionFour.Text = "Páginas"
        Me.OptionFour.UseVisualStyleBackColor = True
        '
        'LabelOne
        '
        Me.LabelOne.AutoSize = True
        Me.LabelOne.Font = New System.Drawing.Font("Open Sans", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelOne.Location = New System.Drawing.Point(111, 3)
        Me.LabelOne.Name = "lblGuia"
        Me.LabelOne.Size = New System.Drawing.Size(24, 13)
        Me.LabelOne.TabIndex = 0
        Me.LabelOne.Text = "Pág"
        '
        'LabelTwo
        '
        Me.LabelTwo.AutoSize = True
        Me.LabelTwo.Location = New System.Drawing.Point(8, 5)
        Me.LabelTwo.Name = "lblSeccion"
        Me.LabelTwo.Size = New System.Drawing.Size(46, 13)
        Me.LabelTwo.TabIndex = 0
        Me.LabelTwo.Text = "Sección"
        '
        'DetailPanel
        '
        Me.DetailPanel.AutoSize = True
        Me.DetailPanel.BackColor = System.Drawing.Color.Transparent
        Me.DetailPanel.Controls.Add(Me.LabelThree)
        Me.DetailPanel.Controls.Add(Me.MarginSpinBox)
        Me.DetailPanel.Controls.Add(Me.LabelFour)
        Me.DetailPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailPanel.Location = New System.Drawing.Point(0, 68)
        Me.DetailPanel.Name = "pnlDocumento"
        Me.DetailPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.DetailPanel.Size = New System.Drawing.Size(150, 34)
        Me.DetailPanel.TabIndex = 2
        Me.DetailPanel.Visible = False
        '
        'LabelThree
        '
        Me.LabelThree.AutoSize = True
        Me.LabelThree.Font = New System.Drawing.Font("Open Sans", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelThree.Location = New System.Drawing.Point(111, 8)
        Me.LabelThree.Name = "lblTituloDocumento"
        Me.LabelThree.Size = New System.Drawing.Size(16, 13)
        Me.LabelThree.TabIndex = 10
        Me.LabelThree.Text = "Tít"
        '
        'MarginSpinBox
        '
        Me.MarginSpinBox.Location = New System.Drawing.Point(55, 6)
        Me.MarginSpinBox.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.MarginSpinBox.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.MarginSpinBox.Name = AppStrings.GetString(1885008111)
        Me.MarginSpinBox.Size = New System.Drawing.Size(50, 20)
        Me.MarginSpinBox.TabIndex = 0
        Me.MarginSpinBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MarginSpinBox.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'LabelFour
        '
        Me.LabelFour.AutoSize = True
        Me.LabelFour.Location = New System.Drawing.Point(8, 8)
        Me.LabelFour.Name = "lblFechaDocumento"
        Me.LabelFour.Size = New System.Drawing.Size(46, 13)
        Me.LabelFour.TabIndex = 0
        Me.LabelFour.Text = "Sección"
        '
        'InfoPanel
        '
        Me.InfoPanel.AutoSize = True
        Me.InfoPanel.Controls.Add(Me.LabelFive)
        Me.InfoPanel.Controls.Add(Me.LabelSix)
        Me.InfoPanel.Controls.Add(Me.LabelSeven)
        Me.InfoPanel.Controls.Add(Me.LabelEight)
        Me.InfoPanel.Controls.Add(Me.LabelNine)
        Me.InfoPanel.Controls.Add(Me.LabelTen)
        Me.InfoPanel.Controls.Add(Me.LabelEleven)
        Me.InfoPanel.Controls.Add(Me.LabelTwelve)
        Me.InfoPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.InfoPanel.Location = New System.Drawing.Point(0, 0)
        Me.InfoPanel.Name = "lblCvePaises"
        Me.InfoPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.InfoPanel.Size = New System.Drawing.Size(150, 68)
        Me.InfoPanel.TabIndex = 0
        '
        'LabelFive
        '
        Me.LabelFive.Location = New System.Drawing.Point(8, 6)
        Me.LabelFive.Name = "lblNoInventario"
        Me.LabelFive.Size = New System.Drawing.Size(48, 13)
        Me.LabelFive.TabIndex = 0
        Me.LabelFive.Text = "Inventario"
        '
        'LabelSix
        '
        Me.LabelSix.Location = New System.Drawing.Point(62, 49)
        Me.LabelSix.Name = "lblImprenta"
        Me.LabelSix.Size = New System.Drawing.Size(70, 14)
        Me.LabelSix.TabIndex = 1
        Me.LabelSix.Text = "Sección"
        Me.LabelSix.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelSeven
        '
        Me.LabelSeven.Location = New System.Drawing.Point(62, 5)
        Me.LabelSeven.Name = "lblNoEdicion"
        Me.LabelSeven.Size = New System.Drawing.Size(70, 14)
        Me.LabelSeven.TabIndex = 1
        Me.LabelSeven.Text = "Sección"
        Me.LabelSeven.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelEight
        '
        Me.LabelEight.Location = New System.Drawing.Point(8, 50)
        Me.LabelEight.Name = "lblClasificaciones"
        Me.LabelEight.Size = New System.Drawing.Size(48, 13)
        Me.LabelEight.TabIndex = 0
        Me.LabelEight.Text = "Contenido"
        '
        'LabelNine
        '
        Me.LabelNine.Location = New System.Drawing.Point(8, 20)
        Me.LabelNine.Name = AppStrings.GetString(1885000492)
        Me.LabelNine.Size = New System.Drawing.Size(48, 13)
        Me.LabelNine.TabIndex = 0
        Me.LabelNine.Text = AppStrings.GetString(1885007989)
        '
        'LabelTen
        '
        Me.LabelTen.Location = New System.Drawing.Point(62, 19)
        Me.LabelTen.Name = AppStrings.GetString(1885007997)
        Me.LabelTen.Size = New System.Drawing.Size(70, 14)
        Me.LabelTen.TabIndex = 1
        Me.LabelTen.Text = "Sección"
        Me.LabelTen.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelEleven
        '
        Me.LabelEleven.Location = New System.Drawing.Point(62, 35)
        Me.LabelEleven.Name = AppStrings.GetString(1885007951)
        Me.LabelEleven.Size = New System.Drawing.Size(70, 14)
        Me.LabelEleven.TabIndex = 1
        Me.LabelEleven.Text = "Sección"
        Me.LabelEleven.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelTwelve
        '
        Me.LabelTwelve.Location = New System.Drawing.Point(8, 36)
        Me.LabelTwelve.Name = AppStrings.GetString(1885007909)
        Me.LabelTwelve.Size = New System.Drawing.Size(48, 13)
        Me.LabelTwelve.TabIndex = 0
        Me.LabelTwelve.Text = AppStrings.GetString(1885007929)
        '
        'ListPanel
        '
        Me.ListPanel.Controls.Add(Me.ItemsListView)
        Me.ListPanel.Controls.Add(Me.ToolStripSecondary)
        Me.ListPanel.Location = New System.Drawing.Point(78, 30)
        Me.ListPanel.Name = "pnlTabla"
        Me.ListPanel.Size = New System.Drawing.Size(200, 100)
        Me.ListPanel.TabIndex = 5
        '
        'ItemsListView
        '
        Me.ItemsListView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ItemsListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemsListView.Font = New System.Drawing.Font("Open Sans", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemsListView.FullRowSelect = True
        Me.ItemsListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ItemsListView.HideSelection = False
        Me.ItemsListView.LargeImageList = Me.IconList
        Me.ItemsListView.Location = New System.Drawing.Point(0, 25)
        Me.ItemsListView.MultiSelect = False
        Me.ItemsListView.Name = "lstFormatos"
        Me.ItemsListView.Size = New System.Drawing.Size(200, 75)
        Me.ItemsListView.TabIndex = 3
        Me.ItemsListView.UseCompatibleStateImageBehavior = False
        '
        'IconList
        '
        Me.IconList.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.IconList.ImageSize = New System.Drawing.Size(200, 200)
        Me.IconList.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolStripSecondary
        '
        Me.ToolStripSecondary.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStripSecondary.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripSecondary.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripSecondary.Name = "tlsEdicionImagen"
        Me.ToolStripSecondary.ShowItemToolTips = False
        Me.ToolStripSecondary.Size = New System.Drawing.Size(200, 25)
        Me.ToolStripSecondary.TabIndex = 4
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 500
        '
        'StatusPanel
        '
        Me.StatusPanel.BackColor = System.Drawing.Color.Transparent
        Me.StatusPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StatusPanel.Location = New System.Drawing.Point(224, 93)
        Me.StatusPanel.Name = "pnlVistaPrevia"
        Me.StatusPanel.Size = New System.Drawing.Size(54, 23)
        Me.StatusPanel.TabIndex = 5
        Me.StatusPanel.Visible = False
        '
        'SummaryBar
        '
        Me.SummaryBar.BackColor = System.Drawing.SystemColors.Highlight
        Me.SummaryBar.Location = New System.Drawing.Point(203, 39)
        Me.SummaryBar.Name = "pnlContenedorPagina"
        Me.SummaryBar.Size = New System.Drawing.Size(54, 18)
        Me.SummaryBar.TabIndex = 4
        Me.SummaryBar.Visible = False
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Location = New System.Drawing.Point(83, 38)
        Me.LogoPictureBox.Name = "pbImagenHoja"
        Me.LogoPictureBox.Size = New System.Drawing.Size(74, 36)
        Me.LogoPictureBox.TabIndex = 3
        Me.LogoPictureBox.TabStop = False
        Me.LogoPictureBox.Visible = False
        '
        'LabelFifteen
        '
        Me.LabelFifteen.AutoSize = True
        Me.LabelFifteen.Font = New System.Drawing.Font("Open Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFifteen.Location = New System.Drawing.Point(23, 80)
        Me.LabelFifteen.Name = "lblNoPlantilla"
        Me.LabelFifteen.Size = New System.Drawing.Size(45, 14)
        Me.LabelFifteen.TabIndex = 6
        Me.LabelFifteen.Text = "Plantilla"
        Me.LabelFifteen.Visible = False
        '
        'LabelFourteen
        '
        Me.LabelFourteen.AutoSize = True
        Me.LabelFourteen.Location = New System.Drawing.Point(47, 196)
        Me.LabelFourteen.Name = "lblClaveFicha"
        Me.LabelFourteen.Size = New System.Drawing.Size(318, 13)
        Me.LabelFourteen.TabIndex = 7
        Me.LabelFourteen.Text = "Titulo Documento mmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmmm"
        Me.LabelFourteen.Visible = False
        '
        'LabelThirteen
        '
        Me.LabelThirteen.AutoSize = True
        Me.LabelThirteen.Location = New System.Drawing.Point(47, 231)
        Me.LabelThirteen.Name = "lblNoInventarioPlantilla"
        Me.LabelThirteen.Size = New System.Drawing.Size(153, 13)
        Me.LabelThirteen.TabIndex = 7
        Me.LabelThirteen.Text = "Subtitulo Documento mmmmmmmmmm"
        Me.LabelThirteen.Visible = False
        '
        'pnlPagina
        '
        Me.pnlPagina.BackColor = System.Drawing.SystemColors.Window
        Me.pnlPagina.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlPagina.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPagina.Controls.Add(Me.LabelThirteen)
        Me.pnlPagina.Controls.Add(Me.LabelFourteen)
        Me.pnlPagina.Controls.Add(Me.LabelFifteen)
        Me.pnlPagina.Controls.Add(Me.LogoPictureBox)
        Me.pnlPagina.Controls.Add(Me.SummaryBar)
        Me.pnlPagina.Controls.Add(Me.StatusPanel)
        Me.pnlPagina.Location = New System.Drawing.Point(0, 0)
        Me.pnlPagina.Name = "pnlPagina"
        Me.pnlPagina.Size = New System.Drawing.Size(414, 319)
        Me.pnlPagina.TabIndex = 0
        '
        'ocxFormatoImpresion
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ListPanel)
        Me.Controls.Add(Me.PrintPanel)
        Me.Name = "lblAutor"
        Me.Size = New System.Drawing.Size(1051, 516)
        Me.PrintPanel.ResumeLayout(False)
        Me.PrintPanel.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.FooterPanel.PerformLayout()
        Me.ButtonPanel.ResumeLayout(False)
        Me.BodyPanel.ResumeLayout(False)
        Me.BodyPanel.PerformLayout()
        CType(Me.CopiesSpinBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DetailPanel.ResumeLayout(False)
        Me.DetailPanel.PerformLayout()
        CType(Me.MarginSpinBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.InfoPanel.ResumeLayout(False)
        Me.ListPanel.ResumeLayout(False)
        Me.ListPanel.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPagina.ResumeLayout(False)
        Me.pnlPagina.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
