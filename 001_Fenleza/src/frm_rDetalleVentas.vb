' Form that, on load, runs the base loading with all arguments, stores an option level and an
' object type taken from the arguments, loads report view 0, finishes loading and then sets up a
' 65-pixel header panel showing the report profile's name. Its tab-click override moves focus to a
' grid for content index 1, shows the save command if it is hidden, and then hands the click to
' the base handler.
Partial Public Class frm_rDetalleVentas
    Inherits frmDatos

    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents PanelCabecera As System.Windows.Forms.Panel
    Friend WithEvents PanelFiltros As System.Windows.Forms.Panel
    Friend WithEvents PanelBotones As System.Windows.Forms.Panel
    Friend WithEvents TabsDetalle As System.Windows.Forms.TabControl
    Friend WithEvents TabPageDetalle As System.Windows.Forms.TabPage
    Friend WithEvents GridVentas As System.Windows.Forms.DataGridView
    Friend WithEvents ComandosPrincipales As DrataLor.ocxComandos
    Friend WithEvents BarraHerramientas As System.Windows.Forms.ToolStrip
    Friend WithEvents PanelFecha As System.Windows.Forms.Panel
    Friend WithEvents SelectorFecha As DrataLor.ocxSeleccionFecha
    Friend WithEvents PanelOpciones As System.Windows.Forms.Panel
    Friend WithEvents RadioTodas As System.Windows.Forms.RadioButton
    Friend WithEvents RadioUnaFecha As System.Windows.Forms.RadioButton
    Friend WithEvents LabelTitulo As System.Windows.Forms.Label
    Friend WithEvents PanelResumen As System.Windows.Forms.Panel
    Friend WithEvents PanelCliente As System.Windows.Forms.Panel
    Friend WithEvents SelectorCliente As DrataLor.ocxCodigoCliente
    Friend WithEvents PanelTipoObjeto As System.Windows.Forms.Panel
    Friend WithEvents RadioTipoUno As System.Windows.Forms.RadioButton
    Friend WithEvents RadioTipoDos As System.Windows.Forms.RadioButton
    Friend WithEvents ComandosSecundarios As DrataLor.ocxComandos
    Friend WithEvents PanelOrden As System.Windows.Forms.Panel
    Friend WithEvents RadioOrdenFecha As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOrdenCliente As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOrdenImporte As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEstadoPagado As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEstadoPendiente As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEstadoAnulado As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFormatoResumen As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFormatoDetalle As System.Windows.Forms.RadioButton
    Friend WithEvents LabelEtiqueta As System.Windows.Forms.Label
    Friend WithEvents RadioMoneda As System.Windows.Forms.RadioButton
    Friend WithEvents RadioVendedor As System.Windows.Forms.RadioButton
    Friend WithEvents BuscadorVentas As DrataLor.ocxBuscar
    Friend WithEvents RadioAgrupaDia As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAgrupaMes As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAgrupaAnio As System.Windows.Forms.RadioButton
    Friend WithEvents RadioIncluyeAnuladas As System.Windows.Forms.RadioButton

    Public Overrides Sub Cargar(mIndice As Long, mEmpresa As Long, mTipoCliente As Long, Opcion2 As Long, Opcion3 As Long, Opcion4 As Long, mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        ' The base load runs first with every argument passed through unchanged, and this form's
        ' own settings are applied after it.
        MyBase.Cargar(mIndice, mEmpresa, mTipoCliente, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        ' CByte raises an OverflowException when Opcion4 is outside 0 to 255.
        NivelOpcion = CByte(Opcion4)
        ' The client-type argument is reused as the object type; CType to an enum does not
        ' validate, so a Long with no named member is stored as it is.
        _objectType = CType(mTipoCliente, DrataLor.Estructuras.dcTipoObjeto)
        LoadReportView(0)
        TerminarCarga(False)
        ObtenerPanelCabecera().Height = 65
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)
        ' Controls(key) finds a child by name and returns Nothing when no child has that name;
        ' that result goes straight to SetPanelValue.
        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), StringTable.GetString(-943628425), _reportProfile.NombreReporte, 0)
        OcultarConfig()
    End Sub

    Public Overrides ReadOnly Property Nombre As String
        Get
            ' The name comes from a string-table lookup, done again on every read.
            Return StringTable.GetString(-943563333)
        End Get
    End Property

    Protected Overrides Sub FichaClick(mBoton As String, IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Only content index 1 gets focus handling; every index still reaches the save check and
        ' the base handler.
        Select Case IndiceContenido
            Case 1
                If GetSelectedGrid(False) Is Nothing Then
                    ' GridVentas is the fallback when no grid is selected.
                    AppGlobals.Functions.DarFoco(GridVentas, False)
                Else
                    AppGlobals.Functions.DarFoco(GetSelectedGrid(False), False)
                End If
        End Select
        ' The save command is shown on any tab click if it is hidden.
        If Not GuardarVisible Then
            MostrarGuardar(True)
        End If
        ' The base handler runs last, so even if it sets Cancelar, the focus and save changes
        ' above have already happened.
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

End Class
