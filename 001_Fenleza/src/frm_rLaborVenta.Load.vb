' Report form built on frmDatos. Cargar runs the base load, keeps the fourth option as a byte,
' starts the report with 0 and finishes loading; then it sets up the header panel and writes the
' report profile's name into it. FichaClick focuses the grid for content index 1, makes sure Save
' is visible, and then hands off to the base handler. The radio buttons and panel are declared
' WithEvents so event handlers can bind to them.
Partial Public Class frm_rLaborVenta
    Inherits frmDatos
    Friend WithEvents SecondOption As System.Windows.Forms.RadioButton
    Friend WithEvents ThirdOption As System.Windows.Forms.RadioButton
    Friend WithEvents FourthOption As System.Windows.Forms.RadioButton
    Friend WithEvents SearchControl As DrataLor.ocxBuscar
    Friend WithEvents FifthOption As System.Windows.Forms.RadioButton
    Friend WithEvents SixthOption As System.Windows.Forms.RadioButton
    Friend WithEvents ToggleOption As System.Windows.Forms.RadioButton
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents EighthOption As System.Windows.Forms.RadioButton
    Friend WithEvents NinthOption As System.Windows.Forms.RadioButton
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents TenthOption As System.Windows.Forms.RadioButton
    Friend WithEvents EleventhOption As System.Windows.Forms.RadioButton
    Friend WithEvents TwelfthOption As System.Windows.Forms.RadioButton
    Friend WithEvents ThirteenthOption As System.Windows.Forms.RadioButton
    Friend WithEvents FourteenthOption As System.Windows.Forms.RadioButton
    Friend WithEvents FifteenthOption As System.Windows.Forms.RadioButton
    Friend WithEvents SixteenthOption As System.Windows.Forms.RadioButton
    Friend WithEvents SeventeenthOption As System.Windows.Forms.RadioButton
#Region " Instancias de Objetos "
    'Objetos de tipo Referencia


#End Region
#Region " Propiedades Privadas "

#End Region
#Region " Rutinas Generales "

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        ' The base load runs first with every argument unchanged, so the steps below work on a
        ' form the base class has already set up.
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        ' CByte only accepts 0 to 255; a value such as 300 raises OverflowException before the
        ' report is started.
        Me.Option4Value = CByte(Opcion4)
        Me.InitializeReport(0)
        Me.TerminarCarga(False)

        ' The header height is fixed at 65 before the sidebar panel is built inside it.
        Me.ObtenerPanelCabecera().Height = 65
        AppGlobals.BuildSidebarPanel(Me.ObtenerPanelCabecera(), 1)
        ' Controls looked up by key returns Nothing when no child has that name, and that Nothing
        ' is what gets passed on.
        AppGlobals.SetPanelValue(Me.ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), Me._reportProfile.NombreReporte, 0)
    End Sub

#End Region
#Region " Propiedades Públicas "
    Public Overrides ReadOnly Property Nombre() As String
        Get
            ' The name comes from one fixed decoder key, so it is the same on every call.
            Return StringDecoder.GetString(-943540340)
        End Get
    End Property
#End Region

    '************************************************************************************************
    'Nos permite tomar eventos y producir código de Arranque ante el 'CLIC' de la Ficha
    '************************************************************************************************
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Only content index 1 gets extra handling; every other index goes straight on to the Save
        ' check.
        Select Case IndiceContenido
            Case 1
                'Damos Foco a la rejilla de la Ficha
                AppGlobals.Functions.DarFoco(Me.GetDataGridView(), False)
        End Select

        ' This check runs on every click, so Save reappears even if something hid it earlier.
        If Me.GuardarVisible = False Then _
            Me.MostrarGuardar(True)

        ' The base handler runs last and gets Cancelar by reference, so it can still set
        ' cancellation after the focus and Save changes.
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
        
        
    End Sub

#Region " Eventos de Objetos "

#End Region
End Class
