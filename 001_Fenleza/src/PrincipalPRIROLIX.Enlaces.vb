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

    ''' <summary>More than one company has its report list in the window (LoadAgenda builds one per company).</summary>
    Friend ReadOnly Property MultiEmpresa() As Boolean
        Get
            Return BannerPanel.Controls.Count > 1
        End Get
    End Property

    ''' <summary>
    ''' Window options read by the activity screens (the extra follow-up panel, the linked-object
    ''' item). No code of this copy loads them, so they stay False until some code sets them.
    ''' </summary>
    Friend ShowExtraPanel As Boolean = False
    Friend MostrarLigadas As Boolean = False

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
        PlaceButtons()
    End Sub

    ''' <summary>
    ''' The window's buttons: agenda, mail and data deletion are the three rows of the side menu (icon
    ''' and caption of each open the same window); settings and logout sit in the top bar beside the
    ''' user's name.
    ''' </summary>
    Private Sub PlaceButtons()
        _agendaButton = NavButton
        _mailButton = SaveButton
        _deleteDataButton = CancelButton
        AddHandler ApplyButton.Click, AddressOf OnDeleteDataClick
        AddHandler _deleteDataButton.Click, AddressOf OnDeleteDataClick
        _logoutButton = New Button With {.Text = "Cerrar sesión", .Dock = DockStyle.Right, .AutoSize = True, .FlatStyle = FlatStyle.Flat, .ForeColor = Color.White, .TabStop = False}
        _settingsButton = New Button With {.Text = "Configuración", .Dock = DockStyle.Right, .AutoSize = True, .FlatStyle = FlatStyle.Flat, .ForeColor = Color.White, .TabStop = False}
        _logoutButton.FlatAppearance.BorderSize = 0
        _settingsButton.FlatAppearance.BorderSize = 0
        ContentPanel.Controls.Add(_settingsButton)
        ContentPanel.Controls.Add(_logoutButton)
        AddHandler _settingsButton.Click, AddressOf OnSettingsClick
        AddHandler _logoutButton.Click, AddressOf OnLogoutClick
    End Sub

    Private Sub OnDeleteDataClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.AbrirEliminacionDatos()
    End Sub

    ''' <summary>Opens the settings start page (ConfigurationControl) in the middle area.</summary>
    Private Sub OnSettingsClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenPage(StringDecoder.GetString(-943710320), 1, 0)
    End Sub

    ''' <summary>Closing the window asks through frmCerrarSistema whether to leave or go back to the login.</summary>
    Private Sub OnLogoutClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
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

    ''' <summary>
    ''' The mail notice, after the start and after each mark or deletion in the message list: its
    ''' button tells how many messages of the user's mail (the table of MessageListView._folderTag)
    ''' are unread, outside the written (-2) and deleted (-3) folders. Then the poll timer's next tick
    ''' processes the mail server.
    ''' </summary>
    Friend Sub AvisoCorreo()
        If Not Me.AccountVerified Then Return
        Using noLeidos As DataTable = AppGlobals.Connection.Consultar("SELECT count(*) FROM [#Carpetas" & CStr(LicenseManager.CurrentUser.ID) & "] WHERE Lectura = 0 AND Carpeta <> -2 AND Carpeta <> -3", True)
            HelpButton.Text = CStr(noLeidos.Rows(0)(0))
        End Using
        MainToolTip.SetToolTip(HelpButton, HelpButton.Text)
        Me.PollTimer.Start()
    End Sub

    Friend Sub ReportMailError(ByVal esError As Boolean, ByVal mensaje As String)
        If esError Then AppGlobals.ShowBalloonNotice(Me.Text, mensaje)
    End Sub

    ''' <summary>
    ''' The message list of the open mail window, or Nothing when none is open. With a folder, only
    ''' while the list shows that folder.
    ''' </summary>
    Friend Function BandejaCorreo(Optional ByVal Carpeta As Long = 0) As MessageListView
        If _mailForm Is Nothing OrElse _mailForm.IsDisposed Then Return Nothing
        Dim lista As MessageListView = _mailForm.ListaMensajes
        If lista Is Nothing OrElse (Carpeta <> 0 AndAlso lista._folderId <> Carpeta) Then Return Nothing
        Return lista
    End Function

    ''' <summary>A folder was created (frm_crCarpeta): the open mail window shows it.</summary>
    Friend Sub AgregarCarpeta(ByVal Nombre As String, ByVal Indice As Long, ByVal IndicePadre As Long)
        If BandejaCorreo() IsNot Nothing Then _mailForm.MostrarCarpeta(Indice, Nombre)
    End Sub

    ''' <summary>The folder shown was renamed: the mail window takes the new name.</summary>
    Friend Sub ModificarCarpeta(ByVal Nombre As String)
        If BandejaCorreo() IsNot Nothing Then _mailForm.Text = Nombre
    End Sub

    ''' <summary>A folder was deleted (MessageListView.DeleteFolder): the mail window goes back to the inbox.</summary>
    Friend Sub EliminarCarpeta()
        If BandejaCorreo() IsNot Nothing Then _mailForm.MostrarCarpeta(0, String.Empty)
    End Sub

    ''' <summary>The progress bar goes away a while after the last process ends (AppGlobals.EndProgress starts this timer).</summary>
    Private Sub OnProgressEndTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SyncTimer.Tick
        SyncTimer.Stop()
        AppGlobals.HideProgress()
    End Sub

    Private Sub OnOpenMailClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click, SaveButton.Click, HelpButton.Click
        Me.OpenMail()
    End Sub

End Class
