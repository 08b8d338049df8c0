' Control fields of ColumnSetupControl that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class ColumnSetupControl
    Friend Property BottomPanel() As System.Windows.Forms.Panel
        Get
            Return _bottomPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _bottomPanel = value
        End Set
    End Property
    Friend Function GetBottomPanel() As System.Windows.Forms.Panel
        Return _bottomPanel
    End Function
    Friend CommandBar As DrataLor.ocxComandos
    Friend Function GetCommandBar() As DrataLor.ocxComandos
        Return CommandBar
    End Function
    Friend WithEvents DateSelector As DrataLor.ocxSeleccionFecha
    Friend Function GetDateSelector() As DrataLor.ocxSeleccionFecha
        Return DateSelector
    End Function
    Friend Function GetDocumentGrid() As System.Windows.Forms.DataGridView
        Return ResultsGrid
    End Function
    Friend Property EighthRadio() As System.Windows.Forms.RadioButton
        Get
            Return _eighthRadio
        End Get
        Set(ByVal value As System.Windows.Forms.RadioButton)
            _eighthRadio = value
        End Set
    End Property
    Friend Function GetEighthRadio() As System.Windows.Forms.RadioButton
        Return _eighthRadio
    End Function
    Friend WithEvents FifthLabel As System.Windows.Forms.Label
    Friend Function GetFifthLabel() As System.Windows.Forms.Label
        Return FifthLabel
    End Function
    Friend Property FifthRadio() As System.Windows.Forms.RadioButton
        Get
            Return _fifthRadio
        End Get
        Set(ByVal value As System.Windows.Forms.RadioButton)
            _fifthRadio = value
        End Set
    End Property
    Friend Function GetFifthRadio() As System.Windows.Forms.RadioButton
        Return _fifthRadio
    End Function
    Friend Property FilterPanel() As System.Windows.Forms.Panel
        Get
            Return _filterPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _filterPanel = value
        End Set
    End Property
    Friend Function GetFilterPanel() As System.Windows.Forms.Panel
        Return _filterPanel
    End Function
    Friend WithEvents FirstLabel As System.Windows.Forms.Label
    Friend Property FirstRadio() As System.Windows.Forms.RadioButton
        Get
            Return _firstRadio
        End Get
        Set(ByVal value As System.Windows.Forms.RadioButton)
            _firstRadio = value
        End Set
    End Property
    Friend Function GetFirstRadio() As System.Windows.Forms.RadioButton
        Return _firstRadio
    End Function
    Friend Property FourthLabel() As System.Windows.Forms.Label
        Get
            Return _fourthLabel
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            _fourthLabel = value
        End Set
    End Property
    Friend Function GetFourthLabel() As System.Windows.Forms.Label
        Return _fourthLabel
    End Function
    Friend Property FourthRadio() As System.Windows.Forms.RadioButton
        Get
            Return _fourthRadio
        End Get
        Set(ByVal value As System.Windows.Forms.RadioButton)
            _fourthRadio = value
        End Set
    End Property
    Friend Function GetFourthRadio() As System.Windows.Forms.RadioButton
        Return _fourthRadio
    End Function
    Friend WithEvents MenuStrip As New System.Windows.Forms.ContextMenuStrip
    Friend Function GetMenuStrip() As System.Windows.Forms.ContextMenuStrip
        Return MenuStrip
    End Function
    Friend WithEvents MiddlePanel As System.Windows.Forms.Panel
    Friend Property NinthRadio() As System.Windows.Forms.RadioButton
        Get
            Return _ninthRadio
        End Get
        Set(ByVal value As System.Windows.Forms.RadioButton)
            _ninthRadio = value
        End Set
    End Property
    Friend Function GetNinthRadio() As System.Windows.Forms.RadioButton
        Return _ninthRadio
    End Function
    Friend Property OptionsPanel() As System.Windows.Forms.Panel
        Get
            Return _optionsPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _optionsPanel = value
        End Set
    End Property
    Friend WithEvents RadioLabel As System.Windows.Forms.Label
    Friend WithEvents RadioPanel As System.Windows.Forms.Panel
    Friend Function GetRecordsGrid() As System.Windows.Forms.DataGridView
        Return ResultsGrid
    End Function
    Friend Function GetRefreshTimer() As System.Windows.Forms.Timer
        Return Timer1
    End Function
    Friend Property ResultsGrid() As System.Windows.Forms.DataGridView
        Get
            Return _resultsGrid
        End Get
        Set(ByVal value As System.Windows.Forms.DataGridView)
            _resultsGrid = value
        End Set
    End Property
    Friend Function GetResultsGrid() As System.Windows.Forms.DataGridView
        Return _resultsGrid
    End Function
    Friend Sub SetResultsGrid(ByVal value As System.Windows.Forms.DataGridView)
        _resultsGrid = value
    End Sub
    Friend Property SearchBox() As DrataLor.ocxBuscar
        Get
            Return _searchBox
        End Get
        Set(ByVal value As DrataLor.ocxBuscar)
            _searchBox = value
        End Set
    End Property
    Friend Function GetSearchBox() As DrataLor.ocxBuscar
        Return _searchBox
    End Function
    Friend WithEvents SearchPanel As System.Windows.Forms.Panel
    Friend Function GetSearchPanel() As System.Windows.Forms.Panel
        Return SearchPanel
    End Function
    Friend WithEvents SecondLabel As System.Windows.Forms.Label
    Friend WithEvents SecondRadio As System.Windows.Forms.RadioButton
    Friend Function GetSecondRadio() As System.Windows.Forms.RadioButton
        Return SecondRadio
    End Function
    Friend WithEvents SeventhRadio As System.Windows.Forms.RadioButton
    Friend Function GetSeventhRadio() As System.Windows.Forms.RadioButton
        Return SeventhRadio
    End Function
    Friend WithEvents SixthLabel As System.Windows.Forms.Label
    Friend WithEvents SixthRadio As System.Windows.Forms.RadioButton
    Friend Function GetSixthRadio() As System.Windows.Forms.RadioButton
        Return SixthRadio
    End Function
    Friend WithEvents StatusPanel As System.Windows.Forms.Panel
    Friend Function GetStatusPanel() As System.Windows.Forms.Panel
        Return StatusPanel
    End Function
    Friend Property SubtitleLabel() As System.Windows.Forms.Label
        Get
            Return _subtitleLabel
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            _subtitleLabel = value
        End Set
    End Property
    Friend Property TextColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Get
            Return _textColumn
        End Get
        Set(ByVal value As System.Windows.Forms.DataGridViewTextBoxColumn)
            _textColumn = value
        End Set
    End Property
    Friend WithEvents ThirdLabel As System.Windows.Forms.Label
    Friend Function GetThirdLabel() As System.Windows.Forms.Label
        Return ThirdLabel
    End Function
    Friend WithEvents ThirdRadio As System.Windows.Forms.RadioButton
    Friend Function GetThirdRadio() As System.Windows.Forms.RadioButton
        Return ThirdRadio
    End Function
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend Property TitleLabel() As System.Windows.Forms.Label
        Get
            Return _titleLabel
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            _titleLabel = value
        End Set
    End Property
    Friend Function GetTitleLabel() As System.Windows.Forms.Label
        Return _titleLabel
    End Function
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend Function GetToolBar() As System.Windows.Forms.ToolStrip
        Return ToolBar
    End Function
    Friend Sub SetToolBar(ByVal value As System.Windows.Forms.ToolStrip)
        ToolBar = value
    End Sub
    Friend Function GetToolStrip() As System.Windows.Forms.ToolStrip
        Return ToolBar
    End Function
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend Function GetTopPanel() As System.Windows.Forms.Panel
        Return TopPanel
    End Function
End Class
