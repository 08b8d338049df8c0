' Control fields of PrincipalPRIROLIX that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class PrincipalPRIROLIX
    Friend Property ActivityNotifier() As ButtonListPanel
        Get
            Return _activityNotifier
        End Get
        Set(ByVal value As ButtonListPanel)
            _activityNotifier = value
        End Set
    End Property
    Friend Property BottomPanel() As System.Windows.Forms.Panel
        Get
            Return _bottomPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _bottomPanel = value
        End Set
    End Property
    Friend Property ClosingTimer() As System.Windows.Forms.Timer
        Get
            Return _closingTimer
        End Get
        Set(ByVal value As System.Windows.Forms.Timer)
            _closingTimer = value
        End Set
    End Property
    Friend Property ContentPanel() As System.Windows.Forms.Panel
        Get
            Return _contentPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _contentPanel = value
        End Set
    End Property
    Friend WithEvents CoverPanel As System.Windows.Forms.Panel
    Friend Function GetCoverPanel() As System.Windows.Forms.Panel
        Return CoverPanel
    End Function
    Friend WithEvents CoverTimer As System.Windows.Forms.Timer
    Friend Function GetCoverTimer() As System.Windows.Forms.Timer
        Return CoverTimer
    End Function
    Friend WithEvents FormsPanel As System.Windows.Forms.Panel
    Friend WithEvents MainToolTip As System.Windows.Forms.ToolTip
    Friend Function GetRefreshTimer() As Timer
        Return RefreshTimer
    End Function
    Friend WithEvents ReloadTimer As System.Windows.Forms.Timer
    Friend WithEvents ReportPanel As System.Windows.Forms.Panel
    Friend Property ScreenLayout() As ObjectListControl2
        Get
            Return _screenLayout
        End Get
        Set(ByVal value As ObjectListControl2)
            _screenLayout = value
        End Set
    End Property
    Friend Property SessionMonitor() As ObjectListControl3
        Get
            Return _sessionMonitor
        End Get
        Set(ByVal value As ObjectListControl3)
            _sessionMonitor = value
        End Set
    End Property
    Friend WithEvents StatusMonitor As ConnectionWatcher
    Friend Property TopPanel() As System.Windows.Forms.Panel
        Get
            Return _topPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _topPanel = value
        End Set
    End Property
    Friend Function GetTopPanel() As System.Windows.Forms.Panel
        Return _topPanel
    End Function
    Friend WithEvents TopStatusLabel As System.Windows.Forms.Label
    Friend WithEvents WorkPanel As System.Windows.Forms.Panel
End Class
