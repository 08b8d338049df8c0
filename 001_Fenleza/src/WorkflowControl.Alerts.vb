' Keeps the control's navigation panels and workflow alerts in line with database state for the
' current user from LicenseManager.CurrentUser. SyncWorkflowPanels adds or disposes one panel per
' process in _activePanels, depending on whether the user is assigned to any of its steps.
' ScheduleTimeAlerts compares elapsed business time against per-user thresholds and hands overdue
' rows to NotifySupervisorAlert or NotifyProductivityAlert. RunStatusWorker and the two DoWork
' handlers run work on the background workers, and RunStatusWorker waits for a non-zero status
' code. ProcessDueSchedules closes due scheduled steps as unsuccessful, grouping each batch's
' writes between an opening and a closing statement.
Imports DrataLor
Imports DrataLor.Estructuras
Imports System.ComponentModel

Partial Public NotInheritable Class WorkflowControl
    Inherits System.Windows.Forms.UserControl
    '---------------------------------------------------------------------------------------------------------
#Region "-----[ Propiedades ]---------------------------------------------------------------------------------"

#End Region
    '********************************************************************************************************'

#Region "-----[ Funciones ]-----------------------------------------------------------------------------------"

    ''' <summary>
    ''' Rebuilds visibility per process. A process counts as visible as soon as one of its steps has
    ''' the current user as the first assigned user not already present in ActiveKeys. Visible
    ''' processes gain a panel if they lack one, invisible ones lose theirs, and anything else is
    ''' left alone.
    ''' </summary>
    Public Sub SyncWorkflowPanels(ByVal conn As clsConexion)
        Using tempProcesses As DataTable = conn.Consultar(StringDecoder.GetString(-943442967), True)
            For Each tempProcessRow As DataRow In tempProcesses.Rows
                Dim tempVisible As Boolean = False,
                    tempFilter As String = String.Empty

                ' tempFilter stays empty unless the process flag column is 0, in which case an
                ' extra clause is appended to the step query.
                If CByte(tempProcessRow(StringDecoder.GetString(-943700943))) = 0 Then tempFilter = StringDecoder.GetString(-943596136)

                Using tempSteps As DataTable = conn.Consultar(StringDecoder.GetString(-943443428) & CLng(tempProcessRow(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943635283) & tempFilter, True)
                    For Each tempStepRow As DataRow In tempSteps.Rows
                        If Not tempStepRow.IsNull(StringDecoder.GetString(-943711212)) Then
                            ' Steps whose column is null or not positive are skipped without
                            ' querying their users.
                            If CInt(tempStepRow(StringDecoder.GetString(-943711212))) > 0 Then
                                Using tempUsers As DataTable = conn.Consultar(StringDecoder.GetString(-943463536) & CLng(tempStepRow(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943709721) & 4 & StringDecoder.GetString(-943709555) & 12 & StringDecoder.GetString(-943630674) & CByte(34) & StringDecoder.GetString(-943691163) & LicenseManager.CurrentUser.ID & StringDecoder.GetString(-943458217), True)
                                    Dim tempAssigned As Byte = 0
                                    For i As Integer = 0 To tempUsers.Rows.Count - 1
                                        Dim tempUserRow As DataRow = tempUsers.Rows(i)
                                        ' If the current user appears more than once, the last
                                        ' match decides, because tempAssigned is recomputed at
                                        ' each match.
                                        If CLng(tempUserRow(StringDecoder.GetString(-943716875))) = LicenseManager.CurrentUser.ID Then
                                            tempAssigned = 1
                                            ' Walks back over the users listed before the current
                                            ' user. Example: rows [A, B, current]. If ActiveKeys
                                            ' holds the key built for B, tempAssigned drops back
                                            ' to 0. If it holds neither A nor B, it stays 1.
                                            For k As Integer = i - 1 To 0 Step -1
                                                If ActiveKeys.Contains(StringDecoder.GetString(-943694192) & CLng(tempUsers.Rows(k)(StringDecoder.GetString(-943716875)))) Then
                                                    tempAssigned = 0
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    Next
                                    If tempAssigned = 1 Then
                                        tempVisible = True
                                        ' One qualifying step is enough, so the remaining steps of
                                        ' this process are not queried.
                                        Exit For
                                    End If
                                End Using
                            End If
                        End If
                    Next
                End Using

                Dim tempEntry As NavigationEntry, tempExisting As NavigationEntry
                ' The key is a fixed prefix plus the process id, and the same key is used for
                ' Contains, Add and Remove, so each process has at most one panel.
                If tempVisible AndAlso Not _activePanels.Contains(StringDecoder.GetString(-943581786) & CLng(tempProcessRow(StringDecoder.GetString(-943717056)))) Then
                    ' The caption comes from the row's text column passed through
                    ' LicenseManager.DecodeCipherText. The process id is given both in the key and
                    ' as an argument.
                    tempEntry = New NavigationEntry(0, StringDecoder.GetString(-943581786) & CLng(tempProcessRow(StringDecoder.GetString(-943717056))), Me, 0, dcTipoObjeto.Proceso, dcTipoObjeto.Proceso, dcTipoObjeto.Proceso, LicenseManager.DecodeCipherText(CStr(tempProcessRow(StringDecoder.GetString(-943717029)))), CLng(tempProcessRow(StringDecoder.GetString(-943717056))), 0)
                    tempEntry.MostrarFechaProgramacion = System.DateTime.MinValue
                    _activePanels.Add(tempEntry, StringDecoder.GetString(-943581786) & CLng(tempProcessRow(StringDecoder.GetString(-943717056))))
                    ' New panels go behind the existing ones rather than covering them.
                    tempEntry.ContentPanel.SendToBack()
                ElseIf Not tempVisible AndAlso _activePanels.Contains(StringDecoder.GetString(-943581786) & CLng(tempProcessRow(StringDecoder.GetString(-943717056)))) Then
                    tempExisting = CType(_activePanels(StringDecoder.GetString(-943581786) & CLng(tempProcessRow(StringDecoder.GetString(-943717056)))), NavigationEntry)
                    ' The entry is disposed before it leaves the collection, so its controls are
                    ' released even though nothing references it afterwards.
                    tempExisting.Dispose()
                    tempExisting = Nothing
                    _activePanels.Remove(StringDecoder.GetString(-943581786) & CLng(tempProcessRow(StringDecoder.GetString(-943717056))))
                End If
            Next
        End Using
    End Sub

#End Region
    '********************************************************************************************************'

#Region "-----[ Alertas de Productividad ]--------------------------------------------------------------------"

    ''' <summary>
    ''' Scans recent workflow rows for thresholds that name the current user. For each, it measures
    ''' business time elapsed since the row's start or end date and raises a supervisor or
    ''' productivity alert when the threshold is exceeded. Business-hour calendars are built lazily
    ''' per company value and released at the end.
    ''' </summary>
    Private Sub ScheduleTimeAlerts(ByVal conn As clsConexion)
        Dim tempCalSettings As Collection = New Collection

        Dim tempDR As DataRow,
            j As Int32,
            f As Int32,
            tempStartLogFecha As Long,
            tempEndLogFecha As Long,
            tempTiempo As Long,
            tempUserId As Long,
            tempClient() As String,
            tempProviders() As String,
            tempServerTime As DateTime

        ' Server time is read once, so every row is measured against the same instant.
        tempServerTime = conn.HoraServidor()

        ' The query repeats the current user id four times and uses two identical windows, from
        ' seven days ago to one minute ahead of local time.
        Using tempNotif As DataTable = conn.Consultar(StringDecoder.GetString(-943443238) & LicenseManager.CurrentUser.ID &
                                                      StringDecoder.GetString(-943440541) & LicenseManager.CurrentUser.ID &
                                                      StringDecoder.GetString(-943440507) & LicenseManager.CurrentUser.ID &
                                                      StringDecoder.GetString(-943440478) & LicenseManager.CurrentUser.ID &
                                                      StringDecoder.GetString(-943440444) & AppGlobals.Functions.FechaMySQL(Now.AddDays(-7), True) &
                                                      StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaHoraMySQL(Now.AddMinutes(1), True) &
                                                      StringDecoder.GetString(-943440409) & AppGlobals.Functions.FechaMySQL(Now.AddDays(-7), True) &
                                                      StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaHoraMySQL(Now.AddMinutes(1), True) &
                                                      StringDecoder.GetString(-943440882), True)

            tempTiempo = 0
            For Each tempDR In tempNotif.Rows

                ' One calendar per distinct company value, keyed by its string form, so
                ' IniciarHorariosHabil runs once per company rather than once per row.
                If Not tempCalSettings.Contains(CStr(tempDR(StringDecoder.GetString(-943717296)))) Then
                    tempCalSettings.Add(AppGlobals.Functions.IniciarHorariosHabil(conn, CLng(tempDR(StringDecoder.GetString(-943717296))), dcTipoObjeto.Empresa, 0), CStr(tempDR(StringDecoder.GetString(-943717296))))
                End If
                ' Runs only when the first list column contains the user's marker and the second
                ' column does not.
                If CStr(tempDR(StringDecoder.GetString(-943718184))).Contains(StringDecoder.GetString(-943689454) & LicenseManager.CurrentUser.ID & StringDecoder.GetString(-943683999)) And Not CStr(tempDR(StringDecoder.GetString(-943714839))).Contains(StringDecoder.GetString(-943689454) & LicenseManager.CurrentUser.ID & StringDecoder.GetString(-943683999)) Then
                    ' Each token holds a user id and a minute count around a separator.
                    tempClient = Split(CStr(tempDR(StringDecoder.GetString(-943718184))), StringDecoder.GetString(-943715399), -1, CompareMethod.Binary)
                    If tempClient.Length > 0 Then
                        For f = 0 To tempClient.Length - 1
                            ' InStr is 1-based while Substring is 0-based. For a token made of a
                            ' lead character, "12", the separator and "30", the id part is
                            ' Substring(1, 3). Val stops at the separator and gives 12, and the
                            ' time part, Substring(4), gives "30", which becomes 1800.
                            tempUserId = CLng(Val(tempClient(f).Substring(1, InStr(tempClient(f), StringDecoder.GetString(-943491936), CompareMethod.Binary) - 1)))
                            tempTiempo = CLng(Val(tempClient(f).Substring(InStr(tempClient(f), StringDecoder.GetString(-943491936), CompareMethod.Binary)))) * 60
                            ' Only the current user's entry is checked.
                            If tempUserId = LicenseManager.CurrentUser.ID Then
                                ' Business time from the row's start date up to tempServerTime is
                                ' compared with tempTiempo (minutes × 60), so both must be in the
                                ' same unit.
                                tempStartLogFecha = AppGlobals.Functions.CalcularHorarioHabil(CType(tempCalSettings(CStr(tempDR(StringDecoder.GetString(-943717296)))), Collection), CDate(tempDR(StringDecoder.GetString(-943717442))), tempServerTime)
                                If tempStartLogFecha > tempTiempo Then NotifySupervisorAlert(conn, CLng(tempDR(StringDecoder.GetString(-943717056))), dcTipoObjeto.Usuario, CLng(tempDR(StringDecoder.GetString(-943717558))), tempStartLogFecha, tempTiempo)
                            End If
                        Next
                    End If
                End If
                ' Same parsing as above, but on the second pair of columns. It measures from the
                ' row's other date column and raises a productivity alert instead.
                If CStr(tempDR(StringDecoder.GetString(-943714849))).Contains(StringDecoder.GetString(-943689454) & LicenseManager.CurrentUser.ID & StringDecoder.GetString(-943683999)) And Not CStr(tempDR(StringDecoder.GetString(-943714845))).Contains(StringDecoder.GetString(-943689454) & LicenseManager.CurrentUser.ID & StringDecoder.GetString(-943683999)) Then
                    tempProviders = Split(CStr(tempDR(StringDecoder.GetString(-943714849))), StringDecoder.GetString(-943715399), -1, CompareMethod.Binary)
                    If tempProviders.Length > 0 Then
                        For j = 0 To tempProviders.Length - 1
                            tempUserId = CLng(Val(tempProviders(j).Substring(1, InStr(tempProviders(j), StringDecoder.GetString(-943491936), CompareMethod.Binary) - 1)))
                            tempTiempo = CLng(Val(tempProviders(j).Substring(InStr(tempProviders(j), StringDecoder.GetString(-943491936), CompareMethod.Binary)))) * 60
                            If tempUserId = LicenseManager.CurrentUser.ID Then
                                tempEndLogFecha = AppGlobals.Functions.CalcularHorarioHabil(CType(tempCalSettings(CStr(tempDR(StringDecoder.GetString(-943717296)))), Collection), CDate(tempDR(StringDecoder.GetString(-943715327))), tempServerTime)
                                If tempEndLogFecha > tempTiempo Then NotifyProductivityAlert(conn, CLng(tempDR(StringDecoder.GetString(-943717056))), dcTipoObjeto.Usuario, CLng(tempDR(StringDecoder.GetString(-943717558))), tempEndLogFecha, tempTiempo)
                            End If
                        Next
                    End If
                End If

            Next

        End Using

        ' Releases each cached calendar once, after all rows are processed.
        For Each tempColl As Collection In tempCalSettings
            AppGlobals.Functions.TerminarHorariosHabil(tempColl)
        Next

    End Sub

    ''' <summary>
    ''' Acts only for dcTipoObjeto.Usuario; other types do nothing. It runs the opening statement,
    ''' generates the supervisor notice unless the flow line has no process, runs a statement built
    ''' from the user id and objectid, then the closing statement. The only return value is True.
    ''' </summary>
    Public Function NotifySupervisorAlert(ByVal conn As clsConexion,
                     ByVal objectid As Long,
                     ByVal objecttype As dcTipoObjeto,
                     ByVal flowid As Long,
                     ByVal diftimelabor As Long,
                     ByVal timealert As Long) As Boolean

        Dim tempFlow As clsLineaFlujoTrabajo

        Select Case objecttype
            Case dcTipoObjeto.Usuario
                conn.Ejecutar(StringDecoder.GetString(-943703920), False)
                tempFlow = New clsLineaFlujoTrabajo(flowid, conn)
                If Not tempFlow.SinProceso Then
                    tempFlow.GenerarAvisoSupervisor(LicenseManager.CurrentUser.ID, diftimelabor, timealert)
                End If
                ' The flow line is disposed whether or not a notice was generated.
                tempFlow.Dispose()
                conn.Ejecutar(StringDecoder.GetString(-943440851) & LicenseManager.CurrentUser.ID & StringDecoder.GetString(-943440825) & objectid & StringDecoder.GetString(-943703518), False)
                conn.Ejecutar(StringDecoder.GetString(-943708796), False)

        End Select

        Return True

    End Function

    ''' <summary>
    ''' Mirrors NotifySupervisorAlert, but reads server time first and passes it to
    ''' GenerarActividadAlertaProductividad. Its recording statement differs from the supervisor
    ''' one.
    ''' </summary>
    Public Function NotifyProductivityAlert(ByVal conn As clsConexion,
                     ByVal objectid As Long,
                     ByVal objecttype As dcTipoObjeto,
                     ByVal flowid As Long,
                     ByVal diftimelabor As Long,
                     ByVal timealert As Long) As Boolean

        Dim tempFlow As clsLineaFlujoTrabajo, tempServerTime As DateTime

        Select Case objecttype
            Case dcTipoObjeto.Usuario
                tempServerTime = conn.HoraServidor()
                conn.Ejecutar(StringDecoder.GetString(-943703920), False)
                tempFlow = New clsLineaFlujoTrabajo(flowid, conn)
                If Not tempFlow.SinProceso Then
                    tempFlow.GenerarActividadAlertaProductividad(tempServerTime, LicenseManager.CurrentUser.ID, diftimelabor, timealert)
                End If
                tempFlow.Dispose()
                conn.Ejecutar(StringDecoder.GetString(-943440788) & LicenseManager.CurrentUser.ID & StringDecoder.GetString(-943440825) & objectid & StringDecoder.GetString(-943703518), False)
                conn.Ejecutar(StringDecoder.GetString(-943708796), False)

        End Select

        Return True

    End Function

    ''' <summary>
    ''' Runs on the worker thread. It reads _filterCache, which RunStatusWorker assigns before
    ''' starting the worker, and skips the check once the cache reports disposal.
    ''' </summary>
    Private Sub OnStatusWorkerDoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles _syncWorker.DoWork
        With Me
            If Not ._filterCache._isDisposed Then e.Result = ._filterCache.CheckStatus()
        End With
    End Sub

#End Region
    '********************************************************************************************************'

#Region "-----[ Procesos ]-----------------------------------------------------------------------------------"

    ''' <summary>
    ''' Blocks the caller until the worker sets a non-zero status code, then adds the status panel
    ''' for codes 112–114 and discards the cache.
    ''' </summary>
    Private Sub RunStatusWorker()
        ' A second call while the worker runs returns at once, so _filterCache is not replaced
        ' mid-run.
        If GetSyncWorker().IsBusy Then Exit Sub
        ' Must be assigned before RunWorkerAsync, because the DoWork handler reads it.
        _filterCache = New FilterCache
        GetSyncWorker().RunWorkerAsync()
        ' DoEvents keeps the UI pumping while polling every AppGlobals.PollIntervalMs. The loop
        ' ends only when CheckStatus leaves a non-zero _statusCode.
        Do While _filterCache._statusCode = 0
            Application.DoEvents()
            Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
        Loop
        If _activePanels IsNot Nothing Then
            Dim tempEntry As NavigationEntry
            Select Case _filterCache._statusCode
                Case 112, 113, 114
                    ' The status code is cast to dcTipoObjeto for all three type arguments. The
                    ' fixed key means the panel is added at most once.
                    If Not _activePanels.Contains(StringDecoder.GetString(-943453258)) Then tempEntry = New NavigationEntry(0, StringDecoder.GetString(-943453258), Me, 0, CType(_filterCache._statusCode, dcTipoObjeto), CType(_filterCache._statusCode, dcTipoObjeto), CType(_filterCache._statusCode, dcTipoObjeto), String.Empty, 0, 0) : tempEntry.MostrarFechaProgramacion = System.DateTime.MinValue : _activePanels.Add(tempEntry, StringDecoder.GetString(-943453258)) : tempEntry.ContentPanel.SendToBack()
            End Select
        End If
        _filterCache.Dispose() : _filterCache = Nothing
    End Sub

#End Region
    '********************************************************************************************************'

#Region "-----[ Vencimientos ]-------------------------------------------------------------------------------"

    ''' <summary>
    ''' For each batch row, loads the current user's schedule entries. Each entry dated today or
    ''' earlier gets its step row's two columns reset to 0 and its flow line saved as an
    ''' unsuccessful step. Each batch's writes sit between one opening and one closing statement.
    ''' </summary>
    Private Sub ProcessDueSchedules(ByVal conn As clsConexion)

        Dim tempDR As DataRow,
            tempSchedRow As DataRow,
            tempServerTime As DateTime,
            tempFecha As DateTime,
            tempFlow As clsLineaFlujoTrabajo,
            tempSLR As DataRow

        tempServerTime = conn.HoraServidor()

        Using tempDT As DataTable = conn.Consultar(StringDecoder.GetString(-943443103), True)

            For Each tempDR In tempDT.Rows

                Using tempDTV As DataTable = conn.Consultar(StringDecoder.GetString(-943440762) & CLng(tempDR(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943657515) & LicenseManager.CurrentUser.ID & StringDecoder.GetString(-943440004), True)
                    ' The batch time is read once per batch. If tempSL returns no rows, the step
                    ' is saved with this time.
                    Dim tempBatchTime As DateTime = conn.HoraServidor()
                    For Each tempSchedRow In tempDTV.Rows
                        ' Opens only when no transaction is active, so one opening covers every
                        ' schedule row of this batch.
                        If Not conn.ProcesoTransaccion Then conn.Ejecutar(StringDecoder.GetString(-943703920), False)
                        ' Only the date parts are compared. An entry due at 23:00 today is
                        ' processed even when server time is 10:00.
                        If CDate(tempSchedRow(StringDecoder.GetString(-943693839))).Date <= tempServerTime.Date Then
                            tempFlow = New clsLineaFlujoTrabajo(CLng(tempSchedRow(StringDecoder.GetString(-943616171))), CLng(tempSchedRow(StringDecoder.GetString(-943616251))), CType(30, dcTipoObjeto), conn)
                            ' The editable query must return at least one row, since Rows(0) is
                            ' read directly.
                            Using tempUpd As DataTable = conn.Consultar(StringDecoder.GetString(-943616141) & CLng(tempSchedRow(StringDecoder.GetString(-943616251))), StringDecoder.GetString(-943681577), True, True)
                                With tempUpd.Rows(0)
                                    .Item(StringDecoder.GetString(-943700943)) = 0
                                    .Item(StringDecoder.GetString(-943656574)) = 0
                                    ' Writes back the edited row under the same table name used in
                                    ' the query.
                                    conn.Guardar(StringDecoder.GetString(-943681577), True)
                                End With
                            End Using

                            tempFecha = tempBatchTime
                            Using tempSL As DataTable = conn.Consultar(StringDecoder.GetString(-943616106) & CLng(tempDR(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943703643) & CLng(tempSchedRow(StringDecoder.GetString(-943616018))) & StringDecoder.GetString(-943644780) & CLng(tempSchedRow(StringDecoder.GetString(-943616251))) & StringDecoder.GetString(-943708889) & 30 & StringDecoder.GetString(-943616014), True)
                                ' Each row overwrites tempFecha, so the last row returned supplies
                                ' the date.
                                For Each tempSLR In tempSL.Rows
                                    tempFecha = CDate(tempSLR(StringDecoder.GetString(-943714845)))
                                Next
                            End Using
                            ' The step is saved as flEstadoPaso.NoExitoso, dated with the chosen
                            ' tempFecha and attributed to the current user.
                            tempFlow.GuardarPaso(0, tempFecha, LicenseManager.CurrentUser.ID, flEstadoPaso.NoExitoso, 1, String.Empty, True, True, LicenseManager.CurrentUser.ID, False, False, True)
                            tempFlow.Dispose()
                        End If
                    Next
                    ' Closed once per batch, after all its schedule rows, so the next batch opens
                    ' a new transaction at its first row.
                    If conn.ProcesoTransaccion Then
                        conn.Ejecutar(StringDecoder.GetString(-943708796), False)
                    End If
                End Using

            Next

        End Using

    End Sub

    ''' <summary>
    ''' Worker-thread counterpart for _notifyWorker. Its result is LoadRecords from _alertWorker,
    ''' skipped once that object reports disposal.
    ''' </summary>
    Private Sub OnAlertWorkerDoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles _notifyWorker.DoWork
        With Me
            If Not ._alertWorker._isDisposed Then e.Result = ._alertWorker.LoadRecords()
        End With
    End Sub

#End Region
    '********************************************************************************************************'

End Class
