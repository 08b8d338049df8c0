' Loads a report form for order details: Cargar hands the load arguments to the base form, derives
' the owner and order object types from the client-type argument, then prepares the report and
' builds the header panel. The fields hold the form's panels, radio buttons and command bars, and
' Nombre returns the form's name from the string table.
Partial Class frm_rDetallePedidos
    Inherits frmDatos

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses bind to these controls' events, and it rebinds
    ''' them when a field is reassigned.
    ''' </summary>
    Friend WithEvents headerPanel As System.Windows.Forms.Panel
    Friend WithEvents footerPanel As System.Windows.Forms.Panel
    Friend WithEvents customerCodePicker As DrataLor.ocxCodigoCliente
    Friend WithEvents customerPanel As System.Windows.Forms.Panel
    Friend WithEvents filterAllRadio As System.Windows.Forms.RadioButton
    Friend WithEvents filterPendingRadio As System.Windows.Forms.RadioButton
    Friend WithEvents filterPanel As System.Windows.Forms.Panel
    Friend WithEvents statusPanel As System.Windows.Forms.Panel
    Friend WithEvents detailPanel As System.Windows.Forms.Panel
    Friend WithEvents detailSummaryRadio As System.Windows.Forms.RadioButton
    Friend WithEvents detailFullRadio As System.Windows.Forms.RadioButton
    Friend WithEvents detailOrderRadio As System.Windows.Forms.RadioButton
    Friend WithEvents detailItemRadio As System.Windows.Forms.RadioButton
    Friend WithEvents detailPriceRadio As System.Windows.Forms.RadioButton
    Friend WithEvents detailDateRadio As System.Windows.Forms.RadioButton
    Friend WithEvents detailCustomerRadio As System.Windows.Forms.RadioButton
    Friend WithEvents detailStatusRadio As System.Windows.Forms.RadioButton
    Friend WithEvents titleLabel As System.Windows.Forms.Label
    Friend WithEvents reportOptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents copiesOneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents copiesManyRadio As System.Windows.Forms.RadioButton
    Friend WithEvents printerLabel As System.Windows.Forms.Label
    Friend WithEvents buttonPanel As System.Windows.Forms.Panel
    Friend WithEvents tabControl As System.Windows.Forms.TabControl
    Friend WithEvents detailTab As System.Windows.Forms.TabPage
    Friend WithEvents orderGrid As System.Windows.Forms.DataGridView
    Friend WithEvents topCommandBar As DrataLor.ocxComandos
    Friend WithEvents bottomCommandBar As DrataLor.ocxComandos
    Friend WithEvents toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents datePanel As System.Windows.Forms.Panel
    Friend WithEvents dateRangePicker As DrataLor.ocxSeleccionFecha
    Friend WithEvents dateTodayRadio As System.Windows.Forms.RadioButton
    Friend WithEvents dateWeekRadio As System.Windows.Forms.RadioButton
    Friend WithEvents dateMonthRadio As System.Windows.Forms.RadioButton
    Friend WithEvents dateYearRadio As System.Windows.Forms.RadioButton
    Friend WithEvents dateCustomRadio As System.Windows.Forms.RadioButton
    Friend WithEvents searchBox As DrataLor.ocxBuscar
    Friend WithEvents sortNumberRadio As System.Windows.Forms.RadioButton
    Friend WithEvents sortDateRadio As System.Windows.Forms.RadioButton
    Friend WithEvents sortNameRadio As System.Windows.Forms.RadioButton
    Friend WithEvents sortAmountRadio As System.Windows.Forms.RadioButton
    Friend WithEvents sortStatusRadio As System.Windows.Forms.RadioButton
    Friend WithEvents sortCodeRadio As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' The base Cargar runs first so the inherited load state exists before this form derives its
    ''' own values from the same arguments.
    ''' </summary>
    Public Overrides Sub Cargar(mIndice As Long, mEmpresa As Long, mTipoCliente As Long, Opcion2 As Long, Opcion3 As Long, Opcion4 As Long, mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mTipoCliente, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        ' CByte rounds and range-checks the value, so an Opcion4 of 1 gives 1, but 300 raises an
        ' OverflowException and stops the load.
        _compactMode = CByte(Opcion4)
        ' CType from Long to the enum does no validation, so any number passes through and simply
        ' matches no case below.
        _objectType = CType(mTipoCliente, DrataLor.Estructuras.dcTipoObjeto)
        ' Customers and suppliers both map to Pedidos. Any other type leaves _currentObjectType as
        ' it was.
        Select Case _objectType
            Case DrataLor.Estructuras.dcTipoObjeto.Clientes, DrataLor.Estructuras.dcTipoObjeto.Proveedores
                _currentObjectType = DrataLor.Estructuras.dcTipoObjeto.Pedidos
            Case DrataLor.Estructuras.dcTipoObjeto.ClientesServicio
                ' ClientesServicio is folded back into Clientes for the owner type, and only the
                ' current type keeps the service distinction.
                _objectType = DrataLor.Estructuras.dcTipoObjeto.Clientes
                _currentObjectType = DrataLor.Estructuras.dcTipoObjeto.PedidosServicio
        End Select
        ' This runs after the type mapping above, so the report is set up with the mapped values.
        InitializeReport(0)
        TerminarCarga(False)
        ' The height is set before the sidebar is built into the same panel.
        ObtenerPanelCabecera().Height = 65
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)
        ' Controls(name) returns Nothing when no child has that key. _reportProfile must be
        ' assigned by this point, or reading NombreReporte throws.
        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), StringTable.GetString(-943628425), _reportProfile.NombreReporte, 0)
        OcultarConfig()
    End Sub

    Public Overrides ReadOnly Property Nombre As String
        Get
            ' The name is looked up in the string table on every read, not cached.
            Return StringTable.GetString(-943576090)
        End Get
    End Property
End Class
