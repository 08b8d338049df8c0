''' <summary>
''' A user control that lists a report's counters and, on a third button, a history of rows tied to
''' a supervisor id read from the report's settings. SetContext stores the ids, builds the grids,
''' toolbars, button bar, command bar and date selector once, then DefinirConsulta reads the report
''' row and MostrarReporte fills CountersGrid for the selected button. The history is loaded in two
''' phases: CargarHistoricos stores only row ids, and RefreshTimer later fills just the visible rows
''' through CargarHistoricoLlenar, with scrolling restarting the timer. Actions that change counters
''' reload the list and raise Changed, and bMostrado keeps the event handlers idle until the first
''' SetContext has finished building the controls.
''' </summary>
Public NotInheritable Class CounterView

    ' *** Variables de Trabajo
    Private bMostrado As Boolean = False    ' Ha sido mostrada y cargada la pestaña
    ''' <summary>
    ''' Filters the counter query in MostrarReporte, the detail count in AccionBotonDetalle and the
    ''' reordering in OrdenarContadores, and is passed to the reset dialog.
    ''' </summary>
    Private lReporteID As Long     ' Identificador del tipo de reporte
    ''' <summary>
    ''' Used for the permission checks and control setup; because controls are built only on the
    ''' first SetContext, a later call with another agent does not rebuild the toolbar buttons.
    ''' </summary>
    Private lAgenteID As Long   ' Identificador del Agente vinculado
    ''' <summary>
    ''' Read only when building the date selector key in InicializandoControles.
    ''' </summary>
    Private bReporteTipo As DrataLor.Estructuras.dcTipoObjeto           ' Toma del tipo de reporte
    ''' <summary>
    ''' Part of the report-settings query in DefinirConsulta and of the date selector key.
    ''' </summary>
    Private lMovimientoID As Long = 0   ' Identificador del movimiento que se consulta
    ''' <summary>
    ''' Reset to 0 by DefinirConsulta and set from the first row of the report-settings query;
    ''' CargarHistoricos filters the history by it, so with no settings row the history query runs
    ''' with 0.
    ''' </summary>
    Private lSupervisorID As Long = 0   ' Identificador del Supervisor vinculado
    ' 
    ' Definición de Eventos
    '
    Public Event Changed As ChangedHandler
    ''' <summary>
    ''' Set by DateSelector_FechaModificada and consumed by CommandBar_OcultarTodo, which reloads
    ''' the history once and clears it.
    ''' </summary>
    Private bAplicarHistorico As Boolean

    '
    'Funciones y Procedimientos Públicos
    Friend Sub SetContext(ByVal iAgenteID As Long, ByVal iReporte As Long, ByVal iMovimiento As Long, ByVal bTipo As DrataLor.Estructuras.dcTipoObjeto)

        ' Inicializamos los valores
        lReporteID = iReporte
        bReporteTipo = bTipo
        lMovimientoID = iMovimiento
        lAgenteID = iAgenteID

        ' Controls are built only on the first call. Every call redefines the report setup for
        ' the current ids and reloads the list.
        If Not bMostrado Then
            ' The ids must already be assigned above, because InicializandoControles reads
            ' lAgenteID for permissions and lMovimientoID and bReporteTipo for the date selector
            ' key.
            InicializandoControles()

            ' Ya ha sido cargado el formulario con su configuración
            bMostrado = True
        End If
        ' ***
        ' *** Código de Carga para el reporte
        ' ***
        DefinirConsulta()
        ' DefinirConsulta must run first: it selects the first ButtonBar button, and
        ' MostrarReporte chooses its query from ButtonBar.BotonSeleccionado.
        MostrarReporte()

    End Sub

    ''' <summary>
    ''' Each block checks for existing columns, items or buttons, so a repeated call adds nothing
    ''' twice; the command bar is instead cleared with BorrarTodo and rebuilt.
    ''' </summary>
    Private Sub InicializandoControles()
        ' ***
        ' *** Inicializar Listado Contadores
        ' ***
        With CountersGrid
            ' Seven columns are added; the sixth argument sets cell alignment and the seventh the
            ' field type, so the first is a date, the two numeric ones are right-aligned and the
            ' rest are text.
            If .ColumnCount = 0 Then
                ' The same column name is used for the first HistoryGrid column and is filled from
                ' the query in both MostrarReporte and CargarHistoricoLlenar.
                AppGlobals.AddGridColumn(Nombre, CountersGrid, StringDecoder.GetString(-943706139), 1, 110, DataGridViewContentAlignment.BottomCenter, DrataLor.Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, CountersGrid, StringDecoder.GetString(-943693669), 7, 100, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, CountersGrid, StringDecoder.GetString(-943410373), 2, 150, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                ' This column is read as the reference id in AccionBotonDetalle; a value of 0
                ' there stops the action.
                AppGlobals.AddGridColumn(Nombre, CountersGrid, StringDecoder.GetString(-943640565), 3, 150, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, CountersGrid, StringDecoder.GetString(-943679553), 4, 100, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, CountersGrid, StringDecoder.GetString(-943655368), 5, 100, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, String.Empty)
                ' This column is read through ItemID as the counter state by AccionBotonDetalle
                ' and AjustarContador.
                AppGlobals.AddGridColumn(Nombre, CountersGrid, StringDecoder.GetString(-943692385), 6, 100, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            End If
        End With

        ' ***
        ' *** Inicializar Listado Histórico
        ' ***
        With HistoryGrid
            If .ColumnCount = 0 Then
                ' Four columns, the first holding date and time; the last one is shown or hidden
                ' by DefinirConsulta according to a flag in the report settings.
                AppGlobals.AddGridColumn(Nombre, HistoryGrid, StringDecoder.GetString(-943706139), 1, 120, DataGridViewContentAlignment.BottomCenter, DrataLor.Estructuras.tvTipoCampo.FechaHora, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, HistoryGrid, StringDecoder.GetString(-943514722), 2, 100, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, HistoryGrid, StringDecoder.GetString(-943514706), 3, 100, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, HistoryGrid, StringDecoder.GetString(-943482764), 4, 100, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, String.Empty)
            End If
        End With

        ' ***
        ' *** Inicializar Barra de Herramientas Contadores
        ' ***
        If CountersToolStrip.Items.Count = 0 Then
            ' Toolstrip para los menús de acciones rápidas
            AppGlobals.AddToolStripSeparator(CountersToolStrip, StringDecoder.GetString(-943682002), String.Empty)
            ' 
            If LicenseManager.HasPermission(StringDecoder.GetString(-943410356), lAgenteID) Then
                ' Added only when the agent holds the permission; its click leads to
                ' AjustarContador through cmd_MainMenu_Click.
                AppGlobals.AddToolStripButton(Nombre, CountersToolStrip, StringDecoder.GetString(-943410330), 1, String.Empty, String.Empty, 0, AddressOf cmd_MainMenu_Click, String.Empty, 1)
            End If
            ' The same permission guards this reset button and the detail button below, so both
            ' appear or both are missing.
            If LicenseManager.HasPermission(StringDecoder.GetString(-943410316), lAgenteID) Then
                AppGlobals.AddToolStripButton(Nombre, CountersToolStrip, StringDecoder.GetString(-943410272), 2, String.Empty, String.Empty, 0, AddressOf cmd_MainMenu_Click, String.Empty, 1)
            End If
            '
            AppGlobals.AddToolStripSeparator(CountersToolStrip, StringDecoder.GetString(-943671815), String.Empty)
            If LicenseManager.HasPermission(StringDecoder.GetString(-943410316), lAgenteID) Then
                ' This button leads to AccionBotonDetalle; its name is also passed as the fifth
                ' argument.
                AppGlobals.AddToolStripButton(Nombre, CountersToolStrip, StringDecoder.GetString(-943684690), 3, StringDecoder.GetString(-943684690), String.Empty, 0, AddressOf cmd_MainMenu_Click, String.Empty, 1)
            End If
            ' Seleccionar
            AppGlobals.AddToolStripSeparator(CountersToolStrip, StringDecoder.GetString(-943663200), String.Empty)
            ' Added without a permission check; its click reruns MostrarReporte.
            AppGlobals.AddToolStripButton(String.Empty, CountersToolStrip, StringDecoder.GetString(-943648226), 15, StringDecoder.GetString(-943648226), String.Empty, 0, AddressOf cmd_MainMenu_Click, String.Empty, 1)
            ' 
            ' Agregamos el evento de botones para los botones patrón
            AppGlobals.AddReportMenuItems(CountersToolStrip, AddressOf cmd_MainMenu_Click, String.Empty)
        End If

        ' 
        ' ***
        ' *** Inicializar Barra de Herramientas Histórico
        ' ***
        If GridToolStrip.Items.Count = 0 Then
            ' Toolstrip para los menús de acciones rápidas
            AppGlobals.AddToolStripSeparator(GridToolStrip, StringDecoder.GetString(-943682002), String.Empty)
            ' 
            ' Agregamos el evento de botones para los botones patrón
            AppGlobals.AddReportMenuItems(GridToolStrip, AddressOf cmd_Reporte_Click, String.Empty)
        End If

        ' 
        ' ***
        ' *** Inicializar Menú Histórico
        ' ***
        If ButtonBar.TotalBotones = 0 Then
            With ButtonBar
                ' Drawing is suspended while buttons are added and restored at the end of the
                ' block.
                .Dibujar = False

                ' The first two buttons select the two counter lists; a third, for the history, is
                ' added later by DefinirConsulta when report settings exist.
                .LoadUnnamedGroup(lAgenteID, Nothing)
                .AddButtonFromMessage(Nombre, StringDecoder.GetString(-943640882), 1)
                .AddButtonFromMessage(Nombre, StringDecoder.GetString(-943716559), 2)

                .Dibujar = True
            End With
        End If

        ' 
        ' ***
        ' *** Inicializar Barra de Herramientas Inferior
        ' ***

        With CommandBar
            ' Clearing first keeps Iniciar and AgregarComando from stacking commands on an already
            ' filled bar.
            .BorrarTodo()

            ' Inicializamos el Comando Activo
            .Iniciar(My.Application.Info, lAgenteID, Nombre, Me, Nothing)
            .AgregarComando(StringDecoder.GetString(-943587173), 1, 100, String.Empty)

        End With

        ' 
        ' ***
        ' *** Inicializar el Panel de Filtro de Fechas
        ' ***
        DatePanel.BackColor = AppGlobals.ColorPalette.FondoMarco
        ' The fourth argument is built by concatenation; for example movement 12 and a type whose
        ' value is 3 append "123" to Nombre, since the enum converts to its number.
        DateSelector.Iniciar(My.Application.Info, lAgenteID, Nothing, Nombre & lMovimientoID & bReporteTipo, False)
        ' Cargar places the selector inside DatePanel, whose background was just set from the
        ' shared palette.
        DateSelector.Cargar(DatePanel)

    End Sub

    ''' <summary>
    ''' Resets the per-report state before each reload: selects the first button, clears
    ''' lSupervisorID, shows the last history column, then applies the report settings row if one
    ''' exists.
    ''' </summary>
    Private Sub DefinirConsulta()

        ButtonBar.SelectByName(StringDecoder.GetString(-943640882), True)
        lSupervisorID = 0
        HistoryGrid.Columns(StringDecoder.GetString(-943482764)).Visible = True
        ' The query combines the movement id and report id; with no rows the third button is not
        ' added, lSupervisorID stays 0 and the last history column stays visible.
        Using dts_Reportes As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943410256) & lMovimientoID & StringDecoder.GetString(-943703643) & lReporteID, True)
            If dts_Reportes.Rows.Count > 0 Then

                ' The count check adds the history button only once, so repeated SetContext calls
                ' leave three buttons at most.
                If ButtonBar.TotalBotones < 3 Then
                    ButtonBar.Dibujar = False
                    ButtonBar.AddButtonFromMessage(Nombre, StringDecoder.GetString(-943621922), 3)
                    ButtonBar.Dibujar = True
                End If

                With dts_Reportes.Rows(0)
                    ' A flag of 0 hides the last history column; any other value keeps it visible
                    ' because it was re-shown a few lines above.
                    If CByte(.Item(StringDecoder.GetString(-943714849))) = 0 Then
                        HistoryGrid.Columns(StringDecoder.GetString(-943482764)).Visible = False
                    End If
                    ' Only the first row is read, and its value becomes the filter for
                    ' CargarHistoricos.
                    lSupervisorID = CLng(.Item(StringDecoder.GetString(-943717056)))
                End With

            End If
        End Using

    End Sub

    ''' <summary>
    ''' Dispatches on the clicked item's Name; an item whose name matches no case does nothing.
    ''' </summary>
    Private Sub cmd_MainMenu_Click(sender As Object, e As System.EventArgs)

        ' The sender must be a ToolStripItem, otherwise CType throws an InvalidCastException.
        Select Case CType(sender, ToolStripItem).Name
            Case StringDecoder.GetString(-943648226)
                MostrarReporte()
            Case StringDecoder.GetString(-943410330)
                AjustarContador()
            Case StringDecoder.GetString(-943410272)
                ReiniciarContador()
            Case StringDecoder.GetString(-943684690)
                AccionBotonDetalle()
            Case StringDecoder.GetString(-943617441)
                ' The three copy cases differ only in the two boolean flags passed to
                ' CopiarListado.
                AppGlobals.Functions.CopiarListado(CountersGrid, True, True)
            Case StringDecoder.GetString(-943617426)
                AppGlobals.Functions.CopiarListado(CountersGrid, False, False)
            Case StringDecoder.GetString(-943617411)
                AppGlobals.Functions.CopiarListado(CountersGrid, False, True)
        End Select

    End Sub

    ''' <summary>
    ''' Same names and flags as the copy cases in cmd_MainMenu_Click, applied to HistoryGrid.
    ''' </summary>
    Private Sub cmd_Reporte_Click(sender As Object, e As System.EventArgs)

        Select Case CType(sender, ToolStripItem).Name
            Case StringDecoder.GetString(-943617441)
                AppGlobals.Functions.CopiarListado(HistoryGrid, True, True)
            Case StringDecoder.GetString(-943617426)
                AppGlobals.Functions.CopiarListado(HistoryGrid, False, False)
            Case StringDecoder.GetString(-943617411)
                AppGlobals.Functions.CopiarListado(HistoryGrid, False, True)
        End Select

    End Sub

    ''' <summary>
    ''' Exposed at Friend scope so the containing form can move focus into the counter list.
    ''' </summary>
    Friend Sub FocusGrid()
        AppGlobals.Functions.DarFoco(CountersGrid, False)
    End Sub

    'Properties
    Public ReadOnly Property Nombre As String
        Get
            ' Returned as a fixed decoded string and passed as the owner name for columns,
            ' buttons, messages and the command bar.
            Return StringDecoder.GetString(-943517528)
        End Get
    End Property

    ''' <summary>
    ''' Chooses a query fragment from the selected button, runs the counter query and refills
    ''' CountersGrid one row per result row.
    ''' </summary>
    Private Sub MostrarReporte()

        ' - - - -  Ocultamos los paneles abiertos
        DeshabilitarPictures(True)
        Dim cSQL As String = String.Empty

        ' The history button returns without touching the grid; a name matching no case leaves
        ' cSQL empty and the query runs without the fragment.
        Select Case ButtonBar.BotonSeleccionado
            Case StringDecoder.GetString(-943640882)
                cSQL = StringDecoder.GetString(-943410190)
                ' The supervisor column is visible only in the first list and hidden in the
                ' second.
                CountersGrid.Columns(StringDecoder.GetString(-943631694)).Visible = True
            Case StringDecoder.GetString(-943716559)
                cSQL = StringDecoder.GetString(-943410674)
                CountersGrid.Columns(StringDecoder.GetString(-943631694)).Visible = False
            Case StringDecoder.GetString(-943621922)
                Exit Sub
        End Select

        ' - - - -  Obtenemos la información total
        Using dta_Datos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943410662) & lReporteID & StringDecoder.GetString(-943407731) & cSQL & StringDecoder.GetString(-943407709), True)

            CountersGrid.SuspendLayout()
            ' - - - -  Limpiamos el reporte
            CountersGrid.RowCount = 0
            Dim lIndex As Integer = 0
            For Each dtr_Datos As DataRow In dta_Datos.Rows
                ' The grid grows by one row per data row, and lIndex always points at the row just
                ' added.
                CountersGrid.RowCount += 1
                Dim cEventoFecha As String
                Dim lEventoTag As Long
                Dim cSupervisor As String = String.Empty
                Dim cRef As String = String.Empty
                cEventoFecha = String.Empty
                lEventoTag = 0

                ' - - - -  Obtenemos la información de las columnas
                If Not dtr_Datos.IsNull(StringDecoder.GetString(-943686466)) Then
                    ' A prefix read from another column is followed by the date in dd/MMM/yyyy,
                    ' giving a two-digit day, the current culture's abbreviated month name and a
                    ' four-digit year.
                    cEventoFecha = CStr(dtr_Datos.Item(StringDecoder.GetString(-943522551))) & Format(dtr_Datos.Item(StringDecoder.GetString(-943686466)), "dd/MMM/yyyy")
                    lEventoTag = CLng(dtr_Datos.Item(StringDecoder.GetString(-943522536)))
                End If

                If Not dtr_Datos.IsNull(StringDecoder.GetString(-943631694)) Then cSupervisor = CStr(dtr_Datos.Item(StringDecoder.GetString(-943631694)))
                If Not dtr_Datos.IsNull(StringDecoder.GetString(-943705462)) Then cRef = CStr(dtr_Datos.Item(StringDecoder.GetString(-943705462)))
                With CountersGrid.Rows(lIndex).Cells
                    .Item(StringDecoder.GetString(-943705962)).Value = dtr_Datos.Item(StringDecoder.GetString(-943718184))
                    .Item(StringDecoder.GetString(-943691464)).Value = dtr_Datos.Item(StringDecoder.GetString(-943691464))
                    .Item(StringDecoder.GetString(-943691464)).Tag = CLng(dtr_Datos.Item(StringDecoder.GetString(-943662848)))
                    ' This Tag holds the applied-type value, the same value the Select Case below
                    ' switches on.
                    .Item(StringDecoder.GetString(-943705462)).Tag = CLng(dtr_Datos.Item(StringDecoder.GetString(-943714845)))
                    .Item(StringDecoder.GetString(-943705462)).Value = cRef
                    .Item(StringDecoder.GetString(-943686466)).Value = cEventoFecha
                    .Item(StringDecoder.GetString(-943686466)).Tag = lEventoTag

                    ' - - - -  Agregamos la referencia del tipo de movimiento
                    Select Case CByte(dtr_Datos.Item(StringDecoder.GetString(-943714845)))
                        Case DrataLor.Estructuras.srTipoContadorAplicado.PreAutorizado, DrataLor.Estructuras.srTipoContadorAplicado.PreCancelado
                            .Item(StringDecoder.GetString(-943643392)).Value = dtr_Datos.Item(StringDecoder.GetString(-943714819))
                            .Item(StringDecoder.GetString(-943550030)).Value = dtr_Datos.Item(StringDecoder.GetString(-943714825))
                            .Item(StringDecoder.GetString(-943631694)).Value = cSupervisor
                        Case DrataLor.Estructuras.srTipoContadorAplicado.Autorizado, DrataLor.Estructuras.srTipoContadorAplicado.Cancelado
                            ' Both amounts are formatted as currency with 0 decimals before being
                            ' joined.
                            .Item(StringDecoder.GetString(-943643392)).Value = (AppGlobals.Functions.Formato(CLng(dtr_Datos.Item(StringDecoder.GetString(-943715989))), DrataLor.Estructuras.tvTipoCampo.Moneda, 0, True, False) & " " & AppGlobals.Functions.Formato(CLng(dtr_Datos.Item(StringDecoder.GetString(-943714819))), DrataLor.Estructuras.tvTipoCampo.Moneda, 0, True, False))
                            .Item(StringDecoder.GetString(-943631694)).Value = AppGlobals.Variables.MostrarTipoEvento(9)
                    End Select

                End With

                ' The row Tag stores the same id column that DefinirConsulta reads into
                ' lSupervisorID.
                CountersGrid.Rows(lIndex).Tag = CLng(dtr_Datos.Item(StringDecoder.GetString(-943717056)))
                lIndex += 1
            Next

            ' Pairs with the SuspendLayout call made before the rows were added.
            CountersGrid.ResumeLayout()
        End Using

    End Sub

#Region "Eventos de Acciones de Conteos"

    ''' <summary>
    ''' Moves an authorised or cancelled counter back to its pre-state, after checking that it has a
    ''' reference, that the detail count is zero and that the user confirms.
    ''' </summary>
    Private Sub AccionBotonDetalle()

        ' - - - -  Evaluamos la activación del menú
        Dim dcEstado As DrataLor.Estructuras.srTipoContadorAplicado
        ' An id of 0 is taken as no selected row, and the action stops.
        Dim lContador As Long = AppGlobals.Functions.ItemID(CountersGrid)
        If lContador = 0 Then Exit Sub

        dcEstado = CType(AppGlobals.Functions.ItemID(CountersGrid, StringDecoder.GetString(-943692385)), DrataLor.Estructuras.srTipoContadorAplicado)

        ' Only Autorizado and Cancelado pass this check; states with no value or pre-states leave
        ' nothing to revert.
        If dcEstado = DrataLor.Estructuras.srTipoContadorAplicado.Ninguno Or _
            dcEstado = DrataLor.Estructuras.srTipoContadorAplicado.PreAutorizado Or _
            dcEstado = DrataLor.Estructuras.srTipoContadorAplicado.PreCancelado Then
            Exit Sub
        End If

        Dim lReferencia As Long = AppGlobals.Functions.ItemID(CountersGrid, StringDecoder.GetString(-943640565))
        If lReferencia = 0 Then Exit Sub

        ' - - - -  Obtenemos los contadores correspondientes
        Using dta_Datos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943407649) & lReporteID & StringDecoder.GetString(-943649697) & lReferencia & StringDecoder.GetString(-943408086) & lContador, True)
            ' A count above zero in the first row shows message 8 and stops, so no changes are
            ' made.
            If CLng(dta_Datos.Rows(0).Item(StringDecoder.GetString(-943711212))) > 0 Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 8, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub
            End If
        End Using

        ' - - - -  Confirmamos la continuación
        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 5, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        ' The final state maps to its pre-state (Autorizado to PreAutorizado, Cancelado to
        ' PreCancelado), and that target is passed to OrdenarContadores.
        If dcEstado = DrataLor.Estructuras.srTipoContadorAplicado.Autorizado Then
            dcEstado = DrataLor.Estructuras.srTipoContadorAplicado.PreAutorizado
        End If
        If dcEstado = DrataLor.Estructuras.srTipoContadorAplicado.Cancelado Then
            dcEstado = DrataLor.Estructuras.srTipoContadorAplicado.PreCancelado
        End If

        ' Paso 1. Desactivamos el contador actual
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943408054) & lContador & StringDecoder.GetString(-943703518), False)

        ' Paso 2. Ordenamos los contadores
        AppGlobals.Connection.OrdenarContadores(lReporteID, lReferencia, dcEstado)

        ' Paso 3. Actualizamos la relación de contadores
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False)

        ' Actualizar el Reporte Principal
        MostrarReporte()
        ' Raised after the reload, so subscribers see the grid already refreshed.
        RaiseEvent Changed()

    End Sub

    ''' <summary>
    ''' Opens the adjust dialog for the selected counter unless it is already authorised or
    ''' cancelled; the list reloads and Changed is raised only when the dialog returns OK.
    ''' </summary>
    Private Sub AjustarContador()

        Dim lContador As Long = AppGlobals.Functions.ItemID(CountersGrid)
        If lContador = 0 Then Exit Sub

        Dim dcEstado As DrataLor.Estructuras.srTipoContadorAplicado = CType(AppGlobals.Functions.ItemID(CountersGrid, StringDecoder.GetString(-943692385)), DrataLor.Estructuras.srTipoContadorAplicado)
        If dcEstado = DrataLor.Estructuras.srTipoContadorAplicado.Autorizado Or _
            dcEstado = DrataLor.Estructuras.srTipoContadorAplicado.Cancelado Then Exit Sub

        ' Using disposes the modal dialog, which is owned by the parent form, once it closes.
        Using frm As New Fenleza.frm_srAjustarContador()
            frm.LoadCounter(lContador)
            frm.ShowDialog(Me.FindForm())
            If frm.DialogResult = DialogResult.OK Then
                MostrarReporte()
                RaiseEvent Changed()
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Needs at least one counter row; the first list maps to PreCancelado and the second to
    ''' PreAutorizado before the reset dialog opens.
    ''' </summary>
    Private Sub ReiniciarContador()

        Dim dcTipo As DrataLor.Estructuras.srTipoContadorAplicado
        If CountersGrid.RowCount = 0 Then Exit Sub

        Using frm As New Fenleza.frm_srReiniciarContador()
            Select Case ButtonBar.BotonSeleccionado
                Case StringDecoder.GetString(-943640882)
                    dcTipo = DrataLor.Estructuras.srTipoContadorAplicado.PreCancelado
                Case StringDecoder.GetString(-943716559)
                    dcTipo = DrataLor.Estructuras.srTipoContadorAplicado.PreAutorizado
            End Select
            ' The report id, the chosen type and the agent are handed to the dialog before it is
            ' shown.
            frm.Setup(lReporteID, dcTipo, lAgenteID)
            frm.ShowDialog(Me.FindForm())
            If frm.DialogResult = DialogResult.OK Then
                MostrarReporte()
                RaiseEvent Changed()
            End If
        End Using

    End Sub

#End Region

#Region "Eventos y Acciones del Reporte"

    ''' <summary>
    ''' Does nothing until the first SetContext has set bMostrado; the two counter buttons show the
    ''' counter panel and reload it, and the third shows the history panel and loads it.
    ''' </summary>
    Private Sub cmd_HistoricoClick(ByVal cNombre As String, lValor As Long, bTipo As Long) Handles ButtonBar.ButtonSelected

        ' - - - -  Inicializar los valores
        ' - - - - 
        If Not bMostrado Then Exit Sub
        DeshabilitarPictures(True)

        ' - - - -  Ejecutar la accion del botón
        ' - - - - 
        Select Case cNombre
            Case StringDecoder.GetString(-943640882), StringDecoder.GetString(-943716559)
                CountersPanel.Visible = True
                HistoryPanel.Visible = False
                MostrarReporte()
            Case StringDecoder.GetString(-943621922)
                CountersPanel.Visible = False
                HistoryPanel.Visible = True
                CargarHistoricos()

                ' - - - -  Inicializamos el estado de los controles
                ' - - - - 
                DeshabilitarPictures(True)

        End Select

    End Sub

    ''' <summary>
    ''' Loads only the history row ids under a wait cursor; the column values are filled later by
    ''' RefreshTimer, and the first row is selected.
    ''' </summary>
    Private Sub CargarHistoricos()

        AppGlobals.SetFormCursor(Me.FindForm(), True)
        HistoryGrid.Rows.Clear()
        ' The upper bound is FechaFin plus one day, so a range ending on day 10 is sent with a
        ' bound on day 11.
        Using dts_Historial As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943408017) & lSupervisorID & StringDecoder.GetString(-943407958) & AppGlobals.Functions.FechaMySQL(DateSelector.FechaIni, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(DateSelector.FechaFin.AddDays(1), True) & StringDecoder.GetString(-943407950), True)
            ' All rows are created at once and left empty until CargarHistoricoLlenar fills them.
            HistoryGrid.RowCount = dts_Historial.Rows.Count
            Dim i As Integer = 0
            For Each dtr_Historial As DataRow In dts_Historial.Rows
                ' A non-zero id in the first cell's Tag marks the row as still to be filled.
                HistoryGrid.Rows(i).Cells(0).Tag = CLng(dtr_Historial.Item(StringDecoder.GetString(-943717056)))
                i += 1
            Next
        End Using
        AppGlobals.SetFormCursor(Me.FindForm(), False)

        ' - - - -  Activar la carga de los Históricos
        RefreshTimer.Start()

        HistoryGrid.ResumeLayout()
        AppGlobals.Functions.LimpiarMemoria()

        If HistoryGrid.Rows.Count > 0 Then
            HistoryGrid.Rows(0).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' While the application is stopped the tick returns and the timer keeps running, so it tries
    ''' again on the next tick; otherwise it stops itself and fills the visible rows once.
    ''' </summary>
    Private Sub RefreshTimer_Tick(sender As Object, e As EventArgs) Handles RefreshTimer.Tick

        ' Delegamos la carga de registros en el control
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub
        RefreshTimer.Stop()
        CargarHistoricoLlenar(False)

    End Sub

    Private Sub HistoryGrid_Scroll(sender As Object, e As ScrollEventArgs) Handles HistoryGrid.Scroll

        ' Reiniciamos la carga automatica
        RefreshTimer.Stop()
        ' Stopping and starting restarts the interval, so the fill waits until scrolling pauses.
        RefreshTimer.Start()

    End Sub

    ''' <summary>
    ''' With bShow True every row is covered, otherwise only the displayed ones; the timer calls it
    ''' with False.
    ''' </summary>
    Private Sub CargarHistoricoLlenar(bShow As Boolean)
        If HistoryGrid.RowCount = 0 Then Exit Sub

        ' - - - -  Obtenemos los registros visibles
        Dim iIndex As Integer = HistoryGrid.FirstDisplayedScrollingRowIndex
        ' DisplayedRowCount(True) counts partly shown rows too; for example first row 40 with 25
        ' displayed gives rows 40 to 64.
        Dim iFinal As Integer = HistoryGrid.FirstDisplayedScrollingRowIndex + HistoryGrid.DisplayedRowCount(True) - 1

        ' - - - -  Obtenemos los movimientos a cargar
        If bShow Then
            iIndex = 0
            iFinal = HistoryGrid.RowCount - 1
        End If

        Dim cSQL As String = StringDecoder.GetString(-943619432)
        For i As Integer = iIndex To iFinal
            ' Only rows still marked with an id are added to the query, and their id is copied to
            ' the row Tag for matching the results.
            If CLng(HistoryGrid.Rows(i).Cells(0).Tag) > 0 Then
                cSQL &= StringDecoder.GetString(-943717017) & CLng(HistoryGrid.Rows(i).Cells(0).Tag)
                HistoryGrid.Rows(i).Tag = CLng(HistoryGrid.Rows(i).Cells(0).Tag)
            End If
        Next i
        cSQL = cSQL.Replace(StringDecoder.GetString(-943619339), StringDecoder.GetString(-943615553)) & StringDecoder.GetString(-943695351)
        ' When no row was pending, cSQL equals this fixed text and the method returns without
        ' querying.
        If cSQL = StringDecoder.GetString(-943616768) Then Exit Sub

        ' - - - -  Consultamos los registros
        AppGlobals.Connection.HoraServidor()
        Using dts_Datos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943407907) & cSQL, True)
            For Each dtr_Datos As DataRow In dts_Datos.Rows
                ' Each result row is matched against every row in the range by row Tag, so the
                ' work grows with results times rows shown.
                For j As Integer = iIndex To iFinal
                    If CLng(HistoryGrid.Rows(j).Tag) = CLng(dtr_Datos.Item(StringDecoder.GetString(-943717056))) Then
                        With HistoryGrid.Rows(j).Cells
                            .Item(StringDecoder.GetString(-943705962)).Value = dtr_Datos.Item(StringDecoder.GetString(-943717029))
                            .Item(StringDecoder.GetString(-943524497)).Value = dtr_Datos.Item(StringDecoder.GetString(-943507844))
                            .Item(StringDecoder.GetString(-943487733)).Value = dtr_Datos.Item(StringDecoder.GetString(-943507850))
                            .Item(StringDecoder.GetString(-943482171)).Value = dtr_Datos.Item(StringDecoder.GetString(-943507840))
                        End With
                        ' Clearing the first cell's Tag marks the row as filled, so later scrolls
                        ' skip it while the row Tag keeps the id.
                        HistoryGrid.Rows(j).Cells(0).Tag = 0

                    End If
                Next
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Finds the panel named by the shared prefix plus the command name among HistoryPanel's direct
    ''' children, moves it to the position CommandBar computes from its width and brings it to the
    ''' front.
    ''' </summary>
    Private Sub CommandBar_BotonAplicado(ByVal cNombre As String) Handles CommandBar.BotonAplicado

        ' - - - -  Mostramos el panel del botón pulsado
        Dim ctlPanel As Control = HistoryPanel.Controls.Find(StringDecoder.GetString(-943599054) & cNombre, False)(0)
        ctlPanel.Select()
        Dim ptPosicion As Point = CommandBar.Posicion(cNombre, ctlPanel.Width)
        If ctlPanel IsNot Nothing Then
            ctlPanel.Location = ptPosicion
            ctlPanel.Show()
            ctlPanel.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Reloads the history only when the date filter changed, hides the panels without clearing the
    ''' last shown command, then clears the flag.
    ''' </summary>
    Private Sub CommandBar_OcultarTodo() Handles CommandBar.OcultarTodo

        ' - - - -  Recargamos el histórico si cambió el filtro de fechas
        If bAplicarHistorico Then
            CargarHistoricos()
        End If
        DeshabilitarPictures(False)
        bAplicarHistorico = False

    End Sub

    ''' <summary>
    ''' Hides every Panel in HistoryPanel whose name contains the prefix used in
    ''' CommandBar_BotonAplicado; with bTodos it also clears the command bar's last shown button.
    ''' </summary>
    Private Sub DeshabilitarPictures(ByVal bTodos As Boolean)

        ' - - - -  Ocultamos controles variables
        For Each ctlPicture As Control In HistoryPanel.Controls
            If TypeOf ctlPicture Is Panel Then
                If ctlPicture.Name.Contains(StringDecoder.GetString(-943599054)) Then
                    ctlPicture.Hide()
                End If
            End If
        Next

        If bTodos Then
            ' - - - -  Borramos el botón pulsado
            CommandBar.UltimoMostrado = String.Empty
        End If

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' &H100 and &H104 are the Windows key-down and system-key-down messages, so only key
        ' presses are handled here.
        If msg.Msg = &H100 Or msg.Msg = &H104 Then
            Select Case keyData
                Case Keys.Escape
                    ' - - - -  Borramos cualquier botón prendido
                    DeshabilitarPictures(True)
                    ' Returning True consumes Escape after the panels are hidden; other keys go to
                    ' the base handler.
                    Return True
            End Select
        End If

        ProcessCmdKey = MyBase.ProcessCmdKey(msg, keyData)

    End Function

#End Region

#Region "Eventos Filtro de Fechas"

    ''' <summary>
    ''' Only sets a flag, and the reload waits until the command bar hides its panels.
    ''' </summary>
    Private Sub DateSelector_FechaModificada(ByVal ocxSeleccionFecha As DrataLor.ocxSeleccionFecha) Handles DateSelector.FechaModificada

        If Not bMostrado Then Exit Sub
        bAplicarHistorico = True

    End Sub

#End Region

    ''' <summary>
    ''' Takes no parameters, so Changed tells subscribers only that counters changed, not which
    ''' ones.
    ''' </summary>
    Public Delegate Sub ChangedHandler()

End Class
