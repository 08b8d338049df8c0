' Runs the selection lists, line moves, editability rules, tab panels and command buttons of the
' product form. RunSelectionAction opens a general selection list for a named field, passing
' ApplySelectedItems as the callback and an option number that ApplySelectedItems later switches
' on. ApplySelectedItems writes the chosen row's index into a control's Tag and its column text
' into Text or capture grid cells, and each option it handles sets BotonModificando(1) unless a
' duplicate cancels it. MostrarGuardar recomputes editability, ShowTabPanel creates tab controls
' once and reuses them by name, and BotonClick handles local commands before always deferring to
' the base form.
Imports DrataLor.Estructuras
Imports objCaptura
Partial Public Class frm_alProducto
    Inherits frm_bsProductoServicio

#Region " Controles "

#Region " Pestaña Personal "

#Region " Eventos "

#Region " Selección "

    ''' <summary>
    ''' Opens the selection list for field mNombre and returns without doing anything when saving is
    ''' not visible. Each case passes the target control's current Tag as the preselected index, a
    ''' filter string and an option number that routes the chosen row back through
    ''' ApplySelectedItems.
    ''' </summary>
    Private Sub RunSelectionAction(ByVal mNombre As String, ByVal mTexto As String)
        If GuardarVisible = False Then Exit Sub
        Dim oOpciones As New Collection
        ' Assigning Nothing to a Boolean gives False, so the focus checks below start from False.
        Dim vblogico As Boolean = Nothing
        Select Case mNombre
            Case mCnsInsert
                ' A product blocked by use cannot change its type, while the other selections are
                ' not blocked here.
                If BloqueoPorUso Then Exit Sub
                ' Option 2 filters by this product's type (mCnsWhere & TipoProducto) and writes
                ' the chosen type into the amount box Tag.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Personal, Empresa, 0, CType(GetAmountTextBox().Tag, Long), AddressOf ApplySelectedItems, True, 2, mCnsWhere & TipoProducto, Nothing, 0, vblogico, String.Empty, String.Empty, Me, Nothing, False)
                ' Focus moves on only when a type is now set and vblogico is still False; the
                ' non-short-circuit And evaluates both sides.
                If CType(GetAmountTextBox().Tag, Long) > 0 And vblogico = False Then
                    AppGlobals.Functions.DarFoco(GetCodeTextBox(), False)
                End If
            Case mCnsUni
                ' The unit filter is built from the type held in the amount box Tag, so the unit
                ' lists depend on the type picked through option 2; a Tag of 5 gives mCnsWhereTipo
                ' & "5".
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Units, Empresa, 0, CType(GetCodeTextBox().Tag, Long), AddressOf ApplySelectedItems, True, 3, mCnsWhereTipo & CStr(GetAmountTextBox().Tag), Nothing, 0, vblogico, mTexto, String.Empty, Me, Nothing, False)
                If CType(GetCodeTextBox().Tag, Long) > 0 And vblogico = False Then
                    AppGlobals.Functions.DarFoco(GetNameTextBox2(), False)
                End If
            Case mCnsTUni
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Units, Empresa, 0, CType(GetNameTextBox2().Tag, Long), AddressOf ApplySelectedItems, True, 4, mCnsWhereTipo & CStr(GetAmountTextBox().Tag), Nothing, 0, vblogico, mTexto, String.Empty, Me, Nothing, False)
                If CType(GetNameTextBox2().Tag, Long) > 0 And vblogico = False Then
                    GetMoneyDisplay().DarFoco()
                End If
            Case mCnsUnis
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Container, Empresa, 0, CType(GetTextBox04().Tag, Long), AddressOf ApplySelectedItems, True, 6, mCnsWhereEmp, Nothing, 0, vblogico, mTexto, String.Empty, Me, Nothing, False)
                ' Unlike the unit cases, the container cases move focus whatever the Tag holds, as
                ' long as vblogico is not True.
                If Not vblogico = True Then
                    AppGlobals.Functions.DarFoco(GetTextBox07(), False)
                End If
            Case mCnsConts
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Container, Empresa, 0, CType(GetTextBox07().Tag, Long), AddressOf ApplySelectedItems, True, 7, mCnsWhereCont, Nothing, 0, vblogico, mTexto, String.Empty, Me, Nothing, False)
                If Not vblogico = True Then
                    AppGlobals.Functions.DarFoco(GetTextBox06(), False)
                End If
            Case mCnsConts2
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Container, Empresa, 0, CType(GetTextBox06().Tag, Long), AddressOf ApplySelectedItems, True, 8, mCnsWhereCont2, Nothing, 0, vblogico, mTexto, String.Empty, Me, Nothing, False)
                If Not vblogico = True Then
                    AppGlobals.Functions.DarFoco(GetTextBox05(), False)
                End If
            Case mCnsEquiv
                ' The extra option with index 0 is passed to the list alongside the database rows.
                ' The list opens with no preselection (index 0).
                oOpciones.Add(New celValores(0, AppGlobals.Variables.MostrarSistema(mCnsSinEquiv, 16), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Equivalencias, Empresa, 0, 0, AddressOf ApplySelectedItems, True, 9, mCnsWhereEquiv, oOpciones, 0, False, String.Empty, String.Empty, Me, Nothing, False)
            Case mCnsMM
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Monedas, Empresa, 0, CType(GetTextBox11().Tag, Long), AddressOf ApplySelectedItems, True, 10, String.Empty, Nothing, 0, False, String.Empty, String.Empty, Me, Nothing, False)
            Case mCnsRel
                ' The relation filter joins the text fragments with the literal bytes 7, 3 and 1.
                ' The owner passed is the containing form rather than Me.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Relaciones, Empresa, 0, CType(GetButton01().Tag, Long), AddressOf ApplySelectedItems, True, 11, mCnsWhere & CByte(7) & mCnsWhereRel1 & CByte(3) & mCnsWhereRel2 & CByte(1), Nothing, 0, False, String.Empty, AppGlobals.Variables.MostrarTipoObjeto(dcTipoObjeto.Relacion), Me.FindForm(), Nothing, False)
            Case mIngDis
                oOpciones.Add(New celValores(0, AppGlobals.Variables.MostrarSistema(mCnsSinEquiv, 16), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Ingredientes, Empresa, 0, CType(GetNameTextBox().Tag, Long), AddressOf ApplySelectedItems, True, 12, mCnsWhereIng & 22 & mCnsWhere2, oOpciones, 0, False, String.Empty, String.Empty, Me, Nothing, False)

        End Select
        ' Disposes the option entries from the last to the first; removing by Count keeps the
        ' 1-based Collection indices valid on each pass.
        If oOpciones.Count > 0 Then
            Do Until oOpciones.Count = 0
                CType(oOpciones.Item(oOpciones.Count), celValores).Dispose()
                oOpciones.Remove(oOpciones.Count)
            Loop
        End If

    End Sub
    ''' <summary>
    ''' Callback for every selection list opened above: only the first selected row is used, and
    ''' setting Cancelar to True rejects the selection so nothing is written.
    ''' </summary>
    Private Sub ApplySelectedItems(ByVal IndiceLinea As Long, ByVal Opcion As Integer, ByVal Seleccionados As Collection, ByRef Cancelar As Boolean)
        ' Collection indices start at 1; an empty selection would fail here.
        Dim Seleccionado As celValores = Seleccionados.Item(1)
        Dim oCaptura As Captura
        Dim oLinea As Captura.capLinea
        Select Case Opcion
            Case 1
                oCaptura = GetCaptura()
                For Each oLinea In oCaptura.Lineas
                    If oLinea.Adicional(mCnsPer) = Seleccionado.Indice And IndiceLinea <> oLinea.Index Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, mnsPers_Duplicado, 5, String.Empty), MsgBoxStyle.Information, mnsAtencion)
                        Cancelar = True : Exit Sub
                    End If
                Next
                With oCaptura
                    ' The visible columns get the row's text, while the hidden Adicional cell
                    ' keeps the index used by the duplicate check above.
                    .Valor(mCnsPer, CInt(IndiceLinea)) = Seleccionado.ColN(1)
                    .Valor(mCnsPersona, CInt(IndiceLinea)) = Seleccionado.ColN(2)
                    .Adicional(mCnsPer, CInt(IndiceLinea)) = Seleccionado.Indice
                End With
                ObtenerFichas().BotonModificando(1) = True
            Case 2
                ' Loads the basic unit factor for the code in TextBox03 and the chosen type.
                ' IndiceFactorUnidadBasica is read only after this call has run with the new type.
                CargarFactorUnidadBasica(GetSecondaryCaptureControl(), GetTextBox03().Text, Seleccionado.Indice)
                GetAmountTextBox().Tag = Seleccionado.Indice
                GetCodeTextBox().Tag = IndiceFactorUnidadBasica
                GetNameTextBox2().Tag = IndiceFactorUnidadBasica

                ' LeerTipoUnidad reads the three Tags just set, so they must be assigned before
                ' this call.
                LeerTipoUnidad(GetAmountTextBox(), GetCodeTextBox(), GetNameTextBox2(), Nothing)
                ObtenerFichas().BotonModificando(1) = True
            Case 3
                GetCodeTextBox().Tag = Seleccionado.Indice : GetCodeTextBox().Text = Seleccionado.ColN(1)
                ObtenerFichas().BotonModificando(1) = True
            Case 4
                GetNameTextBox2().Tag = Seleccionado.Indice : GetNameTextBox2().Text = Seleccionado.ColN(1)
                ObtenerFichas().BotonModificando(1) = True
            Case 5
                ' Same duplicate rule as option 1, applied to the mCnsEmp column of the secondary
                ' capture grid.
                Dim oCapt As Captura = GetSecondaryCaptureControl()
                For Each oLinea In oCapt.Lineas
                    If oLinea.Adicional(mCnsEmp) = Seleccionado.Indice And IndiceLinea <> oLinea.Index Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, mnsPers_Duplicado, 5, String.Empty), MsgBoxStyle.Information, mnsAtencion)
                        Cancelar = True : Exit Sub
                    End If
                Next
                With oCapt
                    .Valor(mCnsEmp, CInt(IndiceLinea)) = Seleccionado.ColN(1)
                    .Adicional(mCnsEmp, CInt(IndiceLinea)) = Seleccionado.Indice
                End With
                ObtenerFichas().BotonModificando(1) = True
            Case 6
                ' Container boxes show both columns as "col1 - col2" while the Tag keeps the
                ' index.
                GetTextBox04().Tag = Seleccionado.Indice : GetTextBox04().Text = Seleccionado.ColN(1) & " - " & Seleccionado.ColN(2)
                ObtenerFichas().BotonModificando(1) = True
            Case 7
                GetTextBox07().Tag = Seleccionado.Indice : GetTextBox07().Text = Seleccionado.ColN(1) & " - " & Seleccionado.ColN(2)
                ObtenerFichas().BotonModificando(1) = True
            Case 8
                GetTextBox06().Tag = Seleccionado.Indice : GetTextBox06().Text = Seleccionado.ColN(1) & " - " & Seleccionado.ColN(2)
                ObtenerFichas().BotonModificando(1) = True
            Case 9
                ' Only the text is stored for the equivalence; no Tag is set.
                GetTextBox10().Text = Seleccionado.ColN(1)
                ObtenerFichas().BotonModificando(1) = True
            Case 10
                GetTextBox11().Tag = Seleccionado.Indice : GetTextBox11().Text = Seleccionado.ColN(1)
                ObtenerFichas().BotonModificando(1) = True
            Case 11
                GetButton01().Text = Seleccionado.ColN(1)
                GetButton01().Tag = Seleccionado.Indice
                ' After a relation is chosen, focus moves to the currency box.
                AppGlobals.Functions.DarFoco(GetTextBox11(), False)
                ObtenerFichas().BotonModificando(1) = True
            Case 12
                GetNameTextBox().Text = Seleccionado.ColN(1)
                GetNameTextBox().Tag = Seleccionado.Indice
                ObtenerFichas().BotonModificando(1) = True
        End Select
        Seleccionado = Nothing
    End Sub
#End Region

#Region " Movimiento "
    ''' <summary>
    ''' Moves the selected capture line one place up and marks the form modified under button index
    ''' 5, separate from the selection flag at index 1.
    ''' </summary>
    Private Sub MoveLineUp(ByVal sender As Object, ByVal e As System.EventArgs)
        GetCaptureControl().SubirLinea(GetCaptureControl().LineaSeleccionada)
        ObtenerFichas().BotonModificando(5) = True
    End Sub
    Private Sub MoveLineDown(ByVal sender As Object, ByVal e As System.EventArgs)
        GetCaptureControl().BajarLinea(GetCaptureControl().LineaSeleccionada)
        ObtenerFichas().BotonModificando(5) = True
    End Sub

#End Region

#End Region

#Region " Propiedades "

#Region " Habilitar "
    ''' <summary>
    ''' Returns the base result unchanged and, as a side effect, recomputes which controls are
    ''' editable. For example, with CheckBox03 checked and saving visible, the service box is
    ''' disabled and the stock box is enabled.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        Valor = MyBase.MostrarGuardar(Valor)
        GetCheckBox03().Enabled = Not BloqueoPorUso And GuardarVisible
        GetCheckBox02().Enabled = Not BloqueoPorUso And GuardarVisible
        GetCheckBox01().Enabled = Not BloqueoPorUso And GuardarVisible
        GetActiveCheckBox2().Enabled = Not BloqueoPorUso And GuardarVisible
        GetServiceCheckBox().Enabled = Not (GetCheckBox03().Checked Or GetActiveCheckBox2().Checked) And GuardarVisible
        GetStockCheckBox().Enabled = GuardarVisible And GetCheckBox03().Checked

        ' These boxes are always read-only because their values and Tags come only from
        ' ApplySelectedItems.
        GetAmountTextBox().ReadOnly = True : GetTextBox04().ReadOnly = True
        GetTextBox07().ReadOnly = True : GetTextBox06().ReadOnly = True : GetTextBox11().ReadOnly = True
        GetNameTextBox().ReadOnly = True
        Return Valor
    End Function

    ''' <summary>
    ''' Builds the content of a tab on first use, keyed by control name, and reuses it afterwards.
    ''' Its data is reloaded every time, and then only the Panel05 child named for mIndice is left
    ''' visible.
    ''' </summary>
    Private Sub ShowTabPanel(ByVal mNombre As String, ByVal mIndice As Long, ByVal mIndiceContenido As Long)
        Dim PanelFlujo As WorkflowLinesPanel
        Select Case mNombre
            Case mTomId
                Dim ogrid As ObjectBrowserControl
                If Not GetPanel07().Controls.ContainsKey(mTomIdCtl) Then
                    ogrid = New ObjectBrowserControl
                    With ogrid
                        .Visible = True : .Name = mTomIdCtl : .Dock = DockStyle.Fill
                    End With
                    GetPanel07().Controls.Add(ogrid)
                Else
                    ogrid = GetPanel07().Controls.Item(mTomIdCtl)
                End If
                ' Reloads the objects on every call, so the grid reflects the current Empresa and
                ' Indice even when the control is reused.
                ogrid.LoadObjects(Empresa, Indice, 0, dcTipoObjeto.Personal, _datosEmpresa.TecnicoAlmacen)
                ogrid.FocusGrid() : ogrid = Nothing
            Case mImg
                If Not GetWorkflowPanel().Controls.ContainsKey(mImg) Then
                    PanelFlujo = New WorkflowLinesPanel
                    With PanelFlujo
                        .Visible = True : .Name = mImg : .Dock = DockStyle.Fill
                    End With
                    GetWorkflowPanel().Controls.Add(PanelFlujo)
                Else
                    PanelFlujo = GetWorkflowPanel().Controls(mImg)
                End If
                PanelFlujo.LoadDocument(Empresa, Indice)
                PanelFlujo.FocusGrid() : PanelFlujo = Nothing
            Case objFacturacion.mCnsOt
                Dim ogrid As MovementDetailControl
                If Not GetPanel06().Controls.ContainsKey(mCnsOtCtl) Then
                    ogrid = New MovementDetailControl
                    With ogrid
                        .Visible = True : .Name = mCnsOtCtl : .Dock = DockStyle.Fill
                    End With
                    GetPanel06().Controls.Add(ogrid)
                    ' The closed handler is attached only when the control is created, so reuse
                    ' does not register it twice.
                    ogrid.AddChildClosedHandler(AddressOf GeneralHabilitado)
                Else
                    ogrid = GetPanel06().Controls.Item(mCnsOtCtl)
                End If
                ogrid.LoadMovement(Empresa, Indice)
                ogrid.FocusGrid()
                ogrid = Nothing
        End Select

        Dim oc As Control
        ' The tab's control is looked up by name; mIndice 2 gives mcnsControles & "2". When no
        ' such child exists, coc is Nothing and every child is hidden.
        Dim coc As Control = GetPanel05().Controls.Item(mcnsControles & mIndice)
        For Each oc In GetPanel05().Controls
            If Not coc Is Nothing AndAlso oc.Name = coc.Name Then
            Else
                oc.Hide()
            End If
        Next
        ' Shows the matching control only if it is hidden, so an already visible one is left
        ' alone.
        If Not coc Is Nothing AndAlso coc.Visible = False Then coc.Show()
    End Sub

    ''' <summary>
    ''' Forwards the enabled state to GeneralHabilitado, the same method handed to the selection
    ''' lists and the movement control.
    ''' </summary>
    Private Sub RefreshEnabledState(ByVal Valor As Boolean)
        Me.GeneralHabilitado(Valor)
    End Sub
#End Region

#End Region

#End Region

#End Region

    ''' <summary>
    ''' Button handler for the relation selection, with the same save-visibility guard as
    ''' RunSelectionAction.
    ''' </summary>
    Private Sub OpenPrimarySelection(ByVal sender As Object, ByVal e As System.EventArgs)
        If GuardarVisible = False Then Exit Sub
        RunSelectionAction(mCnsRel, String.Empty)
    End Sub
    ''' <summary>
    ''' Handles this form's own commands, then always passes the name to the base form, including
    ''' names not matched here.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' Stops before touching any control once the form is disposed; the base handler is skipped
        ' in that case too.
        If Me.IsDisposed = True Then Exit Sub
        Select Case mNombre
            Case objInventario.mCns
                ' Reloads the inventory grid and, only when it has lines, loads the movements for
                ' the mCnsInv value of the selected line.
                CargarInventario(GetCaptureControl(), _inventoryIndex)
                If GetCaptureControl().TotalLineas() > 0 Then
                    LoadMovementRows(GetCaptureControl().Adicional(mCnsInv, _
                                              GetCaptureControl().LineaSeleccionada))
                End If
            Case objInventario.mCnsF
                OpenDetalleMovimiento()
            Case mCnsNoMsg
                ' Message and note share the subject text: object type name, mCnsMsgProd1, then
                ' the code in TextBox03.
                NotaMensajeActividad(Nothing, acTipoActividad.Mensaje, Me.TipoProducto, Indice, AppGlobals.Variables.MostrarTipoObjeto(Me.TipoProducto) & mCnsMsgProd1 & GetTextBox03().Text)
            Case mCnsNoNta
                NotaMensajeActividad(Nothing, acTipoActividad.Nota, Me.TipoProducto, Indice, AppGlobals.Variables.MostrarTipoObjeto(Me.TipoProducto) & mCnsMsgProd1 & GetTextBox03().Text)
            Case mCnsRepoConsPers
                AbrirActividadGeneral(Me.TipoProducto, Me.Indice, 0)
            Case mCnsDoct
                AbrirDocumentacion(Nothing, Me.TipoProducto, dcTipoObjeto.Documento)
        End Select
        ' The base runs after the local handling, so its processing sees the state these cases
        ' leave behind.
        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub


End Class
