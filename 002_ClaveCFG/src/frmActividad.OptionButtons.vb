' Drives the editing behaviour of an activity form. It enters and leaves edit mode, keeps two
' monthly checkboxes mutually exclusive, and routes numbered buttons to list operations on
' ListView slots. Each button's Name ends in two digits that pick the slot. First-option buttons
' open a shared selection dialog, seeded per slot with extra pseudo-rows and a skip array, and
' PopulateListView receives the chosen rows back to fill the slot's ListView. Checkbox changes and
' list additions flag record 1 in the record list, and Cancelar reads that flag to choose between
' reloading the activity and simply closing or leaving edit mode.
Imports DrataLor

Partial Public Class frmActividad
    Inherits frmDatos

    ''' <summary>
    ''' Only content index 1 moves focus, to the name control with its text selected so typing
    ''' replaces it; every index then shows the save controls and resyncs the two monthly
    ''' checkboxes.
    ''' </summary>
    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(ctrNombre(), False)
                ctrNombre().SelectAll()
        End Select
        MostrarGuardar(True)

        ' Each checkbox is disabled while the other is checked, so Mensualidad checked leaves
        ' Mensualidad enabled (and able to be cleared) but Mensualizable disabled; if neither is
        ' checked both stay enabled.
        ctrMensualidad().Enabled = Not ctrMensualizable().Checked
        ctrMensualizable().Enabled = Not ctrMensualidad().Checked
    End Sub

    ''' <summary>
    ''' An unflagged record 1 means none of this file's handlers recorded a change, so a new record
    ''' just closes the form and an existing one only hides the save controls.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If Not GetRecordList().IsFlaggedById(1L) Then
            If TotalNuevo Then
                Close()
            Else
                MostrarGuardar(False)
            End If
        Else
            ' A flagged record is unlocked before LoadActivity reloads activity 1, and the save
            ' controls are hidden afterwards.
            GetRecordList().SetLockedById(1L, False)
            LoadActivity(1L)
            MostrarGuardar(False)
        End If
    End Sub

    Private Sub InitializeIfReady(ByVal sender As Object, ByVal e As System.EventArgs) Handles summaryCheck.CheckedChanged, _ctrMensualidad.CheckedChanged, _ctrMensualizable.CheckedChanged, _ctrComercializable.CheckedChanged
        ' Or evaluates all three properties; the handler does nothing unless the form is loaded,
        ' activated and not in the middle of loading, so values set while loading never flag the
        ' record.
        If Not Cargado Or Not Activado Or Cargando Then Return
        GetRecordList().SetFlaggedById(1L, True)
        ' UpdateControlStates can set Checked on the monthly checkboxes, which raises
        ' CheckedChanged again and re-enters this handler; the second pass finds the states
        ' already consistent and makes no further changes.
        UpdateControlStates()
    End Sub

    ''' <summary>
    ''' Order matters: Mensualidad is tested before Mensualizable. If both arrive checked,
    ''' Mensualizable is cleared and disabled, then the second test sees it unchecked and enables
    ''' Mensualidad, so Mensualidad wins.
    ''' </summary>
    Private Sub UpdateControlStates()
        If ctrComercializable().Checked Then
            ctrReferencia().Show()
        Else
            ctrReferencia().Hide()
        End If

        If ctrMensualidad().Checked Then
            ctrMensualizable().Checked = False
            ctrMensualizable().Enabled = False
        Else
            ctrMensualizable().Enabled = True
        End If

        If ctrMensualizable().Checked Then
            ctrMensualidad().Checked = False
            ctrMensualidad().Enabled = False
        Else
            ctrMensualidad().Enabled = True
        End If

        If ctrSerieEspecial().Checked Then
            GetSummaryPanel().Show()
        Else
            GetSummaryPanel().Hide()
        End If
    End Sub

    Private Sub OnFirstOptionClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCampoAniosEscolares.Click, cmdCampoMMTextoAdaptado.Click, cmdGradoResumen1.Click, cmdPropositosCRubroEvaluacion.Click, cmdPropositosCSugerencia2.Click, cmdGrado1.Click, cmdPropositosCEscaladegraduacion.Click, cmdCampoNivelEducativo.Click, cmdActividadEstado.Click, cmdActividad.Click, primaryButton.Click, acceptButton.Click
        ' The last two characters of the button's Name are parsed as the slot number, so a name
        ' ending in "07" gives slot 7; CInt throws if those characters are not numeric.
        Dim tag As String = CType(sender, Button).Name
        ShowSelectionDialog(CInt(tag.Substring(tag.Length - 2)))
    End Sub

    Private Sub OnSecondOptionClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCampoSubCampo.Click, cmdCampoMMAsepto.Click, cmdGradoResumen2.Click, cancelButton.Click, cmdPropositosCSugerencia1.Click, cmdGrado2.Click, cmdPropositosCCriteriosdegraduacion.Click, cancelButton2.Click
        ' Same two-character suffix scheme as OnFirstOptionClick, and the third and fourth
        ' handlers below use it too, sending the slot to RemoveListItem, MoveItemUp or
        ' MoveItemDown.
        Dim tag As String = CType(sender, Button).Name
        RemoveListItem(CInt(tag.Substring(tag.Length - 2)))
    End Sub

    Private Sub OnThirdOptionClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCampoMMMedio.Click, refreshButton.Click, cmdGrado3.Click
        Dim tag As String = CType(sender, Button).Name
        MoveItemUp(CInt(tag.Substring(tag.Length - 2)))
    End Sub

    Private Sub OnFourthOptionClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCampoMMRecurso.Click, deleteButton.Click, cmdGrado4.Click
        Dim tag As String = CType(sender, Button).Name
        MoveItemDown(CInt(tag.Substring(tag.Length - 2)))
    End Sub

    ''' <summary>
    ''' Adds a pseudo-row keyed by the negated enum value, so an enum value of 3 gives key -3;
    ''' CShort throws OverflowException for values outside the Short range. Column 1 holds the
    ''' display text and the original name goes in column 7.
    ''' </summary>
    Private Sub AddActivityConfigItem(ByVal Filas As Collection, ByVal Indice As [Estructuras].acConfiguracionActividad, ByVal NombreOriginal As String)
        Filas.Add(New [Estructuras].celValores(-1 * CShort(Indice), FormManager.Variables.MostrarConfiguracionActividad(Indice), String.Empty, String.Empty, String.Empty, String.Empty, NombreOriginal, String.Empty))
    End Sub

    ''' <summary>
    ''' Unlike AddActivityConfigItem, the key is the enum value unchanged and no original name is
    ''' stored.
    ''' </summary>
    Private Sub AddObjectTypeItem(ByVal Filas As Collection, ByVal Indice As [Estructuras].dcTipoObjeto)
        Filas.Add(New [Estructuras].celValores(Indice, FormManager.Variables.MostrarTipoObjeto(Indice), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
    End Sub

    ''' <summary>
    ''' Builds the extra rows and skip array for the slot, then calls SeleccionGeneral with
    ''' PopulateListView as the callback for the chosen rows. Slot 4 and any unlisted slot open
    ''' nothing. Once the call returns, every row added here is disposed.
    ''' </summary>
    Private Sub ShowSelectionDialog(ByVal ID As Integer)
        Dim I As Boolean
        Dim Filas As New Collection
        Dim Saltar() As Long

        ' Saltar starts as a zero-length array rather than Nothing; the slots that pass it first
        ' hand it to ProcesarIndiceSaltar along with their own ListView.
        ReDim Saltar(-1)
        Select Case ID
            Case 1
                FormManager.Functions.ProcesarIndiceSaltar(Saltar, cmbElemento1())
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnAcumMano, StringResolver.Decode(-2072623833))
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnAcumEntr, StringResolver.Decode(-2072623833))
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnCE, StringResolver.Decode(-2072623833))
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnCS, StringResolver.Decode(-2072623833))
                ' The utnCSE row is offered in slot 1 only when the connection has SerieEspecial
                ' set; slot 14 adds it unconditionally.
                If FormManager.Connection.SerieEspecial Then AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnCSE, StringResolver.Decode(-2072623833))
                FormManager.General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), [Estructuras].tsgTipoSeleccion.sgtCentroCosto, Empresa, Indice, 0, New clsGeneral.SeleccionadosEventHandler(AddressOf PopulateListView), False, ID, StringResolver.Decode(-2072623501) & 2, Filas, 0, I, String.Empty, StringResolver.Decode(-2072623506), Me, Saltar, False)

            Case 2
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnEntreFam, StringResolver.Decode(-2072623833))
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnEntreLin, StringResolver.Decode(-2072623833))
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnEntreGpo, StringResolver.Decode(-2072623833))
                FormManager.Functions.ProcesarIndiceSaltar(Saltar, cmbElemento2())
                FormManager.General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), [Estructuras].tsgTipoSeleccion.sgtMercancia, Empresa, Indice, 0, New clsGeneral.SeleccionadosEventHandler(AddressOf PopulateListView), False, ID, String.Empty, Filas, 0, I, String.Empty, String.Empty, Me, Saltar, False)

            Case 3
                FormManager.Functions.ProcesarIndiceSaltar(Saltar, cmbElemento3())
                FormManager.General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), [Estructuras].tsgTipoSeleccion.sgtActividad, Empresa, Indice, 0, New clsGeneral.SeleccionadosEventHandler(AddressOf PopulateListView), False, ID, StringResolver.Decode(-2072623543), Filas, 0, I, String.Empty, FormManager.Variables.MostrarTipoActividad(9), Me, Saltar, False)

            Case 5
                FormManager.Functions.ProcesarIndiceSaltar(Saltar, cmbElemento5())
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnEntreFam, StringResolver.Decode(-2072623833))
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnEntreLin, StringResolver.Decode(-2072623833))
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnEntreGpo, StringResolver.Decode(-2072623833))
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnEntreMed, StringResolver.Decode(-2072623833))
                FormManager.General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), [Estructuras].tsgTipoSeleccion.sgtMercancia, Empresa, Indice, 0, New clsGeneral.SeleccionadosEventHandler(AddressOf PopulateListView), False, ID, String.Empty, Filas, 0, I, String.Empty, String.Empty, Me, Saltar, False)

            ' Slots 6 and 10 pass Nothing instead of Filas, so their dialogs get no extra rows.
            Case 6
                FormManager.Functions.ProcesarIndiceSaltar(Saltar, cmbElemento6())
                FormManager.General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), [Estructuras].tsgTipoSeleccion.sgtActividad, Empresa, Indice, 0, New clsGeneral.SeleccionadosEventHandler(AddressOf PopulateListView), False, ID, StringResolver.Decode(-2072623543), Nothing, 0, I, String.Empty, FormManager.Variables.MostrarTipoActividad(9), Me, Saltar, False)

            Case 7
                FormManager.Functions.ProcesarIndiceSaltar(Saltar, cmbElemento7())
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnEntreLin, StringResolver.Decode(-2072623833))
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnEntreGpo, StringResolver.Decode(-2072623833))
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnEntreFam, StringResolver.Decode(-2072623833))
                FormManager.General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), [Estructuras].tsgTipoSeleccion.sgtMercancia, Empresa, Indice, 0, New clsGeneral.SeleccionadosEventHandler(AddressOf PopulateListView), False, ID, String.Empty, Filas, 0, I, String.Empty, String.Empty, Me, Saltar, False)

            Case 8
                FormManager.Functions.ProcesarIndiceSaltar(Saltar, cmbElemento8())
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnEntreLin, StringResolver.Decode(-2072623833))
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnEntreGpo, StringResolver.Decode(-2072623833))
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnEntreFam, StringResolver.Decode(-2072623833))
                FormManager.General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), [Estructuras].tsgTipoSeleccion.sgtMercancia, Empresa, Indice, 0, New clsGeneral.SeleccionadosEventHandler(AddressOf PopulateListView), False, ID, String.Empty, Filas, 0, I, String.Empty, String.Empty, Me, Saltar, False)

            Case 9
                ' Slots 9, 11, 12 and 13 pass True as the seventh argument and Nothing as the skip
                ' array. PopulateListView treats them as single-value slots.
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnIniciaObra, String.Empty)
                FormManager.General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), [Estructuras].tsgTipoSeleccion.sgtValor, Empresa, Indice, 0, New clsGeneral.SeleccionadosEventHandler(AddressOf PopulateListView), True, ID, StringResolver.Decode(-2072623437), Filas, 0, I, String.Empty, String.Empty, Me, Nothing, False)

            Case 10
                FormManager.General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), [Estructuras].tsgTipoSeleccion.sgtActividad, Empresa, Indice, 0, New clsGeneral.SeleccionadosEventHandler(AddressOf PopulateListView), False, ID, StringResolver.Decode(-2072623455), Nothing, 0, I, String.Empty, FormManager.Variables.MostrarTipoActividad(11), Me, Nothing, False)

            Case 11
                AddObjectTypeItem(Filas, [Estructuras].dcTipoObjeto.[Contable_Completo])
                FormManager.General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), [Estructuras].tsgTipoSeleccion.sgtCuenta, Empresa, Indice, 0, New clsGeneral.SeleccionadosEventHandler(AddressOf PopulateListView), True, ID, String.Empty, Filas, 0, I, String.Empty, String.Empty, Me, Nothing, False)

            Case 12
                ' Slots 12 and 13 put a first row keyed -1 ahead of the object-type rows. Its text
                ' comes from MensajePantallaReferencia, which receives the form's Nombre and
                ' differs only in the numeric argument, 4 or 5.
                Filas.Add(New [Estructuras].celValores(-1, FormManager.Languages.MensajePantallaReferencia(Nombre, StringResolver.Decode(-2072613175), 4, String.Empty), String.Empty, String.Empty, String.Empty, String.Empty, StringResolver.Decode(-2072623833), String.Empty))
                AddObjectTypeItem(Filas, [Estructuras].dcTipoObjeto.[Referencia_SubSistema])
                AddObjectTypeItem(Filas, [Estructuras].dcTipoObjeto.[Contable_Completo])
                FormManager.General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), [Estructuras].tsgTipoSeleccion.sgtCuenta, Empresa, Indice, 0, New clsGeneral.SeleccionadosEventHandler(AddressOf PopulateListView), True, ID, String.Empty, Filas, 0, I, String.Empty, String.Empty, Me, Nothing, False)

            Case 13
                Filas.Add(New [Estructuras].celValores(-1, FormManager.Languages.MensajePantallaReferencia(Nombre, StringResolver.Decode(-2072613175), 5, String.Empty), String.Empty, String.Empty, String.Empty, String.Empty, StringResolver.Decode(-2072623833), String.Empty))
                AddObjectTypeItem(Filas, [Estructuras].dcTipoObjeto.[Referencia_SubSistema])
                FormManager.General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), [Estructuras].tsgTipoSeleccion.sgtCuenta, Empresa, Indice, 0, New clsGeneral.SeleccionadosEventHandler(AddressOf PopulateListView), True, ID, String.Empty, Filas, 0, I, String.Empty, String.Empty, Me, Nothing, False)

            ' Slot 4 deliberately opens no dialog, and PopulateListView ignores it as well.
            Case 4

            Case 14
                ' Slot 14 mirrors slot 1's centre-cost selection, but it skips keys already in
                ' GetItemsList and offers only the utnCSE row.
                FormManager.Functions.ProcesarIndiceSaltar(Saltar, GetItemsList())
                AddActivityConfigItem(Filas, [Estructuras].acConfiguracionActividad.utnCSE, StringResolver.Decode(-2072623833))
                FormManager.General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), [Estructuras].tsgTipoSeleccion.sgtCentroCosto, Empresa, Indice, 0, New clsGeneral.SeleccionadosEventHandler(AddressOf PopulateListView), False, ID, StringResolver.Decode(-2072623501) & 2, Filas, 0, I, String.Empty, StringResolver.Decode(-2072623506), Me, Saltar, False)
        End Select

        ' Collection is 1-based, so Filas(Filas.Count) is the last row; removing from the end
        ' disposes each added row and leaves the collection empty.
        Do While Filas.Count > 0
            CType(Filas(Filas.Count), [Estructuras].celValores).Dispose()
            Filas.Remove(Filas.Count)
        Loop
    End Sub

    ''' <summary>
    ''' Receives the rows chosen in the dialog for the slot given by IndiceConfig; Llave and
    ''' Cancelar are not used here. Slots 4 and 10 leave straight away.
    ''' </summary>
    Private Sub PopulateListView(ByVal Llave As Long, ByVal IndiceConfig As Integer, ByVal Filas As Collection, ByRef Cancelar As Boolean)
        Dim Saltar As ListView = Nothing

        Select Case IndiceConfig
            Case 1 : Saltar = cmbElemento1()
            Case 2 : Saltar = cmbElemento2()
            Case 3 : Saltar = cmbElemento3()
            Case 5 : Saltar = cmbElemento5()
            Case 6 : Saltar = cmbElemento6()
            Case 7 : Saltar = cmbElemento7()
            Case 8 : Saltar = cmbElemento8()
            Case 9
                ' Single-value slots 9, 11, 12 and 13 ignore a selection of more than one row and
                ' leave their list untouched; a single row replaces whatever the list held.
                If Filas.Count > 1 Then Exit Sub
                Saltar = cmbValor9()
                Saltar.Items.Clear()
            Case 11
                If Filas.Count > 1 Then Exit Sub
                Saltar = cmbCuenta11()
                Saltar.Items.Clear()
            Case 12
                If Filas.Count > 1 Then Exit Sub
                Saltar = cmbCuenta12()
                Saltar.Items.Clear()
            Case 13
                If Filas.Count > 1 Then Exit Sub
                Saltar = GetDetailList()
                Saltar.Items.Clear()
            Case 14 : Saltar = GetItemsList()
            Case 4
                Exit Sub
            Case 10
                Exit Sub
        End Select

        For Each celda As [Estructuras].celValores In Filas
            ' Each item's Name is a fixed prefix plus the row key and doubles as the ListView
            ' lookup key, so a row whose key is already listed is skipped; selecting key 42 twice
            ' adds one item. The Tag keeps the key and the Text shows column 1.
            If Not Saltar.Items.ContainsKey(StringResolver.Decode(-2072622682) & celda.Indice) Then Saltar.Items.Add(New ListViewItem With {.Text = celda.ColN(1), .Tag = celda.Indice, .Name = StringResolver.Decode(-2072622682) & celda.Indice})
        Next
        ' Record 1 is flagged even when every row was a duplicate, so Cancelar will reload the
        ' activity; focus then moves to the filled list.
        GetRecordList().SetFlaggedById(1L, True)
        FormManager.Functions.DarFoco(Saltar, False)
    End Sub
End Class
