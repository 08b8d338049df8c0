' Shows one workflow step as a form, filled according to its activity type. Cargar stores the
' revision indices and the automatic and read-only flags, builds the layout in IniciarCarga and
' then calls CargarActividad. CargarActividad builds a clsLineaFlujoTrabajo from Indice, hides
' every activity panel and shows the one that PanelActividad pairs with the step's type, loading
' its control in editable or read-only form. Steps whose type is Ninguna instead open the model
' document, or the next document in its chain, and close the form. Events raised by the child
' controls come back to Modificado, GuardarPaso, Terminar and Volver, which keep the modified
' flag, record and advance the step, and close the form. Every handler reads the LineaFlujoTrabajo
' and ModoSoloLectura that Cargar and CargarActividad set, so those two must run first.
Imports DrataLor
Imports DrataLor.Estructuras

Public Class frm_acActividad

#Region "Propiedades"
    Private IndiceAsientoAgendaProgramada As Long
    ''' <summary>
    ''' Client record handed first to MostrarDatosCliente and then to FillClientPanel in Cargar; its
    ''' TipoCliente decides whether the ContactarLead button is renamed.
    ''' </summary>
    Private UltimoAgendado As celCliente
    ''' <summary>
    ''' mIndiceRevision goes to the Agenda and Review controls and is set back to 0 before a
    ''' timer-driven reload; mSubIndiceRevision goes only to Report.InitializeWorkflow.
    ''' </summary>
    Private mIndiceRevision, mSubIndiceRevision As Long
    ''' <summary>
    ''' True when Cargar was given 1 as mProcesoAutomatico; in that mode MostrarDocumentoModelo
    ''' opens only ControlAcceso documents.
    ''' </summary>
    Private ModoAutomatico As Boolean
    ''' <summary>
    ''' Decides, for nearly every control, whether it is opened as ClienteGeneral (editable) or
    ''' Revision (read-only), and blocks the postpone bar and the confirmation of the activity.
    ''' </summary>
    Private ModoSoloLectura As Boolean
    ''' <summary>
    ''' Replaced by a new ToolStrip each time IniciarCarga does its work; Cargar renames its
    ''' ContactarLead item only when the bar exists and holds that key.
    ''' </summary>
    Private BarraHerramientasMenu As ToolStrip
    Friend _lastPosition As Long
#End Region

#Region "Carga"

    ''' <summary>
    ''' Entry point of the form. The base call runs first, then the revision indices and mode flags
    ''' are kept, the layout is built and the activity is loaded. The client header is filled only
    ''' when CargarActividad returns True, because each of its False paths has already closed the
    ''' form.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, _
                            ByVal mEmpresa As Long, _
                            ByVal mIndiceRevision As Long, ByVal mSubIndiceRevision As Long, _
                                ByVal mProcesoAutomatico As Long, _
                                ByVal mModoLectura As Long, _
                                ByVal mTipoObjetoPropietario As dcTipoObjeto, _
                                ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mIndiceRevision, mSubIndiceRevision, mProcesoAutomatico, mModoLectura, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        Me.mIndiceRevision = mIndiceRevision
        Me.mSubIndiceRevision = mSubIndiceRevision
        ' CByte raises an OverflowException for values outside 0–255, so mProcesoAutomatico must
        ' fit in a byte. A value of 1 gives True, and 0 or 2 gives False.
        ModoAutomatico = (CByte(mProcesoAutomatico) = 1)
        ' Any value other than 1, including 0 or a negative number, leaves the form editable.
        ModoSoloLectura = (mModoLectura = 1)

        ' IniciarCarga only does its work for a zero argument, so this call always builds the
        ' layout.
        IniciarCarga(0)

        TerminarCarga(False)

        TituloVentana()

        'Botones
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 3)

        ' On False the form has already been closed inside CargarActividad, so the client header
        ' and the toolbar must not be touched.
        If Not CargarActividad() Then
            Exit Sub
        End If

        ' The client is the one of the workflow line that CargarActividad just built, and the
        ' company is the one CargarActividad copied from that line.
        AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, UltimoAgendado, LineaFlujoTrabajo.IndiceCliente, False, Me.Empresa, 0)
        ' The header panel's child is looked up by a name that StringDecoder returns;
        ' ControlCollection returns Nothing when no child has that key.
        AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), UltimoAgendado)
        ' AndAlso stops the test before Items is read when the toolbar is Nothing, and ContainsKey
        ' keeps the indexer on the next line from being used with a missing key.
        If UltimoAgendado.TipoCliente = dcTipoObjeto.Lead AndAlso Not Me.BarraHerramientasMenu Is Nothing AndAlso Me.BarraHerramientasMenu.Items.ContainsKey("ContactarLead") Then
            ' The caption text comes from the system texts under the key TextoContactarLead.
            Me.BarraHerramientasMenu.Items("ContactarLead").Text = AppGlobals.Variables.MostrarSistema("TextoContactarLead", 42)
        End If

    End Sub

    ''' <summary>
    ''' Prepares the form's layout before any activity is loaded. A nonzero CargarVariables returns
    ''' at once and changes nothing, and Cargar always passes 0.
    ''' </summary>
    Private Sub IniciarCarga(ByVal CargarVariables As Long)

        If CargarVariables <> 0 Then
            Exit Sub
        End If

        ' The save button stays hidden here; only the DatosGenerales case later shows the
        ' Documentacion control's own save button.
        MostrarGuardar(False)

        accBoton.Tag = String.Empty
        ' Replace removes every " - " in the caption and joins the pieces, so "Actividad -
        ' Cliente" becomes "ActividadCliente".
        Me.Text = Me.Text.Replace(" - ", String.Empty)

        'Programador
        Me.PanelHeader.Parent = ObtenerPanelPrincipal()
        ' SendToBack moves the header to the back of the main panel's z-order, behind the panel's
        ' other controls.
        Me.PanelHeader.SendToBack()
        ObtenerPanelPrincipal().Show()
        'Panel Global
        Me.LabelTitle.BackColor = AppGlobals.ColorPalette.FondoMarco
        Me.LabelTitle.ForeColor = AppGlobals.ColorPalette.TextoMarco
        ' The title label is taken out of any panel and placed straight on the form, so hiding
        ' activity panels never hides it.
        Me.LabelTitle.Parent = Me
        'Barra de herramientas
        BarraHerramientasMenu = New ToolStrip
        Me.Controls.Add(BarraHerramientasMenu)
        'Paneles de las actividades, en el contenido de la ficha
        For Each mPanel As Panel In {PanelItems, PanelAgenda, PanelTasks, PanelSubtasks, PanelExtra, PanelSpare, PanelObservations, PanelSecondNotes, PanelDocumentacion, PanelDocuments, PanelResults, PanelReport, PanelReview}
            mPanel.Parent = _panelContenidoFicha
            mPanel.Dock = DockStyle.Fill
        Next

        'Parte General
        If ObtenerFichas().TotalBotones = 0 Then
            ObtenerFichas().AgregarBoton(String.Empty, "Buscar anteriores", String.Empty, 1, Nothing, String.Empty)
        End If

        OcultarConfig()

    End Sub

#End Region

#Region "Estándares"
    ''' <summary>
    ''' Releases the form's content. The base runs first, then the content panel reference is
    ''' cleared and every activity control is emptied. Once _panelContenidoFicha is Nothing,
    ''' OcultarObjetosPantalla would throw on its Controls, so CargarActividad cannot run again
    ''' after this.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        MyBase.BorrarPrincipal()

        _panelContenidoFicha = Nothing

        Me.Tasks.Limpiar()
        Me.Subtasks.Limpiar()
        Me.Agenda.Limpiar()
        Me.Documents.Limpiar()
        ' OnLoadCompleted is the call used on Results wherever the other controls are cleared,
        ' both here and in OcultarObjetosPantalla.
        Me.Results.OnLoadCompleted()
        Me.Documentacion.BorrarTodo()
        Me.Notes.ReleaseResources()
        Me.SecondNotes.ReleaseResources()
        Me.Report.UnbindAndDispose()
        Me.Items.ClearCurrentLine()
        Me.Review.ResetView()
    End Sub

    ''' <summary>
    ''' Loads the step and shows its activity. It returns False, after closing the form, when the
    ''' step has no process, when confirmation fails, or when the type is Ninguna. Every other type
    ''' returns True, even when no panel or no ActividadesAcciones row was found.
    ''' </summary>
    Private Function CargarActividad() As Boolean

        ' A fresh line is built from Indice on each call; ReloadTimer_Tick disposes the previous
        ' one before calling this again.
        LineaFlujoTrabajo = New clsLineaFlujoTrabajo(Indice, AppGlobals.Connection)

        ' A step without a process has its agenda entry for this index deleted before the form
        ' closes.
        If LineaFlujoTrabajo.SinProceso Then
            AppGlobals.Connection.BorrarAgenda(Indice, dcTipoObjeto.Actividad)
            Me.Close()
            Return False
        End If

        ' The argument is always True here, because AndAlso only reaches the call when the form is
        ' editable; read-only forms skip the confirmation entirely.
        If Not ModoSoloLectura AndAlso Not LineaFlujoTrabajo.ConfirmarActividad(Not ModoSoloLectura) Then
            Me.Close()
            Return False
        End If

        ' The company of the line replaces the one Cargar was given, before any child control
        ' receives Empresa.
        Me.Empresa = LineaFlujoTrabajo.Empresa
        ' Every panel is hidden and every control emptied first, so nothing from an earlier load
        ' remains when a reload follows a finished step.
        OcultarObjetosPantalla()

        Select Case LineaFlujoTrabajo.TipoActividad
            ' A step with no activity does not stay open. An editable form runs this form's
            ' ConfirmarActividad to open the next document, a read-only form opens the model
            ' document, and either way the form closes and returns False so that Cargar skips the
            ' header.
            Case acTipoActividad.Ninguna 'No tiene actividades
                If Not ModoSoloLectura Then
                    ConfirmarActividad()
                Else
                    MostrarDocumentoModelo()
                End If
                Me.Close()
                Return False

            Case Else
                ' PanelActividad gives the panel of the activity's type. If there is none, nothing
                ' is loaded, yet the method still reaches CargarObservaciones and returns True.
                If PanelActividad(Me.LineaFlujoTrabajo.TipoActividad) IsNot Nothing Then
                    ' Show only makes the panel visible; the inner Select then loads the control
                    ' that belongs to it.
                    PanelActividad(Me.LineaFlujoTrabajo.TipoActividad).Show()
                    Select Case Me.LineaFlujoTrabajo.TipoActividad

                        ' The title takes the form "<object type>: <agenda label> - <activity type
                        ' name>", built from the line's model document type and label.
                        Case acTipoActividad.RevisionPeriodoCierre
                            Me.LabelTitle.Text = AppGlobals.Variables.MostrarTipoObjeto(Me.LineaFlujoTrabajo.TipoDocumentoModelo) & ": " & Me.LineaFlujoTrabajo.EtiquetaAgenda & " - " & AppGlobals.Variables.MostrarTipoActividad(acTipoActividad.RevisionPeriodoCierre)
                            ' Items always receives ClienteGeneral here; read-only mode reaches it
                            ' through the separate ModoSoloLectura argument and through the lock
                            ' state below.
                            Me.Items.LoadWorkflowLine(True, LineaFlujoTrabajo, dcTipoObjeto.ClienteGeneral, ModoSoloLectura)
                            Me.Items.ApplyLockState(Not ModoSoloLectura)
                            AppGlobals.Functions.DarFoco(Me.Items, False)
                            Me.LogoTipoObjeto(dcTipoObjeto.ReimpresionEnvio, 2)

                        Case acTipoActividad.Informes_Consultas
                            ' The pattern used by most cases: an editable form opens the control
                            ' as ClienteGeneral and switches editing on, and a read-only form
                            ' opens it as Revision without that call.
                            If Not ModoSoloLectura Then
                                Me.Agenda.CargarDatos(Empresa, LineaFlujoTrabajo.IndiceCliente, LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, dcTipoObjeto.Actividad, LineaFlujoTrabajo.IndiceActividad, AppGlobals.Variables.MostrarTipoObjeto(LineaFlujoTrabajo.TipoDocumentoModelo) & ": " & LineaFlujoTrabajo.EtiquetaAgenda, mIndiceRevision, LineaFlujoTrabajo.TipoDocumentoModelo, dcTipoObjeto.ClienteGeneral, LineaFlujoTrabajo.IndiceDocumentoModelo, Me)
                                Me.Agenda.HabilitarEdicion()
                            Else
                                Me.Agenda.CargarDatos(Empresa, LineaFlujoTrabajo.IndiceCliente, LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, dcTipoObjeto.Actividad, LineaFlujoTrabajo.IndiceActividad, AppGlobals.Variables.MostrarTipoObjeto(LineaFlujoTrabajo.TipoDocumentoModelo) & ": " & LineaFlujoTrabajo.EtiquetaAgenda, mIndiceRevision, LineaFlujoTrabajo.TipoDocumentoModelo, dcTipoObjeto.Revision, LineaFlujoTrabajo.IndiceDocumentoModelo, Me)
                            End If
                            Me.Agenda.EnfocarLista()
                            Me.LogoTipoObjeto(dcTipoObjeto.Informes, 2)

                        Case acTipoActividad.SeguimientoRevision
                            If Not ModoSoloLectura Then
                                ' The zero arguments are passed unchanged in both modes; only the
                                ' last argument, the opening type, differs.
                                Me.Tasks.CargarDatos(Empresa, 0, 0, 0, LineaFlujoTrabajo.TipoActividad, LineaFlujoTrabajo, 0, 0, dcTipoObjeto.ClienteGeneral)
                            Else
                                Me.Tasks.CargarDatos(Empresa, 0, 0, 0, LineaFlujoTrabajo.TipoActividad, LineaFlujoTrabajo, 0, 0, dcTipoObjeto.Revision)
                            End If
                            Me.Tasks.EnfocarLista()
                            Me.LogoTipoObjeto(dcTipoObjeto.Revisiones, 2)

                        Case acTipoActividad.Tarea
                            If Not ModoSoloLectura Then
                                Me.Subtasks.CargarDatos(Empresa, 0, 0, 0, LineaFlujoTrabajo.TipoActividad, LineaFlujoTrabajo, 0, 0, dcTipoObjeto.ClienteGeneral)
                            Else
                                Me.Subtasks.CargarDatos(Empresa, 0, 0, 0, LineaFlujoTrabajo.TipoActividad, LineaFlujoTrabajo, 0, 0, dcTipoObjeto.Revision)
                            End If
                            Me.Subtasks.EnfocarLista()
                            Me.LogoTipoObjeto(dcTipoObjeto.formularios, 2)

                        Case acTipoActividad.ResultadosRecepcionEEDO, acTipoActividad.PendientesEntregarRecepcionConFichaCaracteristicas
                            If Not ModoSoloLectura Then
                                ' These two types share the Documents control and differ only in
                                ' the panel that PanelActividad gives them.
                                Me.Documents.CargarLinea(True, LineaFlujoTrabajo, False, dcTipoObjeto.ClienteGeneral)
                                Me.Documents.HabilitarEdicion()
                            Else
                                Me.Documents.CargarLinea(True, LineaFlujoTrabajo, False, dcTipoObjeto.Revision)
                            End If
                            ' Documents is moved into PanelExtra or PanelSpare, whichever panel
                            ' was just shown for the current type, so that the shared control
                            ' appears inside the visible panel.
                            Me.Documents.Parent = PanelActividad(Me.LineaFlujoTrabajo.TipoActividad)
                            AppGlobals.Functions.DarFoco(Me.Documents, False)
                            Me.LogoTipoObjeto(dcTipoObjeto.ObjetoLigado, 2)

                        Case acTipoActividad.Documentación
                            ' A positive IndiceActividad points to a row of Actividades whose
                            ' objective is shown in the notes; with 0 the notes are opened as
                            ' Actividad instead of ClienteGeneral.
                            If LineaFlujoTrabajo.IndiceActividad > 0 Then

                                ' Rows(0) expects the Actividades row to exist, and throws when
                                ' the query returns none.
                                Using dtbFormularios As DataTable = AppGlobals.Connection.Consultar("SELECT Objetivo FROM Actividades WHERE Indice = " & LineaFlujoTrabajo.IndiceActividad, True)

                                    With dtbFormularios.Rows(0)
                                        ' CStr of a NULL Objetivo raises InvalidCastException, so
                                        ' the column must hold a value.
                                        Me.Notes.MostrarObjetivo = CStr(.Item("Objetivo"))
                                        ' The notes are always initialised as ClienteGeneral in
                                        ' this branch; whether they can be edited is decided only
                                        ' afterwards by SetEditMode.
                                        Me.Notes.Initialize(True, Empresa, LineaFlujoTrabajo.IndiceCliente, LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, dcTipoObjeto.Actividad, LineaFlujoTrabajo.IndiceActividad, dcTipoObjeto.ClienteGeneral, LicenseManager.CurrentUser.ID, Nothing, 0, acTipoActividad.Documentación)
                                    End With
                                End Using

                                If Not ModoSoloLectura Then
                                    ' An editable form always enables editing here, without the
                                    ' follow-up reset of the read-only branch.
                                    Me.Notes.SetEditMode(True)
                                Else
                                    ' And binds tighter than Or in VB, so the follow-up is reset
                                    ' when the current user is among the scheduled users and the
                                    ' step is Comenzado_Programado, or whenever the step is
                                    ' Terminado, for any user.
                                    If LineaFlujoTrabajo.UsuariosProgramados.Contains("[" & LicenseManager.CurrentUser.ID & "]") And LineaFlujoTrabajo.Estado = flEstadoPaso.Comenzado_Programado Or LineaFlujoTrabajo.Estado = flEstadoPaso.Terminado Then
                                        Me.Notes.ResetSeguimiento()
                                    End If
                                    ' ModoSoloLectura is True in this branch, so the call always
                                    ' disables editing.
                                    Me.Notes.SetEditMode(Not ModoSoloLectura)
                                End If
                            Else
                                ' A step with no activity row opens the notes with Actividad as
                                ' the opening type, and the same And/Or reset rule applies below
                                ' in both modes.
                                Me.Notes.Initialize(True, Empresa, LineaFlujoTrabajo.IndiceCliente, LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, dcTipoObjeto.Actividad, LineaFlujoTrabajo.IndiceActividad, dcTipoObjeto.Actividad, LicenseManager.CurrentUser.ID, Nothing, 0, acTipoActividad.Documentación)

                                If LineaFlujoTrabajo.UsuariosProgramados.Contains("[" & LicenseManager.CurrentUser.ID & "]") And LineaFlujoTrabajo.Estado = flEstadoPaso.Comenzado_Programado Or LineaFlujoTrabajo.Estado = flEstadoPaso.Terminado Then
                                    Me.Notes.ResetSeguimiento()
                                End If
                                Me.Notes.SetEditMode(Not ModoSoloLectura)
                            End If

                            AppGlobals.Functions.DarFoco(Me.Notes, False)
                            ' The object selector is shown only on editable forms, but its items
                            ' are added in either mode.
                            Me.MostrarSeleccionObjetos(Not ModoSoloLectura)

                            With ObtenerSelector()
                                ' "Ligada" is offered only when the main form allows linked
                                ' objects, while "Restringido" is always added;
                                ' SeleccionObjetoAccionAplicada acts on the choice.
                                If AppGlobals.MainForm.MostrarLigadas Then
                                    .AddObjectItem("Ligada", dcTipoObjeto.ObjetoLigado, String.Empty, True, String.Empty, 0, 0)
                                End If
                                .AddObjectItem("Restringido", dcTipoObjeto.ObjetoRestringido, String.Empty, True, String.Empty, 0, 0)
                            End With
                            Me.LogoTipoObjeto(dcTipoObjeto.alertaEstado, 2)

                        Case acTipoActividad.TareaFecha_Progreso
                            ' Loads the second notes control in the same way as a Documentación
                            ' step without an activity row, with no Actividades lookup and always
                            ' as Actividad.
                            Me.SecondNotes.Initialize(True, Empresa, LineaFlujoTrabajo.IndiceCliente, LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, dcTipoObjeto.Actividad, LineaFlujoTrabajo.IndiceActividad, dcTipoObjeto.Actividad, LicenseManager.CurrentUser.ID, Nothing, 0, acTipoActividad.TareaFecha_Progreso)

                            ' This uses the same precedence as the Documentación case: either the
                            ' current user is scheduled on a Comenzado_Programado step, or the
                            ' step is Terminado.
                            If LineaFlujoTrabajo.UsuariosProgramados.Contains("[" & LicenseManager.CurrentUser.ID & "]") And LineaFlujoTrabajo.Estado = flEstadoPaso.Comenzado_Programado Or LineaFlujoTrabajo.Estado = flEstadoPaso.Terminado Then
                                Me.SecondNotes.ResetSeguimiento()
                            End If
                            Me.SecondNotes.SetEditMode(Not ModoSoloLectura)

                            AppGlobals.Functions.DarFoco(Me.SecondNotes, False)

                            Me.LogoTipoObjeto(dcTipoObjeto.CuadrantesInspeccionFamiliasFichaInspecciones, 2)

                        Case Else
                            ' The remaining types read their row from ActividadesAcciones. With no
                            ' row, the panel shown above stays empty and the titles keep their
                            ' earlier text, yet the method still returns True.
                            Using dtbFormularios As DataTable = AppGlobals.Connection.Consultar("SELECT TipoActividad, TituloMostrado, TipoInicioActividad FROM ActividadesAcciones WHERE Indice = " & LineaFlujoTrabajo.IndiceActividad, True)
                                If dtbFormularios.Rows.Count > 0 Then
                                    With dtbFormularios.Rows(0)
                                        ' The window caption becomes the name of the activity type
                                        ' stored in the row, which replaces what IniciarCarga left
                                        ' there.
                                        Me.Text = AppGlobals.Variables.MostrarTipoActividad(CInt(.Item("TipoActividad")))
                                        ' The title takes the form "<object type>: <agenda label>
                                        ' - <TituloMostrado> - <activity type name>"; a NULL
                                        ' TituloMostrado makes CStr throw.
                                        Me.LabelTitle.Text = AppGlobals.Variables.MostrarTipoObjeto(LineaFlujoTrabajo.TipoDocumentoModelo) & ": " & Me.LineaFlujoTrabajo.EtiquetaAgenda & " - " & CStr(.Item("TituloMostrado")) & " - " & AppGlobals.Variables.MostrarTipoActividad(CInt(.Item("TipoActividad")))

                                        Select Case Me.LineaFlujoTrabajo.TipoActividad
                                            Case acTipoActividad.DatosGenerales
                                                Me.Documentacion.Iniciar(My.Application.Info, Empresa, dcTipoObjeto.ClienteGeneral)

                                                ' Holds the permission for the block table that
                                                ' matches the model document's module; for any other
                                                ' module type it stays False.
                                                Dim AgBLRelativos As Boolean = False
                                                Select Case AppGlobals.Variables.TipoModuloGeneral(LineaFlujoTrabajo.TipoDocumentoModelo)
                                                    Case dcTipoObjeto.Clientes_Bloque_Relativos
                                                        AgBLRelativos = LicenseManager.HasPermission("tabla_ClientesBloquesReferentes", Empresa)
                                                    Case dcTipoObjeto.Clientes_Bloque_Social
                                                        AgBLRelativos = LicenseManager.HasPermission("tabla_ClientesBloqueInstucionales", Empresa)
                                                    Case dcTipoObjeto.Clientes_Bloque_Proveedores
                                                        AgBLRelativos = LicenseManager.HasPermission("tabla_ClientesBloqueProveedores", Empresa)
                                                    Case dcTipoObjeto.Clientes_Bloque_Fichajes
                                                        AgBLRelativos = LicenseManager.HasPermission("tabla_ClientesBloqueFichajes", Empresa)
                                                End Select

                                                ' TipoInicioActividad chooses which index the
                                                ' documents are attached to. A value of 1 uses the
                                                ' line's client, 2 uses the workflow line plus the
                                                ' sub-line, and 3 uses the process line where the
                                                ' model document started plus the sub-line. Any
                                                ' other value adds no documents, and CByte throws
                                                ' for values above 255.
                                                Select Case CByte(.Item("TipoInicioActividad"))
                                                    Case 1 'Cliente
                                                        Me.Documentacion.AgregarDocumentos(dcTipoObjeto.ClienteGeneral, LineaFlujoTrabajo.IndiceCliente, Me.LineaFlujoTrabajo.IndiceActividad, 0, 0, AgBLRelativos)

                                                    Case 2
                                                        Me.Documentacion.AgregarDocumentos(dcTipoObjeto.ClienteGeneral, LineaFlujoTrabajo.IndiceLineaFlujoTrabajo, LineaFlujoTrabajo.IndiceActividad, 0, LineaFlujoTrabajo.IndiceSubLinea, AgBLRelativos)

                                                    Case 3
                                                        Me.Documentacion.AgregarDocumentos(dcTipoObjeto.ClienteGeneral, LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, Me.LineaFlujoTrabajo.IndiceActividad, 0, LineaFlujoTrabajo.IndiceSubLinea, AgBLRelativos)
                                                End Select

                                                ' The control's own save button appears only when
                                                ' the form is editable.
                                                Me.Documentacion.MostrarGuardar(Not ModoSoloLectura)
                                                Me.Documentacion.DarFoco()
                                                Me.LogoTipoObjeto(dcTipoObjeto.FormularioHost, 2)

                                            Case acTipoActividad.RadioListadoVarios_Organizacion_Plantillas_Periodos_fecha_MY_QM_QS
                                                ' This uses the same Documents loading as
                                                ' ResultadosRecepcionEEDO, but does not move the
                                                ' control into another panel.
                                                If Not ModoSoloLectura Then
                                                    Me.Documents.CargarLinea(True, LineaFlujoTrabajo, False, dcTipoObjeto.ClienteGeneral)
                                                    Me.Documents.HabilitarEdicion()
                                                Else
                                                    Me.Documents.CargarLinea(True, LineaFlujoTrabajo, False, dcTipoObjeto.Revision)
                                                End If
                                                AppGlobals.Functions.DarFoco(Me.Documents, False)
                                                Me.LogoTipoObjeto(dcTipoObjeto.periodicas, 2)

                                            Case acTipoActividad.VariosDocumentosModelos
                                                If Not ModoSoloLectura Then
                                                    ' An editable form also unlocks Results and starts
                                                    ' its refresh; a read-only form only loads the line.
                                                    Me.Results.LoadLine(True, LineaFlujoTrabajo, False, dcTipoObjeto.ClienteGeneral)
                                                    Me.Results.UnlockAndStartRefresh()
                                                Else
                                                    Me.Results.LoadLine(True, LineaFlujoTrabajo, False, dcTipoObjeto.Revision)
                                                End If
                                                AppGlobals.Functions.DarFoco(Me.Results, False)
                                                Me.LogoTipoObjeto(dcTipoObjeto.VariosDocumentosModelos, 2)

                                            Case acTipoActividad.ControlRiesgo
                                                If Not ModoSoloLectura Then
                                                    ' An editable form initialises the report as
                                                    ' ClienteGeneral and then sets editing to False; a
                                                    ' read-only form only initialises it as Revision.
                                                    Me.Report.InitializeWorkflow(True, LineaFlujoTrabajo, dcTipoObjeto.ClienteGeneral, mSubIndiceRevision)
                                                    Me.Report.SetEditingEnabled(False)
                                                Else
                                                    Me.Report.InitializeWorkflow(True, LineaFlujoTrabajo, dcTipoObjeto.Revision, mSubIndiceRevision)
                                                End If
                                                AppGlobals.Functions.DarFoco(Me.Report, False)
                                                Me.LogoTipoObjeto(dcTipoObjeto.UsuariosProgramados, 2)

                                            Case acTipoActividad.ProgramarPosponer
                                                ' Review is always loaded as ClienteGeneral with
                                                ' mIndiceRevision, and read-only mode reaches it
                                                ' only through SetLocked.
                                                Me.Review.LoadWorkflowLine(LineaFlujoTrabajo, dcTipoObjeto.ClienteGeneral, mIndiceRevision, False)
                                                Me.Review.SetLocked(Not ModoSoloLectura)
                                                AppGlobals.Functions.DarFoco(Me.Review, False)
                                                Me.LogoTipoObjeto(dcTipoObjeto.Programacion, 2)
                                        End Select
                                    End With
                                End If
                            End Using
                    End Select
                End If

        End Select

        ' Reached by every type that did not return early, whether or not a panel or row was
        ' found, so the notes panel is reloaded on each successful load.
        CargarObservaciones()

        Return True

    End Function

#End Region

#Region "Ocultar Paneles"

    ''' <summary>
    ''' The designer's panel for an activity type, as CargarActividad pairs each type with the
    ''' control it loads; Nothing for a type without one.
    ''' </summary>
    Private Function PanelActividad(ByVal Tipo As acTipoActividad) As Panel
        ' Each of the thirteen handled types maps to its own panel, the same thirteen that
        ' IniciarCarga docks; DatosGenerales, RadioListado…, VariosDocumentosModelos,
        ' ControlRiesgo and ProgramarPosponer get their panel shown before their
        ' ActividadesAcciones row is read.
        Select Case Tipo
            Case acTipoActividad.RevisionPeriodoCierre
                Return PanelItems
            Case acTipoActividad.Informes_Consultas
                Return PanelAgenda
            Case acTipoActividad.SeguimientoRevision
                Return PanelTasks
            Case acTipoActividad.Tarea
                Return PanelSubtasks
            Case acTipoActividad.ResultadosRecepcionEEDO
                Return PanelExtra
            Case acTipoActividad.PendientesEntregarRecepcionConFichaCaracteristicas
                Return PanelSpare
            Case acTipoActividad.Documentación
                Return PanelObservations
            Case acTipoActividad.TareaFecha_Progreso
                Return PanelSecondNotes
            Case acTipoActividad.DatosGenerales
                Return PanelDocumentacion
            Case acTipoActividad.RadioListadoVarios_Organizacion_Plantillas_Periodos_fecha_MY_QM_QS
                Return PanelDocuments
            Case acTipoActividad.VariosDocumentosModelos
                Return PanelResults
            Case acTipoActividad.ControlRiesgo
                Return PanelReport
            Case acTipoActividad.ProgramarPosponer
                Return PanelReview
        End Select
        ' Ninguna and any type not listed fall through to Nothing, which CargarActividad treats as
        ' "load no panel".
        Return Nothing
    End Function

    ''' <summary>
    ''' Resets the content area before a load. It hides only the direct children of
    ''' _panelContenidoFicha that are Panels, leaving other controls visible, then empties the
    ''' activity controls and the object selector.
    ''' </summary>
    Private Sub OcultarObjetosPantalla()
        'Ocultar paneles, datos
        Dim CtlAux As Control
        For Each CtlAux In _panelContenidoFicha.Controls
            If TypeOf (CtlAux) Is Panel Then
                CtlAux.Hide()
            End If
        Next

        Me.Documentacion.BorrarTodo()
        Me.Notes.ReleaseResources()
        Me.SecondNotes.ReleaseResources()
        Me.Documents.Limpiar()
        Me.Results.OnLoadCompleted()
        Me.Agenda.Limpiar()
        Me.Tasks.Limpiar()
        Me.Subtasks.Limpiar()
        Me.Report.UnbindAndDispose()
        ' The selector is emptied and hidden, so the Documentación case can add its own items and
        ' show it again without duplicates.
        ObtenerSelector().ClearItems()
        MostrarSeleccionObjetos(False)
    End Sub

#End Region

#Region "Programador - Posponer"

    ''' <summary>
    ''' Returns the toolbar of the control loaded for three types and Nothing for the rest.
    ''' MostrarDocumentoModelo calls this same override on the forms it opens and passes the result
    ''' to their MostrarPosponer.
    ''' </summary>
    Public Overrides Function BarraMostrada() As ToolStrip
        Select Case LineaFlujoTrabajo.TipoActividad
            Case acTipoActividad.DatosGenerales
                Return Me.Documentacion.BarraBotones

            Case acTipoActividad.ControlRiesgo
                Return Me.Report.BarraBotones

            Case acTipoActividad.RevisionPeriodoCierre
                Return Me.Items.GetToolBar()

            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' On a read-only form the postpone bar is never shown, whatever bar is passed.
    ''' </summary>
    Public Overrides Sub MostrarPosponer(ByVal mBarra As ToolStrip)
        If Not ModoSoloLectura Then
            MyBase.MostrarPosponer(mBarra)
        End If
    End Sub

#End Region

#Region "Botones"

    ''' <summary>
    ''' Handles the form's toolbar buttons. A disposed form ignores the click, the base class sees
    ''' every click first, and names not listed here do nothing more.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)

        If Me.IsDisposed Then Exit Sub

        MyBase.BotonClick(mNombre, IndiceContenido)

        Select Case mNombre
            Case "ContactarLead"
                BtnFormulario1()

            Case "Documento"
                MostrarDocumentoModelo()

            Case "Expediente"
                BtnExpediente()

            Case "VerDocumentoOrigen"
                BtnPresupuestoOrigen()

            Case "VerContratoOrigen"
                BtnContratoOrigen()

            Case "Posponer"
                ' The current workflow line is passed, so the postponement applies to the step
                ' shown in this form.
                PosponerActividad(LineaFlujoTrabajo)

        End Select

    End Sub

#End Region

#Region "Guardar, Desechar, Siguiente"

    ''' <summary>
    ''' Reloads the form in place after a ControlAcceso process ends (GuardarPaso starts this
    ''' timer). While the application is stopped, the handler returns without stopping the timer, so
    ''' it tries again on the next tick.
    ''' </summary>
    Private Sub ReloadTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReloadTimer.Tick
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub

        ' The timer is stopped before reloading, so a slow load cannot be started a second time by
        ' a later tick.
        ReloadTimer.Stop()

        ' The old line is disposed and cleared first, because CargarActividad builds a new one
        ' from Indice, which GuardarPaso has already moved to the process line.
        LineaFlujoTrabajo.Dispose()
        LineaFlujoTrabajo = Nothing

        ' The revision index is zeroed, so the reloaded controls are not tied to the revision the
        ' form was opened with.
        mIndiceRevision = 0

        ' The result is not checked; on False the form has already closed itself.
        CargarActividad()
    End Sub

    ''' <summary>
    ''' Saves the form. Four activity types must first save or close their own control, and a
    ''' failure ends the wait state and returns False without reaching the base save. All other
    ''' types go straight to the base.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        Espera_Guardar(True)

        Select Case LineaFlujoTrabajo.TipoActividad
            Case acTipoActividad.Documentación
                If Not Notes.TrySave(True) Then
                    Espera_Guardar(False)
                    Return False
                End If

            Case acTipoActividad.ControlRiesgo
                If Not Report.TryComplete() Then
                    Espera_Guardar(False)
                    Return False
                End If

            Case acTipoActividad.RevisionPeriodoCierre
                If Not Items.RequestClose() Then
                    Espera_Guardar(False)
                    Return False
                End If

            Case acTipoActividad.TareaFecha_Progreso
                If Not SecondNotes.TrySave(True) Then
                    Espera_Guardar(False)
                    Return False
                End If
        End Select

        ' The modified flag on sheet button 1 is cleared and the wait state ended before
        ' MyBase.Guardar runs, whatever the base save returns.
        ObtenerFichas().BotonModificando(1) = False
        Espera_Guardar(False)
        Return MyBase.Guardar()

    End Function

    ''' <summary>
    ''' Opens the step's model document in the form that matches its type. Only the forms kept in
    ''' Ventana can get the postpone bar or have their functions hidden afterwards; forms opened
    ''' without assigning Ventana are left as opened.
    ''' </summary>
    Private Sub MostrarDocumentoModelo()
        Dim Ventana As frmDatos = Nothing
        Dim OcultarFuncionesVentana As Boolean
        Dim TipoApertura As dcTipoObjeto
        Dim MostrarPosponerVentana As Boolean = False
        Dim IndiceLinea As Long
        Dim IndiceLineaProveedor As Long

        OcultarFuncionesVentana = False
        TipoApertura = dcTipoObjeto.ClienteGeneral
        ' TipoApertura changes only the manual ControlAcceso case; every other form here is opened
        ' as ClienteGeneral, whatever ModoSoloLectura is.
        If ModoSoloLectura Then
            TipoApertura = dcTipoObjeto.Revision
        End If

        ' In automatic mode only a ControlAcceso model document is opened, always as
        ' ClienteGeneral; every other type opens nothing.
        If ModoAutomatico Then
            Select Case LineaFlujoTrabajo.TipoDocumentoModelo
                Case dcTipoObjeto.ControlAcceso
                    AppGlobals.OpenFormByName("frm_acControlAcceso", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            End Select
        Else
            Select Case LineaFlujoTrabajo.TipoDocumentoModelo
                Case dcTipoObjeto.Oferta
                    Ventana = AppGlobals.OpenFormByName("frm_Oferta", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                    ' Oferta, Presupuesto, Pedido, Albaran and Factura are the only types whose
                    ' opened form has its functions hidden below.
                    OcultarFuncionesVentana = True

                Case dcTipoObjeto.Presupuesto
                    Ventana = AppGlobals.OpenFormByName("frm_Presupuesto", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                    OcultarFuncionesVentana = True

                Case dcTipoObjeto.Pedido
                    Ventana = AppGlobals.OpenFormByName("frm_Pedido", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                    OcultarFuncionesVentana = True

                Case dcTipoObjeto.Albaran
                    Ventana = AppGlobals.OpenFormByName("frm_Albaran", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                    OcultarFuncionesVentana = True

                Case dcTipoObjeto.Factura
                    Ventana = AppGlobals.OpenFormByName("frm_Factura", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                    OcultarFuncionesVentana = True

                Case dcTipoObjeto.Cobro
                    Ventana = AppGlobals.OpenFormByName("frm_Cobro", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                    ' Cobro is the only type that asks for the postpone bar on the opened form.
                    MostrarPosponerVentana = True

                Case dcTipoObjeto.Incidencia
                    ' Rows(0) expects the incident to exist. A positive IndiceLinea opens the
                    ' single incident line with that index; 0 opens the whole incident for the
                    ' line's client. Both forms report back through ActualizarObservaciones.
                    Using dtbIncidencia As DataTable = AppGlobals.Connection.Consultar("SELECT IndiceLinea FROM Incidencias WHERE Indice = " & LineaFlujoTrabajo.IndiceDocumentoModelo, True)
                        IndiceLinea = CLng(dtbIncidencia.Rows(0).Item("IndiceLinea"))
                    End Using
                    If IndiceLinea > 0 Then
                        AppGlobals.OpenFormByName("frm_IncidenciaLinea", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, 2, IndiceLinea, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, AddressOf ActualizarObservaciones, Nothing, False, 0, 0, 0)
                    Else
                        AppGlobals.OpenFormByName("frm_Incidencia", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, LineaFlujoTrabajo.IndiceCliente, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, AddressOf ActualizarObservaciones, Nothing, False, 0, 0, 0)
                    End If

                Case dcTipoObjeto.IncidenciaCliente
                    AppGlobals.OpenFormByName("frm_Incidencia", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, LineaFlujoTrabajo.IndiceCliente, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, AddressOf ActualizarObservaciones, Nothing, False, 0, 0, 0)

                Case dcTipoObjeto.Contrato
                    Ventana = AppGlobals.OpenFormByName("frm_Contrato", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, 0, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

                Case dcTipoObjeto.ContratoLinea
                    Ventana = AppGlobals.OpenFormByName("frm_ContratoLinea", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, 0, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

                Case dcTipoObjeto.Devolucion
                    AppGlobals.OpenFormByName("frm_Devolucion", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

                Case dcTipoObjeto.Abono, dcTipoObjeto.AbonoCliente
                    AppGlobals.OpenFormByName("frm_Abono", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

                Case dcTipoObjeto.Empresa
                    ' No form exists for a company document, so only a message is shown.
                    MsgBox("Documento no disponible.", MsgBoxStyle.OkOnly)

                Case dcTipoObjeto.ControlAcceso
                    AppGlobals.OpenFormByName("frm_acControlAcceso", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, 0, 0, TipoApertura, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

                Case dcTipoObjeto.SeguimientoPresupuesto
                    ' The follow-up form receives the client index and Presupuesto as the followed
                    ' document type, plus this workflow line.
                    AppGlobals.OpenFormByName("frm_Seguimiento", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.IndiceCliente, 0, dcTipoObjeto.Presupuesto, 0, dcTipoObjeto.ClienteGeneral, LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)

                Case dcTipoObjeto.Solicitud
                    Ventana = AppGlobals.OpenFormByName("frm_Solicitud", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.IndiceCliente, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

                Case dcTipoObjeto.SeguimientoContrato
                    AppGlobals.OpenFormByName("frm_Seguimiento", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.IndiceCliente, 0, dcTipoObjeto.Contrato, 0, dcTipoObjeto.ClienteGeneral, LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)

                Case dcTipoObjeto.ContratoRenovacion
                    AppGlobals.OpenFormByName("frm_ContratoRenovacion", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.IndiceCliente, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

                Case dcTipoObjeto.Compra
                    AppGlobals.OpenFormByName("frm_Compra", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

                Case dcTipoObjeto.Recepcion
                    AppGlobals.OpenFormByName("frm_Recepcion", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, 0, 0, dcTipoObjeto.ClienteGeneral, LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)

                Case dcTipoObjeto.FacturaProveedor
                    AppGlobals.OpenFormByName("frm_FacturaProveedor", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

                Case dcTipoObjeto.IncidenciaProveedor
                    ' This uses the same line-or-whole rule as Incidencia, but opens the supplier
                    ' line form and also passes the client index.
                    Using dtbIncidencia As DataTable = AppGlobals.Connection.Consultar("SELECT IndiceLinea FROM Incidencias WHERE Indice = " & LineaFlujoTrabajo.IndiceDocumentoModelo, True)
                        IndiceLineaProveedor = CLng(dtbIncidencia.Rows(0).Item("IndiceLinea"))
                    End Using
                    If IndiceLineaProveedor > 0 Then
                        AppGlobals.OpenFormByName("frm_IncidenciaProveedorLinea", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, 3, IndiceLineaProveedor, LineaFlujoTrabajo.IndiceCliente, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, AddressOf ActualizarObservaciones, Nothing, False, 0, 0, 0)
                    Else
                        AppGlobals.OpenFormByName("frm_Incidencia", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, LineaFlujoTrabajo.IndiceCliente, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, AddressOf ActualizarObservaciones, Nothing, False, 0, 0, 0)
                    End If

                Case dcTipoObjeto.IncidenciaCompra
                    AppGlobals.OpenFormByName("frm_Incidencia", Empresa, LineaFlujoTrabajo.IndiceDocumentoModelo, LineaFlujoTrabajo.TipoDocumentoModelo, 0, LineaFlujoTrabajo.IndiceCliente, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, AddressOf ActualizarObservaciones, Nothing, False, 0, 0, 0)
            End Select
        End If

        ' The IsDisposed test skips forms that closed themselves while opening. The postpone bar
        ' is added only for a Cobro on an editable form, and uses the bar that the opened form's
        ' own BarraMostrada returns.
        If Not (Ventana Is Nothing OrElse Ventana.IsDisposed) And Not ModoSoloLectura And MostrarPosponerVentana Then
            Ventana.MostrarPosponer(Ventana.BarraMostrada())
        End If
        If Not (Ventana Is Nothing OrElse Ventana.IsDisposed) And OcultarFuncionesVentana Then
            Ventana.OcultarFunciones()
        End If
        Ventana = Nothing
    End Sub

    ''' <summary>
    ''' For a step with no activity, opens the document that follows the model document in the
    ''' chain, working from the step where that model document started (PasoInicio). Types without a
    ''' rule, and some rows that fail their test, fall back to MostrarDocumentoModelo.
    ''' </summary>
    Private Sub ConfirmarActividad()
        Dim PasoInicio As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
        Dim IndiceDocumentoPedido As Long
        Dim TipoDocumentoPedido As dcTipoObjeto

        Select Case LineaFlujoTrabajo.TipoDocumentoModelo
            Case dcTipoObjeto.Contrato
                ' Reads the ContratoLinea row of this contract. Estado 1 with a positive
                ' IndiceDocumento opens the contract follow-up of the start step and stops;
                ' otherwise the contract itself is shown. Rows(0) requires the row to exist.
                Using dtbContrato As DataTable = AppGlobals.Connection.Consultar("SELECT Estado, IndiceDocumento FROM Contratos WHERE TipoDocumento = " & CInt(dcTipoObjeto.ContratoLinea) & " AND IndiceContrato = " & LineaFlujoTrabajo.IndiceDocumentoModelo, True)
                    If CByte(dtbContrato.Rows(0).Item("Estado")) = 1 And CLng(dtbContrato.Rows(0).Item("IndiceDocumento")) > 0 Then
                        AppGlobals.OpenFormInstance(LineaFlujoTrabajo.IndiceCliente, "frm_Seguimiento", Empresa, 0, PasoInicio.IndiceCliente, PasoInicio.IndiceDocumentoModelo, dcTipoObjeto.Contrato, 0, dcTipoObjeto.Contrato, PasoInicio, Nothing, Nothing, Nothing, False, 0, 0, 0)
                        Exit Sub
                    End If
                    MostrarDocumentoModelo()
                End Using

            Case dcTipoObjeto.SeguimientoPresupuesto
                ' The order is built from the document that the start step's follow-up refers to,
                ' whose index and type come from Seguimientos.
                Using dtbSeguimiento As DataTable = AppGlobals.Connection.Consultar("SELECT IndiceDocumentoModelo, TipoDocumento FROM Seguimientos WHERE Indice = " & PasoInicio.IndiceDocumentoModelo, True)
                    With dtbSeguimiento.Rows(0)
                        IndiceDocumentoPedido = CLng(.Item("IndiceDocumentoModelo"))
                        TipoDocumentoPedido = CType(.Item("TipoDocumento"), dcTipoObjeto)
                    End With
                End Using
                AppGlobals.OpenFormInstance(LineaFlujoTrabajo.IndiceCliente, "frm_Pedido", Empresa, 0, dcTipoObjeto.Pedido, IndiceDocumentoPedido, 0, TipoDocumentoPedido, 0, PasoInicio, Nothing, Nothing, Nothing, False, 0, 0, 0)

            Case dcTipoObjeto.Presupuesto
                ' A budget leads to an order of the start step's document, and the current line is
                ' passed instead of PasoInicio.
                AppGlobals.OpenFormInstance(LineaFlujoTrabajo.IndiceCliente, "frm_Pedido", Empresa, 0, dcTipoObjeto.Pedido, PasoInicio.IndiceDocumentoModelo, 0, 0, 0, LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)

            Case dcTipoObjeto.Pedido
                Using dtbPedido As DataTable = AppGlobals.Connection.Consultar("SELECT SubTipo FROM Pedidos WHERE Indice = " & PasoInicio.IndiceDocumentoModelo, True)
                    ' Contado and Anticipado orders go straight to a payment, Parcial orders
                    ' depend on their steps, and every other subtype leads to an invoice.
                    Select Case CType(dtbPedido.Rows(0).Item("SubTipo"), dcSubTipoObjeto)
                        Case dcSubTipoObjeto.Contado, dcSubTipoObjeto.Anticipado
                            AppGlobals.OpenFormInstance(LineaFlujoTrabajo.IndiceCliente, "frm_Cobro", Empresa, 0, dcTipoObjeto.Cobro, PasoInicio.IndiceDocumentoModelo, 0, 0, 0, PasoInicio, Nothing, Nothing, Nothing, False, 0, 0, 0)
                            Exit Sub

                        Case dcSubTipoObjeto.Parcial
                            Dim PasosCompletos As Boolean = True
                            ' PasosCompletos stays True only if each active row has TipoPaso 5
                            ' with a TipoInicioActividad other than 1, and inactive rows are
                            ' skipped. For example, (Activo 1, TipoPaso 5, TipoInicio 2) plus
                            ' (Activo 0, TipoPaso 3) keeps True and opens a payment; adding (1, 5,
                            ' 1) makes it False and opens an invoice. An order with no rows counts
                            ' as complete.
                            Using dtbPasos As DataTable = AppGlobals.Connection.Consultar("SELECT Activo, TipoPaso, TipoInicioActividad FROM PedidosPasos WHERE IndicePedido = " & PasoInicio.IndiceDocumentoModelo, True)
                                For Each FilaPaso As DataRow In dtbPasos.Rows
                                    If CByte(FilaPaso.Item("Activo")) = 1 Then
                                        If CInt(FilaPaso.Item("TipoPaso")) = 5 Then
                                            If CByte(FilaPaso.Item("TipoInicioActividad")) = 1 Then
                                                PasosCompletos = False
                                            End If
                                        Else
                                            PasosCompletos = False
                                        End If
                                    End If
                                Next
                            End Using
                            If PasosCompletos Then
                                AppGlobals.OpenFormInstance(LineaFlujoTrabajo.IndiceCliente, "frm_Cobro", Empresa, 0, dcTipoObjeto.Cobro, PasoInicio.IndiceDocumentoModelo, 0, 0, 0, PasoInicio, Nothing, Nothing, Nothing, False, 0, 0, 0)
                                Exit Sub
                            End If
                            AppGlobals.OpenFormInstance(LineaFlujoTrabajo.IndiceCliente, "frm_Factura", Empresa, 0, dcTipoObjeto.Factura, PasoInicio.IndiceDocumentoModelo, 0, 0, 0, PasoInicio, Nothing, Nothing, Nothing, False, 0, 0, 0)
                            Exit Sub

                        Case Else
                            AppGlobals.OpenFormInstance(LineaFlujoTrabajo.IndiceCliente, "frm_Factura", Empresa, 0, dcTipoObjeto.Factura, PasoInicio.IndiceDocumentoModelo, 0, 0, 0, PasoInicio, Nothing, Nothing, Nothing, False, 0, 0, 0)
                    End Select
                End Using

            Case dcTipoObjeto.Factura
                ' An invoice leads to a payment on the start step's document.
                AppGlobals.OpenFormInstance(LineaFlujoTrabajo.IndiceCliente, "frm_Cobro", Empresa, 0, dcTipoObjeto.Cobro, PasoInicio.IndiceDocumentoModelo, 0, 0, 0, PasoInicio, Nothing, Nothing, Nothing, False, 0, 0, 0)

            Case dcTipoObjeto.Solicitud
                Using dtbSolicitud As DataTable = AppGlobals.Connection.Consultar("SELECT TipoDocumento FROM Solicitudes WHERE Indice = " & PasoInicio.IndiceDocumentoModelo, True)
                    ' A request of TipoDocumento 3 becomes an order carrying the start step's
                    ' model type; any other request opens the request itself.
                    If CByte(dtbSolicitud.Rows(0).Item("TipoDocumento")) = 3 Then
                        AppGlobals.OpenFormInstance(LineaFlujoTrabajo.IndiceCliente, "frm_Pedido", Empresa, 0, dcTipoObjeto.Pedido, PasoInicio.IndiceDocumentoModelo, 0, PasoInicio.TipoDocumentoModelo, 0, PasoInicio, Nothing, Nothing, Nothing, False, 0, 0, 0)
                        Exit Sub
                    End If
                    MostrarDocumentoModelo()
                End Using

            Case dcTipoObjeto.Compra
                ' A purchase leads to a reception of the start step's document.
                AppGlobals.OpenFormInstance(LineaFlujoTrabajo.IndiceCliente, "frm_Recepcion", Empresa, 0, dcTipoObjeto.Recepcion, PasoInicio.IndiceDocumentoModelo, 0, 0, 0, PasoInicio, Nothing, Nothing, Nothing, False, 0, 0, 0)

            Case Else
                MostrarDocumentoModelo()
        End Select
    End Sub

    ''' <summary>
    ''' Six different child events share this handler and pass their flag on unchanged to the base
    ''' GeneralHabilitado.
    ''' </summary>
    Private Sub CambiarHabilitarGeneral(ByVal CerrarObservaciones As Boolean) Handles Notes.BusyCallback, Documentacion.GeneralHabilitado, Report.DataLoaded, Tasks.EnabledChanged, Subtasks.EnabledChanged, SecondNotes.BusyCallback
        Me.GeneralHabilitado(CerrarObservaciones)
    End Sub
#End Region

#Region "Eventos"

    ''' <summary>Reads the activity's notes again into the notes panel.</summary>
    Private Sub CargarObservaciones()
        Me.Notes.LoadActivityData()
    End Sub

    ''' <summary>
    ''' A status change in the report reloads the notes panel.
    ''' </summary>
    Private Sub RefrescarObservaciones() Handles Report.StatusChanged
        CargarObservaciones()
    End Sub

    ''' <summary>
    ''' Turns editing on when the notes ask for it, without checking ModoSoloLectura.
    ''' </summary>
    Private Sub Notes_SolicitarEdicion() Handles Notes.OptionsProvider
        Me.Notes.SetEditMode(True)
    End Sub

    Private Sub SecondNotes_SolicitarEdicion() Handles SecondNotes.OptionsProvider
        Me.SecondNotes.SetEditMode(True)
    End Sub

    ''' <summary>
    ''' Records the step when any of nine child controls reports a save, then moves the process on.
    ''' The ModoAutomatico parameter hides the field of the same name, so the value sent by the
    ''' event is used. The step is read again from the database first; if it is already finished or
    ''' scheduled, that state goes back through mPasoEstado and nothing is saved.
    ''' </summary>
    Private Sub GuardarPaso(ByVal mEstado As Byte, ByRef mPasoEstado As flEstadoPaso, ByVal mFecha As Date, ByVal ModoAutomatico As Boolean) Handles Agenda.Saved, Notes.ActivityProvider, Documentacion.Guardado, Documents.Saved, Report.ReviewChanged, Items.StateChanged, Review.StepChanged, SecondNotes.ActivityProvider, Results.ProcessFinished
        Dim UsuarioDestino As Long = 0
        Dim ProgramarDestino As Boolean = False
        Dim PasoAuxiliar As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)

        Select Case PasoAuxiliar.Estado
            Case flEstadoPaso.Finalizado_Automatico, flEstadoPaso.Finalizado, flEstadoPaso.Programado
                mPasoEstado = PasoAuxiliar.Estado
                PasoAuxiliar.Dispose()
                Exit Sub
        End Select
        PasoAuxiliar.Dispose()

        UsuarioDestino = 0
        ProgramarDestino = False

        Select Case Me.LineaFlujoTrabajo.TipoActividad

            ' Only Documentación and TareaFecha_Progreso steps without an activity row schedule a
            ' target: a target is scheduled when mEstado is 0, for the user chosen in the notes
            ' control. Every other case keeps 0 and False.
            Case acTipoActividad.Documentación
                If Me.LineaFlujoTrabajo.IndiceActividad = 0 Then
                    ProgramarDestino = (mEstado = 0)
                    UsuarioDestino = Me.Notes.UsuarioProgramado
                End If

            Case acTipoActividad.TareaFecha_Progreso
                If Me.LineaFlujoTrabajo.IndiceActividad = 0 Then
                    ProgramarDestino = (mEstado = 0)
                    UsuarioDestino = Me.SecondNotes.UsuarioProgramado
                End If
        End Select

        ' The step is saved for the current user, with the date and state from the event, before
        ' any advance is tried.
        LineaFlujoTrabajo.GuardarPaso(0, mFecha, LicenseManager.CurrentUser.ID, mPasoEstado, mEstado, String.Empty, ModoAutomatico, ProgramarDestino, UsuarioDestino, False, False, True)

        ' A step without an activity row but with a type above zero is not advanced. Its open-form
        ' entry moves to the process line index, Indice follows it, and the form hides and closes.
        If LineaFlujoTrabajo.IndiceActividad = 0 And Me.LineaFlujoTrabajo.TipoActividad > 0 Then
            AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, Indice)
            Indice = Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo
            Me.Hide()
            ' Hiding and starting CloseTimer means Close runs from the timer's tick, after this
            ' handler and the child event that raised it have returned.
            CloseTimer.Start()
        Else
            ' Ninguno leaves the form open as it is. FinProceso reloads ControlAcceso steps in
            ' place through ReloadTimer and closes the rest. Every other result moves the
            ' open-form entry to the process line and closes the form, and both branches of the
            ' inner Select do the same.
            Select Case Me.LineaFlujoTrabajo.AvanzarProceso(ModoAutomatico, mFecha, False, 0, False, False)
                Case flAvance.Ninguno

                Case flAvance.FinProceso
                    AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, Indice)
                    Indice = Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo

                    Select Case Me.LineaFlujoTrabajo.TipoDocumentoModelo
                        Case dcTipoObjeto.ControlAcceso
                            ReloadTimer.Start()
                        Case Else
                            Me.Hide()
                            CloseTimer.Start()
                    End Select

                Case flAvance.SiguienteFicha, flAvance.SiguientePaso
                    AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, Indice)
                    Indice = Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo
                    Me.Hide()
                    CloseTimer.Start()

                Case Else
                    AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, Indice)
                    Indice = Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo
                    Select Case Me.LineaFlujoTrabajo.TipoActividad
                        Case acTipoActividad.RadioListadoVarios_Organizacion_Plantillas_Periodos_fecha_MY_QM_QS, acTipoActividad.Informes_Consultas, acTipoActividad.ProgramarPosponer, acTipoActividad.VariosDocumentosModelos
                            Me.Hide()
                            CloseTimer.Start()

                        Case Else
                            Me.Hide()
                            CloseTimer.Start()
                    End Select
            End Select
        End If
        ' Runs on every path that got past the finished-state check, including Ninguno, so the
        ' modified flag is cleared after any save.
        ObtenerFichas().BotonModificando(1) = False
        AppGlobals.ResetMainSession()
    End Sub

    ''' <summary>
    ''' Copies the modified state reported by any of eleven child events onto sheet button 1, which
    ''' Guardar and GuardarPaso clear again.
    ''' </summary>
    Private Sub Modificado(ByVal ObjetoModificado As Boolean) Handles Agenda.Modified, Notes.ChangeNotifier, Documentacion.Modificado, Documents.Modified, Report.ActivityChanged, Items.CloseRequest, Review.StateChanged, Tasks.Modified, Subtasks.Modified, SecondNotes.ChangeNotifier, Results.StatusChanged
        ObtenerFichas().BotonModificando(1) = ObjetoModificado
    End Sub

    Private Sub Volver() Handles Report.OwnerChanged, Items.ProcessFinished
        ' Closes at once, unlike Terminar, which hides the form and closes it on a later timer
        ' tick.
        Me.Close()
    End Sub

    Private Sub Terminar() Handles Agenda.Completed, Report.FlowChanged, Review.Completed, Tasks.Closed, Subtasks.Closed
        Me.Hide()
        CloseTimer.Start()
    End Sub

    Private Sub CloseTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseTimer.Tick
        ' Stopping first means Close is reached only once, even if another tick is pending.
        CloseTimer.Stop()
        Me.Close()
    End Sub

    Private Sub Items_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Items.HandleCreated
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Every click on a sheet button is cancelled, so the buttons added in IniciarCarga never
        ' switch the content.
        Cancelar = True
    End Sub

#End Region

#Region "Botones"

    'Herramientas
    Private Sub BtnFormulario1()
        Dim mNombreConsulta As String = "frm_ClienteGeneral"

        ' Opens the general client form for the line's client.
        AppGlobals.OpenFormByName(mNombreConsulta, Me.Empresa, Me.LineaFlujoTrabajo.IndiceCliente, 2, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' Opens the access-control record of the workflow line as Revision. When LineasFlujoTrabajo
    ''' has no row, IndiceControl stays 0 and the form is still opened with 0.
    ''' </summary>
    Private Sub BtnExpediente()
        Dim IndiceControl As Long

        Using dtbLinea As DataTable = AppGlobals.Connection.Consultar("SELECT IndiceControl FROM LineasFlujoTrabajo WHERE Indice = " & LineaFlujoTrabajo.IndiceLineaFlujoTrabajo, True)
            If dtbLinea.Rows.Count > 0 Then
                IndiceControl = CLng(dtbLinea.Rows(0).Item("IndiceControl"))
            End If
        End Using

        AppGlobals.OpenFormByName("frm_acControlAcceso", Empresa, IndiceControl, dcTipoObjeto.ControlAcceso, 0, 0, 0, dcTipoObjeto.Revision, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Only on a budget follow-up step: searches the earlier steps for a Presupuesto model document
    ''' and opens it when found, disposing the search line in either case.
    ''' </summary>
    Private Sub BtnPresupuestoOrigen()
        If LineaFlujoTrabajo.TipoDocumentoModelo = dcTipoObjeto.SeguimientoPresupuesto Then
            Dim PasoAnterior As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
            If PasoAnterior.BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.Presupuesto, True) Then
                AppGlobals.OpenFormByName("frm_Presupuesto", Empresa, PasoAnterior.IndiceDocumentoModelo, PasoAnterior.TipoDocumentoModelo, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            End If
            PasoAnterior.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Only on a contract follow-up step: searches the earlier steps for a Contrato model document
    ''' and opens it with the client index when found.
    ''' </summary>
    Private Sub BtnContratoOrigen()
        If LineaFlujoTrabajo.TipoDocumentoModelo = dcTipoObjeto.SeguimientoContrato Then
            Dim PasoAnterior As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
            If PasoAnterior.BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.Contrato, True) Then
                AppGlobals.OpenFormByName("frm_Contrato", Empresa, PasoAnterior.IndiceDocumentoModelo, PasoAnterior.IndiceCliente, 0, 0, 0, dcTipoObjeto.ClienteGeneral, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            End If
        End If
    End Sub

#End Region

#Region "Documentos Posponer o Programados"
    ''' <summary>
    ''' Callback from the incident forms opened in MostrarDocumentoModelo. An index of 0 changes
    ''' nothing; otherwise a line describing the incident is added to the end of the current notes
    ''' text.
    ''' </summary>
    Private Sub ActualizarObservaciones(ByVal mIndice As Long, ByVal mGuardado As Boolean)
        If mIndice = 0 Then Exit Sub

        Dim Texto As String = Me.Notes.Observaciones

        Using dtbIncidencia As DataTable = AppGlobals.Connection.Consultar("SELECT TipoObjeto, Etiqueta, Fecha FROM Incidencias WHERE Indice = " & mIndice, True)
            With dtbIncidencia.Rows(0)
                ' The newline is added only when the notes already hold text, so a first entry
                ' does not start with a blank line.
                If Texto.Length > 0 Then
                    Texto = Texto & vbNewLine
                End If
                ' The line takes the form "Generado: <object type>: <Etiqueta>" with the month and
                ' two-digit year from Fecha appended directly after the label, with no separator.
                Texto = Texto & "Generado: " & AppGlobals.Variables.MostrarTipoObjeto(CLng(.Item("TipoObjeto"))) & ": " & CStr(.Item("Etiqueta")) & Format(.Item("Fecha"), "MM/yy")
                ' The notes are told authorisation was granted before the new text is written back
                ' to Observaciones.
                Me.Notes.OnAuthorizationGranted()
            End With
            Me.Notes.Observaciones = Texto
        End Using
    End Sub
#End Region

    ''' <summary>
    ''' Acts on the items of the object selector, and only for Documentación steps, the only type
    ''' that fills the selector. Restringido opens the restricted-objects form for the line's
    ''' client, and Ligada applies the company data to the notes control.
    ''' </summary>
    Protected Overrides Sub SeleccionObjetoAccionAplicada(ByVal mNombre As String, ByVal mTipoObjeto As dcTipoObjeto)

        'Administramos la actividad de los formularios
        Select Case LineaFlujoTrabajo.TipoActividad
            Case acTipoActividad.Documentación

                Select Case mTipoObjeto

                    Case dcTipoObjeto.ObjetoRestringido
                        AppGlobals.OpenFormByName("frm_ObjetosRestringidos", Empresa, LineaFlujoTrabajo.IndiceCliente, dcTipoObjeto.ObjetoLigado, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

                    Case dcTipoObjeto.ObjetoLigado
                        Me.Notes.ApplyCompany(_datosEmpresa)
                End Select
        End Select
    End Sub
    End Class
