' Edits one record from the coberturas table plus two workflow grids tied to it, inside the
' frmDatos form framework. Cargar builds the toolbar, tabs and panels once. FichaClick then loads
' each record-list entry on its first visit, using the entry's locked state as the loaded marker.
' Grid edits set the flag on entry 1, and Guardar validates and writes only when that flag is set:
' first the table row, then both grids with the resulting index. Cancelar rereads entry 1 when it
' was flagged.
Imports DrataLor
Imports objFichas

Public Class frmTipoCobertura
    Inherits frmDatos

    ''' <summary>
    ''' Starting index set in CargarAreaDatos from Indice: 0 for -1, Empresa * 1000000 + 1 for -2
    ''' (Empresa 3 gives 3000001), otherwise Indice itself. It is also reset to the saved index
    ''' after a write.
    ''' </summary>
    Private mIndiceInicial As Long

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As Estructuras.dcTipoObjeto)

        ' The base load runs before the tab setup. CargarAreaTab(0) builds the toolbar, tabs and
        ' panels, while nonzero values only enable a record-list entry.
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)

        CargarAreaTab(0)

        TerminarCarga()
        Me.TituloVentana(Me.CodeBox)

    End Sub
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando stays True while the entry is enabled and loaded, and is cleared before the
        ' base handler runs.
        Cargando = True

        CargarAreaTab(IndiceContenido)
        CargarAreaDatos(IndiceContenido)
        Select Case IndiceContenido
            Case 1

                ' Entry 1 holds the coverage fields, so focus goes to the code box when it is
                ' shown.
                AppGlobals.Functions.DarFoco(CodeBox, False)

        End Select

        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido)

    End Sub

    Private Sub CargarAreaTab(ByVal e As Long)
        'Carga el area de los botones que se van a mostrar

        If e = 0 Then
            BotonGeneral(Me.ToolBar)
            ' The two config menu entries, ids 1 and 2, are added only while the record list is
            ' empty, so repeated calls do not duplicate them.
            If Me.GetRecordList().GetItemCount() = 0 Then
                Me.AgregarMenuConfig(CFG_Detalle, 1, 1)
                Me.AgregarMenuConfig(CFG_EliminarDetalle, 2, 2)
            End If

            ' Tabs is set up only once. Content indices 1 and 2 name the detail panels that
            ' Ficha_BotonAplicado shows, and tab 1 starts selected.
            If Not Tabs.Cargado Then
                Tabs.Iniciar(My.Application.Info, AppGlobals.Variables.FuenteSistemaMenuNormal, AppGlobals.Variables.FuenteSistemaMenuNormalNegrita)

                Tabs.PropiedadesColor(AppGlobals.Colors.FondoMarco, Color.White, Color.White, Color.Black)
                Call AppGlobals.AddTabButton(Me.Nombre, Me.Tabs, CFG_Adicionales, 1, String.Empty, String.Empty, 1, Nothing, Nothing, 1)
                Call AppGlobals.AddTabButton(Me.Nombre, Me.Tabs, CFG_Ficha_Cobertura_Deducible, 2, String.Empty, String.Empty, 2, Nothing, Nothing, 1)
                Tabs.Dibujar = True
                Tabs.BotonSeleccionado(False, False) = 1
            End If

            Me.LeftPanel.Dock = DockStyle.Fill
            Me.RightPanel.Dock = DockStyle.Fill

            Me.MostrarGuardar(False)

            Me.DescriptionBox.CharacterCasing = CharacterCasing.Upper
        Else
            ' For a nonzero id the matching record-list entry is enabled once; an already enabled
            ' entry is left untouched.
            If Me.GetRecordList().IsEnabledById(e) Then Exit Sub
            Me.GetRecordList().SetEnabledById(e, True)
        End If


    End Sub
    Private Sub CargarAreaDatos(ByVal e As Long)
        ' A locked entry counts as already loaded, so each entry reads its data only once until
        ' Guardar or Cancelar unlocks it.
        If Me.GetRecordList().IsLockedById(e) Then Exit Sub

        ' A new record enables entry 1, clears its flag, locks both entries so nothing is read
        ' from the table, and loads both grids with index 0 instead of a record index.
        If Me.Nuevo Then
            Me.CargarAreaTab(1)

            Me.GetRecordList().SetFlaggedById(1, False)
            Me.GetRecordList().SetLockedById(1, True)
            Me.GetRecordList().SetLockedById(2, True)
            Me.MostrarGuardar(True)

            Me.LeftGrid.LoadWorkflow(False, Me.Empresa, Estructuras.cTablasGrupos.Cobertura_Dscto_Adicional, Estructuras.grRotacionCliente.Cobertura_Dscto_Adicional, 0)

            Me.RightGrid.LoadWorkflow(False, Me.Empresa, Estructuras.cTablasGrupos.Cobertura_Dscto_Adicional, Estructuras.grRotacionCliente.Cobertura_Dscto_Adicional_Cargo, 0)
            Me.LeftGrid.Lock()
            Me.RightGrid.Lock()
        Else
            Dim datos As DataTable
            Select Case e
                Case 1
                    Select Case Me.Indice
                        Case -1
                            ' Indices -1 and -2 have no table row. The code box shows a system
                            ' text instead, and the description is hidden.
                            Me.CodeBox.Text = AppGlobals.Variables.MostrarSistema(CFG_Nombre_Aplicacion, 31)
                            Me.DescriptionLabel.Hide()
                            Me.DescriptionBox.Hide()
                        Case -2
                            Me.CodeBox.Text = AppGlobals.Variables.MostrarSistema(CFG_Nombre_Aplicacion, 56)
                            Me.DescriptionLabel.Hide()
                            Me.DescriptionBox.Hide()
                        Case Else
                            ' Any other index loads its coberturas row into the window fields. The
                            ' table is disposed even if loading throws.
                            datos = AppGlobals.Connection.Consultar("Select * from coberturas where indice = " & Me.Indice, True)
                            Try
                                AppGlobals.Connection.CargarCamposVentana(Me, Me.Campos, datos, CFG_Nombre_Aplicacion, False)

                            Finally
                                If Not datos Is Nothing Then
                                    datos.Dispose()
                                End If
                            End Try

                    End Select
                    Select Case Me.Indice
                        Case -1
                            Me.mIndiceInicial = 0
                        Case -2
                            Me.mIndiceInicial = Me.Empresa * 1000000 + 1
                        Case Else
                            Me.mIndiceInicial = Me.Indice
                    End Select

                    ' Only indices of 0 or more load the grids. For -1 and -2 the detail-delete
                    ' menu entry is removed instead.
                    If Me.Indice > -1 Then
                        Me.LeftGrid.LoadWorkflow(False, Me.Empresa, Estructuras.cTablasGrupos.Cobertura_Dscto_Adicional, Estructuras.grRotacionCliente.Cobertura_Dscto_Adicional, Me.Indice)

                        Me.RightGrid.LoadWorkflow(False, Me.Empresa, Estructuras.cTablasGrupos.Cobertura_Dscto_Adicional, Estructuras.grRotacionCliente.Cobertura_Dscto_Adicional_Cargo, Me.Indice)

                    Else
                        Me.GetRecordList().RemoveItem(CFG_EliminarDetalle)
                    End If


            End Select
            ' Every loaded entry, including entry 2 which reads nothing here, ends unflagged and
            ' locked, so a later FichaClick skips it.
            Me.GetRecordList().SetFlaggedById(e, False)
            Me.GetRecordList().SetLockedById(e, True)
        End If

    End Sub

    Protected Overrides Function Guardar() As Boolean

        'Revisa si se puede guardar la ficha
        If Me.Nuevo And Not Me.GetRecordList().IsFlaggedById(1) Then Return False

        ' Both helpers return True at once when entry 1 is not flagged, so an unchanged existing
        ' record still reaches the base save.
        If Not Me.GuardarValidar(1) Then Return False
        If Not Me.GuardarGuardar(1) Then Return False

        If Me.Nuevo Then

            ' After a new record is saved, the window is cleared and the index reset to 0. Entry 1
            ' is then unlocked and unflagged so that CargarAreaDatos(1) runs again instead of
            ' exiting on the lock.
            Me.Indice = 0
            Call AppGlobals.Functions.LimpiarVentana(Me)
            Me.GetRecordList().SelectByNumber(1)
            Me.GetRecordList().SetLockedById(1, False)
            Me.GetRecordList().SetFlaggedById(1, False)

            Me.CargarAreaDatos(1)

        Else
            Me.MostrarGuardar(False)
            Me.GetRecordList().SetFlaggedById(1, False)
        End If

        Return MyBase.Guardar()
    End Function

    Private Function GuardarValidar(ByVal e As Long) As Boolean
        Dim eErr As DrataLor.Estructuras.ValidacionCampo
        If Not Me.GetRecordList().IsFlaggedById(e) Then Return True

        Select Case e
            Case 1
                'Validar campos pantalla
                If Me.Indice > -1 Then
                    ' Window fields are checked only for an index of 0 or more. On failure the
                    ' entry holding the bad field is selected, the error text is shown and focus
                    ' moves to that control.
                    eErr = AppGlobals.Connection.ValidarCamposVentana(Me, Me.Campos, CFG_Nombre_Aplicacion, False)
                    If Not eErr.Valido Then
                        Me.GetRecordList().SelectByNumber(eErr.IndiceContenido)
                        MsgBox(AppGlobals.Variables.MostrarSistema(modRoot.sgICCFG_0127, CInt(eErr.MensajeError)), MsgBoxStyle.Information, CFG_Nombre_Aplicacion)
                        AppGlobals.Functions.DarFoco(eErr.Objeto, True)
                        Return False
                    End If
                End If

                ' The left grid is checked first. A grid failure selects entry 2 and switches to
                ' the failing grid's tab: 1 for the left grid, 2 for the right.
                If Not Me.LeftGrid.ValidateFields() Then
                    Me.GetRecordList().SelectByNumber(2)
                    Me.Tabs.BotonSeleccionado(False, False) = 1
                    Return False
                End If
                If Not Me.RightGrid.ValidateFields() Then
                    Me.GetRecordList().SelectByNumber(2)
                    Me.Tabs.BotonSeleccionado(False, False) = 2
                    Return False

                End If

        End Select

        Return True
    End Function

    Private Function GuardarGuardar(ByVal e As Long) As Boolean
        Dim datos As DataTable
        Dim df As System.Data.DataRow
        If Not Me.GetRecordList().IsFlaggedById(e) Then Return True

        Select Case e
            Case 1
                If Me.Indice > -1 Then
                    ' For a new record, a row carrying Empresa is appended. Otherwise the first
                    ' returned row is edited, so an existing record must have a row.
                    datos = AppGlobals.Connection.Consultar("Select * from coberturas where indice = " & Me.Indice, clINFO_Coberturas, True, True)
                    Try
                        If Me.Nuevo Then
                            df = datos.NewRow
                            df(clINFO_Coberturas.Empresa) = Me.Empresa
                            datos.Rows.Add(df)
                        Else
                            df = datos.Rows(0)
                        End If
                        ' sPROVISIONAL is set to 1 on every save, new or existing, before the
                        ' window fields are copied into the row.
                        df(clINFO_Coberturas.sPROVISIONAL) = 1

                        'Si requiere guardar campos
                        AppGlobals.Connection.GuardarCamposVentana(Me, Me.Campos, datos, CFG_Nombre_Aplicacion, False)

                        'Guarda los datos
                        AppGlobals.Connection.Guardar(clINFO_Coberturas, True)

                        ' The index is read back from the Cobertura column after the save. This is
                        ' how a new record gets its index before the list and the grids are
                        ' updated.
                        Me.Indice = CLng(df(clINFO_Coberturas.Cobertura))
                        Me.mIndiceInicial = Me.Indice

                        'Actualiza datos propios de la lista
                        Me.ActualizarListaDatos(Me.Indice, CodeBox.Text, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)

                        df = Nothing
                    Finally
                        If Not datos Is Nothing Then
                            datos.Dispose()
                        End If
                    End Try
                End If

                ' Both grids are applied with the final index, even when Indice is -1 or -2 and no
                ' row was written.
                Me.LeftGrid.ApplyStep(Me.Indice)
                Me.RightGrid.ApplyStep(Me.Indice)

        End Select

        Return True

    End Function

    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        ' Entering edit mode focuses and selects the code, calls Lock on both grids and shows the
        ' save button.
        AppGlobals.Functions.DarFoco(Me.CodeBox, False)
        Me.CodeBox.SelectAll()
        Me.LeftGrid.Lock()
        Me.RightGrid.Lock()
        Me.MostrarGuardar(True)
    End Sub

    Protected Overrides Sub Cancelar()
        ' Only a flagged entry 1 is reloaded. Unlocking it lets CargarAreaDatos(1) reread the row
        ' over the edited fields, and then Unlock is called on both grids.
        If Me.GetRecordList().IsFlaggedById(1) Then
            Me.GetRecordList().SetLockedById(1, False)
            Me.CargarAreaDatos(1)

            Me.LeftGrid.Unlock()
            Me.RightGrid.Unlock()

        End If
        Me.MostrarGuardar(False)
    End Sub

    Private Sub Ficha_BotonAplicado(ByVal objFicha As objFichas.Fichas, ByVal Nombre As String, ByVal IndiceContenido As Long, ByRef VisibleAnterior As Boolean, ByVal Seleccionado As Boolean) Handles Tabs.BotonAplicado
        Dim c As Control
        ' Every Panel in DetailPanel is hidden, then the one named CFG_Nombre_Aplicacion followed
        ' by the content index is shown. A panel with that name must exist for each tab, or Show
        ' is called on Nothing.
        For Each c In Me.DetailPanel.Controls
            If TypeOf c Is Panel Then c.Hide()
        Next
        Me.DetailPanel.Controls(CFG_Nombre_Aplicacion & IndiceContenido).Show()

    End Sub

    Private Sub Mnt_HabilitarPaneles(ByVal e As Boolean) Handles LeftGrid.DataChanged, RightGrid.DataChanged
        ' Any data change in either grid sets or clears the flag on entry 1, which decides whether
        ' Guardar validates and writes.
        Me.GetRecordList().SetFlaggedById(1, e)
    End Sub

    Private Sub Mnt_GeneralHabilitado(ByVal e As Boolean) Handles LeftGrid.EnabledChanged, RightGrid.EnabledChanged
        ' Enabled changes from either grid are passed to the base form's GeneralHabilitado.
        Me.GeneralHabilitado(e)
    End Sub

End Class
