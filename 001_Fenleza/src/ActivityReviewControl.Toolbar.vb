' Builds and drives the toolbars of an activity review control, and loads the linked document and
' list panels that the review needs. LoadDocumentLinks reads workflow data through
' AppGlobals.Connection, sets _linkedDocumentId and _documentLinked, and shows or hides panels by
' _objectType. BuildToolStripItems fills the main, footer, documentation and action toolbars, and
' routes every button to OnToolItemClick, which dispatches on the item's Name. UnbindAndDispose
' undoes the event wiring and releases the field collections and _workflowLine. ApplyFocus moves
' focus by ReviewState, but only after _isConfigured is set.
Imports DrataLor

Partial Public NotInheritable Class ActivityReviewControl
    Inherits System.Windows.Forms.UserControl

#Region " Variables Miembro "


#End Region

#Region " Métodos Privados "

    ''' <summary>
    ''' Prepara la captura con determinado componente para el tipo de documento que se está capturando.
    ''' </summary>
    Private Sub LoadDocumentLinks()
        ' The documentation control must be started with the company of the current workflow line
        ' before any toolbar items are added to its BarraBotones in BuildToolStripItems.
        GetDocumentationControl().Iniciar(My.Application.Info, _workflowLine.Empresa, Estructuras.dcTipoObjeto.DocsRelacionados)

        Dim drDatos As DataRow

        ' The revision level is loaded first, before the linked-document lookup below runs.
        LoadRevisionLevel()

        ' The model document type decides where the linked document id comes from: the model
        ' document itself, a previous workflow line of the receive type, or nowhere.
        Select Case _workflowLine.TipoDocumentoModelo
            Case Estructuras.dcTipoObjeto.RecibirTramite, Estructuras.dcTipoObjeto.RecibirTramiteConDist, Estructuras.dcTipoObjeto.RecibirTramiteSinDist, _
                    Estructuras.dcTipoObjeto.RecibirTramiteVolver, Estructuras.dcTipoObjeto.ConcluirTramite, Estructuras.dcTipoObjeto.RetornarTramite

                ' The query text is the decoded fragment with the model document index appended.
                ' The code reads Rows(0) without checking, so the query must return at least one
                ' row.
                Using dtDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943459332) & _workflowLine.IndiceDocumentoModelo, True)
                    drDatos = dtDatos.Rows(0)

                    ' The id is read before the null check below, so it is set even when the
                    ' document turns out not to be linked.
                    _linkedDocumentId = CType(drDatos(StringDecoder.GetString(-943685348)), Long)

                    ' A non-null value in the second column leads to HasPendingRecords, which
                    ' receives _linkedDocumentIndex along with the id. A null value only clears
                    ' _documentLinked.
                    If Not drDatos.IsNull(StringDecoder.GetString(-943717850)) Then
                        HasPendingRecords(_linkedDocumentId, _linkedDocumentIndex)
                    Else
                        _documentLinked = False
                    End If

                    ' Dropping the row reference before the table is disposed leaves nothing that
                    ' points into the disposed table.
                    drDatos = Nothing
                End Using

            Case Estructuras.dcTipoObjeto.CapturarDocumentosZonas
                ' Capture steps take their link from an earlier workflow line. The search walks
                ' back from the previous process for a line of type RecibirTramite, and its model
                ' document index goes into the query.
                Dim lfAnterior As New clsLineaFlujoTrabajo(_workflowLine.IndiceProcesoDocumentoModeloAnterior, AppGlobals.Connection)

                If lfAnterior.BuscarTipoDocumentoModeloAnterior(Estructuras.dcTipoObjeto.RecibirTramite, True) Then
                    Using dtDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943459751) & lfAnterior.IndiceDocumentoModelo, True)
                        drDatos = dtDatos.Rows(0)

                        _linkedDocumentId = CType(drDatos(StringDecoder.GetString(-943685348)), Long)

                        HasPendingRecords(_linkedDocumentId, _linkedDocumentIndex)

                        drDatos = Nothing
                    End Using
                End If

            ' This case follows the same steps as the zone capture case above. If no earlier
            ' receive line is found, _linkedDocumentId and _documentLinked keep whatever values
            ' they already had.
            Case Estructuras.dcTipoObjeto.CapturarDocumentosRegistrales
                Dim lfAnterior As New clsLineaFlujoTrabajo(_workflowLine.IndiceProcesoDocumentoModeloAnterior, AppGlobals.Connection)

                If lfAnterior.BuscarTipoDocumentoModeloAnterior(Estructuras.dcTipoObjeto.RecibirTramite, True) Then
                    Using dtDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943459751) & lfAnterior.IndiceDocumentoModelo, True)
                        drDatos = dtDatos.Rows(0)

                        _linkedDocumentId = CType(drDatos(StringDecoder.GetString(-943685348)), Long)

                        HasPendingRecords(_linkedDocumentId, _linkedDocumentIndex)

                        drDatos = Nothing
                    End Using
                End If

            ' Any other document type has no linked document, so both the id and the linked flag
            ' are reset.
            Case Else
                _linkedDocumentId = 0
                _documentLinked = False
        End Select

        ' The history list is loaded only after the link fields are settled, using the same
        ' company and _helpMessage that the task list uses below.
        GetHistoryList().LoadUnnamedGroup(_workflowLine.Empresa, _helpMessage)

        InicializarCamposControladoresVisuales()
        ' The flow state is calculated after the visual fields are set up, so it works on
        ' initialised controls.
        CalcularEstadoFlujo()

        ' Layout depends on the object type. Form capture hides the list panel and removes the
        ' details padding, index capture only hides the list panel, and the viewing,
        ' related-documents and print types show the task list.
        Select Case _objectType
            Case Estructuras.dcTipoObjeto.CapturaFormulario
                GetListPanel().Visible = False
                GetDetailsPanel().Padding = New Padding(0)

            Case Estructuras.dcTipoObjeto.CapturaIndice
                GetListPanel().Visible = False

            Case Estructuras.dcTipoObjeto.VisualizarDocumento, Estructuras.dcTipoObjeto.DocsRelacionados, _
                    Estructuras.dcTipoObjeto.ImprimirDocumento

                With GetTaskList()
                    .LoadUnnamedGroup(_workflowLine.Empresa, _helpMessage)
                    .Visible = True
                End With
        End Select

    End Sub

    ''' <summary>
    ''' Crea los botones de comando que van a hacer posible que el usuario gestione su captura y establece sus propiedades.
    ''' </summary>
    Private Sub BuildToolStripItems()
        Dim tsBarraBotones As ToolStrip

        ' Items are added only when the toolbar is empty. A repeated call therefore adds no
        ' duplicate buttons.
        With GetMainToolbar().Items
            If .Count = 0 Then
                ' Every addition reads the toolbar through its getter and passes it back through
                ' the setter, and the same pattern repeats for each item.
                tsBarraBotones = GetMainToolbar()
                AppGlobals.AddToolStripSeparator(tsBarraBotones, StringDecoder.GetString(-943682002), String.Empty)
                SetMainToolbar(tsBarraBotones)

                tsBarraBotones = GetMainToolbar()
                AppGlobals.AddToolStripButton(Me.Nombre, tsBarraBotones, StringDecoder.GetString(-943459675), 1, StringDecoder.GetString(-943684645), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                SetMainToolbar(tsBarraBotones)

                tsBarraBotones = GetMainToolbar()
                AppGlobals.AddToolStripButton(String.Empty, tsBarraBotones, StringDecoder.GetString(-943459638), 6, StringDecoder.GetString(-943681577), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                SetMainToolbar(tsBarraBotones)

                tsBarraBotones = GetMainToolbar()
                AppGlobals.AddToolStripSeparator(tsBarraBotones, StringDecoder.GetString(-943459631), String.Empty)
                SetMainToolbar(tsBarraBotones)

                tsBarraBotones = GetMainToolbar()
                AppGlobals.AddToolStripButton(String.Empty, tsBarraBotones, StringDecoder.GetString(-943459591), 7, StringDecoder.GetString(-943685496), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                SetMainToolbar(tsBarraBotones)

                ' The print type gets no buttons that call DeclinarPaso or DeclinarFlujo. This
                ' applies to the main, footer, documentation and action toolbars alike.
                If _objectType <> Estructuras.dcTipoObjeto.ImprimirDocumento Then
                    tsBarraBotones = GetMainToolbar()
                    AppGlobals.AddToolStripButton(Me.Nombre, tsBarraBotones, StringDecoder.GetString(-943457009), 2, StringDecoder.GetString(-943457009), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                    SetMainToolbar(tsBarraBotones)

                    tsBarraBotones = GetMainToolbar()
                    AppGlobals.AddToolStripButton(Me.Nombre, tsBarraBotones, StringDecoder.GetString(-943456993), 3, StringDecoder.GetString(-943456993), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                    SetMainToolbar(tsBarraBotones)
                End If

                ' For the viewing, related-documents and print types, editing is switched off once
                ' the main toolbar has been built.
                Select Case _objectType
                    Case Estructuras.dcTipoObjeto.VisualizarDocumento, Estructuras.dcTipoObjeto.DocsRelacionados, Estructuras.dcTipoObjeto.ImprimirDocumento
                        SetEditingEnabled(False)
                End Select
            End If
        End With

        ' The footer toolbar uses its own item names for edit, close and cancel, and
        ' OnToolItemClick matches those names separately. Its decline buttons share their names
        ' with the main toolbar.
        With GetFooterToolbar().Items
            If .Count = 0 Then
                tsBarraBotones = GetFooterToolbar()
                AppGlobals.AddToolStripSeparator(tsBarraBotones, StringDecoder.GetString(-943682002), String.Empty)
                SetFooterToolbar(tsBarraBotones)

                tsBarraBotones = GetFooterToolbar()
                AppGlobals.AddToolStripButton(Me.Nombre, tsBarraBotones, StringDecoder.GetString(-943456980), 1, StringDecoder.GetString(-943684645), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                SetFooterToolbar(tsBarraBotones)

                tsBarraBotones = GetFooterToolbar()
                AppGlobals.AddToolStripButton(String.Empty, tsBarraBotones, StringDecoder.GetString(-943456970), 6, StringDecoder.GetString(-943681577), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                SetFooterToolbar(tsBarraBotones)

                tsBarraBotones = GetFooterToolbar()
                AppGlobals.AddToolStripSeparator(tsBarraBotones, StringDecoder.GetString(-943456930), String.Empty)
                SetFooterToolbar(tsBarraBotones)

                tsBarraBotones = GetFooterToolbar()
                AppGlobals.AddToolStripButton(String.Empty, tsBarraBotones, StringDecoder.GetString(-943456901), 7, StringDecoder.GetString(-943685496), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                SetFooterToolbar(tsBarraBotones)

                tsBarraBotones = GetFooterToolbar()
                ' This footer button shares its tooltip text with the decline-step button, but its
                ' own name makes OnToolItemClick set the review flag and then close.
                AppGlobals.AddToolStripButton(Me.Nombre, tsBarraBotones, StringDecoder.GetString(-943716835), 5, StringDecoder.GetString(-943457009), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                SetFooterToolbar(tsBarraBotones)

                If _objectType <> Estructuras.dcTipoObjeto.ImprimirDocumento Then
                    tsBarraBotones = GetFooterToolbar()
                    AppGlobals.AddToolStripButton(Me.Nombre, tsBarraBotones, StringDecoder.GetString(-943457009), 2, StringDecoder.GetString(-943457009), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                    SetFooterToolbar(tsBarraBotones)

                    tsBarraBotones = GetFooterToolbar()
                    AppGlobals.AddToolStripButton(Me.Nombre, tsBarraBotones, StringDecoder.GetString(-943456993), 4, StringDecoder.GetString(-943456993), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                    SetFooterToolbar(tsBarraBotones)
                End If

                ' On the footer pass, only index capture turns editing off.
                Select Case _objectType
                    Case Estructuras.dcTipoObjeto.CapturaIndice
                        SetEditingEnabled(False)
                End Select
            End If
        End With

        ' The documentation control is guarded by a key lookup instead of an empty-count check,
        ' because its toolbar may already hold its own items. The decline-step key marks whether
        ' this control has added its buttons there yet.
        If Not GetDocumentationControl().BarraBotones.Items.ContainsKey(StringDecoder.GetString(-943457009)) Then
            If _objectType <> Estructuras.dcTipoObjeto.ImprimirDocumento Then
                AppGlobals.AddToolStripButton(Me.Nombre, GetDocumentationControl().BarraBotones, StringDecoder.GetString(-943457009), 1, StringDecoder.GetString(-943457009), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                AppGlobals.AddToolStripButton(Me.Nombre, GetDocumentationControl().BarraBotones, StringDecoder.GetString(-943456993), 2, StringDecoder.GetString(-943456993), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
            End If

            ' For viewing and printing, the documentation control's save option is hidden even
            ' when no decline buttons were added.
            Select Case _objectType
                Case Estructuras.dcTipoObjeto.VisualizarDocumento, Estructuras.dcTipoObjeto.ImprimirDocumento
                    GetDocumentationControl().MostrarGuardar(False)
            End Select
        End If

        ' The action toolbar gets its decline buttons and, depending on a database count, a
        ' history button. The print type gets only the separator.
        With GetActionToolbar().Items
            If .Count = 0 Then
                tsBarraBotones = GetActionToolbar()
                AppGlobals.AddToolStripSeparator(tsBarraBotones, StringDecoder.GetString(-943682002), String.Empty)
                SetActionToolbar(tsBarraBotones)

                If _objectType <> Estructuras.dcTipoObjeto.ImprimirDocumento Then
                    tsBarraBotones = GetActionToolbar()
                    AppGlobals.AddToolStripButton(Me.Nombre, tsBarraBotones, StringDecoder.GetString(-943457009), 1, StringDecoder.GetString(-943457009), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                    SetActionToolbar(tsBarraBotones)

                    tsBarraBotones = GetActionToolbar()
                    AppGlobals.AddToolStripButton(Me.Nombre, tsBarraBotones, StringDecoder.GetString(-943456993), 3, StringDecoder.GetString(-943456993), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                    SetActionToolbar(tsBarraBotones)

                    ' The query joins the workflow line's process index, the literal 9 and three
                    ' decoded fragments. Its first row must exist, because it is read without a
                    ' check.
                    Using dtDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943584682) & _workflowLine.IndiceProcesoLineaFlujoTrabajo & StringDecoder.GetString(-943669785) & 9 & StringDecoder.GetString(-943708855), True)
                        ' The history button is added only when the returned column is greater
                        ' than zero. It is the only button added with an empty tooltip.
                        If CType(dtDatos.Rows(0)(StringDecoder.GetString(-943711212)), Long) > 0 Then
                            tsBarraBotones = GetActionToolbar()
                            AppGlobals.AddToolStripButton(Me.Nombre, tsBarraBotones, StringDecoder.GetString(-943456894), 2, String.Empty, String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                            SetActionToolbar(tsBarraBotones)
                        End If
                    End Using
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' El usuario ha ejecutado alguna operación de las contenidas en la barra de botones.
    ''' </summary>
    ''' <param name="sender">Objeto que invocó al evento.</param>
    ''' <param name="e">Parámetros del evento.</param>
    Private Sub OnToolItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender must be a ToolStripItem. Every button built above uses this handler, and the
        ' item's Name selects the action.
        Dim sName As String = CType(sender, ToolStripItem).Name

        ' The edit buttons of the main and footer toolbars carry different names, and both start
        ' editing.
        If sName = StringDecoder.GetString(-943459675) OrElse sName = StringDecoder.GetString(-943456980) Then
            BeginEditing()

        ElseIf sName = StringDecoder.GetString(-943459638) Then
            ' Only the main toolbar's save name reaches this branch. The footer's button with the
            ' same image index has another name and goes to TryCloseReview.
            SaveReviewData()

        ElseIf sName = StringDecoder.GetString(-943459591) OrElse sName = StringDecoder.GetString(-943456901) Then
            CancelReview()

        ElseIf sName = StringDecoder.GetString(-943457009) Then
            ' The decline-step name is used on the main, footer, documentation and action
            ' toolbars, so one branch covers all four.
            DeclinarPaso()

        ElseIf sName = StringDecoder.GetString(-943456993) Then
            DeclinarFlujo()

        ElseIf sName = StringDecoder.GetString(-943456894) Then
            ' This branch can only be reached when BuildToolStripItems added the history button,
            ' which needs a positive count from its query.
            ShowHistory()

        ElseIf sName = StringDecoder.GetString(-943456970) Then
            ' This footer button closes the review without setting any flag first.
            TryCloseReview()

        ElseIf sName = StringDecoder.GetString(-943716835) Then
            ' The flag for the current ReviewState is set before closing, so TryCloseReview can
            ' see it. The other close button leaves it unchanged.
            _actionFlags(ReviewState) = True

            TryCloseReview()
        End If
    End Sub

#End Region

#Region " Propiedades "

    ''' <summary>
    ''' Obtiene el identificador del componente.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            ' The toolbar builders pass this fixed name as the first argument for most buttons.
            ' The save, cancel and second separator-adjacent buttons receive String.Empty instead.
            Return StringDecoder.GetString(-943460002)
        End Get
    End Property

#End Region

#Region " Métodos Públicos "

    ''' <summary>
    ''' Desenlaza los eventos y libera los campos y opciones del componente.
    ''' </summary>
    Public Sub UnbindAndDispose()
        ' Window events are detached first, so the cleanup steps below do not fire the enter,
        ' validation or formatting handlers.
        AppGlobals.Functions.DesenlazarEventosVentana(Me, AddressOf SelectTextOnEnter, AddressOf ValidateField, AddressOf FormatTextField, Nothing)

        Me.SuspendLayout()

        ' The state is reset before ShowActiveReviewPanel, so the panel shown matches having no
        ' active review.
        ReviewState = Estructuras.acRevisionActividad.Ninguna

        ShowActiveReviewPanel()

        ' Both collections are emptied from the end, taking the item at position Count each time.
        ' With three items, items 3, 2 and 1 are disposed and removed in turn.
        If _cellFields IsNot Nothing Then
            While _cellFields.Count > 0
                ' Each field is disposed before it is removed, so nothing the collection held is
                ' left undisposed.
                CType(_cellFields.Item(_cellFields.Count), Estructuras.celCampo).Dispose()
                _cellFields.Remove(_cellFields.Count)
            End While
            _cellFields.Clear()
            _cellFields = Nothing
        End If

        If _activityItems IsNot Nothing Then
            While _activityItems.Count > 0
                CType(_activityItems.Item(_activityItems.Count), ActivityOption).Dispose()
                _activityItems.Remove(_activityItems.Count)
            End While
            _activityItems.Clear()
            _activityItems = Nothing
        End If

        ' Every child of the tool panel is cast to DataEntryControl, so the panel must contain
        ' only that type. Its own events and both of its handlers into this control are detached.
        For Each ctCampo As DataEntryControl In GetToolPanel().Controls
            ctCampo.UnbindEvents()
            ctCampo.RemoveStateChangedHandler(AddressOf ApplyChildEditState)
            ctCampo.RemoveValidationFailedHandler(AddressOf NotifyDiagramControl)
        Next

        Me.ResumeLayout()

        ' The workflow line is released last. LoadDocumentLinks and BuildToolStripItems read it,
        ' so it must be set again before they are called.
        _workflowLine = Nothing
    End Sub

#End Region

#Region " Métodos de Eventos "

    ''' <summary>
    ''' El componente recibió el foco sea por el usuario o por programación.
    ''' </summary>
    ''' <param name="sender">Objeto que invoca al evento.</param>
    ''' <param name="e">Parámetros del evento.</param>
    Private Sub ApplyFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        ' Focus is moved only after the control has been configured. Before that, entering the
        ' control does nothing.
        If _isConfigured Then
            Select Case ReviewState
                Case Estructuras.acRevisionActividad.DatoLibre
                    AppGlobals.Functions.DarFoco(GetSummaryPanel(), False)

                Case Estructuras.acRevisionActividad.Digitalizar
                    GetDocumentationControl().DarFoco()

                Case Estructuras.acRevisionActividad.Dictamen
                    AppGlobals.Functions.DarFoco(GetStepEditor(), False)

                ' The summary state takes no focus target. States not listed here also leave focus
                ' where it is.
                Case Estructuras.acRevisionActividad.Resumen

                Case Estructuras.acRevisionActividad.OtroTipo
                    AppGlobals.Functions.DarFoco(GetNoteTextBox(), False)
            End Select
        End If
    End Sub

#End Region

End Class
