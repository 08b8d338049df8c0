' Drives the review stages of one workflow activity, choosing which acRevisionActividad stage is
' current (CargarDocumento, CargarVariosDocumentos, ListaContactos, Correo or ManualEstado),
' showing its panel and buttons, and saving or cancelling the user's edits. RefreshReviewState
' works out ReviewState from stored settings and review rows, then hands off to
' ShowActiveReviewPanel and BuildToolStripItems. SetEditingEnabled switches the toolbars and
' inputs for that stage and ends by recalculating the flow state. The save, close and cancel
' routines share _actionFlags, indexed by ReviewState, as a pending-changes marker; each clears it
' when done and raises ActivityChanged(False). The ReviewChanged, FlowChanged and StatusChanged
' events report progress to the host.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public NotInheritable Class ActivityReviewControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Resolves ReviewState only while it is still 0, so a stage already chosen survives later
    ''' calls until something resets it. silent suppresses the ManualEstado fallback after a
    ''' finished stage. It is also forwarded to ReviewChanged when a forced refresh is pending.
    ''' </summary>
    Public Sub RefreshReviewState(ByVal silent As Boolean)
        Dim code As String = String.Empty
        ' Server time is read once and reused for every event raised below, so all of them carry
        ' the same timestamp.
        Dim serverTime As DateTime = AppGlobals.Connection.HoraServidor()
        ' _phaseCode is reset on each refresh, so a Correo stage always reopens on the footer
        ' panel in ShowActiveReviewPanel.
        _phaseCode = 0
        Dim raiseCompleted As Boolean = False

        If ReviewState = 0 Then

            ' Per-activity settings: the first row's five byte columns become _reviewFlags 1 to 5,
            ' each true only when its byte equals 1. With no row, every stage is disabled.
            Using settingsTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943456873) & _workflowLine.IndiceActividad, True)
                If settingsTable.Rows.Count > 0 Then
                    With settingsTable.Rows(0)
                        _reviewFlags(1) = CByte(.Item(StringDecoder.GetString(-943716328))) = 1
                        ' Stage 2 also needs at least one document in the documentation control,
                        ' and stage 4 also needs _documentLinked; without these the stored setting
                        ' counts as off.
                        _reviewFlags(2) = CByte(.Item(StringDecoder.GetString(-943704759))) = 1 And (GetDocumentationControl().Documentos IsNot Nothing AndAlso GetDocumentationControl().Documentos.Count > 0)
                        _reviewFlags(3) = CByte(.Item(StringDecoder.GetString(-943703114))) = 1
                        _reviewFlags(4) = CByte(.Item(StringDecoder.GetString(-943704649))) = 1 And _documentLinked
                        _reviewFlags(5) = CByte(.Item(StringDecoder.GetString(-943716319))) = 1
                    End With
                Else
                    _reviewFlags(1) = False
                    _reviewFlags(2) = False
                    _reviewFlags(3) = False
                    _reviewFlags(4) = False
                    _reviewFlags(5) = False
                End If
            End Using

            ' For activities the last row returned here decides the resume point, so the row order
            ' of this query determines which stage is resumed.
            Using reviewTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943456816) & _workflowLine.IndiceProcesoLineaFlujoTrabajo & StringDecoder.GetString(-943669785) & 9 & StringDecoder.GetString(-943708855), True)
                If reviewTable.Rows.Count = 0 Then

                    ' No progress yet: later assignments overwrite earlier ones, so priority runs
                    ' 1, 2, 4, 3, 5 with CargarDocumento highest. Example: flags 3 and 5 set gives
                    ' ListaContactos.
                    If _reviewFlags(5) Then ReviewState = acRevisionActividad.ManualEstado

                    If _reviewFlags(3) Then ReviewState = acRevisionActividad.ListaContactos

                    If _reviewFlags(4) Then ReviewState = acRevisionActividad.Correo

                    If _reviewFlags(2) Then ReviewState = acRevisionActividad.CargarVariosDocumentos

                    If _reviewFlags(1) Then ReviewState = acRevisionActividad.CargarDocumento

                    ' With no stage enabled, step 1 is reported as Terminado at once, always with
                    ' the silent argument True.
                    If ReviewState = 0 Then
                        ReviewChangedEvent?.Invoke(1, flEstadoPaso.Terminado, serverTime, True)
                    End If

                Else
                    Select Case _objectType
                        Case dcTipoObjeto.ActividadFlujoTrabajo

                            Dim lastRow As DataRow
                            lastRow = reviewTable.Rows(reviewTable.Rows.Count - 1)
                            ' An unfinished last row (Activo, Inactivo or Bloqueado) resumes its
                            ' own stage and puts its saved text into code, which fills the stage's
                            ' text box further down.
                            Select Case DirectCast(lastRow(StringDecoder.GetString(-943717850)), flEstadoPaso)
                                Case flEstadoPaso.Activo, flEstadoPaso.Inactivo, flEstadoPaso.Bloqueado
                                    ReviewState = lastRow(StringDecoder.GetString(-943652484))
                                    code = lastRow(StringDecoder.GetString(-943716409))

                                Case flEstadoPaso.Terminado

                                    ' A finished stage moves on to an enabled stage after it,
                                    ' again with the last matching assignment winning. Example:
                                    ' stage 1 finished, flags 3 and 4 set and a linked document
                                    ' gives Correo. Stage 3 finished can only lead to
                                    ' ManualEstado, and stage 5 finished leads nowhere.
                                    Select Case CByte(lastRow(StringDecoder.GetString(-943652484)))

                                        Case 1

                                            If _reviewFlags(5) Then ReviewState = acRevisionActividad.ManualEstado
                                            If _reviewFlags(3) Then ReviewState = acRevisionActividad.ListaContactos
                                            If _reviewFlags(4) And _documentLinked Then ReviewState = acRevisionActividad.Correo
                                            If _reviewFlags(2) And GetDocumentationControl().Cargado Then ReviewState = acRevisionActividad.CargarVariosDocumentos

                                        Case 2

                                            If _reviewFlags(5) Then ReviewState = acRevisionActividad.ManualEstado
                                            If _reviewFlags(3) Then ReviewState = acRevisionActividad.ListaContactos
                                            If _reviewFlags(4) And _documentLinked Then ReviewState = acRevisionActividad.Correo

                                        Case 3

                                            If _reviewFlags(5) Then ReviewState = acRevisionActividad.ManualEstado

                                        Case 4

                                            If _reviewFlags(5) Then ReviewState = acRevisionActividad.ManualEstado
                                            If _reviewFlags(3) Then ReviewState = acRevisionActividad.ListaContactos

                                    End Select

                                    ' When no next stage applies, a non-silent refresh still falls
                                    ' back to ManualEstado; a silent one leaves ReviewState at 0.
                                    If ReviewState = 0 And Not silent Then ReviewState = acRevisionActividad.ManualEstado

                            End Select

                        ' Whole-flow views are read-only: both toolbars are hidden and every
                        ' stored row is shown on the controls for its stage. Each label combines
                        ' one row column with the row's date, formatted as DateTime.
                        Case dcTipoObjeto.Flujo, dcTipoObjeto.FlujoLinea

                            GetFooterToolbar().Hide()
                            GetMainToolbar().Hide()

                            ' i keeps the stage number of the first row whose stage is 1 to 5.
                            ' Rows with other values are skipped, and if none match, item 0 is
                            ' selected.
                            Dim i As Integer
                            i = 0
                            For Each row As DataRow In reviewTable.Rows
                                Select Case CByte(row(StringDecoder.GetString(-943652484)))
                                    Case 1
                                        GetDocumentTextBox().Text = CStr(row(StringDecoder.GetString(-943716409)))
                                        RegisterControlName(StringDecoder.GetString(-943457242), acRevisionActividad.CargarDocumento)
                                        GetDateLabel().Text = StringDecoder.GetString(-943457205) & CStr(row(StringDecoder.GetString(-943715327))) & StringDecoder.GetString(-943711179) & AppGlobals.Functions.Formato(row(StringDecoder.GetString(-943717442)), tvTipoCampo.DateTime, 0, True, False)
                                        GetDateLabel().Show()
                                        If i = 0 Then i = 1
                                    Case 2
                                        RegisterControlName(StringDecoder.GetString(-943668181), acRevisionActividad.CargarVariosDocumentos)
                                        GetDescriptionTextBox().Text = CStr(row(StringDecoder.GetString(-943716409)))
                                        GetTypeLabel().Text = StringDecoder.GetString(-943457205) & CStr(row(StringDecoder.GetString(-943715327))) & StringDecoder.GetString(-943711179) & AppGlobals.Functions.Formato(row(StringDecoder.GetString(-943717442)), tvTipoCampo.DateTime, 0, True, False)
                                        GetTypeLabel().Show()
                                        If i = 0 Then i = 2
                                    Case 4
                                        RegisterControlName(StringDecoder.GetString(-943457199), acRevisionActividad.Correo)
                                        If i = 0 Then i = 4
                                    Case 3
                                        RegisterControlName(StringDecoder.GetString(-943710420), acRevisionActividad.ListaContactos)
                                        GetCodeLabel().Text = StringDecoder.GetString(-943457205) & CStr(row(StringDecoder.GetString(-943715327))) & StringDecoder.GetString(-943711179) & AppGlobals.Functions.Formato(row(StringDecoder.GetString(-943717442)), tvTipoCampo.DateTime, 0, True, False)
                                        GetCodeLabel().Show()
                                        If i = 0 Then i = 3
                                    Case 5
                                        RegisterControlName(StringDecoder.GetString(-943457181), acRevisionActividad.ManualEstado)
                                        GetNoteTextBox().Text = CStr(row(StringDecoder.GetString(-943716409)))
                                        GetAmountLabel().Text = StringDecoder.GetString(-943457205) & CStr(row(StringDecoder.GetString(-943715327))) & StringDecoder.GetString(-943711179) & AppGlobals.Functions.Formato(row(StringDecoder.GetString(-943717442)), tvTipoCampo.DateTime, 0, True, False)
                                        GetAmountLabel().Show()
                                        If i = 0 Then i = 5
                                End Select
                            Next

                            GetTaskList().SelectItem(i, False, False)
                        ' Tasks register only stages 1, 2 and 4 and fill no text; the first of
                        ' these found in the rows is selected.
                        Case dcTipoObjeto.Tarea
                            Dim i As Integer
                            i = 0
                            For Each row As DataRow In reviewTable.Rows
                                Select Case CByte(row(StringDecoder.GetString(-943652484)))
                                    Case 1
                                        RegisterControlName(StringDecoder.GetString(-943457242), acRevisionActividad.CargarDocumento)
                                        If i = 0 Then i = 1
                                    Case 2
                                        RegisterControlName(StringDecoder.GetString(-943668181), acRevisionActividad.CargarVariosDocumentos)
                                        If i = 0 Then i = 2
                                    Case 4
                                        RegisterControlName(StringDecoder.GetString(-943457199), acRevisionActividad.Correo)
                                        If i = 0 Then i = 4
                                End Select
                            Next

                            GetTaskList().SelectItem(i, False, False)
                        ' Observing an activity goes straight to the mail stage, whatever the rows
                        ' contain.
                        Case dcTipoObjeto.ObservarActividad
                            ReviewState = acRevisionActividad.Correo
                    End Select
                End If
            End Using
        End If

        ' _forceRefresh is a one-shot request that is cleared here. It reports 1 and Terminado
        ' when the stage is Inhabilitar, otherwise 0 and Inactivo, and it arms raiseCompleted so
        ' StatusChanged fires at the end.
        If _forceRefresh Then
            raiseCompleted = True
            _forceRefresh = False
            Dim stepState As flEstadoPaso
            stepState = IIf(ReviewState = acRevisionActividad.Inhabilitar, flEstadoPaso.Terminado, flEstadoPaso.Inactivo)
            ReviewChangedEvent?.Invoke(IIf(ReviewState = acRevisionActividad.Inhabilitar, 1, 0), stepState, serverTime, silent)
            If stepState = flEstadoPaso.Bloqueado OrElse stepState = flEstadoPaso.Pendiente OrElse stepState = flEstadoPaso.CerradoEliminar Then
                FlowChangedEvent?.Invoke()
                Exit Sub
            End If
        End If

        ' Only workflow activities fill the stage controls here. code is non-empty only when an
        ' unfinished row was resumed above; otherwise the text box is cleared.
        Select Case _objectType
            Case dcTipoObjeto.ActividadFlujoTrabajo
                Select Case ReviewState
                    Case acRevisionActividad.Inhabilitar
                        ' Leaving here skips BuildToolStripItems and the StatusChanged event, even
                        ' when a forced refresh armed it.
                        Exit Sub
                    Case acRevisionActividad.CargarDocumento
                        GetDocumentTextBox().Text = code
                    Case acRevisionActividad.CargarVariosDocumentos
                        GetDescriptionTextBox().Text = code
                    Case acRevisionActividad.ListaContactos
                        ' The step editor is loaded for the current activity and workflow line
                        ' under the logged-in user, with acTipoActividad.PasosManuales.
                        GetStepEditor().MostrarObjetivo = AppGlobals.Variables.MostrarActividadNombre(AppGlobals.Connection, _workflowLine.IndiceActividad)
                        GetStepEditor().Initialize(True, _workflowLine.Empresa, _workflowLine.IndiceCliente, _workflowLine.IndiceProcesoLineaFlujoTrabajo, dcTipoObjeto.Actividad, _workflowLine.IndiceActividad, dcTipoObjeto.Tarea, LicenseManager.CurrentUser.ID, _workflowLine, 0, acTipoActividad.PasosManuales)

                        ' Within this branch _objectType is ActividadFlujoTrabajo, so the Case
                        ' Else path is the one taken.
                        Select Case _objectType
                            Case dcTipoObjeto.Flujo, dcTipoObjeto.Tarea, dcTipoObjeto.FlujoLinea
                                GetStepEditor().SetEditMode(False)
                            Case Else
                                GetStepEditor().SetEditMode(True)
                        End Select

                    Case acRevisionActividad.Correo
                        ' Without a linked document the stage is switched to Inhabilitar before
                        ' the step controls are rebuilt.
                        If Not _documentLinked Then
                            ReviewState = acRevisionActividad.Inhabilitar
                        End If
                        RebuildStepControls()

                    Case acRevisionActividad.ManualEstado
                        GetNoteTextBox().Text = code
                        ' The manual status stage opens for editing straight away.
                        SetEditingEnabled(True)
                End Select
                ShowActiveReviewPanel()

        End Select

        ' Toolbar items are rebuilt for the final ReviewState on every path that does not leave
        ' through an Exit Sub above.
        BuildToolStripItems()

        If raiseCompleted Then
            StatusChangedEvent?.Invoke()
        End If
        raiseCompleted = False
    End Sub

    ''' <summary>
    ''' Hides every Panel in the details area and docks it to fill, so at most one panel stays
    ''' visible; children that are not Panels are left as they are. It then shows and focuses the
    ''' panel for ReviewState. 0, Inhabilitar and any other unlisted value show none.
    ''' </summary>
    Private Sub ShowActiveReviewPanel()

        Dim child As Control
        For Each child In GetDetailsPanel().Controls
            If TypeOf child Is Panel Then
                child.Hide()
                child.Dock = DockStyle.Fill
            End If
        Next

        Select Case ReviewState
            Case acRevisionActividad.CargarDocumento
                GetHeaderPanel().Show()
                AppGlobals.Functions.DarFoco(GetHeaderPanel(), False)
            Case acRevisionActividad.CargarVariosDocumentos
                GetDocumentationPanel().Show()
                AppGlobals.Functions.DarFoco(GetDocumentationPanel(), False)
            Case acRevisionActividad.ListaContactos
                GetContactListPanel().Show()
                AppGlobals.Functions.DarFoco(GetContactListPanel(), False)
            Case acRevisionActividad.Correo
                ' The mail stage chooses its panel by _phaseCode: 0 or 2 shows the footer panel, 1
                ' shows the contact list panel, and any other value shows nothing.
                Select Case _phaseCode
                    Case 0, 2
                        GetFooterPanel().Show()
                        AppGlobals.Functions.DarFoco(GetFooterPanel(), False)
                    Case 1
                        GetContactListPanel().Show()
                        AppGlobals.Functions.DarFoco(GetContactListPanel(), False)
                End Select
            Case acRevisionActividad.ManualEstado
                GetLeftPanel().Show()
                AppGlobals.Functions.DarFoco(GetLeftPanel(), False)
        End Select
    End Sub


    ''' <summary>
    ''' Switches the current stage between editing and viewing. A common button is first hidden on
    ''' all three toolbars, then the stage's own buttons are set, and stages 1 and 4 record enabled
    ''' in _editingEnabled. Each call ends with CalcularEstadoFlujo, so every path that calls it
    ''' also recalculates the flow state.
    ''' </summary>
    Public Sub SetEditingEnabled(ByVal enabled As Boolean)

        ' The window lock takes the inverse of enabled.
        AppGlobals.Functions.BloquearVentana(Me, Not enabled)

        AppGlobals.Functions.BotonVisible(GetMainToolbar(), StringDecoder.GetString(-943457009), False, False)
        AppGlobals.Functions.BotonVisible(GetDocumentationControl().BarraBotones, StringDecoder.GetString(-943457009), False, False)
        AppGlobals.Functions.BotonVisible(GetFooterToolbar(), StringDecoder.GetString(-943457009), False, False)

        Select Case ReviewState

            Case acRevisionActividad.CargarDocumento

                Select Case _objectType
                    Case dcTipoObjeto.ActividadFlujoTrabajo, dcTipoObjeto.Tarea
                        ' For activities and tasks this button shows only while not editing;
                        ' read-only views hide it and the whole main toolbar.
                        AppGlobals.Functions.BotonVisible(GetMainToolbar(), StringDecoder.GetString(-943459675), Not enabled, False)
                    Case dcTipoObjeto.Flujo, dcTipoObjeto.FlujoLinea, dcTipoObjeto.ObservarActividad
                        AppGlobals.Functions.BotonVisible(GetMainToolbar(), StringDecoder.GetString(-943459675), False, False)
                        GetMainToolbar().Visible = False
                End Select

                _editingEnabled(ReviewState) = enabled
                ' These three buttons are the mirror image: visible only while editing.
                AppGlobals.Functions.BotonVisible(GetMainToolbar(), StringDecoder.GetString(-943459631), enabled, False)
                AppGlobals.Functions.BotonVisible(GetMainToolbar(), StringDecoder.GetString(-943459638), enabled, False)
                AppGlobals.Functions.BotonVisible(GetMainToolbar(), StringDecoder.GetString(-943459591), enabled, False)

                Dim item As ActivityOption
                ' Each activity option gets BloquearOpcion equal to enabled. _activityItems must
                ' hold only ActivityOption instances, because the loop variable casts each item.
                For Each item In _activityItems
                    item.BloquearOpcion = enabled
                Next

                GetDocumentTextBox().ReadOnly = False
                GetDocumentTextBox().BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            Case acRevisionActividad.CargarVariosDocumentos

                Select Case _objectType
                    ' Read-only object types lose the save command of the documentation control.
                    Case dcTipoObjeto.ObservarActividad, dcTipoObjeto.Flujo, dcTipoObjeto.FlujoLinea
                        GetDocumentationControl().MostrarGuardar(False)
                End Select
                GetDescriptionTextBox().ReadOnly = False
                GetDescriptionTextBox().BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            Case acRevisionActividad.ListaContactos

            Case acRevisionActividad.Correo
                _editingEnabled(ReviewState) = enabled
                ' In the mail stage this button and the last one below show outside editing, and
                ' the three between show only while editing.
                AppGlobals.Functions.BotonVisible(GetFooterToolbar(), StringDecoder.GetString(-943456980), Not enabled, False)

                AppGlobals.Functions.BotonVisible(GetFooterToolbar(), StringDecoder.GetString(-943456930), enabled, False)
                AppGlobals.Functions.BotonVisible(GetFooterToolbar(), StringDecoder.GetString(-943456970), enabled, False)
                AppGlobals.Functions.BotonVisible(GetFooterToolbar(), StringDecoder.GetString(-943456901), enabled, False)

                AppGlobals.Functions.BotonVisible(GetFooterToolbar(), StringDecoder.GetString(-943716835), (Not enabled), False)

                Dim entry As DataEntryControl
                ' Every child of the tool panel is cast to DataEntryControl, so any other control
                ' type there raises InvalidCastException. Each child receives enabled through
                ' SetReadOnly.
                For Each entry In GetToolPanel().Controls
                    entry.SetReadOnly(enabled)
                Next

            Case acRevisionActividad.ManualEstado

                GetNoteTextBox().ReadOnly = False
                GetNoteTextBox().BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        End Select

        CalcularEstadoFlujo()

    End Sub

    ''' <summary>
    ''' Starting edits on the current stage is just SetEditingEnabled(True).
    ''' </summary>
    Private Sub BeginEditing()
        SetEditingEnabled(True)
    End Sub

    ''' <summary>
    ''' Discards pending changes: the document stage reloads its fields from the database and the
    ''' mail stage rebuilds its step controls. Only those two stages clear their pending flag; every
    ''' stage then leaves editing mode and ActivityChanged(False) is raised.
    ''' </summary>
    Private Sub CancelReview()

        Select Case ReviewState
            Case acRevisionActividad.CargarDocumento
                LoadClientData()
                _actionFlags(ReviewState) = False
            Case acRevisionActividad.Correo
                RebuildStepControls()
                _actionFlags(ReviewState) = False
        End Select

        SetEditingEnabled(False)

        ActivityChangedEvent?.Invoke(False)
    End Sub


    ''' <summary>
    ''' Fills the bound window fields from two queries keyed by the client index. The first query
    ''' must return a row, because its first row supplies _linkedDocumentIndex. The second is loaded
    ''' only when it has rows.
    ''' </summary>
    Private Sub LoadClientData()

        Using lineTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943621192) & _workflowLine.IndiceCliente, True)
            AppGlobals.Connection.CargarCamposVentana(Me, _cellFields, lineTable, StringDecoder.GetString(-943621153), True)
            With lineTable
                _linkedDocumentIndex = .Rows(0)(StringDecoder.GetString(-943687687))
            End With
        End Using

        Using clientTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943457154) & _workflowLine.IndiceCliente & StringDecoder.GetString(-943457094), True)

            If clientTable.Rows.Count > 0 Then AppGlobals.Connection.CargarCamposVentana(Me, _cellFields, clientTable, StringDecoder.GetString(-943457073), True)
        End Using

    End Sub

    ''' <summary>
    ''' Returns True without saving when the current stage has no pending changes, and False when
    ''' ValidarActividad rejects the stage. Otherwise both tables are reread with an extra string
    ''' argument that is also passed to Guardar. Each table is flagged with 1 in one column, written
    ''' from the window fields and saved, and then editing ends and the pending flag is cleared.
    ''' </summary>
    Private Function SaveReviewData() As Boolean

        If Not _actionFlags(ReviewState) Then
            SetEditingEnabled(False)
            Return True
        End If

        If Not ValidarActividad(ReviewState) Then Return False

        ' Rows(0) needs a row in each table; a missing row in the second query throws after the
        ' first table has already been saved.
        Using lineTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943621192) & _workflowLine.IndiceCliente, StringDecoder.GetString(-943459638), True, True)
            With lineTable.Rows(0)
                .Item(StringDecoder.GetString(-943696601)) = 1
                AppGlobals.Connection.GuardarCamposVentana(Me, _cellFields, lineTable, StringDecoder.GetString(-943621153), True)
                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943459638), True)
            End With
        End Using


        Using clientTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943457154) & _workflowLine.IndiceCliente & StringDecoder.GetString(-943457094), StringDecoder.GetString(-943459638), True, True)
            With clientTable.Rows(0)
                .Item(StringDecoder.GetString(-943696601)) = 1
                AppGlobals.Connection.GuardarCamposVentana(Me, _cellFields, clientTable, StringDecoder.GetString(-943457073), True)
                ' One column is refilled from LicenseManager.DecodeCipherText applied to another
                ' column's text before the second save.
                .Item(StringDecoder.GetString(-943717840)) = LicenseManager.DecodeCipherText(CStr(.Item(StringDecoder.GetString(-943717029))))
                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943459638), True)
            End With
        End Using

        SetEditingEnabled(False)
        _actionFlags(ReviewState) = False

        ActivityChangedEvent?.Invoke(False)

        Return True

    End Function
    ''' <summary>
    ''' Closes the mail stage's data entry. Validation runs over every child before any SaveRecord
    ''' call, so a validation error returns False with no record saved. After saving, the step
    ''' completion check runs unless the object is only being observed.
    ''' </summary>
    Private Function TryCloseReview() As Boolean

        If Not _actionFlags(ReviewState) Then
            SetEditingEnabled(False)
            Return True
        End If

        Dim entry As DataEntryControl

        For Each entry In GetToolPanel().Controls
            With entry
                If .ValidateFields(False) IsNot Nothing Then
                    Return False
                End If
            End With
        Next

        For Each entry In GetToolPanel().Controls
            With entry
                .SaveRecord()
            End With
        Next


        If _objectType <> dcTipoObjeto.ObservarActividad Then
            FinalizeStepIfComplete(True)
        End If


        Return True
    End Function


    ''' <summary>
    ''' Marks the mail step Terminado and resets the revision only when every child returns Nothing
    ''' from ValidateFields(True), the object is not being observed and validate is True; any other
    ''' child result sets allDone to 0. Example: with three children and the second returning an
    ''' error, allDone ends at 0. With no children, allDone stays 1 and the step completes.
    ''' </summary>
    Private Sub FinalizeStepIfComplete(ByVal validate As Boolean)

        Dim allDone As Byte
        'Si no encontro validar un paso siguente de cambio de estado
        allDone = 1
        Dim entry As DataEntryControl
        For Each entry In GetToolPanel().Controls
            With entry
                If .ValidateFields(True) Is Nothing And Not Me._objectType = dcTipoObjeto.ObservarActividad And validate Then
                    Continue For
                End If
            End With
            allDone = 0
        Next

        If allDone = 1 Then
            CambiarEstadoPaso(acRevisionActividad.Correo, flEstadoPaso.Terminado)
            ResetRevision(True)
            ActivityChangedEvent?.Invoke(False)

        End If

    End Sub


    ''' <summary>
    ''' Mirrors a child control's edit state: the stage enters or leaves editing, its pending flag
    ''' follows, and the host receives the same value. The control argument is not read.
    ''' </summary>
    Private Sub ApplyChildEditState(ByVal control As DataEntryControl, ByVal editing As Boolean)

        SetEditingEnabled(editing)
        _actionFlags(ReviewState) = editing

        ActivityChangedEvent?.Invoke(editing)

    End Sub

    ''' <summary>
    ''' Selects the history entry whose name matches the given control's name.
    ''' </summary>
    Private Sub NotifyDiagramControl(ByVal control As DataEntryControl)
        GetHistoryList().SelectByName(control.Name, False)
    End Sub

End Class
