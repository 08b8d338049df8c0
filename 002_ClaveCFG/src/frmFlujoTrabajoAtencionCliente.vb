' Runs a data-entry form for the customer-service workflow, where the stage passed at load time
' decides which capture content opens and how the title reads. Clicking a tab enables that entry,
' locks it and loads the current record into the shared content control. Events from that control
' drive the title, closing, list updates and the modified flag. Saving goes through the control
' before the base save.
Imports DrataLor.Estructuras
Public Class frmFlujoTrabajoAtencionCliente
    Inherits frmDatos
    Dim EtapaFlujo As flEtapa

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mEtapa As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, mEtapa, Opcion2, mTipoObjetoPropietario)

        ContenidoPrincipal.ToolBar.Parent = Me

        BarraPrincipal = ContenidoPrincipal.ToolBar

        ' mEtapa is converted implicitly to flEtapa, and only the reception and exit stages set a
        ' title below.
        EtapaFlujo = mEtapa

        SeleccionarContenido()

        TerminarCarga()

    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando stays True while the content is selected and shown, and it is cleared before
        ' the base handler runs.
        Cargando = True

        SeleccionarContenido(IndiceContenido)
        MostrarContenido(IndiceContenido)

        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    Private Sub SeleccionarContenido(Optional ByVal IndiceContenido As Long = 0)
        Select Case IndiceContenido
            Case 0

                If RecordList.GetItemCount() = 0 Then AgregarMenuConfig(app__NuevoRegistro, 1, 1)

                ' The content opens only when its data version check fails, so repeated calls for
                ' index 0 do not reopen it.
                If Not ContenidoPrincipal.CheckDataVersion() Then ContenidoPrincipal.Open(Empresa, flFlujoTrabajo.AtencionCliente, flObjContenido.flcntCaptura, EtapaFlujo, TipoObjetoPropietario)

                Select Case EtapaFlujo
                    Case flEtapa.flRecepcion
                        Text = AppGlobals.Variables.MostrarTipoObjeto(dcTipoObjeto.flRecepcion_Entrada) & dvSeparador & app__FlujoSimplificado
                    Case flEtapa.flSalida
                        Text = AppGlobals.Variables.MostrarTipoObjeto(dcTipoObjeto.flRecepcion_Salida) & dvSeparador & app__FlujoSimplificado
                End Select

            Case Else

                If RecordList.IsEnabledById(IndiceContenido) Then Return

                RecordList.SetEnabledById(IndiceContenido, True)
        End Select
    End Sub

    Private Sub MostrarContenido(ByVal IndiceContenido As Long)
        ' Entries are locked just before LoadRecord, so returning here keeps a second click from
        ' reloading the record.
        If RecordList.IsLockedById(IndiceContenido) Then Return

        ' On a new record, entry 1 is enabled and locked whatever index was clicked.
        If Nuevo Then
            'Seleccionamos la primera etapa
            SeleccionarContenido(1)
            RecordList.SetFlaggedById(1, False)
            RecordList.SetLockedById(1, True)

        Else
            RecordList.SetFlaggedById(IndiceContenido, False)
            RecordList.SetLockedById(IndiceContenido, True)
        End If

        ContenidoPrincipal.LoadRecord(Indice)
        RecordList.Visible = False
    End Sub

    Private Sub ContenidoPrincipal_ControlSelected(ByVal objControl As System.Windows.Forms.Control) Handles ContenidoPrincipal.ControlSelected
        TituloVentana(objControl)
    End Sub

    Private Sub ContenidoPrincipal_Close() Handles ContenidoPrincipal.Close
        Close()
    End Sub

    Private Sub ContenidoPrincipal_Saved(ByVal mIndice As Long) Handles ContenidoPrincipal.Saved

        ' RekeyForm needs both the old Indice and the new one, so Indice is assigned only
        ' afterwards.
        ActualizarListaDatos(mIndice, ContenidoPrincipal.GetDisplayValue(), "", "", "", "", "")
        AppGlobals.RekeyForm(Name, Empresa, mIndice, Indice)

        Indice = mIndice

    End Sub

    Private Sub ContenidoPrincipal_Modified(ByVal Valor As Boolean) Handles ContenidoPrincipal.Modified
        ' Only entry 1 carries the modified flag.
        RecordList.SetFlaggedById(1, Valor)
    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "FlujoTrabajoAtencionCliente"
        End Get
    End Property

    Protected Overrides Sub BorrarPrincipal()
        ContenidoPrincipal.ResetDetails()

        MyBase.BorrarPrincipal()
    End Sub

    Protected Overrides Function Guardar() As Boolean
        Dim mText As String

        mText = Text
        ' The saving notice is undone on both failure and success, and the base save runs only if
        ' the content saved.
        Text = AppGlobals.Variables.MostrarSistema(app__GuardandoInformacion, dcColores.coGuardandoInfo)

        If Not ContenidoPrincipal.SaveRecord(False) Then
            Text = mText
            Return False
        End If

        Text = mText

        Return MyBase.Guardar
    End Function

End Class
