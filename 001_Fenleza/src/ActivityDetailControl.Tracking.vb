' Records a follow-up activity and runs the dialogs of the activity detail control. SaveTracking
' sets the matching open activities (Estado 0) of the same type to Estado 1, then inserts a new
' AC_Actividad row built from control fields and button Tag values. For some object and activity
' types it also schedules an agenda entry and saves the product tracking form, and it ends by
' reporting the outcome through the activity provider callback. The history, authorization, date
' and quotation forms are shown modeless and polled with DoEvents until they close, with the busy
' callback sent False before the wait and True after it. Button Tags hold the state shared between
' these methods: the date picker writes dates into them and SaveTracking reads them back.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public NotInheritable Class ActivityDetailControl
    Inherits System.Windows.Forms.UserControl

#Region "Declaraciones"

#End Region

    'Inserta la actividad en AC_Actividad.
    Private Function SaveTracking() As Boolean

        Dim r As DataRow
        Dim idActividad As Long
        Dim dFechaEstado As DateTime
        Dim idAsignado As IdAssignedCallback
        Dim proveedor As ActivitySource

        ' The secondary button's Tag must already hold a date, which OnDateSelected writes for
        ' option 1. The same value sets the start fields, the agenda date and the provider
        ' callback below.
        dFechaEstado = GetButtonSecondary().Tag
        ' For a contact whose _objectId is still 0, the IdCallback listener gets the object id and
        ' the scheduled user taken from the tertiary button's Tag.
        If Me._currentObjectType = dcTipoObjeto.Contacto And Me._objectId = 0 Then
            idAsignado = Me.IdCallbackEvent
            If Not idAsignado Is Nothing Then idAsignado(Me._objectId, CLng(GetButtonTertiary().Tag))
        End If

        'Antes de crear el evento, cerrar actividades anteriores del contacto
        Using tbFechas As DataTable = AppGlobals.Connection.Consultar("SET DATEFORMAT DMY " & vbCrLf & "SELECT * FROM AC_Actividad A WITH(NOLOCK) " & vbCrLf & "WHERE A.IndiceEmpresa = " & Me._clientId2 & " AND A.IndiceContraparte = " & Me._clientId & " AND A.IndiceContacto = " & Me._objectId & " AND IndiceTipoContacto = " & Me._objectType & " AND A.Estado = 0 " & vbCrLf & "AND A.IndiceTipoActividad = " & CLng(GetButtonTertiary().Tag) & vbCrLf, "acActividad", True, True)
            ' The query limits rows to this company, counterpart, contact, contact type and the
            ' scheduled user's activity type, so only those open rows move from Estado 0 to 1.
            For Each r In tbFechas.Rows
                r("Estado") = 1
            Next
            ' These changes are saved before the same table name "acActividad" is queried again
            ' for the new row.
            AppGlobals.Connection.Guardar("acActividad", True)
        End Using


        idActividad = 0
        ' The WHERE 1 = 0 condition returns no rows but keeps the table's columns, giving an empty
        ' table for the single new row.
        Using otActividadNueva As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM AC_Actividad WITH(NOLOCK) WHERE 1 = 0", "acActividad", True, True)
            r = otActividadNueva.NewRow
            otActividadNueva.Rows.Add(r)
            ' Defaults are applied first, so every explicit assignment below overrides them.
            AppGlobals.Connection.ValoresPredeterminados(otActividadNueva, r)
            r("IndiceEmpresa") = Me._clientId2
            r("IndiceContraparte") = Me._clientId
            r("IndiceContacto") = Me._objectId
            r("IndiceTipoContacto") = Me._objectType
            r("FechaInicio") = dFechaEstado
            r("FechaInicioDate") = dFechaEstado.Date
            r("FechaInicioHHMM") = AppGlobals.FormatDateText(dFechaEstado)
            r("IndiceEjecutivoComercial") = LicenseManager.CurrentUser.ID
            r("IndiceUsuarioProgramado") = CLng(GetButtonTertiary().Tag)
            ' With one click the row starts open (Estado 0). Any other count gives 2, so
            ' _clickCount = 2 stores 2.
            r("Estado") = CByte(IIf(Me._clickCount = 1, 0, 2))
            Select Case Me._currentObjectType
                Case Estructuras.dcTipoObjeto.SeguimientoProyecto
                    ' A project follow-up of type CuentaEmpresa always starts open. If no
                    ' assistant was chosen, the current user becomes the responsible user, and
                    ' _assistantId keeps that value for later saves.
                    If Me._activityType = Estructuras.acTipoActividad.CuentaEmpresa Then
                        r("Estado") = 0
                        If Me._assistantId = 0 Then Me._assistantId = LicenseManager.CurrentUser.ID
                        r("IndiceUsuarioResponsable") = Me._assistantId
                    End If
            End Select
            r("IndiceProceso") = CLng(GetButtonQuaternary().Tag)
            ' The stored value is the seconds since the control's creation date. For example,
            ' created at 10:00:00 and saved at 10:02:30 gives 150.
            r("TiempoAcumuladoCuenta") = DateDiff(DateInterval.Second, Me._creationDate, Now)
            ' A creation date later than Now would give a negative value, so it is clamped to 0.
            If CInt(r("TiempoAcumuladoCuenta")) < 0 Then r("TiempoAcumuladoCuenta") = 0
            r("IndiceUsuarioCaptura") = LicenseManager.CurrentUser.Nombre
            r("DiasPlazoCierre") = Me.DiasCierre
            ' With details hidden, the close deadline equals the start, so the activity has no
            ' separate deadline.
            If Not Me._detailsVisible Then
                'It´s open end
                r("FechaPlazoCierre") = r("FechaInicio")
                r("FechaPlazoCierreDate") = CDate(r("FechaInicio")).Date
            Else
                'Use what the user has chosen
                r("FechaPlazoCierre") = CDate(GetButtonFirst().Tag)
                r("FechaPlazoCierreDate") = CDate(GetButtonFirst().Tag).Date
                Me._activityType = Estructuras.acTipoActividad.ContactoCuentaEmpresa
            End If

            r("IndiceTipoActividad") = Me._activityType
            r("IndiceTipoActividadEspecifica") = CLng(GetButtonThird().Tag)

            r("PermitirReAbrirProducto") = 1

            If Me._lastUpdateId > 0 Then
                r("PermitirReAbrirProducto") = 1
            End If

            ' Quotation activities linked to a selected entity (_lastUpdateId > 0) are stored as
            ' CotizacionClienteSeguimientoProyecto. Only the column changes; _activityType keeps
            ' its value.
            If (Me._activityType = Estructuras.acTipoActividad.CotizacionSeguimientoProyecto Or Me._activityType = Estructuras.acTipoActividad.CotizacionExtraSeguimientoProyecto) And Me._lastUpdateId > 0 Then
                r("IndiceTipoActividad") = Estructuras.acTipoActividad.CotizacionClienteSeguimientoProyecto
            End If

            ' This call runs after all explicit assignments, so anything it writes into the row
            ' takes precedence over them.
            AppGlobals.Connection.GuardarCamposVentana(Me, Me.FieldCollection, otActividadNueva, "acActividad", False)

            AppGlobals.Connection.Guardar("acActividad", True)
            ' The ID is read only after Guardar, so the new key has to come back from the save.
            ' idActividad then links the UPDATE and the agenda calls below.
            idActividad = r("ID")
            r = Nothing


            If Me._lastUpdateId > 0 Then
                ' On the quotation row matching the new activity, product group 8 and the selected
                ' entity ID, this sets IndiceActividadCuentaEmpresa to the current user's ID.
                AppGlobals.Connection.Ejecutar("UPDATE AC_Cotizacion SET IndiceActividadCuentaEmpresa = " & Format(LicenseManager.CurrentUser.ID) & " WHERE IndiceActividad = " & idActividad & " AND IndiceGrupoProducto = " & 8 & " AND ID = " & Me._lastUpdateId, False)
            End If
        End Using

        'Si el seguimiento es el del proyecto crear actividad de seguimiento para el usuario (Cuenta-Empresa) designado como responsable del seguimiento
        Select Case Me._currentObjectType
            Case Estructuras.dcTipoObjeto.SeguimientoProyecto
                Select Case Me._activityType
                    Case Estructuras.acTipoActividad.CuentaEmpresa
                        ' If an earlier agenda entry exists, its dependent rows in C_Actividad,
                        ' AC_Actividad and AC_ProductoActividad and the agenda entry itself are
                        ' deleted before the new entry is scheduled.
                        If Me._agendaId > 0 Then
                            AppGlobals.Connection.Ejecutar("DELETE FROM C_Actividad WHERE IndiceActividadOrigen = " & idActividad & " AND IndiceTipoActividadCRM = " & Estructuras.dcTipoObjeto.ContactoCuentaEmpresa & " AND IndiceTipoActividadCRMOrigen = " & Me._agendaId, False)
                            AppGlobals.Connection.Ejecutar("DELETE FROM AC_Actividad WHERE IndiceTipoActividadOrigen = " & idActividad & " AND IndiceTipoActividad = " & Me._agendaId, False)
                            AppGlobals.Connection.Ejecutar("DELETE FROM AC_ProductoActividad WHERE IndiceActividad = " & idActividad & " AND IndiceTipoActividad = " & Me._agendaId & " AND IndiceTipoContacto = " & Estructuras.dcTipoObjeto.ContactoCuentaEmpresa, False)
                            AppGlobals.Connection.BorrarAgenda(Me._agendaId, dcTipoObjeto.Actividad)
                        End If
                        ' The agenda text ends with the scheduled user's ID from the tertiary
                        ' button's Tag.
                        AppGlobals.Connection.ProgramarAgenda(Me._clientId2, idActividad, dcTipoObjeto.Actividad, dFechaEstado, "Seguimiento a Proyecto de Producto " & CLng(Me.GetButtonTertiary().Tag), String.Empty, 1, dcTipoObjeto.ContactoCuentaEmpresa, dcTipoObjeto.ContactoCuentaEmpresa, Me._clientId)
                        ' The product tracking form is saved under the new activity ID only when
                        ' it is open and reports changes.
                        If Not Me._productTracking Is Nothing Then
                            If Me._productTracking.Modificado Then
                                Me._productTracking.Guardar(idActividad)
                            End If
                        End If


                End Select
        End Select

        'Crear el evento en la agenda del usuario o acumular el tiempo
        proveedor = Me.ActivityProviderEvent
        ' With two clicks the listener gets (1, Realizado); otherwise it gets (0, EnProceso). Both
        ' carry the start date.
        If Not proveedor Is Nothing Then proveedor(IIf(Me._clickCount = 2, 1, 0), IIf(Me._clickCount = 2, flEstadoPaso.Realizado, flEstadoPaso.EnProceso), dFechaEstado, True)
        Return True
    End Function

    Private Sub UpdateElapsedLabel(ByVal sender As Object, ByVal e As System.EventArgs) Handles refreshTimer.Tick
        ' Each timer tick shows the seconds elapsed since creation, formatted as minutes.
        GetLabelFifteenth().Text = AppGlobals.Functions.MostrarTiempo(DateDiff(DateInterval.Second, Me._creationDate, Now), Estructuras.grTipoTiempo.Minutos)
    End Sub

    'deCuenta = Si es True se abre el historial de la cuenta; si es False, el del contacto.
    Private Sub OpenHistory(ByVal deCuenta As Boolean)
        Dim fHist As frm_acSeguimientoHistorial
        Dim iEscuchar As BoolValueHandler
        Using frm As New frm_acSeguimientoHistorial
            fHist = frm
            If deCuenta Then
                ' For the account history, _clientId is passed as both counterpart and contact,
                ' with type Cuenta.
                fHist.Cargar(Me._clientId2, Me._clientId, Me._clientId, dcTipoObjeto.Cuenta)
            Else
                fHist.Cargar(Me._clientId2, Me._clientId, Me._objectId, Me._objectType)
            End If

            fHist.AplicarEventoCotizacion(Me._quoteHandler)

            AppGlobals.Functions.CentrarForma(Me.FindForm, frm)

            ' The form is shown modeless, and the loop below keeps this method waiting until the
            ' form's Abierto flag turns false. Only then does the Using block dispose it.
            fHist.Show(Me.FindForm)
            iEscuchar = Me.BusyCallbackEvent

            ' Listeners are told the control is busy (False) while the history is open and are
            ' released (True) after it closes.
            If Not iEscuchar Is Nothing Then iEscuchar(False)

            Do While fHist.Abierto
                Windows.Forms.Application.DoEvents()
                ' The sleep between DoEvents calls keeps the wait loop from spinning the CPU.
                System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
            Loop

            ' The callback is read again because listeners may have changed while the form was
            ' open.
            iEscuchar = Me.BusyCallbackEvent
            If Not iEscuchar Is Nothing Then iEscuchar(True)
            fHist = Nothing
        End Using

    End Sub


    ''' <summary>
    ''' When authorization arrives, the step is marked done and the conclusion is cleared.
    ''' ConclusionSeguimiento then returns 0 and the start-date button is enabled.
    ''' </summary>
    Public Sub OnAuthorizationGranted()
        Me._stepState = flEstadoPaso.Realizado
        GetButtonQuaternary().Tag = 0
        GetButtonQuaternary().Text = String.Empty
        GetButtonSecondary().Enabled = True
    End Sub

    Private Sub RequestAuthorization(ByVal tipoObjeto As Estructuras.dcTipoObjeto)
        Dim linea As New clsLineaFlujoTrabajo(Me._workflowLine.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
        Select Case linea.Estado
            ' Lines that are cancelled, finished or skipped show message 7 and stop. linea is
            ' disposed on this path and on the normal path alike.
            Case flEstadoPaso.Cancelado, flEstadoPaso.Terminado, flEstadoPaso.Saltado

                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, It.HA0106, 7, String.Empty), MsgBoxStyle.Information, DrataLor.clsFunciones.AppName)
                linea.Dispose()
                Exit Sub
        End Select
        linea.Dispose()
        Using frm As New frm_acAutorizacionHistorial
            With frm
                ' The handler is attached before Cargar and detached after the wait, so the
                ' disposed form keeps no reference to this control.
                AddHandler .Autorizado, AddressOf OnAuthorizationGranted
                .Cargar(Me._workflowLine, tipoObjeto, Me._activityId)
                AppGlobals.Functions.CentrarForma(Me.FindForm, frm)
                .Show(Me.FindForm)
                Dim iEscuchar As BoolValueHandler = Me.BusyCallbackEvent
                If Not iEscuchar Is Nothing Then iEscuchar(False)

                Do While .Abierto
                    Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop

                iEscuchar = Me.BusyCallbackEvent
                If Not iEscuchar Is Nothing Then iEscuchar(True)
                RemoveHandler .Autorizado, AddressOf OnAuthorizationGranted
            End With
        End Using
    End Sub


    Private Sub HandleDateButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonSecondary.Click, buttonFirst.Click, buttonFourth.Click
        PickDateTime(sender)
    End Sub

    Private Function PickDateTime(ByVal boton As Button) As Boolean
        'Si es interactivo se guarda el Now
        If Me._clickCount = 2 Then Return True
        If Me._clickCount = 2 Then
            boton.Tag = Now
            boton.Text = AppGlobals.Functions.Formato(Now, Estructuras.tvTipoCampo.FechaHora, 0, True, False)
            Return True
        End If

        Using frm As New frmSeleccionarFechaHora
            With frm
                AddHandler .Seleccionados, AddressOf OnDateSelected
                AddHandler .AbrirAgenda, AddressOf OpenAgenda
                .Fecha = boton.Tag
                ' The button name chooses the allowed range and an option number. btnEjecutando
                ' starts from now with option 1, btnPendiente from 30 days back with option 2, and
                ' btnCancelada from now with option 3. Values 1 to 3 are the cases handled by
                ' OnDateSelected and OpenAgenda. Any other name skips Cargar.
                Select Case boton.Name
                    Case "btnEjecutando"
                        .Cargar(Now, Date.MaxValue, False, 1, True)

                    Case "btnPendiente"
                        .Cargar(Now.AddDays(-30), Date.MaxValue, False, 2, False)

                    Case "btnCancelada"
                        .Cargar(Now, Date.MaxValue, False, 3, True)
                End Select

                AppGlobals.Functions.CentrarForma(Me.FindForm, frm)
                .Show(Me.FindForm)

                Dim iEscuchar As BoolValueHandler = Me.BusyCallbackEvent
                If Not iEscuchar Is Nothing Then iEscuchar(False)

                Do While .Abierto
                    Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop

                iEscuchar = Me.BusyCallbackEvent
                If Not iEscuchar Is Nothing Then iEscuchar(True)

                RemoveHandler .Seleccionados, AddressOf OnDateSelected
                RemoveHandler .AbrirAgenda, AddressOf OpenAgenda
                ' False means the user cancelled. A chosen date is never written here but through
                ' the OnDateSelected event.
                If .Cancelado Then Return False
            End With
        End Using

        Return True
    End Function

    Private Sub OpenAgenda(ByVal forma As Form, ByVal fecha As Date, ByVal opcion As Integer)
        ' Option 1 opens the scheduled user's agenda and option 3 uses _fallbackId. Option 2 opens
        ' nothing.
        Select Case opcion
            Case 1
                AppGlobals.ShowAgendaForm(forma, fecha, CLng(Me.GetButtonTertiary().Tag))
            Case 3
                AppGlobals.ShowAgendaForm(forma, fecha, Me._fallbackId)
        End Select
    End Sub
    Private Sub OnDateSelected(ByVal fecha As Date, ByVal cancelado As Boolean, ByVal opcion As Integer)
        ' A cancelled choice leaves the Tags, _dateChanged and the change listener untouched.
        If cancelado Then Exit Sub
        Select Case opcion
            Case 1
                Me.GetButtonSecondary().Tag = fecha
                Me.GetButtonSecondary().Text = AppGlobals.Functions.Formato(fecha, Estructuras.tvTipoCampo.FechaHora, 0, True, False)
            Case 2
                Me.GetButtonFirst().Tag = fecha
                Me.GetButtonFirst().Text = AppGlobals.Functions.Formato(fecha, Estructuras.tvTipoCampo.FechaHora, 0, True, False)
            Case 3
                Me.GetButtonFourth().Tag = fecha
                Me.GetButtonFourth().Text = AppGlobals.Functions.Formato(fecha, Estructuras.tvTipoCampo.FechaHora, 0, True, False)
        End Select
        ' Any choice that is not cancelled flags the change and notifies listeners, even for an
        ' option number without a case.
        _dateChanged = True
        Dim notificador As BoolStateHandler = Me.ChangeNotifierEvent
        If Not notificador Is Nothing Then notificador(True)
    End Sub


    Private Sub OpenDataForm()
        AppGlobals.OpenFormByName("2.1.1.1", Me._clientId2, Me._objectId, 2, 0, 0, 0, dcTipoObjeto.SeguimientoProyecto, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub


    Public Property Observaciones() As String
        Get
            Return GetTextBoxFirst().Text
        End Get
        Set(ByVal value As String)
            ' Resetting the selection puts the caret at the start with nothing highlighted after
            ' the text is replaced.
            GetTextBoxFirst().Text = value
            GetTextBoxFirst().SelectionStart = 0
            GetTextBoxFirst().SelectionLength = 0
        End Set
    End Property


    Private Sub HideHelpPanel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles panelFocus.Leave
        GetButtonPrimary().Hide()
    End Sub

    Public ReadOnly Property ConclusionSeguimiento() As Long
        Get
            ' This reads the same Tag that SaveTracking stores as IndiceProceso. It is 0 after
            ' OnAuthorizationGranted.
            Return CLng(GetButtonQuaternary().Tag)
        End Get
    End Property

    Private Sub ShowProductTracking()
        ' The existing form is reused unless it is missing or disposed. The cancel handler is
        ' attached once for each new instance.
        If _productTracking Is Nothing OrElse _productTracking.IsDisposed Then
            _productTracking = New frm_acSeguimientoProducto
            _productTracking.Cargar(Me._clientId2, 0)
            AddHandler _productTracking.CancelarProductos, AddressOf CloseProductTracking
        End If
        ' Unlike the other dialogs, this form is not waited on. SaveTracking later checks its
        ' Modificado flag.
        _productTracking.Show(Me.FindForm)
    End Sub


    Private Sub CloseProductTracking()
        ' Detach, close, dispose and null, in that order, so the next ShowProductTracking builds a
        ' fresh form.
        RemoveHandler _productTracking.CancelarProductos, AddressOf CloseProductTracking

        _productTracking.Close()
        _productTracking.Dispose()
        _productTracking = Nothing
    End Sub


    Private Sub CreateQuotation(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonAccept.Click
        Using frm As New frm_acSeguimientoProducto
            With frm
                .Cargar(Me._clientId2, Me._queryId)
                ' _quoteHandler comes from SetQuoteHandler. It is attached only while the
                ' quotation form is open and removed before disposal.
                AddHandler .CrearCotizacion, _quoteHandler
                .MostrarCotizar()
                AppGlobals.Functions.CentrarForma(Me.FindForm, frm)
                .Show(Me.FindForm)
                Dim iEscuchar As BoolValueHandler = Me.BusyCallbackEvent
                If Not iEscuchar Is Nothing Then iEscuchar(False)

                Do While .Abierto
                    Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop

                iEscuchar = Me.BusyCallbackEvent
                If Not iEscuchar Is Nothing Then iEscuchar(True)

                RemoveHandler .CrearCotizacion, _quoteHandler
            End With
        End Using
    End Sub

    Public Sub SetQuoteHandler(ByVal manejador As frm_acSeguimientoProducto.CrearCotizacionHandler)
        _quoteHandler = manejador
    End Sub

    Public Sub ApplyCompany(ByVal empresa As Estructuras.celEmpresa)
        ' Once an entity has been selected, message 6 is shown instead of opening the form again.
        If Me._lastUpdateId > 0 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, It.HA0106, 6, String.Empty), MsgBoxStyle.Information, DrataLor.clsFunciones.AppName)

        Else
            Dim intcco As Fenleza.frm_crMensaje
            ' SetSelectedEntity is passed as the save callback, and the id it stores in
            ' _lastUpdateId drives the quotation logic in SaveTracking.
            intcco = CType(AppGlobals.OpenFormInstance(Me._clientId, "Oportunidad", Me._clientId2, 0, -2, Me._clientId, 0, 0, Estructuras.dcTipoObjeto.Cuenta, Nothing, Nothing, New frmDatos.GuardadoHandler(AddressOf SetSelectedEntity), Nothing, True, LicenseManager.CurrentUser.ID, 0, 0), Fenleza.frm_crMensaje)
            If Me._objectType = Estructuras.dcTipoObjeto.ProyectoProducto Then
                intcco(empresa.NombreComercial) = "Has seguimiento a proyecto de producto" & Format(CLng(Me._objectType)) & " " & Me._objectId
            End If
        End If
    End Sub


    ''' <summary>
    ''' The second parameter is ignored; only the id is kept.
    ''' </summary>
    Private Sub SetSelectedEntity(ByVal id As Long, ByVal aResponder As Boolean)
        Me._lastUpdateId = id
    End Sub


    Public Property UsuarioProgramado() As Long
        Get
            ' Outside editing, Get exits without a value and returns 0, and Set ignores the
            ' assignment. The getter reads the tertiary Tag, while the setter stores into
            ' _activityId2 and shows that user's name.
            If Not Me.IsEditing Then Exit Property
            Return CLng(GetButtonTertiary().Tag)
        End Get
        Set(ByVal value As Long)
            If Not Me.IsEditing Then Exit Property
            Me._activityId2 = value
            ShowUserName(Me._activityId2)
        End Set
    End Property

    Private Sub RaiseRefresh()
        Dim opciones As OptionSource = Me.OptionsProviderEvent
        ' The options listener is called only when one is attached.
        If Not opciones Is Nothing Then opciones()
    End Sub

    Private Sub RaiseBusy(ByVal ocupado As Boolean)
        ' The callback is copied to a local before the check, so a listener removed in between is
        ' not called through a stale field.
        Dim iEscuchar As BoolValueHandler = Me.BusyCallbackEvent
        If Not iEscuchar Is Nothing Then iEscuchar(ocupado)
    End Sub

    Private Sub NotifyBusy(ByVal ocupado As Boolean)
        ' Same pattern as RaiseBusy: copy the busy callback, then raise it with the given state.
        Dim iEscuchar As BoolValueHandler = Me.BusyCallbackEvent
        If Not iEscuchar Is Nothing Then iEscuchar(ocupado)
    End Sub

    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles optionOne.Click, optionTwo.Click, optionThree.Click, optionFour.Click, optionFirst.Click, optionSecond.Click, optionThird.Click
        ' All seven option controls only recolor the radio buttons on click.
        ApplyRadioButtonColors()
    End Sub

End Class
