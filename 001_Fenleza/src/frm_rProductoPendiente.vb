' Shows a pending-products result window whose single tab, registered as "RESULTADO" with index 1,
' hosts the FichaPEND control. Cargar passes its arguments to the base form, adds that tab,
' finishes loading, then sets the header height and hides the configuration area. FichaPEND is
' opened for the company only on the first click of its tab, guarded by a per-index loaded flag.
' Its status changes drive the form's general enabled state.
Imports DrataLor.Estructuras

Public Class frm_rProductoPendiente
    Inherits frmDatos

    Private tipoObjetoSeleccionado As dcTipoObjeto

    Public Overrides Sub Cargar(ByVal mIndice As Long, _
                                ByVal mEmpresa As Long, _
                                ByVal mTipoCliente As Long, _
                                ByVal Opcion2 As Long, _
                                ByVal Opcion3 As Long, _
                                ByVal Opcion4 As Long, _
                                ByVal mTipoObjetoPropietario As dcTipoObjeto, _
                                ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)

        tipoObjetoSeleccionado = CType(mTipoCliente, dcTipoObjeto)

        MyBase.Cargar(mIndice, mEmpresa, mTipoCliente, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        ' Registers the tab whose button index 1 is the value FichaClick and CargarBoton match on.
        Ficha(0)
        TerminarCarga(False)

        ObtenerPanelCabecera().Height = 65
        OcultarConfig()

    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)

        ' Runs before the focus call, so FichaPEND is already opened for the company when it gets
        ' focus.
        CargarBoton(IndiceContenido)

        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(FichaPEND, False)
        End Select

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

    End Sub

    Private Sub Ficha(ByVal Indice As Long)

        Select Case Indice

            Case 0
                Dim fichasActuales As objFichas.Fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, fichasActuales, "RESULTADO", 1, "RESULTADO", String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(fichasActuales)

        End Select

    End Sub

    Private Sub CargarBoton(ByVal Indice As Long)

        ' The flag limits opening to once per index, so later clicks return here; an index with no
        ' case below is still marked loaded.
        If ObtenerFichas().BotonCargado(Indice) Then Exit Sub

        Select Case Indice
            Case 1
                FichaPEND.OpenForCompany(Empresa, tltAyuda)
        End Select

        ObtenerFichas().BotonCargado(Indice) = True

    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "RESULTADO_BUSQUEDA"
        End Get
    End Property

    ''' <summary>The report of the window, the pending-products list, which the main window builds.</summary>
    Friend ReadOnly Property RepoteControlVisor() As InventoryMovementControl
        Get
            Return FichaPEND
        End Get
    End Property

    ''' <summary>
    ''' Passes the control's enabled state on to the whole form.
    ''' </summary>
    Private Sub FichaPEND_StatusChanged(ByVal Habilitado As Boolean) Handles FichaPEND.StatusChanged
        GeneralHabilitado(Habilitado)
    End Sub

End Class
