' Handles the lookup actions of the work-order conclusion form: picking contacts, phones, request
' origin, maintenance users, technicians and EPT, and reacting to focus, typing and keys in those
' fields. Enter or F3 in a picker field goes through AplicacionTecla to ProcessAction, which opens
' a SeleccionGeneral picker tagged with a numeric code. The picker calls OnSelectionChanged back
' with that code and the chosen cells, and it fills the fields and the index fields behind them.
' Typed technician text goes instead through ValidateCode, which looks the worker up and sets
' ContractId (-1 when an unmatched text is accepted, above 0 for a matched worker) and
' IndiceTipoServicio. ModificandoCampo is raised around programmatic text writes so
' Texto_TextChanged does not reset those indices, and LoadWorkflowStep then recomputes which
' panels show.
Imports DrataLor.Estructuras
Imports DrataLor.varGenerales
Imports objCaptura.Captura

Partial Public Class frm_atConclusionOrdenTrabajo
    Inherits frmDatos

    'CONTROL DE CONTACTOS/TELÉFONOS
    Private Sub ProcessAction(ByVal Control As String)
        'Contactos, teléfonos, tipo de tarea, sub tipo de tarea
        'Ordenes de trabajo, usuarios de mantenimiento

        If Not GuardarVisible Then Exit Sub

        ' Filled only by the contact and phone branches; whichever branch runs, any cells left in
        ' it are disposed at the end of this method.
        Dim colCeldas As New Collection
        Select Case Control
            ' The number passed after True (1 here) is the Codigo that OnSelectionChanged receives
            ' back to know which field to fill.
            Case "nmb_rgrCnt"
                'Mostrar contactos
                AppGlobals.Variables.MostrarContactosCliente(AppGlobals.Connection, colCeldas, ClientId, dcTipoObjeto.ComInformeTecnico)
                If colCeldas.Count > 0 Then
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, _
                                                             tsgTipoSeleccion.ComContacto, _
                                                             Empresa, 0, 0, AddressOf OnSelectionChanged, True, 1, String.Empty, _
                                                             colCeldas, 0, False, String.Empty, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "000633", 1, String.Empty), Me.FindForm, Nothing, False)
                Else
                    ' With no contacts on file the picker is skipped and focus moves straight to
                    ' the phone field, TextBox03.
                    AppGlobals.Functions.DarFoco(Me.GetTextBox03(), False)
                End If
            Case "nmb_rgrTlf"
                'Mostrar telefonos
                AppGlobals.Variables.MostrarTelefonosCliente(AppGlobals.Connection, colCeldas, ClientId)
                If colCeldas.Count > 0 Then
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, _
                                                             tsgTipoSeleccion.ComContacto, _
                                                             Empresa, 0, 0, AddressOf OnSelectionChanged, True, 2, String.Empty, _
                                                             colCeldas, 0, False, String.Empty, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "000633", 2, String.Empty), Me.FindForm, Nothing, False)
                Else
                    ' No phones on file: focus moves on to the conclusion text, the same place it
                    ' goes after a phone is chosen.
                    AppGlobals.Functions.DarFoco(Me.GetConclusionTextBox(), False)
                End If
            Case "nmb_rgrTpo"
                'Mostrar ORIGEN de la solicitud (tipos de objetos)
                If LineaFlujoTrabajo Is Nothing Then Exit Sub

                ' Each CaracteristicaOrdenacion value is appended after a space and a closing
                ' parenthesis is added at the end; values A and B give "ORDER BY  A B)".
                Dim Sentencia As String = "ORDER BY "
                Dim Bd As DrataLor.clsConexion = AppGlobals.Connection
                ' Filters on the current step index and fixed Tipo, Objeto and Estado values; rows
                ' with a null CaracteristicaOrdenacion are excluded, so CStr below never meets
                ' DBNull.
                Using Dt As DataTable = Bd.Consultar("SELECT " & _
                        "PSD.Indice, " & _
                        " "", "" + CONVERT(NVARCHAR, PSD.Indice) + "" "" + " & _
                       "PSD.CaracteristicaOrdenacion " & _
                   "FROM " & _
                       "vComPasoSolicitudDestino PSD " & _
                   "WHERE " & _
                       "PSD.Indice =  " & LineaFlujoTrabajo.IndicePasoFlujoTrabajo & _
                       " AND PSD.Tipo = " & 11 & _
                       " AND PSD.Objeto = " & 9 & _
                       " AND PSD.Estado = " & 17 & _
                       " AND PSD.CaracteristicaOrdenacion IS NOT NULL", True)
                    For Each drwAux As DataRow In Dt.Rows
                        Sentencia += " " & CStr(drwAux("CaracteristicaOrdenacion"))
                    Next
                End Using
                Sentencia += ")"
                ' Code 3; passes the origin index that OnSelectionChanged stored in the button's
                ' Tag on an earlier pick.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, _
                    tsgTipoSeleccion.ConTipoObjeto, _
                    Empresa, 0, GetButton01().Tag, AddressOf OnSelectionChanged, _
                    True, 3, Sentencia, Nothing, 0, False, String.Empty, AppGlobals.Variables.MostrarTipoObjeto(dcTipoObjeto.ConProcesoOrigen), Me, Nothing, False)

            ' Unlike the origin branch, this builds its own work-request workflow line from
            ' IndiceAgente, disposed when the Using block ends.
            Case "nmb_rgrUsr"
                'Mostrar usuarios de mantenimiento responsables de la solicitud

                Using Lin As New DrataLor.clsLineaFlujoTrabajo(Empresa, IndiceAgente, dcTipoObjeto.ComSolicitudTrabajo, 0, AppGlobals.Connection)

                    Dim Sentencia As String = "ORDER BY "
                    Dim Bd As DrataLor.clsConexion = AppGlobals.Connection
                    Using Dt As DataTable = Bd.Consultar("SELECT " & _
                            "PSD.Indice, " & _
                            " "", "" + CONVERT(NVARCHAR, PSD.Indice) + "" "" + " & _
                           "PSD.CaracteristicaOrdenacion " & _
                       "FROM " & _
                           "vComPasoSolicitudDestino PSD " & _
                       "WHERE " & _
                           "PSD.Indice =  " & Lin.IndicePasoFlujoTrabajo & _
                           " AND PSD.Tipo = " & 11 & _
                           " AND PSD.Objeto = " & 16 & _
                           " AND PSD.Estado = " & 48 & _
                           " AND PSD.CaracteristicaOrdenacion IS NOT NULL", True)
                        For Each drwAux As DataRow In Dt.Rows
                            Sentencia += " " & CStr(drwAux("CaracteristicaOrdenacion"))
                        Next
                    End Using
                    Sentencia += ")"
                    ' Code 5; Button02's Tag holds the user index set by OnSelectionChanged case
                    ' 5.
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, _
                        tsgTipoSeleccion.ConUsuario, _
                        Empresa, 0, GetButton02().Tag, AddressOf OnSelectionChanged, _
                        True, 5, Sentencia, Nothing, 0, False, String.Empty, String.Empty, Me, Nothing, False)
                End Using

            ' Code 7; passes ContractId, a filter starting "AdmAgente IN (" followed by ClientId,
            ' and the technician text typed in TextBox05.
            Case "nmb_txtAgrd"
                'Mostrar técnicos
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, _
                     tsgTipoSeleccion.AdmTrabajador, _
                     Empresa, 0, ContractId, AddressOf OnSelectionChanged, _
                     True, 7, "AdmAgente IN (" & ClientId, Nothing, 0, False, Me.GetTextBox05().Text, String.Empty, Me, Nothing, False)
            ' Code 6; passes the current EPT index and the EPT text in TextBox04.
            Case "nmb_txtEPT"
                'Mostrar EPT
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, _
                        tsgTipoSeleccion.ConProcedimiento, _
                        Empresa, 0, IndiceTipoServicio, AddressOf OnSelectionChanged, _
                        True, 6, String.Empty, Nothing, 0, False, Me.GetTextBox04().Text, String.Empty, Me, Nothing, False)
        End Select

        ' Removes from the end: a Collection is 1-based, so Count is the last item. Each cell is
        ' disposed before it is removed.
        While colCeldas.Count > 0
            CType(colCeldas(colCeldas.Count), celValores).Dispose()
            colCeldas.Remove(colCeldas.Count)
        End While
    End Sub

    ''' <summary>
    ''' Callback handed to SeleccionGeneral. Codigo is the number ProcessAction passed there, and
    ''' Celda holds the chosen cells.
    ''' </summary>
    Private Sub OnSelectionChanged(ByVal Indice As Long, _
                    ByVal Codigo As Integer, _
                    ByVal Celda As Collection, _
                    ByRef Previsualizar As Boolean)

        ' Nothing chosen: returns before the modified flag at the end is set.
        If Celda.Count = 0 Then Exit Sub
        ' Only the first chosen cell is used; ColN(n) are its columns and Indice its key.
        With CType(Celda(1), celValores)
            Select Case Codigo
                Case 1 'Contactos

                    ' The chosen contact's key is kept in IndiceResponsable, which
                    ' Texto_TextChanged clears again if the contact text is typed over.
                    Me.GetTextBox02().Text = .ColN(2)
                    Me.GetTextBox01().Text = .ColN(1)
                    IndiceResponsable = .Indice
                    AppGlobals.Functions.DarFoco(Me.GetTextBox03(), False)

                Case 2  'Teléfonos
                    Me.GetTextBox03().Text = .ColN(2)
                    AppGlobals.Functions.DarFoco(Me.GetConclusionTextBox(), False)

                Case 3 'Tipo de pedido solicitado
                    ' Reads the ordering characteristic of the chosen origin to derive ObjectType.
                    Using Dt As DataTable = AppGlobals.Connection.Consultar("SELECT " & _
                            "PSD.Indice, " & _
                            " "", "" + CONVERT(NVARCHAR, PSD.Indice) + "" "" + " & _
                           "PSD.CaracteristicaOrdenacion " & _
                       "FROM " & _
                           "vComPasoSolicitudDestino PSD " & _
                       "WHERE " & _
                           "PSD.Indice =  " & .Indice & _
                           " AND PSD.Tipo = " & 9 & _
                           " AND PSD.Objeto = " & 22 & _
                           " AND PSD.Estado = " & 19 & _
                           " AND PSD.CaracteristicaOrdenacion IS NOT NULL", True)
                        If Dt.Rows.Count > 0 Then
                            With Dt.Rows(0)
                                ' Values below 1 count as no type: 0 or -3 give ObjectType 0,
                                ' while 7 gives 7.
                                If CLng(.Item("CaracteristicaOrdenacion")) < 1 Then
                                    ObjectType = 0
                                Else
                                    ObjectType = CInt(.Item("CaracteristicaOrdenacion"))
                                End If
                            End With
                        Else
                            ' Without a matching row, the button and the modified flag are left
                            ' untouched.
                            Exit Sub
                        End If
                    End Using
                    ' Panel14 is hidden first, so it stays visible only when the chosen origin
                    ' resolves to the repair type.
                    Me.GetPanel14().Hide()
                    Select Case ObjectType
                        Case dcTipoObjeto.ComReparacion
                            Me.GetPanel14().Show()
                    End Select
                    Me.GetButton01().Text = .ColN(1)
                    Me.GetButton01().Tag = .Indice
                    AppGlobals.Functions.DarFoco(Me.GetButton03(), False)

                Case 5 'Usuarios de mantenimiento
                    Me.GetButton02().Text = .ColN(1)
                    Me.GetButton02().Tag = .Indice
                    AppGlobals.Functions.DarFoco(Me.GetButton03(), False)

                Case 6 'EPT
                    Me.GetTextBox04().Text = .ColN(1)
                    IndiceTipoServicio = .Indice
                    Me.ObtenerFichas().BotonModificando(1) = True
                    AppGlobals.Functions.DarFoco(Me.GetTextBox02(), False)

                Case 7 'Técnicos
                    ' The return value is ignored here; a match for this client still updates
                    ' ContractId, IndiceTipoServicio and the EPT and technician fields.
                    ValidateCode(.ColN(2))
                    Me.ObtenerFichas().BotonModificando(1) = True
                    AppGlobals.Functions.DarFoco(Me.GetTextBox05(), False)

                ' ProcessAction never passes code 4, so this case only leads to the modified flag
                ' below.
                Case 4

            End Select
        End With

        'Marcar campo como Modificado
        Me.ObtenerFichas().BotonModificando(1) = True
    End Sub
    ''' <summary>
    ''' Moves the shared accBoton beside the focused text box for fields that have a picker and
    ''' stores the field name in its Tag; for other fields it hides the button.
    ''' </summary>
    Protected Overrides Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_GotFocus(sender, e)

        Dim Objeto As TextBox = CType(sender, TextBox)
        Select Case objeto.Name
            Case "nmb_rgrCnt", "nmb_rgrTlf"
                'Botón puesto sobre el último registro del campo actual
                With objeto
                    ' Contact and phone pickers are offered only on a new record with saving
                    ' available.
                    accBoton.Visible = (GuardarVisible And Nuevo)
                    accBoton.Tag = .Name
                    accBoton.Parent = .Parent
                    ' Placed 6 px right of the box and aligned with its top; a box at Left 100,
                    ' Width 150, Top 20 puts the button at (256, 20).
                    accBoton.Location = New Point(.Left + .Width + 6, .Top)
                End With

            Case "nmb_txtOti"
                objeto.Select(0, 0)
                accBoton.Hide()

            Case "nmb_txtAgrd"

                ' On an existing record the technician cannot be re-picked, so the button hides
                ' and the caret goes to the start.
                If Nuevo Then
                    'Botón puesto sobre el último registro del campo actual
                    With objeto
                        accBoton.Visible = (GuardarVisible)
                        accBoton.Tag = .Name
                        accBoton.Parent = .Parent
                        accBoton.Location = New Point(.Left + .Width + 6, .Top)
                    End With
                Else
                    objeto.Select(0, 0)
                    accBoton.Hide()
                End If

            Case "nmb_txtEPT"
                ' EPT is offered only on a new record while TextBox04 is editable; ValidateCode
                ' locks TextBox04 whenever a worker match gives ContractId > 0.
                If Nuevo And Not Me.GetTextBox04().ReadOnly Then
                    'Botón puesto sobre el último registro del campo actual
                    With objeto
                        accBoton.Visible = (GuardarVisible)
                        accBoton.Tag = .Name
                        accBoton.Parent = .Parent
                        accBoton.Location = New Point(.Left + .Width + 6, .Top)
                    End With
                Else
                    objeto.Select(0, 0)
                    accBoton.Hide()
                End If

            Case Else
                ' Read-only boxes just get the caret at the start; editable boxes get their text
                ' selected so typing replaces it.
                If objeto.ReadOnly Then
                    objeto.Select(0, 0)
                Else
                    objeto.SelectAll()
                End If
                objeto.BackColor = Color.White
                accBoton.Hide()

        End Select

    End Sub
    ''' <summary>
    ''' Clears the stored index behind a field when the user edits its text, so a stale key is not
    ''' kept for changed text.
    ''' </summary>
    Protected Overrides Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_TextChanged(sender, e)

        Dim Objeto As TextBox = CType(sender, TextBox)
        ' ValidateCode raises ModificandoCampo while it writes these fields, so its own writes do
        ' not wipe the indices it has just set; changes made while loading are ignored too.
        If ModificandoCampo Or objeto.ReadOnly Or Cargando Or Not Cargado Then Exit Sub

        ' Only fields that carry a Tag are tracked.
        If Objeto.Tag Is Nothing Then Exit Sub
        With objeto
            Select Case .Name
                Case "nmb_rgrCnt"
                    IndiceResponsable = 0
                Case "nmb_txtAgrd"
                    ' Editing the technician text forgets the matched worker, and the panels are
                    ' recomputed because they depend on ContractId.
                    ContractId = 0
                    LoadWorkflowStep()
                Case "nmb_txtEPT"
                    ' A matched worker keeps its EPT: with ContractId 42 the EPT index stays,
                    ' while with 0 or -1 it is cleared.
                    If ContractId > 0 Then Exit Sub
                    IndiceTipoServicio = 0
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Handles Enter and F3 in picker fields; returning True consumes the key, and everything else
    ''' goes to the base handler.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Dim Agente As String
        Select Case keydata
            Case Keys.Enter, Keys.F3
                If Not Me.ActiveControl Is Nothing Then

                    With Me.ActiveControl
                        Select Case .Name
                            Case "nmb_rgrCnt", "nmb_rgrTlf"
                                'Mostrar contacto/teléfono
                                If GuardarVisible Then
                                    ProcessAction(.Name)
                                    Return True
                                End If
                            Case "nmb_txtEPT"
                                'Mostrar EPT
                                If GuardarVisible And ContractId < 0 Then
                                    ProcessAction(.Name)
                                    Return True
                                End If
                            Case "nmb_txtAgrd"
                                'Mostrar técnicos
                                If GuardarVisible Then
                                    ' If text was typed and no worker is resolved yet, the text is
                                    ' validated: a failure consumes the key and a success falls
                                    ' through to the base handler. Empty text or a resolved
                                    ' ContractId opens the picker instead.
                                    Agente = Me.GetTextBox05().Text
                                    'Si ha especificado algun agente, continuamos
                                    If Agente.Length > 0 And ContractId = 0 Then
                                        'Si no esta dentro del arbol no validamos para evitarle sentencias SQL
                                        If Not ValidateCode(Agente) Then
                                            Return True
                                        End If
                                    Else
                                        ProcessAction(.Name)
                                        Return True
                                    End If
                                End If

                        End Select


                    End With
                End If
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function
    ''' <summary>
    ''' Resolves typed technician text to a worker of this company. Returns False when the user
    ''' declines an unmatched text or when the worker belongs to another client; otherwise it
    ''' updates the fields and returns True.
    ''' </summary>
    Private Function ValidateCode(ByVal Agente As String) As Boolean
        Dim iAdtRow As DataRow

        'Buscar el agente si esta dentro del arbol
        Agente = Agente.ToUpper
        ' Quotes are doubled for the SQL literal, so "o'neil" becomes "O'NEIL" and then "O''NEIL".
        Dim AgenteSql As String = Agente.Replace("'", "''")
        ' Matches on an exact personal code or on any name containing the text; only the first
        ' returned row is used.
        Using iAdt As DataTable = AppGlobals.Connection.Consultar("SELECT Trbjdr.Indice,Agnt.Nombre,Trbjdr.AdmAgente,Trbjdr.AdmTrabajador " & _
                                               "FROM AdmTrabajador Trbjdr " & _
                                               "JOIN AdmAgente Agnt ON Agnt.Indice = Trbjdr.Indice WHERE (Trbjdr.Empresa = '" & Empresa & "') AND " & _
                                                   "(UPPER(Trbjdr.CodigoPersonal)  = '" & AgenteSql & "' OR UPPER(Agnt.Nombre) COLLATE DATABASE_DEFAULT LIKE '%" & AgenteSql & "%')", True)

            If iAdt.Rows.Count = 0 Then
                ' No is the default button, so pressing Enter declines. Yes sets ContractId to -1,
                ' which keeps TextBox04 editable and lets AplicacionTecla open the EPT picker.
                AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "003375", 1, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, strTituloVariosMsgBox)
                If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
                    Return False
                Else
                    'queremos que ejecute el resto de pasos posteriormente 
                    ContractId = -1
                End If
            Else
                iAdtRow = iAdt.Rows(0)
                ' The technician box will show the worker's full name instead of the typed text.
                Agente = CStr(iAdtRow("Nombre"))
                ' The worker must belong to the form's client. Its index then becomes ContractId,
                ' its AdmTrabajador becomes the EPT index, and the current contract condition is
                ' looked up for it.
                If CLng(iAdtRow("AdmAgente")) = ClientId Then
                    ContractId = CLng(iAdtRow("Indice"))
                    IndiceTipoServicio = CLng(iAdtRow("AdmTrabajador"))
                    'Comprobamos si tiene un contrato asociado
                    Me.ContractConditionIndex = AppGlobals.Connection.IndiceCondicionContratoVigente(Me.ContractId, Date.MinValue, Date.MinValue)
                Else
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "003375", 2, String.Empty), MsgBoxStyle.Information, strTituloVariosMsgBox)
                    Return False
                End If
                iAdtRow = Nothing
            End If
            'Actualizamos
            ModificandoCampo = True
            'Si no tiene EPT nos llevamos la marcada por defecto en el trabajador
            If IndiceTipoServicio > 0 Then Me.GetTextBox04().Text = AppGlobals.Variables.MostrarModelo(AppGlobals.Connection, IndiceTipoServicio)
            ' These writes happen while ModificandoCampo is set, so Texto_TextChanged does not
            ' reset ContractId or IndiceTipoServicio.
            Me.GetTextBox05().Text = Agente
            ' EPT is locked once a worker is matched; -1 leaves it editable.
            Me.GetTextBox04().ReadOnly = (ContractId > 0)
            ModificandoCampo = False
            'Verificamos si debe estar habilitado el botón de EPT
            LoadWorkflowStep()
            'Verificamos si debe estar habilitado el botón de cajas
            LoadLines()
            ' Reached only for a matched worker or an accepted unmatched text, after the panels
            ' and lines have been refreshed.
            Return True

        End Using
    End Function

    ''' <summary>
    ''' Any edit in the capture grid marks the record as modified.
    ''' </summary>
    Private Sub RefreshButtonState(ByVal Grid As objCaptura.Captura, ByVal ColumnaHeader As String, ByVal Columna As Integer) Handles Captura.CampoModificado
        Me.ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' Shows the grid's validation error through system message 005115, filled with the error
    ''' value.
    ''' </summary>
    Private Sub ShowCaptureError(ByVal Grid As objCaptura.Captura, ByVal ColumnaHeader As String, ByVal Columna As Integer, ByRef Dato As Object, ByVal ErrorValor As objCaptura.Captura.celError) Handles Captura.Errores
        MsgBox(AppGlobals.Variables.MostrarSistema("005115", ErrorValor), MsgBoxStyle.Information, strTituloVariosMsgBox)
    End Sub
    'Control OTI
    Private Sub LoadWorkflowStep()
        ' Recomputes panel visibility from the task flags of the repair workflow step. It expects
        ' the view to return a row for that step, since Rows(0) is read directly.
        Using Lin As New DrataLor.clsLineaFlujoTrabajo(Empresa, Quantity, dcTipoObjeto.ComReparacion, ClientId, AppGlobals.Connection)
        Using Dt As DataTable = AppGlobals.Connection.Consultar("SELECT Estado, PermiteOrdenTrabajo, PermiteActivoTcn FROM  vComVistaTarea WHERE Indice = " & Lin.IndicePasoFlujoTrabajo, True)
            With Dt.Rows(0)
                ' Each flag counts only when it equals exactly 1.
                CanShowDetails = CByte(.Item("PermiteOrdenTrabajo")) = 1
                HasConditions = CByte(.Item("PermiteActivoTcn")) = 1
                ' The Panel03 conditions require a resolved technician: -1 counts as well as a
                ' matched index.
                Me.GetPanel03().Visible = (HasConditions And ContractId <> 0)
                Me.GetPanel11().Visible = CanShowDetails
                ' Panel15 is only ever shown here, never hidden, so once shown it stays for the
                ' form's life as far as this code goes.
                If (ContractId = 0 And HasConditions = True) Then Me.GetPanel15().Show()
            End With
            ' After this, HasConditions stays True only when the flag is set and ContractId is
            ' non-zero; flag 1 with ContractId 0 shows Panel15 and leaves HasConditions False.
            If (HasConditions And ContractId <> 0) = False Then HasConditions = False
        End Using
        End Using
        ' Runs after CanShowDetails and HasConditions hold their final values.
        UpdateSaveState()
    End Sub
    ''' <summary>
    ''' Opens frm_ContratosAtencion modally for the current client.
    ''' </summary>
    Private Sub OpenDataForm()
        Dim Frm As frmDatos

        Dim NombreObjeto As String = "frm_ContratosAtencion"
        Frm = AppGlobals.OpenFormByName(NombreObjeto, Empresa, Me.ClientId, CType(dcTipoAperturaVariosObjetos.Modal, Integer), 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub

End Class
