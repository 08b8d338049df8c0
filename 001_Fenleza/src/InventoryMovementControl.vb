' Lists lines read from `emq` joined with their `eko` documents for one company, lets the user
' tick lines, and turns the ticked lines into a purchase or transfer document in a separate form.
' OpenForCompany builds the view once through LoadView and ConfigureView, which create the grid
' columns, the toolstrip and the five command-bar filters that RefreshRows later reads to build
' its SQL. RefreshRows fills the grid with data rows that carry a RowData tag, plus untagged
' subtotal and spacer rows at each group break. The create methods store each added capture line
' in the row's RowData. The form's save callback (PurchaseSaved or TransferSaved) then reserves
' stock, sends workflow notices and calls RefreshRows(True). _purchaseForm and _movementForm are
' shared by all of these, and no new document is opened while either form is still live.
Imports DrataLor

Partial Public NotInheritable Class InventoryMovementControl

    ''' <summary>
    ''' Set on every OpenForCompany call and used in every query, permission check and form call
    ''' below.
    ''' </summary>
    Private _companyId As Long
    ''' <summary>
    ''' Passed to MostrarDatosEmpresa in LoadView before ConfigureView and RefreshRows read its
    ''' decimal-place settings and its TecnicoAlmacen flag.
    ''' </summary>
    Private _company As Estructuras.celEmpresa
    ''' <summary>
    ''' Purchase document opened by CreatePurchase. While it is not disposed, the create, reserve,
    ''' remove and refresh paths only bring it to the front.
    ''' </summary>
    Private _purchaseForm As Fenleza.frm_cmCompra
    ''' <summary>
    ''' Transfer document opened by either transfer method. It blocks other actions the same way
    ''' _purchaseForm does.
    ''' </summary>
    Private _movementForm As Fenleza.frm_alMovimiento
    ''' <summary>
    ''' The five filters are created in ConfigureView. RefreshRows calls FiltroSeleccionado on every
    ''' one of them, so it can only run after the view has been configured.
    ''' </summary>
    Private _filter1 As DrataLor.ocxListaComando
    Private _filter2 As DrataLor.ocxListaComando
    Private _filter3 As DrataLor.ocxListaComando
    Private _filter4 As DrataLor.ocxListaComando
    Private _filter5 As DrataLor.ocxListaComando
    ''' <summary>
    ''' Help object passed to CommandBar.Iniciar. When the caller passes Nothing, OpenForCompany
    ''' creates a new one.
    ''' </summary>
    Private _help As objContenidos.clsMensajeAyuda
    ''' <summary>
    ''' Set by the two transfer methods before they open the form. TransferSaved reads it to name
    ''' the document type in the notice text.
    ''' </summary>
    Private _movementType As Estructuras.dcTipoObjeto
    ''' <summary>
    ''' Guards the one-time view build in OpenForCompany. Later calls only update _help and
    ''' _companyId.
    ''' </summary>
    Public _isLoaded As Boolean = False
    ''' <summary>
    ''' Multicast delegate built by AddStatusListener and RemoveStatusListener and raised by
    ''' OnStatusChanged.
    ''' </summary>
    Private _statusChanged As StatusChangedHandler
    ''' <summary>
    ''' Created on the first refresh from the first column's template font and reused on later
    ''' refreshes, so each rebuild does not allocate a new Font.
    ''' </summary>
    Private _boldFont As Font

    ''' <summary>
    ''' Signature shared by the listeners and by the command-bar and printer callbacks that report
    ''' an enabled state.
    ''' </summary>
    Public Delegate Sub StatusChangedHandler(ByVal enabled As Boolean)

    Public Sub New()
        ' User painting with double buffering lets the control paint itself off screen, which
        ' reduces flicker when the grid is rebuilt.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        'Esta llamada es exigida por el diseñador de Windows Forms.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    ''' <summary>
    ''' The Synchronized attribute locks on the instance, so concurrent add and remove calls cannot
    ''' lose a handler. Delegate.Combine accepts a Nothing starting list.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)> _
    Public Sub AddStatusListener(ByVal handler As StatusChangedHandler)
        ' Example: combining handler A and then handler B gives one delegate that invokes A and
        ' then B.
        _statusChanged = CType([Delegate].Combine(_statusChanged, handler), StatusChangedHandler)
    End Sub

    ''' <summary>
    ''' Delegate.Remove returns Nothing after the last handler is removed, and OnStatusChanged
    ''' checks for that.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)> _
    Public Sub RemoveStatusListener(ByVal handler As StatusChangedHandler)
        _statusChanged = CType([Delegate].Remove(_statusChanged, handler), StatusChangedHandler)
    End Sub

    ''' <summary>
    ''' Entry point that must be called before any refresh. The grid columns, toolstrip and filters
    ''' are built only on the first call, so a later call with another company changes _companyId
    ''' but not the decimal settings already applied to the columns.
    ''' </summary>
    Public Sub OpenForCompany(ByVal companyId As Long, ByVal help As objContenidos.clsMensajeAyuda)
        If help Is Nothing Then
            _help = New objContenidos.clsMensajeAyuda
        Else
            _help = help
        End If
        _companyId = companyId
        If _isLoaded = False Then
            ' Registers the control before the view is built. "sisDatos" is passed unchanged.
            AppGlobals.RegisterControlTracker(Me, "sisDatos")
            _isLoaded = False
            ' LoadView runs between the two flag assignments, so _isLoaded becomes True only after
            ' the view is complete.
            LoadView()
            _isLoaded = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the window's language options and the company data, then builds the view.
    ''' ConfigureView must come second because it reads _company.
    ''' </summary>
    Private Sub LoadView()
        With AppGlobals.Languages
            ' Nombre ("Ventas") is the key used for the language texts of this screen.
            .CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, True, Nothing)
            AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _company, _companyId, False)
        End With
        ConfigureView()
    End Sub

    ''' <summary>
    ''' Builds the grid columns, the toolstrip (once), the hidden popup panels, the command-bar
    ''' filters and the customer selector. It then restores the three radio-button choices saved by
    ''' the last RefreshRows.
    ''' </summary>
    Private Sub ConfigureView()
        Dim i As Integer
        Dim ctl As Control
        With GridItems
            .SuspendLayout()
            ' Clearing first lets a second call rebuild the columns without duplicates.
            .Columns.Clear()
            ' "coe" is a checkbox column, added first so it sits at index 0. GridItems_KeyDown
            ' depends on that index.
            AppGlobals.AddGridColumn(Nombre, GridItems, "coe", 0, 20, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.tvCasilla, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, GridItems, "eej", 1, 120, DataGridViewContentAlignment.MiddleLeft, Estructuras.tvTipoCampo.tvTexto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, GridItems, "aix", 12, 150, DataGridViewContentAlignment.MiddleLeft, Estructuras.tvTipoCampo.tvTexto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, GridItems, "ekm", 11, 200, DataGridViewContentAlignment.MiddleLeft, Estructuras.tvTipoCampo.tvTexto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, GridItems, "cif", 3, 80, DataGridViewContentAlignment.MiddleLeft, Estructuras.tvTipoCampo.tvTexto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, GridItems, "cuf", 8, 70, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.tvTexto, 0, String.Empty)
            ' Quantity columns take _company.DecimalCantidades as their decimal count. "eow" takes
            ' DecimalImportesVenta.
            AppGlobals.AddGridColumn(Nombre, GridItems, "col", 13, 75, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.tvNumeroDecimales, _company.DecimalCantidades, String.Empty)
            AppGlobals.AddGridColumn(Nombre, GridItems, "eeu", 15, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.tvNumeroDecimales, _company.DecimalCantidades, String.Empty)
            AppGlobals.AddGridColumn(Nombre, GridItems, "eow", 5, 75, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.tvNumeroDecimales, _company.DecimalImportesVenta, String.Empty)
            AppGlobals.AddGridColumn(Nombre, GridItems, "eei", 9, 75, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.tvNumeroDecimales, _company.DecimalCantidades, String.Empty)
            AppGlobals.AddGridColumn(Nombre, GridItems, "exi", 6, 75, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.tvNumeroDecimales, _company.DecimalCantidades, String.Empty)
            AppGlobals.AddGridColumn(Nombre, GridItems, "apa", 7, 75, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.tvNumeroDecimales, _company.DecimalCantidades, String.Empty)
            AppGlobals.AddGridColumn(Nombre, GridItems, "eew", 4, 125, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.tvFecha, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, GridItems, "cuh", 20, 80, DataGridViewContentAlignment.MiddleLeft, Estructuras.tvTipoCampo.tvTexto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, GridItems, "cuu", 21, 200, DataGridViewContentAlignment.MiddleLeft, Estructuras.tvTipoCampo.tvTexto, 0, String.Empty)
            ' "ceh" is a button column. RefreshRows shows its caption only on grouping-1 subtotal
            ' rows that have stock available.
            AppGlobals.AddGridColumn(Nombre, GridItems, "ceh", 0, 100, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.tvBoton, 0, String.Empty)
            .ResumeLayout()
        End With
        ' The toolstrip is filled only while it is empty, so later calls do not add a second set
        ' of buttons.
        If ToolStripActions.Items.Count = 0 Then
            AppGlobals.AddToolStripSeparator(ToolStripActions, "sepAbrir", String.Empty)
            AppGlobals.AddToolStripButton(Nombre, ToolStripActions, "abr", 10, "abr", String.Empty, 0, Nothing, String.Empty, 2)
            AppGlobals.AddToolStripButton(Nombre, ToolStripActions, "alg", 3, String.Empty, String.Empty, 0, AddressOf ToolStripItem_Click, "abr", 3)
            AppGlobals.AddToolStripButton(Nombre, ToolStripActions, "alh", 4, String.Empty, String.Empty, 0, AddressOf ToolStripItem_Click, "abr", 3)
            AppGlobals.AddToolStripButton(Nombre, ToolStripActions, "cuh", 13, String.Empty, String.Empty, 0, AddressOf ToolStripItem_Click, "abr", 3)
            ' Without the "cuf" permission, the removal button and the whole "gen" group are left
            ' out, and the checkbox and button columns are hidden. The click, key and refresh
            ' paths check the same permission.
            If LicenseManager.HasPermission("cuf", _companyId) Then
                AppGlobals.AddToolStripSeparator(ToolStripActions, "sep", "abr")
                AppGlobals.AddToolStripButton(Nombre, ToolStripActions, "cup", 11, String.Empty, String.Empty, 0, AddressOf ToolStripItem_Click, "abr", 3)
            End If
            If LicenseManager.HasPermission("cuf", _companyId) Then
                ' "gen" is a parent entry. The next buttons pass "gen" as their parent, which
                ' places them under it.
                AppGlobals.AddToolStripButton(Nombre, ToolStripActions, "gen", 9, "Generar", String.Empty, 0, Nothing, String.Empty, 2)
                AppGlobals.AddToolStripButton(Nombre, ToolStripActions, "cuw", 1, String.Empty, String.Empty, 0, AddressOf ToolStripItem_Click, "gen", 3)
                AppGlobals.AddToolStripSeparator(ToolStripActions, "sep", "gen")
                ' Transfer creation additionally needs "tra". Transfer without cost needs "trd".
                If LicenseManager.HasPermission("tra", _companyId) Then
                    AppGlobals.AddToolStripButton(Nombre, ToolStripActions, "trs", 2, String.Empty, String.Empty, 0, AddressOf ToolStripItem_Click, "gen", 3)
                End If
                If LicenseManager.HasPermission("trd", _companyId) Then
                    AppGlobals.AddToolStripButton(Nombre, ToolStripActions, "tsc", 8, String.Empty, String.Empty, 0, AddressOf ToolStripItem_Click, "gen", 3)
                End If
            Else
                GridItems.Columns("coe").Visible = False
                GridItems.Columns("ceh").Visible = False
            End If
            AppGlobals.AddToolStripButton(Nombre, ToolStripActions, "ejr", 12, "Ver", String.Empty, 0, AddressOf ToolStripItem_Click, String.Empty, 1)
            AppGlobals.AddToolStripButton(String.Empty, ToolStripActions, "ejh", 15, "ejh", String.Empty, 0, AddressOf ToolStripItem_Click, String.Empty, 1)
            AppGlobals.AddToolStripSeparator(ToolStripActions, "sepInf", String.Empty)
            ' The report items are routed to ToolStripItem_Click. The "pjb", "pjc" and "pjd" cases
            ' there are not added by name anywhere else in this class.
            AppGlobals.AddReportMenuItems(ToolStripActions, AddressOf ToolStripItem_Click, String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, ToolStripActions, "cue", 31, "cue", String.Empty, 0, AddressOf ToolStripItem_Click, String.Empty, 1)
        End If
        ' Popup panels are direct-child Panels whose name contains "i". They start hidden, and
        ' CommandBar_BotonAplicado shows them as "i" plus the button name.
        For i = 0 To Me.Controls.Count - 1
            ctl = Me.Controls(i)
            If TypeOf ctl Is Panel AndAlso ctl.Name.Contains("i") Then
                ctl.BackColor = AppGlobals.ColorPalette.FondoMarco
                ctl.Hide()
                ctl.BringToFront()
            End If
        Next
        SearchControl.Cargar(False)
        With CommandBar
            .Iniciar(My.Application.Info, _companyId, Nombre, Me, _help)
            ' Each filter reports enable changes through OnStatusChanged. The returned filter
            ' objects are kept so RefreshRows can ask each one for its SQL fragment.
            _filter1 = .AgregarComando(New ocxListaComando.GeneralHabilitadoEventHandler(AddressOf OnStatusChanged), "ejr", 2, Estructuras.tsgTipoSeleccion.tvMultipleActivado_MenorDeOctavo, "ejv", True, Nothing, 150, "Ventas", False)
            ' The last argument is True only when the company's TecnicoAlmacen value is 1.
            _filter5 = .AgregarComando(New ocxListaComando.GeneralHabilitadoEventHandler(AddressOf OnStatusChanged), "aks", 5, Estructuras.tsgTipoSeleccion.tvMultipleActivadoRegistros, String.Empty, False, Nothing, 100, "Ventas", _company.TecnicoAlmacen = 1)
            _filter2 = .AgregarComando(New ocxListaComando.GeneralHabilitadoEventHandler(AddressOf OnStatusChanged), "idn", 3, Estructuras.tsgTipoSeleccion.tvMultipleActivadoRegistrosMayor, "cuh", True, Nothing, 120, "Ventas", False)
            _filter3 = .AgregarComando(New ocxListaComando.GeneralHabilitadoEventHandler(AddressOf OnStatusChanged), "idp", 6, Estructuras.tsgTipoSeleccion.tvMultipleActivadoRegistrosMayor, "cud", True, Nothing, 100, "Ventas", False)
            _filter4 = .AgregarComando(New ocxListaComando.GeneralHabilitadoEventHandler(AddressOf OnStatusChanged), "ejp", 7, Estructuras.tsgTipoSeleccion.tvMultipleActivadoRegistrosMayor, "cui", True, Nothing, 100, "Ventas", False)
            .AgregarComando("cuk", 4, 120, String.Empty)
            .AgregarComando("idq", 1, 120, String.Empty)
        End With
        CustomerCode.Iniciar(AppGlobals.Connection, My.Application.Info, _companyId, Estructuras.dcTipoObjeto.tvClientes, False, False)
        ' Index 0 means no customer is selected yet. RefreshRows uses IndiceCliente when the
        ' customer option is 2.
        CustomerCode.IndiceCliente = 0
        'Mostrar opcion seleccionada
        For Each optionControl As Control In OptionsPanel.Controls
            ' Checks the radio button whose Tag equals the value saved under "cud", defaulting to
            ' 1. RefreshRows writes that value, so the choice survives between sessions.
            If TypeOf optionControl Is RadioButton AndAlso CInt(AppGlobals.ReadKeyValue("cud", 1)) = CInt(optionControl.Tag) Then
                CType(optionControl, RadioButton).Checked = True
            End If
        Next
        For Each optionControl As Control In SearchOptions.Controls
            ' Same restore for the search options under "cup". RefreshRows uses this value as the
            ' status choice.
            If TypeOf optionControl Is RadioButton AndAlso CInt(AppGlobals.ReadKeyValue("cup", 1)) = CInt(optionControl.Tag) Then
                CType(optionControl, RadioButton).Checked = True
            End If
        Next
        For Each optionControl As Control In FilterPanel.Controls
            ' Same restore for the grouping choice under "cux", which drives the sort order and
            ' the subtotal rows.
            If TypeOf optionControl Is RadioButton AndAlso CInt(AppGlobals.ReadKeyValue("cux", 1)) = CInt(optionControl.Tag) Then
                CType(optionControl, RadioButton).Checked = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Dispatches on the item's Name. Besides real toolstrip clicks, cmdConstruirReporte calls it
    ''' directly with the "cue" item to print.
    ''' </summary>
    Private Sub ToolStripItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(sender, ToolStripItem).Name
            Case "cuw"
                CreatePurchase()
            Case "trs"
                CreateTransfer()
            Case "tsc"
                CreateTransferWithoutCost()
            Case "alg"
                OpenLinkedDocument(Estructuras.dcTipoObjeto.tvPedidos)
            Case "alh"
                OpenLinkedDocument(Estructuras.dcTipoObjeto.tvMovimientosEntradas)
            Case "ejh"
                RefreshRows(False)
            Case "pjb"
                ' The three copy variants differ only in the two Boolean flags passed to
                ' CopiarListado.
                AppGlobals.Functions.CopiarListado(GridItems, True, True)
            Case "pjc" 'Excel
                AppGlobals.Functions.CopiarListado(GridItems, False, False)
            Case "pjd" 'Codigos
                AppGlobals.Functions.CopiarListado(GridItems, False, True)
            Case "cue"
                ' Column lists handed to GridPrinter. The checkbox and button columns are listed
                ' to be hidden in the printout.
                Dim numericColumns() As String = {"ekm"}
                Dim hiddenColumns() As String = {"coe", "ceh"}
                ' The title is "Listado " followed by the current date and time formatted as
                ' tvFechaHora.
                Dim printer As New GridPrinter(GridItems, "Listado " & AppGlobals.Functions.Formato(Now, Estructuras.tvTipoCampo.tvFechaHora, 0, True, False), _companyId, True, numericColumns, hiddenColumns, False)
                Try
                    printer.PrintOrPreview(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf OnStatusChanged), Me.FindForm())
                Finally
                    ' Disposing in Finally releases the printer even when PrintOrPreview throws.
                    CType(printer, IDisposable).Dispose()
                End Try
            Case "cup"
                RemoveFromList()
            Case "ejr"
                OpenSelectedItem()
            Case "cuh"
                OpenTransfer()
        End Select
    End Sub

    ''' <summary>
    ''' Fixed key "Ventas" used for language texts, column and button setup, and the command bar.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "Ventas"
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the grid from the database. It saves the three radio choices and builds one SQL
    ''' query from those choices and the five filters. It then writes data rows plus untagged
    ''' subtotal and spacer rows. afterSave False means a user refresh, which yields to any open
    ''' document form instead of reloading.
    ''' </summary>
    Public Sub RefreshRows(ByVal afterSave As Boolean)
        Dim ctl As Control
        Dim sortOption, customerOption, filterOption, lastIndex As Integer
        ' Closing the popups first keeps a filter panel from staying open over the new rows.
        ' Passing True also clears CommandBar.UltimoMostrado.
        HidePanels(True)
        LicenseManager.HasPermission("cuf", _companyId)

        ' Each loop stores the Tag of the checked radio button and saves it. If no button in a
        ' panel is checked, the option stays 0, and 0 matches none of the cases below.
        For Each ctl In SearchOptions.Controls
            If TypeOf ctl Is RadioButton Then
                If CType(ctl, RadioButton).Checked = True Then
                    sortOption = CInt(ctl.Tag)
                    AppGlobals.WriteKeyValue("cup", CInt(ctl.Tag))
                End If
            End If
        Next
        For Each ctl In OptionsPanel.Controls
            If TypeOf ctl Is RadioButton Then
                If CType(ctl, RadioButton).Checked = True Then
                    customerOption = CInt(ctl.Tag)
                    AppGlobals.WriteKeyValue("cud", CInt(ctl.Tag))
                End If
            End If
        Next
        For Each ctl In FilterPanel.Controls
            If TypeOf ctl Is RadioButton Then
                If CType(ctl, RadioButton).Checked = True Then
                    filterOption = CInt(ctl.Tag)
                    AppGlobals.WriteKeyValue("cux", CInt(ctl.Tag))
                End If
            End If
        Next
        ' The save callbacks pass True so the reload runs even while their document form is still
        ' live. A user refresh instead brings that form to the front and stops.
        If afterSave = False Then
            If _purchaseForm IsNot Nothing AndAlso _purchaseForm.IsDisposed = False Then
                _purchaseForm.Show()
                _purchaseForm.WindowState = FormWindowState.Maximized
                _purchaseForm.Activate()
                Exit Sub
            ElseIf _movementForm IsNot Nothing AndAlso _movementForm.IsDisposed = False Then
                _movementForm.Show()
                _movementForm.WindowState = FormWindowState.Maximized
                _movementForm.Activate()
                Exit Sub
            End If
        End If
        'Crear nuevo filtro
        Dim customerFilter As String = ""
        ' Only customer option 2 limits the subquery to the selected customer's `cub` rows with a
        ' null `cue`. With any other option the subquery reads all of `ekl`.
        If customerOption = 2 Then customerFilter = " WHERE `cue` IS NULL AND `cub` = " & CustomerCode.IndiceCliente & ""
        Dim statusFilter As String = ""
        ' Status choice: 2 keeps rows with a non-null `cue`, 3 keeps rows with a null `cue`, and
        ' any other value adds no condition.
        Select Case sortOption
            Case 2
                statusFilter = " AND `cue` IS NOT NULL"
            Case 3
                statusFilter = " AND `cue` IS NULL"
        End Select
        ' The button column and the "exi"/"apa" columns are shown only for grouping 1, because
        ' only that grouping fills them on its subtotal rows.
        Select Case filterOption
            Case 1
                GridItems.Columns("ceh").Visible = True
                GridItems.Columns("exi").Visible = True
                GridItems.Columns("apa").Visible = True
            Case 2, 3, 4, 5, 6, 7
                GridItems.Columns("ceh").Visible = False
                GridItems.Columns("exi").Visible = False
                GridItems.Columns("apa").Visible = False
        End Select
        ' Each grouping sorts by the key its break check compares, because a break is detected by
        ' comparing each row with the next one.
        Dim orderClause As String = " ORDER BY "
        Select Case filterOption
            Case 1
                orderClause &= "`cua`, `ekm`"
            Case 2
                orderClause &= "`eek`, `apr`"
            Case 3
                orderClause &= "ekm"
            Case 4
                orderClause &= "`ekr`"
            Case 5
                orderClause &= "eju"
            Case 6
                orderClause &= "cuf"
            Case 7
                orderClause &= "ejp"
        End Select
        AppGlobals.Connection.HoraServidor()
        ' "WHERE 1 = 1" lets every later condition, including the filter fragments, be appended
        ' starting with AND. Each filter's FiltroSeleccionado receives the qualified column it
        ' applies to.
        Dim sql As String = "SELECT `emq`.*, `eko`.`eek`, `eko`.`apr`, `eko`.`ekr` FROM `emq` INNER JOIN `eko` ON `emq`.`eko` = `eko`.`eko` WHERE 1 = 1" & _filter1.FiltroSeleccionado("`eko`.`ekr`") & " AND `emq`.`bid` = 0" & _filter2.FiltroSeleccionado("`emq`.`cuh`") & _filter3.FiltroSeleccionado("`emq`.`cud`") & _filter4.FiltroSeleccionado("`emq`.`cui`") & " AND `emq`.`eko` IN (SELECT `cft` FROM `ekl`" & customerFilter & ") AND `eko`.`cq` = " & _companyId & "" & _filter5.FiltroSeleccionado("`emq`.`aks`") & " AND `eko`.`cta` > 0" & statusFilter & "" & orderClause
        Using table As DataTable = AppGlobals.Connection.Consultar(sql, True)
            ' The old RowData tags are disposed before Rows.Clear, which drops their capture-line
            ' references.
            For Each gridRow As DataGridViewRow In GridItems.Rows
                If gridRow.Tag IsNot Nothing Then
                    CType(gridRow.Tag, RowData).Dispose()
                End If
            Next
            ' Remembers the current position in lastIndex. SeleccionarUltimo restores it after the
            ' rebuild.
            AppGlobals.Functions.ObtenerUltimo(GridItems, lastIndex)
            GridItems.SuspendLayout()
            GridItems.Rows.Clear()
            ' Starts with one grid row per result row. Each break adds rows with RowCount += 1,
            ' and each skipped row removes one. rowIndex always points at the next row to fill.
            GridItems.RowCount = table.Rows.Count
            Dim rowIndex As Integer = 0
            Dim groupKey As String = String.Empty
            Dim totalQuantity As Decimal = 0
            Dim totalServed As Decimal = 0
            Dim totalAmount As Decimal = 0
            Dim subtotalStyle As New DataGridViewCellStyle
            If _boldFont Is Nothing Then _boldFont = New Font(GridItems.Columns(0).CellTemplate.Style.Font, FontStyle.Bold)
            Dim boldFont As Font = _boldFont
            With subtotalStyle
                .Alignment = DataGridViewContentAlignment.MiddleRight
                ' Example: with DecimalCantidades = 2 the subtotal format is "N2", so 1234.5 shows
                ' as 1,234.50.
                .Format = "N" & _company.DecimalCantidades
                .WrapMode = DataGridViewTriState.False
                .BackColor = Color.FromArgb(255, 224, 224, 224)
                .Font = boldFont
            End With
            For i As Integer = 0 To table.Rows.Count - 1
                Dim row As DataRow = table.Rows(i)
                'Mostrar partidas faltantes
                If CByte(row("bid")) = 1 Then
                    'Remover manualmente
                    AppGlobals.Connection.Ejecutar("UPDATE `elx` SET `bid` = 1 WHERE `bij` = " & CLng(row("aws")), False)
                    GridItems.RowCount -= 1
                Else
                    Dim reference As String = String.Empty
                    Dim locationText As String = String.Empty
                    Dim warehouseName As String = "Almacen principal"
                    If row.IsNull("ejp") = False Then warehouseName = CStr(row("ejp"))
                    If row.IsNull("eju") = False Then reference = CStr(row("eju"))
                    ' Example: `pce` "A" and `cuf` "12" give "A 12". A null `cuf` leaves the text
                    ' empty.
                    If row.IsNull("cuf") = False Then locationText = CStr(row("pce")) & " " & CStr(row("cuf"))
                    With GridItems.Rows(rowIndex).Cells
                        .Item("eej").Value = row("cua")
                        .Item("aix").Value = row("aix")
                        ' The displayed "ekm" value passes through
                        ' LicenseManager.DecodeCipherText. The cell Tag keeps `awt` as a Long.
                        .Item("ekm").Value = LicenseManager.DecodeCipherText(CStr(row("ekm")))
                        .Item("ekm").Tag = CLng(row("awt"))
                        .Item("col").Value = row("col")
                        .Item("cuu").Value = row("ena")
                        ' Example: `eek` "P" and `apr` 15 give "P15". GridItems_CellDoubleClick
                        ' treats a non-null "cif" value as the mark of a data row.
                        .Item("cif").Value = CStr(row("eek")) & CStr(CLng(row("apr")))
                        .Item("eow").Value = row("eow")
                        .Item("eew").Value = row("eew")
                        .Item("eei").Value = row("ebv")
                        .Item("eeu").Value = row("eeu")
                        .Item("cuh").Value = reference
                        ' Keeps `ejl` on the "cuh" cell. OpenTransfer reads the transfer id for
                        ' that column through ItemID.
                        .Item("cuh").Tag = CLng(row("ejl"))
                        .Item("cuf").Value = locationText

                        Dim percent As Decimal = 0

                        If CDec(row("eeu")) <> 0 Then
                            ' Example: `eeu` 10 and `eex` 4 give (1 - 0.4) * 100 = 60. A zero
                            ' `eeu` gives 0, which avoids dividing by zero.
                            percent = (1 - (CDec(row("eex")) / CDec(row("eeu")))) * 100
                        Else
                            percent = 0
                        End If
                        ' Example: `eex` 12 over `eeu` 10 gives -20, which is clamped to 0.
                        If percent < 0 Then percent = 0

                        ' A row starts ticked when `ebv` is below `eow`. Example: `eow` 10 and
                        ' `ebv` 4 are ticked, and the create methods then add 10 - 4 = 6.
                        ' Otherwise the checkbox is hidden (Mostrado False), and the create,
                        ' check-all and uncheck-all paths skip the row.
                        If CDec(row("ebv")) < CDec(row("eow")) Then
                            .Item("coe").Value = True
                        Else
                            .Item("coe").Value = False
                            CType(.Item("coe"), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado = False
                        End If
                        ' Data rows never show the reserve button. Only grouping-1 subtotal rows
                        ' can show it.
                        CType(.Item("ceh"), Estructuras.DataGridViewDisableButtonCell).Mostrado = False
                        ' Argument order is `acr` as primary id, `ced` as secondary id, `aws` as
                        ' movement id, no capture line yet, `aql` as costing method, `aqo` as
                        ' order id, `ekk` as the comma list, `cua` as the observations, then `eig`
                        ' and `eij`.
                        GridItems.Rows(rowIndex).Tag = New RowData(CLng(row("acr")), CLng(row("ced")), CLng(row("aws")), Nothing, CType(row("aql"), Estructuras.prMetodoCosteo), CLng(row("aqo")), CStr(row("ekk")), CStr(row("cua")), CLng(row("eig")), CLng(row("eij")))
                        ' The running totals are reset only on a grouping-1 break, so they are
                        ' shown only in grouping 1.
                        totalQuantity += CDec(row("eow"))
                        totalServed += CDec(row("ebv"))
                        totalAmount += CDec(row("col"))

                        ' The last result row always breaks. Any other row breaks when the next
                        ' row's key differs. Example for grouping 1 with `cua` values X, X, Y: the
                        ' breaks fall after the second and third rows.
                        Dim isBreak As Byte = 0
                        Select Case filterOption
                            Case 1
                                groupKey = CStr(row("cua"))
                                If i + 1 = table.Rows.Count OrElse CStr(table.Rows(i + 1)("cua")) <> groupKey Then
                                    isBreak = 1
                                End If
                            Case 2
                                ' The key matches the "cif" text built above, so rows of one
                                ' document group together.
                                groupKey = CStr(row("eek")) & CStr(CLng(row("apr")))
                                If i + 1 = table.Rows.Count OrElse CStr(table.Rows(i + 1)("eek")) & CStr(table.Rows(i + 1)("apr")) <> groupKey Then
                                    isBreak = 1
                                End If
                            Case 3
                                groupKey = CStr(row("ekm"))
                                If i + 1 = table.Rows.Count OrElse CStr(table.Rows(i + 1)("ekm")) <> groupKey Then
                                    isBreak = 1
                                End If
                            Case 4
                                ' The key is the calendar date of `eew` only, so rows from
                                ' different times on the same day stay in one group.
                                groupKey = CDate(row("eew")).Date.ToString()
                                If i + 1 = table.Rows.Count OrElse CDate(table.Rows(i + 1)("eew")).Date.ToString() <> groupKey Then
                                    isBreak = 1
                                End If
                            Case 5
                                groupKey = reference
                                ' For the next row, a null `eju` counts as a break without
                                ' comparing keys.
                                If i + 1 = table.Rows.Count OrElse table.Rows(i + 1).IsNull("eju") OrElse CStr(table.Rows(i + 1)("eju")) <> groupKey Then
                                    isBreak = 1
                                End If
                            Case 6
                                groupKey = locationText
                                Dim nextLocation As String = String.Empty
                                ' Built the same way as locationText, so two rows with a null
                                ' `cuf` compare as equal empty strings.
                                If i + 1 < table.Rows.Count AndAlso table.Rows(i + 1).IsNull("cuf") = False Then nextLocation = CStr(table.Rows(i + 1)("pce")) & " " & CStr(table.Rows(i + 1)("cuf"))
                                If i + 1 = table.Rows.Count OrElse nextLocation <> groupKey Then
                                    isBreak = 1
                                End If
                            Case 7
                                groupKey = warehouseName
                                If i + 1 = table.Rows.Count Then
                                    isBreak = 1
                                Else
                                    Dim nextWarehouse As String = "Almacen principal"
                                    If Not table.Rows(i + 1).IsNull("ejp") Then
                                        nextWarehouse = CStr(table.Rows(i + 1)("ejp"))
                                    End If
                                    If nextWarehouse <> groupKey Then
                                        isBreak = 1
                                    End If
                                End If
                        End Select
                        ' A grouping-1 break adds a subtotal row with the group's totals and the
                        ' stock of the current row's `acr`/`ced`. A 10-pixel spacer row follows
                        ' unless this was the last result row.
                        If isBreak = 1 And filterOption = 1 Then
                            GridItems.RowCount += 1
                            rowIndex += 1
                            GridItems.Rows(rowIndex).DefaultCellStyle = subtotalStyle
                            With GridItems.Rows(rowIndex).Cells
                                .Item("cuu").Value = "Total"
                                .Item("eow").Value = totalQuantity
                                .Item("col").Value = totalAmount
                                ' Existence and reservations come from separate calls. Their
                                ' difference decides below whether the reserve button appears.
                                .Item("exi").Value = AppGlobals.Connection.VerificarExistencia(CLng(row("acr")), CLng(row("ced")))
                                .Item("apa").Value = AppGlobals.Connection.VerificarApartados(CLng(row("acr")), CLng(row("ced")))
                                .Item("eei").Value = totalServed
                                .Item("col").Style = subtotalStyle
                                .Item("cuu").Style = subtotalStyle
                                .Item("eow").Style = subtotalStyle
                                .Item("exi").Style = subtotalStyle
                                .Item("apa").Style = subtotalStyle
                                .Item("eei").Style = subtotalStyle
                                ' Subtotal rows have no Tag, and every selection loop skips rows
                                ' with no Tag. The hidden checkbox keeps the value True from being
                                ' acted on.
                                .Item("coe").Value = True
                                CType(.Item("coe"), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado = False
                                ' Example: "exi" 5 and "apa" 5 give 0, so the button stays hidden.
                                ' "exi" 8 and "apa" 3 give 5, so the button shows its caption and
                                ' ReserveStock will act on the group.
                                If CDec(.Item("exi").Value) - CDec(.Item("apa").Value) <= 0 Then
                                    CType(.Item("ceh"), Estructuras.DataGridViewDisableButtonCell).Mostrado = False
                                Else
                                    .Item("ceh").Value = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "he", 10, String.Empty)
                                End If
                            End With
                            totalQuantity = 0
                            totalServed = 0
                            totalAmount = 0
                            ' The spacer is added only between groups, never after the final
                            ' group.
                            If i + 1 < table.Rows.Count Then
                                rowIndex += 1
                                GridItems.RowCount += 1
                                With GridItems.Rows(rowIndex).Cells
                                    ' The spacer's checkbox gets 0 and is hidden. With no Tag, the
                                    ' selection loops skip the spacer, and ReserveStock stops its
                                    ' upward search there.
                                    .Item("coe").Value = 0
                                    CType(.Item("coe"), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado = False
                                    CType(.Item("ceh"), Estructuras.DataGridViewDisableButtonCell).Mostrado = False
                                End With
                                GridItems.Rows(rowIndex).Height = 10
                            End If
                        ElseIf isBreak = 1 Then
                            GridItems.RowCount += 1
                            rowIndex += 1
                            GridItems.Rows(rowIndex).DefaultCellStyle = subtotalStyle
                            With GridItems.Rows(rowIndex).Cells
                                .Item("coe").Value = True
                                CType(.Item("coe"), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado = False
                                CType(.Item("ceh"), Estructuras.DataGridViewDisableButtonCell).Mostrado = False
                            End With
                            GridItems.Rows(rowIndex).Height = 10
                        End If
                    End With
                    ' Moves past the data row just filled. Rows added at a break have already
                    ' advanced rowIndex.
                    rowIndex += 1
                End If
            Next
            GridItems.ResumeLayout()
            AppGlobals.Functions.SeleccionarUltimo(GridItems, lastIndex)
        End Using
    End Sub

    ''' <summary>
    ''' Opens a purchase document filled from the ticked rows. A live document form is only brought
    ''' forward, and a disposed reference is dropped first. At least one visible ticked data row
    ''' must exist before the form opens.
    ''' </summary>
    Private Sub CreatePurchase()
        If _movementForm IsNot Nothing AndAlso _movementForm.IsDisposed = False Then
            _movementForm.Show()
            _movementForm.WindowState = FormWindowState.Maximized
            _movementForm.Activate()
            Exit Sub
        ElseIf _purchaseForm IsNot Nothing AndAlso _purchaseForm.IsDisposed = False Then
            _purchaseForm.Show()
            _purchaseForm.WindowState = FormWindowState.Maximized
            _purchaseForm.Activate()
            Exit Sub
        End If
        If _purchaseForm IsNot Nothing Then
            ' Reached only when the form is already disposed. Clearing the field keeps later
            ' checks from seeing a stale reference.
            _purchaseForm.Dispose()
            _purchaseForm = Nothing
        End If
        'Si hay lineas seleccionadas
        Dim gridRow As DataGridViewRow, data As RowData, selected As Byte = 0
        For Each gridRow In GridItems.Rows
            If gridRow.Tag Is Nothing Then Continue For
            ' The existence check uses the non-short-circuit And. A row with a hidden checkbox
            ' still counts here, but the adding loop below also requires Mostrado.
            If CBool(gridRow.Cells("coe").Value) And gridRow.Visible Then
                selected = 1
                Exit For
            End If
        Next
        'Verificar que si halla alguna seleccionada
        If selected = 0 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "NingunaSeleccionada", 1, String.Empty), MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        ' PurchaseSaved is passed as the save handler, so saving the form runs the reservation and
        ' the notices for these same rows.
        _purchaseForm = CType(AppGlobals.OpenFormInstance(0, "Compra", _companyId, 0, Estructuras.dcTipoObjeto.tvMovimientosEntradas, 0, 0, 0, Estructuras.dcTipoObjeto.tvNinguno, Nothing, Nothing, New Fenleza.frmDatos.GuardadoHandler(AddressOf PurchaseSaved), Nothing, False, 0, 0, 0), Fenleza.frm_cmCompra)
        ' IniciarTerminarPartidas(True) and (False) wrap the batch of AgregarPartida calls.
        _purchaseForm.IniciarTerminarPartidas(True)
        'Compra
        For Each gridRow In GridItems.Rows
            If gridRow.Tag IsNot Nothing AndAlso (CBool(gridRow.Cells("coe").Value) And gridRow.Visible) AndAlso CType(gridRow.Cells("coe"), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado Then
                data = CType(gridRow.Tag, RowData)
                ' Each added line is kept in the row's RowData. PurchaseSaved later reads its ID,
                ' its values and its Eliminado flag. The quantity is "eow" minus "eei", for
                ' example 10 - 4 = 6.
                data._captureLine = _purchaseForm.AgregarPartida(AppGlobals.Variables.BuscarIndiceIndiceProducto(AppGlobals.Connection, data._primaryId), data._secondaryId, CDec(gridRow.Cells("eow").Value) - CDec(gridRow.Cells("eei").Value), Nothing, True)
                data = Nothing
            End If
        Next
        _purchaseForm.IniciarTerminarPartidas(False)
        ' Called after the lines are added and the batch is closed.
        _purchaseForm.MostrarObservacionesCompra()
    End Sub

    ''' <summary>
    ''' Same flow as CreatePurchase for a transfer. Here the purchase form is checked first.
    ''' </summary>
    Private Sub CreateTransfer()
        If _purchaseForm IsNot Nothing AndAlso _purchaseForm.IsDisposed = False Then
            _purchaseForm.Show()
            _purchaseForm.WindowState = FormWindowState.Maximized
            _purchaseForm.Activate()
            Exit Sub
        ElseIf _movementForm IsNot Nothing AndAlso _movementForm.IsDisposed = False Then
            _movementForm.Show()
            _movementForm.WindowState = FormWindowState.Maximized
            _movementForm.Activate()
            Exit Sub
        End If
        If _movementForm IsNot Nothing Then
            _movementForm.Dispose()
            _movementForm = Nothing
        End If
        Dim gridRow As DataGridViewRow, data As RowData, selected As Byte = 0
        For Each gridRow In GridItems.Rows
            If gridRow.Tag Is Nothing Then Continue For
            If CBool(gridRow.Cells("coe").Value) And gridRow.Visible Then
                selected = 1
                Exit For
            End If
        Next
        'Verificar que si halla alguna seleccionada
        If selected = 0 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "NingunaSeleccionada", 1, String.Empty), MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        ' Set before the form opens so TransferSaved can name the document type when it is saved.
        _movementType = Estructuras.dcTipoObjeto.tvMovimientosTraslado
        _movementForm = CType(AppGlobals.OpenFormInstance(0, "Traspaso", _companyId, 0, Estructuras.dcTipoObjeto.tvMovimientosTraslado, 0, 0, 0, Estructuras.dcTipoObjeto.tvNinguno, Nothing, Nothing, New Fenleza.frmDatos.GuardadoHandler(AddressOf TransferSaved), Nothing, False, 0, 0, 0), Fenleza.frm_alMovimiento)
        _movementForm.IniciarTerminarPartidas(True)
        For Each gridRow In GridItems.Rows
            If gridRow.Tag IsNot Nothing AndAlso (CBool(gridRow.Cells("coe").Value) And gridRow.Visible And CType(gridRow.Cells("coe"), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado) Then
                data = CType(gridRow.Tag, RowData)
                data._captureLine = _movementForm.AgregarPartida(AppGlobals.Variables.BuscarIndiceIndiceProducto(AppGlobals.Connection, data._primaryId), data._secondaryId, CDec(gridRow.Cells("eow").Value) - CDec(gridRow.Cells("eei").Value), Nothing, True)
                data = Nothing
            End If
        Next
        _movementForm.IniciarTerminarPartidas(False)
    End Sub

    ''' <summary>
    ''' Transfer variant that adds each line with secondary id 0 and then assigns the row's
    ''' secondary id as the line's warehouse through AsignarAlmacenTraspaso.
    ''' </summary>
    Private Sub CreateTransferWithoutCost()
        If _purchaseForm IsNot Nothing AndAlso _purchaseForm.IsDisposed = False Then
            _purchaseForm.Show()
            _purchaseForm.WindowState = FormWindowState.Maximized
            _purchaseForm.Activate()
            Exit Sub
        ElseIf _movementForm IsNot Nothing AndAlso _movementForm.IsDisposed = False Then
            _movementForm.Show()
            _movementForm.WindowState = FormWindowState.Maximized
            _movementForm.Activate()
            Exit Sub
        End If
        If _movementForm IsNot Nothing Then
            _movementForm.Dispose()
            _movementForm = Nothing
        End If
        Dim gridRow As DataGridViewRow, data As RowData, selected As Byte = 0
        For Each gridRow In GridItems.Rows
            If gridRow.Tag Is Nothing Then Continue For
            If CBool(gridRow.Cells("coe").Value) And gridRow.Visible Then
                selected = 1
                Exit For
            End If
        Next
        'Verificar que si halla alguna seleccionada
        If selected = 0 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "NingunaSeleccionada", 1, String.Empty), MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        _movementType = Estructuras.dcTipoObjeto.tvMovimientosTrasladoSinCostoDimensiones
        _movementForm = CType(AppGlobals.OpenFormInstance(0, "Traspaso", _companyId, 0, Estructuras.dcTipoObjeto.tvMovimientosTrasladoSinCostoDimensiones, 0, 0, 0, Estructuras.dcTipoObjeto.tvNinguno, Nothing, Nothing, New Fenleza.frmDatos.GuardadoHandler(AddressOf TransferSaved), Nothing, False, 0, 0, 0), Fenleza.frm_alMovimiento)
        _movementForm.IniciarTerminarPartidas(True)
        For Each gridRow In GridItems.Rows
            If gridRow.Tag IsNot Nothing AndAlso (CBool(gridRow.Cells("coe").Value) And gridRow.Visible And CType(gridRow.Cells("coe"), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado) Then
                data = CType(gridRow.Tag, RowData)
                data._captureLine = _movementForm.AgregarPartida(AppGlobals.Variables.BuscarIndiceIndiceProducto(AppGlobals.Connection, data._primaryId), 0, CDec(gridRow.Cells("eow").Value) - CDec(gridRow.Cells("eei").Value), Nothing, True)
                ' Uses the index of the capture line just added, so each assignment targets its
                ' own line.
                _movementForm.AsignarAlmacenTraspaso(data._secondaryId, data._captureLine.Index, True)
                data = Nothing
            End If
        Next
        _movementForm.IniciarTerminarPartidas(False)
    End Sub

    ''' <summary>
    ''' Save handler for the purchase form. It reads the saved document's date and number, then
    ''' reserves stock for every ticked row whose capture line is still present. It updates those
    ''' rows, gathers their distinct order ids, sends one notice per order, and then reloads with
    ''' afterSave True.
    ''' </summary>
    Private Sub PurchaseSaved(ByVal documentId As Long, ByVal saved As Boolean)
        Dim data As RowData
        Dim gridRow As DataGridViewRow
        Dim documentDate As Date
        Dim unitFactor As Decimal
        Dim serverTime As Date = AppGlobals.Connection.HoraServidor()
        Dim orderIds() As Long = New Long() {}
        Dim documentNumber As String = String.Empty
        Using documentTable As DataTable = AppGlobals.Connection.Consultar("SELECT `ekr`, `eek`, `apr` FROM `eko` WHERE `eko` = " & documentId, True)
            ' Reads the first row of the document query. The "eek"/"apr" concatenation gives the
            ' same number text as the "cif" column.
            documentDate = CDate(documentTable.Rows(0)("ekr"))
            documentNumber = CStr(documentTable.Rows(0)("eek")) & CStr(documentTable.Rows(0)("apr"))
        End Using
        For Each gridRow In GridItems.Rows
            If gridRow.Tag Is Nothing Then Continue For
            If CBool(gridRow.Cells("coe").Value) And gridRow.Visible Then
                data = CType(gridRow.Tag, RowData)
                ' A row ticked after the form opened has no capture line and is skipped. A line
                ' deleted in the form has Eliminado True and is skipped as well.
                If data._captureLine IsNot Nothing Then
                    If data._captureLine.Eliminado = False Then
                        ' Example: an `ekk` value of 12 with CantidadUnidades 6 gives a unit
                        ' factor of 2. This factor is passed to ApartarExistencia.
                        unitFactor = CDec(data._captureLine.Valor("ekk")) / CType(data._captureLine.Objeto, Estructuras.celPartida).CantidadUnidades
                        AppGlobals.Connection.ApartarExistencia(Estructuras.dcTipoObjeto.tvMovimientosEntradas, _companyId, 0, 0, 0, 0, data._captureLine.ID, CDec(data._captureLine.Valor("enb")), 0, Nothing, serverTime, data._movementId, 0, 0, Nothing, 0, unitFactor, documentDate, documentId)
                        gridRow.Cells("coe").Value = False
                        ' The served column takes the saved line's `enb` value, so the row
                        ' reflects the document until the reload.
                        gridRow.Cells("eei").Value = data._captureLine.Valor("enb")
                        Dim isNew As Byte = 1
                        ' Linear duplicate check. Example: with {7}, id 9 grows the array to {7,
                        ' 9}, and a second 7 is ignored.
                        For Each existingId As Long In orderIds
                            If existingId = data._orderId Then
                                isNew = 0
                                Exit For
                            End If
                        Next
                        If isNew = 1 Then
                            ' ReDim Preserve with the current Length as the upper bound adds
                            ' exactly one slot.
                            ReDim Preserve orderIds(orderIds.Length)
                            orderIds(orderIds.Length - 1) = data._orderId
                        End If
                    End If
                End If
                data = Nothing
            End If
        Next
        'Cargar las observaciones para agregarlas a los avisos
        Dim observations As String = AppGlobals.Connection.LeerObservaciones(Estructuras.dcTipoObjeto.tvMovimientosEntradas, documentId)
        Dim flow As clsLineaFlujoTrabajo
        'Generar avisos para todos los movimientos afectados
        For Each orderId As Long In orderIds
            ' Reads `bij` and `ald` from the first `emq` row with that `cky`. They supply the
            ' workflow line and the name shown in the notice.
            Using orderTable As DataTable = AppGlobals.Connection.Consultar("SELECT `bij`, `ald` FROM `emq` WHERE `cky` = " & orderId, True)
                Dim orderRow As DataRow = orderTable.Rows(0)
                flow = New clsLineaFlujoTrabajo(CLng(orderRow("bij")), orderId, Estructuras.dcTipoObjeto.tvPedidos, AppGlobals.Connection)
                ' The notice gives the document number, the `ald` value and the formatted date,
                ' followed by the document's observations after a <br/>.
                flow.GenerarAvisoParaVendedorTecnico("El pedido " & documentNumber & " fue cerrado parcialmente por " & CStr(orderRow("ald")) & " con fecha " & AppGlobals.Functions.Formato(documentDate, Estructuras.tvTipoCampo.tvFechaHora, 0, True, False) & ". <br/>" & observations, Estructuras.flEstadoPaso.tvActivado)
                flow.GenerarActividadDocumentoEnlazado(documentId, Estructuras.acTipoActividad.tvDocumentoEnlazado)
                flow.Dispose()
                flow = Nothing
            End Using
        Next
        ' Session reset happens before the reload, so RefreshRows runs after it.
        AppGlobals.ResetMainSession()
        Me.RefreshRows(True)
    End Sub

    ''' <summary>
    ''' Save handler for both transfer types. It resets each serial/lot entry's Indice to 0 and
    ''' reserves stock as a transfer. The order ids for the notices and the workflow step come from
    ''' the orderIds array passed to ApartarExistencia, and nothing in this method adds to that
    ''' array.
    ''' </summary>
    Private Sub TransferSaved(ByVal documentId As Long, ByVal saved As Boolean)
        Dim data As RowData, gridRow As DataGridViewRow
        Dim unitFactor As Decimal
        Dim serialItem As Estructuras.celSerieLotePedimento
        Dim orderIds() As Long = New Long() {}
        Dim serverTime As Date = AppGlobals.Connection.HoraServidor()
        For Each gridRow In GridItems.Rows
            If gridRow.Tag Is Nothing Then Continue For
            If CBool(gridRow.Cells("coe").Value) And gridRow.Visible Then
                data = CType(gridRow.Tag, RowData)
                If data._captureLine IsNot Nothing Then
                    If data._captureLine.Eliminado = False Then
                        ' Same unit-factor rule as PurchaseSaved, for example 12 / 6 = 2.
                        unitFactor = CDec(data._captureLine.Valor("ekk")) / CType(data._captureLine.Objeto, Estructuras.celPartida).CantidadUnidades
                        For Each serialItem In CType(data._captureLine.Objeto, Estructuras.celPartida).ColeccionSerieLotePedimento
                            serialItem.Indice = 0
                        Next
                        ' The quantity argument here is the line's `enb` value converted with
                        ' CLng, together with the line's serial/lot collection.
                        AppGlobals.Connection.ApartarExistencia(Estructuras.dcTipoObjeto.tvMovimientosTraslado, _companyId, 0, 0, 0, 0, 0, 0, CLng(data._captureLine.Valor("enb")), CType(data._captureLine.Objeto, Estructuras.celPartida).ColeccionSerieLotePedimento, serverTime, data._movementId, 0, 0, orderIds, 0, unitFactor, Date.MinValue, 0)
                        gridRow.Cells("coe").Value = False
                    End If
                End If
                data = Nothing
            End If
        Next
        'Cargar las observaciones para agregarlas al Traspaso
        Dim observations As String = AppGlobals.Connection.LeerObservaciones(Estructuras.dcTipoObjeto.tvMovimientosTraslado, documentId)
        Dim documentNumber As String = String.Empty
        Using documentTable As DataTable = AppGlobals.Connection.Consultar("SELECT `eek`, `apr` FROM `eko` WHERE `eko` = " & documentId, True)
            documentNumber = CStr(documentTable.Rows(0)("eek")) & CStr(documentTable.Rows(0)("apr"))
        End Using
        Dim flow As clsLineaFlujoTrabajo
        For Each orderId As Long In orderIds
            Using orderTable As DataTable = AppGlobals.Connection.Consultar("SELECT `bij`, `ald` FROM `emq` WHERE `cky` = " & orderId, True)
                Dim orderRow As DataRow = orderTable.Rows(0)
                flow = New clsLineaFlujoTrabajo(CLng(orderRow("bij")), orderId, Estructuras.dcTipoObjeto.tvPedidos, AppGlobals.Connection)
                ' The notice starts with the display name of _movementType, so it names either the
                ' plain transfer or the no-cost transfer.
                flow.GenerarAvisoParaVendedorTecnico(AppGlobals.Variables.MostrarTipoObjeto(_movementType) & " " & documentNumber & " fue cerrado parcialmente por " & CStr(orderRow("ald")) & ". <br/>" & observations, Estructuras.flEstadoPaso.tvActivado)
                flow.Dispose()
                flow = Nothing
            End Using
        Next
        ' Runs the order workflow for the same ids after the notices.
        AppGlobals.Connection.ProcesarFlujoTrabajoPedidosPorExistencia(orderIds)
        AppGlobals.ResetMainSession()
        Me.RefreshRows(True)
    End Sub

    ''' <summary>
    ''' Reserves available stock for the ticked data rows of the group above a clicked grouping-1
    ''' subtotal row. It does nothing when the button is hidden, and only brings forward a live
    ''' document form. Each row with stock gets a transfer reservation built from its lots and is
    ''' then hidden.
    ''' </summary>
    Private Sub ReserveStock(ByVal rowIndex As Integer)
        Dim toIndex, fromIndex, stepValue As Integer
        If CType(GridItems.Rows(rowIndex).Cells("ceh"), Estructuras.DataGridViewDisableButtonCell).Mostrado = False Then Exit Sub

        'Comprobar que haya un documento abierto
        If _movementForm IsNot Nothing AndAlso _movementForm.IsDisposed = False Then
            AppGlobals.ShowExistingForm(0, _movementForm.Name, _companyId, 0)
            Exit Sub
        ElseIf _purchaseForm IsNot Nothing AndAlso _purchaseForm.IsDisposed = False Then
            AppGlobals.ShowExistingForm(0, _purchaseForm.Name, _companyId, 0)
            Exit Sub
        End If
        Dim lotRow As DataRow, lot As Estructuras.celSerieLotePedimento
        Dim data As RowData, gridRow As DataGridViewRow
        Dim i As Integer
        Dim lots As Collection
        ' The start value lies past the last row. If the row directly above is untagged, or
        ' rowIndex is 0, the later loop does not run.
        Dim startRow As Integer = GridItems.Rows.Count + 1
        AppGlobals.SetFormCursor(Me.FindForm, True)

        'Buscar el primer renglon del grupo
        For i = rowIndex - 1 To 0 Step -1
            If GridItems.Rows(i).Tag Is Nothing Then Exit For
            startRow = i
        Next
        Dim available As Decimal
        Dim lastCost As Decimal
        Dim serverTime As Date = AppGlobals.Connection.HoraServidor()
        Dim reservedIds() As Long = New Long() {}
        For current As Integer = startRow To rowIndex - 1
            gridRow = GridItems.Rows(current)
            If CBool(gridRow.Cells("coe").Value) And gridRow.Visible Then
                data = CType(gridRow.Tag, RowData)
                'Buscar existencia disponible para la partida
                available = AppGlobals.Connection.VerificarExistencia(data._primaryId, data._secondaryId) - AppGlobals.Connection.VerificarApartados(data._primaryId, data._secondaryId)
                lastCost = 0
                If available > 0 Then
                    'Buscar el ultimo costo
                    lastCost = AppGlobals.Connection.VerificarUltimoCosto(data._primaryId, data._secondaryId)
                    ' The reservation steps for each row run between these two Ejecutar calls with
                    ' "HDD" and "HDF".
                    AppGlobals.Connection.Ejecutar("HDD", False)
                    lots = New Collection
                    Using lotTable As DataTable = AppGlobals.Connection.Consultar("SELECT `alg`.`acb` AS `ekg` FROM `elw` AS `ale` INNER JOIN `aje` AS `alw` ON `ale`.`baa` = `alw`.`baa` INNER JOIN `ekl` ON `ale`.`bak` = `ekl`.`eko` WHERE `alw`.`bac` = " & data._secondaryId & " AND `ekl`.`acr` = " & data._primaryId & " AND `ale`.`bal` IS NOT NULL ORDER BY `alg`.`acb`", True)
                        ' The query sorts ascending by the `acb` value. LIFO walks it backwards,
                        ' and the other listed methods walk it forwards. An unknown method only
                        ' shows a message.
                        Select Case data._costingMethod
                            Case Estructuras.prMetodoCosteo.tvPromedio, Estructuras.prMetodoCosteo.tvFIFO, Estructuras.prMetodoCosteo.tvManual, Estructuras.prMetodoCosteo.tvPrecioEstandar, Estructuras.prMetodoCosteo.tvUltimoCosto, Estructuras.prMetodoCosteo.tvEspecifico
                                'Primero el mas antiguo
                                fromIndex = 0
                                toIndex = lotTable.Rows.Count - 1
                                stepValue = 1
                            Case Estructuras.prMetodoCosteo.tvLIFO
                                'Ultimo primero
                                fromIndex = lotTable.Rows.Count - 1
                                toIndex = 0
                                stepValue = -1
                            Case Else
                                MsgBox("Falta definir un metodo de costeo")
                        End Select
                        For k As Integer = fromIndex To toIndex Step stepValue
                            lotRow = lotTable.Rows(k)
                            ' The cost is overwritten on every lot visited, so the last lot
                            ' visited sets it. Example: lots costing 5 and 7 leave 7 when walked
                            ' forwards and 5 under LIFO.
                            lastCost = CDec(lotRow("ekg"))
                            ' Only lots with a positive `erk` quantity enter the collection.
                            If CDec(lotRow("erk")) > 0 Then
                                'Agregar serie/lote
                                lot = New Estructuras.celSerieLotePedimento(CByte(lotRow("pcd")), CByte(lotRow("pcc")), CByte(lotRow("pcb")))
                                With lot
                                    .NumeroSerie = CStr(lotRow("eev"))
                                    .NumeroLote = CStr(lotRow("ekc"))
                                    .FechaCaducidad = CDate(lotRow("ebm"))
                                    .FechaFabricacion = CDate(lotRow("ahf"))
                                    .NumeroPedimento = CStr(lotRow("pch"))
                                    .Aduana = CStr(lotRow("pcg"))
                                    .FechaPedimento = CDate(lotRow("akx"))
                                    .TipoCambio = CDec(lotRow("pcf"))
                                    .NumeroAduana = CLng(lotRow("eew"))
                                    .Cantidad = CDec(lotRow("erk"))
                                    .IndiceMovimientoEntrada = CLng(lotRow("bij"))
                                    ' Both the current and the previous entry movement are set to
                                    ' the same `bij`.
                                    .IndiceMovimientoEntradaAnterior = CLng(lotRow("bij"))
                                End With
                                lots.Add(lot)
                            End If
                        Next
                    End Using
                    ' Reserves the full available amount with the gathered lots, then calls
                    ' DescargarSerieLotePedimento with the same collection.
                    AppGlobals.Connection.ApartarExistencia(Estructuras.dcTipoObjeto.tvMovimientosTraslado, _companyId, 0, 0, 0, 0, 0, 0, available, lots, serverTime, data._movementId, 0, 0, reservedIds, 0, lastCost, Date.MinValue, 0)
                    AppGlobals.Connection.DescargarSerieLotePedimento(lots)
                    AppGlobals.Connection.Ejecutar("HDF", False)
                    ' Unticking and hiding the row removes it from the selection paths until the
                    ' reload at the end rebuilds the grid.
                    gridRow.Cells("coe").Value = False
                    CType(gridRow.Cells("coe"), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado = False
                    gridRow.Visible = False
                End If
                data = Nothing
            End If
        Next
        'Procesar flujo de trabajo
        AppGlobals.Connection.ProcesarFlujoTrabajoPedidosPorExistencia(reservedIds)
        Me.RefreshRows(True)
        AppGlobals.ResetMainSession()
        AppGlobals.SetFormCursor(Me.FindForm, False)
    End Sub

    ''' <summary>
    ''' Opens the record for the first selected row's primary id. Subtotal and spacer rows have no
    ''' Tag and are ignored.
    ''' </summary>
    Private Sub OpenSelectedItem()
        If GridItems.SelectedRows.Count = 0 Then Exit Sub
        Dim data As RowData = CType(GridItems.SelectedRows(0).Tag, RowData)
        If data Is Nothing Then Exit Sub
        AppGlobals.OpenFormByName("Ventas", _companyId, data._primaryId, 5, 0, 0, 0, Estructuras.dcTipoObjeto.tvNinguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' For orders, opens the order by _orderId. For entries, reads the comma list in _serialList
    ''' and opens the purchase found for each entry. An entry with no purchase is removed from the
    ''' list, and the shortened list is written back to `eko`.
    ''' </summary>
    Private Sub OpenLinkedDocument(ByVal documentType As Estructuras.dcTipoObjeto)
        If GridItems.SelectedRows.Count = 0 Then Exit Sub
        Dim data As RowData = CType(GridItems.SelectedRows(0).Tag, RowData)
        If data Is Nothing Then Exit Sub

        Select Case documentType
            Case Estructuras.dcTipoObjeto.tvPedidos
                AppGlobals.OpenFormByName("Pedido", _companyId, data._orderId, documentType, 0, 0, 0, Estructuras.dcTipoObjeto.tvNinguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case Estructuras.dcTipoObjeto.tvMovimientosEntradas
                ' An empty list shows a message and opens nothing.
                If data._serialList.Length = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "NingunaSeleccionada", 2, String.Empty), MsgBoxStyle.Information, "Aviso")
                    Exit Sub
                End If
                'Buscar la(s) compra(s)
                Dim remainingList As String = data._serialList
                For Each entry As String In Split(data._serialList, ",")
                    If entry.Length > 0 Then
                        ' Each entry is stripped of "-Ent" and "K-" before CLng, so "K-25-Ent"
                        ' becomes 25.
                        Using purchaseTable As DataTable = AppGlobals.Connection.Consultar("SELECT `bik` FROM `emq` WHERE `cky` = " & CLng(entry.Replace("-Ent", String.Empty).Replace("K-", String.Empty)), True)
                            If purchaseTable.Rows.Count = 0 Then
                                ' Example: list "A,B,C" with entry "B" gives ",A,B,C", which
                                ' becomes ",A,C" and then "A,C" once the leading comma is cut.
                                Dim trimmedList As String = ("," & remainingList).Replace("," & entry, String.Empty)
                                If trimmedList.StartsWith(",") Then trimmedList = trimmedList.Substring(1)
                                remainingList = trimmedList
                                ' Backslashes and single quotes are doubled before the list is
                                ' placed inside the quoted SQL literal.
                                AppGlobals.Connection.Ejecutar("UPDATE `eko` SET `ekk` = '" & remainingList.Replace("\", "\\").Replace("'", "''") & "' WHERE `eko` = " & data._movementId & " LIMIT 1", False)
                                Continue For
                            End If
                            AppGlobals.OpenFormByName("Compra", _companyId, CLng(purchaseTable.Rows(0)("bik")), documentType, 0, 0, 0, Estructuras.dcTipoObjeto.tvNinguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                        End Using
                    End If
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Opens the transfer whose id ItemID returns for the "cuh" column. An id of 0 opens nothing.
    ''' </summary>
    Private Sub OpenTransfer()
        If GridItems.SelectedRows.Count = 0 Then Exit Sub
        Dim transferId As Long = AppGlobals.Functions.ItemID(GridItems, "cuh")
        If transferId = 0 Then Exit Sub
        AppGlobals.OpenFormByName("Traspaso", _companyId, transferId, 0, 0, 0, 0, Estructuras.dcTipoObjeto.tvNinguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' A click on a header row (index -1) is ignored. Users without "cuf" cannot tick rows or
    ''' reserve stock. A click on "coe" flips its value, and a click on "ceh" starts ReserveStock
    ''' for that row.
    ''' </summary>
    Private Sub GridItems_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItems.CellClick
        If e.RowIndex < 0 Then Exit Sub
        If LicenseManager.HasPermission("cuf", _companyId) = False Then Exit Sub
        Dim cell As System.Windows.Forms.DataGridViewCell
        With GridItems
            cell = .Rows(e.RowIndex).Cells(e.ColumnIndex)
            Select Case .Columns(e.ColumnIndex).Name
                Case "coe" 'CheckBox
                    cell.Value = Not CBool(cell.Value)
                Case "ceh"
                    ReserveStock(e.RowIndex)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Only rows with a "cif" value react. Data rows always set it and added rows never do. Each
    ''' column opens the same target as the matching toolstrip button.
    ''' </summary>
    Private Sub GridItems_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItems.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        If GridItems.Rows(e.RowIndex).Cells("cif").Value Is Nothing Then Exit Sub
        Select Case GridItems.Columns(e.ColumnIndex).Name
            Case "cif"
                OpenLinkedDocument(Estructuras.dcTipoObjeto.tvPedidos)
            Case "col"
                OpenLinkedDocument(Estructuras.dcTipoObjeto.tvMovimientosEntradas)
            Case "eej"
                OpenSelectedItem()
            Case "cuh"
                OpenTransfer()
        End Select
    End Sub

    ''' <summary>
    ''' Copies the delegate to a local first, so a RemoveStatusListener call between the check and
    ''' the invoke cannot leave it Nothing.
    ''' </summary>
    Private Sub OnStatusChanged(ByVal enabled As Boolean)
        Dim handler As StatusChangedHandler = _statusChanged
        If handler IsNot Nothing Then
            handler.Invoke(enabled)
        End If
    End Sub

    ''' <summary>
    ''' Shows the popup panel for the pressed command-bar button. The panel is found among direct
    ''' children as "i" plus the name, for example "ejr" gives "iejr", and placed at the point
    ''' CommandBar.Posicion computes from the panel width.
    ''' </summary>
    Private Sub CommandBar_BotonAplicado(ByVal buttonName As String) Handles CommandBar.BotonAplicado
        Dim target As Control = Controls.Find("i" & buttonName, False)(0)
        target.Select()
        Dim position As Point = CommandBar.Posicion(buttonName, target.Width)

        If target IsNot Nothing Then
            target.Location = position
            target.Show()
            target.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Hides the popups but keeps CommandBar.UltimoMostrado, unlike the Escape key and refresh
    ''' paths.
    ''' </summary>
    Private Sub CommandBar_OcultarTodo() Handles CommandBar.OcultarTodo
        HidePanels(False)
    End Sub

    ''' <summary>
    ''' Hides every direct-child Panel whose name contains "i", the same test used in ConfigureView.
    ''' With resetLast True it also clears the command bar's record of the last panel shown.
    ''' </summary>
    Private Sub HidePanels(ByVal resetLast As Boolean)
        Dim ctl As Control
        For Each ctl In Me.Controls
            If TypeOf ctl Is Panel Then
                If ctl.Name.Contains("i") Then ctl.Hide()
            Else
                Continue For
            End If
        Next
        If resetLast = True Then
            CommandBar.UltimoMostrado = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' The Buscar event returns the grid and toolstrip ByRef, so the search control works on this
    ''' control's list.
    ''' </summary>
    Private Sub SearchControl_Buscar(ByRef grid As DataGridView, ByRef strip As ToolStrip) Handles SearchControl.Buscar
        grid = GridItems
        strip = ToolStripActions
    End Sub

    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(GridItems, False)
    End Sub

    Public Sub RefreshGrid()
        RefreshRows(False)
    End Sub

    ''' <summary>The page-break option of the report (frm_rProductoPendiente), as ContentCard has it.</summary>
    Friend ReadOnly opcCortesPaginas As New CheckBox

    ''' <summary>Builds the list for the company again; Imprimir also prints it (the print command).</summary>
    Public Sub cmdConstruirReporte(ByVal Imprimir As Boolean)
        ' Reloads as a user refresh. If a document form is open, the reload returns early, and a
        ' print request then prints the rows already shown.
        RefreshRows(False)
        If Not Imprimir Then Exit Sub
        ' Searches the items and their children for "cue" and runs each match through the same
        ' click path as the print button.
        For Each printItem As ToolStripItem In ToolStripActions.Items.Find("cue", True)
            ToolStripItem_Click(printItem, EventArgs.Empty)
        Next
    End Sub

    ''' <summary>
    ''' Space flips column 0, which ConfigureView adds as "coe", on the first selected row. It needs
    ''' a selected row and the "cuf" permission.
    ''' </summary>
    Private Sub GridItems_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridItems.KeyDown
        'Si hay renglones
        If GridItems.SelectedRows.Count = 0 Then Exit Sub
        If LicenseManager.HasPermission("cuf", _companyId) = False Then Exit Sub
        Dim cell As System.Windows.Forms.DataGridViewCell
        Select Case e.KeyData
            Case Keys.Space
                With GridItems
                    cell = .Rows(GridItems.SelectedRows(0).Index).Cells(0)
                    cell.Value = Not CBool(cell.Value)
                End With
        End Select
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' 256 and 260 are the Windows key-down and system-key-down messages. Escape closes the
        ' popups on either and reports the key as handled.
        If msg.Msg = 256 Or msg.Msg = 260 Then
            Select Case keyData
                Case Keys.Escape
                    HidePanels(True)
                    Return True
            End Select
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Clears the `ekk` list of the selected row's movement after a Yes/No question whose default
    ''' is No. A live document form blocks the action, and ticked or hidden rows are refused.
    ''' </summary>
    Private Sub RemoveFromList()
        If _purchaseForm IsNot Nothing AndAlso _purchaseForm.IsDisposed = False Then
            AppGlobals.ShowExistingForm(0, _purchaseForm.Name, _companyId, 0)
            Exit Sub
        ElseIf _movementForm IsNot Nothing AndAlso _movementForm.IsDisposed = False Then
            AppGlobals.ShowExistingForm(0, _movementForm.Name, _companyId, 0)
            Exit Sub
        End If
        If GridItems.SelectedRows.Count = 0 Then Exit Sub
        Dim data As RowData = CType(GridItems.SelectedRows(0).Tag, RowData)
        If data Is Nothing Then Exit Sub
        'Verificar la seleccion
        If CBool(GridItems.SelectedRows(0).Cells("coe").Value) Or GridItems.SelectedRows(0).Visible = False Then Exit Sub
        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "NingunaSeleccionada", 8, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Aviso")
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub
        AppGlobals.Connection.Ejecutar("UPDATE `eko` SET `ekk` = '' WHERE `eko` = " & data._movementId & " LIMIT 1", False)
        RefreshRows(False)
    End Sub

    Private Sub Button_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AcceptButton.MouseEnter, CancelButton.MouseEnter
        AppGlobals.Functions.MarcarBoton(sender, True)
    End Sub

    Private Sub Button_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AcceptButton.MouseLeave, CancelButton.MouseLeave
        AppGlobals.Functions.MarcarBoton(sender, False)
    End Sub

    ''' <summary>
    ''' Handles CancelButton.Click. It ticks every visible data row whose checkbox is shown.
    ''' </summary>
    Private Sub CheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        For Each gridRow As DataGridViewRow In GridItems.Rows
            If gridRow.Tag Is Nothing Then Continue For
            If gridRow.Visible And CType(gridRow.Cells("coe"), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado Then gridRow.Cells("coe").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Handles AcceptButton.Click. It unticks the same set of rows.
    ''' </summary>
    Private Sub UncheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AcceptButton.Click
        For Each gridRow As DataGridViewRow In GridItems.Rows
            If gridRow.Tag Is Nothing Then Continue For
            If gridRow.Visible And CType(gridRow.Cells("coe"), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado Then gridRow.Cells("coe").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Per-row state kept in a data row's Tag. RefreshRows creates it and disposes it. The create
    ''' methods fill _captureLine, and the save callbacks read it back.
    ''' </summary>
    Private NotInheritable Class RowData
        Implements IDisposable

        Private _disposed As Boolean = False

        ''' <summary>
        ''' The secondary id is the second key for stock and cost lookups and the warehouse given to
        ''' the transfer lines.
        ''' </summary>
        Friend _secondaryId As Long
        Friend _primaryId As Long
        Friend _thirdId As Long
        Friend _movementId As Long
        Friend _extraId As Long
        ''' <summary>
        ''' Line added to the open document for this row. It stays Nothing until a create method
        ''' runs, and the save callbacks skip rows where it is Nothing or deleted.
        ''' </summary>
        Friend _captureLine As objCaptura.Captura.capLinea
        Friend _costingMethod As Estructuras.prMetodoCosteo
        Friend _orderId As Long
        ''' <summary>
        ''' Comma-separated entries read by OpenLinkedDocument, which may shorten the stored copy in
        ''' `eko`.
        ''' </summary>
        Friend _serialList As String
        ''' <summary>
        ''' RefreshRows passes the `cua` column here.
        ''' </summary>
        Friend _observations As String

        Public Sub New(ByVal primaryId As Long, ByVal secondaryId As Long, ByVal movementId As Long, ByVal captureLine As objCaptura.Captura.capLinea, ByVal costingMethod As Estructuras.prMetodoCosteo, ByVal orderId As Long, ByVal serialList As String, ByVal observations As String, ByVal thirdId As Long, ByVal extraId As Long)
            _secondaryId = secondaryId
            _primaryId = primaryId
            _serialList = serialList
            _thirdId = thirdId
            _movementId = movementId
            _extraId = extraId
            _costingMethod = costingMethod
            _orderId = orderId
            _observations = observations
            _captureLine = captureLine
        End Sub

        ''' <summary>
        ''' Drops the capture-line reference once. Later calls leave the object as it is.
        ''' </summary>
        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            If Not _disposed Then
                _captureLine = Nothing
            End If
            _disposed = True
        End Sub

        ''' <summary>
        ''' RefreshRows calls this before clearing the grid, which releases each row's link to a
        ''' document line.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub
    End Class
End Class
