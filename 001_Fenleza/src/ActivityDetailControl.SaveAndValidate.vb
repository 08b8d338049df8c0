' Runs the selection dialogs, input validation and saving for the activity detail control.
' OpenSelector opens a general selection window chosen by control name and passes OnSelectionMade
' as the callback. That callback writes the chosen row into text boxes and button Text/Tag, sets
' _dateChanged and raises ChangeNotifier. TrySave does nothing until _dateChanged is set; it then
' calls ValidateInput, which may reopen selectors or a date picker, and runs SaveTracking between
' statements on the shared connection. Within a save, the busy state is switched on before it is
' switched off.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public NotInheritable Class ActivityDetailControl
    Inherits UserControl

#Region "Declaraciones"
#End Region

#Region "Ventanas de Selección"
    ''' <summary>
    ''' controlName is compared against decoded names, and each case passes a distinct number (1 to
    ''' 5) as the selection id that OnSelectionMade later switches on.
    ''' </summary>
    Private Sub OpenSelector(ByVal controlName As String)
        ' Ignores calls made before the control has been initialized, so no dialog opens during
        ' setup.
        If Not _initialized Then Exit Sub
        Dim results As Collection
        Dim filter As String
        Dim table As DataTable

        results = New Collection
        Select Case controlName
            Case StringDecoder.GetString(-943671023)
                ' The contacts list is loaded into results first; the dialog opens only when at
                ' least one entry came back, otherwise focus moves on to the next box.
                AppGlobals.Variables.MostrarContactosCliente(AppGlobals.Connection, results, _clientId, dcTipoObjeto.Propietarios)
                If results.Count > 0 Then
                    AppGlobals.General.SeleccionGeneral(AddressOf NotifyBusy, tsgTipoSeleccion.propCliDes, _clientId2, 0, 0, AddressOf OnSelectionMade, True, 1, "", results, 0, False, "", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661079), 1, ""), Me.FindForm(), Nothing, False)
                Else
                    AppGlobals.Functions.DarFoco(GetTextBoxSecond(), False)
                End If
            Case StringDecoder.GetString(-943654494)
                AppGlobals.Variables.MostrarTelefonosCliente(AppGlobals.Connection, results, _clientId)
                If results.Count > 0 Then
                    AppGlobals.General.SeleccionGeneral(AddressOf NotifyBusy, tsgTipoSeleccion.propCliDes, _clientId2, 0, 0, AddressOf OnSelectionMade, True, 2, "", results, 0, False, "", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661079), 2, ""), Me.FindForm(), Nothing, False)
                Else
                    AppGlobals.Functions.DarFoco(GetTextBoxFirst(), False)
                End If
            Case StringDecoder.GetString(-943607372)
                ' Passes the current Tag of the tertiary button as a numeric argument, so that
                ' button's Tag must hold a value CLng accepts, with 0 when nothing is chosen.
                AppGlobals.General.SeleccionGeneral(AddressOf NotifyBusy, tsgTipoSeleccion.AMGetMotriz, _clientId2, 0, CLng(GetButtonTertiary().Tag), AddressOf OnSelectionMade, True, 3, "", Nothing, 0, False, "", "", Me.FindForm(), Nothing, False)
            Case StringDecoder.GetString(-943607714)
                ' The filter is assembled in three stages: a prefix, one fragment per row returned
                ' by the query below, and a suffix, after which object-type rules may append to it
                ' or replace it.
                filter = StringDecoder.GetString(-943657976)
                table = Nothing
                Select Case _currentObjectType
                    Case dcTipoObjeto.acEntrega
                        ' The query differs by object type only in the numeric values inserted.
                        ' ftReparto keys on the workflow step index instead of _entityId, and any
                        ' other object type runs no query and adds no rows.
                        table = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943638058) & _entityId & StringDecoder.GetString(-943670263) & 9 & StringDecoder.GetString(-943708889) & 9 & StringDecoder.GetString(-943660922) & CByte(9) & StringDecoder.GetString(-943660867), True)
                    Case dcTipoObjeto.acDevolucionContenidos, dcTipoObjeto.acRevisionContenidos
                        table = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943638058) & _entityId & StringDecoder.GetString(-943670263) & 9 & StringDecoder.GetString(-943708889) & 9 & StringDecoder.GetString(-943660922) & CByte(4) & StringDecoder.GetString(-943660867), True)
                    Case dcTipoObjeto.ftReparto
                        table = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943638058) & _workflowLine.IndicePasoFlujoTrabajo & StringDecoder.GetString(-943670263) & 11 & StringDecoder.GetString(-943708889) & 9 & StringDecoder.GetString(-943660922) & CByte(26) & StringDecoder.GetString(-943660867), True)
                End Select
                If Not table Is Nothing Then
                    For Each row As DataRow In table.Rows
                        filter &= StringDecoder.GetString(-943717017) & CStr(row(StringDecoder.GetString(-943716875)))
                    Next
                    ' The table is disposed only when a query ran, after its rows have been copied
                    ' into the filter text.
                    table.Dispose()
                End If
                filter &= StringDecoder.GetString(-943695351)
                table = Nothing
                Select Case _currentObjectType
                    Case dcTipoObjeto.acDevolucionContenidos, dcTipoObjeto.acRevisionContenidos
                        filter &= StringDecoder.GetString(-943446533)
                    Case dcTipoObjeto.acEntrega
                        If _stepState = flEstadoPaso.Terminado Then
                            filter &= StringDecoder.GetString(-943447028)
                        Else
                            filter &= StringDecoder.GetString(-943446533)
                        End If
                    Case dcTipoObjeto.acRecibo
                        Select Case _activityType
                            Case acTipoActividad.acEntrega
                                ' For acRecibo and ctGuiaEnvioMovimiento the filter is replaced
                                ' outright, which discards the prefix, rows and suffix built
                                ' above. For an acRecibo with any other activity type, the built
                                ' filter is kept unchanged.
                                filter = StringDecoder.GetString(-943446995)
                            Case acTipoActividad.ctVariosPaquetesRelacionadosValorContenidos
                                filter = StringDecoder.GetString(-943446981)
                        End Select
                    Case dcTipoObjeto.ctGuiaEnvioMovimiento
                        If _stepState = flEstadoPaso.Terminado Then
                            filter = StringDecoder.GetString(-943446968)
                        Else
                            filter = StringDecoder.GetString(-943446995)
                        End If
                End Select
                ' Only the listed object types open the service selector; ftReparto uses the
                ' delivery variant, and any other type opens nothing.
                Select Case _currentObjectType
                    Case dcTipoObjeto.ctGuiaEnvioMovimiento, dcTipoObjeto.acEntrega, dcTipoObjeto.acRecibo, dcTipoObjeto.acDevolucionContenidos, dcTipoObjeto.acRevisionContenidos
                        AppGlobals.General.SeleccionGeneral(AddressOf NotifyBusy, tsgTipoSeleccion.AMGetServiciosMensajeria, _clientId2, 0, CLng(GetButtonQuaternary().Tag), AddressOf OnSelectionMade, True, 4, filter, Nothing, 0, False, "", "", Me.FindForm(), Nothing, False)
                    Case dcTipoObjeto.ftReparto
                        AppGlobals.General.SeleccionGeneral(AddressOf NotifyBusy, tsgTipoSeleccion.AMGetServiciosMensajeriaEntrega, _clientId2, 0, CLng(GetButtonQuaternary().Tag), AddressOf OnSelectionMade, True, 4, filter, Nothing, 0, False, "", "", Me.FindForm(), Nothing, False)
                End Select
            Case StringDecoder.GetString(-943441678)
                AppGlobals.General.SeleccionGeneral(AddressOf NotifyBusy, tsgTipoSeleccion.AMGetGuiasSeguimiento, _clientId2, 0, CLng(GetButtonThird().Tag), AddressOf OnSelectionMade, True, 5, StringDecoder.GetString(-943446958), Nothing, 0, False, "", "", Me.FindForm(), Nothing, False)
        End Select
        ' Only the contact and phone cases fill results. Its celValores items are disposed from
        ' the last index down to 1, the first index of a Collection, so the collection is empty
        ' when the loop ends.
        Do While results.Count > 0
            CType(results(results.Count), celValores).Dispose()
            results.Remove(results.Count)
        Loop
    End Sub
    ''' <summary>
    ''' Called back by the selection window; selectionId is the number that OpenSelector passed for
    ''' that window. Only the first selected row is used, and an empty selection changes nothing,
    ''' not even the dirty flag.
    ''' </summary>
    Private Sub OnSelectionMade(ByVal index As Long, ByVal selectionId As Integer, ByVal values As Collection, ByRef cancel As Boolean)
        If values.Count = 0 Then Exit Sub
        Dim item As celValores
        item = CType(values(1), celValores)
        Select Case selectionId
            Case 1
                GetTextBoxThird().Text = item.ColN(2)
                GetTextBoxFifth().Text = item.ColN(1)
                ' Storing the contact's index in CurrentRecordId is what lets ValidateInput skip
                ' its missing-contact question.
                CurrentRecordId = item.Indice
                AppGlobals.Functions.DarFoco(GetTextBoxSecond(), False)
            Case 2
                GetTextBoxSecond().Text = item.ColN(2)
                AppGlobals.Functions.DarFoco(GetTextBoxFirst(), False)
            Case 3
                ShowUserName(item.Indice) : AppGlobals.Functions.DarFoco(GetTextBoxFirst(), False)
            Case 4
                GetButtonQuaternary().Text = item.ColN(1)
                GetButtonQuaternary().Tag = item.Indice
                ' Column 2 of the chosen service is kept as _clickCount; the secondary and fourth
                ' buttons are enabled only when it equals 1. For example, a value of 2 disables
                ' both, and TrySave will then not close the form unless the object type is one of
                ' its three listed types.
                _clickCount = CByte(item.ColN(2))

                GetButtonSecondary().Enabled = (_clickCount = 1)
                GetButtonFourth().Enabled = (_clickCount = 1)

                AppGlobals.Functions.DarFoco(GetTextBoxFirst(), False)
            Case 5
                GetButtonThird().Text = item.ColN(2)
                GetButtonThird().Tag = item.Indice : AppGlobals.Functions.DarFoco(GetTextBoxThird(), False)
        End Select
        item = Nothing

        'Asignación.-
        _dateChanged = True
        If ChangeNotifierEvent IsNot Nothing Then ChangeNotifierEvent.Invoke(True)
    End Sub
#End Region

#Region "Ajustes Temporales para el Usuario"
    ''' <summary>
    ''' The busy call saves the previous status text returned by SetFormBusy, and the non-busy call
    ''' restores it. A hidden control skips both, which also leaves _previousStatus unchanged.
    ''' </summary>
    Private Sub SetBusyStatus(ByVal busy As Boolean)
        If Not Me.Visible Then Exit Sub
        If busy Then
            _previousStatus = AppGlobals.SetFormBusy(Me.FindForm(), busy, "", "")
        Else
            AppGlobals.SetFormBusy(Me.FindForm(), busy, _previousStatus, "")
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Returns True without touching the database when nothing has changed, and False when
    ''' validation or SaveTracking fails.
    ''' </summary>
    Public Function TrySave(ByVal useTransaction As Boolean) As Boolean
        If Not _dateChanged Then Return True

        'Comprobación.-
        If Not ValidateInput() Then Return False

        ' In a single-line If, every statement after the colon depends on the condition, so the
        ' busy state is set only when useTransaction is True. The same holds for the failure and
        ' success branches below.
        If useTransaction Then AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False) : SetBusyStatus(True)

        'Validación del Cierre.-
        If DateRequesterEvent IsNot Nothing Then DateRequesterEvent.Invoke(CDate(GetButtonSecondary().Tag))

        If Not SaveTracking() Then
            If useTransaction Then AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943712770), False) : SetBusyStatus(False)
            Return False
        End If

        If useTransaction Then AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False) : SetBusyStatus(False)

        'Enviar Correo.-
        If _activityType = acTipoActividad.acDiagnostico And GetCheckBoxEnabled().Checked And AppGlobals.MainForm.AccountVerified Then
            Using frm As New Fenleza.frm_flEnvioNotificacion
                With frm
                    Dim dvr(4) As String

                    dvr(0) = StringDecoder.GetString(-943607503)
                    dvr(1) = GetTextBoxThird().Text
                    dvr(2) = GetTextBoxSecond().Text
                    dvr(3) = GetTextBoxFifth().Text
                    dvr(4) = GetTextBoxFirst().Text

                    .Cargar(_clientId2, New Long() {CLng(GetButtonTertiary().Tag)}, dvr, 0, dcTipoObjeto.acDiagnostico, Nothing, 0)
                    If Not .EnviarMensajes(False) Then MsgBox(StringDecoder.GetString(-943446944), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                End With
            End Using
        End If

        AppGlobals.ResetMainSession()

        'Modificacion.-
        _dateChanged = False
        If ChangeNotifierEvent IsNot Nothing Then ChangeNotifierEvent.Invoke(False)
        AppGlobals.Functions.QuitarValidacion(Me)
        GetSaveButton().Enabled = False

        ' The form closes after a save when _clickCount is 1 or the object type is
        ' ctGuiaEnvioMovimiento, ftReparto or acRecibo; otherwise it stays open with the save
        ' button disabled.
        If _clickCount = 1 Or (_currentObjectType = dcTipoObjeto.ctGuiaEnvioMovimiento Or _currentObjectType = dcTipoObjeto.ftReparto Or _currentObjectType = dcTipoObjeto.acRecibo) Then
            Me.FindForm().Close()
        End If
        Return True

    End Function
    ''' <summary>
    ''' Returns False whenever a check fails or the user must act again. It can open selectors and
    ''' the date picker, so it is interactive rather than a pure check.
    ''' </summary>
    Public Function ValidateInput() As Boolean
        ' While the extra panel is visible, a zero Tag on the tertiary button fails validation
        ' without any message.
        If GetPanelExtra().Visible Then
            If CLng(GetButtonTertiary().Tag) = 0 Then Return False 'Validar Control.-
        End If
        Dim vcr As ValidacionCampo
        vcr = AppGlobals.Connection.ValidarCamposVentana(Me, FieldCollection, StringDecoder.GetString(-943606045), False)
        If Not vcr.Valido Then : MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943667312), CInt(vcr.MensajeError)), MsgBoxStyle.Information, StringDecoder.GetString(-943712925)) : AppGlobals.Functions.DarFoco(vcr.Objeto, True) : Return False : End If
        Dim cancel As Boolean
        cancel = False
        If SaveValidatingEvent IsNot Nothing Then SaveValidatingEvent.Invoke(cancel)
        ' Exit Function returns the Boolean default, False, so a listener that leaves cancel True
        ' stops the save.
        If cancel Then Exit Function
        Select Case _currentObjectType
            Case dcTipoObjeto.acEntrega, dcTipoObjeto.acDevolucionContenidos, dcTipoObjeto.ctGuiaEnvioMovimiento, dcTipoObjeto.ftReparto
                If CurrentRecordId = 0 And GetTextBoxThird().Text.Length = 0 Then
                    AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 2, ""), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringDecoder.GetString(-943712925))
                    ' Answering Yes opens the selector and returns False, so the user has to save
                    ' again after choosing. Answering No lets validation continue without a
                    ' contact.
                    If AppGlobals.LastMsgBoxResult = MsgBoxResult.Yes Then OpenSelector(GetTextBoxThird().Name) : Exit Function
                End If
        End Select

        If _currentObjectType <> dcTipoObjeto.ctGuiaEnvioMovimiento Then
            ' The selector may set the Tag through OnSelectionMade, so the Tag is checked again
            ' afterwards. It fails only if it is still 0 at that point.
            If CLng(GetButtonQuaternary().Tag) = 0 Then
                OpenSelector(GetButtonQuaternary().Name)
                If CLng(GetButtonQuaternary().Tag) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 1, ""), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Return False
                End If
            End If
        End If

        Select Case _currentObjectType
            Case dcTipoObjeto.acEntrega, dcTipoObjeto.acRecibo
                If _clickCount = 2 And _stepState <> flEstadoPaso.Terminado Then
                    AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 4, ""), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringDecoder.GetString(-943712925))
                    ' Answering No clears the chosen service and re-enables the secondary button,
                    ' so a different service must be picked before saving.
                    If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then : GetButtonQuaternary().Tag = 0 : GetButtonQuaternary().Text = "" : GetButtonSecondary().Enabled = True : Return False : End If
                End If
        End Select
        Select Case _currentObjectType
            Case dcTipoObjeto.ctGuiaEnvioMovimiento
                ' A ctGuiaEnvioMovimiento with activity acEntrega is the only case that skips
                ' picking the date; every other case must complete PickDateTime.
                If _activityType <> acTipoActividad.acEntrega Then
                    If Not PickDateTime(GetButtonSecondary()) Then Return False
                End If
            Case Else
                If Not PickDateTime(GetButtonSecondary()) Then Return False
        End Select
        If _activityType = acTipoActividad.acDiagnostico Then
            If Not _productTracking Is Nothing Then
                ' VB And evaluates both sides, so ComprobarDatos always runs. The save is blocked
                ' only when the data fails that check and Modificado is set, and the product
                ' tracking view is then reopened.
                If Not _productTracking.ComprobarDatos() And _productTracking.Modificado Then : MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 5, ""), MsgBoxStyle.Information, StringDecoder.GetString(-943712925)) : ShowProductTracking() : Return False : End If
            End If
        End If

        Return True
    End Function
End Class
