' Sets up a report form and handles its tab clicks. Cargar hands every argument to the base form
' and keeps two of them: the report code from Opcion4 and the object type from mTipoCliente. It
' then initializes the report, finishes loading, and fills the header panel with the report name.
' FichaClick puts focus on a grid for content index 1, makes sure the save button is visible, and
' then lets the base form handle the click.
Partial Public Class frm_rEmbarques
    Inherits frmDatos

#Region "Controles"
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents DatePanel As System.Windows.Forms.Panel
    Friend WithEvents RadioAll As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPending As System.Windows.Forms.RadioButton
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents Radio1 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio2 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio3 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio4 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio5 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio6 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio7 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio8 As System.Windows.Forms.RadioButton
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents ShipmentsTab As System.Windows.Forms.TabPage
    Friend WithEvents ShipmentsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SearchControl As DrataLor.ocxBuscar
    Friend WithEvents CommandsControl As DrataLor.ocxComandos
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents DateSelectionControl As DrataLor.ocxSeleccionFecha
    Friend WithEvents RadioToday As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWeek As System.Windows.Forms.RadioButton
    Friend WithEvents RadioMonth As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCustom As System.Windows.Forms.RadioButton
#End Region

#Region "Variables"
#End Region

#Region "Propiedades de ayuda"
    ''' <summary>
    ''' The name comes from StringDecoder at run time, using a numeric key.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943557643)
        End Get
    End Property

#End Region

#Region "Métodos"
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoCliente As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mTipoCliente, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        ' CByte throws OverflowException when Opcion4 is outside 0–255, so callers must pass a
        ' byte-sized report code.
        ReportCode = CByte(Opcion4)
        ' The client-type argument is reused as the object type, and CType does not check that the
        ' value is a defined enum member.
        _objectType = CType(mTipoCliente, DrataLor.Estructuras.dcTipoObjeto)
        InitializeReport(0)

        TerminarCarga(False)

        ' The header height is set before BuildSidebarPanel fills the header.
        Me.ObtenerPanelCabecera().Height = 65

        AppGlobals.BuildSidebarPanel(Me.ObtenerPanelCabecera(), 1)
        ' _reportProfile must already be set by the earlier steps. If no header control has the
        ' decoded name, the indexer returns Nothing.
        AppGlobals.SetPanelValue(Me.ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), Me._reportProfile.NombreReporte, 0)

        Me.OcultarConfig()

    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)

        ' Only index 1 gets special handling; every index still reaches the save-button step
        ' below.
        Select Case IndiceContenido

            Case 1
                ' Focus goes to the active grid, or to ShipmentsGrid when there is none.
                If GetActiveGrid(False) Is Nothing Then
                    AppGlobals.Functions.DarFoco(Me.ShipmentsGrid, False)
                Else
                    AppGlobals.Functions.DarFoco(GetActiveGrid(False), False)
                End If

        End Select

        ' The save button is shown before the base handler runs, and the base handler may set
        ' Cancelar by reference.
        If Not Me.GuardarVisible Then Me.MostrarGuardar(True)
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

    End Sub
#End Region

End Class
