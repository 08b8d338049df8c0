' Handles list editing on a capture control: it adds catalog entries into capture grids, list
' views or duration fields, and it deletes and reorders them. FillCaptureLines, DeleteItem,
' MoveItemUp and MoveItemDown each switch on a numeric option code to pick the target control.
' When one of them runs to its end, it calls _changeHandler(True) if one is set and raises
' _changePending, so the host learns there are unsaved edits. SetLocked writes _editable, which
' UpdateButtonStates reads; it also locks the window and every capture grid, and reloads grid rows
' when unlocking. SetFormEnabled toggles the host, which is either a frmDatos form or a
' WorkflowView toolbar.
Partial Friend NotInheritable Class CaptureForm
    Inherits UserControl

    ''' <summary>
    ''' Enables or disables whatever hosts this control. A frmDatos form handles this itself through
    ''' GeneralHabilitado. Otherwise, when the great-grandparent is a WorkflowView, its toolbar and
    ''' the grandparent container are toggled together. Any other host is left untouched.
    ''' </summary>
    Private Sub SetFormEnabled(ByVal habilitado As Boolean)
        ' A disposed control must not walk FindForm or its parents, so it returns at once.
        If Me.IsDisposed Then Exit Sub
        If TypeOf Me.FindForm Is ClaveCFG.frmDatos Then
            DirectCast(Me.FindForm, ClaveCFG.frmDatos).GeneralHabilitado(habilitado)
        Else
            If TypeOf Me.Parent.Parent.Parent Is WorkflowView Then
                DirectCast(Me.Parent.Parent.Parent, WorkflowView).GetToolBar().Enabled = habilitado
                Me.Parent.Parent.Enabled = habilitado
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies selected catalog entries into the target chosen by tipo. Each celValores carries an
    ''' id in Indice and a display text in ColN(1). Multi-entry cases add one line per entry and
    ''' skip ids the target already holds, so repeated picks are harmless. Single-value cases (101,
    ''' 122, 17, 19) use only the first entry.
    ''' </summary>
    Private Sub FillCaptureLines(ByVal id As Long, ByVal tipo As Integer, ByVal coleccion As Collection, ByRef salir As Boolean)

        ' An empty pick returns before the change notification, so _changePending keeps its old
        ' value.
        If coleccion.Count = 0 Then Exit Sub

        Dim lineaCaptura As objCaptura.Captura.capLinea

        ' VB Collection indexing starts at 1, so this is the first picked entry. Only the
        ' single-value cases read it.
        Dim ele As DrataLor.Estructuras.celValores = coleccion.Item(1)

        Select Case tipo

            Case 1 'Caract. Juego Planteado
                'Igualación lv_Equipo1_LugaresSitio 
                With GetActiveCapture()

                    For Each i As DrataLor.Estructuras.celValores In coleccion
                        ' ExisteID makes re-adding an id a no-op instead of creating a second line
                        ' for it.
                        If .ExisteID(i.Indice) Then Continue For
                        lineaCaptura = .AgregarLinea(i.Indice, True, Nothing, False, 0)
                        lineaCaptura.Valor("Equipo1_LugaresSitio") = i.ColN(1)
                        ' A new line starts with an order text looked up through MostrarSistema,
                        ' an order id of 0 in Adicional, and the principal flag set to 1.
                        lineaCaptura.Valor("Equipo1_OrdenLugaresSitio") = FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 40)
                        lineaCaptura.Adicional("Equipo1_OrdenLugaresSitio") = 0
                        lineaCaptura.Valor("Equipo1_LugaresSitioPrincipal") = 1
                    Next

                End With

                FormManager.Functions.DarFoco(GetActiveCapture(), False)

            Case 101

                With GetActiveCapture()

                    ' An entry whose Indice is -1 is stored with id 0. For example, picking such
                    ' an entry writes Adicional 0, and because 0 is not greater than 0 the
                    ' principal flag below is left alone.
                    If ele.Indice = -1 Then ele.Indice = 0

                    .Valor("Equipo1_OrdenLugaresSitio", .LineaSeleccionada) = ele.ColN(1)
                    .Adicional("Equipo1_OrdenLugaresSitio", .LineaSeleccionada) = ele.Indice

                    ' The principal flag is raised only when it is 0 and a real id (above 0) was
                    ' chosen. With flag 0 and Indice 5 it becomes 1; with Indice 0 it stays 0. An
                    ' existing 1 is never cleared here.
                    If CInt(.Valor("Equipo1_LugaresSitioPrincipal", .LineaSeleccionada)) = 0 And ele.Indice > 0 Then _
                        .Valor("Equipo1_LugaresSitioPrincipal", .LineaSeleccionada) = 1
                End With


            Case 3 'Caract. Juego Planteado.
                'Igualación lv_Equipo2_LugaresSitio 
                With GetTeam2SitesCapture()
                    For Each i As DrataLor.Estructuras.celValores In coleccion
                        If .ExisteID(i.Indice) Then Continue For
                        lineaCaptura = .AgregarLinea(i.Indice, True, Nothing, False, 0)
                        lineaCaptura.Valor("Equipo1_LugaresSitio") = i.ColN(1)
                        ' This grid gets a fixed order value of 30 rather than the looked-up text
                        ' used in case 1.
                        lineaCaptura.Valor("Equipo2_OrdenLugaresSitio") = 30
                    Next
                End With

            Case 23 'Caract. Juego Planteado.
                'Igualación lv_Equipo2_LugaresSitioPrincipal 

                With GetLastCapture()
                    For Each i As DrataLor.Estructuras.celValores In coleccion
                        If .ExisteID(i.Indice) Then Continue For
                        lineaCaptura = .AgregarLinea(i.Indice, True, Nothing, False, 0)
                        lineaCaptura.Valor("Equipo1_LugaresSitio") = i.ColN(1)
                        lineaCaptura.Valor("Equipo2_LugaresSitioPrincipal_Net") = 1
                    Next
                End With

            Case 17 'Duración del Partido 1
                If ele.Indice = -1 Then ele.Indice = 0
                ' Tag keeps the chosen id for later saving, and Text shows its name. The same -1
                ' to 0 rule applies.
                Me.GetFirstDurationField().Tag = ele.Indice
                Me.GetFirstDurationField().Text = ele.ColN(1)

            Case 19 'Duración del Partido 2
                If ele.Indice = -1 Then ele.Indice = 0
                Me.GetSecondDurationField().Tag = ele.Indice
                Me.GetSecondDurationField().Text = ele.ColN(1)

            Case 22

                ' The record grid's selected row carries its CaptureGrid in Tag. With no row
                ' selected nothing is added and no change is signalled.
                If GetRecordGrid().SelectedRows.Count = 0 Then Exit Sub
                Dim lin As CaptureGrid = GetRecordGrid().SelectedRows(0).Tag

                'Igualar lv_EP_TipoEventoCalif

                For Each i As DrataLor.Estructuras.celValores In coleccion
                    ' Every picked entry is passed to AddLine with its id and text, the same order
                    ' text used in case 1, and a principal value of 1.
                    lin.AddLine(i.Indice, i.ColN(1), 0, FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 40), 0, 1)
                Next

                ' Setting Dibujar makes the pending capture repaint with the lines just added
                ' before it takes focus.
                GetPendingCapture().Dibujar = True
                FormManager.Functions.DarFoco(GetPendingCapture(), False)

            Case 26

                'Igualar lv_Equipo1_LugaresSitioPrincipal
                With GetSelectedCapture()
                    For Each i As DrataLor.Estructuras.celValores In coleccion
                        If .ExisteID(i.Indice) Then Continue For
                        lineaCaptura = .AgregarLinea(i.Indice, True, Nothing, False, 0)
                        lineaCaptura.Valor("Equipo1_LugaresSitio") = i.ColN(1)
                        lineaCaptura.Valor("Equipo2_OrdenLugaresSitio") = 30
                    Next
                End With


            Case 27

                'Igualar lv_Equipo2_LugaresSitioPrincipal
                With GetCaptura()
                    For Each i As DrataLor.Estructuras.celValores In coleccion
                        If .ExisteID(i.Indice) Then Continue For
                        lineaCaptura = .AgregarLinea(i.Indice, True, Nothing, False, 0)
                        lineaCaptura.Valor("Equipo1_LugaresSitio") = i.ColN(1)
                        lineaCaptura.Valor("Equipo2_LugaresSitioPrincipal_Net") = 1
                    Next
                End With

            Case 122

                ' Needs a selected record row, since the edit below is mirrored into that row's
                ' CaptureGrid.
                If GetRecordGrid().SelectedRows.Count = 0 Then Exit Sub
                Dim lin As CaptureGrid = GetRecordGrid().SelectedRows(0).Tag

                With GetPendingCapture()
                    ' Same -1 to 0 rule and principal-flag rule as case 101, applied to the
                    ' pending capture's selected line.
                    If ele.Indice = -1 Then ele.Indice = 0

                    .Valor("Equipo1_OrdenLugaresSitio", .LineaSeleccionada) = ele.ColN(1)
                    .Adicional("Equipo1_OrdenLugaresSitio", .LineaSeleccionada) = ele.Indice

                    If CInt(.Valor("Equipo1_LugaresSitioPrincipal", .LineaSeleccionada)) = 0 And ele.Indice > 0 Then _
                        .Valor("Equipo1_LugaresSitioPrincipal", .LineaSeleccionada) = 1

                    ' Runs after the flag update, so the CaptureGrid receives the line id, text,
                    ' order id and the possibly raised principal flag. This keeps it matching the
                    ' pending capture.
                    lin.UpdateLine(.LineaID(.LineaSeleccionada), ele.ColN(1), ele.Indice, CInt(.Valor("Equipo1_LugaresSitioPrincipal", .LineaSeleccionada)))
                End With


            Case Else

                ' The remaining codes each map to one list view; the items are added there instead
                ' of to a capture grid.
                Dim lv_Mom As ListView = Nothing

                Select Case tipo
                    Case 2 'Caract. Juego Planteado.
                        'Igualación lv_Equipo1_LugaresSitio 
                        lv_Mom = _
                            GetTeam1SitesList()
                    Case 4 'Caract. Juego Planteado.
                        'Igualación lv_Equipo2_LugaresSitio 
                        lv_Mom = GetTeam2SitesList()
                    Case 5 'Caract. Juego Planteado.
                        'Igualación lv_Equipo1_LugaresSitioPrincipal 
                        lv_Mom = GetTeam1MainSitesList()
                    Case 6 'Caract. Juego Planteado. 
                        'Igualación lv_Equipo1_ApoyoYPenetracion
                        lv_Mom = GetTeam1SupportList()

                    Case 7 'Caract. Juego Planteado. 
                        'Igualación lv_Equipo1_ProgresionBalon 
                        lv_Mom = GetTeam1ProgressionList()

                    Case 8 'Caract. Juego Planteado.
                        'Igualación lv_Equipo1_RepliegueYEquilibrio 
                        lv_Mom = GetTeam1RetreatList()


                    Case 11 'Caract. Juego Planteado. 
                        'Igualación lv_Relevos_lLineas_Gol 
                        lv_Mom = GetRelaysList()

                    Case 13 'Caract. Juego Planteado. 
                        'Igualación lv_Equipo1_Disciplina_Organizacion_PasandoLineas_Esfuerzos 
                        lv_Mom = GetTeam1DisciplineList()

                    Case 14 'Caract. Juego Planteado. 
                        'Igualación lv_Equipo1_PosicionBalon _PoseerBalon
                        lv_Mom = GetTeam1PossessionList()

                    Case 15 'Caract. Juego Planteado. 
                        'Igualación lv_Equipo2_ApoyoYPenetracion
                        lv_Mom = GetTeam2SupportList()

                    Case 16
                        'Igualación lv_Equipo2_ProgresionBalon 
                        lv_Mom = GetTeam2ProgressionList()

                    Case 18
                        'Igualación lv_Equipo2_RepliegueYEquilibrio 
                        lv_Mom = GetTeam2RetreatList()

                    Case 24
                        lv_Mom = GetFieldList()

                End Select

                For Each w As DrataLor.Estructuras.celValores In coleccion
                    ' Items are keyed by a prefix followed by the id. For Indice 12 the key is
                    ' that prefix plus "12", so picking 12 again finds the key and is skipped.
                    If Not lv_Mom.Items.ContainsKey(String.Concat(StringResolver.Decode(-2072622682), CStr(w.Indice))) Then

                        Dim lv As New ListViewItem
                        With lv
                            .Text = w.ColN(1)
                            ' Tag keeps the numeric id so removal and saving can read it back
                            ' without parsing the key.
                            .Tag = w.Indice
                            .Name = String.Concat(StringResolver.Decode(-2072622682), CStr(w.Indice))
                        End With
                        Select Case tipo
                            ' Only these list codes show a second column: the activity type text
                            ' looked up by id over FormManager.Connection.
                            Case 2, 5, 6, 7, 15, 16
                                lv.SubItems.Add(FormManager.Variables.MostrarActividadTipoActividadCadena(FormManager.Connection, w.Indice))
                        End Select

                        lv_Mom.Items.Add(lv)
                    End If
                Next

                FormManager.Functions.DarFoco(lv_Mom, False)

        End Select

        ' Tells the host that data changed before the pending flag is set; every case that does
        ' not exit early reaches this.
        If _changeHandler IsNot Nothing Then
            _changeHandler(True)
        End If

        _changePending = True

    End Sub

    ''' <summary>
    ''' Keeps a three-level chain of check boxes consistent. The dependent box is usable only when
    ''' the enabled box is ticked or _forceEnabled is set, and the sub-dependent box only when the
    ''' dependent box is ticked as well. When the control is not editable, the states are left
    ''' untouched.
    ''' </summary>
    Private Sub UpdateButtonStates()

        If Not _editable Then Exit Sub

        Dim habilitarS As Boolean = GetEnabledCheck().Checked

        If habilitarS Or _forceEnabled Then
            GetDependentCheck().Enabled = True
            If GetDependentCheck().Checked Then
                GetSubDependentCheck().Enabled = True
            Else
                GetSubDependentCheck().Enabled = False
                ' Disabling also unticks the box, so no choice stays on under a parent that was
                ' switched off.
                GetSubDependentCheck().Checked = False
            End If
        Else
            GetDependentCheck().Enabled = False
            GetSubDependentCheck().Enabled = False
            ' When the chain is off at the top, both lower boxes are cleared together.
            GetDependentCheck().Checked = False
            GetSubDependentCheck().Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected item from the target chosen by opcion. Capture-grid options (1, 3, 23,
    ''' 26, 27) ask Yes/No first and delete the selected line. List options hand the confirmation
    ''' text to QuitarElemento. Option 22 deletes through the selected row's CaptureGrid with no
    ''' prompt. Codes not listed still reach the change notification.
    ''' </summary>
    Private Sub DeleteItem(ByVal opcion As Integer)

        Dim cel As String, app As String

        Select Case opcion

            Case 1

                ' Option 1 returns before prompting when LineaSeleccionada is 0.
                If GetActiveCapture().LineaSeleccionada = 0 Then Exit Sub

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                ' DefaultButton2 makes No the default answer. Answering No exits before the change
                ' notification, so cancelling leaves _changePending as it was.
                If MsgBox(FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringResolver.Decode(-2072613549)) = MsgBoxResult.No Then Exit Sub
                GetActiveCapture().EliminarLinea(GetActiveCapture().LineaSeleccionada, True)

            Case 2

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                ' For list views, asking and removing are both done inside QuitarElemento; this
                ' method only builds the message.
                FormManager.Functions.QuitarElemento(GetTeam1SitesList(), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel))

            Case 3

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                If MsgBox(FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
                GetTeam2SitesCapture().EliminarLinea(GetTeam2SitesCapture().LineaSeleccionada, True)

            Case 4

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                FormManager.Functions.QuitarElemento(GetTeam2SitesList(), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel))

            Case 5

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                FormManager.Functions.QuitarElemento(GetTeam1MainSitesList(), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel))

            Case 6

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                FormManager.Functions.QuitarElemento(GetTeam1SupportList(), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel))

            Case 7

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                FormManager.Functions.QuitarElemento(GetTeam1ProgressionList(), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel))

            Case 8

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                FormManager.Functions.QuitarElemento(GetTeam1RetreatList(), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel))

            Case 11

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                FormManager.Functions.QuitarElemento(GetRelaysList(), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel))

            Case 12

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                FormManager.Functions.QuitarElemento(GetExtraList(), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel))

            Case 13

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                FormManager.Functions.QuitarElemento(GetTeam1DisciplineList(), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel))


            Case 14

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                FormManager.Functions.QuitarElemento(GetTeam1PossessionList(), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel))


            Case 15
                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                FormManager.Functions.QuitarElemento(GetTeam2SupportList(), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel))

            Case 18
                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                FormManager.Functions.QuitarElemento(GetTeam2RetreatList(), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel))

            Case 22

                ' Without a selected record row there is no CaptureGrid to delete from, and no
                ' change is signalled.
                If GetRecordGrid().SelectedRows.Count = 0 Then Exit Sub

                Dim lin As CaptureGrid = GetRecordGrid().SelectedRows(0).Tag

                lin.DeleteLine()


            Case 23

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                If MsgBox(FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
                GetLastCapture().EliminarLinea(GetLastCapture().LineaSeleccionada, True)

            Case 24

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                FormManager.Functions.QuitarElemento(GetFieldList(), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel))

            Case 26

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                If MsgBox(FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
                GetSelectedCapture().EliminarLinea(GetSelectedCapture().LineaSeleccionada, True)

            Case 27

                app = StringResolver.Decode(-2072613175)
                cel = String.Empty
                If MsgBox(FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), app, 1, cel), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
                GetCaptura().EliminarLinea(GetCaptura().LineaSeleccionada, True)

        End Select

        If _changeHandler IsNot Nothing Then
            _changeHandler(True)
        End If

        _changePending = True


    End Sub


    ''' <summary>
    ''' Moves the selected item one place up in the target chosen by opcion. Capture grids use
    ''' SubirLinea on their selected line, and list views use SubirElemento. The handled codes are
    ''' the same as in MoveItemDown.
    ''' </summary>
    Private Sub MoveItemUp(ByVal opcion As Integer)

        Select Case opcion

            Case 1

                GetActiveCapture().SubirLinea(GetActiveCapture().LineaSeleccionada)

            Case 2

                FormManager.Functions.SubirElemento(GetTeam1SitesList())

            Case 5
                FormManager.Functions.SubirElemento(GetTeam1MainSitesList())

            Case 6
                FormManager.Functions.SubirElemento(GetTeam1SupportList())

            Case 7
                FormManager.Functions.SubirElemento(GetTeam1ProgressionList())

            Case 12
                FormManager.Functions.SubirElemento(GetExtraList())

            Case 14
                FormManager.Functions.SubirElemento(GetTeam1PossessionList())

            Case 15
                FormManager.Functions.SubirElemento(GetTeam2SupportList())

            Case 22

                GetPendingCapture().SubirLinea(GetPendingCapture().LineaSeleccionada)
                ' Runs after the move, so the selected-row sync sees the new line order of the
                ' pending capture.
                SyncSelectedRow()

        End Select

        ' The change is signalled for any opcion, including codes that moved nothing.
        If _changeHandler IsNot Nothing Then
            _changeHandler(True)
        End If

        _changePending = True

    End Sub

    ''' <summary>
    ''' Mirror of MoveItemUp: BajarLinea for capture grids, BajarElemento for list views, with the
    ''' same set of codes.
    ''' </summary>
    Private Sub MoveItemDown(ByVal opcion As Integer)

        Select Case opcion

            Case 1

                GetActiveCapture().BajarLinea(GetActiveCapture().LineaSeleccionada)

            Case 2

                FormManager.Functions.BajarElemento(GetTeam1SitesList())

            Case 5

                FormManager.Functions.BajarElemento(GetTeam1MainSitesList())

            Case 6

                FormManager.Functions.BajarElemento(GetTeam1SupportList())

            Case 7

                FormManager.Functions.BajarElemento(GetTeam1ProgressionList())

            Case 12

                FormManager.Functions.BajarElemento(GetExtraList())


            Case 14

                FormManager.Functions.BajarElemento(GetTeam1PossessionList())


            Case 15

                FormManager.Functions.BajarElemento(GetTeam2SupportList())

            Case 22

                GetPendingCapture().BajarLinea(GetPendingCapture().LineaSeleccionada)
                ' As when moving up, the row sync follows the reorder so it reads the final order.
                SyncSelectedRow()

        End Select

        If _changeHandler IsNot Nothing Then
            _changeHandler(True)
        End If

        _changePending = True

    End Sub


    ''' <summary>
    ''' habilitar True means editable. _editable is stored first because UpdateButtonStates exits
    ''' early while it is False.
    ''' </summary>
    Public Sub SetLocked(ByVal habilitar As Boolean)
        _editable = habilitar
        ' BloquearVentana receives the inverse, since its flag means locked.
        FormManager.Functions.BloquearVentana(Me, Not habilitar)

        UpdateButtonStates()

        ' Every capture grid receives the same inverse flag, so none stays editable while the
        ' window is locked.
        GetTeam2SitesCapture().Bloqueado = Not habilitar
        GetLastCapture().Bloqueado = Not habilitar
        GetActiveCapture().Bloqueado = Not habilitar
        GetPendingCapture().Bloqueado = Not habilitar
        GetSelectedCapture().Bloqueado = Not habilitar
        GetCaptura().Bloqueado = Not habilitar

        ' The catalog pickers show their save action only when editing is allowed.
        GetCatalogPicker().MostrarGuardar(habilitar)
        GetSecondCatalogPicker().MostrarGuardar(habilitar)

        ' Rows are reloaded only when unlocking; locking keeps what is currently shown.
        If habilitar Then LoadGridRows()

    End Sub


End Class
