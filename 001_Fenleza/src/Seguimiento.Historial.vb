' Shows a client's follow-up history in a form built on a shared base window. Cargar runs the base
' load, applies the window's language options, builds the toolbar and client header, then points
' the history control at the company, entity and object type and selects the requested history
' entry. The toolbar's save-and-return button goes through BotonClick to GuardarHistorial.
' GuardarHistorial opens the "clGuardarHistorial" form for the same company and index and closes
' this one. Closing releases the history list items and global memory and clears the Abierto flag.
Imports DrataLor.Estructuras

Imports DrataLor.Contenidos

Imports DrataLor

Partial Public Class frm_clSeguimientoHistorial

    ''' <summary>
    ''' Crea una nueva instancia de la clase <see cref="frm_clSeguimientoHistorial"/>.
    ''' </summary>
    Public Sub New()
        Call InitializeComponent()
    End Sub

#Region "Declaraciones"
    ''' <summary>
    ''' Client record for the header, read for the window title and the client panel after
    ''' MostrarDatosCliente.
    ''' </summary>
    Private mCliente As celCliente

#End Region

#Region "Metodos Publicos"
    Public Overrides Sub Cargar(ByVal mIndice As Long,
                                ByVal mEmpresa As Long,
                                ByVal mIndiceEntidad As Long,
                                ByVal mTipoObjetoEntidad As Long,
                                ByVal mIndiceHistorial As Long,
                                ByVal Opcion4 As Long,
                                ByVal mTipoObjetoPropietario As dcTipoObjeto,
                                ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)


        MyBase.Cargar(mIndice, mEmpresa, mIndice, mIndiceEntidad, mIndiceHistorial, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        Call AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Nombre, False, True, Nothing, True, Nothing)

        Call CargarBarraHerramientas()
        Call TerminarCarga(False)

        Call ctlHistorial.InitializeWindow(mEmpresa, mIndice, mIndiceEntidad, CType(mTipoObjetoEntidad, dcTipoObjeto))
        ' Selection comes after InitializeWindow, which sets the company, index and entity that
        ' the history control works on.
        Call ctlHistorial.SelectItemById(mIndiceHistorial)


    End Sub

    Private Sub CargarBarraHerramientas()

        Dim mFichas As objFichas.Fichas = ObtenerFichas()
        Call AppGlobals.AddToolStripButtonFor(Nombre, mFichas, "Guardar", 1, "Guardar", String.Empty, 1L,
                 Nothing, Nothing, 1)
        Call EstablecerFichas(mFichas)

        ' The separator and the save-and-return button are added only to an empty toolbar, so a
        ' second call does not duplicate them; the button's clicks go to BarraBotonClick.
        If Me.crrToolBar.Items.Count = 0 Then
            Call AppGlobals.AddToolStripSeparator(Me.crrToolBar, "Principal", String.Empty)
            Call AppGlobals.AddToolStripButton(String.Empty, Me.crrToolBar, ConstantesComunes.GuardarRetornarHistorial, 14,
                     ConstantesComunes.Historial, String.Empty, 0L, AddressOf BarraBotonClick, String.Empty, 1)
        End If

        Call OcultarConfig()

        Call AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 3)

        Call AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection,
                                            mCliente, Indice, False, Empresa,
                                            0L)

        ' In this class mCliente is only passed to MostrarDatosCliente before it is read here, so
        ' that call has to stay ahead of the title and the panel fill.
        Call TituloVentana(mCliente.RazonSocial)

        Call AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), mCliente)
        Call LogoTipoObjeto(
            dcTipoObjeto.Historial, 2)
    End Sub

    Private Sub frm_clSeguimientoHistorial_Closing(ByVal sender As Object,
                                                   ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing
        ' If another handler cancelled the close, nothing is released and Abierto keeps its
        ' current value.
        If e.Cancel Then Exit Sub
        Call LimpiarMemoria()
        AppGlobals.Functions.LimpiarMemoria()
        Abierto = False
    End Sub

    Private Sub LimpiarMemoria()
        Call ctlHistorial.DisposeListItems()
    End Sub

#End Region

#Region "Propiedades"
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "clSeguimientoHistorial"
        End Get
    End Property

#End Region

    Private Sub frm_clSeguimientoHistorial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyData = Keys.Escape Then
            Me.Close()
        End If
    End Sub

#Region "Controles"

#End Region

    ''' <summary>
    ''' Establece el manejador que se invoca al crear una cotización.
    ''' </summary>
    Public Sub AplicarEventoCotizacion(ByVal mEvento As frm_acSeguimientoProducto.CrearCotizacionHandler)
        ctlHistorial.SetQuoteCreatedHandler(mEvento)
    End Sub

    ''' <summary>
    ''' The Boolean from the ItemChanged event decides whether the whole history control is enabled.
    ''' </summary>
    Private Sub HabilitarControles(ByVal Habilitar As Boolean) Handles ctlHistorial.ItemChanged
        ctlHistorial.Enabled = Habilitar
    End Sub

    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed Then Exit Sub
        Select Case mNombre
            Case Fenleza.ConstantesComunes.GuardarRetornarHistorial
                Call GuardarHistorial()
        End Select
        ' The base handler runs for every button name, including after GuardarHistorial has closed
        ' the form.
        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub

    Private Sub GuardarHistorial()
        Dim mNombre As String = "clGuardarHistorial"
        ' The same company and Indice are passed on, so the save form works on this window's
        ' client record.
        AppGlobals.OpenFormByName(mNombre, Empresa, Indice, 2L, 0L, 0L, 0L, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0L, 0L, 0L)
        Me.Close()
    End Sub
End Class
