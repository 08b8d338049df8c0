' Validates and saves the main tab (option 1) of the order form. It also creates a customer-side
' record when the order names a party that is not yet registered, and wires the form's edit,
' cancel, title and button overrides. ValidateModification checks the form; SaveRecord then writes
' the order row and may call CreateDocumentRecord first. The fields _contractIndex, PhoneIndex,
' _conditionIndex, _addressIndex and _clientIndex are shared by these methods.
' CreateDocumentRecord can replace _contractIndex through its ByRef parameter before SaveRecord
' reads it. SaveRecord converts the confirm button's Tag and the acceptance date control's Tag
' directly, so the validation pass that checks the Tag is meant to run first.
Imports DrataLor.Estructuras

Partial Public Class frm_atOrdenTrabajo
    Inherits frmDatos

    ''' <summary>
    ''' Returns True without checking anything when the tab is not being modified, and for any
    ''' option index other than 1. For option 1 the checks run in order and stop at the first
    ''' failure: a message is shown, focus moves to the offending control and False is returned.
    ''' </summary>
    Private Function ValidateModification(ByVal IndiceOpcion As Long) As Boolean
        If Not ObtenerFichas().BotonModificando(IndiceOpcion) Then Return True
        Select Case IndiceOpcion
            Case 1
                ' Generic validation of the window's registered fields. On failure the tab holding
                ' the bad field (val.IndiceContenido) is selected first, so the control that
                ' receives focus is visible.
                Dim val As ValidacionCampo = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, StringTable.GetString(-943639578), False)
                If Not val.Valido Then
                    ObtenerFichas().BotonSeleccionado(False, False) = val.IndiceContenido
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943667312), val.MensajeError), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(val.Objeto, True)
                    Return False
                End If
                If GetTextBox01().Text.Length = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 18, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(GetTextBox01(), True)
                    Return False
                End If

                ' A Tag of 0 means the confirm button has no value yet. Its action runs once to
                ' let it be resolved, and the Tag is read again; only a second 0 blocks the save.
                If CLng(GetConfirmButton02().Tag) = 0 Then
                    RunAction(GetConfirmButton02().Name)
                    If CLng(GetConfirmButton02().Tag) = 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943681577), 3, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        Return False
                    End If
                End If
                ' New orders only. A missing contract index is rejected when StepEditable is set.
                ' Otherwise, a missing contract and a missing phone index are rejected together
                ' when AutoAdvance is set. Each branch focuses a different box.
                If Nuevo Then
                    If _contractIndex = 0 And StepEditable Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 3, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        AppGlobals.Functions.DarFoco(GetTextBox06(), False)
                        Return False
                    ElseIf _contractIndex = 0 And PhoneIndex = 0 And AutoAdvance Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943681577), 4, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        AppGlobals.Functions.DarFoco(GetContractTextBox(), False)
                        Return False
                    End If
                End If
                ' With no contact and an empty contact box the user is asked. Yes runs the box's
                ' action and returns False so the save stops while the contact is entered; No lets
                ' validation pass.
                If ContactIndex = 0 And GetTextBox03().Text.Length = 0 Then
                    AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943681577), 2, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString(-943712925))
                    If AppGlobals.LastMsgBoxResult = MsgBoxResult.Yes Then
                        RunAction(GetTextBox03().Name)
                        Return False
                    End If
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Returns True at once when the tab is not being modified or the option is not 1. Otherwise it
    ''' writes the order row, then related rows, then updates the workflow step.
    ''' </summary>
    Private Function SaveRecord(ByVal IndiceOpcion As Long) As Boolean
        If Not ObtenerFichas().BotonModificando(IndiceOpcion) Then Return True
        Select Case IndiceOpcion
            Case 1
                Dim iRegistro As Long = 0
                ' Nuevo does not change inside the loop, so it ends only through Exit While or
                ' Return. Each pass obtains a folio and tries to register the code for the series
                ' and folio. On failure it runs two statements and retries. If no folio can be
                ' shown, nothing is saved and False is returned.
                While Nuevo
                    'Obtener el folio del documento y el Indice del mismo
                    If Not GetFolioDocumento().MostrarFolioAutomatico(True, String.Empty, String.Empty) Then Return False
                    If AppGlobals.Connection.GuardarCodigoEntidad(dcTipoObjeto.Ventas_ServicioAtencionCliente, Empresa, GetFolioDocumento().Serie, GetFolioDocumento().Folio) Then Exit While
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943712770), False)
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
                End While
                'Si el cliente es NO REGISTRADO crear su registro
                If _contractIndex = 0 Then
                    ' Passed ByRef, so _contractIndex becomes the key of the inserted record. An
                    ' empty name leaves it at 0.
                    CreateDocumentRecord(_contractIndex, GetTextBox06().Text.Trim, PhoneIndex)
                End If
                ' The first row gives the register index, and the contract's current condition
                ' index is looked up. With no row the condition becomes 0 and iRegistro stays 0.
                Using tCliente As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943643968) & _contractIndex, True)
                    If tCliente.Rows.Count > 0 Then
                        With tCliente.Rows(0)
                            iRegistro = CLng(.Item(StringTable.GetString(-943717558)))
                        End With
                        _conditionIndex = AppGlobals.Connection.IndiceCondicionContratoVigente(_contractIndex, Date.MinValue, Date.MinValue)
                    Else
                        _conditionIndex = 0
                    End If
                End Using
                ' Falls back to the address index, so a contract-less order still gets a register
                ' value.
                If iRegistro = 0 Then iRegistro = _addressIndex
                ' The acceptance date is kept in the control's Tag, not its text; a Tag that is
                ' not a date makes CDate throw.
                Dim fRecepcion As DateTime = CDate(GetAcceptanceDateControl().Tag)

                Using t As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943639809) & Indice, StringTable.GetString(-943681577), True, True)
                    Dim r As DataRow
                    ' A new row gets the table defaults first, which the following assignments
                    ' then override. The folio is also marked active with no date.
                    If Nuevo Then
                        r = t.NewRow
                        t.Rows.Add(r)
                        AppGlobals.Connection.ValoresPredeterminados(t, r)
                        r(StringTable.GetString(-943717296)) = Empresa
                        r(StringTable.GetString(-943716875)) = _clientIndex
                        r(StringTable.GetString(-943717850)) = dcTipoObjeto.Ventas_ServicioAtencionCliente
                        r(StringTable.GetString(-943715989)) = GetFolioDocumento().Serie
                        r(StringTable.GetString(-943715995)) = GetFolioDocumento().Folio
                        r(StringTable.GetString(-943714849)) = dcTipoObjeto.Empresas
                        r(StringTable.GetString(-943665329)) = LicenseManager.CurrentUser.ID
                        r(StringTable.GetString(-943704649)) = LicenseManager.CurrentUser.Nombre
                        r(StringTable.GetString(-943656568)) = FlowStepId
                        r(StringTable.GetString(-943656548)) = RelatedDocumentId
                        r(StringTable.GetString(-943640443)) = _contractIndex
                        r(StringTable.GetString(-943640437)) = PhoneIndex
                        r(StringTable.GetString(-943687729)) = dcEstadoDocumento.Activo
                        r(StringTable.GetString(-943699599)) = CLng(GetConfirmButton02().Tag)
                        r(StringTable.GetString(-943699129)) = RelatedDocumentId
                        r(StringTable.GetString(-943665947)) = dcTipoObjeto.Ventas_AtencionCliente
                        r(StringTable.GetString(-943687676)) = GetFolioDocumento().IndiceFolio
                        r(StringTable.GetString(-943699609)) = _conditionIndex
                        GetFolioDocumento().EstadoDocumento(dcEstadoDocumento.Activo, Date.MinValue)
                    Else
                        r = t.Rows(0)
                    End If
                    ' Applied to new and existing rows alike. The three links below are filled
                    ' only while they are still 0: an existing order linked to contract 57 keeps
                    ' 57 even if _contractIndex is now 0.
                    r(StringTable.GetString(-943700982)) = iRegistro
                    If CLng(r.Item(StringTable.GetString(-943640443))) = 0 Then r.Item(StringTable.GetString(-943640443)) = _contractIndex
                    If CLng(r.Item(StringTable.GetString(-943640437))) = 0 Then r.Item(StringTable.GetString(-943640437)) = PhoneIndex
                    If CLng(r.Item(StringTable.GetString(-943699609))) = 0 Then r.Item(StringTable.GetString(-943699609)) = _conditionIndex
                    ' The same moment is stored three ways: full date-time, the date alone (time
                    ' set to midnight, e.g. 14:30 becomes 00:00), and formatted text.
                    r(StringTable.GetString(-943714825)) = fRecepcion
                    r(StringTable.GetString(-943715327)) = fRecepcion.Date
                    r(StringTable.GetString(-943715301)) = AppGlobals.FormatDateText(fRecepcion)
                    r(StringTable.GetString(-943700673)) = GetPersonalControl().IndicePersonal
                    r(StringTable.GetString(-943689321)) = ContactIndex
                    r(StringTable.GetString(-943699599)) = CLng(GetConfirmButton02().Tag)
                    r(StringTable.GetString(-943643911)) = fRecepcion

                    ' Window fields are copied into the table before the first save. The key is
                    ' read only after that save and, for new rows, written into a second column.
                    ' That write is why a second save follows.
                    AppGlobals.Connection.GuardarCamposVentana(Me, Campos, t, StringTable.GetString(-943639578), False)
                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), False)
                    Indice = CLng(r.Item(StringTable.GetString(-943717056)))
                    If Nuevo Then r.Item(StringTable.GetString(-943640417)) = Indice
                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                    r = Nothing
                End Using
                If Nuevo Then
                    ' New orders run one statement built around RelatedDocumentId.
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943638152) & RelatedDocumentId & StringTable.GetString(-943703518), False)
                Else
                    ' Existing orders: rows matched by five fixed codes and this order's index get
                    ' the currently selected personnel. A reassignment made while editing thus
                    ' reaches those rows too.
                    Using t2 As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943637302) & 201 & StringTable.GetString(-943717017) & 202 & StringTable.GetString(-943717017) & 204 & StringTable.GetString(-943717017) & 210 & StringTable.GetString(-943717017) & 214 & StringTable.GetString(-943636735) & Indice, StringTable.GetString(-943681577), True, True)
                        For Each rx As DataRow In t2.Rows
                            rx.Item(StringTable.GetString(-943636718)) = GetPersonalControl().IndicePersonal
                        Next
                        AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                    End Using
                End If
                UpdateWorkflowStep()
                ' The mode is reset to 0 for existing orders only, after the workflow step is
                ' updated.
                If Not Nuevo Then _mode = 0
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Indica si el cliente debe ser creado de acuedo a la herramienta de Creacion de cliente.
    ''' </summary>
    Private Function CreateDocumentRecord(ByRef iCliente As Long, ByVal sNombre As String, ByVal iSucursal As Long) As Boolean
        ' An already positive index is left as is. An empty name sets the index to 0 and inserts
        ' nothing. Every path reached returns True.
        If iCliente > 0 Then Return True
        If sNombre.Length = 0 Then
            iCliente = 0
            Return True
        End If
        ' Uses the form's address index, or the fiscal address of _clientIndex when that is 0.
        Dim iSucursalCliente As Long = _addressIndex
        If iSucursalCliente = 0 Then iSucursalCliente = AppGlobals.Variables.MostrarIndiceDireccionFiscal(AppGlobals.Connection, _clientIndex)
        Using t As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943636845) & iCliente, StringTable.GetString(-943681577), True, True)
            Dim bExiste As Boolean = False
            Dim sCodigo As String = String.Empty
            Dim sCodigoEntidad As String = String.Empty
            Dim sFormato As String = String.Empty
            Dim iConsecutivo As Long = 0
            Dim eTipoFolio As dcTipoFolio = Nothing
            Dim iLongitud As Long = 0
            ' Fills its ByRef outputs. Only the code is used here, and only when bExiste is set;
            ' otherwise the code stays empty.
            AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.Clientes, Empresa, bExiste, sCodigoEntidad, sFormato, iConsecutivo, eTipoFolio, iLongitud)
            If bExiste Then sCodigo = sCodigoEntidad
            Dim r As DataRow = t.NewRow
            t.Rows.Add(r)
            AppGlobals.Connection.ValoresPredeterminados(t, r)
            r.Item(StringTable.GetString(-943717296)) = Empresa
            r.Item(StringTable.GetString(-943716875)) = _clientIndex
            ' The name is stored upper-cased.
            r.Item(StringTable.GetString(-943716409)) = sNombre.ToUpper
            r.Item(StringTable.GetString(-943662848)) = iSucursal
            r.Item(StringTable.GetString(-943717558)) = iSucursalCliente
            r.Item(StringTable.GetString(-943714849)) = srEstadoServicio.Activo
            r.Item(StringTable.GetString(-943703060)) = GetPersonalControl().IndicePersonal
            r.Item(StringTable.GetString(-943703114)) = sCodigo
            ' Numeric form of the code: Val("00123") gives 123, and an empty code gives 0.
            r.Item(StringTable.GetString(-943636810)) = CLng(Val(sCodigo))
            r.Item(StringTable.GetString(-943696601)) = 1
            AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
            ' The key generated by the save is copied back through the ByRef parameter, which
            ' updates the caller's field.
            iCliente = CLng(r.Item(StringTable.GetString(-943717056)))
            r = Nothing
        End Using
        ' A second table gets one row tying the new record to the company and client indexes.
        Using t As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943636800), StringTable.GetString(-943681577), False, True)
            Dim r As DataRow = t.NewRow
            t.Rows.Add(r)
            AppGlobals.Connection.ValoresPredeterminados(t, r)
            r.Item(StringTable.GetString(-943717296)) = Empresa
            r.Item(StringTable.GetString(-943716875)) = _clientIndex
            r.Item(StringTable.GetString(-943700982)) = iCliente
            AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
            r = Nothing
        End Using
        ' One row is added to t2 for each row the company query returns, pairing the new record
        ' with that row's key. A single save runs after the loop, and an empty result adds
        ' nothing.
        Using t2 As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943636762) & iCliente, StringTable.GetString(-943681577), False, True)
            Using t3 As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943638238) & Empresa & StringTable.GetString(-943638181), True)
                For Each rx As DataRow In t3.Rows
                    Dim rxx As DataRow = t2.NewRow
                    t2.Rows.Add(rxx)
                    rxx.Item(StringTable.GetString(-943717296)) = iCliente
                    rxx.Item(StringTable.GetString(-943716875)) = CLng(rx.Item(StringTable.GetString(-943717056)))
                    rxx = Nothing
                Next
            End Using
            AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Does nothing while the toolbar item's Tag is 1. Otherwise it selects the tab, shows the save
    ''' controls and clears the modifying flag before handing over to the base implementation.
    ''' </summary>
    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        If CByte(GetToolStrip01().Items(StringTable.GetString(-943684645)).Tag) = 1 Then Return
        ObtenerFichas().BotonSeleccionado(False, False) = IndiceContenido
        MostrarGuardar(True)
        ObtenerFichas().BotonModificando(IndiceContenido) = False
        MyBase.Modificar(IndiceContenido)
    End Sub

    ''' <summary>
    ''' Only when tab 1 was being modified is it marked as not loaded, so ApplyStep(1) treats it as
    ''' unloaded and reapplies it. The save controls are hidden and the flag cleared in every case.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If ObtenerFichas().BotonModificando(1) Then
            ObtenerFichas().BotonCargado(1) = False
            ApplyStep(1)
        End If
        MostrarGuardar(False)
        ObtenerFichas().BotonModificando(1) = False
    End Sub

    Protected Overrides Sub TituloVentana()
        ' Keeps the current title up to the separator, then appends the separator, the series and
        ' folio, a second separator and the business name. Repeated calls therefore replace the
        ' suffix instead of stacking it.
        Me.Text = Me.Text.Substring(0, InStr(Me.Text, StringTable.GetString(-943711179)) - 1) & StringTable.GetString(-943711179) & GetFolioDocumento().SerieFolio & StringTable.GetString(-943680817) & _client.RazonSocial
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' A disposed form ignores the click. Known names map to their action, and every name, matched
    ''' or not, is then passed to the base class.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed Then Return
        Select Case mNombre
            Case StringTable.GetString(-943663910)
                OpenCustomerDocument()
            Case StringTable.GetString(-943643100)
                OpenRelatedDocumentAndClose()
            Case StringTable.GetString(-943642667)
                SaveAndDispatch()
            Case StringTable.GetString(-943643135)
                OpenSubtypeDocument(True)
            Case StringTable.GetString(-943643106)
                OpenSubtypeDocument(False)
            Case StringTable.GetString(-943683305)
                CancelDocument()
            Case StringTable.GetString(-943657894)
                ProcessDocument(False)
            Case StringTable.GetString(-943657810)
                ProcessDocument(True)
            Case StringTable.GetString(-943681795)
                PosponerActividad(_workflowLine)
            Case StringTable.GetString(-943666198)
                NotaMensajeActividad(_workflowLine, acTipoActividad.NotaDescartarActividad, dcTipoObjeto.Nulo, 0, String.Empty)
            Case StringTable.GetString(-943666178)
                NotaMensajeActividad(_workflowLine, acTipoActividad.NotaConcluirActividad, dcTipoObjeto.Nulo, 0, String.Empty)
            Case StringTable.GetString(-943657808)
                AttachDocument(True)
            Case StringTable.GetString(-943663356)
                AttachDocument(False)
            Case StringTable.GetString(-943681795)
                PosponerActividad(_workflowLine)
            Case StringTable.GetString(-943643069)
                AsignarActividad()
            Case StringTable.GetString(-943710420)
                SeguimientoActividad(_workflowLine, dcTipoObjeto.Nulo, 0)
            Case StringTable.GetString(-943711057)
                AbrirFlujoTrabajo(_workflowLine)
            Case StringTable.GetString(-943643917)
                AbrirEnvioNotificacion(_workflowLine)
            Case StringTable.GetString(-943668181)
                AbrirDocumentacion(_workflowLine, dcTipoObjeto.Ventas_ServicioAtencionCliente, dcTipoObjeto.Ventas_AtencionCliente)
        End Select
        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub

    ''' <summary>
    ''' Assigns the order to a person: the order is opened for editing and the personnel list is
    ''' shown; the choice is kept when the order is saved.
    ''' </summary>
    Private Sub AsignarActividad()
        ' Opening the tab for editing first lets the chosen person be saved with the order. The
        ' selection list is shown even if Modificar returned early.
        Modificar(1)
        GetPersonalControl().SeleccionarPersonal()
    End Sub

    Private Sub HideActionButton(ByVal sender As Object, ByVal e As System.EventArgs) Handles _personalControl.Enter
        ' The floating action button is hidden whenever the personnel control receives focus.
        accBoton.Hide()
    End Sub

    Private Sub OnCommandButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles accBoton.Click
        ' The button's Tag carries the name of the action to run. Clicks are ignored unless the
        ' save controls are visible, that is, while editing.
        If Not GuardarVisible Then Return
        RunAction(CStr(CType(sender, Button).Tag))
    End Sub
End Class
