' Guards and carries out the cancellation of the current document, runs date picking for rows of
' the capture grid, uppercases certain fields of the selected row, and checks discounts against
' authorization records read from the database. Cancellation is a chain of database checks and
' confirmation prompts, and any failing step returns False before the cancellation form opens. The
' cancellation form and the date picker are both shown modeless while this form is disabled, and a
' DoEvents/Sleep loop waits until the child reports it has closed, so the caller resumes only
' after the user finishes. The date picker reports back through OnDateSelected, which uses the
' option number passed to PickDateTime to decide where the chosen date is written.
' ValidateDiscount and GetDiscountId share the same conversion of a requested percentage into an
' effective discount over the row's price.
Imports DrataLor

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    'Cancelando el documento
    Private Function ConfirmCancellation(ByVal indiceDocumento As Long, ByVal lineaFlujo As DrataLor.clsLineaFlujoTrabajo, ByVal tipoObjeto As Estructuras.dcTipoObjeto, ByVal opcion As Boolean) As Boolean
        ' Returns True only when every check passes, the user confirms and the cancellation form
        ' closes without being cancelled; each rejection shows a message and returns False. The
        ' first check reads a status row for the current Indice and refuses when its flag column
        ' equals 1; it reads Rows(0), so the query is expected to return at least one row.
        Select Case tipoObjeto
            Case Is = Estructuras.dcTipoObjeto.detMovimiento
                Using dtEstado As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943502180) & Indice & _
                                                    StringDecoder.GetString(-943703518), True)
                    With dtEstado.Rows(0)
                        If CByte(.Item(StringDecoder.GetString(-943694223))) = 1 Then
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 35, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Return False
                        End If
                    End With
                End Using
        End Select

        ' This second check branches on the form's own object type, not on the tipoObjeto
        ' argument. For movements it refuses when a lookup on the current Indice, filtered by the
        ' cheque and movement object types and the open workflow state, returns any row.
        Select Case _objectType
            'Validando que el movimiento a cancelar no se encuentre acumulado
            Case Is = Estructuras.dcTipoObjeto.detMovimiento
                'Buscar movimientos acumulados
                Using dtConsulta As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943593944) & Me.Indice & StringDecoder.GetString(-943593898) & Estructuras.dcTipoObjeto.flCheques & StringDecoder.GetString(-943717017) & Estructuras.dcTipoObjeto.flMovimiento & StringDecoder.GetString(-943593862) & Estructuras.EstadoFlujoTrabajo.Abierto & StringDecoder.GetString(-943703518), True)
                    If dtConsulta.Rows.Count > 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 36, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Return False
                    End If
                End Using
            ' For workflows the same kind of open-link lookup is made, with the Indice placed at
            ' the end of the filter instead.
            Case Is = Estructuras.dcTipoObjeto.flFlujoTrabajo
                'Buscar movimientos acumulados
                Using dtConsulta As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943510931) & Estructuras.dcTipoObjeto.flCheques & StringDecoder.GetString(-943717017) & Estructuras.dcTipoObjeto.flMovimiento & StringDecoder.GetString(-943510802) & Estructuras.EstadoFlujoTrabajo.Abierto & StringDecoder.GetString(-943510796) & Me.Indice & StringDecoder.GetString(-943703518), True)
                    If dtConsulta.Rows.Count > 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 36, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Return False
                    End If
                End Using
                'Validar importes del movimiento contra el faltante de la aplicacion
                If GetPaymentControl().TipoFormaPago = 2 And Decimal.Round(_amount, 0, MidpointRounding.AwayFromZero) < Decimal.Round(DocumentTotal, 0, MidpointRounding.AwayFromZero) Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 41, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Return False
                End If
        End Select

        ' With pending items the user is asked once, defaulting to No; otherwise a count of
        ' related transfers for indiceDocumento decides which prompt applies.
        If PendingCount > 0 Then
            If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 32, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925)) = MsgBoxResult.No Then
                Return False
            End If
        Else
            'Verificando los archivos electronicos relacionados
            'Viaticos VA, Cheques CH, Flujo de Trabajo FT
            Using dtTraspasos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943605385) & indiceDocumento & StringDecoder.GetString(-943611480), True)
                ' A non-zero count means linked records exist: per-diem documents ask for
                ' confirmation, workflows continue without a prompt, cheques ask only when the
                ' workflow line has no process and are refused otherwise, and any other type is
                ' refused.
                If CLng(dtTraspasos.Rows(0)(StringDecoder.GetString(-943711212))) > 0 Then
                    Select Case tipoObjeto
                        Case Is = Estructuras.dcTipoObjeto.flViaticos
                            If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 8, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925)) = MsgBoxResult.No Then
                                Return False
                            End If
                        Case Is = Estructuras.dcTipoObjeto.flFlujoTrabajo
                        ' This checks the form's LineaFlujoTrabajo property, not the lineaFlujo
                        ' argument.
                        Case Is = Estructuras.dcTipoObjeto.flCheques
                            'Liberar la provision de cheques
                            If LineaFlujoTrabajo.SinProceso Then
                                If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 7, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925)) = MsgBoxResult.No Then
                                    Return False
                                End If
                            Else
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 25, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                Return False
                            End If
                        Case Else
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 25, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Return False
                    End Select
                Else
                    ' No linked records, so a plain yes/no confirmation is enough, again
                    ' defaulting to No.
                    If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 7, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925)) = MsgBoxResult.No Then
                        Return False
                    End If
                End If
            End Using
        End If

        Using frmCancelar As New Fenleza.frm_flCancelarDocumento
            With frmCancelar
                ' The cancellation form receives the company, the document index, the object type,
                ' the workflow line and the opcion flag; the fifth argument is always False here.
                .Cargar(Me.Empresa, indiceDocumento, tipoObjeto, lineaFlujo, False, opcion)
                AppGlobals.Functions.CentrarForma(Me, frmCancelar)

                .ShowInTaskbar = False
                .Show(Me)

                ' Because the child is modeless, this form is disabled while the loop pumps
                ' messages and sleeps PollIntervalMs between checks until the child clears
                ' Abierto, and is re-enabled before the result is read.
                Me.GeneralHabilitado(False)
                While .Abierto
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                Me.GeneralHabilitado(True)
                If .Cancelado = False Then
                    ' Only a completed cancellation changes the state, and the folio display is
                    ' refreshed only when the cancelled document is the one loaded in this form.
                    _documentState = Estructuras.dcEstadoDocumento.Cancelado

                    If Me.Indice = indiceDocumento Then
                        GetDocumentFolioControl().EstadoDocumento(_documentState, Date.MinValue)
                        GetDocumentFolioControl().EstadoPaso(Me.LineaFlujoTrabajo)
                    End If

                    'Ocultar todos los botones
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620522), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943683305), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943683265), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943603938), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943603936), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943512637), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943642667), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943711011), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943684645), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620107), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620569), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943513420), False, True)

                    Return True
                Else
                    Return False
                End If
            End With
        End Using
    End Function

    ''' <summary>
    ''' Opens the picker for one of three date columns of the edited row, with option 1, 2 or 3.
    ''' When PickDateTime returns False it sets cancelar, makes saving visible and marks the cell's
    ''' Adicional as 0; otherwise Adicional becomes 1. Nothing happens when the selected line has no
    ''' object.
    ''' </summary>
    Private Sub ValidateDateField(ByVal captura As objCaptura.Captura, ByVal campo As String, ByVal renglon As Integer, _
                            ByVal valor As Object, ByRef cancelar As Boolean, ByRef manejado As Boolean, ByVal modificado As Boolean)
        Dim partida As Estructuras.celPartida
        partida = CType(GetCapturaControl().Objeto(GetCapturaControl().LineaSeleccionada), Estructuras.celPartida)
        If partida Is Nothing Then Exit Sub

        Select Case campo
            ' PickDateTime returns False both when the user cancels and when GuardarVisible is
            ' already False, so either case cancels the edit.
            Case Is = StringDecoder.GetString(-943654010)
                'Fecha Generacion
                If PickDateTime(1, CDate(captura.Valor(campo, renglon)), Date.MinValue) = False Then
                    Me.GuardarVisible = True
                    cancelar = True
                    GetSecondCapturaControl().Adicional(campo, renglon) = 0
                Else
                    GetSecondCapturaControl().Adicional(campo, renglon) = 1
                End If
            ' The due date passes the same row's generation date as the picker's minimum, so it
            ' cannot be chosen earlier than that date.
            Case Is = StringDecoder.GetString(-943653969)
                'Fecha Vencimiento
                If PickDateTime(2, CDate(captura.Valor(campo, renglon)), CDate(GetSecondCapturaControl().Valor(StringDecoder.GetString(-943654010), renglon))) = False Then
                    Me.GuardarVisible = True
                    cancelar = True
                    GetSecondCapturaControl().Adicional(campo, renglon) = 0
                Else
                    GetSecondCapturaControl().Adicional(campo, renglon) = 1
                End If
            Case Is = StringDecoder.GetString(-943653966)
                'Fecha Deposito
                If PickDateTime(3, CDate(captura.Valor(campo, renglon)), Date.MinValue) = False Then
                    Me.GuardarVisible = True
                    cancelar = True
                    GetSecondCapturaControl().Adicional(campo, renglon) = 0
                Else
                    GetSecondCapturaControl().Adicional(campo, renglon) = 1
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Returns False without showing anything when saving is not visible. The option number goes
    ''' through Cargar and comes back in the Seleccionados event, where OnDateSelected uses it to
    ''' pick the target.
    ''' </summary>
    Private Function PickDateTime(ByVal opcion As Integer, ByVal fecha As Date, ByVal fechaMinima As Date) As Boolean
        If Me.GuardarVisible = False Then Return False
        'Abrir el calendario para solicitar la fecha de entrega
        Using frm As New frmSeleccionarFechaHora
            With frm
                ' The handler is attached before showing and removed after the wait, so repeated
                ' calls do not leave several handlers on the event.
                AddHandler .Seleccionados, AddressOf OnDateSelected
                .Fecha = fecha
                ' The allowed range runs from fechaMinima to Date.MaxValue; callers pass
                ' Date.MinValue when there is no lower bound.
                .Cargar(fechaMinima, Date.MaxValue, True, opcion, False)

                AppGlobals.Functions.CentrarForma(Me, frm)

                .ShowInTaskbar = False
                .Show(Me)

                Me.GeneralHabilitado(False)
                While .Abierto
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                Me.GeneralHabilitado(True)
                RemoveHandler .Seleccionados, AddressOf OnDateSelected
                If .Cancelado = True Then
                    Return False
                End If
            End With
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Options 1 to 3 write into the selected line of the second capture control, and options 4 to
    ''' 6 write into the Tag and Text of a button. Any other option writes nothing but still flags
    ''' the tab as modified; a cancelled selection does neither.
    ''' </summary>
    Private Sub OnDateSelected(ByVal fecha As Date, ByVal cancelado As Boolean, ByVal opcion As Integer)
        If cancelado = True Then Exit Sub
        Select Case opcion
            Case Is = 1
                GetSecondCapturaControl().Valor(StringDecoder.GetString(-943654010), GetSecondCapturaControl().LineaSeleccionada) = fecha

                ' Choosing a generation date later than the current due date moves the due date up
                ' to it; for example generation set to the 10th with a due date of the 5th leaves
                ' both on the 10th. Only the date parts are compared.
                If CDate(GetSecondCapturaControl().Valor(StringDecoder.GetString(-943653969), GetSecondCapturaControl().LineaSeleccionada)).Date < fecha.Date Then
                    GetSecondCapturaControl().Valor(StringDecoder.GetString(-943653969), GetSecondCapturaControl().LineaSeleccionada) = fecha
                End If
            Case Is = 2
                GetSecondCapturaControl().Valor(StringDecoder.GetString(-943653969), GetSecondCapturaControl().LineaSeleccionada) = fecha
            Case Is = 3
                GetSecondCapturaControl().Valor(StringDecoder.GetString(-943653966), GetSecondCapturaControl().LineaSeleccionada) = fecha
            Case Is = 4
                'Fecha de Entrega del movimiento
                If cancelado = True Then Exit Sub
                ' Tag keeps the raw value while Text shows it formatted with time; options 5 and 6
                ' format the date only.
                GetPrintButton().Tag = fecha
                GetPrintButton().Text = AppGlobals.Functions.Formato(fecha, Estructuras.tvTipoCampo.FechaHora, 0, True, False)
            Case Is = 5
                GetProvisionDateButton().Tag = fecha
                GetProvisionDateButton().Text = AppGlobals.Functions.Formato(fecha, Estructuras.tvTipoCampo.Fecha, 0, True, False)
            Case Is = 6
                GetDepositoryDeliveryDateButton().Tag = fecha
                GetDepositoryDeliveryDateButton().Text = AppGlobals.Functions.Formato(fecha, Estructuras.tvTipoCampo.Fecha, 0, True, False)
        End Select

        ' Every accepted selection marks tab 1 of the tabs control as being modified.
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' For four specific columns, uppercases and trims the value when the selected line passes
    ''' ValidateSerialLotUniqueness; otherwise it shows a message and clears the cell.
    ''' </summary>
    Private Sub FormatUpperField(ByVal captura As objCaptura.Captura, ByVal campo As String, ByVal renglon As Integer, ByVal valor As Object)
        Dim partida As Estructuras.celPartida
        partida = CType(GetCapturaControl().Objeto(GetCapturaControl().LineaSeleccionada), Estructuras.celPartida)
        If partida Is Nothing Then Exit Sub

        Select Case campo
            Case StringDecoder.GetString(-943692287), StringDecoder.GetString(-943665291), StringDecoder.GetString(-943708156), StringDecoder.GetString(-943665276)
                ' The flag makes any nested call that arrives while the value is being written
                ' return at once, and it is cleared after the write.
                If ModificandoCampo = True Then Exit Sub
                ModificandoCampo = True
                'Guardar la clave ligada a esta
                If ValidateSerialLotUniqueness(GetCapturaControl().LineaSeleccionada) = True Then
                    captura.Valor(campo, renglon) = AppGlobals.Functions.Formato(valor, Estructuras.tvTipoCampo.TextoAMAYUSCULAS, 0, True, False).ToUpper.Trim
                Else
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 4, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    captura.Valor(campo, renglon) = String.Empty
                End If
                ModificandoCampo = False
        End Select
    End Sub

    ''' <summary>
    ''' Returns perdida, Correcto, AutorizacionRequerida or autorizadoPorEl. autorizadores and
    ''' indiceDescuento are filled from the matching authorization rows.
    ''' </summary>
    Private Function ValidateDiscount(ByVal descuento As Decimal, ByRef autorizadores As String, ByRef indiceDescuento As Long, ByVal partida As Estructuras.celPartida, _
                            ByVal precioLista As Decimal, ByVal descuentoImporte As Decimal) As Estructuras.dcDescuentoValido
        Dim resultado As Estructuras.dcDescuentoValido
        Dim descuentoReal As Decimal

        'Verificando disponibilidad y utilidad del articulo con el descuento otorgado
        resultado = Estructuras.dcDescuentoValido.Correcto
        Select Case _objectType
            Case Is = Estructuras.dcTipoObjeto.faFactura
                ' For invoices with MinimoMargen set to 1, the cost grossed up by the margin is
                ' compared with the discounted list price converted by the exchange rate. For
                ' example, a cost of 80 with a margin of 20 needs 100, so a net price of 95 at
                ' rate 1 returns perdida. This runs before the zero-percentage shortcut, so it
                ' applies even to a zero discount.
                If partida.MinimoMargen = 1 AndAlso (partida.CostoActual / (1 - partida.Margen / 100)) > ((precioLista - descuentoImporte) * GetCurrencyDisplayControl().TipoCambio) Then
                    Return Estructuras.dcDescuentoValido.perdida
                End If
        End Select

        ' A zero percentage needs no authorization.
        If descuento = CDec(0) Then Return Estructuras.dcDescuentoValido.Correcto

        'Verificando que el descuento se pueda aplicar
        descuentoReal = 0
        ' When the list price is above the row price, the percentage is applied to the list price
        ' and then expressed relative to the row price. For example, list 100, price 90 and 15%
        ' give 85, which is below 90, so the effective discount is (1 − 85/90)·100, about
        ' 5.555556. With 5% the result is 95, which still reaches 90, so no authorization is
        ' needed.
        If precioLista > partida.Precio Then
            descuentoReal = precioLista * (1 - (descuento / 100))
            If descuentoReal >= partida.Precio Then
                Return Estructuras.dcDescuentoValido.Correcto
            Else
                descuentoReal = Decimal.Round(CDec(((1 - (descuentoReal / partida.Precio)) * 100)), 6)
            End If
        Else
            descuentoReal = descuento
        End If

        'Verificando que no se vaya a caer el costo de la partida por el descuento que se este proporcionando
        autorizadores = String.Empty
        ' The lookup takes the authorized-discounts order, the profile privilege, the
        ' total-discount privilege key, the row's classification and the effective percentage; an
        ' empty result means perdida.
        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943502155) & Estructuras.dcTipoOrden.DescuentosAutorizados & _
                                                    StringDecoder.GetString(-943690078) & Estructuras.Privilegios.Perfil & _
                                                    StringDecoder.GetString(-943695378) & Estructuras.tvCvePrivilegio.TotalDescuento & _
                                                    StringDecoder.GetString(-943501496) & partida.IndiceClasificacion & _
                                                    StringDecoder.GetString(-943619118) & descuentoReal & StringDecoder.GetString(-943501471), True)
            If dt.Rows.Count = 0 Then
                resultado = Estructuras.dcDescuentoValido.perdida
            End If
            ' For each row with an authorizer, the current user makes the result autorizadoPorEl,
            ' which later rows cannot change; another user gives AutorizacionRequerida unless the
            ' result is already autorizadoPorEl. Rows without an authorizer leave the result
            ' unchanged.
            For Each r As DataRow In dt.Rows
                If Not r.IsNull(StringDecoder.GetString(-943716875)) Then
                    If CLng(r(StringDecoder.GetString(-943716875))) = LicenseManager.CurrentUser.ID Then
                        resultado = Estructuras.dcDescuentoValido.autorizadoPorEl
                    ElseIf resultado <> Estructuras.dcDescuentoValido.autorizadoPorEl Then
                        resultado = Estructuras.dcDescuentoValido.AutorizacionRequerida
                    End If

                    ' Each authorizer id is wrapped in the same delimiters before the Contains
                    ' test, so each id is added only once, and entries after the first are joined
                    ' with a separator.
                    If Not autorizadores.Contains(StringDecoder.GetString(-943689454) & CStr(r(StringDecoder.GetString(-943716875))) & StringDecoder.GetString(-943683999)) Then
                        If autorizadores.Length > 0 Then autorizadores = autorizadores & StringDecoder.GetString(-943715399)
                        autorizadores = autorizadores & StringDecoder.GetString(-943689454) & CStr(r(StringDecoder.GetString(-943716875))) & StringDecoder.GetString(-943683999)
                    End If
                End If
                ' This is set for every row, including rows without an authorizer, so the caller
                ' receives the value from the last row returned.
                indiceDescuento = CLng(r(StringDecoder.GetString(-943717056)))
            Next
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Uses the same effective-percentage conversion as ValidateDiscount, but a discount covered by
    ''' the list price becomes 0 instead of returning early, and the lookup filters only by the
    ''' given classification and that percentage.
    ''' </summary>
    Private Function GetDiscountId(ByVal descuento As Decimal, ByVal indiceClasificacion As Long, ByVal partida As Estructuras.celPartida, ByVal precioLista As Decimal) As Long
        'Verificando que el descuento se pueda aplicar
        Dim descuentoReal As Decimal
        descuentoReal = 0
        If precioLista > partida.Precio Then
            descuentoReal = precioLista * (1 - (descuento / 100))
            If descuentoReal >= partida.Precio Then
                descuentoReal = 0
            Else
                descuentoReal = Decimal.Round(CDec(((1 - (descuentoReal / partida.Precio)) * 100)), 6)
            End If
        Else
            descuentoReal = descuento
        End If
        'Verificando que no se vaya a caer el costo de la partida por el descuento que se este proporcionando
        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943501426) & indiceClasificacion & StringDecoder.GetString(-943619118) & descuentoReal & StringDecoder.GetString(-943501363), True)
            ' Returns the id column of the first matching row, or 0 when nothing matches.
            If dt.Rows.Count = 0 Then
                Return 0
            Else
                Return CLng(dt.Rows(0)(StringDecoder.GetString(-943717056)))
            End If
        End Using
    End Function

    ''' <summary>
    ''' Returns the first grid line whose celPartida has TipoComisionInteres 1, skipping lines with
    ''' no object, or Nothing when there is none.
    ''' </summary>
    Private Function FindInterestCommissionLine() As objCaptura.Captura.capLinea
        For Each r As objCaptura.Captura.capLinea In GetCapturaControl().Lineas
            If r.Objeto Is Nothing Then Continue For
            If CType(r.Objeto, Estructuras.celPartida).TipoComisionInteres = 1 Then
                Return r
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs the same scan as FindInterestCommissionLine but looks for TipoComisionInteres 2.
    ''' </summary>
    Private Function FindSecondCommissionLine() As objCaptura.Captura.capLinea
        For Each r As objCaptura.Captura.capLinea In GetCapturaControl().Lineas
            If r.Objeto Is Nothing Then Continue For
            If CType(r.Objeto, Estructuras.celPartida).TipoComisionInteres = 2 Then
                Return r
            End If
        Next
        Return Nothing
    End Function

End Class
