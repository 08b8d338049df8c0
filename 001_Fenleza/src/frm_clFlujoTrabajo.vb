''' <summary>
''' A window that, for one enterprise, client and optional agenda entry, shows the available
''' workflow types on FlowCanvas and starts or reopens the chosen one. Cargar stores its arguments,
''' builds the canvas and toolbar in CargarObjetos, lets the user pick a client when none was given,
''' then fills the client and agenda panels. Picking a canvas item in FlowCanvas_ItemSelected either
''' opens the existing document and closes, or creates mLineaFlujo and asks for a step, which
''' Seleccionados stores in SelectStepButton.Tag. The toolbar button named Cancelar then runs
''' ProcesarCaptura, which inserts the DocumentoModelo row and its first step in one transaction.
''' Child windows are shown modeless, and this form waits on them by polling their Abierto flag
''' while Habilitar disables its own controls.
''' </summary>
Public Class frm_clFlujoTrabajo
    ''' <summary>
    ''' One-shot flag for the Activated handler. SeleccionarOpcion clears it so the next activation
    ''' fits the height to ContentPanel again.
    ''' </summary>
    Private mTamanoAjustado As Boolean = False
    Private mEmpresaActual As Long
    Private mClienteActual As Long
    ''' <summary>
    ''' Created in FlowCanvas_ItemSelected and disposed when another item is picked.
    ''' SeleccionarOpcion and ProcesarCaptura do nothing while it is Nothing.
    ''' </summary>
    Private mLineaFlujo As DrataLor.clsLineaFlujoTrabajo
    Private mTipoFlujo As DrataLor.Estructuras.flFlujoTrabajo
    ''' <summary>
    ''' Stays 0 until ProcesarCaptura saves a new row and reads back its Indice. A rollback resets
    ''' it to 0.
    ''' </summary>
    Private mDocumentoModelo As Long
    Private mDatosCliente As DrataLor.Estructuras.celCliente
    ''' <summary>
    ''' Set by CapturarPaso inside the transaction and consumed once after the commit to open the
    ''' capture window.
    ''' </summary>
    Private mAbrirCaptura As Boolean
    ''' <summary>
    ''' Agenda Indice this window was opened from. When it is 0, the details panel is hidden, the
    ''' extra toolbar buttons are not added and ActualizarAgenda does nothing.
    ''' </summary>
    Private mSeguimientoInicio As Long
    Private mSoloLectura As Boolean
    ''' <summary>
    ''' Cleared in FormClosing, so code that polls it can stop waiting. This form uses the same
    ''' pattern with its own child windows.
    ''' </summary>
    Public Abierto As Boolean = True
    ''' <summary>
    ''' Starts True, and only the successful end of ProcesarCaptura sets it False. Every other way
    ''' of closing therefore raises Cancelar.
    ''' </summary>
    Public Cancelado As Boolean = True

    Public Delegate Sub CancelHandler()
    Public Event Cancelar As CancelHandler

    Public Sub New()
        MyBase.New()
        ' Double buffering is enabled before the controls are created so the canvas repaints
        ' without flicker.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The four fields are stored first because CargarObjetos already reads the enterprise, client,
    ''' read-only flag and agenda index to build the canvas and toolbar.
    ''' </summary>
    Public Sub Cargar(ByVal mEmpresa As Long, _
                      ByVal mIndiceCliente As Long, ByVal mIndiceSeguimientoInicio As Long, ByVal mModoLectura As Boolean)
        mClienteActual = mIndiceCliente
        mSoloLectura = mModoLectura
        mSeguimientoInicio = mIndiceSeguimientoInicio
        mEmpresaActual = mEmpresa
        'Cargar Idiomas
        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Me.Nombre, False, True, Nothing, True, Nothing)

        CargarObjetos()

        ' With no client given, the user must choose one. Seleccionados stores the choice in
        ' mClienteActual. On cancel, the form is disposed and the client and agenda panels are
        ' never filled.
        If mClienteActual = 0 Then
            If Not SeleccionarFlujoTrabajo() Then
                'Se eligió cancelar o no existe el flujo de trabajo.
                Me.Dispose()
                Exit Sub
            End If
        End If

        ' CargarCliente skips its work when the client index is still 0. CargarSeguimiento must
        ' run after CargarObjetos because it shows a toolbar button that CargarObjetos adds
        ' hidden.
        CargarCliente()
        CargarSeguimiento()
    End Sub

    ''' <summary>
    ''' Opens the general client selector with this form's Habilitar as the enable callback and
    ''' Seleccionados as the result callback. Reference type 2 is the case in Seleccionados that
    ''' writes mClienteActual. The result is the negation of mCancelado after the call.
    ''' </summary>
    Private Function SeleccionarFlujoTrabajo() As Boolean
        Dim mCancelado As Boolean = False
        AppGlobals.General.SeleccionGeneral(AddressOf Habilitar, DrataLor.Estructuras.tsgTipoSeleccion.Clientes, mEmpresaActual, 0, mClienteActual, AddressOf Seleccionados, _
                                True, 2, String.Empty, Nothing, 0, _
                                mCancelado, String.Empty, String.Empty, _
                                AppGlobals.MainForm, Nothing, False)
        Return Not mCancelado
    End Function

    Private Sub frm_clFlujoTrabajo_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs only on the first activation after the flag is cleared. The border height is the
        ' form height minus its client height. For example, a 500 px form with a 470 px client
        ' area and a 600 px ContentPanel becomes 630 px.
        If Not mTamanoAjustado Then
            mTamanoAjustado = True
            Me.Height = ContentPanel.Size.Height + (Me.Height - Me.ClientRectangle.Height)

        End If
    End Sub

    Private Sub frm_clFlujoTrabajo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Undoes the IsLoggedIn flag set in the Load handler, then empties the canvas before the
        ' close completes.
        AppGlobals.IsLoggedIn = False

        FlowCanvas.ClearItems()

        ' Listeners hear Cancelar on every close except the one at the end of a successful
        ' ProcesarCaptura.
        If Cancelado Then RaiseEvent Cancelar()
        Abierto = False

    End Sub

    ''' <summary>
    ''' Fixed key used for language lookups, message texts and as the form name given to the
    ''' auxiliary toolbar buttons.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "frm_clFlujoTrabajo"
        End Get
    End Property

    Private Sub AgregarObjeto(ByVal Nombre As String, ByVal mTipoObjeto As DrataLor.Estructuras.dcTipoObjeto, ByVal Etiqueta As String, ByVal mElaboro As Long, ByVal mModifico As Long)
        ' The caption is resolved from the object type to a workflow type and then to that type's
        ' name for the enterprise. Etiqueta and the two user indexes are stored with the item.
        FlowCanvas.AddObjectItem(Nombre, mTipoObjeto, AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, mEmpresaActual, AppGlobals.Variables.TipoObjeto_FlujoTrabajo(mTipoObjeto)), False, Etiqueta, mElaboro, mModifico)
    End Sub

    ''' <summary>
    ''' Fills FlowCanvas with one item per workflow type the client already has or the user may
    ''' start. It disables items owned by other users or blocked by a linked origin type, centres
    ''' the canvas and builds the toolbar.
    ''' </summary>
    Private Sub CargarObjetos()
        Dim mObjetos As Global.Fenleza.ObjectSelectorPanel = FlowCanvas
        mObjetos.ApplyColors(1, Color.Transparent, Color.Black, AppGlobals.ColorPalette.FondoMarco, AppGlobals.ColorPalette.TextoMarco)

        'Tipos de flujo de trabajo disponibles
        Dim mSQLObjetos() As String
        ' Text fragments alternate with twelve numeric codes. The same fragment precedes every
        ' code after the first, and a closing fragment ends the list, matching the way
        ' SeleccionarOpcion joins values.
        mSQLObjetos = {StringTable.GetString(-943615553), CStr(CByte(2)), _
                       StringTable.GetString(-943717017), CStr(CByte(8)), _
                       StringTable.GetString(-943717017), CStr(CByte(3)), _
                       StringTable.GetString(-943717017), CStr(CByte(4)), _
                       StringTable.GetString(-943717017), CStr(CByte(5)), _
                       StringTable.GetString(-943717017), CStr(CByte(6)), _
                       StringTable.GetString(-943717017), CStr(CByte(10)), _
                       StringTable.GetString(-943717017), CStr(CByte(11)), _
                       StringTable.GetString(-943717017), CStr(CByte(12)), _
                       StringTable.GetString(-943717017), CStr(CByte(13)), _
                       StringTable.GetString(-943717017), CStr(CByte(14)), _
                       StringTable.GetString(-943717017), CStr(CByte(15)), _
                       StringTable.GetString(-943695351)}

        ' Built once and reused in both queries below, so both are limited to the same set of
        ' codes.
        Dim mSQLTipos As String = String.Concat(mSQLObjetos)

        ' Twelve workflow types, checked in this order, which is also the order their items are
        ' added to the canvas.
        Dim mTipos() As DrataLor.Estructuras.flFlujoTrabajo = {DrataLor.Estructuras.flFlujoTrabajo.VentaGeneral1, DrataLor.Estructuras.flFlujoTrabajo.VentaGeneral2, _
                                                              DrataLor.Estructuras.flFlujoTrabajo.Arrendamiento1, DrataLor.Estructuras.flFlujoTrabajo.Poliza1, _
                                                              DrataLor.Estructuras.flFlujoTrabajo.Partes1, DrataLor.Estructuras.flFlujoTrabajo.Eventual1, _
                                                              DrataLor.Estructuras.flFlujoTrabajo.VentaGeneral3, DrataLor.Estructuras.flFlujoTrabajo.VentaGeneral4, _
                                                              DrataLor.Estructuras.flFlujoTrabajo.Arrendamiento2, DrataLor.Estructuras.flFlujoTrabajo.Poliza2, _
                                                              DrataLor.Estructuras.flFlujoTrabajo.Partes2, DrataLor.Estructuras.flFlujoTrabajo.Eventual2}

        ' Loads the client's existing records for this enterprise, restricted to the codes above.
        Dim mTablaObjetos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943615561) & CStr(mEmpresaActual) & _
                                                                         StringTable.GetString(-943691163) & CStr(mClienteActual) & _
                                                                         StringTable.GetString(-943615897) & mSQLTipos, True)
        Using mTablaObjetos
            ' Each type gets an item either from an existing record or from a permission. A type
            ' with neither gets no item on the canvas.
            For Each mFlujo As DrataLor.Estructuras.flFlujoTrabajo In mTipos
                Dim mFilas() As DataRow = mTablaObjetos.Select(StringTable.GetString(-943615848) & CStr(mFlujo))
                Dim mNombre As String = StringTable.GetString(-943711057) & CStr(mFlujo)

                ' Only the first matching row is used when several exist for the same type.
                If mFilas.Length <> 0 Then
                    Dim mFila As DataRow = mFilas(0)
                    Dim mIndice As Long = CLng(mFila(StringTable.GetString(-943717056)))
                    Dim mElaboro As Long = CLng(mFila(StringTable.GetString(-943700557)))
                    Dim mModifico As Long = CLng(mFila("Modifico"))
                    ' The label is stored encoded and is decoded before being shown.
                    Dim mEtiqueta As String = LicenseManager.DecodeCipherText(CStr(mFila(StringTable.GetString(-943615849))))

                    AgregarObjeto(mNombre, AppGlobals.Variables.FlujoTrabajo_TipoObjeto(mFlujo), mEtiqueta, mElaboro, mModifico)

                    ' The button stays active only for the user who elaborated or last modified
                    ' the record. With Elaboro 5 and Modifico 7, user 7 keeps it active and user 9
                    ' gets it disabled.
                    If mElaboro <> LicenseManager.CurrentUser.ID And mModifico <> LicenseManager.CurrentUser.ID Then
                        mObjetos.BotonActivo(mNombre) = False
                    End If
                ElseIf LicenseManager.HasPermission(StringTable.GetString(-943627833) & CStr(mFlujo), mEmpresaActual) And Not mSoloLectura Then
                    'Si tiene Permiso
                    AgregarObjeto(mNombre, AppGlobals.Variables.FlujoTrabajo_TipoObjeto(mFlujo), String.Empty, 0, 0)
                End If
            Next
        End Using

        ' Second query over the same type codes. Its rows are used to link each destination type
        ' to origin rows in the same table.
        Dim mTablaFlujos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943615811) & CStr(126) & _
                                                                        StringTable.GetString(-943690078) & CStr(16) & _
                                                                        StringTable.GetString(-943615159) & CStr(mEmpresaActual) & _
                                                                        StringTable.GetString(-943671645) & mSQLTipos & _
                                                                        StringTable.GetString(-943630674) & CStr(CByte(1)) & _
                                                                        StringTable.GetString(-943630670) & CStr(CByte(1)), True)
        Using mTablaFlujos
            For Each mFlujo As DrataLor.Estructuras.flFlujoTrabajo In mTipos
                For Each mFila As DataRow In mTablaFlujos.Select(StringTable.GetString(-943655188) & CStr(mFlujo))
                    ' Only rows with an IndiceEmpresa value are linked. The inner Select matches
                    ' origin rows on that value and on this row's Indice.
                    If Not mFila.IsNull("IndiceEmpresa") Then
                        For Each mFilaOrigen As DataRow In mTablaFlujos.Select(StringTable.GetString(-943645482) & CStr(mFila("IndiceEmpresa")) & _
                                                                              StringTable.GetString(-943615123) & CStr(mFila(StringTable.GetString(-943717056))))
                            Dim mNombreDestino As String = StringTable.GetString(-943711057) & CStr(mFila("TipoObjeto"))
                            Dim mNombreOrigen As String = StringTable.GetString(-943711057) & CStr(mFilaOrigen("TipoObjeto"))

                            ' AndAlso ensures BotonActivo and IndiceAdicional are read only when
                            ' both names exist on the canvas. The destination is blocked only if
                            ' the origin is inactive and the current user matches neither of the
                            ' origin's two stored indexes.
                            If (mObjetos.HasItem(mNombreOrigen) And mObjetos.HasItem(mNombreDestino)) AndAlso Not mObjetos.BotonActivo(mNombreOrigen) _
                                AndAlso (mObjetos.IndiceAdicional(mNombreOrigen) <> LicenseManager.CurrentUser.ID And mObjetos.IndiceAdicional2(mNombreOrigen) <> LicenseManager.CurrentUser.ID) Then
                                mObjetos.BotonActivo(mNombreDestino) = False
                                ' When the destination's IndiceAdicional is 0, its default indexed
                                ' property is also set False, beyond just disabling its button.
                                If mObjetos.IndiceAdicional(mNombreDestino) = 0 Then
                                    mObjetos(mNombreDestino) = False
                                End If
                            End If
                        Next
                    End If
                Next
            Next
        End Using
        mObjetos = Nothing

        FlowCanvas.Width = FlowCanvas.Ancho

        ' Centres the canvas in its parent and clamps it at 0. A parent 800 px wide with a 500 px
        ' canvas gives Left 150. A 900 px canvas would give -50, which becomes 0.
        FlowCanvas.Left = CInt((FlowCanvas.Parent.Width / 2) - (FlowCanvas.Width / 2))
        If FlowCanvas.Left < 0 Then FlowCanvas.Left = 0

        Dim mToolstrip As System.Windows.Forms.ToolStrip

        ' Read-only mode gets neither the Cancelar button, which saves through ProcesarCaptura,
        ' nor Cerrar, and the header label is hidden instead.
        If Not mSoloLectura Then
            'Menu
            mToolstrip = TitleToolStrip
            AppGlobals.AddToolStripSeparator(mToolstrip, StringTable.GetString(-943682002), String.Empty)
            TitleToolStrip = mToolstrip

            'Cancelar
            mToolstrip = TitleToolStrip
            AppGlobals.AddToolStripButton(String.Empty, mToolstrip, "Cancelar", 6, "Cancelar", String.Empty, 0, AddressOf MenuOpcion_Click, String.Empty, 1)
            TitleToolStrip = mToolstrip

            'Cerrar
            mToolstrip = TitleToolStrip
            AppGlobals.AddToolStripButton(String.Empty, mToolstrip, "Cerrar", 7, "Cerrar", String.Empty, 0, AddressOf MenuOpcion_Click, String.Empty, 1)
            TitleToolStrip = mToolstrip
        Else
            HeaderLabel.Hide()
        End If

        mToolstrip = TitleToolStrip
        AppGlobals.AddToolStripSeparator(mToolstrip, "Más", String.Empty)
        TitleToolStrip = mToolstrip
        mToolstrip = TitleToolStrip
        AppGlobals.AddToolStripButton(String.Empty, mToolstrip, StringTable.GetString(-943663910), 14, StringTable.GetString(-943663214), String.Empty, 0, AddressOf MenuOpcion_Click, String.Empty, 1)
        TitleToolStrip = mToolstrip

        'Ventana
        mToolstrip = TitleToolStrip
        AppGlobals.AddToolStripSeparator(mToolstrip, "Ventana", String.Empty)
        TitleToolStrip = mToolstrip
        'Auxiliares
        Dim mFormulario As String = Nombre
        mToolstrip = TitleToolStrip

        ' Modelo opens the client history and is always present. The next two buttons exist only
        ' when the window came from an agenda entry.
        AppGlobals.AddToolStripButton(mFormulario, mToolstrip, "Modelo", 1, String.Empty, String.Empty, 0, AddressOf MenuOpcion_Click, String.Empty, 1)
        TitleToolStrip = mToolstrip
        If mSeguimientoInicio > 0 Then
            mFormulario = Nombre
            mToolstrip = TitleToolStrip
            AppGlobals.AddToolStripButton(mFormulario, mToolstrip, StringTable.GetString(-943615089), 3, String.Empty, String.Empty, 0, AddressOf MenuOpcion_Click, String.Empty, 1)
            TitleToolStrip = mToolstrip
            mFormulario = Nombre
            mToolstrip = TitleToolStrip
            AppGlobals.AddToolStripButton(mFormulario, mToolstrip, StringTable.GetString(-943615073), 2, String.Empty, String.Empty, 0, AddressOf MenuOpcion_Click, String.Empty, 1)
            TitleToolStrip = mToolstrip
            ' Added hidden. CargarSeguimiento shows it when the agenda entry's activity type is
            ' TipVenta.
            AppGlobals.Functions.BotonVisible(TitleToolStrip, StringTable.GetString(-943615089), False, False)
        End If

        ' The alert panel stays hidden until a workflow type is picked on the canvas.
        AlertPanel.Hide()
        CargarPreimpresiones(DrataLor.Estructuras.dcTipoObjeto.LaborVenta)
    End Sub


    Private Sub CargarPreimpresiones(ByVal mTipoObjeto As DrataLor.Estructuras.dcTipoObjeto)
        AppGlobals.SetWorkflowObjectState(Me, mTipoObjeto)
    End Sub

    Private Sub MenuOpcion_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Dispatches on the clicked item's Name, which is the name given when the button was added
        ' in CargarObjetos.
        Dim mFormulario As String = CType(sender, ToolStripItem).Name

        If mFormulario = "Cancelar" Then
            ProcesarCaptura()

        ElseIf mFormulario = "Cerrar" Then
            Me.Close()

        ElseIf mFormulario = StringTable.GetString(-943663910) Then
            ' The follow-up window needs a client, so the click is ignored while none is chosen.
            If mClienteActual = 0 Then
                Exit Sub
            End If

            AppGlobals.OpenFormByName("Seguimiento", mEmpresaActual, mClienteActual, 2, 0, 0, 0, CType(0, DrataLor.Estructuras.dcTipoObjeto), Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

        ElseIf mFormulario = "Modelo" Then
            MostrarHistorialCliente()

        ElseIf mFormulario = StringTable.GetString(-943615073) Then
            Dim mMensaje As String = "Alerta"
            Dim mDetalle As String = String.Empty

            ' Any answer other than No continues. The agenda entry is then closed in cancel mode,
            ' so the document index passed is not written, its alerts are cancelled and the main
            ' session is reset.
            AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, mMensaje, 2, mDetalle), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Clave")
            If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

            ActualizarAgenda(mDocumentoModelo, True)

            CancelarAlertas()

            AppGlobals.ResetMainSession()
        ElseIf mFormulario = StringTable.GetString(-943615089) Then
            PreguntarAlgo()
        End If
    End Sub

    ''' <summary>
    ''' Opens the follow-up action window for the client, linked to this agenda entry, and waits for
    ''' it to close. Saving in that window closes this form through
    ''' AccionSeguimiento_VentanaGuardado.
    ''' </summary>
    Private Sub PreguntarAlgo()
        'Preguntar Algo
        Using mfAccion As New frm_acAccionSeguimiento
            With mfAccion
                .Cargar(mClienteActual, mEmpresaActual, 20, mClienteActual, 0, 0, DrataLor.Estructuras.dcTipoObjeto.Cliente, Nothing)
                .FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D
                .MaximizeBox = False
                .MinimizeBox = False

                AddHandler .VentanaGuardado, AddressOf AccionSeguimiento_VentanaGuardado

                .IndiceSeguimientoTip = mSeguimientoInicio

                AppGlobals.Functions.CentrarForma(Me, mfAccion)

                .ShowInTaskbar = False

                ' Shown modeless with this form as owner. The loop below pumps messages and sleeps
                ' until the child clears Abierto, which keeps both windows responsive while this
                ' one is disabled.
                .Show(Me)

                Habilitar(False)

                Do While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop
                Habilitar(True)

                ' The handler is detached before the Using block disposes the child, so this form
                ' holds no subscription to a disposed window.
                RemoveHandler .VentanaGuardado, AddressOf AccionSeguimiento_VentanaGuardado

            End With
        End Using
    End Sub

    Private Sub AccionSeguimiento_VentanaGuardado(ByVal mIndiceTip As Long, ByVal mIndiceComentario As Boolean)
        ' Cancelado is still True here, so closing raises Cancelar.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the follow-up history filtered by client, using the same wait-and-disable pattern as
    ''' PreguntarAlgo.
    ''' </summary>
    Private Sub MostrarHistorialCliente()
        'historial
        Using mfSeguimientoHistorial As New frm_acSeguimientoHistorial
            With mfSeguimientoHistorial
                .Cargar(mEmpresaActual, mClienteActual, mClienteActual, DrataLor.Estructuras.dcTipoObjeto.Cliente)
                AppGlobals.Functions.CentrarForma(Me, mfSeguimientoHistorial)
                .ShowInTaskbar = False
                .Show(Me)
                Habilitar(False)
                Do While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop
                Habilitar(True)
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Same as MostrarHistorialCliente, but filtered by this agenda entry with object type TipVenta
    ''' and no client.
    ''' </summary>
    Private Sub MostrarHistorialSeguimiento()
        'historial
        Using mfSeguimientoHistorial As New frm_acSeguimientoHistorial
            With mfSeguimientoHistorial
                .Cargar(mEmpresaActual, 0, mSeguimientoInicio, DrataLor.Estructuras.dcTipoObjeto.TipVenta)
                AppGlobals.Functions.CentrarForma(Me, mfSeguimientoHistorial)
                .ShowInTaskbar = False
                .Show(Me)
                Habilitar(False)
                Do While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop
                Habilitar(True)
            End With
        End Using
    End Sub

    Private Sub SelectStepButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectStepButton.Click
        ' The button passes its own name, which is the only case SeleccionarOpcion handles.
        SeleccionarOpcion(CType(sender, Button).Name)
    End Sub

    Private Sub SeleccionarOpcion(ByVal Nombre As String)
        'Seleccionar Flujo de trabajo.

        Dim mVentana As New Collection

        ' Forces the next Activated event to refit the window height.
        mTamanoAjustado = False

        Select Case Nombre
            Case "SelectStepButton"
                'Cambiar Flujo de Trabajo
                If mLineaFlujo Is Nothing Then Exit Sub

                Dim mSQLFlujoTrabajo1 As String
                Dim mSQLFlujoTrabajo2() As String

                mSQLFlujoTrabajo1 = StringTable.GetString(-943657976)

                ' The query is built around the current step index of the workflow line plus fixed
                ' codes. Each returned row adds one value to the selector filter started above.
                mSQLFlujoTrabajo2 = {StringTable.GetString(-943638058), _
                                     CStr(mLineaFlujo.IndicePasoFlujoTrabajo), _
                                     StringTable.GetString(-943670263), CStr(11), _
                                     StringTable.GetString(-943708889), CStr(9), _
                                     StringTable.GetString(-943660922), CStr(CByte(25)), _
                                     StringTable.GetString(-943660867)}

                Dim mTable As DataTable = AppGlobals.Connection.Consultar(String.Concat(mSQLFlujoTrabajo2), True)
                Using mTable
                    For Each mRow As DataRow In mTable.Rows
                        ' The same separator fragment used in CargarObjetos goes before each
                        ' value. If the query returns no rows, the filter holds only its opening
                        ' and closing fragments.
                        mSQLFlujoTrabajo1 = String.Concat(mSQLFlujoTrabajo1, StringTable.GetString(-943717017), CStr(mRow(StringTable.GetString(-943716875))))
                    Next
                End Using

                mSQLFlujoTrabajo1 = String.Concat(mSQLFlujoTrabajo1, StringTable.GetString(-943695351))

                ' Reference type 1 makes Seleccionados write the chosen step into
                ' SelectStepButton. The button's current Tag is passed as the preselected index.
                AppGlobals.General.SeleccionGeneral(AddressOf Habilitar, DrataLor.Estructuras.tsgTipoSeleccion.VentasOrigen, mEmpresaActual, 0, CLng(SelectStepButton.Tag), AddressOf Seleccionados, _
                                       True, 1, mSQLFlujoTrabajo1, Nothing, 0, _
                                       False, String.Empty, String.Empty, _
                                       Me, Nothing, False)

        End Select

        ' Disposes any celValores still in the collection, removing from the end so the remaining
        ' 1-based indices stay valid.
        Do While mVentana.Count > 0
            CType(mVentana(mVentana.Count), DrataLor.Estructuras.celValores).Dispose()
            mVentana.Remove(mVentana.Count)
        Loop
    End Sub


    ''' <summary>
    ''' Result callback for both selectors. An empty selection is ignored, and only the first
    ''' selected record is read.
    ''' </summary>
    Private Sub Seleccionados(ByVal mReferencia As Long, ByVal mTipoReferencia As Integer, ByVal mVentana As Collection, ByRef mAbortar As Boolean)
        If mVentana.Count = 0 Then Exit Sub

        Dim mRegistro As DrataLor.Estructuras.celValores = CType(mVentana.Item(1), DrataLor.Estructuras.celValores)
        Select Case mTipoReferencia
            Case 1
                'Flujo de Trabajo
                SelectStepButton.Text = mRegistro.ColN(1)
                SelectStepButton.Tag = mRegistro.Indice
            Case 2
                'Flujo Trabajo
                mClienteActual = mRegistro.Indice
        End Select
        mRegistro = Nothing
    End Sub

    Private Sub FlowCanvas_ItemSelected(ByVal mNombre As String, ByVal mTipoObjeto As DrataLor.Estructuras.dcTipoObjeto) Handles FlowCanvas.ItemSelected
        ' Read-only windows show the canvas but ignore selections.
        If mSoloLectura Then Exit Sub

        'Si cambio el elemento en el control
        Dim mMensaje As String = "Seleccionar"
        Dim mDetalle As String = String.Empty

        AlertLabel.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, mMensaje, 2, mDetalle) & StringTable.GetString(-943718069) & AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, mEmpresaActual, AppGlobals.Variables.TipoObjeto_FlujoTrabajo(mTipoObjeto))
        ' A previously built workflow line is disposed and the chosen step cleared, so a step from
        ' another type cannot carry over.
        If Not mLineaFlujo Is Nothing Then
            mLineaFlujo.Dispose()
            mLineaFlujo = Nothing
        End If

        SelectStepButton.Text = String.Empty
        SelectStepButton.Tag = 0

        mTipoFlujo = AppGlobals.Variables.TipoObjeto_FlujoTrabajo(mTipoObjeto)

        Dim mSQLBuscarDocumento() As String

        ' Looks up the client's existing document for this enterprise and workflow type.
        mSQLBuscarDocumento = {StringTable.GetString(-943615031), mEmpresaActual, StringTable.GetString(-943703643), mClienteActual, StringTable.GetString(-943615474), CByte(mTipoFlujo)}

        Dim mTabla As DataTable = AppGlobals.Connection.Consultar(String.Concat(mSQLBuscarDocumento), True)
        Using mTabla
            If mTabla.Rows.Count > 0 Then
                Dim mFila As DataRow = mTabla.Rows(0)

                ' A document with no elaborating user gets the current user written as Modifico.
                ' The checks below still use the values read before this update.
                If CLng(mFila(StringTable.GetString(-943700557))) = 0 Then 'Tiene que modificar la ficha porque no tiene quien elaboro
                    AppGlobals.Connection.Ejecutar("UPDATE DocumentoModelo SET Modifico ='" & CStr(LicenseManager.CurrentUser.ID) & StringTable.GetString(-943703865) & CStr(CLng(mFila(StringTable.GetString(-943717056)))), False)
                End If

                ' Blocks the user only when another user elaborated the document and the current
                ' user neither elaborated nor modified it. With Elaboro 4, Modifico 0 and user 9,
                ' the user is blocked. With Elaboro 0, the last condition is false and the
                ' document opens.
                If CLng(mFila(StringTable.GetString(-943700557))) <> LicenseManager.CurrentUser.ID And CLng(mFila("Modifico")) <> LicenseManager.CurrentUser.ID And CLng(mFila(StringTable.GetString(-943700557))) > 0 Then
                    'El flujo de trabajo no lo ha elaborado y ya tiene quien lo elaboro. Mensaje de bloqueo.
                    mMensaje = "Alerta"
                    mDetalle = String.Empty
                    ' The # in the message text is replaced with the elaborating user's name.
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, mMensaje, 1, mDetalle).Replace(Chr(35), AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(mFila(StringTable.GetString(-943700557))))), MsgBoxStyle.Information, "Clave")
                    Exit Sub
                End If

                ' An existing document is reopened instead of creating a new one. The agenda entry
                ' is linked to it, alerts are cancelled, the document window opens and this form
                ' closes with Cancelado still True.
                ActualizarAgenda(CLng(mFila(StringTable.GetString(-943717056))), False)

                CancelarAlertas()

                AppGlobals.Functions.DarFoco(AppGlobals.OpenFormByName("Documento", mEmpresaActual, CLng(mFila(StringTable.GetString(-943717056))), 30, 0, 0, 0, CType(0, DrataLor.Estructuras.dcTipoObjeto), Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0), False)

                Close()
                Exit Sub
            End If

            ' Reached only when no document exists, so the capture branch below runs.
            mDocumentoModelo = 0

        End Using

        'Pasar a Etapa Captura
        If mDocumentoModelo = 0 Then
            AlertPanel.Show()
            ' Starts the workflow line at the EsfuerzoVentas phase and Inicio stage for the
            ' client, then immediately asks for a step.
            mLineaFlujo = New DrataLor.clsLineaFlujoTrabajo(mEmpresaActual, mTipoFlujo, DrataLor.Estructuras.flFase.EsfuerzoVentas, DrataLor.Estructuras.flEtapa.Inicio, DrataLor.Estructuras.dcTipoObjeto.Cliente, mClienteActual, AppGlobals.Connection)
            SeleccionarOpcion(SelectStepButton.Name)
        Else
            SelectStepButton.Text = String.Empty
            SelectStepButton.Tag = 0
            AlertPanel.Hide()
        End If
    End Sub


    ''' <summary>
    ''' Creates the document for the chosen type and step, records the first step and closes the
    ''' window. It returns False when there is no workflow line, in read-only mode or when required
    ''' fields are still missing.
    ''' </summary>
    Private Function ProcesarCaptura() As Boolean
        If mLineaFlujo Is Nothing Then Exit Function 'Si no tiene paso.

        If mSoloLectura Then Exit Function

        ' When a document already exists and the window came from an agenda entry, it is only
        ' reopened. The method returns True without inserting a row or closing the form.
        If mDocumentoModelo > 0 And mSeguimientoInicio > 0 Then
            ActualizarAgenda(mDocumentoModelo, False)
            CancelarAlertas()

            AppGlobals.Functions.DarFoco(AppGlobals.OpenFormByName("Documento", mEmpresaActual, mDocumentoModelo, 30, 0, 0, 0, CType(0, DrataLor.Estructuras.dcTipoObjeto), Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0), False)

            Return True
        End If

        'Validar que los Campos existan cuando se haya Seleccionado un tipo
        Dim mMensaje As String = String.Empty
        ' Repeats the required-field check while the missing-fields window asks to retry. If the
        ' first check lists missing fields, the user fills them and retries, and the second check
        ' returns empty, the loop ends. Closing without retry returns False.
        Do
            mMensaje = AppGlobals.Connection.ValidarCamposRequeridosProceso(mEmpresaActual, DrataLor.Estructuras.dcTipoObjeto.PasoFlujoTrabajo, mLineaFlujo.IndicePasoFlujoTrabajo, mClienteActual, 0)

            If mMensaje.Length > 0 Then
                Using mfCamposFaltantes As New frm_clCampoFaltante
                    With mfCamposFaltantes
                        .Cargar(mMensaje, mClienteActual, mEmpresaActual, True)

                        AppGlobals.Functions.CentrarForma(Me, mfCamposFaltantes)
                        .ShowInTaskbar = False
                        .Show(Me)

                        Habilitar(False)

                        Do While .Abierto
                            Application.DoEvents()
                            Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                        Loop

                        Habilitar(True)

                        If .Reintentar Then Continue Do

                    End With
                    Return False
                End Using
            End If

            Exit Do

        Loop Until mMensaje.Length = 0

        Dim mTablaCliente As DataTable

        Dim mFechaServidor As Date = AppGlobals.Connection.HoraServidor

        Dim mIndiceNomina As Long = 0
        Dim mIndiceMovimiento As Long = 0

        ' Payroll and bank-movement indexes are copied from the agenda entry. This assumes the
        ' entry with that Indice exists, since Rows(0) is read directly.
        If mSeguimientoInicio > 0 Then
            'Buscar Indice Local
            mTablaCliente = AppGlobals.Connection.Consultar("Select Indice,IndiceNomina,IndiceMovimientoBancario From Agenda Where Indice =" & CStr(mSeguimientoInicio), True)
            Using mTablaCliente
                Dim mFila As DataRow = mTablaCliente.Rows(0)
                mIndiceNomina = CLng(mFila("IndiceNomina"))
                mIndiceMovimiento = CLng(mFila(StringTable.GetString(-943615385)))
                mFila = Nothing
            End Using
        End If

        ' The form is disabled and marked busy for the whole transaction. The previous cursor
        ' message is kept so it can be restored on either path.
        Me.Enabled = False

        Dim mMensajeCursor As String = AppGlobals.SetFormBusy(Me, True, String.Empty, String.Empty)

        ' The document insert, agenda update, step capture, alert cancellation and client rotation
        ' are committed or rolled back together.
        AppGlobals.Connection.Ejecutar("BEGIN TRANSACTION", False)
        Try

        mTablaCliente = AppGlobals.Connection.Consultar("Select * From DocumentoModelo", "Cancelar", True, True)

        Using mTablaCliente
            Dim mFila As DataRow
            ' The new row gets the table's default values first, then the fields set here override
            ' them.
            mFila = mTablaCliente.NewRow
            mTablaCliente.Rows.Add(mFila)
            AppGlobals.Connection.ValoresPredeterminados(mTablaCliente, mFila)
            mFila.Item("IndiceEmpresa") = mEmpresaActual
            mFila.Item(StringTable.GetString(-943716875)) = mClienteActual
            mFila.Item(StringTable.GetString(-943662848)) = CLng(SelectStepButton.Tag)
            mFila.Item(StringTable.GetString(-943700557)) = LicenseManager.CurrentUser.ID

            mFila.Item(StringTable.GetString(-943714839)) = mFechaServidor
            mFila.Item(StringTable.GetString(-943714845)) = mFechaServidor.Date
            mFila.Item("HoraCaptura") = AppGlobals.FormatDateText(mFechaServidor)
            mFila.Item(StringTable.GetString(-943704649)) = mTipoFlujo
            mFila.Item("IndiceNomina") = mIndiceNomina
            mFila.Item(StringTable.GetString(-943640443)) = mIndiceMovimiento

            ' Saved before Indice is read, because the generated index is only available after the
            ' save. ActualizarAgenda and CapturarPaso both need it.
            AppGlobals.Connection.Guardar("Cancelar", True)

            mDocumentoModelo = CLng(mFila.Item(StringTable.GetString(-943717056)))
            mFila = Nothing

        End Using

        ActualizarAgenda(mDocumentoModelo, False)

        'Mover a Capturar el paso
        CapturarPaso()

        CancelarAlertas()

        ' Assigns client rotation for this workflow type at its start, inside the same
        ' transaction.
        ClientRotationService.AsignarRotacionCliente(mEmpresaActual, mTipoFlujo, DrataLor.Estructuras.grRotacionCliente.PorInicio, mClienteActual, 0, AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, mEmpresaActual, mTipoFlujo), AppGlobals.Connection)

        AppGlobals.Connection.Ejecutar("COMMIT TRANSACTION", False)
        Catch
            ' After a rollback, mDocumentoModelo returns to 0, so a later attempt inserts again
            ' instead of taking the reopen path above. The exception is rethrown to the caller.
            AppGlobals.Connection.Ejecutar("ROLLBACK TRANSACTION", False)
            mDocumentoModelo = 0
            AppGlobals.SetFormBusy(Me, False, mMensajeCursor, String.Empty)
            Me.Enabled = True
            Throw
        End Try
        AppGlobals.SetFormBusy(Me, False, mMensajeCursor, String.Empty)
        AppGlobals.ResetMainSession()

        ' Opens the capture window only when CapturarPaso recorded a step and the workflow line's
        ' activity type has value 0. The flag is cleared so the window opens at most once.
        If mAbrirCaptura And mLineaFlujo.TipoActividad = CType(0, DrataLor.Estructuras.acTipoActividad) Then
            mAbrirCaptura = False
            AppGlobals.OpenFormByName(StringTable.GetString(-943663948), mEmpresaActual, mLineaFlujo.IndiceProcesoLineaFlujoTrabajo, 0, 0, 1, 0, CType(0, DrataLor.Estructuras.dcTipoObjeto), mLineaFlujo, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If
        ' Marks the close as a successful capture, so FormClosing does not raise Cancelar.
        Cancelado = False
        Me.Close()

    End Function

    ''' <summary>
    ''' Does nothing without an agenda entry. Otherwise, unless cancelling, it links the entry to
    ''' the document as a LaborVenta and sets a field to 1. It saves and then deletes the agenda
    ''' entry, so in cancel mode the save carries no field changes.
    ''' </summary>
    Private Sub ActualizarAgenda(ByVal mIndiceDocumento As Long, ByVal mCancelarAgenda As Boolean)
        Dim mFila As DataRow

        If mSeguimientoInicio > 0 Then
            Using mTablaCliente As DataTable = AppGlobals.Connection.Consultar("Select * From Agenda Where Indice =" & CStr(mSeguimientoInicio), "Cancelar", True, True)
                mFila = mTablaCliente.Rows(0)
                If mCancelarAgenda = False Then
                    mFila.Item(StringTable.GetString(-943700982)) = mIndiceDocumento
                    mFila.Item("TipoObjeto") = DrataLor.Estructuras.dcTipoObjeto.LaborVenta
                    mFila.Item(StringTable.GetString(-943715301)) = 1
                End If

                mFila = Nothing

                AppGlobals.Connection.Guardar("Cancelar", True)
            End Using

            AppGlobals.Connection.BorrarAgenda(mSeguimientoInicio, DrataLor.Estructuras.dcTipoObjeto.Seguimiento)
        End If

    End Sub

    ''' <summary>
    ''' Cancels pending alerts for the client only when a count query finds any. The filter matches
    ''' the client index against both the client field and IndiceProcesoLineaFlujoTrabajo, plus a
    ''' fixed code and the current user as EstadoBase.
    ''' </summary>
    Private Sub CancelarAlertas()
        'Cancelar Alertas
        Using mTablaAlerta As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943615270) & CStr(mEmpresaActual) & StringTable.GetString(-943703643) & CStr(mClienteActual) & " And IndiceProcesoLineaFlujoTrabajo=" & CStr(mClienteActual) & StringTable.GetString(-943708889) & CStr(2) & " And EstadoBase = " & CStr(LicenseManager.CurrentUser.ID), True)
            If CLng(mTablaAlerta.Rows(0)("TotalRegistro")) > 0 Then
                Using mTablaDocumento As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943612616) & CStr(mEmpresaActual) & StringTable.GetString(-943703643) & CStr(mClienteActual) & " And IndiceProcesoLineaFlujoTrabajo=" & CStr(mClienteActual) & StringTable.GetString(-943708889) & CStr(2) & " And EstadoBase = " & CStr(LicenseManager.CurrentUser.ID), "Cancelar", True, True)
                    ' Each matching row's agenda entry is deleted and a field is set to 1. All
                    ' rows are then saved in one call.
                    For Each mRowDocumento As DataRow In mTablaDocumento.Rows
                        AppGlobals.Connection.BorrarAgenda(CLng(mRowDocumento(StringTable.GetString(-943717056))), DrataLor.Estructuras.dcTipoObjeto.Seguimiento)
                        mRowDocumento(StringTable.GetString(-943715301)) = 1
                    Next

                    AppGlobals.Connection.Guardar("Cancelar", True)
                End Using

            End If
        End Using
    End Sub

    ''' <summary>
    ''' Records the workflow line's first step for the new document. It runs inside
    ''' ProcesarCaptura's transaction, so a failure here also undoes the document insert.
    ''' </summary>
    Private Sub CapturarPaso()
        'Capturar el paso en el que se encuentra el objeto
        If Not mLineaFlujo.SinProceso Then
            Dim mFechaCaptura As Date = AppGlobals.Connection.HoraServidor
            mLineaFlujo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
            mLineaFlujo.IndiceCliente = mClienteActual
            mLineaFlujo.IndiceDocumentoModelo = mDocumentoModelo
            ' The step is saved as Revisado at server time by the current user. The line is linked
            ' to the document before the process advances.
            mLineaFlujo.GuardarPaso(mDocumentoModelo, mFechaCaptura, LicenseManager.CurrentUser.ID, DrataLor.Estructuras.flEstadoPaso.Revisado, 1, String.Empty, True, False, 0, False, False, True)
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943612550) & CStr(mLineaFlujo.IndiceLineaFlujoTrabajo) _
                            & StringTable.GetString(-943703865) & CStr(mDocumentoModelo) & StringTable.GetString(-943703518), False)
            mLineaFlujo.AvanzarProceso(True, mFechaCaptura, False, 0, False, False)

            ' Set only after the step is saved and the process advanced, so ProcesarCaptura opens
            ' the capture window only for a recorded step.
            mAbrirCaptura = True

            ' Adds a process row of type LaborVenta with the chosen step from Tag, activity
            ' InicioLaborVenta and the line's sub-line.
            Using mTablaProcesoLineaFlujoTrabajo As DataTable = AppGlobals.Connection.Consultar("ProcesoLineaFlujoTrabajo", "Cancelar", True, True)
                Dim mFila As DataRow
                mFila = mTablaProcesoLineaFlujoTrabajo.NewRow
                mTablaProcesoLineaFlujoTrabajo.Rows.Add(mFila)
                AppGlobals.Connection.ValoresPredeterminados(mTablaProcesoLineaFlujoTrabajo, mFila)
                mFila.Item("IndiceEmpresa") = mEmpresaActual
                mFila.Item(StringTable.GetString(-943716875)) = mClienteActual
                mFila.Item(StringTable.GetString(-943700982)) = mDocumentoModelo
                mFila.Item("TipoObjeto") = DrataLor.Estructuras.dcTipoObjeto.LaborVenta
                mFila.Item(StringTable.GetString(-943714825)) = LicenseManager.CurrentUser.ID
                mFila.Item(StringTable.GetString(-943715301)) = 1
                mFila.Item(StringTable.GetString(-943700953)) = CLng(SelectStepButton.Tag)
                mFila.Item(StringTable.GetString(-943700943)) = DrataLor.Estructuras.acTipoActividad.InicioLaborVenta
                mFila.Item("IndiceSubLineaFlujoTrabajo") = mLineaFlujo.IndiceSubLinea
                AppGlobals.Connection.Guardar("Cancelar", True)

            End Using

        End If
    End Sub

    Private Sub CargarCliente()
        If mClienteActual > 0 Then
            mDatosCliente = New DrataLor.Estructuras.celCliente
            AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, mDatosCliente, mClienteActual, False, mEmpresaActual, 0)

            ' Keeps the window title up to its first hyphen and appends the client's business
            ' name. "Flujo - Anterior" becomes "Flujo -" plus the name. The title must contain a
            ' hyphen, since InStr returns 0 otherwise and Substring gets a negative length.
            Me.Text = Me.Text.Substring(0, InStr(Me.Text, "-") - 1) & "-" & mDatosCliente.RazonSocial

            CargarClasificaciones()

        End If
    End Sub

    ''' <summary>
    ''' Lists the client's work groups in NoteLabel and hides the label when there are none.
    ''' </summary>
    Private Sub CargarClasificaciones()
        'Buscar Clasificaciones
        Dim mSQLClasificaciones() As String
        mSQLClasificaciones = {StringTable.GetString(-943612519), CStr(CByte(1)), _
                               StringTable.GetString(-943612427), CStr(2), _
                               StringTable.GetString(-943680313), CStr(mEmpresaActual), _
                               StringTable.GetString(-943612903), CStr(mClienteActual), _
                               StringTable.GetString(-943612883)}

        Dim mTablaClasificaciones As DataTable = AppGlobals.Connection.Consultar(String.Concat(mSQLClasificaciones), True)

        Using mTablaClasificaciones
            NoteLabel.Text = String.Empty
            For Each mRowClasificaciones As DataRow In mTablaClasificaciones.Rows
                ' Joins the Descripcion values with commas. Rows "A" and "B" produce "Grupo(s)
                ' trabajo: A, B".
                If NoteLabel.Text.Length > 0 Then NoteLabel.Text = String.Concat(NoteLabel.Text, ", ")

                NoteLabel.Text = String.Concat(NoteLabel.Text, CStr(mRowClasificaciones("Descripcion")))
            Next

            If NoteLabel.Text.Length > 0 Then
                'Mostrar Clasificacion
                NoteLabel.Text = String.Concat("Grupo(s) trabajo: ", NoteLabel.Text)
                NoteLabel.Show()
            Else
                NoteLabel.Hide()
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Fills the details panel from the agenda entry and toggles the products and history buttons
    ''' from two count queries. It reads Rows(0) directly, so the entry is assumed to exist.
    ''' </summary>
    Private Sub CargarSeguimiento()
        If mSeguimientoInicio = 0 Then
            DetailsPanel.Hide()
            Exit Sub
        End If
        DetailsPanel.Show()

        Using mTable As DataTable = AppGlobals.Connection.Consultar("Select * From Agenda WHere Indice = " & CStr(mSeguimientoInicio), True)
            Dim mFila As DataRow = mTable.Rows(0)

            UserNameLabel.Text = AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(mFila(StringTable.GetString(-943714825))))
            DateLabel.Text = AppGlobals.Functions.Formato(CDate(mFila(StringTable.GetString(-943714845))), DrataLor.Estructuras.tvTipoCampo.FechaHoraLargo, 0, True, False)
            ModifiedDateLabel.Text = AppGlobals.Functions.Formato(CDate(mFila("TerminoInicio")), DrataLor.Estructuras.tvTipoCampo.FechaHoraLargo, 0, True, False)
            FirstInfoTextBox.Text = CStr(mFila(StringTable.GetString(-943704649)))
            SecondInfoTextBox.Text = CStr(mFila("Etapa"))
            DescriptionTextBox.Text = CStr(mFila("Tema"))
            CommentsTextBox.Text = CStr(mFila("Resumen"))

            Dim mActividadTipo As Byte = CByte(mFila(StringTable.GetString(-943700943)))
            ' Only a TipVenta activity shows the details title and reveals the toolbar button that
            ' CargarObjetos added hidden.
            Select Case CType(mActividadTipo, DrataLor.Estructuras.acTipoActividad)
                Case DrataLor.Estructuras.acTipoActividad.TipVenta

                    DetailsTitleLabel.Show()

                    AppGlobals.Functions.BotonVisible(TitleToolStrip, StringTable.GetString(-943615089), True, True)

                Case Else
                    DetailsTitleLabel.Hide()
            End Select

            'Asignar propietario
            Dim mIndiceUsuarioEjecuta As Long = CLng(mFila(StringTable.GetString(-943615385)))
            ' An executor index of 0 means no assigned person, so the assignment panel is hidden.
            If mIndiceUsuarioEjecuta = 0 Then
                AssignedPanel.Hide()
            Else
                AssignedPanel.Show()
                AssignedCaptionLabel.Text = AppGlobals.Variables.MostrarPersonal(AppGlobals.Connection, CLng(mFila(StringTable.GetString(-943615385))))
            End If

            mFila = Nothing
        End Using

        Using mTable As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943612748) & CStr(mSeguimientoInicio), True)
            Dim mFila As DataRow = mTable.Rows(0)
            ' The products button appears only when the count query for this agenda entry returns
            ' at least one record.
            If CLng(mFila("TotalRegistro")) > 0 Then
                ProductsButton.Show()
            Else
                ProductsButton.Hide()
            End If
            mFila = Nothing
        End Using

        'Objeto
        Dim mSQLObjetoSeguimiento() As String
        ' Counts related follow-up objects for this enterprise and entry. The history button is
        ' shown only for a non-zero count.
        mSQLObjetoSeguimiento = {StringTable.GetString(-943612157), CStr(mEmpresaActual), StringTable.GetString(-943612066), CStr(mSeguimientoInicio), StringTable.GetString(-943708889), CStr(77)}
        Using mTable As DataTable = AppGlobals.Connection.Consultar(String.Concat(mSQLObjetoSeguimiento), True)
            Dim mFila As DataRow = mTable.Rows(0)
            If CLng(mFila("TotalRegistro")) > 0 Then
                HistoryButton.Show()
            Else
                HistoryButton.Hide()
            End If
            mFila = Nothing
        End Using

    End Sub

    Private Sub ProductsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProductsButton.Click
        ' Shows the entry's products in a child window, using the same wait-and-disable pattern as
        ' the history windows.
        Using mfSeguimientoProducto As New frm_acSeguimientoProducto
            With mfSeguimientoProducto
                .Cargar(mEmpresaActual, mSeguimientoInicio)
                AppGlobals.Functions.CentrarForma(Me, mfSeguimientoProducto)
                .ShowInTaskbar = False
                .Show(Me)
                Habilitar(False)
                Do While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop
                Habilitar(True)
            End With
        End Using
    End Sub

    Private Sub frm_clFlujoTrabajo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Paired with FormClosing, which sets the flag back to False.
        AppGlobals.IsLoggedIn = True
    End Sub

    ''' <summary>
    ''' Also passed as the enable callback to SeleccionGeneral. The IsDisposed check matters because
    ''' Cargar may dispose the form after a cancelled client selection.
    ''' </summary>
    Private Sub Habilitar(ByVal e As Boolean)
        If Me.IsDisposed Then Exit Sub

        ' Only the content panel and toolbar are toggled, so the form itself keeps receiving
        ' messages while a child window is open.
        ContentPanel.Enabled = e
        TitleToolStrip.Enabled = e

    End Sub

    Private Sub HistoryButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HistoryButton.Click
        ' Opens the follow-up history for this agenda entry rather than for the client.
        MostrarHistorialSeguimiento()
    End Sub
End Class
