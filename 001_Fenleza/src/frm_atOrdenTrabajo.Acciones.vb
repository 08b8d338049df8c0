' Runs the lookup and editing actions of a data-entry form built on `frmDatos`. Enter or F3 on
' certain fields, or `ConfirmButton02`, calls `RunAction`, which dispatches on a control name and
' opens `AppGlobals.General.SeleccionGeneral` for one selection kind (Contacto, Telefono,
' SucursalCliente, Servicio or a ListaSimple built from a query). `OnSelected` then receives the
' chosen row and writes it into text boxes, index fields or the workflow line. Focus handling
' moves the shared `accBoton` beside the focused field, and typing in a field clears the index a
' previous selection stored. Almost every path requires `GuardarVisible`, and `MostrarGuardar`,
' `LoadFlowState` and the date picker set toolbar, panel and date state from the same fields.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public Class frm_atOrdenTrabajo
    Inherits frmDatos

#Region "<Declaraciones>"
#End Region
#Region "Botones"
    ''' <summary>
    ''' Dispatches on a control name to open a selection list; each branch passes a distinct
    ''' selection-kind number (1, 2, 6, 5, 4) that `OnSelected` later switches on, so these numbers
    ''' must stay paired with the cases there.
    ''' </summary>
    Private Sub RunAction(mNombre As String)
        ' Does nothing outside edit mode, so read-only viewing never opens a lookup.
        If Not GuardarVisible Then Exit Sub
        ' Only the first two branches fill this collection; the others pass `Nothing` or no
        ' collection at all, so for them the cleanup loop at the end runs zero times.
        Dim mdlrs As New Collection
        Select Case mNombre
            Case StringDecoder.GetString(-943671023)
                AppGlobals.Variables.MostrarContactosCliente(AppGlobals.Connection, mdlrs, _clientIndex, dcTipoObjeto.Cliente)
                ' When the lookup returns no rows, no list is shown and focus simply moves on to
                ' the next field.
                If mdlrs.Count > 0 Then
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Contacto, Empresa, 0, 0, AddressOf OnSelected, True, 1, String.Empty, mdlrs, 0, False, String.Empty, AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661079), 1, String.Empty), FindForm(), Nothing, False)
                Else
                    AppGlobals.Functions.DarFoco(GetTextBox04(), False)
                End If
            Case StringDecoder.GetString(-943654494)
                AppGlobals.Variables.MostrarTelefonosCliente(AppGlobals.Connection, mdlrs, _clientIndex)
                If mdlrs.Count > 0 Then
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Telefono, Empresa, 0, 0, AddressOf OnSelected, True, 2, String.Empty, mdlrs, 0, False, String.Empty, AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661079), 2, String.Empty), FindForm(), Nothing, False)
                Else
                    AppGlobals.Functions.DarFoco(GetTextBox07(), False)
                End If
            Case StringDecoder.GetString(-943647730)
                ' The client index is appended to a decoded prefix to form the filter text, and
                ' the field's current text is passed along, so a partial entry can narrow the
                ' list.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.SucursalCliente, Empresa, 0, _contractIndex, AddressOf OnSelected, True, 6, StringDecoder.GetString(-943638423) & CStr(_clientIndex), Nothing, 0, False, GetTextBox06().Text, String.Empty, Me, Nothing, False)
            Case StringDecoder.GetString(-943639074)
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Servicio, Empresa, 0, PhoneIndex, AddressOf OnSelected, True, 5, String.Empty, Nothing, 0, False, GetTextBox05().Text, String.Empty, Me, Nothing, False)
            Case StringDecoder.GetString(-943639241)
                ' This temporary line object is only needed to read `IndicePasoFlujoTrabajo` for
                ' the query; the `Finally` disposes it even when the query or the selection call
                ' throws.
                Dim mdlLinea As New clsLineaFlujoTrabajo(Empresa, FlowStepId, dcTipoObjeto.Atención102, 0, AppGlobals.Connection)
                Try
                    Dim SQL As String = StringDecoder.GetString(-943657976)
                    ' Each returned row appends one more column value to the `SQL` text, so the
                    ' final list query depends on how many rows this lookup finds; with zero rows
                    ' only the fixed prefix and suffix remain.
                    Using mdlTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943638508) & CStr(mdlLinea.IndicePasoFlujoTrabajo) & StringDecoder.GetString(-943670263) & CStr(11) & StringDecoder.GetString(-943708889) & CStr(16) & StringDecoder.GetString(-943660922) & CStr(CByte(48)) & StringDecoder.GetString(-943660867), True)
                        For Each Fila As DataRow In mdlTabla.Rows
                            SQL &= StringDecoder.GetString(-943717017) & CStr(Fila.Item(StringDecoder.GetString(-943716875)))
                        Next
                    End Using
                    SQL &= StringDecoder.GetString(-943695351)
                    ' The button's `Tag` holds the currently chosen index; `CLng` of a `Nothing`
                    ' tag yields 0.
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.ListaSimple, Empresa, 0, CLng(GetConfirmButton02().Tag), AddressOf OnSelected, True, 4, SQL, Nothing, 0, False, String.Empty, String.Empty, Me, Nothing, False)
                Finally
                    mdlLinea.Dispose()
                End Try
        End Select
        ' Disposes the `celValores` items from the last to the first: `Collection` is 1-based, so
        ' removing at `Count` each time always hits an existing item until the collection is
        ' empty.
        While mdlrs.Count > 0
            CType(mdlrs.Item(mdlrs.Count), celValores).Dispose()
            mdlrs.Remove(mdlrs.Count)
        End While
    End Sub
    ''' <summary>
    ''' Receives the selection result; only the first item of `rsContenidos` is used, and an empty
    ''' result returns without marking the form as modified.
    ''' </summary>
    Private Sub OnSelected(mdlEmpresa As Long, mdlTipoSeleccion As Integer, rsContenidos As Collection, ByRef mdlCancelarEventArgs As Boolean)
        If rsContenidos.Count = 0 Then Exit Sub
        Dim mdlCeldaValor As celValores = rsContenidos.Item(1)
        With mdlCeldaValor
            Select Case mdlTipoSeleccion
                Case 1
                    GetTextBox03().Text = .ColN(2)
                    GetTextBox02().Text = .ColN(1)
                    ContactIndex = .Indice
                    AppGlobals.Functions.DarFoco(GetTextBox04(), False)
                ' Unlike kind 1, kind 2 copies only the text and stores no index.
                Case 2
                    GetTextBox04().Text = .ColN(2)
                    AppGlobals.Functions.DarFoco(GetTextBox07(), False)
                Case 4
                    GetConfirmButton02().Text = .ColN(1)
                    GetConfirmButton02().Tag = .Indice
                    ' The old workflow line is disposed before it is replaced, so choosing a step
                    ' twice does not leave an undisposed object behind.
                    If _workflowLine IsNot Nothing Then
                        _workflowLine.Dispose()
                        _workflowLine = Nothing
                    End If
                    _workflowLine = New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
                    ' Immediately advances the new line's document to the chosen index, so this
                    ' selection has a side effect beyond filling the button.
                    _workflowLine.AvanzarDocumento(.Indice, dcTipoObjeto.LíneaFlujoProcesoEjecutandoTareasInterv)
                    AppGlobals.Functions.DarFoco(GetDateButton(), False)
                Case 5
                    GetTextBox05().Text = .ColN(1)
                    PhoneIndex = .Indice
                    ObtenerFichas().BotonModificando(1) = True
                    AppGlobals.Functions.DarFoco(GetTextBox03(), False)
                Case 6
                    ' Reloads the form from column 2 of the chosen row rather than copying single
                    ' fields.
                    LoadDocument(.ColN(2))
                    ObtenerFichas().BotonModificando(1) = True
                    AppGlobals.Functions.DarFoco(GetConfirmButton02(), False)
                Case Else
            End Select
            ' Runs for every selection kind, including unknown ones in `Case Else`, so any
            ' selection flags the first tab as being modified.
            ObtenerFichas().BotonModificando(1) = True
        End With
    End Sub
#End Region
#Region "Procedimientos "
    ''' <summary>
    ''' The clicked button's `Name` is what `RunAction` matches against its cases.
    ''' </summary>
    Private Sub OnActionClick(sender As Object, e As EventArgs) Handles ConfirmButton02.Click
        If Not GuardarVisible Then Exit Sub
        If (Not Nuevo) And IsReadOnly Then Exit Sub
        ' Once a non-zero index sits in the button's `Tag`, an existing document can no longer
        ' change it; only a new document can.
        If CLng(GetConfirmButton02().Tag) > 0 And Not Nuevo Then Exit Sub
        RunAction(DirectCast(sender, Button).Name)
    End Sub
    ''' <summary>
    ''' Positions the shared `accBoton` 6 pixels to the right of the focused box, top-aligned and in
    ''' the same container; for example, a box at Left 100 and Width 150 puts the button at X 256.
    ''' </summary>
    Protected Overrides Sub Texto_GotFocus(sender As Object, e As EventArgs)
        MyBase.Texto_GotFocus(sender, e)
        With DirectCast(sender, TextBox)
            Select Case .Name
                Case StringDecoder.GetString(-943671023), StringDecoder.GetString(-943654494)
                    With DirectCast(sender, TextBox)
                        accBoton.Visible = GuardarVisible
                        ' Stores the field's name in the button's `Tag`, which ties the button to
                        ' the field that had focus.
                        accBoton.Tag = .Name
                        accBoton.Parent = .Parent
                        accBoton.Location = New Point(.Left + .Width + 6, .Top)
                    End With
                Case StringDecoder.GetString(-943647730)
                    If GuardarVisible Then
                        With DirectCast(sender, TextBox)
                            accBoton.Visible = GuardarVisible
                            accBoton.Tag = .Name
                            accBoton.Parent = .Parent
                            accBoton.Location = New Point(.Left + .Width + 6, .Top)
                        End With
                    Else
                        DirectCast(sender, TextBox).Select(0, 0)
                        accBoton.Hide()
                    End If
                Case StringDecoder.GetString(-943639074)
                    ' This field offers the lookup only when no contract-style index is set and
                    ' the box is editable; otherwise the caret goes to the start and the button
                    ' hides.
                    If GuardarVisible And _contractIndex < 1 And Not GetTextBox05().ReadOnly Then
                        With DirectCast(sender, TextBox)
                            accBoton.Visible = GuardarVisible
                            accBoton.Tag = .Name
                            accBoton.Parent = .Parent
                            accBoton.Location = New Point(.Left + .Width + 6, .Top)
                        End With
                    Else
                        DirectCast(sender, TextBox).Select(0, 0)
                        accBoton.Hide()
                    End If
                Case StringDecoder.GetString(-943649889)
                    DirectCast(sender, TextBox).Select(0, 0)
                    accBoton.Hide()
                Case Else
                    ' Read-only text gets a collapsed caret, while editable text is fully selected
                    ' so typing replaces it.
                    If DirectCast(sender, TextBox).ReadOnly Then
                        DirectCast(sender, TextBox).Select(0, 0)
                    Else
                        DirectCast(sender, TextBox).SelectAll()
                    End If
                    DirectCast(sender, TextBox).BackColor = Color.White
                    accBoton.Hide()
            End Select
        End With
    End Sub
    Protected Overrides Sub Texto_TextChanged(sender As Object, e As EventArgs)
        MyBase.Texto_TextChanged(sender, e)
        With DirectCast(sender, TextBox)
            ' Ignores changes made by code, during loading, before the form is loaded, in
            ' read-only boxes, or in boxes with no `Tag`, so only user typing clears an index.
            If ModificandoCampo Or .ReadOnly Or Cargando Or Not Cargado Or .Tag Is Nothing Then Exit Sub
            Select Case .Name
                ' Typing over text that a selection filled drops the stored index, so a stale id
                ' is never saved with edited text.
                Case StringDecoder.GetString(-943671023)
                    ContactIndex = 0
                Case StringDecoder.GetString(-943647730)
                    _contractIndex = 0
                Case StringDecoder.GetString(-943639074)
                    ' While `_contractIndex` is set, this field keeps its `PhoneIndex` even if its
                    ' text changes.
                    If _contractIndex > 0 Then Exit Sub
                    PhoneIndex = 0
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Returning `True` consumes Enter or F3; the branches that do not return fall through to the
    ''' base key handling.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(mControl As Control, keydata As Keys) As Boolean
        Dim Valor As String
        Select Case keydata
            Case Keys.Enter, Keys.F3
                If ActiveControl IsNot Nothing Then
                    With ActiveControl
                        Select Case .Name
                            Case StringDecoder.GetString(-943671023), StringDecoder.GetString(-943654494)
                                If GuardarVisible Then
                                    RunAction(.Name)
                                    Return True
                                End If
                            Case StringDecoder.GetString(-943639074)
                                If GuardarVisible And _contractIndex < 1 Then
                                    RunAction(.Name)
                                    Return True
                                End If
                            Case StringDecoder.GetString(-943647730)
                                If GuardarVisible Then
                                    ' When the workflow line already has a process index, only an
                                    ' information message appears and the key still reaches the
                                    ' base handler.
                                    If _workflowLine IsNot Nothing AndAlso _workflowLine.IndiceProcesoLineaFlujoTrabajo > 0 Then
                                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 5, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                    Else
                                        Valor = GetTextBox06().Text
                                        ' Typed text with no stored index is first tried as a
                                        ' direct document load; a failed load consumes the key, a
                                        ' successful one falls through to the base, and empty text
                                        ' or an existing index opens the list instead.
                                        If Valor.Length > 0 And _contractIndex = 0 Then
                                            If Not LoadDocument(Valor) Then Return True
                                        Else
                                            RunAction(.Name)
                                            Return True
                                        End If
                                    End If
                                End If
                        End Select
                    End With
                End If
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function
    ''' <summary>
    ''' Reads two byte flags for the current workflow step, where 1 means `True`; it expects at
    ''' least one row, since `Rows(0)` on an empty table throws.
    ''' </summary>
    Private Sub LoadFlowState()
        Using mdlRs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943641318) & CStr(LineaFlujoTrabajo.IndicePasoFlujoTrabajo), True)
            With mdlRs.Rows(0)
                AutoAdvance = CByte(.Item(StringDecoder.GetString(-943717442))) = 1
                StepEditable = CByte(.Item(StringDecoder.GetString(-943714819))) = 1
                Select Case _subType
                    ' These subtypes force both flags on regardless of what the step row says.
                    Case dcSubTipoObjeto.AtencionOrdenTrabajoAprobada, dcSubTipoObjeto.AtencionOrdenTrabajoRechazada, dcSubTipoObjeto.AtencionOrdenTrabajoTerminada, dcSubTipoObjeto.AtencionOrdenTrabajoReflectada, dcSubTipoObjeto.GeneracionOrdenFacturacion
                        AutoAdvance = True
                        StepEditable = True
                    Case Else
                End Select
                ' The panel shows if any one condition holds; for example, `AutoAdvance` alone is
                ' enough even when `_contractIndex` is 0 and the form is not in edit mode.
                GetPanel12().Visible = (_contractIndex > 0) Or AutoAdvance Or StepEditable Or (GuardarVisible And OriginalSubType <> dcSubTipoObjeto.GeneracionOrdenFacturacion)
            End With
        End Using
    End Sub
    ''' <summary>
    ''' Calls the base first and uses its returned value, so every toolbar decision below follows
    ''' the base result, not the raw argument.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(Valor As Boolean) As Boolean
        Valor = MyBase.MostrarGuardar(Valor)
        AppGlobals.Functions.BotonVisible(GetToolStrip01(), StringDecoder.GetString(-943663200), (Not Valor) And Not IsReadOnly, False)
        AppGlobals.Functions.BotonVisible(GetToolStrip01(), StringDecoder.GetString(-943642667), (Not Valor) And Not IsReadOnly, False)
        AppGlobals.Functions.BotonVisible(GetToolStrip01(), StringDecoder.GetString(-943643135), (Not Valor) And IsReadOnly, False)
        AppGlobals.Functions.BotonVisible(GetToolStrip01(), StringDecoder.GetString(-943643106), (Not Valor) And Not IsReadOnly, False)
        AppGlobals.Functions.BotonVisible(GetToolStrip01(), StringDecoder.GetString(-943683305), (Not Valor), False)
        AppGlobals.Functions.BotonVisible(GetToolStrip01(), StringDecoder.GetString(-943683265), (Not Valor), False)
        AppGlobals.Functions.BotonVisible(GetToolStrip01(), StringDecoder.GetString(-943657894), (Not Valor), False)
        AppGlobals.Functions.BotonVisible(GetToolStrip01(), StringDecoder.GetString(-943657808), (Not Valor) And IsReadOnly, False)
        ' The null test sits inside the left operand of `AndAlso`, so `Estado` is read only when
        ' `_workflowLine` exists; the plain `And` operators evaluate all of their terms.
        AppGlobals.Functions.BotonVisible(GetToolStrip01(), StringDecoder.GetString(-943681795), ((Not Valor) And Not StepCompleted And Not _documentState = dcEstadoDocumento.Cancelado And Not _workflowLine Is Nothing) AndAlso _workflowLine.Estado = flEstadoPaso.EnCurso, True)
        AppGlobals.Functions.BotonVisible(GetToolStrip01(), StringDecoder.GetString(-943683323), ((Not Valor) And Not StepCompleted And Not _documentState = dcEstadoDocumento.Cancelado And Not _workflowLine Is Nothing) AndAlso _workflowLine.Estado = flEstadoPaso.EnCurso, True)
        AppGlobals.Functions.BotonVisible(GetToolStrip01(), StringDecoder.GetString(-943643069), (Not Valor), False)
        GetPersonalControl().MostrarGuardar(Valor)
        ' With a non-zero `_contractIndex` in edit mode, these two fields are locked, which is
        ' also why `Texto_GotFocus` hides the lookup button for one of them.
        GetTextBox05().ReadOnly = _contractIndex > 0 And GuardarVisible
        GetTextBox06().ReadOnly = _contractIndex > 0 And GuardarVisible
        Return Valor
    End Function
    Private Sub OnDateClick(sender As Object, e As EventArgs) Handles ConfirmButton01.Click
        SelectDateTime()
    End Sub
    ''' <summary>
    ''' Returns `False` when not in edit mode, when read-only, or when the picker is cancelled;
    ''' `Exit Function` leaves the default `False`.
    ''' </summary>
    Private Function SelectDateTime() As Boolean
        If Not GuardarVisible Then Exit Function
        If IsReadOnly Then Exit Function
        Using frm As New frmSeleccionarFechaHora
            With frm
                AddHandler .Seleccionados, AddressOf OnDateSelected
                ' The button's `Tag` must hold a value `CDate` can convert; `OnDateSelected` keeps
                ' it as a `Date`.
                .Fecha = CDate(GetDateButton().Tag)
                .Cargar(Now, Date.MaxValue, False, 0, False)
                AppGlobals.Functions.CentrarForma(Me, frm)
                .ShowInTaskbar = False
                ' Shown modeless, then the loop pumps messages and sleeps until the picker closes,
                ' with the rest of the screen disabled through `GeneralHabilitado` meanwhile.
                .Show(Me)
                GeneralHabilitado(False)
                While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                GeneralHabilitado(True)
                ' Detaches the handler before the `Using` block disposes the picker, so no later
                ' event reaches this form.
                RemoveHandler .Seleccionados, AddressOf OnDateSelected
                If .DialogResult = DialogResult.Cancel Then Return False
            End With
        End Using
        Return True
    End Function
    Private Sub OnDateSelected(mFecha As Date, mCancelado As Boolean, mValor As Integer)
        If mCancelado Then Exit Sub
        ' The raw date goes in `Tag` for later reuse, and the text shows the formatted value.
        GetDateButton().Tag = mFecha
        GetDateButton().Text = AppGlobals.Functions.Formato(mFecha, tvTipoCampo.Fecha, 0, True, False)
        ObtenerFichas().BotonModificando(1) = True
        GetPersonalControl().DarFoco(False)
    End Sub
    Private Sub OpenCustomerDocument()
        Dim NmbRef As String = StringDecoder.GetString(-943669383)
        ' Opens a form by its decoded reference name, passing the current `_clientIndex` as the
        ' record and 2 as the mode argument.
        AppGlobals.OpenFormByName(NmbRef, Empresa, _clientIndex, 2, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub
    Private Sub OpenRelatedDocumentAndClose()
        Dim NmbRef As String = StringDecoder.GetString(-943717178)
        ' The other form is opened before this one closes, so the call still runs while this
        ' form's fields are valid.
        AppGlobals.OpenFormByName(NmbRef, Empresa, RelatedDocumentId, 0, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        Close()
    End Sub
#End Region
End Class
