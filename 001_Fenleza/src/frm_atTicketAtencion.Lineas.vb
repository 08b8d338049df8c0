' Manages a ticket form's detail lines and its UI that depends on the workflow step.
' ApplyWorkflowState reads the current step's flags from the database into IsFinalized,
' IsProcessed and CrearMenus, and sets the subtype; these values then decide which panels,
' toolstrip buttons and menu tabs are shown. Grid clicks, the Enter key and row navigation open
' child forms for the selected record. Each child form gets callbacks (OnRecordSaved,
' MoveRowSelection, CloseIfHidden, OnEditorClosed) that refresh or close this form when it
' finishes. Cancellation and document generation both use _workflowLine, the shared workflow step
' object.
Imports DrataLor.Estructuras
Imports DrataLor
Imports System.Threading
Imports objCaptura
Imports objFichas

Partial Public Class frm_atTicketAtencion
    Inherits frmDatos

#Region "Globals"
#End Region

#Region "Configuracion"

#Region "Gestionar"
    ''' <summary>
    ''' Sets handled to True and marks tab 1 as modified. It then collects the IDs of the capture
    ''' lines whose ID is positive and reloads the client selector for the current customer with
    ''' them. For example, lines with IDs 5, 0 and 9 give {5, 9}.
    ''' </summary>
    Private Sub CollectLineIds(ByVal sender As Captura, ByVal index As Integer, ByRef cancel As Boolean, ByRef handled As Boolean, ByRef data As Object) Handles captureControl.QuitarLinea
        handled = True
        ObtenerFichas().BotonModificando(1) = True
        Dim lineIds() As Long = New Long() {}
        For Each linea As Captura.capLinea In GetCaptureControl().Lineas
            If linea.ID > 0 Then
                ' Grows the array by one slot and keeps the existing entries, so the new ID goes
                ' at index Length - 1.
                ReDim Preserve lineIds(lineIds.Length)
                lineIds(lineIds.Length - 1) = linea.ID
            End If
        Next
        GetClientSelector().LoadItems(GetCustomerHeader().IndiceCliente, lineIds, Empresa)
    End Sub
    ''' <summary>
    ''' Does nothing when there is no workflow line or when the step has no process (SinProceso).
    ''' </summary>
    Private Sub ApplyWorkflowState()
        If _workflowLine Is Nothing Then Exit Sub
        If _workflowLine.SinProceso Then Exit Sub
        ' Joins the step row with pet on fldhab = petobj and reads Rows(0) directly, so it expects
        ' the step to exist.
        Using dummy As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM fld INNER JOIN pet ON fld.fldhab = pet.petobj WHERE " &
            "fld.fldidp = " & _workflowLine.IndicePasoFlujoTrabajo, True)
            With dummy.Rows(0)
                ' Each flag is stored as a byte, and only the value 1 counts as True.
                IsFinalized = CByte(.Item("fldped")) = 1
                IsProcessed = CByte(.Item("fldpem")) = 1
                CrearMenus = CByte(.Item("fldpmc")) = 1
                ' Runs only for new documents. If fldlin is 1, the document becomes a sales ticket
                ' and takes its series, provider and balance from the first prdvta row of a ticket
                ' document in the same workflow. Otherwise the series is cleared and the subtype
                ' becomes Ninguno.
                If Nuevo Then
                    If CByte(.Item("fldlin")) = 1 Then
                        ' Assigns through the property rather than _subType, so the setter's folio
                        ' and panel updates also run.
                        SubTipoObjeto = dcSubTipoObjeto.TicketVenta
                        Using prDoc As DataTable = AppGlobals.Connection.Consultar("SELECT prdvta.*,doc.regsub FROM prdvta INNER JOIN doc ON prdvta.prdtic = doc.regidn " &
                                                             "WHERE doc.regidp = " & _workflowLine.IndiceFlujoTrabajo & " AND prdvta.prdtip = " & CInt(dcTipoObjeto.Ticket), True)
                            With prDoc.Rows(0)
                                GetDocumentFolioControl().Serie = CStr(.Item("regsub"))
                                _providerId = CLng(.Item("prdsli"))
                                ' Converted with CLng, so any fractional part is rounded to a
                                ' whole number.
                                _balanceAmount = CLng(.Item("prdssl"))
                            End With
                        End Using
                    Else
                        GetDocumentFolioControl().Serie = String.Empty
                        SubTipoObjeto = dcSubTipoObjeto.Ninguno
                    End If
                End If
            End With
            ' These subtypes override the database flags: they are always treated as finalized,
            ' processed and menu-creating.
            Select Case _subType
                Case _
                    dcSubTipoObjeto.TicketApertura, dcSubTipoObjeto.TicketReprogramacion,
                    dcSubTipoObjeto.TicketAsignacionTecnico, dcSubTipoObjeto.TicketElaboracionCotizacion,
                    dcSubTipoObjeto.TicketTerminarCotizacion,
                    dcSubTipoObjeto.TicketSolucion
                    IsFinalized = True
                    IsProcessed = True
                    CrearMenus = True
            End Select
            ' When saving is possible but the step is neither finalized nor processed, the capture
            ' control is locked and BorrarLineas is called on it.
            If GuardarVisible Then
                If Not IsFinalized And Not IsProcessed Then
                    GetCaptureControl().Bloqueado(True) = True
                    GetCaptureControl().BorrarLineas(True)
                End If
            End If
            ' Panel four is hidden only when all three hold: the button's Tag is positive, the
            ' step is processed or finalized, and CrearMenus is set. For example, Tag 3 with
            ' IsProcessed True but CrearMenus False shows the panel.
            If (CLng(GetClickableButton().Tag) > 0 And (IsProcessed Or IsFinalized) And CrearMenus) Then
                GetPanelFourth().Hide()
            Else
                GetPanelFourth().Show()
            End If
            ' For an existing document with menus enabled, subtypes outside the four listed get
            ' three extra tabs at positions 5, 6 and 7, each with a matching menu entry. The
            ' Contains check on the first tab's name stops a repeat call from adding them twice.
            If Not Nuevo And CrearMenus Then
                Select Case _subType
                    Case _
                        dcSubTipoObjeto.TicketApertura, dcSubTipoObjeto.TicketAsignacionTecnico,
                        dcSubTipoObjeto.TicketElaboracionCotizacion, dcSubTipoObjeto.TicketTerminarCotizacion
                    Case Else
                        If Not ObtenerFichas().Botones.Contains(StringDecoder.GetString(-943643306)) Then
                            ' Before each addition the tab bar is read again, then changed and
                            ' written back with EstablecerFichas, so every step works on the
                            ' latest bar.
                            Dim barraFichas As Fichas = ObtenerFichas()
                            AppGlobals.AddToolStripButtonFor(Nombre, barraFichas, StringDecoder.GetString(-943643306), 5, StringDecoder.GetString(-943674868), String.Empty, 5, Nothing, Nothing, 1)
                            EstablecerFichas(barraFichas)
                            AgregarMenuConfig(StringDecoder.GetString(-943643306), 5)
                            barraFichas = ObtenerFichas()
                            AppGlobals.AddToolStripButtonFor(Nombre, barraFichas, StringDecoder.GetString(-943641534), 6, StringDecoder.GetString(-943674868), String.Empty, 6, Nothing, Nothing, 1)
                            EstablecerFichas(barraFichas)
                            AgregarMenuConfig(StringDecoder.GetString(-943641534), 6)
                            barraFichas = ObtenerFichas()
                            AppGlobals.AddToolStripButtonFor(Nombre, barraFichas, StringDecoder.GetString(-943641517), 7, StringDecoder.GetString(-943674868), String.Empty, 7, Nothing, Nothing, 1)
                            EstablecerFichas(barraFichas)
                            AgregarMenuConfig(StringDecoder.GetString(-943641517), 7)
                        End If
                End Select
            End If
            ' For a processed sales ticket, the action panel is shown and the address is displayed
            ' only for existing documents.
            If (_subType = dcSubTipoObjeto.TicketVenta And IsProcessed) Then
                GetActionPanel().Show()
                GetCustomerHeader().MostrarDireccion = Not Nuevo
            Else
                ' For a solution ticket, the action panel appears only when _hasNotes is set and
                ' the grid has no rows.
                If _subType = dcSubTipoObjeto.TicketSolucion And _hasNotes And GetItemsGrid().Rows.Count = 0 Then
                    GetActionPanel().Show()
                Else
                    GetActionPanel().Hide()
                End If
                If _subType = dcSubTipoObjeto.TicketSolucion Then
                    GetCustomerHeader().MostrarDireccion = True
                Else
                    GetCustomerHeader().MostrarDireccion = False
                End If
                ' The schedule and calendar indices are reset to 0. If a schedule index was set,
                ' the current object index is cleared first.
                If IndiceHorario > 0 Then
                    IndiceObjetoActual = 0
                End If
                IndiceHorario = 0
                IndiceCalendario = 0
            End If
        End Using
        ' When the print button exists, its caption comes from language message 12 if menus are
        ' created, or message 3 otherwise.
        If GetToolStripSecond().Items.ContainsKey("btn_clientes_imprimirCargo") Then
            If CrearMenus Then
                GetToolStripSecond().Items("btn_clientes_imprimirCargo").Text = _
                        AppGlobals.Languages.MensajePantallaReferencia(Nombre, "rec_tic_pdf", 12, String.Empty)
            Else
                GetToolStripSecond().Items("btn_clientes_imprimirCargo").Text = _
                        AppGlobals.Languages.MensajePantallaReferencia(Nombre, "rec_tic_pdf", 3, String.Empty)
            End If
        End If
        ' Runs last so that it sees every flag and panel state set above.
        UpdateLockState()
    End Sub
    ''' <summary>
    ''' Clicks on the header row (RowIndex -1) are ignored. The "fot" column opens the photo detail,
    ''' and any other column opens the record.
    ''' </summary>
    Private Sub OnGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles ItemsGrid.CellClick
        If e.RowIndex < 0 Then Return
        Select Case GetItemsGrid().Columns(e.ColumnIndex).Name
            Case "fot"
                OpenLineDetail(False)
            Case Else
                OpenSelectedRecord(False)
        End Select
    End Sub
    ''' <summary>
    ''' Takes the line ID from the Tag of the selected row's "img" cell, or from the capture
    ''' control's selected line when fromCapture is True. IDs below 1 do nothing, and the photo form
    ''' gets CloseIfHidden as its callback.
    ''' </summary>
    Private Sub OpenLineDetail(ByVal fromCapture As Boolean)
        Dim lineId As Long = 0
        If fromCapture = False Then
            If GetItemsGrid().SelectedRows.Count = 0 Then Exit Sub
            lineId = CLng(GetItemsGrid().SelectedRows(0).Cells("img").Tag)
        Else
            lineId = GetCaptureControl().LineaID(GetCaptureControl().LineaSeleccionada)
        End If
        If lineId < 1 Then Exit Sub
        AppGlobals.OpenFormByName("frm_imgFoto", Empresa, lineId, 0, 0, 0, 0, Nothing, Nothing, Nothing, AddressOf CloseIfHidden, Nothing, False, 0, 0, 0)
    End Sub
    ''' <summary>
    ''' SuppressKeyPress keeps the grid from also handling Enter itself, which would move the
    ''' selection to the next row.
    ''' </summary>
    Private Sub OnGridKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ItemsGrid.KeyDown
        Select Case e.KeyData
            Case Keys.Enter
                OpenSelectedRecord(False)
                e.SuppressKeyPress = True
        End Select
    End Sub
    ''' <summary>
    ''' The record ID comes from the selected row's Tag, and rows whose Tag is 0 are ignored. When
    ''' createNew is True, 0 is passed instead. The child form receives this ticket's Indice, the
    ''' customer and _workflowLine, with OnRecordSaved as its close callback and MoveRowSelection as
    ''' its navigation callback.
    ''' </summary>
    Private Sub OpenSelectedRecord(ByVal createNew As Boolean)
        Dim recordId As Long

        If createNew = False Then
            If GetItemsGrid().SelectedRows.Count = 0 Then Exit Sub
            recordId = CLng(GetItemsGrid().SelectedRows(0).Tag)
            If recordId = 0 Then Exit Sub
        Else
            recordId = 0
        End If
        AppGlobals.OpenFormByName("frm_atTicketProceso", Empresa, recordId, GetCustomerHeader().IndiceCliente, Indice, 0, 0, dcTipoObjeto.Ticket, _workflowLine, Nothing, AddressOf OnRecordSaved, AddressOf MoveRowSelection, False, 0, 0, 0)
    End Sub
    ''' <summary>
    ''' Closes this form when the photo form reports back, unless this form is already hidden or
    ''' disposed.
    ''' </summary>
    Private Sub CloseIfHidden(ByVal recordIndex As Long, ByVal cancelled As Boolean)
        If Not Visible Or IsDisposed Then Exit Sub
        Close()
    End Sub
    ''' <summary>
    ''' Direction 1 moves the selection up and 2 moves it down, skipping rows whose Tag is 0. For
    ''' example, from row 4 going down, where row 5 has Tag 0 and row 6 has Tag 12, it selects row 6
    ''' and opens 12. At the edge of the grid it exits with cancel still True.
    ''' </summary>
    Private Sub MoveRowSelection(ByVal direction As Byte, ByRef cancel As Boolean)
        cancel = True
        If GetItemsGrid().SelectedRows.Count = 0 Then Exit Sub
        Dim rowIndex As Integer
        Do
            rowIndex = GetItemsGrid().SelectedRows(0).Index
            Select Case direction
                Case 1
                    If rowIndex - 1 < 0 Then Exit Sub
                    rowIndex -= 1
                Case 2
                    If rowIndex + 1 > GetItemsGrid().RowCount - 1 Then Exit Sub
                    rowIndex += 1
            End Select
            GetItemsGrid().SelectedRows(0).Selected = False
            GetItemsGrid().Rows(rowIndex).Selected = True
        Loop While CLng(GetItemsGrid().Rows(rowIndex).Tag) = 0
        OpenSelectedRecord(False)
        cancel = False
    End Sub
    ''' <summary>
    ''' In view mode (save button hidden), the whole form is reloaded through ApplyViewState(1) and
    ''' Guardado. In edit mode, only the ticket rows are reloaded and the document state is read
    ''' again from doc.
    ''' </summary>
    Private Sub OnRecordSaved(ByVal recordIndex As Long, ByVal cancelled As Boolean)
        If Not Visible Or IsDisposed Then Exit Sub
        If Not GuardarVisible Then
            ObtenerFichas().BotonCargado(1) = False
            ApplyViewState(1)
            Guardado(Indice, False)
        Else
            LoadTicketRows()
            Using dt As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM doc WHERE " & _
                                                          "regidn = " & Indice, True)
                ' regstd is stored as a byte and cast to the document-state enum.
                _documentState = CType(CByte(dt.Rows(0).Item("regstd")), dcEstadoDocumento)
                GetDocumentFolioControl().EstadoDocumento(_documentState, Date.MinValue)
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Does nothing until a customer is selected. Otherwise it opens the survey form with the
    ''' customer index and 2.
    ''' </summary>
    Private Sub OpenCustomerRecord()
        If GetCustomerHeader().IndiceCliente = 0 Then Exit Sub
        AppGlobals.OpenFormByName("frm_crTicketEncuesta", Empresa, GetCustomerHeader().IndiceCliente, 2, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub
#End Region

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frm_atTicketAtencion"
        End Get
    End Property
    ''' <summary>
    ''' The base class decides Valor, and the customer buttons are shown only when saving is not
    ''' shown. The search and note boxes become read-only when a schedule index is set and saving is
    ''' visible.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        Valor = MyBase.MostrarGuardar(Valor)
        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "btn_clientes_clave", Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "btn_clientes_comunicadoVolumen", Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "btn_clientes_consultaVolumen", Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "btn_clientes_reactivar", Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "btn_clientes_crear", Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "btn_clientes_elaborar", Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "btn_clientes_imprimirCargo", Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "btn_clientes_bajaVolumen", Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "btn_clientes_altaVolumen", Not Valor, False)
        GetSearchTextBox().ReadOnly = IndiceHorario > 0 And GuardarVisible
        GetNoteTextBox().ReadOnly = IndiceHorario > 0 And GuardarVisible
        Return Valor
    End Function
    ''' <summary>
    ''' With closeAfter True, a separate instance keyed by the customer is opened with record 0 and
    ''' this form is closed. Otherwise the editor opens with _agendaIndex, this form as owner and
    ''' OnEditorClosed as its callback. Both paths pass 601 and the workflow line.
    ''' </summary>
    Private Sub OpenEditor(ByVal closeAfter As Boolean)
        If closeAfter Then
            AppGlobals.OpenFormInstance(GetCustomerHeader().IndiceCliente, StringDecoder.GetString(-943663401), Empresa, 0, GetCustomerHeader().IndiceCliente, Indice, 601, 0, dcTipoObjeto.Ticket,
                _workflowLine, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Me.Close()
        Else
            AppGlobals.OpenFormByName(StringDecoder.GetString(-943663401), Empresa, _agendaIndex, GetCustomerHeader().IndiceCliente, Indice, 601, 0, dcTipoObjeto.Ticket,
                _workflowLine, Me, AddressOf OnEditorClosed, Nothing, False, 0, 0, 0)
        End If
    End Sub
    ''' <summary>
    ''' Repeats OnRecordSaved's reload for view mode. In edit mode it leaves the form unchanged.
    ''' </summary>
    Private Sub OnEditorClosed(ByVal recordIndex As Long, ByVal cancelled As Boolean)
        If Not Visible Or IsDisposed Then Exit Sub
        If Not GuardarVisible Then
            ObtenerFichas().BotonCargado(1) = False
            ApplyViewState(1)
            Guardado(Indice, False)
        End If
    End Sub
    ''' <summary>
    ''' Marks tab 1 as modified, then posts a Tab keystroke so focus moves on from the code control.
    ''' </summary>
    Private Sub TriggerKeyboardInput(ByVal state As Object) Handles CodeClientControl.ModificadoSimple
        ObtenerFichas().BotonModificando(1) = True
        SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' The setter stores the value, updates the folio subtype, hides both panels, and then shows
    ''' them again as the subtype requires. Hiding first makes sure no earlier visibility carries
    ''' over.
    ''' </summary>
    Public Property SubTipoObjeto() As dcSubTipoObjeto
        Get
            Return _subType
        End Get
        Set(ByVal value As dcSubTipoObjeto)
            _subType = value
            GetDocumentFolioControl().SubTipoDocumento(value)
            GetMonitoredPanel().Hide()
            GetPanelFourth().Hide()
            Select Case _subType
                Case _
                    dcSubTipoObjeto.TicketApertura,
                    dcSubTipoObjeto.TicketAsignacionTecnico,
                    dcSubTipoObjeto.TicketElaboracionCotizacion,
                    dcSubTipoObjeto.TicketTerminarCotizacion
                    ' The credit button is shown only when PuedeTerminar and ShowDetailLines are
                    ' both true. It is left unchanged for a cancelled document. The charges button
                    ' is always hidden for these subtypes.
                    If _documentState <> dcEstadoDocumento.Cancelado Then AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "btn_clientes_credito", PuedeTerminar And ShowDetailLines, False)
                    AppGlobals.Functions.BotonVisible(GetToolStripFirst(), "btn_clientes_cargosAbonos", False, False)
                Case _
                    dcSubTipoObjeto.Ninguno,
                    dcSubTipoObjeto.TicketVenta,
                    dcSubTipoObjeto.TicketSolucion
                    GetMonitoredPanel().Show()
                    GetPanelFourth().Show()
                Case _
                    dcSubTipoObjeto.TicketProcesoReasignado,
                    dcSubTipoObjeto.TicketProceso
                    ' The process subtypes show the panels only while the grid has no rows.
                    If GetItemsGrid().Rows.Count <= 0 Then
                        GetMonitoredPanel().Show()
                        GetPanelFourth().Show()
                    End If
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Asks for confirmation, with No as the default. It then shows the cancel dialog without
    ''' blocking, disables the form until the dialog closes, and applies the cancellation only if
    ''' the dialog was not dismissed.
    ''' </summary>
    Private Sub CancelDocument()
        If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "mnu_tic_cancelar", 7, String.Empty), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Clave 4.0") = MsgBoxResult.No Then Exit Sub
        Using flc As New frm_flCancelarDocumento
            With flc
                .Cargar(Empresa, Indice, dcTipoObjeto.Ticket, _workflowLine, False, False)
                AppGlobals.Functions.CentrarForma(Me, flc)
                .ShowInTaskbar = False
                .Show(Me)
                GeneralHabilitado(False)
                ' Pumps messages and sleeps between checks, so the dialog stays responsive while
                ' this method waits for Abierto to turn False.
                Do While .Abierto
                    Application.DoEvents()
                    Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop
                GeneralHabilitado(True)
                ' On confirmation, it marks the folio and step as cancelled, hides the related
                ' buttons, calls Guardado(-1) and reloads the rows.
                If Not .Cancelado Then
                    GetDocumentFolioControl().EstadoDocumento(dcEstadoDocumento.Cancelado, Date.MinValue)
                    GetDocumentFolioControl().EstadoPaso(_workflowLine)
                    _documentState = dcEstadoDocumento.Cancelado
                    AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "btn_clientes_consultaVolumen", False, True)
                    AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "btn_clientes_reactivar", False, True)
                    AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "btn_clientes_imprimirCargo", False, True)
                    AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringDecoder.GetString(-943711011), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "btn_clientes_clave", False, True)
                    Guardado(-1, False)
                    LoadTicketRows()
                End If
            End With
        End Using
    End Sub
    ''' <summary>
    ''' Opens a new instance owned by this form, with no workflow line, and refreshes this form
    ''' through OnRecordSaved when it closes.
    ''' </summary>
    Private Sub OpenNewRecord()
        AppGlobals.OpenFormInstance(GetCustomerHeader().IndiceCliente, StringDecoder.GetString(-943641120), Empresa, 0, GetCustomerHeader().IndiceCliente, Indice, 0, 0, dcTipoObjeto.Ticket,
            Nothing, Me, AddressOf OnRecordSaved, Nothing, False, 0, 0, 0)
    End Sub
    ''' <summary>
    ''' Runs only when the step is in Proceso. Each grid row with a positive Tag is added as a
    ''' Refacciones item. _cancelled is checked after the renderer is built, after each addition and
    ''' after printing, and a message appears only for the last two cases.
    ''' </summary>
    Private Sub GenerateSelectedDocuments()
        If _workflowLine.Estado <> flEstadoPaso.Proceso Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "mnu_tic_cancelar", 14, String.Empty), MsgBoxStyle.Information, "Clave 4.0")
            Return
        End If
        Using gc As New InvoiceRenderer(Indice, dcTipoObjeto.Ticket, AppGlobals.Connection, True, False, String.Empty, 1, 0)
            If gc._cancelled Then Exit Sub
            For Each fila As DataGridViewRow In GetItemsGrid().Rows
                If CLng(fila.Tag) > 0 Then
                    gc.AddItem(CLng(fila.Tag), dcTipoObjeto.Refacciones, Nothing)
                    If gc._cancelled Then
                        MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 19), MsgBoxStyle.Information, "Clave 4.0")
                        Exit Sub
                    End If
                End If
            Next
            gc.Print(AddressOf GeneralHabilitado, Me)
            If gc._cancelled Then
                MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 19), MsgBoxStyle.Information, "Clave 4.0")
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Uses the same step check, but adds the ticket itself instead of the rows. It returns False
    ''' only when the step is not in process or printing was cancelled. A renderer cancelled when
    ''' built still returns True.
    ''' </summary>
    Private Function TryGenerateDocuments(ByVal preview As Boolean) As Boolean
        If _workflowLine.Estado <> flEstadoPaso.Proceso Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "mnu_tic_cancelar", 14, String.Empty), MsgBoxStyle.Information, "Clave 4.0")
            Return False
        End If
        Using gc As New InvoiceRenderer(Indice, dcTipoObjeto.Ticket, AppGlobals.Connection, True, preview, String.Empty, 1, 0)
            If Not gc._cancelled Then
                gc.AddItem(Indice, dcTipoObjeto.Ticket, Nothing)
                gc.Print(AddressOf GeneralHabilitado, Me)
                If gc._cancelled Then
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 19), MsgBoxStyle.Information, "Clave 4.0")
                    Return False
                End If
            End If
        End Using
        Return True
    End Function
#End Region

End Class
