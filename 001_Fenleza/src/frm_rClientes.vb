' Builds a client report from a saved report profile: each group of client rows gets a tab and its
' own grid, and a summary grid (dgvListados) sits beside them. Cargar runs mostrarGrupo(0), which
' creates the toolbar, the profile, the selection lists, the summary columns and the collection of
' group grids. cmdModificar then queries the clients, fills each group grid obtained through
' tcColumnas, adds sum lines and, when the profile value "1" is not 1, a combined grid built by
' CrearColumnasEjes. mTotalesFiltro holds every group grid under its key, and
' BorradoElementosTotalesFiltro removes, unhooks and disposes them. BorrarPrincipal tears down the
' profile, the lists, the group grids and the tools window before calling the base class.
Imports DrataLor
Imports DrataLor.Estructuras

Public Class frm_rClientes
    Inherits frmDatos

    ''' <summary>
    ''' Set from Opcion1 in Cargar and read by mostrarGrupo, so it must be set before that call. It
    ''' picks the toolbar buttons, the report list type, the table in the query, the profile name
    ''' and the form opened for a new report. Only dcTipoObjeto.Documento and the value after it
    ''' have branches in those Select blocks.
    ''' </summary>
    Private TipoObjeto As dcTipoObjeto
    ''' <summary>
    ''' One-based Collection of celTotalFiltro, keyed by the group key with spaces turned into
    ''' underscores. It is created in mostrarGrupo before the first tcColumnas call, and every
    ''' method that walks it assumes it exists.
    ''' </summary>
    Private mTotalesFiltro As Collection
    ''' <summary>
    ''' Profile value "1" from the previous cmdModificar run. When the new value differs, every
    ''' group grid is dropped so all of them are rebuilt. Because it starts at 0, the first run
    ''' always drops them.
    ''' </summary>
    Private variableanteriorcolumnas As Integer

    ''' <summary>
    ''' Created in mostrarGrupo. It stores the report's selections, read back through LeerValor. Its
    ''' three events are hooked there and unhooked in BorrarPrincipal before Dispose.
    ''' </summary>
    Private perfilReportes As frmPerfilreporte
    ''' <summary>
    ''' Joined with a separator string and the numeric TipoObjeto in mostrarGrupo, so each object
    ''' type loads a profile under its own name.
    ''' </summary>
    Private NOMBRE_PERFIL As String = StringTable.GetString(-943574356)

    ''' <summary>
    ''' Holds one entry per named column of the first group grid, keyed by column index. Unchecking
    ''' an entry hides that column index in every group grid.
    ''' </summary>
    Private lst_Campos As ocxListaComando
    ''' <summary>
    ''' The first list in a chain: lst_Ejercicio is filtered by this list's selection, and
    ''' lst_DatosCaptura by lst_Ejercicio's.
    ''' </summary>
    Private lst_Periodo As ocxListaComando
    Private lst_Ejercicio As ocxListaComando
    Private lst_Reporte As ocxListaComando
    Private lst_DatosCaptura As ocxListaComando

    ''' <summary>
    ''' Created on first use in abrirHerramientas and reused while it is not disposed. It is
    ''' disposed in BorrarPrincipal.
    ''' </summary>
    Private herramientas As frm_clHerramientas

    ''' <summary>
    ''' Order matters: TipoObjeto must be set before mostrarGrupo, and perfilReportes only exists
    ''' after mostrarGrupo, so the header can show the report name only after that call.
    ''' </summary>
    Public Overrides Sub Cargar(mIndice As Long, mEmpresa As Long, Opcion1 As Long, Opcion2 As Long, Opcion3 As Long, Opcion4 As Long, mTipoObjetoPropietario As dcTipoObjeto, mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        TipoObjeto = CType(Opcion1, dcTipoObjeto)

        mostrarGrupo(0)

        TerminarCarga(False)

        ObtenerPanelCabecera().Height = 65
        Call AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)

        ' Puts the current report name into the header panel. perfilReportes_CambiarReporte
        ' repeats this when the user loads another report.
        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), StringTable.GetString(-943628425), Me.perfilReportes.NombreReporte, 0)

        OcultarConfig()

    End Sub


    Public Overrides ReadOnly Property Nombre() As String
        Get
            Nombre = StringTable.GetString(-943574290)
        End Get
    End Property

    ''' <summary>
    ''' For content index 1, focus goes to the grid on the selected tab. When that tab has no
    ''' controls, focus goes to dgvListados. The Save button is shown before the base handler runs.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Select Case IndiceContenido
            Case 1
                If Me.DataGridDetail(False) Is Nothing Then
                    AppGlobals.Functions.DarFoco(Me.dgvListados, False)
                Else
                    AppGlobals.Functions.DarFoco(Me.DataGridDetail(False), False)
                End If

        End Select

        If Not GuardarVisible Then MostrarGuardar(True)

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub


    ''' <summary>
    ''' Checks the radio button in Panel1 whose Tag equals profile value "1", compared as integers:
    ''' a value of 2 checks the button tagged "2". When no Tag matches, no button changes. The
    ''' command enabling repeats the rules in ValidacionListahabilitada, so both start from the same
    ''' state.
    ''' </summary>
    Private Sub configurarRbCliente()

        For Each mControl As Control In Me.Panel1.Controls
            If TypeOf mControl Is RadioButton Then
                If CInt(Me.perfilReportes.LeerValor("1", 1)) = CInt(mControl.Tag) Then
                    DirectCast(mControl, RadioButton).Checked = True
                End If
            End If
        Next

        ' "Empresas" is enabled only while lst_Periodo.Seleccionado(-1) is False. The next command
        ' also needs lst_Ejercicio.Seleccionado(-1) to be False.
        Me.ocxComandos1.BotonHabilitado("Empresas", Not Me.lst_Periodo.Seleccionado(-1))
        Me.ocxComandos1.BotonHabilitado(StringTable.GetString(-943692469), Not Me.lst_Periodo.Seleccionado(-1) And Not Me.lst_Ejercicio.Seleccionado(-1))
        ' The save button is hidden when the profile is in read-only mode.
        AppGlobals.Functions.BotonVisible(Me.tsCatalogo, StringTable.GetString(-943586538), Not Me.perfilReportes.ModoLectura, False)

    End Sub


    ''' <summary>
    ''' Only index 0 has a branch, and Cargar always passes 0. It builds everything the form needs
    ''' once: tab button, toolbar, option panels, profile, lists, summary columns and the field
    ''' list.
    ''' </summary>
    Private Sub mostrarGrupo(ByVal Indice As Long)

        Select Case Indice
            Case 0
                Dim mFichas As objFichas.Fichas = ObtenerFichas()
                ' Adds this form's tab button to the fichas collection and hands the collection
                ' back through EstablecerFichas.
                Call AppGlobals.AddToolStripButtonFor(Me.Nombre, mFichas, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)

                'Barra de herramientas del catálogo
                If Me.tsCatalogo.Items.Count = 0 Then
                    AppGlobals.AddToolStripSeparator(Me.tsCatalogo, StringTable.GetString(-943663200), String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Me.tsCatalogo, StringTable.GetString(-943587137), 33, StringTable.GetString(-943587137), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(Me.tsCatalogo, StringTable.GetString(-943682002), String.Empty)

                    ' The two object types get the same button caption with a different image and
                    ' tooltip.
                    Select Case TipoObjeto
                        Case dcTipoObjeto.Documento
                            AppGlobals.AddToolStripButton(String.Empty, Me.tsCatalogo, StringTable.GetString(-943682526), 14, StringTable.GetString(-943663214), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                        Case dcTipoObjeto.Documento + 1
                            AppGlobals.AddToolStripButton(String.Empty, Me.tsCatalogo, StringTable.GetString(-943682526), 42, StringTable.GetString(-943645498), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    End Select

                    ' The tools button is added only for Documento, and only when the company
                    ' holds at least one of the two permissions checked here.
                    If TipoObjeto = dcTipoObjeto.Documento AndAlso (LicenseManager.HasPermission(StringTable.GetString(-943618395), Empresa) Or LicenseManager.HasPermission(StringTable.GetString(-943618330), Empresa)) Then
                        AppGlobals.AddToolStripSeparator(Me.tsCatalogo, StringTable.GetString(-943639449), String.Empty)
                        AppGlobals.AddToolStripButton(String.Empty, Me.tsCatalogo, StringTable.GetString(-943605816), 23, StringTable.GetString(-943605816), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    End If

                    AppGlobals.AddToolStripButton(String.Empty, Me.tsCatalogo, StringTable.GetString(-943648226), 15, StringTable.GetString(-943648226), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(Me.tsCatalogo, StringTable.GetString(-943671815), String.Empty)
                    AppGlobals.AddReportMenuItems(Me.tsCatalogo, AddressOf BarraBotonClick, String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Me.tsCatalogo, StringTable.GetString(-943657894), 31, StringTable.GetString(-943657894), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(Me.tsCatalogo, StringTable.GetString(-943587117), String.Empty)
                    ' This button has no click handler. The four entries after it pass its caption
                    ' and a last argument of 3, which ties them to it.
                    AppGlobals.AddToolStripButton(String.Empty, Me.tsCatalogo, StringTable.GetString(-943587102), 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)
                    AppGlobals.AddToolStripButton(String.Empty, Me.tsCatalogo, StringTable.GetString(-943587085), 34, StringTable.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    AppGlobals.AddToolStripSeparator(Me.tsCatalogo, StringTable.GetString(-943586556), StringTable.GetString(-943587102))
                    AppGlobals.AddToolStripButton(String.Empty, Me.tsCatalogo, StringTable.GetString(-943586538), 6, StringTable.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    AppGlobals.AddToolStripButton(String.Empty, Me.tsCatalogo, StringTable.GetString(-943586499), 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                End If

                'Los paneles de opciones pasan al fondo
                Dim i As Integer = 0
                ' Giving a control a new Parent removes it from Me.Controls, so later controls
                ' shift down one index. i is stepped back to read the same index again. Example:
                ' moving index 2 shifts the old index 3 to 2, and the loop then rechecks 2.
                Do While i <= Me.Controls.Count - 1
                    Dim mControl As Control = Me.Controls(i)
                    If TypeOf mControl Is Panel AndAlso mControl.Name.Contains(StringTable.GetString(-943599054)) Then
                        mControl.BackColor = AppGlobals.ColorPalette.FondoMarco
                        ' The option panels now live hidden in pnlFondoTotal. BotonAplicado looks
                        ' them up there, and ocultarBotones hides them there.
                        mControl.Parent = Me.pnlFondoTotal
                        mControl.Hide()
                        mControl.BringToFront()
                        i -= 1
                    End If
                    i += 1
                Loop

                Me.perfilReportes = New frmPerfilreporte
                ' The handlers are attached before Cargar and CargarReporte run, so any event
                ' those calls raise already reaches this form.
                AddHandler Me.perfilReportes.GeneralHabilitado, AddressOf GeneralHabilitado
                AddHandler Me.perfilReportes.CambiarReporte, AddressOf perfilReportes_CambiarReporte
                AddHandler Me.perfilReportes.Modificado, AddressOf perfilReportes_Modificado
                ' Profile name is NOMBRE_PERFIL, a separator and the type number: for a type value
                ' of 5 it ends in the separator followed by "5".
                Me.perfilReportes.Cargar(NOMBRE_PERFIL & StringTable.GetString(-943716936) & CStr(CInt(TipoObjeto)), Empresa, 0)
                ' Indice is 0 on this path, so the report index passed is 0.
                Me.perfilReportes.CargarReporte(-Indice)

                Me.ocxBuscar1.Cargar(True)

                With Me.ocxComandos1
                    .Iniciar(My.Application.Info, Empresa, Nombre, Me.pnlFondoTotal, tltAyuda)

                    Select Case TipoObjeto
                        Case dcTipoObjeto.Documento
                            ' The report list uses a different selection type code for each object
                            ' type. Its other settings are the same.
                            Me.lst_Reporte = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943620765), 1, CType(15, tsgTipoSeleccion), String.Empty, False, Me.perfilReportes, 100, String.Empty, False)
                        Case dcTipoObjeto.Documento + 1
                            Me.lst_Reporte = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943620765), 1, CType(41, tsgTipoSeleccion), String.Empty, False, Me.perfilReportes, 100, String.Empty, False)
                    End Select

                    ' The lists are created in chain order: each later list takes the current
                    ' filter of the one before it as its starting filter, so each list must exist
                    ' before the next one is created.
                    Me.lst_Periodo = .AgregarComando(AddressOf GeneralHabilitado, "Sistema de Grupos", 2, CType(47, tsgTipoSeleccion), String.Empty, False, Me.perfilReportes, 100, String.Empty, False)
                    Me.lst_Ejercicio = .AgregarComando(AddressOf GeneralHabilitado, "Empresas", 3, CType(48, tsgTipoSeleccion), Me.lst_Periodo.FiltroSeleccionado(StringTable.GetString(-943700982)), False, Me.perfilReportes, 100, String.Empty, False)
                    Me.lst_DatosCaptura = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943692469), 4, CType(49, tsgTipoSeleccion), Me.lst_Ejercicio.FiltroSeleccionado(StringTable.GetString(-943662848)), False, Me.perfilReportes, 100, String.Empty, False)
                    Me.lst_Campos = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943586388), 6, CType(0, tsgTipoSeleccion), String.Empty, False, Me.perfilReportes, 100, String.Empty, False)

                    AddHandler Me.lst_Periodo.TodoSeleccionado, AddressOf ValidacionListahabilitada
                    AddHandler Me.lst_Ejercicio.TodoSeleccionado, AddressOf ValidacionListahabilitada
                    AddHandler Me.lst_Campos.UnSeleccionado, AddressOf ValidacionListaEstaImpresion
                End With

                Me.tc_Registros.TabPages("tp_Todos").Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "tc_Registros", 1, String.Empty)

                'C O L U M N A S
                AppGlobals.AddGridColumn(Nombre, Me.dgvListados, StringTable.GetString(-943586371), 0, 200, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, Me.dgvListados, StringTable.GetString(-943706520), 13, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, 0, String.Empty)

                configurarRbCliente()

                ' Must exist before the tcColumnas call below, which stores and looks up group
                ' grids in it.
                Me.mTotalesFiltro = New Collection

                With Me.lst_Campos

                    .IniciarCargaManual()

                    Dim tc As celTotalFiltro
                    ' A group grid is created here only to read its columns. Every group grid gets
                    ' its columns through the same steps in tcColumnas, so an index taken here is
                    ' used for all of them, both by tcColumnas and by
                    ' ValidacionListaEstaImpresion.
                    tc = tcColumnas(StringTable.GetString(-943587137), String.Empty)
                    For Each mColumnas As DataGridViewColumn In tc.Filtro.Columns

                        Dim mDescripcion As String

                        mDescripcion = mColumnas.HeaderText
                        ' Columns with no header text, such as the hidden static ones, are left
                        ' out of the field list.
                        If mDescripcion.Length > 0 Then 'NO METER LAS VACIAS
                            .AgregarElementoManual(mColumnas.Index, mDescripcion, 0)

                        End If
                    Next

                    ' True disposes the probe grid built above and clears dgvListados, so the
                    ' first cmdModificar starts with no groups.
                    BorradoElementosTotalesFiltro(True)

                    .TerminarCargaManual()
                End With

                ' The profile hooks the controls in Panel1 (the radio buttons). QuitarEventos in
                ' BorrarPrincipal undoes this. The save state starts as False.
                Me.perfilReportes.AgregarEventos(Me.Panel1)
                Me.perfilReportes.EstadoGuardar(False)
        End Select

    End Sub
    ''' <summary>
    ''' Reloads every list from the newly loaded report in chain order, then syncs the radio buttons
    ''' and command states. It is called from perfilReportes_CambiarReporte before cmdModificar
    ''' runs.
    ''' </summary>
    Private Sub bntCargar()

        With Me
            .lst_Reporte.Recargar()
            .lst_Periodo.Recargar()
            .lst_Ejercicio.Recargar()
            .lst_DatosCaptura.Recargar()
            .lst_Campos.Recargar()
            .configurarRbCliente()

        End With
    End Sub

    ''' <summary>
    ''' Returns early on a disposed form and runs the base handler first. It then compares the
    ''' button name with string table entries. Actions on a single record use DataGridDetail(True),
    ''' which gives a grid only when the tab's grid has Tag 1. The copy and print actions accept any
    ''' grid.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)

        If Me.IsDisposed Then Exit Sub

        MyBase.BotonClick(mNombre, IndiceContenido)


        Select Case mNombre

            Case StringTable.GetString(-943648226)
                cmdModificar()

            Case StringTable.GetString(-943682526)
                If Me.DataGridDetail(True) IsNot Nothing Then abrirFichaTabla(Me.DataGridDetail(True))

            Case StringTable.GetString(-943617441)
                ' The three copy actions differ only in the two Boolean flags passed to
                ' CopiarListado.
                If Me.DataGridDetail(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(Me.DataGridDetail(False), True, True)

            Case StringTable.GetString(-943617426)
                If Me.DataGridDetail(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(Me.DataGridDetail(False), False, False)

            Case StringTable.GetString(-943617411)
                If Me.DataGridDetail(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(Me.DataGridDetail(False), False, True)

            Case StringTable.GetString(-943657894)
                If Me.DataGridDetail(False) IsNot Nothing Then imprimirListado(Me.DataGridDetail(False))
            Case StringTable.GetString(-943587137)
                ' Switches to the first tab.
                Me.tc_Registros.SelectedTab = Me.tc_Registros.TabPages(0)
            Case StringTable.GetString(-943587085)
                Me.perfilReportes.AbrirReporte(Me)

            Case StringTable.GetString(-943586538)
                Me.perfilReportes.GuardarReporte()

            Case StringTable.GetString(-943586499)
                Me.perfilReportes.GuardarComo(Me, True)

            Case StringTable.GetString(-943605816)
                abrirHerramientas()

        End Select
    End Sub


    ''' <summary>
    ''' Also attached to every group grid in tcColumnas, yet it works on DataGridDetail(False), the
    ''' grid on the selected tab, not on sender. A grid with Tag 1 opens the clicked record. Any
    ''' other grid takes the Tag of the clicked dgvListados row as a key into mTotalesFiltro and
    ''' switches to that group's tab.
    ''' </summary>
    Private Sub dgvListados_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvListados.CellDoubleClick

        'Se le da doble clic en la fila del encabezado
        If e.RowIndex < 0 Then Exit Sub

        If CByte(Me.DataGridDetail(False).Tag) = 1 Then
            abrirFichaTabla(Me.DataGridDetail(False))

        Else
            Dim IndiceTotal As Object

            IndiceTotal = CStr(Me.dgvListados.Rows(e.RowIndex).Tag)

            ' Both a missing tag and an empty tag end here, before the collection lookup.
            If IndiceTotal Is Nothing Then Exit Sub

            If CStr(IndiceTotal).Length = 0 Then Exit Sub
            Me.tc_Registros.SelectedTab = DirectCast(Me.mTotalesFiltro(CStr(IndiceTotal)), celTotalFiltro).Tab

        End If
    End Sub


    Private Sub dgvListados_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvListados.KeyDown

        'Con Enter se abre la ficha del renglón seleccionado
        Select Case e.KeyCode
            Case Keys.Enter
                If Me.DataGridDetail(True) IsNot Nothing Then abrirFichaTabla(Me.DataGridDetail(True))
                ' Enter would otherwise move the grid's selection down one row before the record
                ' opens.
                e.SuppressKeyPress = True
        End Select


    End Sub


    ''' <summary>
    ''' Does nothing when the form never finished loading. The profile is unhooked before Dispose,
    ''' and the group grids are released before the lists. Each list reference is set to Nothing
    ''' after disposal, and the base class runs last.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()

        If Me.Cargado = False Then Exit Sub

        ' Libera los eventos del perfilreportes
        Me.perfilReportes.QuitarEventos(Me.Panel1)
        RemoveHandler Me.perfilReportes.GeneralHabilitado, AddressOf GeneralHabilitado
        RemoveHandler Me.perfilReportes.CambiarReporte, AddressOf perfilReportes_CambiarReporte
        RemoveHandler Me.perfilReportes.Modificado, AddressOf perfilReportes_Modificado

        Me.perfilReportes.Dispose()

        RemoveHandler Me.lst_Campos.UnSeleccionado, AddressOf Me.ValidacionListaEstaImpresion

        ' True removes every group grid whatever its Revisado flag, unhooks the shared grid
        ' handlers and clears the summary rows.
        BorradoElementosTotalesFiltro(True)

        Me.lst_Reporte.Dispose()
        Me.lst_Ejercicio.Dispose()
        Me.lst_DatosCaptura.Dispose()
        Me.lst_Periodo.Dispose()
        Me.lst_Campos.Dispose()

        Me.lst_Campos = Nothing
        Me.lst_Reporte = Nothing
        Me.lst_Periodo = Nothing
        Me.lst_Ejercicio = Nothing
        Me.lst_DatosCaptura = Nothing


        If Me.herramientas IsNot Nothing Then
            Me.herramientas.Dispose()

        End If


        MyBase.BorrarPrincipal() 'Borrar datos de ventana

    End Sub

    ''' <summary>
    ''' The option panel is found by the same name prefix used in mostrarGrupo plus the command
    ''' name, searching only the direct children of pnlFondoTotal. ocxComandos1.Posicion places it
    ''' according to the panel's width, and it is then shown on top.
    ''' </summary>
    Private Sub BotonAplicado(ByVal mNombre As String) Handles ocxComandos1.BotonAplicado

        Dim BotonInsertar As Control

        BotonInsertar = Me.pnlFondoTotal.Controls.Find(StringTable.GetString(-943599054) & mNombre, False)(0)

        BotonInsertar.Select()

        Dim pnt As Point = Me.ocxComandos1.Posicion(mNombre, BotonInsertar.Width)

        If BotonInsertar IsNot Nothing Then

            BotonInsertar.Location = pnt
            BotonInsertar.Show()
            BotonInsertar.BringToFront()
        End If

    End Sub


    ''' <summary>
    ''' Escape hides every option panel and also clears UltimoMostrado. Returning True marks the key
    ''' as handled, and all other keys go to the base class.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            Case Keys.Escape
                ocultarBotones(True)

                Return True
            Case Else

                Return MyBase.AplicacionTecla(mControl, keydata)
        End Select


    End Function


    ''' <summary>
    ''' Raised by ocxComandos1. It hides the panels but keeps UltimoMostrado, unlike Escape.
    ''' </summary>
    Private Sub ocultarButtones() Handles ocxComandos1.OcultarTodo

        ocultarBotones(False)
    End Sub

    ''' <summary>
    ''' Hides only Panels whose name contains the option-panel prefix. Other controls in
    ''' pnlFondoTotal stay as they are. quitarUltimo also clears the command control's record of the
    ''' last panel shown.
    ''' </summary>
    Private Sub ocultarBotones(ByVal quitarUltimo As Boolean)
        For Each BotonOcultar As Control In Me.pnlFondoTotal.Controls
            If TypeOf BotonOcultar Is Panel Then

                If BotonOcultar.Name.Contains(StringTable.GetString(-943599054)) Then BotonOcultar.Hide()
            End If
        Next

        If quitarUltimo Then
            Me.ocxComandos1.UltimoMostrado = String.Empty
        End If
    End Sub

    Private Sub cmdModificar()

        ocultarBotones(True)

        ' Profile value "1" (default 1) is the same value that selects the radio button in
        ' configurarRbCliente. Any value other than 1 adds the combined grid.
        Dim intValor As Integer = CInt(Me.perfilReportes.LeerValor("1", 1))

        If variableanteriorcolumnas <> intValor Then
            BorradoElementosTotalesFiltro(True)

        End If


        variableanteriorcolumnas = intValor

        variableanteriorcolumnas = intValor

        ' Resets the existing groups in place. Groups that were not dropped above keep their grids
        ' and tabs.
        reiniciarTotales()

        ' For values other than 1, the combined grid is fetched here so tcColumnas marks it
        ' Revisado. That keeps it through the BorradoElementosTotalesFiltro(False) pass after
        ' loading. CrearColumnasEjes fills it later.
        If intValor <> 1 Then
            tcColumnas(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54))
        End If

        Dim strTabla As String = String.Empty

        ' Any other object type leaves strTabla empty.
        Select Case TipoObjeto
            Case dcTipoObjeto.Documento
                strTabla = StringTable.GetString(-943624433)
            Case dcTipoObjeto.Documento + 1
                strTabla = StringTable.GetString(-943624417)
        End Select

        ' The chain lists are reloaded from their parent's current filter before their own filters
        ' are read into the query.
        Me.lst_Ejercicio.Cargar(Me.lst_Periodo.FiltroSeleccionado(StringTable.GetString(-943700982)), False, False)
        Me.lst_DatosCaptura.Cargar(Me.lst_Ejercicio.FiltroSeleccionado(StringTable.GetString(-943662848)), False, False)

        Dim strFiltroPeriodoEjercicio As String = StringTable.GetString(-943571706)
        Dim strFiltroColumna As String = StringTable.GetString(-943571679)

        ' The report condition is used only when lst_Reporte.Seleccionado(-1) is False. It
        ' combines the type number, the company and the report list's filter. Otherwise the
        ' default text from the table stays.
        If Not Me.lst_Reporte.Seleccionado(-1) Then
            strFiltroPeriodoEjercicio = StringTable.GetString(-943571658) & CStr(CInt(TipoObjeto)) & StringTable.GetString(-943571543) & CStr(Empresa) & StringTable.GetString(-943584243) & Me.lst_Reporte.FiltroSeleccionado(StringTable.GetString(-943571523)) & StringTable.GetString(-943584240)
        End If

        ' The column condition joins the filters of the three chain lists, and is used only when
        ' lst_Periodo.Seleccionado(-1) is False.
        If Not Me.lst_Periodo.Seleccionado(-1) Then
            strFiltroColumna = StringTable.GetString(-943571511) & Me.lst_Periodo.FiltroSeleccionado(StringTable.GetString(-943571908)) & Me.lst_Ejercicio.FiltroSeleccionado(StringTable.GetString(-943571896)) & Me.lst_DatosCaptura.FiltroSeleccionado(StringTable.GetString(-943571900)) & StringTable.GetString(-943571888)
        End If

        Dim SQLstr As String

        SQLstr = StringTable.GetString(-943571847) & strFiltroPeriodoEjercicio & strFiltroColumna & StringTable.GetString(-943571146) & CStr(Empresa) & StringTable.GetString(-943619118) & strTabla & StringTable.GetString(-943570950)

        Dim strCtasOrConsec As String
        Dim intCont As Integer
        Dim tcNuevo As celTotalFiltro
        Dim grdNuevo As DataGridViewRow
        Dim objCelda As DataGridViewCellCollection
        Dim intColumna As Integer
        Dim intDato As Integer
        Dim x As Integer

        'LLENANDO EL PRIMER GRID DE TODOS
        estadoActualizaciones(1)


        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm())
        AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583660))
        AppGlobals.Functions.Avanzar()

        Using dt As DataTable = AppGlobals.Connection.Consultar(SQLstr, True)

            AppGlobals.Functions.TerminarProgreso()

            ' The progress bar gets one step per 200 rows, advanced on each 200th row below. With
            ' 450 rows it gets Int(2.25) = 2 steps, advanced at rows 200 and 400.
            AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(dt.Rows.Count / 200)), Me.FindForm())
            AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583621))

            ' Collects every client ID from the result into one list string: an opening part, then
            ' a separator and the ID for each row, then a closing part. The totals for all clients
            ' then come back in one query instead of one query per client.
            strCtasOrConsec = StringTable.GetString(-943672130)

            For Each dr As DataRow In dt.Rows
                strCtasOrConsec &= StringTable.GetString(-943717017) & CStr(CLng(dr(StringTable.GetString(-943717056))))
            Next

            strCtasOrConsec &= StringTable.GetString(-943695351)

            'OBTENER EN UNA SOLA CONSULTA LOS TOTALES DE ACUERDO A LA CONSULTA OBTENIDA
            Using dtDef As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943571389) & strCtasOrConsec & StringTable.GetString(-943670263) & 2 & StringTable.GetString(-943660867), True)

                intCont = 0

                For Each drMaestro As DataRow In dt.Rows

                    intCont += 1
                    If intCont Mod 200 = 0 Then AppGlobals.Functions.Avanzar()

                    tcNuevo = Nothing

                    ' Option 1 puts every row into one group. The other options have no grouping
                    ' of their own here, so their rows go to that group as well.
                    Select Case intValor
                        Case Else
                            ' Every client goes to the one group key named here. The first call
                            ' creates its grid and later calls return it from mTotalesFiltro.
                            tcNuevo = Me.tcColumnas(StringTable.GetString(-943586371), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 36))
                    End Select

                    With tcNuevo
                        ' Raising RowCount appends an empty row, which is then taken as the last
                        ' row.
                        .Filtro.RowCount += 1
                        grdNuevo = .Filtro.Rows(.Filtro.Rows.Count - 1)
                        objCelda = grdNuevo.Cells

                        ' Fills the cells whose column name matches a field of the client's
                        ' record.
                        llenarDatosCliente(grdNuevo.Cells, drMaestro)

                        ' A failure anywhere in the totals for one client is ignored. That row
                        ' keeps the values set before the failure, and loading goes on.
                        Try
                            ' Selects the totals rows that carry this client's ID, converted
                            ' through CLng.
                            Dim drTotales() As DataRow = dtDef.Select(StringTable.GetString(-943656798) & CStr(CLng(drMaestro(StringTable.GetString(-943717056)))))

                            For Each drDef As DataRow In drTotales
                                ' Only definitions that got a column in tcColumnas are written.
                                ' Rows for any other definition ID are skipped.
                                If tcNuevo.Filtro.Columns.Contains(StringTable.GetString(-943692235) & CStr(CLng(drDef(StringTable.GetString(-943717558))))) Then
                                    Try
                                        ' The stored value passes through
                                        ' LicenseManager.DecodeCipherText. If that fails, the cell
                                        ' is left empty instead of stopping the load.
                                        objCelda(StringTable.GetString(-943692235) & CStr(CLng(drDef(StringTable.GetString(-943717558))))).Value = LicenseManager.DecodeCipherText(CStr(drDef(StringTable.GetString(-943718184))))
                                    Catch exCelda As Exception
                                        objCelda(StringTable.GetString(-943692235) & CStr(CLng(drDef(StringTable.GetString(-943717558))))).Value = String.Empty
                                    End Try

                                    intColumna = tcNuevo.Filtro.Columns(StringTable.GetString(-943692235) & CStr(CLng(drDef(StringTable.GetString(-943717558))))).Index

                                    ' Up to six sub-columns follow a main column, and the walk
                                    ' stops at the next main column or at the grid's last column.
                                    ' Example: main column at index 20 in a grid of 30 columns
                                    ' gives x from 21 to 26.
                                    For x = intColumna + 1 To Math.Min(intColumna + 6, tcNuevo.Filtro.Columns.Count - 1)
                                        If tcNuevo.Filtro.Columns(x).Name.Contains(StringTable.GetString(-943692235)) Then Exit For

                                        ' The number after the separator in the sub-column name
                                        ' picks the record field with the same number. A column
                                        ' whose name ends in the separator and 3 reads field 3.
                                        intDato = CInt(tcNuevo.Filtro.Columns(x).Name.Substring(tcNuevo.Filtro.Columns(x).Name.IndexOf(StringTable.GetString(-943716936)) + 1))

                                        Try
                                            objCelda(x).Value = LicenseManager.DecodeCipherText(CStr(drDef(StringTable.GetString(-943698161) & CStr(intDato))))
                                        Catch exDato As Exception
                                            objCelda(x).Value = String.Empty
                                        End Try

                                        If x >= tcNuevo.Filtro.Columns.Count - 1 Then Exit For
                                    Next
                                End If
                            Next
                        Catch ex As Exception
                        End Try

                        objCelda = Nothing

                        With .Linea.Cells
                            ' The group's Linea row counts its clients: its count cell goes up by
                            ' 1 for each row added.
                            .Item(StringTable.GetString(-943711212)).Value = CDec(.Item(StringTable.GetString(-943711212)).Value) + 1
                        End With

                        ' The row keeps the client ID as Long. CrearColumnasEjes copies this tag
                        ' into the combined grid.
                        .Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(drMaestro(StringTable.GetString(-943717056)))
                    End With

                Next

                AppGlobals.Functions.TerminarProgreso()
            End Using
        End Using

        ' False drops only groups whose Revisado is False. tcColumnas sets it to True on each
        ' group it returned during this run.
        BorradoElementosTotalesFiltro(False)

        LDA_SumarColumna()

        ' The combined grid is built only after every group has its sum line, because it copies
        ' those rows as well.
        If intValor <> 1 Then
            CrearColumnasEjes()
        End If

        'Actualizar el estado de los grids
        estadoActualizaciones(2)

    End Sub

    ''' <summary>
    ''' An ID of 0 from ItemID means no record, and nothing opens. Otherwise the record form opens
    ''' with this form's object type.
    ''' </summary>
    Private Sub abrirFichaTabla(ByVal dgv As DataGridView)

        Dim mItemID As Long = AppGlobals.Functions.ItemID(dgv)

        If mItemID = 0 Then Exit Sub

        Call AppGlobals.OpenFormByName(StringTable.GetString(-943669383), Empresa, mItemID, TipoObjeto, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' Cancelar stays True unless a record is opened. Valor 1 moves the selection up one row and
    ''' Valor 2 moves it down one row, stopping at either end: with row 0 selected, Valor 1 leaves
    ''' Cancelar True. Any other Valor reopens the selected row.
    ''' </summary>
    Private Sub rdLimiteCargaGrid(ByVal Valor As Byte, ByRef Cancelar As Boolean)
        Cancelar = True
        If DataGridDetail(True) Is Nothing Then Exit Sub

        If Me.DataGridDetail(True).SelectedRows().Count = 0 Then Exit Sub

        Dim mRenglon As Integer
        mRenglon = Me.DataGridDetail(True).SelectedRows(0).Index

        'BUSCAR RENGLON
        Select Case Valor
            Case 1
                If mRenglon - 1 < 0 Then Exit Sub
                mRenglon = mRenglon - 1
            Case 2
                If mRenglon + 1 > Me.DataGridDetail(True).RowCount - 1 Then Exit Sub
                mRenglon = mRenglon + 1
        End Select

        'MOVER
        Me.DataGridDetail(True).SelectedRows(0).Selected = False
        Me.DataGridDetail(True).Rows(mRenglon).Selected = True

        Me.abrirFichaTabla(Me.DataGridDetail(True))
        Cancelar = False

    End Sub

    ''' <summary>
    ''' Collection indexes start at 1, and Remove(x) shifts the next item into x, so x is stepped
    ''' back. Example: removing item 2 of 3 moves item 3 to 2, and the loop rechecks 2. With True,
    ''' every group is removed, and the collection and summary rows are cleared as well.
    ''' </summary>
    Private Sub BorradoElementosTotalesFiltro(ByVal borraraseleccion As Boolean)

        Dim x As Integer = 1
        Do While x <= Me.mTotalesFiltro.Count

            With DirectCast(Me.mTotalesFiltro(x), celTotalFiltro)
                If .Revisado = False Or borraraseleccion = True Then

                    ' The shared grid handlers attached in tcColumnas are removed before the group
                    ' is disposed.
                    RemoveHandler .Filtro.CellDoubleClick, AddressOf dgvListados_CellDoubleClick

                    RemoveHandler .Filtro.KeyDown, AddressOf dgvListados_KeyDown

                    .Dispose()

                    Me.mTotalesFiltro.Remove(x)
                    x -= 1


                End If

            End With

            x += 1
        Loop

        If borraraseleccion Then
            Me.mTotalesFiltro.Clear()
            Me.dgvListados.Rows.Clear()
        End If


        AppGlobals.Functions.LimpiarMemoria()


    End Sub

    ''' <summary>
    ''' Fills the cells of a client's row whose column names are fields of the client's record.
    ''' </summary>
    Private Sub llenarDatosCliente(ByVal celdas As DataGridViewCellCollection, ByVal drCliente As DataRow)
        ' A cell gets a value only when its column name equals a field name in the record. Every
        ' other cell is left as it was.
        For Each celda As DataGridViewCell In celdas
            If drCliente.Table.Columns.Contains(celda.OwningColumn.Name) Then celda.Value = drCliente(celda.OwningColumn.Name)
        Next
    End Sub

    ''' <summary>
    ''' Returns the group grid for a key, creating it on first use. An empty key or name falls back
    ''' to the same system text. Spaces in the key become underscores, so "Grupo A" and "Grupo_A"
    ''' give the same group. Every call marks the group Revisado.
    ''' </summary>
    Private Function tcColumnas(ByVal indiceTotal As String, ByVal nombreFiltro As String) As celTotalFiltro

        If indiceTotal.Length = 0 Then indiceTotal = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 40)

        If nombreFiltro.Length = 0 Then nombreFiltro = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 40)

        indiceTotal = indiceTotal.Replace(" "c, "_"c)

        If Me.mTotalesFiltro.Contains(indiceTotal.Replace(" "c, "_"c)) = False Then

            tcColumnas = New celTotalFiltro(Me.tc_Registros, Me.dgvListados, indiceTotal, nombreFiltro, -1)

            With tcColumnas
                ' The grid carries the name "dgvListados" only while its columns are added. It is
                ' renamed to the group key after that.
                .Filtro.Name = "dgvListados"

                'Creamos sus columnas estáticas (todas)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692747), 1, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943686942), 2, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943686924), 3, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692518), 4, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692524), 5, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943572692), 6, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943572675), 7, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692469), 8, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692455), 14, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Empresas", 9, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Sistema de Grupos", 10, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692414), 11, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943619999), 12, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692696), 15, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943572662), 16, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)

                'Agregar las columnas del cross-table
                Using dtColumns As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943572646) & CStr(Empresa) & StringTable.GetString(-943670263) & 2 & StringTable.GetString(-943660867), True)
                    For Each dr As DataRow In dtColumns.Rows
                        AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692235) & CStr(CLng(dr(StringTable.GetString(-943717056)))), 0, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, StringTable.GetString(-943572602) & CStr(dr(StringTable.GetString(-943717029))))
                        For i As Integer = 1 To 6
                            If CInt(dr(StringTable.GetString(-943698700) & CStr(i))) > 0 Then
                                AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943572568) & CStr(CLng(dr(StringTable.GetString(-943717056)))) & StringTable.GetString(-943716936) & CStr(i), 0, 100, DataGridViewContentAlignment.NotSet, CType(CByte(dr(StringTable.GetString(-943698700) & CStr(i))), tvTipoCampo), 0, CStr(dr(StringTable.GetString(-943698161) & CStr(i))))
                            End If
                        Next
                    Next
                End Using

                .Filtro.Name = indiceTotal

                ' The same handlers as the summary grid. BorradoElementosTotalesFiltro removes
                ' them before disposal.
                AddHandler .Filtro.CellDoubleClick, AddressOf dgvListados_CellDoubleClick
                AddHandler .Filtro.KeyDown, AddressOf dgvListados_KeyDown

                Dim Lvi As ListViewItem

                For Each c As DataGridViewColumn In .Filtro.Columns
                    ' Columns tagged -1 are always hidden. The field-list pass below cannot show
                    ' them either, because it requires a Tag above -1.
                    If CInt(c.Tag) = -1 Then
                        c.Visible = False
                    End If
                Next

                For Each Lvi In Me.lst_Campos.Lista.Items
                    ' Each field-list item's Tag is read as a column index, and its checked state
                    ' sets that column's visibility.
                    .Filtro.Columns(CInt(Lvi.Tag)).Visible = Lvi.Checked And CInt(.Filtro.Columns(CInt(Lvi.Tag)).Tag) > -1
                Next

            End With

            ' Stored under the key with spaces already replaced, so later calls find it through
            ' Contains.
            Me.mTotalesFiltro.Add(tcColumnas, indiceTotal)

        Else

            tcColumnas = DirectCast(Me.mTotalesFiltro(indiceTotal), celTotalFiltro)

        End If
        tcColumnas.Revisado = True

        Return tcColumnas

    End Function

    ''' <summary>
    ''' Returns the first control on the selected tab as a grid, or Nothing when the tab has no
    ''' controls. With GridDetail True, the grid is returned only when its Tag is 1. The first
    ''' control of every tab is expected to be a DataGridView.
    ''' </summary>
    Private Function DataGridDetail(ByVal GridDetail As Boolean) As DataGridView

        DataGridDetail = Nothing
        If Me.tc_Registros.SelectedTab.Controls.Count = 0 Then Exit Function

        Dim mControl As Control = Me.tc_Registros.SelectedTab.Controls(0)
        If (CType(DirectCast(mControl, DataGridView).Tag, Byte) = 1) Or GridDetail = False Then _
            DataGridDetail = DirectCast(mControl, DataGridView)

    End Function

    ''' <summary>
    ''' 1 suspends layout, and any other value resumes it. Both dgvListados and every group grid in
    ''' the collection are covered.
    ''' </summary>
    Private Sub estadoActualizaciones(ByVal mIndice As Byte)
        Dim mTotales As celTotalFiltro

        If mIndice = 1 Then
            Me.dgvListados.SuspendLayout()
        Else
            Me.dgvListados.ResumeLayout()
        End If

        For Each mTotales In Me.mTotalesFiltro

            If mIndice = 1 Then
                mTotales.Filtro.SuspendLayout()
            Else
                mTotales.Filtro.ResumeLayout()
            End If

        Next
    End Sub

    ''' <summary>
    ''' The summary grid sums its currency column into a new sum line. Each group grid gets a sum
    ''' line with an empty column list. The row index passed is the one just added.
    ''' </summary>
    Private Sub LDA_SumarColumna()

        Dim mTotales As celTotalFiltro


        Dim strColumnas(0) As String
        strColumnas(0) = StringTable.GetString(-943706520)

        AppGlobals.Functions.AgregarLineaSuma(Me.dgvListados, StringTable.GetString(-943586371), 0)

        AppGlobals.Functions.ProcesarColumnaSuma(Me.dgvListados, strColumnas, Me.dgvListados.RowCount - 1, StringTable.GetString(-943586371), 0, Nothing)

        For Each mTotales In Me.mTotalesFiltro

            AppGlobals.Functions.AgregarLineaSuma(mTotales.Filtro, StringTable.GetString(-943686942), 0)

            Dim strColumnas2(-1) As String

            AppGlobals.Functions.ProcesarColumnaSuma(mTotales.Filtro, strColumnas2, mTotales.Filtro.RowCount - 1, StringTable.GetString(-943686942), 0, Nothing)


        Next

    End Sub

    Private Sub imprimirListado(ByVal dgv As DataGridView)

        Dim strColumnasSuma(-1) As String
        Dim strColumnasOcultas(-1) As String
        ' The print title joins the report name, the form caption and the tab's text. The grid's
        ' parent must be a TabPage.
        Dim strTitulo As String = Me.perfilReportes.NombreReporte & StringTable.GetString(-943718069) & Me.Text & StringTable.GetString(-943718069) & DirectCast(dgv.Parent, TabPage).Text

        Dim mImpresion As New GridPrinter(dgv, strTitulo, Empresa, True, strColumnasSuma, strColumnasOcultas, False)
        Try
            mImpresion.PrintOrPreview(AddressOf GeneralHabilitado, Me)
        Finally
            ' Dispose runs in Finally, so the printer is released even when printing throws.
            DirectCast(mImpresion, IDisposable).Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Removes one trailing row of dgvListados when it has any. Each group then resets itself.
    ''' </summary>
    Private Sub reiniciarTotales()

        Dim mTotales As celTotalFiltro

        If Me.dgvListados.RowCount > 0 Then
            Me.dgvListados.RowCount -= 1
        End If

        For Each mTotales In Me.mTotalesFiltro
            mTotales.Reiniciar()
        Next

    End Sub

    ''' <summary>
    ''' For an existing report, the header shows its name, the lists are reloaded, and the query
    ''' runs only when the report has a name. For a new report, another form opens with the negated
    ''' index. The Documento branch opens the name this form's Nombre property returns.
    ''' </summary>
    Private Sub perfilReportes_CambiarReporte(ByVal Nuevo As Boolean, ByVal IndiceReporte As Long)

        If Not Nuevo Then
            AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), StringTable.GetString(-943628425), Me.perfilReportes.NombreReporte, 0)

            bntCargar()

            If Me.perfilReportes.NombreReporte <> String.Empty Then cmdModificar()
        Else
            Select Case TipoObjeto
                Case dcTipoObjeto.Documento
                    AppGlobals.OpenFormByName(StringTable.GetString(-943574290), Empresa, -IndiceReporte, 0, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Case dcTipoObjeto.Documento + 1
                    AppGlobals.OpenFormByName(StringTable.GetString(-943572572), Empresa, -IndiceReporte, 0, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' The save button is enabled only while the profile reports that it was modified.
    ''' </summary>
    Private Sub perfilReportes_Modificado(ByVal Valor As Boolean)

        AppGlobals.Functions.BotonEnabled(Me.tsCatalogo, StringTable.GetString(-943586538), Valor)

    End Sub

    ''' <summary>
    ''' The search control gets the grid on the selected tab and the catalogue toolbar through its
    ''' ByRef arguments.
    ''' </summary>
    Private Sub BuscadorMaestro(ByRef dgvListado As DataGridView, ByRef tlBarra As ToolStrip) Handles ocxBuscar1.Buscar
        dgvListado = Me.DataGridDetail(False)
        tlBarra = Me.tsCatalogo
    End Sub

    Private Sub tc_Registros_Click(sender As Object, e As System.EventArgs) Handles tc_Registros.Click

        ' Focus moves to the new tab's grid, and the search text is cleared so that grid shows all
        ' its rows.
        Call AppGlobals.Functions.DarFoco(Me.tc_Registros.SelectedTab.Controls(0), False)

        Me.ocxBuscar1.Borrar(String.Empty)
        Me.ocxBuscar1.MostrarTodo(Me.DataGridDetail(False))

        Dim grid As DataGridView = Me.DataGridDetail(False)

        ' Turning the scroll bars off and back on makes the grid lay them out again for the new
        ' tab.
        grid.ScrollBars = ScrollBars.None
        grid.ScrollBars = ScrollBars.Both

        grid = Nothing
        Dim GridActivo As DataGridView = Me.DataGridDetail(False)
        Dim c As Integer

        If GridActivo.SelectedRows.Count > 0 Then
            ' FirstDisplayedCell accepts only a visible cell, so the loop takes the selected row's
            ' first visible cell and scrolls it into view.
            For c = 0 To GridActivo.ColumnCount - 1
                If GridActivo.SelectedRows(0).Cells(c).Visible Then
                    GridActivo.FirstDisplayedCell = GridActivo.SelectedRows(0).Cells(c)
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Acts only on the field list, and sets the column at mIndice in every group grid to the
    ''' item's checked state. The summary grid is left alone. The index matches because all group
    ''' grids share one column layout.
    ''' </summary>
    Private Sub ValidacionListaEstaImpresion(ByVal Valor As ocxListaComando, ByVal mIndice As Long, ByVal mSeleccionado As Boolean, ByVal Nombre As String)

        Select Case Valor.Name
            Case StringTable.GetString(-943586388)

                Dim totalFiltro As celTotalFiltro

                For Each totalFiltro In Me.mTotalesFiltro

                    With totalFiltro.Filtro.Columns(CInt(mIndice))
                        If .Visible <> mSeleccionado Then
                            .Visible = mSeleccionado
                        End If
                    End With
                Next
        End Select

    End Sub


    ''' <summary>
    ''' Builds the combined grid. For each other group it writes a header row with the group's tab
    ''' text, a copy of each of its rows, and a blank row. A total row comes last. Example: one
    ''' group of 3 rows gives header 0, rows 1 to 3 and blank row 4, and the final RowCount = Cont
    ''' cuts the blank row, leaving 4 rows before the total.
    ''' </summary>
    Private Sub CrearColumnasEjes()

        Dim intCont As Integer = 0
        Dim mTotal As celTotalFiltro

        For Each mTotal In Me.mTotalesFiltro
            If mTotal.NombreFiltro <> StringTable.GetString(-943586312) Then
                ' RowCount - 1 leaves out one row per group. LDA_SumarColumna adds a sum line to
                ' each group just before this runs.
                intCont += (mTotal.Filtro.RowCount - 1)

            End If
        Next


        If intCont < 0 Then intCont = 0


        'COLOREO DE COLUMNAS--------------------
        Dim ImagenGrid As Image
        ImagenGrid = AppGlobals.Functions.IconosEstado.Images(StringTable.GetString(-943584922))


        Dim Estilo As New DataGridViewCellStyle
        Dim Estilo1 As New DataGridViewCellStyle


        With Estilo
            .Font = New Font(Me.dgvListados.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With


        With Estilo1
            .Font = New Font(Me.dgvListados.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        End With

        AppGlobals.Functions.IniciarProgreso(1, True, intCont, Me.FindForm())

        ' The same key and name that cmdModificar used, so this returns the grid it already marked
        ' Revisado.
        Dim tcNuevo As celTotalFiltro = Me.tcColumnas(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54))


        Dim objCelda As DataGridViewCellCollection

        tcNuevo.Cont = -1

        tcNuevo.Filtro.RowCount = intCont


        For Each mtotales As celTotalFiltro In Me.mTotalesFiltro


            If mtotales.NombreFiltro <> StringTable.GetString(-943586312) Then

                tcNuevo.Cont += 1

                ' Makes sure the header row exists before its style is set.
                If tcNuevo.Filtro.RowCount < tcNuevo.Cont + 1 Then tcNuevo.Filtro.RowCount = tcNuevo.Cont + 1

                tcNuevo.Filtro.Rows(tcNuevo.Cont).DefaultCellStyle = Estilo


                objCelda = tcNuevo.Filtro.Rows(tcNuevo.Cont).Cells

                Dim cl As Integer

                ' Uses the source group's column count to index the combined grid's cells. This
                ' works because every group grid has the same columns.
                For cl = 0 To mtotales.Filtro.ColumnCount - 1
                    objCelda(cl).Style = Estilo
                    objCelda(cl).Value = String.Empty

                Next

                objCelda(StringTable.GetString(-943671572)).Value = mtotales.Tab.Text
                objCelda = Nothing

                'Descripcion de los subconceptos---

                With tcNuevo.Filtro
                    ' Space for the group's rows is added before they are copied, so each row at
                    ' Cont already exists.
                    .RowCount = .RowCount + mtotales.Filtro.RowCount
                End With

                For Each dr As DataGridViewRow In mtotales.Filtro.Rows
                    AppGlobals.Functions.Avanzar()

                    tcNuevo.Cont += 1

                    With tcNuevo.Filtro.Rows(tcNuevo.Cont)

                        .Tag = dr.Tag

                        For rw As Integer = 0 To dr.Cells.Count - 1


                            .Cells(rw).Value = dr.Cells(rw).Value
                            .Cells(rw).Tag = dr.Cells(rw).Tag
                        Next


                        ' Only the group's last row, its sum line, keeps its cell styles. Other
                        ' rows take the combined grid's styles.
                        If dr.Index = mtotales.Filtro.RowCount - 1 Then
                            For rw As Integer = 0 To dr.Cells.Count - 1
                                .Cells(rw).Style = dr.Cells(rw).Style
                            Next

                        End If

                    End With
                Next

                tcNuevo.Cont += 1
                tcNuevo.Filtro.RowCount = tcNuevo.Cont + 1

                objCelda = tcNuevo.Filtro.Rows(tcNuevo.Cont).Cells


            End If
        Next

        ' With no other groups, Cont stays -1 and is raised to 0, so the grid ends with no rows
        ' before its total line.
        If tcNuevo.Cont < 0 Then tcNuevo.Cont = 0

        tcNuevo.Filtro.RowCount = tcNuevo.Cont


        ' Agregar el renglón totales

        AppGlobals.Functions.AgregarLineaSuma(tcNuevo.Filtro, StringTable.GetString(-943672284), 0, Estilo)
        Dim strColumnas1(-1) As String

        ' intCont, the number of client rows, is passed to the summing call along with the total
        ' line's index.
        AppGlobals.Functions.ProcesarColumnaSuma(tcNuevo.Filtro, strColumnas1, tcNuevo.Filtro.RowCount - 1, StringTable.GetString(-943672284), intCont, Nothing)
        AppGlobals.Functions.TerminarProgreso()

    End Sub

    Protected Overrides Sub frmDatos_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        ' A False answer from the profile cancels the close. A report with no name is saved before
        ' the base handler runs.
        If Me.perfilReportes.ConfirmarReporte() = False Then
            e.Cancel = True
            Exit Sub
        End If

        If Me.perfilReportes.NombreReporte.Length = 0 Then Me.perfilReportes.GuardarReporte()
        MyBase.frmDatos_FormClosing(sender, e)

    End Sub

    Private Sub ValidacionListahabilitada(ByVal Valor As ocxListaComando, ByVal mHabilita As Boolean)
        Select Case Valor.Nombre
            Case "Sistema de Grupos"
                Me.ocxComandos1.BotonHabilitado("Empresas", Not mHabilita)
                Me.ocxComandos1.BotonHabilitado(StringTable.GetString(-943692469), Not mHabilita And Not Me.lst_Ejercicio.Seleccionado(-1))

            Case "Empresas"
                Me.ocxComandos1.BotonHabilitado(StringTable.GetString(-943692469), Not mHabilita And Not Me.lst_Periodo.Seleccionado(-1))

        End Select

    End Sub

    ''' <summary>
    ''' Needs a record grid (Tag 1) on the selected tab. An open tools window is reused: it gets the
    ''' current grid, is restored and is brought forward. Otherwise a new window is loaded with this
    ''' form's type, given the grid and shown.
    ''' </summary>
    Private Sub abrirHerramientas()
        If Me.DataGridDetail(True) Is Nothing Then Exit Sub

        If Me.herramientas IsNot Nothing AndAlso Me.herramientas.IsDisposed = False Then
            ' Se recupera y se trae al frente la forma
            Me.herramientas(StringTable.GetString(-943686942)) = Me.DataGridDetail(True)
            Me.herramientas.WindowState = FormWindowState.Normal
            Me.herramientas.Activate()
            Me.herramientas.Show()
            Return

        End If

        Me.herramientas = New frm_clHerramientas
        With Me.herramientas
            .Cargar(0, Empresa, 0, 0, 0, 0, Me.TipoObjeto, Nothing)
            Me.herramientas(StringTable.GetString(-943686942)) = Me.DataGridDetail(True)

            .Show()

        End With
    End Sub

End Class
