' Sets up an activity detail user control and wires its toolbar and field handlers. Initialize
' stores the client, object, workflow and activity identifiers. Unless the control is already
' editing and no reload is forced, it rebuilds the field collection, loads window options, clears
' the window, builds the toolbar and loads activity data. FillToolStrip picks buttons and panel
' visibility from the object type and activity type, and OnToolItemClick routes clicks back by
' item name. ReleaseResources unbinds the handlers that Initialize binds and disposes the field
' cells in FieldCollection, which the validation handler looks up by control Tag.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public NotInheritable Class ActivityDetailControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents optionFirst As System.Windows.Forms.RadioButton
    Friend WithEvents optionSecond As System.Windows.Forms.RadioButton
    Friend WithEvents optionThird As System.Windows.Forms.RadioButton
    Friend WithEvents labelFirst As System.Windows.Forms.Label
    Friend WithEvents panelFirst As System.Windows.Forms.Panel
    Friend WithEvents buttonFirst As System.Windows.Forms.Button
    Friend WithEvents labelOptionsTitle As System.Windows.Forms.Label
    Friend WithEvents buttonOptionsCancel As System.Windows.Forms.Button
    Friend WithEvents panelCheck As System.Windows.Forms.Panel
    Friend WithEvents checkBoxEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents panelSummary As System.Windows.Forms.Panel
    Friend WithEvents buttonSummary As System.Windows.Forms.Button
    Private WithEvents labelSummary As System.Windows.Forms.Label
    Friend WithEvents labelFourth As System.Windows.Forms.Label
    Friend WithEvents labelCount As System.Windows.Forms.Label
    Friend WithEvents panelFourth As System.Windows.Forms.Panel
    Friend WithEvents buttonFourth As System.Windows.Forms.Button
    Friend WithEvents labelHistory As System.Windows.Forms.Label
    Friend WithEvents panelExtra As System.Windows.Forms.Panel

    Public Event ChangeNotifier As BoolStateHandler
    Public Event ActivityProvider As ActivitySource
    Public Event DateRequester As DateHandler
    Public Event BusyCallback As BoolValueHandler
    Public Event SaveValidating As SaveValidatingHandler
    Public Event IdCallback As IdAssignedCallback
    Public Event OptionsProvider As OptionSource

    ''' <summary>
    ''' The identifiers are stored on every call, before the reload check, so a call that skips the
    ''' rebuild still replaces them. The rebuild runs when IsEditing is False or forceReload is
    ''' True. It sets IsEditing to True, so a second call without forceReload only updates the
    ''' stored values.
    ''' </summary>
    Public Sub Initialize(ByVal forceReload As Boolean, ByVal clientId2 As Long, ByVal clientId As Long, ByVal objectId As Long, ByVal objectType As dcTipoObjeto, ByVal entityId As Long, ByVal currentObjectType As dcTipoObjeto, ByVal activityId2 As Long, ByVal workflowLine As clsLineaFlujoTrabajo, ByVal activityId As Long, ByVal activityType As acTipoActividad)
        _clientId2 = clientId2
        _activityType = activityType
        _clientId = clientId
        _objectId = objectId
        _objectType = objectType
        _entityId = entityId
        _currentObjectType = currentObjectType
        _workflowLine = workflowLine
        _activityId = activityId
        _activityId2 = activityId2
        If Not IsEditing Or forceReload Then
            Me.DoubleBuffered = True
            Me.SuspendLayout()
            If FieldCollection IsNot Nothing Then
                ' VB Collection indexes start at 1, so the last item is always at index Count.
                ' With three cells, items 3, 2 and 1 are disposed and removed in turn until the
                ' loop sees Count 0.
                Do While FieldCollection.Count > 0
                    CType(FieldCollection(FieldCollection.Count), celCampo).Dispose()
                    FieldCollection.Remove(FieldCollection.Count)
                Loop
            End If
            ' A fresh collection is created before CargarOpcionesVentana, which receives it, so
            ' cells from a previous load are never mixed with the new ones.
            FieldCollection = New Collection
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, FieldCollection, True, Nothing)
            AppGlobals.Functions.LimpiarVentana(Me)
            FillToolStrip()
            LoadActivityData()
            Me.ResumeLayout()
            _initialized2 = False
            ' Handlers are bound only after layout resumes and data is loaded. ReleaseResources
            ' unbinds the same three handlers.
            AppGlobals.Functions.EnlazarEventosVentana(Me, AddressOf OnTextBoxEnter, AddressOf OnControlValidated, AddressOf OnFieldLeave, Nothing)
            IsEditing = True
            _stepState = flEstadoPaso.Iniciado
        End If
    End Sub

    Private Sub FillToolStrip()
        ' The toolbar is rebuilt from scratch on each initialization, so its buttons always match
        ' the current object and activity types.
        toolStripMain.Items.Clear()
        If toolStripMain.Items.Count = 0 Then
            AppGlobals.AddToolStripSeparator(toolStripMain, StringDecoder.GetString(-943682002), String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, toolStripMain, StringDecoder.GetString(-943681577), 6, StringDecoder.GetString(-943681577), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
            AppGlobals.AddToolStripSeparator(toolStripMain, StringDecoder.GetString(-943671815), String.Empty)
            ' When an object type is set, the control shows history buttons. With no object type
            ' it shows a data form button and a product tracking button instead.
            If _currentObjectType <> dcTipoObjeto.Ninguno Then
                AppGlobals.AddToolStripButton(Nombre, toolStripMain, StringDecoder.GetString(-943441220), 1, String.Empty, String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                ' The second history button, which opens history with True, is added only when the
                ' activity is not a query and the object is not a company.
                If _activityType <> acTipoActividad.Consulta Then
                    If _currentObjectType <> dcTipoObjeto.Empresa Then
                        AppGlobals.AddToolStripButton(Nombre, toolStripMain, StringDecoder.GetString(-943615105), 5, String.Empty, String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                    End If
                End If
            Else
                AppGlobals.AddToolStripButton(String.Empty, toolStripMain, StringDecoder.GetString(-943663910), 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                AppGlobals.AddToolStripSeparator(toolStripMain, StringDecoder.GetString(-943639449), String.Empty)
                AppGlobals.AddToolStripButton(Nombre, toolStripMain, StringDecoder.GetString(-943668161), 7, String.Empty, String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
            End If
            ' The details toggle button appears for every activity type except follow-up and
            ' query.
            If Not (_activityType = acTipoActividad.Seguimiento) And Not (_activityType = acTipoActividad.Consulta) Then
                AppGlobals.AddToolStripSeparator(toolStripMain, StringDecoder.GetString(-943441202), String.Empty)
                AppGlobals.AddToolStripButton(Nombre, toolStripMain, StringDecoder.GetString(-943441186), 10, StringDecoder.GetString(-943441186), String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
            End If
            ' The company and organization cases add the same first authorization button. For an
            ' organization, OnToolItemClick sends that button's click as a Persona request and the
            ' extra button as an Organizacion request.
            Select Case _currentObjectType
                Case dcTipoObjeto.Empresa
                    AppGlobals.AddToolStripSeparator(toolStripMain, StringDecoder.GetString(-943663200), String.Empty)
                    AppGlobals.AddToolStripButton(Nombre, toolStripMain, StringDecoder.GetString(-943441171), 2, String.Empty, String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                Case dcTipoObjeto.Organizacion
                    AppGlobals.AddToolStripSeparator(toolStripMain, StringDecoder.GetString(-943663200), String.Empty)
                    AppGlobals.AddToolStripButton(Nombre, toolStripMain, StringDecoder.GetString(-943441171), 2, String.Empty, String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(Nombre, toolStripMain, StringDecoder.GetString(-943441161), 3, String.Empty, String.Empty, 0, AddressOf OnToolItemClick, String.Empty, 1)
            End Select
        End If
        ' Both panels start hidden on every pass. Only the no-object follow-up case shows
        ' panelSummary again, and panelExtra only when the main form's ShowExtraPanel is set.
        panelSummary.Hide()
        panelExtra.Hide()
        Select Case _currentObjectType
            Case dcTipoObjeto.Ninguno
                Select Case _activityType
                    Case acTipoActividad.Registro
                        panelDetail.Hide()
                        panelNotes2.Hide()
                        panelExtra2.Hide()
                        panelSummary2.Hide()
                    Case acTipoActividad.Seguimiento
                        panelDetail.Hide()
                        panelSummary2.Hide()
                        panelSummary.Show()
                        If AppGlobals.MainForm.ShowExtraPanel Then
                            panelExtra.Show()
                        End If
                End Select
            Case dcTipoObjeto.Proyecto
                panelExtra2.Hide()
                panelCompact.Show()
                labelSixteenth.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943679879), 6, String.Empty)
            Case dcTipoObjeto.Producto
                panelExtra2.Hide()
        End Select
    End Sub

    Protected Sub OnToolItemClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Each button is matched by the Name given when FillToolStrip added it, so a button's name
        ' and its case label here must stay identical.
        Select Case CType(sender, ToolStripItem).Name
            Case StringDecoder.GetString(-943681577)
                TrySave(True)
            Case StringDecoder.GetString(-943441220)
                OpenHistory(False)
            Case StringDecoder.GetString(-943615105)
                OpenHistory(True)
            Case StringDecoder.GetString(-943441171)
                ' Example: on an organization the first authorization button reaches the Else
                ' branch and requests Persona authorization, while on a company it requests
                ' Empresa.
                If _currentObjectType = dcTipoObjeto.Empresa Then
                    RequestAuthorization(dcTipoObjeto.Empresa)
                Else
                    RequestAuthorization(dcTipoObjeto.Persona)
                End If
            Case StringDecoder.GetString(-943441161)
                RequestAuthorization(dcTipoObjeto.Organizacion)
            Case StringDecoder.GetString(-943663910)
                OpenDataForm()
            Case StringDecoder.GetString(-943663319)
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943717192), _clientId2, _clientId, 20, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case StringDecoder.GetString(-943668161)
                ShowProductTracking()
            Case StringDecoder.GetString(-943441186)
                ToggleDetailsPanel()
        End Select
    End Sub

    Public WriteOnly Property MostrarObjetivo As String
        Set(ByVal value As String)
            _activityName = value
        End Set
    End Property

    ''' <summary>
    ''' This constant is passed as the window name when loading language options and as the owner
    ''' name of several toolbar buttons.
    ''' </summary>
    Public ReadOnly Property Nombre As String
        Get
            Return StringDecoder.GetString(-943674825)
        End Get
    End Property

    ''' <summary>
    ''' The cell loop matches the one in Initialize. Setting FieldCollection to Nothing makes a
    ''' later Initialize skip that loop and start with a new collection.
    ''' </summary>
    Public Sub ReleaseResources()
        If _productTracking IsNot Nothing Then
            _productTracking.Dispose()
        End If
        AppGlobals.Functions.DesenlazarEventosVentana(Me, AddressOf OnTextBoxEnter, AddressOf OnControlValidated, AddressOf OnFieldLeave, Nothing)
        If FieldCollection IsNot Nothing Then
            Do While FieldCollection.Count > 0
                CType(FieldCollection(FieldCollection.Count), celCampo).Dispose()
                FieldCollection.Remove(FieldCollection.Count)
            Loop
            FieldCollection.Clear()
            FieldCollection = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Focus moves to textBoxFirst only after Initialize has set IsEditing. Entering the control
    ''' before then leaves focus as it is.
    ''' </summary>
    Private Sub OnShownFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        If Not IsEditing Then Exit Sub
        AppGlobals.Functions.DarFoco(textBoxFirst, False)
    End Sub

    Private Sub OnTextBoxEnter(ByVal sender As Object, ByVal e As EventArgs)
        Dim box As TextBox = CType(sender, TextBox)
        Select Case box.Name
            ' For these two boxes, buttonPrimary is moved into the box's container, 6 pixels to
            ' its right. With Left 100 and Width 200 it lands at X 306 on the same Top. The button
            ' shows only once _initialized is set, and its Tag records which box it belongs to.
            Case StringDecoder.GetString(-943671023), StringDecoder.GetString(-943654494)
                With box
                    If _currentObjectType <> dcTipoObjeto.Organizacion Then
                        buttonPrimary.Visible = _initialized
                        buttonPrimary.Tag = .Name
                        buttonPrimary.Parent = .Parent
                        buttonPrimary.Location = New Point(.Left + .Width + 6, .Top)
                    End If
                End With
            Case StringDecoder.GetString(-943649889)
                box.Select(0, 0)
            Case Else
                ' Read-only boxes get a caret at the start instead of a full selection, so their
                ' text is not highlighted.
                If box.ReadOnly Then
                    box.Select(0, 0)
                Else
                    box.SelectAll()
                End If
                box.BackColor = Color.White
                ' Leaving one of the two paired boxes for any other box hides the button again.
                buttonPrimary.Hide()
        End Select
    End Sub

    Private Sub OnControlValidated(ByVal sender As Object, ByVal e As EventArgs)
        Dim field As celCampo
        Dim validation As ValidacionCampo
        Dim ctl As Control = CType(sender, Control)
        ' Only controls whose Tag holds the marker substring are validated. The Tag string is also
        ' the key used to find the matching cell in FieldCollection.
        If ctl.Tag Is Nothing Then Exit Sub
        If Not CStr(ctl.Tag).Contains(StringDecoder.GetString(-943681951)) Then Exit Sub
        ' A missing key or a failure inside ValidarCampo lands in the empty Catch, so validation
        ' never throws out of this handler.
        Try
            field = CType(FieldCollection(ctl.Tag), celCampo)
            validation = AppGlobals.Connection.ValidarCampo(field, ctl, True, False)
            Dim isValid As Boolean = validation.Valido
            Dim message As String = validation.MensajeError
        Catch ex As Exception
        End Try
    End Sub

End Class
