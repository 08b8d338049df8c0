Imports DrataLor
Imports DrataLor.Estructuras
Imports objFichas

''' <summary>
''' Report form that queries tickets for the current company, splits the rows into groups held in
''' TotalFiltros, and gives each group its own grid, plus one summary line per group in DataGrid.
''' InicioConsulta(0) builds the toolbar, the filter lists, the grids and frmPerfil once.
''' ClimpiarFiltro then runs the query, fills the groups and formats their time values. Filter
''' settings are read from and written to frmPerfil, so switching report profile (CambiarReporte)
''' reloads the controls through Consulta before the query runs again.
''' </summary>
Public Class frm_rTicketAtencion
    Inherits frmDatos

    ''' <summary>
    ''' The five ocxListaComando fields are created by CommandsControl.AgregarComando in
    ''' InicioConsulta. ClimpiarFiltro appends their FiltroSeleccionado fragments to the SQL.
    ''' BorrarPrincipal disposes them and sets them to Nothing, so none of them may be used after
    ''' that.
    ''' </summary>
    Private oopPeriodo As ocxListaComando
    Private oopResultado As ocxListaComando
    Private oopTipoRegistro As ocxListaComando
    Private oopDiasAtrasado As ocxListaComando
    Private oopIngeniero As ocxListaComando
    ''' <summary>
    ''' Groups of result rows, keyed by the group key with spaces turned into underscores. Each
    ''' celTotalFiltro owns a grid (Filtro), a tab and a summary line. Only ObtenerTotalFiltro adds
    ''' entries and only QuitarTotales removes them.
    ''' </summary>
    Private TotalFiltros As Collection
    ''' <summary>
    ''' Evaluacion, FechaIni, FechaFin, OpcionCliente and Periodo hold the values of the last run.
    ''' ClimpiarFiltro compares them with the current profile and dates to decide whether every
    ''' existing group must be thrown away or can be reused.
    ''' </summary>
    Private Evaluacion As Integer
    Private FechaIni As Date                                'V4.1000
    Private FechaFin As Date                                'V4.1000
    Private OpcionCliente As Integer
    Private Periodo As Integer                      'V4.1000
    ''' <summary>
    ''' Report profile that stores every filter value (LeerValor/GuardarValor) and raises the change
    ''' events handled below. It is created in InicioConsulta, so Cargar can only read NombreReporte
    ''' after that call.
    ''' </summary>
    Private frmPerfil As frmPerfilreporte
    Private Version As String = StringDecoder.GetString(-943527897)    'V4.0000
    ''' <summary>
    ''' Passed to frmPerfil.Cargar in InicioConsulta; nothing in this class changes it from 0.
    ''' </summary>
    Private MuestraAtencionObjeto As Byte = 0
    ''' <summary>
    ''' Set to 1 in InicioConsulta when the permission count query returns more than 0. It gates two
    ''' extra SQL fragments, two extra grid columns and the reading of the reference and attachment
    ''' fields for each row.
    ''' </summary>
    Private PermisoPrioridad As Byte = 0             'V4.0000

    ''' <summary>
    ''' InicioConsulta(0) must run before the header panel is filled, because it creates frmPerfil
    ''' and the panel shows frmPerfil.NombreReporte.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        Me.InicioConsulta(0)
        TerminarCarga(False)
        Me.ObtenerPanelCabecera().Height = 65
        AppGlobals.BuildSidebarPanel(Me.ObtenerPanelCabecera(), 1)
        AppGlobals.SetPanelValue(Me.ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), Me.frmPerfil.NombreReporte, 0)
        OcultarConfig()
    End Sub

    ''' <summary>
    ''' Used as the owner key for toolbar buttons, grid columns and CommandsControl. CambiarReporte
    ''' opens a form by the same decoded name, which gives a second instance of this report.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre As String
        Get
            Return StringDecoder.GetString(-943527803)
        End Get
    End Property

    ''' <summary>
    ''' Content index 1 moves focus to the summary grid, and the save button is shown if hidden,
    ''' before the base handler runs.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(Me.DataGrid, False)
        End Select
        If Me.GuardarVisible = False Then
            Me.MostrarGuardar(True)
        End If
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    ''' <summary>
    ''' Only option 0 is handled: the one-time setup of fichas, toolbar, filter panels, profile,
    ''' command lists, grids and permission flag.
    ''' </summary>
    Private Sub InicioConsulta(ByVal mOpcion As Long)
        Select Case mOpcion
            Case 0
                'Fichas
                Dim mFichas As Fichas = Me.ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Me.Nombre, mFichas, StringDecoder.GetString(-943674868), 1, StringDecoder.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                Me.EstablecerFichas(mFichas)
                AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, Me._datosEmpresa, Me.Empresa, False)
                'Barra de botones
                If Me.MainToolStrip.Items.Count = 0 Then
                    AppGlobals.AddToolStripSeparator(Me.MainToolStrip, StringDecoder.GetString(-943663200), String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Me.MainToolStrip, StringDecoder.GetString(-943587137), 33, StringDecoder.GetString(-943587137), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(String.Empty, Me.MainToolStrip, StringDecoder.GetString(-943663910), 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(Me.MainToolStrip, StringDecoder.GetString(-943639449), String.Empty)
                    AppGlobals.AddToolStripButton(Me.Nombre, Me.MainToolStrip, StringDecoder.GetString(-943643100), 1, StringDecoder.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(Me.MainToolStrip, StringDecoder.GetString(-943682002), String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Me.MainToolStrip, StringDecoder.GetString(-943648226), 15, StringDecoder.GetString(-943648226), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(Me.MainToolStrip, StringDecoder.GetString(-943671815), String.Empty)
                    AppGlobals.AddReportMenuItems(Me.MainToolStrip, AddressOf BarraBotonClick, String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Me.MainToolStrip, StringDecoder.GetString(-943657894), 31, StringDecoder.GetString(-943657894), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(Me.MainToolStrip, StringDecoder.GetString(-943587117), String.Empty)
                    ' This button has no click handler and is added with the final argument 2. The
                    ' open, save and save-as buttons below name it as their parent and use 3, so
                    ' they hang under it.
                    AppGlobals.AddToolStripButton(String.Empty, Me.MainToolStrip, StringDecoder.GetString(-943587102), 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)
                    AppGlobals.AddToolStripButton(String.Empty, Me.MainToolStrip, StringDecoder.GetString(-943587085), 34, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943587102), 3)
                    AppGlobals.AddToolStripSeparator(Me.MainToolStrip, StringDecoder.GetString(-943586556), StringDecoder.GetString(-943587102))
                    AppGlobals.AddToolStripButton(String.Empty, Me.MainToolStrip, StringDecoder.GetString(-943586538), 6, StringDecoder.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943587102), 3)
                    AppGlobals.AddToolStripButton(String.Empty, Me.MainToolStrip, StringDecoder.GetString(-943586499), 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, StringDecoder.GetString(-943587102), 3)
                End If
                'Controles
                Dim msCtrl As Control
                Dim miCtrl As Integer = 0
                ' Reparenting a panel to DetailPanel removes it from Me.Controls, so the next
                ' control slides into the current index. The index is decremented so that slot is
                ' checked again. Example: panels at 3 and 4; 3 moves, the old 4 becomes 3, and the
                ' index goes 3 → 2 → 3.
                Do While miCtrl <= Me.Controls.Count - 1
                    msCtrl = Me.Controls.Item(miCtrl)
                    ' Panels whose name contains this marker are the filter dialogs.
                    ' MostrarPanelFiltro later finds them by marker plus command name, and
                    ' OcultarPanelesFiltro hides them by the marker alone.
                    If TypeOf msCtrl Is Panel AndAlso msCtrl.Name.Contains(StringDecoder.GetString(-943599054)) Then
                        msCtrl.BackColor = AppGlobals.ColorPalette.FondoMarco
                        'Panel de diálogo
                        msCtrl.Parent = Me.DetailPanel
                        msCtrl.Hide()
                        msCtrl.BringToFront()
                        miCtrl = miCtrl - 1
                    End If
                    miCtrl = miCtrl + 1
                Loop

                frmPerfil = New frmPerfilreporte
                ' These three handlers are removed in BorrarPrincipal before frmPerfil is
                ' disposed.
                AddHandler frmPerfil.GeneralHabilitado, AddressOf Me.GeneralHabilitado
                AddHandler frmPerfil.CambiarReporte, AddressOf CambiarReporte
                AddHandler frmPerfil.Modificado, AddressOf PerfilModificado
                frmPerfil.Cargar(Version, Me.Empresa, MuestraAtencionObjeto)              'V4.0000
                ' The profile is loaded with the negated form index. CambiarReporte opens new
                ' instances with -lPerfil for the same reason.
                frmPerfil.CargarReporte(-Indice)
                'Barra de búsquedas
                Me.SearchControl.Cargar(True)
                'Barra de comandos
                With Me.CommandsControl
                    .Iniciar(My.Application.Info, Me.Empresa, Me.Nombre, Me.DetailPanel, Me.tltAyuda)
                    .AgregarComando(StringDecoder.GetString(-943587173), 1, 100, String.Empty)
                    ' Calls given AddressOf GeneralHabilitado return the list control and receive
                    ' frmPerfil. The calls at 106, 110 and 113 take no handler and their result is
                    ' not kept.
                    oopTipoRegistro = .AgregarComando(AddressOf Me.GeneralHabilitado, StringDecoder.GetString(-943578080), 3, CType(55, tsgTipoSeleccion), String.Empty, True, frmPerfil, 120, String.Empty, False)
                    oopPeriodo = .AgregarComando(AddressOf Me.GeneralHabilitado, StringDecoder.GetString(-943546267), 2, CType(54, tsgTipoSeleccion), String.Empty, False, frmPerfil, 150, String.Empty, False)
                    oopDiasAtrasado = .AgregarComando(AddressOf Me.GeneralHabilitado, StringDecoder.GetString(-943527761), 5, CType(58, tsgTipoSeleccion), String.Empty, True, frmPerfil, 150, String.Empty, False)       'V4.1000
                    .AgregarComando(StringDecoder.GetString(-943585393), 6, 120, String.Empty)
                    oopIngeniero = .AgregarComando(AddressOf Me.GeneralHabilitado, StringDecoder.GetString(-943620765), 7, CType(15, tsgTipoSeleccion), String.Empty, False, frmPerfil, 100, String.Empty, False)
                    oopResultado = .AgregarComando(AddressOf Me.GeneralHabilitado, StringDecoder.GetString(-943586388), 8, CType(0, tsgTipoSeleccion), String.Empty, False, frmPerfil, 100, String.Empty, False)
                    .AgregarComando(StringDecoder.GetString(-943597642), 4, 120, String.Empty)
                    ' Each checked or unchecked entry in the result list shows or hides the
                    ' matching column in every group grid (see UnSeleccionado).
                    AddHandler oopResultado.UnSeleccionado, AddressOf Me.UnSeleccionado
                End With
                Me.DateSelectionControl.Iniciar(My.Application.Info, Me.Empresa, frmPerfil, String.Empty, False)       'V4.1000
                Me.DateSelectionControl.Cargar(Me.DateSelectionPanel)       'V4.1000
                Me.DetailTabs.TabPages.Item(StringDecoder.GetString(-943586056)).Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943586072), 1, String.Empty)
                ' Columns of the summary grid. Each group adds one summary line here, and the
                ' loops after the query fill it with counts, sums and averages.
                AppGlobals.AddGridColumn(Me.Nombre, Me.DataGrid, StringDecoder.GetString(-943586371), 0, 200, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Objeto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, Me.DataGrid, StringDecoder.GetString(-943706520), 14, 60, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, Me.DataGrid, StringDecoder.GetString(-943642138), 7, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Objeto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, Me.DataGrid, StringDecoder.GetString(-943546221), 13, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Objeto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, Me.DataGrid, StringDecoder.GetString(-943642124), 8, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Objeto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, Me.DataGrid, StringDecoder.GetString(-943570796), 13, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Objeto, 0, String.Empty)
                Me.CustomerCodeControl.Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, dcTipoObjeto.Cliente, False, False)
                Me.CustomerCodeControl.MostrarRazonSocial = True
                ' Sets the radio buttons, the customer and the check box from the loaded profile
                ' before any query runs.
                Me.CambiarPeriodo()
                Me.TotalFiltros = New Collection
                ' A throwaway group is built only to read its column headers. Each non-empty
                ' header becomes a manual list entry whose tag is the column index, which
                ' ObtenerTotalFiltro later uses to set visibility. QuitarTotales(True) then
                ' discards that group and clears the summary grid.
                With Me.oopResultado
                    .IniciarCargaManual()
                    Dim mTotal As celTotalFiltro = ObtenerTotalFiltro(StringDecoder.GetString(-943587137), String.Empty)
                    For Each mColumna As DataGridViewColumn In mTotal.Filtro.Columns
                        Dim mNombre As String = mColumna.HeaderText
                        If mNombre.Length > 0 Then .AgregarElementoManual(mColumna.Index, mNombre, 0)
                    Next
                    QuitarTotales(True)
                    .TerminarCargaManual()
                End With
                'Eventos
                frmPerfil.AgregarEventos(Me.PeriodOptionsPanel)
                frmPerfil.AgregarEventos(Me.RangeOptionsPanel)
                frmPerfil.AgregarEventos(Me.CustomerOptionsPanel)
                frmPerfil.AgregarEventos(Me.CheckOptionsPanel)
                'Perfil Modificado
                frmPerfil.EstadoGuardar(False)
                ' Count query for this company and the value 2. A count column above 0 turns on
                ' PermisoPrioridad for the rest of the form's life.
                Using lDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943527756) & CStr(Me.Empresa) & StringDecoder.GetString(-943708889) & CStr(CByte(2)) & StringDecoder.GetString(-943660867), True)
                    If CLng(lDatos.Rows(0).Item(StringDecoder.GetString(-943711212))) > 0 Then PermisoPrioridad = 1
                End Using
        End Select
    End Sub

    ''' <summary>
    ''' Reloads every command list and the date selector from the current profile, then re-syncs the
    ''' radio buttons. CambiarReporte calls this before ClimpiarFiltro so the query uses the new
    ''' profile's values.
    ''' </summary>
    Private Sub Consulta()
        Me.oopResultado.Recargar()
        Me.oopTipoRegistro.Recargar()
        Me.oopPeriodo.Recargar()
        Me.oopDiasAtrasado.Recargar()
        Me.oopIngeniero.Recargar()
        Me.DateSelectionControl.Recargar()       'V4.1000
        Me.CambiarPeriodo()
    End Sub

    ''' <summary>
    ''' Each radio button whose Tag equals the stored value is checked. LeerValor's second argument
    ''' is the default when the profile has no value. Example: no stored range value → 2 → the radio
    ''' with Tag 2 is checked. ClimpiarFiltro reads the range key as mPeriodo (date field), the
    ''' period key as mEvaluacion (grouping) and the customer key as mOpcionCliente.
    ''' </summary>
    Private Sub CambiarPeriodo()
        'Tarea
        For Each ocxControl As Control In Me.RangeOptionsPanel.Controls
            If TypeOf ocxControl Is RadioButton Then
                If CInt(frmPerfil.LeerValor(StringDecoder.GetString(-943572923), 2)) = CInt(ocxControl.Tag) Then
                    CType(ocxControl, RadioButton).Checked = True
                End If
            End If
        Next
        'Fechas
        For Each ocxControl As Control In Me.PeriodOptionsPanel.Controls
            If TypeOf ocxControl Is RadioButton Then
                If CInt(frmPerfil.LeerValor(StringDecoder.GetString(-943585778), 1)) = CInt(ocxControl.Tag) Then
                    CType(ocxControl, RadioButton).Checked = True
                End If
            End If
        Next
        'Tarea
        For Each ocxControl As Control In Me.CustomerOptionsPanel.Controls
            If TypeOf ocxControl Is RadioButton AndAlso CInt(frmPerfil.LeerValor(StringDecoder.GetString(-943585393), 1)) = CInt(ocxControl.Tag) Then
                CType(ocxControl, RadioButton).Checked = True
            End If
        Next
        'Cliente
        Me.CustomerCodeControl.IndiceCliente = CLng(frmPerfil.LeerValor(StringDecoder.GetString(-943586348), 0))
        'Atendida
        AppGlobals.Functions.BotonVisible(Me.MainToolStrip, StringDecoder.GetString(-943586538), Not frmPerfil.ModoLectura, False)
        ' Stored as a byte. 1 makes ClimpiarFiltro format times as plain numbers divided by 3600;
        ' 0 formats them through MostrarTiempo.
        Me.CheckOption.Checked = (CByte(frmPerfil.LeerValor(StringDecoder.GetString(-943559491), 0)) = 1)
    End Sub

    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' Button events can still arrive after disposal, so the dispatch stops there.
        If Me.IsDisposed = True Then Exit Sub
        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            Case StringDecoder.GetString(-943648226)
                ClimpiarFiltro()
            Case StringDecoder.GetString(-943643100)
                ' Filtro(True) returns a grid only when its Tag is 1, so item actions need a tab
                ' holding ticket rows. Filtro(False) accepts any current grid and is used for copy
                ' and print.
                If Filtro(True) IsNot Nothing Then
                    Ir(Me.Filtro(True))
                End If
            Case StringDecoder.GetString(-943663910)
                If Filtro(True) IsNot Nothing Then
                    AtiendeSeguimiento(Me.Filtro(True))
                End If
            Case StringDecoder.GetString(-943617441)
                If Filtro(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(Me.Filtro(False), True, True)
                End If
            Case StringDecoder.GetString(-943617426)
                If Filtro(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(Me.Filtro(False), False, False)
                End If
            Case StringDecoder.GetString(-943617411)
                If Filtro(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(Me.Filtro(False), False, True)
                End If
            Case StringDecoder.GetString(-943657894)
                If Filtro(False) IsNot Nothing Then
                    ImprimirListado(Me.Filtro(False))
                End If
            Case StringDecoder.GetString(-943587137)
                ' Jumps back to the first tab.
                Me.DetailTabs.SelectedTab = Me.DetailTabs.TabPages.Item(0)
            Case StringDecoder.GetString(-943587085)
                ' Open, save and save-as act on the report profile; they are the children of the
                ' menu button added at 73.
                frmPerfil.AbrirReporte(Me)
            Case StringDecoder.GetString(-943586538)
                frmPerfil.GuardarReporte()
            Case StringDecoder.GetString(-943586499)
                frmPerfil.GuardarComo(Me, True)
        End Select
    End Sub

    Private Sub DataGrid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGrid.CellDoubleClick
        ' A negative row index is the header row.
        If e.RowIndex < 0 Then Exit Sub
        ' Tag 1 marks a grid of ticket rows, where a double click opens the item. Otherwise the
        ' row's Tag is read as a TotalFiltros key, and the tab of that group is selected. An empty
        ' key does nothing.
        If CByte(Filtro(False).Tag) = 1 Then
            Ir(Me.Filtro(False))
        Else
            Dim mTab As Object = CStr(Me.DataGrid.Rows(e.RowIndex).Tag)
            If mTab IsNot Nothing Then
                Dim mtabstr As String = CStr(mTab)
                If mtabstr.Length = 0 Then Exit Sub
                Me.DetailTabs.SelectedTab = CType(Me.TotalFiltros(mtabstr), celTotalFiltro).Tab
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the selected item. The key press is always suppressed so the grid does not also
    ''' move to the next row.
    ''' </summary>
    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DataGrid.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If Filtro(True) IsNot Nothing Then
                    Ir(Me.Filtro(True))
                End If
                e.SuppressKeyPress = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs only when loading finished. Event links to frmPerfil are cut before it is disposed, and
    ''' the UnSeleccionado handler before oopResultado is disposed. Groups are removed while the
    ''' lists still exist, and the base cleanup runs last.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        If Me.Cargado = False Then Exit Sub                                                        'V4.1020
        'Eventos
        frmPerfil.QuitarEventos(Me.PeriodOptionsPanel)
        frmPerfil.QuitarEventos(Me.RangeOptionsPanel)
        frmPerfil.QuitarEventos(Me.CustomerOptionsPanel)
        frmPerfil.QuitarEventos(Me.CheckOptionsPanel)
        RemoveHandler frmPerfil.GeneralHabilitado, AddressOf Me.GeneralHabilitado
        RemoveHandler frmPerfil.CambiarReporte, AddressOf CambiarReporte
        RemoveHandler frmPerfil.Modificado, AddressOf PerfilModificado
        frmPerfil.Dispose()
        'Listados
        RemoveHandler Me.oopResultado.UnSeleccionado, AddressOf Me.UnSeleccionado
        QuitarTotales(True)
        Me.oopPeriodo.Dispose()
        Me.oopTipoRegistro.Dispose()
        Me.oopDiasAtrasado.Dispose()
        Me.oopIngeniero.Dispose()
        Me.oopResultado.Dispose()
        oopPeriodo = Nothing
        oopTipoRegistro = Nothing
        oopDiasAtrasado = Nothing
        oopResultado = Nothing
        oopIngeniero = Nothing
        MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' The panel is searched only among DetailPanel's direct children, which is where
    ''' InicioConsulta moved every filter panel. Its position comes from CommandsControl for the
    ''' command name and the panel width.
    ''' </summary>
    Private Sub MostrarPanelFiltro(ByVal mNombre As String) Handles CommandsControl.BotonAplicado
        Dim mControl As Control = Me.DetailPanel.Controls.Find(StringDecoder.GetString(-943599054) & mNombre, False)(0)
        mControl.Select()
        Dim Loc As Point = Me.CommandsControl.Posicion(mNombre, mControl.Width)
        If mControl IsNot Nothing Then
            mControl.Location = Loc
            mControl.Show()
            mControl.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Escape hides every filter panel, clears the last shown command and reports the key as
    ''' handled. Other keys go to the base class.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            Case Keys.Escape
                OcultarPanelesFiltro(True)
                Return True
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    ''' <summary>
    ''' Raised by CommandsControl; hides the panels but keeps UltimoMostrado.
    ''' </summary>
    Private Sub OcultarPanelesFiltro() Handles CommandsControl.OcultarTodo
        Me.OcultarPanelesFiltro(False)
    End Sub

    ''' <summary>
    ''' mTodos also resets CommandsControl.UltimoMostrado. Only the Escape path and ClimpiarFiltro
    ''' pass True.
    ''' </summary>
    Private Sub OcultarPanelesFiltro(ByVal mTodos As Boolean)
        Dim mControl As Control
        For Each mControl In Me.DetailPanel.Controls
            If TypeOf mControl Is Panel Then
                If mControl.Name.Contains(StringDecoder.GetString(-943599054)) Then mControl.Hide()
            End If
        Next
        If mTodos Then
            Me.CommandsControl.UltimoMostrado = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Main run: reads the filters, builds the SQL, fills one grid per group with a summary line
    ''' each, adds sums and the optional consolidated tab, then formats all time cells.
    ''' </summary>
    Private Sub ClimpiarFiltro()
        OcultarPanelesFiltro(True)
        Dim mPeriodo As Integer = CInt(frmPerfil.LeerValor(StringDecoder.GetString(-943572923), 2))
        Dim mEvaluacion As Integer = CInt(frmPerfil.LeerValor(StringDecoder.GetString(-943585778), 1))
        Dim mOpcionCliente As Integer = CInt(frmPerfil.LeerValor(StringDecoder.GetString(-943585393), 1))
        Dim mAtendida As Byte = CByte(frmPerfil.LeerValor(StringDecoder.GetString(-943559491), 0))
        Dim mFechaIni As Date = Me.DateSelectionControl.FechaIni
        Dim mFechaFin As Date = Me.DateSelectionControl.FechaFin
        ' Any change to grouping, date field, either date or customer option discards every group.
        ' Otherwise existing groups and tabs are reused and only reset. A change made only in the
        ' command lists does not force a discard.
        If Me.Evaluacion <> mEvaluacion Or Me.Periodo <> mPeriodo Or mFechaIni <> Me.FechaIni Or mFechaFin <> Me.FechaFin Or mOpcionCliente <> Me.OpcionCliente Then                    'V4.1020
            QuitarTotales(True)
        End If
        Me.Evaluacion = mEvaluacion
        Me.FechaIni = mFechaIni
        Me.FechaFin = mFechaFin
        Me.OpcionCliente = mOpcionCliente
        Me.Periodo = mPeriodo
        ' Drops the previous sum line of the summary grid and resets every group before refilling.
        ReiniciarTotales()
        ' For every grouping except 1, the consolidated group is looked up first. On a fresh
        ' collection that makes it the first entry, ahead of every row group, and
        ' ConsolidarTotales later fills it.
        If mEvaluacion <> 1 Then
            ObtenerTotalFiltro(StringDecoder.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 54))
        End If
        Dim mfiltroObjeto As String = String.Empty
        ' Status images are fetched once and shared by every row.
        Dim cImagenEnCola As Image = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943572164))
        Dim cImagenVencida As Image = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943545575))
        Dim cImagenVista As Image = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943561842))
        Dim cImagenAtendida As Image = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943545578))

        ' Groupings 3 to 6 each append their own fragment to the tail of the query.
        Dim mFiltroIni As String = StringDecoder.GetString(-943586752)                            'V4.1000
        Select Case mEvaluacion
            Case 3
                mFiltroIni &= StringDecoder.GetString(-943545565)
            Case 4
                mFiltroIni &= StringDecoder.GetString(-943689418)
            Case 5
                mFiltroIni &= StringDecoder.GetString(-943545476)
            Case 6
                mFiltroIni &= StringDecoder.GetString(-943586685)
        End Select
        ' The date field decides which column is limited to the range from FechaMySQL(start) to
        ' FechaMySQL(end). Field 2 skips its extra tail fragment when the grouping is 11, and
        ' field 3 when it is 15.
        Select Case mPeriodo  'V4.0000 'V4.0020
            Case 1
                mfiltroObjeto = StringDecoder.GetString(-943545809) & AppGlobals.Functions.FechaMySQL(mFechaIni, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(mFechaFin, True)
                mFiltroIni &= StringDecoder.GetString(-943583959)
            Case 2
                mfiltroObjeto = StringDecoder.GetString(-943545745) & AppGlobals.Functions.FechaMySQL(mFechaIni, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(mFechaFin, True)
                If mEvaluacion <> 11 Then
                    mFiltroIni &= StringDecoder.GetString(-943545738)
                End If
            Case 3
                mfiltroObjeto = StringDecoder.GetString(-943545667) & AppGlobals.Functions.FechaMySQL(mFechaIni, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(mFechaFin, True)
                If mEvaluacion <> 15 Then
                    mFiltroIni &= StringDecoder.GetString(-943578294)
                End If
        End Select

        mFiltroIni = mFiltroIni.Replace(StringDecoder.GetString(-943583879), StringDecoder.GetString(-943586752))

        ' All three optional parts start from the same fixed string. Only customer option 2 adds
        ' the selected customer's index.
        Dim FiltroCliente As String = StringDecoder.GetString(-943718069)
        Dim mSubconsulta As String = StringDecoder.GetString(-943718069)
        Dim FiltroEmpresa As String = StringDecoder.GetString(-943718069)
        If mOpcionCliente = 2 Then
            FiltroCliente = StringDecoder.GetString(-943691163) & CStr(Me.CustomerCodeControl.IndiceCliente) & StringDecoder.GetString(-943718069)
        End If

        ' When the engineer list reports False for Seleccionado(-1), a subquery for this company
        ' and the engineer list's selected items is added, with a matching company fragment.
        If Me.oopIngeniero.Seleccionado(-1) = False Then
            mSubconsulta = StringDecoder.GetString(-943527683) & CStr(2) & StringDecoder.GetString(-943527076) & CStr(Me.Empresa) & StringDecoder.GetString(-943584243) & Me.oopIngeniero.FiltroSeleccionado(StringDecoder.GetString(-943527072)) & StringDecoder.GetString(-943584240)  'V2.0003
            FiltroEmpresa = StringDecoder.GetString(-943584197)
        End If
        Dim mPrioridades As String = String.Empty    'V2.0023
        Dim mIngeniero As String = String.Empty 'V2.0023
        ' The extra select fragments exist only with PermisoPrioridad, matching the extra fields
        ' read per row and the extra columns in ObtenerTotalFiltro.
        If PermisoPrioridad = 1 Then 'V2.0023
            mPrioridades = StringDecoder.GetString(-943527044)               'V4.1000
            mIngeniero = StringDecoder.GetString(-943526984)         'V4.1000
        End If
        ' Business-hours data for the company, used by CalcularHorarioHabil for every row. It is
        ' released by TerminarHorariosHabil at the end of this method.
        Dim mHorarioHabil As Collection = AppGlobals.Functions.IniciarHorariosHabil(AppGlobals.Connection, Me.Empresa, dcTipoObjeto.Empresa, 0)
        'V4.0000
        Dim SQL As String = StringDecoder.GetString(-943527369) &
            mPrioridades & mSubconsulta & StringDecoder.GetString(-943527182) & CStr(602) &
            StringDecoder.GetString(-943516299) & CStr(11) & StringDecoder.GetString(-943516467) &
            mIngeniero & StringDecoder.GetString(-943515702) & CStr(Me.Empresa) & StringDecoder.GetString(-943709555) & CStr(601) &
            StringDecoder.GetString(-943718069) & mfiltroObjeto & StringDecoder.GetString(-943515954) & Me.oopPeriodo.FiltroSeleccionado(StringDecoder.GetString(-943545476)) & Me.oopTipoRegistro.FiltroSeleccionado(StringDecoder.GetString(-943548694)) & Me.oopDiasAtrasado.FiltroSeleccionado(StringDecoder.GetString(-943532792)) &
            FiltroCliente & FiltroEmpresa & mFiltroIni

        ' Layout is suspended on the summary grid and on every group that exists now. Groups
        ' created during the loop are only resumed by IniciarAcumular(2).
        IniciarAcumular(1)
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm())
        AppGlobals.Functions.Avanzar()
        AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583660))
        Using dtMuestra As DataTable = AppGlobals.Connection.Consultar(SQL, True)
            AppGlobals.Functions.TerminarProgreso()
            ' Progress maximum is the row count divided by 200, rounded down, and Avanzar runs
            ' every 200th row. Example: 950 rows → max 4, steps at rows 200, 400, 600 and 800.
            AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(dtMuestra.Rows.Count / 200)), Me.FindForm())
            AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583621))
            Dim mContador As Integer = 0
            For Each dtLinea As DataRow In dtMuestra.Rows
                mContador = mContador + 1
                If (mContador Mod 200) = 0 Then
                    AppGlobals.Functions.Avanzar()
                End If
                Dim TotalFiltro As celTotalFiltro = Nothing
                ' Object and title are stored encoded and pass through
                ' LicenseManager.DecodeCipherText before display or use as a group key.
                Dim mObjeto As String = LicenseManager.DecodeCipherText(CStr(dtLinea.Item(StringDecoder.GetString(-943673070))))
                Dim mTitulo As String = LicenseManager.DecodeCipherText(CStr(dtLinea.Item(StringDecoder.GetString(-943631203))))
                'Limpieza de variables
                Dim mCliente As String = String.Empty
                Dim mResponsable As String = String.Empty
                Dim mTipoObjeto As String = String.Empty
                Dim mTarea As String = String.Empty
                Dim mUltimoSeguimiento As String = String.Empty 'V4.0000
                Dim iMinutosResolucion As Long = 0                                                          'V2.1008
                Dim iMinutosTiempoCompromiso As Long = 0                                                    'V2.0003
                Dim mCodigoadjunto As String = String.Empty     'V4.0000
                Dim mReferencia As String = String.Empty
                'Obtiene las etiquetas
                Dim mTabObjeto As String = AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943628228), StringDecoder.GetString(-943631156), CInt(dtLinea.Item(StringDecoder.GetString(-943687729))), String.Empty)
                'Obtiene los datos
                If dtLinea.IsNull(StringDecoder.GetString(-943692050)) = False Then
                    mCliente = CStr(dtLinea.Item(StringDecoder.GetString(-943692050)))
                Else
                    mCliente = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 39)
                End If
                If dtLinea.IsNull(StringDecoder.GetString(-943578080)) = False Then mResponsable = CStr(dtLinea.Item(StringDecoder.GetString(-943578080)))
                If dtLinea.IsNull(StringDecoder.GetString(-943531523)) = False Then mTipoObjeto = AppGlobals.Variables.MostrarTipoObjeto(CLng(dtLinea.Item(StringDecoder.GetString(-943531523))))
                If dtLinea.IsNull(StringDecoder.GetString(-943532025)) = False Then mTarea = AppGlobals.Variables.MostrarTipoActividad(CInt(dtLinea.Item(StringDecoder.GetString(-943532025))))
                ' The last follow-up text has a fixed substring replaced, and NUL and line-feed
                ' characters turned into spaces, so it fits in one grid cell.
                If dtLinea.IsNull(StringDecoder.GetString(-943558539)) = False Then mUltimoSeguimiento = CStr(dtLinea.Item(StringDecoder.GetString(-943558539))).Replace(StringDecoder.GetString(-943712813), StringDecoder.GetString(-943718069)).Replace(Chr(0), Chr(32)).Replace(Chr(10), Chr(32))         'V4.0000
                If PermisoPrioridad = 1 Then 'V2.0023
                    If dtLinea.IsNull(StringDecoder.GetString(-943692287)) = False Then mCodigoadjunto = CStr(dtLinea.Item(StringDecoder.GetString(-943692287)))
                    If dtLinea.IsNull(StringDecoder.GetString(-943515944)) = False Then mReferencia = CStr(dtLinea.Item(StringDecoder.GetString(-943515944)))
                End If
                'V4.0000
                Select Case mEvaluacion
                    Case 1
                        TotalFiltro = ObtenerTotalFiltro(StringDecoder.GetString(-943586371), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 36))
                    Case 2
                        Dim FechaF As Date = Nothing
                        Select Case mPeriodo         'V4.2002
                            Case 1
                                FechaF = CDate(dtLinea.Item(StringDecoder.GetString(-943714845)))
                            Case 2
                                FechaF = CDate(dtLinea.Item(StringDecoder.GetString(-943704795)))
                            Case 3
                                FechaF = CDate(dtLinea.Item(StringDecoder.GetString(-943706937)))
                        End Select
                        ' Format type 7 builds the key and type 16 the tab title, so rows on the
                        ' same day share one group.
                        TotalFiltro = ObtenerTotalFiltro(AppGlobals.Functions.Formato(FechaF, CType(7, tvTipoCampo), 0, True, False), AppGlobals.Functions.Formato(FechaF, CType(16, tvTipoCampo), 0, True, False))
                    Case 3
                        TotalFiltro = ObtenerTotalFiltro(CStr(dtLinea.Item(StringDecoder.GetString(-943545565))), CStr(dtLinea.Item(StringDecoder.GetString(-943545565))))
                    Case 4
                        TotalFiltro = ObtenerTotalFiltro(mCliente, mCliente)
                    Case 5
                        TotalFiltro = ObtenerTotalFiltro(mTabObjeto, mTabObjeto)
                    Case 6
                        TotalFiltro = ObtenerTotalFiltro(CStr(dtLinea.Item(StringDecoder.GetString(-943697091))) & mObjeto, mObjeto)
                    Case 7
                        Dim FechaF As Date = Nothing
                        Select Case mPeriodo         'V4.2002
                            Case 1
                                FechaF = CDate(dtLinea.Item(StringDecoder.GetString(-943714845)))
                            Case 2
                                FechaF = CDate(dtLinea.Item(StringDecoder.GetString(-943704795)))
                            Case 3
                                FechaF = CDate(dtLinea.Item(StringDecoder.GetString(-943706937)))
                        End Select
                        ' The key is the month number followed by the year with no separator, for
                        ' example month 3 with year Y gives "3" & Y. The title uses a separate
                        ' fixed format.
                        TotalFiltro = ObtenerTotalFiltro(CStr(FechaF.Month) & CStr(FechaF.Year), Format(FechaF, StringDecoder.GetString(-943583559)))
                End Select
                'Lineas
                With TotalFiltro
                    ' Rows are added by raising RowCount by one and then filling the last row.
                    .Filtro.RowCount = .Filtro.RowCount + 1
                    Dim mFila As DataGridViewRow = .Filtro.Rows(.Filtro.Rows.Count - 1)
                    With mFila.Cells
                        ' Status 2, 5, 7 and 1 get the queued, overdue, seen and attended images;
                        ' any other status leaves the image cell empty.
                        Select Case CByte(dtLinea.Item(StringDecoder.GetString(-943687729)))
                            Case 2
                                .Item(StringDecoder.GetString(-943686966)).Value = cImagenEnCola
                            Case 5
                                .Item(StringDecoder.GetString(-943686966)).Value = cImagenVencida
                            Case 7
                                .Item(StringDecoder.GetString(-943686966)).Value = cImagenVista
                            Case 1
                                .Item(StringDecoder.GetString(-943686966)).Value = cImagenAtendida
                        End Select
                        .Item(StringDecoder.GetString(-943531523)).Value = mTipoObjeto
                        .Item(StringDecoder.GetString(-943532025)).Value = mTarea
                        ' The cell joins two columns. Its Tag is 1 for every status except 1 and 0
                        ' for status 1.
                        .Item(StringDecoder.GetString(-943531141)).Value = CStr(dtLinea.Item(StringDecoder.GetString(-943715989))) & CStr(dtLinea.Item(StringDecoder.GetString(-943715995)))
                        .Item(StringDecoder.GetString(-943531141)).Tag = CByte(IIf(CByte(dtLinea.Item(StringDecoder.GetString(-943687729))) <> 1, 1, 0))
                        ' The joined value from the cell above is cut out of the follow-up text.
                        .Item(StringDecoder.GetString(-943558539)).Value = mUltimoSeguimiento.Replace(StringDecoder.GetString(-943712813), StringDecoder.GetString(-943718069)).Replace(CStr(.Item(StringDecoder.GetString(-943531141)).Value), String.Empty).Replace(Chr(0), Chr(32))
                        .Item(StringDecoder.GetString(-943697091)).Value = CStr(dtLinea.Item(StringDecoder.GetString(-943697091)))      'V4.0000
                        .Item(StringDecoder.GetString(-943673070)).Value = mObjeto
                        .Item(StringDecoder.GetString(-943631203)).Value = mTitulo
                        ' The object cell's Tag carries a Long taken from its own column.
                        .Item(StringDecoder.GetString(-943673070)).Tag = CLng(dtLinea.Item(StringDecoder.GetString(-943716875)))
                        .Item(StringDecoder.GetString(-943545565)).Value = mResponsable
                        .Item(StringDecoder.GetString(-943531105)).Value = dtLinea.Item(StringDecoder.GetString(-943714845))
                        .Item(StringDecoder.GetString(-943705427)).Value = mTabObjeto
                        .Item(StringDecoder.GetString(-943689418)).Value = mCliente
                        ' The count is shown only when positive; otherwise the cell stays empty.
                        If CInt(dtLinea.Item(StringDecoder.GetString(-943536556))) > 0 Then
                            .Item(StringDecoder.GetString(-943536556)).Value = dtLinea.Item(StringDecoder.GetString(-943536556))
                        End If
                        ' A commitment is shown only when the flag column is 1 and the status is
                        ' 7. The business-hours span from start to commitment date goes in the
                        ' cell, and Tag 1 marks it for formatting. Otherwise the commitment value
                        ' for this row stays 0 and its Tags are 0.
                        If CByte(dtLinea.Item(StringDecoder.GetString(-943665152))) = 1 And CByte(dtLinea.Item(StringDecoder.GetString(-943687729))) = 7 Then
                            .Item(StringDecoder.GetString(-943531019)).Value = dtLinea.Item(StringDecoder.GetString(-943704795))
                            .Item(StringDecoder.GetString(-943531019)).Tag = 1
                            iMinutosTiempoCompromiso = AppGlobals.Functions.CalcularHorarioHabil(mHorarioHabil, CDate(dtLinea.Item(StringDecoder.GetString(-943714845))), CDate(dtLinea.Item(StringDecoder.GetString(-943704795))))
                            .Item(StringDecoder.GetString(-943631112)).Value = iMinutosTiempoCompromiso
                            .Item(StringDecoder.GetString(-943631112)).Tag = 1
                        Else
                            .Item(StringDecoder.GetString(-943531019)).Tag = 0
                            .Item(StringDecoder.GetString(-943531019)).Value = String.Empty
                            .Item(StringDecoder.GetString(-943631112)).Tag = 0
                        End If                                                              'V4.1000
                        ' With a positive flag the span ends at the resolution date; otherwise it
                        ' runs from start to Now. Either way Tag 1 is set, so rows still open also
                        ' report time elapsed so far.
                        If CLng(dtLinea.Item(StringDecoder.GetString(-943704769))) > 0 Then
                            iMinutosResolucion = AppGlobals.Functions.CalcularHorarioHabil(mHorarioHabil, CDate(dtLinea.Item(StringDecoder.GetString(-943714845))), CDate(dtLinea.Item(StringDecoder.GetString(-943706937))))
                            .Item(StringDecoder.GetString(-943631170)).Value = iMinutosResolucion
                            .Item(StringDecoder.GetString(-943631170)).Tag = 1
                        Else
                            iMinutosResolucion = AppGlobals.Functions.CalcularHorarioHabil(mHorarioHabil, CDate(dtLinea.Item(StringDecoder.GetString(-943714845))), Now)
                            .Item(StringDecoder.GetString(-943631170)).Value = iMinutosResolucion
                            .Item(StringDecoder.GetString(-943631170)).Tag = 1
                        End If
                        ' Only flag value 1 shows the resolution date; every other value shows
                        ' fixed system text 32.
                        If CByte(dtLinea.Item(StringDecoder.GetString(-943704769))) = 1 Then
                            .Item(StringDecoder.GetString(-943531380)).Value = dtLinea.Item(StringDecoder.GetString(-943706937))
                        Else
                            .Item(StringDecoder.GetString(-943531380)).Value = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 32)
                        End If                  'V2.0026
                        If PermisoPrioridad = 1 Then 'V2.0023
                            .Item(StringDecoder.GetString(-943515944)).Value = mReferencia
                            .Item(StringDecoder.GetString(-943704707)).Value = mCodigoadjunto
                        End If
                    End With
                    'Totales
                    With .Linea.Cells                                                       'V2.0033
                        .Item(StringDecoder.GetString(-943711212)).Value = CInt(.Item(StringDecoder.GetString(-943711212)).Value) + 1                                'V2.0000
                        .Item(StringDecoder.GetString(-943631170)).Value = CLng(.Item(StringDecoder.GetString(-943631170)).Value) + iMinutosResolucion                                        'V2.0003
                        .Item(StringDecoder.GetString(-943631112)).Value = CLng(.Item(StringDecoder.GetString(-943631112)).Value) + iMinutosTiempoCompromiso             'V2.0003
                    End With
                    ' The row Tag holds the Long from this column.
                    .Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(dtLinea.Item(StringDecoder.GetString(-943717056)))    'V2.1008
                End With
            Next
        End Using

        AppGlobals.Functions.TerminarProgreso()
        ' Drops each group that received no row in this run. ObtenerTotalFiltro sets Revisado to
        ' True on every lookup, so only untouched groups have it False.
        QuitarTotales(False)

        ' Averages are sum divided by count, and only where the count is above 0, which avoids
        ' division by zero. Example: sum 120 over 2 rows → 60.
        For Each uLinea As DataGridViewRow In Me.DataGrid.Rows
            If CLng(uLinea.Cells.Item(StringDecoder.GetString(-943711212)).Value) > 0 Then
                With uLinea.Cells
                    .Item(StringDecoder.GetString(-943536864)).Value = (CLng(uLinea.Cells.Item(StringDecoder.GetString(-943631170)).Value) / CLng(uLinea.Cells.Item(StringDecoder.GetString(-943711212)).Value))                    'V2.0003
                    .Item(StringDecoder.GetString(-943557866)).Value = (CLng(uLinea.Cells.Item(StringDecoder.GetString(-943631112)).Value) / CLng(uLinea.Cells.Item(StringDecoder.GetString(-943711212)).Value))             'V2.0003
                End With
            End If
        Next
        ' Adds sum lines to the summary grid and to every row group. This must happen before
        ' ConsolidarTotales, which copies each group's last row together with its style.
        OcultarTotales()
        ' Grouping 1 has a single group, so no consolidated tab is built.
        If mEvaluacion <> 1 Then ConsolidarTotales()
        ' Formatting comes after consolidation, so the copied values are still raw numbers and are
        ' formatted once in every grid. Only cells with Tag 1, and every cell of a grid's last row
        ' (the sum line), are formatted. Val turns an empty or text cell into 0.
        For Each uTotal As celTotalFiltro In Me.TotalFiltros
            For Each uFila As DataGridViewRow In uTotal.Filtro.Rows
                With uFila.Cells
                    If mAtendida = 0 Then
                        If CByte(.Item(StringDecoder.GetString(-943631112)).Tag) = 1 Or uFila.Index = uTotal.Filtro.RowCount - 1 Then
                            .Item(StringDecoder.GetString(-943631112)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943631112)).Value)), CType(2, grTipoTiempo))
                        End If
                        If CByte(.Item(StringDecoder.GetString(-943631170)).Tag) = 1 Or uFila.Index = uTotal.Filtro.RowCount - 1 Then
                            .Item(StringDecoder.GetString(-943631170)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943631170)).Value)), CType(2, grTipoTiempo))
                        End If
                    Else
                        If CByte(.Item(StringDecoder.GetString(-943631112)).Tag) = 1 Or uFila.Index = uTotal.Filtro.RowCount - 1 Then
                            ' The raw value is divided by 60 twice and shown with two decimals.
                            ' Example: 7200 → 2.00.
                            .Item(StringDecoder.GetString(-943631112)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943631112)).Value)) / 60 / 60, tvTipoCampo.Numero, 2, True, False)
                        End If
                        If CByte(.Item(StringDecoder.GetString(-943631170)).Tag) = 1 Or uFila.Index = uTotal.Filtro.RowCount - 1 Then
                            .Item(StringDecoder.GetString(-943631170)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943631170)).Value)) / 60 / 60, tvTipoCampo.Numero, 2, True, False)
                        End If
                    End If
                End With
            Next
        Next
        ' Every summary row, including its sum line, has its averages and sums formatted the same
        ' way as the group grids.
        For Each uLinea As DataGridViewRow In Me.DataGrid.Rows
            With uLinea.Cells
                If mAtendida = 0 Then
                    .Item(StringDecoder.GetString(-943536864)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943536864)).Value)), CType(2, grTipoTiempo))
                    .Item(StringDecoder.GetString(-943557866)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943557866)).Value)), CType(2, grTipoTiempo))
                    .Item(StringDecoder.GetString(-943631170)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943631170)).Value)), CType(2, grTipoTiempo))
                    .Item(StringDecoder.GetString(-943631112)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943631112)).Value)), CType(2, grTipoTiempo))
                Else
                    .Item(StringDecoder.GetString(-943536864)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943536864)).Value)) / 60 / 60, tvTipoCampo.Numero, 2, True, False)
                    .Item(StringDecoder.GetString(-943557866)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943557866)).Value)) / 60 / 60, tvTipoCampo.Numero, 2, True, False)
                    .Item(StringDecoder.GetString(-943631170)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943631170)).Value)) / 60 / 60, tvTipoCampo.Numero, 2, True, False)
                    .Item(StringDecoder.GetString(-943631112)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943631112)).Value)) / 60 / 60, tvTipoCampo.Numero, 2, True, False)
                End If
            End With
        Next
        ' Releases the business-hours data and resumes layout on the summary grid and every group.
        AppGlobals.Functions.TerminarHorariosHabil(mHorarioHabil)
        IniciarAcumular(2)
    End Sub

    ''' <summary>
    ''' Needs a selected row. An ItemID of 0 opens nothing; any other id opens the detail form for
    ''' that item.
    ''' </summary>
    Private Sub Ir(ByVal mTabla As DataGridView)
        If mTabla.SelectedRows.Count = 0 Then Exit Sub
        Dim mIndice As Long = AppGlobals.Functions.ItemID(mTabla) 'V4.1000
        If mIndice = 0 Then Exit Sub
        AppGlobals.OpenFormByName(StringDecoder.GetString(-943717178), Me.Empresa, mIndice, 0, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Cancelar stays True unless a neighbour row is opened. 1 moves up and 2 moves down, stopping
    ''' at either end. Example: selected index 0 with direction 1 → exit with Cancelar True. Any
    ''' other direction reselects and opens the same row.
    ''' </summary>
    Private Sub MoverSeleccion(ByVal mDirección As Byte, ByRef Cancelar As Boolean)      'V4.1000
        Cancelar = True
        If Filtro(True) Is Nothing Then Exit Sub
        If Me.Filtro(True).SelectedRows.Count = 0 Then Exit Sub
        Dim mIndice As Integer = Me.Filtro(True).SelectedRows.Item(0).Index
        Select Case mDirección
            Case 1
                If mIndice - 1 < 0 Then Exit Sub
                mIndice = mIndice - 1
            Case 2
                If mIndice + 1 > Me.Filtro(True).RowCount - 1 Then Exit Sub            'V2.3030
                mIndice = mIndice + 1
        End Select
        Me.Filtro(True).SelectedRows.Item(0).Selected = False 'V2.3030
        Me.Filtro(True).Rows(mIndice).Selected = True
        Ir(Me.Filtro(True))
        Cancelar = False
    End Sub

    Private Sub AtiendeSeguimiento(ByVal mTabla As DataGridView)
        ' The id is read from this column, not from the row Tag that Ir uses, and the follow-up
        ' form is opened with option 2.
        Dim mIndice As Long = AppGlobals.Functions.ItemID(mTabla, StringDecoder.GetString(-943686942))
        If mIndice = 0 Then Exit Sub
        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), Me.Empresa, mIndice, 2, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)      'V4.0000
    End Sub

    ''' <summary>
    ''' Collection indexes start at 1. After a Remove the following items shift down, so the index
    ''' steps back to recheck the same slot. Example: 3 groups, group 1 removed → the old 2 is now 1
    ''' and is checked next. Grid handlers are detached before each Dispose.
    ''' </summary>
    Private Sub QuitarTotales(ByVal TodosConQuitar As Boolean)
        Dim lCiclo As Integer = 1
        Do While lCiclo <= Me.TotalFiltros.Count
            Dim Obj As celTotalFiltro = CType(Me.TotalFiltros(lCiclo), celTotalFiltro)
            If Obj.Revisado = False Or TodosConQuitar = True Then
                RemoveHandler Obj.Filtro.CellDoubleClick, AddressOf Me.DataGrid_CellDoubleClick           'V4.1020
                RemoveHandler Obj.Filtro.KeyDown, AddressOf Me.DataGrid_KeyDown           'V4.1020
                Obj.Dispose()
                Me.TotalFiltros.Remove(lCiclo)
                lCiclo -= 1
            End If
            lCiclo += 1
        Loop
        If TodosConQuitar Then
            Me.TotalFiltros.Clear()
            Me.DataGrid.Rows.Clear()
        End If
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    Private Function ObtenerTotalFiltro(ByVal mClave As String, ByVal mTitulo As String) As celTotalFiltro
        ' An empty key or title becomes fixed system text 40, so rows with no value still share
        ' one group.
        If mClave.Length = 0 Then mClave = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)
        If mTitulo.Length = 0 Then mTitulo = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)
        ' Spaces become underscores, so "North Zone" and "North_Zone" fall into one group.
        ' Collection keys also compare without regard to case.
        mClave = mClave.Replace(" "c, "_"c)
        Dim mTotal As celTotalFiltro
        If Me.TotalFiltros.Contains(mClave.Replace(" "c, "_"c)) = False Then
            ' A new group gets its own grid and a summary line in DataGrid. The columns below are
            ' added in a fixed order, and their second argument is the index that the result
            ' list's item tags refer to.
            mTotal = New celTotalFiltro(Me.DetailTabs, Me.DataGrid, mClave, mTitulo, -1)      'V4.0012'V4.1003
            With mTotal 'V4.0012
                .Filtro.Name = StringDecoder.GetString(-943585506)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943577612), 0, 16, DataGridViewContentAlignment.NotSet, CType(21, tvTipoCampo), 0, String.Empty)                    'V4.0000 'V4.2002
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943578082), 1, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Objeto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943578080), 4, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Objeto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943692423), 6, 80, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Objeto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943692747), 2, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Objeto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943686942), 3, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Objeto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943692643), 15, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Objeto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943536512), 5, 125, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Hora_o_Duracion, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943536481), 11, 125, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Hora_o_Duracion, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943642138), 7, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Objeto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943692050), 12, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Objeto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943536405), 9, 125, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Hora_o_Duracion, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943642124), 8, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Objeto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943536556), 16, 80, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Numero, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943537908), 17, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Objeto, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943537898), 18, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Objeto, 0, String.Empty)         'V4.1000
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943557753), 19, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Objeto, 0, String.Empty)         'V4.1000
                ' The two extra columns exist only with PermisoPrioridad, matching the extra
                ' values written per row.
                If PermisoPrioridad = 1 Then 'V2.0023
                    AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943515944), 20, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Objeto, 0, String.Empty)
                    AppGlobals.AddGridColumn(Me.Nombre, .Filtro, StringDecoder.GetString(-943692287), 21, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Objeto, 0, String.Empty)
                End If
                AddHandler .Filtro.CellDoubleClick, AddressOf Me.DataGrid_CellDoubleClick           'V4.1020
                AddHandler .Filtro.KeyDown, AddressOf Me.DataGrid_KeyDown           'V4.1020
                Dim mFiltro As System.Windows.Forms.ListViewItem        'V2.0002
                ' Columns tagged -1 are hidden. The result list can then only show columns whose
                ' Tag is above -1 and whose item is checked.
                For Each Columna As DataGridViewColumn In .Filtro.Columns        'V2.0002
                    If CInt(Columna.Tag) = -1 Then        'V2.0002
                        Columna.Visible = False        'V2.0002
                    End If        'V2.0002
                Next        'V2.0002
                For Each mFiltro In Me.oopResultado.Lista.Items       'V2.0006
                    .Filtro.Columns(CInt(mFiltro.Tag)).Visible = mFiltro.Checked And CInt(.Filtro.Columns(CInt(mFiltro.Tag)).Tag) > -1  'V2.0006
                Next
            End With
            Me.TotalFiltros.Add(mTotal, mClave)     'V4.0012
        Else
            mTotal = CType(Me.TotalFiltros.Item(mClave), celTotalFiltro)
        End If
        ' Marks the group as used in this run, so QuitarTotales(False) keeps it.
        mTotal.Revisado = True
        Return mTotal
    End Function

    ''' <summary>
    ''' The current tab's first control is treated as its grid. An empty tab gives Nothing. With
    ''' bConValor True, only a grid whose Tag is 1 is returned.
    ''' </summary>
    Private Function Filtro(ByVal bConValor As Boolean) As System.Windows.Forms.DataGridView
        If Me.DetailTabs.SelectedTab.Controls.Count = 0 Then Return Nothing
        Dim mControl As Control = Me.DetailTabs.SelectedTab.Controls(0)
        If CByte(CType(mControl, DataGridView).Tag) = 1 Or bConValor = False Then Return CType(mControl, DataGridView)
        Return Nothing
    End Function

    ''' <summary>
    ''' State 1 suspends layout on the summary grid and every current group; any other value resumes
    ''' them.
    ''' </summary>
    Private Sub IniciarAcumular(ByVal mEstado As Byte)
        If mEstado = 1 Then
            Me.DataGrid.SuspendLayout()
        Else
            Me.DataGrid.ResumeLayout()
        End If
        Dim uTotal As celTotalFiltro    'V4.0000
        For Each uTotal In Me.TotalFiltros
            If mEstado = 1 Then
                uTotal.Filtro.SuspendLayout()
            Else
                uTotal.Filtro.ResumeLayout()
            End If
        Next
    End Sub

    Private Sub OcultarTotales()
        ' The summary grid gets a sum line, then five columns are summed into its last row.
        AppGlobals.Functions.AgregarLineaSuma(Me.DataGrid, StringDecoder.GetString(-943586371), 0)
        Dim mColumnas As String() = New String() {StringDecoder.GetString(-943706520), StringDecoder.GetString(-943642138), StringDecoder.GetString(-943642124), StringDecoder.GetString(-943546221), StringDecoder.GetString(-943570796)}
        Dim uTotal As celTotalFiltro
        AppGlobals.Functions.ProcesarColumnaSuma(Me.DataGrid, mColumnas, Me.DataGrid.RowCount - 1, StringDecoder.GetString(-943586371), 0, Nothing)            'V2.0025'V2.0033'V4.1003
        ' Every group except the consolidated one gets a sum line with two summed columns. The
        ' consolidated group gets its own in ConsolidarTotales.
        For Each uTotal In Me.TotalFiltros
            If uTotal.NombreFiltro <> StringDecoder.GetString(-943586312) Then            'V4.1003
                AppGlobals.Functions.AgregarLineaSuma(uTotal.Filtro, StringDecoder.GetString(-943686942), 0)
                mColumnas = New String() {StringDecoder.GetString(-943642138), StringDecoder.GetString(-943642124)}
                AppGlobals.Functions.ProcesarColumnaSuma(uTotal.Filtro, mColumnas, uTotal.Filtro.RowCount - 1, StringDecoder.GetString(-943578082), 0, Nothing)  'V4.0000'V4.0012
            End If
        Next
    End Sub

    Private Sub ImprimirListado(ByVal mTabla As DataGridView)
        ' Fixed column lists passed to GridPrinter for the printed layout.
        Dim mDatos As String() = New String() {StringDecoder.GetString(-943686942), StringDecoder.GetString(-943578080), StringDecoder.GetString(-943584975), StringDecoder.GetString(-943536405), StringDecoder.GetString(-943642124)}
        Dim mValores As String() = New String() {StringDecoder.GetString(-943577612)}     'V4.0000
        ' The title joins report name, form text, date range and the text of the tab that holds
        ' the grid. The grid's parent must be a TabPage.
        Dim mTitulo As String = Me.frmPerfil.NombreReporte & StringDecoder.GetString(-943718069) & Me.Text &
            StringDecoder.GetString(-943584916) & Me.DateSelectionControl.RangoFecha & StringDecoder.GetString(-943711179) &
            CType(mTabla.Parent, TabPage).Text 'V4.1007
        Using mImpresion As New GridPrinter(mTabla, mTitulo, Me.Empresa, True, mDatos, mValores, False)
            mImpresion.PrintOrPreview(AddressOf GeneralHabilitado, Me)    'V2.0032
        End Using
    End Sub

    Private Sub ReiniciarTotales()
        ' Drops the last summary row, the sum line that OcultarTotales added on the previous run.
        ' The count is checked first so an empty grid is left alone.
        If Me.DataGrid.RowCount > 0 Then
            Me.DataGrid.RowCount -= 1
        End If
        Dim uTotal As celTotalFiltro
        For Each uTotal In Me.TotalFiltros
            uTotal.Reiniciar()
        Next
    End Sub

    ''' <summary>
    ''' False refreshes the header, reloads controls from the profile and reruns the query when the
    ''' report has a name. True opens another instance of this report with the profile's index
    ''' negated.
    ''' </summary>
    Private Sub CambiarReporte(ByVal mGrabarCambio As Boolean, ByVal lPerfil As Long)
        If mGrabarCambio = False Then
            AppGlobals.SetPanelValue(Me.ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), Me.frmPerfil.NombreReporte, 0)
            Me.Consulta()
            If Me.frmPerfil.NombreReporte <> String.Empty Then
                ClimpiarFiltro()
            End If
        Else
            AppGlobals.OpenFormByName(StringDecoder.GetString(-943527803), Me.Empresa, -lPerfil, 0, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If
    End Sub

    Private Sub PerfilModificado(ByVal mPerfil As Boolean)
        ' Enables the save button exactly while the profile reports changes.
        AppGlobals.Functions.BotonEnabled(Me.MainToolStrip, StringDecoder.GetString(-943586538), mPerfil)
    End Sub

    Private Sub ocxBuscarOtros_Buscar(ByRef Tabla As System.Windows.Forms.DataGridView, ByRef vToolStrip As System.Windows.Forms.ToolStrip) Handles SearchControl.Buscar
        ' Search works on whichever grid the current tab shows, with results reported through the
        ' main toolbar.
        Tabla = Me.Filtro(False)         'V2.1005 'V4.0000
        vToolStrip = Me.MainToolStrip                     'V4.0000
    End Sub

    ''' <summary>
    ''' Focuses the new tab's grid, clears the search and resets the scroll bars. If a row is
    ''' selected, it scrolls so that the row's first visible cell is displayed.
    ''' </summary>
    Private Sub TotalFiltros_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DetailTabs.Click
        AppGlobals.Functions.DarFoco(Me.DetailTabs.SelectedTab.Controls(0), False)
        Me.SearchControl.Borrar(String.Empty)
        Me.SearchControl.MostrarTodo(Me.Filtro(False))
        Dim ocxTablaResponsable As DataGridView
        Dim idxCol As Integer
        With Me.Filtro(False)
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With
        ocxTablaResponsable = Me.Filtro(False)      'V4.0000
        If ocxTablaResponsable.SelectedRows.Count > 0 Then          'V4.0000
            For idxCol = 0 To ocxTablaResponsable.ColumnCount - 1           'V4.0000
                If ocxTablaResponsable.SelectedRows.Item(0).Cells(idxCol).Visible Then                  'V4.0000
                    ocxTablaResponsable.FirstDisplayedCell = ocxTablaResponsable.SelectedRows.Item(0).Cells(idxCol)         'V4.0000
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only the result list is handled. Column is the item tag from InicioConsulta, a column index
    ''' that is the same in every group grid. Hiding or showing one column also toggles its paired
    ''' column.
    ''' </summary>
    Private Sub UnSeleccionado(ByVal lista As ocxListaComando, ByVal Columna As Long, ByVal Seleccionado As Boolean, ByVal mNombre As String)
        Dim uTotal As celTotalFiltro
        Select Case lista.Name
            Case StringDecoder.GetString(-943586388)          'V4.0000
                For Each uTotal In Me.TotalFiltros
                    Dim lColumna As DataGridViewColumn
                    lColumna = uTotal.Filtro.Columns(CInt(Columna))
                    If lColumna.Visible <> Seleccionado Then
                        lColumna.Visible = Seleccionado
                        If lColumna.Name = StringDecoder.GetString(-943578082) Then   'V4.0000
                            uTotal.Filtro.Columns(StringDecoder.GetString(-943578080)).Visible = Seleccionado   'V4.0000
                        End If
                    End If
                    lColumna = Nothing
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Copies every row group into the consolidated grid. Each group gets a header row with the tab
    ''' text, then its rows including the sum line, then one row holding only the group image.
    ''' Example: a group with 2 rows plus sum line, starting at row 0 → header 0, copies 1–3, image
    ''' row 4; the next header is at row 5.
    ''' </summary>
    Private Sub ConsolidarTotales()
        Dim mTotalFilas As Integer = 0
        For Each uTotal As celTotalFiltro In Me.TotalFiltros
            If uTotal.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                ' Counts data rows only; each group's last row is its sum line. The total sizes
                ' the progress bar and is passed to ProcesarColumnaSuma.
                mTotalFilas = mTotalFilas + (uTotal.Filtro.RowCount - 1)
            End If
        Next
        Dim cImagenGrupo As Image = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943584922))
        Dim mEstiloGrupo As New DataGridViewCellStyle
        Dim mEstiloTotal As New DataGridViewCellStyle
        With mEstiloGrupo
            .Font = New Font(Me.DataGrid.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With
        With mEstiloTotal
            .Font = New Font(Me.DataGrid.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        End With
        AppGlobals.Functions.IniciarProgreso(1, True, mTotalFilas, Me.FindForm())
        Dim mConsolidado As celTotalFiltro = ObtenerTotalFiltro(StringDecoder.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 54))
        Dim mFila As Integer = -1
        For Each uTotal As celTotalFiltro In Me.TotalFiltros
            If uTotal.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                mFila = mFila + 1
                mConsolidado.Filtro.RowCount = mFila + 1
                ' Header rows use the bold group style with header colours, and all their cells
                ' are cleared so stale values from a reused grid disappear.
                mConsolidado.Filtro.Rows(mFila).DefaultCellStyle = mEstiloGrupo
                With mConsolidado.Filtro.Rows(mFila).Cells
                    For idxCol As Integer = 0 To uTotal.Filtro.ColumnCount - 1
                        .Item(idxCol).Style = mEstiloGrupo
                        .Item(idxCol).Value = String.Empty
                    Next
                    .Item(StringDecoder.GetString(-943673070)).Value = uTotal.Tab.Text
                    .Item(StringDecoder.GetString(-943686966)).Value = cImagenGrupo
                End With
                With mConsolidado.Filtro
                    ' Room for all of the group's rows is reserved in one step, then the rows are
                    ' copied in place with their Tags.
                    .RowCount = .RowCount + uTotal.Filtro.RowCount
                End With
                For Each uFila As DataGridViewRow In uTotal.Filtro.Rows
                    AppGlobals.Functions.Avanzar()
                    mFila = mFila + 1
                    With mConsolidado.Filtro.Rows(mFila)
                        .Tag = uFila.Tag
                        For idxCelda As Integer = 0 To uFila.Cells.Count - 1
                            .Cells(idxCelda).Value = uFila.Cells(idxCelda).Value
                            .Cells(idxCelda).Tag = uFila.Cells(idxCelda).Tag
                        Next
                        ' Only the copied sum line keeps its source styles; ordinary rows use the
                        ' grid defaults.
                        If uFila.Index = uTotal.Filtro.RowCount - 1 Then
                            For idxEstilo As Integer = 0 To uFila.Cells.Count - 1
                                .Cells(idxEstilo).Style = uFila.Cells(idxEstilo).Style
                            Next
                        End If
                    End With
                Next
                mFila = mFila + 1
                mConsolidado.Filtro.RowCount = mFila + 1
                With mConsolidado.Filtro.Rows(mFila).Cells
                    .Item(StringDecoder.GetString(-943686966)).Value = cImagenGrupo
                End With
            End If
        Next
        ' The grand sum line uses the company's sale decimal setting and the group style, and sums
        ' the same two columns as each group.
        AppGlobals.Functions.AgregarLineaSuma(mConsolidado.Filtro, StringDecoder.GetString(-943686942), Me._datosEmpresa.DecimalImportesVenta, mEstiloGrupo)
        Dim mColumnas As String() = New String() {StringDecoder.GetString(-943642138), StringDecoder.GetString(-943642124)}
        AppGlobals.Functions.ProcesarColumnaSuma(mConsolidado.Filtro, mColumnas, mConsolidado.Filtro.RowCount - 1, StringDecoder.GetString(-943578082), mTotalFilas, Nothing)
        AppGlobals.Functions.TerminarProgreso()
    End Sub

    Private Sub CustomerCodeControl_Modificado(ByVal sender As Object, ByVal mValores As Boolean) Handles CustomerCodeControl.Modificado
        ' Stores the chosen customer in the profile, under the key that CambiarPeriodo reads back.
        Me.frmPerfil.GuardarValor(StringDecoder.GetString(-943586348), Me.CustomerCodeControl.IndiceCliente)
    End Sub

    Protected Overrides Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Closing is cancelled when the profile does not confirm. A report with no name is saved
        ' before the base closing logic runs.
        If Me.frmPerfil.ConfirmarReporte = False Then
            e.Cancel = True
            Exit Sub
        End If
        If Me.frmPerfil.NombreReporte.Length = 0 Then
            Me.frmPerfil.GuardarReporte()
        End If
        MyBase.frmDatos_FormClosing(sender, e)
    End Sub
End Class
