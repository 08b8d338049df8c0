' Runs the save and advance steps of the document entry form's workflow. ValidateDocumentFlow
' checks the folio, the credit-invoice due date and the previous workflow step, then passes the
' document to an InvoiceRenderer, which adds and prints it and records a print activity on the
' workflow line. ProcessDocumentFlow repeats the due-date and previous-step checks and reloads the
' client. It then sorts the link to earlier steps into one of three outcomes: no action, open a
' follow-on form after credit checks, or complete the step here through server statements. Both
' methods read the form's shared state (_objectType, _documentState, LineaFlujoTrabajo, Indice,
' Empresa) and take the current time from the server.
Imports System.Threading
Imports DrataLor.Estructuras

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

#Region "Guardar Doc"

    ''' <summary>
    ''' Returns False as soon as a check fails or printing is cancelled, and True otherwise;
    ''' blnGuardandoDocumentoEnlazado is only passed through to the InvoiceRenderer constructor.
    ''' </summary>
    Private Function ValidateDocumentFlow(ByVal blnGuardandoDocumentoEnlazado As Boolean) As Boolean
        ' Only series-based and automatic folio types are validated here; every other folio type
        ' skips the folio check.
        Select Case GetDocumentFolioControl().TipoFolio
            Case dcTipoFolio.FolioSerie, dcTipoFolio.FolioSerieAutomatico, dcTipoFolio.FolioAutomaticoAsignado
                If Not ValidateDocumentFolio(Indice, False) Then
                    Return False
                End If
        End Select

        Dim objGuardarDoc As InvoiceRenderer
        Dim objLineaAnterior As DrataLor.clsLineaFlujoTrabajo
        Dim lngListaPrecios As Long = 0
        ' Server time is used so that the due-date comparison matches the database clock rather
        ' than the workstation clock.
        Dim dtmFechaSistema As Date = AppGlobals.Connection.HoraServidor()

        Select Case _objectType
            Case dcTipoObjeto.FacturaCredito
                If _objectType = dcTipoObjeto.FacturaCredito Then
                    ' Both sides use .Date, so time of day is ignored. Example: DiasVencimiento 30
                    ' and a Tag date of day 1 give a limit of day 31; a server date of day 32
                    ' rejects the invoice, while day 31 passes.
                    If DateAdd(DateInterval.Day, LineaFlujoTrabajo.DiasVencimiento, CDate(GetLabel09().Tag)).Date < dtmFechaSistema.Date Then
                        ' The decoded placeholder in message 23 is replaced with DiasVencimiento
                        ' so the user sees the allowed number of days.
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 23, String.Empty).Replace(StringDecoder.GetString(-943704606), LineaFlujoTrabajo.DiasVencimiento.ToString()), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Return False
                    End If
                End If

                ' Only a positive index means the line has a previous model step to check.
                If LineaFlujoTrabajo.IndiceProcesoDocumentoModeloAnterior > 0 Then
                    objLineaAnterior = New DrataLor.clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoDocumentoModeloAnterior, AppGlobals.Connection)
                    Select Case objLineaAnterior.TipoDocumentoModelo
                        Case dcTipoObjeto.Pedido, dcTipoObjeto.FacturaElectronica, dcTipoObjeto.FacturaCredito, dcTipoObjeto.NotaCargoCliente
                            ' The empty Then branch is the passing case: the current step must be
                            ' finished and the document still captured. Any other combination
                            ' shows message 5 and aborts.
                            If LineaFlujoTrabajo.Estado = flEstadoPaso.Terminado And _documentState = dcEstadoDocumento.Capturado Then
                            Else
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 5, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                ' Disposed explicitly before the early return because this block
                                ' has no Try/Finally.
                                objLineaAnterior.Dispose()
                                Return False
                            End If
                    End Select
                    objLineaAnterior.Dispose()
                End If

            ' For price lists an index is chosen through SelectRecordIndex, with the form and
            ' GeneralHabilitado passed in; -1 aborts the save.
            Case dcTipoObjeto.ListaPreciosCliente, dcTipoObjeto.ListaPreciosProveedor
                lngListaPrecios = DocumentOperations.SelectRecordIndex(AddressOf GeneralHabilitado, _
                                                        Empresa, _
                                                        Indice, _
                                                        GetDocumentFolioControl().IndiceFolio, _
                                                        Me)

                If lngListaPrecios = -1 Then
                    Return False
                End If

        End Select

        ' lngListaPrecios stays 0 for object types other than the two price-list types.
        objGuardarDoc = New InvoiceRenderer(Indice, _objectType, AppGlobals.Connection, True, blnGuardandoDocumentoEnlazado, String.Empty, 1, lngListaPrecios)
        Try
            ' If the renderer is already cancelled after construction, nothing is added or
            ' printed, and the method still returns True.
            If Not objGuardarDoc._cancelled Then
                objGuardarDoc.AddItem(Indice, _objectType, LineaFlujoTrabajo)
                ' GeneralHabilitado is passed as a delegate together with the form itself.
                objGuardarDoc.Print(AddressOf GeneralHabilitado, Me)
                ' A cancellation raised during Print shows a message and returns False, so no
                ' print activity is recorded.
                If objGuardarDoc._cancelled Then
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 19), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Return False
                End If
                LineaFlujoTrabajo.GenerarActividadImprimir(objGuardarDoc.NombreImpresora)
            End If
        Finally
            ' Finally disposes the renderer on every exit path, including the early Return False.
            objGuardarDoc.Dispose()
        End Try

        Return True

    End Function

#End Region

#Region "Avanzar2"

    ''' <summary>
    ''' Returns nothing. Each failed check exits after a message, or silently for linked documents.
    ''' Only paths that reach the end close the form.
    ''' </summary>
    Private Sub ProcessDocumentFlow()
        ' Set by the classification below and read by the final Select: 0 only closes the form, 1
        ' opens a follow-on form, and 2 completes the workflow step in this method.
        Dim udtResultadoEnlace As Byte = 0
        Dim udtFlujoTrabajo As flFlujoTrabajo
        Dim objLineaAnterior As DrataLor.clsLineaFlujoTrabajo
        Dim objLineaHueco As DrataLor.clsLineaFlujoTrabajo
        Dim strMensaje As String
        Dim dtmFechaSistema As Date = AppGlobals.Connection.HoraServidor()

        If _objectType = dcTipoObjeto.FacturaCredito Then
            If DateAdd(DateInterval.Day, LineaFlujoTrabajo.DiasVencimiento, CDate(GetLabel09().Tag)).Date < dtmFechaSistema.Date Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 23, String.Empty).Replace(StringDecoder.GetString(-943704606), LineaFlujoTrabajo.DiasVencimiento.ToString()), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub
            End If
        End If

        ' Called first with client index 0 and then with the selected customer index, so _client
        ' holds the customer data that the credit rules below compare against.
        AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _client, 0, True, Empresa, 0)
        AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _client, GetCustomerCodeControl().IndiceCliente, True, Empresa, 0)

        If LineaFlujoTrabajo.IndiceProcesoDocumentoModeloAnterior > 0 Then
            objLineaAnterior = New DrataLor.clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoDocumentoModeloAnterior, AppGlobals.Connection)
            Select Case objLineaAnterior.TipoDocumentoModelo
                Case dcTipoObjeto.Pedido, dcTipoObjeto.FacturaElectronica, dcTipoObjeto.FacturaCredito, dcTipoObjeto.NotaCargoCliente
                    If LineaFlujoTrabajo.Estado = flEstadoPaso.Terminado And _documentState = dcEstadoDocumento.Capturado Then
                    Else
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 5, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        objLineaAnterior.Dispose()
                        Exit Sub
                    End If
            End Select
            objLineaAnterior.Dispose()

            ' FacturaElectronica, Pedido and FacturaCredito give 1 when the previous step is
            ' outside the Historico workflow. Otherwise a Pedido is searched from the line where
            ' the workflow starts: found gives 1, not found gives 2. NotaCargoCliente always does
            ' this search, and any other type gives 0.
            Select Case objLineaAnterior.TipoDocumentoModelo
                Case dcTipoObjeto.FacturaElectronica
                    If objLineaAnterior.FlujoTrabajo <> flFlujoTrabajo.Historico Then
                        udtResultadoEnlace = 1
                    Else
                        With New DrataLor.clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
                            If .BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.Pedido, False) Then
                                udtResultadoEnlace = 1
                                ' udtFlujoTrabajo is set only when the Pedido search succeeds; it
                                ' is later passed to OpenFormInstance.
                                udtFlujoTrabajo = .FlujoTrabajo
                            Else
                                udtResultadoEnlace = 2
                            End If
                            .Dispose()
                        End With
                    End If

                Case dcTipoObjeto.Pedido, dcTipoObjeto.FacturaCredito
                    If objLineaAnterior.FlujoTrabajo <> flFlujoTrabajo.Historico Then
                        udtResultadoEnlace = 1
                    Else
                        With New DrataLor.clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
                            If .BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.Pedido, False) Then
                                udtResultadoEnlace = 1
                                udtFlujoTrabajo = .FlujoTrabajo
                            Else
                                udtResultadoEnlace = 2
                            End If
                            .Dispose()
                        End With
                    End If

                Case dcTipoObjeto.NotaCargoCliente
                    With New DrataLor.clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
                        If .BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.Pedido, False) Then
                            udtResultadoEnlace = 1
                            udtFlujoTrabajo = .FlujoTrabajo
                        Else
                            udtResultadoEnlace = 2
                        End If
                        .Dispose()
                    End With

                Case Else
                    ' Result 0 matches no case below, so the method only closes the form.
                    udtResultadoEnlace = 0
            End Select

            objLineaAnterior.Dispose()
        End If

        Select Case udtResultadoEnlace
            Case 1
                ' The checks below apply only to credit invoices; other document types go straight
                ' to opening the follow-on form.
                If _objectType = dcTipoObjeto.FacturaCredito Then
SinConfirmarAltaCliente:
                    ' Retry target. A non-empty result from ValidarCamposRequeridosProceso opens
                    ' frm_clCampoFaltante with that text.
                    strMensaje = AppGlobals.Connection.ValidarCamposRequeridosProceso(Empresa, dcTipoObjeto.Cliente, GetPaymentMethodControl().IndiceFormaPago, GetCustomerCodeControl().IndiceCliente, GetCustomerCodeControl().IndiceDireccion)
                    If strMensaje.Length > 0 Then
                        Using frmFaltante As New Fenleza.frm_clCampoFaltante
                            With frmFaltante
                                .Cargar(strMensaje, GetCustomerCodeControl().IndiceCliente, Empresa, True)
                                AppGlobals.Functions.CentrarForma(Me, frmFaltante)
                                .ShowInTaskbar = False
                                .Show(Me)
                                GeneralHabilitado(False)
                                ' The form is shown modelessly and polled. DoEvents keeps messages
                                ' flowing, and each pass sleeps PollIntervalMs until Abierto turns
                                ' False. GeneralHabilitado is called with False before the wait
                                ' and with True after it.
                                While .Abierto
                                    Application.DoEvents()
                                    Thread.Sleep(AppGlobals.PollIntervalMs)
                                End While
                                GeneralHabilitado(True)
                                ' GoTo leaves the Using block, which disposes the form, then
                                ' re-runs the validation from the label.
                                If .Reintentar Then
                                    GoTo SinConfirmarAltaCliente
                                End If
                            End With
                        End Using
                        ' Without a retry the method ends here and the entry form stays open.
                        udtResultadoEnlace = 0
                        Exit Sub
                    End If

                    ' The credit rules apply only to subtype Ninguno or Credito.
                    If _objectSubType = dcSubTipoObjeto.Ninguno Or _objectSubType = dcSubTipoObjeto.Credito Then

                        ' Each rule below ends the method when it matches: linked documents
                        ' (DocumentoEnlace) exit silently, others show a message first. This rule
                        ' blocks payment type 2 for clients with credit type 2.
                        If GetPaymentMethodControl().TipoFormaPago = 2 And _client.TipoCredito = 2 Then
                            If DocumentoEnlace Then
                                Exit Sub
                            Else
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 16, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                Exit Sub
                            End If
                        End If

                        ' Example: client DiasCredito 15 against TiempoDePago 30 with
                        ' TipoTiempoUnPago 1 blocks, because 15 < 30. A DiasCredito of 0 never
                        ' blocks.
                        If (GetPaymentMethodControl().TipoFormaPago = 2 And GetPaymentMethodControl().TipoCredito = 1 And (_objectSubType = dcSubTipoObjeto.Ninguno Or _objectSubType = dcSubTipoObjeto.Credito)) AndAlso (_client.DiasCredito > 0 And _client.DiasCredito < GetPaymentMethodControl().TiempoDePago And GetPaymentMethodControl().TipoTiempoUnPago = 1) Then
                            If DocumentoEnlace Then
                                Exit Sub
                            Else
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 15, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                Exit Sub
                            End If
                        End If

                        ' Applies only to credit type 4 with PermitirRebasarCredito 0. Example:
                        ' LimiteCredito 10000, balance 8000 and DocumentTotal 2500 give 10500,
                        ' which exceeds the limit and blocks.
                        If (GetPaymentMethodControl().TipoFormaPago = 2 And _client.TipoCredito = 4 And _client.PermitirRebasarCredito = 0) AndAlso _client.LimiteCredito < AppGlobals.Variables.VerificarSaldoCliente(AppGlobals.Connection, Empresa, GetCustomerCodeControl().IndiceCliente, _datosEmpresa.DecimalImportesVenta) + DocumentTotal Then
                            If DocumentoEnlace Then
                                Exit Sub
                            Else
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 20, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                Exit Sub
                            End If
                        End If

                        ' Same conditions, comparing the client's overdue balance with
                        ' LimiteVencido. Equal amounts pass.
                        If (GetPaymentMethodControl().TipoFormaPago = 2 And _client.TipoCredito = 4 And _client.PermitirRebasarCredito = 0) AndAlso _client.LimiteVencido < AppGlobals.Variables.VerificarVencidoCliente(AppGlobals.Connection, Empresa, GetCustomerCodeControl().IndiceCliente, _datosEmpresa.DecimalImportesVenta) Then
                            If DocumentoEnlace Then
                                Exit Sub
                            Else
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 21, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                Exit Sub
                            End If
                        End If

                        ' Same conditions, comparing the client's days in arrears with DiasAtraso;
                        ' only a strictly larger arrears count blocks.
                        If (GetPaymentMethodControl().TipoFormaPago = 2 And _client.TipoCredito = 4 And _client.PermitirRebasarCredito = 0) AndAlso _client.DiasAtraso < AppGlobals.Variables.VerificarDiasAtraso(AppGlobals.Connection, Empresa, GetCustomerCodeControl().IndiceCliente) Then
                            If DocumentoEnlace Then
                                Exit Sub
                            Else
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 25, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                Exit Sub
                            End If
                        End If

                    End If
                End If

                ' Reached when every applicable check passed. It opens a follow-on form for the
                ' customer, passing udtFlujoTrabajo, EntradaInventario and the current workflow
                ' line, then falls through to close this form.
                AppGlobals.OpenFormInstance(GetCustomerCodeControl().IndiceCliente, StringDecoder.GetString(-943663401), Empresa, 0, GetCustomerCodeControl().IndiceCliente, Indice, 201, udtFlujoTrabajo, dcTipoObjeto.EntradaInventario, LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)

            Case 2
SinConfirmacionAlta:
                ' Set to 1 so that the completion block runs unless a failed validation below
                ' resets it to 0. A retry returns here and resets it again.
                udtResultadoEnlace = 1
                strMensaje = AppGlobals.Connection.ValidarCamposRequeridosProceso(Empresa, dcTipoObjeto.Cliente, GetPaymentMethodControl().IndiceFormaPago, GetCustomerCodeControl().IndiceCliente, GetCustomerCodeControl().IndiceDireccion)
                If strMensaje.Length > 0 Then
                    Using frmFaltante As New Fenleza.frm_clCampoFaltante
                        With frmFaltante
                            .Cargar(strMensaje, GetCustomerCodeControl().IndiceCliente, Empresa, True)
                            AppGlobals.Functions.CentrarForma(Me, frmFaltante)
                            .ShowInTaskbar = False
                            .Show(Me)
                            GeneralHabilitado(False)
                            While .Abierto
                                Application.DoEvents()
                                Thread.Sleep(AppGlobals.PollIntervalMs)
                            End While
                            GeneralHabilitado(True)
                            If .Reintentar Then
                                GoTo SinConfirmacionAlta
                            End If
                        End With
                    End Using
                    udtResultadoEnlace = 0
                    Exit Sub
                End If

                udtResultadoEnlace = 1
                ' This line is built only to obtain IndicePasoFlujoTrabajo for the second
                ' required-field check, and it is disposed right after that check.
                objLineaHueco = New DrataLor.clsLineaFlujoTrabajo(Empresa, _
                                                            flFlujoTrabajo.Transaccional, _
                                                            flFase.Modificacion, _
                                                            flEtapa.Transaccional, _
                                                            dcTipoObjeto.HuecoTarimaComprobante, _
                                                            0, _
                                                            AppGlobals.Connection)

                strMensaje = AppGlobals.Connection.ValidarCamposRequeridosProceso(Empresa, dcTipoObjeto.HuecoTarima, objLineaHueco.IndicePasoFlujoTrabajo, GetCustomerCodeControl().IndiceCliente, GetCustomerCodeControl().IndiceDireccion)
                objLineaHueco.Dispose()

                ' For linked documents, missing fields here do not stop the flow: the result stays
                ' 1 and the step is still completed. A retry restarts both validations from
                ' SinConfirmacionAlta.
                If strMensaje.Length > 0 And Not DocumentoEnlace Then
                    Using frmFaltante As New Fenleza.frm_clCampoFaltante
                        With frmFaltante
                            .Cargar(strMensaje, GetCustomerCodeControl().IndiceCliente, Empresa, True)
                            AppGlobals.Functions.CentrarForma(Me, frmFaltante)
                            .ShowInTaskbar = False
                            .Show(Me)
                            GeneralHabilitado(False)
                            While .Abierto
                                Application.DoEvents()
                                Thread.Sleep(AppGlobals.PollIntervalMs)
                            End While
                            GeneralHabilitado(True)
                            If .Reintentar Then
                                GoTo SinConfirmacionAlta
                            End If
                        End With
                    End Using
                    ' Without a retry the completion block is skipped, but unlike the first
                    ' validation the form still closes at the end.
                    udtResultadoEnlace = 0
                End If

                If udtResultadoEnlace = 1 Then
                    ' The answer is kept in AppGlobals.LastMsgBoxResult; No exits and leaves the
                    ' form open.
                    AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 20, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringDecoder.GetString(-943712925))
                    If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
                        Exit Sub
                    End If

                    ' Three server statements surround the step update: one before GuardarPaso,
                    ' one built with Indice after ProcesarEnSiguientePaso, and one last, followed
                    ' by ResetMainSession. Their order must be kept.
                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)

                    ' Marks the current step Terminado, stamped with the server time and the
                    ' current user's ID.
                    LineaFlujoTrabajo.GuardarPaso(Indice, _
                                   dtmFechaSistema, _
                                   LicenseManager.CurrentUser.ID, _
                                   flEstadoPaso.Terminado, _
                                   1, _
                                   String.Empty, False, False, 0, False, False, True)

                    ' Advances the workflow to its next step, passing HuecoTarimaComprobante for
                    ' both object-type arguments.
                    LineaFlujoTrabajo.ProcesarEnSiguientePaso(dtmFechaSistema, _
                                                              dcTipoObjeto.HuecoTarimaComprobante, _
                                                              dcTipoObjeto.HuecoTarimaComprobante)

                    ' The statement text is built by placing the document index between two
                    ' decoded fragments.
                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943502238) & CStr(Indice) & StringDecoder.GetString(-943703518), False)

                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False)
                    ' The session is reset only after the final statement has run.
                    AppGlobals.ResetMainSession()
                End If

        End Select
        ' Reached by result 0, by result 1 after opening the follow-on form, and by result 2 after
        ' completion, after a No-free confirmation, or after the second validation failed without
        ' a retry.
        Me.Close()

    End Sub

#End Region

End Class
