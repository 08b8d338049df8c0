' Control fields of frm_atTicketAtencion that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_atTicketAtencion
    Friend Property ActionPanel() As System.Windows.Forms.Panel
        Get
            Return _actionPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _actionPanel = value
        End Set
    End Property
    Friend Function GetActionPanel() As System.Windows.Forms.Panel
        Return _actionPanel
    End Function
    Friend Property BottomObjectPanel() As Fenleza.ColumnSetupControl
        Get
            Return _bottomObjectPanel
        End Get
        Set(ByVal value As Fenleza.ColumnSetupControl)
            _bottomObjectPanel = value
        End Set
    End Property
    Friend Function GetBottomObjectPanel() As Fenleza.ColumnSetupControl
        Return _bottomObjectPanel
    End Function
    Friend Property BottomPanel() As System.Windows.Forms.Panel
        Get
            Return _bottomPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _bottomPanel = value
        End Set
    End Property
    Friend Function GetCaptureControl() As objCaptura.Captura
        Return captureControl
    End Function
    Friend WithEvents ClickButtonFourth As System.Windows.Forms.Button
    Friend WithEvents ClickButtonSecond As System.Windows.Forms.Button
    Friend WithEvents ClickButtonThird As System.Windows.Forms.Button
    Friend WithEvents ClickableButton As System.Windows.Forms.Button
    Friend Function GetClickableButton() As System.Windows.Forms.Button
        Return ClickableButton
    End Function
    Friend Function GetClientControl() As DrataLor.ocxCodigoCliente
        Return CodeClientControl
    End Function
    Friend Property ClientSelector() As Fenleza.RecordListPanel
        Get
            Return _clientSelector
        End Get
        Set(ByVal value As Fenleza.RecordListPanel)
            _clientSelector = value
        End Set
    End Property
    Friend Function GetClientSelector() As Fenleza.RecordListPanel
        Return _clientSelector
    End Function
    Friend WithEvents CodeClientControl As DrataLor.ocxCodigoCliente
    Friend Function GetCompletionPanel() As System.Windows.Forms.Panel
        Return PanelSixteenth
    End Function
    Friend Function GetCustomerControl() As DrataLor.ocxCodigoCliente
        Return CodeClientControl
    End Function
    Friend Function GetCustomerHeader() As DrataLor.ocxCodigoCliente
        Return CodeClientControl
    End Function
    Friend WithEvents DocumentFolioControl As DrataLor.ocxFolioDocumento
    Friend Function GetDocumentFolioControl() As DrataLor.ocxFolioDocumento
        Return DocumentFolioControl
    End Function
    Friend Property FooterPanel() As System.Windows.Forms.Panel
        Get
            Return _footerPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _footerPanel = value
        End Set
    End Property
    Friend Property HintLabel() As System.Windows.Forms.Label
        Get
            Return _hintLabel
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            _hintLabel = value
        End Set
    End Property
    Friend WithEvents ItemsGrid As System.Windows.Forms.DataGridView
    Friend Function GetItemsGrid() As System.Windows.Forms.DataGridView
        Return ItemsGrid
    End Function
    Friend Sub SetItemsGrid(ByVal value As System.Windows.Forms.DataGridView)
        ItemsGrid = value
    End Sub
    Friend WithEvents LabelEighth As System.Windows.Forms.Label
    Friend WithEvents LabelEleventh As System.Windows.Forms.Label
    Friend WithEvents LabelFifth As System.Windows.Forms.Label
    Friend WithEvents LabelFourth As System.Windows.Forms.Label
    Friend WithEvents LabelNinth As System.Windows.Forms.Label
    Friend WithEvents LabelSecond As System.Windows.Forms.Label
    Friend WithEvents LabelSeventh As System.Windows.Forms.Label
    Friend WithEvents LabelSixth As System.Windows.Forms.Label
    Friend WithEvents LabelTenth As System.Windows.Forms.Label
    Friend Function GetLabelTenth() As System.Windows.Forms.Label
        Return LabelTenth
    End Function
    Friend WithEvents LabelThird As System.Windows.Forms.Label
    Friend WithEvents LabelTwelfth As System.Windows.Forms.Label
    Friend Function GetLabelTwelfth() As System.Windows.Forms.Label
        Return LabelTwelfth
    End Function
    Friend Property LeftPanel() As System.Windows.Forms.Panel
        Get
            Return _leftPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _leftPanel = value
        End Set
    End Property
    Friend Property LineGrid() As Fenleza.DateDisplay
        Get
            Return _lineGrid
        End Get
        Set(ByVal value As Fenleza.DateDisplay)
            _lineGrid = value
        End Set
    End Property
    Friend Function GetLineGrid() As Fenleza.DateDisplay
        Return _lineGrid
    End Function
    Friend WithEvents MiddleObjectPanel As Fenleza.ColumnSetupControl
    Friend Function GetMiddleObjectPanel() As Fenleza.ColumnSetupControl
        Return MiddleObjectPanel
    End Function
    Friend Property MiddlePanel() As System.Windows.Forms.Panel
        Get
            Return _middlePanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _middlePanel = value
        End Set
    End Property
    Friend WithEvents MonitoredPanel As System.Windows.Forms.Panel
    Friend Function GetMonitoredPanel() As System.Windows.Forms.Panel
        Return MonitoredPanel
    End Function
    Friend Property NoteTextBox() As System.Windows.Forms.TextBox
        Get
            Return _noteTextBox
        End Get
        Set(ByVal value As System.Windows.Forms.TextBox)
            _noteTextBox = value
        End Set
    End Property
    Friend Function GetNoteTextBox() As System.Windows.Forms.TextBox
        Return _noteTextBox
    End Function
    Friend WithEvents PanelEighth As System.Windows.Forms.Panel
    Friend Function GetPanelEighth() As System.Windows.Forms.Panel
        Return PanelEighth
    End Function
    Friend WithEvents PanelEleventh As System.Windows.Forms.Panel
    Friend WithEvents PanelFifteenth As System.Windows.Forms.Panel
    Friend WithEvents PanelFifth As System.Windows.Forms.Panel
    Friend WithEvents PanelFourteenth As System.Windows.Forms.Panel
    Friend WithEvents PanelFourth As System.Windows.Forms.Panel
    Friend Function GetPanelFourth() As System.Windows.Forms.Panel
        Return PanelFourth
    End Function
    Friend WithEvents PanelNinth As System.Windows.Forms.Panel
    Friend Function GetPanelNinth() As System.Windows.Forms.Panel
        Return PanelNinth
    End Function
    Friend WithEvents PanelSecond As System.Windows.Forms.Panel
    Friend WithEvents PanelSeventh As System.Windows.Forms.Panel
    Friend Function GetPanelSeventh() As System.Windows.Forms.Panel
        Return PanelSeventh
    End Function
    Friend WithEvents PanelSixteenth As System.Windows.Forms.Panel
    Friend WithEvents PanelSixth As System.Windows.Forms.Panel
    Friend Function GetPanelSixth() As System.Windows.Forms.Panel
        Return PanelSixth
    End Function
    Friend WithEvents PanelTenth As System.Windows.Forms.Panel
    Friend Function GetPanelTenth() As System.Windows.Forms.Panel
        Return PanelTenth
    End Function
    Friend WithEvents PanelThird As System.Windows.Forms.Panel
    Friend WithEvents PanelTwelfth As System.Windows.Forms.Panel
    Friend Property RefreshTimer() As System.Windows.Forms.Timer
        Get
            Return _refreshTimer
        End Get
        Set(ByVal value As System.Windows.Forms.Timer)
            _refreshTimer = value
        End Set
    End Property
    Friend Function GetRefreshTimer() As System.Windows.Forms.Timer
        Return _refreshTimer
    End Function
    Friend WithEvents RightLabel As System.Windows.Forms.Label
    Friend Function GetRightLabel() As System.Windows.Forms.Label
        Return RightLabel
    End Function
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend Function GetRightPanel() As System.Windows.Forms.Panel
        Return RightPanel
    End Function
    Friend Property SearchTextBox() As System.Windows.Forms.TextBox
        Get
            Return _searchTextBox
        End Get
        Set(ByVal value As System.Windows.Forms.TextBox)
            _searchTextBox = value
        End Set
    End Property
    Friend Function GetSearchTextBox() As System.Windows.Forms.TextBox
        Return _searchTextBox
    End Function
    Friend WithEvents SpacerPanel As System.Windows.Forms.Panel
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents TextBoxFifth As System.Windows.Forms.TextBox
    Friend Function GetTextBoxFifth() As System.Windows.Forms.TextBox
        Return TextBoxFifth
    End Function
    Friend Sub SetTextBoxFifth(ByVal value As System.Windows.Forms.TextBox)
        TextBoxFifth = value
    End Sub
    Friend WithEvents TextBoxFirst As System.Windows.Forms.TextBox
    Friend Function GetTextBoxFirst() As System.Windows.Forms.TextBox
        Return TextBoxFirst
    End Function
    Friend WithEvents TextBoxFourth As System.Windows.Forms.TextBox
    Friend Function GetTextBoxFourth() As System.Windows.Forms.TextBox
        Return TextBoxFourth
    End Function
    Friend WithEvents TextBoxSecond As System.Windows.Forms.TextBox
    Friend Function GetTextBoxSecond() As System.Windows.Forms.TextBox
        Return TextBoxSecond
    End Function
    Friend Sub SetTextBoxSecond(ByVal value As System.Windows.Forms.TextBox)
        TextBoxSecond = value
    End Sub
    Friend WithEvents TextBoxThird As System.Windows.Forms.TextBox
    Friend Function GetTextBoxThird() As System.Windows.Forms.TextBox
        Return TextBoxThird
    End Function
    Friend Sub SetTextBoxThird(ByVal value As System.Windows.Forms.TextBox)
        TextBoxThird = value
    End Sub
    Friend WithEvents TextColumnFirst As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend Function GetTicketHeader() As DrataLor.ocxCodigoCliente
        Return CodeClientControl
    End Function
    Friend Property ToolBar() As System.Windows.Forms.ToolStrip
        Get
            Return _toolBar
        End Get
        Set(ByVal value As System.Windows.Forms.ToolStrip)
            _toolBar = value
        End Set
    End Property
    Friend Function GetToolBar() As System.Windows.Forms.ToolStrip
        Return _toolBar
    End Function
    Friend Sub SetToolBar(ByVal value As System.Windows.Forms.ToolStrip)
        _toolBar = value
    End Sub
    Friend WithEvents ToolStripFirst As System.Windows.Forms.ToolStrip
    Friend Function GetToolStripFirst() As System.Windows.Forms.ToolStrip
        Return ToolStripFirst
    End Function
    Friend Sub SetToolStripFirst(ByVal value As System.Windows.Forms.ToolStrip)
        ToolStripFirst = value
    End Sub
    Friend WithEvents ToolStripSecond As System.Windows.Forms.ToolStrip
    Friend Function GetToolStripSecond() As System.Windows.Forms.ToolStrip
        Return ToolStripSecond
    End Function
    Friend Sub SetToolStripSecond(ByVal value As System.Windows.Forms.ToolStrip)
        ToolStripSecond = value
    End Sub
    Friend WithEvents TopObjectPanel As Fenleza.ColumnSetupControl
    Friend Function GetTopObjectPanel() As Fenleza.ColumnSetupControl
        Return TopObjectPanel
    End Function
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend WithEvents lbTasaIVA As System.Windows.Forms.Label
    Friend WithEvents pnPartidas As System.Windows.Forms.Panel
End Class
