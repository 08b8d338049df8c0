' Shows the payment detail of a sales or purchase invoice in a data window whose single tab holds
' the Pnl_Automatico panel. Cargar records the document type, picks the number of decimals for
' amounts from the owner type, builds the tab button and then hides the header panel. A tab click
' goes through CrearFichas and CargarFichas, whose prepared and loaded flags make each tab's setup
' run once. The panel's data-integrity event decides whether the window's general controls are
' enabled.
Imports DrataLor.Estructuras

Public Class frm_dcPagoDetalle
    Inherits frmDatos

    Private mTipoObjeto As dcTipoObjeto
    Private mMascaraImportes As Integer

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoDocumento As Long, ByVal Opcion2 As Long, _
                                ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mTipoDocumento, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        mTipoObjeto = mTipoDocumento

        ' For any other owner type, mMascaraImportes keeps its current value (zero on a first
        ' load), and that value is what the panel receives as the number of amount decimals.
        Select Case TipoObjetoPropietario
            Case dcTipoObjeto.Ventas_Factura : mMascaraImportes = _datosEmpresa.DecimalImportesVenta
            Case dcTipoObjeto.Compras_Factura : mMascaraImportes = _datosEmpresa.DecimalImportesCompra
        End Select


        'Crear Fichas
        Call CrearFichas(0)

        TerminarCarga(False)
        TituloVentana()

        With ObtenerPanelCabecera()
            .Visible = False
        End With
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Cargando is held True while the tab is created and loaded, and it is cleared before the
        ' base click handler runs.
        Cargando = True


        'Cargar Fichas
        Call CrearFichas(IndiceContenido)
        Call CargarFichas(IndiceContenido)


        Dim Control As Control = ObtenerPanelPrincipal().Controls("Real")

        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(Pnl_Automatico, False)

            Case Else

        End Select


        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub


    Private Sub CrearFichas(ByVal indice As Long)
        If indice = 0 Then
            'Crea los botones
            If ObtenerFichas().TotalBotones = 0 Then
                Dim fichasActuales As objFichas.Fichas = ObtenerFichas()
                Call AppGlobals.AddToolStripButtonFor(Nombre, fichasActuales, msgAutomatico, 1, msgAutomatico, String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(fichasActuales)
            End If

            'Mostrar informacion de la Ventana en el Título
            Text = AppGlobals.Languages.MensajePantallaReferencia(cnfRepository.Idioma_Detalle_Ficha, cnfRepository.Idioma_Detalle_Ficha, mTipoObjeto, String.Empty) & msgVentanaClave
            MostrarGuardar(False)

            accBoton.Tag = String.Empty

            Call AjustesVentana()

            'Ocultar menu Configuración
            Call OcultarConfig()

            Exit Sub
        Else
            ' For a nonzero index this only sets the prepared flag, once per tab.
            If ObtenerFichas().BotonPreparado(indice) Then Exit Sub

            ObtenerFichas().BotonPreparado(indice) = True
        End If
    End Sub


    Private Sub AjustesVentana()
        With ObtenerPanelCabecera()
            .Height = 120
        End With
    End Sub


    Private Sub CargarFichas(ByVal indice As Long)
        ' This guard stops Pnl_Automatico.Cargar from running again on later clicks of the same
        ' tab.
        If ObtenerFichas().BotonCargado(indice) Then Exit Sub

        Select Case indice
            Case 1 'Detalles
                ' FichaClick has already prepared this tab, so this call returns at the
                ' BotonPreparado check.
                Call CrearFichas(1)
                ObtenerFichas().BotonCargado(1) = True

                Pnl_Automatico.Cargar(Empresa, Indice, mTipoObjeto, mMascaraImportes, mTipoObjeto, False, 0)
        End Select

        ObtenerFichas().BotonCargado(indice) = True
    End Sub


    Protected Overrides Sub TituloVentana()
        Me.Text = Me.Text.Replace(msgVentanaClave, String.Empty)
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        ' The panel is cleared before the base class clears the rest of the window.
        Pnl_Automatico.Borrar()

        MyBase.BorrarPrincipal()
    End Sub


    Private Sub Validado(ByVal sender As Object, ByVal e As System.EventArgs)
        accBoton.Hide()
    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frm_dcPagoDetalle"
        End Get
    End Property


    Protected Overrides Sub Cancelar()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enables or disables the window's general controls to match the data integrity that the panel
    ''' reports.
    ''' </summary>
    Private Sub IntegridadDatosChanged(ByVal valor As Boolean) Handles Pnl_Automatico.IntegridadDatosChanged
        GeneralHabilitado(valor)
    End Sub

End Class
