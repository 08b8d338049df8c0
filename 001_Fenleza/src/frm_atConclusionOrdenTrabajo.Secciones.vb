' Loads, checks and saves the single data tab of the screen that records a work order's
' conclusion, as a partial part of a frmDatos form. LoadFormState fills the tab in one of two
' ways: for a new conclusion it reads the source document, advances the workflow line and sets up
' the detail grids; for an existing conclusion it reads the saved record. Guardar runs
' ValidateForm, then SaveWorkOrderConclusion between server statements, and finally clears the
' loaded flag and closes the form. The methods share the form's fields, such as DocumentIndex,
' ContractId, CounterIndex, the workflow line, the button Tags and the time pickers. The values
' LoadFormState writes into these fields are the ones ValidateForm later checks.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura.Captura

Partial Public Class frm_atConclusionOrdenTrabajo
    Inherits frmDatos
    ''' <summary>
    ''' Loads tab IndiceFicha only once: BotonCargado guards against reloading. Only tab 1 has content. For a
    ''' new order the tab is flagged as loaded before loading begins; for an existing one, only
    ''' after loading finishes.
    ''' </summary>
    Private Sub LoadFormState(ByVal IndiceFicha As Long)
        If ObtenerFichas().BotonCargado(IndiceFicha) Then Exit Sub
        If Nuevo Then
            Select Case IndiceFicha
                Case 1
                    HasConditions = False
                    CanShowDetails = False
                    ObtenerFichas().BotonModificando(1) = False
                    ObtenerFichas().BotonCargado(1) = True
                    MostrarGuardar(True)
                    ' Tag 0 marks the selector as empty, and ValidateForm treats it that way. A
                    ' new order therefore always prompts for Button01 before it can be saved.
                    GetButton01().Tag = 0
                    GetButton01().Text = String.Empty
                    GetButton02().Tag = 0
                    GetButton02().Text = String.Empty
                    GetConclusionEditor().Hide()
                    GetPanel14().Hide()

                    ' A new conclusion starts in capture state with a fresh folio and with no
                    ' responsible or object type chosen.
                    _documentState = dcEstadoDocumento.Captura
                    GetFolioDocumento().CargarNuevo(True, String.Empty, String.Empty)
                    IndiceResponsable = 0
                    ObjectType = dcTipoObjeto.Ninguno
                    ' The source document is read by DocumentIndex, and only row 0 is used. If the
                    ' query returns no rows, Rows(0) throws; the Finally block only disposes the
                    ' table, so the exception reaches the caller.
                    Dim dtr As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943640548) & DocumentIndex, True)
                    Try
                        With dtr.Rows(0)
                            ConclusionCaption = .Item(StringTable.GetString(-943715995))
                            ContractConditionIndex = .Item(StringTable.GetString(-943699609))
                            IndiceAgente = .Item(StringTable.GetString(-943656568))
                            Quantity = .Item(StringTable.GetString(-943699599))
                            IndiceTipoServicio = .Item(StringTable.GetString(-943640437))
                            ContractId = .Item(StringTable.GetString(-943640443))
                            IndiceDocumentoFlujo = .Item(StringTable.GetString(-943656548))
                            DefaultCounter = .Item(StringTable.GetString(-943700982))
                            ConclusionDate = .Item(StringTable.GetString(-943706937))
                            _closingTime = .Item(StringTable.GetString(-943714825))
                            ContractIndex = .Item(StringTable.GetString(-943699603))
                            CounterIndex = .Item(StringTable.GetString(-943640417))
                            ' A source row with no counter index uses the document itself. The
                            ' statement built from DocumentIndex twice runs right away, while the
                            ' row is still being read.
                            If CounterIndex = 0 Then
                                CounterIndex = DocumentIndex
                                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943640407) & DocumentIndex & StringTable.GetString(-943703865) & DocumentIndex, False)
                            End If
                            ObjectSubType = .Item(StringTable.GetString(-943706931))
                            ' The CLng test maps zero or negative values to 0. Zero is the value
                            ' ValidateForm rejects as "no responsible chosen".
                            If CLng(.Item(StringTable.GetString(-943700673))) > 0 Then
                                GetResponsibleSelector().IndicePersonal = .Item(StringTable.GetString(-943700673))
                            Else
                                GetResponsibleSelector().IndicePersonal = 0
                            End If
                            ' The model text is filled only for a positive service type; otherwise
                            ' TextBox04 keeps its current text.
                            If IndiceTipoServicio > 0 Then GetTextBox04().Text = AppGlobals.Variables.MostrarModelo(AppGlobals.Connection, .Item(StringTable.GetString(-943640437)))
                            If _workflowLine IsNot Nothing Then _workflowLine.Dispose() : _workflowLine = Nothing
                            ' Any earlier workflow line is disposed before a new one is built for
                            ' DocumentIndex as object type 602.
                            _workflowLine = New clsLineaFlujoTrabajo(.Item(StringTable.GetString(-943714588)), DocumentIndex, dcTipoObjeto._602_Conclusion_OT_, AppGlobals.Connection)
                        End With
                    Finally
                        If dtr IsNot Nothing Then dtr.Dispose()
                    End Try
                    ' The workflow is advanced to type 603 first, and only then are the step and
                    ' lines loaded, so both reflect the advanced document.
                    LineaFlujoTrabajo.AvanzarDocumento(dcTipoObjeto._603_Conclusion_OT_Tecnico_)
                    LoadWorkflowStep()
                    LoadLines()
                    Dim horaInicial As DateTime = ConclusionDate
                    If Not CanShowDetails Then horaInicial = AppGlobals.Connection.HoraServidor()
                    If horaInicial < ConclusionDate Then horaInicial = ConclusionDate
                    ' Button03 keeps only the date part in its Tag. All three pickers start at the
                    ' same time and can't be set before it, with no upper bound.
                    GetButton03().Tag = horaInicial.Date
                    GetButton03().Text = AppGlobals.Functions.Formato(horaInicial.Date, tvTipoCampo.vbFecha, 0, True, False)
                    GetSeleccionarHora03().Hora = horaInicial
                    GetSeleccionarHora02().Hora = horaInicial
                    GetSeleccionarHora01().Hora = horaInicial
                    GetSeleccionarHora03().HoraMinima = horaInicial
                    GetSeleccionarHora03().HoraMaxima = Date.MaxValue
                    GetSeleccionarHora02().HoraMinima = horaInicial
                    GetSeleccionarHora02().HoraMaxima = Date.MaxValue
                    GetSeleccionarHora01().HoraMinima = horaInicial
                    GetSeleccionarHora01().HoraMaxima = Date.MaxValue
                    ' Each process flag sets up one grid with the same workflow process and
                    ' filters, but a different object type: 201, 202 or 211.
                    If _appliesToFirstProcess Then
                        GetTertiaryDetailGrid().AplicarIndiceProcesoLineaFlujoTrabajo = _workflowLine.IndiceProcesoLineaFlujoTrabajo
                        GetTertiaryDetailGrid().SetObjectFilters(Empresa, dcTipoObjeto._201_Registro_Mantenimiento_, _workflowLine.IndiceCliente, dcTipoObjeto._602_Conclusion_OT_, DocumentIndex, dcTipoObjeto._602_Conclusion_OT_)
                        GetTertiaryDetailGrid().SetFilters(ContractConditionIndex, DocumentIndex, 0, ContractId, GetResponsibleSelector().IndicePersonal, CounterIndex)
                    End If
                    If _appliesToSecondProcess Then
                        GetSecondaryDetailGrid().AplicarIndiceProcesoLineaFlujoTrabajo = _workflowLine.IndiceProcesoLineaFlujoTrabajo
                        GetSecondaryDetailGrid().SetObjectFilters(Empresa, dcTipoObjeto._202_Registro_MantenimientoCounters_, _workflowLine.IndiceCliente, dcTipoObjeto._602_Conclusion_OT_, DocumentIndex, dcTipoObjeto._602_Conclusion_OT_)
                        GetSecondaryDetailGrid().SetFilters(ContractConditionIndex, DocumentIndex, 0, ContractId, GetResponsibleSelector().IndicePersonal, CounterIndex)
                    End If
                    If _appliesToThirdProcess Then
                        GetPrimaryDetailGrid().AplicarIndiceProcesoLineaFlujoTrabajo = _workflowLine.IndiceProcesoLineaFlujoTrabajo
                        GetPrimaryDetailGrid().SetObjectFilters(Empresa, dcTipoObjeto._211_Insumos_, _workflowLine.IndiceCliente, dcTipoObjeto._602_Conclusion_OT_, DocumentIndex, dcTipoObjeto._602_Conclusion_OT_)
                        GetPrimaryDetailGrid().SetFilters(ContractConditionIndex, DocumentIndex, 0, ContractId, GetResponsibleSelector().IndicePersonal, CounterIndex)
                    End If

                    ' Under the special series each combo starts at index 0. ValidateForm rejects
                    ' index 0, so the user must change all three combos before saving.
                    If AppGlobals.Connection.SerieEspecial Then
                        GetServiceOriginCombo().SelectedIndex = 0
                        GetPriorityCombo().SelectedIndex = 0
                        GetStatusCombo().SelectedIndex = 0
                    End If
                    ' The refresh timer runs while a new conclusion is captured. It is turned off
                    ' when an existing one is shown.
                    GetRefreshTimer().Enabled = True
                Case Else
            End Select
        Else
            Select Case IndiceFicha
                Case 1
                    ' An existing conclusion is read by its own Indice. CargarCamposVentana fills
                    ' the bound screen fields first, and then the fields the screen needs are
                    ' copied from row 0.
                    Dim dtr As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943640396) & Indice, True)
                    Try
                        AppGlobals.Connection.CargarCamposVentana(Me, Campos, dtr, StringTable.GetString(-943639578), False)
                        With dtr.Rows(0)
                            ContractConditionIndex = .Item(StringTable.GetString(-943699609))
                            _closingTime = .Item(StringTable.GetString(-943714825))
                            ConclusionDate = .Item(StringTable.GetString(-943706937))
                            IndiceAgente = .Item(StringTable.GetString(-943656568))
                            Quantity = .Item(StringTable.GetString(-943699599))
                            IndiceTipoServicio = .Item(StringTable.GetString(-943640437))
                            ContractId = .Item(StringTable.GetString(-943640443))
                            IndiceDocumentoFlujo = .Item(StringTable.GetString(-943656548))
                            ' Unlike the new-order path, DocumentIndex here comes from the saved
                            ' record.
                            DocumentIndex = .Item(StringTable.GetString(-943699579))
                            GetFolioDocumento().IndiceFolio = .Item(StringTable.GetString(-943687676))
                            GetFolioDocumento().Serie = .Item(StringTable.GetString(-943715989))
                            GetFolioDocumento().Folio = .Item(StringTable.GetString(-943715995))
                            GetConclusionEditor().Show()
                            ' The editor is shown here, but only for existing conclusions; the new
                            ' path hides it.
                            GetConclusionEditor().SetValue(.Item(StringTable.GetString(-943714845)), tvTipoCampo.vbFechaHora, .Item(StringTable.GetString(-943704649)))
                            ClientId = .Item(StringTable.GetString(-943716875))
                            IndiceResponsable = .Item(StringTable.GetString(-943689321))
                            _documentState = .Item(StringTable.GetString(-943687729))
                            GetFolioDocumento().EstadoDocumento(_documentState, Date.MinValue)
                            GetButton01().Tag = CLng(.Item(StringTable.GetString(-943693849)))
                            GetButton01().Text = .Item(StringTable.GetString(-943639565))
                            GetResponsibleSelector().IndicePersonal = .Item(StringTable.GetString(-943700673))
                            ContractIndex = .Item(StringTable.GetString(-943699603))
                            ObjectSubType = .Item(StringTable.GetString(-943706931))
                            ' The pickers' outer limits are clamped to a range they can hold.
                            ' DateTime.MinValue's year 1 becomes 1900, giving 1900-01-01 00:00:00.
                            ' MaxValue's year 9999 becomes 5000, giving 5000-12-31 23:59:59.
                            Dim minimo As DateTime = DateTime.MinValue
                            Dim horaMinima As New DateTime(IIf(minimo.Year < 1900, 1900, minimo.Year), minimo.Month, minimo.Day, minimo.Hour, minimo.Minute, minimo.Second)
                            Dim maximo As DateTime = DateTime.MaxValue
                            Dim horaMaxima As New DateTime(IIf(maximo.Year > 5000, 5000, maximo.Year), maximo.Month, maximo.Day, maximo.Hour, maximo.Minute, maximo.Second)
                            GetSeleccionarHora03().HoraMinima = horaMinima
                            GetSeleccionarHora03().HoraMaxima = horaMaxima
                            ' Picker 02 may not go before picker 03, and picker 01 may not go
                            ' before picker 02. These limits read the pickers' Hora values at this
                            ' point, which come before the saved values are assigned below.
                            GetSeleccionarHora02().HoraMinima = GetSeleccionarHora03().Hora
                            GetSeleccionarHora02().HoraMaxima = horaMaxima
                            GetSeleccionarHora01().HoraMinima = GetSeleccionarHora02().Hora
                            GetSeleccionarHora01().HoraMaxima = horaMaxima
                            ' Button03's Tag and text take the date part of the same field that
                            ' picker 02 receives.
                            GetButton03().Tag = CDate(.Item(StringTable.GetString(-943715924))).Date
                            GetButton03().Text = AppGlobals.Functions.Formato(CDate(.Item(StringTable.GetString(-943715924))).Date, tvTipoCampo.vbFecha, 0, True, False)
                            GetSeleccionarHora02().Hora = .Item(StringTable.GetString(-943715924))
                            GetSeleccionarHora03().Hora = .Item(StringTable.GetString(-943687687))
                            GetSeleccionarHora01().Hora = .Item(StringTable.GetString(-943687693))
                            ' One toolbar button depends on the licence permission for the
                            ' company; another is always hidden.
                            AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943684645), LicenseManager.HasPermission(StringTable.GetString(-943640061), Empresa), True)
                            AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943682002), False, True)
                            If LineaFlujoTrabajo IsNot Nothing Then LineaFlujoTrabajo.Dispose() : LineaFlujoTrabajo = Nothing
                            ' The workflow line for an existing conclusion is built from its own
                            ' Indice as type 603, and the folio then shows that step's state.
                            LineaFlujoTrabajo = New clsLineaFlujoTrabajo(.Item(StringTable.GetString(-943714588)), Indice, dcTipoObjeto._603_Conclusion_OT_Tecnico_, AppGlobals.Connection)
                            GetFolioDocumento().EstadoPaso(LineaFlujoTrabajo)
                            If AppGlobals.Connection.SerieEspecial Then
                                ' The totals panel is shown only when the stored origin value is
                                ' non-empty.
                                GetTotalsPanel().Visible = CStr(.Item(StringTable.GetString(-943640008))).Length > 0
                                AppGlobals.SelectComboValue(GetServiceOriginCombo(), .Item(StringTable.GetString(-943640008)))
                                AppGlobals.SelectComboValue(GetPriorityCombo(), .Item(StringTable.GetString(-943640014)))
                                AppGlobals.SelectComboValue(GetStatusCombo(), .Item(StringTable.GetString(-943639988)))
                            End If
                        End With
                    Finally
                        If dtr IsNot Nothing Then dtr.Dispose()
                    End Try
                    LoadWorkflowStep()
                    LoadLines()
                    GetPanel14().Hide()
                    ' Button02 is reset to Tag 0 and empty text. ValidateForm will then ask for it
                    ' whenever ObjectType is positive.
                    GetButton02().Tag = 0

                    GetPanel15().Hide()
                    GetButton02().Text = String.Empty

                    ObjectType = dcTipoObjeto.Ninguno
                    ' Notes are attached under object type 601 with this conclusion's Indice.
                    AppGlobals.ShowNotesForType(Me, dcTipoObjeto._601_Conclusion_OT_, Indice)
                    GetRefreshTimer().Enabled = False
                Case Else
            End Select
            ' Unlike the new path, these flags are set for every tab index, including ones with no
            ' content.
            ObtenerFichas().BotonModificando(IndiceFicha) = False
            ObtenerFichas().BotonCargado(IndiceFicha) = True
        End If
    End Sub
    ''' <summary>
    ''' Saves the conclusion and closes the form. A new order that has not been modified returns
    ''' False without saving. A failed check or a failed save also returns False and leaves the form
    ''' open.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        If Nuevo And Not ObtenerFichas().BotonModificando(1) Then Return False
        If Not ValidateForm(1) Then Return False
        ' The wait state is turned on here and is turned off again on both the failure path and
        ' the success path.
        Espera_Guardar(True)
        ' A server statement runs before SaveWorkOrderConclusion. A different statement runs if
        ' the save fails, and a third runs if it succeeds.
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
        If Not SaveWorkOrderConclusion(1) Then
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943712770), False)
            Espera_Guardar(False)
            Return False
        End If
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
        GetRefreshTimer().Enabled = True
        ' Guardado is called while Nuevo still holds its original value, so it can tell whether
        ' this save created the record.
        Guardado(Indice, Nuevo)
        Espera_Guardar(False)
        If Nuevo Then
            ' Only a newly created conclusion moves the open entry from IndiceOrigen to the new
            ' Indice.
            AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice, 0)
        End If
        ' Clearing the loaded flag means a later LoadFormState reloads tab 1 through the
        ' existing-record branch instead of skipping it.
        If Nuevo Then Nuevo = False : ObtenerFichas().BotonCargado(1) = False
        AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943639994))
        ' The second tracker name is built from IndiceDocumentoFlujo, so only trackers tied to
        ' this workflow document are disposed.
        AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943639956) & IndiceDocumentoFlujo)
        ObtenerFichas().BotonModificando(1) = False
        MostrarGuardar(False)
        Close()
        ' The base Guardar result is returned after the form has been closed.
        Return MyBase.Guardar
    End Function
    ''' <summary>
    ''' Checks tab IndiceFicha before saving. An unmodified tab always passes. The checks run in this order,
    ''' and the first failure stops the save: the time pickers, the screen fields, the conclusion
    ''' text, the responsible, the two selectors, the capture cells, the counter readings, the
    ''' invoice folio prompt, and the special-series combos.
    ''' </summary>
    Private Function ValidateForm(ByVal IndiceFicha As Long) As Boolean
        If Not ObtenerFichas().BotonModificando(IndiceFicha) Then Return True
        Select Case IndiceFicha
            Case 1
                GetSeleccionarHora03().ValidarHora()
                GetSeleccionarHora02().ValidarHora()
                GetSeleccionarHora01().ValidarHora()
                ' The bound screen fields are checked next. On failure the tab holding the field
                ' is selected, the message is shown and focus moves to the field.
                Dim vcs As ValidacionCampo = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, StringTable.GetString(-943639578), False)
                If Not vcs.Valido Then
                    ObtenerFichas().BotonSeleccionado(False, False) = vcs.IndiceContenido
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943667312), vcs.MensajeError), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(vcs.Objeto, True)
                    Return False
                End If
                If GetConclusionTextBox().Text.Length = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 18, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(GetConclusionTextBox(), True)
                    Return False
                End If
                If GetResponsibleSelector().IndicePersonal = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 7, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    Return False
                End If
                ' An empty Button01 first opens its selector through ProcessAction. The save fails
                ' only if the Tag is still 0 afterwards.
                If CLng(GetButton01().Tag) = 0 Then
                    ProcessAction(GetButton01().Name)
                    If CLng(GetButton01().Tag) = 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 5, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        Return False
                    End If
                End If
                ' Button02 is required only when ObjectType is positive. It gets the same chance
                ' to open its selector before the save fails.
                If CLng(GetButton02().Tag) = 0 And ObjectType > 0 Then
                    ProcessAction(GetButton02().Name)
                    If CLng(GetButton02().Tag) = 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 3, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        Return False
                    End If

                End If
                ' A failed cell check selects tab 1 before the save is stopped.
                If Not ValidarCeldasCaptura(GetCaptura(), IndiceFicha, True) Then ObtenerFichas().BotonSeleccionado(False, False) = 1 : Return False
                If HasConditions Then
                    ' Counter checks apply only to lines whose additional flag is 0. Each reading
                    ' is verified as the final counter for ContractId at picker 02's time. The
                    ' first rejected line is selected and the capture grid is unlocked so the user
                    ' can correct it.
                    For Each lns As capLinea In GetCaptura().Lineas
                        If lns.Adicional(StringTable.GetString(-943640565)) = 0 Then
                            If Not AppGlobals.Connection.VerificarContador(ContractId, lns.ID, CombinarFechaHora(GetSeleccionarHora02().Hora), lns.Valor(StringTable.GetString(-943679553)), srTipoContadorAplicado._1_Final, lns.Adicional(StringTable.GetString(-943679553))) Then
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 9, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                                ObtenerFichas().BotonSeleccionado(False, False) = 1
                                GetCaptura().LineaSeleccionada = lns.Index
                                GetCaptura().Bloqueado = False
                                Return False
                            End If
                        End If
                    Next
                    ' Every line whose value is zero raises its own Yes/No question, with No as
                    ' the default. Answering No unlocks the grid and stops the save; Yes moves on
                    ' to the next line.
                    For Each lnsy As capLinea In GetCaptura().Lineas
                        If CDec(lnsy.Valor(StringTable.GetString(-943679553))) = 0 Then
                            AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 10, String.Empty), MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, StringTable.GetString(-943712925))
                            If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then GetCaptura().Bloqueado = False : Return False
                        End If
                    Next
                End If
                ' With no responsible index and no invoice folio, the user is asked whether to
                ' enter one. Yes opens the folio entry and stops this save; No lets the save go on
                ' without a folio.
                If IndiceResponsable = 0 And GetInvoiceFolioTextBox().Text.Length = 0 Then
                    AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 2, String.Empty), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, StringTable.GetString(-943712925))
                    If AppGlobals.LastMsgBoxResult = MsgBoxResult.Yes Then ProcessAction(GetInvoiceFolioTextBox().Name) : Return False
                End If
                ' Under the special series all three combos need a selected item past index 0. The
                ' placeholder at index 0 counts as empty.
                If AppGlobals.Connection.SerieEspecial Then
                    If GetServiceOriginCombo().SelectedItem Is Nothing OrElse GetServiceOriginCombo().SelectedIndex = 0 _
                        OrElse GetPriorityCombo().SelectedItem Is Nothing OrElse GetPriorityCombo().SelectedIndex = 0 _
                        OrElse GetStatusCombo().SelectedItem Is Nothing OrElse GetStatusCombo().SelectedIndex = 0 Then
                        MsgBox(StringTable.GetString(-943639928), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        Return False
                    End If
                End If
            Case Else

        End Select

        Return True
    End Function
End Class
