' Hosts an email editing control (ucFrmCorreo) inside a tabbed record window and adopts that
' control's toolbar as the window's main bar. Cargar2 stores the message context (folder, client,
' type, previous message, loading user) and prepares tab 0. FichaClick then loads tab content,
' which starts the control's session. Edit events from the control set tab 1's modifying flag, and
' Guardar checks that flag before it validates, saves through the control, refreshes the folder
' list and closes. Other control events update the title, the client header panel and the
' selection in the inbox list.
Imports DrataLor.Estructuras

Public Class frm_crMensaje

#Region "mensaje"

    ''' <summary>
    ''' Client data structure that ManejarClienteContacto passes to MostrarDatosCliente and then
    ''' hands to FillClientPanel for the header.
    ''' </summary>
    Private mUsuarioCliente As DrataLor.Estructuras.celCliente

#Region "encapsular"

    'tipo del mensaje
    Private mIndiceCarpeta As Long
    Private mIndiceCliente As Long
    Private mTipo As Byte
    ''' <summary>
    ''' Last client index seen by ManejarC, starting at 0, so the header is rebuilt only when the
    ''' client actually changes.
    ''' </summary>
    Private mIndiceClienteContacto As Long = 0

    ''' <summary>
    ''' Reaches InitializeSession only for new messages; existing messages are opened with 0 in its
    ''' place.
    ''' </summary>
    Private mIndiceMensajeAnterior As Long
    ''' <summary>
    ''' Compared with the current user's ID to decide whether the mailbox buttons stay visible.
    ''' </summary>
    Private mIndiceUsuarioCarga As Long

#End Region

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overrides Sub Cargar2(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mIndiceCarpeta As Long, ByVal mIndiceCliente As Long, ByVal mTipo As Long, ByVal mIndiceMensajeAnterior As Long, ByVal mUsuarioCarga As Long, ByVal Opcion6 As Long, ByVal Opcion7 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar2(mIndice, mEmpresa, mIndiceCarpeta, mIndiceCliente, mTipo, mIndiceMensajeAnterior, mUsuarioCarga, Opcion6, Opcion7, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        'barra del manager de contenidos, es la misma pantalla
        If Not Me.LineaFlujoTrabajo Is Nothing Then
            ' A process-backed workflow line is rebuilt from its process index on the shared
            ' connection, while a line marked SinProceso is kept as passed.
            If Not Me.LineaFlujoTrabajo.SinProceso Then
                Me.LineaFlujoTrabajo = New DrataLor.clsLineaFlujoTrabajo(Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
            End If
        End If

        ' The control's toolbar is reparented to this form before it becomes the main bar, so the
        ' base window shows the mail toolbar as its own.
        ucFrmCorreo.GetToolBar().Parent = Me
        Me.BarraPrincipal = ucFrmCorreo.GetToolBar()

        ' CType to Byte throws an OverflowException for any type value outside 0 to 255.
        Me.mTipo = CType(mTipo, Byte)
        Me.mIndiceUsuarioCarga = mUsuarioCarga
        'se agrego el mIndiceMensajeAnteriorPara saber si es respuesta -- 20100827
        Me.mIndiceMensajeAnterior = mIndiceMensajeAnterior
        Me.mIndiceCarpeta = mIndiceCarpeta
        Me.mIndiceCliente = mIndiceCliente

        ' Stays hidden until ManejarC receives a positive client index.
        ObtenerPanelCabecera().Hide()

        ManejarFichas(0)

        TerminarCarga(False)


    End Sub

    ''' <summary>
    ''' Tabs are prepared before content is loaded, because loading a new record calls
    ''' ManejarFichas(1) itself. The base handler runs last, after Cargando has been cleared.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)

        Me.Cargando = True

        ManejarFichas(IndiceContenido)
        ManejarContenidosFichas(IndiceContenido)

        Me.Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

    End Sub

    Private Sub ManejarFichas(ByVal Contenido As Long)

        'fichas del contenido
        If Contenido = 0 Then

            ' The tab button is added only when none exist, so calling tab 0 setup again does not
            ' duplicate it.
            If ObtenerFichas().TotalBotones = 0 Then
                Dim mFichas As objFichas.Fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
            End If

            MostrarGuardar(False)
            accBoton.Tag = String.Empty
            LogoTipoObjeto(20, 2)

            'Ver si puede ver los botones para avanzar iluminación
            If (Not AppGlobals.FindOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice) Is Nothing AndAlso Not AppGlobals.FindOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice).NavigateHandler Is Nothing) And Not Nuevo Then
                With Me.ucFrmCorreo
                    AppGlobals.AddToolStripSeparator(.GetToolBar(), "gcsi_tlb", String.Empty)
                    AppGlobals.AddToolStripButton("", .GetToolBar(), StringTable.GetString(-943679612), 21, StringTable.GetString(-943679612), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton("", .GetToolBar(), StringTable.GetString(-943681552), 22, StringTable.GetString(-943681552), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                End With
            End If

            ' Users other than the one who loaded the message lose save, received, drafted, trash
            ' and new-mail buttons.
            If LicenseManager.CurrentUser.ID <> Me.mIndiceUsuarioCarga Then
                AppGlobals.Functions.BotonVisible(Me.ucFrmCorreo.GetToolBar(), "ctr_guardar", False, True)
                AppGlobals.Functions.BotonVisible(Me.ucFrmCorreo.GetToolBar(), "ctr_mail_recibidos", False, True)
                AppGlobals.Functions.BotonVisible(Me.ucFrmCorreo.GetToolBar(), "ctr_mail_redactado", False, True)
                AppGlobals.Functions.BotonVisible(Me.ucFrmCorreo.GetToolBar(), "ctr_ver_papelera", False, True)
                AppGlobals.Functions.BotonVisible(Me.ucFrmCorreo.GetToolBar(), "ctr_nuevo_correo", False, True)
            End If
            Me.OcultarConfig()
            Me.EmpresaSiempreOculta = True
        Else
            ' Tabs other than 0 are only marked prepared, once each.
            If ObtenerFichas().BotonPreparado(Contenido) Then Exit Sub
            ObtenerFichas().BotonPreparado(Contenido) = True

        End If

    End Sub

    Private Sub ManejarContenidosFichas(ByVal IndiceContenido As Long)

        ' Each tab loads once until its BotonCargado flag is cleared, as Cancelar does.
        If ObtenerFichas().BotonCargado(IndiceContenido) Then Exit Sub

        If Me.Nuevo Then
            'nuevo, sólo son datos
            ManejarFichas(1)

            ' A new record starts unmodified, so Guardar refuses it until the control raises an
            ' edit event.
            ObtenerFichas().BotonModificando(1) = False
            'guardarlo
            ObtenerFichas().BotonCargado(1) = True

            MostrarGuardar(True)


            Me.ucFrmCorreo.InitializeSession(Me.Indice, Me.Empresa, Me.mIndiceCliente, Me.mIndiceCarpeta, Me.mTipo, Me.mIndiceMensajeAnterior, Me.LineaFlujoTrabajo, Me.TipoObjetoPropietario, Me.mIndiceUsuarioCarga)

        Else

            ' Only tab 1 has content. Any other index is just flagged as loaded.
            Select Case IndiceContenido
                Case 1
                    'leer datos
                    Me.ucFrmCorreo.InitializeSession(Me.Indice, Me.Empresa, Me.mIndiceCliente, Me.mIndiceCarpeta, Me.mTipo, 0, Me.LineaFlujoTrabajo, Me.TipoObjetoPropietario, Me.mIndiceUsuarioCarga)
            End Select

            ObtenerFichas().BotonModificando(IndiceContenido) = False
            ObtenerFichas().BotonCargado(IndiceContenido) = True

        End If

    End Sub

    Protected Overrides Function Guardar() As Boolean

        ' An untouched new message is not saved at all and returns False.
        If Me.Nuevo And Not ObtenerFichas().BotonModificando(1) Then Return False

        ' Exit Function here returns the default False without opening the wait state.
        If Not FichaValidaciones(1) Then Exit Function

        Espera_Guardar(True)
        ' The string-table command issued before saving is paired with a second command on
        ' failure, so the failure path issues that command and clears the wait state before
        ' returning.
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)

        If Not FichaModificacionesGuardar(1) Then
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943712770), False)
            Espera_Guardar(False)
            Return False
        End If

        ' Guardado receives Nuevo while it is still True for new records, because the flag is
        ' cleared further down.
        Guardado(Me.Indice, Me.Nuevo)

        AppGlobals.Connection.Ejecutar("Actualizando", False)
        Espera_Guardar(False)

        ' Folder list 2 is reloaded for this message's folder, so the saved item appears there.
        Dim BandejaC As MessageListView = AppGlobals.MainForm.BandejaCorreo(2)
        If BandejaC IsNot Nothing Then
            BandejaC.LoadFolder(mIndiceCarpeta, True)
        End If

        'crear la referencia "carga" inicial 

        If Me.Nuevo Then

            'hay que agregarlo a los controles para poder hacerlo
            AppGlobals.MoveOpenEntry(Me.IndiceOrigen, Me.Name, Me.Empresa, Me.Indice, 0)

            ' Clearing both flags keeps a later Guardar call from treating the record as new or
            ' modified.
            ObtenerFichas().BotonModificando(1) = False
            Me.Nuevo = False
        Else

            MostrarGuardar(False)
            ObtenerFichas().BotonModificando(1) = False

        End If

        ' The form closes before the base Guardar runs, and the base result is returned.
        Me.Close()

        Return MyBase.Guardar()

    End Function


    ''' <summary>
    ''' Unmodified tabs pass without checks. For tab 1, validation comes from the mail control.
    ''' </summary>
    Private Function FichaValidaciones(ByVal IndiceFicha As Long) As Boolean

        'validacioens por ficha        
        If Not ObtenerFichas().BotonModificando(IndiceFicha) Then Return True

        Select Case IndiceFicha

            Case 1
                If Not Me.ucFrmCorreo.ValidateInput() Then Return False

        End Select

        Return True

    End Function

    ''' <summary>
    ''' Only a modified tab 1 is written, through the control's SaveDocument under the record index.
    ''' </summary>
    Private Function FichaModificacionesGuardar(ByVal IndiceFicha As Long) As Boolean

        'modificaciones por ficha        
        If Not ObtenerFichas().BotonModificando(IndiceFicha) Then Return True

        Select Case IndiceFicha

            Case 1
                Me.ucFrmCorreo.SaveDocument(Me.Indice)

        End Select

        Return True

    End Function

    Protected Overrides Sub Cancelar()

        ' Clearing BotonCargado forces ManejarContenidosFichas to restart the control's session,
        ' which discards the edits and resets the modifying flag.
        If ObtenerFichas().BotonModificando(1) Then
            ObtenerFichas().BotonCargado(1) = False
            ManejarContenidosFichas(1)
        End If
        MostrarGuardar(False)

    End Sub

    Protected Overrides Sub BorrarPrincipal()

        ' The control's view is reset before the base clears the main data.
        Me.ucFrmCorreo.ResetView()
        MyBase.BorrarPrincipal()

    End Sub

    Private Sub BarraBotonClick1(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.accBoton.Hide()
    End Sub

#Region "CONTROLES"

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frm_crMensaje"
        End Get
    End Property

    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        MyBase.Modificar(IndiceContenido)
    End Sub


#Region "BARRA"


    ''' <summary>
    ''' Both events pass a subject string that becomes the window title.
    ''' </summary>
    Private Sub BarraPrincipal_ActualizarAsunto(ByVal Asunto As String) Handles ucFrmCorreo.SelectionChanged, ucFrmCorreo.Session
        Me.TituloVentana(Asunto)
    End Sub

    ''' <summary>
    ''' An ItemSaved event from the control runs the full Guardar sequence, including closing the
    ''' form.
    ''' </summary>
    Private Sub BarraPrincipal_GuardarProceso() Handles ucFrmCorreo.ItemSaved
        Me.Guardar()
    End Sub

    Private Sub BarraPrincipal_BandejaCorreo() Handles ucFrmCorreo.Cancelled
        Dim BandejaC As MessageListView = AppGlobals.MainForm.BandejaCorreo()
        If BandejaC IsNot Nothing Then
            BandejaC.HighlightRow(Me.Indice)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The PorModificar argument is ignored; either event marks tab 1 as modified, which is what
    ''' Guardar and its helpers check.
    ''' </summary>
    Private Sub BarraPrincipal_CambiosPendientes(ByVal PorModificar As Boolean) Handles ucFrmCorreo.CompanyLoaded, ucFrmCorreo.ResultViewState
        ObtenerFichas().BotonModificando(1) = True
    End Sub

#End Region

#Region "CORREO"

    ''' <summary>
    ''' Client data comes from the control's current SeleccionIndiceCliente, together with the
    ''' stored contact index.
    ''' </summary>
    Private Sub ManejarClienteContacto()

        AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, mUsuarioCliente, ucFrmCorreo.SeleccionIndiceCliente, False, mIndiceClienteContacto, 0)

        AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), mUsuarioCliente)

    End Sub

    ''' <summary>
    ''' For example, if client 15 is chosen twice, the header is built only the first time, but the
    ''' client data is refilled both times. An index of 0 or less hides the header and also becomes
    ''' the stored index.
    ''' </summary>
    Private Sub ManejarC(ByVal IndiceCliente As Long) Handles ucFrmCorreo.CompanyChanged, ucFrmCorreo.IdChangedCallback

        If IndiceCliente > 0 Then
            If mIndiceClienteContacto <> IndiceCliente Then
                AppGlobals.Functions.DescargarObjetos(ObtenerPanelCabecera())
                AppGlobals.ShowCompanyHeader(IndiceCliente, _datosEmpresa, ObtenerPanelCabecera())
                AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 3)
            End If
            ObtenerPanelCabecera().Show()
        Else
            ObtenerPanelCabecera().Hide()
        End If

        mIndiceClienteContacto = IndiceCliente

        If IndiceCliente > 0 Then
            ManejarClienteContacto()
        End If

    End Sub

    ''' <summary>
    ''' Every argument is ignored; the main window's poll timer is stopped and started again.
    ''' </summary>
    Private Sub MandaraCorreoRecepcion(ByVal IndiceCliente As Long, ByVal Fecha As Date, ByVal Texto1 As String, ByVal Texto2 As String, ByVal Texto3 As String) Handles ucFrmCorreo.ErrorOccurred, ucFrmCorreo.Selection
        AppGlobals.MainForm.PollTimer.Stop()
        AppGlobals.MainForm.PollTimer.Start()
    End Sub

    ''' <summary>
    ''' Moves the inbox selection to the message reported by the control, then closes this form.
    ''' </summary>
    Private Sub MensajeCorreoEnviado(ByVal Tipo As Byte, ByVal IndiceCorreo As Long) Handles ucFrmCorreo.Closed

        Dim BandejaC As MessageListView = AppGlobals.MainForm.BandejaCorreo()
        If BandejaC IsNot Nothing Then
            BandejaC.NavigateSelection(Tipo, IndiceCorreo)
        End If

        Me.Close()

    End Sub

    Private Sub ucFrmCorreo_frmComandoPrincipal_Cancelar() Handles ucFrmCorreo.ProgressChanged
        Me.Close()
    End Sub

#End Region


#Region "links"

    ''' <summary>
    ''' The getter ignores NombreComercial and returns the control's file name. The setter stores
    ''' the value as the file name and the argument as the file path.
    ''' </summary>
    Default Public Property ClaveAsunto(ByVal NombreComercial As String) As String
        Get
            Return Me.ucFrmCorreo._fileName
        End Get
        Set(ByVal value As String)
            Me.ucFrmCorreo._fileName = value
            Me.ucFrmCorreo._filePath = NombreComercial
        End Set
    End Property

#Region "documentocobranza"

    Public Sub AdjuntarDocumento(ByVal mIndiceDocumento As Long, ByVal mTipoDocumento As DrataLor.Estructuras.dcTipoObjeto, ByVal mFolio As String, ByVal mIndiceFormato As Long, ByVal mTipoCliente As DrataLor.Estructuras.dcTipoObjeto)
        ' Forwards the document reference to the control, which loads it as an attachment.
        Me.ucFrmCorreo.LoadAttachments(mIndiceDocumento, mTipoDocumento, mFolio, mIndiceFormato, mTipoCliente)
    End Sub

#End Region

    ''' <summary>
    ''' The Boolean from either event enables or disables the whole form.
    ''' </summary>
    Private Sub ucFrmCorreo_ValueChanged(ByVal Valor As Boolean) Handles ucFrmCorreo.ValueChanged, ucFrmCorreo.Updater
        Me.GeneralHabilitado(Valor)
    End Sub

#Region "mensajes"

    ''' <summary>
    ''' Passes the body, subject, name and address to the control for display.
    ''' </summary>
    Public Sub AplicarMensaje(ByVal Mensaje As String, ByVal Asunto As String, ByVal Nombre As String, ByVal Correo As String)
        Me.ucFrmCorreo.ShowContent(Mensaje, Asunto, Nombre, Correo)
    End Sub

#End Region

    ''' <summary>
    ''' Write-only pass-through to the control. Tab 0 setup always sets it to True.
    ''' </summary>
    Public WriteOnly Property EmpresaSiempreOculta() As Boolean
        Set(ByVal value As Boolean)
            Me.ucFrmCorreo.EmpresaSiempreOculta = value
        End Set
    End Property

#End Region

End Class
