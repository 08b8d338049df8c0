' Loads one configuration record and its ordered list of items, keyed by owner, workflow, rotation
' and step, into this panel, tracks user edits and writes them back. LoadWorkflow must run first
' because it sets the keys that LoadData, SaveData and the selection dialogs read. Edits set
' _dataChanged and raise DataChanged; ValidateFields, SaveData (reached through ApplyStep) and
' Unlock check that flag. Unlock throws away unsaved edits by reloading from the database. The
' selection dialogs return through the ObjectsSelected callback, which fills the item list or the
' activity and workflow buttons.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Class WorkflowPanel
    'Eventos
    Public Delegate Sub DataChangedHandler(ByVal value As Boolean)
    ''' <summary>
    ''' Carries the flag that SeleccionGeneral passes to the GeneralEnabled callback.
    ''' </summary>
    Public Delegate Sub EnabledChangedHandler(ByVal value As Boolean)

    ''' <summary>
    ''' The shown code always raises this with True, once for each user edit, and never with False.
    ''' </summary>
    Public Event DataChanged As DataChangedHandler   'Avisa que cambiaron datos
    ''' <summary>
    ''' Shadows hides the base EnabledChanged event; only GeneralEnabled raises this one.
    ''' </summary>
    Public Shadows Event EnabledChanged As EnabledChangedHandler
#Region "Private"
    'Variables
    Private _isNew As Boolean
    ''' <summary>
    ''' Comes from the loaded row, is 0 when there is none, and is refreshed after each save; the
    ''' item queries use it as their key.
    ''' </summary>
    Private _configId As Long            'Primarykey de la captura
    ''' <summary>
    ''' Set only through SetLocked; the activity and workflow buttons, and the range check in
    ''' TextBox_TextChanged, act only while this is True.
    ''' </summary>
    Private _locked As Boolean = False   'Determina si la captura está bloqueada
    ''' <summary>
    ''' True while fields are being filled, so the TextChanged events this causes do not mark the
    ''' data as changed.
    ''' </summary>
    Private _isLoading As Boolean        'Determina si acaba de llegar a la ventana
    ''' <summary>
    ''' LoadWorkflow fills this with CType from the Long it receives.
    ''' </summary>
    Private _workflow As flFlujoTrabajo

    Private _ownerId As Long
    ''' <summary>
    ''' Rebuilt only on the first load or on a reload; the same collection is passed to the load,
    ''' validate and save calls.
    ''' </summary>
    Private _fields As Collection        'lista de variables personalizadas
    ''' <summary>
    ''' Dirty flag; while it is False, ValidateFields and SaveData return True at once. SaveData
    ''' clears it at its end, and Unlock clears it before reloading.
    ''' </summary>
    Private _dataChanged As Boolean = False
    Private _rotation As grRotacionCliente
    Private _stepId As Long
    ''' <summary>
    ''' Set after the first LoadWorkflow, so later calls skip window setup unless reload is True.
    ''' </summary>
    Public _hasBeenShown As Boolean = False
#End Region
#Region "Public"
    ''' <summary>
    ''' Stores the keys first, then runs the one-time setup, then LoadData; _isLoading covers the
    ''' setup so that clearing the window does not count as an edit.
    ''' </summary>
    Public Sub LoadWorkflow(ByVal reload As Boolean, ByVal ownerId As Long, ByVal workflow As Long, _
        ByVal rotation As grRotacionCliente, ByVal stepId As Long)
        _workflow = CType(workflow, flFlujoTrabajo)
        _ownerId = ownerId
        _stepId = stepId
        _isLoading = True
        _rotation = rotation
        ' For example, a second call with reload False keeps the existing _fields and icons and
        ' only reloads the data.
        If Not _hasBeenShown Or reload Then
            _fields = New Collection
            FormManager.Languages.CargarOpcionesVentana(Me, 2, GetTitle(), False, True, _fields, True, Nothing)
            FormManager.Functions.LimpiarVentana(Me)
            LoadIcons()
        End If
        SetLocked(False)
        _isLoading = False
        _hasBeenShown = True
        ' Runs after _isLoading is reset; LoadData sets and clears the flag again on its own.
        LoadData()
    End Sub

    ''' <summary>
    ''' Stores the flag and passes its inverse to BloquearVentana for the scroll panel.
    ''' </summary>
    Public Sub SetLocked(ByVal locked As Boolean)
        _locked = locked
        FormManager.Functions.BloquearVentana(Me.ScrollPanel, Not locked)
    End Sub

    Private Sub LoadIcons()
        Me.AddButton.Image = FormManager.Functions.IconosGeneral.Images("")
        Me.MoveDownButton.Image = FormManager.Functions.IconosGeneral.Images("")
        Me.RemoveButton.Image = FormManager.Functions.IconosGeneral.Images("")
        Me.MoveUpButton.Image = FormManager.Functions.IconosGeneral.Images("")
    End Sub

    ''' <summary>
    ''' The step is stored before SaveData because SaveData writes it into the configuration row.
    ''' This returns True whatever SaveData returns.
    ''' </summary>
    Public Function ApplyStep(ByVal stepId As Long) As Boolean
        _stepId = stepId
        SaveData()
        SetLocked(False)
        Return True
    End Function

    ''' <summary>
    ''' Unchanged data passes without any field validation.
    ''' </summary>
    Public Function ValidateFields() As Boolean
        If Not _dataChanged Then Return True

        Dim validation As ValidacionCampo = FormManager.Connection.ValidarCamposVentana(Me, _fields, "", False)
        If Not validation.Valido Then
            ' The validation's MensajeError is converted to an Integer and used as a message
            ' number; focus then goes to the failing control.
            MsgBox(FormManager.Variables.MostrarSistema("", CInt(validation.MensajeError)), MsgBoxStyle.Information, "")
            FormManager.Functions.DarFoco(validation.Objeto, True)
            Return False
        End If

        ' When EnableCheck is ticked, an activity must be chosen, which means a nonzero
        ' ActivityButton.Tag. LoadData and ObjectsSelected keep the Tag numeric, so CLng does not
        ' fail.
        If CLng(Me.ActivityButton.Tag) = 0 And Me.EnableCheck.Checked Then
            MsgBox(FormManager.Languages.MensajePantallaReferencia(GetTitle(), "", 1, String.Empty), MsgBoxStyle.Information, "")
            FormManager.Functions.DarFoco(Me.ActivityButton, False)
            Return False
        End If
        Return True
    End Function

    Public Sub Lock()
        SetLocked(True)
    End Sub

    ''' <summary>
    ''' Discards pending edits: the flag is cleared before LoadData so that the reload starts clean.
    ''' </summary>
    Public Sub Unlock()
        If _dataChanged Then
            _dataChanged = False
            LoadData()
        End If
        SetLocked(False)
    End Sub

    ''' <summary>
    ''' Fills the panel in two steps: first the configuration row for the current keys, then the
    ''' item rows for the _configId found. It then shows or hides panels according to the rotation.
    ''' </summary>
    Private Sub LoadData()
        Dim lastIndex As Integer

        _isLoading = True
        FormManager.Functions.LimpiarVentana(Me)
        ' The query is built by joining the four keys; only Rows(0) is read.
        Using table As DataTable = FormManager.Connection.Consultar("" & _ownerId & "" & _workflow & "" & _rotation & "" & _stepId, True)
            If table.Rows.Count > 0 Then
                FormManager.Connection.CargarCamposVentana(Me, _fields, table, "", False)
                With table.Rows(0)
                    _configId = CLng(.Item(""))
                    Me.ActivityButton.Tag = CLng(.Item(""))
                    Me.ActivityButton.Text = FormManager.Variables.MostrarNombreActividad(FormManager.Connection, CLng(.Item("")))
                    Me.FlowButton.Tag = CLng(.Item(""))
                    Me.FlowButton.Text = FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, _ownerId, CType(CByte(.Item("")), flFlujoTrabajo))
                    _isNew = False
                End With
            Else
                ' With no row, both button Tags are 0 and _configId is 0, so the item query that
                ' follows is keyed on 0.
                Me.FlowButton.Tag = 0
                Me.ActivityButton.Tag = 0
                _isNew = True
                _configId = 0
            End If
        End Using

        ' The index captured before the list is cleared is handed back to SeleccionarUltimo after
        ' the list is refilled.
        FormManager.Functions.ObtenerUltimo(Me.ItemsList, lastIndex, True)
        Me.ItemsList.Items.Clear()
        Using table As DataTable = FormManager.Connection.Consultar("" & _configId & "" & dcTipoObjeto.ValorPredeterminado & "" & dcTipoObjeto.Actividad & "" & tsSeccion.ValoresPredeterminados & "", True)
            For Each row As DataRow In table.Rows
                Dim item As New ListViewItem
                With item
                    ' Name is also set on each item, so the ContainsKey check in ObjectsSelected
                    ' can skip items already in the list.
                    .Text = SessionManager.DecodeText(CStr(row("")))
                    .Tag = CLng(row(""))
                    .Name = "" & CStr(row(""))
                End With
                Me.ItemsList.Items.Add(item)
                item = Nothing
            Next
            FormManager.Functions.SeleccionarUltimo(Me.ItemsList, lastIndex, False, False)
        End Using

        ' Rotations not named here leave panel visibility unchanged. For the three client and
        ' project cases, FlowButton.Tag is replaced with _workflow, overriding the loaded value.
        Select Case _rotation
            Case grRotacionCliente.Cliente, grRotacionCliente.Proyecto
                Me.FlowPanel.Show()
                Me.DetailPanel.Hide()
                Me.SelectionPanel.Hide()
                Me.ConfigPanel.Hide()
                Me.FlowButton.Tag = _workflow
            Case grRotacionCliente.ProyectoSinCliente
                Me.FlowPanel.Hide()
                Me.DetailPanel.Show()
                Me.SelectionPanel.Hide()
                Me.ConfigPanel.Hide()
                Me.FlowButton.Tag = _workflow
            Case grRotacionCliente.Actividad, grRotacionCliente.Tarea, grRotacionCliente.Seguimiento, grRotacionCliente.Periodica
                Me.FlowPanel.Hide()
                Me.DetailPanel.Hide()
                Me.SelectionPanel.Show()
                Me.ConfigPanel.Hide()
            Case grRotacionCliente.BasicaProyecto
                Me.FlowPanel.Hide()
                Me.DetailPanel.Hide()
                Me.SelectionPanel.Show()
                Me.ConfigPanel.Show()
        End Select
        _isLoading = False
    End Sub

    ''' <summary>
    ''' Saves the configuration row first, then the items, because new item rows need the _configId
    ''' that the first save yields.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim row As DataRow
        Dim itemRow As DataRow

        If Not _dataChanged Then Return True

        Using configTable As DataTable = FormManager.Connection.Consultar("" & _configId, "", True, True)
            If _isNew Then
                row = configTable.NewRow()
                configTable.Rows.Add(row)
                ' Defaults are applied before the key columns are set, so the keys are not
                ' replaced by defaults.
                FormManager.Connection.ValoresPredeterminados(configTable, row)
                row("") = _ownerId
                row("") = _workflow
                row("") = _rotation
            Else
                row = configTable.Rows(0)
            End If
            ' The button Tags and the step are written for both new and existing rows.
            row("") = CLng(Me.ActivityButton.Tag)
            row("") = CLng(Me.FlowButton.Tag)
            row("") = _stepId
            FormManager.Connection.GuardarCamposVentana(Me, _fields, configTable, "", False)
            FormManager.Connection.Guardar("", True)
            ' _configId is read from the row only after Guardar, and the item query and the new
            ' item rows below use that value.
            _configId = CLng(row(""))
            _isNew = False
            row = Nothing
        End Using

        Using itemsTable As DataTable = FormManager.Connection.Consultar("" & _configId & "" & dcTipoObjeto.ValorPredeterminado & "" & tsSeccion.ValoresPredeterminados & "" & dcTipoObjeto.Actividad, "", True, True)
            For Each item As ListViewItem In Me.ItemsList.Items
                ' Each list item is matched to an existing row through its Tag; when no row
                ' matches, a new row is added with all its key columns set.
                Dim found() As DataRow = itemsTable.Select("" & CStr(item.Tag))
                If found.Length = 0 Then
                    itemRow = itemsTable.NewRow()
                    itemsTable.Rows.Add(itemRow)
                    FormManager.Connection.ValoresPredeterminados(itemsTable, itemRow)
                    itemRow("") = _configId
                    itemRow("") = item.Tag
                    itemRow("") = dcTipoObjeto.ValorPredeterminado
                    itemRow("") = dcTipoObjeto.Actividad
                    itemRow("") = tsSeccion.ValoresPredeterminados
                Else
                    itemRow = found(0)
                End If
                ' Stores the 1-based list position, so the third item in the list saves 3.
                itemRow("") = item.Index + 1
                itemRow("") = 1
                itemRow = Nothing
            Next
            FormManager.Connection.Guardar("", True)
            ' Runs after Guardar and receives both the list and the table, so table rows can be
            ' checked against the current list.
            FormManager.Connection.ProcesarEliminados(Me.ItemsList, itemsTable, "", "")
        End Using
        ' Reached only if every call above returns normally; an exception leaves the flag set.
        _dataChanged = False
        Return True
    End Function

    Public Function GetTitle() As String
        Return ""
    End Function
#End Region
#Region "Events"
    ''' <summary>
    ''' The last two characters of the button's name are parsed as the list type, so a name ending
    ''' in "01" selects type 1. A name that does not end in two digits makes CInt throw.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddButton.Click
        Dim name As String = CType(sender, Button).Name
        SelectObjects(CInt(name.Substring(name.Length - 2)), True)
    End Sub

    Private Sub RemoveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveButton.Click
        Dim name As String = CType(sender, Button).Name
        RemoveItem(CInt(name.Substring(name.Length - 2)))
    End Sub

    Private Sub MoveUpButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveUpButton.Click
        Dim name As String = CType(sender, Button).Name
        MoveItemUp(CInt(name.Substring(name.Length - 2)))
    End Sub

    Private Sub MoveDownButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveDownButton.Click
        Dim name As String = CType(sender, Button).Name
        MoveItemDown(CInt(name.Substring(name.Length - 2)))
    End Sub

    ''' <summary>
    ''' Type 1 adds items, type 2 picks an activity and type 3 picks a workflow. Each type sends its
    ''' result to ObjectsSelected with the same type number and reports its enabled state through
    ''' GeneralEnabled.
    ''' </summary>
    Private Sub SelectObjects(ByVal selectionType As Integer, _
    Optional ByVal modal As Boolean = True)
        'Cargar lista de objetos generales seleccionable
        '------------------------------------------------------------

        'VARS
        Dim options As New Collection
        Dim filter As String
        ' Starts as an empty array; ProcesarIndiceSaltar fills it from the current list, and it is
        ' passed to the dialog as the list of ids to skip.
        Dim skipIds(-1) As Long

        Select Case selectionType
            Case 1
                FormManager.Functions.ProcesarIndiceSaltar(skipIds, Me.ItemsList)

                FormManager.General.SeleccionGeneral(AddressOf GeneralEnabled, _
                    tsgTipoSeleccion.Procesos, _
                    _ownerId, _
                    _configId, _
                    0, _
                    AddressOf ObjectsSelected, _
                    False, _
                    selectionType, String.Empty, Nothing, 0, False, String.Empty, String.Empty, Me.FindForm(), skipIds, False)
            Case 2
                ' Without a chosen workflow there is no step list to filter activities by, so the
                ' dialog is not opened.
                If CLng(Me.FlowButton.Tag) = 0 Then Exit Sub
                Dim flowLine As New clsLineaFlujoTrabajo(_ownerId, CType(CByte(Me.FlowButton.Tag), flFlujoTrabajo), flFase.Inicio, flEtapa.Inicio, dcTipoObjeto.Cliente, 0, FormManager.Connection)

                filter = ""
                ' The filter is built up from one column of each step row of the chosen workflow.
                Using table As DataTable = FormManager.Connection.Consultar("" & flowLine.IndicePasoFlujoTrabajo & "" & dcTipoObjeto.PasoFlujoTrabajo & "" & dcTipoObjeto.Fase & "" & tsSeccion.FlujoTrabajo & "", True)
                    For Each row As DataRow In table.Rows
                        filter = filter & "" & CStr(row(""))
                    Next
                End Using
                filter &= ""

                FormManager.General.SeleccionGeneral(AddressOf GeneralEnabled, _
                    tsgTipoSeleccion.Actividades, _
                    _ownerId, _
                    0, _
                    0, _
                    AddressOf ObjectsSelected, True, 2, filter, Nothing, 0, False, String.Empty, String.Empty, Me.FindForm(), Nothing, False)
            Case 3
                ' Only the workflows that AddWorkflowOption accepts are offered.
                Call AddWorkflowOption(options, flFlujoTrabajo.Ventas)
                Call AddWorkflowOption(options, flFlujoTrabajo.Servicio)
                Call AddWorkflowOption(options, flFlujoTrabajo.Compras)
                Call AddWorkflowOption(options, flFlujoTrabajo.Almacen)
                Call AddWorkflowOption(options, flFlujoTrabajo.Produccion)
                Call AddWorkflowOption(options, flFlujoTrabajo.Cobranza)
                Call AddWorkflowOption(options, flFlujoTrabajo.Proyectos)
                Call AddWorkflowOption(options, flFlujoTrabajo.Soporte)
                Call AddWorkflowOption(options, flFlujoTrabajo.Mantenimiento)
                Call AddWorkflowOption(options, flFlujoTrabajo.RecursosHumanos)
                Call AddWorkflowOption(options, flFlujoTrabajo.Calidad)
                Call AddWorkflowOption(options, flFlujoTrabajo.Facturacion)

                FormManager.General.SeleccionGeneral(AddressOf GeneralEnabled, _
                    tsgTipoSeleccion.Lista, _
                    _ownerId, _
                    0, _
                    0, _
                    AddressOf ObjectsSelected, True, _
                    3, String.Empty, options, 0, _
                    False, String.Empty, FormManager.Variables.MostrarTipoObjeto(dcTipoObjeto.FlujoTrabajo), Me.FindForm(), Nothing, False)
        End Select

        ' Disposes the option values from last to first after the dialog call returns; for types 1
        ' and 2 the collection is empty, so the loop does nothing.
        Do While options.Count > 0
            CType(options(options.Count), celValores).Dispose()
            options.Remove(options.Count)
        Loop
    End Sub

    ''' <summary>
    ''' Leaves out the panel's own workflow unless the rotation is Periodica. For example, with
    ''' _workflow Ventas and rotation Cliente, Ventas is not offered; with Periodica it is.
    ''' </summary>
    Private Sub AddWorkflowOption(ByRef options As Collection, _
        ByVal workflow As flFlujoTrabajo)
        'cargar lista de flujos de trabajo Si es seleccionable:
        If workflow = _workflow And Not _rotation = grRotacionCliente.Periodica Then
            Exit Sub
        End If

        options.Add(New celValores(workflow, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, _ownerId, workflow), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
    End Sub

    ''' <summary>
    ''' Callback for SeleccionGeneral; selectionType is the number that SelectObjects passed in.
    ''' </summary>
    Private Sub ObjectsSelected(ByVal id As Long, _
        ByVal selectionType As Integer, _
        ByVal selected As Microsoft.VisualBasic.Collection, _
        ByRef cancel As Boolean)
        'Respuesta de SELECCION OBJETOS
        Dim targetList As ListView
        Select Case selectionType
            Case 1
                targetList = Nothing
                If selectionType = 1 Then
                    targetList = Me.ItemsList
                End If

                ' Ids already in the list are skipped. DataChanged is raised once for each added
                ' item, so a selection made up only of duplicates changes nothing.
                For Each selectedValue As celValores In selected
                    If Not targetList.Items.ContainsKey("" & selectedValue.Indice) Then
                        Dim newItem As New System.Windows.Forms.ListViewItem
                        With newItem
                            .Text = selectedValue.ColN(1)
                            .Tag = selectedValue.Indice
                            .Name = "" & selectedValue.Indice
                        End With

                        targetList.Items.Add(newItem)
                        _dataChanged = True
                        RaiseEvent DataChanged(True)
                        newItem = Nothing
                    End If
                Next
                FormManager.Functions.DarFoco(targetList, False)


            Case 2, 3
                ' An empty selection leaves the buttons and the dirty flag as they were; otherwise
                ' only the first selected value is used.
                If selected.Count = 0 Then Exit Sub
                Dim selectedValue As celValores = CType(selected.Item(1), celValores)
                Select Case selectionType
                    Case 2
                        Me.ActivityButton.Tag = selectedValue.Indice
                        Me.ActivityButton.Text = selectedValue.ColN(1)
                    Case 3
                        ' A new workflow clears the activity, because the type 2 activity filter
                        ' is built from the steps of the workflow in FlowButton.Tag.
                        Me.ActivityButton.Tag = 0
                        Me.ActivityButton.Text = String.Empty
                        Me.FlowButton.Tag = selectedValue.Indice
                        Me.FlowButton.Text = selectedValue.ColN(1)
                End Select
                _dataChanged = True
                RaiseEvent DataChanged(True)
        End Select
    End Sub

    ''' <summary>
    ''' Pide Confirmación de FilaSeleccionada y la elimina si es así
    ''' </summary>
    Private Sub RemoveItem(ByVal listType As Integer)
        ' The data is marked changed after the call, whatever the list type.
        Select Case listType
            Case 1
                Call FormManager.Functions.QuitarElemento(Me.ItemsList, FormManager.Languages.MensajePantallaReferencia(GetTitle(), "", 2, String.Empty))
        End Select
        _dataChanged = True
        RaiseEvent DataChanged(True)
    End Sub

    Private Sub MoveItemUp(ByVal listType As Integer)
        Select Case listType
            Case 1
                'Subir elemento en Listview
                FormManager.Functions.SubirElemento(Me.ItemsList)
        End Select
        _dataChanged = True
        RaiseEvent DataChanged(True)
    End Sub

    Private Sub MoveItemDown(ByVal listType As Integer)
        Select Case listType
            Case 1
                'Bajar elemento en Listview
                FormManager.Functions.BajarElemento(Me.ItemsList)
        End Select
        _dataChanged = True
        RaiseEvent DataChanged(True)
    End Sub

    ''' <summary>
    ''' Any click on these three check boxes marks the data changed; unlike TextChanged, this has no
    ''' _isLoading check.
    ''' </summary>
    Private Sub Option_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DetailCheck.Click, EnableCheck.Click, FlowCheck.Click
        _dataChanged = True
        RaiseEvent DataChanged(True)
    End Sub

    Private Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DetailTextBox.TextChanged, FlowTextBox.TextChanged, ConfigTextBox.TextChanged
        ' Ignores changes made while LoadWorkflow or LoadData fill the fields.
        If _isLoading Then Exit Sub
        _dataChanged = True
        Dim name As String
        If _locked Then
            name = CType(sender, TextBox).Name
            ' Only for the TextBox named "zz8u43" while _locked is True: Val reads the leading
            ' number, so "75" clears the box and "45" stays. Clearing the box raises TextChanged
            ' again, and Val of the empty text is 0.
            If name = "zz8u43" Then
                If Val(Me.ConfigTextBox.Text) > 60 Then
                    Me.ConfigTextBox.Text = ""
                End If
            End If
        End If
        RaiseEvent DataChanged(True)
    End Sub

    Private Sub ActivityButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ActivityButton.Click
        ' The activity dialog opens only while _locked is True.
        If Not _locked Then Exit Sub
        SelectObjects(2, True)
    End Sub

    Private Sub FlowButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FlowButton.Click
        If Not _locked Then Exit Sub
        SelectObjects(3, True)
    End Sub

    ''' <summary>
    ''' Forwards the dialog's enabled state to the owner through the shadowing event.
    ''' </summary>
    Private Sub GeneralEnabled(ByVal enabled As Boolean)
        RaiseEvent EnabledChanged(enabled)
    End Sub
#End Region

End Class
