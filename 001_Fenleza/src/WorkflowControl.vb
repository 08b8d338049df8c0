' Shows a scrollable panel of notification entries built from a server message table and keeps it
' current with timers and background workers. StartMonitoring creates the shared collections on
' its first run, then runs a fixed series of synchronisation calls against AppGlobals.Connection
' before it starts the secondary timer. StopMonitoring cancels the workers, removes the global
' records and stops the timers. The one-second main timer advances a set of counters, and each
' counter starts its own task when it reaches its tick threshold. LoadNotifications sorts the
' current user's server messages into _activePanels (displayed entries) and _pendingItems (type 2
' items), and RefreshNotificationOrder then removes stale entries and restacks the rest.
Imports DrataLor.Estructuras

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class WorkflowControl
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Drives the counter scheme in OnMainTimerTick; at 1000 ms each tick counts as one second.
    ''' </summary>
    Friend WithEvents _mainTimer As System.Windows.Forms.Timer
    Friend WithEvents _mainPanel As System.Windows.Forms.Panel
    Friend WithEvents _secondaryTimer As System.Windows.Forms.Timer
    Friend WithEvents _blinkTimer As System.Windows.Forms.Timer
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Of these workers, the tick handler starts only _refreshWorker, and StopMonitoring cancels
    ''' the refresh, sync, notify and backup workers.
    ''' </summary>
    Friend WithEvents _loadWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _refreshWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _syncWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _notifyWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _cleanupWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _backupWorker As System.ComponentModel.BackgroundWorker

    'coleccion de mensajes
    Private _activePanels As Collection
    ''' <summary>
    ''' _activePanels holds NavigationEntry objects keyed
    ''' "m&lt;HOSTID&gt;;&lt;parent&gt;;&lt;type&gt;", and _pendingItems holds PendingItem objects
    ''' keyed "m&lt;HOSTID&gt;". StartMonitoring creates both while IsInitialized is False, so it
    ''' must run before LoadNotifications.
    ''' </summary>
    Private _pendingItems As Collection
    ''' <summary>
    ''' Each counter holds the main-timer ticks since its task last ran and returns to 0 once it
    ''' reaches its matching *Ticks value.
    ''' </summary>
    Dim _refreshCounter As Integer
    Dim _reportCounter As Integer
    Dim _alertCounter As Integer
    Dim _layoutCounter As Integer
    Dim _statusCounter As Integer
    Dim _cleanupCounter As Integer
    Dim _archiveCounter As Integer
    Dim _workerCounter As Integer
    Dim _mailCounter As Integer
    Dim _pollCounter As Integer
    Dim _processDialog As ActivityReviewControl
    Dim _activityForm As ActivityForm
    Dim _refresher As WorkflowLineControl
    Dim _documentForm As DocumentForm
    Dim _approvalForm As WorkflowLineView
    Dim _currentLine As DrataLor.clsLineaFlujoTrabajo
    Dim _currentItem As PendingItem
    Dim _isActive As Boolean = True
    'contador de nuevos mensajes
    Dim _lastNotifyCount As Integer

    'control de intervalos
    Dim _refreshTicks As Integer = 20
    ''' <summary>
    ''' Thresholds are in ticks, so at one tick per second a value of 30 runs its task every 30
    ''' seconds.
    ''' </summary>
    Dim _reportTicks As Integer = 30
    ''' <summary>
    ''' LoadNotifications drops these two to 1 while _pendingItems has any item and sets them back
    ''' to 15 otherwise.
    ''' </summary>
    Dim _alertTicks As Integer = 15
    Dim _layoutTicks As Integer = 15
    Dim _statusTicks As Integer = 100
    Dim _pollTicks As Integer = 100
    ''' <summary>
    ''' 600 ticks is ten minutes, and the 1200 below is twenty minutes.
    ''' </summary>
    Dim _cleanupTicks As Integer = 600
    Dim _archiveTicks As Integer = 600
    Dim _workerTicks As Integer = 1200

    Dim _alertLevel As Byte
    Dim _printJob As PrintJob
    Dim _isLoaded As Boolean = False
    Dim _backgroundJob As BackgroundJob
    Dim _sweepCounter As Integer
    Dim _sweepTicks As Integer = 60
    Dim _reloadCounter As Integer
    ''' <summary>
    ''' 2 * 60 gives 120 ticks, so SyncScheduleItems reruns every two minutes. The sweep above runs
    ''' every 60.
    ''' </summary>
    Dim _reloadTicks As Integer = 2 * 60
    Private _isBusy As Boolean = False
    ''' <summary>
    ''' Holds keys of the form "o" &amp; id, which LoadNotifications checks to decide whether an
    ''' earlier reviewer in a message's chain holds this user back.
    ''' </summary>
    Public ActiveKeys As Collection
    Public IsInitialized As Boolean = False
    Private _filterCache As FilterCache
    Private _alertWorker As AlertWorker

    Public Sub New()
        ' Double buffering is set before InitializeComponent so that repainting the many entry
        ' panels does not flicker.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()

        InitializeComponent()
    End Sub

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me._mainTimer = New System.Windows.Forms.Timer(Me._components)
        Me._mainPanel = New System.Windows.Forms.Panel()
        Me._secondaryTimer = New System.Windows.Forms.Timer(Me._components)
        Me._blinkTimer = New System.Windows.Forms.Timer(Me._components)
        Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me._loadWorker = New System.ComponentModel.BackgroundWorker()
        Me._refreshWorker = New System.ComponentModel.BackgroundWorker()
        Me._syncWorker = New System.ComponentModel.BackgroundWorker()
        Me._notifyWorker = New System.ComponentModel.BackgroundWorker()
        Me._cleanupWorker = New System.ComponentModel.BackgroundWorker()
        Me._backupWorker = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        '_mainTimer
        '
        Me._mainTimer.Interval = 1000
        '
        '_mainPanel
        '
        Me._mainPanel.AutoScroll = True
        Me._mainPanel.BackColor = System.Drawing.Color.Transparent
        Me._mainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me._mainPanel.Location = New System.Drawing.Point(0, 0)
        Me._mainPanel.Name = "gjr"
        Me._mainPanel.Size = New System.Drawing.Size(213, 578)
        Me._mainPanel.TabIndex = 1
        '
        '_secondaryTimer
        '
        Me._secondaryTimer.Interval = 2000
        '
        '_blinkTimer
        '
        Me._blinkTimer.Interval = 500
        '
        '_refreshWorker
        '
        Me._refreshWorker.WorkerSupportsCancellation = True
        '
        '_syncWorker
        '
        Me._syncWorker.WorkerSupportsCancellation = True
        '
        '_notifyWorker
        '
        Me._notifyWorker.WorkerSupportsCancellation = True
        '
        '_cleanupWorker
        '
        Me._cleanupWorker.WorkerSupportsCancellation = True
        '
        '_backupWorker
        '
        Me._backupWorker.WorkerSupportsCancellation = True
        '
        'WorkflowControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me._mainPanel)
        Me.DoubleBuffered = True
        Me.Name = "gjp"
        Me.Size = New System.Drawing.Size(213, 578)
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' The synchronisation steps run in this fixed order on the caller's thread, and the secondary
    ''' timer starts only after all of them return. A repeat call while IsInitialized is True keeps
    ''' the existing collections and their entries.
    ''' </summary>
    Public Sub StartMonitoring()
        If IsInitialized = False Then
            _activePanels = New Collection
            ActiveKeys = New Collection
            _pendingItems = New Collection
        End If

        CheckConnectionOrExit(AppGlobals.Connection)
        SyncConnectionRecords(AppGlobals.Connection)
        UpdateSchedules(AppGlobals.Connection)
        SyncWorkflowItems(AppGlobals.Connection)
        SyncWorkflowPanels(AppGlobals.Connection)
        ProcessDueSchedules(AppGlobals.Connection)
        SyncScheduleItems()

        ' Starts only the 2000 ms secondary timer; this method does not start the main timer.
        _secondaryTimer.Start()
    End Sub

    ''' <summary>
    ''' Detiene la actualización de los mensajes
    ''' </summary>
    Public Sub StopMonitoring()
        ' CancelAsync only sets CancellationPending. Each of these workers has
        ' WorkerSupportsCancellation set to True, so the call does not throw.
        _refreshWorker.CancelAsync()
        _syncWorker.CancelAsync()
        _notifyWorker.CancelAsync()
        _backupWorker.CancelAsync()

        AppGlobals.DeleteSystemHash()
        AppGlobals.DeleteUserRecord()

        _mainTimer.Stop()
        _blinkTimer.Stop()
        _secondaryTimer.Stop()
    End Sub

    ''' <summary>
    ''' Stopping and then starting the timer resets the 500 ms interval, so the next blink comes a
    ''' full half-second after this call.
    ''' </summary>
    Public Sub ToggleBlink()
        _blinkTimer.Stop()
        _blinkTimer.Start()
    End Sub

    ''' <summary>
    ''' Sincronización de datos por timer
    ''' </summary>
    Private Sub OnMainTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _mainTimer.Tick
        ' While the application is flagged as stopped, no counter advances, so every schedule
        ' pauses instead of catching up.
        If (AppGlobals.Connection.GeneralAplicacionDetenida) Then Exit Sub
        _refreshCounter += 1
        _reportCounter += 1
        _alertCounter += 1
        _layoutCounter += 1
        _statusCounter += 1
        _cleanupCounter += 1
        _archiveCounter += 1
        _mailCounter += 1
        _pollCounter += 1
        _reloadCounter += 1
        _sweepCounter += 1

        ' The timer is stopped while the due tasks run and is restarted at the end, so the
        ' one-second interval counts from the end of this work. Slow synchronous steps such as
        ' OpenCurrentStep therefore cannot stack ticks.
        _mainTimer.Stop()
        ' For example, after 20 ticks _refreshCounter reaches _refreshTicks (20), so the task
        ' starts and the count restarts from 0.
        If _refreshCounter >= _refreshTicks Then
            _refreshCounter = 0 ''Reiniciar el contador
            StartSecondConnectionThread()
        End If
        If _reportCounter >= _reportTicks Then
            _reportCounter = 0 'Reiniciar contador
            StartThirdConnectionThread()
        End If
        If _alertCounter >= _alertTicks Then
            _alertCounter = 0 'Reiniciar contador
            StartFourthConnectionThread()
        End If
        If _layoutCounter >= _layoutTicks Then
            _layoutCounter = 0 'Reiniciar contador
            ' Runs every 15 ticks normally, and on every tick while LoadNotifications has lowered
            ' _layoutTicks to 1.
            OpenCurrentStep()
            RefreshPendingItems()
        End If
        If _statusCounter >= _statusTicks Then
            _statusCounter = 0 'Reiniciar contador
            StartFirstConnectionThread()
        End If
        If _cleanupCounter >= _cleanupTicks Then
            _cleanupCounter = 0
            StartFifthConnectionThread()
        End If
        If _archiveCounter >= _archiveTicks Then
            _archiveCounter = 0
            StartSixthConnectionThread()
        End If
        If _sweepCounter >= _sweepTicks Then
            _sweepCounter = 0
            StartSeventhConnectionThread()
        End If
        If _reloadCounter >= _reloadTicks Then
            _reloadCounter = 0
            SyncScheduleItems()
        End If
        If _workerCounter >= _workerTicks Then
            _workerCounter = 0
            ' RunWorkerAsync throws on a worker that is already busy, so the worker is started
            ' only when it is idle.
            If _refreshWorker.IsBusy = False Then
                _refreshWorker.RunWorkerAsync()
            End If
        End If
        If _pollCounter >= _pollTicks Then
            _pollCounter = 0
            StartEighthConnectionThread()
        End If
        ' _mailCounter grows on every tick but is tested only here. If the account is verified
        ' after the threshold has passed, mail processing fires on the next tick. The threshold is
        ' RetryLimit * 60 ticks, so a value of 5 means every 300 seconds.
        If AppGlobals.IsInitialized And AppGlobals.MainForm.AccountVerified Then
            If _mailCounter >= AppGlobals.RetryLimit * 60 Then
                _mailCounter = 0
                AppGlobals.MainForm.EventoProcesarCorreoServidor(3, False, False)
            End If
        End If
        _mainTimer.Start()

    End Sub
    ''Transforma el ID String en Long
    Private Function ParseKeyId(ByVal keyText As String) As Long
        ' Drops the first character and reads the leading number with Val. For example, "|42;"
        ' becomes Val("42;") = 42, and a single-character text gives Val("") = 0.
        Return CLng(Val(keyText.Substring(1)))
    End Function
    ''' <summary>
    ''' Revisar los mensajes que están en el servidor y pertenecen al usuario
    ''' </summary>
    ''' <param name="eldetorMensajes"></param>
    ''' <remarks></remarks>
    Private Sub LoadNotifications(ByVal eldetorMensajes As DrataLor.clsConexion)
        ' Every entry is cleared here, and the loop below reselects each entry that is still
        ' returned. RefreshNotificationOrder then removes the unselected ones.
        For Each msg As NavigationEntry In _activePanels
            msg.IsSelected = False
        Next

        ' Paired with the ResumeLayout after RefreshNotificationOrder, so all additions and
        ' restacking are laid out once.
        _mainPanel.SuspendLayout()
        Dim dctDataRow As DataRow
        Dim msgA As PendingItem
        Dim NroNotificacionesServidor As Integer
        Dim huboMensajesRevision As Boolean = False
        NroNotificacionesServidor = 0
        Dim tobinan As String = My.Computer.Name 'ID de la aplicación
        Dim tbnFechaHora As Date = eldetorMensajes.HoraServidor 'Fecha y Hora en el sevidor
        ' Selects messages processed on or after midnight seven days before the server date,
        ' published no later than server time plus AppGlobals.ErrorCount minutes, and not
        ' published by this computer name or the current user. For example, at 10:00 with
        ' ErrorCount 2, rows published up to 10:02 pass. The computer name has its single quotes
        ' doubled.
        Dim dtMensajesServidor As DataTable = eldetorMensajes.Consultar("SELECT HOSTID, HOSTFECHAPROCESADO, HOSTFECHAPUBLICACION, HOSTPUBAPP, HOSTPUBOBJID, HOSTOBJIDPADRE, HOSTTIPO, TFID, GFID FROM MENSAJESWEB WHERE HOSTFECHAPROCESADO >= " & AppGlobals.Functions.FechaMySQL(DateAdd(DateInterval.Day, -7, tbnFechaHora.Date), True) & " AND HOSTFECHAPUBLICACION <=  " & AppGlobals.Functions.FechaHoraMySQL(DateAdd(DateInterval.Minute, AppGlobals.ErrorCount, tbnFechaHora), True) & " AND HOSTPUBAPP <> '" & tobinan.Replace("'", "''") & "' AND HOSTPUBOBJID <> " & LicenseManager.CurrentUser.ID & ";", True)
        Dim objReview As Byte
        Dim orden As Integer = 1
        Dim instmsg As NavigationEntry
        Dim keystring As String
        Dim reviews() As String
        Dim reviewA As Integer
        Dim reviewB As Integer

        Using tableMessageHistory As DataTable = dtMensajesServidor
            For Each dctDataRow In tableMessageHistory.Rows
                ' objReview = 1 means the row is shown to this user. It starts at 0 for every row.
                objReview = 0 'Si el ID no existe en al menos uno de los reviews
                ' The review field is split on "<g>", and each segment's ID comes from ParseKeyId.
                ' On a match the row is shown unless an earlier segment's ID is in ActiveKeys as
                ' "o"&id. For example, with "|5;<g>|9;" and user 9, the key "o5" hides the row. A
                ' later match for the same user re-decides the result.
                If CStr(dctDataRow("HOSTOBJIDREVIEW")).Contains("|" & LicenseManager.CurrentUser.ID & ";") Then
                    reviews = Split(CStr(dctDataRow("HOSTOBJIDREVIEW")), "<g>")
                    If reviews.Length > 0 Then
                        For reviewA = 0 To reviews.Length - 1
                            If reviews(reviewA).Length > 0 Then
                                If ParseKeyId(reviews(reviewA)) = LicenseManager.CurrentUser.ID Then
                                    objReview = 1
                                    For reviewB = reviewA - 1 To 0 Step -1
                                        If reviews(reviewB).Length > 0 Then
                                            If ActiveKeys.Contains("o" & ParseKeyId(reviews(reviewB))) Then
                                                objReview = 0
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                ElseIf CStr(dctDataRow("HOSTOBJIDREVIEW")) = tobinan Then
                    objReview = 1
                End If
                If objReview = 1 Then
                    ' Type 2 rows are added only while _pendingItems is empty, so a call adds at
                    ' most one pending item.
                    If CByte(dctDataRow("HOSTTIPO")) = 2 Then
                        If _pendingItems.Count = 0 Then
                            ' VB's And binds tighter than Or, so the test reads: parent = 0, or
                            ' (parent = user and age < 30 s), or age > 30 s. For example, a row
                            ' with another parent that is 20 s old fails, and the same row at 45 s
                            ' passes.
                            If CLng(dctDataRow("HOSTOBJIDPADRE")) = 0 Or CLng(dctDataRow("HOSTOBJIDPADRE")) = LicenseManager.CurrentUser.ID And DateDiff(DateInterval.Second, CDate(dctDataRow("HOSTFECHAPUBLICACION")), tbnFechaHora) < 30 Or DateDiff(DateInterval.Second, CDate(dctDataRow("HOSTFECHAPUBLICACION")), tbnFechaHora) > 30 Then
                                ' Collection.Add throws on a duplicate key, so the key is checked
                                ' first.
                                If Not _pendingItems.Contains("m" & CLng(dctDataRow("HOSTID"))) Then
                                    msgA = New PendingItem(CLng(dctDataRow("HOSTID")), CByte(dctDataRow("HOSTTIPO")), CLng(dctDataRow("HOSTOBJIDPADRE")), dctDataRow("HOSTPUBOBJTIPO"))
                                    _pendingItems.Add(msgA, "m" & CLng(dctDataRow("HOSTID")))
                                End If
                            End If
                        End If
                    Else
                        ' Rows of other types show only when their scheduled date equals the
                        ' server's current date.
                        If CDate(dctDataRow("HOSTFECHAPROGRAMACION")).Date = tbnFechaHora.Date Then
                            'si es de hoy
                            keystring = "m" & CStr(dctDataRow("HOSTID")) & ";" & CStr(dctDataRow("HOSTOBJIDPADRE")) & ";" & CStr(dctDataRow("HOSTPUBOBJTIPO"))
                            instmsg = Nothing
                            ' Only entries created in this pass count toward
                            ' NroNotificacionesServidor, which the balloon uses later.
                            If Not _activePanels.Contains(keystring) Then
                                'si no existe...
                                NroNotificacionesServidor += 1
                                instmsg = New NavigationEntry(CLng(dctDataRow("HOSTID")), keystring, Me, CLng(dctDataRow("HOSTOBJIDPADRE")), dctDataRow("HOSTPUBOBJTIPO"), dctDataRow("TFID"), dctDataRow("GFID"), CStr(dctDataRow("HOSTREMITENTES")), dctDataRow("HOSTREMITENTE"), dctDataRow("HOSTFICHA"))
                                instmsg.MostrarFechaProgramacion = CDate(dctDataRow("HOSTFECHAPROGRAMACION"))
                                instmsg._priorityLevel = dctDataRow("HOSTTIPO")
                                _activePanels.Add(instmsg, keystring)
                                huboMensajesRevision = True
                            Else
                                ' An existing entry is updated in place, which keeps its panel and
                                ' key.
                                instmsg = _activePanels(keystring)
                                instmsg._priorityLevel = dctDataRow("HOSTTIPO")
                                instmsg.MostrarFechaProgramacion = CDate(dctDataRow("HOSTFECHAPROGRAMACION"))

                                If Not instmsg.TipoObjetoMostrado = CLng(dctDataRow("GFID")) Then
                                    instmsg.TipoObjetoMostrado = dctDataRow("GFID")
                                End If
                            End If
                            ' Position follows the row order of the query starting at 1, and
                            ' RefreshNotificationOrder stacks the panels by it.
                            instmsg.Position = orden
                            instmsg.IsSelected = True
                            orden += 1
                            instmsg = Nothing
                        End If
                    End If
                    ' This check is reevaluated for every visible row, so the last one decides the
                    ' tick thresholds.
                    If _pendingItems.Count > 0 Then
                        _layoutTicks = 1
                        _alertTicks = 1
                    Else
                        _layoutTicks = 15
                        _alertTicks = 15
                    End If
                End If
            Next
        End Using

        RefreshNotificationOrder(huboMensajesRevision)
        _mainPanel.ResumeLayout()

        ' The bracketed difference replaces "_s_" in the balloon text. For example, a last count
        ' of 2 and 5 new entries shows "[3]".
        If _lastNotifyCount < NroNotificacionesServidor And NroNotificacionesServidor - _lastNotifyCount > 0 Then
            AppGlobals.ShowBalloonNotice(AppGlobals.Variables.MostrarNotificacion("hw", 20), AppGlobals.Variables.MostrarNotificacion("ia", 21).Replace("_s_", "[" & NroNotificacionesServidor - _lastNotifyCount & "]"))
        End If
        _lastNotifyCount = NroNotificacionesServidor
    End Sub
    ''' <summary>
    ''' Quitar los mensajes que ya no se reciben del servidor y reordenar los cuadros
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshNotificationOrder(largo As Boolean)
        ' The Collection is 1-based, and after a removal i is decremented so that the item shifted
        ' into slot i is still checked. Entries whose title equals dcResumenGeneral or contains
        ' [INI], [USU] or [NOT] are kept even when unselected. Each removal lowers
        ' _lastNotifyCount and forces a restack.
        Dim i As Integer = 1
        Dim max As Integer
        Dim miAcceso As NavigationEntry
        While i <= _activePanels.Count
            miAcceso = _activePanels(i)
            If Not miAcceso.IsSelected And Not miAcceso.Title = dcResumenGeneral And Not miAcceso.Title.Contains("[INI]") And Not miAcceso.Title.Contains("[USU]") And Not miAcceso.Title.Contains("[NOT]") Then
                _lastNotifyCount -= 1
                miAcceso.Dispose()
                _activePanels.Remove(i)
                largo = True
                i -= 1
            End If
            i += 1
            miAcceso = Nothing
        End While
        If largo Then
            ' Pinned entries are sent back on every pass. The entry whose Position equals max is
            ' brought forward in increasing order, so the highest position ends on top of the
            ' z-order.
            For max = 1 To _activePanels.Count
                Dim acceso As NavigationEntry
                For Each acceso In _activePanels
                    If acceso.Title.Contains(dcResumenGeneral) Then
                        acceso.ContentPanel.SendToBack()
                    ElseIf acceso.Title.Contains("[NOT]") Then
                        acceso.ContentPanel.SendToBack()
                    ElseIf acceso.Title.Contains("[INI]") Then
                        acceso.ContentPanel.SendToBack()
                    ElseIf acceso.Title.Contains("[USU]") Then
                        acceso.ContentPanel.SendToBack()
                    ElseIf acceso.Position = max Then
                        acceso.ContentPanel.BringToFront()
                    End If
                Next
            Next
        End If

        ' Removals can push the count below zero, so it is clamped here before LoadNotifications
        ' compares against it.
        If _lastNotifyCount < 0 Then _lastNotifyCount = 0
    End Sub
    Private Sub OnNotificationClick(ByVal sender As Object, ByVal e As EventArgs)
        ' The Tag of the clicked control is used as the item key.
        ProcessItemByKey(CStr(CType(sender, Control).Tag))
    End Sub
    ''' <summary>
    ''' Resalta el cuadro del mensaje indicado
    ''' </summary>
    Private Sub HighlightNotification(ByVal title As String)
        ' Every entry whose title matches exactly takes the palette colours and focus and is
        ' marked. All other entries are reset to transparent and black and unmarked.
        For Each inst As NavigationEntry In _activePanels
            If inst.Title = title Then
                inst.ContentPanel.BackColor = AppGlobals.ColorPalette.FondoMarco
                inst.ContentPanel.ForeColor = AppGlobals.ColorPalette.TextoMarco
                inst.IsMarked = True
                inst.ContentPanel.Focus()
            Else

                inst.ContentPanel.BackColor = System.Drawing.Color.Transparent
                inst.ContentPanel.ForeColor = System.Drawing.Color.Black
                inst.IsMarked = False
            End If
        Next
    End Sub
    Private Sub OnPlaceholderEvent(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
End Class
