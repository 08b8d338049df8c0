' Runs the review and authorization steps of a workflow line inside this control. SaveStepState
' inserts or updates the step's row for the current ReviewState and adds or removes agenda
' entries. When enough revisions are authorized, it marks the step done and resets through
' ResetRevision. ApplyRevisionAction sets ReviewState from a chosen action, and for revision
' actions RebuildStepControls replaces the tool panel's DataEntryControl children with one per
' stored revision. Each child is named the same way as its history-list button, so
' ShowNamedControl can switch between them. EnsureRevisionRows seeds the required revision rows
' when none exist, and ActivityOption draws one checkable field row with a colored state strip.
Imports DrataLor.Estructuras

Partial Public NotInheritable Class ActivityReviewControl
    Inherits UserControl

#Region "Propiedades"


#End Region

#Region "Metodos"

    ''' <summary>
    ''' Records the user's verdict for the current ReviewState. Its signature matches
    ''' ActivityHandler, so it can be bound to that delegate.
    ''' </summary>
    Private Sub SaveStepState(ByVal stepIndex As Byte, ByRef state As flEstadoPaso, ByVal stateDate As Date, ByVal finalize As Boolean)
        ' Every timestamp written below comes from this one server-time read, so the saved time,
        ' date and date text always agree.
        Dim serverTime As Date = AppGlobals.Connection.HoraServidor()

        Select Case ReviewState
            Case acRevisionActividad.Autorizacion
                ' Fetches the single authorization row for this workflow line. If none exists, one
                ' is created with default values and the row's keys; either way the same columns
                ' are then overwritten.
                Using table As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943456311) & _workflowLine.IndiceProcesoLineaFlujoTrabajo & StringDecoder.GetString(-943669785) & acRevisionActividad.Autorizacion & StringDecoder.GetString(-943458144), StringDecoder.GetString(-943456894), True, True)
                    Dim row As DataRow
                    If table.Rows.Count = 0 Then
                        row = table.NewRow()
                        table.Rows.Add(row)
                        AppGlobals.Connection.ValoresPredeterminados(table, row)
                        row(StringDecoder.GetString(-943717296)) = _workflowLine.IndiceProcesoLineaFlujoTrabajo
                        row(StringDecoder.GetString(-943717029)) = acRevisionActividad.Autorizacion
                    Else
                        row = table.Rows(0)
                    End If
                    row(StringDecoder.GetString(-943717850)) = state
                    row(StringDecoder.GetString(-943717558)) = LicenseManager.CurrentUser.ID
                    row(StringDecoder.GetString(-943703060)) = LicenseManager.CurrentUser.ID
                    row(StringDecoder.GetString(-943717442)) = serverTime
                    row(StringDecoder.GetString(-943714819)) = serverTime.Date
                    row(StringDecoder.GetString(-943714825)) = AppGlobals.FormatDateText(serverTime)
                    row(StringDecoder.GetString(-943715327)) = LicenseManager.CurrentUser.Nombre
                    row(StringDecoder.GetString(-943715301)) = LicenseManager.CurrentUser.Nombre
                    AppGlobals.Connection.Guardar(StringDecoder.GetString(-943456894), True)
                End Using

                ' A non-authorized verdict only tells listeners the step is pending again. An
                ' authorized verdict closes the authorization step and resets the review with a
                ' refresh.
                If state <> flEstadoPaso.Autorizado Then
                    If ReviewChangedEvent IsNot Nothing Then
                        ReviewChangedEvent.Invoke(0, flEstadoPaso.Pendiente, stateDate, True)
                    End If
                Else
                    CambiarEstadoPaso(acRevisionActividad.Autorizacion, flEstadoPaso.Autorizado)
                    ResetRevision(True)
                End If

            Case acRevisionActividad.Revision
                Dim revisionId As Long
                ' Same insert-or-update as the authorization case, but the query and any new row
                ' also use _activityIndex, so each revision slot keeps its own row.
                Using table As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943456311) & _workflowLine.IndiceProcesoLineaFlujoTrabajo & StringDecoder.GetString(-943669785) & acRevisionActividad.Revision & StringDecoder.GetString(-943664463) & _activityIndex, StringDecoder.GetString(-943456894), True, True)
                    Dim row As DataRow
                    If table.Rows.Count = 0 Then
                        row = table.NewRow()
                        table.Rows.Add(row)
                        AppGlobals.Connection.ValoresPredeterminados(table, row)
                        row(StringDecoder.GetString(-943717296)) = _workflowLine.IndiceProcesoLineaFlujoTrabajo
                        row(StringDecoder.GetString(-943717029)) = acRevisionActividad.Revision
                        row(StringDecoder.GetString(-943652484)) = _activityIndex
                    Else
                        row = table.Rows(0)
                    End If
                    row(StringDecoder.GetString(-943717850)) = state
                    row(StringDecoder.GetString(-943717558)) = LicenseManager.CurrentUser.ID
                    row(StringDecoder.GetString(-943703060)) = LicenseManager.CurrentUser.ID
                    row(StringDecoder.GetString(-943717442)) = serverTime
                    row(StringDecoder.GetString(-943714819)) = serverTime.Date
                    row(StringDecoder.GetString(-943714825)) = AppGlobals.FormatDateText(serverTime)
                    row(StringDecoder.GetString(-943715327)) = LicenseManager.CurrentUser.Nombre
                    row(StringDecoder.GetString(-943715301)) = LicenseManager.CurrentUser.Nombre
                    AppGlobals.Connection.Guardar(StringDecoder.GetString(-943456894), True)
                    ' The id is read after Guardar, so it reflects the row as saved. It is then
                    ' used as the agenda key.
                    revisionId = CLng(row(StringDecoder.GetString(-943717056)))
                    row = Nothing
                End Using

                ' Authorization removes the agenda entry for this revision, and any other state
                ' schedules one for the line's scheduled users.
                If state = flEstadoPaso.Autorizado Then
                    AppGlobals.Connection.BorrarAgenda(revisionId, dcTipoObjeto.RevisionActividad)
                Else
                    AppGlobals.Connection.ProgramarAgenda(_workflowLine.Empresa, revisionId, dcTipoObjeto.RevisionActividad, serverTime, _workflowLine.UsuariosProgramados, _workflowLine.EtiquetaAgenda, 2, _workflowLine.TipoDocumentoModelo, dcTipoObjeto.RevisionActividad, _workflowLine.IndiceCliente)
                End If

                ' The number read from the first row is compared with _requiredCount. For example,
                ' with 3 required and 2 returned, the step stays open and finalize becomes False;
                ' with 3 returned, the revision step is marked authorized.
                Using totals As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943458123) & _workflowLine.IndiceProcesoLineaFlujoTrabajo & StringDecoder.GetString(-943669785) & acRevisionActividad.Revision & StringDecoder.GetString(-943708889) & flEstadoPaso.Autorizado & StringDecoder.GetString(-943457535), True)
                    If CLng(totals.Rows(0)(StringDecoder.GetString(-943711212))) >= _requiredCount Then
                        CambiarEstadoPaso(acRevisionActividad.Revision, flEstadoPaso.Autorizado)
                        finalize = True
                    Else
                        finalize = False
                    End If
                End Using

                ' ResetRevision runs in both outcomes, but the view is refreshed only when the
                ' revision step was just completed.
                ResetRevision(finalize)
                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False)
                If ActivityChangedEvent IsNot Nothing Then
                    ActivityChangedEvent.Invoke(False)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Raises ActivityChanged with the given flag when a handler is attached.
    ''' </summary>
    Private Sub RaiseCompleted(ByVal completed As Boolean)
        If ActivityChangedEvent IsNot Nothing Then
            ActivityChangedEvent.Invoke(completed)
        End If
    End Sub

    ''' <summary>
    ''' Maps an action code to a review mode. Codes that match no named acRevisionActividad value
    ''' are treated as revision slots. CByte throws OverflowException for codes outside 0 to 255.
    ''' </summary>
    Private Sub ApplyRevisionAction(ByVal actionName As String, ByVal actionCode As Long, ByVal actionValue As Long)
        ReviewState = CType(CByte(actionCode), acRevisionActividad)

        Select Case ReviewState
            Case acRevisionActividad.Autorizacion
                ' The step editor is initialized for authorization only when it is not already
                ' editing, so unsaved edits are not discarded.
                If Not GetStepEditor().IsEditing Then
                    GetStepEditor().Initialize(True, _workflowLine.Empresa, _workflowLine.IndiceCliente, _workflowLine.IndiceProcesoLineaFlujoTrabajo, dcTipoObjeto.ProcesoLineaFlujoTrabajo, _workflowLine.IndiceActividad, dcTipoObjeto.Actividad, LicenseManager.CurrentUser.ID, _workflowLine, 0, acTipoActividad.Autorizacion)
                    GetStepEditor().SetEditMode(False)
                End If
            ' Capture, query and cancellation change only ReviewState, then fall through to
            ' ShowActiveReviewPanel.
            Case acRevisionActividad.Captura
            Case acRevisionActividad.Consulta
            Case acRevisionActividad.Cancelacion
            Case Else
                ReviewState = acRevisionActividad.Revision
                ' The slot number is the code minus 10; for example, action code 13 selects
                ' revision slot 3 before the controls are rebuilt.
                _activityIndex = CInt(actionCode - 10)
                _phaseCode = 2
                RebuildStepControls()
        End Select

        ShowActiveReviewPanel()
    End Sub

    ''' <summary>
    ''' Each step runs only if the one before it succeeded, and the first failure returns False
    ''' without raising ActivityChanged. The review data and close steps run only when their
    ''' _actionFlags entries are set.
    ''' </summary>
    Public Function TryComplete() As Boolean
        If _actionFlags(1) AndAlso Not SaveReviewData() Then Return False
        If _actionFlags(4) AndAlso Not TryCloseReview() Then Return False
        If Not GetStepEditor().TrySave(False) Then Return False

        If ActivityChangedEvent IsNot Nothing Then
            ActivityChangedEvent.Invoke(True)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Without a linked document, the mode is cleared and nothing is written.
    ''' </summary>
    Private Sub EnsureRevisionRows()
        If Not _documentLinked Then
            ReviewState = acRevisionActividad.Ninguna
            Exit Sub
        End If

        AppGlobals.Connection.HoraServidor()

        Dim createRows As Boolean = False
        Using counts As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943457518) & _workflowLine.IndiceProcesoLineaFlujoTrabajo & StringDecoder.GetString(-943669785) & acRevisionActividad.Revision, True)
            ' Rows are created only when the count query returns zero and at least one revision is
            ' required.
            If CLng(counts.Rows(0)(StringDecoder.GetString(-943706520))) = 0 And _requiredCount > 0 Then
                createRows = True
            End If
        End Using

        If createRows Then
            Using table As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943457426) & _workflowLine.IndiceProcesoLineaFlujoTrabajo & StringDecoder.GetString(-943669785) & acRevisionActividad.Revision, StringDecoder.GetString(-943457366), True, True)
                ' Rows are checked again on the editable query, so an existing set is never
                ' duplicated. The step is set to Pendiente before the new slots are added.
                If table.Rows.Count = 0 Then
                    CambiarEstadoPaso(acRevisionActividad.Revision, flEstadoPaso.Pendiente)
                    ' Adds one EnRevision row per required revision, numbered 1 to _requiredCount.
                    ' For example, _requiredCount = 2 yields slots 1 and 2.
                    For index As Integer = 1 To _requiredCount
                        Dim row As DataRow = table.NewRow()
                        table.Rows.Add(row)
                        AppGlobals.Connection.ValoresPredeterminados(table, row)
                        row(StringDecoder.GetString(-943717296)) = _workflowLine.IndiceProcesoLineaFlujoTrabajo
                        row(StringDecoder.GetString(-943717029)) = acRevisionActividad.Revision
                        row(StringDecoder.GetString(-943717850)) = flEstadoPaso.EnRevision
                        row(StringDecoder.GetString(-943717558)) = LicenseManager.CurrentUser.ID
                        row(StringDecoder.GetString(-943652484)) = index
                        row(StringDecoder.GetString(-943703060)) = LicenseManager.CurrentUser.ID
                        row(StringDecoder.GetString(-943715327)) = LicenseManager.CurrentUser.Nombre
                        row(StringDecoder.GetString(-943715301)) = LicenseManager.CurrentUser.Nombre
                        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943457366), False)
                        Dim newId As Long = CLng(row(StringDecoder.GetString(-943717056)))
                        row = Nothing
                    Next
                End If
                ' A final Guardar with True follows the per-row saves, and it runs even when no
                ' rows were added.
                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943457366), True)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' _formatting stays True for the whole rebuild, marking that child controls are being created
    ''' rather than edited.
    ''' </summary>
    Private Sub RebuildStepControls()
        If Not _documentLinked Then Exit Sub

        _formatting = True
        Dim stepControl As DataEntryControl
        Dim index As Integer = 0

        GetHistoryList().ClearButtons()

        ' index is decremented and then incremented, so it stays at 0. Each pass removes the
        ' current first child until the panel is empty. Every child must be a DataEntryControl, or
        ' the cast fails.
        Do While index < GetToolPanel().Controls.Count
            stepControl = CType(GetToolPanel().Controls(index), DataEntryControl)
            GetToolPanel().Controls.Remove(stepControl)
            ' Handlers are detached before Dispose, so the removed control keeps no reference back
            ' to this one.
            stepControl.UnbindEvents()
            stepControl.RemoveStateChangedHandler(AddressOf ApplyChildEditState)
            stepControl.RemoveValidationFailedHandler(AddressOf NotifyDiagramControl)
            stepControl.Dispose()
            index -= 1
            index += 1
        Loop

        ' Loads the revision entries for this workflow line, filtered by object type and the
        ' linked document's id and index.
        Using table As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943457355) & _workflowLine.IndiceLineaFlujoTrabajo & StringDecoder.GetString(-943457591) & dcTipoObjeto.RevisionActividad & StringDecoder.GetString(-943457571) & _linkedDocumentId & StringDecoder.GetString(-943709721) & _linkedDocumentIndex & StringDecoder.GetString(-943660208), True)
            For Each row As DataRow In table.Rows
                ' The history button's key uses the same prefix and id as the control name set
                ' below, which lets ShowNamedControl match a button to its control.
                GetHistoryList().AddButton(CLng(row(StringDecoder.GetString(-943463163))), StringDecoder.GetString(-943692385) & CLng(row(StringDecoder.GetString(-943463163))), CStr(row(StringDecoder.GetString(-943463124))), CLng(row(StringDecoder.GetString(-943463163))), String.Empty)

                stepControl = New DataEntryControl()
                stepControl.OpenWorkflow(Me, CLng(row(StringDecoder.GetString(-943463163))), _objectType, _workflowLine)
                ' A null record column loads record 0 instead.
                If Not row.IsNull(StringDecoder.GetString(-943686522)) Then
                    stepControl.LoadRecord(CLng(row(StringDecoder.GetString(-943686522))))
                Else
                    stepControl.LoadRecord(0)
                End If
                stepControl.Name = StringDecoder.GetString(-943692385) & CLng(row(StringDecoder.GetString(-943463163)))
                ' Read-only state follows _editingEnabled(4).
                stepControl.SetReadOnly(_editingEnabled(4))
                stepControl.AddStateChangedHandler(AddressOf ApplyChildEditState)
                stepControl.AddValidationFailedHandler(AddressOf NotifyDiagramControl)
                stepControl.Dock = DockStyle.Fill
                GetToolPanel().Controls.Add(stepControl)
            Next

            ' After the rebuild, the first history item is selected, step completion is re-checked
            ' without finalizing, and editing is turned off.
            GetHistoryList().SelectItem(0, False, False)
            FinalizeStepIfComplete(False)
            SetEditingEnabled(False)
            _formatting = False
            GetFilterPanel().SendToBack()
        End Using
    End Sub

    ''' <summary>
    ''' Shows the history form modelessly, then pumps messages and sleeps until the form reports it
    ''' is closed. Callers therefore block here while the UI stays responsive.
    ''' </summary>
    Private Sub ShowHistory()
        Using historyForm As New frm_acAutorizacionHistorial()
            With historyForm
                .Cargar(_workflowLine, dcTipoObjeto.LineaFlujoTrabajo, 0)
                AppGlobals.Functions.CentrarForma(Me.FindForm(), historyForm)
                .Show(Me.FindForm())

                ' DataLoaded(False) is raised before the wait and DataLoaded(True) after it,
                ' bracketing the time the history form is open.
                If DataLoadedEvent IsNot Nothing Then
                    DataLoadedEvent.Invoke(False)
                End If

                Do While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop

                If DataLoadedEvent IsNot Nothing Then
                    DataLoadedEvent.Invoke(True)
                End If
            End With
        End Using
    End Sub

    Private Sub OnChildEvent(ByVal sender As Object, ByVal e As EventArgs)
        FormatTextField(sender, e)
    End Sub

    ''' <summary>
    ''' Clears the review mode and sets _forceRefresh before calling RefreshReviewState, so the
    ''' state is re-evaluated even if nothing seems changed.
    ''' </summary>
    Public Sub ResetRevision(ByVal refresh As Boolean)
        ReviewState = acRevisionActividad.Ninguna
        _forceRefresh = True
        RefreshReviewState(refresh)
    End Sub

    ''' <summary>
    ''' Raises DataLoaded with the given value when a handler is attached.
    ''' </summary>
    Private Sub RaiseClosed(ByVal value As Boolean)
        If DataLoadedEvent IsNot Nothing Then
            DataLoadedEvent.Invoke(value)
        End If
    End Sub

    Private Sub RegisterControlName(ByVal controlName As String, ByVal imageIndex As Integer)
        ' Names already in the task list are skipped, so repeated calls add at most one button.
        If GetTaskList()._buttons.Contains(controlName) Then Exit Sub

        GetTaskList().AddButtonFromMessage(Nombre, controlName, imageIndex)
    End Sub

    ''' <summary>
    ''' Shows only the tool-panel child whose Name equals controlName and hides every other child.
    ''' If no child matches, all are hidden.
    ''' </summary>
    Private Sub ShowNamedControl(ByVal controlName As String, ByVal code As Long, ByVal value As Long)
        For Each child As DataEntryControl In GetToolPanel().Controls
            If child.Name = controlName Then
                child.Show()
            Else
                child.Hide()
            End If
        Next
    End Sub

#End Region

#Region "Publico"

    Partial Friend NotInheritable Class ActivityOption
        Implements IDisposable

        ''' <summary>
        ''' Set True last in the constructor and cleared on the first Dispose, so a second Dispose
        ''' does nothing.
        ''' </summary>
        Private _isLoaded As Boolean
        Private _stepPanel As Panel
        Private _stepCheckBox As CheckBox
        Private _owner As ActivityReviewControl
        Private _stepControl As DataEntryControl
        Private _currentState As flEstadoPaso
        Private _stateLabel As Label
        Private _stepIndex As Byte
        ''' <summary>
        ''' When False, the row's panel is hidden and MostrarEstado reports Autorizado.
        ''' </summary>
        Public _isSelected As Boolean
        Public _stepTitle As String
        Public _commentBox As TextBox
        Public _recordId As Long

        ''' <summary>
        ''' Builds one review row (check box plus state label) for a field, in the owner's list panel.
        ''' The check box is named Tabla & Campo, the key the owner finds the option by.
        ''' </summary>
        Public Sub New(ByVal owner As ActivityReviewControl, ByVal stepControl As DataEntryControl, ByVal field As celMensaje, ByVal stepIndex As Byte, ByVal selected As Boolean, ByVal state As flEstadoPaso, ByVal title As String, ByVal commentBox As TextBox, ByVal recordId As Long)
            _owner = owner
            _stepControl = stepControl
            _stepIndex = stepIndex
            _isSelected = selected
            ' An empty title falls back to the field's message text.
            _stepTitle = If(title.Length > 0, title, field.Mensaje)
            _commentBox = commentBox
            _recordId = recordId
            _stepPanel = New Panel With {.Dock = DockStyle.Top, .Height = 22, .Visible = selected}
            _stateLabel = New Label With {.Dock = DockStyle.Left, .Width = 6}
            _stepCheckBox = New CheckBox With {.Name = field.Tabla & field.Campo, .Text = _stepTitle, .Dock = DockStyle.Fill}
            _stepPanel.Controls.Add(_stepCheckBox)
            ' The label is added after the check box, so with docking it takes the left strip
            ' first and the filled check box uses the remaining width.
            _stepPanel.Controls.Add(_stateLabel)
            _owner.GetListPanel().Controls.Add(_stepPanel)
            ' The initial state is applied before the CheckedChanged handler is attached, so
            ' setting Checked here never calls the owner's handler.
            MostrarEstado = state
            AddHandler _stepCheckBox.CheckedChanged, AddressOf _owner.HabilitarControlEstados
            _isLoaded = True
        End Sub

        Private Sub Dispose(ByVal disposing As Boolean)
            ' Only the first call does work. Disposing the panel also disposes the check box and
            ' label inside it.
            If Not _isLoaded Then Exit Sub
            _isLoaded = False
            If disposing Then
                RemoveHandler _stepCheckBox.CheckedChanged, AddressOf _owner.HabilitarControlEstados
                _stepPanel.Dispose()
            End If
        End Sub

        Public Property MostrarEstado() As flEstadoPaso
            Get
                ' Unselected options always read as Autorizado, whatever state was stored.
                If Me._isSelected Then
                    Return Me._currentState
                Else
                    Return flEstadoPaso.Autorizado
                End If
            End Get
            Set(ByVal value As flEstadoPaso)
                Me._currentState = value

                ' Pendiente keeps the strip's existing color.
                Select Case Me._currentState
                    Case flEstadoPaso.EnRevision
                        Me._stateLabel.BackColor = AppGlobals.ColorPalette.ProcesoEnRevision(False)
                    Case flEstadoPaso.NoAutorizado
                        Me._stateLabel.BackColor = AppGlobals.ColorPalette.ProcesoDenegado(False)
                    Case flEstadoPaso.Autorizado
                        Me._stateLabel.BackColor = AppGlobals.ColorPalette.ProcesoAutorizado(False)
                    Case flEstadoPaso.Pendiente
                End Select
                ' The check box is checked only for Autorizado. Changes made after construction
                ' raise CheckedChanged, which runs the owner's HabilitarControlEstados.
                Me._stepCheckBox.Checked = Me._currentState = flEstadoPaso.Autorizado
            End Set
        End Property

        ''' <summary>
        ''' True means the check box is disabled. Before the check box exists, the getter returns
        ''' False and the setter does nothing.
        ''' </summary>
        Public Property BloquearOpcion As Boolean
            Get
                If Me._stepCheckBox Is Nothing Then Return False

                Return Not Me._stepCheckBox.Enabled
            End Get
            Set(value As Boolean)
                If Me._stepCheckBox Is Nothing Then Exit Property
                Me._stepCheckBox.Enabled = Not value
            End Set
        End Property

        ''' <summary>
        ''' Standard dispose entry point; it delegates to Dispose(True), which does the work only
        ''' once.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
    End Class

    Public Delegate Sub ContentHandler()
    Public Delegate Sub ButtonHandler()
    Public Delegate Sub ActionHandler()
    Public Delegate Sub ClosedHandler(ByVal value As Boolean)
    ''' <summary>
    ''' state is passed ByRef, so a handler such as SaveStepState receives the caller's variable
    ''' itself, not a copy.
    ''' </summary>
    Public Delegate Sub ActivityHandler(ByVal stepIndex As Byte, ByRef state As flEstadoPaso, ByVal stateDate As Date, ByVal notify As Boolean)
    Public Delegate Sub ActivityChangedHandler(ByVal value As Boolean)
    Public Delegate Sub CancelHandler()

#End Region

End Class
