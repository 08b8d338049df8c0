Partial Public NotInheritable Class CaptureDashboard
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        SetMainPanel(New System.Windows.Forms.Panel)
        SetGridPanel(New System.Windows.Forms.Panel)
        SetCapture(New objCaptura.Captura)
        SetTitleLabel(New System.Windows.Forms.Label)
        SetLeftPanel(New System.Windows.Forms.Panel)
        Me.capSeries = New objCaptura.Captura
        SetSearchControl(New DrataLor.ocxBuscar)
        SetButtonPanel(New System.Windows.Forms.Panel)
        SetCaptionLabel(New System.Windows.Forms.Label)
        SetDateLabel(New System.Windows.Forms.Label)
        SetMenuStrip(New System.Windows.Forms.ToolStrip)
        SetFooterPanel(New System.Windows.Forms.Panel)
        Me.capContadores = New objCaptura.Captura
        SetHintLabel(New System.Windows.Forms.Label)
        SetEditPanel(New System.Windows.Forms.Panel)
        SetToolbarPanel(New System.Windows.Forms.Panel)
        SetSaveButton(New System.Windows.Forms.Button)
        SetErrorLabel(New System.Windows.Forms.Label)
        SetStatusPanel(New System.Windows.Forms.Panel)
        SetCodeTextBox(New System.Windows.Forms.TextBox)
        SetNoteLabel(New System.Windows.Forms.Label)
        SetDeleteButton(New System.Windows.Forms.Button)
        SetContentPanel(New System.Windows.Forms.Panel)
        SetCancelButton(New System.Windows.Forms.Button)
        SetCountLabel(New System.Windows.Forms.Label)
        SetTotalLabel(New System.Windows.Forms.Label)
        SetDetailPanel(New System.Windows.Forms.Panel)
        SetTopPanel(New System.Windows.Forms.Panel)
        SetProgressLabel(New System.Windows.Forms.Label)
        SetClockLabel(New System.Windows.Forms.Label)
        SetHeaderLabel(New System.Windows.Forms.Label)
        SetFilterTextBox(New System.Windows.Forms.TextBox)
        SetSearchTextBox(New System.Windows.Forms.TextBox)
        SetStatusLabel(New System.Windows.Forms.Label)
        SetBottomPanel(New System.Windows.Forms.Panel)
        SetValueTextBox(New System.Windows.Forms.TextBox)
        SetInfoLabel(New System.Windows.Forms.Label)
        SetSidePanel(New System.Windows.Forms.Panel)
        SetResultLabel(New System.Windows.Forms.Label)
        SetMessageLabel(New System.Windows.Forms.Label)
        SetRightPanel(New System.Windows.Forms.Panel)
        SetDescriptionLabel(New System.Windows.Forms.Label)
        SetNextButton(New System.Windows.Forms.Button)
        SetPageLabel(New System.Windows.Forms.Label)
        SetRefreshTimer(New System.Windows.Forms.Timer(Me.components))
        GetMainPanel().SuspendLayout()
        GetGridPanel().SuspendLayout()
        GetLeftPanel().SuspendLayout()
        GetButtonPanel().SuspendLayout()
        GetFooterPanel().SuspendLayout()
        GetEditPanel().SuspendLayout()
        GetToolbarPanel().SuspendLayout()
        GetStatusPanel().SuspendLayout()
        GetContentPanel().SuspendLayout()
        GetDetailPanel().SuspendLayout()
        GetTopPanel().SuspendLayout()
        GetBottomPanel().SuspendLayout()
        GetSidePanel().SuspendLayout()
        GetRightPanel().SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        GetMainPanel().AutoScroll = True
        GetMainPanel().Controls.Add(GetGridPanel())
        GetMainPanel().Controls.Add(GetLeftPanel())
        GetMainPanel().Controls.Add(GetFooterPanel())
        GetMainPanel().Controls.Add(GetEditPanel())
        GetMainPanel().Controls.Add(GetDetailPanel())
        GetMainPanel().Dock = System.Windows.Forms.DockStyle.Fill
        GetMainPanel().Location = New System.Drawing.Point(0, 10)
        GetMainPanel().Name = StringDecoder.GetString(-943681594)
        GetMainPanel().Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        GetMainPanel().Size = New System.Drawing.Size(788, 469)
        GetMainPanel().TabIndex = 5
        '
        'GridPanel
        '
        GetGridPanel().Controls.Add(GetCapture())
        GetGridPanel().Controls.Add(GetTitleLabel())
        GetGridPanel().Dock = System.Windows.Forms.DockStyle.Top
        GetGridPanel().Location = New System.Drawing.Point(5, 708)
        GetGridPanel().Name = StringDecoder.GetString(-943520618)
        GetGridPanel().Padding = New System.Windows.Forms.Padding(5)
        GetGridPanel().Size = New System.Drawing.Size(761, 205)
        GetGridPanel().TabIndex = 6
        GetGridPanel().Visible = False
        '
        'Capture
        '
        GetCapture().BackColor = System.Drawing.SystemColors.Control
        GetCapture().Bloqueado = False
        GetCapture().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetCapture().ColorFondo = System.Drawing.Color.Empty
        GetCapture().ColorTitulo = System.Drawing.Color.Empty
        GetCapture().ColumnaSeleccionada = 0
        GetCapture().Dibujar = False
        GetCapture().Dock = System.Windows.Forms.DockStyle.Bottom
        GetCapture().LineaSeleccionada = 0
        GetCapture().Location = New System.Drawing.Point(5, 28)
        GetCapture().Margin = New System.Windows.Forms.Padding(0)
        GetCapture().Name = StringDecoder.GetString(-943661261)
        GetCapture().NombreColumnaSeleccionada = String.Empty
        GetCapture().Size = New System.Drawing.Size(751, 172)
        GetCapture().TabIndex = 0
        '
        'TitleLabel
        '
        GetTitleLabel().Dock = System.Windows.Forms.DockStyle.Top
        GetTitleLabel().Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GetTitleLabel().Location = New System.Drawing.Point(5, 5)
        GetTitleLabel().Name = StringDecoder.GetString(-943658615)
        GetTitleLabel().Size = New System.Drawing.Size(751, 22)
        GetTitleLabel().TabIndex = 5
        GetTitleLabel().Text = StringDecoder.GetString(-943419108)
        '
        'LeftPanel
        '
        GetLeftPanel().Controls.Add(Me.capSeries)
        GetLeftPanel().Controls.Add(GetSearchControl())
        GetLeftPanel().Controls.Add(GetButtonPanel())
        GetLeftPanel().Controls.Add(GetMenuStrip())
        GetLeftPanel().Dock = System.Windows.Forms.DockStyle.Top
        GetLeftPanel().Location = New System.Drawing.Point(5, 484)
        GetLeftPanel().Name = StringDecoder.GetString(-943419077)
        GetLeftPanel().Padding = New System.Windows.Forms.Padding(5, 5, 5, 10)
        GetLeftPanel().Size = New System.Drawing.Size(761, 224)
        GetLeftPanel().TabIndex = 3
        '
        'capSeries
        '
        Me.capSeries.BackColor = System.Drawing.SystemColors.Control
        Me.capSeries.Bloqueado = False
        Me.capSeries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.capSeries.ColorFondo = System.Drawing.Color.Empty
        Me.capSeries.ColorTitulo = System.Drawing.Color.Empty
        Me.capSeries.ColumnaSeleccionada = 0
        Me.capSeries.Dibujar = False
        Me.capSeries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.capSeries.LineaSeleccionada = 0
        Me.capSeries.Location = New System.Drawing.Point(5, 70)
        Me.capSeries.Margin = New System.Windows.Forms.Padding(0)
        Me.capSeries.Name = StringDecoder.GetString(-943668798)
        Me.capSeries.NombreColumnaSeleccionada = String.Empty
        Me.capSeries.Size = New System.Drawing.Size(751, 119)
        Me.capSeries.TabIndex = 0
        '
        'SearchControl
        '
        GetSearchControl().BackColor = System.Drawing.Color.White
        GetSearchControl().Dock = System.Windows.Forms.DockStyle.Top
        GetSearchControl().Location = New System.Drawing.Point(5, 30)
        GetSearchControl().Name = StringDecoder.GetString(-943671880)
        GetSearchControl().Size = New System.Drawing.Size(751, 40)
        GetSearchControl().TabIndex = 7
        GetSearchControl().TabStop = False
        '
        'ButtonPanel
        '
        GetButtonPanel().Controls.Add(GetCaptionLabel())
        GetButtonPanel().Controls.Add(GetDateLabel())
        GetButtonPanel().Dock = System.Windows.Forms.DockStyle.Bottom
        GetButtonPanel().Location = New System.Drawing.Point(5, 189)
        GetButtonPanel().Name = StringDecoder.GetString(-943482871)
        GetButtonPanel().Size = New System.Drawing.Size(751, 25)
        GetButtonPanel().TabIndex = 6
        '
        'CaptionLabel
        '
        GetCaptionLabel().Dock = System.Windows.Forms.DockStyle.Left
        GetCaptionLabel().Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GetCaptionLabel().Location = New System.Drawing.Point(122, 0)
        GetCaptionLabel().Name = StringDecoder.GetString(-943482853)
        GetCaptionLabel().Size = New System.Drawing.Size(90, 25)
        GetCaptionLabel().TabIndex = 7
        GetCaptionLabel().Text = StringDecoder.GetString(-943711661)
        GetCaptionLabel().TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DateLabel
        '
        GetDateLabel().Dock = System.Windows.Forms.DockStyle.Left
        GetDateLabel().Location = New System.Drawing.Point(0, 0)
        GetDateLabel().Name = StringDecoder.GetString(-943595844)
        GetDateLabel().Size = New System.Drawing.Size(122, 25)
        GetDateLabel().TabIndex = 4
        GetDateLabel().Text = StringDecoder.GetString(-943597737)
        GetDateLabel().TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MenuStrip
        '
        GetMenuStrip().AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        GetMenuStrip().GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        GetMenuStrip().Location = New System.Drawing.Point(5, 5)
        GetMenuStrip().Name = StringDecoder.GetString(-943419062)
        GetMenuStrip().ShowItemToolTips = False
        GetMenuStrip().Size = New System.Drawing.Size(751, 25)
        GetMenuStrip().TabIndex = 17
        '
        'FooterPanel
        '
        GetFooterPanel().Controls.Add(Me.capContadores)
        GetFooterPanel().Controls.Add(GetHintLabel())
        GetFooterPanel().Dock = System.Windows.Forms.DockStyle.Top
        GetFooterPanel().Location = New System.Drawing.Point(5, 249)
        GetFooterPanel().Name = StringDecoder.GetString(-943419044)
        GetFooterPanel().Padding = New System.Windows.Forms.Padding(5, 5, 5, 10)
        GetFooterPanel().Size = New System.Drawing.Size(761, 235)
        GetFooterPanel().TabIndex = 2
        '
        'capContadores
        '
        Me.capContadores.BackColor = System.Drawing.SystemColors.Control
        Me.capContadores.Bloqueado = False
        Me.capContadores.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.capContadores.ColorFondo = System.Drawing.Color.Empty
        Me.capContadores.ColorTitulo = System.Drawing.Color.Empty
        Me.capContadores.ColumnaSeleccionada = 0
        Me.capContadores.Dibujar = False
        Me.capContadores.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.capContadores.LineaSeleccionada = 0
        Me.capContadores.Location = New System.Drawing.Point(5, 25)
        Me.capContadores.Margin = New System.Windows.Forms.Padding(0)
        Me.capContadores.MaximumSize = New System.Drawing.Size(765, 200)
        Me.capContadores.Name = StringDecoder.GetString(-943650629)
        Me.capContadores.NombreColumnaSeleccionada = String.Empty
        Me.capContadores.Size = New System.Drawing.Size(751, 200)
        Me.capContadores.TabIndex = 0
        '
        'HintLabel
        '
        GetHintLabel().AutoSize = True
        GetHintLabel().Dock = System.Windows.Forms.DockStyle.Top
        GetHintLabel().Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GetHintLabel().Location = New System.Drawing.Point(5, 5)
        GetHintLabel().Name = StringDecoder.GetString(-943647950)
        GetHintLabel().Size = New System.Drawing.Size(156, 16)
        GetHintLabel().TabIndex = 3
        GetHintLabel().Text = StringDecoder.GetString(-943419025)
        '
        'EditPanel
        '
        GetEditPanel().AutoSize = True
        GetEditPanel().Controls.Add(GetToolbarPanel())
        GetEditPanel().Controls.Add(GetStatusPanel())
        GetEditPanel().Controls.Add(GetDeleteButton())
        GetEditPanel().Controls.Add(GetContentPanel())
        GetEditPanel().Controls.Add(GetTotalLabel())
        GetEditPanel().Dock = System.Windows.Forms.DockStyle.Top
        GetEditPanel().Location = New System.Drawing.Point(5, 141)
        GetEditPanel().Name = StringDecoder.GetString(-943517077)
        GetEditPanel().Padding = New System.Windows.Forms.Padding(5)
        GetEditPanel().Size = New System.Drawing.Size(761, 108)
        GetEditPanel().TabIndex = 1
        '
        'ToolbarPanel
        '
        GetToolbarPanel().AutoSize = True
        GetToolbarPanel().Controls.Add(GetSaveButton())
        GetToolbarPanel().Controls.Add(GetErrorLabel())
        GetToolbarPanel().Dock = System.Windows.Forms.DockStyle.Top
        GetToolbarPanel().Location = New System.Drawing.Point(5, 75)
        GetToolbarPanel().Name = StringDecoder.GetString(-943517163)
        GetToolbarPanel().Size = New System.Drawing.Size(751, 28)
        GetToolbarPanel().TabIndex = 2
        '
        'SaveButton
        '
        GetSaveButton().BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        GetSaveButton().Location = New System.Drawing.Point(164, 3)
        GetSaveButton().Name = StringDecoder.GetString(-943517145)
        GetSaveButton().Size = New System.Drawing.Size(318, 22)
        GetSaveButton().TabIndex = 0
        GetSaveButton().UseVisualStyleBackColor = False
        '
        'ErrorLabel
        '
        GetErrorLabel().Location = New System.Drawing.Point(-2, 8)
        GetErrorLabel().Name = StringDecoder.GetString(-943676248)
        GetErrorLabel().Size = New System.Drawing.Size(160, 15)
        GetErrorLabel().TabIndex = 7
        GetErrorLabel().Text = StringDecoder.GetString(-943657367)
        GetErrorLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusPanel
        '
        GetStatusPanel().AutoSize = True
        GetStatusPanel().Controls.Add(GetCodeTextBox())
        GetStatusPanel().Controls.Add(GetNoteLabel())
        GetStatusPanel().Dock = System.Windows.Forms.DockStyle.Top
        GetStatusPanel().Location = New System.Drawing.Point(5, 49)
        GetStatusPanel().Name = StringDecoder.GetString(-943517111)
        GetStatusPanel().Size = New System.Drawing.Size(751, 26)
        GetStatusPanel().TabIndex = 1
        '
        'CodeTextBox
        '
        GetCodeTextBox().Location = New System.Drawing.Point(164, 3)
        GetCodeTextBox().Name = StringDecoder.GetString(-943671023)
        GetCodeTextBox().Size = New System.Drawing.Size(146, 20)
        GetCodeTextBox().TabIndex = 0
        GetCodeTextBox().Tag = String.Empty
        '
        'NoteLabel
        '
        GetNoteLabel().Location = New System.Drawing.Point(6, 6)
        GetNoteLabel().Name = StringDecoder.GetString(-943669505)
        GetNoteLabel().Size = New System.Drawing.Size(152, 13)
        GetNoteLabel().TabIndex = 1
        GetNoteLabel().Text = StringDecoder.GetString(-943517089)
        GetNoteLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DeleteButton
        '
        GetDeleteButton().BackColor = System.Drawing.SystemColors.ButtonFace
        GetDeleteButton().FlatStyle = System.Windows.Forms.FlatStyle.System
        GetDeleteButton().Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GetDeleteButton().Location = New System.Drawing.Point(690, 3)
        GetDeleteButton().Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        GetDeleteButton().Name = StringDecoder.GetString(-943681745)
        GetDeleteButton().Size = New System.Drawing.Size(21, 20)
        GetDeleteButton().TabIndex = 6
        GetDeleteButton().TabStop = False
        GetDeleteButton().Text = StringDecoder.GetString(-943681732)
        GetDeleteButton().TextAlign = System.Drawing.ContentAlignment.BottomCenter
        GetDeleteButton().UseVisualStyleBackColor = False
        GetDeleteButton().Visible = False
        '
        'ContentPanel
        '
        GetContentPanel().AutoSize = True
        GetContentPanel().Controls.Add(GetCancelButton())
        GetContentPanel().Controls.Add(GetCountLabel())
        GetContentPanel().Dock = System.Windows.Forms.DockStyle.Top
        GetContentPanel().Location = New System.Drawing.Point(5, 21)
        GetContentPanel().Name = StringDecoder.GetString(-943419000)
        GetContentPanel().Size = New System.Drawing.Size(751, 28)
        GetContentPanel().TabIndex = 0
        '
        'CancelButton
        '
        GetCancelButton().BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        GetCancelButton().Location = New System.Drawing.Point(164, 3)
        GetCancelButton().Name = StringDecoder.GetString(-943517059)
        GetCancelButton().Size = New System.Drawing.Size(318, 22)
        GetCancelButton().TabIndex = 0
        GetCancelButton().UseVisualStyleBackColor = False
        '
        'CountLabel
        '
        GetCountLabel().Location = New System.Drawing.Point(-2, 8)
        GetCountLabel().Name = StringDecoder.GetString(-943676299)
        GetCountLabel().Size = New System.Drawing.Size(160, 15)
        GetCountLabel().TabIndex = 7
        GetCountLabel().Text = StringDecoder.GetString(-943572838)
        GetCountLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TotalLabel
        '
        GetTotalLabel().AutoSize = True
        GetTotalLabel().Dock = System.Windows.Forms.DockStyle.Top
        GetTotalLabel().Font = New System.Drawing.Font(StringDecoder.GetString(-943713689), 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GetTotalLabel().Location = New System.Drawing.Point(5, 5)
        GetTotalLabel().Name = StringDecoder.GetString(-943658552)
        GetTotalLabel().Size = New System.Drawing.Size(68, 16)
        GetTotalLabel().TabIndex = 2
        GetTotalLabel().Text = StringDecoder.GetString(-943572948)
        '
        'DetailPanel
        '
        GetDetailPanel().AutoSize = True
        GetDetailPanel().Controls.Add(GetTopPanel())
        GetDetailPanel().Controls.Add(GetBottomPanel())
        GetDetailPanel().Controls.Add(GetSidePanel())
        GetDetailPanel().Controls.Add(GetRightPanel())
        GetDetailPanel().Dock = System.Windows.Forms.DockStyle.Top
        GetDetailPanel().Location = New System.Drawing.Point(5, 0)
        GetDetailPanel().Name = StringDecoder.GetString(-943681738)
        GetDetailPanel().Padding = New System.Windows.Forms.Padding(5)
        GetDetailPanel().Size = New System.Drawing.Size(761, 141)
        GetDetailPanel().TabIndex = 0
        '
        'TopPanel
        '
        GetTopPanel().AutoSize = True
        GetTopPanel().Controls.Add(GetProgressLabel())
        GetTopPanel().Controls.Add(GetClockLabel())
        GetTopPanel().Controls.Add(GetHeaderLabel())
        GetTopPanel().Controls.Add(GetFilterTextBox())
        GetTopPanel().Controls.Add(GetSearchTextBox())
        GetTopPanel().Controls.Add(GetStatusLabel())
        GetTopPanel().Dock = System.Windows.Forms.DockStyle.Top
        GetTopPanel().Location = New System.Drawing.Point(5, 84)
        GetTopPanel().Name = StringDecoder.GetString(-943640590)
        GetTopPanel().Size = New System.Drawing.Size(751, 52)
        GetTopPanel().TabIndex = 3
        '
        'ProgressLabel
        '
        GetProgressLabel().AutoSize = True
        GetProgressLabel().Location = New System.Drawing.Point(229, 32)
        GetProgressLabel().Name = StringDecoder.GetString(-943613036)
        GetProgressLabel().Size = New System.Drawing.Size(33, 13)
        GetProgressLabel().TabIndex = 2
        GetProgressLabel().Text = StringDecoder.GetString(-943520728)
        GetProgressLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ClockLabel
        '
        GetClockLabel().AutoSize = True
        GetClockLabel().Location = New System.Drawing.Point(229, 6)
        GetClockLabel().Name = StringDecoder.GetString(-943613802)
        GetClockLabel().Size = New System.Drawing.Size(33, 13)
        GetClockLabel().TabIndex = 2
        GetClockLabel().Text = StringDecoder.GetString(-943520728)
        GetClockLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HeaderLabel
        '
        GetHeaderLabel().Location = New System.Drawing.Point(-2, 32)
        GetHeaderLabel().Name = StringDecoder.GetString(-943657187)
        GetHeaderLabel().Size = New System.Drawing.Size(160, 15)
        GetHeaderLabel().TabIndex = 1
        GetHeaderLabel().Text = StringDecoder.GetString(-943641054)
        GetHeaderLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FilterTextBox
        '
        GetFilterTextBox().Location = New System.Drawing.Point(164, 3)
        GetFilterTextBox().Name = StringDecoder.GetString(-943654494)
        GetFilterTextBox().Size = New System.Drawing.Size(59, 20)
        GetFilterTextBox().TabIndex = 0
        GetFilterTextBox().Tag = String.Empty
        '
        'SearchTextBox
        '
        GetSearchTextBox().Location = New System.Drawing.Point(164, 29)
        GetSearchTextBox().Name = StringDecoder.GetString(-943657172)
        GetSearchTextBox().Size = New System.Drawing.Size(59, 20)
        GetSearchTextBox().TabIndex = 1
        GetSearchTextBox().Tag = String.Empty
        '
        'StatusLabel
        '
        GetStatusLabel().Location = New System.Drawing.Point(-2, 6)
        GetStatusLabel().Name = StringDecoder.GetString(-943665485)
        GetStatusLabel().Size = New System.Drawing.Size(160, 15)
        GetStatusLabel().TabIndex = 1
        GetStatusLabel().Text = StringDecoder.GetString(-943640994)
        GetStatusLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'BottomPanel
        '
        GetBottomPanel().AutoSize = True
        GetBottomPanel().Controls.Add(GetValueTextBox())
        GetBottomPanel().Controls.Add(GetInfoLabel())
        GetBottomPanel().Dock = System.Windows.Forms.DockStyle.Top
        GetBottomPanel().Location = New System.Drawing.Point(5, 58)
        GetBottomPanel().Name = StringDecoder.GetString(-943604321)
        GetBottomPanel().Size = New System.Drawing.Size(751, 26)
        GetBottomPanel().TabIndex = 2
        '
        'ValueTextBox
        '
        GetValueTextBox().Location = New System.Drawing.Point(164, 3)
        GetValueTextBox().Name = StringDecoder.GetString(-943669537)
        GetValueTextBox().Size = New System.Drawing.Size(120, 20)
        GetValueTextBox().TabIndex = 0
        GetValueTextBox().Tag = StringDecoder.GetString(-943418977)
        '
        'InfoLabel
        '
        GetInfoLabel().Location = New System.Drawing.Point(-2, 6)
        GetInfoLabel().Name = StringDecoder.GetString(-943669574)
        GetInfoLabel().Size = New System.Drawing.Size(160, 15)
        GetInfoLabel().TabIndex = 1
        GetInfoLabel().Text = StringDecoder.GetString(-943418961)
        GetInfoLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SidePanel
        '
        GetSidePanel().Controls.Add(GetResultLabel())
        GetSidePanel().Controls.Add(GetMessageLabel())
        GetSidePanel().Dock = System.Windows.Forms.DockStyle.Top
        GetSidePanel().Location = New System.Drawing.Point(5, 32)
        GetSidePanel().Name = StringDecoder.GetString(-943418954)
        GetSidePanel().Size = New System.Drawing.Size(751, 26)
        GetSidePanel().TabIndex = 1
        '
        'ResultLabel
        '
        GetResultLabel().AutoSize = True
        GetResultLabel().Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GetResultLabel().Location = New System.Drawing.Point(164, 6)
        GetResultLabel().Name = StringDecoder.GetString(-943418913)
        GetResultLabel().Size = New System.Drawing.Size(45, 13)
        GetResultLabel().TabIndex = 2
        GetResultLabel().Text = StringDecoder.GetString(-943505772)
        '
        'MessageLabel
        '
        GetMessageLabel().Location = New System.Drawing.Point(-2, 6)
        GetMessageLabel().Name = StringDecoder.GetString(-943670279)
        GetMessageLabel().Size = New System.Drawing.Size(160, 15)
        GetMessageLabel().TabIndex = 1
        GetMessageLabel().Text = StringDecoder.GetString(-943418961)
        GetMessageLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RightPanel
        '
        GetRightPanel().AutoSize = True
        GetRightPanel().Controls.Add(GetDescriptionLabel())
        GetRightPanel().Controls.Add(GetNextButton())
        GetRightPanel().Controls.Add(GetPageLabel())
        GetRightPanel().Dock = System.Windows.Forms.DockStyle.Top
        GetRightPanel().Location = New System.Drawing.Point(5, 5)
        GetRightPanel().Name = StringDecoder.GetString(-943517040)
        GetRightPanel().Size = New System.Drawing.Size(751, 27)
        GetRightPanel().TabIndex = 0
        '
        'DescriptionLabel
        '
        GetDescriptionLabel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        GetDescriptionLabel().Dock = System.Windows.Forms.DockStyle.Right
        GetDescriptionLabel().Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GetDescriptionLabel().Location = New System.Drawing.Point(595, 0)
        GetDescriptionLabel().Name = StringDecoder.GetString(-943643460)
        GetDescriptionLabel().Size = New System.Drawing.Size(156, 27)
        GetDescriptionLabel().TabIndex = 2
        GetDescriptionLabel().Text = StringDecoder.GetString(-943713664)
        GetDescriptionLabel().TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NextButton
        '
        GetNextButton().BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        GetNextButton().Location = New System.Drawing.Point(164, 2)
        GetNextButton().Name = StringDecoder.GetString(-943516999)
        GetNextButton().Size = New System.Drawing.Size(318, 22)
        GetNextButton().TabIndex = 0
        GetNextButton().Text = StringDecoder.GetString(-943718069)
        GetNextButton().UseVisualStyleBackColor = False
        '
        'PageLabel
        '
        GetPageLabel().Location = New System.Drawing.Point(-2, 7)
        GetPageLabel().Name = StringDecoder.GetString(-943667754)
        GetPageLabel().Size = New System.Drawing.Size(160, 15)
        GetPageLabel().TabIndex = 1
        GetPageLabel().Text = StringDecoder.GetString(-943572502)
        GetPageLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RefreshTimer
        '
        GetRefreshTimer().Interval = 500
        '
        'CaptureDashboard
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(GetMainPanel())
        Me.DoubleBuffered = True
        Me.Name = StringDecoder.GetString(-943476444)
        Me.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.Size = New System.Drawing.Size(788, 479)
        GetMainPanel().ResumeLayout(False)
        GetMainPanel().PerformLayout()
        GetGridPanel().ResumeLayout(False)
        GetLeftPanel().ResumeLayout(False)
        GetLeftPanel().PerformLayout()
        GetButtonPanel().ResumeLayout(False)
        GetFooterPanel().ResumeLayout(False)
        GetFooterPanel().PerformLayout()
        GetEditPanel().ResumeLayout(False)
        GetEditPanel().PerformLayout()
        GetToolbarPanel().ResumeLayout(False)
        GetStatusPanel().ResumeLayout(False)
        GetStatusPanel().PerformLayout()
        GetContentPanel().ResumeLayout(False)
        GetDetailPanel().ResumeLayout(False)
        GetDetailPanel().PerformLayout()
        GetTopPanel().ResumeLayout(False)
        GetTopPanel().PerformLayout()
        GetBottomPanel().ResumeLayout(False)
        GetBottomPanel().PerformLayout()
        GetSidePanel().ResumeLayout(False)
        GetSidePanel().PerformLayout()
        GetRightPanel().ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
