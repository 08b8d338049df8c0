Imports DrataLor.Estructuras
Imports DrataLor

Partial Public Class PrincipalPRIROLIX
    Inherits Form

#Region "Variables"
    'Activo
    'Otros
#End Region

#Region "Procedimientos"
    Private Function GetOrCreatePanel(ByVal category As String, ByVal elementId As Long) As Object
        Dim key As String
        key = category & StringDecoder.GetString(-943716936) & elementId

        If Not Me.PreviewPanel().Controls.ContainsKey(key) Then
            Me.PreviewPanel().SuspendLayout()
            Select Case category
                Case StringDecoder.GetString(-943710260)
                    AddPanel(New ObjectListControl3(), key)
                Case StringDecoder.GetString(-943710253)
                    AddPanel(New ObjectListControl3(), key)
                Case StringDecoder.GetString(-943712255)
                    AddPanel(New ObjectGridControl(), key)
                Case StringDecoder.GetString(-943712233)
                    AddPanel(New ObjectGridControl(), key)
                Case StringDecoder.GetString(-943712188)
                    AddPanel(New ObjectGridControl(), key)
                Case StringDecoder.GetString(-943712195)
                    AddPanel(New ObjectGridControl(), key)
                Case StringDecoder.GetString(-943712149)
                    AddPanel(New ObjectGridControl(), key)
                Case StringDecoder.GetString(-943710580)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943710619)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943710569)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943710533)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943710514)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943712016)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943711481)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943711445)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943711445)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943711715)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943711708)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943711996)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943711672)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943710683)
                    AddPanel(New RecordBrowserControl(), key)
                Case StringDecoder.GetString(-943710655)
                    AddPanel(New RecordBrowserControl(), key)
                Case StringDecoder.GetString(-943711903)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943711929)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943711795)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943711839)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943710507)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943710479)
                    AddPanel(New ColumnSetupControl(), key)
                Case StringDecoder.GetString(-943711310)
                    AddPanel(New WorkflowListControl(), key)
                Case StringDecoder.GetString(-943711402)
                    AddPanel(New ObjectListControl2(), key)
                Case StringDecoder.GetString(-943711370)
                    AddPanel(New DocumentListControl(), key)
                Case StringDecoder.GetString(-943711332)
                    AddPanel(New ConsumableForm(), key)
                Case StringDecoder.GetString(-943711267)
                    AddPanel(New WorkflowLinePanel(), key)
                Case StringDecoder.GetString(-943711233)
                    AddPanel(New InventoryMovementControl(), key)
                Case StringDecoder.GetString(-943711861)
                    AddPanel(New ReportFilterControl(), key)
                Case StringDecoder.GetString(-943711767)
                    AddPanel(New ReportFilterControl(), key)
                Case StringDecoder.GetString(-943711414)
                    AddPanel(New CategoryBrowserControl(), key)
                Case StringDecoder.GetString(-943710291)
                    AddPanel(New ConfigurationControl(), key)
                Case StringDecoder.GetString(-943710213)
                    AddPanel(New DocumentPanel, key)
                Case StringDecoder.GetString(-943712126)
                    AddPanel(New SignatureListControl(), key)
                Case StringDecoder.GetString(-943712071)
                    AddPanel(New SignatureListControl(), key)
                Case StringDecoder.GetString(-943711953)
                    AddPanel(New ObjectBrowser(), key)
                Case StringDecoder.GetString(-943712036)
                    AddPanel(New RecordGridControl(), key)
                Case StringDecoder.GetString(-943710717)
                    AddPanel(New DocumentPanel(), key)
            End Select
        End If

        Me.PreviewPanel().ResumeLayout()
        Return Me.PreviewPanel().Controls.Item(key)
    End Function
    Private Sub AddPanel(ByVal panel As UserControl, ByVal panelName As String)
        With panel
            .Name = panelName
            .Dock = DockStyle.Fill
            .Visible = False
        End With
        Me.PreviewPanel().Controls.Add(panel)
    End Sub
    Private Sub RunObjectAction(ByVal category As String, ByVal action As dcTipoObjeto)

        ' A workspace group item (AddWorkspace) acts on no record: its name is the page key, opened for
        ' the container shown (SelectFolder) at the group's first page, as the item keeps no index.
        If action >= dcTipoObjeto.clavGrupoCatalogosSistema AndAlso action <= dcTipoObjeto.clavPlantillas Then
            Me.OpenPage(category, 1, Me._selectedId)
            Exit Sub
        End If

        Dim objectId As Long = 0
        Dim objectType As dcTipoObjeto = dcTipoObjeto.NoDefinido
        Dim companyId As Long = Me._selectedId
        Dim activeControl As Object = Nothing
        If Not Me.GetTopPanel().Visible Then
            activeControl = Me._currentControl
        Else
            activeControl = Me._activeView
        End If
        Dim dataForm As frmDatos = Nothing
        If Not activeControl Is Nothing Then
            If TypeOf activeControl Is ObjectListControl3 Then
                If (CType(activeControl, ObjectListControl3).Name.Contains(StringDecoder.GetString(-943710260)) Or CType(activeControl, ObjectListControl3).Name.Contains(StringDecoder.GetString(-943713879))) Then
                    objectType = dcTipoObjeto.Empresa
                Else
                    objectType = dcTipoObjeto.Bodega
                End If
                objectId = CType(activeControl, ObjectListControl3).ElementoSeleccionado
                companyId = CType(activeControl, ObjectListControl3).EmpresaSeleccionado
                If companyId = 0 Then Exit Sub
            End If
            If TypeOf activeControl Is ColumnSetupControl Then
                If CType(activeControl, ColumnSetupControl).Name.StartsWith(StringDecoder.GetString(-943716944)) Then
                    objectType = dcTipoObjeto.Empresa
                Else
                    objectType = dcTipoObjeto.Bodega
                End If
                Using sectorTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943716913) & CType(activeControl, ColumnSetupControl).ElementoSeleccionado, True)
                    If sectorTable.Rows.Count > 0 Then
                        With sectorTable.Rows(0)
                            If CInt(.Item(StringDecoder.GetString(-943716869))) = 2 Then
                                objectId = CType(.Item(StringDecoder.GetString(-943716875)), Long)
                            End If
                        End With
                    End If
                End Using
            End If
            If TypeOf activeControl Is ObjectBrowser Then
                objectType = dcTipoObjeto.Empresa
                Using browserTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943717361) & CType(activeControl, ObjectBrowser).ElementoSeleccionado, True)
                    If browserTable.Rows.Count > 0 Then
                        objectId = CType(browserTable.Rows(0).Item(StringDecoder.GetString(-943716875)), Long)
                    End If
                End Using
            End If
            If TypeOf activeControl Is ReportFilterControl Then
                If CType(activeControl, ReportFilterControl).Name.Contains(StringDecoder.GetString(-943711861)) Then
                    objectType = dcTipoObjeto.Empresa
                Else
                    objectType = dcTipoObjeto.Bodega
                End If
                objectId = CType(activeControl, ReportFilterControl).ElementoSeleccionado
            End If
            If TypeOf activeControl Is ObjectListControl2 Then
                objectType = dcTipoObjeto.Empresa
                Using listTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943717340) & CType(activeControl, ObjectListControl2).ElementoSeleccionado, True)
                    If listTable.Rows.Count > 0 Then
                        objectId = CType(listTable.Rows(0).Item(StringDecoder.GetString(-943716875)), Long)
                        companyId = CType(listTable.Rows(0).Item(StringDecoder.GetString(-943717296)), Long)
                    End If
                End Using
            End If
            If TypeOf activeControl Is RecordBrowserControl Then
                objectType = dcTipoObjeto.Empresa
                Using recordTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943717270) & CType(activeControl, RecordBrowserControl).ElementoSeleccionado, True)
                    If recordTable.Rows.Count > 0 Then
                        objectId = CType(recordTable.Rows(0).Item(StringDecoder.GetString(-943716875)), Long)
                    End If
                End Using
            End If
            If TypeOf activeControl Is DocumentListControl Then
                objectType = dcTipoObjeto.Empresa
                Using documentTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943717245) & CType(activeControl, DocumentListControl).ElementoSeleccionado, True)
                    If documentTable.Rows.Count > 0 Then
                        objectId = CType(documentTable.Rows(0).Item(StringDecoder.GetString(-943716875)), Long)
                    End If
                End Using
            End If
        End If
        Select Case action
            Case dcTipoObjeto.Ticket
                If objectType <> dcTipoObjeto.Empresa Then Exit Sub
                dataForm = AppGlobals.OpenFormInstance(objectId, StringDecoder.GetString(-943717192), companyId, objectId, 1, objectId, 0, 0, dcTipoObjeto.Empresa, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.Disponibilidad
                If objectType <> dcTipoObjeto.Empresa Then Exit Sub
                dataForm = AppGlobals.OpenFormInstance(objectId, StringDecoder.GetString(-943717178), companyId, 0, objectId, 0, 0, 0, dcTipoObjeto.NoDefinido, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.Proceso
                If objectType <> dcTipoObjeto.Empresa Then Exit Sub
                Dim flowForm As New frm_clFlujoTrabajo()
                Using flowForm
                    flowForm.Cargar(companyId, objectId, 0, False)
                    If Not flowForm.IsDisposed Then
                        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Maximized : Me.Activate()
                        flowForm.ShowDialog(Me)
                    End If
                End Using
            Case dcTipoObjeto.Agenda
                If objectType <> dcTipoObjeto.Empresa Then Exit Sub
                Me.OpenAgenda()
            Case dcTipoObjeto.IndicadoresTrabajo
                If objectType <> dcTipoObjeto.Empresa Then Exit Sub
                dataForm = AppGlobals.OpenFormInstance(objectId, StringDecoder.GetString(-943717149), companyId, 0, dcTipoObjeto.IndicadoresTrabajo, 0, objectId, 0, dcTipoObjeto.NoDefinido, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.Seguimiento
                If objectType <> dcTipoObjeto.Empresa Then Exit Sub
                dataForm = AppGlobals.OpenFormInstance(objectId, StringDecoder.GetString(-943717192), companyId, objectId, 20, objectId, 0, 0, dcTipoObjeto.Empresa, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.EtapaTrabajo
                AppGlobals.OpenFormInstance(objectId, StringDecoder.GetString(-943717132), companyId, 0, -2, objectId, 0, 0, objectType, Nothing, Nothing, Nothing, Nothing, True, LicenseManager.CurrentUser.ID, 0, 0)
            Case dcTipoObjeto.Nota
                Dim noteForm As frm_acNotaMensaje = AppGlobals.OpenFormInstance(objectId, StringDecoder.GetString(-943716584), companyId, 0, objectId, objectType, 5, 0, dcTipoObjeto.NoDefinido, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                If Not noteForm Is Nothing AndAlso Not noteForm.IsDisposed Then noteForm.PropiedadesAdicionales(objectType, objectId, String.Empty)
            Case dcTipoObjeto.Mensaje
                Dim messageForm As frm_acNotaMensaje = AppGlobals.OpenFormInstance(objectId, StringDecoder.GetString(-943716584), companyId, 0, objectId, objectType, 6, 0, dcTipoObjeto.NoDefinido, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                If Not messageForm Is Nothing AndAlso Not messageForm.IsDisposed Then messageForm.PropiedadesAdicionales(objectType, objectId, String.Empty)
        End Select
        'Colocar Serie en Ticket
        If Not activeControl Is Nothing And Not dataForm Is Nothing Then
            If TypeOf activeControl Is ObjectListControl2 Then
                If TypeOf dataForm Is frm_atTicketAtencion Then
                    Dim ticketForm As frm_atTicketAtencion = dataForm
                    Dim serialId As Long = CType(activeControl, ObjectListControl2).ElementoSeleccionado
                    Dim serial As String = String.Empty
                    ticketForm.AgregarSerie(serialId, serial, 0)
                End If
            End If
        End If
    End Sub
#End Region

#Region "Eventos"
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If Not Enabled Then 'cuando se abre un modal
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

        If CBool((msg.Msg = &H100) Or (msg.Msg = &H104)) Then
            Select Case keyData

                Case Keys.F3 'Buscar

                    If TypeOf Me._currentControl Is ObjectGridControl Then
                        CType(Me._currentControl, ObjectGridControl).FocusSearch()
                    End If
                    If TypeOf Me._currentControl Is ObjectListControl3 Then
                        CType(Me._currentControl, ObjectListControl3).FocusSearchBox()
                    End If
                    If TypeOf Me._currentControl Is ColumnSetupControl Then
                        CType(Me._currentControl, ColumnSetupControl).FocusSearch()
                    End If
                    If TypeOf Me._currentControl Is ObjectListControl2 Then
                        CType(Me._currentControl, ObjectListControl2).FocusSearch()
                    End If
                    If TypeOf Me._currentControl Is DocumentListControl Then
                        CType(Me._currentControl, DocumentListControl).DarFocoBuscador()
                    End If
                    Return True

                Case Keys.Control Or Keys.G

                    Me.OpenAgenda()

                    Return True

                Case Keys.Control Or Keys.Tab 'Cierra Ficha Activa

                    If Me.BannerPanel().Controls.ContainsKey(StringDecoder.GetString(-943717009) & Me._selectedId) Then
                        CType(Me.BannerPanel().Controls.Item(StringDecoder.GetString(-943717009) & Me._selectedId), ReportListControl).RunSelectedAction()
                    End If
                    Return True

                Case Keys.Shift Or Keys.Control Or Keys.Tab 'Cierra Ficha Activa y sus relacionadas

                    If Me.BannerPanel().Controls.ContainsKey(StringDecoder.GetString(-943717009) & Me._selectedId) Then
                        CType(Me.BannerPanel().Controls.Item(StringDecoder.GetString(-943717009) & Me._selectedId), ReportListControl).RunSelectedAlternateAction()
                    End If
                    Return True

                Case Keys.Control Or Keys.M

                    Me.OpenMail()

                    Return True

                Case Keys.Escape 'Cerrar Todo

                    Me.GetTopPanel().Hide()
                    Me.GetCoverPanel().Hide()

                    Return True

                Case Keys.F4

                    Me.ToggleMailPanel()

                    Return True

                Case Keys.F5

                    Me.ShowDetailPanel(StringDecoder.GetString(-943716576))

                    Return True

                Case Keys.F6

                    Me.ShowDetailPanel(StringDecoder.GetString(-943716559))

                    Return True

            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Private Sub OpenAgenda()
        If Me.AgendaForm Is Nothing Then
            Me.AgendaForm = New frmAgenda()
        End If
        If Me.AgendaForm.WindowState = FormWindowState.Minimized Then Me.AgendaForm.WindowState = FormWindowState.Maximized

        Me.AgendaForm.Cargar(Date.MinValue, 0)
        Me.AgendaForm.Show()
        Me.AgendaForm.Activate()
    End Sub
    Private Sub OpenMail()
        If Me._mailForm Is Nothing Then
            Me._mailForm = New frmCorreo()
        End If
        If Me._mailForm.WindowState = FormWindowState.Minimized Then Me._mailForm.WindowState = FormWindowState.Maximized

        Me._mailForm.Cargar()
        Me._mailForm.Show()
        Me._mailForm.Activate()
    End Sub
    Public Sub AbrirEliminacionDatos()

        If Me.DataDeletionWindow Is Nothing Then
            Me.DataDeletionWindow = New frmEliminacionDatos
        End If
        If Me.DataDeletionWindow.WindowState = FormWindowState.Minimized Then Me.DataDeletionWindow.WindowState = FormWindowState.Maximized
        Me.DataDeletionWindow.Cargar()
        Me.DataDeletionWindow.Show()
        Me.DataDeletionWindow.Activate()
    End Sub
    Private Sub OnOpenAgendaClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetButton.Click, NavButton.Click
        Me.OpenAgenda()
        Me.Tracker().Select()
    End Sub
    Private Sub OnStartupTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub
        Me.RefreshTimer().Stop()
        'Generales
        If Not Me._alternateLayout Then
            Me.LoadAgenda()
            Dim startPanel As Object = Me.GetOrCreatePanel(StringDecoder.GetString(-943710291), 0)
            With CType(startPanel, ConfigurationControl)
                .LoadForm()
                .LoadContent()
            End With
            AppGlobals.General = New DrataLor.clsGeneral

            Me.TrayIcon().Icon = Me.Icon
            Me.TrayIcon().Text = Mid(Me.Text, 1, 63)
            Me.TrayIcon().Visible = True
            Me._alternateLayout = True

            'Categorias
            Me.Tracker().StartMonitoring()

            AppGlobals.Functions.DarFoco(Me.LeftPanel(), False)

            Me.GetCoverTimer().Start()

            Me.AvisoCorreo()       'Revisamos los correos del día sin necesidad de que estén en el acceso directo
            Me.MailNoticePanel().Show()
            Me.DeliveryTracker = New MailQueueMonitor
            Me.DeliveryTracker.Initialize()

        End If
    End Sub
    Public Sub EventoProcesarCorreoServidor(ByVal Todo As Byte, ByVal Mostrar As Boolean, ByVal Forzar As Boolean)

        If Not Me.AccountVerified Then Exit Sub

        If Me.MailSync IsNot Nothing AndAlso Me.MailSync._finished Then
            Me.MailSync = Nothing
        End If

        If Forzar AndAlso Me.MailSync IsNot Nothing Then
            Me.MailSync.Dispose()
            Me.MailSync = Nothing
        End If


        If Forzar OrElse Me.MailSync Is Nothing OrElse Me.MailSync._finished OrElse Me.MailSync._startDate.AddMinutes(5) < Date.Now OrElse Me.MailSync._hasErrors Then
            If Me.MailSync IsNot Nothing Then Me.MailSync.Dispose()
            Me.MailSync = New MailSyncSession(Date.Now)
            Me.MailSync.Start(Me._mailForm, Todo, Me._isFirstRun)
            Me._isFirstRun = False
        End If

    End Sub
    Private Sub OnMailCheckTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PollTimer.Tick
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub
        Me.PollTimer().Stop()
        EventoProcesarCorreoServidor(2, False, False)
    End Sub
    Private Sub OnFileSyncTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnimationTimer.Tick
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub
        Me.AnimationTimer().Stop()
        Using filesTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943716530), True)
            If filesTable.Rows.Count > 0 Then
                Dim sourceRow As DataRow = filesTable.Rows(0)
                'Comprobar si hay que descargarlo
                Dim fileName As String = CStr(sourceRow.Item(StringDecoder.GetString(-943717035)))
                Dim mustDownload As Boolean = False
                Dim dataConnection As clsConexion = AppGlobals.Connection
                Dim queryParts() As String = {StringDecoder.GetString(-943716478), CStr(sourceRow.Item(StringDecoder.GetString(-943717035))), StringDecoder.GetString(-943716421), My.Computer.Name, StringDecoder.GetString(-943716401)}

                Using localTable As DataTable = dataConnection.Consultar(String.Concat(queryParts), True)
                    'Def. Faltante
                    If localTable.Rows.Count = 0 Then
                        mustDownload = True
                    Else
                        With localTable.Rows(0)
                            If CDate(.Item(StringDecoder.GetString(-943716409))) <> CDate(sourceRow.Item(StringDecoder.GetString(-943716409))) Then
                                mustDownload = True
                            End If
                        End With
                    End If
                End Using

                If mustDownload Then
                    Try
                        IO.File.Delete(AppGlobals.UserMessageText & fileName)
                        Using contentTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943716399) & CLng(sourceRow.Item(StringDecoder.GetString(-943717056))), True)
                            Dim fileBytes() As Byte = CType(contentTable.Rows(0).Item(StringDecoder.GetString(-943717029)), Byte())
                            IO.File.WriteAllBytes(AppGlobals.UserMessageText & fileName, fileBytes)
                        End Using

                        Using versionTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943716478) & fileName & StringDecoder.GetString(-943716421) & My.Computer.Name & StringDecoder.GetString(-943716401), StringDecoder.GetString(-943716362), False, True)
                            Dim versionRow As DataRow
                            If versionTable.Rows.Count = 0 Then
                                versionRow = versionTable.NewRow
                                versionTable.Rows.Add(versionRow)
                                versionRow.Item(StringDecoder.GetString(-943717035)) = fileName
                                versionRow.Item(StringDecoder.GetString(-943717029)) = My.Computer.Name
                            Else
                                versionRow = versionTable.Rows(0)
                            End If

                            versionRow.Item(StringDecoder.GetString(-943716409)) = CDate(sourceRow.Item(StringDecoder.GetString(-943716409)))
                            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943716362), True)
                        End Using
                    Catch

                    End Try
                End If
            End If
        End Using
    End Sub
    Private Sub OnTrayDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrayIcon.DoubleClick
        Me.WindowState = Me._lastWindowState
        Me.Show()
        Me.Activate()
    End Sub
    Private Sub OnTrayRestoreClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrayIcon.BalloonTipClicked
        Me.WindowState = Me._lastWindowState
        Me.Show()
        Me.Activate()
    End Sub
    Private Sub OnWindowResized(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not Me.WindowState = FormWindowState.Minimized Then Me._lastWindowState = Me.WindowState
        Me.GetRefreshTimer().Stop()
        Me.GetRefreshTimer().Start()
    End Sub
#End Region

End Class
