' Drives a work-order form through lookup, validation, dispatch, workflow advance, cancellation,
' printing and follow-up forms. LoadDocument resolves a contract from a key or name and stores the
' contract, phone, condition and personnel indexes. SeleccionObjetoAccionAplicada later hands
' those indexes to the helpers as filters. SaveAndDispatch and the first branch of
' OpenSubtypeDocument call ValidateLines first, so open workflow lines block them. _workflowLine,
' _subType and _mode are shared by most methods. Child forms are shown non-modally while this form
' is disabled, and a DoEvents loop polls until they close.
Imports objCaptura
Imports objFichas
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public Class frm_atOrdenTrabajo
    Inherits frmDatos

#Region "Declaraciones"

#End Region


    ''' <summary>
    ''' Returns True once the contract lookup is accepted and the text boxes are filled. Returns
    ''' False when the user declines a missing match or the match belongs to another client.
    ''' </summary>
    Private Function LoadDocument(ByVal mClave As String) As Boolean
        Dim xRow As DataRow
        Dim xTabla As DataTable

        ' Upper-cased before the query, so this form is used for both the match and, when nothing
        ' is found, the text written to TextBox06.
        mClave = mClave.ToUpper

        ' Personnel is cleared first, so a declined or mismatched lookup leaves no earlier
        ' technician selected.
        Me.GetPersonalControl().IndicePersonal = 0

        ' Quotes are doubled so a key such as O'BRIEN stays inside the literal; the same text is
        ' tried against both Clave and Nombre.
        xTabla = AppGlobals.Connection.Consultar("Select IndiceCliente,RazonSocial," & StringTable.GetString(-943717056) & "," & StringTable.GetString(-943662848) & ",IndicePersonal" & _
                " From AdmClientes Where Empresa=" & Empresa & " and (Clave='" & mClave.Replace("'", "''") & "' or Nombre='" & mClave.Replace("'", "''") & "') and Estado=1", True)

        Try

            ' With no match, Yes continues without a contract (-1), which leaves TextBox05
            ' editable below.
            If xTabla.Rows.Count = 0 Then
                AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "CTX36", 1, String.Empty), MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString(-943712925))
                If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
                    Return False
                Else
                    Me._contractIndex = -1
                End If

            Else
                ' When several rows match, only the first is used.
                xRow = xTabla.Rows(0)
                mClave = CStr(xRow("RazonSocial"))

                ' A match for a different client than the form's own is refused with an
                ' informational message.
                If CLng(xRow("IndiceCliente")) = Me._clientIndex Then
                    Me._contractIndex = CLng(xRow(StringTable.GetString(-943717056)))
                    Me.PhoneIndex = CLng(xRow(StringTable.GetString(-943662848)))

                    ' Date.MinValue is passed for both date arguments of the condition lookup.
                    Me._conditionIndex = AppGlobals.Connection.IndiceCondicionContratoVigente(Me._contractIndex, Date.MinValue, Date.MinValue)
                    Me.GetPersonalControl().IndicePersonal = CLng(xRow("IndicePersonal"))
                Else
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "CTX36", 2, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    Return False
                End If
                xRow = Nothing
            End If

            ' The flag is raised only while the text boxes are filled from code and is lowered
            ' before focus moves.
            Me.ModificandoCampo = True
            ' The model text is loaded only for a positive phone index; otherwise TextBox05 keeps
            ' whatever it held.
            If Me.PhoneIndex > 0 Then
                Me.GetTextBox05().Text = AppGlobals.Variables.MostrarModelo(AppGlobals.Connection, Me.PhoneIndex)
            End If
            Me.GetTextBox06().Text = mClave

            ' Example: contract 12 makes TextBox05 read-only; the -1 set for a missing match keeps
            ' it editable.
            Me.GetTextBox05().ReadOnly = (Me._contractIndex > 0)
            Me.ModificandoCampo = False
            AppGlobals.Functions.DarFoco(Me.GetTextBox05(), False)
            Return True
        Finally
            ' Runs on every exit, including the early Return False paths.
            If xTabla IsNot Nothing Then
                xTabla.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Does nothing on a read-only form or while ValidateLines finds an open line. It then makes
    ''' sure a technician is chosen, dispatches through the workflow line, marks the document
    ''' dispatched and resets the session.
    ''' </summary>
    Private Sub SaveAndDispatch()
        Dim xIndiceDireccionNueva As Long

        If Me.IsReadOnly Then
            Exit Sub
        End If

        If Not Me.ValidateLines Then Exit Sub

        ' With no technician, the selector is offered. If selection fails, Cancel stops the
        ' dispatch and Yes returns to edit mode with focus on the personnel control. Any other
        ' answer falls through and dispatch continues.
        If Me.GetPersonalControl().IndicePersonal = 0 Then
            Me.GetPersonalControl().MostrarGuardar(True)
            If Not Me.GetPersonalControl().SeleccionarPersonal() Then
                Me.GetPersonalControl().MostrarGuardar(False)
                AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "CTX36", 6, String.Empty), MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel, StringTable.GetString(-943712925))
                Select Case AppGlobals.LastMsgBoxResult
                    Case MsgBoxResult.Cancel
                        Exit Sub
                    Case MsgBoxResult.Yes
                        Me.Modificar(1)
                        Me.GetPersonalControl().DarFoco(False)
                        Exit Sub
                End Select
            End If
            Me.GetPersonalControl().MostrarGuardar(False)
        End If

        ' The modify indicator is cleared and the wait indicator shown before any database work
        ' starts.
        Me.ObtenerFichas().BotonModificando(1) = False
        Me.GetPersonalControl().BackColor = Color.Transparent
        Espera_Guardar(True)

        ' Set on the same connection before dispatch, so date literals sent afterwards are read as
        ' year-month-day.
        AppGlobals.Connection.Ejecutar("set dateformat ymd", False)
        ' xIndiceDireccionNueva starts at 0; whatever it holds after this call becomes the client
        ' control's address index.
        Me._workflowLine.DespacharOrdenTrabajo(Me.Indice, False, Me.GetPersonalControl().IndicePersonal, xIndiceDireccionNueva)

        Me.GetCodigoClienteControl().IndiceDireccion = xIndiceDireccionNueva

        ' Two statements from the string table follow the dispatch; only the first is built around
        ' this order's index.
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943641188) & CStr(Me.Indice) & StringTable.GetString(-943641126), False)

        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)

        ' The folio is marked dispatched before the wait indicator is removed and Guardado is told
        ' this was not a dispatch-from-child call.
        Me.GetFolioDocumento().EstadoDocumento(dcEstadoDocumento.Despachado, Date.MinValue)
        Espera_Guardar(False)
        Guardado(Me.Indice, False)
        Me.ObtenerFichas().BotonCargado(1) = False
        AppGlobals.ResetMainSession()

        AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943639994))
        Me.ApplyStep(1)
    End Sub

    ''' <summary>
    ''' Reloads the reception workflow line and reads whether the related model row has Estado 1,
    ''' then takes at most one of two branches. Afterwards it always refreshes the folio's step
    ''' display.
    ''' </summary>
    Private Sub UpdateWorkflowStep()
        Me.LineaFlujoTrabajo = New clsLineaFlujoTrabajo(Me.LineaFlujoTrabajo.IndiceLineaFlujoTrabajo, Me.RelatedDocumentId, dcTipoObjeto.Recepcion, AppGlobals.Connection)
        Dim xFacturado As Boolean = False

        Using xTabla As DataTable = AppGlobals.Connection.Consultar("Select Estado from CpModelos where IndiceModelo=" + CStr(Me.RelatedDocumentId), True)
            ' Reads Rows(0) without a count check, so a missing CpModelos row raises an exception
            ' here.
            xFacturado = (CByte(xTabla.Rows(0)("Estado")) = 1)
        End Using

        ' First branch: reception authorized, model Estado 1, and this form's workflow line not
        ' yet tied to a process (index 0).
        If Me.LineaFlujoTrabajo.Estado = flEstadoPaso.Autorizado And xFacturado And Me._workflowLine.IndiceProcesoLineaFlujoTrabajo = 0 Then
            AppGlobals.Connection.BorrarAgenda(Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, dcTipoObjeto.Proceso)
            ' One server timestamp is shared by GuardarPaso and AvanzarProceso so both record the
            ' same moment.
            Dim xAhora As Date = AppGlobals.Connection.HoraServidor
            Me._workflowLine.IndiceCliente = Me._clientIndex
            Me._workflowLine.IndiceDocumentoModelo = Me.Indice

            ' The starting model-document index is reset to 0 before the step is saved.
            Me._workflowLine.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0

            Me._workflowLine.GuardarPaso(Me.Indice, xAhora, LicenseManager.CurrentUser.ID, DrataLor.Estructuras.flEstadoPaso.ConPasosCondicionalesCumplidos, 1, Me.GetFolioDocumento().Serie & Me.GetFolioDocumento().Folio, False, False, 0, False, False, True)

            ' After the step is saved, matching process rows started by this order are flagged
            ' sinproceso=1, plus an extra condition from the string table.
            AppGlobals.Connection.Ejecutar("Update flprocesoslineasflujotrabajo set sinproceso=1 where indicelineaflujotrabajo=" & CStr(Me._workflowLine.IndiceLineaFlujoTrabajo) & " and indiceprocesolineaflujotrabajoinicio=" & CStr(Me.Indice) & StringTable.GetString(-943703518), False)

            Me._workflowLine.CrearTareaImpresion()

            ' Example: Pendiente or SinAvance leaves _mode as it was; any other advance result
            ' sets it to 1.
            Select Case Me._workflowLine.AvanzarProceso(True, xAhora, False, 0, False, False)
                Case flAvance.SinAvance, flAvance.Pendiente
                Case Else
                    Me._mode = 1
            End Select
        ElseIf Me.LineaFlujoTrabajo.Estado = flEstadoPaso.Autorizado And Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo > 0 And Me._workflowLine.Estado = flEstadoPaso.Autorizado And xFacturado And Me.IsReadOnly And Not Me.StepCompleted Then
            ' The promise date is taken from the Tag of the date control, and step state 2 is
            ' saved.
            Me._workflowLine.GuardarPaso(0, Me.GetFechaPromesa().Tag, 0, 2, 1, Me.GetFolioDocumento().Serie & Me.GetFolioDocumento().Folio, True, True, 0, False, False, True)

            Me._mode = 1
        End If

        Me.GetFolioDocumento().EstadoPaso(Me._workflowLine)

    End Sub


    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "Orden"
        End Get
    End Property


    ''' <summary>
    ''' Close callback given to the conclusion form. It is ignored once this form is hidden or
    ''' disposed.
    ''' </summary>
    Private Sub OnChildClosed(ByVal pIndice As Long, ByVal pDespachando As Boolean)

        If Not Me.Visible Or Me.IsDisposed Then
            Exit Sub
        End If

        ' Only when the save button is hidden does it pass the dispatch flag on to Guardado and
        ' then close and dispose this form.
        If Me.GuardarVisible = False Then
            Me.ObtenerFichas().BotonCargado(1) = False
            Guardado(Me.Indice, pDespachando)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Technical-service and dispatch subtypes validate lines and open the conclusion form. Sale
    ''' subtypes open the model form for RelatedDocumentId and close this one. Other subtypes do
    ''' nothing.
    ''' </summary>
    Private Sub OpenSubtypeDocument(ByVal pDespachando As Boolean)
        Select Case Me._subType
            Case dcSubTipoObjeto.None, dcSubTipoObjeto.ServicioTecnico,
            dcSubTipoObjeto.DespachoOrdenTrabajoAutorizacion,
            dcSubTipoObjeto.DespachoOrdenTrabajoGarantia,
            dcSubTipoObjeto.DespachoOrdenTrabajoInterna

                If Not Me.ValidateLines() Then
                    Exit Sub
                End If

                ' OnChildClosed is registered as the close callback, so the child's closing can
                ' also close this form.
                Dim xfrm As frmDatos = AppGlobals.OpenFormByName(StringTable.GetString(-943664893), Empresa, Me._activityIndex, Me._clientIndex, Indice, 0, 0, dcTipoObjeto.OfertaCapacitacionHorizontal, Me._workflowLine, Nothing, AddressOf OnChildClosed, Nothing, False, 0, 0, 0)

                ' The cast expects the opened form to be frm_atConclusionOrdenTrabajo; it is
                ' switched to edit mode only under all three conditions.
                If Me._activityIndex > 0 And Not Me.StepCompleted And Me.IsReadOnly Then
                    CType(xfrm, frm_atConclusionOrdenTrabajo).ModificarConclusion()

                End If
                If pDespachando Then
                    Me.Close()
                End If

            Case dcSubTipoObjeto.PreciosInternos, dcSubTipoObjeto.VentaMostrador,
            dcSubTipoObjeto.VentaRefacciones, dcSubTipoObjeto.VentaServicios
                AppGlobals.OpenFormInstance(Me._clientIndex, "Modelo", Empresa, 0, Me._clientIndex, Me.RelatedDocumentId, 0, 0, dcTipoObjeto.OfertaCapacitacionHorizontal, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Me.Close()

        End Select
    End Sub

    ''' <summary>
    ''' Loads this order's workflow lines for the Hora, Movimiento, DireccionEntrega and Material
    ''' types. Each row is checked in order.
    ''' </summary>
    Private Function ValidateLines() As Boolean
        Dim xTabla As DataTable
        Dim xLinea As clsLineaFlujoTrabajo

        xTabla = AppGlobals.Connection.Consultar(StringTable.GetString(-943641592) & CStr(dcTipoObjeto.Hora) & StringTable.GetString(-943717017) & CStr(dcTipoObjeto.Movimiento) & StringTable.GetString(-943717017) & CStr(dcTipoObjeto.DireccionEntrega) & StringTable.GetString(-943717017) & CStr(dcTipoObjeto.Material) & StringTable.GetString(-943636735) & CStr(Me.Indice), True)

        Try
            For Each xRow As DataRow In xTabla.Rows
                xLinea = New clsLineaFlujoTrabajo(CLng(xRow(StringTable.GetString(-943717844))), CLng(xRow(StringTable.GetString(-943717056))), CType(xRow(StringTable.GetString(-943717850)), dcTipoObjeto), AppGlobals.Connection)
                ' The first line that is not authorized, cancelled or declined, and is not marked
                ' SinProceso, shows a message and returns False. An empty result returns True.
                If Not (xLinea.Estado = flEstadoPaso.Autorizado) And Not (xLinea.Estado = flEstadoPaso.Cancelado) And Not (xLinea.Estado = flEstadoPaso.Declinado) And Not xLinea.SinProceso Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "CTX36", 10, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    Return False
                End If
            Next
        Finally
            If xTabla IsNot Nothing Then
                xTabla.Dispose()
            End If
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Asks for confirmation (default No), then runs the cancellation form and waits for it.
    ''' </summary>
    Private Sub CancelDocument()
        If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "CTX36", 8, String.Empty), MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString(-943712925)) = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim xForma As New frm_flCancelarDocumento

        ' If the form was not cancelled, the document is marked Cancelado and the dispatch and
        ' print buttons are hidden.
        Try
            With xForma


                .Cargar(Empresa, Me.Indice, dcTipoObjeto.OfertaCapacitacionHorizontal, Me._workflowLine, False, False)


                AppGlobals.Functions.CentrarForma(Me, xForma)
                .ShowInTaskbar = False
                .Show(Me)
                Me.GeneralHabilitado(False)

                ' DoEvents keeps the child form responsive while this method waits; the sleep
                ' spaces out the polls. This form stays disabled throughout so it cannot be used
                ' meanwhile.
                While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While

                Me.GeneralHabilitado(True)
                If Not .Cancelado Then
                    Me.GetFolioDocumento().EstadoDocumento(dcEstadoDocumento.Cancelado, Date.MinValue)
                    Me.GetFolioDocumento().EstadoPaso(Me._workflowLine)
                    Me._documentState = dcEstadoDocumento.Cancelado
                    AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "Despachar", False, True)

                    AppGlobals.Functions.BotonVisible(Me.GetToolStrip01(), "Imprimir", False, True)

                    ' With the save button hidden, the step is applied and Guardado receives -1 as
                    ' the index.
                    If Not Me.GuardarVisible Then
                        Me.ObtenerFichas().BotonCargado(1) = False
                        Me.ApplyStep(1)
                        Guardado(-1, False)

                    End If

                End If
            End With
        Finally
            If xForma IsNot Nothing Then xForma.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Setting the subtype also pushes it to the folio control, so both agree; BuildMenus and
    ''' OpenSubtypeDocument branch on it.
    ''' </summary>
    Public Property SubTipoObjeto() As dcSubTipoObjeto
        Get
            Return Me._subType
        End Get
        Set(ByVal value As dcSubTipoObjeto)
            Me._subType = value
            Me.GetFolioDocumento().SubTipoDocumento(value)
        End Set
    End Property


    ''' <summary>
    ''' Returns False only when printing finds the document missing. A renderer already cancelled at
    ''' construction skips printing and still returns True.
    ''' </summary>
    Private Function ProcessDocument(ByVal pMensaje As Boolean) As Boolean
        Dim xgrid As New InvoiceRenderer(Me.Indice, dcTipoObjeto.OfertaCapacitacionHorizontal, AppGlobals.Connection, True,
                             pMensaje, String.Empty, 1, 0)
        Try
            If Not xgrid._cancelled Then
                xgrid.AddItem(Me.Indice, dcTipoObjeto.OfertaCapacitacionHorizontal, Nothing)

                ' GeneralHabilitado is passed so the renderer can disable and re-enable this form
                ' around printing.
                xgrid.Print(AddressOf Me.GeneralHabilitado, Me)

                If xgrid._cancelled Then
                    Call MsgBox(AppGlobals.Variables.MostrarSistema("El documento no existe.", 19), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    Return False
                End If

            End If

        Finally
            xgrid.Dispose()
        End Try
        Return True
    End Function

#Region "Metodos de Presentacion"


    ''' <summary>
    ''' Runs once per form: _isLocked is set before anything else, and sale subtypes leave with both
    ''' panel flags cleared.
    ''' </summary>
    Private Sub BuildMenus()
        Dim xFichas As Fichas

        Dim mVisible As Boolean

        If Not Me._isLocked Then
            Me._isLocked = True

            Select Case Me._subType
                Case dcSubTipoObjeto.PreciosInternos, dcSubTipoObjeto.VentaMostrador,
                dcSubTipoObjeto.VentaRefacciones, dcSubTipoObjeto.VentaServicios
                    Me._hasLinePanel = False
                    Me._hasDispatchSelection = False
                    Exit Sub
            End Select

            ' One workflow line object is advanced in turn to DireccionEntrega, Hora and
            ' Movimiento. SinProceso is read after each advance to decide whether that tab exists.
            Dim xlft As New clsLineaFlujoTrabajo(Me._workflowLine.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
            xlft.AvanzarDocumento(dcTipoObjeto.DireccionEntrega)

            mVisible = False
            If Not xlft.SinProceso Then
                Me._hasSpecialMenu = True
                xFichas = Me.ObtenerFichas()
                ' Each tab is added to a fetched copy of the tab set and stored back with
                ' EstablecerFichas; the button and its menu entry share the same number (4, 2, 3,
                ' 6, 7).
                AppGlobals.AddToolStripButtonFor(Me.Nombre, xFichas, "DireccionEntrega", 4, StringTable.GetString(-943674868), String.Empty, 4, Nothing, Nothing, 1)
                Me.EstablecerFichas(xFichas)
                Me.AgregarMenuConfig("DireccionEntrega", 4)
                mVisible = True
            End If

            xlft.AvanzarDocumento(dcTipoObjeto.Hora)
            ' The Hora tab also needs the "Captura" permission for this company, and it enables
            ' the line panel.
            If Not xlft.SinProceso And LicenseManager.HasPermission("Captura", Empresa) Then
                Me._hasLinePanel = True

                If Not Me.StepCompleted Then
                    ' Selector items are added only while the step is not completed.
                    Me.ObtenerSelector().AddObjectItem(StringTable.GetString(-943661133), dcTipoObjeto.Hora, String.Empty, True, String.Empty, 0, 0)
                End If

                xFichas = Me.ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Me.Nombre, xFichas, "Hora", 2, StringTable.GetString(-943674868), String.Empty, 2, Nothing, Nothing, 1)
                Me.EstablecerFichas(xFichas)
                Me.AgregarMenuConfig("Hora", 2)
                mVisible = True

            End If

            xlft.AvanzarDocumento(dcTipoObjeto.Movimiento)
            If Not xlft.SinProceso Then
                Me._hasDispatchSelection = True

                If Not Me.StepCompleted Then
                    Me.ObtenerSelector().AddObjectItem(StringTable.GetString(-943711011), dcTipoObjeto.Movimiento, String.Empty, True, String.Empty, 0, 0)
                End If

                xFichas = Me.ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Me.Nombre, xFichas, "Movimiento", 3, StringTable.GetString(-943674868), String.Empty, 3, Nothing, Nothing, 1)
                Me.EstablecerFichas(xFichas)
                Me.AgregarMenuConfig("Movimiento", 3)
                mVisible = True

            End If
            xlft.Dispose()
            xlft = Nothing

            ' Proceso and Condicion tabs appear only if at least one of the three earlier tabs was
            ' added.
            If mVisible Then
                xFichas = Me.ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Me.Nombre, xFichas, "Proceso", 6, StringTable.GetString(-943674868), String.Empty, 6, Nothing, Nothing, 1)
                Me.EstablecerFichas(xFichas)
                Me.AgregarMenuConfig("Proceso", 6)

                xFichas = Me.ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Me.Nombre, xFichas, "Condicion", 7, StringTable.GetString(-943674868), String.Empty, 7, Nothing, Nothing, 1)
                Me.EstablecerFichas(xFichas)
                Me.AgregarMenuConfig("Condicion", 7)

            End If

            Me.ObtenerFichas().Dibujar = True

            ' The selection panel opens only when a line or dispatch panel exists and the step is
            ' still open.
            If (Me._hasLinePanel Or Me._hasDispatchSelection) And Not Me.StepCompleted Then
                Me.MostrarSeleccionObjetos(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps the chosen object type to its helper. All three helpers get the same filters:
    ''' condition, order, contract, technician and line number set by LoadDocument.
    ''' </summary>
    Protected Overrides Sub SeleccionObjetoAccionAplicada(ByVal mNombre As String, ByVal mTipoObjeto As dcTipoObjeto)
        Select Case mTipoObjeto
            Case dcTipoObjeto.Movimiento
                Me.GetFyHelper02().SetFilters(Me._conditionIndex, Me.Indice, 0, Me._contractIndex, Me.GetPersonalControl().IndicePersonal, Me._lineNumber)
                Me.GetFyHelper02().OpenObject(True, 0)
            Case dcTipoObjeto.Hora
                Me.GetFyHelper01().SetFilters(Me._conditionIndex, Me.Indice, 0, Me._contractIndex, Me.GetPersonalControl().IndicePersonal, Me._lineNumber)
                Me.GetFyHelper01().OpenObject(True, 0)
            Case dcTipoObjeto.DireccionEntrega
                Me.GetFyHelper03().SetFilters(Me._conditionIndex, Me.Indice, 0, Me._contractIndex, Me.GetPersonalControl().IndicePersonal, Me._lineNumber)
                Me.GetFyHelper03().OpenObject(True, 0)
        End Select
        MyBase.SeleccionObjetoAccionAplicada(mNombre, mTipoObjeto)
    End Sub

    ''' <summary>
    ''' Opens the correspondence form as frm_crMensaje, attaching this document by folio when
    ''' requested.
    ''' </summary>
    Private Sub AttachDocument(ByVal pAdjuntarDocumento As Boolean)
        Dim xMensaje As frm_crMensaje

        xMensaje = CType(AppGlobals.OpenFormInstance(Me._clientIndex, "Oportunidad", Empresa, 0, -2, Me._clientIndex, 0, 0, dcTipoObjeto.Correspondencia, Me._workflowLine, Nothing, Nothing, Nothing, True, LicenseManager.CurrentUser.ID, 0, 0), frm_crMensaje)
        If pAdjuntarDocumento Then
            xMensaje.AdjuntarDocumento(Me.Indice, dcTipoObjeto.OfertaCapacitacionHorizontal, Me.GetFolioDocumento().SerieFolio, 0, dcTipoObjeto.Correspondencia)
        End If
    End Sub
#End Region

    Private Sub SetGeneralEnabled(ByVal mHabilitado As Boolean)
        Me.GeneralHabilitado(mHabilitado)

    End Sub

    ''' <summary>
    ''' Marks the form as modified, then sends Tab so focus leaves the personnel control.
    ''' </summary>
    Private Sub ActivateModifyMode(ByVal sender As System.Object, ByVal pModificando As Boolean) Handles _personalControl.Modificado
        Me.ObtenerFichas().BotonModificando(1) = True
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Same hidden/disposed guard as OnChildClosed, but only closes the form.
    ''' </summary>
    Private Sub CloseWindow(ByVal pIndice As Long, ByVal pDespachando As Boolean)
        If Not Me.Visible Or Me.IsDisposed Then
            Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub EnableModifyButton(sender As Object, pModificando As Boolean) Handles CodigoClienteControl.Modificado, FolioDocumento.Modificado
        Me.ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' Notifies the technician's linked user. Without a linked user it shows a message and stops;
    ''' the Finally still disposes the form.
    ''' </summary>
    Protected Sub AbrirEnvioNotificacion(mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        Dim xForma As New frm_flEnvioNotificacion
        Dim xIndicesPersonal() As Long

        Try

            With xForma
                ReDim xIndicesPersonal(0)
                xIndicesPersonal(0) = AppGlobals.Variables.MostrarPersonalIndiceUsuario(AppGlobals.Connection, Me.GetPersonalControl().IndicePersonal)
                If xIndicesPersonal(0) = 0 Then
                    MsgBox("La persona indicada como Técnico no tiene un usuario ligado por lo que no se podrá enviar el comprobante por correo electrónico y mediante la aplicación de escritorio del CLAVE 4.0.", MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    Exit Sub
                End If


                ' Six fields: a headline with folio and confirm-button text, three text boxes,
                ' contract plus model (only when a contract exists), and TextBox01.
                Dim xMensaje(5) As String

                xMensaje(0) = "Se liberó la orden de servicio número: " & Me.GetFolioDocumento().SerieFolio & " del sistema del CLAVE y ha pasado a la Bahía" & Me.GetConfirmButton02().Text
                xMensaje(1) = Me.GetTextBox03().Text
                xMensaje(2) = Me.GetTextBox04().Text
                xMensaje(3) = Me.GetTextBox02().Text
                If Me._contractIndex > 0 Then
                    xMensaje(4) = Me.GetTextBox06().Text + " - " & Me.GetTextBox05().Text
                Else
                    xMensaje(4) = String.Empty
                End If

                xMensaje(5) = Me.GetTextBox01().Text

                .Cargar(mLineaFlujoTrabajo.Empresa, xIndicesPersonal, xMensaje, Me.GetCodigoClienteControl().IndiceDireccion, dcTipoObjeto.OfertaCapacitacionHorizontal, mLineaFlujoTrabajo, 0)

                AppGlobals.Functions.CentrarForma(Me, xForma)

                .ShowInTaskbar = False
                .Show(Me)

                Me.GeneralHabilitado(False)

                ' Same polling wait as the cancellation form, with this form disabled until the
                ' notification form closes.
                While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While

                Me.GeneralHabilitado(True)

            End With
        Finally
            xForma.Dispose()
        End Try
    End Sub


End Class
