' Sets up the sales-progress report form. `InitializeReport(0)` builds everything once: the
' toolbar, the moved "tab" panels, the report profile and its event handlers, the two command
' bars, the date selector, the grid columns, the flow-name radio labels and the manually filled
' selection lists. It ends by restoring saved choices and clearing the profile's save state.
' `RefreshCommands` later reloads the six command lists and the date selector that
' `InitializeReport` stored in fields. `RestoreRadioSelections` is shared by both, so
' `_reportProfile` must already be loaded before either calls it.
Partial Public Class frm_rLaborVenta
    Inherits frmDatos

#Region "Declaraciones"


#End Region

#Region "Funcionalidad del Formulario"

    ''' <summary>
    ''' Only stage 0 does any work; any other value of etapa falls through the Select and leaves the
    ''' form untouched.
    ''' </summary>
    Private Sub InitializeReport(ByVal etapa As Long)
        Dim fichas As objFichas.Fichas
        Dim barra As ToolStrip
        Dim v As Integer
        Dim ctl As System.Windows.Forms.Control
        Dim grid As DataGridView
        Dim filtro As DrataLor.Estructuras.celTotalFiltro
        Dim d As DataGridViewColumn
        Dim tc As String
        Dim l As DrataLor.ocxListaComando

        Select Case etapa
            Case 0
                fichas = ObtenerFichas()
                ' The tab entry is registered on the fichas object first and then written back
                ' with EstablecerFichas, so the change only takes effect after that second call.
                AppGlobals.AddToolStripButtonFor(Nombre, fichas, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), "", 1, Nothing, Nothing, 1)
                EstablecerFichas(fichas)

                ' This fills _datosEmpresa, whose DecimalImportesVenta sets the decimal places of
                ' the money columns added further down, so it must run before the grid is
                ' configured.
                AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _datosEmpresa, Empresa, False)

                'Configuracion del la barra de herramientas
                If GetToolStrip().Items.Count = 0 Then
                    ' Every toolbar item follows the same get, add, set cycle: fetch the strip,
                    ' add one item, store it back. The whole block is skipped when the strip
                    ' already has items, so calling stage 0 again does not duplicate buttons.
                    barra = GetToolStrip()
                    AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943663200), "")
                    SetToolStrip(barra)

                    barra = GetToolStrip()
                    AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943587137), 33, StringTable.GetString(-943587137), "", 0, AddressOf BarraBotonClick, "", 1)
                    SetToolStrip(barra)
                    barra = GetToolStrip()
                    AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943663910), 14, StringTable.GetString(-943663214), "", 0, AddressOf BarraBotonClick, "", 1)
                    SetToolStrip(barra)

                    barra = GetToolStrip()
                    AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943639449), "")
                    SetToolStrip(barra)
                    barra = GetToolStrip()
                    AppGlobals.AddToolStripButton(Nombre, barra, "Opciones", 1, StringTable.GetString(-943671854), "", 0, AddressOf BarraBotonClick, "", 1)
                    SetToolStrip(barra)

                    ' The two permission checks are joined with Or, not OrElse, so both are always
                    ' evaluated. The extra button is added only when at least one permission is
                    ' granted and Option4Value is 0.
                    If (LicenseManager.HasPermission(StringTable.GetString(-943618395), Empresa) Or LicenseManager.HasPermission(StringTable.GetString(-943618330), Empresa)) And Option4Value = 0 Then
                        barra = GetToolStrip()
                        AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943639449), "")
                        SetToolStrip(barra)
                        barra = GetToolStrip()
                        AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943605816), 23, StringTable.GetString(-943605816), "", 0, AddressOf BarraBotonClick, "", 1)
                        SetToolStrip(barra)
                    End If

                    barra = GetToolStrip()
                    AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943682002), "")
                    SetToolStrip(barra)
                    barra = GetToolStrip()
                    AppGlobals.AddToolStripButton("", barra, "Primer periodo", 15, "Primer periodo", "", 0, AddressOf BarraBotonClick, "", 1)
                    SetToolStrip(barra)

                    barra = GetToolStrip()
                    AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943671815), "")
                    SetToolStrip(barra)
                    AppGlobals.AddReportMenuItems(GetToolStrip(), AddressOf BarraBotonClick, "")
                    barra = GetToolStrip()
                    AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943657894), 31, StringTable.GetString(-943657894), "", 0, AddressOf BarraBotonClick, "", 1)
                    SetToolStrip(barra)

                    barra = GetToolStrip()
                    AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943587117), "")
                    SetToolStrip(barra)
                    barra = GetToolStrip()
                    ' This item passes Nothing as its handler and uses 2 as its last argument. The
                    ' three items that follow name this item's text and use 3, which groups them
                    ' under this item.
                    AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943587102), 51, "", "", 0, Nothing, "", 2)
                    SetToolStrip(barra)

                    barra = GetToolStrip()
                    AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943587085), 34, StringTable.GetString(-943682526), "", 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    SetToolStrip(barra)
                    barra = GetToolStrip()
                    AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943586556), StringTable.GetString(-943587102))
                    SetToolStrip(barra)
                    barra = GetToolStrip()
                    AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943586538), 6, StringTable.GetString(-943681577), "", 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    SetToolStrip(barra)
                    barra = GetToolStrip()
                    AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943586499), 35, "", "", 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    SetToolStrip(barra)

                End If

                ' A While loop is used instead of For Each because the collection changes during
                ' the scan. Moving a panel into a different container takes it out of this form's
                ' Controls, which shifts the later controls down by one.
                v = 0
                While v <= Controls.Count - 1
                    ctl = Controls(v)
                    If TypeOf ctl Is System.Windows.Forms.Panel AndAlso ctl.Name.Contains("tab") Then
                        ctl.BackColor = AppGlobals.ColorPalette.FondoMarco
                        ctl.Parent = GetListPanel()
                        ctl.Hide()
                        ctl.BringToFront()
                        ' Stepping back compensates for that shift. For example, with Controls =
                        ' [A, tabX, B], tabX is moved at v = 1, leaving [A, B]; v goes to 0 and
                        ' then 1, so B is still examined rather than skipped.
                        v -= 1
                    End If
                    v += 1
                End While

                '___________________________________________________________
                'Cargar el objeto del perfil del reporte
                _reportProfile = New DrataLor.frmPerfilreporte

                ' The handlers are attached before Cargar and CargarReporte run, so any of these
                ' events raised while the profile loads already reach the form.
                AddHandler _reportProfile.GeneralHabilitado, AddressOf GeneralHabilitado
                AddHandler _reportProfile.CambiarReporte, AddressOf ExportReport
                AddHandler _reportProfile.Modificado, AddressOf SetToolbarEnabled

                Call _reportProfile.Cargar(_profileName, Empresa, Option4Value)

                Call _reportProfile.CargarReporte(-Indice)

                Call GetSearchControl().Cargar(True)

                With GetCommands02()
                    Call .Iniciar(My.Application.Info, Empresa, Me.Name, GetListPanel(), tltAyuda)

                    .AgregarComando("Ordenar Por", 2, 100, "")
                    .AgregarComando("Tipo Alumnos", 3, 100, "")
                    ' The lists returned by AgregarComando are kept in fields so RefreshCommands
                    ' can reload them later and the code below can fill them manually. The entries
                    ' added without a handler are not stored.
                    _clerkList = .AgregarComando(AddressOf GeneralHabilitado, "Orden de fecha", 4, DrataLor.Estructuras.tsgTipoSeleccion.UnaEnLineaTodoMarcado, StringTable.GetString(-943540334), False, _reportProfile, 100, "", False)
                    .AgregarComando(StringTable.GetString(-943587173), 1, 100, "")
                    _commandListSecond = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943540320), 5, DrataLor.Estructuras.tsgTipoSeleccion.UnaEnLineaSoloUnoMarcado, "", False, _reportProfile, 100, "", False)
                    _columnList = .AgregarComando(AddressOf GeneralHabilitado, "Tipo Venta", 11, 0, "", False, _reportProfile, 100, "", False)
                    .AgregarComando("Clientes Mostrados", 13, 120, "")
                    ' Deselecting an entry in the "Tipo Venta" list is routed to SetColumnVisible.
                    ' That list is filled below with grid column indexes, so each entry maps to
                    ' one column.
                    AddHandler _columnList.UnSeleccionado, AddressOf SetColumnVisible
                End With

                With GetCommands01()
                    Call .Iniciar(My.Application.Info, Empresa, Me.Name, GetListPanel(), tltAyuda)
                    _commandListFifth = .AgregarComando(AddressOf GeneralHabilitado, "Clientes", 14, DrataLor.Estructuras.tsgTipoSeleccion.VariasEnLineaTodoMarcado, "", False, _reportProfile, 150, "", False)
                    _channelCommand = .AgregarComando(AddressOf GeneralHabilitado, "Tipo Muestra", 6, 1, "", False, _reportProfile, 100, "", False)
                    .AgregarComando("Secciones", 10, 120, "")
                    _commandListFourth = .AgregarComando(AddressOf GeneralHabilitado, "Columnas", 9, DrataLor.Estructuras.tsgTipoSeleccion.ColumnasTodoMarcado, "", False, _reportProfile, 100, "", False)
                End With

                ' The date selector is initialised with the same profile as the command lists,
                ' then loaded into panel 07.
                Call GetDateSelection().Iniciar(My.Application.Info, Empresa, _reportProfile, "", False)

                Call GetDateSelection().Cargar(GetPanel07())
                'Titulo de la hoja de datos
                GetDataTabs().TabPages("t3").Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Titulo de la hoja de datos", 1, "")

                'Configuracion de las columnas
                grid = GetDataGridView()
                ' Column arguments follow one pattern: header, an index, width, alignment, field
                ' type, decimal places. Money-style columns use the company's sales decimal count,
                ' and the rest use 0. Like the toolbar, each column goes through get, add, set on
                ' the grid.
                Call AppGlobals.AddGridColumn(Nombre, grid, "ID", 0, 200, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Entero, 0, "")
                SetDataGridView(grid)
                grid = GetDataGridView()
                Call AppGlobals.AddGridColumn(Nombre, grid, "Numero", 3, 60, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, "")
                SetDataGridView(grid)
                grid = GetDataGridView()
                Call AppGlobals.AddGridColumn(Nombre, grid, "Inscritos", 10, 100, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Numerico, _datosEmpresa.DecimalImportesVenta, "")
                SetDataGridView(grid)

                grid = GetDataGridView()
                Call AppGlobals.AddGridColumn(Nombre, grid, "Promedio Colegiatura", 22, 80, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Numerico, _datosEmpresa.DecimalImportesVenta, "")
                SetDataGridView(grid)
                grid = GetDataGridView()
                Call AppGlobals.AddGridColumn(Nombre, grid, "Total Colegiatura", 23, 100, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Numerico, _datosEmpresa.DecimalImportesVenta, "")
                SetDataGridView(grid)

                grid = GetDataGridView()
                Call AppGlobals.AddGridColumn(Nombre, grid, "Promedio Inscripcion", 22, 100, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Numerico, _datosEmpresa.DecimalImportesVenta, "")
                SetDataGridView(grid)

                grid = GetDataGridView()
                Call AppGlobals.AddGridColumn(Nombre, grid, "Dias Transcurridos", 13, 80, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, "")
                SetDataGridView(grid)
                grid = GetDataGridView()
                Call AppGlobals.AddGridColumn(Nombre, grid, "Dias Faltantes", 14, 80, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, "")
                SetDataGridView(grid)
                grid = GetDataGridView()
                Call AppGlobals.AddGridColumn(Nombre, grid, "Dias Laborales", 15, 80, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, "")
                SetDataGridView(grid)
                grid = GetDataGridView()
                Call AppGlobals.AddGridColumn(Nombre, grid, "Meta", 16, 80, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, "")
                SetDataGridView(grid)
                grid = GetDataGridView()
                Call AppGlobals.AddGridColumn(Nombre, grid, "Dia Anterior", 24, 80, DataGridViewContentAlignment.BottomRight, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, "")
                SetDataGridView(grid)

                grid = GetDataGridView()
                Call AppGlobals.AddGridColumn(Nombre, grid, "Avance", 17, 80, DataGridViewContentAlignment.BottomCenter, DrataLor.Estructuras.tvTipoCampo.Entero, 0, "")
                SetDataGridView(grid)
                grid = GetDataGridView()
                Call AppGlobals.AddGridColumn(Nombre, grid, "Ritmo", 22, 80, DataGridViewContentAlignment.BottomCenter, DrataLor.Estructuras.tvTipoCampo.Entero, 0, "")
                SetDataGridView(grid)

                Call GetCustomerCode().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, DrataLor.Estructuras.dcTipoObjeto.Reportes_Calidad, False, False)
                GetCustomerCode().MostrarRazonSocial = True

                'Los titulos de los flujos
                GetRadioButton12().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, DrataLor.Estructuras.flFlujoTrabajo.Clientes)
                ' Each radio button's caption comes from the company's configured name for one
                ' workflow, read through the shared connection, so captions can differ per
                ' company.
                GetRadioButton11().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, DrataLor.Estructuras.flFlujoTrabajo.Calidad)
                GetRadioButton10().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, DrataLor.Estructuras.flFlujoTrabajo.Operaciones)
                GetRadioButton09().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, DrataLor.Estructuras.flFlujoTrabajo.Recepcion)
                GetRadioButton08().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, DrataLor.Estructuras.flFlujoTrabajo.Bodega)
                GetRadioButton07().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, DrataLor.Estructuras.flFlujoTrabajo.Producto_Terminado)
                GetSeventeenthOption().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, DrataLor.Estructuras.flFlujoTrabajo.Pagos)
                GetSixteenthOption().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, DrataLor.Estructuras.flFlujoTrabajo.Generales)
                GetFifteenthOption().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, DrataLor.Estructuras.flFlujoTrabajo.Compras)
                GetFourteenthOption().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, DrataLor.Estructuras.flFlujoTrabajo.Produccion)
                GetThirteenthOption().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, DrataLor.Estructuras.flFlujoTrabajo.Mantenimiento)
                GetTwelfthOption().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, DrataLor.Estructuras.flFlujoTrabajo.Servicios)

                Call RestoreRadioSelections()
                _totalFilters = New Collection

                ' The column list is filled by hand from the headers of the filter grid's columns.
                ' Each entry's key is the column's Index, which is what SetColumnVisible receives
                ' on deselection.
                l = _columnList
                l.IniciarCargaManual()

                filtro = GetOrCreateFilter(StringTable.GetString(-943587137), "")

                For Each d In filtro.Filtro.Columns
                    tc = d.HeaderText

                    ' Columns with an empty header are left out, so hidden or helper columns never
                    ' show up as choices.
                    If tc.Length > 0 Then
                        l.AgregarElementoManual(d.Index, tc, 0)
                    End If
                Next

                ' ClearFilters runs while the list is still in manual-load mode, after its headers
                ' have been read, and before TerminarCargaManual closes the load.
                ClearFilters(True)

                l.TerminarCargaManual()
                l = Nothing

                'Orden de fechas
                l = _commandListFifth
                l.IniciarCargaManual()
                l.AgregarElementoManual(-1, AppGlobals.Variables.MostrarSistema("Orden de la Fecha", 36), 0)
                l.AgregarElementoManual(0, "Inicio del periodo", 0)
                l.AgregarElementoManual(15, "Quincena", 0)
                l.AgregarElementoManual(30, "Mes", 0)
                l.AgregarElementoManual(45, "Bimestre", 0)
                l.AgregarElementoManual(60, "Semestre", 0)
                l.AgregarElementoManual(90, "Anual", 0)
                l.AgregarElementoManual(1000, "Deshabilitado", 0)
                l.TerminarCargaManual()
                l = Nothing

                OcultarConfig()

                ' When Option4Value is 1, the list's toolbar button is hidden and the list is
                ' filled with a single entry: the current user's ID and name. The report is then
                ' limited to that user.
                If Option4Value = 1 Then
                    GetCommands02().BotonMostrado(StringTable.GetString(-943540320), False)
                    _commandListSecond.IniciarCargaManual()
                    _commandListSecond.AgregarElementoManual(LicenseManager.CurrentUser.ID, LicenseManager.CurrentUser.Nombre, 0)
                    _commandListSecond.TerminarCargaManual()
                End If

                ' These six panels are the same ones RestoreRadioSelections reads, so every saved
                ' radio choice has its events wired to the profile.
                _reportProfile.AgregarEventos(GetPanel06())
                _reportProfile.AgregarEventos(GetPanel13())
                _reportProfile.AgregarEventos(GetPanel12())
                _reportProfile.AgregarEventos(GetPanel10())
                _reportProfile.AgregarEventos(GetPanel03())
                _reportProfile.AgregarEventos(GetOptionsPanel())

                ' The save state is cleared last, so changes made during setup do not leave the
                ' profile marked as modified.
                _reportProfile.EstadoGuardar(False)
        End Select

    End Sub

    ''' <summary>
    ''' This depends on InitializeReport having run stage 0 first, because it uses the six list
    ''' fields assigned there. It reloads each list and the date selector, then re-applies the radio
    ''' choices so they match the current profile.
    ''' </summary>
    Private Sub RefreshCommands()

        _clerkList.Recargar()
        _commandListSecond.Recargar()
        _columnList.Recargar()
        _commandListFifth.Recargar()
        _channelCommand.Recargar()
        _commandListFourth.Recargar()

        GetDateSelection().Recargar()

        Call RestoreRadioSelections()

    End Sub

    'Cargar los valores guardados como preferencias del usuario
    Private Sub RestoreRadioSelections()
        ' In each panel, the radio button whose Tag, converted to an integer, equals the saved
        ' profile value is checked, with a default used when nothing is stored. If no Tag matches,
        ' this code checks nothing. Checking one radio clears its siblings in the same container.
        Dim ctl As System.Windows.Forms.Control
        For Each ctl In GetPanel06().Controls
            If TypeOf ctl Is System.Windows.Forms.RadioButton Then
                ' The value is re-read for every control, so each comparison uses the profile's
                ' current value. For example, with nothing saved the default is 1, and the radio
                ' tagged 1 is checked.
                If CInt(_reportProfile.LeerValor("Vendedores venden", 1)) = CInt(ctl.Tag) Then
                    CType(ctl, System.Windows.Forms.RadioButton).Checked = True
                End If
            End If
        Next

        For Each ctl In GetOptionsPanel().Controls
            If TypeOf ctl Is System.Windows.Forms.RadioButton Then
                If CInt(_reportProfile.LeerValor("Cuadratura...", 1)) = CInt(ctl.Tag) Then
                    CType(ctl, System.Windows.Forms.RadioButton).Checked = True
                End If
            End If
        Next

        For Each ctl In GetPanel12().Controls
            If TypeOf ctl Is System.Windows.Forms.RadioButton Then
                If CInt(_reportProfile.LeerValor("Tipo Alumnos", 1)) = CInt(ctl.Tag) Then
                    CType(ctl, System.Windows.Forms.RadioButton).Checked = True
                    ' Besides checking the radio, the "Orden de fecha" command's label takes the
                    ' chosen radio's text, so the command bar shows the current student type.
                    GetCommands02().Etiqueta("Orden de fecha") = CType(ctl, System.Windows.Forms.RadioButton).Text
                End If
            End If
        Next

        For Each ctl In GetPanel10().Controls
            If TypeOf ctl Is System.Windows.Forms.RadioButton Then
                ' This is the only group whose default is 2, not 1. With no saved value, the radio
                ' tagged 2 is selected.
                If CInt(_reportProfile.LeerValor("Ordenar Por", 2)) = CInt(ctl.Tag) Then
                    CType(ctl, System.Windows.Forms.RadioButton).Checked = True
                End If
            End If
        Next

        For Each ctl In GetPanel13().Controls
            If TypeOf ctl Is System.Windows.Forms.RadioButton Then
                If CInt(_reportProfile.LeerValor("Orden Cliente", 1)) = CInt(ctl.Tag) Then
                    CType(ctl, System.Windows.Forms.RadioButton).Checked = True
                End If
            End If
        Next

        For Each ctl In GetPanel03().Controls
            If TypeOf ctl Is System.Windows.Forms.RadioButton Then
                If CInt(_reportProfile.LeerValor("Secciones", 1)) = CInt(ctl.Tag) Then
                    CType(ctl, System.Windows.Forms.RadioButton).Checked = True
                End If
            End If
        Next

        ' The saved customer index defaults to 0 when the profile has no "EmpresaMuestra" value.
        GetCustomerCode().IndiceCliente = CLng(_reportProfile.LeerValor("EmpresaMuestra", 0))

        ' This button is shown only when the profile is not in read-only mode. It is re-evaluated
        ' on every restore, so it follows profile changes after a refresh.
        AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943586538), Not _reportProfile.ModoLectura, False)

    End Sub

#End Region

End Class
