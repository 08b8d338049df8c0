' Runs the main window: it builds a side menu of section lists from a menu query filtered by user
' permission, and sends every selection, whether from those lists, the page navigator or the
' sidebar title, into ProcesarDatosObjetos. ProcesarDatosObjetos creates or reuses a docked page
' in ContentPanel through Agregar, initializes it according to its type, and hides the other
' pages. StartupTimer performs the one-time menu load and then starts ServerTimeTimer.
' RefreshTimer compares a server file's date with a per-machine record and downloads the file
' again when they differ. Closing asks for confirmation, resolves unsaved pages, stops both timers
' and saves settings. intValidadorEventos marks that the startup load has finished, and
' intIdEventoMostrado holds the shown section id that the keyboard shortcuts use.
Imports DrataLor.Estructuras

Friend NotInheritable Class MainForm
    ''' <summary>
    ''' Boolean despite its prefix. It becomes True only after ControlEventos has loaded the menus,
    ''' and DisposeProgressIndicator resets it to False. While it is False, SeleccionarSubMenu shows
    ''' a section without selecting an item in it.
    ''' </summary>
    Private intValidadorEventos As Boolean = False
    ''' <summary>
    ''' Holds the id of the section list that is currently shown, or 0 when none is shown.
    ''' ProcessCmdKey adds the same name prefix that LoadMenuItems uses to this id to find the
    ''' section control for Ctrl+Tab.
    ''' </summary>
    Private intIdEventoMostrado As Long = 0
    ''' <summary>
    ''' Created and subscribed in ObtenerDatosEmpresa during Load. ProcesarDatosObjetos moves it
    ''' into TabStripPanel, and DisposeProgressIndicator unsubscribes it, disposes it and sets it to
    ''' Nothing.
    ''' </summary>
    Private ocxSeleccionEvento As PageNavigator
    Private blnAccesoR As Boolean = False
    ''' <summary>
    ''' Boolean guard that makes the cover-hiding call in Activado run only on the first activation.
    ''' </summary>
    Private intlimpiaview As Boolean = False

    Public Sub New()

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

    End Sub

#Region "EventosFormulario"
    ''' <summary>
    ''' Only the first activation hides the cover screen, because the flag is never cleared. Every
    ''' activation reports focus as True, and Desactivado reports False, so the connection tracks
    ''' whether this window has focus.
    ''' </summary>
    Private Sub Activado(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        If intlimpiaview = False Then
            intlimpiaview = True
            FormManager.Connection.OcultarPortada()
        End If
        FormManager.Connection.EstadoFoco = True
    End Sub
    Private Sub Desactivado(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Deactivate
        FormManager.Connection.EstadoFoco = False
    End Sub
    ''' <summary>
    ''' Each check can cancel the close, and they run in order: the Yes/No question, then unsaved
    ''' pages through validardeEventos, then closing the other forms. Any refusal sets e.Cancel and
    ''' returns before the timers are stopped, so the window keeps running unchanged. Teardown
    ''' happens only when all three checks pass.
    ''' </summary>
    Private Sub CerrandoForma(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FormManager.LastMessageResult = MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Name, StringResolver.Decode(-2072613175), 1, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringResolver.Decode(-2072613549))
        If FormManager.LastMessageResult = MsgBoxResult.No Then
            e.Cancel = True
            Exit Sub
        End If

        ' validardeEventos may save pages or show its own Yes/No/Cancel prompt. It returns False
        ' on Cancel or on a failed save.
        If (Not validardeEventos()) Then
            e.Cancel = True
            Exit Sub
        End If
        If FormManager.CloseAllForms() = False Then
            e.Cancel = True
            Exit Sub
        End If
        ' Both timers are stopped before the workflow record is deleted and the session state is
        ' saved, so no further tick runs while teardown is in progress.
        ServerTimeTimer.Stop()
        RefreshTimer.Stop()
        FormManager.DeleteWorkflowRecord()
        FormManager.Languages.GuardarOpcionesVentana(Me, 1)
        ' Clears the main-form registration that CargandoForma made with Me.
        FormManager.Connection.EstablecerFormaPrincipal(Nothing)

        ' Writes a log entry with zero ids and no date, then stores the user variables that
        ' CargandoForma loaded.
        FormManager.Connection.GuardarBitacora(dcTipoObjeto.dcPrograma, 0, 0, String.Empty, 0, grTipoBitacora.grSinFecha)
        FormManager.Connection.GuardarVariablesUsuario()
        FormManager.Connection.CerrarEspera()
    End Sub
    ''' <summary>
    ''' Registers this form as the main form and loads user variables before the window options are
    ''' applied. It then builds the title and calls ObtenerDatosEmpresa, which styles the bars and
    ''' creates the page navigator that ProcesarDatosObjetos later places into TabStripPanel.
    ''' </summary>
    Private Sub CargandoForma(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        FormManager.Connection.EstablecerFormaPrincipal(Me)
        FormManager.Connection.CargarVariablesUsuario()
        FormManager.Languages.CargarOpcionesVentana(Me, 1, Me.Name, True, True, Nothing, True, Nothing)
        ' The title joins two resolved strings with the current user's name and the connection
        ' name.
        Me.Text = StringResolver.Decode(-2072613180) & SessionManager.CurrentUser.Nombre & StringResolver.Decode(-2072614617) & FormManager.Connection.NombreConexion
        ObtenerDatosEmpresa()
        ''PARA MOSTRAR Diagnostico
        If FormManager.Connection.ServidorImplementacion Then
            Me.HeaderPanel.BackColor = System.Drawing.Color.Red
        End If

    End Sub
#End Region

#Region "EventosBarraFuncion"
    ''' <summary>
    ''' Builds one hidden SectionListControl for each menu row the user may see, then shows the
    ''' stored section. Rows whose control key already exists are skipped, so a repeated call adds
    ''' only new sections and leaves existing ones in place. When the argument is True, it also acts
    ''' as a click on the sidebar title and dispatches that selection.
    ''' </summary>
    Public Sub LoadMenuItems(ByVal BlnActualizarListadoMenus As Boolean)

        ' The menu header panel is visible only when Administrador equals 1. Any other value hides
        ' it.
        Me.MenuHeaderPanel.Visible = SessionManager.CurrentUser.Administrador = 1

        ' Layout is suspended while many controls are added. It is resumed only after the workflow
        ' call further down.
        ItemsPanel.SuspendLayout()
        Using dtMenus As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072614639), True)
            For Each dtrRow As DataRow In dtMenus.Rows
                ' VB's Or evaluates both sides, so HasPermission runs for every row, even for
                ' administrators, who are admitted anyway.
                If SessionManager.HasPermission(StringResolver.Decode(-2072614582), CLng(dtrRow(StringResolver.Decode(-2072614484)))) Or (SessionManager.CurrentUser.Administrador = 1) Then
                    ' The key is a fixed prefix followed by the row id, for example the prefix
                    ' plus "7" for id 7. The Name assigned below and the lookup in ProcessCmdKey
                    ' build the same string, so the three must stay in step.
                    If Not Me.ItemsPanel.Controls.ContainsKey(StringResolver.Decode(-2072614489) & CStr(CLng(dtrRow(StringResolver.Decode(-2072614484))))) Then
                        Dim ocxSubMenu As New SectionListControl

                        With ocxSubMenu
                            .SetItem(CLng(dtrRow(StringResolver.Decode(-2072614484))), SessionManager.DecodeText(CStr(dtrRow(StringResolver.Decode(-2072614497)))), SessionManager.DecodeText(CStr(dtrRow(StringResolver.Decode(-2072614519)))))

                            ' The minimum height equals the control's content height, and docking
                            ' to Top stacks the sections under one another in ItemsPanel.
                            .MinimumSize = New Size(0, .ContentHeight)
                            .Size = .MinimumSize
                            .Dock = DockStyle.Top
                            .Name = StringResolver.Decode(-2072614489) & CStr(CLng(dtrRow(StringResolver.Decode(-2072614484))))
                            ' Every section starts hidden. SeleccionarSubMenu shows only the one
                            ' whose ItemId matches.
                            .Hide()
                        End With
                        ' Selections in this list reach SeleccionandoEvento, which passes the
                        ' item's event id to ProcesarDatosObjetos as its third argument.
                        ocxSubMenu.AddSelectionListener(AddressOf SeleccionandoEvento)
                        '' AGREGAR AL MENU CARACTERISTICA
                        Me.ItemsPanel.Controls.Add(ocxSubMenu)
                    End If
                End If
            Next dtrRow
            ' Restores the section stored under the same key that MostrarVentanaUsuario writes.
            ' When nothing is stored, the default is 1.
            SeleccionarSubMenu(CLng(FormManager.ReadKey(StringResolver.Decode(-2072614525), 1)))
        End Using

        WorkflowRunner.ProcessObject(1, Nothing, Me)
        ItemsPanel.ResumeLayout()
        If BlnActualizarListadoMenus Then
            ' Passes the sidebar label as the selector. SeleccionarEventoDesdeSelector reads the
            ' section id from the label's name.
            SeleccionarEventoDesdeSelector(SidebarTitleLabel)
        End If

    End Sub

    ''' <summary>
    ''' Routes a selection to a page. The first four characters of strTexto choose a group, so
    ''' strTexto must be at least four characters long or Substring throws. lngValor chooses a page
    ''' within the group. lngValor1 is kept as the shown section id when it is non-zero, and it is
    ''' passed to Agregar, so each distinct value gets its own page instance. The three type
    ''' variables carry mode numbers into the page's initializer.
    ''' </summary>
    Private Sub ProcesarDatosObjetos(ByVal strTexto As String, ByVal lngValor As Long, ByVal lngValor1 As Long)
        ' Pages whose case sets no mode receive 0 for all three type values.
        Dim objVentana As Object = Nothing
        Dim intTipoVentana As Long = 0
        Dim intTipoVentana1 As Long = 0
        Dim intTipoVentana2 As Long = 0

        ' Stored even when no page opens. ProcessCmdKey uses this id to find the current submenu,
        ' and an id of 0 keeps the submenu already shown.
        If lngValor1 <> 0 Then
            intIdEventoMostrado = lngValor1
        End If

        ' The background is reset on every dispatch. One group below switches it to FondoEstado.
        Me.WorkArea.BackColor = FormManager.Colors.FondoMarco
        Select Case strTexto.Substring(0, 4)
            Case StringResolver.Decode(-2072614409)
                ' lngValor 1 in this group moves the shared navigator into TabStripPanel in place
                ' of whatever was first there. It then exits early, so the current content page
                ' stays visible and the cleanup at the end is skipped. Any other value in this
                ' group leaves objVentana as Nothing, so every page gets hidden.
                Select Case lngValor
                    Case 1
                        Me.TabStripPanel.Show()
                        If Me.TabStripPanel.Controls.Count > 0 Then
                            Me.TabStripPanel.Controls.Remove(Me.TabStripPanel.Controls.Item(0))
                        End If
                        Me.TabStripPanel.Controls.Add(ocxSeleccionEvento)
                        ocxSeleccionEvento.SetWidth(Me.TabStripPanel.Width)
                        ' Resets the navigator's width to match the panel and re-selects its
                        ' current entry.
                        ocxSeleccionEvento.SelectCurrent()
                        Exit Sub
                End Select
            Case StringResolver.Decode(-2072614432)
                ' Workflow group: it resets the main menu font, hides the tab strip, and sets
                ' intTipoVentana2, which only this group uses as the second argument to Open. For
                ' example, lngValor 22 opens Open(lngValor1, 9, 2, 1, Nothing).
                SeleccionarMenuPrincipal()
                Select Case lngValor
                    Case 17
                        Me.TabStripPanel.Hide()
                        objVentana = Agregar(StringResolver.Decode(-2072614435), lngValor1)
                        intTipoVentana = 2
                        intTipoVentana1 = 1
                        intTipoVentana2 = 1
                    Case 18
                        Me.TabStripPanel.Hide()
                        objVentana = Agregar(StringResolver.Decode(-2072614862), lngValor1)
                        intTipoVentana = 2
                        intTipoVentana1 = 2
                        intTipoVentana2 = 1
                    Case 19
                        Me.TabStripPanel.Hide()
                        objVentana = Agregar(StringResolver.Decode(-2072614892), lngValor1)
                        intTipoVentana = 2
                        intTipoVentana1 = 3
                        intTipoVentana2 = 1
                    Case 22
                        Me.TabStripPanel.Hide()
                        objVentana = Agregar(StringResolver.Decode(-2072614793), lngValor1)
                        intTipoVentana = 2
                        intTipoVentana1 = 1
                        intTipoVentana2 = 9
                    Case 24
                        Me.TabStripPanel.Hide()
                        objVentana = Agregar(StringResolver.Decode(-2072614825), lngValor1)
                        intTipoVentana = 2
                        intTipoVentana1 = 1
                        intTipoVentana2 = 16
                    Case 25
                        Me.TabStripPanel.Hide()
                        objVentana = Agregar(StringResolver.Decode(-2072614738), lngValor1)
                        intTipoVentana = 2
                        intTipoVentana1 = 1
                        intTipoVentana2 = 17
                    Case Else
                        ' An unknown value in the workflow group shows the tab strip again and
                        ' opens no page, so all pages are hidden.
                        Me.TabStripPanel.Show()
                End Select
            Case Else
                ' The same four-character prefix is matched again against the remaining groups. A
                ' prefix that matches none of them opens no page and hides every page.
                Select Case strTexto.Substring(0, 4)
                    Case StringResolver.Decode(-2072614780)
                        ' This group always passes 0 to Agregar, so each of its pages is created
                        ' once and shared no matter which section is selected.
                        Me.WorkArea.BackColor = FormManager.Colors.FondoEstado
                        Select Case lngValor
                            Case 1
                                objVentana = Agregar(StringResolver.Decode(-2072614671), 0)
                            Case 2
                                objVentana = Agregar(StringResolver.Decode(-2072614683), 0)
                            Case 3
                                objVentana = Agregar(StringResolver.Decode(-2072614711), 0)
                            Case 4
                                objVentana = Agregar(StringResolver.Decode(-2072614085), 0)
                            Case 6
                                objVentana = Agregar(StringResolver.Decode(-2072614111), 0)
                            Case 1000
                                objVentana = Agregar(StringResolver.Decode(-2072614136), 0)
                        End Select
                    ' From here on, each group passes lngValor1, giving one page instance per
                    ' section id. A lngValor with no case leaves objVentana Nothing, which hides
                    ' all pages.
                    Case StringResolver.Decode(-2072614020)
                        Select Case lngValor
                            Case 1
                                objVentana = Agregar(StringResolver.Decode(-2072614039), lngValor1)
                            Case 2
                                objVentana = Agregar(StringResolver.Decode(-2072614063), lngValor1)
                            Case 3
                                objVentana = Agregar(StringResolver.Decode(-2072613959), lngValor1)
                            Case 4
                                objVentana = Agregar(StringResolver.Decode(-2072613975), lngValor1)
                            Case 5
                                objVentana = Agregar(StringResolver.Decode(-2072613987), lngValor1)
                        End Select
                    Case StringResolver.Decode(-2072614013)
                        Select Case lngValor
                            Case 1
                                objVentana = Agregar(StringResolver.Decode(-2072613892), lngValor1)
                                intTipoVentana = 1
                            Case 2
                                objVentana = Agregar(StringResolver.Decode(-2072613924), lngValor1)
                                intTipoVentana = 1
                            Case 3
                                objVentana = Agregar(StringResolver.Decode(-2072614350), lngValor1)
                        End Select
                    ' Modes set here are passed to the page's initializer, for example
                    ' Configure(True, lngValor1, 2, 2, Nothing) for case 2. Where only
                    ' intTipoVentana is set, intTipoVentana1 stays 0.
                    Case StringResolver.Decode(-2072614362)
                        Select Case lngValor
                            Case 1
                                objVentana = Agregar(StringResolver.Decode(-2072614381), lngValor1)
                                intTipoVentana = 2
                            Case 2
                                objVentana = Agregar(StringResolver.Decode(-2072614288), lngValor1)
                                intTipoVentana = 2
                                intTipoVentana1 = 2
                            Case 3
                                objVentana = Agregar(StringResolver.Decode(-2072614317), lngValor1)
                            Case 4
                                objVentana = Agregar(StringResolver.Decode(-2072614221), lngValor1)
                                intTipoVentana = 2
                            Case 5
                                objVentana = Agregar(StringResolver.Decode(-2072614241), lngValor1)
                                intTipoVentana = 2
                                intTipoVentana1 = 1
                            Case 6
                                objVentana = Agregar(StringResolver.Decode(-2072614158), lngValor1)
                                intTipoVentana = 19
                        End Select
                    Case StringResolver.Decode(-2072614189)
                        Select Case lngValor
                            Case 1
                                objVentana = Agregar(StringResolver.Decode(-2072614196), lngValor1)
                                intTipoVentana = 3
                            Case 2
                                objVentana = Agregar(StringResolver.Decode(-2072615633), lngValor1)
                                intTipoVentana = 3
                                intTipoVentana1 = 2
                            Case 3
                                objVentana = Agregar(StringResolver.Decode(-2072615680), lngValor1)
                                intTipoVentana = 3
                            Case 4
                                objVentana = Agregar(StringResolver.Decode(-2072615570), lngValor1)
                                intTipoVentana = 3
                                intTipoVentana1 = 1
                        End Select
                    ' The three-digit mode values in this and the next groups are passed through
                    ' unchanged to the page's Configure call.
                    Case StringResolver.Decode(-2072615609)
                        Select Case lngValor
                            Case 1
                                objVentana = Agregar(StringResolver.Decode(-2072615504), lngValor1)
                                intTipoVentana = 204
                            Case 2
                                objVentana = Agregar(StringResolver.Decode(-2072615522), lngValor1)
                            Case 3
                                objVentana = Agregar(StringResolver.Decode(-2072615545), lngValor1)
                                intTipoVentana = 209
                                intTipoVentana1 = 0
                            Case 4
                                objVentana = Agregar(StringResolver.Decode(-2072615471), lngValor1)
                                intTipoVentana = 208
                                intTipoVentana1 = 0
                            Case 5
                                objVentana = Agregar(StringResolver.Decode(-2072615893), lngValor1)
                                intTipoVentana = 209
                                intTipoVentana1 = 1
                            Case 6
                                objVentana = Agregar(StringResolver.Decode(-2072615927), lngValor1)
                                intTipoVentana = 214
                                intTipoVentana1 = 0
                            Case 7
                                objVentana = Agregar(StringResolver.Decode(-2072615830), lngValor1)
                                intTipoVentana = 2
                        End Select
                    Case StringResolver.Decode(-2072615863)
                        Select Case lngValor
                            Case 1
                                objVentana = Agregar(StringResolver.Decode(-2072615870), lngValor1)
                                intTipoVentana = 303
                            Case 2
                                objVentana = Agregar(StringResolver.Decode(-2072615773), lngValor1)
                                intTipoVentana = 307
                                intTipoVentana1 = 0
                            Case 3
                                objVentana = Agregar(StringResolver.Decode(-2072615681), lngValor1)
                                intTipoVentana = 306
                                intTipoVentana1 = 0
                            Case 4
                                objVentana = Agregar(StringResolver.Decode(-2072615733), lngValor1)
                                intTipoVentana = 307
                                intTipoVentana1 = 1
                            Case 5
                                objVentana = Agregar(StringResolver.Decode(-2072615125), lngValor1)
                                intTipoVentana = 3
                        End Select
                    Case StringResolver.Decode(-2072615160)
                        Select Case lngValor
                            Case 1
                                objVentana = Agregar(StringResolver.Decode(-2072615163), lngValor1)
                                intTipoVentana = 4
                            Case 2
                                objVentana = Agregar(StringResolver.Decode(-2072615070), lngValor1)
                            Case 3
                                objVentana = Agregar(StringResolver.Decode(-2072615082), lngValor1)
                                intTipoVentana = 401
                                intTipoVentana1 = 0
                            Case 4
                                objVentana = Agregar(StringResolver.Decode(-2072614995), lngValor1)
                                intTipoVentana = 402
                                intTipoVentana1 = 0
                            Case 5
                                objVentana = Agregar(StringResolver.Decode(-2072615039), lngValor1)
                                intTipoVentana = 403
                                intTipoVentana1 = 0
                            Case 6
                                objVentana = Agregar(StringResolver.Decode(-2072614937), lngValor1)
                        End Select
                    Case StringResolver.Decode(-2072614975)
                        Select Case lngValor
                            Case 1
                                objVentana = Agregar(StringResolver.Decode(-2072615366), lngValor1)
                                intTipoVentana = 5
                                intTipoVentana1 = 2
                            Case 2
                                objVentana = Agregar(StringResolver.Decode(-2072615396), lngValor1)
                            Case 4
                                objVentana = Agregar(StringResolver.Decode(-2072615419), lngValor1)
                        End Select
                    Case StringResolver.Decode(-2072615321)
                        Select Case lngValor
                            Case 1
                                objVentana = Agregar(StringResolver.Decode(-2072615344), lngValor1)
                                intTipoVentana = 2
                            Case 2
                                objVentana = Agregar(StringResolver.Decode(-2072615242), lngValor1)
                                ' This page name also appears in two later groups with modes 2 and
                                ' 5. Agregar keys only on the name and lngValor1, so for the same
                                ' section all three share one instance that is reconfigured on
                                ' each selection.
                                intTipoVentana = 4
                            Case 3
                                objVentana = Agregar(StringResolver.Decode(-2072615286), lngValor1)
                            Case 4
                                objVentana = Agregar(StringResolver.Decode(-2072615180), lngValor1)
                            Case 5
                                objVentana = Agregar(StringResolver.Decode(-2072615201), lngValor1)
                                intTipoVentana = 0
                        End Select
                    Case StringResolver.Decode(-2072615226)
                        Select Case lngValor
                            Case 1
                                objVentana = Agregar(StringResolver.Decode(-2072616653), lngValor1)
                            Case 2
                                objVentana = Agregar(StringResolver.Decode(-2072616678), lngValor1)
                                intTipoVentana = 15
                            Case 4
                                objVentana = Agregar(StringResolver.Decode(-2072616591), lngValor1)
                            Case 5
                                objVentana = Agregar(StringResolver.Decode(-2072616606), lngValor1)
                                intTipoVentana = 1
                            Case 6
                                objVentana = Agregar(StringResolver.Decode(-2072616640), lngValor1)
                            Case 7
                                objVentana = Agregar(StringResolver.Decode(-2072616533), lngValor1)
                            Case 8
                                ' Uses the same page name as case 5 of the previous group but with
                                ' mode 15. Agregar creates an ocxHorarioHabil for this name, and
                                ' it receives this mode in Iniciar.
                                objVentana = Agregar(StringResolver.Decode(-2072615201), lngValor1)
                                intTipoVentana = 15
                        End Select
                    Case StringResolver.Decode(-2072616554)
                        Select Case lngValor
                            Case 1
                                objVentana = Agregar(StringResolver.Decode(-2072616573), lngValor1)
                                intTipoVentana = 1
                            Case 2
                                objVentana = Agregar(StringResolver.Decode(-2072615242), lngValor1)
                                intTipoVentana = 2
                        End Select
                    Case StringResolver.Decode(-2072616478)
                        Select Case lngValor
                            Case 1
                                objVentana = Agregar(StringResolver.Decode(-2072616481), lngValor1)
                            Case 2
                                objVentana = Agregar(StringResolver.Decode(-2072616905), lngValor1)
                        End Select
                    Case StringResolver.Decode(-2072616939)
                        Select Case lngValor
                            Case 1
                                objVentana = Agregar(StringResolver.Decode(-2072616946), lngValor1)
                                intTipoVentana = 1
                            Case 2
                                objVentana = Agregar(StringResolver.Decode(-2072615242), lngValor1)
                                intTipoVentana = 5
                        End Select
                    Case StringResolver.Decode(-2072616858)
                        Select Case lngValor
                            Case 1
                                objVentana = Agregar(StringResolver.Decode(-2072616877), lngValor1)
                                intTipoVentana = 1
                            Case 2
                                ' Cases 2 to 4 request the same page name and differ only in
                                ' intTipoVentana (2, 3 or 4). They therefore reuse one control per
                                ' lngValor1 and reconfigure it with the new mode.
                                objVentana = Agregar(StringResolver.Decode(-2072616778), lngValor1)
                                intTipoVentana = 2
                            Case 3
                                objVentana = Agregar(StringResolver.Decode(-2072616778), lngValor1)
                                intTipoVentana = 3
                            Case 4
                                objVentana = Agregar(StringResolver.Decode(-2072616778), lngValor1)
                                intTipoVentana = 4
                        End Select
                End Select
        End Select

        ' Each page type is initialized through its own entry method. Any type not listed falls to
        ' the final Else and must derive from BaseForm, or the cast throws InvalidCastException.
        ' Initialization runs on every selection, including for pages that were reused.
        If Not (objVentana Is Nothing) Then
            If TypeOf objVentana Is ClientUpdateForm Then
                CType(objVentana, ClientUpdateForm).LoadStatusPanel()
            ElseIf TypeOf objVentana Is InventoryCostingForm Then
                CType(objVentana, InventoryCostingForm).LoadData()
            ElseIf TypeOf objVentana Is ThreeColumnListControl Then
                CType(objVentana, ThreeColumnListControl).LoadWindow()
            ElseIf TypeOf objVentana Is KeyConfigControl Then
                CType(objVentana, KeyConfigControl).LoadData(False)
            ElseIf TypeOf objVentana Is HostPanelControl Then
                CType(objVentana, HostPanelControl).LoadWindow(False, lngValor1)
            ElseIf TypeOf objVentana Is DrataLor.ocxHorarioHabil Then
                ' ocxHorarioHabil is initialized again on every selection with the connection, the
                ' application info, the section id and the mode. It then loads with 0.
                CType(objVentana, DrataLor.ocxHorarioHabil).Iniciar(FormManager.Connection, My.Application.Info, lngValor1, intTipoVentana)
                CType(objVentana, DrataLor.ocxHorarioHabil).Cargar(0)
            ElseIf TypeOf objVentana Is WorkGroupsControl Then
                CType(objVentana, WorkGroupsControl).LoadContext(True, lngValor1)
            ElseIf TypeOf objVentana Is ItemListControl Then
                CType(objVentana, ItemListControl).Load(True, lngValor1)
            ElseIf TypeOf objVentana Is ClaveCFG.ocxActividades Then
                CType(objVentana, ClaveCFG.ocxActividades).Cargar(True, lngValor1, intTipoVentana, Nothing, Nothing)
            ElseIf TypeOf objVentana Is WorkflowView Then
                Dim ocxFlujo As WorkflowView = CType(objVentana, WorkflowView)
                ' The view is opened and loaded with record 0 only when CheckDataVersion returns
                ' False. When it returns True, the view is shown as it is, with its current record
                ' and edits. validardeEventos tests the same condition before it looks for unsaved
                ' changes.
                If Not ocxFlujo.CheckDataVersion() Then
                    ocxFlujo.Open(lngValor1, intTipoVentana2, intTipoVentana, intTipoVentana1, Nothing)
                    ocxFlujo.LoadRecord(0)
                End If
            ElseIf TypeOf objVentana Is RecordEditorControl Then
                CType(objVentana, RecordEditorControl).OpenRecord(False, lngValor1)
            Else
                CType(objVentana, BaseForm).Configure(True, lngValor1, intTipoVentana, intTipoVentana1, Nothing)
            End If

            ' Shown after initialization. The loop below hides the page's siblings.
            CType(objVentana, Control).Show()
        End If
        ' Hides every UserControl in ContentPanel except the one just shown, compared by Name.
        ' When no page was produced, all of them are hidden. Children that are not UserControls
        ' are left alone.
        For Each Control_Form As Control In ContentPanel.Controls
            If TypeOf Control_Form Is UserControl Then
                If objVentana Is Nothing Then
                    Control_Form.Hide()
                Else
                    If CType(objVentana, Control).Name <> Control_Form.Name Then
                        Control_Form.Hide()
                    End If
                End If
            End If
        Next
        ' Drops only the local reference. The page stays in ContentPanel for reuse by Agregar.
        objVentana = Nothing

        FormManager.Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' Does nothing until the startup load has set the flag. It then clears the flag first, so a
    ''' second call returns at once. The listener is removed before the navigator is disposed and
    ''' set to Nothing.
    ''' </summary>
    Public Sub DisposeProgressIndicator()
        If (intValidadorEventos = False) Then
            Exit Sub
        End If
        intValidadorEventos = False
        ocxSeleccionEvento.RemoveSelectionListener(AddressOf SeleccionandoPagina)
        ocxSeleccionEvento.DisposeEntries()
        ocxSeleccionEvento.Dispose()
        ocxSeleccionEvento = Nothing
    End Sub

    ''' <summary>
    ''' Returns the page registered under the name plus a separator plus the id. For id 0, the key
    ''' is the name plus the separator plus "0". The page is created only when that key is missing,
    ''' so repeated calls reuse the same control. For a name with no case, nothing is created, the
    ''' lookup returns Nothing, and ProcesarDatosObjetos treats that as no page.
    ''' </summary>
    Private Function Agregar(ByVal strNombreObjeto As String, ByVal lngIdTipoObjeto As Long) As Object
        Dim strNombreObjetoCopia As String = strNombreObjeto & StringResolver.Decode(-2072616817) & CStr(lngIdTipoObjeto)
        If Not Me.ContentPanel.Controls.ContainsKey(strNombreObjetoCopia) Then
            Select Case strNombreObjeto
                ' Several names map to the same class, such as the six for ObjectTypeForm3 and the
                ' ten for TypedListForm. Each name and id pair still gets its own instance.
                Case StringResolver.Decode(-2072615201)
                    AgregarControlBarraFuncion(New DrataLor.ocxHorarioHabil, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614711)
                    AgregarControlBarraFuncion(New ThreeColumnListControl, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614136)
                    AgregarControlBarraFuncion(New KeyConfigControl, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614085)
                    AgregarControlBarraFuncion(New ClientUpdateForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614683)
                    AgregarControlBarraFuncion(New ItemsForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614671)
                    AgregarControlBarraFuncion(New ConfigForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072616678)
                    AgregarControlBarraFuncion(New ObjectTypeForm2, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072613924)
                    AgregarControlBarraFuncion(New ObjectTypeForm2, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614350)
                    AgregarControlBarraFuncion(New ProcessFormController, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615070)
                    AgregarControlBarraFuncion(New GroupedListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072616877)
                    AgregarControlBarraFuncion(New ProviderServiceForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072616778)
                    AgregarControlBarraFuncion(New ProviderServiceForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072616591)
                    AgregarControlBarraFuncion(New ObjectDetailForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072616606)
                    AgregarControlBarraFuncion(New TaxForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615396)
                    AgregarControlBarraFuncion(New ObjectTypeForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072616825)
                    AgregarControlBarraFuncion(New UnitFactorListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614241)
                    AgregarControlBarraFuncion(New ObjectTypeListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615570)
                    AgregarControlBarraFuncion(New ObjectTypeListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615830)
                    AgregarControlBarraFuncion(New PlanningFormController, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615125)
                    AgregarControlBarraFuncion(New PlanningFormController, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072616653)
                    AgregarControlBarraFuncion(New WorkGroupsControl, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072616905)
                    AgregarControlBarraFuncion(New ItemListControl, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614063)
                    AgregarControlBarraFuncion(New ReportFormController, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072613959)
                    AgregarControlBarraFuncion(New RecordListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072613975)
                    AgregarControlBarraFuncion(New AddendaContractForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072613987)
                    AgregarControlBarraFuncion(New ItemListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615180)
                    AgregarControlBarraFuncion(New RecordSyncForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072616640)
                    AgregarControlBarraFuncion(New LinkedItemsForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072616533)
                    AgregarControlBarraFuncion(New ObjectListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614039)
                    AgregarControlBarraFuncion(New RecordListForm2, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615522)
                    AgregarControlBarraFuncion(New HostPanelControl, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614937)
                    AgregarControlBarraFuncion(New RecordEditorControl, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615286)
                    AgregarControlBarraFuncion(New DataListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614317)
                    AgregarControlBarraFuncion(New SimpleListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072613892)
                    AgregarControlBarraFuncion(New ObjectTypeForm3, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614381)
                    AgregarControlBarraFuncion(New ObjectTypeForm3, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614196)
                    AgregarControlBarraFuncion(New ObjectTypeForm3, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615504)
                    AgregarControlBarraFuncion(New ObjectTypeForm3, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615870)
                    AgregarControlBarraFuncion(New ObjectTypeForm3, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615163)
                    AgregarControlBarraFuncion(New ObjectTypeForm3, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614288)
                    AgregarControlBarraFuncion(New ObjectTypeListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615633)
                    AgregarControlBarraFuncion(New ObjectTypeListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615366)
                    AgregarControlBarraFuncion(New ObjectTypeListForm, strNombreObjetoCopia)

                Case StringResolver.Decode(-2072614221)
                    AgregarControlBarraFuncion(New ObjectTypeForm4, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614158)
                    AgregarControlBarraFuncion(New ObjectTypeForm4, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615680)
                    AgregarControlBarraFuncion(New ObjectTypeForm4, strNombreObjetoCopia)

                Case StringResolver.Decode(-2072616573)
                    AgregarControlBarraFuncion(New ClaveCFG.ocxActividades, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615242)
                    AgregarControlBarraFuncion(New ClaveCFG.ocxActividades, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072616481)
                    AgregarControlBarraFuncion(New ReminderPage, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072616946)
                    AgregarControlBarraFuncion(New ReminderPage, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615344)
                    AgregarControlBarraFuncion(New ReminderPage, strNombreObjetoCopia)

                Case StringResolver.Decode(-2072614435)
                    AgregarControlBarraFuncion(New WorkflowView, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614825)
                    AgregarControlBarraFuncion(New WorkflowView, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614738)
                    AgregarControlBarraFuncion(New WorkflowView, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614862)
                    AgregarControlBarraFuncion(New WorkflowView, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614892)
                    AgregarControlBarraFuncion(New WorkflowView, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614793)
                    AgregarControlBarraFuncion(New WorkflowView, strNombreObjetoCopia)

                Case StringResolver.Decode(-2072615545)
                    AgregarControlBarraFuncion(New TypedListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615471)
                    AgregarControlBarraFuncion(New TypedListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615893)
                    AgregarControlBarraFuncion(New TypedListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615927)
                    AgregarControlBarraFuncion(New TypedListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615773)
                    AgregarControlBarraFuncion(New TypedListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615681)
                    AgregarControlBarraFuncion(New TypedListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615733)
                    AgregarControlBarraFuncion(New TypedListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615082)
                    AgregarControlBarraFuncion(New TypedListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614995)
                    AgregarControlBarraFuncion(New TypedListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072615039)
                    AgregarControlBarraFuncion(New TypedListForm, strNombreObjetoCopia)
                Case StringResolver.Decode(-2072614111)
                    AgregarControlBarraFuncion(New InventoryCostingForm, strNombreObjetoCopia)

            End Select
        End If
        Me.ContentPanel.ResumeLayout()
        ' The lookup by key returns the control added above or one already present.
        Return Me.ContentPanel.Controls.Item(strNombreObjetoCopia)

    End Function

    ''' <summary>
    ''' The name set here is the key that Agregar looks up. All pages fill ContentPanel on top of
    ''' each other and start hidden, so the visible one is decided by ProcesarDatosObjetos.
    ''' </summary>
    Private Sub AgregarControlBarraFuncion(ByVal ocxControl As UserControl, ByVal strNombre As String)
        With ocxControl
            .Name = strNombre
            .Dock = DockStyle.Fill
            .Visible = False
        End With
        Me.ContentPanel.Controls.Add(ocxControl)
    End Sub
#End Region

#Region "EventosVariedades"

    ''' <summary>
    ''' Walks every page before closing. The first page with unsaved changes shows one Yes/No/Cancel
    ''' prompt. Cancel aborts the close. Yes sets dcCobertura, so that page and every later changed
    ''' page are saved without asking again. No leaves the flag False, so the next changed page
    ''' prompts again. A failed save returns False and stops the close.
    ''' </summary>
    Private Function validardeEventos() As Boolean
        Dim dcCobertura As Boolean = False
        For Each Control_Form As Control In ContentPanel.Controls
            If TypeOf Control_Form Is WorkflowView Then
                Dim ocxEvento As WorkflowView = CType(Control_Form, WorkflowView)

                ' Only workflow views for which CheckDataVersion returns True are checked for
                ' changes. Others are skipped.
                If ocxEvento.CheckDataVersion() Then
                    If ocxEvento._hasChanges Then
                        If Not dcCobertura Then
                            FormManager.LastMessageResult = MsgBox(FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 12), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3)
                            If FormManager.LastMessageResult = MsgBoxResult.Cancel Then
                                Return False
                            ElseIf FormManager.LastMessageResult = MsgBoxResult.Yes Then
                                dcCobertura = True
                            End If
                        End If
                    End If
                    ' With No, dcCobertura stays False, so this page is left unsaved and the loop
                    ' goes on.
                    If ocxEvento._hasChanges And dcCobertura Then
                        If Not ocxEvento.SaveRecord(False) Then
                            Return False
                        End If
                    End If
                End If
            End If

            ' Host panels are checked only once loaded. For them, TrySelectPage is the step that
            ' must succeed when changes are to be kept.
            If TypeOf (Control_Form) Is HostPanelControl Then
                Dim ocxEvento As HostPanelControl = CType(Control_Form, HostPanelControl)
                If ocxEvento._isLoaded = True Then
                    If ocxEvento._hasPendingChanges = True Then
                        If Not dcCobertura Then
                            FormManager.LastMessageResult = MsgBox(FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 12), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3)
                            If FormManager.LastMessageResult = MsgBoxResult.Cancel Then
                                Return False
                            End If
                            If FormManager.LastMessageResult = MsgBoxResult.Yes Then
                                dcCobertura = True
                            End If
                        End If
                    End If

                    If ocxEvento._hasPendingChanges And dcCobertura Then
                        If ocxEvento.TrySelectPage() Then
                        Else
                            Return False
                        End If
                    End If
                End If
            End If
        Next
        ' Reached only when no prompt was cancelled and no save or page step failed.
        Return True
    End Function
#End Region

#Region "TimerVerificarDatosEventos"
    ''' <summary>
    ''' While the application is flagged as stopped, the tick returns without stopping the timer, so
    ''' it retries on the next tick. Otherwise it stops the timer before the queries so a slow query
    ''' is not overlapped by another tick. This method does not start the timer again.
    ''' </summary>
    Private Sub VerificarDatos(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshTimer.Tick

        If FormManager.Connection.GeneralAplicacionDetenida = True Then
            Exit Sub
        End If

        RefreshTimer.Stop()
        ' Only the first row is used. It supplies the file name, id and date columns that the
        ' steps below compare and download.
        Using dtConsulta As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072616752), True)
            If dtConsulta.Rows.Count > 0 Then
                Dim dtwColumna As DataRow = dtConsulta.Rows(0)
                Dim strNombre As String = CStr(dtwColumna(StringResolver.Decode(-2072614519)))

                Dim strMensaje As Boolean = False
                ' Looks up this machine's record for the file. Single quotes in the file name and
                ' machine name are doubled, because both are placed inside quoted SQL literals.
                Using dtActual As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072616172) & CStr(dtwColumna(StringResolver.Decode(-2072614519))).Replace("'", "''") & StringResolver.Decode(-2072616083) & My.Computer.Name.Replace("'", "''") & StringResolver.Decode(-2072616111), True)
                    ' A download is needed when there is no record for this machine or when its
                    ' date differs from the server's. For example, a stored date one day older
                    ' than the server date sets the flag.
                    If dtActual.Rows.Count = 0 Then
                        strMensaje = True
                    Else
                        With dtActual.Rows(0)
                            If CDate(.Item(StringResolver.Decode(-2072616119))) <> CDate(dtwColumna(StringResolver.Decode(-2072616119))) Then
                                strMensaje = True
                            End If
                        End With
                    End If
                End Using
                If strMensaje = True Then
                    Try
                        ' The local path is ActiveUserName joined directly with the file name. The
                        ' old file is deleted before the new bytes are written.
                        IO.File.Delete(FormManager.ActiveUserName & strNombre)
                        ' Fetches the file content by the row id, read from the first result row
                        ' as a byte array.
                        Using dt2 As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072616125) & CStr(CLng(dtwColumna(StringResolver.Decode(-2072614484)))), True)
                            Dim arrBytes() As Byte = CType(dt2.Rows(0)(StringResolver.Decode(-2072614497)), Byte())
                            IO.File.WriteAllBytes(FormManager.ActiveUserName & strNombre, arrBytes)

                        End Using
                        ' Reopens the record as an editable table so it can be inserted or
                        ' updated. Guardar below is given the same table name.
                        Using dtRegistro As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072616172) & strNombre.Replace("'", "''") & StringResolver.Decode(-2072616083) & My.Computer.Name.Replace("'", "''") & StringResolver.Decode(-2072616111), StringResolver.Decode(-2072616040), False, True)
                            Dim DTimportar As DataRow
                            ' When there is no record, a new row is added and filled with the file
                            ' name and the machine name. Either way, its date is then set to the
                            ' server date.
                            If dtRegistro.Rows.Count = 0 Then
                                DTimportar = dtRegistro.NewRow()
                                dtRegistro.Rows.Add(DTimportar)
                                DTimportar(StringResolver.Decode(-2072614519)) = strNombre
                                DTimportar(StringResolver.Decode(-2072614497)) = My.Computer.Name
                            Else
                                DTimportar = dtRegistro.Rows(0)
                            End If
                            DTimportar(StringResolver.Decode(-2072616119)) = CDate(dtwColumna(StringResolver.Decode(-2072616119)))
                            FormManager.Connection.Guardar(StringResolver.Decode(-2072616040), True)
                        End Using

                    Catch ex As Exception
                    End Try
                End If
            End If
        End Using
    End Sub
#End Region

#Region "TimerEventosMuestra"

    ''' <summary>
    ''' One-time startup step. While the application is stopped, it returns without stopping the
    ''' timer, so it tries again on the next tick. The flag check means the menus load only once.
    ''' The flag is set after LoadMenuItems, so the first SeleccionarSubMenu shows the stored
    ''' section without selecting an item. ServerTimeTimer starts only after this step.
    ''' </summary>
    Private Sub ControlEventos(ByVal sender As Object, ByVal e As EventArgs) Handles StartupTimer.Tick
        If FormManager.Connection.GeneralAplicacionDetenida = True Then
            Exit Sub
        End If
        StartupTimer.Stop()
        If Me.intValidadorEventos = False Then
            Me.LoadMenuItems(False)
            FormManager.General = New DrataLor.clsGeneral
            intValidadorEventos = True
            ServerTimeTimer.Start()
        End If

    End Sub
#End Region

#Region "ColoreandoBarra"
    ''' <summary>
    ''' Applies colours and fonts from the shared managers. PopupPanel is moved into WorkArea at the
    ''' origin so it overlays the work area when shown. This method runs from Load, and it also
    ''' creates the page navigator.
    ''' </summary>
    Private Sub ObtenerDatosEmpresa()
        With MenuTitleLabel
            .BackColor = FormManager.Colors.FondoSeleccionPrincipal
            .ForeColor = FormManager.Colors.TextoSeleccionSecundaria
            .Font = FormManager.Variables.FuenteSistemaMenuEmpresa
        End With
        With WorkArea
            .BackColor = FormManager.Colors.FondoMarco
        End With
        With PopupPanel
            .Parent = WorkArea
            .Location = New Point(0, 0)
            .BackColor = FormManager.Colors.FondoSeleccionPrincipal
        End With
        With StatusLabel
            ' Keeps the system font's family and unit but fixes the size at 10 and makes it bold.
            .Font = New Font(FormManager.Variables.FuenteSistemaNormal.FontFamily, 10, FontStyle.Bold, FormManager.Variables.FuenteSistemaNormal.Unit)
        End With
        With SidebarTitleLabel
            ' Two leading spaces are added to the label text each time this runs.
            .Text = StrDup(2, " "c) & .Text
            .BackColor = FormManager.Colors.FondoEstado
            .Font = FormManager.Variables.FuenteSistemaMenuNormal
        End With
        ocxSeleccionEvento = New PageNavigator
        With ocxSeleccionEvento
            .Name = StringResolver.Decode(-2072616049)
            .AutoSize = True
            ' The navigator's selections reach SeleccionandoPagina, which passes 0 as the section
            ' id. They therefore never change intIdEventoMostrado.
            .LoadPages(0, 1)
            .Dock = DockStyle.Top
        End With
        ocxSeleccionEvento.AddSelectionListener(AddressOf SeleccionandoPagina)
    End Sub
#End Region

    ''' <summary>
    ''' Passes the server's current time to EnsureWorkflowRecord on each tick. The timer starts
    ''' after the startup load and is stopped on close before DeleteWorkflowRecord runs.
    ''' </summary>
    Private Sub ActualizarInformacionInicio(ByVal sender As Object, ByVal e As EventArgs) Handles ServerTimeTimer.Tick

        FormManager.EnsureWorkflowRecord(FormManager.Connection.HoraServidor())

    End Sub

#Region "SeleccionarEventos"

    ''' <summary>
    ''' Navigator selections carry no section id, so 0 is passed and the shown section stays as it
    ''' is.
    ''' </summary>
    Private Sub SeleccionandoPagina(ByVal strDetalles As String, ByVal intObjetoId As Long)

        ProcesarDatosObjetos(strDetalles, intObjetoId, 0)

    End Sub

    ''' <summary>
    ''' Section list selections forward their item's event id, which becomes the shown section id.
    ''' </summary>
    Private Sub SeleccionandoEvento(ByVal strDetalles As String, ByVal intObjetoId As Long, ByVal intEventoId As Long)

        ProcesarDatosObjetos(strDetalles, intObjetoId, intEventoId)

    End Sub

    Private Sub SeleccionandoMenuLateral(ByVal sender As Object, ByVal e As EventArgs) Handles SidebarTitleLabel.Click

        SeleccionarEventoDesdeSelector(CType(sender, Control))

    End Sub

    ''' <summary>
    ''' Clears the selection in every section list and resets the main menu font. It then reads an
    ''' id from the selector's name: the text after the first separator, parsed with Val. For a name
    ''' ending in the separator followed by 12, the id is 12. If the separator is missing, IndexOf
    ''' returns -1, parsing starts at the beginning of the name, and Val returns 0 unless the name
    ''' starts with digits. The selector is then shown bold and the selection is dispatched.
    ''' </summary>
    Private Sub SeleccionarEventoDesdeSelector(ByVal ocxControl As Control)
        Dim ocxSubMenu As Control
        For Each ocxSubMenu In Me.ItemsPanel.Controls
            If TypeOf (ocxSubMenu) Is SectionListControl Then
                CType(ocxSubMenu, SectionListControl).DeselectAll()
            End If
        Next ocxSubMenu

        SeleccionarMenuPrincipal()

        Dim lngSubMenu As Long = CInt(Val(ocxControl.Name.Substring(ocxControl.Name.IndexOf(StringResolver.Decode(-2072616817)) + 1)))
        ocxControl.Font = FormManager.Variables.FuenteSistemaMenuNormalNegrita
        ' Dispatched with 0 as the third argument, so the shown section id is not changed.
        ProcesarDatosObjetos(StringResolver.Decode(-2072615939), lngSubMenu, 0)

    End Sub

    ''' <summary>
    ''' The loop runs only for i = 1. Find searches nested controls, and indexing element 0 throws
    ''' when no control carries that name.
    ''' </summary>
    Private Sub SeleccionarMenuPrincipal()
        Dim i As Integer
        For i = 1 To 1
            With Me.MenuPanel.Controls.Find(StringResolver.Decode(-2072615959) & CStr(i), True)(0)
                .Font = FormManager.Variables.FuenteSistemaMenuNormal
            End With
        Next

    End Sub
    Private Sub MostrarOcultarMenusdesplegables(ByVal sender As Object, ByVal e As EventArgs) Handles MenuTitleLabel.Click
        MuestraOcultamenudesplegablesprincipal()
    End Sub

    ''' <summary>
    ''' Toggles the popup. Before each show, the rows are reloaded, the panel is brought above its
    ''' WorkArea siblings, and focus goes to the grid so the keyboard can be used at once.
    ''' </summary>
    Private Sub MuestraOcultamenudesplegablesprincipal()

        If Me.PopupPanel.Visible Then
            Me.PopupPanel.Hide()
        Else
            Me.PageHost.LoadRows()
            Me.PopupPanel.Show()
            Me.PopupPanel.BringToFront()
            Me.PageHost.FocusGrid()
        End If

    End Sub

    ''' <summary>
    ''' Sets the title to the default text and intIdEventoMostrado to 0 first, so both stay at those
    ''' defaults if no section has the requested ItemId. It removes the tab strip's first control
    ''' unless that control is the navigator, which is recognized by the name set in
    ''' ObtenerDatosEmpresa. It then shows only the matching section and hides every other one.
    ''' </summary>
    Private Sub SeleccionarSubMenu(ByVal intSubmenu As Long)
        Dim ocxSubMenu As Control
        Me.MenuTitleLabel.Text = StringResolver.Decode(-2072615972)
        intIdEventoMostrado = 0
        If Me.TabStripPanel.Controls.Count > 0 Then
            If Me.TabStripPanel.Controls.Item(0).Name <> StringResolver.Decode(-2072616049) Then
                Me.TabStripPanel.Controls.Remove(Me.TabStripPanel.Controls.Item(0))
            End If
        End If
        For Each ocxSubMenu In Me.ItemsPanel.Controls
            If TypeOf ocxSubMenu Is SectionListControl Then
                With CType(ocxSubMenu, SectionListControl)
                    If .ItemId = intSubmenu Then
                        ocxSubMenu.Show()
                        Me.MenuTitleLabel.Text = StrDup(2, " "c) & .Title
                        ' Title and status are padded with two spaces, the title on the left and
                        ' the status on the right.
                        Me.StatusLabel.Text = .Subtitle & StrDup(2, " "c)
                        If intValidadorEventos Then
                            ' The section's item is selected only after the startup load. During
                            ' the startup call itself, the section is just shown.
                            .SelectItem()
                        End If
                        intIdEventoMostrado = intSubmenu
                    Else
                        ocxSubMenu.Hide()
                    End If
                End With
            End If
        Next ocxSubMenu
    End Sub

#End Region
#Region "EventoAplicacion"
    ''' <summary>
    ''' Saves the chosen section under the same key that LoadMenuItems reads, so the next session
    ''' restores it. It then shows that section and closes the popup.
    ''' </summary>
    Private Sub MostrarVentanaUsuario(ByVal intValor As Long) Handles PageHost.RowSelected

        FormManager.WriteKey(StringResolver.Decode(-2072614525), intValor)
        SeleccionarSubMenu(intValor)
        Me.PopupPanel.Hide()

    End Sub

    Private Sub MostrarVentanaOficina() Handles PageHost.CancelRequested

        Me.PopupPanel.Hide()

    End Sub

#End Region
    ''' <summary>
    ''' A disabled form passes keys straight to the base handler. Ctrl+Tab and Ctrl+Shift+Tab act on
    ''' the section named by intIdEventoMostrado, and both return True to consume the key even when
    ''' no such section exists. F4 toggles the popup.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If Not Me.Enabled Then
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
        ' Only key-down and system key-down messages are handled here.
        If msg.Msg = WM_KEYDOWN Or msg.Msg = WM_SYSKEYDOWN Then
            Select Case keyData
                Case Keys.Control Or Keys.Tab
                    If Me.ItemsPanel.Controls.ContainsKey(StringResolver.Decode(-2072614489) & CStr(intIdEventoMostrado)) Then
                        CType(Me.ItemsPanel.Controls(StringResolver.Decode(-2072614489) & CStr(intIdEventoMostrado)), SectionListControl).AcceptItem()
                    End If
                    Return True
                Case Keys.Control Or Keys.Shift Or Keys.Tab
                    If Me.ItemsPanel.Controls.ContainsKey(StringResolver.Decode(-2072614489) & CStr(intIdEventoMostrado)) Then
                        CType(Me.ItemsPanel.Controls(StringResolver.Decode(-2072614489) & CStr(intIdEventoMostrado)), SectionListControl).ConfirmSelected()
                    End If
                    Return True
                Case Keys.F4
                    MuestraOcultamenudesplegablesprincipal()
                    Return True
                ' Escape hides the popup but does not return True. It falls through to the base
                ' handler, so other controls still receive it.
                Case Keys.Escape
                    Me.PopupPanel.Hide()

            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
