' Implements the main form's page switching, agenda loading and teardown. OpenPage takes a
' four-character menu prefix and an option number, picks a panel through GetOrCreatePanel together
' with a numeric object type, and initialises that panel according to its concrete control type.
' It then shows the panel and hides the other user controls in PreviewPanel. LoadAgenda fills
' BannerPanel with one ReportListControl per query row, registers ShowFolderAt as each list's
' status listener, rebuilds AppGlobals.SelectedIds by row id and selects a folder. BorrarTodo
' reverses this: it stops timers, releases and disposes the preview panels and secondary windows,
' and removes the listeners that LoadAgenda and the selector panels registered, with most of that
' work running only while _alternateLayout is True.
Imports DrataLor.Estructuras

Partial Public Class PrincipalPRIROLIX
    Inherits System.Windows.Forms.Form

#Region "VARIABLES GENERALES DE CLAVE"

#End Region

#Region "PRIVADAS"
    ''' <summary>
    ''' Dispatch has two levels: the first four characters of Menu choose a group, and Valor chooses
    ''' the panel inside that group. bmModulo carries the object type passed to the panel's
    ''' initialiser and stays 0 wherever a case assigns nothing, as in the first option of the last
    ''' group. Menu must be at least four characters long, or Substring throws. An unmatched prefix
    ''' or option leaves xyObjeto Nothing, which clears _currentControl and hides every preview user
    ''' control.
    ''' </summary>
    Private Sub OpenPage(ByVal Menu As String, ByVal Valor As Long, ByVal idUsuario As Long)
        Dim xyObjeto As Object

        Dim bmModulo As Long = 0

        xyObjeto = Nothing
        ' _selectedId is recorded before dispatch, so it is updated even when no panel ends up
        ' chosen.
        Me._selectedId = idUsuario

        Select Case Menu.Substring(0, 4)
            Case StringDecoder.GetString(-943710320)
                Select Case Valor
                    Case 1
                        ' Options that pick a panel in these first two groups hide CapturaImagenes
                        ' first. The other groups leave its visibility unchanged.
                        CapturaImagenes.Hide()
                        ' This option passes 0 instead of idUsuario to GetOrCreatePanel, and
                        ' bmModulo stays 0.
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943710291), 0)
                End Select
            Case StringDecoder.GetString(-943710285)
                ' Only this group resets the caption font, and it does so for every Valor,
                ' including values that reach Case Else.
                CaptionLabel.Font = AppGlobals.Variables.FuenteFichasNormal
                Select Case Valor
                    Case 1
                        CapturaImagenes.Hide()
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943710260), idUsuario)
                        bmModulo = 2
                    Case 5
                        CapturaImagenes.Hide()
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943710253), idUsuario)
                        bmModulo = 3
                    Case 12
                        CapturaImagenes.Hide()
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943710213), idUsuario)
                        bmModulo = 0
                    Case 15
                        CapturaImagenes.Hide()
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943710717), idUsuario)
                        bmModulo = 1
                    ' Any other option in this group shows CapturaImagenes instead of a panel.
                    ' xyObjeto stays Nothing, so the loop at the end hides every user control in
                    ' PreviewPanel.
                    Case Else
                        CapturaImagenes.Show()
                End Select
            Case StringDecoder.GetString(-943710680)
                Select Case Valor
                    Case 1
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943710683), idUsuario)
                        bmModulo = 601
                    Case 2
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943710655), idUsuario)
                        bmModulo = 602
                End Select
            Case StringDecoder.GetString(-943710616)
                Select Case Valor
                    Case 1
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943710619), idUsuario)
                        bmModulo = 211
                    Case 2
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943710580), idUsuario)
                        bmModulo = 201
                    Case 3
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943710569), idUsuario)
                        bmModulo = 202
                    Case 4
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943710533), idUsuario)
                        bmModulo = 203
                    Case 5
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943710514), idUsuario)
                        bmModulo = 204
                    Case 6
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943710507), idUsuario)
                        bmModulo = 210
                    Case 7
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943710479), idUsuario)
                        bmModulo = 214
                    Case 8
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711996), idUsuario)
                        bmModulo = 205
                    Case 9
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711953), idUsuario)
                        bmModulo = 217
                End Select
            Case StringDecoder.GetString(-943711926)
                Select Case Valor
                    Case 1
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711929), idUsuario)
                        bmModulo = 208
                    Case 2
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711903), idUsuario)
                        bmModulo = 209
                    Case 3
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711861), idUsuario)
                        bmModulo = 2
                End Select
            Case StringDecoder.GetString(-943711852)
                Select Case Valor
                    Case 1
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711839), idUsuario)
                        bmModulo = 306
                    Case 2
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711795), idUsuario)
                        bmModulo = 307
                    Case 3
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711767), idUsuario)
                        bmModulo = 3
                End Select
            Case StringDecoder.GetString(-943711756)
                Select Case Valor
                    Case 1
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943712255), idUsuario)
                        bmModulo = 5
                    Case 2
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943712233), idUsuario)
                        bmModulo = 6
                    Case 3
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943712195), idUsuario)
                        bmModulo = 37
                    Case 4
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943712188), idUsuario)
                        bmModulo = 7
                    Case 5
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943712149), idUsuario)
                        bmModulo = 116
                End Select
            Case StringDecoder.GetString(-943712119)
                Select Case Valor
                    Case 1
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943712126), idUsuario)
                        bmModulo = 2
                    Case 2
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943712071), idUsuario)
                        bmModulo = 3
                    Case 3
                        ' No bmModulo is set for this option, so its panel is initialised with
                        ' type 0.
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943712036), idUsuario)
                End Select
            Case StringDecoder.GetString(-943712025)
                Select Case Valor
                    Case 1
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943712016), idUsuario)
                        bmModulo = 401
                    Case 2
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711481), idUsuario)
                        bmModulo = 402
                    Case 3
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711445), idUsuario)
                        bmModulo = 403
                End Select
            ' None of the options in this group or the next assigns bmModulo, so each of their
            ' panels receives 0.
            Case StringDecoder.GetString(-943711439)
                Select Case Valor
                    Case 1
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711414), idUsuario)
                    Case 2
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711402), idUsuario)
                    Case 3
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711370), idUsuario)
                    Case 4
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711332), idUsuario)
                End Select
            Case StringDecoder.GetString(-943711303)
                Select Case Valor
                    Case 1
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711310), idUsuario)
                    Case 2
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711267), idUsuario)
                End Select
            Case StringDecoder.GetString(-943711262)
                Select Case Valor
                    Case 1
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711233), idUsuario)
                    Case 2
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711715), idUsuario)
                        bmModulo = 301
                    Case 3
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711708), idUsuario)
                        bmModulo = 303
                    Case 4
                        xyObjeto = GetOrCreatePanel(StringDecoder.GetString(-943711672), idUsuario)
                        bmModulo = 304
                End Select
        End Select

        ' The concrete type of the returned panel, not the menu entry, decides which initialiser
        ' runs. The checks run in this order and the first match wins, so a type that derives from
        ' an earlier one would take the earlier branch.
        If xyObjeto IsNot Nothing Then
            If TypeOf xyObjeto Is InventoryMovementControl Then
                With DirectCast(xyObjeto, InventoryMovementControl)
                    ' Some types, such as this one, take only idUsuario and ignore bmModulo.
                    .OpenForCompany(idUsuario, Nothing)
                    .FocusGrid()
                End With
            ElseIf TypeOf xyObjeto Is ObjectGridControl Then
                With DirectCast(xyObjeto, ObjectGridControl)
                    ' bmModulo is converted to dcTipoObjeto here, and the second type argument is
                    ' Ninguno.
                    .Open(False, idUsuario, CType(bmModulo, dcTipoObjeto), dcTipoObjeto.Ninguno)
                    .FocusGrid()
                End With
            ElseIf TypeOf xyObjeto Is ObjectListControl3 Then
                With DirectCast(xyObjeto, ObjectListControl3)
                    .ShowForCompany(idUsuario, CType(bmModulo, dcTipoObjeto), dcTipoObjeto.Ninguno)
                    .FocusGridView()
                End With
            ElseIf TypeOf xyObjeto Is ColumnSetupControl Then
                With DirectCast(xyObjeto, ColumnSetupControl)
                    .SetObjectFilters(idUsuario, CType(bmModulo, dcTipoObjeto), 0, dcTipoObjeto.Ninguno, 0, dcTipoObjeto.Ninguno)
                End With
            ElseIf TypeOf xyObjeto Is RecordBrowserControl Then
                With DirectCast(xyObjeto, RecordBrowserControl)
                    .Iniciar(idUsuario, 0, 0, CType(bmModulo, dcTipoObjeto), dcTipoObjeto.Ninguno)
                    .DarFocoLista()
                End With
            ElseIf TypeOf xyObjeto Is ObjectListControl2 Then
                With DirectCast(xyObjeto, ObjectListControl2)
                    .LoadForObject(idUsuario, 0, dcTipoObjeto.Ninguno)
                    .FocusGrid()
                End With
            ElseIf TypeOf xyObjeto Is ConsumableForm Then
                With DirectCast(xyObjeto, ConsumableForm)
                    .LoadForContract(idUsuario)
                    .FocusGrid()
                End With
            ElseIf TypeOf xyObjeto Is DocumentListControl Then
                With DirectCast(xyObjeto, DocumentListControl)
                    .Iniciar(idUsuario, 0, dcTipoObjeto.Ninguno)
                    .DarFocoLista()
                End With
            ElseIf TypeOf xyObjeto Is WorkflowLinePanel Then
                With DirectCast(xyObjeto, WorkflowLinePanel)
                    .Load(False, idUsuario, dcTipoObjeto.Ninguno)
                    .FocusGrid()
                End With
            ElseIf TypeOf xyObjeto Is ReportFilterControl Then
                With DirectCast(xyObjeto, ReportFilterControl)
                    .Open(0, idUsuario, CType(bmModulo, dcTipoObjeto), 0, dcTipoObjeto.Ninguno, Nothing, False)
                    .FocusGrid()
                End With
            ElseIf TypeOf xyObjeto Is CategoryBrowserControl Then
                With DirectCast(xyObjeto, CategoryBrowserControl)
                    .LoadForContext(False, idUsuario)
                End With
            ElseIf TypeOf xyObjeto Is ConfigurationControl Then
                With DirectCast(xyObjeto, ConfigurationControl)
                    .LoadForm()
                    .LoadContent()
                End With
            ElseIf TypeOf xyObjeto Is DocumentPanel Then
                With DirectCast(xyObjeto, DocumentPanel)
                    ' CByte accepts only 0 to 255, so the bmModulo that reaches a DocumentPanel
                    ' must be in that range. A value such as 601 would raise OverflowException.
                    .Open(idUsuario, CByte(bmModulo))
                    .FocusGrid()
                End With
            ElseIf TypeOf xyObjeto Is SignatureListControl Then
                With DirectCast(xyObjeto, SignatureListControl)
                    ' Here the same number is read as a crTipoFirma rather than a dcTipoObjeto.
                    .LoadFor(idUsuario, CType(bmModulo, crTipoFirma))
                    .FocusGrid()
                End With
            ElseIf TypeOf xyObjeto Is WorkflowListControl Then
                With DirectCast(xyObjeto, WorkflowListControl)
                    .LoadWorkflow(idUsuario, dcTipoObjeto.Ninguno)
                    .FocusGridView()
                End With
            ElseIf TypeOf xyObjeto Is ObjectBrowser Then
                With DirectCast(xyObjeto, ObjectBrowser)
                    ' The type is fixed at 217 for this panel, whatever bmModulo the menu option
                    ' set.
                    .LoadView(idUsuario, CType(217, dcTipoObjeto), 0, dcTipoObjeto.Ninguno)
                    .FocusGrid()
                End With
            ElseIf TypeOf xyObjeto Is RecordGridControl Then
                With DirectCast(xyObjeto, RecordGridControl)
                    .LoadForParent(idUsuario)
                    .FocusGrid()
                End With
                ' The grid is also stored in RecordGridPanel, which BorrarTodo sets back to
                ' Nothing.
                RecordGridPanel = DirectCast(xyObjeto, RecordGridControl)
            Else
                ' Any panel not matched above is assumed to be an ObjectListControl4. Here
                ' bmModulo is passed as the raw Long, without conversion.
                With DirectCast(xyObjeto, ObjectListControl4)
                    .inicializar(False, idUsuario, bmModulo, 0, dcTipoObjeto.Ninguno)
                    .EnfocarListado()
                End With
            End If

            ' Every handled type is shown through its Control base, and _currentControl then
            ' refers to the visible page.
            DirectCast(xyObjeto, Control).Show()
            _currentControl = xyObjeto
        Else
            _currentControl = Nothing
        End If

        ' Visibility is decided by Name: every UserControl in PreviewPanel whose Name differs from
        ' the chosen panel's is hidden. Two panels sharing a name would both stay visible, and
        ' controls that are not UserControls are left alone.
        For Each ctlObjeto As Control In PreviewPanel.Controls
            If TypeOf (ctlObjeto) Is System.Windows.Forms.UserControl Then
                If xyObjeto Is Nothing Then
                    ctlObjeto.Hide()
                Else
                    If DirectCast(xyObjeto, Control).Name <> ctlObjeto.Name Then
                        ctlObjeto.Hide()
                    End If

                End If

            End If

        Next
        ' Only the local reference is cleared before LimpiarMemoria runs; _currentControl still
        ' refers to the panel.
        xyObjeto = Nothing
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' RecordGridPanel, AnimationTimer and DeliveryTracker are handled on every call. The rest of
    ''' the teardown runs only while _alternateLayout is True, and the flag is set to False before
    ''' the panels are disposed, so a second call skips that part.
    ''' </summary>
    Public Sub BorrarTodo()
        RecordGridPanel = Nothing
        AnimationTimer.Stop()
        ' DeliveryTracker is disposed and set to Nothing, so a later call finds nothing to
        ' dispose.
        If DeliveryTracker IsNot Nothing Then
            DeliveryTracker.Dispose()
            DeliveryTracker = Nothing
        End If

        If _alternateLayout = True Then
            ClockTimer.Stop()
            PollTimer.Stop()
            RefreshTimer.Stop()
            GetCoverTimer.Stop()
            SyncTimer.Stop()
            _alternateLayout = False
            ' Each pass takes the last child and disposes it at the end. Disposing a WinForms
            ' control removes it from its parent's Controls, so Count drops by one per pass and
            ' the loop ends when PreviewPanel is empty. The type-specific release or clear call
            ' runs before Dispose, while the control is still usable.
            While PreviewPanel.Controls.Count > 0
                Dim ctl As Control = PreviewPanel.Controls(PreviewPanel.Controls.Count - 1)
                If TypeOf ctl Is ObjectListControl4 Then
                    DirectCast(PreviewPanel.Controls(PreviewPanel.Controls.Count - 1), ObjectListControl4).LimpiarListado()
                End If
                If TypeOf ctl Is ObjectListControl3 Then
                    DirectCast(PreviewPanel.Controls(PreviewPanel.Controls.Count - 1), ObjectListControl3).Release()
                End If
                If TypeOf ctl Is ColumnSetupControl Then
                    DirectCast(PreviewPanel.Controls(PreviewPanel.Controls.Count - 1), ColumnSetupControl).ClearGrid()
                End If
                If TypeOf ctl Is DocumentPanel Then
                    DirectCast(PreviewPanel.Controls(PreviewPanel.Controls.Count - 1), DocumentPanel).Release()
                End If
                PreviewPanel.Controls(PreviewPanel.Controls.Count - 1).Dispose()
            End While

            Tracker.DisposeWorkItems()
            ' Secondary windows are hidden and cleared through their own BorrarTodo before
            ' Dispose.
            If AgendaForm IsNot Nothing Then
                AgendaForm.Hide()
                AgendaForm.BorrarTodo()
                AgendaForm.Dispose()

            End If

            CloseMailForm()
            If DataDeletionWindow IsNot Nothing Then
                DataDeletionWindow.Hide()
                DataDeletionWindow.BorrarTodo()
                DataDeletionWindow.Dispose()

            End If

            ' For Each casts each child of PnBandeja to ObjectSelectorPanel, so that panel must
            ' hold only that type. Items and the RunObjectAction listener are removed from each
            ' panel before DescargarObjetos runs on PnBandeja.
            For Each ctlRegistro As ObjectSelectorPanel In PnBandeja.Controls
                ctlRegistro.ClearItems()
                ctlRegistro.RemoveItemSelectedListener(AddressOf RunObjectAction)
            Next
            AppGlobals.Functions.DescargarObjetos(PnBandeja)
            CloseMailSync()
            ' BannerPanel layout is suspended while the ShowFolderAt listener is removed from each
            ' ReportListControl that LoadAgenda added.
            BannerPanel.SuspendLayout()
            For Each ctlUsuario As Control In BannerPanel.Controls
                If TypeOf ctlUsuario Is ReportListControl Then
                    DirectCast(ctlUsuario, ReportListControl).RemoveStatusListener(AddressOf ShowFolderAt)
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Hides, clears and disposes the mail form when one exists; if _mailForm is Nothing, nothing
    ''' happens.
    ''' </summary>
    Private Sub CloseMailForm()
        If _mailForm IsNot Nothing Then
            _mailForm.Hide()
            _mailForm.BorrarTodo()
            _mailForm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' MailSync is disposed and set to Nothing only when its _finished flag is False; a finished
    ''' instance is left in place.
    ''' </summary>
    Private Sub CloseMailSync()
        If MailSync IsNot Nothing Then
            If MailSync._finished = False Then
                MailSync.Dispose()

                MailSync = Nothing

            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds BannerPanel's per-row report lists from a single query, with layout suspended until
    ''' all of them are added. _currentPath starts from a fixed value and grows by a separator plus
    ''' the row id for each list that reports warnings. lnIdProceso keeps the id of the first row
    ''' that had reports and is handed to ReadKeyValue at the end.
    ''' </summary>
    Private Sub LoadAgenda()
        VerificarCuentaCorreo()
        Dim lnIdProceso As Long = 0
        Me.BannerPanel.SuspendLayout()
        _currentPath = StringDecoder.GetString(-943711661)

        ' ReDim to -1 leaves SelectedIds as an empty array with Length 0, so the loop rebuilds it
        ' from scratch.
        ReDim AppGlobals.SelectedIds(-1)
        ' CByte(4) is concatenated into the query text as 4. Using disposes the table after
        ' SelectFolder has run.
        Using dtUsuarios As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943711637) & CByte(4) & StringDecoder.GetString(-943717095), True)
            For Each rwCapturas As DataRow In dtUsuarios.Rows
                ' A ReportListControl is created for every row. When a row has no reports, the
                ' control is disposed at once and nothing is added to BannerPanel.
                Dim objPanelUsuario As New ReportListControl()
                With objPanelUsuario
                    .LoadItems(CLng(rwCapturas(StringDecoder.GetString(-943717056))), LicenseManager.DecodeCipherText(CStr(rwCapturas(StringDecoder.GetString(-943717029)))), LicenseManager.DecodeCipherText(CStr(rwCapturas(StringDecoder.GetString(-943717035)))))
                    If .HasReports Then
                        ' Height is pinned to the content height through MinimumSize, and Dock Top
                        ' stacks the lists in BannerPanel.
                        .MinimumSize = New Size(0, .ItemsHeight)
                        .Size = .MinimumSize
                        .Dock = DockStyle.Top
                        ' The name combines a fixed prefix with the row id.
                        .Name = StringDecoder.GetString(-943717009) & CLng(rwCapturas(StringDecoder.GetString(-943717056)))
                        ' Each list is added hidden, with ShowFolderAt as its status listener;
                        ' BorrarTodo removes the same handler.
                        .Hide()
                        objPanelUsuario.AddStatusListener(AddressOf ShowFolderAt)
                        BannerPanel.Controls.Add(objPanelUsuario)

                        AddWorkspace(CLng(rwCapturas(StringDecoder.GetString(-943717056))))
                        If objPanelUsuario.HasWarnings Then

                            _currentPath = _currentPath & StringDecoder.GetString(-943717017) & CStr(rwCapturas(StringDecoder.GetString(-943717056)))
                        End If

                        ' Only the first row with reports sets lnIdProceso. If no row has reports,
                        ' it stays 0.
                        If lnIdProceso = 0 Then
                            lnIdProceso = CLng(rwCapturas(StringDecoder.GetString(-943717056)))
                        End If
                    Else
                        .Dispose()
                    End If

                    ' SelectedIds is indexed by row id and grows whether or not the row had
                    ' reports. For example, with Length 0 and id 3, ReDim Preserve to 3 gives
                    ' Length 4 (indices 0 to 3) and keeps earlier values. An id below the current
                    ' Length reuses its existing slot.
                    If AppGlobals.SelectedIds.Length <= CInt(rwCapturas(StringDecoder.GetString(-943717056))) Then
                        ReDim Preserve AppGlobals.SelectedIds(CInt(rwCapturas(StringDecoder.GetString(-943717056))))
                    End If

                    ' A null in this column leaves the slot at the Long default of 0, as it does
                    ' for slots created only by growth.
                    If rwCapturas.IsNull(StringDecoder.GetString(-943716993)) = False Then
                        AppGlobals.SelectedIds(CInt(rwCapturas(StringDecoder.GetString(-943717056)))) = CLng(rwCapturas(StringDecoder.GetString(-943716993)))

                    End If

                End With
            Next

            ' The replacement runs only when at least one warning id was appended; otherwise
            ' _currentPath keeps its starting value.
            If _currentPath <> StringDecoder.GetString(-943711661) Then
                _currentPath = _currentPath.Replace(StringDecoder.GetString(-943716963), String.Empty)
            End If
            ' ReadKeyValue receives lnIdProceso as its second argument, and its result, converted
            ' to Long, selects the folder.
            SelectFolder(CLng(AppGlobals.ReadKeyValue(StringDecoder.GetString(-943716972), lnIdProceso)))
        End Using
        Me.BannerPanel.ResumeLayout()
    End Sub
#End Region

End Class
