' Handles the ticket form's toolbar buttons, the floating helper button shown beside some text
' boxes, and the results of the shared selection dialog. BotonClick sends each button name to its
' own action and then passes the click on to the base form. Texto_GotFocus places accBoton next to
' the text boxes that support a lookup. Clicking it, or ClickableButton, calls ShowSelectionMenu,
' which calls SeleccionGeneral with OnSelectionMade as callback and a column number that
' OnSelectionMade switches on to decide which fields receive the chosen row. The _workflowLine
' field is shared: it is rebuilt when a ticket type is chosen and is read by the workflow actions
' and by SaveStepAndAdvance.
Imports DrataLor.Estructuras
Imports objCaptura
Imports objContenidos
Imports objFichas

Partial Public Class frm_atTicketAtencion
    Inherits frmDatos

    ''' <summary>
    ''' Names matched here still reach MyBase.BotonClick after their own action, and unmatched names
    ''' reach only the base, so base behaviour runs for every click on a live form.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' A click arriving after the form is disposed returns before either the local actions or
        ' the base handler touch its controls.
        If IsDisposed Then Return
        ' Several names share one helper and differ only in the Boolean they pass; what that flag
        ' selects is decided inside the helper.
        Select Case mNombre
            Case StringDecoder.GetString(-943642316)
                OpenSelectedRecord(True)
            Case StringDecoder.GetString(-943642297)
                OpenSelectedRecord(False)
            Case StringDecoder.GetString(-943663910)
                OpenCustomerRecord()
            Case StringDecoder.GetString(-943643135)
                OpenEditor(True)
            Case StringDecoder.GetString(-943643106)
                OpenEditor(False)
            Case StringDecoder.GetString(-943683305)
                CancelDocument()
            Case StringDecoder.GetString(-943640882)
                OpenNewRecord()
            Case StringDecoder.GetString(-943642262)
                GenerateSelectedDocuments()
            Case StringDecoder.GetString(-943657894)
                TryGenerateDocuments(False)
            Case StringDecoder.GetString(-943657810)
                TryGenerateDocuments(True)
            Case StringDecoder.GetString(-943642667)
                DispatchTicket()
            Case StringDecoder.GetString(-943643069)
                OpenLineDetail(False)
            Case StringDecoder.GetString(-943642199)
                OpenLineDetail(True)
            Case StringDecoder.GetString(-943681795)
                ' The workflow actions receive _workflowLine as it currently stands;
                ' OnSelectionMade replaces it when a ticket type is chosen.
                PosponerActividad(_workflowLine)
            Case StringDecoder.GetString(-943666198)
                ' The two note actions differ only in activity type, Envio versus Entrada; both
                ' pass zero indices and empty text.
                NotaMensajeActividad(_workflowLine, acTipoActividad.Envio, 0, 0, String.Empty)
            Case StringDecoder.GetString(-943666178)
                NotaMensajeActividad(_workflowLine, acTipoActividad.Entrada, 0, 0, String.Empty)
            Case StringDecoder.GetString(-943711057)
                AbrirFlujoTrabajo(_workflowLine)
            Case StringDecoder.GetString(-943657808)
                OpenMessageForm(True)
            Case StringDecoder.GetString(-943663356)
                OpenMessageForm(False)
            Case StringDecoder.GetString(-943710420)
                SeguimientoActividad(_workflowLine, 0, 0)
            Case StringDecoder.GetString(-943648226)
                LoadTicketRows()
            Case StringDecoder.GetString(-943711011)
                RemoveAgendaEntry()
            Case StringDecoder.GetString(-943642237)
                CreateTicketDocument()
            Case StringDecoder.GetString(-943642241)
                CompleteTicketLines()
            Case StringDecoder.GetString(-943643917)
                AbrirEnvioNotificacion(_workflowLine)
            Case StringDecoder.GetString(-943641609)
                CreateServiceEvent()
            Case StringDecoder.GetString(-943668181)
                AbrirDocumentacion(_workflowLine, dcTipoObjeto.Ticket, dcTipoObjeto.Ticket)
        End Select
        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub

    ''' <summary>
    ''' Registers a service-provider event for this ticket, with the process type chosen by
    ''' _subType: Cobro raises a payment request with activity Recibido and a fixed note, while
    ''' Soporte and Excepcion raise technical support and invoicing with no activity and no note.
    ''' Any other subtype creates no event, yet the information message at the end is still shown.
    ''' </summary>
    Private Sub CreateServiceEvent()
        Dim lxNota As String = StringDecoder.GetString(-943630410)
        Select Case _subType
            Case dcSubTipoObjeto.Cobro
                AppGlobals.Connection.CrearEventoProveedorServicio(Me.Indice, dcTipoObjeto.Ticket, 0, _
                    srTipoProceso.SolicitudCobro, acTipoActividad.Recibido, lxNota)
            Case dcSubTipoObjeto.Soporte
                AppGlobals.Connection.CrearEventoProveedorServicio(Me.Indice, dcTipoObjeto.Ticket, 0, _
                    srTipoProceso.SoporteTecnico, acTipoActividad.Ninguna, String.Empty)
            Case dcSubTipoObjeto.Excepcion
                AppGlobals.Connection.CrearEventoProveedorServicio(Me.Indice, dcTipoObjeto.Ticket, 0, _
                    srTipoProceso.Facturacion, acTipoActividad.Ninguna, String.Empty)
        End Select
        MsgBox(StringDecoder.GetString(-943630340), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
    End Sub

    ''' <summary>
    ''' Returns without doing anything while the record is new, while saving is visible (editing) or
    ''' while menus are being built, so an edit in progress is not disturbed. Otherwise it marks tab
    ''' 1 as not loaded before ApplyViewState(1), so that tab is handled as unloaded.
    ''' </summary>
    Public Sub ActualizarListado()
        If Nuevo Or GuardarVisible Or CrearMenus Then Return
        ObtenerFichas().BotonCargado(1) = False
        ApplyViewState(1)
    End Sub

    ''' <summary>
    ''' Saves the current workflow step for this ticket, records the link in the database, queues a
    ''' print task and tries to advance the process. Server time is read once, so the saved step and
    ''' the advance carry the same timestamp.
    ''' </summary>
    Private Sub SaveStepAndAdvance()
        Dim lxHora As Date = AppGlobals.Connection.HoraServidor
        ' Before GuardarPaso the line must point at the current client and this document, and the
        ' start-document index is reset to zero.
        _workflowLine.IndiceCliente = GetClientControl().IndiceCliente
        _workflowLine.IndiceDocumentoModelo = Me.Indice
        _workflowLine.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
        _workflowLine.GuardarPaso(Me.Indice, lxHora, LicenseManager.CurrentUser.ID, flEstadoPaso.Original, _
            flSentido.Salida, GetDocumentFolioControl().Serie & GetDocumentFolioControl().Folio, _
            True, False, 0, True, False, True)
        ' Links the workflow line to this document through a statement assembled from the line
        ' index and this record's index.
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943638069) & _
            _workflowLine.IndiceLineaFlujoTrabajo & StringDecoder.GetString(-943703865) & Me.Indice & _
            StringDecoder.GetString(-943703518), False)
        _workflowLine.CrearTareaImpresion()
        Dim lxAvance As flAvance = _workflowLine.AvanzarProceso(True, lxHora, False, 0, False, True)
        ' Only Avanzo and ImprimirFormato leave CerrarAlGuardar untouched; any other result sets
        ' it to 1.
        Select Case lxAvance
            Case flAvance.Avanzo, flAvance.ImprimirFormato
            Case Else
                CerrarAlGuardar = 1
        End Select
        ' The folio control is refreshed last, so it reflects the step state after the advance.
        GetDocumentFolioControl().EstadoPaso(_workflowLine)
    End Sub

    ''' <summary>
    ''' Focus moving to the client code control or ClickableButton hides the helper button, so it
    ''' does not stay beside a text box that is no longer focused.
    ''' </summary>
    Private Sub HideAccessButton(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CodeClientControl.Enter, ClickableButton.Enter
        accBoton.Hide()
    End Sub

    Private Sub SetGeneralEnabled(ByVal Habilitar As Boolean)
        GeneralHabilitado(Habilitar)
    End Sub

    ''' <summary>
    ''' Runs when the client code changes: tab 1 is marked modified, and the work depends on which
    ''' control raised the event.
    ''' </summary>
    Private Sub ClearLinesAndSelectClient(ByVal sender As Object, ByVal e As Boolean) Handles CodeClientControl.Modificado
        ObtenerFichas().BotonModificando(1) = True
        Dim lxNombre As String = CType(sender, Control).Name
        Select Case lxNombre
            Case StringDecoder.GetString(-943654538)
                ' Captured lines are cleared before the new client's data is loaded.
                GetCaptureControl().BorrarLineas(False)
                ' When ShowClientData fails, the client index is set back to 0, which later stops
                ' the helper button from opening anything.
                If ShowClientData() Then
                    AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), _clientRecord)
                    UpdateLockState()
                    SendKeys.Send(StringDecoder.GetString(-943681823))
                Else
                    GetClientControl().IndiceCliente = 0
                End If
                ' The client selector is reloaded only for new records and only when the license
                ' allows more than four terminals.
                If Me.Nuevo And LicenseManager.MaxTerminals > 4 Then
                    GetClientSelector().LoadItems(GetClientControl().IndiceCliente, Nothing, Empresa)
                End If
            Case Else
                SendKeys.Send(StringDecoder.GetString(-943681823))
        End Select
    End Sub

    ''' <summary>
    ''' The helper button carries the target text box name in its Tag (set in Texto_GotFocus);
    ''' nothing opens unless saving is visible and a client is selected.
    ''' </summary>
    Private Sub OnAccessButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles accBoton.Click
        If GuardarVisible = False Or GetClientControl().IndiceCliente = 0 Then Exit Sub
        ShowSelectionMenu(CStr(CType(sender, Button).Tag))
    End Sub

    ''' <summary>
    ''' ClickableButton is identified by its own Name instead of a Tag, under the same conditions.
    ''' </summary>
    Private Sub OnAccessButtonNameClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClickableButton.Click
        If GuardarVisible = False Or GetClientControl().IndiceCliente = 0 Then Exit Sub
        ShowSelectionMenu(CType(sender, Button).Name)
    End Sub

    ''' <summary>
    ''' Opens the shared selection dialog for the given field name. The number passed after True (1,
    ''' 2, 3, 10 or 9) comes back as IndiceColumna in OnSelectionMade and decides which fields
    ''' receive the selection.
    ''' </summary>
    Private Sub ShowSelectionMenu(ByVal vNombre As String)
        Dim lxLista As New Collection
        Select Case vNombre
            Case StringDecoder.GetString(-943671023)
                AppGlobals.Variables.MostrarContactosCliente(AppGlobals.Connection, lxLista, GetClientControl().IndiceCliente, _
                    dcTipoObjeto.Clientes)
                ' With no contacts the dialog is skipped and focus moves to the next box; the
                ' phone case below works the same way.
                If lxLista.Count > 0 Then
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Ninguna, Empresa, 0, 0, _
                        AddressOf OnSelectionMade, True, 1, String.Empty, lxLista, 0, False, String.Empty, _
                        AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661079), 1, String.Empty), _
                        Me.FindForm, Nothing, False)
                Else
                    AppGlobals.Functions.DarFoco(GetTextBoxThird(), False)
                End If
            Case StringDecoder.GetString(-943654494)
                AppGlobals.Variables.MostrarTelefonosCliente(AppGlobals.Connection, lxLista, GetClientControl().IndiceCliente)
                If lxLista.Count > 0 Then
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Ninguna, Empresa, 0, 0, _
                        AddressOf OnSelectionMade, True, 2, String.Empty, lxLista, 0, False, String.Empty, _
                        AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661079), 2, String.Empty), Me.FindForm, Nothing, False)
                Else
                    AppGlobals.Functions.DarFoco(GetTextBoxFirst(), False)
                End If
            Case StringDecoder.GetString(-943648276)
                ' Builds the ticket-type filter from a query over ticket rows; a row's value is
                ' appended only when the user's work groups may select that process.
                Dim lxStr As String = StringDecoder.GetString(-943657976)
                Using lxDt As DataTable = _
                    AppGlobals.Connection.Consultar(StringDecoder.GetString(-943630819) & _
                        dcTipoObjeto.Ticket & StringDecoder.GetString(-943630696) & _
                        flTipoFiliacion.Invocacion & StringDecoder.GetString(-943630674) & _
                        gpTipoSubClaseELDETOR.CodigoRespuesta & StringDecoder.GetString(-943630670) & _
                        CByte(1) & StringDecoder.GetString(-943630650), True)
                    For Each lxRw As DataRow In lxDt.Rows
                        If AppGlobals.Connection.VerificarPermiso(LicenseManager.CurrentUser.IndicesGrupoTrabajo, _
                            CLng(lxRw(StringDecoder.GetString(-943630610))), dcTipoObjeto.GrupoTrabajo, _
                            tsSeccion.PuedeSeleccionarProceso) Then
                            lxStr &= StringDecoder.GetString(-943717017) & CStr(lxRw(StringDecoder.GetString(-943717056)))
                        End If
                    Next
                End Using
                lxStr &= StringDecoder.GetString(-943695351)
                ' The current ClickableButton.Tag (the type chosen earlier) is passed as the
                ' current value; while the Tag is still Nothing, CLng yields 0.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.AdicionPaso, Empresa, 0, _
                        CLng(GetClickableButton().Tag), _
                        AddressOf OnSelectionMade, True, 3, lxStr, Nothing, 0, False, String.Empty, _
                        AppGlobals.Variables.MostrarTipoObjeto(dcTipoObjeto.Ticket), _
                        Me, Nothing, False)
            Case StringDecoder.GetString(-943647730)
                ' The filter text is a fixed prefix followed by the selected client index.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.TiposFallaFiltrado, Empresa, 0, _
                        IndiceHorario, _
                        AddressOf OnSelectionMade, True, 10, StringDecoder.GetString(-943638423) & GetClientControl().IndiceCliente, Nothing, 0, False, _
                        GetNoteTextBox().Text, String.Empty, Me, Nothing, False)
            Case StringDecoder.GetString(-943639074)
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Calendarios, Empresa, 0, _
                    IndiceCalendario, _
                    AddressOf OnSelectionMade, True, 9, String.Empty, Nothing, 0, False, _
                    GetSearchTextBox().Text, String.Empty, Me, Nothing, False)
        End Select
        ' Disposes the celValores items put in the list by the contact or phone lookups, removing
        ' from the end of the 1-based Collection; in the other cases the list is empty and the
        ' loop does not run.
        Do While lxLista.Count > 0
            CType(lxLista(lxLista.Count), celValores).Dispose()
            lxLista.Remove(lxLista.Count)
        Loop
    End Sub

    ''' <summary>
    ''' Callback from SeleccionGeneral. Only the first selected row is used, and an empty selection
    ''' changes nothing.
    ''' </summary>
    Private Sub OnSelectionMade(ByVal IndiceSeleccionado As Long, ByVal IndiceColumna As Integer, _
        ByVal vSel As Collection, ByRef Cancelar As Boolean)
        If vSel.Count = 0 Then Return
        Dim lxSel As celValores = vSel(1)
        Select Case IndiceColumna
            ' Contact: columns 2 and 1 of the row fill two text boxes, and the row's index becomes
            ' IndicePadre.
            Case 1
                GetTextBoxSecond().Text = lxSel.ColN(2)
                GetTextBoxFifth().Text = lxSel.ColN(1)
                IndicePadre = lxSel.Indice
                AppGlobals.Functions.DarFoco(GetTextBoxThird(), False)
                GetClientControl().MostrarGuardar(False, True)
            Case 2
                GetTextBoxThird().Text = lxSel.ColN(2)
                If GetPanelFourth().Visible Then
                    AppGlobals.Functions.DarFoco(GetTextBoxFirst(), False)
                ElseIf GetPanelNinth().Visible Then
                    AppGlobals.Functions.DarFoco(GetCaptureControl(), False)
                End If
                GetClientControl().MostrarGuardar(False, True)
            ' The old workflow line is disposed before a new one is built. Without a form-level
            ' LineaFlujoTrabajo a fresh line is created for the chosen type; otherwise the
            ' existing process is reopened and advanced to that type.
            Case 3 'Tipo de Ticket
                If _workflowLine IsNot Nothing Then
                    _workflowLine.Dispose()
                    _workflowLine = Nothing
                End If
                If Me.LineaFlujoTrabajo Is Nothing Then
                    _workflowLine = New DrataLor.clsLineaFlujoTrabajo(Me.Empresa, lxSel.Indice, dcTipoObjeto.Ticket, _
                        GetClientControl().IndiceCliente, AppGlobals.Connection)
                Else
                    _workflowLine = New DrataLor.clsLineaFlujoTrabajo(Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
                    _workflowLine.AvanzarDocumento(lxSel.Indice, dcTipoObjeto.Ticket)
                End If
                ' If client data can't be shown, the button text and Tag keep their old values,
                ' and Exit Sub also skips the modified flag at the end.
                If ShowClientData() = False Then Exit Sub
                GetClickableButton().Text = lxSel.ColN(1)
                GetClickableButton().Tag = lxSel.Indice
                ApplyWorkflowState()
                If GetNoteTextBox().Visible Then
                    AppGlobals.Functions.DarFoco(GetNoteTextBox(), False)
                Else
                    AppGlobals.Functions.DarFoco(GetTextBoxSecond(), False)
                End If
            Case 5
                ' In cases 5, 7 and 8 IndiceSeleccionado is the grid row: the chosen text goes to
                ' the cell value and its index to the cell's additional data.
                Dim lxFila As Integer = CInt(IndiceSeleccionado)
                With GetCaptureControl()
                    .Valor(StringDecoder.GetString(-943692250), lxFila) = lxSel.ColN(1)
                    .Adicional(StringDecoder.GetString(-943692250), lxFila) = lxSel.Indice
                End With
            Case 6
                ' When AgregarSerie rejects the serial, Cancelar is set to True and returned ByRef
                ' to the dialog.
                Dim lxBool As Boolean = AgregarSerie(lxSel.Indice, lxSel.ColN(2), CInt(IndiceSeleccionado))
                If lxBool = False Then Cancelar = True
            Case 7
                Dim lxInd As Integer = CInt(IndiceSeleccionado)
                With GetCaptureControl()
                    .Valor(StringDecoder.GetString(-943642174), lxInd) = lxSel.ColN(1)
                    .Adicional(StringDecoder.GetString(-943642174), lxInd) = lxSel.Indice
                End With
            Case 8
                Dim lxInd As Integer = CInt(IndiceSeleccionado)
                With GetCaptureControl()
                    .Valor(StringDecoder.GetString(-943692643), lxInd) = lxSel.ColN(1)
                    .Adicional(StringDecoder.GetString(-943692643), lxInd) = lxSel.Indice
                End With
            Case 9
                GetSearchTextBox().Text = lxSel.ColN(1)
                IndiceCalendario = lxSel.Indice
                ObtenerFichas().BotonModificando(1) = True
                AppGlobals.Functions.DarFoco(GetTextBoxSecond(), False)
            Case 10
                LookupTicketByCode(lxSel.ColN(2))
                ObtenerFichas().BotonModificando(1) = True
                AppGlobals.Functions.DarFoco(GetTextBoxSecond(), False)
            ' Case 4 fills no field but still reaches the modified flag below.
            Case 4
                Exit Select
        End Select
        ' Every case that doesn't exit early marks tab 1 modified, so cases 9 and 10 set it twice.
        ObtenerFichas().BotonModificando(1) = True
        lxSel = Nothing
    End Sub

    ''' <summary>
    ''' Base handling runs first. The helper button is then moved onto the focused box's parent, 6
    ''' pixels past its right edge and level with its top, for the boxes that support a lookup.
    ''' </summary>
    Protected Overrides Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_GotFocus(sender, e)
        Dim lxTer As TextBox = sender
        Select Case lxTer.Name
            ' Contact and phone boxes get the button only when a client is selected, and its
            ' visibility follows GuardarVisible.
            Case StringDecoder.GetString(-943671023), StringDecoder.GetString(-943654494)
                If GetClientControl().IndiceCliente = 0 Then Exit Select
                accBoton.Visible = GuardarVisible
                accBoton.Tag = lxTer.Name
                accBoton.Parent = lxTer.Parent
                accBoton.Location = New System.Drawing.Point(lxTer.Left + lxTer.Width + 6, lxTer.Top)
            Case StringDecoder.GetString(-943647730)
                If GuardarVisible = True Then
                    accBoton.Visible = GuardarVisible
                    accBoton.Tag = lxTer.Name
                    accBoton.Parent = lxTer.Parent
                    accBoton.Location = New System.Drawing.Point(lxTer.Left + lxTer.Width + 6, lxTer.Top)
                Else
                    lxTer.Select(0, 0)
                    accBoton.Hide()
                End If
            Case StringDecoder.GetString(-943639074)
                ' This box offers the button only while saving is visible, no schedule is set
                ' (IndiceHorario below 1) and the search box is writable; otherwise the caret goes
                ' to the start and the button hides.
                If GuardarVisible = True And IndiceHorario < 1 And GetSearchTextBox().ReadOnly = False Then
                    accBoton.Visible = GuardarVisible
                    accBoton.Tag = lxTer.Name
                    accBoton.Parent = lxTer.Parent
                    accBoton.Location = New System.Drawing.Point(lxTer.Left + lxTer.Width + 6, lxTer.Top)
                Else
                    lxTer.Select(0, 0)
                    accBoton.Hide()
                End If
            Case StringDecoder.GetString(-943649889)
                lxTer.Select(0, 0)
                accBoton.Hide()
            Case Else
                ' Boxes without a lookup hide the helper and are painted white. Read-only ones get
                ' the caret at the start with nothing selected, and editable ones have all their
                ' text selected.
                If lxTer.ReadOnly = True Then
                    lxTer.Select(0, 0)
                Else
                    lxTer.SelectAll()
                End If
                lxTer.BackColor = Color.White
                accBoton.Hide()
        End Select
    End Sub

End Class
