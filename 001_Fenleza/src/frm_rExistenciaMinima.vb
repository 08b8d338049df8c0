''' <summary>
''' Form for the report whose title Nombre returns; Cargar builds a single General tab whose
''' controls load lazily the first time it is clicked, and changes in atbTexto1's state are passed
''' on to GeneralHabilitado.
''' </summary>
Public Class frm_rExistenciaMinima
    Inherits Fenleza.frmDatos

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        ' Option 0 is the only case handled; it registers the General tab with content index 1,
        ' the value FichaClick later receives.
        InicializarControles(0)
        TerminarCarga(False)
        ObtenerPanelCabecera().Height = 65
        OcultarConfig()

    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Loading runs before the focus call, so atbTexto1 is always loaded when it receives
        ' focus.
        CargarBoton(IndiceContenido)
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(atbTexto1, False)
        End Select
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    Private Sub InicializarControles(ByVal Opcion As Long)
        Dim mConfig As objFichas.Fichas
        Select Case Opcion
            Case 0
                mConfig = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mConfig, "General", 1, "General", String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mConfig)
        End Select
    End Sub

    Private Sub CargarBoton(ByVal Opcion As Long)
        ' Guards against reloading: atbTexto1.Cargar runs only on the first click of tab 1. The
        ' flag is set for any index, even ones with no case.
        If ObtenerFichas().BotonCargado(Opcion) Then Exit Sub
        Select Case Opcion
            Case 1
                atbTexto1.Cargar(Empresa, tltAyuda)
        End Select
        ObtenerFichas().BotonCargado(Opcion) = True
    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            ' Nombre is also passed to AddToolStripButtonFor when the tab is created.
            Return "Reporte: Artículos con Existencia Mínima"
        End Get
    End Property

    Private Sub GeneralHabilitadoHandler(ByVal EnUso As Boolean) Handles atbTexto1.StateChanged
        GeneralHabilitado(EnUso)
    End Sub
End Class
