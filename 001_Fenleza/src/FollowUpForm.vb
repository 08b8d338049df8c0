Imports DrataLor
Imports DrataLor.Estructuras

Partial Friend NotInheritable Class FollowUpForm

    ''' <summary>
    ''' Client record filled in Cargar by MostrarDatosCliente and then used for the window title and
    ''' the header panel.
    ''' </summary>
    Private Cliente As celCliente

    'Datos para el actualizador
    Private UsuarioOriginal As Long
    Private IndiceUsuario As Long
    Private UsuarioProgramado As Long
    ''' <summary>
    ''' Assistant user currently chosen, set from the history window through
    ''' frmLaborVenta_GeneraAsistencia and written into Actividades by ConcluirCiclo.
    ''' </summary>
    Private UsuarioConAsistente As Long
    ''' <summary>
    ''' Assistant user as of the last concluded step; ConcluirCiclo compares it with
    ''' UsuarioConAsistente and then sets it equal.
    ''' </summary>
    Private UsuarioAsistenteOriginal As Long
    ''' <summary>
    ''' Flag for the edited state, 1 when an assistant is assigned and 0 when none is; the save
    ''' checks and ConcluirCiclo compare it with AsistenteOriginal.
    ''' </summary>
    Private AsistenteActual As Byte
    Private AsistenteOriginal As Byte
    ''' <summary>
    ''' Compared by date only against the date the follow-up control requests, to decide when the
    ''' reassignment override ends.
    ''' </summary>
    Private FechaUltimoSeguimiento As Date
    ''' <summary>
    ''' While True, ConcluirCiclo keeps two Actividades fields instead of zeroing them. It is
    ''' cleared once a follow-up date on or after FechaUltimoSeguimiento is requested.
    ''' </summary>
    Private MostrarPasoCerradoPorReasignacion As Boolean
    ''' <summary>
    ''' When True, any assistant change is refused in ComprobarPasoGuardar, and ConcluirCiclo skips
    ''' assistant fields, assistance rows and the step save, and only reprograms the agenda.
    ''' </summary>
    Private ConsultorSoloLectura As Boolean
    Private EsReasignacion As Boolean

    Public Overrides ReadOnly Property Nombre() As String
        Get
            ' Used as the key for toolbar buttons, language messages and saved window images, so
            ' changing it detaches all of them.
            Return "frmLaborVenta"
        End Get
    End Property

    ''' <summary>
    ''' Order matters here: the follow-up control's toolbar must become BarraPrincipal before
    ''' MostrarBotonesFicha(0) calls MostrarGuardar, which toggles the FlujoTrabajo button on that
    ''' bar.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        ' Reparents the control's own tool strip onto the form so the form's toolbar logic and the
        ' control share one bar.
        Me.FollowUpControl.GetToolStripMain().Parent = Me
        Me.BarraPrincipal = Me.FollowUpControl.GetToolStripMain()
        MostrarBotonesFicha(0)
        TerminarCarga(False)
        TituloVentana()

        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 3)

        ' Loads the client for the workflow line's IndiceCliente; the header panel and title below
        ' read from Cliente.
        AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, Cliente, Me.LineaFlujoTrabajo.IndiceCliente, False, Me.Empresa, 0)
        Me.TituloVentana(Cliente.RazonSocial)

        'Asigna datos al control 
        AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), Cliente)
        ' Picks the logo from the object type of this line's workflow.
        Me.LogoTipoObjeto(AppGlobals.Variables.FlujoTrabajo_TipoObjeto(Me.LineaFlujoTrabajo.FlujoTrabajo), 2)

    End Sub

    ''' <summary>
    ''' Cargando is held True while the selected panel is filtered and focused, and is reset before
    ''' the base handler runs.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal Ficha As String, ByVal Boton As Long, ByRef Modificado As Boolean)

        Cargando = True
        MostrarBotonesFicha(Boton)
        MostrarMenuBotonFicha(Boton)

        Dim c As Control = ObtenerPanelPrincipal().Controls(StringDecoder.GetString(-943684137))

        ' Tab 1 is the follow-up control, tabs 2 and 3 are item panels filtered to this client's
        ' sales and visits, and tab 4 is the task panel for status history.
        Select Case Boton
            Case 1
                AppGlobals.Functions.DarFoco(FollowUpControl, False)
            Case 2
                ItemPanelOne.SetObjectFilters(Me.Empresa, dcTipoObjeto.Ventas, Me.LineaFlujoTrabajo.IndiceCliente, dcTipoObjeto.Clientes, 0, dcTipoObjeto.Sin_Clasificar)
                ItemPanelOne.FocusGrid()
            Case 3
                ItemPanelTwo.SetObjectFilters(Me.Empresa, dcTipoObjeto.Visitas, Me.LineaFlujoTrabajo.IndiceCliente, dcTipoObjeto.Clientes, 0, dcTipoObjeto.Sin_Clasificar)
                ItemPanelTwo.FocusGrid()
            Case 4
                TaskPanel.Iniciar(Me.Empresa, Me.LineaFlujoTrabajo.IndiceCliente, 0, dcTipoObjeto.AgendaEstatusHist, dcTipoObjeto.Clientes)
                TaskPanel.DarFocoLista()
        End Select
        Cargando = False
        MyBase.FichaClick(Ficha, Boton, Modificado)
    End Sub

    ''' <summary>
    ''' Boton 0 builds the form once: tabs, labels and selector items. For other tabs, it only marks
    ''' the tab prepared the first time; later calls return at once.
    ''' </summary>
    ''' <summary>
    ''' Adds to the main toolbar, once, the actions BotonClick handles. As in the other workflow
    ''' windows, the workflow button is always added with the workflow image, and the actions on the
    ''' record only with a permission: here the one for this line's workflow type that
    ''' frm_clFlujoTrabajo checks.
    ''' </summary>
    Private Sub MostrarMenuBotonFicha(ByVal Boton As Long)
        ' FlujoTrabajo is the last button added, so its presence shows the toolbar is already
        ' built; every tab click calls this method and returns here after the first.
        If BarraPrincipal.Items.ContainsKey("FlujoTrabajo") Then Exit Sub
        If LicenseManager.HasPermission(StringDecoder.GetString(-943627833) & CStr(Me.LineaFlujoTrabajo.FlujoTrabajo), Me.Empresa) Then
            AppGlobals.AddToolStripSeparator(BarraPrincipal, "sepAcciones", String.Empty)
            ' Each key matches a case in BotonClick, which dispatches it to the matching Menu*
            ' method.
            For Each accion As String In New String() {"Historial", "Asistente", "Reasignar", "Baja_Cliente"}
                AppGlobals.AddToolStripButton(Me.Nombre, BarraPrincipal, accion, 0, accion, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            Next
        End If
        AppGlobals.AddToolStripButton(String.Empty, BarraPrincipal, "FlujoTrabajo", 17, "FlujoTrabajo", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
    End Sub

    ''' <summary>
    ''' Each tab is added by taking the tab set, adding a button to it and storing it back with
    ''' EstablecerFichas, with a matching config-menu entry.
    ''' </summary>
    Private Sub MostrarBotonesFicha(ByVal Boton As Long)
        If Boton = 0 Then
            ' Tabs are created only when the tab set is empty, so a second call with Boton 0
            ' restyles the window without duplicating tabs.
            If ObtenerFichas().TotalBotones = 0 Then
                'Clientes
                Dim fi As objFichas.Fichas
                fi = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Me.Nombre, fi, "Cliente", 1, "Cliente", String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(fi)
                AgregarMenuConfig("Cliente", 1)
                'Agente asignado
                fi = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Me.Nombre, fi, "flpDatosLaborVenta", 2, "Cliente", String.Empty, 2, Nothing, Nothing, 1)
                EstablecerFichas(fi)
                AgregarMenuConfig("flpDatosLaborVenta", 2)

            End If
            ' Starts in view mode, which also hides the edit buttons on the panels through the
            ' MostrarGuardar override.
            Me.MostrarGuardar(False)
            Me.accBoton.Tag = String.Empty
            ObtenerFichas().BringToFront()
            ObtenerPanelPrincipal().Controls(StringDecoder.GetString(-943684137)).BringToFront()
            Me.TitleLabel.Parent = Me
            Me.SubtitleLabel.Parent = Me
            Me.TitleLabel.BackColor = AppGlobals.ColorPalette.FondoMarco
            Me.TitleLabel.ForeColor = AppGlobals.ColorPalette.TextoMarco
            Me.SubtitleLabel.BackColor = Color.White
            Me.SubtitleLabel.ForeColor = Color.Red
            ObtenerPanelCabecera().SendToBack()

            ' Relacion is offered only in multi-company mode; SeleccionObjetoAccionAplicada
            ' handles all three item types added here.
            With ObtenerSelector()
                If AppGlobals.MainForm.MultiEmpresa Then
                    .AddObjectItem("Responsabllidad Inmediata", dcTipoObjeto.Relacion, String.Empty, True, String.Empty, 0, 0)
                End If
                .AddObjectItem("Compras Ventas", dcTipoObjeto.TipoClientes, String.Empty, True, String.Empty, 0, 0)
                .AddObjectItem("Ventas", dcTipoObjeto.Ventas, String.Empty, True, String.Empty, 0, 0)
            End With
            Return
        End If

        If ObtenerFichas().BotonPreparado(Boton) Then
            Return
        End If
        ObtenerFichas().BotonPreparado(Boton) = True
    End Sub

    ''' <summary>
    ''' Takes the base result as the effective edit state and applies it to the follow-up control,
    ''' the object selector and the edit button of each panel toolbar. The workflow button stays
    ''' visible in either state.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(ByVal Modificado As Boolean) As Boolean
        Modificado = MyBase.MostrarGuardar(Modificado)

        Me.FollowUpControl.SetEditMode(Modificado)
        Me.MostrarSeleccionObjetos(Modificado)
        AppGlobals.Functions.BotonVisible(Me.ItemPanelOne.GetToolStrip(), StringDecoder.GetString(-943642693), Modificado, True)
        AppGlobals.Functions.BotonVisible(Me.ItemPanelTwo.GetToolStrip(), StringDecoder.GetString(-943642693), Modificado, True)
        AppGlobals.Functions.BotonVisible(Me.ItemPanelTwo.GetToolStrip(), StringDecoder.GetString(-943642693), Modificado, True)
        AppGlobals.Functions.BotonVisible(Me.TaskPanel.GetToolStrip(), StringDecoder.GetString(-943642693), Modificado, True)
        AppGlobals.Functions.BotonVisible(Me.BarraPrincipal, "FlujoTrabajo", True, True)
        Return Modificado
    End Function

    '----------------------------------------------------------------------------------------------------
    '-- Descripción: Verifica que la pantalla se encuentre en la pestaña correcta (general) y guarda los
    '--              cambios realizados
    '-- Parámetros: Ninguno
    '-- Devuelve: (Boolean) True se realizó la operación
    '----------------------------------------------------------------------------------------------------
    Protected Overrides Function Guardar() As Boolean
        ' A new record cannot be saved until the client tab has been edited.
        If Me.Nuevo And Not ObtenerFichas().BotonModificando(1) Then
            Return False
        End If
        Me.Espera_Guardar(True)
        ' Progress messages go through Connection.Ejecutar at each stage of the save.
        AppGlobals.Connection.Ejecutar("Fenleza - Listo para continuar con el guardado de datos", False)

        ' The client tab's control does the actual save; if it refuses, the wait state is cleared
        ' and nothing below runs.
        If Not Comprobar_Guardado(1) Then
            AppGlobals.Connection.Ejecutar("Fenleza - Se cancelo el guardado (regreso False) en el modulo Comprobar_Guardado", False)
            Me.Espera_Guardar(False)
            Return False
        End If

        AppGlobals.Connection.Ejecutar("Fenleza - Se ha completado un paso exitosamente del proceso de guardado de datos", False)

        Me.Espera_Guardar(False)
        Me.Guardado(Indice, Nuevo)
        AppGlobals.DisposeTrackersNamed("pnHian")
        ' Clearing both flags marks tab 1 clean and forces it to reload the next time it is shown.
        ObtenerFichas().BotonModificando(1) = False 'Botones que ya no estan modificados
        ObtenerFichas().BotonCargado(1) = False 'Desmarca el cargado de las fichas

        Return MyBase.Guardar()
    End Function

    ''' <summary>
    ''' Called from the SaveValidating handler; returning False cancels the save. The preset Yes
    ''' means an unchanged assistant state passes without a prompt.
    ''' </summary>
    Private Function ComprobarPasoGuardar(ByVal Indice As Long) As Boolean

        If Not ObtenerFichas().BotonModificando(Indice) Then
            Return True
        End If

        Select Case Indice
            Case 1
                AppGlobals.LastMsgBoxResult = MsgBoxResult.Yes

                ' The three checks are mutually exclusive: assistant added (0→1), removed (1→0),
                ' or still present with another user. For example, original 1 with user 5 and
                ' current 1 with user 8 reaches only the third check and shows message 3.
                If Me.AsistenteActual = 1 And Me.AsistenteOriginal = 0 Then

                    ' A read-only consultant cannot change the assistant, so the save is refused
                    ' without asking.
                    If Me.ConsultorSoloLectura Then
                        Return False
                    End If
                    ' DefaultButton2 makes No the default answer, so pressing Enter cancels the
                    ' change.
                    AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "lblUsuarioCambio", 1, String.Empty), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, StringDecoder.GetString(-943712925))
                End If

                If Me.AsistenteActual = 0 And Me.AsistenteOriginal = 1 Then
                    If Me.ConsultorSoloLectura Then
                        Return False
                    End If
                    AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "lblUsuarioCambio", 2, String.Empty), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, StringDecoder.GetString(-943712925))
                End If

                If Me.AsistenteActual = 1 And Me.AsistenteOriginal = 1 And Me.UsuarioConAsistente <> Me.UsuarioAsistenteOriginal Then
                    If Me.ConsultorSoloLectura Then
                        Return False
                    End If
                    AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "lblUsuarioCambio", 3, String.Empty), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, StringDecoder.GetString(-943712925))
                End If

                ' Any prompt answered No cancels the save; if no prompt was shown, the preset Yes
                ' lets it through.
                If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
                    Return False
                End If

        End Select
        Return True
    End Function

    ''' <summary>
    ''' Only an edited tab is saved; an unedited one counts as success. Case 1 delegates to the
    ''' control's TrySave.
    ''' </summary>
    Private Function Comprobar_Guardado(ByVal Indice As Long) As Boolean
        If Not ObtenerFichas().BotonModificando(Indice) Then
            Return True
        End If

        Select Case Indice
            Case 1 'Cliente
                If Not Me.FollowUpControl.TrySave(False) Then
                    Return False
                End If
        End Select

        Return True
    End Function

    '----------------------------------------------------------------------------------------------------
    '-- Descripción: Cancela el guardado
    '-- Parámetros: Ninguno
    '-- Devuelve: Ninguno
    '----------------------------------------------------------------------------------------------------
    Protected Overrides Sub Cancelar()


    End Sub

    '----------------------------------------------------------------------------------------------------
    '-- Descripción: Borra la ficha actual
    '-- Parámetros: Ninguno
    '-- Devuelve: Ninguno
    '----------------------------------------------------------------------------------------------------
    Protected Overrides Sub BorrarPrincipal()
        ' The control's resources are released before the base class clears the record.
        Me.FollowUpControl.ReleaseResources()
        MyBase.BorrarPrincipal()

    End Sub

    ''' <summary>
    ''' The IsDisposed guard keeps a click that arrives after the window closes from touching
    ''' disposed controls. Every key, handled or not, also reaches the base handler.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal Key As String, ByVal Indice As Long)
        If Me.IsDisposed Then
            Exit Sub
        End If
        Select Case Key
            Case "Baja_Cliente"
                MenuBajaVentaCliente()

            Case "Asistente"
                MenuActualizarAsistente()

            Case "Historial"
                MenuHistorial()

            Case "FlujoTrabajo"
                Me.AbrirFlujoTrabajo(Me.LineaFlujoTrabajo)

            Case "Reasignar"
                MenuReasignarCliente()

        End Select
        MyBase.BotonClick(Key, Indice)
    End Sub

    Private Sub MenuBajaVentaCliente()
        ' With no client on the workflow line, no removal window is opened.
        If Me.LineaFlujoTrabajo.IndiceCliente = 0 Then
            Exit Sub
        End If

        ' Opens the removal window named by StringDecoder for this client, with option 2.
        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), Me.Empresa, Me.LineaFlujoTrabajo.IndiceCliente, 2, 0, 0, 0, dcTipoObjeto.Sin_Clasificar, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Cancelado is ByRef, so setting it True tells the follow-up control to stop its save.
    ''' </summary>
    Private Sub ComprobarCambiosPendientes(ByRef Cancelado As Boolean) Handles FollowUpControl.SaveValidating
        If Not Me.ComprobarPasoGuardar(1) Then
            Cancelado = True
        End If
    End Sub

    ''' <summary>
    ''' Any option change in the control switches the window to edit mode.
    ''' </summary>
    Private Sub ActivarGuardar() Handles FollowUpControl.OptionsProvider
        Me.MostrarGuardar(True)
    End Sub

    Private Sub HabilitarVentana(ByVal Habilitado As Boolean) Handles FollowUpControl.BusyCallback
        Me.GeneralHabilitado(Habilitado)
    End Sub

    ''' <summary>
    ''' Only the date and the return-to-client flag are passed on; Paso and Estado are not used.
    ''' </summary>
    Private Sub ConcluirPaso(ByVal Paso As Byte, ByRef Estado As flEstadoPaso, ByVal Fecha As Date, ByVal RegresarCliente As Boolean) Handles FollowUpControl.ActivityProvider
        Me.ConcluirCiclo(Fecha, RegresarCliente)
    End Sub

    ''' <summary>
    ''' Keeps tab 1's modifying flag in step with the control, and Guardar and Comprobar_Guardado
    ''' read that flag.
    ''' </summary>
    Private Sub MarcarModificado(ByVal Modificado As Boolean) Handles FollowUpControl.ChangeNotifier
        ObtenerFichas().BotonModificando(1) = Modificado
    End Sub

    Private Sub MenuActualizarAsistente()
        ' Opens the assistance window keyed by the client index, passing the workflow line along.
        AppGlobals.OpenFormInstance(Me.LineaFlujoTrabajo.IndiceCliente, StringDecoder.GetString(-943663401), Me.Empresa, 0, Me.LineaFlujoTrabajo.IndiceCliente, 0, 30, 0, dcTipoObjeto.LaborVentaAsistencia, LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)
        ' Clears the pending-edit flag before Close, so the window closes with no edit recorded.
        ObtenerFichas().BotonModificando(1) = False
        Me.Close()
    End Sub

    Private Sub MenuReasignarCliente()

        ' The window is shown non-modally while this one is disabled. The loop pumps messages with
        ' DoEvents and sleeps PollIntervalMs until the child reports it is closed, then re-enables
        ' this window; Using disposes the child.
        Using frm As New frm_clLaborVentaReasignar
            With frm
                .Cargar(Me.Empresa, Me.LineaFlujoTrabajo.IndiceCliente, Me.Indice, Me.LineaFlujoTrabajo.IndicePasoFlujoTrabajo, Me)
                AppGlobals.Functions.CentrarForma(Me, frm)
                .ShowInTaskbar = False
                .Show(Me)
                Me.GeneralHabilitado(False)

                While .Abierto
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                Me.GeneralHabilitado(True)
            End With
        End Using

    End Sub

    ''' <summary>
    ''' Attached only while the history window is open, from MenuHistorial.
    ''' </summary>
    Private Sub frmLaborVenta_ObjetoModificado(ByVal Modificado As Boolean)
        ObtenerFichas().BotonModificando(1) = Modificado
    End Sub


    ''' <summary>
    ''' Raised by the history window with the chosen assistant and its type flag. It updates the
    ''' edited assistant state that the save prompts and ConcluirCiclo compare with the saved state.
    ''' </summary>
    Private Sub frmLaborVenta_GeneraAsistencia(ByVal AsistenteUsua As Long, ByVal AsistenteTipoUsua As Byte)
        Me.UsuarioConAsistente = AsistenteUsua
        Me.FollowUpControl._fallbackId = Me.UsuarioConAsistente
        Me.AsistenteActual = AsistenteTipoUsua
        Me.FollowUpControl.GetToolStripMain()
        ' With an assistant, the window shows the user's name and the conclusion item. It shows
        ' the assistant date only when the step had no assistant before, which is the case where
        ' ConcluirCiclo schedules that assistant.
        If Me.AsistenteActual = 1 Then
            Me.NotificationLabel.Text = "Usuario asignado: " & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, Me.UsuarioConAsistente)
            Me.NotificationLabel.Show()
            Me.ObtenerSelector().SetItemVisible("lblConclusion", True)
            If Me.AsistenteOriginal = 0 Then
                Me.FollowUpControl.MostrarFechaAsistente = True
            End If
        Else
            Me.ObtenerSelector().SetItemVisible("lblConclusion", False)
            Me.FollowUpControl.MostrarFechaAsistente = False
            Me.NotificationLabel.Hide()
        End If

    End Sub

    ''' <summary>
    ''' Closes the current step: it writes conclusion data into this record's Actividades row, then
    ''' adds, moves or removes the assistant's schedule, saves the workflow step and clears the
    ''' tab's modified flag.
    ''' </summary>
    Private Sub ConcluirCiclo(ByVal Fecha As Date, ByVal RegresarCliente As Boolean)

        ' Server time, not local time, stamps the conclusion so all clients agree.
        Dim FechaHora As Date = AppGlobals.Connection.HoraServidor()

        ' Assumes this record's Actividades row exists; Rows(0) is edited directly.
        Dim dtAc As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM Actividades WHERE Actividad = " & Me.Indice, StringDecoder.GetString(-943681577), False, True)
        Try
            'Guardar datos en Actividades
            With dtAc.Rows(0)
                .Item(StringDecoder.GetString(-943717558)) = Me.FollowUpControl.ConclusionSeguimiento
                .Item(StringDecoder.GetString(-943714819)) = FechaHora
                .Item(StringDecoder.GetString(-943714825)) = FechaHora.Date
                .Item(StringDecoder.GetString(-943715327)) = AppGlobals.FormatDateText(FechaHora)
                .Item(StringDecoder.GetString(-943716319)) = Me.FollowUpControl.DiasCierre
                If Not Me.ConsultorSoloLectura Then
                    ' Unless the step was closed by a reassignment, these two fields are reset to
                    ' 0.
                    If Not Me.MostrarPasoCerradoPorReasignacion Then
                        .Item(StringDecoder.GetString(-943700943)) = 0
                        .Item(StringDecoder.GetString(-943656574)) = 0
                    End If

                    .Item(StringDecoder.GetString(-943605856)) = Me.UsuarioConAsistente
                    .Item(StringDecoder.GetString(-943677366)) = Me.AsistenteActual
                    .Item(StringDecoder.GetString(-943621123)) = Fecha
                    .Item(StringDecoder.GetString(-943687729)) = Fecha.Date
                End If

            End With
            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
        Finally
            If dtAc IsNot Nothing Then
                dtAc.Dispose()
            End If
        End Try


        If Not Me.ConsultorSoloLectura Then

            ' Runs when an assistant is present and either none was before or the user changed.
            ' For example, original 0 and current 1 with user 7 enters; original 1 and current 1
            ' with user 5 in both cases skips, because Not(5=5) and 1=0 are both False.
            If Me.AsistenteActual = 1 And (Not (Me.UsuarioConAsistente = Me.UsuarioAsistenteOriginal) Or Me.AsistenteOriginal = 0) Then
                'Obtiene el ultimo paso de asignacion de asistente que se dio según el usuario al que se le están quitando las pendientes

                Dim IndiceCliente As Long = 0
                Dim drAc As DataRow

                ' Looks up the assistance rows for the previous assistant user on this client and
                ' record, and takes its field from the first row returned.
                Dim dtUltimoPaso2 As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM LaborVentaAsistencia WHERE Empresa = " & Me.Empresa & " AND IndiceCliente = " & Me.LineaFlujoTrabajo.IndiceCliente & " AND Actividad = " & Me.Indice & " AND Cliente = " & dcTipoObjeto.Clientes & " AND Usuario = " & Me.UsuarioAsistenteOriginal & StringDecoder.GetString(-943606088), True)
                Try
                    If dtUltimoPaso2.Rows.Count > 0 Then
                        IndiceCliente = CLng(dtUltimoPaso2.Rows(0)(StringDecoder.GetString(-943717056)))
                    Else
                        ' With no matching row the index stays 0, and the Actividades lookup below
                        ' uses Actividad = 0.
                        IndiceCliente = 0
                    End If
                Finally
                    If dtUltimoPaso2 IsNot Nothing Then
                        dtUltimoPaso2.Dispose()
                    End If
                End Try

                Using dtAc2 As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM Actividades WHERE Actividad = " & IndiceCliente, StringDecoder.GetString(-943681577), True, True)
                    ' If no activity row is found, a new one is created with the table's default
                    ' values. It is filled with company, client, this record, current user and a
                    ' contact activity type, and the control's window fields are copied in.
                    If dtAc2.Rows.Count = 0 Then
                        drAc = dtAc2.NewRow
                        dtAc2.Rows.Add(drAc)
                        AppGlobals.Connection.ValoresPredeterminados(dtAc2, drAc)
                        With drAc
                            .Item(StringDecoder.GetString(-943717296)) = Empresa
                            .Item(StringDecoder.GetString(-943716875)) = LineaFlujoTrabajo.IndiceCliente
                            .Item(StringDecoder.GetString(-943700982)) = Me.Indice
                            .Item(StringDecoder.GetString(-943717850)) = dcTipoObjeto.Clientes
                            .Item(StringDecoder.GetString(-943715301)) = 0
                            .Item(StringDecoder.GetString(-943716328)) = 0
                            .Item(StringDecoder.GetString(-943665061)) = Me.FollowUpControl.CurrentRecordId
                            .Item(StringDecoder.GetString(-943717840)) = LicenseManager.CurrentUser.Nombre
                            .Item(StringDecoder.GetString(-943700943)) = acTipoActividad.aContacto
                            AppGlobals.Connection.GuardarCamposVentana(Me.FollowUpControl, Me.FollowUpControl.FieldCollection, dtAc2, StringDecoder.GetString(-943606045), False)
                        End With
                    Else
                        drAc = dtAc2.Rows(0)
                    End If

                    ' Whether the row is new or existing, it gets the follow-up schedule date and
                    ' its date part, the formatted date, the current user, the assistant user and
                    ' the Long value of the fourth button's Tag.
                    With drAc
                        .Item(StringDecoder.GetString(-943714845)) = Me.FollowUpControl.FechaProgramacionSeguimiento
                        .Item(StringDecoder.GetString(-943717442)) = Me.FollowUpControl.FechaProgramacionSeguimiento.Date
                        .Item(StringDecoder.GetString(-943714819)) = AppGlobals.FormatDateText(Me.FollowUpControl.FechaProgramacionSeguimiento)
                        .Item(StringDecoder.GetString(-943714825)) = LicenseManager.CurrentUser.ID
                        .Item(StringDecoder.GetString(-943715327)) = Me.UsuarioConAsistente
                        .Item(StringDecoder.GetString(-943700953)) = CLng(Me.FollowUpControl.GetButtonQuaternary().Tag)
                        .Item(StringDecoder.GetString(-943704795)) = 1
                        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                        ' After the save, the field is read back from the row, so a new row
                        ' contributes its stored value.
                        IndiceCliente = CLng(drAc.Item(StringDecoder.GetString(-943717056)))
                    End With
                End Using

                'Agendar al asistente
                AppGlobals.Connection.ProgramarAgenda(Me.Empresa, Me.Indice, dcTipoObjeto.LaborVentaProgramacion, Me.FollowUpControl.FechaProgramacionAsistente, StringDecoder.GetString(-943689454) & Me.UsuarioConAsistente & StringDecoder.GetString(-943683999), String.Empty, 1, dcTipoObjeto.Clientes, Me.LineaFlujoTrabajo.VerificarSiguienteDocumento(), Me.LineaFlujoTrabajo.IndiceCliente)

            End If

            ' When the assistant is removed, every assistance row for the previous assistant gets
            ' the field set to 1, and the assistant's agenda for this record is deleted.
            If Me.AsistenteActual = 0 And Me.AsistenteOriginal = 1 Then

                Dim dtAsis As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM LaborVentaAsistencia WHERE Empresa = " & Me.Empresa & " AND IndiceCliente = " & Me.LineaFlujoTrabajo.IndiceCliente & " AND Actividad = " & Me.Indice & " AND Cliente = " & dcTipoObjeto.Clientes & " AND Usuario = " & Me.UsuarioAsistenteOriginal & StringDecoder.GetString(-943606088), StringDecoder.GetString(-943681577), True, True)
                Try
                    If dtAsis.Rows.Count > 0 Then
                        For Each dr As DataRow In dtAsis.Rows
                            dr.Item(StringDecoder.GetString(-943715301)) = 1
                        Next
                    End If
                    AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                Finally
                    If dtAsis IsNot Nothing Then
                        dtAsis.Dispose()
                    End If
                End Try

                'Borrar agenda del asistente
                AppGlobals.Connection.BorrarAgenda(Me.Indice, dcTipoObjeto.LaborVentaProgramacion)
            End If

            'Guarda el paso con el que estuvo de asistente anteriormente para saber cual esta cerrado
            Me.AsistenteOriginal = Me.AsistenteActual
            Me.UsuarioAsistenteOriginal = Me.UsuarioConAsistente

            ' Saves the workflow step with the step date, the current user, the scheduled user and
            ' the return-to-client flag.
            Me.LineaFlujoTrabajo.GuardarPaso(0, Fecha, LicenseManager.CurrentUser.ID, 2, 1, String.Empty, RegresarCliente, True, Me.UsuarioProgramado, False, False, True)

        Else

            ' A read-only consultant only reprograms the agenda, here at the follow-up date rather
            ' than the assistant date.
            AppGlobals.Connection.ProgramarAgenda(Me.Empresa, Me.Indice, dcTipoObjeto.LaborVentaProgramacion, Me.FollowUpControl.FechaProgramacionSeguimiento, StringDecoder.GetString(-943689454) & Me.UsuarioConAsistente & StringDecoder.GetString(-943683999), String.Empty, 1, dcTipoObjeto.Clientes, Me.LineaFlujoTrabajo.VerificarSiguienteDocumento(), Me.LineaFlujoTrabajo.IndiceCliente)

        End If

        ' The step is stored, so tab 1 is no longer marked as modified.
        ObtenerFichas().BotonModificando(1) = False


    End Sub


    ''' <summary>
    ''' Dispatches selector actions by object type; Relacion, TipoClientes and Ventas match the
    ''' items added in MostrarBotonesFicha.
    ''' </summary>
    Protected Overrides Sub SeleccionObjetoAccionAplicada(ByVal Nombre As String, ByVal TipoObjeto As dcTipoObjeto)
        Select Case TipoObjeto
            Case dcTipoObjeto.frmBajaCliente
                MenuBajaVentaCliente()
            Case dcTipoObjeto.Ventas
                Me.ItemPanelOne.OpenObject(True, dcTipoObjeto.Sin_Clasificar)
            Case dcTipoObjeto.Visitas
                Me.ItemPanelTwo.OpenObject(True, dcTipoObjeto.Sin_Clasificar)
            Case dcTipoObjeto.TipoClientes
                ' Opens the form named by StringDecoder for this client with option 20, passing
                ' frmBajaCliente as the object type.
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943717192), Me.Empresa, Me.LineaFlujoTrabajo.IndiceCliente, 20, Me.LineaFlujoTrabajo.IndiceCliente, 0, 0, dcTipoObjeto.frmBajaCliente, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.Relacion
                ' Applies the company data held by the form to the follow-up control.
                Me.FollowUpControl.ApplyCompany(Me._datosEmpresa)
            Case dcTipoObjeto.AgendaEstatusHist
                Me.TaskPanel.ModuloEditor(True)
            Case dcTipoObjeto.EnvioNotificacion
                Me.MenuEnvioNotificacionPaso()
        End Select

    End Sub

    Protected Overrides Sub LeerImagenVentana()
        MyBase.LeerImagenVentana()
        ' The control's layout is loaded after the base window's, keyed by window name, company,
        ' record and the "Cliente" tab; GuardarImagenVentana stores it under the same key.
        AppGlobals.Functions.LeerImagenVentana(Me.FollowUpControl, Me.Nombre, Me.Empresa, Me.Indice, "Cliente", 0)
    End Sub

    Protected Overrides Sub GuardarImagenVentana()
        MyBase.GuardarImagenVentana()
        AppGlobals.Functions.GuardarImagenVentana(Me.FollowUpControl, Me.Nombre, Me.Empresa, Me.Indice, "Cliente", 0)
    End Sub

    ''' <summary>
    ''' Ends the reassignment override once a follow-up date on or after the last follow-up is
    ''' requested. For example, last follow-up on the 10th: a request for the 12th switches the
    ''' scheduled user back to UsuarioOriginal and clears the flag, and a request for the 9th
    ''' changes nothing.
    ''' </summary>
    Private Sub frmLaborVenta_MostrarProgramarSeguimiento(ByVal Fecha As Date) Handles FollowUpControl.DateRequester
        If Me.MostrarPasoCerradoPorReasignacion And Me.FechaUltimoSeguimiento.Date <= Fecha.Date Then
            Me.FollowUpControl.UsuarioProgramado = Me.UsuarioOriginal
            Me.UsuarioProgramado = Me.UsuarioOriginal
            Me.MostrarPasoCerradoPorReasignacion = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the assistant history window. Its handlers are attached only while it is open and
    ''' removed before disposal, so assistant choices and edits made there reach this form.
    ''' </summary>
    Private Sub MenuHistorial()
        Using frm As New frm_clLaborVentaAsistencia

            With frm

                .Cargar(Me.Empresa, Me.Indice, Me.UsuarioConAsistente, Me.AsistenteActual)

                AppGlobals.Functions.CentrarForma(Me, frm)
                .ShowInTaskbar = False
                .Show(Me)
                AddHandler .GenerarAsistencia, AddressOf Me.frmLaborVenta_GeneraAsistencia
                AddHandler .Modificado, AddressOf Me.frmLaborVenta_ObjetoModificado
                Me.GeneralHabilitado(False)

                While .Abierto
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                Me.GeneralHabilitado(True)
                RemoveHandler .GenerarAsistencia, AddressOf Me.frmLaborVenta_GeneraAsistencia
                RemoveHandler .Modificado, AddressOf Me.frmLaborVenta_ObjetoModificado
            End With


        End Using

    End Sub

    ''' <summary>
    ''' Sends a notification about the step, with recipients chosen by role and a five-part message
    ''' taken from the control's text boxes.
    ''' </summary>
    Private Sub MenuEnvioNotificacionPaso()
        Using frm As New frm_flEnvioNotificacion
            With frm
                Dim usnn(0) As Long

                ' A read-only consultant notifies the original user. If the current user is the
                ' original user, the assistant is notified. Otherwise the original user is
                ' notified, plus the assistant when one is active, so usnn grows to two items,
                ' such as {original, assistant}.
                If Me.ConsultorSoloLectura Then
                    usnn(0) = Me.UsuarioOriginal

                ElseIf Me.UsuarioOriginal = LicenseManager.CurrentUser.ID Then
                    usnn(0) = Me.UsuarioConAsistente

                Else
                    usnn(0) = Me.UsuarioOriginal

                    If Me.AsistenteActual = 1 Then
                        ReDim Preserve usnn(1)
                        usnn(1) = Me.UsuarioConAsistente
                    End If

                End If

                ' The message holds five parts: a StringDecoder header, three text boxes from the
                ' follow-up control, and an empty last part.
                Dim msg(4) As String
                msg(0) = StringDecoder.GetString(-943607503)
                msg(1) = Me.FollowUpControl.GetTextBoxThird().Text
                msg(2) = Me.FollowUpControl.GetTextBoxSecond().Text
                msg(3) = Me.FollowUpControl.GetTextBoxFifth().Text
                msg(4) = String.Empty

                .Cargar(Me.Empresa, usnn, msg, 0, dcTipoObjeto.Clientes, Me.LineaFlujoTrabajo, 0)

                AppGlobals.Functions.CentrarForma(Me, frm)
                .ShowInTaskbar = False
                .Show(Me)
                Me.GeneralHabilitado(False)
                While .Abierto
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                Me.GeneralHabilitado(True)
            End With
        End Using
    End Sub

End Class
