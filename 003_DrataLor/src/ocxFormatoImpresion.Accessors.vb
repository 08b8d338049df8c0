' Control fields of ocxFormatoImpresion that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class ocxFormatoImpresion
    Friend Property BodyPanel As Panel
        Get
            Return _bodyPanel
        End Get
        Set(ByVal value As Panel)
            _bodyPanel = value
        End Set
    End Property
    Friend Function GetBodyPanel() As Panel
        Return _bodyPanel
    End Function
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend Function GetButtonPanel() As System.Windows.Forms.Panel
        Return ButtonPanel
    End Function
    Friend WithEvents Commands As ocxComandos
    Friend Function GetCommands() As ocxComandos
        Return Commands
    End Function
    Friend WithEvents CopiesSpinBox As System.Windows.Forms.NumericUpDown
    Friend Function GetCopiesSpinBox() As System.Windows.Forms.NumericUpDown
        Return CopiesSpinBox
    End Function
    Friend Function GetDataFontSizeSpinBox() As System.Windows.Forms.NumericUpDown
        Return MarginSpinBox
    End Function
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend Function GetDetailPanel() As System.Windows.Forms.Panel
        Return DetailPanel
    End Function
    Friend Function GetFixedWidthOption() As System.Windows.Forms.CheckBox
        Return OptionFive
    End Function
    Friend Function GetFocusControl() As System.Windows.Forms.Control
        Return _headerPanel
    End Function
    Friend Property FooterPanel As Panel
        Get
            Return _footerPanel
        End Get
        Set(ByVal value As Panel)
            _footerPanel = value
        End Set
    End Property
    Friend Function GetFooterPanel() As Panel
        Return _footerPanel
    End Function
    Friend Property HeaderPanel As Panel
        Get
            Return _headerPanel
        End Get
        Set(ByVal value As Panel)
            _headerPanel = value
        End Set
    End Property
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    Friend Function GetIconList() As System.Windows.Forms.ImageList
        Return IconList
    End Function
    Friend WithEvents InfoPanel As System.Windows.Forms.Panel
    Friend Function GetItalicOption() As System.Windows.Forms.CheckBox
        Return OptionThree
    End Function
    Friend WithEvents ItemsListView As System.Windows.Forms.ListView
    Friend Function GetItemsListView() As System.Windows.Forms.ListView
        Return ItemsListView
    End Function
    Friend WithEvents LabelEight As System.Windows.Forms.Label
    Friend WithEvents LabelEleven As System.Windows.Forms.Label
    Friend Function GetLabelEleven() As System.Windows.Forms.Label
        Return LabelEleven
    End Function
    Friend WithEvents LabelFifteen As System.Windows.Forms.Label
    Friend Function GetLabelFifteen() As System.Windows.Forms.Label
        Return LabelFifteen
    End Function
    Friend WithEvents LabelFive As System.Windows.Forms.Label
    Friend WithEvents LabelFour As System.Windows.Forms.Label
    Friend WithEvents LabelFourteen As System.Windows.Forms.Label
    Friend Function GetLabelFourteen() As System.Windows.Forms.Label
        Return LabelFourteen
    End Function
    Friend WithEvents LabelNine As System.Windows.Forms.Label
    Friend WithEvents LabelOne As System.Windows.Forms.Label
    Friend WithEvents LabelSeven As System.Windows.Forms.Label
    Friend Function GetLabelSeven() As System.Windows.Forms.Label
        Return LabelSeven
    End Function
    Friend WithEvents LabelSix As System.Windows.Forms.Label
    Friend Function GetLabelSix() As System.Windows.Forms.Label
        Return LabelSix
    End Function
    Friend WithEvents LabelTen As System.Windows.Forms.Label
    Friend Function GetLabelTen() As System.Windows.Forms.Label
        Return LabelTen
    End Function
    Friend WithEvents LabelThirteen As System.Windows.Forms.Label
    Friend Function GetLabelThirteen() As System.Windows.Forms.Label
        Return LabelThirteen
    End Function
    Friend WithEvents LabelThree As System.Windows.Forms.Label
    Friend WithEvents LabelTwelve As System.Windows.Forms.Label
    Friend WithEvents LabelTwo As System.Windows.Forms.Label
    Friend WithEvents ListPanel As System.Windows.Forms.Panel
    Friend Function GetListPanel() As System.Windows.Forms.Panel
        Return ListPanel
    End Function
    Friend Property LogoPictureBox As PictureBox
        Get
            Return _logoPictureBox
        End Get
        Set(ByVal value As PictureBox)
            _logoPictureBox = value
        End Set
    End Property
    Friend WithEvents MarginSpinBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents OptionFive As System.Windows.Forms.CheckBox
    Friend WithEvents OptionFour As System.Windows.Forms.CheckBox
    Friend Function GetOptionFour() As System.Windows.Forms.CheckBox
        Return OptionFour
    End Function
    Friend WithEvents OptionOne As System.Windows.Forms.CheckBox
    Friend Function GetOptionOne() As System.Windows.Forms.CheckBox
        Return OptionOne
    End Function
    Friend WithEvents OptionSix As System.Windows.Forms.CheckBox
    Friend Function GetOptionSix() As System.Windows.Forms.CheckBox
        Return OptionSix
    End Function
    Friend WithEvents OptionThree As System.Windows.Forms.CheckBox
    Friend Function GetOptionThree() As System.Windows.Forms.CheckBox
        Return OptionThree
    End Function
    Friend WithEvents OptionTwo As System.Windows.Forms.CheckBox
    Friend Function GetOptionTwo() As System.Windows.Forms.CheckBox
        Return OptionTwo
    End Function
    Friend Function GetPagePanel() As System.Windows.Forms.Panel
        Return pnlPagina
    End Function
    Friend WithEvents PrintPanel As System.Windows.Forms.Panel
    Friend Function GetPrintPanel() As System.Windows.Forms.Panel
        Return PrintPanel
    End Function
    Friend Property RefreshTimer As Timer
        Get
            Return _refreshTimer
        End Get
        Set(ByVal value As Timer)
            _refreshTimer = value
        End Set
    End Property
    Friend Function GetRefreshTimer() As Timer
        Return _refreshTimer
    End Function
    Friend Function GetScaleSpinBox() As System.Windows.Forms.NumericUpDown
        Return MarginSpinBox
    End Function
    Friend WithEvents StatusPanel As System.Windows.Forms.Panel
    Friend Function GetStatusPanel() As System.Windows.Forms.Panel
        Return StatusPanel
    End Function
    Friend WithEvents SummaryBar As System.Windows.Forms.Panel
    Friend Function GetSummaryBar() As System.Windows.Forms.Panel
        Return SummaryBar
    End Function
    Friend WithEvents ToolStripMain As System.Windows.Forms.ToolStrip
    Friend Function GetToolStripMain() As System.Windows.Forms.ToolStrip
        Return ToolStripMain
    End Function
    Friend Sub SetToolStripMain(ByVal value As System.Windows.Forms.ToolStrip)
        ToolStripMain = value
    End Sub
    Friend WithEvents ToolStripSecondary As System.Windows.Forms.ToolStrip
    Friend Function GetToolStripSecondary() As System.Windows.Forms.ToolStrip
        Return ToolStripSecondary
    End Function
    Friend Sub SetToolStripSecondary(ByVal value As System.Windows.Forms.ToolStrip)
        ToolStripSecondary = value
    End Sub
End Class
