' Routes the form's tool buttons to selection dialogs and writes the chosen values back into the
' form. A click passes the button's Name to HandleToolAction, which picks a case and calls
' SeleccionGeneral with a numeric option code and OnItemsSelected as the callback. OnItemsSelected
' receives that code back as opcion and stores the result in a button's Tag and Text, in a list
' view, or in a capture line. The workflow choice (option 2) stores clsLineaFlujoTrabajo objects
' in the Tags of three workflow buttons. Options 4, 7, 8 and 9 read those Tags, so a workflow must
' be chosen before any of them can run.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura

Partial Public Class frm_clHerramientas
    Inherits frmDatos

    ''' <summary>
    ''' The accion value must equal one of the strings from StringDecoder.GetString, because a
    ''' button name that matches no case opens no dialog. The integer passed after the True or False
    ''' argument (1 to 9) is the opcion that OnItemsSelected later switches on.
    ''' </summary>
    Private Sub HandleToolAction(ByVal accion As String)
        Dim id As String
        Dim consulta As String()
        Dim lineaIncidencia As clsLineaFlujoTrabajo
        ' Filled only by the workflow case. Its items are disposed after the Select, once
        ' SeleccionGeneral has been called.
        Dim listaEliminar As New Collection
        ' Starts empty. The recipients and notify cases fill it from their current list before
        ' passing it to the dialog. The other cases pass Nothing in its place.
        Dim iIndiceS() As Long = {}

        Select Case accion
            ' The single-user pickers use options 1 and 6. They pass the button's current Tag
            ' (converted with CLng) as the preselected index, so that Tag must hold a number.
            Case StringDecoder.GetString(-943612189)
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Usuarios, Empresa, 0, CLng(GetPreparedByButton().Tag), AddressOf OnItemsSelected, True, 1, String.Empty, Nothing, 0, False, String.Empty, String.Empty, Me, Nothing, True)
            Case StringDecoder.GetString(-943618753)
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Usuarios, Empresa, 0, CLng(GetFirstButton().Tag), AddressOf OnItemsSelected, True, 6, String.Empty, Nothing, 0, False, String.Empty, String.Empty, Me, Nothing, True)
            ' Three different button names share this case. Each one opens the same workflow
            ' picker, built from the twelve flFlujoTrabajo entries added below.
            Case StringDecoder.GetString(-943613150), StringDecoder.GetString(-943619042), StringDecoder.GetString(-943618752)
                AddWorkflowItem(listaEliminar, flFlujoTrabajo.ccPlan_Calidad)
                AddWorkflowItem(listaEliminar, flFlujoTrabajo.ccControl_Documento)
                AddWorkflowItem(listaEliminar, flFlujoTrabajo.ccControles)
                AddWorkflowItem(listaEliminar, flFlujoTrabajo.ccPrograma_Auditoria)
                AddWorkflowItem(listaEliminar, flFlujoTrabajo.ccIncidencia)
                AddWorkflowItem(listaEliminar, flFlujoTrabajo.ccNC_Detectada)
                AddWorkflowItem(listaEliminar, flFlujoTrabajo.ccAccion_Proactiva)
                AddWorkflowItem(listaEliminar, flFlujoTrabajo.ccAccion_Reactiva)
                AddWorkflowItem(listaEliminar, flFlujoTrabajo.ccAccion_Correctiva)
                AddWorkflowItem(listaEliminar, flFlujoTrabajo.ccAuditoria_Externa)
                AddWorkflowItem(listaEliminar, flFlujoTrabajo.ccPAuditoria_Externa)
                AddWorkflowItem(listaEliminar, flFlujoTrabajo.ccSolicitud_Cambio)
                ' Option 2 uses tsgTipoSeleccion.Normal and passes listaEliminar as the source
                ' collection, unlike the user pickers, which pass Nothing.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Normal, Empresa, 0, 0, AddressOf OnItemsSelected, True, 2, String.Empty, listaEliminar, 0, False, String.Empty, String.Empty, Me, Nothing, False)
            Case StringDecoder.GetString(-943622463)
                ' The recipients (option 3) and notify (option 5) pickers pass False where the
                ' single-value pickers pass True. They also pass iIndiceS, which
                ' ProcesarIndiceSaltar builds from the list view that the result will be added to.
                AppGlobals.Functions.ProcesarIndiceSaltar(iIndiceS, GetRecipientsList())
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Usuarios, Empresa, 0, 0, AddressOf OnItemsSelected, False, 3, String.Empty, Nothing, 0, False, String.Empty, String.Empty, Me, iIndiceS, False)
            Case StringDecoder.GetString(-943618931)
                AppGlobals.Functions.ProcesarIndiceSaltar(iIndiceS, GetNotifyList())
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Usuarios, Empresa, 0, 0, AddressOf OnItemsSelected, False, 5, String.Empty, Nothing, 0, False, String.Empty, String.Empty, Me, iIndiceS, False)
            Case StringDecoder.GetString(-943619034)
                ' This case depends on the Tag that option 2 sets. It exits silently if no
                ' workflow has been chosen yet.
                If GetReviewWorkflowButton().Tag Is Nothing Then Exit Sub
                id = StringDecoder.GetString(-943657976)
                ' The query text is joined from fixed fragments, the workflow step index, and the
                ' numbers 11, 9 and 25. Options 7, 8 and 9 build the same shape with 27 or 26 in
                ' place of 25. Options 8 and 9 have no closing fragment.
                consulta = New String() {StringDecoder.GetString(-943638058), CStr(CType(GetReviewWorkflowButton().Tag, clsLineaFlujoTrabajo).IndicePasoFlujoTrabajo), _
                                         StringDecoder.GetString(-943670263), CStr(11), StringDecoder.GetString(-943708889), CStr(9), _
                                         StringDecoder.GetString(-943660922), CStr(CByte(25)), StringDecoder.GetString(-943660867)}
                ' Each row adds a separator and one column value to id. With no rows, id is only
                ' the opening and closing text from StringDecoder. The finished id goes to
                ' SeleccionGeneral as its filter argument.
                Using rs As DataTable = AppGlobals.Connection.Consultar(String.Concat(consulta), True)
                    For Each r As DataRow In rs.Rows
                        id = id & StringDecoder.GetString(-943717017) & CStr(r(StringDecoder.GetString(-943716875)))
                    Next
                End Using
                ' The closing text is added after the loop, so it appears once whether the query
                ' returned zero rows or many.
                id &= StringDecoder.GetString(-943695351)
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.AntesDespues, Empresa, 0, 0, AddressOf OnItemsSelected, True, 4, id, Nothing, 0, False, String.Empty, String.Empty, Me, Nothing, False)
            Case StringDecoder.GetString(-943618661)
                If GetObjectWorkflowButton().Tag Is Nothing Then Exit Sub
                id = StringDecoder.GetString(-943657976)
                consulta = New String() {StringDecoder.GetString(-943619554), CStr(CType(GetObjectWorkflowButton().Tag, clsLineaFlujoTrabajo).IndicePasoFlujoTrabajo), _
                                         StringDecoder.GetString(-943709721), CStr(11), StringDecoder.GetString(-943709555), CStr(9), _
                                         StringDecoder.GetString(-943630674), CStr(CByte(27)), StringDecoder.GetString(-943630650)}
                Using rs As DataTable = AppGlobals.Connection.Consultar(String.Concat(consulta), True)
                    For Each r As DataRow In rs.Rows
                        id = id & StringDecoder.GetString(-943717017) & CStr(r(StringDecoder.GetString(-943716875)))
                    Next
                End Using
                id &= StringDecoder.GetString(-943695351)
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.AntesDespuesFiltro, Empresa, 0, 0, AddressOf OnItemsSelected, True, 7, id, Nothing, 0, False, String.Empty, String.Empty, Me, Nothing, False)
            Case StringDecoder.GetString(-943613155)
                If GetNotifyWorkflowButton().Tag Is Nothing Then Exit Sub
                id = StringDecoder.GetString(-943657976)
                consulta = New String() {StringDecoder.GetString(-943638058), CStr(CType(GetNotifyWorkflowButton().Tag, clsLineaFlujoTrabajo).IndicePasoFlujoTrabajo), _
                                         StringDecoder.GetString(-943670263), CStr(11), StringDecoder.GetString(-943708889), CStr(9), _
                                         StringDecoder.GetString(-943660922), CStr(CByte(26))}
                Using rs As DataTable = AppGlobals.Connection.Consultar(String.Concat(consulta), True)
                    For Each r As DataRow In rs.Rows
                        id = id & StringDecoder.GetString(-943717017) & CStr(r(StringDecoder.GetString(-943716875)))
                    Next
                End Using
                id &= StringDecoder.GetString(-943695351)
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.AntesDespuesFiltro, Empresa, 0, 0, AddressOf OnItemsSelected, True, 8, id, Nothing, 0, False, String.Empty, String.Empty, Me, Nothing, False)
            Case StringDecoder.GetString(-943618590)
                If GetReviewWorkflowButton().Tag Is Nothing Then Exit Sub
                ' A temporary workflow line is built from the review button's workflow, using the
                ' ccCalcular stage and object type. Only its step index is used, for the query
                ' below.
                lineaIncidencia = New clsLineaFlujoTrabajo(Empresa, CType(GetReviewWorkflowButton().Tag, clsLineaFlujoTrabajo).FlujoTrabajo, flFase.ccRevisar, flEtapa.ccCalcular, _
                                                   dcTipoObjeto.ccCalcular, 0, AppGlobals.Connection)
                id = StringDecoder.GetString(-943657976)
                consulta = New String() {StringDecoder.GetString(-943638058), CStr(lineaIncidencia.IndicePasoFlujoTrabajo), _
                                         StringDecoder.GetString(-943670263), CStr(11), StringDecoder.GetString(-943708889), CStr(9), _
                                         StringDecoder.GetString(-943660922), CStr(CByte(26))}
                Using rs As DataTable = AppGlobals.Connection.Consultar(String.Concat(consulta), True)
                    For Each r As DataRow In rs.Rows
                        id = id & StringDecoder.GetString(-943717017) & CStr(r(StringDecoder.GetString(-943716875)))
                    Next
                End Using
                id &= StringDecoder.GetString(-943695351)
                ' The temporary line is disposed once its step index has been read. The button
                ' Tags keep their own instances.
                lineaIncidencia.Dispose()
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.AntesDespuesFiltro, Empresa, 0, 0, AddressOf OnItemsSelected, True, 9, id, Nothing, 0, False, String.Empty, String.Empty, Me, Nothing, False)
        End Select
        ' Collection indices start at 1, so Count is the last item. Items are disposed and removed
        ' from the end until the collection is empty. For every case except the workflow picker
        ' the collection is already empty and the loop does not run.
        Do While listaEliminar.Count > 0
            CType(listaEliminar.Item(listaEliminar.Count), celValores).Dispose()
            listaEliminar.Remove(listaEliminar.Count)
        Loop
    End Sub

    ''' <summary>
    ''' The callback for every picker opened by HandleToolAction. Option 10 is not opened there, and
    ''' its indiceLinea is the capture line being edited. Setting cancelar to True rejects the
    ''' selection.
    ''' </summary>
    Private Sub OnItemsSelected(ByVal indiceLinea As Long, ByVal opcion As Integer, ByVal seleccionados As Collection, ByRef cancelar As Boolean)
        ' An empty selection changes nothing, so the earlier values stay.
        If seleccionados.Count = 0 Then Exit Sub
        Dim i As Integer, cv As celValores, lv As ListView
        Dim i1 As Captura
        Select Case opcion
            Case 1, 2, 4, 6, 7, 8, 9
                ' Single-value options read only the first selected item. They store its Indice in
                ' the Tag and its first column in the Text.
                cv = CType(seleccionados.Item(1), celValores)
                Select Case opcion
                    Case 1
                        GetPreparedByButton().Tag = cv.Indice
                        GetPreparedByButton().Text = cv.ColN(1)
                    Case 6
                        GetFirstButton().Tag = cv.Indice
                        GetFirstButton().Text = cv.ColN(1)
                    Case 2
                        GetNotifyWorkflowButton().Text = cv.ColN(1)
                        GetReviewWorkflowButton().Text = cv.ColN(1)
                        GetObjectWorkflowButton().Text = cv.ColN(1)
                        ' Picking a new workflow invalidates everything chosen under the old one.
                        ' The current line is released, and the four dependent buttons are reset
                        ' to empty text and a Tag of 0.
                        If LineaFlujoTrabajo IsNot Nothing Then
                            LineaFlujoTrabajo.Dispose()
                            LineaFlujoTrabajo = Nothing
                        End If
                        GetReviewTypeButton().Text = String.Empty
                        GetReviewTypeButton().Tag = 0
                        GetObjectButton().Text = String.Empty
                        GetObjectButton().Tag = 0
                        GetNotifyObjectButton().Text = String.Empty
                        GetNotifyObjectButton().Tag = 0
                        GetSecondButton().Text = String.Empty
                        GetSecondButton().Tag = 0
                        ' The old Tag objects are disposed before they are replaced, so the
                        ' instances from the previous workflow are released.
                        If TypeOf GetNotifyWorkflowButton().Tag Is clsLineaFlujoTrabajo Then CType(GetNotifyWorkflowButton().Tag, clsLineaFlujoTrabajo).Dispose()
                        If TypeOf GetReviewWorkflowButton().Tag Is clsLineaFlujoTrabajo Then CType(GetReviewWorkflowButton().Tag, clsLineaFlujoTrabajo).Dispose()
                        If TypeOf GetObjectWorkflowButton().Tag Is clsLineaFlujoTrabajo Then CType(GetObjectWorkflowButton().Tag, clsLineaFlujoTrabajo).Dispose()
                        ' Three lines are built for the chosen workflow, one per button, each with
                        ' its own stage and object type. HandleToolAction later reads their
                        ' IndicePasoFlujoTrabajo: notify for option 8, review for options 4 and 9,
                        ' object for option 7.
                        GetNotifyWorkflowButton().Tag = New clsLineaFlujoTrabajo(Empresa, CType(cv.Indice, flFlujoTrabajo), flFase.ccRevisar, flEtapa.ccCalcular, _
                                                                                   dcTipoObjeto.ccCalcular, 0, AppGlobals.Connection)
                        GetReviewWorkflowButton().Tag = New clsLineaFlujoTrabajo(Empresa, CType(cv.Indice, flFlujoTrabajo), flFase.ccRevisar, flEtapa.ccObjetar, _
                                                                                   dcTipoObjeto.ccTipoRevision, 0, AppGlobals.Connection)
                        GetObjectWorkflowButton().Tag = New clsLineaFlujoTrabajo(Empresa, CType(cv.Indice, flFlujoTrabajo), flFase.ccRevisar, flEtapa.ccCalcular_Aprobar, _
                                                                                   dcTipoObjeto.ccValorDefectoRevision, 0, AppGlobals.Connection)
                    Case 4
                        GetReviewTypeButton().Tag = cv.Indice
                        GetReviewTypeButton().Text = cv.ColN(1)
                    Case 7
                        GetObjectButton().Tag = cv.Indice
                        GetObjectButton().Text = cv.ColN(1)
                    Case 8
                        GetNotifyObjectButton().Tag = cv.Indice
                        GetNotifyObjectButton().Text = cv.ColN(1)
                    Case 9
                        GetSecondButton().Tag = cv.Indice
                        GetSecondButton().Text = cv.ColN(1)
                End Select
            ' Options 3 and 5 add every selected item to the recipients or notify list view.
            Case 3, 5
                lv = Nothing
                Select Case opcion
                    Case 3
                        lv = GetRecipientsList()
                    Case 5
                        lv = GetNotifyList()
                End Select
                For Each Seleccionado As celValores In seleccionados
                    ' Each item's key is a fixed prefix plus its Indice, so selecting a user who
                    ' is already listed does not add them again. For example, picking users 4 and
                    ' 7 when 4 is already there adds only 7.
                    If lv.Items.ContainsKey(StringDecoder.GetString(-943694192) & CStr(Seleccionado.Indice)) Then Continue For
                    lv.Items.Add(New ListViewItem With {.Text = Seleccionado.ColN(1), .Tag = Seleccionado.Indice, .Name = StringDecoder.GetString(-943694192) & CStr(Seleccionado.Indice)})
                Next
                ' The list that received the items gets focus, even when every selected item was a
                ' duplicate.
                AppGlobals.Functions.DarFoco(lv, False)
            ' Option 10 fills one line of the capture control. It first rejects a value already
            ' used on any other line.
            Case 10
                cv = CType(seleccionados.Item(1), celValores)
                i1 = GetCaptureControl()
                For Each c As Captura.capLinea In i1.Lineas
                    ' The selected Indice is compared with the same Adicional column on every line
                    ' except the one being edited. The first clash shows a message, sets cancelar
                    ' to True and leaves the line unchanged.
                    If c.Adicional(StringDecoder.GetString(-943692747)) = cv.Indice And indiceLinea <> c.Index Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 7, String.Empty), MsgBoxStyle.Information, _
                               StringDecoder.GetString(-943712925))
                        cancelar = True
                        Exit Sub
                    End If
                Next
                ' The line is written only after the duplicate check passes. Three visible values
                ' come from columns 1, 2 and 5, and the matching Adicional values come from Indice
                ' and a Long conversion of column 3.
                i = CInt(indiceLinea)
                i1.Valor(StringDecoder.GetString(-943692747), i) = cv.ColN(1)
                i1.Valor(StringDecoder.GetString(-943706398), i) = cv.ColN(2)
                i1.Valor(StringDecoder.GetString(-943655415), i) = cv.ColN(5)
                i1.Adicional(StringDecoder.GetString(-943692747), i) = cv.Indice
                i1.Adicional(StringDecoder.GetString(-943706398), i) = CLng(cv.ColN(3))
                ' The third column's Adicional is set to -1 rather than taken from the selected
                ' item.
                i1.Adicional(StringDecoder.GetString(-943655415), i) = -1
                i1 = Nothing
                cv = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Shared click handler, so a button's Name is what selects the action in HandleToolAction.
    ''' </summary>
    Private Sub OnActionButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        HandleToolAction(CType(sender, Button).Name)
    End Sub

    Private Sub OnRemoveButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveListItem(CType(sender, Button).Name)
    End Sub

    ''' <summary>
    ''' Maps the two remove buttons, by Name, to the recipients and notify lists. Any other name
    ''' does nothing.
    ''' </summary>
    Private Sub RemoveListItem(ByVal nombreBoton As String)
        Select Case nombreBoton
            Case StringDecoder.GetString(-943622468)
                ' QuitarElemento is called on the list with String.Empty as its second argument.
                AppGlobals.Functions.QuitarElemento(GetRecipientsList(), String.Empty)
            Case StringDecoder.GetString(-943619000)
                AppGlobals.Functions.QuitarElemento(GetNotifyList(), String.Empty)
        End Select
    End Sub
End Class
