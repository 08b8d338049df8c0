' A follow-up activity form that shows a client header and a RecordCard editor, owned either by an
' action or by a workflow line. Cargar runs first: for an action with no client index it asks the
' user to pick one, then it sets up the toolbar, buttons and header and finally initializes the
' card in MostrarDatosSeguimiento. After loading, the card drives the form through its events.
' IdCallback creates a new follow-up workflow line, ChangeNotifier and ActivityProvider set and
' clear the modified state of the save button, and BusyCallback enables or disables the general
' UI. The form and card share the follow-up activity type, the client index and LineaFlujoTrabajo,
' which CrearActividadSeguimiento replaces.
Imports DrataLor.Estructuras
Imports DrataLor

Public Class frm_acAccionSeguimiento
    Inherits frmDatos
    ''' <summary>
    ''' Set by ClienteSeleccionado when the chosen record already has an open window;
    ''' SeleccionarCliente brings that window forward and then clears this field.
    ''' </summary>
    Private VentanaExistente As Fenleza.frmDatos
    Private DatosCliente As celCliente
    Private TipoActividadSeguimiento As acTipoActividad
    ''' <summary>
    ''' Holds the client index passed to Cargar. Client selection writes Indice, not this field.
    ''' </summary>
    Private IndiceClienteSeguimiento As Long

    Public Sub New()
        Me.InitializeComponent()
    End Sub
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoActividad As Long, ByVal mIndiceCliente As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)

        ' The base load runs first; the lines below read inherited members such as
        ' TipoObjetoPropietario, Indice and Empresa after it.
        MyBase.Cargar(mIndice, mEmpresa, mTipoActividad, mIndiceCliente, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        ' Moves the card's own main toolbar onto this form and uses it as the form's main bar.
        Me.RecordCard.GetToolStripMain().Parent = Me
        Me.BarraPrincipal = Me.RecordCard.GetToolStripMain()
        Me.TipoActividadSeguimiento = CType(mTipoActividad, DrataLor.Estructuras.acTipoActividad)
        Me.IndiceClienteSeguimiento = mIndiceCliente
        ' For an action with client index 0 the user must choose a client, and a cancelled choice
        ' ends the wait state, disposes the form and stops loading. For a workflow owner with a
        ' positive Indice, the workflow line is reloaded from the database by that index.
        Select Case Me.TipoObjetoPropietario
            Case dcTipoObjeto.tdAccion
                If Me.IndiceClienteSeguimiento = 0 AndAlso Not Me.SeleccionarCliente() Then
                    Me.Espera_Cargar(False)
                    Me.Dispose()
                    Exit Sub
                End If
            Case DrataLor.Estructuras.dcTipoObjeto.tdFlujoTrabajo
                If Me.Indice > 0 Then
                    Me.LineaFlujoTrabajo = New DrataLor.clsLineaFlujoTrabajo(Me.Indice, AppGlobals.Connection)
                End If
        End Select

        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Me.Nombre, False, True, Nothing, True, Nothing)

        Me.PrepararBotones(0)

        Me.TerminarCarga(False)

        AppGlobals.BuildSidebarPanel(Me.ObtenerPanelCabecera(), 3)
        Me.ObtenerFichas().Visible = False

        ' Loads the client for the mIndiceCliente argument into DatosCliente, which then fills the
        ' header control found by name and sets the window title.
        AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, Me.DatosCliente, mIndiceCliente, False, Me.Empresa, 0)
        AppGlobals.FillClientPanel(Me.ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), Me.DatosCliente)
        Me.TituloVentana(Me.DatosCliente.RazonSocial)
        Me.ObtenerFichas().Visible = False
        ' The card is initialized last, after the header and title are in place.
        Me.MostrarDatosSeguimiento()
    End Sub
    ''' <summary>
    ''' Opcion 0 is the initial setup. It hides save, clears the button tag, adds the single
    ''' "Guardar" tab button only when none exist so that repeated calls add no duplicates, and
    ''' shows the follow-up task logo or the generic activity logo. Any other Opcion only marks that
    ''' tab button as prepared, once.
    ''' </summary>
    Private Sub PrepararBotones(ByVal Opcion As Long)
        If Opcion = 0 Then
            Dim mResultadoEstado As Boolean
            mResultadoEstado = MyBase.MostrarGuardar(False)
            accBoton.Tag = String.Empty
            Me.ObtenerPanelPrincipal().BringToFront()
            If Me.ObtenerFichas().TotalBotones = 0 Then
                Me.ObtenerFichas().AgregarBoton(String.Empty, "Guardar", String.Empty, 1, Nothing, String.Empty)
            End If

            If Me.TipoActividadSeguimiento = acTipoActividad.acTareaSeguimiento Then
                Me.LogoTipoObjeto(dcTipoObjeto.tdTareaSeguimiento, 2)
                Exit Sub
            End If
            Me.LogoTipoObjeto(dcTipoObjeto.tdActividad, 2)
            Exit Sub
        End If

        If Me.ObtenerFichas().BotonPreparado(Opcion) Then Exit Sub
        Me.ObtenerFichas().BotonPreparado(Opcion) = True
    End Sub
    ''' <summary>
    ''' Cancels every tab click, so the tabs never switch content.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Cancelar = True
    End Sub
    ''' <summary>
    ''' Takes the objective text from the language resources, then initializes the card by owner. A
    ''' workflow owner passes tdFlujoTrabajo in both type slots, and an action passes tdNinguno in
    ''' the second. Other owner types leave the card uninitialized but still switch it to edit mode.
    ''' </summary>
    Private Sub MostrarDatosSeguimiento()

        Me.RecordCard.MostrarObjetivo = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "ACCION_EMERGENTE3", 3, String.Empty)

        Select Case TipoObjetoPropietario
            Case dcTipoObjeto.tdFlujoTrabajo
                Me.RecordCard.Initialize(False, Me.Empresa, Me.IndiceClienteSeguimiento, Me.Indice, dcTipoObjeto.tdFlujoTrabajo, 0, dcTipoObjeto.tdFlujoTrabajo, LicenseManager.CurrentUser.ID, Nothing, 0, Me.TipoActividadSeguimiento)
            Case dcTipoObjeto.tdAccion
                Me.RecordCard.Initialize(False, Me.Empresa, Me.IndiceClienteSeguimiento, Me.Indice, dcTipoObjeto.tdAccion, 0, dcTipoObjeto.tdNinguno, LicenseManager.CurrentUser.ID, Nothing, 0, Me.TipoActividadSeguimiento)
        End Select


        Me.RecordCard.SetEditMode(True)
        Me.ObtenerPanelPrincipal().Show()
        Me.DetailPanel.Show()

    End Sub
    Protected Overrides Sub BorrarPrincipal()
        MyBase.BorrarPrincipal()
    End Sub
    Private Sub OcultarBoton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.accBoton.Hide()
    End Sub

    ''' <summary>
    ''' Opens the general client selector, whose callback ClienteSeleccionado sets either Indice or
    ''' VentanaExistente. If Indice is still 0 afterwards, any existing window is shown and the
    ''' result counts as cancelled, so Cargar disposes this form. It returns True only when a new
    ''' Indice was set and the selector was not cancelled.
    ''' </summary>
    Private Function SeleccionarCliente() As Boolean
        Dim GeneralCancelado As Boolean = False
        AppGlobals.General.SeleccionGeneral(AddressOf Me.GeneralHabilitado, tsgTipoSeleccion.tgCliente, Me.Empresa, 0, 0, AddressOf ClienteSeleccionado, True, 1, String.Empty, Nothing, 0, GeneralCancelado, String.Empty, String.Empty, AppGlobals.MainForm, Nothing, False)
        If Me.Indice = 0 Then
            If Me.VentanaExistente IsNot Nothing Then
                Me.VentanaExistente.Show()
                Me.VentanaExistente.Activate()
                Me.VentanaExistente = Nothing
            End If
            GeneralCancelado = True
        End If
        ' The open-window registry is updated with the current Indice in both outcomes.
        AppGlobals.MoveOpenEntry(MyBase.IndiceOrigen, Me.Name, Me.Empresa, Me.Indice, 0)
        Return Not GeneralCancelado
    End Function
    ''' <summary>
    ''' An empty key collection cancels the selection. Only Opcion 1 is handled, and it uses the
    ''' Indice of the first key item. For example, if client 42 already has an open window,
    ''' VentanaExistente receives it and Indice stays 0, so SeleccionarCliente reports a cancel and
    ''' shows that window instead.
    ''' </summary>
    Private Sub ClienteSeleccionado(ByVal mIndice As Long, ByVal Opcion As Integer, ByVal CamposClave As Microsoft.VisualBasic.Collection, ByRef Cancelar As Boolean)
        If CamposClave.Count = 0 Then
            Cancelar = True
            Exit Sub
        End If
        If Cancelar Then Exit Sub
        Dim mValores As celValores = CType(CamposClave.Item(1), celValores)
        Select Case Opcion
            Case 1
                Me.VentanaExistente = AppGlobals.ShowExistingForm(MyBase.IndiceOrigen, Me.Name, Me.Empresa, mValores.Indice)
                If Me.VentanaExistente Is Nothing Then
                    Me.Indice = mValores.Indice
                    AppGlobals.MoveOpenEntry(MyBase.IndiceOrigen, Me.Name, Me.Empresa, Me.Indice, 0)
                End If
        End Select


    End Sub
    ''' <summary>
    ''' Opens the related-object form for the given type. Map, image and list pass the type as an
    ''' integer and Indice in the seventh argument and report back to ImagenRelacionGuardada. URL
    ''' passes Indice in the fifth argument and reports back to URLRelacionGuardada. Any other type
    ''' does nothing.
    ''' </summary>
    Private Sub AbrirRelacion(ByVal mNombre As String, ByVal TipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        Select Case TipoObjetoPropietario
            Case DrataLor.Estructuras.dcTipoObjeto.tdMapa 'Mapas
                AppGlobals.OpenFormInstance(Me.IndiceClienteSeguimiento, "frm_ubMapa", Me.Empresa, 0, CInt(TipoObjetoPropietario), 0, Me.Indice, 0, dcTipoObjeto.tdNinguno, Nothing, Me, AddressOf ImagenRelacionGuardada, Nothing, False, 0, 0, 0)
            Case DrataLor.Estructuras.dcTipoObjeto.tdImagen 'Imagenes
                AppGlobals.OpenFormInstance(Me.IndiceClienteSeguimiento, "frm_ubImagen", Me.Empresa, 0, CInt(TipoObjetoPropietario), 0, Me.Indice, 0, dcTipoObjeto.tdNinguno, Nothing, Me, AddressOf ImagenRelacionGuardada, Nothing, False, 0, 0, 0)
            Case DrataLor.Estructuras.dcTipoObjeto.tdLista 'Listas de precios
                AppGlobals.OpenFormInstance(Me.IndiceClienteSeguimiento, "frm_ubDocumento", Me.Empresa, 0, CInt(TipoObjetoPropietario), 0, Me.Indice, 0, dcTipoObjeto.tdNinguno, Nothing, Me, AddressOf ImagenRelacionGuardada, Nothing, False, 0, 0, 0)
            Case DrataLor.Estructuras.dcTipoObjeto.tdURL 'URL de referencias relacionadas con el cliente
                AppGlobals.OpenFormInstance(Me.IndiceClienteSeguimiento, "frm_ubURL", Me.Empresa, 0, Me.Indice, 0, 0, 0, dcTipoObjeto.tdNinguno, Nothing, Me, AddressOf URLRelacionGuardada, Nothing, False, 0, 0, 0)
        End Select

    End Sub
    ''' <summary>
    ''' Appends an observation for the saved relation record; the NoGuardo flag is not consulted.
    ''' </summary>
    Private Sub ImagenRelacionGuardada(ByVal mIndice As Long, ByVal NoGuardo As Boolean)
        Me.AgregarObservacionRelacion(mIndice, dcTipoObjeto.tdImagenRelacionada)
    End Sub
    Private Sub URLRelacionGuardada(ByVal mIndice As Long, ByVal NoGuardo As Boolean)
        Me.AgregarObservacionRelacion(mIndice, dcTipoObjeto.tdURLRelacionada)
    End Sub


    ''' <summary>
    ''' This name, not the class name, is the key for the language options and screen messages used
    ''' in Cargar and MostrarDatosSeguimiento.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frm_acActividadSeguimiento"
        End Get
    End Property
    ''' <summary>
    ''' Reads the history row by index and appends one sentence to the card's observations, with
    ''' CRLF as the separator when text already exists. The image case adds ", a las" and the full
    ''' date text, while the URL case ends at the short date. Rows(0) requires the row to exist.
    ''' mIndice is a Long, so only a number is concatenated into the SQL.
    ''' </summary>
    Private Sub AgregarObservacionRelacion(ByVal mIndice As Long, ByVal mTipoRelacion As DrataLor.Estructuras.dcTipoObjeto)
        Dim Datos As DataRow
        Dim Mensaje As String = Me.RecordCard.Observaciones
        Select Case mTipoRelacion
            Case dcTipoObjeto.tdImagenRelacionada
                Using mRegistros As DataTable = AppGlobals.Connection.Consultar("SELECT a.INDICE,a.NOM_TIPO,a.OBJETO,a.FECHA FROM T704_HIST_REL_MULTIPLE a WHERE a.INDICE=" & CStr(mIndice), True)
                    Datos = mRegistros.Rows(0)
                    If Mensaje.Length > 0 Then Mensaje = Mensaje & vbCrLf
                    Mensaje = Mensaje & " El cliente " & AppGlobals.Variables.MostrarTipoObjeto(CLng(Datos.Item("NOM_TIPO"))) & " " & CStr(Datos.Item("OBJETO")) & Format(Datos.Item("FECHA"), "Short date") & ", a las " & CStr(Datos.Item("FECHA"))
                    Datos = Nothing
                End Using
            Case dcTipoObjeto.tdURLRelacionada
                Using mRegistros As DataTable = AppGlobals.Connection.Consultar("SELECT a.INDICE,a.NOM_TIPO,a.OBJETO,a.FECHA FROM T704_HIST_REL_MULTIPLE a WHERE a.INDICE=" & CStr(mIndice), True)
                    Datos = mRegistros.Rows(0)

                    If Mensaje.Length > 0 Then Mensaje = Mensaje & vbCrLf
                    Mensaje = Mensaje & " El cliente " & AppGlobals.Variables.MostrarTipoObjeto(CLng(Datos.Item("NOM_TIPO"))) & " " & CStr(Datos.Item("OBJETO")) & Format(Datos.Item("FECHA"), "Short date")
                    Datos = Nothing
                End Using
        End Select
        Me.RecordCard.Observaciones = Mensaje
    End Sub
    ''' <summary>
    ''' Raised by the card when it needs a new line. It builds a temporary line from the current
    ''' line's process index and generates a follow-up activity at server time for the given
    ''' milestone. The new index goes back to the card through the ByRef argument, the temporary
    ''' object is disposed, and LineaFlujoTrabajo is reloaded with the new index. LineaFlujoTrabajo
    ''' must not be Nothing here.
    ''' </summary>
    Private Sub CrearActividadSeguimiento(ByRef mIndiceLineaFlujoTrabajo As Long, ByVal mIndicelineaFlujoTrabajoHito As Long) Handles RecordCard.IdCallback
        Dim mLineaFlujoTrabajo As New DrataLor.clsLineaFlujoTrabajo(Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
        Dim mFechaRealizacion As Date
        ' Uses the server clock so that the stored dates match the database's time.
        mFechaRealizacion = AppGlobals.Connection.HoraServidor()
        mIndiceLineaFlujoTrabajo = mLineaFlujoTrabajo.GenerarActividadSeguimiento(mFechaRealizacion, mIndicelineaFlujoTrabajoHito)
        mLineaFlujoTrabajo.Dispose()
        mLineaFlujoTrabajo = Nothing
        Me.LineaFlujoTrabajo = New DrataLor.clsLineaFlujoTrabajo(mIndiceLineaFlujoTrabajo, AppGlobals.Connection)
    End Sub
    Private Sub HabilitarGeneral(ByVal mHabilitado As Boolean) Handles RecordCard.BusyCallback
        Me.GeneralHabilitado(mHabilitado)
    End Sub
    ''' <summary>
    ''' A step result of 0 counts as completed. The modified flag on tab button 1 is cleared first.
    ''' For workflow owners the step is saved with the programmed date, the current user and the
    ''' card's programmed user. mEstadoFlujoTrabajo is passed on ByRef, so the updated state flows
    ''' back to the card. The form is then marked as saved.
    ''' </summary>
    Private Sub PasoGuardado(ByVal mResultadoPaso As Byte, ByRef mEstadoFlujoTrabajo As flEstadoPaso, ByVal mFechaProgramada As Date, ByVal mFechaRealizacionCorrect As Boolean) Handles RecordCard.ActivityProvider
        Dim mUsuarioProgramado As Long
        mUsuarioProgramado = Me.RecordCard.UsuarioProgramado
        Dim mRealizada As Boolean
        mRealizada = mResultadoPaso = 0
        Me.ObtenerFichas().BotonModificando(1) = False
        Select Case TipoObjetoPropietario
            Case DrataLor.Estructuras.dcTipoObjeto.tdFlujoTrabajo
                Me.LineaFlujoTrabajo.GuardarPaso(0, mFechaProgramada, LicenseManager.CurrentUser.ID, mEstadoFlujoTrabajo, 1, String.Empty, mFechaRealizacionCorrect, mRealizada, mUsuarioProgramado, False, False, True)
        End Select
        Me.Guardado(Me.Indice, True)

    End Sub
    ''' <summary>
    ''' Mirrors the card's modified state onto tab button 1, the "Guardar" button.
    ''' </summary>
    Private Sub DatosModificados(ByVal mModificado As Boolean) Handles RecordCard.ChangeNotifier
        Me.ObtenerFichas().BotonModificando(1) = mModificado
    End Sub
    ''' <summary>
    ''' The card must save before the base save runs. On failure, Exit Function returns the default
    ''' False.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean

        If Not Me.RecordCard.TrySave(True) Then Exit Function
        Return MyBase.Guardar()
    End Function

    Private Sub frm_acAccionSeguimiento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' If another handler has already cancelled the close, the card's resources are kept.
        If e.Cancel Then Exit Sub
        Me.RecordCard.ReleaseResources()
    End Sub

    ''' <summary>
    ''' Values set before the form has loaded are dropped instead of being forwarded to the card.
    ''' </summary>
    Public WriteOnly Property IndiceSeguimientoTip() As Long
        Set(value As Long)
            If Not Me.Cargado Then Exit Property
            Me.RecordCard.IndiceSeguimientoTip = value
        End Set
    End Property
End Class
