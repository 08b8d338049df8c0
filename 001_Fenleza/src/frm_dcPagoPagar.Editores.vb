' Controls which editors and toolbar buttons a payment form shows, depending on whether the record
' is being edited, already saved, or tied to a parent document, and runs the child windows it
' opens. MostrarGuardar is the hub: it settles the effective edit state and then sets each editor
' and button from it, partly through a database query. Child windows are shown non-modally and
' then waited on in a DoEvents polling loop while GeneralHabilitado(False) disables this form, so
' each such path re-enables it afterwards. Picker results come back through callbacks that write
' into button Text and Tag and mark tab 1 as modified. After a child payment or apply editor
' closes, tab 1 is reloaded and MostrarGuardar(False) runs again.
Imports DrataLor.Estructuras
Imports DrataLor

Partial Public Class frm_dcPagoPagar
    Inherits frmDatos

#Region "Forma"
    Protected Overrides Function MostrarGuardar(Valor As Boolean) As Boolean
        ' A saved record (Indice > 0) is never put into edit mode, whatever the caller asked, so
        ' False is what reaches the base class.
        If Me.Indice > 0 Then Valor = False

        ' The base class result becomes the effective state for every control below and for the
        ' return value, so it may differ from the request.
        Valor = MyBase.MostrarGuardar(Valor)

        Me.GetLcd().MostrarGuardar(Valor)
        Me.GetLct().MostrarGuardar(Valor)
        Me.GetDateInput().MostrarGuardar(Valor)

        ' Even while editing, the Lcf editor stays locked for the two paying object types, so its
        ' state is Valor combined with both type checks.
        Me.GetLcf().MostrarGuardar(Valor And (Me._objectType <> dcTipoObjeto.dcFacturaPagando) And (Me._objectType <> dcTipoObjeto.dcNotaCargoPagando))
        Me.GetPrintConfig().MostrarGuardar(Valor)

        ' These two buttons are shown only outside edit mode and while the record has no index
        ' yet.
        AppGlobals.Functions.BotonVisible(Me.GetLda(), StringTable.GetString(-943682002), Not Valor And Me.Indice = 0, False)
        AppGlobals.Functions.BotonVisible(Me.GetLda(), StringTable.GetString(-943684645), Not Valor And Me.Indice = 0, False)

        ' These four buttons also need LastCustomerIndex and StatusCode at zero; the third
        ' additionally requires Indice = 0.
        AppGlobals.Functions.BotonVisible(Me.GetLda(), StringTable.GetString(-943604574), Not Valor And Me.LastCustomerIndex = 0 And Me.StatusCode = 0, False)
        AppGlobals.Functions.BotonVisible(Me.GetLda(), StringTable.GetString(-943589981), Not Valor And Me.LastCustomerIndex = 0 And Me.StatusCode = 0, False)
        AppGlobals.Functions.BotonVisible(Me.GetLda(), StringTable.GetString(-943597125), Not Valor And Me.Indice = 0 And Me.LastCustomerIndex = 0 And Me.StatusCode = 0, False)
        AppGlobals.Functions.BotonVisible(Me.GetLda(), StringTable.GetString(-943604592), Not Valor And Me.LastCustomerIndex = 0 And Me.StatusCode = 0, False)

        ' The filter is built by interleaving object type numbers with string table fragments. For
        ' any ParentKind other than the two cases it stays empty and is still spliced into the
        ' query below.
        Dim strFiltro As String = String.Empty
        Select Case Me.ParentKind
            Case dcTipoObjeto.dcFactura
                strFiltro = StringTable.GetString(-943615553) & dcTipoObjeto.dcFacturaPagoExcepcion & StringTable.GetString(-943717017) & _
                            dcTipoObjeto.dcFacturaPagando & StringTable.GetString(-943717017) & dcTipoObjeto.dcFacturaAplicandoNC & _
                            StringTable.GetString(-943717017) & dcTipoObjeto.dcPagoClientes & StringTable.GetString(-943695351)
            Case dcTipoObjeto.dcNotaCargo
                strFiltro = StringTable.GetString(-943615553) & dcTipoObjeto.dcNotaCargoPagoExcepcion & StringTable.GetString(-943717017) & _
                            dcTipoObjeto.dcNotaCargoPagando & StringTable.GetString(-943717017) & dcTipoObjeto.dcNotaCargoAplicandoNC & _
                            StringTable.GetString(-943695351)
        End Select

        ' The query runs only outside edit mode, with no LastCustomerIndex, StatusCode zero and a
        ' parent kind set. In every other case the Else branch hides the button.
        If Not Valor And Me.LastCustomerIndex = 0 And Me.StatusCode = 0 And Me.ParentKind > 0 Then
            Using mdCXP As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943597402) & Me._clientIndex & _
                                          StringTable.GetString(-943666717) & CInt(Me.ParentKind) & _
                                          StringTable.GetString(-943596792) & strFiltro & _
                                          StringTable.GetString(-943596771) & Me.Empresa, True)
                ' Rows(0) is read without a count check, so the query is relied on to return a
                ' row; an empty result would throw here.
                Dim mdCXPR As DataRow = mdCXP.Rows(0)

                ' A null column hides the button and a positive value shows it. Zero or a negative
                ' value leaves the button as it was before this call.
                If mdCXPR.IsNull(StringTable.GetString(-943597554)) Then
                    AppGlobals.Functions.BotonVisible(Me.GetLda(), StringTable.GetString(-943597107), False, False)
                ElseIf CDec(mdCXPR(StringTable.GetString(-943597554))) > 0 Then
                    AppGlobals.Functions.BotonVisible(Me.GetLda(), StringTable.GetString(-943597107), True, False)
                End If

                mdCXPR = Nothing
            End Using
        Else
            AppGlobals.Functions.BotonVisible(Me.GetLda(), StringTable.GetString(-943597107), False, False)
        End If

        ' The two buttons are shown only for these five object types on a record that is not new
        ' and not being edited. For every other type they are hidden.
        Select Case Me._objectType
            Case dcTipoObjeto.dcFacturaPagando, dcTipoObjeto.dcPagoProveedores, dcTipoObjeto.dcCuentaDeBanco, dcTipoObjeto.dcPagoClientes, _
                dcTipoObjeto.dcPagoEmpleados
                If Not Me.Nuevo Then
                    AppGlobals.Functions.BotonVisible(Me.GetLda(), StringTable.GetString(-943591207), Not Valor, True)
                    AppGlobals.Functions.BotonVisible(Me.GetLda(), StringTable.GetString(-943589832), Not Valor, True)
                Else
                    AppGlobals.Functions.BotonVisible(Me.GetLda(), StringTable.GetString(-943591207), False, True)
                    AppGlobals.Functions.BotonVisible(Me.GetLda(), StringTable.GetString(-943589832), False, True)
                End If
            Case Else
                AppGlobals.Functions.BotonVisible(Me.GetLda(), StringTable.GetString(-943591207), False, True)
                AppGlobals.Functions.BotonVisible(Me.GetLda(), StringTable.GetString(-943589832), False, True)
        End Select

        ' The client selector is locked in every state, regardless of Valor.
        Me.GetClientSelector().MostrarGuardar(False, False)

        Return Valor
    End Function

    ''' <summary>
    ''' Definitivo chooses between the direct path and the cancel form. Rechazo is only forwarded to
    ''' the cancel form.
    ''' </summary>
    Private Sub ConfirmCancelDocument(ByVal Definitivo As Boolean, ByVal Rechazo As Boolean)
        If Me._objectType = dcTipoObjeto.dcPagoClientes Then
            ' For client payments, a status byte of 1 blocks cancellation with message 49 and
            ' returns before any confirmation is asked.
            Using dtEstado As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943591212) & Me.Indice, True)
                If CByte(dtEstado.Rows(0)(StringTable.GetString(-943700917))) = 1 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 49, String.Empty), _
                           MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    Exit Sub
                End If
            End Using
        End If

        ' DefaultButton2 makes No the default answer, so pressing Enter does not go ahead with the
        ' cancellation.
        If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 7, String.Empty), _
                  MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString(-943712925)) = MsgBoxResult.No Then Exit Sub

        ' Direct path: when RequiresCancel is set and the cancellation is not definitive, the
        ' related rows and then this record are updated, and the form closes with no further
        ' dialog.
        If Me.RequiresCancel And Not Definitivo Then
            ' This statement runs before the updates and is paired with the one executed after
            ' them.
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)

            Using dtRelacionados As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943590643) & Me.Indice & _
                                                    StringTable.GetString(-943590501) & Me.Indice & _
                                                    StringTable.GetString(-943709555) & CInt(Me._objectType), True)
                ' Each related row's key is converted with CLng and spliced into its own update
                ' statement, one row at a time.
                For Each drRelacionado As DataRow In dtRelacionados.Rows
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943590495) & CLng(drRelacionado(StringTable.GetString(-943717296))) & _
                                                   StringTable.GetString(-943703518), False)
                Next
            End Using

            ' This record is updated with the byte value 1, keyed by its Indice.
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943590437) & CByte(1) & StringTable.GetString(-943590426) & Me.Indice & _
                                           StringTable.GetString(-943703518), False)
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)

            Me.Close()
        Else
            ' Otherwise the cancel form does the work, and this form stays disabled until it
            ' closes.
            Using frCancelar As New frm_flCancelarDocumento
                With frCancelar
                    .Cargar(Me.Empresa, Me.Indice, Me._objectType, Me.LineaFlujoTrabajo, Definitivo, Rechazo)

                    Call AppGlobals.Functions.CentrarForma(Me, frCancelar)

                    .ShowInTaskbar = False
                    .Show(Me)

                    Call GeneralHabilitado(False)

                    ' DoEvents keeps both windows responsive, and the Sleep of PollIntervalMs
                    ' keeps the wait loop from spinning the CPU.
                    Do While .Abierto
                        Application.DoEvents()
                        Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                    Loop

                    Call GeneralHabilitado(True)

                    ' This form closes only if the cancel form finished without being cancelled.
                    If Not .Cancelado Then Me.Close()
                End With
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Buttons are told apart by name, and clicks are ignored unless the form is in edit mode.
    ''' </summary>
    Private Sub OnToolbarButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        If Not Me.GuardarVisible Then Exit Sub

        ' Extra entries passed to the picker. The loop at the end disposes them on every path
        ' through the Select.
        Dim coSeleccionar As New Collection

        Select Case DirectCast(sender, Button).Name
            Case StringTable.GetString(-943604373)
                Call Me.PickDateTime()
            Case StringTable.GetString(-943671096)
                ' Option 1 tells OnSelectionChanged that the result is a company bank account.
                Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.CuentasEmpresa_Bancos, Me.Empresa, 0, 0, _
                                AddressOf OnSelectionChanged, True, 1, StringTable.GetString(-943601309), Nothing, 0, False, _
                                String.Empty, String.Empty, Me.FindForm(), Nothing, False)
            Case StringTable.GetString(-943601081)
                ' Option 2 needs a client to be selected first; without one the click does
                ' nothing.
                If Me.GetClientSelector().IndiceCliente = 0 Then Exit Sub

                ' This synthetic entry has index -1, and OnSelectionChanged handles that index by
                ' clearing the issuer data.
                coSeleccionar.Add(New celValores(-1, StringTable.GetString(-943590910), String.Empty, String.Empty, String.Empty, String.Empty, _
                                                 String.Empty, String.Empty))

                ' The filter for option 2 is built from the client index and the Lct code.
                Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Directorio_Timbres, 0, 0, 0, _
                                AddressOf OnSelectionChanged, True, 2, _
                                Me.GetClientSelector().IndiceCliente & StringTable.GetString(-943590870) & Me.GetLct().Codigo & StringTable.GetString(-943590838), _
                                coSeleccionar, 0, False, String.Empty, String.Empty, Me.FindForm(), Nothing, False)
        End Select

        ' Collection is 1-based, so Count is the index of the last item. For example, with one
        ' entry, item 1 is disposed and removed, Count becomes 0 and the loop ends.
        Do While coSeleccionar.Count > 0
            DirectCast(coSeleccionar(coSeleccionar.Count), celValores).Dispose()
            coSeleccionar.Remove(coSeleccionar.Count)
        Loop
    End Sub

    ''' <summary>
    ''' Shared callback for both picker options. Only the first selected entry is used, and
    ''' blCancelar is not set.
    ''' </summary>
    Private Sub OnSelectionChanged(ByVal mIndice As Long, ByVal Opcion As Integer, ByVal coSeleccionar As Collection, ByRef blCancelar As Boolean)
        If coSeleccionar.Count = 0 Then Exit Sub
        Dim reValores As celValores = DirectCast(coSeleccionar(1), celValores)

        Select Case Opcion
            Case 1
                ' The chosen account text goes on the confirm button. CodigoEntidad then resolves
                ' that text back into cfCuenta and cdCuenta, which it fills by reference.
                Me.GetConfirmButton().Text = reValores.ColN(1)
                Dim cdCuenta As Long
                Dim cfCuenta As dcTipoFolio

                Call AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.dcCuentaDeBanco, Me.Empresa, False, String.Empty, Me.GetConfirmButton().Text, 0, cfCuenta, cdCuenta)

                ' PacType is read from the account row, or set to SinDefinir when no row matches
                ' cdCuenta.
                Using drCta As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943600542) & cdCuenta, True)
                    If drCta.Rows.Count > 0 Then
                        Me.PacType = drCta.Rows(0).Item(StringTable.GetString(-943717029))
                    Else
                        Me.PacType = dcTipoPAC.SinDefinir
                    End If
                End Using

                ' The folio type is kept in the Tag.
                Me.GetConfirmButton().Tag = cfCuenta

                ' Visibility is recomputed because PacType may have changed.
                Call Me.UpdateControlVisibility()

                ' The chosen account is stored under a key suffixed with the company, so each
                ' company keeps its own value.
                Call AppGlobals.WriteKeyValue(StringTable.GetString(-943600547) & Me.Empresa, reValores.ColN(1))

                Call AppGlobals.Functions.DarFoco(Me.GetDateButton(), False)

            Case 2
                Me.GetCancelButton().Text = reValores.ColN(1)

                ' For a positive index, the issuer bank, account and RFC are loaded into
                ' FiscalComplement. Rows(0) is read without a count check.
                If reValores.Indice > 0 Then
                    Using drFolio As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943590843) & reValores.Indice, True)
                        Dim drCuenta As DataRow = drFolio.Rows(0)

                        Me.FiscalComplement.BancoEmisor = drCuenta.Item(StringTable.GetString(-943717850))
                        Me.FiscalComplement.CuentaEmisor = drCuenta.Item(StringTable.GetString(-943716409))
                        Me.FiscalComplement.RFCEmisor = drCuenta.Item(StringTable.GetString(-943715989))
                        Me.FiscalComplement.Configurado = True

                        drCuenta = Nothing
                    End Using
                End If

                ' Index -1, the synthetic entry added in OnToolbarButtonClick, sets the Tag and
                ' clears the issuer fields while still marking them configured. Any other index
                ' leaves the Tag empty.
                If reValores.Indice = -1 Then
                    Me.GetCancelButton().Tag = StringTable.GetString(-943590797)
                    Me.FiscalComplement.BancoEmisor = String.Empty
                    Me.FiscalComplement.CuentaEmisor = String.Empty
                    Me.FiscalComplement.RFCEmisor = String.Empty
                    Me.FiscalComplement.Configurado = True
                Else
                    Me.GetCancelButton().Tag = String.Empty
                End If

                Call AppGlobals.Functions.DarFoco(Me.GetConfirmButton(), False)
        End Select

        ' Tab 1 is marked modified after either option, and also when Opcion matches neither case.
        Me.ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' Returns False when the form is not editing or the picker was cancelled, and True otherwise.
    ''' </summary>
    Private Function PickDateTime() As Boolean
        If Not Me.GuardarVisible Then Return False

        Dim vcActual As Date

        ' Server time is passed so the picker's reference date does not depend on the local clock.
        vcActual = AppGlobals.Connection.HoraServidor()
        Using hrpSeleccionar As New frmSeleccionarFechaHora
            With hrpSeleccionar
                ' The handler is added before the picker is shown and removed after the wait loop,
                ' so selections reach OnDateSelected only while the picker is open.
                AddHandler .Seleccionados, AddressOf OnDateSelected

                ' The starting value comes from the date button's Tag, which OnDateSelected
                ' writes.
                .Fecha = Me.GetDateButton().Tag
                .Cargar(Me._paymentDate, vcActual.Date, True, 0, False)

                Call AppGlobals.Functions.CentrarForma(Me, hrpSeleccionar)

                .ShowInTaskbar = False
                .Show(Me)

                Call GeneralHabilitado(False)

                Do While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop

                Call GeneralHabilitado(True)

                RemoveHandler .Seleccionados, AddressOf OnDateSelected

                If .Cancelado Then
                    Return False
                Else
                    Me.GetDateInput().DarFoco(False)
                End If
            End With
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Selections flagged as EsTodo are ignored. Otherwise the raw date goes into the Tag and the
    ''' formatted date and time into the Text.
    ''' </summary>
    Private Sub OnDateSelected(ByVal Fecha As Date, ByVal EsTodo As Boolean, ByVal Valor As Integer)
        If EsTodo Then Exit Sub

        Me.GetDateButton().Tag = Fecha
        Me.GetDateButton().Text = AppGlobals.Functions.Formato(Fecha, tvTipoCampo.vcFecha_Hora, 0, True, False)

        Me.ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' Opens a message form for the current client. When Adjuntar is set, this document is attached
    ''' by index, object type, serie-folio and parent kind.
    ''' </summary>
    Private Sub CreateMessageDocument(ByVal Adjuntar As Boolean)
        Dim frMensaje As frm_crMensaje = DirectCast(AppGlobals.OpenFormInstance(Me._clientIndex, StringTable.GetString(-943717132), Me.Empresa, 0, -2, _
                                                    Me._clientIndex, 0, 0, Me.ParentKind, Me.LineaFlujoTrabajo, Nothing, Nothing, Nothing, True, _
                                                    LicenseManager.CurrentUser.ID, 0, 0), frm_crMensaje)

        If Adjuntar Then _
            Call frMensaje.AdjuntarDocumento(Me.Indice, Me._objectType, Me.GetLch().SerieFolio, 0, Me.ParentKind)
    End Sub

    ''' <summary>
    ''' Maps ParentKind to the exception payment type. Any other ParentKind opens nothing.
    ''' </summary>
    Private Sub OpenSecondaryEditor()
        Select Case Me.ParentKind
            Case dcTipoObjeto.dcFactura
                Call Me.OpenPaymentEditor(dcTipoObjeto.dcFacturaPagoExcepcion)
            Case dcTipoObjeto.dcNotaCargo
                Call Me.OpenPaymentEditor(dcTipoObjeto.dcNotaCargoPagoExcepcion)
        End Select
    End Sub

    ''' <summary>
    ''' Maps ParentKind to the paying type. Any other ParentKind opens nothing.
    ''' </summary>
    Private Sub OpenPrimaryEditor()
        Select Case Me.ParentKind
            Case dcTipoObjeto.dcFactura
                Call Me.OpenPaymentEditor(dcTipoObjeto.dcFacturaPagando)
            Case dcTipoObjeto.dcNotaCargo
                Call Me.OpenPaymentEditor(dcTipoObjeto.dcNotaCargoPagando)
        End Select
    End Sub

    ''' <summary>
    ''' Maps ParentKind to the apply type. Any other ParentKind opens nothing.
    ''' </summary>
    Private Sub OpenSecondaryApply()
        Select Case Me.ParentKind
            Case dcTipoObjeto.dcFactura
                Call Me.OpenApplyEditor(dcTipoObjeto.dcFacturaAplicandoNC)
            Case dcTipoObjeto.dcNotaCargo
                Call Me.OpenApplyEditor(dcTipoObjeto.dcNotaCargoAplicandoNC)
        End Select
    End Sub

    ''' <summary>
    ''' Needs a saved record whose StatusCode is not 1. A new instance of this form is loaded with 0
    ''' first and this record's Indice as the fourth argument.
    ''' </summary>
    Private Sub OpenPaymentEditor(ByVal tpDocumento As dcTipoObjeto)
        If Me.Indice = 0 Then Exit Sub
        If Me.StatusCode = 1 Then Exit Sub

        Using frPago As New frm_dcPagoPagar
            With frPago
                .Cargar(0, Me.Empresa, tpDocumento, Me.Indice, 0, 0, Me.ParentKind, Me.LineaFlujoTrabajo)

                Call AppGlobals.Functions.CentrarForma(Me, frPago)

                .ShowInTaskbar = False
                .Show(Me)

                Call GeneralHabilitado(False)

                Do While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop

                Call GeneralHabilitado(True)
            End With
        End Using

        ' Once the child closes, tab 1 is marked not loaded so that HandleButtonAction(1) reloads
        ' it. MostrarGuardar(False) then recomputes the buttons from the fresh data.
        Me.ObtenerFichas().BotonCargado(1) = False

        Call Me.HandleButtonAction(1)
        Call Me.MostrarGuardar(False)
    End Sub

    ''' <summary>
    ''' For CFD-family folios the folio period is validated first. Returns False if that validation
    ''' fails or if printing is cancelled.
    ''' </summary>
    Private Function ProcessStampAndPrint(ByVal blImprimir As Boolean) As Boolean
        Select Case Me.GetLch().TipoFolio
            Case dcTipoFolio.CFD, dcTipoFolio.CFDI, dcTipoFolio.CFDIRetenciones
                If Not Me.ValidateFolioPeriod(Me.Indice, Me.GetLch().IndiceFolio) Then Return False
        End Select

        Using rpDocumento As New InvoiceRenderer(Me.Indice, Me._objectType, AppGlobals.Connection, True, blImprimir, String.Empty, 1, 0)
            ' _cancelled is checked both before and after Print. If it is already set after
            ' construction, nothing is printed and the function still returns True.
            If Not rpDocumento._cancelled Then
                rpDocumento.AddItem(Me.Indice, Me._objectType, Nothing)
                rpDocumento.Print(AddressOf GeneralHabilitado, Me)

                If rpDocumento._cancelled Then
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 19), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    Return False
                End If

                ' The print activity is logged on the workflow line together with the printer
                ' name.
                Me.LineaFlujoTrabajo.GenerarActividadImprimir(rpDocumento.NombreImpresora)
            End If
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Same guards, wait loop and reload as OpenPaymentEditor, but using the apply form.
    ''' </summary>
    Private Sub OpenApplyEditor(ByVal tpDocumento As dcTipoObjeto)
        If Me.Indice = 0 Then Exit Sub
        If Me.StatusCode = 1 Then Exit Sub

        Using frAplicar As New frm_dcPagoAplicar
            With frAplicar
                .Cargar(0, Me.Empresa, tpDocumento, Me.Indice, 0, 0, Me.ParentKind, Me.LineaFlujoTrabajo)

                Call AppGlobals.Functions.CentrarForma(Me, frAplicar)

                .ShowInTaskbar = False
                .Show(Me)

                Call GeneralHabilitado(False)

                Do While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop

                Call GeneralHabilitado(True)
            End With
        End Using

        Me.ObtenerFichas().BotonCargado(1) = False

        Call Me.HandleButtonAction(1)
        Call Me.MostrarGuardar(False)
    End Sub

#End Region

End Class
