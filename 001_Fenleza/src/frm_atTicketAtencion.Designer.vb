Partial Class frm_atTicketAtencion
    Inherits Fenleza.frmDatos

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnPartidas = New System.Windows.Forms.Panel()
        Me.PanelSecond = New System.Windows.Forms.Panel()
        Me.PanelNinth = New System.Windows.Forms.Panel()
        Me.CaptureControl = New objCaptura.Captura()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.PanelTwelfth = New System.Windows.Forms.Panel()
        Me.LabelSeventh = New System.Windows.Forms.Label()
        Me.PanelEighth = New System.Windows.Forms.Panel()
        Me.ItemsGrid = New System.Windows.Forms.DataGridView()
        Me.TextColumnFirst = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStripFirst = New System.Windows.Forms.ToolStrip()
        Me.PanelEleventh = New System.Windows.Forms.Panel()
        Me.LabelEighth = New System.Windows.Forms.Label()
        Me.PanelThird = New System.Windows.Forms.Panel()
        Me.PanelFourth = New System.Windows.Forms.Panel()
        Me.PanelFifth = New System.Windows.Forms.Panel()
        Me.TextBoxFirst = New System.Windows.Forms.TextBox()
        Me.lbTasaIVA = New System.Windows.Forms.Label()
        Me.PanelFourteenth = New System.Windows.Forms.Panel()
        Me.MonitoredPanel = New System.Windows.Forms.Panel()
        Me.TextBoxFifth = New System.Windows.Forms.TextBox()
        Me.LabelNinth = New System.Windows.Forms.Label()
        Me.LabelSecond = New System.Windows.Forms.Label()
        Me.TextBoxSecond = New System.Windows.Forms.TextBox()
        Me.TextBoxThird = New System.Windows.Forms.TextBox()
        Me.LabelThird = New System.Windows.Forms.Label()
        Me.ActionPanel = New System.Windows.Forms.Panel()
        Me.SearchTextBox = New System.Windows.Forms.TextBox()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.TotalLabel = New System.Windows.Forms.Label()
        Me.NoteTextBox = New System.Windows.Forms.TextBox()
        Me.PanelSixth = New System.Windows.Forms.Panel()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.PanelSixteenth = New System.Windows.Forms.Panel()
        Me.LabelTwelfth = New System.Windows.Forms.Label()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.LabelTenth = New System.Windows.Forms.Label()
        Me.LabelEleventh = New System.Windows.Forms.Label()
        Me.SpacerPanel = New System.Windows.Forms.Panel()
        Me.PanelFifteenth = New System.Windows.Forms.Panel()
        Me.ClickableButton = New System.Windows.Forms.Button()
        Me.LabelFourth = New System.Windows.Forms.Label()
        Me.PanelSeventh = New System.Windows.Forms.Panel()
        Me.LabelFifth = New System.Windows.Forms.Label()
        Me.CodeClientControl = New DrataLor.ocxCodigoCliente()
        Me.RightPanel = New System.Windows.Forms.Panel()
        Me.RightLabel = New System.Windows.Forms.Label()
        Me.LineGrid = New Fenleza.DateDisplay()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.ClientSelector = New Fenleza.RecordListPanel()
        Me.DocumentFolioControl = New DrataLor.ocxFolioDocumento()
        Me.PanelTenth = New System.Windows.Forms.Panel()
        Me.ClickButtonSecond = New System.Windows.Forms.Button()
        Me.ClickButtonThird = New System.Windows.Forms.Button()
        Me.ClickButtonFourth = New System.Windows.Forms.Button()
        Me.TextBoxFourth = New System.Windows.Forms.TextBox()
        Me.LabelSixth = New System.Windows.Forms.Label()
        Me.ToolStripSecond = New System.Windows.Forms.ToolStrip()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.TopObjectPanel = New Fenleza.ColumnSetupControl()
        Me.MiddlePanel = New System.Windows.Forms.Panel()
        Me.MiddleObjectPanel = New Fenleza.ColumnSetupControl()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.BottomObjectPanel = New Fenleza.ColumnSetupControl()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.pnPartidas.SuspendLayout()
        Me.PanelSecond.SuspendLayout()
        Me.PanelNinth.SuspendLayout()
        Me.PanelTwelfth.SuspendLayout()
        Me.PanelEighth.SuspendLayout()
        CType(Me.ItemsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEleventh.SuspendLayout()
        Me.PanelThird.SuspendLayout()
        Me.PanelFourth.SuspendLayout()
        Me.PanelFifth.SuspendLayout()
        Me.PanelFourteenth.SuspendLayout()
        Me.MonitoredPanel.SuspendLayout()
        Me.ActionPanel.SuspendLayout()
        Me.PanelSixth.SuspendLayout()
        Me.PanelSixteenth.SuspendLayout()
        Me.PanelFifteenth.SuspendLayout()
        Me.PanelSeventh.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.PanelTenth.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        Me.MiddlePanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnPartidas
        '
        Me.pnPartidas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnPartidas.Controls.Add(Me.PanelSecond)
        Me.pnPartidas.Location = New System.Drawing.Point(12, 87)
        Me.pnPartidas.Name = StringDecoder.GetString(-943684543)
        Me.pnPartidas.Padding = New System.Windows.Forms.Padding(10)
        Me.pnPartidas.Size = New System.Drawing.Size(1078, 474)
        Me.pnPartidas.TabIndex = 0
        '
        'PanelSecond
        '
        Me.PanelSecond.BackColor = System.Drawing.SystemColors.Window
        Me.PanelSecond.Controls.Add(Me.PanelNinth)
        Me.PanelSecond.Controls.Add(Me.PanelEighth)
        Me.PanelSecond.Controls.Add(Me.PanelThird)
        Me.PanelSecond.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSecond.Location = New System.Drawing.Point(10, 10)
        Me.PanelSecond.Name = "pnPartidasConDetalle"
        Me.PanelSecond.Size = New System.Drawing.Size(1056, 452)
        Me.PanelSecond.TabIndex = 0
        '
        'PanelNinth
        '
        Me.PanelNinth.Controls.Add(Me.CaptureControl)
        Me.PanelNinth.Controls.Add(Me.ToolBar)
        Me.PanelNinth.Controls.Add(Me.PanelTwelfth)
        Me.PanelNinth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNinth.Location = New System.Drawing.Point(0, 315)
        Me.PanelNinth.Name = "pnTotales"
        Me.PanelNinth.Size = New System.Drawing.Size(1056, 137)
        Me.PanelNinth.TabIndex = 0
        Me.PanelNinth.Visible = False
        '
        'CaptureControl
        '
        Me.CaptureControl.BackColor = System.Drawing.SystemColors.Control
        Me.CaptureControl.Bloqueado = False
        Me.CaptureControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CaptureControl.ColorFondo = System.Drawing.Color.Empty
        Me.CaptureControl.ColorTitulo = System.Drawing.Color.Empty
        Me.CaptureControl.ColumnaSeleccionada = 0
        Me.CaptureControl.Dibujar = False
        Me.CaptureControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CaptureControl.LineaSeleccionada = 0
        Me.CaptureControl.Location = New System.Drawing.Point(0, 46)
        Me.CaptureControl.Margin = New System.Windows.Forms.Padding(0)
        Me.CaptureControl.Name = "vstTicket"
        Me.CaptureControl.NombreColumnaSeleccionada = String.Empty
        Me.CaptureControl.Size = New System.Drawing.Size(1056, 91)
        Me.CaptureControl.TabIndex = 0
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Location = New System.Drawing.Point(0, 21)
        Me.ToolBar.Name = "bcPartidasConDetalle"
        Me.ToolBar.ShowItemToolTips = False
        Me.ToolBar.Size = New System.Drawing.Size(1056, 25)
        Me.ToolBar.TabIndex = 7
        '
        'PanelTwelfth
        '
        Me.PanelTwelfth.AutoSize = True
        Me.PanelTwelfth.Controls.Add(Me.LabelSeventh)
        Me.PanelTwelfth.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTwelfth.Location = New System.Drawing.Point(0, 0)
        Me.PanelTwelfth.Name = StringTable.GetString(-943650609)
        Me.PanelTwelfth.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.PanelTwelfth.Size = New System.Drawing.Size(1056, 21)
        Me.PanelTwelfth.TabIndex = 6
        '
        'LabelSeventh
        '
        Me.LabelSeventh.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelSeventh.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSeventh.Location = New System.Drawing.Point(5, 0)
        Me.LabelSeventh.Name = "vstPartidasConDetalle"
        Me.LabelSeventh.Size = New System.Drawing.Size(1046, 21)
        Me.LabelSeventh.TabIndex = 5
        Me.LabelSeventh.Text = "Partidas del ticket"
        Me.LabelSeventh.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelEighth
        '
        Me.PanelEighth.Controls.Add(Me.ItemsGrid)
        Me.PanelEighth.Controls.Add(Me.ToolStripFirst)
        Me.PanelEighth.Controls.Add(Me.PanelEleventh)
        Me.PanelEighth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEighth.Location = New System.Drawing.Point(0, 315)
        Me.PanelEighth.Name = "pnPartidasSinDetalle"
        Me.PanelEighth.Size = New System.Drawing.Size(1056, 137)
        Me.PanelEighth.TabIndex = 5
        Me.PanelEighth.Visible = False
        '
        'ItemsGrid
        '
        Me.ItemsGrid.AllowUserToAddRows = False
        Me.ItemsGrid.AllowUserToDeleteRows = False
        Me.ItemsGrid.AllowUserToResizeRows = False
        Me.ItemsGrid.BackgroundColor = System.Drawing.Color.White
        Me.ItemsGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.ItemsGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ItemsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.ItemsGrid.ColumnHeadersHeight = 33
        Me.ItemsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ItemsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TextColumnFirst})
        Me.ItemsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemsGrid.EnableHeadersVisualStyles = False
        Me.ItemsGrid.Location = New System.Drawing.Point(0, 46)
        Me.ItemsGrid.Margin = New System.Windows.Forms.Padding(10)
        Me.ItemsGrid.MultiSelect = False
        Me.ItemsGrid.Name = "dgPartidasConDetalle"
        Me.ItemsGrid.RowHeadersVisible = False
        Me.ItemsGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemsGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.ItemsGrid.RowTemplate.Height = 18
        Me.ItemsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ItemsGrid.ShowCellToolTips = False
        Me.ItemsGrid.ShowEditingIcon = False
        Me.ItemsGrid.Size = New System.Drawing.Size(1056, 91)
        Me.ItemsGrid.TabIndex = 1
        '
        'TextColumnFirst
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.TextColumnFirst.DefaultCellStyle = DataGridViewCellStyle3
        Me.TextColumnFirst.HeaderText = "Descripción"
        Me.TextColumnFirst.Name = "Descripcion"
        '
        'ToolStripFirst
        '
        Me.ToolStripFirst.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStripFirst.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripFirst.Location = New System.Drawing.Point(0, 21)
        Me.ToolStripFirst.Name = "vstPartidas"
        Me.ToolStripFirst.ShowItemToolTips = False
        Me.ToolStripFirst.Size = New System.Drawing.Size(1056, 25)
        Me.ToolStripFirst.TabIndex = 5
        '
        'PanelEleventh
        '
        Me.PanelEleventh.AutoSize = True
        Me.PanelEleventh.Controls.Add(Me.LabelEighth)
        Me.PanelEleventh.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEleventh.Location = New System.Drawing.Point(0, 0)
        Me.PanelEleventh.Name = StringTable.GetString(-943684548)
        Me.PanelEleventh.Size = New System.Drawing.Size(1056, 21)
        Me.PanelEleventh.TabIndex = 7
        '
        'LabelEighth
        '
        Me.LabelEighth.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelEighth.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEighth.Location = New System.Drawing.Point(0, 0)
        Me.LabelEighth.Name = StringTable.GetString(-943647950)
        Me.LabelEighth.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.LabelEighth.Size = New System.Drawing.Size(1056, 21)
        Me.LabelEighth.TabIndex = 6
        Me.LabelEighth.Text = "Partidas del ticket (con detalle)"
        Me.LabelEighth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelThird
        '
        Me.PanelThird.AutoSize = True
        Me.PanelThird.Controls.Add(Me.PanelFourth)
        Me.PanelThird.Controls.Add(Me.PanelFourteenth)
        Me.PanelThird.Controls.Add(Me.PanelSixth)
        Me.PanelThird.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelThird.Location = New System.Drawing.Point(0, 0)
        Me.PanelThird.Name = StringTable.GetString(-943650587)
        Me.PanelThird.Size = New System.Drawing.Size(1056, 315)
        Me.PanelThird.TabIndex = 1
        '
        'PanelFourth
        '
        Me.PanelFourth.AutoSize = True
        Me.PanelFourth.Controls.Add(Me.PanelFifth)
        Me.PanelFourth.Controls.Add(Me.lbTasaIVA)
        Me.PanelFourth.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFourth.Location = New System.Drawing.Point(0, 212)
        Me.PanelFourth.Name = "pnTotales_A"
        Me.PanelFourth.Size = New System.Drawing.Size(1056, 103)
        Me.PanelFourth.TabIndex = 2
        '
        'PanelFifth
        '
        Me.PanelFifth.AutoSize = True
        Me.PanelFifth.Controls.Add(Me.TextBoxFirst)
        Me.PanelFifth.Location = New System.Drawing.Point(163, 0)
        Me.PanelFifth.MinimumSize = New System.Drawing.Size(0, 100)
        Me.PanelFifth.Name = "pnTotales_B"
        Me.PanelFifth.Padding = New System.Windows.Forms.Padding(6, 0, 5, 0)
        Me.PanelFifth.Size = New System.Drawing.Size(694, 100)
        Me.PanelFifth.TabIndex = 0
        '
        'TextBoxFirst
        '
        Me.TextBoxFirst.AcceptsReturn = True
        Me.TextBoxFirst.Dock = System.Windows.Forms.DockStyle.Left
        Me.TextBoxFirst.Location = New System.Drawing.Point(6, 0)
        Me.TextBoxFirst.Multiline = True
        Me.TextBoxFirst.Name = "pnContenedorTotales"
        Me.TextBoxFirst.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxFirst.Size = New System.Drawing.Size(373, 100)
        Me.TextBoxFirst.TabIndex = 0
        Me.TextBoxFirst.Tag = "txt_|_enabled=0"
        '
        'lbTasaIVA
        '
        Me.lbTasaIVA.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbTasaIVA.Location = New System.Drawing.Point(0, 0)
        Me.lbTasaIVA.Name = "txtTasaIVA"
        Me.lbTasaIVA.Size = New System.Drawing.Size(163, 103)
        Me.lbTasaIVA.TabIndex = 23
        Me.lbTasaIVA.Text = "% Impuestos:"
        Me.lbTasaIVA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelFourteenth
        '
        Me.PanelFourteenth.Controls.Add(Me.MonitoredPanel)
        Me.PanelFourteenth.Controls.Add(Me.ActionPanel)
        Me.PanelFourteenth.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFourteenth.Location = New System.Drawing.Point(0, 129)
        Me.PanelFourteenth.Name = StringTable.GetString(-943710906)
        Me.PanelFourteenth.Size = New System.Drawing.Size(1056, 83)
        Me.PanelFourteenth.TabIndex = 1
        '
        'MonitoredPanel
        '
        Me.MonitoredPanel.Controls.Add(Me.TextBoxFifth)
        Me.MonitoredPanel.Controls.Add(Me.LabelNinth)
        Me.MonitoredPanel.Controls.Add(Me.LabelSecond)
        Me.MonitoredPanel.Controls.Add(Me.TextBoxSecond)
        Me.MonitoredPanel.Controls.Add(Me.TextBoxThird)
        Me.MonitoredPanel.Controls.Add(Me.LabelThird)
        Me.MonitoredPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.MonitoredPanel.Location = New System.Drawing.Point(487, 0)
        Me.MonitoredPanel.Name = "pnContenidoTotales"
        Me.MonitoredPanel.Size = New System.Drawing.Size(493, 83)
        Me.MonitoredPanel.TabIndex = 1
        '
        'TextBoxFifth
        '
        Me.TextBoxFifth.Location = New System.Drawing.Point(169, 32)
        Me.TextBoxFifth.Name = "txtTotal"
        Me.TextBoxFifth.Size = New System.Drawing.Size(291, 20)
        Me.TextBoxFifth.TabIndex = 1
        Me.TextBoxFifth.Tag = "txt_|_enabled=0"
        '
        'LabelNinth
        '
        Me.LabelNinth.Location = New System.Drawing.Point(6, 33)
        Me.LabelNinth.Name = "lbTotal"
        Me.LabelNinth.Size = New System.Drawing.Size(157, 16)
        Me.LabelNinth.TabIndex = 2
        Me.LabelNinth.Text = "Total a pagar:"
        Me.LabelNinth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelSecond
        '
        Me.LabelSecond.Location = New System.Drawing.Point(6, 7)
        Me.LabelSecond.Name = "lbDescuento"
        Me.LabelSecond.Size = New System.Drawing.Size(157, 16)
        Me.LabelSecond.TabIndex = 0
        Me.LabelSecond.Tag = String.Empty
        Me.LabelSecond.Text = "Subtotal:"
        Me.LabelSecond.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBoxSecond
        '
        Me.TextBoxSecond.Location = New System.Drawing.Point(169, 6)
        Me.TextBoxSecond.Name = "txtTotales_B_1"
        Me.TextBoxSecond.Size = New System.Drawing.Size(291, 20)
        Me.TextBoxSecond.TabIndex = 0
        Me.TextBoxSecond.Tag = "txt_|_enabled=0"
        '
        'TextBoxThird
        '
        Me.TextBoxThird.Location = New System.Drawing.Point(169, 58)
        Me.TextBoxThird.Name = "txtTotales_B_3"
        Me.TextBoxThird.Size = New System.Drawing.Size(291, 20)
        Me.TextBoxThird.TabIndex = 2
        Me.TextBoxThird.Tag = "txt_|_enabled=0"
        '
        'LabelThird
        '
        Me.LabelThird.Location = New System.Drawing.Point(6, 59)
        Me.LabelThird.Name = "lbTotales_B_3"
        Me.LabelThird.Size = New System.Drawing.Size(157, 16)
        Me.LabelThird.TabIndex = 0
        Me.LabelThird.Text = "Descuento al total:"
        Me.LabelThird.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ActionPanel
        '
        Me.ActionPanel.Controls.Add(Me.SearchTextBox)
        Me.ActionPanel.Controls.Add(Me.HintLabel)
        Me.ActionPanel.Controls.Add(Me.TotalLabel)
        Me.ActionPanel.Controls.Add(Me.NoteTextBox)
        Me.ActionPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.ActionPanel.Location = New System.Drawing.Point(0, 0)
        Me.ActionPanel.Name = "pnContenidoTotales_2"
        Me.ActionPanel.Size = New System.Drawing.Size(487, 83)
        Me.ActionPanel.TabIndex = 0
        Me.ActionPanel.Visible = False
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Location = New System.Drawing.Point(169, 32)
        Me.SearchTextBox.Name = "txtTotal_2"
        Me.SearchTextBox.Size = New System.Drawing.Size(291, 20)
        Me.SearchTextBox.TabIndex = 1
        Me.SearchTextBox.Tag = String.Empty
        '
        'HintLabel
        '
        Me.HintLabel.Location = New System.Drawing.Point(6, 33)
        Me.HintLabel.Name = "lbTotal_2"
        Me.HintLabel.Size = New System.Drawing.Size(157, 16)
        Me.HintLabel.TabIndex = 2
        Me.HintLabel.Text = "Total a pagar:"
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TotalLabel
        '
        Me.TotalLabel.Location = New System.Drawing.Point(6, 7)
        Me.TotalLabel.Name = StringTable.GetString(-943657760)
        Me.TotalLabel.Size = New System.Drawing.Size(157, 16)
        Me.TotalLabel.TabIndex = 0
        Me.TotalLabel.Tag = String.Empty
        Me.TotalLabel.Text = StringTable.GetString(-943679639)
        Me.TotalLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NoteTextBox
        '
        Me.NoteTextBox.Location = New System.Drawing.Point(169, 6)
        Me.NoteTextBox.Name = "txtTotales_B_1_2"
        Me.NoteTextBox.Size = New System.Drawing.Size(291, 20)
        Me.NoteTextBox.TabIndex = 0
        Me.NoteTextBox.Tag = String.Empty
        '
        'PanelSixth
        '
        Me.PanelSixth.AutoSize = True
        Me.PanelSixth.Controls.Add(Me.LeftPanel)
        Me.PanelSixth.Controls.Add(Me.PanelSixteenth)
        Me.PanelSixth.Controls.Add(Me.SpacerPanel)
        Me.PanelSixth.Controls.Add(Me.PanelFifteenth)
        Me.PanelSixth.Controls.Add(Me.PanelSeventh)
        Me.PanelSixth.Controls.Add(Me.RightPanel)
        Me.PanelSixth.Controls.Add(Me.LineGrid)
        Me.PanelSixth.Controls.Add(Me.FooterPanel)
        Me.PanelSixth.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSixth.Location = New System.Drawing.Point(0, 0)
        Me.PanelSixth.Name = StringTable.GetString(-943639107)
        Me.PanelSixth.Size = New System.Drawing.Size(1056, 129)
        Me.PanelSixth.TabIndex = 0
        '
        'LeftPanel
        '
        Me.LeftPanel.AutoSize = True
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LeftPanel.Location = New System.Drawing.Point(0, 125)
        Me.LeftPanel.Name = StringTable.GetString(-943675979)
        Me.LeftPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.LeftPanel.Size = New System.Drawing.Size(547, 4)
        Me.LeftPanel.TabIndex = 31
        '
        'PanelSixteenth
        '
        Me.PanelSixteenth.Controls.Add(Me.LabelTwelfth)
        Me.PanelSixteenth.Controls.Add(Me.SubtitleLabel)
        Me.PanelSixteenth.Controls.Add(Me.LabelTenth)
        Me.PanelSixteenth.Controls.Add(Me.LabelEleventh)
        Me.PanelSixteenth.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSixteenth.Location = New System.Drawing.Point(0, 101)
        Me.PanelSixteenth.Name = StringTable.GetString(-943640590)
        Me.PanelSixteenth.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelSixteenth.Size = New System.Drawing.Size(547, 24)
        Me.PanelSixteenth.TabIndex = 3
        '
        'LabelTwelfth
        '
        Me.LabelTwelfth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTwelfth.Location = New System.Drawing.Point(396, 5)
        Me.LabelTwelfth.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.LabelTwelfth.Name = StringTable.GetString(-943641083)
        Me.LabelTwelfth.Size = New System.Drawing.Size(102, 13)
        Me.LabelTwelfth.TabIndex = 1
        Me.LabelTwelfth.Text = StringTable.GetString(-943641068)
        Me.LabelTwelfth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.Location = New System.Drawing.Point(241, 4)
        Me.SubtitleLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.SubtitleLabel.Name = StringTable.GetString(-943670638)
        Me.SubtitleLabel.Size = New System.Drawing.Size(155, 14)
        Me.SubtitleLabel.TabIndex = 1
        Me.SubtitleLabel.Text = StringTable.GetString(-943641054)
        Me.SubtitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelTenth
        '
        Me.LabelTenth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTenth.Location = New System.Drawing.Point(160, 5)
        Me.LabelTenth.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.LabelTenth.Name = StringTable.GetString(-943641009)
        Me.LabelTenth.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.LabelTenth.Size = New System.Drawing.Size(102, 13)
        Me.LabelTenth.TabIndex = 1
        Me.LabelTenth.Text = StringTable.GetString(-943641068)
        Me.LabelTenth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelEleventh
        '
        Me.LabelEleventh.Location = New System.Drawing.Point(8, 4)
        Me.LabelEleventh.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelEleventh.Name = StringTable.GetString(-943670762)
        Me.LabelEleventh.Size = New System.Drawing.Size(155, 14)
        Me.LabelEleventh.TabIndex = 1
        Me.LabelEleventh.Text = StringTable.GetString(-943640994)
        Me.LabelEleventh.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SpacerPanel
        '
        Me.SpacerPanel.AutoSize = True
        Me.SpacerPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SpacerPanel.Location = New System.Drawing.Point(0, 101)
        Me.SpacerPanel.Name = StringTable.GetString(-943684452)
        Me.SpacerPanel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.SpacerPanel.Size = New System.Drawing.Size(547, 0)
        Me.SpacerPanel.TabIndex = 26
        '
        'PanelFifteenth
        '
        Me.PanelFifteenth.Controls.Add(Me.ClickableButton)
        Me.PanelFifteenth.Controls.Add(Me.LabelFourth)
        Me.PanelFifteenth.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFifteenth.Location = New System.Drawing.Point(0, 74)
        Me.PanelFifteenth.Name = StringTable.GetString(-943639195)
        Me.PanelFifteenth.Size = New System.Drawing.Size(547, 27)
        Me.PanelFifteenth.TabIndex = 1
        '
        'ClickableButton
        '
        Me.ClickableButton.BackColor = System.Drawing.Color.FromArgb(192, 192, 255)
        Me.ClickableButton.Location = New System.Drawing.Point(169, 2)
        Me.ClickableButton.Name = StringTable.GetString(-943648276)
        Me.ClickableButton.Size = New System.Drawing.Size(318, 22)
        Me.ClickableButton.TabIndex = 0
        Me.ClickableButton.Text = StringTable.GetString(-943718069)
        Me.ClickableButton.UseVisualStyleBackColor = False
        '
        'LabelFourth
        '
        Me.LabelFourth.Location = New System.Drawing.Point(3, 7)
        Me.LabelFourth.Name = StringTable.GetString(-943675610)
        Me.LabelFourth.Size = New System.Drawing.Size(160, 15)
        Me.LabelFourth.TabIndex = 1
        Me.LabelFourth.Text = StringTable.GetString(-943648272)
        Me.LabelFourth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelSeventh
        '
        Me.PanelSeventh.Controls.Add(Me.LabelFifth)
        Me.PanelSeventh.Controls.Add(Me.CodeClientControl)
        Me.PanelSeventh.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSeventh.Location = New System.Drawing.Point(0, 47)
        Me.PanelSeventh.Name = StringTable.GetString(-943650081)
        Me.PanelSeventh.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelSeventh.Size = New System.Drawing.Size(547, 27)
        Me.PanelSeventh.TabIndex = 0
        '
        'LabelFifth
        '
        Me.LabelFifth.Location = New System.Drawing.Point(2, 6)
        Me.LabelFifth.Name = StringTable.GetString(-943676299)
        Me.LabelFifth.Size = New System.Drawing.Size(160, 15)
        Me.LabelFifth.TabIndex = 2
        Me.LabelFifth.Text = StringTable.GetString(-943654545)
        Me.LabelFifth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CodeClientControl
        '
        Me.CodeClientControl.AutoScroll = True
        Me.CodeClientControl.BackColor = System.Drawing.SystemColors.Window
        Me.CodeClientControl.IndiceCliente = 0L
        Me.CodeClientControl.IndiceDireccion = 0L
        Me.CodeClientControl.Location = New System.Drawing.Point(169, 4)
        Me.CodeClientControl.MostrarDireccion = False
        Me.CodeClientControl.Name = StringTable.GetString(-943654538)
        Me.CodeClientControl.Size = New System.Drawing.Size(296, 20)
        Me.CodeClientControl.TabIndex = 0
        '
        'RightPanel
        '
        Me.RightPanel.AutoSize = True
        Me.RightPanel.Controls.Add(Me.RightLabel)
        Me.RightPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RightPanel.Location = New System.Drawing.Point(0, 24)
        Me.RightPanel.Name = StringTable.GetString(-943650569)
        Me.RightPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.RightPanel.Size = New System.Drawing.Size(547, 23)
        Me.RightPanel.TabIndex = 32
        '
        'RightLabel
        '
        Me.RightLabel.AutoSize = True
        Me.RightLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RightLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RightLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RightLabel.Location = New System.Drawing.Point(0, 0)
        Me.RightLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RightLabel.Name = StringTable.GetString(-943642759)
        Me.RightLabel.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RightLabel.Size = New System.Drawing.Size(49, 19)
        Me.RightLabel.TabIndex = 1
        Me.RightLabel.Text = StringTable.GetString(-943643170)
        Me.RightLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LineGrid
        '
        Me.LineGrid.BackColor = System.Drawing.Color.Transparent
        Me.LineGrid.Dock = System.Windows.Forms.DockStyle.Top
        Me.LineGrid.Fecha = New Date(0L)
        Me.LineGrid.Location = New System.Drawing.Point(0, 0)
        Me.LineGrid.MinimumSize = New System.Drawing.Size(0, 24)
        Me.LineGrid.Name = StringTable.GetString(-943654407)
        Me.LineGrid.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.LineGrid.Size = New System.Drawing.Size(547, 24)
        Me.LineGrid.TabIndex = 29
        '
        'FooterPanel
        '
        Me.FooterPanel.AutoSize = True
        Me.FooterPanel.Controls.Add(Me.ClientSelector)
        Me.FooterPanel.Controls.Add(Me.DocumentFolioControl)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.FooterPanel.Location = New System.Drawing.Point(547, 0)
        Me.FooterPanel.Name = StringTable.GetString(-943640968)
        Me.FooterPanel.Size = New System.Drawing.Size(509, 129)
        Me.FooterPanel.TabIndex = 33
        '
        'ClientSelector
        '
        Me.ClientSelector.BackColor = System.Drawing.Color.White
        Me.ClientSelector.Dock = System.Windows.Forms.DockStyle.Right
        Me.ClientSelector.Location = New System.Drawing.Point(0, 0)
        Me.ClientSelector.Name = StringTable.GetString(-943640947)
        Me.ClientSelector.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.ClientSelector.Size = New System.Drawing.Size(350, 129)
        Me.ClientSelector.TabIndex = 21
        Me.ClientSelector.TabStop = False
        '
        'DocumentFolioControl
        '
        Me.DocumentFolioControl.AutoSize = True
        Me.DocumentFolioControl.BackColor = System.Drawing.SystemColors.Window
        Me.DocumentFolioControl.Dock = System.Windows.Forms.DockStyle.Right
        Me.DocumentFolioControl.EstadoSurtido = DrataLor.Estructuras.dcEstadoSurtido.Pendiente
        Me.DocumentFolioControl.Folio = 0L
        Me.DocumentFolioControl.IndiceFolio = 0L
        Me.DocumentFolioControl.Location = New System.Drawing.Point(350, 0)
        Me.DocumentFolioControl.MinimumSize = New System.Drawing.Size(0, 82)
        Me.DocumentFolioControl.Name = StringTable.GetString(-943654902)
        Me.DocumentFolioControl.Serie = String.Empty
        Me.DocumentFolioControl.Size = New System.Drawing.Size(159, 129)
        Me.DocumentFolioControl.TabIndex = 20
        Me.DocumentFolioControl.TabStop = False
        '
        'PanelTenth
        '
        Me.PanelTenth.Controls.Add(Me.ClickButtonSecond)
        Me.PanelTenth.Controls.Add(Me.ClickButtonThird)
        Me.PanelTenth.Controls.Add(Me.ClickButtonFourth)
        Me.PanelTenth.Controls.Add(Me.TextBoxFourth)
        Me.PanelTenth.Controls.Add(Me.LabelSixth)
        Me.PanelTenth.Location = New System.Drawing.Point(874, 199)
        Me.PanelTenth.Name = StringTable.GetString(-943653022)
        Me.PanelTenth.Size = New System.Drawing.Size(441, 164)
        Me.PanelTenth.TabIndex = 15
        Me.PanelTenth.TabStop = True
        Me.PanelTenth.Visible = False
        '
        'ClickButtonSecond
        '
        Me.ClickButtonSecond.ForeColor = System.Drawing.Color.Black
        Me.ClickButtonSecond.Location = New System.Drawing.Point(277, 138)
        Me.ClickButtonSecond.Name = StringTable.GetString(-943653002)
        Me.ClickButtonSecond.Size = New System.Drawing.Size(75, 23)
        Me.ClickButtonSecond.TabIndex = 1
        Me.ClickButtonSecond.Text = StringTable.GetString(-943652976)
        Me.ClickButtonSecond.UseVisualStyleBackColor = True
        '
        'ClickButtonThird
        '
        Me.ClickButtonThird.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ClickButtonThird.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClickButtonThird.ForeColor = System.Drawing.Color.Black
        Me.ClickButtonThird.Location = New System.Drawing.Point(395, 1)
        Me.ClickButtonThird.Name = StringTable.GetString(-943652960)
        Me.ClickButtonThird.Size = New System.Drawing.Size(38, 19)
        Me.ClickButtonThird.TabIndex = 3
        Me.ClickButtonThird.TabStop = False
        Me.ClickButtonThird.Text = StringTable.GetString(-943652917)
        Me.ClickButtonThird.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ClickButtonThird.UseVisualStyleBackColor = True
        '
        'ClickButtonFourth
        '
        Me.ClickButtonFourth.ForeColor = System.Drawing.Color.Black
        Me.ClickButtonFourth.Location = New System.Drawing.Point(358, 138)
        Me.ClickButtonFourth.Name = StringTable.GetString(-943652925)
        Me.ClickButtonFourth.Size = New System.Drawing.Size(75, 23)
        Me.ClickButtonFourth.TabIndex = 2
        Me.ClickButtonFourth.Text = StringTable.GetString(-943685496)
        Me.ClickButtonFourth.UseVisualStyleBackColor = True
        '
        'TextBoxFourth
        '
        Me.TextBoxFourth.Location = New System.Drawing.Point(6, 21)
        Me.TextBoxFourth.MaxLength = 1000
        Me.TextBoxFourth.Multiline = True
        Me.TextBoxFourth.Name = StringTable.GetString(-943652884)
        Me.TextBoxFourth.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxFourth.Size = New System.Drawing.Size(427, 114)
        Me.TextBoxFourth.TabIndex = 0
        Me.TextBoxFourth.TabStop = False
        Me.TextBoxFourth.Tag = String.Empty
        '
        'LabelSixth
        '
        Me.LabelSixth.AutoSize = True
        Me.LabelSixth.Location = New System.Drawing.Point(3, 5)
        Me.LabelSixth.Name = StringTable.GetString(-943676204)
        Me.LabelSixth.Size = New System.Drawing.Size(126, 13)
        Me.LabelSixth.TabIndex = 0
        Me.LabelSixth.Text = StringTable.GetString(-943653367)
        '
        'ToolStripSecond
        '
        Me.ToolStripSecond.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStripSecond.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripSecond.Location = New System.Drawing.Point(0, 13)
        Me.ToolStripSecond.Name = "vstTotales"
        Me.ToolStripSecond.ShowItemToolTips = False
        Me.ToolStripSecond.Size = New System.Drawing.Size(1020, 25)
        Me.ToolStripSecond.TabIndex = 16
        '
        'TopPanel
        '
        Me.TopPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TopPanel.Controls.Add(Me.TopObjectPanel)
        Me.TopPanel.Location = New System.Drawing.Point(25, 107)
        Me.TopPanel.Name = StringDecoder.GetString(-943664085)
        Me.TopPanel.Size = New System.Drawing.Size(489, 46)
        Me.TopPanel.TabIndex = 27
        '
        'TopObjectPanel
        '
        Me.TopObjectPanel.BackColor = System.Drawing.Color.White
        Me.TopObjectPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopObjectPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopObjectPanel.Name = "pnContenedorControles_A_AA"
        Me.TopObjectPanel.Size = New System.Drawing.Size(487, 44)
        Me.TopObjectPanel.TabIndex = 0
        '
        'MiddlePanel
        '
        Me.MiddlePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MiddlePanel.Controls.Add(Me.MiddleObjectPanel)
        Me.MiddlePanel.Location = New System.Drawing.Point(25, 283)
        Me.MiddlePanel.Name = StringDecoder.GetString(-943658884)
        Me.MiddlePanel.Size = New System.Drawing.Size(489, 57)
        Me.MiddlePanel.TabIndex = 27
        '
        'MiddleObjectPanel
        '
        Me.MiddleObjectPanel.BackColor = System.Drawing.Color.White
        Me.MiddleObjectPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MiddleObjectPanel.Location = New System.Drawing.Point(0, 0)
        Me.MiddleObjectPanel.Name = "pnContenedorControles_B_AA"
        Me.MiddleObjectPanel.Size = New System.Drawing.Size(487, 55)
        Me.MiddleObjectPanel.TabIndex = 0
        '
        'BottomPanel
        '
        Me.BottomPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BottomPanel.Controls.Add(Me.BottomObjectPanel)
        Me.BottomPanel.Location = New System.Drawing.Point(26, 178)
        Me.BottomPanel.Name = StringDecoder.GetString(-943664118)
        Me.BottomPanel.Size = New System.Drawing.Size(489, 46)
        Me.BottomPanel.TabIndex = 27
        '
        'BottomObjectPanel
        '
        Me.BottomObjectPanel.BackColor = System.Drawing.Color.White
        Me.BottomObjectPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BottomObjectPanel.Location = New System.Drawing.Point(0, 0)
        Me.BottomObjectPanel.Name = "pnContenedorControles_A_2_2"
        Me.BottomObjectPanel.Size = New System.Drawing.Size(487, 44)
        Me.BottomObjectPanel.TabIndex = 0
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 300
        '
        'frm_atTicketAtencion
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1020, 572)
        Me.Controls.Add(Me.pnPartidas)
        Me.Controls.Add(Me.ToolStripSecond)
        Me.Controls.Add(Me.PanelTenth)
        Me.Controls.Add(Me.TopPanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.MiddlePanel)
        Me.Name = "frm_atTicketAtencion"
        Me.Controls.SetChildIndex(Me.MiddlePanel, 0)
        Me.Controls.SetChildIndex(Me.BottomPanel, 0)
        Me.Controls.SetChildIndex(Me.TopPanel, 0)
        Me.Controls.SetChildIndex(Me.PanelTenth, 0)
        Me.Controls.SetChildIndex(Me.ToolStripSecond, 0)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.pnPartidas, 0)
        Me.pnPartidas.ResumeLayout(False)
        Me.PanelSecond.ResumeLayout(False)
        Me.PanelSecond.PerformLayout()
        Me.PanelNinth.ResumeLayout(False)
        Me.PanelNinth.PerformLayout()
        Me.PanelTwelfth.ResumeLayout(False)
        Me.PanelEighth.ResumeLayout(False)
        Me.PanelEighth.PerformLayout()
        CType(Me.ItemsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEleventh.ResumeLayout(False)
        Me.PanelThird.ResumeLayout(False)
        Me.PanelThird.PerformLayout()
        Me.PanelFourth.ResumeLayout(False)
        Me.PanelFourth.PerformLayout()
        Me.PanelFifth.ResumeLayout(False)
        Me.PanelFifth.PerformLayout()
        Me.PanelFourteenth.ResumeLayout(False)
        Me.MonitoredPanel.ResumeLayout(False)
        Me.MonitoredPanel.PerformLayout()
        Me.ActionPanel.ResumeLayout(False)
        Me.ActionPanel.PerformLayout()
        Me.PanelSixth.ResumeLayout(False)
        Me.PanelSixth.PerformLayout()
        Me.PanelSixteenth.ResumeLayout(False)
        Me.PanelFifteenth.ResumeLayout(False)
        Me.PanelSeventh.ResumeLayout(False)
        Me.RightPanel.ResumeLayout(False)
        Me.RightPanel.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.FooterPanel.PerformLayout()
        Me.PanelTenth.ResumeLayout(False)
        Me.PanelTenth.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        Me.MiddlePanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
