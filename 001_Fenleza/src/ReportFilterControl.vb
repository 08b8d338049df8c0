' Builds and runs a configurable report over sales or purchase documents, chosen by the object
' type that Open receives. Open stores the ids and, only on its first call after construction or
' Unload, runs InitializeView, which builds the toolbar, the command bar lists, the result grid
' and the report profile (_report) that holds the option values. Search reads those values back
' from the profile, assembles SQL from StringDecoder fragments and spreads the returned rows over
' per-group filter grids kept in _filters, each on its own tab, then adds sum lines and, for
' grouped searches, a summary tab. Toolbar clicks, double-clicks and Enter on any grid lead to
' OpenDocument, OpenRelatedDocument or OpenSelectedTotal, and NavigateDocument lets an opened form
' step through the grid's rows. Unload undoes what InitializeView wired, so it must follow an
' Open, and a later Open builds everything again.
Imports DrataLor

''' <summary>
''' Most fields are set by InitializeView or Search and only read elsewhere. The _last* fields hold
''' the previous search's options so that Search can decide whether the existing tabs may be reused.
''' </summary>
Public NotInheritable Class ReportFilterControl
    ''' <summary>
    ''' Guards InitializeView so it runs once per load. Unload sets it back to False, so the next
    ''' Open rebuilds the lists, the profile and the grids.
    ''' </summary>
    Private _loaded As Boolean = False
    Private _companyId As Long
    Private _company As Estructuras.celEmpresa
    Private _objectType As Estructuras.dcTipoObjeto
    Private _stateList As ocxListaComando
    Private _appointmentList As ocxListaComando
    Private _seriesList As ocxListaComando
    ''' <summary>
    ''' Holds one celTotalFiltro per group, keyed as GetTotalFilter builds its keys. It is created
    ''' in InitializeView, refilled by each Search, and iterated by SetLayoutState, AddTotalRows,
    ''' BuildSummary and ColumnList_UnSeleccionado.
    ''' </summary>
    Private _filters As Collection
    ''' <summary>
    ''' _lastGroup and the other _last* fields below store the options of the previous Search. If
    ''' any of them differs on the next Search, every filter tab is disposed instead of being reset.
    ''' </summary>
    Private _lastGroup As Integer
    Private _lastStartDate, _lastEndDate As Date
    ''' <summary>
    ''' InitializeView fills this with three document type codes for Pedidos or Albaranes. For any
    ''' other object type it stays empty, and Search still splices it into the SQL of the grouped
    ''' queries.
    ''' </summary>
    Private _documentTypes As String = String.Empty
    Private _lastCustomerOption As Integer
    Private _lastType As Integer
    Private _lastDateOption As Integer
    ''' <summary>
    ''' Created in InitializeView, which also attaches its three events. Unload detaches the same
    ''' handlers and disposes it, so both methods must keep the same set of handlers.
    ''' </summary>
    Private _report As frmPerfilreporte
    Private _columnList As ocxListaComando
    Private _reportId As Long
    Private _helpMessage As objContenidos.clsMensajeAyuda
    ''' <summary>
    ''' Joined with the numeric object type to build the profile key that InitializeView passes to
    ''' _report.Cargar, giving each object type its own profile.
    ''' </summary>
    Private _reportPrefix As String = StringDecoder.GetString(-943427555)
    Private _showReportTools As Boolean

    Public Sub New()
        MyBase.New()

        ' Turns on double-buffered user painting for the control itself. UpdateStyles applies the
        ' new flags at once, before InitializeComponent creates the child controls.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Replaces a missing help message with a new instance and then stores the ids on every call.
    ''' Only the first call after construction or Unload builds the view, so later calls leave the
    ''' toolbar, lists and profile as that first call built them, including the choice made by
    ''' showReportTools.
    ''' </summary>
    Public Sub Open(ByVal reportId As Long, ByVal companyId As Long, ByVal objectType As Estructuras.dcTipoObjeto, ByVal relatedId As Long, ByVal relatedType As Estructuras.dcTipoObjeto, ByVal helpMessage As objContenidos.clsMensajeAyuda, ByVal showReportTools As Boolean)
        If helpMessage Is Nothing Then
            _helpMessage = New objContenidos.clsMensajeAyuda
        Else
            _helpMessage = helpMessage
        End If

        _showReportTools = showReportTools

        _objectType = objectType
        _reportId = reportId
        _companyId = companyId

        ' The window options are loaded before InitializeView, so the controls exist with their
        ' localized settings before the view reads and changes them.
        If _loaded = False Then
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, True, Nothing)
            InitializeView()
            _loaded = True
        End If

        ' The header panel is updated only when a frmDatos hosts the control. This reads
        ' _report.NombreReporte, which is safe here because InitializeView has already run.
        If TypeOf Me.FindForm Is Fenleza.frmDatos Then
            'ID Menu
            AppGlobals.BuildSidebarPanel(DirectCast(Me.FindForm, Fenleza.frmDatos).ObtenerPanelCabecera(), 1)

            'Carga de perfil de reporte
            AppGlobals.SetPanelValue(DirectCast(Me.FindForm, Fenleza.frmDatos).ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), _report.NombreReporte, 0)
        End If
    End Sub
    ''' <summary>
    ''' The order of steps matters. Company data is loaded before any decimal column is added.
    ''' _report exists before the command lists and the date selector receive it. _filters exists
    ''' before GetTotalFilter is first called. The profile's panel events are attached only after
    ''' every control has been set from the profile.
    ''' </summary>
    Private Sub InitializeView()
        ' Only Pedidos and Albaranes are handled. Any other object type leaves _documentTypes
        ' empty and the window title unchanged.
        Select Case _objectType
            Case Estructuras.dcTipoObjeto.Pedidos
                ' Joins the numeric codes of three sales document types with a separator string
                ' and wraps them in a prefix and a suffix. The purchase branch below builds the
                ' same shape from three purchase types.
                _documentTypes = StringDecoder.GetString(-943576576) + CStr(Estructuras.dcTipoObjeto.PedidoCliente) + StringDecoder.GetString(-943538077) + CStr(Estructuras.dcTipoObjeto.Factura) + StringDecoder.GetString(-943538077) + CStr(Estructuras.dcTipoObjeto.AlbaranVenta) + StringDecoder.GetString(-943576549)

                If TypeOf Me.FindForm Is Fenleza.frmDatos Then
                    Me.FindForm.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661079), 1, String.Empty)
                End If

            Case Estructuras.dcTipoObjeto.Albaranes
                _documentTypes = StringDecoder.GetString(-943576576) + CStr(Estructuras.dcTipoObjeto.PedidoProveedor) + StringDecoder.GetString(-943538077) + CStr(Estructuras.dcTipoObjeto.FacturaProveedor) + StringDecoder.GetString(-943538077) + CStr(Estructuras.dcTipoObjeto.RecepcionMercancia) + StringDecoder.GetString(-943576549)

                If TypeOf Me.FindForm Is Fenleza.frmDatos Then
                    Me.FindForm.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661079), 2, String.Empty)
                End If

                ' Only the purchase variant relabels StateAll. The sales variant keeps the text
                ' from the designer.
                Me.StateAll.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943426811), 100, String.Empty)
        End Select

        'MOSTRAR DATOS DE LA EMPRESA PARA COGER DECIMALES DE IMPORTES
        AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _company, _companyId, False)

        ' Unload does not clear the toolbar, so this check keeps a later Open from adding every
        ' button a second time.
        If Me.Toolbar.Items.Count = 0 Then
            AppGlobals.AddToolStripSeparator(Me.Toolbar, StringDecoder.GetString(-943663200), String.Empty)

            ' Each button's name is also its dispatch key in ToolbarItem_Click. This first name
            ' selects the first result tab, and InitializeView later uses the same string as the
            ' key of a temporary filter.
            AppGlobals.AddToolStripButton(String.Empty, Me.Toolbar, StringDecoder.GetString(-943587137), 33, StringDecoder.GetString(-943587137), String.Empty, 0, AddressOf ToolbarItem_Click, String.Empty, 1)

            ' Both variants add a button with the same name, so ToolbarItem_Click handles them the
            ' same way. Only the image index and the tooltip text differ.
            Select Case _objectType
                Case Estructuras.dcTipoObjeto.Pedidos
                    AppGlobals.AddToolStripButton(String.Empty, Me.Toolbar, StringDecoder.GetString(-943663910), 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf ToolbarItem_Click, String.Empty, 1)
                Case Estructuras.dcTipoObjeto.Albaranes
                    AppGlobals.AddToolStripButton(String.Empty, Me.Toolbar, StringDecoder.GetString(-943663910), 42, StringDecoder.GetString(-943645498), String.Empty, 0, AddressOf ToolbarItem_Click, String.Empty, 1)
            End Select

            AppGlobals.AddToolStripSeparator(Me.Toolbar, StringDecoder.GetString(-943639449), String.Empty)

            ' This is the only button created with Nombre as its first argument. Its name leads to
            ' OpenDocument in ToolbarItem_Click.
            AppGlobals.AddToolStripButton(Nombre, Me.Toolbar, StringDecoder.GetString(-943671854), 1, StringDecoder.GetString(-943671854), String.Empty, 0, AddressOf ToolbarItem_Click, String.Empty, 1)

            AppGlobals.AddToolStripSeparator(Me.Toolbar, StringDecoder.GetString(-943682002), String.Empty)

            ' The search button's name leads ToolbarItem_Click to Search.
            AppGlobals.AddToolStripButton(String.Empty, Me.Toolbar, StringDecoder.GetString(-943648226), 15, StringDecoder.GetString(-943648226), String.Empty, 0, AddressOf ToolbarItem_Click, String.Empty, 1)
            AppGlobals.AddToolStripSeparator(Me.Toolbar, StringDecoder.GetString(-943671815), String.Empty)
            AppGlobals.AddReportMenuItems(Me.Toolbar, AddressOf ToolbarItem_Click, String.Empty)

            ' The print button's name leads ToolbarItem_Click to PrintGrid on the active grid.
            AppGlobals.AddToolStripButton(String.Empty, Me.Toolbar, StringDecoder.GetString(-943657894), 31, StringDecoder.GetString(-943657894), String.Empty, 0, AddressOf ToolbarItem_Click, String.Empty, 1)

            AppGlobals.AddToolStripSeparator(Me.Toolbar, StringDecoder.GetString(-943587117), String.Empty)

            ' The report tools group is added only when Open was first called with showReportTools
            ' True. The first button has no handler and acts as the parent: the three buttons
            ' after it pass its name and level 3.
            If _showReportTools Then
                AppGlobals.AddToolStripButton(String.Empty, Me.Toolbar, StringDecoder.GetString(-943587102), 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)

                AppGlobals.AddToolStripButton(String.Empty, Me.Toolbar, StringDecoder.GetString(-943587085), 34, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf ToolbarItem_Click, StringDecoder.GetString(-943587102), 3)

                AppGlobals.AddToolStripSeparator(Me.Toolbar, StringDecoder.GetString(-943586556), StringDecoder.GetString(-943587102))

                ' This save button's name is also what LoadReportValues hides in read-only
                ' profiles and what Report_Modificado enables or disables.
                AppGlobals.AddToolStripButton(String.Empty, Me.Toolbar, StringDecoder.GetString(-943586538), 6, StringDecoder.GetString(-943681577), String.Empty, 0, AddressOf ToolbarItem_Click, StringDecoder.GetString(-943587102), 3)

                AppGlobals.AddToolStripButton(String.Empty, Me.Toolbar, StringDecoder.GetString(-943586499), 35, String.Empty, String.Empty, 0, AddressOf ToolbarItem_Click, StringDecoder.GetString(-943587102), 3)
            End If
        End If


        Dim ct As Control

        ' Hides every top-level panel whose name contains the panel marker and brings it to the
        ' front. When CommandBar_BotonAplicado later shows one, it is already above the other
        ' controls.
        For i As Integer = 0 To Me.Controls.Count - 1
            ct = Me.Controls.Item(i)

            If TypeOf ct Is Panel AndAlso ct.Name.Contains(StringDecoder.GetString(-943599054)) Then
                ct.BackColor = AppGlobals.ColorPalette.FondoMarco
                ct.Hide()
                ct.BringToFront()
            End If
        Next

        'Perfil del reporte
        _report = New frmPerfilreporte
        ' These three handlers are removed in Unload with the same AddressOf targets. Adding one
        ' here means removing it there too.
        AddHandler _report.GeneralHabilitado, AddressOf SetGeneralEnabled
        AddHandler _report.CambiarReporte, AddressOf Report_CambiarReporte
        AddHandler _report.Modificado, AddressOf Report_Modificado

        ' The profile is loaded under the key prefix plus the object type number, and then
        ' CargarReporte receives the report id negated. Report_CambiarReporte also negates the id
        ' when it opens a new window.
        _report.Cargar(_reportPrefix & CInt(_objectType), _companyId, 0)
        _report.CargarReporte(-_reportId)

        Me.SearchBox.Cargar(True)

        ' Commands added with SetGeneralEnabled return the ocxListaComando lists stored in the
        ' fields. The others take no list. Each command name, joined to the panel marker, must
        ' match a top-level panel for CommandBar_BotonAplicado to find it.
        With Me.CommandBar
            .Iniciar(My.Application.Info, _companyId, Nombre, Me, _helpMessage)

            ' Option_CheckedChanged enables and disables this command by its name, together with
            ' the appointment command and the command added after it.
            .AgregarComando(StringDecoder.GetString(-943587173), 2, 100, String.Empty)

            Select Case _objectType
                Case Estructuras.dcTipoObjeto.Pedidos
                    ' The state list's filter clause embeds a document type code: AlbaranVenta for
                    ' sales and RecepcionMercancia for purchases. Search later reads the selection
                    ' through FiltroSeleccionado.
                    Me._stateList = .AgregarComando(AddressOf SetGeneralEnabled, StringDecoder.GetString(-943702744), 1, Estructuras.tsgTipoSeleccion.Estado, StringDecoder.GetString(-943563715) + CStr(Estructuras.dcTipoObjeto.AlbaranVenta) + StringDecoder.GetString(-943718069), False, _report, 100, String.Empty, False)
                Case Estructuras.dcTipoObjeto.Albaranes
                    Me._stateList = .AgregarComando(AddressOf SetGeneralEnabled, StringDecoder.GetString(-943702744), 1, Estructuras.tsgTipoSeleccion.Estado, StringDecoder.GetString(-943426795) + CStr(Estructuras.dcTipoObjeto.RecepcionMercancia) + StringDecoder.GetString(-943718069), False, _report, 100, String.Empty, False)
            End Select

            ' The appointment list uses the same filter string that Search passes as extraFilter
            ' when groupOption is 7.
            Me._appointmentList = .AgregarComando(AddressOf SetGeneralEnabled, StringDecoder.GetString(-943579069), 7, Estructuras.tsgTipoSeleccion.Cita, StringDecoder.GetString(-943579050), True, _report, 150, String.Empty, False)

            .AgregarComando(StringDecoder.GetString(-943585393), 5, 120, String.Empty)

            Select Case _objectType
                Case Estructuras.dcTipoObjeto.Pedidos
                    ' Sales and purchases use different selection types, Serie and Factura, for
                    ' the same list. Search reads it through Seleccionado(-1) and
                    ' FiltroSeleccionado.
                    Me._seriesList = .AgregarComando(AddressOf SetGeneralEnabled, StringDecoder.GetString(-943620765), 4, Estructuras.tsgTipoSeleccion.Serie, String.Empty, False, _report, 100, String.Empty, False)
                Case Estructuras.dcTipoObjeto.Albaranes
                    Me._seriesList = .AgregarComando(AddressOf SetGeneralEnabled, StringDecoder.GetString(-943620765), 4, Estructuras.tsgTipoSeleccion.Factura, String.Empty, False, _report, 100, String.Empty, False)
            End Select

            ' The column list has selection type Ninguno. Its UnSeleccionado event, attached
            ' below, shows and hides columns in the filter grids.
            Me._columnList = .AgregarComando(AddressOf SetGeneralEnabled, StringDecoder.GetString(-943586388), 6, Estructuras.tsgTipoSeleccion.Ninguno, String.Empty, False, _report, 100, String.Empty, False)

            .AgregarComando(StringDecoder.GetString(-943597642), 3, 120, String.Empty)

            AddHandler Me._columnList.UnSeleccionado, AddressOf ColumnList_UnSeleccionado
        End With

        ' The date selector gets the profile and draws into DatePanel. Search reads FechaIni and
        ' FechaFin from it and PrintGrid reads RangoFecha.
        Me.DateSelector.Iniciar(My.Application.Info, _companyId, _report, String.Empty, False)
        Me.DateSelector.Cargar(Me.DatePanel)

        Me.ResultTabs.Dock = DockStyle.Fill
        ' Only the first tab's caption comes from the language resources. Every other tab is
        ' created by GetTotalFilter.
        Me.ResultTabs.TabPages.Item(StringDecoder.GetString(-943586056)).Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943586072), 1, String.Empty)

        'Columnas del datagrid
        AppGlobals.AddGridColumn(Nombre, Me.ResultGrid, StringDecoder.GetString(-943586371), 0, 350, DataGridViewContentAlignment.MiddleLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
        ' These amount columns use the company's sales decimal places. That is why _company has to
        ' be loaded first.
        AppGlobals.AddGridColumn(Nombre, Me.ResultGrid, StringDecoder.GetString(-943706520), 6, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Decimal, _company.DecimalImportesVenta, String.Empty)
        AppGlobals.AddGridColumn(Nombre, Me.ResultGrid, StringDecoder.GetString(-943702805), 9, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Decimal, _company.DecimalImportesVenta, String.Empty)
        AppGlobals.AddGridColumn(Nombre, Me.ResultGrid, StringDecoder.GetString(-943710164), 7, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Decimal, _company.DecimalImportesVenta, String.Empty)
        AppGlobals.AddGridColumn(Nombre, Me.ResultGrid, StringDecoder.GetString(-943426779), 0, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Decimal, _company.DecimalImportesVenta, StringDecoder.GetString(-943426762))
        ' This column stays hidden until Search shows it, which happens for typeOption 5, or for
        ' typeOption 4 with groupOption 5.
        Me.ResultGrid.Columns.Item(StringDecoder.GetString(-943426722)).Visible = False

        Me.CustomerSelector.Iniciar(AppGlobals.Connection, My.Application.Info, _companyId, _objectType, False, False)
        Me.CustomerSelector.MostrarRazonSocial = True

        ' Checks the radio buttons and sets the customer before _filters exists. If
        ' CustomerSelector.Modificado fires, it only writes to the profile.
        LoadReportValues()

        ' Must exist before the GetTotalFilter call below, which both reads and adds to it.
        _filters = New Collection

        With Me._columnList
            .IniciarCargaManual()

            ' Creates a temporary filter only to read its column layout, which is the same one
            ' GetTotalFilter gives every filter. Each index added here therefore points to the
            ' same column in every filter grid built later.
            Dim general As Estructuras.celTotalFiltro = GetTotalFilter(StringDecoder.GetString(-943587137), String.Empty)

            For Each cl As DataGridViewColumn In general.Filtro.Columns
                Dim header As String = cl.HeaderText

                ' Columns with an empty header are not offered in the column list, so they can
                ' never be shown or hidden from it.
                If header.Length > 0 Then
                    .AgregarElementoManual(cl.Index, header, 0)
                End If
            Next

            ' Disposes the temporary filter again and clears ResultGrid, so the first Search
            ' starts with no tabs beyond the designer's.
            ClearFilters(True)

            .TerminarCargaManual()
        End With

        ' The profile watches the controls of these four panels. Unload calls QuitarEventos on the
        ' same four panels.
        _report.AgregarEventos(Me.OptionsPanel)
        _report.AgregarEventos(Me.PeriodPanel)
        _report.AgregarEventos(Me.TypePanel)
        _report.AgregarEventos(Me.SortPanel)

        ' Runs last, after every control has been loaded from the profile.
        _report.EstadoGuardar(False)
    End Sub
    ''' <summary>
    ''' Called after the profile is switched. Each list and the date selector reload from the new
    ''' profile first, and then LoadReportValues sets the radio buttons and the customer.
    ''' </summary>
    Private Sub ReloadSelections()
        Me._stateList.Recargar()
        Me._appointmentList.Recargar()
        Me._seriesList.Recargar()

        Me.DateSelector.Recargar()
        Me._columnList.Recargar()

        LoadReportValues()
    End Sub

    ''' <summary>
    ''' In each panel, the radio button whose numeric Tag equals the stored value is checked. For
    ''' example, a stored 3 checks the button tagged 3. If no Tag matches, the panel's current check
    ''' stays. Search reads the same keys: TypePanel gives typeOption, OptionsPanel gives
    ''' groupOption, SortPanel gives dateOption and PeriodPanel gives customerOption.
    ''' </summary>
    Private Sub LoadReportValues()
        For Each rd As Control In Me.TypePanel.Controls
            If TypeOf rd Is RadioButton Then
                If CInt(_report.LeerValor(StringDecoder.GetString(-943587267), 3)) = CInt(rd.Tag) Then
                    DirectCast(rd, RadioButton).Checked = True
                End If
            End If
        Next

        For Each rd As Control In Me.OptionsPanel.Controls
            If TypeOf rd Is RadioButton Then
                If CInt(_report.LeerValor(StringDecoder.GetString(-943585778), 1)) = CInt(rd.Tag) Then
                    DirectCast(rd, RadioButton).Checked = True
                End If
            End If
        Next

        For Each rd As Control In Me.SortPanel.Controls
            If TypeOf rd Is RadioButton AndAlso CInt(_report.LeerValor(StringDecoder.GetString(-943572923), 1)) = CInt(rd.Tag) Then
                DirectCast(rd, RadioButton).Checked = True
            End If
        Next

        For Each rd As Control In Me.PeriodPanel.Controls
            If TypeOf rd Is RadioButton AndAlso CInt(_report.LeerValor(StringDecoder.GetString(-943585393), 1)) = CInt(rd.Tag) Then
                DirectCast(rd, RadioButton).Checked = True
            End If
        Next

        ' CustomerSelector_Modificado writes this value back under the same key. Search applies it
        ' only when customerOption is 2.
        Me.CustomerSelector.IndiceCliente = CLng(_report.LeerValor(StringDecoder.GetString(-943586348), 0))

        ' The save button is hidden while the profile is read-only.
        AppGlobals.Functions.BotonVisible(Me.Toolbar, StringDecoder.GetString(-943586538), Not _report.ModoLectura, False)
    End Sub

    ''' <summary>
    ''' Passed as a callback to the command lists and the printer, so it may be called while the
    ''' control is being torn down. After disposal it does nothing. Under a frmDatos host the whole
    ''' form is enabled or disabled; otherwise only this control is.
    ''' </summary>
    Private Sub SetGeneralEnabled(ByVal isEnabled As Boolean)
        If IsDisposed Then
            Exit Sub
        End If

        If TypeOf Me.FindForm Is Fenleza.frmDatos Then
            DirectCast(Me.FindForm, Fenleza.frmDatos).GeneralHabilitado(isEnabled)
        Else
            Me.Enabled = isEnabled
        End If
    End Sub
    ''' <summary>
    ''' Dispatches on the clicked item's Name, which matches the names given in InitializeView. The
    ''' three copy cases use names this method does not add. Detail actions need a detail grid
    ''' (GetActiveGrid(True)). Copy and print accept whichever grid is on the selected tab.
    ''' </summary>
    Private Sub ToolbarItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select Case CType(sender, ToolStripItem).Name
            Case StringDecoder.GetString(-943648226)
                Search()
            Case StringDecoder.GetString(-943671854)
                If GetActiveGrid(True) IsNot Nothing Then
                    OpenDocument(GetActiveGrid(True))
                End If
            ' On a detail grid this opens the related document of the selected row. On any other
            ' tab it opens the total stored on the selected ResultGrid row.
            Case StringDecoder.GetString(-943663910)
                If GetActiveGrid(True) IsNot Nothing Then
                    OpenRelatedDocument(GetActiveGrid(True))
                Else
                    OpenSelectedTotal()
                End If
            Case StringDecoder.GetString(-943617441)
                If GetActiveGrid(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(Me.GetActiveGrid(False), True, True)
                End If
            Case StringDecoder.GetString(-943617426)
                If GetActiveGrid(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(Me.GetActiveGrid(False), False, False)
                End If
            Case StringDecoder.GetString(-943617411)
                If GetActiveGrid(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(Me.GetActiveGrid(False), False, True)
                End If
            Case StringDecoder.GetString(-943657894)
                If GetActiveGrid(False) IsNot Nothing Then
                    PrintGrid(Me.GetActiveGrid(False))
                End If
            Case StringDecoder.GetString(-943587137)
                Me.ResultTabs.SelectedTab = Me.ResultTabs.TabPages.Item(0)
            Case StringDecoder.GetString(-943587085)
                _report.AbrirReporte(Me.FindForm)
            Case StringDecoder.GetString(-943586538)
                _report.GuardarReporte()
            Case StringDecoder.GetString(-943586499)
                _report.GuardarComo(Me.FindForm, True)
        End Select
    End Sub
    ''' <summary>
    ''' Handles ResultGrid and, through GetTotalFilter, every filter grid. It acts on the selected
    ''' tab's grid, not on the sender. A double-click on the header row (RowIndex -1) is ignored.
    ''' </summary>
    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ResultGrid.CellDoubleClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        If Me.StateAll.Checked Then
            OpenSelectedTotal()
        Else
            ' A grid tagged 1 is a detail grid, so the selected document opens. Otherwise the
            ' clicked ResultGrid row's Tag is read as a _filters key, and the tab of that filter
            ' is selected.
            If CByte(GetActiveGrid(False).Tag) = 1 Then
                OpenDocument(GetActiveGrid(False))
            Else
                Dim filterKey As String = CStr(Me.ResultGrid.Rows.Item(e.RowIndex).Tag)

                If filterKey IsNot Nothing Then
                    If filterKey.Length = 0 Then
                        Exit Sub
                    End If

                    Me.ResultTabs.SelectedTab = (CType(Me._filters.Item(filterKey), Estructuras.celTotalFiltro)).Tab
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shared by all filter grids, like the double-click handler. Enter is always suppressed, even
    ''' when no detail grid is active, so the grid does not also move to the next row.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ResultGrid.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If Me.GetActiveGrid(True) IsNot Nothing Then
                    OpenDocument(GetActiveGrid(True))
                End If

                e.SuppressKeyPress = True
        End Select
    End Sub

    ''' <summary>
    ''' Does nothing unless a load happened. Profile events and panel hooks are removed before the
    ''' profile is disposed, and the column list handler is removed before the filters are cleared.
    ''' Clearing _loaded and the command bar lets the next Open run InitializeView again. The
    ''' toolbar is kept and reused.
    ''' </summary>
    Public Sub Unload()
        If _loaded = False Then
            Exit Sub
        End If

        _report.QuitarEventos(Me.OptionsPanel)
        _report.QuitarEventos(Me.PeriodPanel)
        _report.QuitarEventos(Me.TypePanel)
        _report.QuitarEventos(Me.SortPanel)

        RemoveHandler _report.GeneralHabilitado, AddressOf SetGeneralEnabled
        RemoveHandler _report.CambiarReporte, AddressOf Report_CambiarReporte
        RemoveHandler _report.Modificado, AddressOf Report_Modificado

        _report.Dispose()

        RemoveHandler Me._columnList.UnSeleccionado, AddressOf ColumnList_UnSeleccionado

        ClearFilters(True)

        _stateList.Dispose()
        _appointmentList.Dispose()
        _seriesList.Dispose()
        _columnList.Dispose()

        _stateList = Nothing
        _appointmentList = Nothing
        _seriesList = Nothing
        _columnList = Nothing

        _loaded = False

        CommandBar.BorrarTodo()
    End Sub

    ''' <summary>
    ''' Returns the id of the selected row in the active detail grid. When no detail grid is
    ''' selected, Return Nothing in a Long property gives 0.
    ''' </summary>
    Public ReadOnly Property ElementoSeleccionado() As Long
        Get
            If GetActiveGrid(True) Is Nothing = True Then
                Return Nothing
            End If

            Return AppGlobals.Functions.ItemID(GetActiveGrid(True))
        End Get
    End Property

    ''' <summary>
    ''' A fixed name used as the resource and registration key for language texts, grid columns and
    ''' the command bar.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943578007)
        End Get
    End Property

    ''' <summary>
    ''' buttonName is the command name. The panel is looked up as marker plus name among direct children
    ''' only, so each command that opens a panel needs a matching top-level panel, such as DatePanel
    ''' or SectionPanel.
    ''' </summary>
    Private Sub CommandBar_BotonAplicado(ByVal buttonName As String) Handles CommandBar.BotonAplicado
        Dim panel As Control = Me.Controls.Find(StringDecoder.GetString(-943599054) & buttonName, False)(0)
        Dim panelLocation As Point

        panel.Select()

        ' The position comes from the command bar for this command, given the panel's width, so
        ' the panel can be placed next to its button.
        panelLocation = Me.CommandBar.Posicion(buttonName, panel.Width)

        If panel IsNot Nothing Then
            panel.Location = panelLocation
            panel.Show()
            panel.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Hides the panels but keeps CommandBar.UltimoMostrado, unlike the Escape path.
    ''' </summary>
    Private Sub CommandBar_OcultarTodo() Handles CommandBar.OcultarTodo
        HidePanels(False)
    End Sub

    ''' <summary>
    ''' 256 and 260 are the Windows key-down and system key-down messages. Escape hides every panel,
    ''' clears the last-shown command and returns True, so no other handler sees the key. All other
    ''' keys go to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If ((msg.Msg = 256) Or (msg.Msg = 260)) Then
            Select Case keyData
                Case Keys.Escape
                    HidePanels(True)
                    Return True
            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ''' <summary>
    ''' Hides every top-level panel whose name contains the panel marker. Only with clearLastShown
    ''' True does it also clear the command bar's record of the last shown panel.
    ''' </summary>
    Private Sub HidePanels(ByVal clearLastShown As Boolean)
        Dim ct As Control

        For Each ct In Me.Controls
            If TypeOf ct Is Panel Then
                If ct.Name.Contains(StringDecoder.GetString(-943599054)) Then
                    ct.Hide()
                End If
            End If
        Next

        If clearLastShown Then
            Me.CommandBar.UltimoMostrado = String.Empty
        End If
    End Sub
    ''' <summary>
    ''' Steps: hide the panels, read the options, decide whether the old tabs survive, reset the
    ''' totals, build the SQL fragments, run one query for typeOption 5, a grouped query for types
    ''' 1, 3 and 4, and a second query for type 3, then drop the unused tabs, add the sums, build
    ''' the summary and resume layout.
    ''' </summary>
    Private Sub Search()
        HidePanels(True)

        Dim dateOption As Integer = CInt(_report.LeerValor(StringDecoder.GetString(-943572923), 1))
        Dim groupOption As Integer = CInt(_report.LeerValor(StringDecoder.GetString(-943585778), 1))
        Dim typeOption As Integer = CInt(_report.LeerValor(StringDecoder.GetString(-943587267), 3))
        Dim customerOption As Integer = CInt(_report.LeerValor(StringDecoder.GetString(-943585393), 1))

        ' Three amount columns are shown first, and the branches below adjust them. Type 5 hides
        ' the three and shows the extra column. Type 4 with group 5 only shows the extra column.
        ' Any other pair, for example type 4 with group 2, hides the extra column.
        Me.ResultGrid.Columns.Item(StringDecoder.GetString(-943711212)).Visible = True
        Me.ResultGrid.Columns.Item(StringDecoder.GetString(-943480630)).Visible = True
        Me.ResultGrid.Columns.Item(StringDecoder.GetString(-943547180)).Visible = True

        If typeOption = 4 And groupOption = 5 Then
            Me.ResultGrid.Columns.Item(StringDecoder.GetString(-943426722)).Visible = True
        ElseIf typeOption = 5 Then
            Me.ResultGrid.Columns.Item(StringDecoder.GetString(-943711212)).Visible = False
            Me.ResultGrid.Columns.Item(StringDecoder.GetString(-943480630)).Visible = False
            Me.ResultGrid.Columns.Item(StringDecoder.GetString(-943547180)).Visible = False
            Me.ResultGrid.Columns.Item(StringDecoder.GetString(-943426722)).Visible = True
        Else
            Me.ResultGrid.Columns.Item(StringDecoder.GetString(-943426722)).Visible = False
        End If

        Dim startDate As Date = Me.DateSelector.FechaIni
        Dim endDate As Date = Me.DateSelector.FechaFin

        ' A change in group, date option, start or end date, customer option or type disposes
        ' every tab. A change in state, series, appointment or customer index alone keeps the
        ' tabs, which are then reset and reused.
        If _lastGroup <> groupOption Or _lastDateOption <> dateOption Or startDate <> _lastStartDate Or endDate <> _lastEndDate Or customerOption <> _lastCustomerOption Or typeOption <> _lastType Then
            ClearFilters(True)
        End If

        _lastGroup = groupOption
        _lastStartDate = startDate
        _lastEndDate = endDate
        _lastGroup = groupOption
        _lastType = typeOption
        _lastCustomerOption = customerOption
        _lastDateOption = dateOption

        'Limpiar totales.
        ResetTotals()

        ' The summary filter is requested before the queries. GetTotalFilter marks it as used, so
        ' ClearFilters(False) keeps it, and BuildSummary later reuses it.
        If groupOption <> 1 And typeOption <> 5 Then
            GetTotalFilter(StringDecoder.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 54))
        End If

        Dim groupBy As String = StringDecoder.GetString(-943586752)
        Dim dateField As String = String.Empty

        ' Type 5 uses a fixed grouping fragment and skips the date part, so dateField stays empty.
        If typeOption = 5 Then
            groupBy &= StringDecoder.GetString(-943586685)
        Else
            Select Case groupOption
                Case 2
                    groupBy &= StringDecoder.GetString(-943716088)
                Case 4
                    groupBy &= StringDecoder.GetString(-943549644)
                Case 5
                    groupBy &= StringDecoder.GetString(-943586685)
                ' For group 7 the filter string is the same one the appointment list uses. In this
                ' branch groupOption is always 7, so extraFilter is always set.
                Case 7
                    Dim extraFilter As String = String.Empty

                    Select Case groupOption
                        Case 7
                            extraFilter = StringDecoder.GetString(-943579050)
                    End Select

                    ' Loads the company's group names, decodes them, sorts them and creates one
                    ' filter per name, so the tabs are created in sorted order. Each is then
                    ' marked unused. For example, names C, A, B become A, B, C, and if rows land
                    ' only in A and C, ClearFilters(False) disposes B after the query.
                    Using tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943586776) & _companyId & StringDecoder.GetString(-943619118) & extraFilter, True)
                        Dim names() As String = {}

                        For Each row As DataRow In tabla.Rows
                            ' The array starts empty and grows by one slot per row.
                            ReDim Preserve names(names.Length)
                            names(names.Length - 1) = LicenseManager.DecodeCipherText(CStr(row.Item(StringDecoder.GetString(-943717035))))
                        Next

                        Array.Sort(names)

                        For Each name As String In names
                            Dim filtro As Estructuras.celTotalFiltro = GetTotalFilter(name, name)
                            filtro.Revisado = False
                        Next
                    End Using

                    groupBy &= StringDecoder.GetString(-943583576)
            End Select

            ' dateOption 1 or 2 picks both the date field used in the WHERE part and the matching
            ' grouping suffix. Any other value leaves dateField empty.
            Select Case dateOption
                Case 1
                    dateField = StringDecoder.GetString(-943426717)
                    groupBy &= StringDecoder.GetString(-943426689)
                Case 2
                    dateField = StringDecoder.GetString(-943426675)
                    groupBy &= StringDecoder.GetString(-943426663)
            End Select
        End If

        groupBy = groupBy.Replace(StringDecoder.GetString(-943583879), StringDecoder.GetString(-943586752))

        ' The single tab title used when typeOption is 3. That type puts every row of the first
        ' query under one filter.
        Dim generalTitle As String = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943586072), 2, String.Empty)

        ' Suspends layout on ResultGrid and on every filter that exists now. Filters created by
        ' the queries are not suspended, but SetLayoutState(2) at the end resumes every filter
        ' then in _filters.
        SetLayoutState(1)

        ' Each optional clause starts as the same short string and is replaced only when its
        ' selection narrows the search. The appointment clause starts empty.
        Dim customerFilter As String = StringDecoder.GetString(-943718069)
        Dim seriesFilter As String = StringDecoder.GetString(-943718069)
        Dim seriesCondition As String = StringDecoder.GetString(-943718069)
        Dim appointmentFilter As String = String.Empty

        ' Only customerOption 2 restricts the search to the customer chosen in CustomerSelector.
        If customerOption = 2 Then
            customerFilter = StringDecoder.GetString(-943691163) & Me.CustomerSelector.IndiceCliente & StringDecoder.GetString(-943718069)
        End If

        ' When Seleccionado(-1) is False, the series clause embeds the object type, the company
        ' and the selected series, and seriesCondition gets the extra condition that joins it.
        If Me._seriesList.Seleccionado(-1) = False Then
            seriesFilter = StringDecoder.GetString(-943426665) & CInt(_objectType) & StringDecoder.GetString(-943426569) & _companyId & StringDecoder.GetString(-943584243) & _seriesList.FiltroSeleccionado(StringDecoder.GetString(-943427045)) & StringDecoder.GetString(-943584240)
            seriesCondition = StringDecoder.GetString(-943427049)
        End If

        ' The appointment clause gets its leading fragment only when no series condition was set.
        ' Then any occurrence of a second fragment is replaced with that same leading fragment.
        If _appointmentList.Seleccionado(-1) = False Then
            If seriesCondition.Trim().Length = 0 Then
                appointmentFilter = StringDecoder.GetString(-943583864)
            End If

            appointmentFilter = appointmentFilter & _appointmentList.FiltroSeleccionado(StringDecoder.GetString(-943508317)) & StringDecoder.GetString(-943718069)
            appointmentFilter = appointmentFilter.Replace(StringDecoder.GetString(-943427020), StringDecoder.GetString(-943583864))
        End If

        'Mostrar datos
        Dim sql As String = String.Empty
        Dim totalsJoin As String = String.Empty
        ' Read once, so every row's elapsed value in the grids is measured against the same server
        ' time and not against the local clock.
        Dim serverTime As Date = AppGlobals.Connection.HoraServidor()

        ' Type 5 writes rows straight into ResultGrid instead of into filter tabs. ResultGrid is
        ' cleared by setting RowCount to 0.
        If typeOption = 5 Then
            Dim documentFilter As String = String.Empty

            Select Case _objectType
                Case Estructuras.dcTipoObjeto.Pedidos
                    documentFilter = StringDecoder.GetString(-943426983)
                Case Estructuras.dcTipoObjeto.Albaranes
                    documentFilter = StringDecoder.GetString(-943426967)
            End Select

            sql = StringDecoder.GetString(-943426951) & seriesFilter & StringDecoder.GetString(-943426872) & CInt(_objectType) & StringDecoder.GetString(-943424234) & _companyId & StringDecoder.GetString(-943424198) & _companyId & StringDecoder.GetString(-943619118) & documentFilter & StringDecoder.GetString(-943424138) & seriesCondition & groupBy

            Me.ResultGrid.RowCount = 0

            ' A one-step progress bar covers the query. A second one then covers the rows with one
            ' step per 100 rows: 250 rows give Int(2.5) = 2 steps, advanced at rows 100 and 200.
            AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm)
            AppGlobals.Functions.Avanzar()
            AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583660))
            Using et As System.Data.DataTable = AppGlobals.Connection.Consultar(sql, True)
                AppGlobals.Functions.TerminarProgreso()

                AppGlobals.Functions.IniciarProgreso(1, True, Int(et.Rows.Count / 100), Me.FindForm)
                AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583621))
                Dim index As Integer = 0

                For Each Fila As DataRow In et.Rows
                    index += 1

                    If index Mod 100 = 0 Then
                        AppGlobals.Functions.Avanzar()
                    End If

                    Dim objectName As String = LicenseManager.DecodeCipherText(CStr(Fila.Item(StringDecoder.GetString(-943673070))))
                    Dim fifthTotal As Decimal = 0

                    ' A null total becomes 0, so the extra column always holds a Decimal.
                    If Fila.IsNull(StringDecoder.GetString(-943426722)) = False Then
                        fifthTotal = CDec(Fila.Item(StringDecoder.GetString(-943426722)))
                    End If

                    'Insertar valores
                    With Me.ResultGrid
                        .RowCount += 1
                        With .Rows.Item(.Rows.Count - 1).Cells
                            ' The label is the code, a separator and the decoded name. Tag 1 on
                            ' this cell and Tag 0 on the row distinguish these rows. The id stored
                            ' in the Tag of the third amount cell is what OpenSelectedTotal opens.
                            .Item(StringDecoder.GetString(-943424082)).Value = CStr(Fila.Item(StringDecoder.GetString(-943697091))) & StringDecoder.GetString(-943711179) & objectName
                            .Item(StringDecoder.GetString(-943424082)).Tag = 1

                            .Item(StringDecoder.GetString(-943426722)).Value = fifthTotal
                            .Item(StringDecoder.GetString(-943547180)).Tag = CLng(Fila.Item(StringDecoder.GetString(-943616018)))
                        End With
                        .Rows.Item(.RowCount - 1).Tag = 0
                    End With
                Next
                AppGlobals.Functions.TerminarProgreso()
            End Using
        End If

        ' The extra join for the per-row total is added only for type 4 with group 5, the same
        ' pair that shows the extra column.
        If typeOption = 4 And groupOption = 5 Then
            totalsJoin = StringDecoder.GetString(-943426872) & CInt(_objectType) & StringDecoder.GetString(-943424234) & _companyId & StringDecoder.GetString(-943424070)
        End If


        ' Types 1, 3 and 4 share this query. Type 1 compares against today's date and type 4
        ' against Date.MaxValue instead of the selector's start date. _lastStartDate has already
        ' stored the selector's value, so the next Search still compares selector dates.
        If typeOption = 1 Or typeOption = 3 Or typeOption = 4 Then
            If typeOption = 1 Then
                startDate = Now.Date
            End If

            If typeOption = 4 Then
                startDate = Date.MaxValue
            End If

            ' Only startDate is compared here. endDate is used only by the type 3 query further
            ' down.
            sql = StringDecoder.GetString(-943424060) & totalsJoin & seriesFilter & StringDecoder.GetString(-943424358) & _companyId & StringDecoder.GetString(-943671645) & _documentTypes & StringDecoder.GetString(-943423961) & dateField & StringDecoder.GetString(-943423935) & AppGlobals.Functions.FechaMySQL(startDate, True) & StringDecoder.GetString(-943718069) & _stateList.FiltroSeleccionado(StringDecoder.GetString(-943564270)) & customerFilter & seriesCondition & appointmentFilter & groupBy

            AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm)
            AppGlobals.Functions.Avanzar()
            AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583660))
            Using et As System.Data.DataTable = AppGlobals.Connection.Consultar(sql, True)
                AppGlobals.Functions.TerminarProgreso()

                AppGlobals.Functions.IniciarProgreso(1, True, Int(et.Rows.Count / 100), Me.FindForm)
                AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583621))
                Dim index As Integer = 0

                For Each Fila As DataRow In et.Rows
                    index += 1

                    If index Mod 100 = 0 Then
                        AppGlobals.Functions.Avanzar()
                    End If

                    ' groupOption must be 1 to 7 here. Any other value leaves totalFilter as Nothing before
                    ' the With block.
                    Dim totalFilter As Estructuras.celTotalFiltro = Nothing
                    Dim objectName As String = LicenseManager.DecodeCipherText(CStr(Fila.Item(StringDecoder.GetString(-943673070))))
                    Dim typeTitle As String = String.Empty
                    Dim groupName As String = String.Empty

                    If Fila.IsNull(StringDecoder.GetString(-943583576)) = False Then
                        groupName = LicenseManager.DecodeCipherText(CStr(Fila.Item(StringDecoder.GetString(-943583576))))
                    End If

                    ' A non-null type title column is used as it is. Otherwise the title falls
                    ' back to the display name of the row's object type code.
                    If Fila.IsNull(StringDecoder.GetString(-943716088)) = False Then
                        typeTitle = CStr(Fila.Item(StringDecoder.GetString(-943716088)))
                    Else
                        typeTitle = AppGlobals.Variables.MostrarTipoObjeto(CLng(Fila.Item(StringDecoder.GetString(-943717850))))
                    End If

                    Select Case typeOption
                        Case 1, 4
                            Select Case groupOption
                                ' Group 1 puts every row into one filter under a fixed key, titled
                                ' with system text 36.
                                Case 1
                                    totalFilter = GetTotalFilter(StringDecoder.GetString(-943586371), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 36))
                                Case 2
                                    totalFilter = GetTotalFilter(typeTitle, typeTitle)
                                ' The key is the row date formatted as a full date and the title
                                ' is the same date formatted as a month. Which date is used
                                ' depends on dateOption.
                                Case 3
                                    Dim rowDate As Date = Nothing

                                    Select Case dateOption
                                        Case 1
                                            rowDate = CDate(Fila.Item(StringDecoder.GetString(-943677366)))
                                        Case 2
                                            rowDate = CDate(Fila.Item(StringDecoder.GetString(-943677372)))
                                    End Select

                                    totalFilter = GetTotalFilter(AppGlobals.Functions.Formato(rowDate, Estructuras.tvTipoCampo.Fecha, 0, True, False), AppGlobals.Functions.Formato(rowDate, Estructuras.tvTipoCampo.Mes, 0, True, False))
                                Case 4
                                    totalFilter = GetTotalFilter(AppGlobals.Variables.MostrarTipoObjeto(CLng(Fila.Item(StringDecoder.GetString(-943717850)))), AppGlobals.Variables.MostrarTipoObjeto(CLng(Fila.Item(StringDecoder.GetString(-943717850)))))
                                ' The key is the code directly followed by the name, and the title
                                ' puts a separator between them. For example, code 12 and name X
                                ' give key 12X.
                                Case 5
                                    totalFilter = GetTotalFilter(CStr(Fila.Item(StringDecoder.GetString(-943697091))) & objectName, CStr(Fila.Item(StringDecoder.GetString(-943697091))) & StringDecoder.GetString(-943711179) & objectName)
                                ' The key joins the month number and the year without padding, so
                                ' month 11 with a four-digit year gives a six-character key. The
                                ' title uses a separate format string.
                                Case 6
                                    Dim rowDate As Date = Nothing

                                    Select Case dateOption
                                        Case 1
                                            rowDate = CDate(Fila.Item(StringDecoder.GetString(-943677366)))
                                        Case 2
                                            rowDate = CDate(Fila.Item(StringDecoder.GetString(-943677372)))
                                    End Select

                                    totalFilter = GetTotalFilter(CStr(rowDate.Month) & CStr(rowDate.Year), Format(rowDate, StringDecoder.GetString(-943583559)))
                                Case 7
                                    totalFilter = GetTotalFilter(groupName, groupName)
                            End Select
                        ' Type 3 sends every row of this query to the single tab titled
                        ' generalTitle.
                        Case 3
                            totalFilter = GetTotalFilter(generalTitle, generalTitle)
                    End Select

                    'Insertar valores
                    With totalFilter
                        .Filtro.RowCount += 1
                        With .Filtro.Rows.Item(.Filtro.Rows.Count - 1).Cells
                            .Item(StringDecoder.GetString(-943423909)).Value = Fila.Item(StringDecoder.GetString(-943717819))
                            .Item(StringDecoder.GetString(-943596565)).Value = Fila.Item(StringDecoder.GetString(-943677366))
                            .Item(StringDecoder.GetString(-943596559)).Value = Fila.Item(StringDecoder.GetString(-943677372))
                            ' Elapsed time from the row's second date up to the server time read
                            ' before the queries.
                            .Item(StringDecoder.GetString(-943477776)).Value = DateDiff(StringDecoder.GetString(-943478270), CDate(Fila.Item(StringDecoder.GetString(-943677372))), serverTime)

                            .Item(StringDecoder.GetString(-943697091)).Value = Fila.Item(StringDecoder.GetString(-943697091))

                            .Item(StringDecoder.GetString(-943673070)).Value = LicenseManager.DecodeCipherText(CStr(Fila.Item(StringDecoder.GetString(-943673070))))
                            .Item(StringDecoder.GetString(-943673070)).Tag = CLng(Fila.Item(StringDecoder.GetString(-943616018)))

                            .Item(StringDecoder.GetString(-943547180)).Value = Fila.Item(StringDecoder.GetString(-943703114))

                            .Item(StringDecoder.GetString(-943716088)).Value = typeTitle
                            .Item(StringDecoder.GetString(-943716088)).Tag = CLng(Fila.Item(StringDecoder.GetString(-943717850)))

                            .Item(StringDecoder.GetString(-943626180)).Value = AppGlobals.Variables.MostrarTipoObjeto(CLng(Fila.Item(StringDecoder.GetString(-943717850))))

                            ' When the first text column is empty, two other columns are joined.
                            ' When the count column is above 1, a separator and another column are
                            ' appended. Otherwise the first column is used alone. Tag 1 marks the
                            ' cell in every case.
                            If CStr(Fila.Item(StringDecoder.GetString(-943600277))).Length = 0 Then
                                .Item(StringDecoder.GetString(-943705958)).Value = CStr(Fila.Item(StringDecoder.GetString(-943715989))) & CStr(Fila.Item(StringDecoder.GetString(-943715995)))
                            ElseIf CInt(Fila.Item(StringDecoder.GetString(-943715924))) > 1 Then
                                .Item(StringDecoder.GetString(-943705958)).Value = CStr(Fila.Item(StringDecoder.GetString(-943600277))) & StringDecoder.GetString(-943689454) & CStr(Fila.Item(StringDecoder.GetString(-943714582)))
                            Else
                                .Item(StringDecoder.GetString(-943705958)).Value = CStr(Fila.Item(StringDecoder.GetString(-943600277)))
                            End If

                            .Item(StringDecoder.GetString(-943705958)).Tag = 1

                            .Item(StringDecoder.GetString(-943711212)).Value = Fila.Item(StringDecoder.GetString(-943715327))
                            .Item(StringDecoder.GetString(-943480630)).Value = Fila.Item(StringDecoder.GetString(-943480630))
                        End With

                        'Insertar totales
                        With .Linea.Cells
                            ' Running totals per group. An empty Linea cell converts to 0 on the
                            ' first row, so each group's total is the sum of its rows' three
                            ' amounts.
                            .Item(StringDecoder.GetString(-943547180)).Value = CDec(.Item(StringDecoder.GetString(-943547180)).Value) + CDec(Fila.Item(StringDecoder.GetString(-943703114)))
                            .Item(StringDecoder.GetString(-943711212)).Value = CDec(.Item(StringDecoder.GetString(-943711212)).Value) + CDec(Fila.Item(StringDecoder.GetString(-943715327)))
                            .Item(StringDecoder.GetString(-943480630)).Value = CDec(.Item(StringDecoder.GetString(-943480630)).Value) + CDec(Fila.Item(StringDecoder.GetString(-943480630)))

                            ' For group 5 the id of the group's latest row is kept in this cell's
                            ' Tag. OpenSelectedTotal reads the Tag of the same cell on the
                            ' selected ResultGrid row.
                            If groupOption = 5 Then
                                .Item(StringDecoder.GetString(-943547180)).Tag = CLng(Fila.Item(StringDecoder.GetString(-943616018)))
                            End If

                            ' For type 4 with group 5 the per-row total is assigned, not added, so
                            ' the group's last row decides it, and a null becomes 0.
                            If typeOption = 4 And groupOption = 5 Then
                                If Fila.IsNull(StringDecoder.GetString(-943426722)) = False Then
                                    .Item(StringDecoder.GetString(-943426779)).Value = CDec(Fila.Item(StringDecoder.GetString(-943426722)))
                                Else
                                    .Item(StringDecoder.GetString(-943426779)).Value = CDec(0)
                                End If
                            End If
                        End With

                        ' The row Tag holds the row's id column, which the open and navigate paths
                        ' read through ItemID.
                        .Filtro.Rows.Item(.Filtro.RowCount - 1).Tag = CLng(Fila.Item(StringDecoder.GetString(-943717056)))
                    End With
                Next
                AppGlobals.Functions.TerminarProgreso()
            End Using
        End If

        ' Type 3 runs a second query over the start-to-end range, ordered by dateField. Its rows
        ' are grouped by groupOption, and its progress bar advances once per 200 rows.
        If typeOption = 3 Then
            sql = StringDecoder.GetString(-943423904) & seriesFilter & StringDecoder.GetString(-943425247) & _companyId & StringDecoder.GetString(-943671645) & _documentTypes & StringDecoder.GetString(-943423961) & dateField & StringDecoder.GetString(-943425320) & AppGlobals.Functions.FechaMySQL(startDate, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(endDate, True) & StringDecoder.GetString(-943584243) & _stateList.FiltroSeleccionado(StringDecoder.GetString(-943564270)) & customerFilter & seriesCondition & appointmentFilter & StringDecoder.GetString(-943586752) & dateField & StringDecoder.GetString(-943425304)

            AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm)
            AppGlobals.Functions.Avanzar()
            AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583660))
            Using et As System.Data.DataTable = AppGlobals.Connection.Consultar(sql, True)
                AppGlobals.Functions.TerminarProgreso()

                AppGlobals.Functions.IniciarProgreso(1, True, Int(et.Rows.Count / 200), Me.FindForm)
                AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583621))
                Dim index As Integer = 0

                For Each Fila As DataRow In et.Rows
                    index += 1

                    If index Mod 200 = 0 Then
                        AppGlobals.Functions.Avanzar()
                    End If

                    Dim totalFilter As Estructuras.celTotalFiltro = Nothing
                    Dim objectName As String = LicenseManager.DecodeCipherText(CStr(Fila.Item(StringDecoder.GetString(-943673070))))
                    Dim typeTitle As String = String.Empty
                    Dim groupName As String = String.Empty

                    If Fila.IsNull(StringDecoder.GetString(-943583576)) = False Then
                        groupName = LicenseManager.DecodeCipherText(CStr(Fila.Item(StringDecoder.GetString(-943583576))))
                    End If

                    If Fila.IsNull(StringDecoder.GetString(-943716088)) = False Then
                        typeTitle = CStr(Fila.Item(StringDecoder.GetString(-943716088)))
                    Else
                        typeTitle = AppGlobals.Variables.MostrarTipoObjeto(CLng(Fila.Item(StringDecoder.GetString(-943717850))))
                    End If

                    ' The same grouping as the first loop, except that group 1 titles its single
                    ' tab with the display name of PedidoCliente for sales or PedidoProveedor for
                    ' purchases.
                    Select Case groupOption
                        Case 1
                            If _objectType = Estructuras.dcTipoObjeto.Pedidos Then
                                totalFilter = GetTotalFilter(StringDecoder.GetString(-943586371), AppGlobals.Variables.MostrarTipoObjeto(Estructuras.dcTipoObjeto.PedidoCliente))
                            Else
                                totalFilter = GetTotalFilter(StringDecoder.GetString(-943586371), AppGlobals.Variables.MostrarTipoObjeto(Estructuras.dcTipoObjeto.PedidoProveedor))
                            End If
                        Case 2
                            totalFilter = GetTotalFilter(typeTitle, typeTitle)
                        Case 3
                            Dim rowDate As Date = Nothing

                            Select Case dateOption
                                Case 1
                                    rowDate = CDate(Fila.Item(StringDecoder.GetString(-943677366)))
                                Case 2
                                    rowDate = CDate(Fila.Item(StringDecoder.GetString(-943677372)))
                            End Select

                            totalFilter = GetTotalFilter(AppGlobals.Functions.Formato(rowDate, Estructuras.tvTipoCampo.Fecha, 0, True, False), AppGlobals.Functions.Formato(rowDate, Estructuras.tvTipoCampo.Mes, 0, True, False))
                        Case 4
                            totalFilter = GetTotalFilter(AppGlobals.Variables.MostrarTipoObjeto(CLng(Fila.Item(StringDecoder.GetString(-943717850)))), AppGlobals.Variables.MostrarTipoObjeto(CLng(Fila.Item(StringDecoder.GetString(-943717850)))))
                        Case 5
                            totalFilter = GetTotalFilter(CStr(Fila.Item(StringDecoder.GetString(-943697091))) & objectName, CStr(Fila.Item(StringDecoder.GetString(-943697091))) & StringDecoder.GetString(-943711179) & objectName)
                        Case 6
                            Dim rowDate As Date = Nothing

                            Select Case dateOption
                                Case 1
                                    rowDate = CDate(Fila.Item(StringDecoder.GetString(-943677366)))
                                Case 2
                                    rowDate = CDate(Fila.Item(StringDecoder.GetString(-943677372)))
                            End Select

                            totalFilter = GetTotalFilter(rowDate.Month & rowDate.Year, Format(rowDate, StringDecoder.GetString(-943583559)))
                        Case 7
                            totalFilter = GetTotalFilter(groupName, groupName)
                    End Select

                    'Insertar valores
                    With totalFilter
                        .Filtro.RowCount += 1
                        With .Filtro.Rows.Item(.Filtro.Rows.Count - 1).Cells
                            .Item(StringDecoder.GetString(-943423909)).Value = Fila.Item(StringDecoder.GetString(-943717819))
                            .Item(StringDecoder.GetString(-943596565)).Value = Fila.Item(StringDecoder.GetString(-943677366))
                            .Item(StringDecoder.GetString(-943596559)).Value = Fila.Item(StringDecoder.GetString(-943677372))
                            .Item(StringDecoder.GetString(-943477776)).Value = DateDiff(StringDecoder.GetString(-943478270), CDate(Fila.Item(StringDecoder.GetString(-943677372))), serverTime)

                            .Item(StringDecoder.GetString(-943697091)).Value = Fila.Item(StringDecoder.GetString(-943697091))

                            .Item(StringDecoder.GetString(-943673070)).Value = LicenseManager.DecodeCipherText(CStr(Fila.Item(StringDecoder.GetString(-943673070))))
                            .Item(StringDecoder.GetString(-943673070)).Tag = CLng(Fila.Item(StringDecoder.GetString(-943616018)))

                            .Item(StringDecoder.GetString(-943547180)).Value = Fila.Item(StringDecoder.GetString(-943703114))

                            .Item(StringDecoder.GetString(-943716088)).Value = typeTitle
                            .Item(StringDecoder.GetString(-943716088)).Tag = CLng(Fila.Item(StringDecoder.GetString(-943717850)))

                            .Item(StringDecoder.GetString(-943626180)).Value = AppGlobals.Variables.MostrarTipoObjeto(CLng(Fila.Item(StringDecoder.GetString(-943717850))))

                            If CStr(Fila.Item(StringDecoder.GetString(-943600277))).Length = 0 Then
                                .Item(StringDecoder.GetString(-943705958)).Value = CStr(Fila.Item(StringDecoder.GetString(-943715989))) & CStr(Fila.Item(StringDecoder.GetString(-943715995)))
                            ElseIf CByte(Fila.Item(StringDecoder.GetString(-943715924))) > 1 Then
                                .Item(StringDecoder.GetString(-943705958)).Value = CStr(Fila.Item(StringDecoder.GetString(-943600277))) & StringDecoder.GetString(-943689454) & CStr(Fila.Item(StringDecoder.GetString(-943714582)))
                            Else
                                .Item(StringDecoder.GetString(-943705958)).Value = CStr(Fila.Item(StringDecoder.GetString(-943600277)))
                            End If

                            .Item(StringDecoder.GetString(-943705958)).Tag = 1

                            .Item(StringDecoder.GetString(-943711212)).Value = Fila.Item(StringDecoder.GetString(-943715327))
                            .Item(StringDecoder.GetString(-943480630)).Value = Fila.Item(StringDecoder.GetString(-943480630))
                        End With

                        'Insertar totales
                        With .Linea.Cells
                            .Item(StringDecoder.GetString(-943547180)).Value = CDec(.Item(StringDecoder.GetString(-943547180)).Value) + CDec(Fila.Item(StringDecoder.GetString(-943703114)))
                            .Item(StringDecoder.GetString(-943711212)).Value = CDec(.Item(StringDecoder.GetString(-943711212)).Value) + CDec(Fila.Item(StringDecoder.GetString(-943715327)))
                            .Item(StringDecoder.GetString(-943480630)).Value = CDec(.Item(StringDecoder.GetString(-943480630)).Value) + CDec(Fila.Item(StringDecoder.GetString(-943480630)))

                            If groupOption = 5 Then
                                .Item(StringDecoder.GetString(-943547180)).Tag = CLng(Fila.Item(StringDecoder.GetString(-943616018)))
                            End If
                        End With

                        .Filtro.Rows.Item(.Filtro.RowCount - 1).Tag = CLng(Fila.Item(StringDecoder.GetString(-943717056)))
                    End With
                Next
            End Using
            AppGlobals.Functions.TerminarProgreso()
        End If

        ' Disposes every filter that no GetTotalFilter call marked during this search, such as the
        ' unused group tabs created for group 7.
        ClearFilters(False)
        AddTotalRows()

        ' The summary tab is built only when rows were grouped and the type is not 5, the same
        ' test that created the summary filter before the queries.
        If groupOption <> 1 And typeOption <> 5 Then
            BuildSummary()
        End If

        ' Resumes layout on ResultGrid and on every filter now in _filters.
        SetLayoutState(2)
    End Sub

    ''' <summary>
    ''' Looks up the selected document's type and the values gu, gv and gw, then chooses a form by
    ''' type. Sales orders, delivery notes and invoices open one of two forms depending on gu, and
    ''' purchase documents do the same. Other types in the list open the generic form. A type not
    ''' listed opens nothing. Every form receives NavigateDocument so it can step through rows.
    ''' </summary>
    Private Sub OpenDocument(ByVal grid As DataGridView)
        Dim documentId As Long = AppGlobals.Functions.ItemID(grid)

        ' ItemID returns 0 when there is no row to open, and then nothing is queried.
        If documentId = 0 Then
            Exit Sub
        End If

        Dim documentType As Estructuras.dcTipoObjeto
        Dim gu As Long
        Dim gv As Long
        Dim gw As Long

        Using tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943662008) & documentId, True)
            With tabla.Rows.Item(0)
                documentType = CType(.Item(StringDecoder.GetString(-943717850)), Estructuras.dcTipoObjeto)
                gu = CLng(.Item(StringDecoder.GetString(-943714588)))

                gv = CLng(.Item(StringDecoder.GetString(-943703066)))
                gw = CLng(.Item(StringDecoder.GetString(-943716875)))
            End With
        End Using

        ' For a PedidoCliente, gu = 0 opens the order form with gw. Any other gu opens the form
        ' that takes gu, with mode 2 and the Pedidos type.
        Select Case documentType
            Case Estructuras.dcTipoObjeto.PedidoCliente
                If gu = 0 Then
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943674845), _companyId, documentId, documentType, 0, gw, 0, _objectType, Nothing, Nothing, Nothing, AddressOf NavigateDocument, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943663568), _companyId, documentId, 2, gu, 0, 0, Estructuras.dcTipoObjeto.Pedidos, Nothing, Nothing, Nothing, AddressOf NavigateDocument, False, 0, 0, 0)
                End If

            Case Estructuras.dcTipoObjeto.AlbaranVenta, Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.FacturaRectificativa

                ' A positive gu sends these sales documents to the same form as a PedidoCliente
                ' with a non-zero gu. Otherwise they open in the generic form with their own type.
                If gu > 0 Then
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943663568), _companyId, documentId, 2, gu, gw, 0, Estructuras.dcTipoObjeto.Pedidos, Nothing, Nothing, Nothing, AddressOf NavigateDocument, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943663528), _companyId, documentId, documentType, 0, 0, 0, _objectType, Nothing, Nothing, Nothing, AddressOf NavigateDocument, False, 0, 0, 0)
                End If

            Case Estructuras.dcTipoObjeto.TicketRegalo, Estructuras.dcTipoObjeto.Ticket
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943663528), _companyId, documentId, documentType, 0, 0, 0, _objectType, Nothing, Nothing, Nothing, AddressOf NavigateDocument, False, 0, 0, 0)
            Case Estructuras.dcTipoObjeto.PedidoProveedor

                ' For a PedidoProveedor, gu = 0 opens the purchase order form with gw. Otherwise
                ' the form that takes gu opens with mode 3 and the Albaranes type.
                If gu = 0 Then
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943664848), _companyId, documentId, documentType, 0, gw, 0, _objectType, Nothing, Nothing, Nothing, AddressOf NavigateDocument, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943664790), _companyId, documentId, 3, gu, 0, 0, Estructuras.dcTipoObjeto.Albaranes, Nothing, Nothing, Nothing, AddressOf NavigateDocument, False, 0, 0, 0)
                End If

            Case Estructuras.dcTipoObjeto.RecepcionMercancia, Estructuras.dcTipoObjeto.FacturaProveedor, Estructuras.dcTipoObjeto.DocumentoGasto

                If gu > 0 Then
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943664790), _companyId, documentId, 3, gu, 0, 0, Estructuras.dcTipoObjeto.Albaranes, Nothing, Nothing, Nothing, AddressOf NavigateDocument, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943663528), _companyId, documentId, documentType, 0, 0, 0, _objectType, Nothing, Nothing, Nothing, AddressOf NavigateDocument, False, 0, 0, 0)
                End If

            Case Estructuras.dcTipoObjeto.AlbaranCompra

                AppGlobals.OpenFormByName(StringDecoder.GetString(-943663528), _companyId, documentId, documentType, 0, 0, 0, _objectType, Nothing, Nothing, Nothing, AddressOf NavigateDocument, False, 0, 0, 0)

        End Select
    End Sub
    ''' <summary>
    ''' direction is 1 for the previous row and 2 for the next; any other value reopens the current row. cancel
    ''' is True on every early exit, for example at index 9 of 10 rows when moving next, and becomes
    ''' False only after a document opens.
    ''' </summary>
    Private Sub NavigateDocument(ByVal direction As Byte, ByRef cancel As Boolean)
        ' Starts as True so that every early exit reports the move as cancelled.
        cancel = True

        If GetActiveGrid(True) Is Nothing Then
            Exit Sub
        End If

        If GetActiveGrid(True).SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Dim rowIndex As Integer = GetActiveGrid(True).SelectedRows.Item(0).Index

        ' For example, with 10 rows and row 0 selected, direction 1 exits with cancel True, while
        ' direction 2 selects row 1 and opens it.
        Select Case direction
            Case 1
                If rowIndex - 1 < 0 Then
                    Exit Sub
                End If

                rowIndex = rowIndex - 1
            Case 2
                If rowIndex + 1 > GetActiveGrid(True).RowCount - 1 Then
                    Exit Sub
                End If

                rowIndex = rowIndex + 1
        End Select

        ' The old row is deselected before the new one is selected, so SelectedRows(0) is the new
        ' row when OpenDocument reads it through ItemID.
        GetActiveGrid(True).SelectedRows.Item(0).Selected = False
        GetActiveGrid(True).Rows.Item(rowIndex).Selected = True

        OpenDocument(GetActiveGrid(True))

        cancel = False
    End Sub
    ''' <summary>
    ''' Reads the related id from a named column of the selected row instead of from the row Tag. An
    ''' id of 0 opens nothing. The form opens with this control's object type.
    ''' </summary>
    Private Sub OpenRelatedDocument(ByVal grid As DataGridView)
        Dim relatedId As Long = AppGlobals.Functions.ItemID(grid, StringDecoder.GetString(-943686942))

        If relatedId = 0 Then
            Exit Sub
        End If

        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), _companyId, relatedId, _objectType, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Uses ResultGrid's selection whichever tab is showing. The id is the Tag of one amount cell,
    ''' which CLng turns into 0 when it is empty, and 0 opens nothing.
    ''' </summary>
    Private Sub OpenSelectedTotal()
        If Me.ResultGrid.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Dim totalId As Long = CLng(Me.ResultGrid.SelectedRows.Item(0).Cells.Item(StringDecoder.GetString(-943547180)).Tag)

        If totalId = 0 Then
            Exit Sub
        End If

        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), _companyId, totalId, _objectType, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub
    ''' <summary>
    ''' ClearFilters(clearAll) with clearAll True disposes every filter and clears ResultGrid's rows. With clearAll False
    ''' it disposes only filters whose Revisado is False, meaning those that no GetTotalFilter call
    ''' marked during the current Search.
    ''' </summary>
    Private Sub ClearFilters(ByVal clearAll As Boolean)
        Dim i As Integer = 1

        ' Collection indexes start at 1. After a Remove, the next item moves down into slot i, so
        ' i is stepped back to test that slot again. For example, with A used and B and C unused,
        ' i = 2 removes B, C moves to slot 2 and is removed on the next pass.
        Do While i <= Me._filters.Count
            Dim filter As Estructuras.celTotalFiltro = CType(_filters.Item(i), Estructuras.celTotalFiltro)

            If filter.Revisado = False Or clearAll Then
                ' Handlers added in GetTotalFilter are removed before Dispose, so the disposed
                ' grids no longer call into this control.
                RemoveHandler filter.Filtro.CellDoubleClick, AddressOf Grid_CellDoubleClick
                RemoveHandler filter.Filtro.KeyDown, AddressOf Grid_KeyDown
                filter.Dispose()

                _filters.Remove(i)

                i = i - 1
            End If

            i = i + 1
        Loop

        ' After a full clear ResultGrid loses all its rows, including any sum line, so ResetTotals
        ' then finds nothing to drop.
        If clearAll Then
            Me._filters.Clear()
            Me.ResultGrid.Rows.Clear()
        End If

        AppGlobals.Functions.LimpiarMemoria()
    End Sub
    ''' <summary>
    ''' GetTotalFilter returns the filter for key, creating it and its tab with title on first
    ''' use. An empty key or title becomes system text 40. Spaces in the key become underscores
    ''' because the key is both the Collection key and the grid Name. Collection keys ignore case,
    ''' so keys that differ only in case share one filter.
    ''' </summary>
    Private Function GetTotalFilter(ByVal key As String, ByVal title As String) As Estructuras.celTotalFiltro
        If key.Length = 0 Then
            key = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)
        End If

        If title.Length = 0 Then
            title = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)
        End If

        key = key.Replace(" "c, "_"c)

        Dim filter As Estructuras.celTotalFiltro

        If _filters.Contains((key).Replace(" "c, "_"c)) = False Then
            ' New filters get ResultTabs and ResultGrid, so each filter owns its own tab, while
            ' Linea feeds the totals shown in ResultGrid.
            filter = New Estructuras.celTotalFiltro(Me.ResultTabs, Me.ResultGrid, key, title, -1)

            With filter
                .Filtro.Name = StringDecoder.GetString(-943585506)

                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943691963), 4, 150, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943706135), 2, 80, DataGridViewContentAlignment.MiddleLeft, Estructuras.tvTipoCampo.Decimal, 0, String.Empty)
                ' The third column differs by object type only in its second argument. Its index
                ' is the same, so the column list indices still hold.
                If _objectType = Estructuras.dcTipoObjeto.Pedidos Then
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692747), 3, 80, DataGridViewContentAlignment.MiddleLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                Else
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692747), 14, 80, DataGridViewContentAlignment.MiddleLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                End If
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943686942), 1, 200, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943425305), 13, 90, DataGridViewContentAlignment.BottomCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943597260), 8, 100, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943597222), 12, 100, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943480734), 15, 80, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Numero, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943702983), 5, 150, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943706520), 6, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Decimal, _company.DecimalImportesVenta, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943702805), 9, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Decimal, _company.DecimalImportesVenta, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943710164), 7, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Decimal, _company.DecimalImportesVenta, String.Empty)

                ' The grid's Name becomes the key once the columns have been added under the fixed
                ' name above.
                .Filtro.Name = key
                AddHandler .Filtro.CellDoubleClick, AddressOf Grid_CellDoubleClick
                AddHandler .Filtro.KeyDown, AddressOf Grid_KeyDown

                ' Columns tagged -1 are always hidden. The loop below can show a column only if
                ' the column list item is checked and the column's Tag is above -1.
                For Each cl As DataGridViewColumn In .Filtro.Columns
                    If CInt(cl.Tag) = -1 Then
                        cl.Visible = False
                    End If
                Next

                ' Applies the current column list choices to the new grid. For example, a checked
                ' item pointing at a column tagged 2 shows it, while a column tagged -1 stays
                ' hidden even if its item is checked.
                For Each li As ListViewItem In Me._columnList.Lista.Items
                    .Filtro.Columns.Item(CInt(li.Tag)).Visible = (li.Checked And CInt(.Filtro.Columns.Item(CInt(li.Tag)).Tag) > -1)
                Next
            End With

            Me._filters.Add(filter, key)
        Else
            filter = CType(_filters.Item(key), Estructuras.celTotalFiltro)
        End If

        ' Marks the filter as used in this search, whether it was just created or already existed.
        ' ClearFilters(False) keeps only marked filters.
        filter.Revisado = True

        Return filter
    End Function
    ''' <summary>
    ''' The first control of the selected tab is its grid. With detailOnly True it is returned only when its
    ''' Tag is 1, which marks a detail grid; a Tag of Nothing converts to 0.
    ''' </summary>
    Private Function GetActiveGrid(ByVal detailOnly As Boolean) As DataGridView
        If Me.ResultTabs.SelectedTab.Controls.Count = 0 Then
            Return Nothing
        End If

        Dim ctl As Control = Me.ResultTabs.SelectedTab.Controls.Item(0)

        ' With detailOnly False, the first control is returned whatever its Tag. CByte of a Tag
        ' that is Nothing gives 0.
        If CByte(CType(ctl, DataGridView).Tag) = 1 Or detailOnly = False Then
            Return CType(ctl, DataGridView)
        End If

        Return Nothing
    End Function
    ''' <summary>
    ''' 1 suspends layout on ResultGrid and on every filter in _filters. Any other value resumes it.
    ''' </summary>
    Private Sub SetLayoutState(ByVal state As Byte)
        If state = 1 Then
            Me.ResultGrid.SuspendLayout()
        Else
            Me.ResultGrid.ResumeLayout()
        End If

        Dim filter As Estructuras.celTotalFiltro

        For Each filter In _filters
            If state = 1 Then
                filter.Filtro.SuspendLayout()
            Else
                filter.Filtro.ResumeLayout()
            End If
        Next
    End Sub
    ''' <summary>
    ''' ResultGrid gets one sum line over four amount columns. Each filter gets its own sum line
    ''' over three. The last row index is passed as the position of the sum line. ResetTotals
    ''' removes ResultGrid's line again at the start of the next Search.
    ''' </summary>
    Private Sub AddTotalRows()
        AppGlobals.Functions.AgregarLineaSuma(Me.ResultGrid, StringDecoder.GetString(-943586371), _company.DecimalImportesVenta)

        Dim sumColumns() As String = {StringDecoder.GetString(-943706520), StringDecoder.GetString(-943702805), StringDecoder.GetString(-943710164), StringDecoder.GetString(-943426779)}

        AppGlobals.Functions.ProcesarColumnaSuma(Me.ResultGrid, sumColumns, Me.ResultGrid.RowCount - 1, StringDecoder.GetString(-943586371), 0, Nothing)

        Dim filter As Estructuras.celTotalFiltro

        For Each filter In Me._filters
            AppGlobals.Functions.AgregarLineaSuma(filter.Filtro, StringDecoder.GetString(-943702983), _company.DecimalImportesVenta)
            sumColumns = {StringDecoder.GetString(-943706520), StringDecoder.GetString(-943702805), StringDecoder.GetString(-943710164)}

            AppGlobals.Functions.ProcesarColumnaSuma(filter.Filtro, sumColumns, filter.Filtro.RowCount - 1, StringDecoder.GetString(-943706135), 0, Nothing)
        Next
    End Sub
    ''' <summary>
    ''' The print title joins the profile name, this control's Text, the date range and the grid's
    ''' tab text. Only the related-document column is passed in the column list, and no column is
    ''' hidden.
    ''' </summary>
    Private Sub PrintGrid(ByVal grid As DataGridView)
        Dim columns() As String = {StringDecoder.GetString(-943686942)}
        Dim hiddenColumns() As String = {}
        ' grid.Parent must be a TabPage, because its text ends the print title.
        Dim title As String = _report.NombreReporte & StringDecoder.GetString(-943718069) & Text & StringDecoder.GetString(-943584916) & Me.DateSelector.RangoFecha & StringDecoder.GetString(-943711179) & CType(grid.Parent, TabPage).Text

        ' The printer is disposed right after printing or preview. It disables and re-enables the
        ' host through SetGeneralEnabled.
        Using printer As New GridPrinter(grid, title, _companyId, True, columns, hiddenColumns, False)
            printer.PrintOrPreview(AddressOf SetGeneralEnabled, Me.FindForm)
        End Using
    End Sub

    ''' <summary>
    ''' For example, checking OptionConfirmed or PeriodOptionFour disables the first command added
    ''' in InitializeView. StateAll disables that command as well as the appointment command and the
    ''' command added after it. Clearing StateAll enables those two again.
    ''' </summary>
    Private Sub Option_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OptionPending.CheckedChanged, OptionConfirmed.CheckedChanged, OptionCancelled.CheckedChanged, PeriodOptionFour.CheckedChanged, StateAll.CheckedChanged
        Dim confirmedChecked As Boolean = Me.OptionConfirmed.Checked
        Dim disableDate As Boolean = confirmedChecked Or Me.PeriodOptionFour.Checked

        If disableDate Or Me.StateAll.Checked Then
            Me.CommandBar.BotonHabilitado(StringDecoder.GetString(-943587173), False)
        Else
            Me.CommandBar.BotonHabilitado(StringDecoder.GetString(-943587173), True)
        End If

        If Me.StateAll.Checked Then
            Me.CommandBar.BotonHabilitado(StringDecoder.GetString(-943579069), False)
            Me.CommandBar.BotonHabilitado(StringDecoder.GetString(-943585393), False)
        Else
            Me.CommandBar.BotonHabilitado(StringDecoder.GetString(-943579069), True)
            Me.CommandBar.BotonHabilitado(StringDecoder.GetString(-943585393), True)
        End If
    End Sub

    ''' <summary>
    ''' Drops the last ResultGrid row, which AddTotalRows added as the sum line, then lets each
    ''' filter reset itself through Reiniciar.
    ''' </summary>
    Private Sub ResetTotals()
        If Me.ResultGrid.RowCount > 0 Then
            Me.ResultGrid.RowCount = Me.ResultGrid.RowCount - 1
        End If

        Dim filter As Estructuras.celTotalFiltro

        For Each filter In Me._filters
            filter.Reiniciar()
        Next
    End Sub

    ''' <summary>
    ''' When newWindow is False, the profile was switched: selections are reloaded, and a search runs only
    ''' if the profile has a name. This branch requires a frmDatos host. When newWindow is True, a form
    ''' opens with the id reportId negated.
    ''' </summary>
    Private Sub Report_CambiarReporte(ByVal newWindow As Boolean, ByVal reportId As Long)
        If newWindow = False Then
            'ID Menu
            AppGlobals.SetPanelValue(DirectCast(Me.FindForm, Fenleza.frmDatos).ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), _report.NombreReporte, 0)

            ReloadSelections()

            ' A profile without a name only reloads the selections and does not run a search.
            If _report.NombreReporte <> String.Empty Then
                Search()
            End If
        Else
            Select Case _objectType
                Case Estructuras.dcTipoObjeto.Pedidos
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943492643), _companyId, -reportId, _objectType, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Case Estructuras.dcTipoObjeto.Albaranes
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943492634), _companyId, -reportId, _objectType, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' The save button is enabled only while the profile reports unsaved changes.
    ''' </summary>
    Private Sub Report_Modificado(ByVal modified As Boolean)
        AppGlobals.Functions.BotonEnabled(Me.Toolbar, StringDecoder.GetString(-943586538), modified)
    End Sub
    ''' <summary>
    ''' Gives the search box the grid on the selected tab and the toolbar to work with, through the
    ''' ByRef arguments.
    ''' </summary>
    Private Sub SearchBox_Buscar(ByRef grid As DataGridView, ByRef searchToolbar As ToolStrip) Handles SearchBox.Buscar
        grid = GetActiveGrid(False)
        searchToolbar = Me.Toolbar
    End Sub
    ''' <summary>
    ''' Focuses the new tab's grid and shows all of its rows again. Switching the scroll bars off
    ''' and on refreshes them for the grid that was just shown.
    ''' </summary>
    Private Sub ResultTabs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ResultTabs.Click
        AppGlobals.Functions.DarFoco(Me.ResultTabs.SelectedTab.Controls.Item(0), False)

        Me.SearchBox.Borrar(String.Empty)
        Me.SearchBox.MostrarTodo(GetActiveGrid(False))

        With GetActiveGrid(False)
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With

        ' Scrolls so that the selected row's first visible cell is displayed. Setting
        ' FirstDisplayedCell to a hidden cell is avoided by the Visible check.
        With GetActiveGrid(False)
            If .SelectedRows.Count > 0 Then
                For i As Integer = 0 To .ColumnCount - 1
                    If .SelectedRows.Item(0).Cells.Item(i).Visible Then
                        .FirstDisplayedCell = .SelectedRows.Item(0).Cells.Item(i)
                        Exit For
                    End If
                Next
            End If
        End With
    End Sub
    ''' <summary>
    ''' columnIndex is the column index and makeVisible the desired visibility. This applies to every filter grid but
    ''' not to ResultGrid.
    ''' </summary>
    Private Sub ColumnList_UnSeleccionado(ByVal sender As ocxListaComando, ByVal columnIndex As Long, ByVal makeVisible As Boolean, ByVal itemName As String)
        ' Only events from the list whose name matches the column list command are handled. Grids
        ' whose column already has the requested visibility are skipped.
        Select Case CType(sender, Control).Name
            Case StringDecoder.GetString(-943586388)
                For Each filter As Estructuras.celTotalFiltro In _filters
                    With filter.Filtro.Columns.Item(CInt(columnIndex))
                        If .Visible = makeVisible Then
                            Continue For
                        End If

                        .Visible = makeVisible
                    End With
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Public entry for the host to focus whichever grid the selected tab shows.
    ''' </summary>
    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(Me.GetActiveGrid(False), False)
    End Sub

    ''' <summary>
    ''' Copies every other tab into the summary tab. Each tab gets a header row with its caption,
    ''' all of its rows including its sum line, and then a blank spacer row. The example: tabs with
    ''' 2 and 3 data rows plus their sum lines fill rows 0 to 10, header at 0, rows 1 to 3, spacer
    ''' 4, header 5, rows 6 to 9, spacer 10. A grand sum line is then added after them.
    ''' </summary>
    Private Sub BuildSummary()
        Dim copiedRows As Integer = 0
        Dim filter As Estructuras.celTotalFiltro

        For Each filter In _filters
            If filter.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                ' copiedRows counts rows without each tab's own sum line. In the example above, 2 + 3 = 5.
                ' It sets the progress range and is passed to ProcesarColumnaSuma.
                copiedRows += filter.Filtro.RowCount - 1
            End If
        Next

        ' The icon is loaded but the rows below set only styles and values.
        Dim statusIcon = AppGlobals.Functions.IconosEstado.Images.Item(StringDecoder.GetString(-943584922))
        Dim headerStyle As New DataGridViewCellStyle

        With headerStyle
            .Font = New Font(Me.ResultGrid.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With

        Dim boldStyle As New DataGridViewCellStyle

        With boldStyle
            .Font = New Font(Me.ResultGrid.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        End With

        AppGlobals.Functions.IniciarProgreso(1, True, copiedRows, Me.FindForm)
        ' The summary filter already exists from Search, so this call returns it and marks it used
        ' rather than creating a new tab.
        Dim summaryFilter As Estructuras.celTotalFiltro = GetTotalFilter(StringDecoder.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 54))
        Dim rowIndex As Integer = -1

        For Each filter In _filters
            If filter.NombreFiltro = StringDecoder.GetString(-943586312) Then
                Continue For
            End If

            rowIndex += 1

            ' On the first tab, rowIndex + 1 is 1, so this also truncates any rows left in the summary
            ' from the previous search.
            summaryFilter.Filtro.RowCount = rowIndex + 1
            summaryFilter.Filtro.Rows.Item(rowIndex).DefaultCellStyle = headerStyle
            With summaryFilter.Filtro.Rows.Item(rowIndex).Cells
                For k2 As Integer = 0 To filter.Filtro.ColumnCount - 1
                    .Item(k2).Style = headerStyle
                    .Item(k2).Value = String.Empty
                Next

                .Item(StringDecoder.GetString(-943673070)).Value = filter.Tab.Text
            End With

            ' Extends the summary by the whole source row count, which includes the source tab's
            ' sum line.
            summaryFilter.Filtro.RowCount += filter.Filtro.RowCount
            For Each sourceRow As DataGridViewRow In filter.Filtro.Rows
                AppGlobals.Functions.Avanzar()
                rowIndex += 1
                With summaryFilter.Filtro.Rows.Item(rowIndex)
                    .Tag = sourceRow.Tag

                    For k2 As Integer = 0 To sourceRow.Cells.Count - 1
                        .Cells.Item(k2).Value = sourceRow.Cells.Item(k2).Value
                        .Cells.Item(k2).Tag = sourceRow.Cells.Item(k2).Tag
                    Next

                    ' Only the source's last row, its sum line, carries its cell styles into the
                    ' summary. The other copied rows keep the default style.
                    If sourceRow.Index = filter.Filtro.RowCount - 1 Then
                        For k2 As Integer = 0 To sourceRow.Cells.Count - 1
                            .Cells.Item(k2).Style = sourceRow.Cells.Item(k2).Style
                        Next
                    End If
                End With
            Next

            rowIndex += 1

            ' Adds the empty spacer row after each copied tab.
            summaryFilter.Filtro.RowCount = rowIndex + 1
            Dim spacerCells As DataGridViewCellCollection = summaryFilter.Filtro.Rows.Item(rowIndex).Cells
        Next

        AppGlobals.Functions.AgregarLineaSuma(summaryFilter.Filtro, StringDecoder.GetString(-943702983), _company.DecimalImportesVenta, headerStyle)

        Dim sumColumns() As String = {StringDecoder.GetString(-943706520), StringDecoder.GetString(-943702805), StringDecoder.GetString(-943710164)}

        ' copiedRows, the count of data rows without the per-tab sum lines, is passed along with
        ' the sum columns.
        AppGlobals.Functions.ProcesarColumnaSuma(summaryFilter.Filtro, sumColumns, summaryFilter.Filtro.RowCount - 1, StringDecoder.GetString(-943706135), copiedRows, Nothing)
        AppGlobals.Functions.TerminarProgreso()
    End Sub

    ''' <summary>
    ''' Saves the customer index under the key LoadReportValues reads, so the profile follows each
    ''' change.
    ''' </summary>
    Private Sub CustomerSelector_Modificado(ByVal sender As Object, ByVal e As Boolean) Handles CustomerSelector.Modificado
        _report.GuardarValor(StringDecoder.GetString(-943586348), Me.CustomerSelector.IndiceCliente)
    End Sub

    ''' <summary>
    ''' Returns False when the profile confirmation refuses. A profile with no name is saved here.
    ''' Any other accepted profile returns True without saving.
    ''' </summary>
    Public Function ConfirmAndSave() As Boolean
        If _report.ConfirmarReporte() = False Then
            Return False
        End If

        If _report.NombreReporte.Length = 0 Then
            _report.GuardarReporte()
        End If

        Return True
    End Function
    ''' <summary>
    ''' Acts only when the host form's name contains the given string, and then ignores the result
    ''' of ConfirmAndSave.
    ''' </summary>
    Protected Sub SaveOnClose()
        If Me.FindForm Is Nothing Then
            Exit Sub
        End If

        If Me.FindForm.Name.Contains(StringDecoder.GetString(-943424756)) Then
            ConfirmAndSave()
        End If
    End Sub

    ''' <summary>
    ''' Holds a total, a row count and a page count as public fields. The only other state is the
    ''' disposed flag.
    ''' </summary>
    Private NotInheritable Class ExportHandle
        Implements IDisposable

        Public _total As Decimal
        Public _rowCount As Integer
        Public _pageCount As Integer

        Private _disposed As Boolean = False

        Protected Sub MarkDisposed(ByVal disposing As Boolean)
            _disposed = True
        End Sub

        ''' <summary>
        ''' Sets the flag through MarkDisposed and suppresses finalization. A second call sets the
        ''' flag again and has no other effect.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            MarkDisposed(True)

            System.GC.SuppressFinalize(Me)
        End Sub
    End Class
End Class
