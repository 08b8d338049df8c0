Imports DrataLor.Estructuras

' Members of the main window that its files and the other screens call, joined to the designer's
' controls: the workspace container is the bottom strip's centre panel, the capture view is the
' capture panel in the preview area and the mail notice is the notification panel.
Partial Public Class PrincipalPRIROLIX

    ''' <summary>Holds one ObjectSelectorPanel per container (AddWorkspace); BorrarTodo empties it as PnBandeja.</summary>
    Private ReadOnly Property pnl_CtnMostrador() As Panel
        Get
            Return TreePanel
        End Get
    End Property

    Private ReadOnly Property PnBandeja() As Panel
        Get
            Return TreePanel
        End Get
    End Property

    ''' <summary>The capture view OpenPage shows for a report group without a page of its own.</summary>
    Private ReadOnly Property CapturaImagenes() As Panel
        Get
            Return GetCoverPanel()
        End Get
    End Property

    Friend ReadOnly Property MailNoticePanel() As Panel
        Get
            Return GridPanel
        End Get
    End Property

    Friend ReadOnly Property IsLoaded() As Boolean
        Get
            Return _alternateLayout
        End Get
    End Property

    ''' <summary>Starts with the preview area empty: the top panel and the capture view open only on request.</summary>
    Private Sub ApplyMainLayout()
        GetTopPanel().Hide()
        GetCoverPanel().Hide()
        MailNoticePanel.Hide()
    End Sub

    ''' <summary>A report list item or chip was selected: opens its page for the record.</summary>
    Private Sub ShowFolderAt(ByVal eLlave As String, ByVal eTipo As Long, ByVal eCodigo As Long)
        OpenPage(eLlave, eTipo, eCodigo)
    End Sub

    ''' <summary>
    ''' Shows the report list and the workspace of one record, hides the others, restores its selection
    ''' and remembers it for the next start (LoadAgenda reads the same key).
    ''' </summary>
    Private Sub SelectFolder(ByVal id As Long)
        Dim key As String = StringDecoder.GetString(-943717009) & id
        If Not BannerPanel.Controls.ContainsKey(key) Then Return
        _selectedId = id
        For Each ctl As Control In BannerPanel.Controls
            ctl.Visible = (ctl.Name = key)
        Next
        For Each ctl As Control In pnl_CtnMostrador.Controls
            ctl.Visible = (CLng(ctl.Tag) = id)
        Next
        CType(BannerPanel.Controls(key), ReportListControl).ProcessSelection()
        AppGlobals.WriteKeyValue(StringDecoder.GetString(-943716972), id)
    End Sub

    Private Sub ToggleMailPanel()
        MailNoticePanel.Visible = Not MailNoticePanel.Visible
    End Sub

    ''' <summary>Brings the named panel of the window to the front.</summary>
    Private Sub ShowDetailPanel(ByVal panelName As String)
        Dim found() As Control = Me.Controls.Find(panelName, True)
        If found.Length = 0 Then Return
        found(0).Show()
        found(0).BringToFront()
        found(0).Focus()
    End Sub

    ''' <summary>Checks the mail now: the poll timer's next tick processes the mail server.</summary>
    Friend Sub AvisoCorreo()
        If Me.AccountVerified Then Me.PollTimer.Start()
    End Sub

    Friend Sub ReportMailError(ByVal esError As Boolean, ByVal mensaje As String)
        If esError Then AppGlobals.ShowBalloonNotice(Me.Text, mensaje)
    End Sub

    Private Sub OnOpenMailClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click, SaveButton.Click
        Me.OpenMail()
    End Sub

End Class
